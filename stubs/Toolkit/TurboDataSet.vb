' Stand-in for the vendor's XML data set library (IXRIRIO.TurboDataSet), handing on to System.Data.
Namespace IXRIRIO.TurboDataSet
  Public Class CTurboDataSet
    Private ReadOnly m_DataSet As New DataSet

    Public Sub readXml(ByVal aPath As String)
      m_DataSet.ReadXml(aPath)
    End Sub

    ''' <summary>The named table, or Nothing when the file has none.</summary>
    Public Function getTable(ByVal aName As String) As CTurboDataTable
      Dim table As DataTable = m_DataSet.Tables(aName)
      If table Is Nothing Then Return Nothing
      Return New CTurboDataTable(table)
    End Function
  End Class

  Public Class CTurboDataTable
    Private ReadOnly m_Table As DataTable

    Public Sub New(ByVal aTable As DataTable)
      m_Table = aTable
    End Sub

    Public Function getRowCount() As Integer
      Return m_Table.Rows.Count
    End Function

    Public Function indexOfColumn(ByVal aName As String) As Integer
      Return m_Table.Columns.IndexOf(aName)
    End Function

    ''' <summary>The first row whose column has the key, or -1.</summary>
    Public Function findRowIndex(ByVal aColumn As Integer, ByVal aKey As String) As Integer
      If aColumn < 0 Then Return -1
      For i As Integer = 0 To m_Table.Rows.Count - 1
        If String.Equals(Convert.ToString(m_Table.Rows(i)(aColumn)), aKey) Then Return i
      Next
      Return -1
    End Function

    Public Function getItem(ByVal aColumn As String, ByVal aRow As Integer) As String
      Return Convert.ToString(m_Table.Rows(aRow)(aColumn))
    End Function
  End Class
End Namespace
