' Shows and edits a device's simulation settings, which are held in indexed function arguments,
' and transfers them to and from the device. PrivateInit builds the diagnosis-extension grid from
' a value-list table, translates the labels and fills the controls from the arguments through
' UpdateGUI. Each of the three buttons opens a connection, records a goal in m_State and starts by
' reading the version. OperationWithDevice_Success then advances through m_CommAction one
' completed transaction at a time: version check, password, simulation mode, data, and an optional
' read back. The error path and the last step of each sequence close the connection, reset both
' state fields and re-enable the buttons, while the text boxes are validated and normalized to the
' "0x" hex form that WriteData depends on.
Imports MIDETRA.DTM.PrivateFunctions

Partial Public Class CSimulation_PB
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "Definitions for State and Actions"

    ''' <summary>
    ''' Records which button sequence is running; OperationWithDevice_Success reads it after the
    ''' version check, and again after a data write, to decide whether to read back.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadData_InProgress
        WriteData_InProgress
        WriteAndReadData_InProgress
    End Enum

    ''' <summary>
    ''' The transaction that is waiting to complete; each success event is dispatched on this value,
    ''' so it must be set before every ReadFromDevice or WriteToDevice call.
    ''' </summary>
    Private Enum eCommTransAction
        NoAction
        ReadVersion
        ReadData
        WritePassword
        WriteSimulationMode
        WriteData
    End Enum

#End Region

#Region "Consts for function arguments"
    'Read
    'Function Argument 0: Software Identification and Revision
    'Function Argument 1: Service Password

    'Function Argument 2: Access Level for ESK4-Diag DTM
    'Function Argument 3: Simulation Mode Table
    'Function Argument 4: Simulation Mode

    'Function Argument 5: Diagnosis override extensions Table
    'Function Argument 6: Diagnosis override extension value

    'Function Argument 7: Long Status 0
    'Function Argument 8: Long Status 1
    'Function Argument 9: Long Status 2
    'Function Argument 10: Long Status 3
    'Function Argument 11: Long Status 4
    'Function Argument 12: Long Status 5
    'Function Argument 13: Long Status 6
    'Function Argument 14: Long Status 7
    'Function Argument 15: Long Status 8
    'Function Argument 16: Long Status 9
    'Function Argument 17: Long Status 10

    'Function Argument 18: No of new Values 0
    'Function Argument 19: No of new Values 1
    'Function Argument 20: No of new Values 2
    'Function Argument 21: No of new Values 3
    'Function Argument 22: No of new Values 4
    'Function Argument 23: No of new Values 5
    'Function Argument 24: No of new Values 6
    'Function Argument 25: No of new Values 7
    'Function Argument 26: No of new Values 8
    'Function Argument 27: No of new Values 9
    'Function Argument 28: No of new Values 10

    Const C_StartVersionNum As Integer = 3

    ''' <summary>
    ''' Indices into FunctionArguments. GetFunctionArguments walks indices 7 to 28 arithmetically,
    ''' so the long-status and new-values constants must stay contiguous and in this order.
    ''' </summary>
    Const C_VersionPrm As Integer = 0
    Const C_ServicePassword As Integer = 1
    Const C_DTM_AccessLevel As Integer = 2
    Const C_SimulationModeTable As Integer = 3
    Const C_SimulationMode As Integer = 4

    Const C_DiagExtTable As Integer = 5
    Const C_DiagExtSim As Integer = 6

    Const C_Ls0_LongStatus As Integer = 7
    Const C_Ls1_LongStatus As Integer = 8
    Const C_Ls2_LongStatus As Integer = 9
    Const C_Ls3_LongStatus As Integer = 10
    Const C_Ls4_LongStatus As Integer = 11
    Const C_Ls5_LongStatus As Integer = 12
    Const C_Ls6_LongStatus As Integer = 13
    Const C_Ls7_LongStatus As Integer = 14
    Const C_Ls8_LongStatus As Integer = 15
    Const C_Ls9_LongStatus As Integer = 16
    Const C_Ls10_LongStatus As Integer = 17

    ''' <summary>
    ''' Each NoOfNewValues index is its LongStatus index plus 11; LS_ToGUI and LS_FromGUI pair them
    ''' by constant name, not by that offset.
    ''' </summary>
    Const C_Ls0_NoOfNewValues As Integer = 18
    Const C_Ls1_NoOfNewValues As Integer = 19
    Const C_Ls2_NoOfNewValues As Integer = 20
    Const C_Ls3_NoOfNewValues As Integer = 21
    Const C_Ls4_NoOfNewValues As Integer = 22
    Const C_Ls5_NoOfNewValues As Integer = 23
    Const C_Ls6_NoOfNewValues As Integer = 24
    Const C_Ls7_NoOfNewValues As Integer = 25
    Const C_Ls8_NoOfNewValues As Integer = 26
    Const C_Ls9_NoOfNewValues As Integer = 27
    Const C_Ls10_NoOfNewValues As Integer = 28

#End Region

#Region "Class level variables"
    Private m_State As eStates
    Private m_CommAction As eCommTransAction
    ''' <summary>
    ''' Keeps OpenConnection from opening a second time and makes CloseConnection do nothing when no
    ''' connection is open.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Set by Close so that Validating events raised while the control is torn down return without
    ''' showing prompts.
    ''' </summary>
    Private m_ControlToTerminate As Boolean = False
    ''' <summary>
    ''' The box text captured at Enter, restored when the user declines to retry a rejected input.
    ''' </summary>
    Private m_SavedText As String
    ''' <summary>
    ''' True after the user chose to retry, so the following Enter does not overwrite m_SavedText
    ''' with the rejected input.
    ''' </summary>
    Private m_ReenterState As Boolean = False
#End Region

#Region "DiagExt"
    ''' <summary>
    ''' BitPos holds a single-bit mask (1 shifted by the table value), not the position itself;
    ''' element Idx belongs to grid row Idx+1.
    ''' </summary>
    Public Structure T_BitInfo
        Public BitPos As Long
        Public Name As String
    End Structure
    ''' <summary>
    ''' Filled by InitDiagnosisFlexGrid; SetLanguage, UpdateGUI and ExtractBitsFromFlexGrid all
    ''' index it in step with the rows of FG_Sim.
    ''' </summary>
    Private m_DiagExtSim() As T_BitInfo
#End Region

#Region "Constructors"

    ''' <summary>
    ''' PrivateInit runs after InitializeComponent because it sets properties on the designer
    ''' controls.
    ''' </summary>
    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Builds only the designer controls; PrivateInit is not called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "IFunction-Interface"

    ''' <summary>
    ''' m_ControlToTerminate is set first so that focus changes during disposal skip validation
    ''' prompts, and the connection is closed before the control is disposed.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        m_ControlToTerminate = True
        CloseConnection()
        Me.Dispose(True)
        Return MyBase.Close
    End Function

    ''' <summary>
    ''' The grid row labels come from the m_DiagExtSim names, so InitDiagnosisFlexGrid must already
    ''' have run; any exception is reported through ShowException instead of being thrown.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            prm_SimulationMode.SetLanguage(Me.Translator)
            With Me.Translator
                Me.lblHeader.Text = "  " + .GetEntry("SimulationPB_Header")
                btnWriteRead.Text = .GetEntry("btn_WriteRead")
                btnRead.Text = .GetEntry("btn_Read")
                btnWrite.Text = .GetEntry("btn_Write")
                lblLongStatus.Text = .GetEntry("lbl_LongStatus")
                lblNewValuesNum.Text = .GetEntry("lbl_NewValuesNum")
                ' Row 0 is the header row; column 0 holds the names and column 1 the bit values.
                FG_Sim.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Sim.Item(0, 1) = .GetEntry("Diag_colValue")

                Dim ValueIdx As Integer
                For ValueIdx = 0 To m_DiagExtSim.Length - 1
                    FG_Sim.Item(ValueIdx + 1, 0) = .GetEntry(m_DiagExtSim(ValueIdx).Name)
                Next
            End With
        Catch ex As Exception
            GeneralUse.CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, AppEnvironment)
        End Try
    End Sub

#End Region

#Region "Private Functions"

#Region "Private Init"
    Private Sub InitParameter(ByRef a_prm As JALDETO.GUI.Controls.CParameterControl, ByVal a_arg As IFunctionArgument, ByVal a_env As IAppEnvironment)
        With a_prm
            .AppEnv = a_env
            .FuncArg = a_arg
        End With
    End Sub
#End Region

#Region "Init DiagnosisFunction"
    ''' <summary>
    ''' Order matters: the grid and its bit table are built before SetLanguage fills their names,
    ''' and both dictionaries are added before SetLanguage looks up entries. The buttons are enabled
    ''' only when the version argument has a communication item.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")

        InitDiagnosisFlexGrid(FG_Sim, a_args(C_DiagExtTable).Value, m_DiagExtSim, a_env)
        prm_SimulationMode.AppEnv = a_env
        prm_SimulationMode.FuncArg = a_args(C_SimulationMode)
        prm_SimulationMode.Edit = a_args(C_SimulationModeTable).Value

        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        UpdateGUI()

        m_State = eStates.NoAction
        m_CommAction = eCommTransAction.NoAction
    End Sub

    ''' <summary>
    ''' Example: a table with two entries gives a two-by-two array, so lStatus.Length is 4,
    ''' lStatusNum is 2 and the grid gets three rows including the header; an entry whose value is
    ''' "5" gets BitPos 1L&lt;&lt;5 = 32. The "$" is stripped so the name can be passed to
    ''' Translator.GetEntry.
    ''' </summary>
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As IAppEnvironment)
        Dim lStatus_vl As String = GeneralUse.CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim lStatus As String(,) = GeneralUse.CUtils.ValueListToArray(lStatus_vl)
        Dim lStatusNum As Integer = lStatus.Length \ 2
        ReDim a_Diag(lStatusNum - 1)
        a_fg.Rows.Count = lStatusNum + 1
        For Idx As Integer = 0 To lStatusNum - 1
            a_Diag(Idx).Name = lStatus(Idx, 1).Replace("$", "")
            a_Diag(Idx).BitPos = (1L << CInt(lStatus(Idx, 0)))
        Next
    End Sub

#End Region

#Region "LS"

    ''' <summary>
    ''' Displays a long-status value and its new-values count, each shown as the stored hex text
    ''' with "0x" put in front.
    ''' </summary>
    Private Sub LS_ToGUI(ByRef a_tbx_x As TextBox, ByVal a_idx_1 As Integer, ByRef a_tbx_x_1 As TextBox, ByVal a_idx_2 As Integer)
        a_tbx_x.Text = "0x" + Me.FunctionArguments(a_idx_1).Value
        a_tbx_x_1.Text = "0x" + Me.FunctionArguments(a_idx_2).Value
    End Sub

    ''' <summary>
    ''' Drops the first two characters, relying on the box holding the "0x" form that LS_ToGUI and
    ''' tbx_Validating produce.
    ''' </summary>
    Private Sub LS_FromGUI(ByVal a_idx_1 As Integer, ByRef a_tbx_x As TextBox, ByVal a_idx_2 As Integer, ByRef a_tbx_x_1 As TextBox)
        Me.FunctionArguments(a_idx_1).Value = a_tbx_x.Text.Remove(0, 2)
        Me.FunctionArguments(a_idx_2).Value = a_tbx_x_1.Text.Remove(0, 2)
    End Sub

#End Region

#Region "DiagExt"

    ''' <summary>
    ''' ORs together the masks of all checked rows; for example, rows with masks 1 and 8 checked
    ''' give 9. The result is converted to hex text with a_Len as the length, and WriteData passes
    ''' 12.
    ''' </summary>
    Private Function ExtractBitsFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String
        Dim ResultValue As Long = 0
        For ValueIdx As Integer = 0 To a_Diag.Length - 1
            If a_fg.Item(ValueIdx + 1, 1) Then
                ResultValue = ResultValue Or a_Diag(ValueIdx).BitPos
            End If
        Next
        Return GeneralUse.CUtils.GetHexFromLong(ResultValue, a_Len, False)
    End Function

