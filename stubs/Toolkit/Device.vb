' Stand-in for the PROFIBUS PA flow device and its connection: values by communication item, first
' loaded from Device.xml (what a real device would report), changed by writes. An unknown item
' answers with an error response code.
Namespace Device
  Public Class CPADevice
    Public Const RESPONSE_OK As Byte = 0
    Public Const RESPONSE_UNKNOWN_ITEM As Byte = &HB0
    Public Const RESPONSE_NOT_CONNECTED As Byte = &HB5

    Private ReadOnly m_Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Property IsOpen() As Boolean

    ''' <summary>Loads the device's values from a file of Item rows (Name, Value).</summary>
    Public Sub New(ByVal aValuesFile As String)
      Dim ds As New DataSet
      ds.ReadXml(aValuesFile)
      For Each row As DataRow In ds.Tables("Item").Rows
        m_Values(CStr(row("Name"))) = CStr(row("Value"))
      Next
    End Sub

    Public Function openConnection(ByVal aType As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean
      _IsOpen = True
      Return True
    End Function

    Public Sub closeConnection()
      _IsOpen = False
    End Sub

    ''' <summary>Reads an item; returns the response code (0 = ok).</summary>
    Public Function Read(ByVal aItem As String, ByRef aValue As String) As Byte
      SyncLock m_Values
        If Not m_Values.ContainsKey(aItem) Then Return RESPONSE_UNKNOWN_ITEM
        aValue = m_Values(aItem)
      End SyncLock
      Return RESPONSE_OK
    End Function

    ''' <summary>Writes an item; returns the response code (0 = ok).</summary>
    Public Function Write(ByVal aItem As String, ByVal aValue As String) As Byte
      SyncLock m_Values
        If Not m_Values.ContainsKey(aItem) Then Return RESPONSE_UNKNOWN_ITEM
        m_Values(aItem) = aValue
      End SyncLock
      Return RESPONSE_OK
    End Function
  End Class
End Namespace
