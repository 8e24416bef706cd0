' Stand-in for the vendor DTM toolkit's parameter controls (JALDETO.GUI.Controls): a parameter row
' (caption, value, unit), a button and a value bar.
Imports System.Globalization
Imports MIDETRA.DTM.PrivateFunctions

Namespace JALDETO.GUI.Controls
  Public Class CJaldetoButton
    Inherits Button
    Public Property ParentBackColorWhite() As Boolean
    Public Property TranslatorKey() As String
  End Class

  ''' <summary>A horizontal bar showing Value between ScaleMin and ScaleMax.</summary>
  Public Class CJaldetoValueBar
    Inherits UserControl
    Public Property BarColor() As Color = Color.Blue
    Public Property ScaleFixed() As Boolean
    Public Property ScaleMin() As Double
    Public Property ScaleMax() As Double = 100
    Private m_Value As Double

    Public Property Value() As Double
      Get
        Return m_Value
      End Get
      Set(ByVal aValue As Double)
        m_Value = aValue
        Invalidate()
      End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim span As Double = ScaleMax - ScaleMin
      Dim part As Double = If(span = 0, 0, Math.Max(0, Math.Min(1, (m_Value - ScaleMin) / span)))
      Using brush As New SolidBrush(BarColor)
        e.Graphics.FillRectangle(brush, 0, 0, CSng(Width * part), Height)
      End Using
      e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
    End Sub
  End Class

  ''' <summary>One parameter: caption, value (text box, or combo box of a value table) and unit.</summary>
  Public Class CParameterControl
    Inherits UserControl

    Public Enum e_ParamType
      pt_Text
      e_Text = pt_Text
      VARIABLE_LABEL = pt_Text
      pt_Integer
      e_Number = pt_Integer
      p_Integer = pt_Integer
      p_Double
      pt_Combo
      e_ListEditCbx = pt_Combo
      p_Enum = pt_Combo
      Combo = pt_Combo
      ComboBox = pt_Combo
      CBO = pt_Combo
      UNIT_LABEL
    End Enum

    Public Enum e_DataState
      e_Show_No_Icon = -1
      OK
      dsOK = OK
      e_Online = OK
      Valid
      [ReadOnly] = Valid
      e_Validated = Valid
      dsIsDeviceData
      e_File
    End Enum

    Public Event DataChangedByUser(ByVal Sender As CParameterControl)

    Private ReadOnly m_Caption As New Label With {.Dock = DockStyle.Left, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly m_Unit As New Label With {.Dock = DockStyle.Right, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly m_Text As New TextBox With {.Dock = DockStyle.Fill}
    Private ReadOnly m_Combo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList, .Visible = False}
    Private m_Entries(,) As String
    Private m_Translator As CJaldetoPrivateGUITranslator
    Private m_Type As e_ParamType
    Private m_Edit As String = ""
    Private m_Setting As Boolean

    Public Sub New()
      Controls.Add(m_Text)
      Controls.Add(m_Combo)
      Controls.Add(m_Unit)
      Controls.Add(m_Caption)
      AddHandler m_Text.TextChanged, AddressOf OnUserChange
      AddHandler m_Combo.SelectedIndexChanged, AddressOf OnUserChange
    End Sub

    Private Sub OnUserChange(ByVal sender As Object, ByVal e As EventArgs)
      If Not m_Setting Then RaiseEvent DataChangedByUser(Me)
    End Sub

    Public Property AppEnv() As IAppEnvironment
    Public Property FuncArg() As IFunctionArgument
    Public Property Conversion() As Double = 1
    Public Property StringLength() As Integer = Integer.MaxValue
    Public Property DataState() As e_DataState = e_DataState.e_Show_No_Icon

    Public Property Caption() As String
      Get
        Return m_Caption.Text
      End Get
      Set(ByVal aValue As String)
        m_Caption.Text = aValue
      End Set
    End Property

    Public Property Unit() As String
      Get
        Return m_Unit.Text
      End Get
      Set(ByVal aValue As String)
        m_Unit.Text = aValue
      End Set
    End Property

    ''' <summary>Width of the caption, in percent of the control.</summary>
    Public Property Splitter1Pos() As Integer = 40
    ''' <summary>Width of the unit, in percent of the control.</summary>
    Public Property Splitter2Pos() As Integer = 10

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
      m_Caption.Width = Width * Splitter1Pos \ 100
      m_Unit.Width = Width * Splitter2Pos \ 100
      MyBase.OnLayout(e)
    End Sub

    Public Property ControlType() As e_ParamType
      Get
        Return m_Type
      End Get
      Set(ByVal aValue As e_ParamType)
        m_Type = aValue
        m_Combo.Visible = (aValue = e_ParamType.pt_Combo)
        m_Text.Visible = Not m_Combo.Visible AndAlso aValue <> e_ParamType.UNIT_LABEL
      End Set
    End Property

    ''' <summary>The value table (DTMDataModel.xml, columns Value and Name) of a combo or unit label.</summary>
    Public Property Edit() As String
      Get
        Return m_Edit
      End Get
      Set(ByVal aValue As String)
        m_Edit = If(aValue, "")
        m_Entries = Nothing
      End Set
    End Property

    Public Property Locked() As Boolean
      Get
        Return m_Text.ReadOnly
      End Get
      Set(ByVal aValue As Boolean)
        m_Text.ReadOnly = aValue
        m_Combo.Enabled = Not aValue
      End Set
    End Property

    Public Sub SetLanguage(ByVal aTranslator As CJaldetoPrivateGUITranslator)
      m_Translator = aTranslator
      m_Entries = Nothing
      Value = Value
    End Sub

    Private Function Entries() As String(,)
      If m_Entries Is Nothing AndAlso m_Edit <> "" AndAlso AppEnv IsNot Nothing Then
        Dim file As String = IO.Path.Combine(AppEnv.AppPath, "XMLData", "DTMDataModel.xml")
        Dim ds As New DataSet
        ds.ReadXml(file)
        Dim table As DataTable = ds.Tables(m_Edit)
        If table Is Nothing Then Return Nothing
        ReDim m_Entries(table.Rows.Count - 1, 1)
        m_Combo.Items.Clear()
        For i As Integer = 0 To table.Rows.Count - 1
          Dim name As String = CStr(table.Rows(i)("Name"))
          If name.StartsWith("$") AndAlso m_Translator IsNot Nothing Then name = m_Translator.GetEntry(name.Substring(1))
          m_Entries(i, 0) = CStr(table.Rows(i)("Value"))
          m_Entries(i, 1) = name
          m_Combo.Items.Add(name)
        Next
      End If
      Return m_Entries
    End Function

    Private m_Value As String = ""

    ''' <summary>The value as text; for a value table the entry's Value.</summary>
    Public Property Value() As String
      Get
        If m_Type = e_ParamType.pt_Combo AndAlso Entries() IsNot Nothing AndAlso m_Combo.SelectedIndex >= 0 Then Return m_Entries(m_Combo.SelectedIndex, 0)
        If m_Type <> e_ParamType.pt_Combo AndAlso m_Type <> e_ParamType.UNIT_LABEL Then Return m_Text.Text
        Return m_Value
      End Get
      Set(ByVal aValue As String)
        m_Value = If(aValue, "")
        m_Setting = True
        m_Text.Text = Proc
        Dim index As Integer = -1
        Dim table(,) As String = Entries()
        If table IsNot Nothing Then
          For i As Integer = 0 To table.GetLength(0) - 1
            If Val(table(i, 0)) = Val(m_Value) Then index = i
          Next
          m_Combo.SelectedIndex = index
        End If
        If m_Type = e_ParamType.UNIT_LABEL Then m_Unit.Text = Proc
        m_Setting = False
      End Set
    End Property

    ''' <summary>The text shown for the value: the table entry's name, else the value itself.</summary>
    Public ReadOnly Property Proc() As String
      Get
        Dim table(,) As String = Entries()
        If table IsNot Nothing Then
          For i As Integer = 0 To table.GetLength(0) - 1
            If Val(table(i, 0)) = Val(m_Value) Then Return table(i, 1)
          Next
        End If
        Return m_Value
      End Get
    End Property

    Public Property IntValue() As Integer
      Get
        Return CInt(Val(Value))
      End Get
      Set(ByVal aValue As Integer)
        Value = aValue.ToString(CultureInfo.InvariantCulture)
      End Set
    End Property

    Public Property DblValue() As Double
      Get
        Return Val(Value)
      End Get
      Set(ByVal aValue As Double)
        Value = (aValue * Conversion).ToString(CultureInfo.InvariantCulture)
      End Set
    End Property
  End Class
End Namespace
