' Stand-in for the vendor DTM toolkit's data set item: one parameter of the DTM's data model, handed to
' the private functions as an IFunctionArgument.
Imports System.Globalization
Imports MIDETRA.DTM.PrivateFunctions

Namespace DtmMainLib.DtmMain
  Public Class CDtmItem
    Implements IFunctionArgument

    Public Sub New(ByVal aId As String, ByVal aName As String, ByVal aDefault As String, ByVal aUnit As String, ByVal aCommItem As String)
      ID = aId
      Name = aName
      DefaultValue = aDefault
      Value = aDefault
      Unit = aUnit
      CommunicationItem = aCommItem
    End Sub

    Public ReadOnly Property ID() As String Implements IFunctionArgument.ID
    Public ReadOnly Property Name() As String Implements IFunctionArgument.Name
    Public Event ValueChanged(ByVal aItem As CDtmItem)
    Private m_Value As String

    Public Property Value() As String Implements IFunctionArgument.Value
      Get
        Return m_Value
      End Get
      Set(ByVal aValue As String)
        If aValue = m_Value Then Return
        m_Value = aValue
        RaiseEvent ValueChanged(Me)
      End Set
    End Property
    Public ReadOnly Property DefaultValue() As String Implements IFunctionArgument.DefaultValue
    Public ReadOnly Property Unit() As String Implements IFunctionArgument.Unit
    Public ReadOnly Property CommunicationItem() As String Implements IFunctionArgument.CommunicationItem
    ''' <summary>The template until the value is read from the device.</summary>
    Public Property DataSource() As TDataSource = TDataSource.e_Template Implements IFunctionArgument.DataSource
    Public Property TreeItemFlags() As TTreeItemFlags Implements IFunctionArgument.TreeItemFlags

    ''' <summary>The value as a number; hex values are written "0x..", and a text that is no number counts 0.</summary>
    Public Property DoubleValue() As Double Implements IFunctionArgument.DoubleValue
      Get
        Dim number As Double
        If Value IsNot Nothing AndAlso Value.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt64(Value.Substring(2), 16)
        If Double.TryParse(Value, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
        Return 0
      End Get
      Set(ByVal aValue As Double)
        Value = aValue.ToString("R", CultureInfo.InvariantCulture)
      End Set
    End Property

    Public Property IntValue() As Integer Implements IFunctionArgument.IntValue
      Get
        Return CInt(Math.Round(DoubleValue))
      End Get
      Set(ByVal aValue As Integer)
        Value = aValue.ToString(CultureInfo.InvariantCulture)
      End Set
    End Property
  End Class
End Namespace
