Imports JALDETO.GUI
Imports JALDETO.GUI.Controls
Imports MIDETRA.DTM.PrivateFunctions
Imports System.Convert
Imports C1.Win.C1FlexGrid

''' <summary>
''' Panel for one function block's alarm summary. While cbxCyclicUpdate is checked, each finished
''' read starts the next one, so the refresh rate is set by device completion events, not by a
''' timer.
''' </summary>
Public Class CAlarms_2
    Inherits CJaldetoAuxPrivateGUIComm

#Region " Class declarations, members and methods "

#Region " Class member declarations "

    ''' <summary>
    ''' Indices into FunctionArguments and a_args, each one more than the last. The order must match
    ''' the argument array passed in, so inserting a constant shifts every index after it.
    ''' </summary>
    Private Const C_FB_Name As Integer = 0
    Private Const C_ConnectedProcessName As Integer = C_FB_Name + 1
    '—	TA_32* - table (32* elements)
    'o	[0..3] - Current state for different limit supervision (LO - low value,
    'LOLO - very low value, HI - high value, HIHI - very high value)
    'Note: To get a current state the Current State Bit should be used.
    'Bit 0 - Current State for LO limit
    'Bit 1 - Current State for LOLO limit
    'Bit 2 - Current State for HI limit
    'Bit 3 - Current State for HIHI limit
    'o	[4..7] - Alarm control (enable) flags for different limit supervision
    'Note: To set alarm control flags the Control Enable Bit should be used.
    'Bit 4 - Alarm control flag for LO limit
    'Bit 5 - Alarm control flag for LOLO limit
    'Bit 6 - Alarm control flag for HI limit
    'Bit 7 - Alarm control flag for HIHI limit
    'Bit 15 - Update
    'i.e. if Bit 15 is set - the setting(s) in the CC device will be updated.
    'All elements of the table should be changed in such way (the whole table should be overwritten). The FF device will update the state according to the change.      
    Private Const C_Table_STATE_HIHI As Integer = C_ConnectedProcessName + 1
    Private Const C_Table_STATE_HI As Integer = C_Table_STATE_HIHI + 1
    Private Const C_Table_STATE_LO As Integer = C_Table_STATE_HI + 1
    Private Const C_Table_STATE_LOLO As Integer = C_Table_STATE_LO + 1
    Private Const C_OutUnit As Integer = C_Table_STATE_LOLO + 1
    Private Const C_AlarmSum_Current As Integer = C_OutUnit + 1
    Private Const C_AlarmSum_Unreported As Integer = C_AlarmSum_Current + 1
    Private Const C_HiHiAlm_Unacknowledged As Integer = C_AlarmSum_Unreported + 1
    Private Const C_HiHiAlm_AlarmState As Integer = C_HiHiAlm_Unacknowledged + 1
    Private Const C_HiHiAlm_Subcode As Integer = C_HiHiAlm_AlarmState + 1
    Private Const C_HiHiAlm_F_Value As Integer = C_HiHiAlm_Subcode + 1
    Private Const C_HiHiAlm_LimitValue As Integer = C_HiHiAlm_F_Value + 1
    Private Const C_HiAlm_Unacknowledged As Integer = C_HiHiAlm_LimitValue + 1
    Private Const C_HiAlm_AlarmState As Integer = C_HiAlm_Unacknowledged + 1
    Private Const C_HiAlm_Subcode As Integer = C_HiAlm_AlarmState + 1
    Private Const C_HiAlm_F_Value As Integer = C_HiAlm_Subcode + 1
    Private Const C_HiAlm_LimitValue As Integer = C_HiAlm_F_Value + 1
    Private Const C_LoAlm_Unacknowledged As Integer = C_HiAlm_LimitValue + 1
    Private Const C_LoAlm_AlarmState As Integer = C_LoAlm_Unacknowledged + 1
    Private Const C_LoAlm_Subcode As Integer = C_LoAlm_AlarmState + 1
    Private Const C_LoAlm_F_Value As Integer = C_LoAlm_Subcode + 1
    Private Const C_LoAlm_LimitValue As Integer = C_LoAlm_F_Value + 1
    Private Const C_LoLoAlm_Unacknowledged As Integer = C_LoAlm_LimitValue + 1
    Private Const C_LoLoAlm_AlarmState As Integer = C_LoLoAlm_Unacknowledged + 1
    Private Const C_LoLoAlm_Subcode As Integer = C_LoLoAlm_AlarmState + 1
    Private Const C_LoLoAlm_F_Value As Integer = C_LoLoAlm_Subcode + 1
    Private Const C_LoLoAlm_LimitValue As Integer = C_LoLoAlm_F_Value + 1

#End Region


#Region " Class constructors "

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        m_DataUploaded = False
        m_FB_ChannelNameUpdated = False

        m_ConnectedProcessName = ""


        InitializeComponent()

        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Builds the controls only. PrivateInit is not run, so no arguments, translations or reads are
    ''' set up.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        m_DataUploaded = False
        m_FB_ChannelNameUpdated = False

        m_ConnectedProcessName = ""

        InitializeComponent()
    End Sub

