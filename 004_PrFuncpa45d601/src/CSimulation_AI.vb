' Drives a form that simulates an analog input block, showing simulation values, block output,
' target and actual mode, scaling, alarm limits and fail-safe settings held in the function
' arguments, and reading or writing them on the device through the base class. Value lists named
' by the first arguments are loaded into two-column string arrays (code, caption) that fill the
' combo boxes and map codes to selections. Read, Write and the write-and-read button start base
' transactions with the buttons disabled. The base's completion events re-enable the buttons,
' chain a read after a write and refresh the controls from the arguments. The selected target mode
' decides which fields are editable and which parameters a write sends. Until a transaction
' completes with a matching channel, the write buttons stay off and the unit labels stay blank.
Option Strict On

Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d601.GeneralUse
Imports JALDETO.GUI

Public Class CSimulation_AI


    ''' <summary>
    ''' Positions of each parameter in the function argument array. The first entries name
    ''' value-list tables and the rest are device parameters. ReadData, WriteData and UpdateGUI pick
    ''' arguments by these positions, so each value has to match the order of the arguments the form
    ''' is created with.
    ''' </summary>
    Public Enum SimData
        UnitTable = 0                       'table name for Unit

        QualityTable = 1
        StatusTable = 2

        OUT_Value = 3                       'Output process value of analog input block
        OUT_Quality = 4
        OUT_Status = 5
        OUT_Unit = 6
        OUT_Scale_0 = 7
        OUT_Scale_100 = 8
        SimEnabledTable = 9                 'Lookup table for "Simulation Enabled" parameter
        FB_ModeTable = 10                   'Lookup table for Analog Input Mode
        AI_FailSafeModeTable = 11           'Lookup table for Analog Input FailSafe Mode
        Channel = 12
        ChannelUnit = 13                    'Channel management
        PV_Scale_0 = 14
        PV_Scale_100 = 15                   'Parameters for Configuration of Analog Input Block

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


    ''' <summary>
    ''' Each table is a two-column array: column 0 holds the code that CInt parses, and column 1
    ''' holds the caption, where a leading "$" marks a translation key. The row count is Length \ 2.
    ''' </summary>
    Private m_Unit As String(,)
    Private m_SimEnabled As String(,)
    Private m_Quality As String(,)
    Private m_Status As String(,)
    Private m_FB_Mode As String(,)
    Private m_AI_FailSafeMode As String(,)


    ''' <summary>
    ''' Set by the write-and-read button and used by the next successful transaction, which then
    ''' starts a read. A failed transaction or rejected input clears it.
    ''' </summary>
    Private m_ReadAfterWrite As Boolean = False
    Private m_idx_ModeMAN As Integer
    Private m_idx_ModeAUTO As Integer
    Private m_idx_ModeOS As Integer
    Private m_idx_QualityOS As Integer
    ''' <summary>
    ''' Set in Close before Dispose, so a Leave event raised while the form is torn down skips input
    ''' validation and its message box.
    ''' </summary>
    Private m_ControlToTerminate As Boolean = False 'Contorl is already disposed!!!
    ''' <summary>
    ''' Stays True until a transaction succeeds with the channel argument equal to
    ''' m_ConnectedChannel. While it is set, the unit labels are blank and the write buttons stay
    ''' disabled.
    ''' </summary>
    Private m_InitialState As Boolean = True 'Flag used for reading/displaying UnitTable at Startup (without user asking)
    ''' <summary>
    ''' Once Read has been clicked this is never reset. While m_InitialState holds, it makes
    ''' DataToExternalControlUpdated start another read.
    ''' </summary>
    Private m_btnRead_Pressed As Boolean = False
    ''' <summary>
    ''' Channel seen at start-up. During the initial state, a read that returns a different channel
    ''' replaces it and delays leaving that state.
    ''' </summary>
    Private m_ConnectedChannel As Integer

    Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Needs the controls from InitializeComponent, because it colours them and fills the combo
        ' boxes.
        PrivateInit(a_args, a_env)        'Private Initialisation Procedure

    End Sub

    ''' <summary>
    ''' Builds the controls only. PrivateInit is not called, so the tables stay Nothing and no
    ''' argument is read.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Overrides Function Close() As Boolean

        m_ControlToTerminate = True
        Me.Dispose(True)
        Return MyBase.Close()

    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try

            Call MyBase.SetLanguage(a_lng)
            With Me.Translator

                Me.lblHeader.Text = "  " + .GetEntry("Sim_Header")
                Me.btnWriteRead.Text = .GetEntry("btn_WriteRead")
                Me.btnRead.Text = .GetEntry("btn_Read")
                Me.btnWrite.Text = .GetEntry("btn_Write")
                Me.lblSimulationData.Text = .GetEntry("Sim_SimulationData")

                Me.lblSimVal.Text = .GetEntry("Sim_Value")
                Me.lblSimQuality.Text = .GetEntry("Sim_Quality")
                Me.lblSimStatus.Text = .GetEntry("Sim_Status")
                Me.lblSimEnable.Text = .GetEntry("Sim_Enable")

                Me.lblAI_OUT.Text = .GetEntry("Sim_OutData")

                Me.lblAI_OUT_Val.Text = .GetEntry("Sim_Value")
                Me.lblAI_OUT_Quality.Text = .GetEntry("Sim_Quality")
                Me.lblAI_OUT_Status.Text = .GetEntry("Sim_Status")

                Me.lblAI_Config.Text = .GetEntry("Sim_AI_Config")
                Me.lblAI_Mode.Text = .GetEntry("Sim_AI_Mode")
                Me.lblAI_ActualMode.Text = .GetEntry("Sim_AI_ActualMode")
                Me.lblAI_TargetMode.Text = .GetEntry("Sim_AI_TargetMode")
                Me.lblScaling.Text = .GetEntry("Sim_Scaling")
                Me.lbl_0.Text = .GetEntry("Sim_0")
                Me.lbl_100.Text = .GetEntry("Sim_100")
                Me.lblPVScale.Text = .GetEntry("Sim_PVScale")
                Me.lblOUTScale.Text = .GetEntry("Sim_OUTScale")
                Me.lblLimits.Text = .GetEntry("Sim_Limits")
                Me.lblWarning.Text = .GetEntry("Sim_Warning")
                Me.lblAlarm.Text = .GetEntry("Sim_Alarm")
                Me.lblHiLim.Text = .GetEntry("Sim_HiLim")
                Me.lblLoLim.Text = .GetEntry("Sim_LoLim")
                Me.lblFailSafe.Text = .GetEntry("Sim_FailSafe")
                Me.lblFailSafeMode.Text = .GetEntry("Sim_FailSafeMode")
                Me.lblFailSafeVal.Text = .GetEntry("Sim_FailSafeVal")

                ' The lists are rebuilt here so that captions marked with "$" follow the new
                ' language. Each list keeps its previous index where it still fits.
                SetVListToCombobox(cbxSimEnable, m_SimEnabled)
                SetVListToCombobox(Me.cbxSimQuality, m_Quality)
                SetVListToCombobox(Me.cbxSimStatus, m_Status)
                SetVListToCombobox(Me.cbxAI_OUT_Quality, m_Quality)
                SetVListToCombobox(Me.cbxAI_OUT_Status, m_Status)
                SetVListToCombobox(Me.cbxAI_ActualMode, m_FB_Mode)
                SetVListToCombobox(Me.cbxFailSafeMode, m_AI_FailSafeMode)
                ' The argument's mode is selected, so the change handler keeps it.
                SetVListToCombobox(Me.cbxAI_TargetMode, m_FB_Mode, Me.FunctionArguments(SimData.TargetMode).IntValue)
            End With

        Catch ex As Exception

            GeneralUse.CUtils.ShowException(System.Reflection.MethodInfo.GetCurrentMethod, ex, Me.AppEnvironment)

        End Try


    End Sub

    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        Me.lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Me.Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        SetButtonState(False)

        ' Each table name comes from an argument's Value. The tables have to exist before
        ' SetLanguage fills the combo boxes from them.
        LoadVListToArray(m_Unit, a_args(SimData.UnitTable).Value, a_env)           'Load Unit table
        LoadVListToArray(m_SimEnabled, a_args(SimData.SimEnabledTable).Value, a_env)
        LoadVListToArray(m_Quality, a_args(SimData.QualityTable).Value, a_env)
        LoadVListToArray(m_Status, a_args(SimData.StatusTable).Value, a_env)
        Dim lv_SimMode As String(,) 'Load FB_Mode table
        LoadVListToArray(lv_SimMode, a_args(SimData.FB_ModeTable).Value, a_env)
        m_ConnectedChannel = a_args(SimData.Channel).IntValue
        'Transducer Block Mode are actual mode from TrB, no Parameter!!!!
        'so the TrB Mode values are actually "hard coded".(AUTO,MAN,OOS)        
        ReDim Me.m_FB_Mode(2, 1)
        ' Codes 8 and 16 are the ones IsBlockMode_AUTO and IsBlockMode_MAN test. The list is fixed
        ' to these three rows, whatever the loaded mode table holds.
        m_FB_Mode(0, 0) = "8"
        m_FB_Mode(1, 0) = "16"
        m_FB_Mode(2, 0) = "128"


        ' Only captions are taken from the loaded mode table, and a row whose code is not found
        ' keeps a Nothing caption. Example: a table with codes 8 and 128 leaves row 1 (code 16)
        ' without a caption.
        For index As Integer = 0 To lv_SimMode.Length \ 2 - 1
            If m_FB_Mode(0, 0) = lv_SimMode(index, 0) Then
                m_FB_Mode(0, 1) = lv_SimMode(index, 1)
            End If
            If m_FB_Mode(1, 0) = lv_SimMode(index, 0) Then
                m_FB_Mode(1, 1) = lv_SimMode(index, 1)
            End If
            If m_FB_Mode(2, 0) = lv_SimMode(index, 0) Then
                m_FB_Mode(2, 1) = lv_SimMode(index, 1)
            End If
        Next

        LoadVListToArray(m_AI_FailSafeMode, a_args(SimData.AI_FailSafeModeTable).Value, a_env)


        ' Dictionaries are added before SetLanguage so that its GetEntry lookups can resolve.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d601")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION

        btnRead.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        btnWrite.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        btnWriteRead.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION

        ' SetLanguage also gives cbxAI_TargetMode a valid selection. UpdateGUI needs it, because
        ' IsBlockMode_AUTO indexes m_FB_Mode with that selection.
        Me.SetLanguage(a_env.Language)

        UpdateGUI()

    End Sub

    ''' <summary>
    ''' Replaces a_arr with a new array built from the Value and Name columns of the value list for
    ''' table a_TableName.
    ''' </summary>
    Private Sub LoadVListToArray(ByRef a_arr(,) As String, ByVal a_TableName As String, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        Dim a_vlist As String
        a_vlist = GeneralUse.CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = GeneralUse.CUtils.ValueListToArray(a_vlist)

    End Sub

    ''' <summary>
    ''' Refills a combo box from a code/caption table. The kept index survives unless a row's code
    ''' equals a_Val; then the last such row wins, and an index outside the new list becomes 0. An
    ''' omitted a_Val is 0, so a row with code 0 gets selected. Example: on the first fill
    ''' SelectedIndex is -1 and nothing matches, so row 0 is selected.
    ''' </summary>
    Private Sub SetVListToCombobox(ByVal a_cbx As System.Windows.Forms.ComboBox, ByVal a_arr As String(,), Optional ByVal a_Val As Integer = Nothing)
        Dim line As Integer = a_arr.Length \ 2
        Dim curSelIdx As Integer = a_cbx.SelectedIndex 'Keep last selected index 
        Dim newText As String

        a_cbx.Items.Clear()

        For index As Integer = 0 To line - 1

            ' A mode code missing from the table has no caption and shows as its code.
            newText = If(a_arr(index, 1), a_arr(index, 0))
            ' A caption "$key" is shown as the translation of "key".
            If (newText.StartsWith("$")) Then 'new concept: all entries needs to be translated as default!
                newText = Translator.GetEntry(newText.Remove(0, 1))
            End If
            a_cbx.Items.Add(newText)

            If CInt(a_arr(index, 0)) = a_Val Then

                curSelIdx = index

            End If

        Next

        ' Covers -1 from a box with no selection and an index beyond a shorter list.
        If curSelIdx < 0 Or curSelIdx >= a_cbx.Items.Count Then

            curSelIdx = 0

        End If

        a_cbx.SelectedIndex = curSelIdx

    End Sub


    ''' <summary>
    ''' Linear search for the first row whose code equals a_Val, returning row 0 when nothing
    ''' matches. Example: in m_FB_Mode, 16 gives 1 and an unlisted 64 gives 0.
    ''' </summary>
    Private Function GetCorrespondingIndex(ByVal a_arr(,) As String, ByVal a_Val As Integer) As Integer

        GetCorrespondingIndex = 0
        Dim line As Integer = a_arr.Length \ 2

        For iLoop As Integer = 0 To line - 1

            If CInt(a_arr(iLoop, 0)) = a_Val Then

                Return iLoop

            End If

        Next

    End Function

    ''' <summary>
    ''' Returns the caption of the first row with code a_Val, translated when it starts with "$".
    ''' With no match the text is "NDEF".
    ''' </summary>
    Private Function GetCorrespondingText(ByVal a_arr(,) As String, ByVal a_Val As Integer) As String

        GetCorrespondingText = "NDEF"
        Dim line As Integer = a_arr.Length \ 2

        For iLoop As Integer = 0 To line - 1

            If CInt(a_arr(iLoop, 0)) = a_Val Then

                GetCorrespondingText = a_arr(iLoop, 1)
                Exit For

            End If

        Next

        If (GetCorrespondingText.StartsWith("$")) Then 'new concept: all entries needs to be translated as default!
            GetCorrespondingText = Translator.GetEntry(GetCorrespondingText.Remove(0, 1))
        End If

    End Function

    Private Sub UpdateGUI()
        Try

            ' Simulation inputs are editable only when the selected target mode is code 8, and
            ' output inputs only for code 16. For code 128 both groups are disabled.
            txtSimVal.Enabled = IsBlockMode_AUTO()
            cbxSimQuality.Enabled = IsBlockMode_AUTO()
            cbxSimStatus.Enabled = IsBlockMode_AUTO()
            cbxSimEnable.Enabled = IsBlockMode_AUTO()

            txtAI_OUT_Val.Enabled = IsBlockMode_MAN()
            cbxAI_OUT_Quality.Enabled = IsBlockMode_MAN()
            cbxAI_OUT_Status.Enabled = IsBlockMode_MAN()

            Dim txt As String

            txt = GetCorrespondingText(m_Unit, Me.FunctionArguments(SimData.ChannelUnit).IntValue)
            ' Units stay blank until a transaction has completed with a matching channel.
            If m_InitialState = True Then
                txt = ""
            End If

            lblSimValUnit.Text = txt
            lblPVScale_Unit.Text = txt


            txt = GetCorrespondingText(m_Unit, Me.FunctionArguments(SimData.OUT_Unit).IntValue)
            If m_InitialState = True Then
                txt = ""
            End If
            Me.lblAI_OUT_Unit.Text = txt
            lblOUTScale_Unit.Text = txt
            Me.lblHiHi_Unit.Text = txt
            Me.lblLo_Unit.Text = txt
            Me.lblFailSafeVal_Unit.Text = txt

            ' Each selection maps an argument's code to a row through GetCorrespondingIndex, so an
            ' unknown code shows the first row.
            cbxSimEnable.SelectedIndex = GetCorrespondingIndex(m_SimEnabled, Me.FunctionArguments(SimData.Sim_Enable).IntValue)
            txtSimVal.Text = Me.FunctionArguments(SimData.Sim_Value).Value
            cbxSimQuality.SelectedIndex = GetCorrespondingIndex(m_Quality, Me.FunctionArguments(SimData.Sim_Quality).IntValue)
            cbxSimStatus.SelectedIndex = GetCorrespondingIndex(m_Status, Me.FunctionArguments(SimData.Sim_Status).IntValue)
            txtPVScale_0.Text = Me.FunctionArguments(SimData.PV_Scale_0).Value
            txtPVScale_100.Text = Me.FunctionArguments(SimData.PV_Scale_100).Value
            txtOUTScale_0.Text = Me.FunctionArguments(SimData.OUT_Scale_0).Value
            txtOUTScale_100.Text = Me.FunctionArguments(SimData.OUT_Scale_100).Value
            txtAI_OUT_Val.Text = Me.FunctionArguments(SimData.OUT_Value).Value
            cbxAI_OUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, Me.FunctionArguments(SimData.OUT_Quality).IntValue)
            cbxAI_OUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, Me.FunctionArguments(SimData.OUT_Status).IntValue)
            cbxAI_ActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.ActualMode).IntValue)
            ' If this changes the selection, the change handler writes the row's code back into
            ' TargetMode and calls UpdateGUI again, which redoes the enabled states computed above
            ' from the old selection. Example: TargetMode 64 with row 1 selected moves to row 0
            ' and sets TargetMode to 8. If row 0 was already selected, no event fires and
            ' TargetMode stays 64.
            cbxAI_TargetMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.TargetMode).IntValue)
            txtHiHiVal.Text = Me.FunctionArguments(SimData.HiHi).Value
            txtHiVal.Text = Me.FunctionArguments(SimData.Hi).Value
            txtLoVal.Text = Me.FunctionArguments(SimData.Lo).Value
            txtLoLoVal.Text = Me.FunctionArguments(SimData.LoLo).Value
            cbxFailSafeMode.SelectedIndex = GetCorrespondingIndex(m_AI_FailSafeMode, Me.FunctionArguments(SimData.FailSafeMode).IntValue)
            txtFailSafeVal.Text = Me.FunctionArguments(SimData.FailSafeValue).Value

        Catch ex As Exception

            GeneralUse.CUtils.ShowException(System.Reflection.MethodInfo.GetCurrentMethod, ex, Me.AppEnvironment)

        End Try
    End Sub

    Private Function IsBlockMode_AUTO() As Boolean
        ' Reads the combo selection, not the ActualMode argument. A SelectedIndex of -1 would be
        ' out of range.
        Return m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0) = "8"
    End Function

    Private Function IsBlockMode_MAN() As Boolean
        Return m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0) = "16"
    End Function

    Private Sub SetButtonState(ByVal a_ena As Boolean)

        ' During the initial state only Read can be enabled.
        If m_InitialState Then
            btnWriteRead.Enabled = False
            btnWrite.Enabled = False
        Else
            btnWriteRead.Enabled = a_ena
            btnWrite.Enabled = a_ena
        End If
        btnRead.Enabled = a_ena

    End Sub

    Private Sub ReadData()

        SetButtonState(False)

        ' Twenty-two arguments, positions 0 to 21, that cover every device parameter in SimData.
        ' Completion arrives through CommTransactionsFinished or
        ' CommTransactionsFinishedWithError.
        Dim a_args(21) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        'First Sim Argument
        a_args(0) = Me.FunctionArguments(SimData.Sim_Enable)
        a_args(1) = Me.FunctionArguments(SimData.Sim_Value)
        a_args(2) = Me.FunctionArguments(SimData.Sim_Quality)
        a_args(3) = Me.FunctionArguments(SimData.Sim_Status)
        'Then AI Outputs and modes
        a_args(4) = Me.FunctionArguments(SimData.OUT_Value)
        a_args(5) = Me.FunctionArguments(SimData.OUT_Quality)
        a_args(6) = Me.FunctionArguments(SimData.OUT_Status)
        a_args(7) = Me.FunctionArguments(SimData.ActualMode)
        a_args(8) = Me.FunctionArguments(SimData.TargetMode)
        'then fail safe values
        a_args(9) = Me.FunctionArguments(SimData.FailSafeMode)
        a_args(10) = Me.FunctionArguments(SimData.FailSafeValue)
        'then PV and OUT Scal
        a_args(11) = Me.FunctionArguments(SimData.PV_Scale_0)
        a_args(12) = Me.FunctionArguments(SimData.PV_Scale_100)
        a_args(13) = Me.FunctionArguments(SimData.OUT_Scale_0)
        a_args(14) = Me.FunctionArguments(SimData.OUT_Scale_100)
        'Then Alarm limits
        a_args(15) = Me.FunctionArguments(SimData.HiHi)
        a_args(16) = Me.FunctionArguments(SimData.Hi)
        a_args(17) = Me.FunctionArguments(SimData.Lo)
        a_args(18) = Me.FunctionArguments(SimData.LoLo)
        'Then Channel and Channel Unit. 
        a_args(19) = Me.FunctionArguments(SimData.Channel)
        a_args(20) = Me.FunctionArguments(SimData.ChannelUnit)
        a_args(21) = Me.FunctionArguments(SimData.OUT_Unit)

        Call MyBase.ReadFromDevice(a_args)

    End Sub

    ''' <summary>
    ''' Always sends TargetMode, taken from the combo selection, as element 0, then adds the
    ''' parameters the mode makes editable. Code 8 gives five arguments: target mode plus simulation
    ''' enable, value, quality and status. Code 16 gives four: target mode plus output value,
    ''' quality and status. Code 128 sends target mode alone. Enable, quality and status codes come
    ''' from column 0 of the row selected in each combo.
    ''' </summary>
    Private Sub WriteData()


        Dim a_args(0) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        a_args(0) = Me.FunctionArguments(SimData.TargetMode)
        a_args(0).IntValue = CInt(m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0))

        If IsBlockMode_AUTO() Then
            'Check if numeric in the value textbox
            If (IsNumeric(txtSimVal.Text) = False) Then
                ' A value that is not numeric cancels the whole write, target mode included, and
                ' the read after it. The buttons keep their state.
                CUtils.FrameMessage(Me.AppEnvironment, "$msg_IncorrectSimValue", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
                m_ReadAfterWrite = False
                Return
            End If


            ' ReDim Preserve keeps the target mode in element 0.
            ReDim Preserve a_args(4)

            a_args(1) = Me.FunctionArguments(SimData.Sim_Enable)
            a_args(1).IntValue = CInt(m_SimEnabled(cbxSimEnable.SelectedIndex, 0))

            a_args(2) = Me.FunctionArguments(SimData.Sim_Value)
            a_args(2).DoubleValue = CDbl(txtSimVal.Text)

            a_args(3) = Me.FunctionArguments(SimData.Sim_Quality)
            a_args(3).IntValue = CInt(m_Quality(cbxSimQuality.SelectedIndex, 0))

            a_args(4) = Me.FunctionArguments(SimData.Sim_Status)
            a_args(4).IntValue = CInt(m_Status(cbxSimStatus.SelectedIndex, 0))


        ElseIf IsBlockMode_MAN() Then

            ' The output value uses the same message and cancels the write in the same way.
            If (IsNumeric(txtAI_OUT_Val.Text) = False) Then
                CUtils.FrameMessage(Me.AppEnvironment, "$msg_IncorrectSimValue", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
                m_ReadAfterWrite = False
                Return
            End If

            ReDim Preserve a_args(3)

            a_args(1) = Me.FunctionArguments(SimData.OUT_Value)
            a_args(1).DoubleValue = CDbl(txtAI_OUT_Val.Text)

            a_args(2) = Me.FunctionArguments(SimData.OUT_Quality)
            a_args(2).IntValue = CInt(m_Quality(cbxAI_OUT_Quality.SelectedIndex, 0))

            a_args(3) = Me.FunctionArguments(SimData.OUT_Status)
            a_args(3).IntValue = CInt(m_Status(cbxAI_OUT_Status.SelectedIndex, 0))

        End If

        ' Buttons are disabled only after validation, once a transaction is certain to start.
        SetButtonState(False)

        Call MyBase.WriteToDevice(a_args)

    End Sub

    ''' <summary>
    ''' Validates on leaving either value box. Non-numeric text brings up a message and, where
    ''' possible, an Undo of the last edit. ClearUndo runs in every case, so a later Undo cannot go
    ''' back past text already accepted here.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimVal.Leave, _
                                                        txtAI_OUT_Val.Leave

        Dim txt As TextBox = CType(sender, TextBox)

        If m_ControlToTerminate Then Return

        If IsNumeric(txt.Text) = False Then

            CUtils.FrameMessage(Me.AppEnvironment, "$msg_IncorrectInput", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            If txt.CanUndo Then
                txt.Undo()
            End If

        End If

        txt.ClearUndo()
    End Sub

    Private Sub cbxAI_OUT_Quality_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAI_OUT_Quality.SelectedIndexChanged

    End Sub

    Private Sub cbxAI_TargetMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAI_TargetMode.SelectedIndexChanged

        ' Stores the chosen code first, so UpdateGUI, which reselects the target from TargetMode,
        ' keeps the user's choice. UpdateGUI also reloads every other field from the arguments,
        ' which replaces unsent edits. Example: choosing row 1 sets TargetMode to 16 and enables
        ' only the output fields.
        Me.FunctionArguments(SimData.TargetMode).IntValue = CInt(m_FB_Mode(cbxAI_TargetMode.SelectedIndex, 0))
        UpdateGUI()

    End Sub


    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        ' Only this click sets the flag that DataToExternalControlUpdated checks.
        m_btnRead_Pressed = True
        ReadData()

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        WriteData()

    End Sub

    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click

        ' Set before WriteData, which clears it again if validation rejects the input.
        m_ReadAfterWrite = True

        WriteData()

    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished

        If m_InitialState Then
            ' A changed channel during start-up keeps the initial state: the new channel is
            ' stored, the base is asked to update data, and the buttons stay disabled. Example:
            ' stored channel 1 and the read returns 2, so 2 is stored. After the update,
            ' DataToExternalControlUpdated reads again if Read was clicked, and that read,
            ' returning 2, ends the initial state.
            If m_ConnectedChannel <> Me.FunctionArguments(SimData.Channel).IntValue Then
                m_ConnectedChannel = Me.FunctionArguments(SimData.Channel).IntValue
                MyBase.RaiseUpdateDataEvent()
                Exit Sub
            End If

            m_InitialState = False
        End If

        ' After a write-and-read the buttons stay disabled and a read follows. That read's own
        ' success then re-enables them and refreshes the form.
        If m_ReadAfterWrite Then

            m_ReadAfterWrite = False
            ReadData()

        Else

            SetButtonState(True)
            UpdateGUI()

        End If

    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError

        ' Clearing the flag keeps a later successful transaction from starting an unrequested
        ' read. In the initial state, SetButtonState re-enables only Read.
        m_ReadAfterWrite = False
        SetButtonState(True)

    End Sub


    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished

        ' Buttons are enabled only when the Sim_Enable argument has a non-empty communication
        ' item.
        SetButtonState(Me.FunctionArguments(SimData.Sim_Enable).CommunicationItem <> "")
        UpdateGUI()

        ' While still in the initial state after a Read click, this starts the read that can end
        ' that state. ReadData disables the buttons again.
        If m_InitialState And m_btnRead_Pressed Then

            ReadData()

        End If


    End Sub


End Class
