' Stand-in for the FDT runtime's registration services (MIDETRA.DTM.FDT.Runtime): records which GUI
' control types are registered, and with which communication protocol, as the runtime's registry would.
Namespace MIDETRA.DTM.FDT.Runtime
  Public Class CRTRegisterServices
    Public Enum RTCommProtocolId
      Proxy
      Direct
    End Enum

    ''' <summary>The registry file; by default beside the toolkit's assembly.</summary>
    Public Shared RegistryFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(CRTRegisterServices).Assembly.CodeBase).LocalPath), "RTRegistry.txt")

    Public Shared Function Registered() As Dictionary(Of String, String)
      Dim entries As New Dictionary(Of String, String)
      If IO.File.Exists(RegistryFile) Then
        For Each line As String In IO.File.ReadAllLines(RegistryFile)
          Dim separator As Integer = line.LastIndexOf("="c)
          If separator > 0 Then entries(line.Substring(0, separator)) = line.Substring(separator + 1)
        Next
      End If
      Return entries
    End Function

    Private Shared Sub Save(ByVal entries As Dictionary(Of String, String))
      Dim lines As New List(Of String)
      For Each entry As KeyValuePair(Of String, String) In entries
        lines.Add(entry.Key & "=" & entry.Value)
      Next
      IO.File.WriteAllLines(RegistryFile, lines.ToArray())
    End Sub

    Public Shared Sub Register(ByVal aType As Type, ByVal aProtocol As RTCommProtocolId)
      Dim entries As Dictionary(Of String, String) = Registered()
      entries(aType.AssemblyQualifiedName) = aProtocol.ToString()
      Save(entries)
    End Sub

    Public Shared Sub Unregister(ByVal aType As Type)
      Dim entries As Dictionary(Of String, String) = Registered()
      entries.Remove(aType.AssemblyQualifiedName)
      Save(entries)
    End Sub
  End Class
End Namespace
