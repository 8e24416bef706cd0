' Stand-in for the vendor DTM toolkit's data-bound parameter control
' (MIDETRA.DTM.GUI.ParameterControl): shows which parameter of the data set it stands for.
Namespace MIDETRA.DTM.GUI.ParameterControl
  Public Class ParameterControl
    Inherits UserControl
    Private ReadOnly m_Label As New Label With {.Dock = DockStyle.Left, .TextAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
      Controls.Add(m_Label)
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
        Return m_Label.Text
      End Get
      Set(ByVal aValue As String)
        m_Label.Text = aValue
      End Set
    End Property
  End Class
End Namespace