#End Region

#Region " Class methods "

    ''' <summary>
    ''' Unchecking first keeps a late completion event from starting another read before the
    ''' connection is closed.
    ''' </summary>
    Public Overrides Function Close() As Boolean

        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If
        CloseConnection()

        Dispose(True)

        Return MyBase.Close()

    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)


            With Translator
                ' m_ConnectedProcessName is empty until the first upload, so the header shows only
                ' the block name until then.
                lblHeader.Text = "  " & .GetEntry("Alarm_Header") & "   (" & Me.FunctionArguments(C_FB_Name).Value & m_ConnectedProcessName & ")"
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")
                FG_AlarmSum.Item(0, 0) = .GetEntry("Alarm_colAlarmType")
                FG_AlarmSum.Item(0, 1) = .GetEntry("Alarm_colCurrent")
                m_TxtLimitValue = .GetEntry("Alarm_colAlarmValue")
                FG_AlarmSum.Item(0, 2) = m_TxtLimitValue
                FG_AlarmSum.Item(1, 0) = .GetEntry("Alarm_UpperLimitAlarm")
                FG_AlarmSum.Item(2, 0) = .GetEntry("Alarm_UpperLimitWarning")
                FG_AlarmSum.Item(3, 0) = .GetEntry("Alarm_LowerLimitWarning")
                FG_AlarmSum.Item(4, 0) = .GetEntry("Alarm_LowerLimitAlarm")
                FG_AlarmSum.Item(5, 0) = .GetEntry("Alarm_ParameterUpdate")
            End With

            UpdateGUI()
            Exit Sub

        Catch ex As Exception
            GeneralUse.CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

#Region " Private sub and functions"

