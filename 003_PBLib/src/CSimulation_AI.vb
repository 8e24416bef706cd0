' Shows and edits the simulation, output, block mode, scaling, limit and fail-safe values of an
' analog input block. All of these values live in FunctionArguments, indexed by SimData. The
' argument constructor runs PrivateInit, which loads the code/caption tables, builds the three-row
' mode table, sets the captions and fills the controls through UpdateGUI. The buttons call
' ReadData or WriteData, which pass argument sets to the base class. The base class's finish
' events then re-enable the buttons, refresh the form, or start a read after a write through
' m_ReadAfterWrite. The selected target mode decides what is editable and written: code 8 uses the
' simulation fields, 16 the OUT fields, and any other code writes the mode alone.
Imports JALDETO.GUI

Imports MIDETRA.DTM.PrivateFunctions

<Global.System.CLSCompliant(False)> Partial Public Class CSimulation_AI
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Sub-Types of Variables used in this class
    Enum SimData
        ''' <summary>
        ''' Each value indexes the argument array. The Table members carry value list names that
        ''' PrivateInit loads. The other members are device values that UpdateGUI shows and ReadData
        ''' or WriteData transfer.
        ''' </summary>
        UnitTable = 0
        QualityTable = 1
        StatusTable = 2
        OUT_Value = 3
        OUT_Quality = 4
        OUT_Status = 5
        OUT_Unit = 6
        OUT_Scale_0 = 7
        OUT_Scale_100 = 8
        SimEnabledTable = 9
        FB_ModeTable = 10
        AI_FailSafeModeTable = 11
        Channel = 12
        ChannelUnit = 13
        PV_Scale_0 = 14
        PV_Scale_100 = 15
        Sim_Enable = 16
        Sim_Value = 17
        Sim_Quality = 18
        Sim_Status = 19
        ActualMode = 20
        TargetMode = 21
        FailSafeMode = 22
        FailSafeValue = 23
        HiHi = 24
        Hi = 25
        Lo = 26
        LoLo = 27
    End Enum


    'Class member used for controls
    Private m_Unit As String(,)
    ''' <summary>
    ''' Like m_Unit, each table has one row per entry: column 0 is a numeric code as text, which
    ''' CInt must be able to parse, and column 1 is a caption. A caption starting with "$" is a
    ''' translation key.
    ''' </summary>
    Private m_SimEnabled As String(,)
    Private m_Quality As String(,)
    Private m_Status As String(,)
    Private m_FB_Mode As String(,)
    Private m_AI_FailSafeMode As String(,)
    ''' <summary>
    ''' Set by the Write &amp; Read button and consumed by OperationWithDevice_Success, which then
    ''' starts ReadData. It is cleared on a failed transaction or a failed input check, so no read
    ''' follows.
    ''' </summary>
    Private m_ReadAfterWrite As Boolean
    Private m_idx_ModeMAN As Integer
    Private m_idx_ModeAUTO As Integer
    Private m_idx_ModeOS As Integer
    Private m_idx_QualityOS As Integer
    ''' <summary>
    ''' TextBox_Leave checks this and returns at once, so no input message appears while Close
    ''' disposes the controls.
    ''' </summary>
    Private m_ControlToTerminate As Boolean
    ''' <summary>
    ''' Stays True until a transaction finishes with the channel unchanged. Until then the write
    ''' buttons stay disabled and the unit labels stay blank.
    ''' </summary>
    Private m_InitialState As Boolean
    ''' <summary>
    ''' Never reset, so after one Read click every external data update during the initial state
    ''' starts another read.
    ''' </summary>
    Private m_btnRead_Pressed As Boolean
    ''' <summary>
    ''' Channel taken from the arguments at start. It is compared after each transaction to detect
    ''' that the channel argument changed.
    ''' </summary>
    Private m_ConnectedChannel As Integer

    ''' <summary>
    ''' InitializeComponent must run before PrivateInit, because PrivateInit colours controls and
    ''' fills the comboboxes.
    ''' </summary>
    Public Sub New(ByVal a_args As IFunctionArgument(), ByVal a_env As IAppEnvironment)
        MyBase.new(a_args, a_env)
        m_ReadAfterWrite = False
        m_ControlToTerminate = False
        m_InitialState = True
        m_btnRead_Pressed = False

        InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Builds the controls only. The lookup tables and the channel stay unset, because PrivateInit
    ''' runs only in the argument constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_ReadAfterWrite = False
        m_ControlToTerminate = False
        m_InitialState = True
        m_btnRead_Pressed = False

        InitializeComponent()
    End Sub
    Public Overrides Function Close() As Boolean
        ' set this to prevent processing of events while elements are disposed
        m_ControlToTerminate = True
        ' The base Close runs after disposal, and its result is returned.
        Dispose(True)
        Return MyBase.Close()
    End Function

    ''' <summary>
    ''' Refreshes every caption from the Translator and refills the comboboxes, so "$" captions are
    ''' translated again in the new language. Errors are shown, not rethrown.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Translator
                lblHeader.Text = "  " & .GetEntry("Sim_Header")
                btnWriteRead.Text = .GetEntry("btn_WriteRead")
                btnRead.Text = .GetEntry("btn_Read")
                btnWrite.Text = .GetEntry("btn_Write")
                lblSimulationData.Text = .GetEntry("Sim_SimulationData")
                lblSimVal.Text = .GetEntry("Sim_Value")
                lblSimQuality.Text = .GetEntry("Sim_Quality")
                lblSimStatus.Text = .GetEntry("Sim_Status")
                lblSimEnable.Text = .GetEntry("Sim_Enable")
                lblAI_OUT.Text = .GetEntry("Sim_OutData")
                lblAI_OUT_Val.Text = .GetEntry("Sim_Value")
                lblAI_OUT_Quality.Text = .GetEntry("Sim_Quality")
                lblAI_OUT_Status.Text = .GetEntry("Sim_Status")
                lblAI_Config.Text = .GetEntry("Sim_AI_Config")
                lblAI_Mode.Text = .GetEntry("Sim_AI_Mode")
                lblAI_ActualMode.Text = .GetEntry("Sim_AI_ActualMode")
                lblAI_TargetMode.Text = .GetEntry("Sim_AI_TargetMode")
                lblScaling.Text = .GetEntry("Sim_Scaling")
                lbl_0.Text = .GetEntry("Sim_0")
                lbl_100.Text = .GetEntry("Sim_100")
                lblPVScale.Text = .GetEntry("Sim_PVScale")
                lblOUTScale.Text = .GetEntry("Sim_OUTScale")
                lblLimits.Text = .GetEntry("Sim_Limits")
                lblWarning.Text = .GetEntry("Sim_Warning")
                lblAlarm.Text = .GetEntry("Sim_Alarm")
                lblHiLim.Text = .GetEntry("Sim_HiLim")
                lblLoLim.Text = .GetEntry("Sim_LoLim")
                lblFailSafe.Text = .GetEntry("Sim_FailSafe")
                lblFailSafeMode.Text = .GetEntry("Sim_FailSafeMode")
                lblFailSafeVal.Text = .GetEntry("Sim_FailSafeVal")

                ' Without a value argument the default 0 is matched. A row with code 0 becomes
                ' selected; otherwise the earlier selection is kept, or the first row if that
                ' selection is out of range.
                SetVListToCombobox(cbxSimEnable, m_SimEnabled)
                SetVListToCombobox(cbxSimQuality, m_Quality)
                SetVListToCombobox(cbxSimStatus, m_Status)
                SetVListToCombobox(cbxAI_OUT_Quality, m_Quality)
                SetVListToCombobox(cbxAI_OUT_Status, m_Status)
                SetVListToCombobox(cbxAI_ActualMode, m_FB_Mode)
                SetVListToCombobox(cbxFailSafeMode, m_AI_FailSafeMode)
                ' The argument's mode is selected, so the change handler keeps it.
                SetVListToCombobox(cbxAI_TargetMode, m_FB_Mode, FunctionArguments(SimData.TargetMode).IntValue)
            End With

        Catch ex As Exception
            CUtils.ShowException(Reflection.MethodInfo.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The tables are loaded before SetLanguage fills the comboboxes, and the
    ''' dictionaries are added before the "$" captions are translated. UpdateGUI runs last, because
    ''' the mode checks need a selected target mode.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' m_InitialState is still True, so all three buttons start disabled until a transaction
        ' finishes.
        SetButtonState(False)

        'for keeping our hands off from missing globalization, virtual lists are used
        'instance variables must be read only, once during startup of object
        Dim l_FB_Mode As String(,) = Nothing
        LoadVListToArray(m_Unit, a_args(SimData.UnitTable).Value, a_env)
        LoadVListToArray(m_SimEnabled, a_args(SimData.SimEnabledTable).Value, a_env)
        LoadVListToArray(m_Quality, a_args(SimData.QualityTable).Value, a_env)
        LoadVListToArray(m_Status, a_args(SimData.StatusTable).Value, a_env)
        LoadVListToArray(l_FB_Mode, a_args(SimData.FB_ModeTable).Value, a_env)
        m_ConnectedChannel = a_args(SimData.Channel).IntValue

        ' The mode list is fixed to three codes, whatever the loaded table holds. Only the
        ' captions are taken from the table. UpdateGUI and WriteData treat 8 and 16 specially, and
        ' 128 gets neither behaviour.
        m_FB_Mode = New String(2, 1) {}
        m_FB_Mode(0, 0) = "8"
        m_FB_Mode(1, 0) = "16"
        m_FB_Mode(2, 0) = "128"

        Dim l_idx As Integer
        ' Each table row holds a code and a caption, so Length \ 2 is the row count, e.g. 4 rows
        ' give Length 8 and indexes 0 to 3. A code missing from the table leaves its caption
        ' Nothing, and the comboboxes show the code instead.
        For l_idx = 0 To l_FB_Mode.Length \ 2 - 1
            If m_FB_Mode(0, 0) = l_FB_Mode(l_idx, 0) Then
                m_FB_Mode(0, 1) = l_FB_Mode(l_idx, 1)
            End If
            If m_FB_Mode(1, 0) = l_FB_Mode(l_idx, 0) Then
                m_FB_Mode(1, 1) = l_FB_Mode(l_idx, 1)
            End If
            If m_FB_Mode(2, 0) = l_FB_Mode(l_idx, 0) Then
                m_FB_Mode(2, 1) = l_FB_Mode(l_idx, 1)
            End If
        Next
        LoadVListToArray(m_AI_FailSafeMode, a_args(SimData.AI_FailSafeModeTable).Value, a_env)

        Translator.AddDictionaryFile("PBLib")
        Translator.AddDictionaryFile("DTMDataModel")

        SetLanguage(a_env.Language)

        UpdateGUI()

    End Sub

    ''' <summary>
    ''' Fetches the named value list's Value and Name columns and turns them into a two-column
    ''' array. It is assigned through ByRef into the field or local the caller passed.
    ''' </summary>
    Private Sub LoadVListToArray(ByRef a_arr As String(,), ByVal a_TableName As String, ByVal a_env As IAppEnvironment)
        'reading from dtm data dictionary only to avoid unwanted dependency from SDD
        Dim l_v As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = CUtils.ValueListToArray(l_v)
    End Sub

    ''' <summary>
    ''' Rebuilds the items and chooses the selection in this order: the last row whose code equals
    ''' a_Val, else the previous index, else 0 if that index is out of range. Example: codes
    ''' 8/16/128 with a_Val 16 select index 1; no match with a previous index of -1 selects 0.
    ''' </summary>
    Private Sub SetVListToCombobox(ByVal a_cbx As ComboBox, ByVal a_arr As String(,), Optional ByVal a_Val As Integer = 0)
        Dim l_idx As Integer, l_caption As String
        Dim l_MaxIdx As Integer = a_arr.Length \ 2
        ' Read before Items.Clear, which would reset the selection.
        Dim l_cur_idx As Integer = a_cbx.SelectedIndex

        a_cbx.Items.Clear()
        For l_idx = 0 To l_MaxIdx - 1
            ' A mode code missing from the table has no caption and shows as its code.
            l_caption = If(a_arr(l_idx, 1), a_arr(l_idx, 0))
            If l_caption.StartsWith("$") Then l_caption = Translator.GetEntry(l_caption.Remove(0, 1))
            a_cbx.Items.Add(l_caption)
            If CInt(a_arr(l_idx, 0)) = a_Val Then l_cur_idx = l_idx
        Next
        If l_cur_idx < 0 Or l_cur_idx >= a_cbx.Items.Count Then l_cur_idx = 0
        ' This can raise SelectedIndexChanged. For the target mode box, that runs the handler that
        ' stores the mode and calls UpdateGUI.
        a_cbx.SelectedIndex = l_cur_idx
    End Sub
    ''' <summary>
    ''' Returns the row of the first matching code, or 0 when nothing matches. Example: codes
    ''' 8/16/128 give 1 for 16, and 0 for 64, which is then shown as the first row.
    ''' </summary>
    Private Function GetCorrespondingIndex(ByVal a_arr As String(,), ByVal a_Val As Integer) As Integer
        Dim l_idx As Integer
        Dim l_MaxIdx As Integer = a_arr.Length \ 2
        Dim l_cur_idx As Integer = 0

        For l_idx = 0 To l_MaxIdx - 1
            If CInt(a_arr(l_idx, 0)) = a_Val Then
                l_cur_idx = l_idx
                Exit For
            End If
        Next
        Return l_cur_idx
    End Function
    ''' <summary>
    ''' Returns the caption of the first row whose code matches, translated when it starts with "$".
    ''' It returns "NDEF" when no row matches.
    ''' </summary>
    Private Function GetCorrespondingText(ByVal a_arr As String(,), ByVal a_Val As Integer) As String
        Dim l_idx As Integer, l_caption As String = "NDEF"
        Dim l_MaxIdx As Integer = a_arr.Length \ 2

        For l_idx = 0 To l_MaxIdx - 1
            If CInt(a_arr(l_idx, 0)) = a_Val Then
                l_caption = a_arr(l_idx, 1)
                Exit For
            End If
        Next
        If l_caption.StartsWith("$") Then l_caption = Translator.GetEntry(l_caption.Remove(0, 1))
        Return l_caption
    End Function

    ''' <summary>
    ''' Copies every displayed value from FunctionArguments into the controls and sets which fields
    ''' are editable. Errors are shown, not rethrown.
    ''' </summary>
    Private Sub UpdateGUI()
        Try
            'Update of Analog Input enables based on block mode
            txtSimVal.Enabled = IsBlockMode_AUTO()
            cbxSimQuality.Enabled = IsBlockMode_AUTO()
            cbxSimStatus.Enabled = IsBlockMode_AUTO()
            cbxSimEnable.Enabled = IsBlockMode_AUTO()

            ' With mode 8 only the simulation fields are editable, with 16 only the OUT fields,
            ' and with 128 neither group.
            txtAI_OUT_Val.Enabled = IsBlockMode_MAN()
            cbxAI_OUT_Quality.Enabled = IsBlockMode_MAN()
            cbxAI_OUT_Status.Enabled = IsBlockMode_MAN()

            ' The channel unit labels the simulation value and the PV scale. OUT_Unit, below,
            ' labels the output value, OUT scale, limits and fail-safe value.
            Dim l_tmp As String = GetCorrespondingText(m_Unit, FunctionArguments(SimData.ChannelUnit).IntValue)
            ' Blank until the first transaction completes, so no unit is shown before device data
            ' has been read.
            If m_InitialState Then l_tmp = ""
            lblSimValUnit.Text = l_tmp
            lblPVScale_Unit.Text = l_tmp

            l_tmp = GetCorrespondingText(m_Unit, FunctionArguments(SimData.OUT_Unit).IntValue)
            If m_InitialState Then l_tmp = ""
            lblAI_OUT_Unit.Text = l_tmp
            lblOUTScale_Unit.Text = l_tmp
            lblHiHi_Unit.Text = l_tmp
            lblLo_Unit.Text = l_tmp
            lblFailSafeVal_Unit.Text = l_tmp

            cbxSimEnable.SelectedIndex = GetCorrespondingIndex(m_SimEnabled, FunctionArguments(SimData.Sim_Enable).IntValue)
            txtSimVal.Text = FunctionArguments(SimData.Sim_Value).Value
            cbxSimQuality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(SimData.Sim_Quality).IntValue)
            cbxSimStatus.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(SimData.Sim_Status).IntValue)

            txtPVScale_0.Text = FunctionArguments(SimData.PV_Scale_0).Value
            txtPVScale_100.Text = FunctionArguments(SimData.PV_Scale_100).Value

            txtOUTScale_0.Text = FunctionArguments(SimData.OUT_Scale_0).Value
            txtOUTScale_100.Text = FunctionArguments(SimData.OUT_Scale_100).Value

            txtAI_OUT_Val.Text = FunctionArguments(SimData.OUT_Value).Value
            cbxAI_OUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(SimData.OUT_Quality).IntValue)
            cbxAI_OUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(SimData.OUT_Status).IntValue)

            cbxAI_ActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, FunctionArguments(SimData.ActualMode).IntValue)
            ' If this changes the index, the handler stores the same code and calls UpdateGUI
            ' again. That second pass sets the same index, so no further event is raised.
            cbxAI_TargetMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, FunctionArguments(SimData.TargetMode).IntValue)
            txtHiHiVal.Text = FunctionArguments(SimData.HiHi).Value
            txtHiVal.Text = FunctionArguments(SimData.Hi).Value
            txtLoVal.Text = FunctionArguments(SimData.Lo).Value
            txtLoLoVal.Text = FunctionArguments(SimData.LoLo).Value
            cbxFailSafeMode.SelectedIndex = GetCorrespondingIndex(m_AI_FailSafeMode, FunctionArguments(SimData.FailSafeMode).IntValue)
            txtFailSafeVal.Text = FunctionArguments(SimData.FailSafeValue).Value

        Catch ex As Exception
            CUtils.ShowException(Reflection.MethodInfo.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the code of the selected target mode row. This needs a selection and the combobox
    ''' rows in the same order as m_FB_Mode.
    ''' </summary>
    Private Function IsBlockMode_AUTO() As Boolean
        Return m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0) = "8"
    End Function

    Private Function IsBlockMode_MAN() As Boolean
        Return m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0) = "16"
    End Function

    ''' <summary>
    ''' The Read button always follows a_ena. The write buttons stay disabled during the initial
    ''' state.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        If m_InitialState Then
            btnWriteRead.Enabled = False
            btnWrite.Enabled = False
        Else
            btnWriteRead.Enabled = a_ena
            btnWrite.Enabled = a_ena
        End If
        btnRead.Enabled = a_ena
    End Sub

    ''' <summary>
    ''' Buttons stay disabled until the base class reports that the transaction finished. Indexes 0
    ''' to 21 hold the 22 device values, Channel and both unit codes, and the success handler then
    ''' shows them through UpdateGUI.
    ''' </summary>
    Private Sub ReadData()
        SetButtonState(False)
        Dim a_args(21) As IFunctionArgument
        a_args(0) = FunctionArguments(SimData.Sim_Enable)
        a_args(1) = FunctionArguments(SimData.Sim_Value)
        a_args(2) = FunctionArguments(SimData.Sim_Quality)
        a_args(3) = FunctionArguments(SimData.Sim_Status)
        a_args(4) = FunctionArguments(SimData.OUT_Value)
        a_args(5) = FunctionArguments(SimData.OUT_Quality)
        a_args(6) = FunctionArguments(SimData.OUT_Status)
        a_args(7) = FunctionArguments(SimData.ActualMode)
        a_args(8) = FunctionArguments(SimData.TargetMode)
        a_args(9) = FunctionArguments(SimData.FailSafeMode)
        a_args(10) = FunctionArguments(SimData.FailSafeValue)
        a_args(11) = FunctionArguments(SimData.PV_Scale_0)
        a_args(12) = FunctionArguments(SimData.PV_Scale_100)
        a_args(13) = FunctionArguments(SimData.OUT_Scale_0)
        a_args(14) = FunctionArguments(SimData.OUT_Scale_100)
        a_args(15) = FunctionArguments(SimData.HiHi)
        a_args(16) = FunctionArguments(SimData.Hi)
        a_args(17) = FunctionArguments(SimData.Lo)
        a_args(18) = FunctionArguments(SimData.LoLo)
        a_args(19) = FunctionArguments(SimData.Channel)
        a_args(20) = FunctionArguments(SimData.ChannelUnit)
        a_args(21) = FunctionArguments(SimData.OUT_Unit)

        MyBase.ReadFromDevice(a_args)
    End Sub
    ''' <summary>
    ''' The target mode always goes first. Mode 8 adds the four simulation values (5 arguments),
    ''' mode 16 adds the three OUT values (4 arguments), and any other mode sends only the mode (1
    ''' argument).
    ''' </summary>
    Private Sub WriteData()
        Dim l_args() As IFunctionArgument
        ReDim l_args(0)

        'As a convenience, operator does not need to write Status and Quality for AI block
        'setting of Quality and Status is done automatically

        'write values OUT & Quality & Status
        'are written manually by ProgrammMode
        'are overgrittn by automode by device

        'is overrun by simulation mode
        'in newer firmware releases an override in manual mode can be configured, too.

        '---------------TargetMode----------------
        l_args(0) = FunctionArguments(SimData.TargetMode)
        ' Takes the code from the selected row, e.g. row 1 gives 16.
        l_args(0).IntValue = CInt(m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0))

        If IsBlockMode_AUTO() Then
            'validate write daten
            If Not (IsNumeric(txtSimVal.Text)) Then
                CUtils.FrameMessage(AppEnvironment, _
                "$msg_IncorrectSimValue", _
                "$cpt_InputError", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
                ' Returns before SetButtonState, so nothing is written and the buttons stay
                ' enabled. No write means no read after it either.
                m_ReadAfterWrite = False
                Return
            End If

            ' Preserve keeps the target mode already stored at index 0.
            ReDim Preserve l_args(0 + 4)
            '---------------Simulation Mode---------------
            l_args(1) = FunctionArguments(SimData.Sim_Enable)
            l_args(1).IntValue = CInt(m_SimEnabled(cbxSimEnable.SelectedIndex, 0))

            '---------------Simulation Value--------------
            l_args(2) = FunctionArguments(SimData.Sim_Value)
            ' The IsNumeric check above makes this conversion succeed for the current text.
            l_args(2).DoubleValue = CDbl(txtSimVal.Text)

            '-----------Simulation Value Quality----------
            l_args(3) = FunctionArguments(SimData.Sim_Quality)
            l_args(3).IntValue = CInt(m_Quality(cbxSimQuality.SelectedIndex, 0))

            '-----------Simulation Value Status-----------
            l_args(4) = FunctionArguments(SimData.Sim_Status)
            l_args(4).IntValue = CInt(m_Status(cbxSimStatus.SelectedIndex, 0))

        ElseIf IsBlockMode_MAN() Then
            'validate write daten
            If Not (IsNumeric(txtAI_OUT_Val.Text)) Then
                CUtils.FrameMessage(AppEnvironment, _
                "$msg_IncorrectSimValue", _
                "$cpt_InputError", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
                m_ReadAfterWrite = False
                Return
            End If

            ReDim Preserve l_args(0 + 3)
            '---------------OUT Value--------------
            l_args(1) = FunctionArguments(SimData.OUT_Value)
            l_args(1).DoubleValue = CDbl(txtAI_OUT_Val.Text)

            '-----------OUT Value Quality----------
            l_args(2) = FunctionArguments(SimData.OUT_Quality)
            l_args(2).IntValue = CInt(m_Quality(cbxAI_OUT_Quality.SelectedIndex, 0))

            '-----------OUT Value Status-----------
            l_args(3) = FunctionArguments(SimData.OUT_Status)
            l_args(3).IntValue = CInt(m_Status(cbxAI_OUT_Status.SelectedIndex, 0))

        Else
            'OOS means write TargetMode only
        End If

        ' Buttons are disabled only once a write actually starts. The finish events enable them
        ' again.
        SetButtonState(False)
        MyBase.WriteToDevice(l_args)
    End Sub

    ''' <summary>
    ''' Non-numeric text triggers a message and an Undo of the last edit, when undo data exists.
    ''' ClearUndo then makes the current text the point the next Undo returns to.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimVal.Leave, txtAI_OUT_Val.Leave
        Dim l_txt As TextBox = CType(sender, TextBox)

        If m_ControlToTerminate Then Exit Sub
        If Not (IsNumeric(l_txt.Text)) Then
            CUtils.FrameMessage(AppEnvironment, _
            "$msg_IncorrectInput", _
            "$cpt_InputError", _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Exclamation, _
            MessageBoxDefaultButton.Button1)
            If l_txt.CanUndo Then
                l_txt.Undo()
            End If
        End If
        l_txt.ClearUndo()
    End Sub

    Private Sub cbxAI_OUT_Quality_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAI_OUT_Quality.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Storing the code at once makes UpdateGUI, which reloads the box from this argument, keep the
    ''' operator's choice instead of the device value.
    ''' </summary>
    Private Sub cbxAI_TargetMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAI_TargetMode.SelectedIndexChanged
        'avoids unwanted mode write in gui
        FunctionArguments(SimData.TargetMode).IntValue = CInt(m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0))
        UpdateGUI()
    End Sub


    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRead.Click
        ' The flag lets DataToExternalControlUpdated repeat the read while still in the initial
        ' state.
        m_btnRead_Pressed = True
        ReadData()
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWrite.Click
        WriteData()
    End Sub

    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        ' Set before WriteData, which clears it again if its input check fails.
        m_ReadAfterWrite = True
        WriteData()
    End Sub

    ''' <summary>
    ''' In the initial state, a changed channel records the new channel, requests a data update and
    ''' returns with the buttons still disabled. DataToExternalControlUpdated later enables them. An
    ''' unchanged channel ends the initial state.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If m_InitialState Then
            If m_ConnectedChannel <> FunctionArguments(SimData.Channel).IntValue Then
                'While being in m_InitialState, some input feed has been entered by user.
                'Reinitialization of textboxes is requested, workaround to SECAUTO-218
                m_ConnectedChannel = FunctionArguments(SimData.Channel).IntValue
                RaiseUpdateDataEvent()
                Exit Sub
            Else
                m_InitialState = False
            End If
        End If
        If m_ReadAfterWrite Then
            m_ReadAfterWrite = False
            ' ReadData disables the buttons again, and its own completion comes back here with the
            ' flag cleared, which enables the buttons and refreshes.
            ReadData()
        Else
            SetButtonState(True)
            UpdateGUI()
        End If
    End Sub
    ''' <summary>
    ''' Clearing the flag keeps a later successful transaction from starting a read. The form is not
    ''' refreshed, so the controls keep the values they had before.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        m_ReadAfterWrite = False
        SetButtonState(True)
    End Sub
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' The buttons are enabled only when the simulation enable argument has a non-empty
        ' communication item. This runs before ReadData, which disables them again.
        SetButtonState(FunctionArguments(SimData.Sim_Enable).CommunicationItem <> "")
        UpdateGUI()
        If m_InitialState And m_btnRead_Pressed Then ReadData()
    End Sub
End Class