#End Region

#Region "Dis- En-able Fuctions/Views"
    ''' <summary>
    ''' Copies the argument values into the controls; it runs at init, on a user mode change and at
    ''' the end of a read or write sequence.
    ''' </summary>
    Private Sub UpdateGUI()
        prm_SimulationMode.IntValue = Me.FunctionArguments(C_SimulationMode).IntValue
        ' Disable the binary buttons to avoid changing value and changing Simu Mode
        prm_SimulationMode.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.ReadOnly
        SetSimulationMode(prm_SimulationMode.IntValue)

        ' Each grid cell receives the masked value, which is nonzero only when that row's bit is
        ' set in the stored value.
        Dim lDiagExt As Long = GeneralUse.CUtils.GetLongFromHex(Me.FunctionArguments(C_DiagExtSim).Value, False)
        For ValueIdx As Integer = 0 To m_DiagExtSim.Length - 1
            Dim lBitMask As Long = m_DiagExtSim(ValueIdx).BitPos
            Me.FG_Sim.Item(ValueIdx + 1, 1) = (lDiagExt And lBitMask)
        Next

        LS_ToGUI(Me.tbx_0, C_Ls0_LongStatus, Me.tbx_0_1, C_Ls0_NoOfNewValues)
        LS_ToGUI(Me.tbx_1, C_Ls1_LongStatus, Me.tbx_1_1, C_Ls1_NoOfNewValues)
        LS_ToGUI(Me.tbx_2, C_Ls2_LongStatus, Me.tbx_2_1, C_Ls2_NoOfNewValues)
        LS_ToGUI(Me.tbx_3, C_Ls3_LongStatus, Me.tbx_3_1, C_Ls3_NoOfNewValues)
        LS_ToGUI(Me.tbx_4, C_Ls4_LongStatus, Me.tbx_4_1, C_Ls4_NoOfNewValues)
        LS_ToGUI(Me.tbx_5, C_Ls5_LongStatus, Me.tbx_5_1, C_Ls5_NoOfNewValues)
        LS_ToGUI(Me.tbx_6, C_Ls6_LongStatus, Me.tbx_6_1, C_Ls6_NoOfNewValues)
        LS_ToGUI(Me.tbx_7, C_Ls7_LongStatus, Me.tbx_7_1, C_Ls7_NoOfNewValues)
        LS_ToGUI(Me.tbx_8, C_Ls8_LongStatus, Me.tbx_8_1, C_Ls8_NoOfNewValues)
        LS_ToGUI(Me.tbx_9, C_Ls9_LongStatus, Me.tbx_9_1, C_Ls9_NoOfNewValues)
        LS_ToGUI(Me.tbx_10, C_Ls10_LongStatus, Me.tbx_10_1, C_Ls10_NoOfNewValues)
    End Sub

    ''' <summary>
    ''' Mode 0 hides both panels, 1 shows the long-status panel and 2 shows the diagnosis-extension
    ''' panel; any other value leaves visibility unchanged.
    ''' </summary>
    Private Sub SetSimulationMode(ByVal a_mode As Integer)
        Select Case a_mode
            Case 0
                Me.pnlDiagExt.Visible = False
                Me.pnlGDC_Status.Visible = False
            Case 1
                Me.pnlDiagExt.Visible = False
                Me.pnlGDC_Status.Visible = True
            Case 2
                Me.pnlDiagExt.Visible = True
                Me.pnlGDC_Status.Visible = False
        End Select
    End Sub
