' Stand-in for the ComponentOne grid and text box (C1.Win.C1FlexGrid, C1.Win.C1Input): small working
' WinForms controls with the members the panels use. Rows and columns count from 0 and include the
' fixed (header) rows, as in the real grid.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid.Util.BaseControls
  ''' <summary>
  ''' Imitates a grid and a text box on WinForms. C1FlexGrid wraps a DataGridView and builds its
  ''' columns from the ColumnInfo string, with Boolean columns shown as check boxes. ApplyFixed
  ''' fills the fixed rows with the column captions, and ColumnInfo, Rows.Count, Rows.Fixed and
  ''' ExtendLastCol each rerun it. An edit must pass CanEdit (AllowEditing, a row below the fixed
  ''' rows and an editable column); ValidateEdit may then cancel it, and AfterEdit follows. Cell
  ''' styles are kept per cell, keyed by column and row, but reach the DataGridView only for cells
  ''' that exist when the style is set.
  ''' </summary>
  Public Enum BorderStyleEnum
    None
    FixedSingle
  End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
  Public Enum HighLightEnum
    Never
    Always
  End Enum

  Public Enum TextAlignEnum
    LeftCenter
    CenterCenter
  End Enum

  Public Class CellStyle
    Public Property TextAlign() As TextAlignEnum
    Public Property BackColor() As Color = Color.Empty
  End Class

  Public Class CellStyleCollection
    Private ReadOnly m_Styles As New Dictionary(Of String, CellStyle)

    ''' <summary>A new style under the name, copied from the one given (if any).</summary>
    Public Function Add(ByVal aName As String, ByVal aBasedOn As CellStyle) As CellStyle
      Dim style As New CellStyle
      If aBasedOn IsNot Nothing Then
        style.TextAlign = aBasedOn.TextAlign
        style.BackColor = aBasedOn.BackColor
      End If
      m_Styles(aName) = style
      Return style
    End Function

    Default Public ReadOnly Property Item(ByVal aName As String) As CellStyle
      Get
        Return m_Styles(aName)
      End Get
    End Property
  End Class

  ''' <summary>A block of cells; setting Style applies it to each of them, Nothing gives them the grid's default.</summary>
  Public Structure CellRange
    Friend Grid As C1FlexGrid
    Friend R1, C1, R2, C2 As Integer
    Public WriteOnly Property Style() As CellStyle
      Set(ByVal aStyle As CellStyle)
        For r As Integer = R1 To R2
          For c As Integer = C1 To C2
            Grid.SetCellStyle(r, c, aStyle)
          Next
        Next
      End Set
    End Property
  End Structure

  Public Class ValidateEditEventArgs
    Inherits CancelEventArgs
    Public ReadOnly Row, Col As Integer
    Public Sub New(ByVal aRow As Integer, ByVal aCol As Integer)
      Row = aRow
      Col = aCol
    End Sub
  End Class

  Public Class RowColEventArgs
    Inherits EventArgs
    Public ReadOnly Row, Col As Integer
    Public Sub New(ByVal aRow As Integer, ByVal aCol As Integer)
      Row = aRow
      Col = aCol
    End Sub
  End Class

  Public Class RowCollection
    Private ReadOnly m_Grid As C1FlexGrid
    Friend Sub New(ByVal aGrid As C1FlexGrid)
      m_Grid = aGrid
    End Sub
    Public Property Count() As Integer
      Get
        Return m_Grid.View.RowCount
      End Get
      Set(ByVal aValue As Integer)
        m_Grid.View.RowCount = aValue
        m_Grid.ApplyFixed()
      End Set
    End Property
    Public Property Fixed() As Integer
      Get
        Return m_Grid.FixedRows
      End Get
      Set(ByVal aValue As Integer)
        m_Grid.FixedRows = aValue
        m_Grid.ApplyFixed()
      End Set
    End Property
    ''' <summary>The height of every row, those there already included; at least what the text of the first
    ''' row needs here (font height, borders and insets), else the DataGridView leaves that row blank.</summary>
    Public WriteOnly Property DefaultSize() As Integer
      Set(ByVal aValue As Integer)
        Dim height As Integer = Math.Max(aValue, If(m_Grid.View.DefaultCellStyle.Font, m_Grid.View.Font).Height + 6)
        m_Grid.View.RowTemplate.Height = height
        For Each row As DataGridViewRow In m_Grid.View.Rows
          row.Height = height
        Next
      End Set
    End Property
    ''' <summary>Only limits the resizing of rows, which this grid does not offer.</summary>
    Public Property MinSize() As Integer
  End Class

  Public Class ColumnCollection
    Private ReadOnly m_Grid As C1FlexGrid
    Friend Sub New(ByVal aGrid As C1FlexGrid)
      m_Grid = aGrid
    End Sub
    Public ReadOnly Property Count() As Integer
      Get
        Return m_Grid.View.ColumnCount
      End Get
    End Property
    Default Public ReadOnly Property Item(ByVal aIndex As Integer) As DataGridViewColumn
      Get
        Return m_Grid.View.Columns(aIndex)
      End Get
    End Property
  End Class

  ''' <summary>The grid; row 0 is the fixed caption row unless Rows.Fixed says otherwise.</summary>
  Public Class C1FlexGrid
    Inherits UserControl
    Implements ISupportInitialize

    Friend ReadOnly View As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, _
      .ColumnHeadersVisible = False, .RowHeadersVisible = False, .AllowUserToResizeRows = False, .SelectionMode = DataGridViewSelectionMode.CellSelect}
    Friend FixedRows As Integer = 1
    Private ReadOnly m_Editable As New List(Of Boolean)
    Public ReadOnly Rows As RowCollection
    Public ReadOnly Cols As ColumnCollection
    Public ReadOnly Styles As New CellStyleCollection
    ''' <summary>
    ''' Only stored and never read here, so setting a style string changes no cell, whereas the real
    ''' grid parses it into its named styles.
    ''' </summary>
    Public Property StyleInfo() As String
    ''' <summary>
    ''' Only stored: selected cells look the same for every value here, whereas in the real grid
    ''' Never turns off the highlighting of selected cells.
    ''' </summary>
    Public Property HighLight() As HighLightEnum
    Public Property AllowEditing() As Boolean = True
    Public Event ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
    Public Event AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)

    Public Sub New()
      Rows = New RowCollection(Me)
      Cols = New ColumnCollection(Me)
      Controls.Add(View)
      AddHandler View.CellBeginEdit, Sub(sender, e) e.Cancel = Not CanEdit(e.RowIndex, e.ColumnIndex)
      AddHandler View.CurrentCellDirtyStateChanged, Sub(sender, e) If View.IsCurrentCellDirty Then View.CommitEdit(DataGridViewDataErrorContexts.Commit)
      AddHandler View.CellValidating, AddressOf OnCellValidating
      AddHandler View.CellEndEdit, Sub(sender, e) RaiseEvent AfterEdit(Me, New RowColEventArgs(e.RowIndex, e.ColumnIndex))
      AddHandler View.CellClick, Sub(sender, e) ToggleCheckBox(e.RowIndex, e.ColumnIndex)
      AddHandler View.KeyDown, Sub(sender, e) If e.KeyCode = Keys.Space AndAlso View.CurrentCell IsNot Nothing Then ToggleCheckBox(View.CurrentCell.RowIndex, View.CurrentCell.ColumnIndex)
    End Sub

    ''' <summary>A click (or Space) on an editable check box: ValidateEdit may refuse it, else the box toggles and AfterEdit follows.</summary>
    Private Sub ToggleCheckBox(ByVal aRow As Integer, ByVal aCol As Integer)
      If aCol < 0 OrElse Not TypeOf View.Columns(aCol) Is DataGridViewCheckBoxColumn OrElse Not CanEdit(aRow, aCol) Then Return
      Dim args As New ValidateEditEventArgs(aRow, aCol)
      RaiseEvent ValidateEdit(Me, args)
      If args.Cancel Then Return
      Item(aRow, aCol) = Not CBool(If(Item(aRow, aCol), False))
      RaiseEvent AfterEdit(Me, New RowColEventArgs(aRow, aCol))
    End Sub

    Private Function CanEdit(ByVal aRow As Integer, ByVal aCol As Integer) As Boolean
      Return AllowEditing AndAlso aRow >= FixedRows AndAlso aCol < m_Editable.Count AndAlso m_Editable(aCol)
    End Function

    Private Sub OnCellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs)
      If Not View.IsCurrentCellInEditMode Then Return
      Dim args As New ValidateEditEventArgs(e.RowIndex, e.ColumnIndex)
      RaiseEvent ValidateEdit(Me, args)
      If args.Cancel Then
        e.Cancel = True
        View.CancelEdit()
      End If
    End Sub

    Public Property ExtendLastCol() As Boolean
      Get
        Return View.ColumnCount > 0 AndAlso View.Columns(View.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
      End Get
      Set(ByVal aValue As Boolean)
        m_ExtendLastCol = aValue
        ApplyFixed()
      End Set
    End Property
    Private m_ExtendLastCol As Boolean

    Public Shadows Property BorderStyle() As Util.BaseControls.BorderStyleEnum
      Get
        Return If(View.BorderStyle = Windows.Forms.BorderStyle.None, Util.BaseControls.BorderStyleEnum.None, Util.BaseControls.BorderStyleEnum.FixedSingle)
      End Get
      Set(ByVal aValue As Util.BaseControls.BorderStyleEnum)
        View.BorderStyle = If(aValue = Util.BaseControls.BorderStyleEnum.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property

    Public Property ScrollBars() As ScrollBars
      Get
        Return View.ScrollBars
      End Get
      Set(ByVal aValue As ScrollBars)
        View.ScrollBars = aValue
      End Set
    End Property

    ''' <summary>The columns as the real grid writes them: "count,…,Columns:0{Width:…;Caption:"…";AllowEditing:False;
    ''' Style:"DataType:System.Boolean;…";}" with a tab after each column. A Boolean column shows check boxes.</summary>
    Public Property ColumnInfo() As String
      Get
        Return m_ColumnInfo
      End Get
      Set(ByVal aValue As String)
        m_ColumnInfo = aValue
        View.Columns.Clear()
        m_Editable.Clear()
        Dim count As Integer = CInt(aValue.Split(","c)(0))
        Dim specs As New Dictionary(Of Integer, String)
        For Each spec As Match In Regex.Matches(aValue, "(\d+)\{([^}]*)\}")
          specs(CInt(spec.Groups(1).Value)) = spec.Groups(2).Value
        Next
        For c As Integer = 0 To count - 1
          Dim spec As String = If(specs.ContainsKey(c), specs(c), "")
          Dim width As Match = Regex.Match(spec, "Width:(\d+)")
          Dim isBoolean As Boolean = spec.Contains("DataType:System.Boolean")
          Dim gridColumn As DataGridViewColumn = If(isBoolean, New DataGridViewCheckBoxColumn With {.ReadOnly = True}, New DataGridViewTextBoxColumn)
          gridColumn.Width = If(width.Success, CInt(width.Groups(1).Value), 100)
          gridColumn.SortMode = DataGridViewColumnSortMode.NotSortable
          gridColumn.Tag = Regex.Match(spec, "Caption:""([^""]*)""").Groups(1).Value
          gridColumn.ValueType = If(isBoolean, GetType(Boolean), GetType(Object))
          View.Columns.Add(gridColumn)
          m_Editable.Add(Not spec.Contains("AllowEditing:False"))
        Next
        ApplyFixed()
      End Set
    End Property
    Private m_ColumnInfo As String = ""

    Friend Sub ApplyFixed()
      If View.ColumnCount > 0 AndAlso View.RowCount < FixedRows Then View.RowCount = FixedRows
      For c As Integer = 0 To View.ColumnCount - 1
        View.Columns(c).AutoSizeMode = If(m_ExtendLastCol AndAlso c = View.ColumnCount - 1, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.None)
      Next
      For r As Integer = 0 To Math.Min(FixedRows, View.RowCount) - 1
        For c As Integer = 0 To View.ColumnCount - 1
          If TypeOf View.Rows(r).Cells(c) Is DataGridViewCheckBoxCell Then View.Rows(r).Cells(c) = New DataGridViewTextBoxCell
          View.Rows(r).Cells(c).Style.BackColor = SystemColors.Control
          If View.Rows(r).Cells(c).Value Is Nothing Then View.Rows(r).Cells(c).Value = View.Columns(c).Tag
        Next
      Next
    End Sub

    ''' <summary>The cell's value; a Boolean column keeps Booleans (a number is true when not 0).</summary>
    Default Public Property Item(ByVal aRow As Integer, ByVal aCol As Integer) As Object
      Get
        Return View.Rows(aRow).Cells(aCol).Value
      End Get
      Set(ByVal aValue As Object)
        If aRow >= FixedRows AndAlso View.Columns(aCol).ValueType Is GetType(Boolean) AndAlso aValue IsNot Nothing AndAlso Not TypeOf aValue Is String Then
          aValue = CBool(aValue)
        End If
        View.Rows(aRow).Cells(aCol).Value = aValue
      End Set
    End Property

    Public Function GetCellRange(ByVal aRow As Integer, ByVal aCol As Integer) As CellRange
      Return GetCellRange(aRow, aCol, aRow, aCol)
    End Function

    Public Function GetCellRange(ByVal aRow1 As Integer, ByVal aCol1 As Integer, ByVal aRow2 As Integer, ByVal aCol2 As Integer) As CellRange
      Return New CellRange With {.Grid = Me, .R1 = aRow1, .C1 = aCol1, .R2 = aRow2, .C2 = aCol2}
    End Function

    Private ReadOnly m_CellStyles As New Dictionary(Of Point, CellStyle)

    Public Function GetCellStyle(ByVal aRow As Integer, ByVal aCol As Integer) As CellStyle
      Dim style As CellStyle = Nothing
      m_CellStyles.TryGetValue(New Point(aCol, aRow), style)
      Return style
    End Function

    Friend Sub SetCellStyle(ByVal aRow As Integer, ByVal aCol As Integer, ByVal aStyle As CellStyle)
      m_CellStyles(New Point(aCol, aRow)) = aStyle
      If aRow >= View.RowCount OrElse aCol >= View.ColumnCount Then Return
      Dim cell As DataGridViewCellStyle = View.Rows(aRow).Cells(aCol).Style
      If aStyle Is Nothing Then aStyle = New CellStyle
      cell.BackColor = aStyle.BackColor
      cell.Alignment = If(aStyle.TextAlign = TextAlignEnum.CenterCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class
End Namespace

Namespace C1.Win.C1Input
  Public Class C1TextBox
    Inherits TextBox
    Implements ISupportInitialize

    ''' <summary>
    ''' Always gives back Text as a String, so a number set here reads back as its text, whereas the
    ''' real C1TextBox gives a value of its DataType.
    ''' </summary>
    Public Property Value() As Object
      Get
        Return Text
      End Get
      Set(ByVal aValue As Object)
        Text = Convert.ToString(aValue)
      End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class
End Namespace
