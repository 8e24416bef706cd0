Imports System.Runtime.InteropServices
Imports MIDETRA.DTM.FDT.Runtime
Imports DtmMainLib.GUI

<ComClass(CDtmGUIControl.ClassId, CDtmGUIControl.InterfaceId, CDtmGUIControl.EventsId)> _
<ProgId(CDtmGUIControl.ProgIdId)> _
Public Class CDtmGUIControl
    Inherits CJaldetoActiveXInterface

#Region "Versioning of DtmMain"
    'These GUIDs provide the public interface to the COM component.
    'Change them if substantial changes to the interface are made.
    Public Const ClassId As String = "0D5247E5-A3EE-4b30-A083-B547B3EE3259"
    Public Const InterfaceId As String = "05290D32-23CB-4ed8-9AD8-9FFADEA0BD0E"
    Public Const EventsId As String = "88FEAE4F-EB46-4c38-A029-7BC401F24165"
    Public Const ProgIdId As String = "pa45d601_1_00.CDtmGUIControl"
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "COM Registration Function"
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As System.Type)
        ' Runs when the assembly is registered for COM and registers this type with the Proxy
        ' protocol id.
        CRTRegisterServices.Register(t, CRTRegisterServices.RTCommProtocolId.Proxy)
    End Sub

    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As System.Type)
        ' Runs on COM unregistration and undoes what RegisterFunction registered.
        CRTRegisterServices.Unregister(t)
    End Sub
#End Region

#Region "IDtmGUI Implementation"
    'This function must be implemented in any DTM GUI Control
    Public ReadOnly Property AssemblyName() As String
        Get
            AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().ToString
        End Get
    End Property


#End Region

End Class
