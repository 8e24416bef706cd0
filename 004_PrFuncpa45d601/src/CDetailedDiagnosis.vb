Imports System.Windows.Forms
Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports PrFunc_pa45d601.GeneralUse.CUtils

Public Class CDetailedDiagnosis
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "variables"
    ''' <summary>
    ''' BitStringPos holds a single-bit mask (1 &lt;&lt; position). TableRow is the grid row
    ''' currently showing that bit; it is 0 until the grid is first filled.
    ''' </summary>
    Public Structure T_BitInfo
        Dim BitStringPos As Long
        Dim TableRow As Integer
        Dim DictionaryID As String      'contains the dictionary key
        Dim BitName As String           'contains the translated text
    End Structure

    Private Enum eCommTransAction
        NoAction = 0
        ReadVersion
        ReadDiagnosis
        WritePassword
        WriteMasks
    End Enum

    ''' <summary>
    ''' m_State holds the goal the user asked for (read or write), while m_CommAction holds the step
    ''' in flight. The success handler dispatches on both.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadData_InProgress
        WriteData_InProgress
    End Enum

    Private Const C_StartVersionNum As Integer = 1
    Private Const C_VersionPrm As Integer = 0           'form frame argument index
    Private Const C_ServicePassword As Integer = 1           'form frame argument index
    Private Const C_DTM_AccessLevel As Integer = 2      'form frame argument index
    Private Const C_DiagStdTable As Integer = 3          'form frame argument index
    Private Const C_DiagStdOrg As Integer = 4        'form frame argument index
    Private Const C_DiagStdMaskM As Integer = 5          'form frame argument index
    Private Const C_BitStringPosDisabled As Long = &H100000000000000L

    Private m_Diag() As T_BitInfo
    Private m_State As eStates
    Private m_CommAction As eCommTransAction
    Private m_IsConnectionOpened As Boolean

#End Region


#Region "constructor/destructor"
    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        InitializeComponent()

        PrivateInit(a_args, a_env)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region


#Region "Properties"
#End Region


#Region "Methods"

    'Returns true if the form closes.
    Public Overrides Function Close() As Boolean
        ' The connection is closed before the base dispose so no device session outlives the
        ' panel.
        CloseConnection()
        MyBase.Dispose(True)
        Return MyBase.Close
    End Function

    ''' <summary>
    ''' Sets languange for the dialog.
    ''' </summary>
    ''' <param name="a_lng">Languange to init the dialog.</param>
    ''' <remarks></remarks>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)

        Try
            MyBase.SetLanguage(a_lng)

            With Translator

                lblHeader.Text = "  " & Translator.GetEntry("DetailedDiagnosis_Header")

                btnUpdate.Text = Translator.GetEntry("btn_Update")
                btnWriteMasks.Text = Translator.GetEntry("btn_WriteMasks")
                lblStdDiag.Text = Translator.GetEntry("Diag_Standard")

                'Translate grid column header
                With FG_Std
                    .Item(0, 0) = Translator.GetEntry("Diag_colName")
                    .Item(0, 1) = Translator.GetEntry("Diag_colValue")
                    .Item(0, 2) = Translator.GetEntry("Diag_colFilter")
                End With

                Dim i As Integer
                For i = 0 To m_Diag.Length - 1
                    m_Diag(i).BitName = Translator.GetEntry(m_Diag(i).DictionaryID)
                    ' Each name goes to its bit's current row.
                    FG_Std.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next
            End With

        Catch ex As Exception
            ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, AppEnvironment)
        End Try

    End Sub

    Private Function IsDisabledBit(ByVal aBitInfo As T_BitInfo) As Boolean

        ' A bit counts as disabled when its mask is at or below 1L << 56, except &H800000000000
        ' (1L << 47) and Long.MinValue (1L << 63). So bits 0 to 56 other than bit 47 are disabled,
        ' and bits 47 and 57 to 63 stay editable.
        If aBitInfo.BitStringPos <= C_BitStringPosDisabled And aBitInfo.BitStringPos <> &H800000000000L And aBitInfo.BitStringPos <> Long.MinValue Then
            Return True
        End If

        Return False
    End Function

