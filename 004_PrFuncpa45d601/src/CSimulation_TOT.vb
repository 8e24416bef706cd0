' Shows and edits one device function's simulation values, output values, block modes, TOT
' settings and limits, all held in the function-argument array at the positions named by the C_
' constants below. PrivateInit loads the value/caption tables named by some arguments into string
' arrays. SetLanguage fills the combo boxes from those arrays, and UpdateGUI copies the argument
' values into the controls and enables the simulation group or the output group according to the
' target mode. The Read, Write and Write+Read buttons each open the connection and read the
' version argument first. Each CommTransactionsFinished event then advances a state machine held
' in m_State and m_CommAction, which chains ReadData and WriteData and closes the connection at
' the end. Writing is offered only after a successful read has cleared m_InitialState.
#Region "Imports"
Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports PrFunc_pa45d601.GeneralUse
Imports System.Globalization
#End Region




''' <summary>
''' Inherits FunctionArguments, Translator, AppEnvironment, ICommunication, ReadFromDevice,
''' WriteToDevice and the transaction-finished events from the base class; the handlers at the end
''' of this class drive all device traffic from those events.
''' </summary>
Public Class CSimulation_TOT
    Inherits CJaldetoAuxPrivateGUIComm

#Region "Declarations"

    ' version numbers for this private-function need to conform to the version numbers of the corresponding MDE function    
    Private Const C_StartVersionNum_1 As Integer = 1
    ''' <summary>
    ''' Together with C_StartVersionNum_1, this is the lower bound checked against the two bytes of
    ''' the version argument in OperationWithDevice_Success; a device below it gets the too-old
    ''' message and no data transfer.
    ''' </summary>
    Private Const C_StartVersionNum_2 As Integer = 0


    Private Const C_SimulationDataAvailable As Boolean = False

    ''' <summary>
    ''' Positions in the function-argument array. PrivateInit reads table names from positions 1 to
    ''' 3 and 8 to 12. Position 0 is the version, and 4 to 7 and 13 to 26 are device values shown,
    ''' read and written.
    ''' </summary>
    Private Const C_VersionPrm As Integer = 0
    Private Const C_UnitTable As Integer = 1
    Private Const C_QualityTable As Integer = 2
    Private Const C_StatusTable As Integer = 3
    Private Const C_OutValue As Integer = 4
    Private Const C_OutQuality As Integer = 5
    Private Const C_OutStatus As Integer = 6
    Private Const C_OutUnit As Integer = 7
    Private Const C_EnabledTable As Integer = 8
    Private Const C_BlockModeTable As Integer = 9
    Private Const C_FunctionTable As Integer = 10
    Private Const C_TotalModeTable As Integer = 11
    Private Const C_FailSafeModeTable As Integer = 12
    Private Const C_TargetMode As Integer = 13
    Private Const C_ActualMode As Integer = 14
    Private Const C_TotalFunction As Integer = 15
    Private Const C_TotalMode As Integer = 16
    Private Const C_TotalFailSafeMode As Integer = 17
    Private Const C_PresetValue As Integer = 18
    Private Const C_HiHi As Integer = 19
    Private Const C_Hi As Integer = 20
    Private Const C_Lo As Integer = 21
    Private Const C_LoLo As Integer = 22
    Private Const C_SimEnable As Integer = 23
    Private Const C_Sim_Value As Integer = 24
    Private Const C_Sim_Quality As Integer = 25
    Private Const C_Sim_Status As Integer = 26

    Public Structure T_BitInfo
        Public BitPos As Long
        Public Name As String
    End Structure


#End Region

#Region "Constructors"

    ''' <summary>
    ''' The runtime constructor; the base class receives the arguments first, so FunctionArguments
    ''' is usable by the time PrivateInit fills the controls.
    ''' </summary>
    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Without arguments PrivateInit is not run, so no value lists are loaded and the combo boxes
    ''' stay empty.
    ''' </summary>
    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' m_ControlToTerminate is set before anything is torn down so that tbxHex_Validating returns
    ''' at once instead of raising dialogs while the controls are disposed; any open connection is
    ''' closed before Dispose.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        m_ControlToTerminate = True
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function
    ''' <summary>
    ''' Re-reads every caption from the dictionaries and refills all combo boxes, so it must run
    ''' after the value arrays are loaded; PrivateInit calls it once with the environment language.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                lblHeader.Text = "  " & .GetEntry("Sim_Header")
                btnWriteRead.Text = .GetEntry("btn_WriteRead")
                btnRead.Text = .GetEntry("btn_Read")
                btnWrite.Text = .GetEntry("btn_Write")

                lblSimulationData.Text = .GetEntry("Sim_SimulationData")
                lblSimVal.Text = .GetEntry("Sim_Value")
                lblSimQuality.Text = .GetEntry("Sim_Quality")
                lblSimStatus.Text = .GetEntry("Sim_Status")
                lblSimEnable.Text = .GetEntry("Sim_Enable")
                lblTmeDiff.Text = .GetEntry("Sim_TimeDiff")

                lblTOT_OUT.Text = .GetEntry("Sim_TOTOutData")
                lblTOT_OUT_Val.Text = .GetEntry("Sim_Value")
                lblTOT_OUT_Quality.Text = .GetEntry("Sim_Quality")
                lblTOT_OUT_Status.Text = .GetEntry("Sim_Status")


                lblTOT_Config.Text = .GetEntry("Sim_TOT_Config")
                lblTOT_Mode.Text = .GetEntry("Sim_AI_Mode")
                lblTOT_ActualMode.Text = .GetEntry("Sim_AI_ActualMode")
                lblTOT_TargetMode.Text = .GetEntry("Sim_AI_TargetMode")
                lblTOT_Settings.Text = .GetEntry("Sim_TOT_Settings")
                lblModeTot.Text = .GetEntry("Sim_TOT_ModeTot")
                lblSetTot.Text = .GetEntry("Sim_TOT_SetTot")
                lblFailTot.Text = .GetEntry("Sim_TOT_FailTot")
                lblPresetTot.Text = .GetEntry("Sim_TOT_PresetTot")

                lblLimits.Text = .GetEntry("Sim_Limits")

                lblWarning.Text = .GetEntry("Sim_Warning")
                lblAlarm.Text = .GetEntry("Sim_Alarm")
                lblHiLim.Text = .GetEntry("Sim_HiLim")
                lblLoLim.Text = .GetEntry("Sim_LoLim")

                ' These combos are refilled with a wanted code of 0, so each keeps its previous
                ' index or takes the row coded 0; UpdateGUI then selects the row matching the
                ' argument value.
                SetVListToCombobox(Me.cbxSimEnable, m_SimEnabled, 0)
                SetVListToCombobox(Me.cbxSimQuality, m_Quality, 0)
                SetVListToCombobox(Me.cbxSimStatus, m_Status, 0)
                SetVListToCombobox(Me.cbxTOT_OUT_Quality, m_Quality, 0)
                SetVListToCombobox(Me.cbxTOT_OUT_Status, m_Status, 0)
                SetVListToCombobox(Me.cbxTOT_ActualMode, m_FB_Mode, 0)
                SetVListToCombobox(Me.cbxTotFunction, m_TotalFunction, 0)
                SetVListToCombobox(Me.cbxModeTot, m_TotalMode, 0)
                SetVListToCombobox(Me.cbxFailTot, m_TOT_FailSafeMode, 0)
                ' The target-mode combo is filled last, on the argument's mode. Its change handler
                ' stores that mode and runs UpdateGUI, which sets the selection of every other
                ' combo and needs their lists filled first.
                SetVListToCombobox(Me.cbxTOT_TargetMode, m_FB_Mode, FunctionArguments(C_TargetMode).IntValue)

            End With
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