#Region " Initializations "

    Private Sub InitParameter(ByRef a_prm As CParameterControl, _
                              ByVal a_arg As IFunctionArgument, _
                              ByVal a_env As IAppEnvironment, _
                              Optional ByVal a_type As CParameterControl.e_ParamType = CParameterControl.e_ParamType.VARIABLE_LABEL)

        With a_prm
            .AppEnv = a_env
            .FuncArg = a_arg
            .ControlType = a_type
            .Locked = True
        End With
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)

        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        cbxCyclicUpdate.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' Cyclic reading is only possible when the current alarm-summary argument has a
        ' communication item. Otherwise m_State stays NoAction and completion events are ignored.
        cbxCyclicUpdate.Enabled = Me.FunctionArguments(C_AlarmSum_Current).CommunicationItem <> ""

        'At the beginning of the DTM session the current bit 15 value (bit set/reset makes possible Update Current State from functional device)
        'should be stored to be sure that no unwanted  bit 15 change action will be executed.
        m_InitialCurrentStateIsOdd = CBool(FunctionArguments(C_AlarmSum_Current).IntValue And &H1)
        'first column cleanup (texts)
        InitParameter(prmOutUnit, a_args(C_OutUnit), a_env, CParameterControl.e_ParamType.UNIT_LABEL)
        ' Gives header row 0 centered text across all columns, using a "Gray" style copied from
        ' cell (0,0).
        Dim rngFixTxt As CellRange = FG_AlarmSum.GetCellRange(0, 0, 0, FG_AlarmSum.Cols.Count - 1)
        Dim sContainerStyle As CellStyle
        sContainerStyle = FG_AlarmSum.Styles.Add("Gray", FG_AlarmSum.GetCellStyle(0, 0))
        sContainerStyle.TextAlign = TextAlignEnum.CenterCenter
        rngFixTxt.Style = sContainerStyle
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")

        ' Must come after the dictionaries are added and after prmOutUnit is initialized.
        ' SetLanguage calls UpdateGUI, which reads prmOutUnit.Proc.
        SetLanguage(a_env.Language)

        If cbxCyclicUpdate.Enabled Then
            'Start reading the values from the device
            ReadAlarms()
        Else
            m_State = eStates.NoAction
        End If
    End Sub

    Private Sub UpdateGUI()

        Dim lStateValue As Int32 = FunctionArguments(C_AlarmSum_Current).IntValue

        ' Each cell holds the masked value, not 0/1. For example, a state of &H8200 shows 512 in
        ' row 1 and 32768 in row 5. Row bits: 1 = bit 9, 2 = bit 10, 3 = bit 12, 4 = bit 11, 5 =
        ' bit 15.
        FG_AlarmSum.Item(1, 1) = lStateValue And &H200
        FG_AlarmSum.Item(2, 1) = lStateValue And &H400
        FG_AlarmSum.Item(3, 1) = lStateValue And &H1000
        FG_AlarmSum.Item(4, 1) = lStateValue And &H800
        FG_AlarmSum.Item(5, 1) = lStateValue And &H8000

        prmOutUnit.IntValue = FunctionArguments(C_OutUnit).IntValue
        Dim sBaseLimitUnit As String = prmOutUnit.Proc
        ' The column 2 header carries the unit. With a text of "Limit" and unit "mm" it reads
        ' "Limit [mm]".
        FG_AlarmSum.Item(0, 2) = m_TxtLimitValue & " [" & sBaseLimitUnit & "]"
        FG_AlarmSum.Item(1, 2) = FunctionArguments(C_HiHiAlm_LimitValue).DoubleValue.ToString
        FG_AlarmSum.Item(2, 2) = FunctionArguments(C_HiAlm_LimitValue).DoubleValue.ToString
        FG_AlarmSum.Item(3, 2) = FunctionArguments(C_LoAlm_LimitValue).DoubleValue.ToString
        FG_AlarmSum.Item(4, 2) = FunctionArguments(C_LoLoAlm_LimitValue).DoubleValue.ToString
        FG_AlarmSum.Item(5, 2) = ""
    End Sub

#End Region

