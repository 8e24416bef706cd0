''' <summary>
''' Loads a DTM's private-function assembly from its application path.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CPrivateFunction
  ''' <summary>The assembly named (simple or full name) from the folder, or Nothing when it is not there.</summary>
  Public Function AssemblyResolve(ByVal aApplicationPath As String, ByVal aAssemblyString As String) As System.Reflection.Assembly
    Dim name As String = New System.Reflection.AssemblyName(aAssemblyString).Name
    Dim file As String = System.IO.Path.Combine(aApplicationPath, name & ".dll")
    If Not System.IO.File.Exists(file) Then Return Nothing
    Return System.Reflection.Assembly.LoadFrom(file)
  End Function
End Class