#End Region


#End Region

#Region "Device Communication"
    ''' <summary>
    ''' Passing False disables all three buttons while a sequence runs. Passing True enables Read
    ''' when the version argument has a communication item, and enables Write and Write+Read only
    ''' when the access level is also at least 1.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim ReadEna As Boolean = False
        Dim WriteEna As Boolean = False

        If a_ena Then
            ReadEna = (Me.FunctionArguments(C_VersionPrm).CommunicationItem <> "")
            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then WriteEna = ReadEna
        End If
        Me.btnRead.Enabled = ReadEna
        Me.btnWrite.Enabled = WriteEna
        Me.btnWriteRead.Enabled = WriteEna
    End Sub

    ''' <summary>
    ''' Returns False when a connection is already open, so a click cannot start a second sequence
    ''' over a running one; it also returns False when ICommunication is Nothing.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then : Return False : End If
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' Returns at once when nothing is open, so every end path can call it without checking first.
    ''' </summary>
    Private Sub CloseConnection()
        If Not m_IsConnectionOpened Then : Return : End If
        If Not IsNothing(ICommunication) Then
            ICommunication.closeConnection()
        End If
        m_IsConnectionOpened = False
    End Sub

    ''' <summary>
    ''' Every button sequence starts here; the version reply is checked in
    ''' OperationWithDevice_Success before anything else is read or written.
    ''' </summary>
    Private Sub ReadVersion()
        m_CommAction = eCommTransAction.ReadVersion
        ReadFromDevice(Me.FunctionArguments(C_VersionPrm))
    End Sub

    ''' <summary>
    ''' Read layout (24 items): simulation mode, the diagnosis-extension value, then the 22
    ''' long-status and new-values arguments. Write layout depends on the mode: mode 1 sends only
    ''' the 22 long-status arguments, and any other mode sends only the diagnosis-extension value.
    ''' </summary>
    Private Function GetFunctionArguments(ByVal a_SimMode As Integer, ByVal a_Read As Boolean) As IFunctionArgument()
        If a_Read Then
            GetFunctionArguments = New IFunctionArgument(23) {}
            ' First element to read
            GetFunctionArguments.SetValue(Me.FunctionArguments(C_SimulationMode), 0)
            GetFunctionArguments.SetValue(Me.FunctionArguments(C_DiagExtSim), 1)
            ' Idx runs 0 to 21 and covers the 22 arguments 7 to 28.
            For Idx As Integer = 0 To C_Ls10_NoOfNewValues - C_Ls0_LongStatus
                GetFunctionArguments.SetValue(Me.FunctionArguments(Idx + C_Ls0_LongStatus), Idx + 2)
            Next
        Else
            If a_SimMode = 1 Then
                GetFunctionArguments = New IFunctionArgument(21) {}
                For Idx As Integer = 0 To C_Ls10_NoOfNewValues - C_Ls0_LongStatus
                    GetFunctionArguments.SetValue(Me.FunctionArguments(Idx + C_Ls0_LongStatus), Idx)
                Next
            Else
                GetFunctionArguments = New IFunctionArgument(0) {}
                GetFunctionArguments.SetValue(Me.FunctionArguments(C_DiagExtSim), 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads all 24 arguments whatever the mode, because the read branch of GetFunctionArguments
    ''' ignores a_SimMode.
    ''' </summary>
    Private Sub ReadData()
        Dim FunctionArguments() As IFunctionArgument = GetFunctionArguments(Me.FunctionArguments(C_SimulationMode).IntValue, True)
        m_CommAction = eCommTransAction.ReadData
        ReadFromDevice(FunctionArguments)
    End Sub

    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        WriteToDevice(Me.FunctionArguments(C_ServicePassword))
    End Sub

    ''' <summary>
    ''' Copies the edited controls into the arguments for the current mode only (the text boxes in
    ''' mode 1, the grid bits in mode 2), then writes the matching subset. With mode 0 the success
    ''' handler never calls this.
    ''' </summary>
    Private Sub WriteData()
        Dim FunctionArguments() As IFunctionArgument
        Dim SimMode As Integer = Me.FunctionArguments(C_SimulationMode).IntValue

        Select Case SimMode ' Simulation Mode
            Case 1
                LS_FromGUI(C_Ls0_LongStatus, Me.tbx_0, C_Ls0_NoOfNewValues, Me.tbx_0_1)
                LS_FromGUI(C_Ls1_LongStatus, Me.tbx_1, C_Ls1_NoOfNewValues, Me.tbx_1_1)
                LS_FromGUI(C_Ls2_LongStatus, Me.tbx_2, C_Ls2_NoOfNewValues, Me.tbx_2_1)
                LS_FromGUI(C_Ls3_LongStatus, Me.tbx_3, C_Ls3_NoOfNewValues, Me.tbx_3_1)
                LS_FromGUI(C_Ls4_LongStatus, Me.tbx_4, C_Ls4_NoOfNewValues, Me.tbx_4_1)
                LS_FromGUI(C_Ls5_LongStatus, Me.tbx_5, C_Ls5_NoOfNewValues, Me.tbx_5_1)
                LS_FromGUI(C_Ls6_LongStatus, Me.tbx_6, C_Ls6_NoOfNewValues, Me.tbx_6_1)
                LS_FromGUI(C_Ls7_LongStatus, Me.tbx_7, C_Ls7_NoOfNewValues, Me.tbx_7_1)
                LS_FromGUI(C_Ls8_LongStatus, Me.tbx_8, C_Ls8_NoOfNewValues, Me.tbx_8_1)
                LS_FromGUI(C_Ls9_LongStatus, Me.tbx_9, C_Ls9_NoOfNewValues, Me.tbx_9_1)
                LS_FromGUI(C_Ls10_LongStatus, Me.tbx_10, C_Ls10_NoOfNewValues, Me.tbx_10_1)
            Case 2
                Me.FunctionArguments(C_DiagExtSim).Value = ExtractBitsFromFlexGrid(FG_Sim, m_DiagExtSim, 12)
        End Select

        FunctionArguments = GetFunctionArguments(SimMode, False)
        m_CommAction = eCommTransAction.WriteData
        WriteToDevice(FunctionArguments)

    End Sub
