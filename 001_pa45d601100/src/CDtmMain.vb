Imports System.Runtime.InteropServices
Imports DtmMainLib.DtmMain

<ComClass(CDtmMain.ClassId, CDtmMain.InterfaceId, CDtmMain.EventsId)> _
<ProgId(CDtmMain.ProgIdId)> _
Public Class CDtmMain
    Inherits CDtmMainPrototypeProfibus

#Region "Versioning of DtmMain"
    'These GUIDs provide the public interface to the COM component.
    'Change them if substantial changes to the interface are made.
    Public Const ClassId As String = "0E6FD2FA-0E37-4dc4-A466-1E43093FE51F"
    Public Const InterfaceId As String = "225C5E61-E998-4bcc-A321-EAC332FAEB59"
    Public Const EventsId As String = "96C258D6-7A10-4a9f-ABB5-A9D66DDA1DD9"
    Public Const ProgIdId As String = "pa45d601_1_00.CDtmMain"
#End Region

    'Constructor
    Public Sub New()
        'Pass the location of the DTM DLL to the base class.
        MyBase.New(GetInstallationPath(), False)
    End Sub

    Public Shared Function GetInstallationPath() As String
        'Find the Dtm's path like this (add to your DTM):
        'CAUTION: VisualBasic will do Shadow copies to a temporary folder controlled by the calling program
        Dim theAssemblyURI As New Uri(System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Assembly.CodeBase)
        Return System.IO.Path.GetDirectoryName(theAssemblyURI.LocalPath)
    End Function

    'This function is called by the GUI in response to pressing the "About" button.
    'Overridden here to do something meaningful.
    Overrides Sub AboutDialog()
        Dim theMsg As String
        theMsg = "Developer DTM Version: "
        ' Without a runtime context the message shows only the prefix, with no version.
        If Not Me.RTContext Is Nothing Then
            Dim theVers As Version

            theVers = System.Reflection.Assembly.GetAssembly(Me.GetType).GetName.Version

            If Not theVers Is Nothing Then
                theMsg = theMsg & String.Format("{0}.{1}.{2}.{3}", theVers.Major, theVers.Minor, theVers.Build, theVers.Revision)
            Else
                theMsg = theMsg & "not yet accessible"
            End If
        End If

        System.Windows.Forms.MessageBox.Show(theMsg, "About this DTM")
    End Sub
End Class
