' Shows two device diagnosis words, standard and extended, as per-bit checklists in two flex
' grids. PrivateInit builds one T_BitInfo array per grid from a named value table, translates the
' bit names, draws the grids and starts a first read when a communication item exists. Each read
' requests both value arguments through ReadFromDevice. The completion handlers redraw the grids
' and, while the cyclic box is checked, start the next read, so m_State and the connection flag
' together carry the loop. An error or a cleared box ends the loop and closes the connection.
Imports PrFunc_pa45d601.GeneralUse
Imports JALDETO.GUI
Imports MIDETRA.DTM.PrivateFunctions
Imports C1.Win.C1FlexGrid

Partial Public Class CDiagnosis_2
    Inherits CJaldetoAuxPrivateGUIComm

#Region " Data types "

    'Diagnosis structures
    Public Structure T_BitInfo
        ''' <summary>
        ''' Single-bit mask, 1 shifted left by the bit index from the table, ANDed with the
        ''' diagnosis word to test this bit.
        ''' </summary>
        Public BitStringPos As Long
        ''' <summary>
        ''' Grid row that currently shows this bit; row 0 is the header, so values start at 1.
        ''' </summary>
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure

    ''' <summary>
    ''' ReadDiagnosis marks a read in flight; both completion handlers ignore events while the state
    ''' is NoAction.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadDiagnosis
    End Enum

#End Region

#Region " Constants "

    ''' <summary>
    ''' Indexes into the function arguments: for each grid, the value-table name, the diagnosis
    ''' value and its mask.
    ''' </summary>
    Private Const C_DiagStdTable As Integer = 0
    Private Const C_DiagStd As Integer = 1
    Private Const C_DiagStdMask As Integer = 2
    Private Const C_DiagExtTable As Integer = 3
    Private Const C_DiagExt As Integer = 4
    Private Const C_DiagExtMask As Integer = 5

#End Region

#Region " Member variables "

    'The diagnosis
    Dim m_Diag As T_BitInfo()
    ''' <summary>
    ''' Same layout as m_Diag for the extended grid; InitDiagnosisFlexGrid replaces it and every
    ''' update rewrites its TableRow fields.
    ''' </summary>
    Dim m_DiagExt As T_BitInfo()
    ''' <summary>
    ''' True only between a successful OpenConnection and the next CloseConnection; it prevents
    ''' opening twice and closing when nothing is open.
    ''' </summary>
    Dim m_IsConnectionOpened As Boolean
    Dim m_State As eStates

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Runtime constructor: builds the controls, then PrivateInit fills the grids, translates them
    ''' and starts the first read.
    ''' </summary>
    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Builds the controls only; no grid data, language or communication is set up.
    ''' </summary>
    Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
#End Region

#Region "Overridden functions"
    ''' <summary>
    ''' Clearing the box first ends the read loop, because the success handler then closes instead
    ''' of reading again.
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
                lblHeader.Text = "  " & .GetEntry("Diag_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")

                'Flex grid with standard diagnostics
                lblStdDiag.Text = .GetEntry("Diag_Standard")
                FG_Std.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Std.Item(0, 1) = .GetEntry("Diag_colValue")

                ' Needs m_Diag to be filled already, so PrivateInit must call
                ' InitDiagnosisFlexGrid before SetLanguage. BitName is kept because
                ' UpdateFlextGrid_1 rewrites the names whenever it reorders rows. Each name goes
                ' to its bit's current row.
                For row As Integer = 0 To (m_Diag.Length - 1)
                    m_Diag(row).BitName = .GetEntry(m_Diag(row).DictionaryID)
                    FG_Std.Item(m_Diag(row).TableRow, 0) = m_Diag(row).BitName
                Next

                'Flex grid with extended diagnostics
                lblDiagExt.Text = .GetEntry("Diag_Extension")
                FG_Ext.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Ext.Item(0, 1) = .GetEntry("Diag_colValue")

                For row As Integer = 0 To (m_DiagExt.Length - 1)
                    m_DiagExt(row).BitName = .GetEntry(m_DiagExt(row).DictionaryID)
                    FG_Ext.Item(m_DiagExt(row).TableRow, 0) = m_DiagExt(row).BitName
                Next
            End With
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, Me.AppEnvironment)
        End Try
    End Sub

#End Region