#Region "private"

    ''' <summary>
    ''' Init the Control.
    ''' </summary>
    ''' <param name="a_args">Arguments to start DTM.</param>
    ''' <param name="a_env">Envirement of DTM.</param>
    ''' <remarks></remarks>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim cellStyle As C1.Win.C1FlexGrid.CellStyle
        Dim cellRange As C1.Win.C1FlexGrid.CellRange

        'set header background color according to style guide color
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        btnUpdate.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        btnWriteMasks.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")
        SetButtonState(a_env.Communication IsNot Nothing)

        InitDiagnosisFlexGrid(FG_Std, a_args(C_DiagStdTable).Value, m_Diag, a_env)

        'change gridcolor
        cellRange = FG_Std.GetCellRange(1, 1, FG_Std.Rows.Count - 1, 1)
        ' The gray style is based on cell (1,1) and is used for the value column, the header row
        ' and disabled filter cells.
        cellStyle = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(1, 1))
        cellStyle.BackColor = Color.FromKnownColor(KnownColor.Control)
        cellStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cellRange.Style = cellStyle

        'grid header text alignmnet centered
        cellRange = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)
        cellRange.Style = cellStyle

        'Translation
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")
        ' This must run before UpdateGUI, because UpdateFlextGrid_1 copies BitName, which is
        ' filled here.
        SetLanguage(a_env.Language)

        If a_args(C_VersionPrm).CommunicationItem <> "" Then
            ' The current device values are read on open, but only when a communication item is
            ' configured.
            btnUpdate_Click(btnUpdate, EventArgs.Empty)    'init dialog
        Else
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

        UpdateGUI()

    End Sub

    ''' <summary>
    ''' Initialisize a table with bit Strings.
    ''' </summary>
    ''' <param name="a_fg"> FlexGrid Bitstrings from DD</param>
    ''' <param name="a_TableName">Name of parameter get from DD</param>
    ''' <param name="a_Diag">Access to special DTM area.</param>
    ''' <remarks></remarks>
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As IAppEnvironment)
        Dim valListStr As String
        Dim valList(,) As String
        Dim diagEleNumber As Integer
        valListStr = GetValueList(a_TableName, "Value", "Name", a_env)
        valList = ValueListToArray(valListStr)

        ' The value list has two columns (value, name), so Length counts both. For example, 3
        ' entries give 6 elements, which gives 3 bits.
        diagEleNumber = valList.Length \ 2

        ReDim a_Diag(diagEleNumber - 1)
        ' One extra row is needed for the header in row 0.
        a_fg.Rows.Count = diagEleNumber + 1

        For i As Integer = 0 To diagEleNumber - 1
            ' The "$" is removed from names to get the dictionary key.
            a_Diag(i).DictionaryID = valList(i, 1).Replace("$", "")
            ' The shift count comes from the value column. Visual Basic keeps only the low 6 bits
            ' of a Long shift count, so 64 acts as 0 and 63 yields Long.MinValue. For example,
            ' value "5" gives &H20.
            a_Diag(i).BitStringPos = 1L << CInt(valList(i, 0))
            ' Rows start in table order; each update moves the active bits to the top.
            a_Diag(i).TableRow = i + 1
        Next

    End Sub

    ''' <summary>
    ''' Update the value and mask values.
    ''' </summary>
    ''' <param name="a_FG">Access to the FlexGrid.</param>
    ''' <param name="a_DiagValue"></param>
    ''' <param name="a_DiagMaskValue"></param>
    ''' <remarks></remarks>
    Private Sub UpdateFlextGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String, ByVal a_DiagMaskValue As String)
        Dim value As Boolean
        Dim row As Integer
        Dim diagVal As Long
        Dim diagMaskVal As Long
        Dim BitString As Long
        Dim i As Integer

        diagVal = GetLongFromHex(a_DiagValue, False)
        diagMaskVal = GetLongFromHex(a_DiagMaskValue, False)

        For Each ele As T_BitInfo In a_DiagInfo
            ele.TableRow = 0
        Next

        ' Rows are filled in two passes, so grid order differs from array order. For example, with
        ' A inactive and B active, B goes to row 1 and A to row 2. TableRow records this mapping.
        row = 1

        'show active bits on top
        For i = 0 To a_DiagInfo.Length - 1
            BitString = a_DiagInfo(i).BitStringPos
            value = (diagVal And BitString) <> 0
            If value Then
                ' Writes through the array index reach the caller's array, so m_Diag receives the
                ' row numbers.
                a_DiagInfo(i).TableRow = row
                a_FG.Item(row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(row, 1) = value
                ' This stores the masked Long rather than a Boolean. Nonzero means the bit is
                ' reported; for example, a mask of &H20 and a bit of &H20 give 32.
                a_FG.Item(row, 2) = diagMaskVal And BitString
                row += 1
            End If
        Next

        'show inactive bits
        For i = 0 To a_DiagInfo.Length - 1
            BitString = a_DiagInfo(i).BitStringPos
            value = (diagVal And BitString) <> 0
            If value = False Then
                a_DiagInfo(i).TableRow = row
                a_FG.Item(row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(row, 1) = value
                a_FG.Item(row, 2) = diagMaskVal And BitString
                row += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Update the value and mask values.
    ''' </summary>
    ''' <param name="a_FG">Access to the FlexGrid.</param>
    ''' <remarks></remarks>
    Private Sub UpdateFlextGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String, ByVal a_DiagMaskValue As String)
        Dim diagVal As Long
        Dim diagMaskVal As Long
        Dim BitString As Long

        diagVal = GetLongFromHex(a_DiagValue, False)
        diagMaskVal = GetLongFromHex(a_DiagMaskValue, False)


        For i As Integer = 0 To a_DiagInfo.Length - 1
            a_DiagInfo(i).TableRow = i + 1
            BitString = a_DiagInfo(i).BitStringPos
            a_FG.Item(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG.Item(i + 1, 1) = diagVal And BitString
            a_FG.Item(i + 1, 2) = diagMaskVal And BitString
        Next

    End Sub

    Private Sub UpdateGUI()
        UpdateFlextGrid_1(FG_Std, m_Diag, FunctionArguments(C_DiagStdOrg).Value, FunctionArguments(C_DiagStdMaskM).Value)

        ' This must follow UpdateFlextGrid_1, which moves the bits to their rows. Filter cells of
        ' disabled bits get the gray style; the others are reset, as their rows may have held a
        ' disabled bit before.
        For Each ele As T_BitInfo In m_Diag
            Dim cellRange As C1.Win.C1FlexGrid.CellRange = FG_Std.GetCellRange(ele.TableRow, 2)
            cellRange.Style = If(IsDisabledBit(ele), FG_Std.Styles("Gray"), Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Calculate the Mask value out of the flexgrid
    ''' </summary>
    ''' <param name="a_fg">Programmed table</param>
    ''' <param name="a_Diag">Pointer in the DTM corresponding to this table</param>
    ''' <param name="a_Len">Length of the mask table</param>
    ''' <remarks></remarks>
    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String
        Dim MaskVal As Long
        Dim i As Integer

        ' This starts from all ones and clears each bit whose filter cell is unchecked. Bits not
        ' listed in the grid stay set. For example, with 16 digits and bit 2 unchecked, the result
        ' is FFFFFFFFFFFFFFFB.
        MaskVal = GetLongFromHex(New String("F"c, a_Len), False)
        For i = 0 To a_Diag.Length - 1
            ' The cell is read at TableRow, so this relies on the row mapping from the last
            ' UpdateFlextGrid_1 call.
            If Not CBool(a_fg.Item(a_Diag(i).TableRow, 2)) Then
                MaskVal = MaskVal And Not (a_Diag(i).BitStringPos)
            End If
        Next
        Return GetHexFromLong(MaskVal, a_Len, False)
    End Function

    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim btnUpdate_OK As Boolean = False
        Dim btnWriteMasks_OK As Boolean = False

        If a_ena Then
            btnUpdate_OK = FunctionArguments(C_VersionPrm).CommunicationItem <> ""
            btnWriteMasks_OK = btnUpdate_OK      'the two enable conditions coincides
        End If

        ' Buttons are enabled only when enabling is requested, a communication item is configured,
        ' and no transaction is running.
        btnUpdate.Enabled = btnUpdate_OK And (m_State = eStates.NoAction)
        btnWriteMasks.Enabled = btnWriteMasks_OK And (m_State = eStates.NoAction)
    End Sub

#End Region


#Region "Communication"

    ''' <summary>
    ''' Open Connection.
    ''' </summary>
    ''' <param name="a_type">Type of Validation.</param>
    ''' <returns>Success of Connection Opening..</returns>
    ''' <remarks>Connection va only be opend, if instance of ICommunication is given.</remarks>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean

        ' Returns False while a connection is held, so a click during a running sequence starts
        ' nothing new.
        If m_IsConnectionOpened Then
            Return False
        End If

        If (IsNothing(ICommunication) = False) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)

        End If

        Return m_IsConnectionOpened

    End Function

    ''' <summary>
    ''' Close Connection.
    ''' </summary>
    ''' <remarks>Connection va only be closed, if instance of ICommunication is given.</remarks>
    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If (IsNothing(ICommunication) = False) Then
                ICommunication.closeConnection()
            End If

            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' Enqueue Parameters for Transaction into List. The list will be executed done in a background worker
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadVersion()
        m_CommAction = eCommTransAction.ReadVersion
        ReadFromDevice(FunctionArguments(C_VersionPrm))
    End Sub

    ''' <summary>
    ''' Enqueue Parameters for Transaction into List. The list will be executed done in a background worker
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadDiagnosisData()
        Dim lReadList(1) As IFunctionArgument
        lReadList(0) = FunctionArguments(C_DiagStdOrg)
        lReadList(1) = FunctionArguments(C_DiagStdMaskM)
        ' This is set before the read is queued because the completion handler uses it to decide
        ' the next step.
        m_CommAction = eCommTransAction.ReadDiagnosis
        ReadFromDevice(lReadList)
    End Sub

    ''' <summary>
    ''' Enqueue Parameters for Transaction into List. The list will be executed done in a background worker
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        WriteToDevice(FunctionArguments(C_ServicePassword))
    End Sub

    ''' <summary>
    ''' Enqueue Parameters for Transaction into List. The list will be executed done in a background worker
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteDiagnosisMask()
        Dim lWriteList(0) As IFunctionArgument
        ' The mask is built from the grid before queuing. 16 hex digits cover all 64 bits.
        FunctionArguments(C_DiagStdMaskM).Value = ExtractMaskFromFlexGrid(FG_Std, m_Diag, 16)
        lWriteList(0) = FunctionArguments(C_DiagStdMaskM)
        m_CommAction = eCommTransAction.WriteMasks
        WriteToDevice(lWriteList)
    End Sub

#End Region


#Region "Handlers"

    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        With fg
            ' Set column width
            If .Width > 200 Then .Cols(0).Width = .Width - 200
        End With
    End Sub

    Private Sub FlexGrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles FG_Std.ValidateEdit
        If e.Col = 2 Then
            Dim index As Integer = Array.FindIndex(m_Diag, Function(bit) bit.TableRow = e.Row)
            If (index >= 0 And index < m_Diag.Length) Then
                If IsDisabledBit(m_Diag(index)) Then
                    ' A disabled bit's filter cannot be changed; cancelling keeps the previous
                    ' check state.
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the click event for update button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Empty EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        If OpenConnection(TValidateType.CommandDevValidation) Then
            m_State = eStates.ReadData_InProgress
            ' Both buttons stay disabled until a completion or error handler calls
            ' SetButtonState(True).
            SetButtonState(False)
            ReadVersion()
        End If

    End Sub

    ''' <summary>
    ''' Handles the click event for write fileter button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Empty EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub btnWriteMasks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWriteMasks.Click

        If OpenConnection(TValidateType.CommandDevValidation) Then
            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            ReadVersion()
        End If

    End Sub

    ''' <summary>
    ''' Hanlder, carry out the Transactions for the active Mode. Global operators carry out in the Handler.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadVersion
                Dim Version As Byte
                Version = HexToByte(FunctionArguments(C_VersionPrm).Value, 0)   'version accessingto the special area above version 0
                ' A version of 0 ends the sequence before anything is written or read. The
                ' connection is closed and the buttons are re-enabled.
                If (Version < 1) Then
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    SetButtonState(True)
                    FrameMessage(AppEnvironment, "$msg_TooOldVersion", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return
                End If

                Select Case m_State
                    Case eStates.ReadData_InProgress
                        ReadDiagnosisData()
                    Case eStates.WriteData_InProgress
                        m_CommAction = eCommTransAction.WriteMasks
                        WriteDiagnosisMask()
                End Select

            ' This is the last step of both the read flow and the write flow. It closes the
            ' connection and redraws the grid from the values just read.
            Case eCommTransAction.ReadDiagnosis
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                SetButtonState(True)
                UpdateGUI()


            Case eCommTransAction.WriteMasks
                ' After writing, the diagnosis is read back so the grid shows what the device
                ' holds. Switching the state to read lets that read end through the ReadDiagnosis
                ' branch.
                m_State = eStates.ReadData_InProgress
                ReadDiagnosisData()

            Case eCommTransAction.NoAction
                'nop
        End Select
    End Sub

    ''' <summary>
    ''' Eventhandler Operation with Error
    ''' </summary>
    ''' <param name="a_args"> Reference to CommunicationItemEventArgs from the Communication DLL</param>
    ''' <remarks></remarks>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        ' Errors that arrive while idle are ignored, so an idle panel is not reset.
        If (m_State <> eStates.NoAction) Then
            CloseConnection()
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            SetButtonState(True)
        End If
    End Sub

    ''' <summary>
    ''' Handler when function arguments data from PC were written to external control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        SetButtonState(True)
    End Sub

#End Region

#End Region


End Class