#Region "Initialization"
    ''' <summary>
    ''' Runs only from the argument constructor. The order matters: arrays first, then dictionaries,
    ''' then SetLanguage to fill the combos, then UpdateGUI, which indexes m_FB_Mode through the
    ''' target-mode combo and needs it filled.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)

        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        pnlSim.Visible = False

        ' The second call overrides this one, so all three buttons start disabled; they are
        ' enabled again by SetButtonState(True) in the transaction handlers or when the base class
        ' reports the external-control update as finished.
        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")

        SetButtonState(False)

        LoadVListToArray(m_Unit, a_args(C_UnitTable).Value, a_env)
        LoadVListToArray(m_SimEnabled, a_args(C_EnabledTable).Value, a_env)
        LoadVListToArray(m_Quality, a_args(C_QualityTable).Value, a_env)
        LoadVListToArray(m_Status, a_args(C_StatusTable).Value, a_env)
        Dim ActTbl(,) As String
        LoadVListToArray(ActTbl, a_args(C_BlockModeTable).Value, a_env)

        ' The mode list is fixed to three codes, 8, 16 and 128, in this order; only their captions
        ' come from the block-mode table. Rows 0 and 1 are what IsBlockMode_AUTO and
        ' IsBlockMode_MAN test for.
        ReDim m_FB_Mode(2, 1)
        m_FB_Mode(0, 0) = "8"
        m_FB_Mode(1, 0) = "16"
        m_FB_Mode(2, 0) = "128"
        ' Length \ 2 is the row count of an n-by-2 array, for example 10 elements give rows 0 to
        ' 4; a table row whose code equals one of the three codes supplies that mode's caption.
        For n As Integer = 0 To ActTbl.Length \ 2 - 1
            If m_FB_Mode(0, 0) = ActTbl(n, 0) Then m_FB_Mode(0, 1) = ActTbl(n, 1)
            If m_FB_Mode(1, 0) = ActTbl(n, 0) Then m_FB_Mode(1, 1) = ActTbl(n, 1)
            If m_FB_Mode(2, 0) = ActTbl(n, 0) Then m_FB_Mode(2, 1) = ActTbl(n, 1)
        Next

        LoadVListToArray(m_TotalFunction, a_args(C_FunctionTable).Value, a_env)
        LoadVListToArray(m_TotalMode, a_args(C_TotalModeTable).Value, a_env)
        LoadVListToArray(m_TOT_FailSafeMode, a_args(C_FailSafeModeTable).Value, a_env)

        ' Both dictionaries must be added before SetLanguage, because every GetEntry call there
        ' and each "$" caption in the tables is resolved through them.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")

        SetLanguage(a_env.Language)

        ' Copies the argument values into all controls now that every list is loaded and
        ' translated.
        UpdateGUI()

        ' Starts the state machine idle, so a transaction error reported before any button press
        ' is ignored by OperationWithDevice_Error.
        m_State = eStates.NoAction
        m_CommAction = eCommTransAction.NoAction
    End Sub

    ''' <summary>
    ''' a_TableName is the table name held in an argument; its "Value" and "Name" columns become
    ''' column 0 (numeric code as text) and column 1 (caption) of the returned array, which replaces
    ''' whatever a_arr held.
    ''' </summary>
    Private Sub LoadVListToArray(ByRef a_arr(,) As String, ByVal a_TableName As String, ByVal a_env As IAppEnvironment)
        Dim LstStr As String
        LstStr = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = CUtils.ValueListToArray(LstStr)
    End Sub

    ''' <summary>
    ''' Rebuilds the item list from a_arr in row order, so item n always corresponds to row n; other
    ''' methods rely on this when they index the arrays with SelectedIndex.
    ''' </summary>
    Private Sub SetVListToCombobox(ByVal a_cbx As ComboBox, ByVal a_arr(,) As String, Optional ByVal a_Val As Integer = 0)
        Dim NumLsts As Integer = a_arr.Length \ 2
        ' The index is captured before Clear, so with no matching code the previous position is
        ' restored if it still exists.
        Dim ToSel As Integer = a_cbx.SelectedIndex
        Dim TxtForList As String
        a_cbx.Items.Clear()
        For n As Integer = 0 To NumLsts - 1
            ' A mode code missing from the table has no caption and shows as its code.
            TxtForList = CType(If(a_arr(n, 1), a_arr(n, 0)), String)
            ' A caption beginning with "$" is a dictionary key; for example "$Sim_Value" is shown
            ' as Translator.GetEntry("Sim_Value").
            If TxtForList.StartsWith("$") Then TxtForList = Translator.GetEntry(TxtForList.Remove(0, 1))
            a_cbx.Items.Add(TxtForList)
            ' The code column must convert to Integer or this throws; without an Exit For, the
            ' last matching row wins.
            If CType(a_arr(n, 0), Integer) = a_Val Then
                ToSel = n
            End If

        Next
        ' Covers an empty list, where ToSel is -1 and setting index 0 on an empty combo would
        ' fail, and a previous index beyond the new list length.
        If (ToSel < 0) Or (ToSel >= a_cbx.Items.Count) Then ToSel = 0
        a_cbx.SelectedIndex = ToSel
    End Sub
    ''' <summary>
    ''' Returns the row of the first entry whose code equals a_Val, or 0 when no entry matches, so
    ''' an unknown device value shows as the first list entry.
    ''' </summary>
    Private Function GetCorrespondingIndex(ByVal a_arr(,) As String, ByVal a_Val As Integer) As Integer
        Dim NumLsts As Integer = a_arr.Length \ 2
        Dim Ret As Integer = 0


        For n As Integer = 0 To NumLsts - 1
            If CType(a_arr(n, 0), Integer) = a_Val Then
                Ret = n
                Exit For
            End If
        Next
        Return Ret
    End Function
    ''' <summary>
    ''' Returns the caption for code a_Val, or the literal "NDEF" when no row matches; UpdateGUI
    ''' uses it for the unit text.
    ''' </summary>
    Private Function GetCorrespondingText(ByVal a_arr(,) As String, ByVal a_Val As Integer) As String
        Dim NumLsts As Integer = a_arr.Length \ 2
        Dim Ret As String = "NDEF"


        For n As Integer = 0 To NumLsts - 1
            If CType(a_arr(n, 0), Integer) = a_Val Then
                Ret = CType(a_arr(n, 1), String)
                Exit For
            End If
        Next
        ' A "$" caption is translated the same way as in SetVListToCombobox.
        If Ret.StartsWith("$") Then Ret = Translator.GetEntry(Ret.Remove(0, 1))
        Return Ret
    End Function
#End Region

    ''' <summary>
    ''' Each of these arrays holds rows of (code, caption) loaded by LoadVListToArray; the rows line
    ''' up one-to-one with the items of the combo boxes filled from them.
    ''' </summary>
    Private m_Unit(,) As String
    Private m_SimEnabled(,) As String

    Private m_Quality(,) As String
    Private m_Status(,) As String
    ''' <summary>
    ''' Fixed three rows built in PrivateInit rather than loaded directly.
    ''' </summary>
    Private m_FB_Mode(,) As String

    Private m_TotalFunction(,) As String
    Private m_TotalMode(,) As String
    Private m_TOT_FailSafeMode(,) As String

