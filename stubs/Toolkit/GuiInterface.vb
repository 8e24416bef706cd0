' Stand-in for the vendor DTM toolkit's GUI interfaces (MIDETRA.DTM.GUI.Interface, its Remoting part,
' MIDETRA.DTM.Model.DataModel and MIDETRA.DTM.Global.Tracing): the contracts between a DTM's GUI
' control, its presentation object (CDtmGui) and the DTM's data server.
Imports System.ComponentModel

Namespace MIDETRA.DTM.[Global].Tracing
  Public Interface ITracer
    Enum RTSeverity
      Info
      Warning
      [Error]
    End Enum
    Sub ReportMessage(ByVal aMessage As String, ByVal aSeverity As RTSeverity)
  End Interface

  ''' <summary>Keeps the messages of one DTM and writes them to the trace output.</summary>
  Public Class CMethodTracer
    Implements ITracer
    Public ReadOnly Messages As New List(Of String)
    Public Sub ReportMessage(ByVal aMessage As String, ByVal aSeverity As ITracer.RTSeverity) Implements ITracer.ReportMessage
      SyncLock Messages
        Messages.Add(aSeverity.ToString() & ": " & aMessage)
      End SyncLock
      Trace.WriteLine(aSeverity.ToString() & ": " & aMessage)
    End Sub
  End Class
End Namespace

Namespace MIDETRA.DTM.Model.DataModel
  Public Interface IGUINavigationNode
    ReadOnly Property IsModified() As Boolean
  End Interface
End Namespace

Namespace MIDETRA.DTM.GUI.[Interface]
  Public Enum DataSourceStates
    OfflineFdtInstance = 1
    OfflineFdtInstanceForeignLocked
    OfflineFunctionInstance
    OfflineFunctionInstanceForeignLocked
    OnlineFdtInstance
    OnlineFdtInstanceOnlineForeignLocked
    SynchronizedForeignLockedInstanceDataSet
    SynchronizedFreeInstanceDataSet
  End Enum

  ''' <summary>Unmapped device codes give 0, which is none of these (NotAvailable is not 0).</summary>
  Public Enum DeviceDiagnosisStates
    CheckModeActive = 1
    IDNotPossible
    OK
    Failure
    Warning
    NotAvailable
    NotYetCompared
  End Enum

  Public Enum ConnectionStates
    NotConnected
    ConnectionEstablished
  End Enum

  Public Enum CommunicationInProgressStates
    CommunicationNotInProgress
    CommunicationInProgress
  End Enum

  Public Enum UserRoleStates
    Observer
    [Operator]
    Maintenance
    Planningengineer
    Administrator
  End Enum

  Public Enum ActionAreaButton
    apply
    closeApply
    closeDiscard
    discard
  End Enum

  <Flags()> Public Enum ParameterState
    Valid = 1
    Modified = 2
  End Enum

  Public Enum InstanceDataSetStates
    Allocated
    Modified
    Stored
  End Enum

  ''' <summary>A GUI that observes the data server; with the event types nested.</summary>
  Public Interface IGUIObserver
    Enum GuiManEventType
      GuiInitialize
      GuiExit
      GuiEnable
      GuiDisable
      GuiLock
      GuiUnLock
      ForeignUnlock
      LockDataRequest
      ContextChanged
      DataApplied
      GuiClose
      GuiValidate
      CommandChanged
      GuiCyclicRefresh
      GuiStatusChanged
      DoWriteParameter
      DoneReadNodeParameter
      DoneWriteNodeParameter
      DoWriteNodeParameter
      DoneWriteParameter
      CommunicationInProgress
      CommunicationStateChanged
      ConnectionStateChanged
      DataSourceStateChanged
      UserLevelChanged
      InstanceDataSetStateChanged
      DeviceDiagnosisChanged
      UserLevelRoleChanged
      ProcessProgressChanged
      LanguageChanged
      ExecActionUpdateGUI
      PropertiesUpdateRequested
      UpdateGUI
      NodeSelected
    End Enum
    Enum eControlingContext
      ebcFdt10CommLock
      ebcFdt10LifeCycleLock
    End Enum
    Sub TerminateGUI(ByVal aInvokeId As String)
    Sub UpdateGUIStates()
    Function GUIEvent(ByVal aEvent As GuiManEventType, Optional ByVal aEventParameter As Object = Nothing) As Boolean
    Function Release() As Integer
  End Interface

  Public Interface IGUIControl
    ReadOnly Property InvokeId() As String
    ReadOnly Property FunctionId() As String
    Property CloseRequestedByActionArea() As Boolean
    ReadOnly Property GetGUIDataSetState() As ParameterState
  End Interface
End Namespace

Namespace MIDETRA.DTM.GUI.[Interface].Remoting

  Public Interface IGUIAppEnvironment
    Sub LogErrorMessage(ByVal aMessage As String)
    ReadOnly Property ApplicationPath() As String
    Function DisplayMessage(ByVal aText As String, ByVal aCaption As String, ByVal aButtons As MessageBoxButtons, ByVal aIcon As MessageBoxIcon, ByVal aDefaultButton As MessageBoxDefaultButton, Optional ByVal aHelpFile As Object = Nothing, Optional ByVal aHelpKeyword As Object = Nothing) As DialogResult
  End Interface

  Public Interface IGUIMirror
    ReadOnly Property Environment() As IGUIAppEnvironment
    Sub StopRecording(ByVal aInvokeId As String)
    Sub RestoreRecorded(ByVal aInvokeId As String)
    ReadOnly Property UserRole() As MIDETRA.DTM.GUI.Interface.UserRoleStates
    ReadOnly Property UserLevel() As Integer
    Function GetRootGroupOfFunction(ByVal aFunctionId As String) As MIDETRA.DTM.Model.DataModel.IGUINavigationNode
  End Interface

  Public Interface IGUIDataState
    ReadOnly Property IsForeignLocked() As Boolean
    ReadOnly Property DataSourceState() As MIDETRA.DTM.GUI.Interface.DataSourceStates
    ReadOnly Property InstanceDataSetState() As MIDETRA.DTM.GUI.Interface.InstanceDataSetStates
  End Interface

  Public Interface IGUICommunicator
    ReadOnly Property IsFdtCommunication() As Boolean
    ReadOnly Property CommState() As MIDETRA.DTM.GUI.Interface.ConnectionStates
    ReadOnly Property CommunicationInProgressState() As MIDETRA.DTM.GUI.Interface.CommunicationInProgressStates
  End Interface

  Public Interface IGUIDataServer
    ReadOnly Property Mirror() As IGUIMirror
    ReadOnly Property DataState() As IGUIDataState
    ReadOnly Property DeviceState() As Integer
    Function IsDeviceDataSource() As Boolean
    ReadOnly Property Communicator() As IGUICommunicator
    Function RegisterGuiObserver(ByVal aContext As MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, ByVal aObserver As MIDETRA.DTM.GUI.Interface.IGUIObserver) As Boolean
    Sub DeregisterGuiObserver(ByVal aContext As MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, ByVal aObserver As MIDETRA.DTM.GUI.Interface.IGUIObserver)
    Sub OnTerminateGUI(ByVal aDeviceDataSource As Boolean, ByVal aInvokeId As String)
    Sub CloseActiveXControlRequest(ByVal aInvokeId As String)
    Function OpenActiveXControlRequest(ByVal aFunctionId As String, ByVal aNodeId As String) As Boolean
    Sub SetDataSetModified(ByVal aFunctionId As String)
    Sub DoSaveRequest()
    ReadOnly Property IsRemote() As Boolean
    Function GetLanguageText(ByVal aKey As String) As String
  End Interface
End Namespace

' CDtmGui names the event types both as IGUIObserver.GuiManEventType and, through an import of this
' namespace, unqualified; an interface cannot be imported, so this copy keeps the same members in the
' same order (the same values).
Namespace MIDETRA.DTM.GUI.[Interface].Remoting.IGUIObserver
  Public Enum GuiManEventType
    GuiInitialize
    GuiExit
    GuiEnable
    GuiDisable
    GuiLock
    GuiUnLock
    ForeignUnlock
    LockDataRequest
    ContextChanged
    DataApplied
    GuiClose
    GuiValidate
    CommandChanged
    GuiCyclicRefresh
    GuiStatusChanged
    DoWriteParameter
    DoneReadNodeParameter
    DoneWriteNodeParameter
    DoWriteNodeParameter
    DoneWriteParameter
    CommunicationInProgress
    CommunicationStateChanged
    ConnectionStateChanged
    DataSourceStateChanged
    UserLevelChanged
    InstanceDataSetStateChanged
    DeviceDiagnosisChanged
    UserLevelRoleChanged
    ProcessProgressChanged
    LanguageChanged
    ExecActionUpdateGUI
    PropertiesUpdateRequested
    UpdateGUI
    NodeSelected
  End Enum
End Namespace
