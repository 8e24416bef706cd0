' Shows a device's simulation settings (mode, value, status, three time-stamp fields, input index,
' input control and a view-value count) for editing, and moves them to and from the device. Each
' button opens the connection, disables the buttons, records the requested job in m_State and
' starts with a version read. Every finished transaction raises CommTransactionsFinished, whose
' handler reads m_CommAction to pick the next step, so the two enums together drive the sequence.
' A write sends the service password, then the simulation mode, then the data only when the mode
' is nonzero, and can end with a read back. Text boxes are checked on Validating, and tbx_Enter
' with m_ReenterState keeps the text to restore when the user declines a retry.
Imports JALDETO.GUI.Controls
Imports JALDETO.GUI
Imports MIDETRA.DTM.PrivateFunctions

Imports PrFunc_pa45d601.GeneralUse.CUtils

Public Class CSimulation_TB
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        InitializeComponent()
        ' PrivateInit must run after InitializeComponent, because it sets colours, texts and
        ' values on the designer controls.
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Only builds the controls; PrivateInit is not run, so arguments, dictionaries and states stay
    ''' unset.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Function Close() As Boolean
        ' Set first, so any Validating events raised while the controls are disposed make
        ' tbxHex_Validating return early instead of showing message boxes.
        m_ControlToTerminate = True
        ' Ends any open device session before the form is disposed; if no connection is open,
        ' CloseConnection does nothing.
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            ' Label texts are taken from the names of the function arguments, so they follow
            ' whatever the arguments report rather than dictionary entries.
            prm_SimulationMode.SetLanguage(Translator)
            lblSimValue.Text = Me.FunctionArguments(C_SimValue).Name
            lblSimStatus.Text = Me.FunctionArguments(C_SimStatus).Name
            lblTS_Seconds.Text = Me.FunctionArguments(C_SimTSSeconds).Name
            lblTS_Fraction.Text = Me.FunctionArguments(C_SimTSFraction).Name
            lblTS_GDC.Text = Me.FunctionArguments(C_SimTSGDC).Name
            lblInputIndex.Text = FunctionArguments(C_SimInputIndex).Name
            lblInputControl.Text = FunctionArguments(C_SimInputControl).Name
            lblNoOfNewValues.Text = FunctionArguments(C_NoOfViewValues).Name

            With Translator
                Me.lblHeader.Text = "  " & .GetEntry("SimulationPB_Header")
                Me.btnWriteRead.Text = .GetEntry("btn_WriteRead")
                Me.btnRead.Text = .GetEntry("btn_Read")
                Me.btnWrite.Text = .GetEntry("btn_Write")
            End With
        Catch ex As Exception
            ' Any failure while relabelling is reported through ShowException, and the labels set
            ' before the failure keep their new text.
            ShowException(System.Reflection.MethodInfo.GetCurrentMethod(), ex, Me.AppEnvironment)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a parameter control to its environment and function argument; PrivateInit calls it
    ''' before it sets the control's edit table.
    ''' </summary>
    Private Sub InitParameter(ByRef a_prm As CParameterControl, _
                ByVal a_arg As IFunctionArgument, _
                ByVal a_env As IAppEnvironment)
        With a_prm
            .AppEnv = a_env
            .FuncArg = a_arg
        End With
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        ' Buttons start enabled only if the version argument has a communication item, because
        ' every button's sequence begins by reading that version.
        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")
        InitParameter(prm_SimulationMode, a_args(C_SimulationMode), a_env)
        prm_SimulationMode.Edit = a_args(C_SimulationModeTable).Value
        ' The dictionaries are added before SetLanguage, so the header and button entries it looks
        ' up are available on the first pass.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)
        ' Copies the argument values into the controls before the state machine is reset to idle.
        UpdateGUI()
        m_State = eStates.NoAction
        m_CommAction = eCommTransAction.NoAction
    End Sub

    Private Sub UpdateGUI()
        ' The control is refreshed from the argument, so the argument is the source of truth;
        ' SimulationMode_Changed writes user changes back into it first.
        prm_SimulationMode.IntValue = FunctionArguments(C_SimulationMode).IntValue
        prm_SimulationMode.DataState = CParameterControl.e_DataState.Valid
        ' Example: mode 0 hides the data panel; any nonzero mode shows it.
        pnlSimData.Visible = prm_SimulationMode.IntValue <> 0
        tbxSimValue.Text = FunctionArguments(C_SimValue).Value
        ' Hex-valued arguments are shown with a "0x" prefix; WriteData later strips exactly two
        ' characters from these boxes, relying on this prefix.
        tbxSimStatus.Text = "0x" & FunctionArguments(C_SimStatus).Value
        tbxTS_Seconds.Text = FunctionArguments(C_SimTSSeconds).Value
        tbxTS_Fraction.Text = FunctionArguments(C_SimTSFraction).Value
        tbxTS_GDC.Text = FunctionArguments(C_SimTSGDC).Value
        tbxInputIndex.Text = "0x" & FunctionArguments(C_SimInputIndex).Value
        tbxInputControl.Text = "0x" & FunctionArguments(C_SimInputControl).Value
        tbxNoOfNewValues.Text = "0x" & FunctionArguments(C_NoOfViewValues).Value
    End Sub

    Public Structure T_BitInfo
        Dim BitPos As Long
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Lowest version byte accepted from the device; a smaller value read by ReadVersion aborts the
    ''' sequence with a message.
    ''' </summary>
    Private Const C_StartVersionNum As Integer = 3
    ''' <summary>
    ''' Positions in the FunctionArguments array; every access in this class goes through these
    ''' indexes, so they must match the order the arguments are supplied in.
    ''' </summary>
    Private Const C_VersionPrm As Integer = 0
    Private Const C_ServicePassword As Integer = 1
    Private Const C_DTM_AccessLevel As Integer = 2
    Private Const C_SimulationModeTable As Integer = 3
    Private Const C_SimulationMode As Integer = 4
    Private Const C_SimValue As Integer = 5
    Private Const C_SimStatus As Integer = 6
    Private Const C_SimTSSeconds As Integer = 7
    Private Const C_SimTSFraction As Integer = 8
    Private Const C_SimTSGDC As Integer = 9
    Private Const C_SimInputIndex As Integer = 10
    Private Const C_SimInputControl As Integer = 11
    Private Const C_NoOfViewValues As Integer = 12

    Private m_DiagExtSim() As T_BitInfo

    ''' <summary>
    ''' Records which button started the current sequence, so the success handler knows whether to
    ''' read, write, or write then read.
    ''' </summary>
    Private Enum eStates As Integer
        NoAction = 0
        ReadData_InProgress
        WriteData_InProgress
        WriteAndReadData_InProgress
    End Enum

    'Holds info about currently performed action - needed for correct action after transaction
    Private Enum eCommTransAction As Integer
        NoAction = 0
        ReadVersion
        ReadData
        WritePassword
        WriteSimulationMode
        WriteData
    End Enum

    ''' <summary>
    ''' Together with m_CommAction this is the progress record of one button sequence; both return
    ''' to NoAction when the sequence finishes, fails or is aborted.
    ''' </summary>
    Private m_State As eStates
    Private m_CommAction As eCommTransAction

    ''' <summary>
    ''' Set only by a successful OpenConnection and cleared by CloseConnection, so a second click
    ''' while a sequence runs cannot open another session.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean

    Private m_ControlToTerminate As Boolean = False
    'Saved textbox.text needed for validating
    Private m_SavedText As String
    ''' <summary>
    ''' True after the user chose to retry invalid input, so the following Enter keeps m_SavedText
    ''' instead of overwriting it with the rejected text.
    ''' </summary>
    Private m_ReenterState As Boolean = False

    ''' <summary>
    ''' Passing False disables every button. Passing True enables Read when the version argument has
    ''' a communication item, and enables Write and Write/Read only when the access level is also at
    ''' least 1. Example: access level 0 enables Read only.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim l_EnaRead As Boolean = False
        Dim l_EnaWrite As Boolean = False
        If (a_ena) Then
            l_EnaRead = FunctionArguments(C_VersionPrm).CommunicationItem <> ""
            If (FunctionArguments(C_DTM_AccessLevel).IntValue >= 1) Then
                l_EnaWrite = l_EnaRead
            End If
        End If

        btnRead.Enabled = l_EnaRead
        btnWrite.Enabled = l_EnaWrite
        btnWriteRead.Enabled = l_EnaWrite
    End Sub

    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        ' Returns False rather than True when a connection is already open, so callers treat it as
        ' a refusal and start nothing.
        If (m_IsConnectionOpened) Then
            Return False
        End If
        ' With no communication interface, the flag stays False and the caller does nothing.
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If (m_IsConnectionOpened) Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            ' Cleared even when the interface is missing, so the form always returns to the closed
            ' state.
            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadVersion()
        ' Set before the request, because the success handler uses it to see that the version has
        ' just arrived.
        m_CommAction = eCommTransAction.ReadVersion
        ReadFromDevice(FunctionArguments(C_VersionPrm))
    End Sub

    ''' <summary>
    ''' Read returns 9 entries with SimulationMode at index 0. Write returns 8 entries without the
    ''' mode, because the mode is written on its own before the data.
    ''' </summary>
    Private Function GetFunctionArguments(ByVal a_Read As Boolean) As IFunctionArgument()
        Dim l_FaLocal() As IFunctionArgument
        Dim l_index As Integer = 0

        If a_Read = True Then
            ' Nine slots, indexes 0 to 8: the mode at 0 and the eight data values at 1 to 8.
            ReDim l_FaLocal(8)
            l_FaLocal(0) = FunctionArguments(C_SimulationMode)
            l_index = 1
        Else
            l_index = 0
            ' Eight slots, 0 to 7, for the data values only; WriteData uses this form after the
            ' mode was sent separately.
            ReDim l_FaLocal(7)
        End If

        l_FaLocal(l_index + 0) = FunctionArguments(C_SimValue)
        l_FaLocal(l_index + 1) = FunctionArguments(C_SimStatus)
        l_FaLocal(l_index + 2) = FunctionArguments(C_SimTSSeconds)
        l_FaLocal(l_index + 3) = FunctionArguments(C_SimTSFraction)
        l_FaLocal(l_index + 4) = FunctionArguments(C_SimTSGDC)
        l_FaLocal(l_index + 5) = FunctionArguments(C_SimInputIndex)
        l_FaLocal(l_index + 6) = FunctionArguments(C_SimInputControl)
        l_FaLocal(l_index + 7) = FunctionArguments(C_NoOfViewValues)

        Return l_FaLocal

    End Function

    Private Sub ReadData()
        Dim FaLocal() As IFunctionArgument = GetFunctionArguments(True)

        ' Marks the read so that its completion closes the connection and refreshes the controls,
        ' unless a later step changes the action.
        m_CommAction = eCommTransAction.ReadData
        ReadFromDevice(FaLocal)
    End Sub

    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        ' The password is written first in every write sequence; its completion triggers the mode
        ' write.
        WriteToDevice(FunctionArguments(C_ServicePassword))
    End Sub

    ''' <summary>
    ''' Copies all box texts into the arguments and writes the eight data values. The hex boxes must
    ''' hold at least two characters, since their "0x" prefix is removed with Remove(0, 2).
    ''' </summary>
    Private Sub WriteData()
        Dim l_FAs() As IFunctionArgument

        ' SimValue To FA
        FunctionArguments(C_SimValue).Value = tbxSimValue.Text

        ' SimStatus To FA
        FunctionArguments(C_SimStatus).Value = tbxSimStatus.Text.Remove(0, 2)

        FunctionArguments(C_SimTSSeconds).Value = tbxTS_Seconds.Text
        FunctionArguments(C_SimTSFraction).Value = tbxTS_Fraction.Text
        FunctionArguments(C_SimTSGDC).Value = tbxTS_GDC.Text
        FunctionArguments(C_SimInputIndex).Value = tbxInputIndex.Text.Remove(0, 2)
        FunctionArguments(C_SimInputControl).Value = tbxInputControl.Text.Remove(0, 2)
        FunctionArguments(C_NoOfViewValues).Value = tbxNoOfNewValues.Text.Remove(0, 2)

        l_FAs = GetFunctionArguments(False)

        m_CommAction = eCommTransAction.WriteData
        ' On completion the success handler either reads back (Write/Read) or ends the sequence.
        WriteToDevice(l_FAs)
    End Sub

    Private Sub SimulationMode_Changed(ByVal Sender As JALDETO.GUI.Controls.CParameterControl) Handles prm_SimulationMode.DataChangedByUser
        ' Stores the new mode in the argument and then refreshes, which also shows or hides the
        ' data panel.
        FunctionArguments(C_SimulationMode).IntValue = Sender.IntValue
        UpdateGUI()
    End Sub

#Region "Handler for Validating Event (TextBox Control)"

    Private Sub tbxInteger_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxTS_GDC.Validating, tbxTS_Seconds.Validating, tbxTS_Fraction.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim sSource As TextBox = CType(sender, TextBox)
        Dim strValue As String = sSource.Text
        Try
            Dim lContent As Long = Long.Parse(strValue)
            ' Accepts 0 to 4294967295, the unsigned 32-bit range. Example: "-1" parses but is
            ' rejected here, while "abc" fails in Long.Parse and reaches the catch block.
            If ((lContent < 0) Or (lContent > 4294967295.0)) Then
                If (FrameMessage(Me.AppEnvironment, Translator.GetEntry("msg_ValueOutOfRange") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                           "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    m_ReenterState = True
                    ' Cancelling keeps focus in the box so the user can correct the input; the
                    ' flag protects the saved text from the next Enter.
                    e.Cancel = True
                Else
                    ' Declining restores the text the box had when it was entered and lets focus
                    ' move on.
                    sSource.Text = m_SavedText
                    e.Cancel = False
                End If
            Else
                e.Cancel = False
            End If
        Catch lException As Exception
            If (FrameMessage(Me.AppEnvironment, lException.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
              "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                m_ReenterState = True
                e.Cancel = True
            Else
                sSource.Text = m_SavedText
                e.Cancel = False
            End If
        End Try
    End Sub

    Private Sub tbxHex_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxSimStatus.Validating, _
                                    tbxInputIndex.Validating, tbxNoOfNewValues.Validating, tbxInputControl.Validating
        If (m_ControlToTerminate) Then
            Return
        End If
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim sSource As TextBox = CType(sender, TextBox)
        Dim strValue As String
        Dim l_NumOfbytes As Integer
        Dim lMAXValue As Long
        Dim lContent As Long
        ' Status and input index are limited to 255 and formatted with width 2; the view-value
        ' count and input control are limited to 65535 with width 4.
        Select Case sSource.Name
            Case "tbxSimStatus", "tbxInputIndex"
                l_NumOfbytes = 2
                lMAXValue = 255
            Case "tbxNoOfNewValues", "tbxInputControl"
                l_NumOfbytes = 4
                lMAXValue = 65535
        End Select
        strValue = sSource.Text
        ' Input starting with "0x" is read as hexadecimal, with spaces removed; anything else is
        ' converted as a decimal number.
        If (strValue.ToLower.StartsWith("0x")) Then
            strValue = strValue.Remove(0, 2)
            strValue = strValue.Replace(" ", "")
            If (Not IsValidHexString(strValue)) Then
                If (FrameMessage(Me.AppEnvironment, Translator.GetEntry("msg_IncorrectInputFormat") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                           "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    sSource.Text = m_SavedText
                    e.Cancel = False
                End If
                Return
            End If
            ' More than 16 hex digits is refused before conversion, since 16 digits already fill
            ' the 64-bit Long.
            If (strValue.Length > 16) Then
                If (FrameMessage(Me.AppEnvironment, Translator.GetEntry("msg_HexStringTooLong") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                           "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    sSource.Text = m_SavedText
                    e.Cancel = False
                End If
                Return
            End If
            lContent = GetLongFromHex(strValue, True)
        Else
            Try
                lContent = CType(strValue, Long)
            Catch lException As Exception
                If (FrameMessage(Me.AppEnvironment, lException.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                        "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    m_ReenterState = True
                    e.Cancel = True
                Else
                    sSource.Text = m_SavedText
                    e.Cancel = False
                End If
                Return
            End Try
        End If
        ' A negative value is also refused here, so an out-of-range hex or decimal entry gets the
        ' same message.
        If (lContent < 0) Or (lContent > lMAXValue) Then
            If (FrameMessage(Me.AppEnvironment, Translator.GetEntry("msg_IncorrectInputValue") & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                      "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                m_ReenterState = True
                e.Cancel = True
            Else
                sSource.Text = m_SavedText
                e.Cancel = False
            End If
            Return
        End If
        ' Valid input is always rewritten in hex form with the prefix. Example: typing "200" in
        ' the status box passes the 255 limit and is shown as hex.
        sSource.Text = "0x" & GetHexFromLong(lContent, l_NumOfbytes, True)
    End Sub

    Private Sub tbx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxSimValue.Enter, tbxSimStatus.Enter, _
                    tbxTS_Seconds.Enter, tbxTS_Fraction.Enter, tbxTS_GDC.Enter, tbxInputIndex.Enter, tbxNoOfNewValues.Enter, _
                    tbxInputControl.Enter
        ' Stores the text present on entry, which each validating handler restores when the user
        ' declines a retry.
        Dim sSource As TextBox = CType(sender, TextBox)
        If (Not m_ReenterState) Then
            m_SavedText = sSource.Text
        Else
            ' Clears the flag instead of saving, so a rejected text is never saved as the restore
            ' value.
            m_ReenterState = False
        End If
    End Sub

    Private Sub tbxFloat_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxSimValue.Validating
        ' A retry of this box ends with this validation, so the next box's Enter saves its own text.
        m_ReenterState = False
        Dim sSource As TextBox = CType(sender, TextBox)
        Dim strValue As String = sSource.Text
        Dim lContent As Single
        '************* handle overloading of digit seperator ************
        strValue = strValue.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        strValue = strValue.Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        '****************************************************************************************************
        Try
            lContent = Single.Parse(strValue)
            ' The parsed Single is written back, so the box holds the number in culture format.
            sSource.Text = lContent.ToString
            e.Cancel = False
        Catch lException As Exception
            If (FrameMessage(Me.AppEnvironment, lException.Message & vbCrLf & Translator.GetEntry("msg_WouldYouLikeRepeat"), _
                    "$cpt_ESK4FlowDTM", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                m_ReenterState = True
                e.Cancel = True
            Else
                sSource.Text = m_SavedText
                e.Cancel = False
            End If
        End Try
    End Sub

#End Region

#Region "Button Click Handlers"

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Every button starts the same way: open the connection, lock the buttons, set the goal
        ' and read the version; the goal decides what follows.
        If (OpenConnection(TValidateType.cVtWrite)) Then
            SetButtonState(False)
            ' Read only: version, then data, then close.
            m_State = eStates.ReadData_InProgress
            ReadVersion()
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        If OpenConnection(TValidateType.cVtWrite) Then
            SetButtonState(False)
            ' Write only: version, password, mode, data when the mode is nonzero, then close.
            m_State = eStates.WriteData_InProgress
            ReadVersion()
        End If
    End Sub

    Private Sub btnWriteRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        If OpenConnection(TValidateType.cVtWrite) Then
            SetButtonState(False)
            ' Same as Write, with a data read after the data write.
            m_State = eStates.WriteAndReadData_InProgress
            ReadVersion()
        End If
    End Sub

#End Region

#Region "RS232 Transaction Handlers"

    ''' <summary>
    ''' Called after each finished transaction; m_CommAction names the step that just finished, and
    ''' each case either starts the next request or closes the connection and restores the buttons.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished
        Dim lVersion As Byte

        Select Case m_CommAction
            Case eCommTransAction.ReadVersion
                ' Takes the version byte from the start of the version argument's value. Example:
                ' a value of 2 is below 3 and ends the sequence, whatever button started it.
                lVersion = HexToByte(FunctionArguments(C_VersionPrm).Value, 0)
                If (lVersion < C_StartVersionNum) Then
                    SetButtonState(True)
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    FrameMessage(Me.AppEnvironment, "$msg_TooOldVersion", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, _
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                Select Case m_State
                    Case eStates.ReadData_InProgress
                        ReadData()
                    Case eStates.WriteAndReadData_InProgress, eStates.WriteData_InProgress
                        ' Both write goals continue with the password; a Read goal goes straight
                        ' to the data.
                        WritePassword()
                End Select

            Case eCommTransAction.ReadData
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                SetButtonState(True)
                ' Refreshes the controls from the values just read, after the buttons are
                ' re-enabled.
                UpdateGUI()

            Case eCommTransAction.WritePassword
                ' The next step depends on the mode. A nonzero mode leads to WriteSimulationMode
                ' and then WriteData; mode 0 jumps directly to the WriteData case, so only the
                ' mode is written and no data values are sent.
                If FunctionArguments(C_SimulationMode).IntValue <> 0 Then
                    m_CommAction = eCommTransAction.WriteSimulationMode
                Else
                    m_CommAction = eCommTransAction.WriteData
                End If
                ' The mode is written on its own before the data.
                WriteToDevice(FunctionArguments(C_SimulationMode))

            Case eCommTransAction.WriteSimulationMode
                WriteData()

            Case eCommTransAction.WriteData
                If (m_State = eStates.WriteAndReadData_InProgress) Then
                    ' Write/Read reads the data back, which refreshes the controls with the
                    ' device's values when done.
                    ReadData()
                Else
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    SetButtonState(True)
                    ' A plain write redisplays the values the user typed, now in normalised form.
                    UpdateGUI()
                End If

        End Select

    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        ' Errors outside a running sequence are ignored; otherwise the connection is closed and
        ' the form returns to idle with the buttons enabled.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            SetButtonState(True)
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        ' Re-enables the buttons, subject to the same communication-item and access-level checks
        ' as every other call.
        SetButtonState(True)
    End Sub

#End Region

End Class