#Region "Discrete Controls and their codes"

    ''' <summary>
    ''' What the user asked for, set by the button handlers; it decides which transaction follows
    ''' the version read and whether a read follows a write.
    ''' </summary>
    Private m_State As eStates
    ''' <summary>
    ''' The transaction currently outstanding; OperationWithDevice_Success switches on it to know
    ''' which result just arrived.
    ''' </summary>
    Private m_CommAction As eCommTransAction
    Private m_IsConnectionOpened As Boolean
    Private m_ControlToTerminate As Boolean = False ' Indicates that "Close" command is sent from container.

#End Region


    ''' <summary>
    ''' True until the first successful ReadData; while true the unit labels stay blank and
    ''' SetButtonState keeps Write and Write+Read disabled.
    ''' </summary>
    Private m_InitialState As Boolean = True
    ''' <summary>
    ''' Text of a box when it was entered, restored when the user declines to correct an invalid
    ''' entry.
    ''' </summary>
    Private m_SavedText As String
    ''' <summary>
    ''' Set when a validation is cancelled for a retry, so the following Enter of that box does not
    ''' replace m_SavedText with the rejected text.
    ''' </summary>
    Private m_ReenterState As Boolean = False


    ''' <summary>
    ''' The overall operation requested by the last button press.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadData_InProgress
        WriteData_InProgress
        WriteAndReadData_InProgress
    End Enum
    ''' <summary>
    ''' The single transaction awaited from the base class.
    ''' </summary>
    Private Enum eCommTransAction
        NoAction
        ReadVersion
        ReadData
        WriteData
    End Enum

#Region "Update GUI"

    ''' <summary>
    ''' Reads only the arguments and the target-mode combo, so it is safe to call repeatedly; the
    ''' target-mode combo's handler calls it after every mode change.
    ''' </summary>
    Private Sub UpdateGUI()

        Dim strUnit As String
        strUnit = GetCorrespondingText(m_Unit, FunctionArguments(C_OutUnit).IntValue)
        ' Before the first read the unit argument has no device value, so units are left empty;
        ' afterwards the simulated value shows the unit per second, for example "l" becomes "l/s".
        If m_InitialState Then
            strUnit = ""
            lblSimValUnit.Text = ""
        Else
            lblSimValUnit.Text = strUnit & "/s"
        End If
        lblTOT_OUT_Unit.Text = strUnit
        lblHiHi_Unit.Text = strUnit
        lblLo_Unit.Text = strUnit
        lblFailSafeVal_Unit.Text = strUnit

        ' Simulation inputs are editable only with target mode code 8 and output inputs only with
        ' code 16; with code 128 both groups are disabled.
        txtSimValue.Enabled = IsBlockMode_AUTO()
        cbxSimQuality.Enabled = IsBlockMode_AUTO()
        cbxSimStatus.Enabled = IsBlockMode_AUTO()
        cbxSimEnable.Enabled = IsBlockMode_AUTO()
        txtTimeDiff.Enabled = IsBlockMode_AUTO()


        txtTOT_OUT_Val.Enabled = IsBlockMode_MAN()
        cbxTOT_OUT_Quality.Enabled = IsBlockMode_MAN()
        cbxTOT_OUT_Status.Enabled = IsBlockMode_MAN()

        ' Each selection maps the argument's code to a row through GetCorrespondingIndex, so a
        ' code missing from the table shows row 0.
        cbxSimEnable.SelectedIndex = GetCorrespondingIndex(m_SimEnabled, FunctionArguments(C_SimEnable).IntValue)

        txtSimValue.Text = FunctionArguments(C_Sim_Value).Value
        cbxSimQuality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(C_Sim_Quality).IntValue)
        cbxSimStatus.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(C_Sim_Status).IntValue)


        txtTOT_OUT_Val.Text = FunctionArguments(C_OutValue).Value
        cbxTOT_OUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(C_OutQuality).IntValue)
        cbxTOT_OUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(C_OutStatus).IntValue)

        cbxTOT_ActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, FunctionArguments(C_ActualMode).IntValue)
        cbxTOT_TargetMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, FunctionArguments(C_TargetMode).IntValue)


        cbxTotFunction.SelectedIndex = GetCorrespondingIndex(m_TotalFunction, FunctionArguments(C_TotalFunction).IntValue)
        cbxModeTot.SelectedIndex = GetCorrespondingIndex(m_TotalMode, FunctionArguments(C_TotalMode).IntValue)
        cbxFailTot.SelectedIndex = GetCorrespondingIndex(m_TOT_FailSafeMode, FunctionArguments(C_TotalFailSafeMode).IntValue)
        txtPresetTotVal.Text = FunctionArguments(C_PresetValue).Value

        txtHiHiVal.Text = FunctionArguments(C_HiHi).Value
        txtHiVal.Text = FunctionArguments(C_Hi).Value
        txtLoVal.Text = FunctionArguments(C_Lo).Value
        txtLoLoVal.Text = FunctionArguments(C_LoLo).Value

    End Sub

    ''' <summary>
    ''' Relies on the combo items being in m_FB_Mode row order; SelectedIndex must be valid, which
    ''' means the combo must already be filled.
    ''' </summary>
    Private Function IsBlockMode_AUTO() As Boolean
        Return (m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0) = "8")
    End Function

    Private Function IsBlockMode_MAN() As Boolean
        Return (m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0) = "16")
    End Function

#End Region

#Region "Button state depending on the CommItem"

    ''' <summary>
    ''' Read needs a_ena and a communication item on the version argument; Write and Write+Read also
    ''' need a completed read. For example, after PrivateInit with a communication item,
    ''' SetButtonState(True) enables only Read.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim b_Read As Boolean = False
        Dim b_Write As Boolean = False

        If a_ena Then
            b_Read = (FunctionArguments(C_VersionPrm).CommunicationItem <> "")
            If Not m_InitialState Then
                b_Write = b_Read
            End If
        End If
        btnRead.Enabled = b_Read
        btnWrite.Enabled = b_Write
        btnWriteRead.Enabled = b_Write
    End Sub
#End Region
#Region "Communication & Validation"

    ''' <summary>
    ''' Returns False when a connection is already open, so a second click during a running
    ''' transaction starts nothing; it also returns False when no communication interface exists.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then
            Return False
        End If

        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function
    ''' <summary>
    ''' Only resets the flag after an actual close, so calling it on the error path and again from
    ''' Close is harmless.
    ''' </summary>
    Private Sub CloseConnection()
        If m_IsConnectionOpened Then ' No close if it is not open
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' Every button press begins here; the version result is checked in OperationWithDevice_Success
    ''' before any data is transferred.
    ''' </summary>
    Private Sub ReadVersion()
        m_CommAction = eCommTransAction.ReadVersion
        ReadFromDevice(FunctionArguments(C_VersionPrm))
    End Sub
    ''' <summary>
    ''' Collects 18 arguments into one read request in a fixed order, so a single transaction
    ''' refreshes everything UpdateGUI shows.
    ''' </summary>
    Private Sub ReadData()
        ' C_PresetValue - 1 is 17, which gives slots 0 to 17, one for each argument read.
        Dim a_args(C_PresetValue - 1) As IFunctionArgument

        a_args(0) = FunctionArguments(C_SimEnable)
        a_args(1) = FunctionArguments(C_Sim_Value)
        a_args(2) = FunctionArguments(C_Sim_Quality)
        a_args(3) = FunctionArguments(C_Sim_Status)

        a_args(4) = FunctionArguments(C_OutValue)
        a_args(5) = FunctionArguments(C_OutQuality)
        a_args(6) = FunctionArguments(C_OutStatus)
        a_args(7) = FunctionArguments(C_OutUnit)

        a_args(8) = FunctionArguments(C_TargetMode)
        a_args(9) = FunctionArguments(C_ActualMode)
        ' From here the index constants serve only as the slot numbers 10 to 17, not as argument
        ' positions.
        a_args(C_FunctionTable) = FunctionArguments(C_TotalFunction)
        a_args(C_TotalModeTable) = FunctionArguments(C_TotalMode)
        a_args(C_FailSafeModeTable) = FunctionArguments(C_TotalFailSafeMode)

        a_args(C_TargetMode) = FunctionArguments(C_PresetValue)
        a_args(C_ActualMode) = FunctionArguments(C_HiHi)
        a_args(C_TotalFunction) = FunctionArguments(C_Hi)
        a_args(C_TotalMode) = FunctionArguments(C_Lo)
        a_args(C_TotalFailSafeMode) = FunctionArguments(C_LoLo)


        m_CommAction = eCommTransAction.ReadData
        ReadFromDevice(a_args)
    End Sub

    ''' <summary>
    ''' Writes the target mode from the combo box; only in mode 16 are the output value, quality and
    ''' status written with it.
    ''' </summary>
    Private Sub WriteData()
        Dim a_args(0) As IFunctionArgument

        a_args(0) = FunctionArguments(C_TargetMode)
        ' The array elements refer to the same argument objects as FunctionArguments, so setting
        ' IntValue here also changes what UpdateGUI shows later.
        a_args(0).IntValue = CType(m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0), Integer)

        ' In mode 8, and also in mode 128, only the target mode is written.
        If IsBlockMode_AUTO() Then
        ElseIf IsBlockMode_MAN() Then
            ' Preserve keeps slot 0 and adds slots 1 to 3.
            ReDim Preserve a_args(3)
            a_args(1) = FunctionArguments(C_OutValue)
            a_args(2) = FunctionArguments(C_OutQuality)
            a_args(3) = FunctionArguments(C_OutStatus)

            a_args(1).Value = txtTOT_OUT_Val.Text
            a_args(2).IntValue = CType(m_Quality(cbxTOT_OUT_Quality.SelectedIndex, 0), Integer)
            a_args(3).IntValue = CType(m_Status(cbxTOT_OUT_Status.SelectedIndex, 0), Integer)
        End If

        m_CommAction = eCommTransAction.WriteData
        WriteToDevice(a_args)
    End Sub
