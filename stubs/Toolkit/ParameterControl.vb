' Stand-in for the vendor DTM toolkit's data-bound parameter control
' (MIDETRA.DTM.GUI.ParameterControl): shows the data set's parameter named by ParameterId (caption,
' value, unit), edits it as a combo box over its value table or as text, and puts edits into it.
Imports MIDETRA.DTM.GUI.[Interface]
Imports MIDETRA.DTM.PrivateFunctions

Namespace MIDETRA.DTM.GUI.ParameterControl
  ''' <summary>The data set a parameter control binds to, served by the data server of the GUI it is in.</summary>
  Public Interface IParameterSource
    Function GetParameter(ByVal aId As String) As IFunctionArgument
    ''' <summary>The parameter's value table (Value, Name rows); Nothing when it has none.</summary>
    Function GetValueTable(ByVal aId As String) As DataTable
  End Interface

  Public Class ParameterControl
    Inherits UserControl
    Private ReadOnly m_Label As New Label With {.Dock = DockStyle.Left, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly m_Unit As New Label With {.Dock = DockStyle.Right, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly m_Text As New TextBox With {.Dock = DockStyle.Fill}
    Private ReadOnly m_Combo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList, .Visible = False}
    Private ReadOnly m_Values As New List(Of String)
    Private m_ParameterId As String
    Private m_Parameter As IFunctionArgument
    Private m_Binding As Boolean

    Public Sub New()
      Controls.Add(m_Text)
      Controls.Add(m_Combo)
      Controls.Add(m_Unit)
      Controls.Add(m_Label)
      AddHandler m_Text.TextChanged, Sub(sender, e) Edited(m_Text.Text)
      AddHandler m_Combo.SelectedIndexChanged, Sub(sender, e) If m_Combo.SelectedIndex >= 0 Then Edited(m_Values(m_Combo.SelectedIndex))
    End Sub

    Public Property LabelWidth() As UInt16
      Get
        Return CUShort(m_Label.Width)
      End Get
      Set(ByVal aValue As UInt16)
        m_Label.Width = aValue
      End Set
    End Property

    Public Property ParameterId() As String
      Get
        Return m_ParameterId
      End Get
      Set(ByVal aValue As String)
        m_ParameterId = aValue
        m_Label.Text = aValue
        If IsHandleCreated Then Bind()
      End Set
    End Property

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
      MyBase.OnHandleCreated(e)
      Bind()
    End Sub

    ''' <summary>Finds the parameter in the data set of the GUI this control is in and shows it.</summary>
    Private Sub Bind()
      Dim host As Control = Parent
      While host IsNot Nothing AndAlso Not TypeOf host Is CDtmActiveXInterface
        host = host.Parent
      End While
      Dim source As IParameterSource = If(host Is Nothing, Nothing, TryCast(CType(host, CDtmActiveXInterface).DataServer, IParameterSource))
      If source Is Nothing OrElse m_ParameterId Is Nothing Then Return
      m_Parameter = source.GetParameter(m_ParameterId)
      If m_Parameter Is Nothing Then Return
      m_Binding = True
      m_Label.Text = m_Parameter.Name
      m_Unit.Text = m_Parameter.Unit
      Dim table As DataTable = source.GetValueTable(m_ParameterId)
      m_Combo.Visible = table IsNot Nothing
      m_Text.Visible = table Is Nothing
      m_Values.Clear()
      m_Combo.Items.Clear()
      If table IsNot Nothing Then
        For Each row As DataRow In table.Rows
          m_Values.Add(CStr(row("Value")))
          m_Combo.Items.Add(row("Name"))
        Next
        m_Combo.SelectedIndex = m_Values.IndexOf(m_Parameter.Value)
      Else
        m_Text.Text = m_Parameter.Value
      End If
      m_Binding = False
    End Sub

    Private Sub Edited(ByVal aValue As String)
      If Not m_Binding AndAlso m_Parameter IsNot Nothing Then m_Parameter.Value = aValue
    End Sub
  End Class
End Namespace
