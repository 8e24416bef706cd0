' Stand-in for the vendor DTM toolkit's private-function contracts (MIDETRA.DTM.PrivateFunctions): the
' arguments and environment with which the data model calls a DTM's private functions and panels.
Namespace MIDETRA.DTM.PrivateFunctions
  Public Enum TValidateType
    vtNone
    Read
    cVtWrite
    Standard
    No_Register
    e_ForceValidate
    VALIDATE_PARAMETER
    VALIDATE_ON_SET
    CommandDevValidation
    PERIODIC_COMMUNICATION
    eDataDeviceCombi
    ConnectionType_SI
    vtOpenCommunicationBySelectAddress
  End Enum

  ''' <summary>Where an item's value came from: 1 is the data set's own (template) value.</summary>
  Public Enum TDataSource
    e_DeviceFromFile = 0
    e_Template = 1
    dsDTM = 1
    e_DeviceFromIO = 2
    dsDevice = 2
  End Enum

  Public Enum TCurrentAction
    NO_ACTION = 0
    DEV_DOWNLOAD = 1
    DEV_UPLOAD = 2
  End Enum

  <Flags()> Public Enum TTreeItemFlags
    None = 0
    Invisible = 1
  End Enum

  Public Interface IFunctionArgument
    ReadOnly Property ID() As String
    ReadOnly Property Name() As String
    Property Value() As String
    Property IntValue() As Integer
    Property DoubleValue() As Double
    ReadOnly Property DefaultValue() As String
    ReadOnly Property Unit() As String
    ReadOnly Property CommunicationItem() As String
    Property DataSource() As TDataSource
    Property TreeItemFlags() As TTreeItemFlags
  End Interface

  Public Interface IAppEnvironment
    ReadOnly Property Language() As String
    ReadOnly Property AppPath() As String
    ReadOnly Property CurrentAction() As TCurrentAction
    ''' <summary>The device connection, Nothing while offline.</summary>
    ReadOnly Property Communication() As Device.CPADevice
    Function ShowMessage(ByVal aText As String, ByVal aCaption As String, ByVal aButtons As MessageBoxButtons, ByVal aIcon As MessageBoxIcon, ByVal aDefaultButton As MessageBoxDefaultButton) As DialogResult
  End Interface

  Public Interface ICommunicationItemEventArgs
    ReadOnly Property Item() As String
    ReadOnly Property ResponseCode() As Byte()
  End Interface

  Public Class UpdateDataEventArgs
    Inherits EventArgs
  End Class

  Public Class OpenDTMFunctionNodeRequestedEventArgs
    Inherits EventArgs
    Public ReadOnly FunctionId As String
    Public ReadOnly NodeId As String
    Public Sub New(ByVal aFunctionId As String, ByVal aNodeId As String)
      FunctionId = aFunctionId
      NodeId = aNodeId
    End Sub
  End Class

  Public Class ReadWriteRequestedEventArgs
    Inherits EventArgs
    Public Enum ReadWriteModes
      modeWriteOnly
    End Enum
    Public ReadOnly Mode As ReadWriteModes
    Public ReadOnly Value As String
    Public Sub New(ByVal aMode As ReadWriteModes, ByVal aValue As String)
      Mode = aMode
      Value = aValue
    End Sub
  End Class

  Public Interface IExternGUIControl
    Function Close() As Boolean
    Sub SetLanguage(ByVal a_strLanguage As String)
    Event updateDataEvent(ByVal sender As Object, ByVal e As UpdateDataEventArgs)
    Sub UpdateDataFromExternalControl(ByVal a_parameters() As IFunctionArgument, ByVal a_env As IAppEnvironment)
    Sub UpdateDataToExternalControl(ByVal a_parameters() As IFunctionArgument, ByVal a_env As IAppEnvironment)
  End Interface

  Public Interface IFunctionNodeEvent
    Event OpenDTMFunctionNodeRequestedEvent(ByVal sender As Object, ByVal e As OpenDTMFunctionNodeRequestedEventArgs)
    Event ReadWriteRequestedEvent(ByVal sender As Object, ByVal e As ReadWriteRequestedEventArgs)
  End Interface

  Public Interface IExternGUIControl2
    Inherits IExternGUIControl, IFunctionNodeEvent
    ReadOnly Property ExternControl() As Control
    Property Locked() As Boolean
  End Interface
End Namespace