#End Region

#Region "Validation"

    ''' <summary>
    ''' Accepts whole numbers from 0 to 4294967295 (UInt32.MaxValue) in txtTimeDiff. On invalid text
    ''' the user either retries, which keeps the focus, or the last accepted text is restored.
    ''' </summary>
    Private Sub tbxInteger_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTimeDiff.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim a_tbx As TextBox = CType(sender, TextBox)

        Dim _StartText As String = a_tbx.Text

        Try
            ' Long.Parse throws on empty, non-numeric or overflowing text, and the Catch below
            ' gives those cases the same retry-or-restore choice.
            Dim l As Long = Long.Parse(_StartText)
            If (l < 0) Or (l > UInt32.MaxValue) Then
                If CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_ValueOutOfRange") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                    "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    ' Text is not ok - Do not sent the command  - retain contents of this field
                    a_tbx.Text = m_SavedText

                    'And allow the control to loose focus.
                    e.Cancel = False
                End If
            Else
                ' Accepted text is rewritten in canonical form, for example "007" becomes "7".
                a_tbx.Text = l.ToString
                e.Cancel = False
            End If
        Catch ex As Exception
            If CUtils.FrameMessage(AppEnvironment, ex.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
               "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                m_ReenterState = True
                e.Cancel = True
            Else
                ' Text is not ok - Do not sent the command  - retain contents of this field
                a_tbx.Text = m_SavedText

                'And allow the control to loose focus.
                e.Cancel = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for boxes that are attached to it elsewhere. It
    ''' accepts either decimal or "0x" hex text, checks it against a limit chosen by the box name
    ''' and rewrites accepted input as "0x" hex.
    ''' </summary>
    Private Sub tbxHex_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Skipped while Close is running, so no dialogs appear during teardown.
        If m_ControlToTerminate Then
            Exit Sub
        End If
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False

        Dim a_tbx As TextBox = CType(sender, TextBox)

        Dim _hexAddrLen As Integer
        Dim _maxValue As Long

        ' For a box named outside these cases the length and limit stay 0, so only the value 0
        ' passes.
        Select Case a_tbx.Name
            Case "tbxSimStatus", "tbxInputIndex"
                _hexAddrLen = 2
                _maxValue = 255
            Case "tbxNoOfNewValues", "tbxInputControl"
                _hexAddrLen = 4
                _maxValue = 65535
        End Select

        Dim _tmpString As String = a_tbx.Text

        ' The "0x" prefix is matched case-insensitively; the spaces inside the hex digits are
        ' removed before they are checked.
        Dim _isHex As Boolean = _tmpString.ToLower.StartsWith("0x")

        Dim _val As Long

        If _isHex Then
            _tmpString = _tmpString.Remove(0, 2)
            _tmpString = _tmpString.Replace(" ", "")
            If Not CUtils.IsValidHexString(_tmpString) Then
                'message Box
                If CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputFormat") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                       "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    ' Text is not ok - Do not sent the command  - retain contents of this field
                    a_tbx.Text = m_SavedText
                    'And allow the control to loose focus.
                    e.Cancel = False
                End If
                Exit Sub
            End If
            ' More than 16 hex digits cannot fit in a Long, so such text is refused before
            ' conversion.
            If _tmpString.Length > 16 Then
                'message Box
                If CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_HexStringTooLong") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                       "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    ' Text is not ok - Do not sent the command  - retain contents of this field
                    a_tbx.Text = m_SavedText
                    'And allow the control to loose focus.
                    e.Cancel = False
                End If
                Exit Sub
            End If

            _val = GeneralUse.CUtils.GetLongFromHex(_tmpString, True)
        Else
            Try
                ' CType to Long throws on non-numeric text; both answers exit here, so the range
                ' check below is skipped.
                _val = CType(_tmpString, Long)
            Catch ex As Exception
                If CUtils.FrameMessage(AppEnvironment, ex.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                    "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                    m_ReenterState = True
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Text is not ok - Do not sent the command  - retain contents of this field
                    a_tbx.Text = m_SavedText
                    'And allow the control to loose focus.
                    e.Cancel = False
                    Exit Sub
                End If
            End Try
        End If
        ' For example, decimal 300 in "tbxSimStatus" fails the limit of 255, while 200 passes and
        ' is rewritten in "0x" form.
        If (_val < 0) Or (_val > _maxValue) Then
            If CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputValue") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                m_ReenterState = True
                e.Cancel = True
            Else
                ' Text is not ok - Do not sent the command  - retain contents of this field
                a_tbx.Text = m_SavedText
                'And allow the control to loose focus.
                e.Cancel = False
            End If
        Else
            a_tbx.Text = "0x" & GeneralUse.CUtils.GetHexFromLong(_val, _hexAddrLen, True)
        End If
    End Sub

    ''' <summary>
    ''' Records the text present on entry so that a declined correction can put it back.
    ''' </summary>
    Private Sub tbx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeDiff.Enter, txtTOT_OUT_Val.Enter, txtSimValue.Enter
        Dim a_tbx As TextBox = CType(sender, TextBox)
        ' Right after a cancelled validation the returning focus must not overwrite the saved good
        ' text; the flag is used once and cleared.
        If Not m_ReenterState Then
            m_SavedText = a_tbx.Text
        Else
            m_ReenterState = False
        End If
    End Sub
    ''' <summary>
    ''' Accepts a Single in txtSimValue and txtTOT_OUT_Val, letting the user type either "." or ","
    ''' as the decimal mark whatever the current culture.
    ''' </summary>
    Private Sub tbxFloat_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTOT_OUT_Val.Validating, txtSimValue.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim a_tbx As TextBox = CType(sender, TextBox)
        Dim _StartText As String = a_tbx.Text
        Dim f As Single


        ' Both marks become the culture's separator, so "1.5" and "1,5" both parse as one and a
        ' half, while text with a grouping mark, such as "1,000.5", fails to parse.
        _StartText = _StartText.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        _StartText = _StartText.Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

        Try
            ' Single.Parse uses the current culture, which matches the separator substituted
            ' above.
            f = Single.Parse(_StartText)
            ' Values beyond plus or minus 8.50705866E+37 are refused with the out-of-range
            ' message.
            If (f < -8.50705866E+37) Or (f > 8.50705866E+37) Then
                If CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_ValueOutOfRange") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                    "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    ' Text is not ok - Do not sent the command  - retain contents of this field
                    a_tbx.Text = m_SavedText

                    'And allow the control to loose focus.
                    e.Cancel = False
                End If
            Else
                ' Accepted text is reformatted by Single.ToString in the current culture.
                a_tbx.Text = f.ToString
                e.Cancel = False
            End If
        Catch ex As Exception
            If CUtils.FrameMessage(AppEnvironment, ex.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                    "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Text is not ok - set "Cancel Flag - do not allow to proceed from this control ?!
                m_ReenterState = True
                e.Cancel = True
            Else
                ' Text is not ok - Do not sent the command  - retain contents of this field
                a_tbx.Text = m_SavedText

                'And allow the control to loose focus.
                e.Cancel = False
            End If
        End Try

    End Sub

#End Region

#Region "Combo Function Argument value changed"

    ''' <summary>
    ''' Stores the chosen mode code in the target-mode argument and refreshes the form; UpdateGUI
    ''' then selects the same index again, since the codes in m_FB_Mode are distinct, so the event
    ''' does not recurse.
    ''' </summary>
    Private Sub cbxTOT_TargetMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTOT_TargetMode.SelectedIndexChanged

        ' Throws if SelectedIndex is -1, so the combo must have a selection whenever this runs.
        FunctionArguments(C_TargetMode).IntValue = CType(m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0), Integer)
        UpdateGUI()
    End Sub

#End Region

#Region "Button handlers"

    ''' <summary>
    ''' Disables the buttons for the whole transaction; the read itself starts only after the
    ''' version check in OperationWithDevice_Success.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If OpenConnection(TValidateType.Standard) Then
            SetButtonState(False)
            m_State = eStates.ReadData_InProgress
            ReadVersion()
        End If

    End Sub
    ''' <summary>
    ''' Same start as Read; m_State makes the version handler call WriteData instead of ReadData.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        If OpenConnection(TValidateType.Standard) Then
            SetButtonState(False)
            m_State = eStates.WriteData_InProgress
            ReadVersion()
        End If

    End Sub


    ''' <summary>
    ''' After the write completes, OperationWithDevice_Success chains a ReadData, so the form shows
    ''' what the device now holds.
    ''' </summary>
    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        If OpenConnection(TValidateType.Standard) Then
            SetButtonState(False)
            m_State = eStates.WriteAndReadData_InProgress
            ReadVersion()
        End If
    End Sub


#End Region


#Region "Operation with Device Occured"

    ''' <summary>
    ''' The state machine: Read runs version, then data read; Write runs version, then write;
    ''' Write+Read runs version, then write, then data read. Each path ends by closing the
    ''' connection, resetting both state fields, re-enabling buttons and refreshing the form.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadVersion
                ' The version argument is read as hex; the two bytes are taken from character
                ' offsets 0 and 2.
                Dim p1, p2 As Byte
                p1 = CUtils.HexToByte(FunctionArguments(C_VersionPrm).Value, 0)
                p2 = CUtils.HexToByte(FunctionArguments(C_VersionPrm).Value, 2)
                ' For example, a first byte of 0 is below C_StartVersionNum_1 and ends the
                ' operation with the too-old message before any data transfer.
                If (p1 < C_StartVersionNum_1) Or (p2 < C_StartVersionNum_2) Then
                    SetButtonState(True)
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    CUtils.FrameMessage(AppEnvironment, "$msg_TooOldVersion", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    ' A version that passes leads to the data transaction chosen by the button
                    ' that was pressed; the connection stays open for it.
                    Select Case m_State
                        Case eStates.ReadData_InProgress
                            ReadData()
                        Case eStates.WriteData_InProgress, eStates.WriteAndReadData_InProgress
                            WriteData()
                    End Select
                End If
            ' Only a completed data read clears m_InitialState, which unblanks the units and makes
            ' the write buttons available.
            Case eCommTransAction.ReadData
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                m_InitialState = False
                SetButtonState(True)
                UpdateGUI()
            ' A plain write refreshes the form from the written arguments; Write+Read instead
            ' keeps the connection open for the follow-up read.
            Case eCommTransAction.WriteData
                ' m_State is still WriteAndReadData_InProgress here, and m_CommAction changes to
                ' ReadData inside ReadData(), so the next event lands in the case above.
                If m_State = eStates.WriteAndReadData_InProgress Then
                    ReadData()
                Else
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    SetButtonState(True)
                    UpdateGUI()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any failed transaction abandons the whole chain: the connection is closed and buttons
    ''' re-enabled, but m_InitialState is left unchanged, so a failed first read still blocks
    ''' writing.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' With no operation running, an error event needs no cleanup.
        If m_State = eStates.NoAction Then
            ' There are no any actions
        Else
            CloseConnection()
            SetButtonState(True)
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If
    End Sub

    ''' <summary>
    ''' Raised by the base class; this is what re-enables the buttons after PrivateInit leaves them
    ''' disabled.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        SetButtonState(True)
    End Sub

#End Region

End Class
