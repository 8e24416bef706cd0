' Shows and edits one device block's function arguments (simulation inputs, output value, quality
' and status, block modes, totalizer settings and limits) and exchanges them with the device.
' PrivateInit loads value-list tables of numeric code plus caption. SetVListToCombobox,
' GetCorrespondingIndex and GetCorrespondingText use these tables to map codes to combo box rows
' and texts, and UpdateGUI copies the arguments into the controls. Every button opens the
' connection and reads the version argument first. The base class's completion event then advances
' a small state machine, using m_CommAction for the transaction just finished and m_State for the
' sequence the button started. Write buttons stay disabled until one full read has succeeded, and
' the validating handlers share m_SavedText and m_ReenterState so a rejected entry can be retried
' or rolled back.
Imports JALDETO.GUI
Imports MIDETRA.DTM.PrivateFunctions
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

<CLSCompliant(False)> _
Partial Public Class CSimulation_TOT
    Inherits CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' PrivateInit sets control colours, fills combo boxes and selects items, so it must run after
    ''' InitializeComponent has created the controls.
    ''' </summary>
    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Builds only the controls; the value tables stay Nothing and no captions or values are
    ''' loaded, because PrivateInit is not called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The terminate flag is set before disposing so that tbxHex_Validating returns at once if
    ''' validation fires during teardown, and the connection is closed before the controls are
    ''' disposed.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        m_ControlToTerminate = True
        CloseConnection()
        Me.Dispose(True)
        Return MyBase.Close()
    End Function

    ''' <summary>
    ''' Any exception, for example from CInt on a non-numeric code in a table, is shown through
    ''' CUtils.ShowException instead of being thrown, so captions and lists after the failing step
    ''' keep their old content.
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

                ' Called without a value, so a row whose code is 0 gets selected; if no row has
                ' code 0, the combo box keeps its previous index when that index is still valid.
                SetVListToCombobox(cbxSimEnable, m_SimEnabled)
                SetVListToCombobox(cbxSimQuality, m_Quality)
                SetVListToCombobox(cbxSimStatus, m_Status)

                SetVListToCombobox(cbxTOT_OUT_Quality, m_Quality)
                SetVListToCombobox(cbxTOT_OUT_Status, m_Status)

                SetVListToCombobox(cbxTOT_ActualMode, m_FB_Mode)

                SetVListToCombobox(cbxTotFunction, m_TotalFunction)
                SetVListToCombobox(cbxModeTot, m_TotalMode)
                SetVListToCombobox(cbxFailTot, m_TOT_FailSafeMode)

                ' The target-mode list is filled last. Selecting the argument's mode runs
                ' cbxTOT_TargetMode_SelectedIndexChanged and UpdateGUI, which set SelectedIndex on
                ' the other combo boxes, so those must already hold their items.
                SetVListToCombobox(cbxTOT_TargetMode, m_FB_Mode, FunctionArguments(C_TargetMode).IntValue)

            End With
        Catch ex As Exception
            CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

    Public Structure T_BitInfo
        Dim BitPos As Long
        Dim Name As String
    End Structure


    Private Const C_StartVersionNum_1 As Integer = 4
    Private Const C_StartVersionNum_2 As Integer = 1

    ''' <summary>
    ''' Indices into the function-argument array. Entries 1, 2, 3, 8, 9, 10, 11 and 12 hold
    ''' value-list table names that PrivateInit loads. The others hold device values that ReadData,
    ''' WriteData and UpdateGUI use.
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
    Private Const C_Sim_TimeDiff As Integer = 27

    ''' <summary>
    ''' Each table has two columns per row: column 0 is the numeric code as text and column 1 its
    ''' caption, which is a translator key when it starts with "$". The row count is always taken as
    ''' Length \ 2.
    ''' </summary>
    Private m_Unit(,) As String
    Private m_SimEnabled(,) As String

    Private m_Quality(,) As String
    Private m_Status(,) As String
    ''' <summary>
    ''' Fixed to three rows with codes 8, 16 and 128; IsBlockMode_AUTO and IsBlockMode_MAN compare
    ''' against the first two.
    ''' </summary>
    Private m_FB_Mode(,) As String

    Private m_TotalFunction(,) As String
    Private m_TotalMode(,) As String
    Private m_TOT_FailSafeMode(,) As String

    ''' <summary>
    ''' Names the device transaction last started, so OperationWithDevice_Success knows which one
    ''' just finished.
    ''' </summary>
    Private Enum eCommTransAction
        NoAction = 0
        ReadVersion = 1
        ReadData = 2
        WriteData = 3
    End Enum

    ''' <summary>
    ''' m_State records which button sequence is running, and m_CommAction records the step within
    ''' it; both return to NoAction when a sequence ends or fails.
    ''' </summary>
    Private m_State As eStates
    Private m_CommAction As eCommTransAction

    Private Enum eStates
        'Auslesen
        NoAction = 0
        ReadData_InProgress = 1
        WriteData_InProgress = 2
        WriteAndReadData_InProgress = 3
    End Enum

    ''' <summary>
    ''' OpenConnection refuses to open again while this is True, so a sequence can only start when
    ''' no connection is held.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean

    Private m_ControlToTerminate As Boolean = False
    ''' <summary>
    ''' Stays True until the first successful ReadData. While True, SetButtonState keeps Write and
    ''' Write/Read disabled and UpdateGUI blanks the unit labels.
    ''' </summary>
    Private m_InitialState As Boolean = True

    ''' <summary>
    ''' Loads every lookup table before SetLanguage and UpdateGUI, because both index into these
    ''' arrays.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)

        Me.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")
        SetButtonState(False)
        Dim sl(,) As String = Nothing

        LoadVListToArray(m_Unit, a_args(C_UnitTable).Value, a_env)
        LoadVListToArray(m_SimEnabled, a_args(C_EnabledTable).Value, a_env)

        LoadVListToArray(m_Quality, a_args(C_QualityTable).Value, a_env)
        LoadVListToArray(m_Status, a_args(C_StatusTable).Value, a_env)

        ' The block mode table is read into a scratch array, and only the captions for codes 8, 16
        ' and 128 are kept. For example, a row ("16", "$Man") sets m_FB_Mode(1, 1) to "$Man", and
        ' rows with any other code are ignored.
        LoadVListToArray(sl, a_args(C_BlockModeTable).Value, a_env)
        ReDim m_FB_Mode(2, 1)
        m_FB_Mode(0, 0) = "8"
        m_FB_Mode(1, 0) = "16"
        m_FB_Mode(2, 0) = "128"

        Dim i As Integer
        For i = 0 To (sl.Length \ 2) - 1
            If m_FB_Mode(0, 0) = sl(i, 0) Then m_FB_Mode(0, 1) = sl(i, 1)
            If m_FB_Mode(1, 0) = sl(i, 0) Then m_FB_Mode(1, 1) = sl(i, 1)
            If m_FB_Mode(2, 0) = sl(i, 0) Then m_FB_Mode(2, 1) = sl(i, 1)
        Next

        LoadVListToArray(m_TotalFunction, a_args(C_FunctionTable).Value, a_env)
        LoadVListToArray(m_TotalMode, a_args(C_TotalModeTable).Value, a_env)
        LoadVListToArray(m_TOT_FailSafeMode, a_args(C_FailSafeModeTable).Value, a_env)

        ' Dictionaries are added before SetLanguage so that GetEntry can resolve the caption keys
        ' it asks for.
        Me.Translator.AddDictionaryFile("PBLib")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        SetLanguage(a_env.Language)

        ' Runs after SetLanguage so that the target-mode selection exists, since IsBlockMode_AUTO
        ' indexes m_FB_Mode with that combo box's SelectedIndex.
        UpdateGUI()

        ' States are reset last, so no sequence counts as running until setup has finished.
        m_State = eStates.NoAction
        m_CommAction = eCommTransAction.NoAction

    End Sub

    'A vlist contains a value and the corresponding text. Load the values
    'of the vlist into an array.
    Private Sub LoadVListToArray(ByRef a_arr As String(,), ByVal a_TableName As String, ByVal a_env As IAppEnvironment)

        ' a_arr is ByRef, so the caller's field is replaced with the new array instead of being
        ' filled in place.
        Dim s As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = CUtils.ValueListToArray(s)

    End Sub

    'Set the items of the combobox from the given array. The given value is
    'selected.
    Private Sub SetVListToCombobox(ByVal a_cbx As ComboBox, ByVal a_arr As String(,), Optional ByVal a_Val As Integer = 0)

        Dim count As Integer = a_arr.Length \ 2
        ' The current selection is the fallback when no row matches a_Val.
        Dim nr As Integer = a_cbx.SelectedIndex

        a_cbx.Items.Clear()

        For i As Integer = 0 To count - 1
            ' A mode code missing from the table has no caption and shows as its code.
            Dim ss As String = If(a_arr(i, 1), a_arr(i, 0))

            If ss.StartsWith("$") Then
                ss = Translator.GetEntry(ss.Remove(0, 1))
            End If
            a_cbx.Items.Add(ss)

            ' There is no Exit For, so when two rows share a code the last one wins, unlike
            ' GetCorrespondingIndex, which takes the first.
            If CInt(a_arr(i, 0)) = a_Val Then nr = i
        Next

        ' Clamps a stale or missing selection to the first row. For example, a previous index of 5
        ' with a new list of 3 items, or -1 on a fresh box with no match, becomes 0. With an empty
        ' list, assigning 0 raises ArgumentOutOfRangeException.
        If nr < 0 Or nr >= a_cbx.Items.Count Then nr = 0

        a_cbx.SelectedIndex = nr
    End Sub

    'Get the index at which the given value a_Val is in the given array. If
    'it is not available, then return 0.
    Private Function GetCorrespondingIndex(ByVal a_arr(,) As String, ByVal a_Val As Integer) As Integer

        ' The first row whose code equals a_Val wins. An unknown code yields row 0, so the control
        ' shows the first entry instead of staying blank.
        Dim count As Integer = a_arr.Length \ 2
        Dim nr As Integer = 0

        For i As Integer = 0 To count - 1
            If CInt(a_arr(i, 0)) = a_Val Then
                nr = i
                Exit For
            End If
        Next

        Return nr
    End Function

    'Get the text (or language translated text) corresponding to the value a_Val
    'from the given array.
    Private Function GetCorrespondingText(ByVal a_arr(,) As String, ByVal a_Val As Integer) As String
        Dim count As Integer = a_arr.Length \ 2
        ' "NDEF" is returned when no row has the code.
        Dim Txt As String = "NDEF"

        For i As Integer = 0 To count - 1
            If CInt(a_arr(i, 0)) = a_Val Then
                Txt = a_arr(i, 1)
                Exit For
            End If
        Next

        If Txt.StartsWith("$") Then Txt = Translator.GetEntry(Txt.Remove(0, 1))

        Return Txt
    End Function

    Private Sub UpdateGUI()
        ' The unit caption comes from the output-unit argument; other unit labels reuse it.
        Dim sr As String = GetCorrespondingText(m_Unit, FunctionArguments(C_OutUnit).IntValue)

        ' Units are hidden until a read has happened. Afterwards the simulation value shows a
        ' rate: a unit caption of "m3" becomes "m3/s".
        If m_InitialState Then
            sr = ""
            lblSimValUnit.Text = ""
        Else
            lblSimValUnit.Text = sr & "/s"
        End If

        lblTimeDiffUnit.Text = FunctionArguments(C_Sim_TimeDiff).Unit


        lblTOT_OUT_Unit.Text = sr

        lblHiHi_Unit.Text = sr
        lblLo_Unit.Text = sr
        lblFailSafeVal_Unit.Text = sr


        ' The simulation fields are editable only for target mode code 8 and the output fields
        ' only for code 16; with code 128 both groups are disabled.
        txtSimValue.Enabled = IsBlockMode_AUTO()
        cbxSimQuality.Enabled = IsBlockMode_AUTO()
        cbxSimStatus.Enabled = IsBlockMode_AUTO()
        cbxSimEnable.Enabled = IsBlockMode_AUTO()
        txtTimeDiff.Enabled = IsBlockMode_AUTO()

        txtTOT_OUT_Val.Enabled = IsBlockMode_MAN()
        cbxTOT_OUT_Quality.Enabled = IsBlockMode_MAN()
        cbxTOT_OUT_Status.Enabled = IsBlockMode_MAN()


        ' Each combo box index is derived from the stored code. For example, a quality code
        ' missing from m_Quality selects row 0.
        cbxSimEnable.SelectedIndex = GetCorrespondingIndex(m_SimEnabled, FunctionArguments(C_SimEnable).IntValue)
        txtSimValue.Text = FunctionArguments(C_Sim_Value).Value
        cbxSimQuality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(C_Sim_Quality).IntValue)
        cbxSimStatus.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(C_Sim_Status).IntValue)
        txtTimeDiff.Text = FunctionArguments(C_Sim_TimeDiff).Value


        ' Every text box is reloaded from FunctionArguments, so edits not yet stored in an
        ' argument are replaced whenever this runs.
        txtTOT_OUT_Val.Text = FunctionArguments(C_OutValue).Value
        cbxTOT_OUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, FunctionArguments(C_OutQuality).IntValue)
        cbxTOT_OUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, FunctionArguments(C_OutStatus).IntValue)


        cbxTOT_ActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, FunctionArguments(C_ActualMode).IntValue)
        ' Setting this index can raise cbxTOT_TargetMode_SelectedIndexChanged and call UpdateGUI
        ' again. If the stored mode code is unknown, the index becomes 0, the handler stores code
        ' 8, and the nested call then finds the index already matching, so the recursion stops.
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
    ''' Requires a selection in cbxTOT_TargetMode; with SelectedIndex -1 the array access throws.
    ''' </summary>
    Private Function IsBlockMode_AUTO() As Boolean
        Return (m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0) = "8")
    End Function

    Private Function IsBlockMode_MAN() As Boolean
        Return (m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0) = "16")
    End Function

    ''' <summary>
    ''' Read needs a communication item on the version argument. Write and Write/Read additionally
    ''' need a completed read (m_InitialState False). Passing False disables all three buttons.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim bR As Boolean = False
        Dim bW As Boolean = False

        If a_ena Then
            bR = (Me.FunctionArguments(C_VersionPrm).CommunicationItem <> "")
            If Not m_InitialState Then bW = bR
        End If

        btnRead.Enabled = bR
        btnWrite.Enabled = bW
        btnWriteRead.Enabled = bW
    End Sub

    ''' <summary>
    ''' Returns False both when the connection is already open and when ICommunication is Nothing,
    ''' so callers start a sequence only on a fresh, successful open.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then Return False
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' The flag is cleared even when ICommunication is Nothing, so a later OpenConnection may try
    ''' again.
    ''' </summary>
    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub


    Private Sub ReadVersion()
        ' m_CommAction must be set before the transaction starts because the completion handler
        ' dispatches on it.
        m_CommAction = eCommTransAction.ReadVersion

        ReadFromDevice(FunctionArguments(C_VersionPrm))
    End Sub

    Private Sub ReadData()
        ' Nineteen slots (0 to 18) hold every device value this panel shows; the value-list table
        ' arguments and the version argument are not read. UpdateGUI later reads the results
        ' through FunctionArguments.
        Dim a_args(18) As IFunctionArgument

        a_args(0) = FunctionArguments(C_SimEnable)
        a_args(1) = FunctionArguments(C_Sim_Value)
        a_args(2) = FunctionArguments(C_Sim_Quality)
        a_args(3) = FunctionArguments(C_Sim_Status)
        a_args(4) = FunctionArguments(C_Sim_TimeDiff)

        a_args(5) = FunctionArguments(C_OutValue)
        a_args(6) = FunctionArguments(C_OutQuality)
        a_args(7) = FunctionArguments(C_OutStatus)

        a_args(8) = FunctionArguments(C_OutUnit)

        a_args(9) = FunctionArguments(C_TargetMode)
        a_args(10) = FunctionArguments(C_ActualMode)
        a_args(11) = FunctionArguments(C_TotalFunction)
        a_args(12) = FunctionArguments(C_TotalMode)
        a_args(13) = FunctionArguments(C_TotalFailSafeMode)
        a_args(14) = FunctionArguments(C_PresetValue)
        a_args(15) = FunctionArguments(C_HiHi)
        a_args(16) = FunctionArguments(C_Hi)
        a_args(17) = FunctionArguments(C_Lo)
        a_args(18) = FunctionArguments(C_LoLo)

        m_CommAction = eCommTransAction.ReadData

        ReadFromDevice(a_args)
    End Sub

    Private Sub WriteData()
        ' The target mode is always written, using the code of the current combo box row.
        Dim a_args(0) As IFunctionArgument
        a_args(0) = FunctionArguments(C_TargetMode)
        a_args(0).IntValue = CInt(m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0))

        ' For AUTO (code 8) and for code 128, only the target mode is sent; for MAN (code 16), the
        ' output value, quality and status are appended from their controls.
        If IsBlockMode_AUTO() Then
        ElseIf IsBlockMode_MAN() Then
            ReDim Preserve a_args(3)

            a_args(1) = FunctionArguments(C_OutValue)
            a_args(2) = FunctionArguments(C_OutQuality)
            a_args(3) = FunctionArguments(C_OutStatus)

            a_args(1).Value = txtTOT_OUT_Val.Text
            ' Quality and status are sent as the codes in column 0 of the selected rows, not as
            ' the displayed captions.
            a_args(2).IntValue = CInt(m_Quality(cbxTOT_OUT_Quality.SelectedIndex, 0))
            a_args(3).IntValue = CInt(m_Status(cbxTOT_OUT_Status.SelectedIndex, 0))
        End If

        m_CommAction = eCommTransAction.WriteData

        WriteToDevice(a_args)
    End Sub

    Private Sub tbxInteger_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTimeDiff.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False

        Dim tb As TextBox = CType(sender, TextBox)
        Dim s As String = tb.Text
        Dim ll As Long
        Dim bb As Boolean

        Try
            ' Long.Parse throws for text such as "abc" or a value beyond the Long range; the Catch
            ' offers the same retry or rollback as the range check.
            ll = Long.Parse(s)

            If ll < 0 Or ll > C_32BitValueTotalCount - 1 Then
                bb = CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_ValueOutOfRange") & vbNewLine & _
                                          Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                ' Yes keeps focus in the box (Cancel) and sets m_ReenterState so that m_SavedText
                ' still holds the text from before the bad entry. No restores that saved text and
                ' lets focus move on.
                If bb Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tb.Text = m_SavedText
                    e.Cancel = False
                End If
            Else
                ' Writes back the normalised number, for example "007" becomes "7".
                tb.Text = ll.ToString
                e.Cancel = False
            End If

        Catch ex As Exception
            bb = CUtils.FrameMessage(AppEnvironment, ex.Message & vbNewLine & _
                                       Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
            If bb Then
                m_ReenterState = True
                e.Cancel = True
            Else
                tb.Text = m_SavedText
                e.Cancel = False
            End If
        End Try

    End Sub


    ''' <summary>
    ''' If the box name matches neither case, n and max stay 0, so only the value 0 passes the range
    ''' check.
    ''' </summary>
    Private Sub tbxHex_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If m_ControlToTerminate Then Exit Sub
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False

        Dim tb As TextBox = CType(sender, TextBox)

        Dim n As Integer

        Dim max As Long


        Select Case tb.Name
            Case "tbxSimStatus", "tbxInputIndex"
                ' 8bit size
                n = 2
                max = C_8BitValueTotalCount - 1
            Case "tbxNoOfNewValues", "tbxInputControl"
                ' 16bit size
                n = 4
                max = C_16BitValueTotalCount - 1
        End Select

        Dim s As String = tb.Text
        Dim bb As Boolean
        Dim ll As Long

        ' A "0x" prefix selects hex input; spaces are removed after the prefix, so "0x 1F 00" is
        ' checked as "1F00".
        If s.ToLower.StartsWith("0x") Then
            s = s.Remove(0, 2)
            s = s.Replace(" ", "")
            If Not CUtils.IsValidHexString(s) Then
                bb = CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputFormat") & vbNewLine & _
                                   Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                If bb Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tb.Text = m_SavedText
                    e.Cancel = False
                End If
                Exit Sub
            End If

            ' More than 16 hex digits cannot fit the 64-bit Long that GetLongFromHex returns, so
            ' such input is rejected before conversion.
            If s.Length > 16 Then
                bb = CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_HexStringTooLong") & vbNewLine & _
                                  Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                If bb Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tb.Text = m_SavedText
                    e.Cancel = False
                End If
                Exit Sub
            End If

            ll = CUtils.GetLongFromHex(s, True)
        Else
            Try
                ' Without a prefix the text is converted as a decimal number; CLng rounds
                ' fractions, so "3.7" becomes 4 before the range check.
                ll = CLng(s)
            Catch ex As Exception
                bb = CUtils.FrameMessage(AppEnvironment, ex.Message & vbNewLine & _
                                 Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                If bb Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tb.Text = m_SavedText
                    e.Cancel = False
                End If
                Exit Sub
            End Try
        End If

        If ll < 0 Or ll > max Then
            bb = CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_IncorrectInputValue") & vbNewLine & _
                             Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
            If bb Then
                m_ReenterState = True
                e.Cancel = True
            Else
                tb.Text = m_SavedText
                e.Cancel = False
            End If
            Exit Sub
        Else
            ' Valid input is always rewritten in hex with n digits (2 for the 8-bit boxes, 4 for
            ' the 16-bit ones), whatever form was typed.
            tb.Text = "0x" & CUtils.GetHexFromLong(ll, n, True)
        End If

    End Sub

    Private m_SavedText As String
    Private m_ReenterState As Boolean = False

    ''' <summary>
    ''' Saves the box's text on entry as the rollback value for a rejected edit. When m_ReenterState
    ''' is set, the earlier saved text is kept and the flag is cleared.
    ''' </summary>
    Private Sub tbx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimValue.Enter, _
                        txtTOT_OUT_Val.Enter, txtTimeDiff.Enter

        Dim tb As TextBox = CType(sender, TextBox)

        If Not m_ReenterState Then
            m_SavedText = tb.Text
        Else
            m_ReenterState = False
        End If
    End Sub

    Private Sub tbxFloat_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSimValue.Validating, _
                     txtTOT_OUT_Val.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False

        Dim tb As TextBox = CType(sender, TextBox)

        Dim s As String = tb.Text

        Dim rr As Single
        Dim bb As Boolean = False

        ' Both "." and "," are replaced by the current culture's decimal separator, so either is
        ' accepted as the decimal point. A thousands separator is also turned into one, so
        ' "1,000.5" fails to parse.
        s = s.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        s = s.Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

        Try
            rr = Single.Parse(s)

            ' Values beyond a quarter of Single.MaxValue in either direction are refused.
            If rr < -Single.MaxValue / 4 Or rr > Single.MaxValue / 4 Then
                bb = CUtils.FrameMessage(AppEnvironment, Translator.GetEntry("msg_ValueOutOfRange") & vbNewLine & _
                                          Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                If bb Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    tb.Text = m_SavedText
                    e.Cancel = False
                End If
            Else
                ' The value is written back with the current culture's formatting, so "2.50" is
                ' shown as 2.5 with the local decimal separator.
                tb.Text = rr.ToString
                e.Cancel = False
            End If
        Catch ex As Exception
            bb = CUtils.FrameMessage(AppEnvironment, ex.Message & vbNewLine & _
                                      Translator.GetEntry("msg_WouldYouLikeRepeat"), "$CPT_Simulation", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
            If bb Then
                m_ReenterState = True
                e.Cancel = True
            Else
                tb.Text = m_SavedText
                e.Cancel = False
            End If
        End Try


    End Sub

    ''' <summary>
    ''' The selected mode code is stored in the argument at once, before any device write, so
    ''' UpdateGUI and WriteData see it. UpdateGUI then re-enables the matching input group and
    ''' reloads every other box.
    ''' </summary>
    Private Sub cbxTOT_TargetMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTOT_TargetMode.SelectedIndexChanged
        FunctionArguments(C_TargetMode).IntValue = CInt(m_FB_Mode(cbxTOT_TargetMode.SelectedIndex, 0))
        UpdateGUI()
    End Sub

    ''' <summary>
    ''' Each button disables all buttons and starts by reading the version;
    ''' OperationWithDevice_Success continues from there according to m_State. If the connection
    ''' cannot be opened, nothing changes.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If OpenConnection(TValidateType.No_Register) Then
            SetButtonState(False)
            m_State = eStates.ReadData_InProgress
            ReadVersion()
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        If OpenConnection(TValidateType.No_Register) Then
            SetButtonState(False)
            m_State = eStates.WriteData_InProgress
            ReadVersion()
        End If
    End Sub

    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        If OpenConnection(TValidateType.No_Register) Then
            SetButtonState(False)
            m_State = eStates.WriteAndReadData_InProgress
            ReadVersion()
        End If
    End Sub

    ''' <summary>
    ''' Sequences: Read is version, ReadData, close. Write is version, WriteData, close. Write/Read
    ''' is version, WriteData, ReadData, close.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadVersion

                Dim by_major As Byte, by_minor As Byte
                by_major = CUtils.HexToByte(FunctionArguments(C_VersionPrm).Value, 0)
                by_minor = CUtils.HexToByte(FunctionArguments(C_VersionPrm).Value, 2)

                ' Both write sequences go to WriteData here; only Write/Read continues to a read
                ' once the write completes.
                Select Case m_State
                    Case eStates.ReadData_InProgress
                        ReadData()
                    Case eStates.WriteAndReadData_InProgress
                        WriteData()
                    Case eStates.WriteData_InProgress
                        WriteData()
                End Select

            Case eCommTransAction.ReadData

                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction

                ' Only a completed read clears m_InitialState, which enables the write buttons and
                ' makes UpdateGUI show units.
                m_InitialState = False
                SetButtonState(True)
                UpdateGUI()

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
    ''' Runs cleanup only when a sequence is active; it resets states and buttons but does not call
    ''' UpdateGUI, so the controls keep their values from before the failed sequence.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If Not m_State = eStates.NoAction Then
            CloseConnection()
            SetButtonState(True)
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

    End Sub

    ''' <summary>
    ''' Re-enables the buttons once the base class reports the external-control update is finished;
    ''' Write still depends on m_InitialState.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        SetButtonState(True)
    End Sub

End Class