#End Region

#Region "Events"

#Region "Function Buttons"
    ''' <summary>
    ''' A user mode change is stored in the argument at once and the panels switch; nothing reaches
    ''' the device until a write button is pressed.
    ''' </summary>
    Private Sub SimulationMode_Changed(ByVal Sender As JALDETO.GUI.Controls.CParameterControl) Handles prm_SimulationMode.DataChangedByUser
        Me.FunctionArguments(C_SimulationMode).IntValue = Sender.IntValue
        UpdateGUI()
    End Sub
    ''' <summary>
    ''' Buttons are disabled and m_State is set before ReadVersion, because the success handler
    ''' reads m_State once the version arrives.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If OpenConnection(TValidateType.ConnectionType_SI) Then
            SetButtonState(False)
            m_State = eStates.ReadData_InProgress
            ReadVersion()
        End If

    End Sub
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        If OpenConnection(TValidateType.ConnectionType_SI) Then
            SetButtonState(False)
            m_State = eStates.WriteData_InProgress
            ReadVersion()
        End If

    End Sub

    ''' <summary>
    ''' Differs from Write only in m_State, which makes the success handler read back after the data
    ''' write.
    ''' </summary>
    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        If OpenConnection(TValidateType.ConnectionType_SI) Then
            SetButtonState(False)
            m_State = eStates.WriteAndReadData_InProgress
            ReadVersion()
        End If

    End Sub
#End Region

#Region "Textbox Validation"

    ''' <summary>
    ''' Skips saving on a return after a retry, so m_SavedText still holds the text the box had
    ''' before the rejected input.
    ''' </summary>
    Private Sub tbx_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbx_0_1.Enter, tbx_0.Enter, tbx_1_1.Enter, tbx_1.Enter, tbx_2_1.Enter, tbx_2.Enter, tbx_3_1.Enter, tbx_3.Enter, tbx_4_1.Enter, tbx_4.Enter, tbx_5_1.Enter, tbx_5.Enter, tbx_6_1.Enter, tbx_6.Enter, tbx_7_1.Enter, tbx_7.Enter, tbx_8_1.Enter, tbx_8.Enter, tbx_9_1.Enter, tbx_9.Enter, tbx_10_1.Enter, tbx_10.Enter
        Dim tbx As System.Windows.Forms.TextBox = sender
        If m_ReenterState = False Then
            m_SavedText = tbx.Text
        Else
            m_ReenterState = False
        End If
    End Sub
    Private Sub tbx_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbx_0.Validating, tbx_1_1.Validating, tbx_1.Validating, tbx_2_1.Validating, tbx_2.Validating, tbx_3_1.Validating, tbx_3.Validating, tbx_4_1.Validating, tbx_4.Validating, tbx_5_1.Validating, tbx_5.Validating, tbx_6_1.Validating, tbx_6.Validating, tbx_7_1.Validating, tbx_7.Validating, tbx_8_1.Validating, tbx_8.Validating, tbx_9_1.Validating, tbx_9.Validating, tbx_10_1.Validating, tbx_10.Validating, tbx_0_1.Validating
        If m_ControlToTerminate Then Exit Sub
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim LenToGrow As Integer
        Dim MaxNumber As Long
        Dim tbx As System.Windows.Forms.TextBox = sender

        ' Name length picks the limits: "tbx_0_1" to "tbx_10_1" (7 to 8 characters) are new-values
        ' counts with 4 hex digits up to 65535, and "tbx_0" to "tbx_10" (5 to 6 characters) are
        ' long-status values with 8 digits up to 4294967295. Renaming a box changes its limits.
        If tbx.Name.Length > 6 Then
            LenToGrow = 4
            MaxNumber = 65535
        Else
            LenToGrow = 8
            MaxNumber = 4294967295
        End If

        Dim hexString As String = tbx.Text
        Dim localValue As Long

        ' Input starting with "0x" in either case is read as hex; anything else is parsed as a
        ' decimal number by CLng.
        If hexString.ToLower.StartsWith("0x") Then 'ExtractedHex value
            hexString = hexString.Remove(0, 2)

            hexString = hexString.Replace(" ", "") ' remove possible gaps in string
            If Not GeneralUse.CUtils.IsValidHexString(hexString) Then
                ' Yes keeps focus in the box through e.Cancel and marks a retry; No restores the
                ' text saved at Enter and lets focus move on.
                If GeneralUse.CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputFormat") + vbNewLine + Translator.GetEntry("msg_WouldYouLikeRepeat"), "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tbx.Text = m_SavedText
                    e.Cancel = False
                End If
                Exit Sub
            End If
            ' More than 16 hex digits is rejected here, before conversion. The range check
            ' against MaxNumber follows.
            If hexString.Length > 16 Then
                If GeneralUse.CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_HexStringTooLong") + vbNewLine + Translator.GetEntry("msg_WouldYouLikeRepeat"), "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tbx.Text = m_SavedText
                    e.Cancel = False
                End If
                Exit Sub
            End If
            localValue = GeneralUse.CUtils.GetLongFromHex(hexString, True)
        Else ' try to extract decimal value
            Try
                ' If CLng fails, its exception message is shown. For example, "300" in tbx_3_1
                ' passes because 300 is at most 65535, while "70000" there is rejected by the
                ' range check below.
                localValue = CLng(hexString)
            Catch ex As Exception
                If GeneralUse.CUtils.FrameMessage(AppEnvironment, ex.Message + vbNewLine + Translator.GetEntry("msg_WouldYouLikeRepeat"), "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_ReenterState = True
                    e.Cancel = True
                    Exit Sub
                Else
                    tbx.Text = m_SavedText
                    e.Cancel = False
                    Exit Sub
                End If
            End Try
        End If

        ' Check received Value
        If localValue < 0 Or localValue > MaxNumber Then
            ' Negative values, such as a decimal "-1", fail here just like values above MaxNumber.
            If GeneralUse.CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputValue") + vbNewLine + Translator.GetEntry("msg_WouldYouLikeRepeat"), "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                m_ReenterState = True
                e.Cancel = True
            Else
                tbx.Text = m_SavedText
                e.Cancel = False
            End If
            Exit Sub
        Else ' Return Normalized Value back
            ' Accepted input is rewritten in "0x" form with LenToGrow as the length, which is the
            ' form LS_FromGUI later strips.
            tbx.Text = "0x" + GeneralUse.CUtils.GetHexFromLong(localValue, LenToGrow, True)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs once for each completed transaction; m_CommAction tells which one finished, and this
    ''' handler starts the next. The write chain is version, password, simulation mode, data, a read
    ''' back for Write+Read, then close.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished

        Select Case m_CommAction
            Case eCommTransAction.ReadVersion
                ' The byte HexToByte takes at offset 0 of the version value is compared with
                ' C_StartVersionNum; for example, 2 ends the sequence with a message and 3 or more
                ' continues.
                Dim VersionNr As Byte = GeneralUse.CUtils.HexToByte(Me.FunctionArguments(C_VersionPrm).Value, 0)
                If VersionNr < C_StartVersionNum Then
                    SetButtonState(True)
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    GeneralUse.CUtils.FrameMessage(Me.AppEnvironment, "$msg_TooOldVersion", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Select Case m_State
                        Case eStates.ReadData_InProgress
                            ReadData()
                        Case eStates.WriteData_InProgress, eStates.WriteAndReadData_InProgress
                            WritePassword()
                    End Select
                End If
            Case eCommTransAction.ReadData
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                SetButtonState(True)
                UpdateGUI()
            Case eCommTransAction.WritePassword
                ' The integer is used as a condition: any nonzero mode goes through
                ' WriteSimulationMode to WriteData(). Mode 0 sets WriteData directly, so finishing
                ' the mode write ends the sequence without sending data.
                If Me.FunctionArguments(C_SimulationMode).IntValue Then
                    m_CommAction = eCommTransAction.WriteSimulationMode
                Else
                    m_CommAction = eCommTransAction.WriteData
                End If
                WriteToDevice(Me.FunctionArguments(C_SimulationMode))
            Case eCommTransAction.WriteSimulationMode
                WriteData()
            Case eCommTransAction.WriteData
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
    ''' Does nothing when no sequence is running; otherwise it closes the connection and returns the
    ''' panel to idle without calling UpdateGUI.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        If m_State = eStates.NoAction Then Return
        CloseConnection()
        SetButtonState(True)
        m_State = eStates.NoAction
        m_CommAction = eCommTransAction.NoAction
    End Sub

    ''' <summary>
    ''' Re-enables the buttons, subject to access level, whenever the base reports that an update of
    ''' external control data has finished.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        SetButtonState(True)
    End Sub

#End Region

End Class