#Region " Connections handling "

    ''' <summary>
    ''' Returns False when a connection is already open, so False does not always mean failure. It
    ''' also returns False when ICommunication is Nothing.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then
            Return False
        End If

        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If (m_IsConnectionOpened) Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If

            m_IsConnectionOpened = False
        End If
    End Sub

#End Region


#Region " Read data "

    Private Sub ReadAlarms()
        ' Holds indices 0 to 6, one per argument read in each cycle.
        Dim readAlarmParamArg(6) As IFunctionArgument

        readAlarmParamArg(0) = Me.FunctionArguments(C_ConnectedProcessName)
        readAlarmParamArg(1) = Me.FunctionArguments(C_OutUnit)
        readAlarmParamArg(2) = Me.FunctionArguments(C_AlarmSum_Current)
        readAlarmParamArg(3) = Me.FunctionArguments(C_HiHiAlm_LimitValue)
        readAlarmParamArg(4) = Me.FunctionArguments(C_HiAlm_LimitValue)
        readAlarmParamArg(5) = Me.FunctionArguments(C_LoAlm_LimitValue)
        readAlarmParamArg(6) = Me.FunctionArguments(C_LoLoAlm_LimitValue)

        m_State = eStates.ReadAlarms
        ReadFromDevice(readAlarmParamArg)
    End Sub

#End Region

#Region " Event handlings "


    ''' <summary>
    ''' Only the checked transition acts. Unchecking is handled when the next completion event
    ''' arrives. A read still pending (the start-up read, or one left after unchecking) goes on
    ''' as the loop when it completes, so no second read is started beside it.
    ''' </summary>
    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        If (cbxCyclicUpdate.Checked) Then
            OpenConnection(TValidateType.VALIDATE_PARAMETER)
            If m_State = eStates.NoAction Then ReadAlarms()
        End If
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If m_State = eStates.NoAction Then
            Exit Sub
        End If


        If Not m_DataUploaded Then
            m_DataUploaded = True

            Dim lStateValue As Int32 = FunctionArguments(C_AlarmSum_Current).IntValue
            ' bit 15 update  for current state value should be done on DataToDeviceCallback subroutine after WRITEactioncomplete event reading (DataToDeviceCallback)
            'When  no sure what currentstate value in device is.
            If m_InitialCurrentStateIsOdd Then
                ' Bit 0 is flipped relative to its value at start-up, not its current value. This
                ' happens only once per instance, on the first successful upload, and is published
                ' by RaiseUpdateDataEvent.
                lStateValue = lStateValue And Not &H1
            Else
                lStateValue = lStateValue Or &H1
            End If
            FunctionArguments(C_AlarmSum_Current).IntValue = lStateValue

            'Updating of DTM changed values for all TA_engineering units in column-less assignements
            RaiseUpdateDataEvent()

        End If

        ' Unchecking the box does not stop a read in progress. The loop ends here when the next
        ' read completes.
        If cbxCyclicUpdate.Checked Then
            ReadAlarms()
        Else
            'Reset all states of switches
            CloseConnection()
            m_State = eStates.NoAction
        End If
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' Ignores errors when nothing was requested by this panel.
        If m_State = eStates.NoAction Then
            Exit Sub
        End If
        'Reset all states of switches
        m_State = eStates.NoAction
        ' Setting Checked to False raises CheckedChanged, which does nothing for an unchecked box.
        cbxCyclicUpdate.Checked = False
        CloseConnection()
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished

        'Disabling CyclicUpdate if pa6043a0 not downloaded from 'FILE.LID'
        cbxCyclicUpdate.Enabled = Me.FunctionArguments(C_AlarmSum_Current).CommunicationItem <> ""


        'Upon DB Read (data uploaded from device) q label txt shall be updated with FBBlock Name value
        If m_FB_ChannelNameUpdated = False AndAlso m_DataUploaded Then

            m_ConnectedProcessName = " - " & Me.FunctionArguments(C_ConnectedProcessName).Value

            With Translator
                lblHeader.Text = "  " & .GetEntry("Alarm_Header") & "   (" & Me.FunctionArguments(C_FB_Name).Value & m_ConnectedProcessName & ")"
            End With
            m_FB_ChannelNameUpdated = True
        End If

        ' Unchecks the box if the communication item disappeared, so the read loop stops at its
        ' next completion.
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub


#End Region


#End Region


#End Region

#Region " Class members "
    Private m_DataUploaded As Boolean
    Private m_FB_ChannelNameUpdated As Boolean
    ''' <summary>
    ''' Bit 0 of the current alarm-summary value as it was at initialization.
    ''' </summary>
    Private m_InitialCurrentStateIsOdd As Boolean

    Private m_ConnectedProcessName As String

    Private m_IsConnectionOpened As Boolean

    Private m_State As eStates

    Private m_TxtLimitValue As String

    ''' <summary>
    ''' NoAction makes both completion handlers return immediately.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadAlarms
    End Enum


#End Region

#End Region

End Class