#Region "Private methods"

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        cbxCyclicUpdate.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' Without a communication item there is nothing to read, so cyclic update stays disabled.
        cbxCyclicUpdate.Enabled = Not (FunctionArguments(C_DiagStd).CommunicationItem = "")

        ' Each call replaces the member array, which is passed ByRef, and sizes the grid to one
        ' row per table entry plus the header.
        InitDiagnosisFlexGrid(FG_Std, a_args(C_DiagStdTable).Value, m_Diag, a_env)
        InitDiagnosisFlexGrid(FG_Ext, a_args(C_DiagExtTable).Value, m_DiagExt, a_env)

        Dim c1 As CellRange
        Dim _style As CellStyle

        ' The header rows of both grids share one centered style copied from the standard grid's
        ' top-left cell.
        c1 = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)

        _style = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(0, 0))
        _style.TextAlign = TextAlignEnum.CenterCenter
        c1.Style = _style

        c1 = FG_Ext.GetCellRange(0, 0, 0, FG_Ext.Cols.Count - 1)
        c1.Style = _style

        'Register dictionaries
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")

        'Set the language
        SetLanguage(a_env.Language)

        'Update GUI
        UpdateGUI()

        'Read diagnosis
        If cbxCyclicUpdate.Enabled Then
            ' The first read also runs with the box unchecked; the success handler then closes the
            ' connection and returns to NoAction.
            ReadDiagnosis()
        Else
            m_State = eStates.NoAction
        End If
    End Sub

    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, _
                               ByVal a_TableName As String, _
                               ByRef a_Diag As T_BitInfo(), _
                               ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        ' Reads the table's Value and Name columns; each row of arr holds the bit index in column
        ' 0 and the dictionary name in column 1.
        Dim valueList As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim arr(,) As String = CUtils.ValueListToArray(valueList)
        ' Two columns per row, so half the element count is the entry count: 3 entries give 6
        ' elements, ubnd 3 and a grid of 4 rows. An empty table gives an empty array and only the
        ' header row.
        Dim ubnd As Integer = (arr.Length \ 2)

        ReDim a_Diag(0 To (ubnd - 1))
        a_fg.Rows.Count = ubnd + 1

        For row As Integer = 0 To (ubnd - 1)
            a_Diag(row).DictionaryID = arr(row, 1).Replace("$", "")                  'The "$" are used to translate a language string in the dictionary
            ' Bit index to mask: a Value of 5 gives 1L << 5 = 32.
            a_Diag(row).BitStringPos = 1L << CInt(arr(row, 0))
            ' Rows start in table order; each update moves the active bits to the top.
            a_Diag(row).TableRow = row + 1
        Next
    End Sub

    Private Sub UpdateFlextGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                            ByVal a_DiagInfo As T_BitInfo(), _
                                            ByVal a_DiagValue As String, _
                                            ByVal a_DiagMaskValue As String)

        ' The diagnosis value arrives as a hex string and is parsed into one Long bit word.
        Dim DiagBitString As Long = CUtils.GetLongFromHex(a_DiagValue, False)
        Dim TableRow As Integer
        Dim bitVal As Long
        Dim bitSet As Boolean
        Dim i As Integer

        'Init table rows as unselected
        For Each bitInfo As T_BitInfo In a_DiagInfo
            bitInfo.TableRow = 0
        Next

        ' Two passes fill rows from 1 down, first with the set bits and then with the clear ones,
        ' each pass in table order. With masks 1, 2, 4 and value "5", entries 0 and 2 land in rows
        ' 1 and 2, and entry 1 lands in row 3.
        TableRow = 1
        For i = 0 To a_DiagInfo.Length - 1
            bitVal = a_DiagInfo(i).BitStringPos
            bitSet = Not ((DiagBitString And bitVal) = 0)

            If bitSet Then
                ' a_DiagInfo is passed ByVal but is an array reference, so the new TableRow is
                ' stored in the caller's m_Diag or m_DiagExt, where SetLanguage uses it to place
                ' translated names.
                a_DiagInfo(i).TableRow = TableRow
                a_FG.Item(TableRow, 0) = a_DiagInfo(i).BitName
                ' The value column receives a Boolean: True in this pass and False in the next.
                a_FG.Item(TableRow, 1) = bitSet
                TableRow = TableRow + 1
            End If
        Next

        For i = 0 To a_DiagInfo.Length - 1
            bitVal = a_DiagInfo(i).BitStringPos
            bitSet = Not ((DiagBitString And bitVal) = 0)

            If Not bitSet Then
                a_DiagInfo(i).TableRow = TableRow
                a_FG.Item(TableRow, 0) = a_DiagInfo(i).BitName
                a_FG.Item(TableRow, 1) = bitSet
                TableRow = TableRow + 1
            End If
        Next
    End Sub

    Private Sub UpdateFlextGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                     ByVal a_DiagInfo As T_BitInfo(), _
                                     ByVal a_DiagValue As String, _
                                     ByVal a_DiagMaskValue As String)


        Dim DiagBitString As Long = CUtils.GetLongFromHex(a_DiagValue, False)

        For bit As Integer = 0 To a_DiagInfo.Length - 1
            Dim bitVal As Long = a_DiagInfo(bit).BitStringPos
            a_FG.Item(bit + 1, 0) = a_DiagInfo(bit).BitName
            a_FG.Item(bit + 1, 1) = DiagBitString And bitVal
        Next
    End Sub

    ''' <summary>
    ''' Redraws both grids from the current argument values; it runs after init, after every
    ''' finished read and on each checkbox change.
    ''' </summary>
    Private Sub UpdateGUI()
        UpdateFlextGrid_1(FG_Std, m_Diag, Me.FunctionArguments(C_DiagStd).Value, Me.FunctionArguments(C_DiagStdMask).Value)
        UpdateFlextGrid_1(FG_Ext, m_DiagExt, Me.FunctionArguments(C_DiagExt).Value, Me.FunctionArguments(C_DiagExtMask).Value)
    End Sub

    ''' <summary>
    ''' Returns False when a connection is already open, so False alone does not mean failure; with
    ''' no ICommunication the flag stays False.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened = True Then
            Return False
        End If

        'Open a connection only one time
        If (Not IsNothing(ICommunication)) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' Does nothing unless a connection was opened here; the flag is cleared even when
    ''' ICommunication is Nothing.
    ''' </summary>
    Private Sub CloseConnection()
        If (m_IsConnectionOpened = True) Then
            If (Not IsNothing(ICommunication)) Then
                ICommunication.closeConnection()
            End If

            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadDiagnosis()
        ' Standard and extended values are requested together; the mask arguments are not read
        ' here.
        Dim args(1) As IFunctionArgument

        'Std
        args(0) = FunctionArguments(C_DiagStd)

        'Ext
        args(1) = FunctionArguments(C_DiagExt)

        ' The state is set before the request so the completion handlers treat its result as this
        ' read's and continue or end the loop.
        m_State = eStates.ReadDiagnosis
        Call ReadFromDevice(args)
    End Sub

    'Remove the extra column on resize.
    'This way there is never a horizontal scroll bar
    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize, FG_Ext.Resize
        Dim fg = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        With fg
            ' The value column keeps 100 pixels and the name column takes the rest; narrower grids
            ' are left unchanged.
            If (.Width > 100) Then
                .Cols(0).Width = .Width - 100
            End If
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Clearing the box does not close the connection here; a pending read's success handler closes
    ''' it when it sees the box cleared.
    ''' </summary>
    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        ' open communication when required
        If (cbxCyclicUpdate.Checked) Then
            ' Opening when a connection is already open just returns False, so checking the box
            ' again reuses the open connection.
            Call OpenConnection(TValidateType.PERIODIC_COMMUNICATION)
            ' A read still pending goes on as the loop when it completes; no second read beside it.
            If m_State = eStates.NoAction Then Call ReadDiagnosis()
        End If

        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished
        If m_State = eStates.NoAction Then
            Return
        End If

        ' Keeping the state at ReadDiagnosis and reading again is what makes the cyclic loop.
        If cbxCyclicUpdate.Checked Then
            Call ReadDiagnosis()
        Else
            'connection has to be closed only in non periodic communincations
            Call CloseConnection()

            m_State = eStates.NoAction
        End If

        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        If m_State = eStates.NoAction Then
            Return
        End If

        'Don't repeate the command
        m_State = eStates.NoAction
        ' Clearing the box fires CheckedChanged, which for a cleared box only redraws the grids.
        Call CloseConnection()
        cbxCyclicUpdate.Checked = False
    End Sub

    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        ' The communication item may change after an external data update, so it is checked again
        ' and cyclic reading stops when the item is empty.
        cbxCyclicUpdate.Enabled = Not (FunctionArguments(C_DiagStd).CommunicationItem = "")
        If (cbxCyclicUpdate.Enabled = False) Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub
End Class
