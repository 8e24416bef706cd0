' Shows a device's standard diagnosis history as a grid of named flags and lets the user reset all
' or selected flags. Each button first opens the connection and reads the version argument, and
' the CommTransactionsFinished handler then chains the next step from m_State and m_CommAction. A
' read ends by closing the connection and redrawing the grid from the history argument. A reset
' writes a mask into that same argument, sends it, and then rereads the history. m_Diag links each
' bit mask to its dictionary name and current grid row, and the update, reset and edit paths all
' depend on that row.
Imports System.Windows.Forms
Imports System.Reflection
Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports JALDETO.GUI.Controls
Imports C1.Win.C1FlexGrid
Imports PrFunc_pa45d601.GeneralUse

Public Class CInternalDiagnosisHistory
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm


#Region "Declarations"

    'User settings version
    Private Const C_StartVersionNum As Integer = 1

    ' constant informations
    Private Const C_VersionPrm As Integer = 0
    ''' <summary>
    ''' Indices into the function argument array passed to the constructor, so each one selects an
    ''' argument by position and must match the order the caller builds.
    ''' </summary>
    Private Const C_ServicePassword As Integer = 1
    Private Const C_DTM_AccessLevel As Integer = 2
    Private Const C_DiagStdTable As Integer = 3
    Private Const C_DiagStdHistory As Integer = 4


    ''' <summary>
    ''' One grid entry: the single-bit mask tested against the history value, the grid row the bit
    ''' currently sits in, its dictionary key, and its translated name.
    ''' </summary>
    Public Structure T_BitInfo
        Dim BitStringPos As Int64
        Dim TableRow As Integer
        Dim DictionaryID As String
        Dim BitName As String
    End Structure

    ''' <summary>
    ''' Built once by InitDiagnosisFlexGrid, in the order of the value table; later passes change
    ''' only TableRow and BitName, never the order.
    ''' </summary>
    Private m_Diag() As T_BitInfo

    'Flow control / visualization
    Private Enum eStates
        NoAction
        ReadData_InProgress
        WriteData_InProgress
    End Enum

    Private Enum eCommTransAction
        NoAction
        ReadVersion
        ReadDiagnosis
        WritePassword
        WriteResetMasks
    End Enum

    ''' <summary>
    ''' m_State records whether the user started a read or a reset, and m_CommAction records which
    ''' device transaction is pending, so the finish handler can choose the next step.
    ''' </summary>
    Private m_State As eStates
    Private m_CommAction As eCommTransAction
    ''' <summary>
    ''' True while at least one row in the grid carries a reset mark; only then can the marked reset
    ''' button be enabled.
    ''' </summary>
    Private m_StdBitForResetExists As Boolean
    Private m_ResetAllBits As Boolean
    ''' <summary>
    ''' Guards against opening the connection twice; while it is True, every button handler ignores
    ''' the click.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean

#End Region

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        InitializeComponent()
        ' Runs after InitializeComponent, because it styles the designer controls and fills the
        ' grid.
        PrivateInit(a_args, a_env)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Function Close() As Boolean
        ' The connection is closed before disposal so that an unfinished transaction does not
        ' leave it open.
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)

            lblHeader.Text = "  " & Translator.GetEntry("DiagHistory_Header")
            btnUpdate.Text = Translator.GetEntry("btn_Update")
            btnResetMarkedFlags.Text = Translator.GetEntry("btn_ResetMarkedFlags")
            btnResetAllFlags.Text = Translator.GetEntry("btn_ResetAllFlags")

            lblStdDiag.Text = Translator.GetEntry("Diag_Standard")

            ' Row 0 is the header row, so column titles go there and bit names start at row 1.
            FG_Std.Item(0, 0) = Translator.GetEntry("Diag_colName")
            FG_Std.Item(0, 1) = Translator.GetEntry("Diag_colValue")

            ' BitName is cached because the update pass rewrites the name column in its own row
            ' order. Each name goes to its bit's current row.
            For idx As Integer = 0 To m_Diag.Length - 1
                m_Diag(idx).BitName = Translator.GetEntry(m_Diag(idx).DictionaryID)
                FG_Std.Item(m_Diag(idx).TableRow, 0) = m_Diag(idx).BitName
            Next

        Catch ex As Exception

            ' Any failure here is shown to the user and not rethrown, so a missing dictionary
            ' entry cannot stop the form from opening.
            CUtils.ShowException(MethodBase.GetCurrentMethod, ex, AppEnvironment)

        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)

        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        btnUpdate.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        btnResetAllFlags.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        btnResetMarkedFlags.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' Enables the buttons only if the version argument is tied to a communication item;
        ' without one there is nothing to read.
        SetButtonState(a_args(C_VersionPrm).CommunicationItem <> "")

        ' The grid must exist with its rows and m_Diag must be filled before SetLanguage, which
        ' writes names into rows through TableRow.
        InitDiagnosisFlexGrid(FG_Std, a_args(C_DiagStdTable).Value, m_Diag, a_env)

        'alignment per cell
        Dim rg As CellRange = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)
        Dim cs As CellStyle = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(0, 0))
        cs.TextAlign = TextAlignEnum.CenterCenter
        rg.Style = cs
        ' changes text alignment ends here.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        ' Both dictionaries must be loaded before SetLanguage resolves the header and bit names.
        Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        ' With a readable version argument the form starts a device read at once, through the same
        ' path as the Update button.
        If a_args(C_VersionPrm).CommunicationItem <> "" Then
            btnUpdate_Click(btnUpdate, EventArgs.Empty)
        Else
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

        ' Draws the grid from the history value already held in the argument; a read started just
        ' above redraws it again when it finishes.
        UpdateGUI()

    End Sub

    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As IAppEnvironment)

        ' The table gives a value and a name for each bit, so the converted array has two columns
        ' and half its element count is the bit count.
        Dim lstValues As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim arrValues(,) As String = CUtils.ValueListToArray(lstValues)
        Dim cntBits As Integer = arrValues.Length \ 2
        ReDim a_Diag(cntBits - 1)

        ' One extra row for the header.
        a_fg.Rows.Count = cntBits + 1

        For idx As Integer = 0 To cntBits - 1
            a_Diag(idx).DictionaryID = arrValues(idx, 1).Replace("$", "")
            ' The table value is a bit position, so a value of 5 gives the mask 1 << 5 = 32, and a
            ' name such as "$X" gives the key "X".
            a_Diag(idx).BitStringPos = (1L << CInt(arrValues(idx, 0)))
            ' Rows start in table order; each update moves the active bits to the top.
            a_Diag(idx).TableRow = idx + 1
        Next

    End Sub

    ''' <summary>
    ''' Redraws the grid with set flags first and clear flags after, each group in table order, and
    ''' updates TableRow to match.
    ''' </summary>
    Private Sub UpdateFlextGrid_1(ByVal a_FG As C1FlexGrid, _
                                ByVal a_DiagInfo() As T_BitInfo, _
                                ByVal a_DiagValue As String)

        Dim cnt As Integer = 1
        ' With a history value whose bits 0 and 2 are set (value 5), the entries with masks 1 and
        ' 4 take rows 1 and 2, and every other bit follows from row 3.
        Dim value As Int64 = CUtils.GetLongFromHex(a_DiagValue, False)
        Dim currBitValue As Int64

        For Each a_Bit As T_BitInfo In a_DiagInfo
            a_Bit.TableRow = 0
        Next

        ' The reset marks in column 2 move with their bits and stay only on set flags, so a later
        ' marked reset clears just the flags the user chose.
        Dim marked(a_DiagInfo.Length - 1) As Boolean
        ' Marks are read at the old rows before any row is overwritten; otherwise a mark would be
        ' read from a row that already holds another bit.
        For i As Integer = 0 To a_DiagInfo.Length - 1
            marked(i) = CBool(a_FG.Item(a_DiagInfo(i).TableRow, 2))
        Next

        For i As Integer = 0 To a_DiagInfo.Length - 1
            currBitValue = a_DiagInfo(i).BitStringPos
            Dim BitIsSet As Boolean = ((value And currBitValue) <> 0)
            If BitIsSet Then
                a_DiagInfo(i).TableRow = cnt
                a_FG.Item(cnt, 0) = a_DiagInfo(i).BitName
                a_FG.Item(cnt, 1) = BitIsSet
                a_FG.Item(cnt, 2) = marked(i) AndAlso BitIsSet
                cnt += 1
            End If
        Next
        ' A clear flag can never keep a mark, so every row in this pass ends with column 2 False.
        For i As Integer = 0 To a_DiagInfo.Length - 1
            currBitValue = a_DiagInfo(i).BitStringPos
            Dim BitIsSet As Boolean = ((value And currBitValue) <> 0)
            If Not BitIsSet Then

                a_DiagInfo(i).TableRow = cnt
                a_FG.Item(cnt, 0) = a_DiagInfo(i).BitName
                a_FG.Item(cnt, 1) = BitIsSet
                a_FG.Item(cnt, 2) = marked(i) AndAlso BitIsSet
                cnt += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the grid in table order and puts the masked numeric value, not a Boolean, into column
    ''' 1.
    ''' </summary>
    Private Sub UpdateFlextGrid_2( _
                        ByVal a_FG As C1FlexGrid, _
                        ByVal a_DiagInfo() As T_BitInfo, _
                        ByVal a_DiagValue As String)

        Dim value As Int64 = CUtils.GetLongFromHex(a_DiagValue, False)
        Dim currBitValue As Int64
        For idx As Integer = 0 To a_DiagInfo.Length - 1
            a_DiagInfo(idx).TableRow = idx + 1
            currBitValue = a_DiagInfo(idx).BitStringPos
            a_FG.Item(idx + 1, 0) = a_DiagInfo(idx).BitName
            ' For the bit with mask 8, the cell gets 8 when that bit is set and 0 when it is not.
            a_FG.Item(idx + 1, 1) = (value And currBitValue)
        Next

    End Sub

    Private Sub UpdateGUI()

        ' The standard grid is always drawn with the active-first layout.
        UpdateFlextGrid_1(FG_Std, m_Diag, FunctionArguments(C_DiagStdHistory).Value)

    End Sub

    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1FlexGrid, ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String

        ' Starts from all ones over a_Len hex digits, so with 8 this is the value of "FFFFFFFF".
        Dim SetMask As Int64 = CUtils.GetLongFromHex("FFFFFFFFFFFF".Substring(0, a_Len), False)

        For idx As Integer = 0 To a_Diag.Length - 1
            If CBool(a_fg(a_Diag(idx).TableRow, 1)) AndAlso _
               CBool(a_fg(a_Diag(idx).TableRow, 2)) Then
                ' A row that is set and marked clears its bit in the mask; with mask 8 marked,
                ' FFFFFFFF becomes FFFFFFF7, so zeros mark the flags to reset.
                SetMask = SetMask And Not a_Diag(idx).BitStringPos
            End If
        Next

        Return CUtils.GetHexFromLong(SetMask, a_Len, False)

    End Function

    ''' <summary>
    ''' Passing False disables all three buttons; True enables them only when the version argument
    ''' is readable and the form is idle.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)

        Dim enableRead As Boolean = False
        Dim enableActionMarked As Boolean = False
        Dim enableActionAll As Boolean = False

        If a_ena Then
            enableRead = (FunctionArguments(C_VersionPrm).CommunicationItem <> "")
            ' Both reset buttons need access level 1 or higher, and the marked reset also needs at
            ' least one mark.
            If FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                enableActionAll = enableRead
                enableActionMarked = enableRead And m_StdBitForResetExists
            End If
        End If

        btnUpdate.Enabled = (enableRead And (m_State = eStates.NoAction))
        btnResetMarkedFlags.Enabled = (enableActionMarked And (m_State = eStates.NoAction))
        btnResetAllFlags.Enabled = (enableActionAll And (m_State = eStates.NoAction))


    End Sub

    ''' <summary>
    ''' Returns False when the connection is already open or no communication object exists, and
    ''' callers then do nothing.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean

        If m_IsConnectionOpened Then
            Return False
        End If

        If Not (IsNothing(ICommunication)) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened

    End Function

    Private Sub CloseConnection()

        If m_IsConnectionOpened Then
            If Not (IsNothing(ICommunication)) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' Every button action starts with this version read, and the next step is chosen only after it
    ''' finishes.
    ''' </summary>
    Private Sub ReadVersion()

        m_CommAction = eCommTransAction.ReadVersion
        ReadFromDevice(FunctionArguments(C_VersionPrm))

    End Sub

    Private Sub ReadDiagnosisHistory()

        ' Only the history argument is read, so the finish handler sees exactly one transaction
        ' for this step.
        Dim args(0) As IFunctionArgument
        args(0) = FunctionArguments(C_DiagStdHistory)
        m_CommAction = eCommTransAction.ReadDiagnosis
        ReadFromDevice(args)

    End Sub

    Private Sub WritePassword()

        m_CommAction = eCommTransAction.WritePassword
        WriteToDevice(FunctionArguments(C_ServicePassword))

    End Sub

    ''' <summary>
    ''' Builds the reset mask, stores it as the history argument's value and sends that argument to
    ''' the device.
    ''' </summary>
    Private Sub ResetDiagnosisHistory()

        Dim args(0) As IFunctionArgument
        Dim Len As String
        Dim MaskS As String

        ' Marks are used up by this write, so the marked reset stays disabled until the user marks
        ' rows again.
        m_StdBitForResetExists = False

        ' A full reset sends all zeros, so every flag falls under the reset; otherwise only the
        ' marked set flags get zeros.
        If m_ResetAllBits Then
            MaskS = "00000000"
            Len = "000000000000"
        Else
            MaskS = ExtractMaskFromFlexGrid(FG_Std, m_Diag, 8)
        End If

        ' The history argument carries the mask on the way out, and the reread that follows
        ' replaces it with the device's new history.
        FunctionArguments(C_DiagStdHistory).Value = MaskS

        args(0) = FunctionArguments(C_DiagStdHistory)
        m_CommAction = eCommTransAction.WriteResetMasks
        WriteToDevice(args)

    End Sub

    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize

        Dim grid As C1FlexGrid = CType(sender, C1FlexGrid)
        With grid
            ' The name column takes all of the width except 100 pixels for the other columns;
            ' narrower grids keep their widths.
            If .Width > 100 Then
                .Cols(0).Width = .Width - 100
            End If
        End With

    End Sub

    Private Sub FlexGrid_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FG_Std.AfterEdit

        Dim grid As C1FlexGrid = CType(sender, C1FlexGrid)
        Dim found As Boolean

        ' Column 2 is the reset mark. It stays only on a row whose flag is set, and only at access
        ' level 1 or higher; below that level the edit is undone and the user is asked for the
        ' service password.
        If e.Col = 2 Then
            'check the access level
            If FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                If CBool(grid.Item(e.Row, 1)) Then
                Else
                    grid.Item(e.Row, e.Col) = False
                End If
            Else
                grid.Item(e.Row, e.Col) = False
                CUtils.FrameMessage(AppEnvironment, _
                                  "$msg_EnterServicePassword", _
                                  "$cpt_ESK4FlowDTM", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Information, _
                                  MessageBoxDefaultButton.Button1)
            End If
        End If

        ' The whole grid is scanned after every edit, so clearing the last mark also disables the
        ' marked reset button.
        found = False
        For rw As Integer = 1 To grid.Rows.Count - 1
            If CBool(grid.Item(rw, 2)) Then
                found = True
                Exit For
            End If
        Next

        If (grid.Name = "FG_Std") Then
            m_StdBitForResetExists = found
        End If

        SetButtonState(True)

    End Sub


    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        ' Reads the version first; the finish handler moves on to the history read because the
        ' state is ReadData_InProgress.
        If OpenConnection(TValidateType.eDataDeviceCombi) Then
            m_State = eStates.ReadData_InProgress
            SetButtonState(False)
            ReadVersion()
        End If

    End Sub

    Private Sub btnResetMarkedFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetMarkedFlags.Click

        If OpenConnection(TValidateType.eDataDeviceCombi) Then
            ' Marked mode: ResetDiagnosisHistory will take its mask from the grid marks.
            m_ResetAllBits = False
            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            ReadVersion()
        End If

    End Sub

    Private Sub btnResetAllFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetAllFlags.Click

        If OpenConnection(TValidateType.eDataDeviceCombi) Then
            ' Full mode: ResetDiagnosisHistory will send the all-zero mask.
            m_ResetAllBits = True
            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            ReadVersion()
        End If

    End Sub

    ''' <summary>
    ''' Runs after each finished transaction batch and starts the next one, so the connection stays
    ''' open until a history read or a rejected version ends the chain.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Dim version As Byte

        Select Case m_CommAction
            Case eCommTransAction.ReadVersion
                version = CUtils.HexToByte(FunctionArguments(C_VersionPrm).Value, 0)
                ' A version below 1 stops the action: the connection is closed, the form goes back
                ' to idle and a message is shown.
                If version < 1 Then
                    CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    SetButtonState(True)
                    CUtils.FrameMessage(AppEnvironment, _
                                       "$msg_TooOldVersion", _
                                       "$cpt_ESK4FlowDTM", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Information, _
                                       MessageBoxDefaultButton.Button1)
                Else
                    ' The same version check leads into either flow; m_State holds which one the
                    ' user started.
                    Select Case m_State
                        Case eStates.ReadData_InProgress
                            ReadDiagnosisHistory()
                        Case eStates.WriteData_InProgress
                            ResetDiagnosisHistory()
                    End Select
                End If
            ' Last step of every successful chain: close the connection, go idle and redraw from
            ' the value just read.
            Case eCommTransAction.ReadDiagnosis
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                SetButtonState(True)
                UpdateGUI()

            ' After the password write, the reset mask is written next.
            Case eCommTransAction.WritePassword
                m_CommAction = eCommTransAction.WriteResetMasks
                ResetDiagnosisHistory()
            Case eCommTransAction.WriteResetMasks
                ' After a reset the state changes to reading, so the reread ends the chain through
                ' the ReadDiagnosis case.
                m_State = eStates.ReadData_InProgress
                ReadDiagnosisHistory()
            Case eCommTransAction.NoAction
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError

        ' An error while busy closes the connection and restores the buttons; the grid keeps its
        ' previous contents.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            SetButtonState(True)
        End If

    End Sub

    ''' <summary>
    ''' Re-evaluates the buttons once the base class finishes pushing data to its external control.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished

        SetButtonState(True)

    End Sub

End Class
