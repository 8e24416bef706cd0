' Connects a device DTM's data server to its ActiveX GUI control. Server notifications arrive
' through GUIEvent, and DtmGUIEvent drops them unless the GUI is initialized; the rest are either
' queued on an asynchronous delegate queue or run directly through DoDtmGUISyncEvent, which turns
' each event into calls on the control. InitializeGUI, ExitGUI and TerminateGUI frame the
' lifecycle: initialization runs first, then data is locked, the full state is pushed and
' observers are registered. TerminateGUI clears and nulls both call queues before deregistering,
' so any later event is dropped. Action-area buttons go through ActionUpdateGUI and
' ApplyToDataSourceRequest, which prompt the user and then save or restore recorded values.
Imports System
Imports System.Windows.Forms
Imports MIDETRA.DTM.Global.Tracing
Imports MIDETRA.DTM.GUI.Interface
Imports MIDETRA.DTM.GUI.Interface.Remoting
Imports MIDETRA.DTM.GUI.Interface.Remoting.IGUIObserver
Imports MIDETRA.DTM.GUI.Pattern.Mediator
Imports MIDETRA.DTM.Model.DataModel
Imports MIDETRA.DTM.Remoting

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CDtmGui
  Inherits CGUILessColleague
  Implements IGUIObserver

  ''' <summary>
  ''' Chooses where data-source information comes from: GuiApplicationDependent derives it locally
  ''' from the online, synchronized and foreign-lock flags, while DataLoadedDependent reads it from
  ''' the data state and data server.
  ''' </summary>
  Public Enum DataSourceMode
    GuiApplicationDependent
    DataLoadedDependent
  End Enum

  Private m_GuiControlState As CDtmGuiState
  Private m_DtmGuiEvents As CDtmGuiEvents
  Private m_Tracer As CMethodTracer = Nothing
  Private m_DataServer As IGUIDataServer = Nothing
  Private m_Mirror As IGUIMirror = Nothing
  Private m_DataState As IGUIDataState = Nothing
  ''' <summary>
  ''' Read by GetDataSourceState and IsDeviceDataSource; the shown code never changes it, so the
  ''' local derivation is what they use.
  ''' </summary>
  Private m_DataSourceMode As DataSourceMode = DataSourceMode.GuiApplicationDependent
  ''' <summary>
  ''' When True, FDTToGUIDataSourceState reports one of the two synchronized states whatever the
  ''' online state is.
  ''' </summary>
  Private m_SynchronizedApplication As Boolean = False
  ''' <summary>
  ''' TerminateGUI sets this to Nothing, and DtmGUIEvent and DtmSyncGUIEvent treat a null queue as
  ''' "terminated" and return at once.
  ''' </summary>
  Private m_AsyncCallQueue As CDelegateAsyncCallQueue = Nothing
  Private m_SyncCallQueue As CDelegateSyncCallQueue = Nothing
  Private m_TriggerUpdateID As String = Guid.NewGuid().ToString()


#Region " Constructors / Destructor "

  '9.2014
  Public Sub New(ByVal aDataServer As MIDETRA.DTM.GUI.Interface.Remoting.IGUIDataServer, _
                     ByVal aTracer As MIDETRA.DTM.Global.Tracing.CMethodTracer, _
                     ByVal actX As CDtmActiveXInterface)

    ' Both queues marshal through the control's SynchronizeInvoke, so work they run executes on
    ' the thread that owns the control.
    MyBase.New()

    m_Tracer = aTracer
    m_DataServer = aDataServer
    ' Mirror and DataState are cached once from the server, so aDataServer must not be Nothing and
    ' must already expose both.
    m_Mirror = aDataServer.Mirror
    m_DataState = aDataServer.DataState

    m_GuiControlState = New CDtmGuiState(actX)
    m_DtmGuiEvents = New CDtmGuiEvents
    m_AsyncCallQueue = New CDelegateAsyncCallQueue(actX.SynchronizeInvoke)
    m_SyncCallQueue = New CDelegateSyncCallQueue(actX.SynchronizeInvoke)

    ' Registers the ActiveX control as this colleague's mediator; TerminateGUI clears this again
    ' before it deregisters.
    Me.IGUIColleague_Mediator = actX

  End Sub

#End Region

#Region " GUI State Evaluation "

  Private Function IsOnline() As Boolean
    Return m_GuiControlState.IsOnline
  End Function

  ''' <summary>
  ''' Checks in a fixed priority: synchronized mode first, then online versus offline, then the
  ''' foreign lock. For example, offline with IsForeignLocked True gives
  ''' OfflineFdtInstanceForeignLocked.
  ''' </summary>
  Private Function FDTToGUIDataSourceState() As DataSourceStates
    'Get GUI data source state.

    'Handle synchronized application.
    If (Me.m_SynchronizedApplication) Then
      If (m_DataState.IsForeignLocked) Then
        Return DataSourceStates.SynchronizedForeignLockedInstanceDataSet
      Else
        Return DataSourceStates.SynchronizedFreeInstanceDataSet
      End If
    End If

    If (IsOnline()) Then
      If (m_DataState.IsForeignLocked) Then
        Return DataSourceStates.OnlineFdtInstanceOnlineForeignLocked
      Else
        Return DataSourceStates.OnlineFdtInstance
      End If
    Else
      If (m_DataState.IsForeignLocked) Then
        Return DataSourceStates.OfflineFdtInstanceForeignLocked
      Else
        Return DataSourceStates.OfflineFdtInstance
      End If
    End If

  End Function

  ''' <summary>
  ''' The GUI-derived mode uses the local flags; the other mode takes the state the data state
  ''' already holds.
  ''' </summary>
  Private Function GetDataSourceState() As DataSourceStates
    If (Me.m_DataSourceMode = DataSourceMode.GuiApplicationDependent) Then
      Return FDTToGUIDataSourceState()
    Else
      Return m_DataState.DataSourceState
    End If
  End Function


  ''' <summary>
  ''' Maps the server's numeric device state to the GUI enum (0, 1, 3, 4, 7, 254 and 255 only). Any
  ''' other value, for example 2, leaves state at Nothing, which is the enum's zero value.
  ''' </summary>
  Private Function ToGUIDeviceState(ByVal aDeviceState As Integer) As DeviceDiagnosisStates
    Dim state As DeviceDiagnosisStates = Nothing
    Select Case aDeviceState
      Case 0
        state = DeviceDiagnosisStates.CheckModeActive
      Case 1
        state = DeviceDiagnosisStates.IDNotPossible
      Case 3
        state = DeviceDiagnosisStates.OK
      Case 4
        state = DeviceDiagnosisStates.Failure
      Case 7
        state = DeviceDiagnosisStates.Warning
      Case 254
        state = DeviceDiagnosisStates.NotAvailable
      Case 255
        state = DeviceDiagnosisStates.NotYetCompared
    End Select
    Return state
  End Function

  ''' <summary>
  ''' Starts at NotAvailable so that a failure reading DeviceState still returns a usable state; the
  ''' failure is only logged.
  ''' </summary>
  Private Function GetDeviceDiagnosisState() As DeviceDiagnosisStates
    Dim deviceDiagnosisState As DeviceDiagnosisStates = DeviceDiagnosisStates.NotAvailable
    Try
      deviceDiagnosisState = ToGUIDeviceState(m_DataServer.DeviceState)
    Catch
      m_Mirror.Environment.LogErrorMessage("Error setting device diagnosis")
    End Try
    Return deviceDiagnosisState
  End Function

  ''' <summary>
  ''' In GUI-derived mode, being online means the device itself is the data source; otherwise the
  ''' server decides.
  ''' </summary>
  Private Function IsDeviceDataSource() As Boolean
    If (Me.m_DataSourceMode = DataSourceMode.GuiApplicationDependent) Then
      Return IsOnline()
    Else
      Return m_DataServer.IsDeviceDataSource()
    End If
  End Function

  '9.2014
  Public Sub TerminateGUI(ByVal aInvokeId As String) Implements IGUIObserver.TerminateGUI
    'clear call queues as first task
    Dim syncQueue As CDelegateSyncCallQueue = Me.m_SyncCallQueue
    ' Each queue field is nulled before Clear runs, so events raised while clearing see Nothing in
    ' DtmGUIEvent and are dropped.
    If Not syncQueue Is Nothing Then
      Me.m_SyncCallQueue = Nothing
      syncQueue.Clear()
    End If
    Dim asyncQueue As CDelegateAsyncCallQueue = Me.m_AsyncCallQueue
    If Not asyncQueue Is Nothing Then
      Me.m_AsyncCallQueue = Nothing
      asyncQueue.Clear()
    End If


    ' Captured before the data is unlocked and the observers are removed, because the server is
    ' told this value at the very end.
    Dim deviceDataSource As Boolean = Me.IsDeviceDataSource()
    Me.m_GuiControlState.UnlockData(Me.m_DataState)

    'release GUI properties
    Me.IGUIColleague_Mediator = Nothing
    ' Matches the conditional comm-lock registration in InitializeGUI; the lifecycle-lock
    ' registration below is removed every time.
    If (Me.m_DataServer.Communicator.IsFdtCommunication) Then
      Me.m_DataServer.DeregisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, Me)
    End If
    Me.m_DataServer.DeregisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock, Me)
    ' Release here returns 0 and does no cleanup of its own.
    Me.Release()
    'Signal GUI termination to remoting client.
    Me.m_DataServer.OnTerminateGUI(deviceDataSource, aInvokeId)
  End Sub

  ''' <summary>
  ''' Does nothing if no control exists. The flag tells the control whether the close came from the
  ''' action area, and the server closes the control by its InvokeId.
  ''' </summary>
  Private Sub CloseRequest(ByVal aCloseRequestedByActionArea As Boolean)
    Dim guiControl As IGUIControl = Me.m_GuiControlState.GuiControl
    If (guiControl Is Nothing) Then
      Exit Sub
    End If
    guiControl.CloseRequestedByActionArea = aCloseRequestedByActionArea
    m_DataServer.CloseActiveXControlRequest(guiControl.InvokeId)
  End Sub

  ''' <summary>
  ''' Both arguments are normalized, with null becoming empty and others trimmed, before the
  ''' function ids are compared.
  ''' </summary>
  Private Function OpenRequest(ByVal aFunctionId As System.String, ByVal aNodeId As String) As Boolean

    'Fix any empty parameters by ensuring empty values instead of NULL values.
    If aFunctionId Is Nothing Then
      aFunctionId = System.String.Empty
    Else
      aFunctionId = aFunctionId.Trim
    End If
    If aNodeId Is Nothing Then
      aNodeId = System.String.Empty
    Else
      aNodeId = aNodeId.Trim
    End If

    ' An empty id or the active function's id selects a node inside the current GUI; any other id
    ' asks the server to open another GUI. For example, " F1 " is trimmed to "F1" and matches an
    ' active "F1".
    If (aFunctionId.Length = 0 OrElse aFunctionId.Equals(m_GuiControlState.GuiControl.FunctionId)) Then
      'Request to open a node inside the active GUI.
      Dim guiControl As CDtmActiveXInterface = Me.m_GuiControlState.ActiveXInterface
      If (guiControl Is Nothing) Then
        Me.m_Tracer.ReportMessage("CDtmGui.OpenRequest: Request refused, because guiControl does not exist!", ITracer.RTSeverity.Warning)
        Return False
      End If
      ' Node selection must run on the control's own thread; a call from another thread is refused
      ' with False rather than marshaled.
      If (guiControl.InvokeRequired) Then
        Me.m_Tracer.ReportMessage("CDtmGui.OpenRequest: Request refused (InvokeRequired), because the caller is on a different thread than the one the control was created on!", ITracer.RTSeverity.Warning)
        Return False
      End If
      Return guiControl.SetGUISelectNode(aNodeId)
    Else
      'Request to open another GUI.
      Return m_DataServer.OpenActiveXControlRequest(aFunctionId, aNodeId)
    End If
  End Function

  ''' <summary>
  ''' Writes nothing when the device is the data source. Otherwise the control pushes its values,
  ''' the function is marked modified, value recording stops, and the data set is saved.
  ''' </summary>
  Private Sub DoApplyToDataSource()
    If (IsDeviceDataSource()) Then
      'Do not apply data to device.
      Exit Sub
    End If

    Dim activeXInterface As CDtmActiveXInterface = Me.m_GuiControlState.ActiveXInterface
    If (Not activeXInterface Is Nothing) Then
      activeXInterface.DoApplyToDataSource()
    End If
    Dim guiControl As IGUIControl = Me.m_GuiControlState.GuiControl
    If (Not guiControl Is Nothing) Then
      'Mark the active function as modified.
      m_DataServer.SetDataSetModified(guiControl.FunctionId)
      'Stop recording values
      m_Mirror.StopRecording(guiControl.InvokeId)
    End If

    'Save DTM data set.
    m_DataServer.DoSaveRequest()

    ' DataApplied later refreshes the GUI states and requests a properties update.
    DtmGUIEvent(GuiManEventType.DataApplied)
  End Sub

  ''' <summary>
  ''' Restores the values recorded for this control's InvokeId, then raises DataApplied so the GUI
  ''' shows the restored values.
  ''' </summary>
  Private Sub UndoChanges()
    'Undo Changes made in GUI.
    Dim guiControl As IGUIControl = m_GuiControlState.GuiControl
    If (Not guiControl Is Nothing) Then
      m_Mirror.RestoreRecorded(guiControl.InvokeId)
    End If
    DtmGUIEvent(GuiManEventType.DataApplied)
  End Sub

  ''' <summary>
  ''' True only when a connection is established and a transfer is active; a missing server or
  ''' communicator counts as False.
  ''' </summary>
  Private Function CommunicationIsInProgress() As Boolean
    'Check, if communication is established and communication in progress.
    If (m_DataServer Is Nothing) Then
      Return False
    End If
    Dim communicator As IGUICommunicator = m_DataServer.Communicator
    If (communicator Is Nothing) Then
      Return False
    End If
    Return (communicator.CommState = ConnectionStates.ConnectionEstablished) AndAlso _
      (communicator.CommunicationInProgressState = CommunicationInProgressStates.CommunicationInProgress)
  End Function

#End Region

#Region " Cyclic Refresh "

  ''' <summary>
  ''' Expects an Object array of {id, success, continued}. A wrong type, a short array or a failed
  ''' cast returns False, and the ByRef outputs may then be partly assigned.
  ''' </summary>
  Private Function GetCyclicRefreshParameters(ByVal aEventParameter As Object, ByRef aCyclicRefreshId As String, ByRef aSuccess As Boolean, ByRef aCyclicRefreshContinued As Boolean) As Boolean
    Try
      Dim eventParameters() As Object = aEventParameter
      aCyclicRefreshId = CStr(eventParameters(0))
      aSuccess = CBool(eventParameters(1))
      aCyclicRefreshContinued = CBool(eventParameters(2))
    Catch ex As Exception
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Expects an Object array of {invokeId, success}; any unpacking failure returns False.
  ''' </summary>
  Private Function GetDoneParameters(ByVal aEventParameter As Object, ByRef aInvokeId As String, ByRef aSuccess As Boolean) As Boolean
    Try
      Dim eventParameters() As Object = aEventParameter
      aInvokeId = CStr(eventParameters(0))
      aSuccess = CBool(eventParameters(1))
    Catch ex As Exception
      Return False
    End Try
    Return True
  End Function
  ''' <summary>
  ''' Expects an Object array of {invokeId, percent, cyclic}; the percent is narrowed with CShort,
  ''' so an out-of-range value fails here and returns False.
  ''' </summary>
  Private Function GetProcessProgressParameters(ByVal aEventParameter As Object, ByRef aInvokeId As String, ByRef aProcent As Short, ByRef aIsCyclic As Boolean) As Boolean
    Try
      Dim eventParameters() As Object = aEventParameter
      aInvokeId = CStr(eventParameters(0))
      aProcent = CShort(eventParameters(1))
      aIsCyclic = CBool(eventParameters(2))
    Catch ex As Exception
      Return False
    End Try
    Return True
  End Function

#End Region

#Region " GUI Events "

  ''' <summary>
  ''' Only event id 52 triggers a properties update request; every event, handled or not, reports
  ''' ergOk.
  ''' </summary>
  Protected Overrides Function IGUIColleague_UpdateGUI(ByVal aEventData As CGUIEventData) As CGUIEventData.eResult
    If (aEventData.EventId <> 52) Then
      Return CGUIEventData.eResult.ergOk
    End If
    Me.DtmGUIEvent(IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
    Return CGUIEventData.eResult.ergOk
  End Function


#End Region

#Region " DataManagerGUIEvent "


#Region " DtmGUISyncEvent "

  'Until November 07, 2008 there were only asynchronous calls.
  'Now we have to ensure that the following functions are executed synchronously:
  Private Delegate Function GUISyncEventDelegate(ByVal aEvent As IGUIObserver.GuiManEventType, ByVal aEventParameter As Object) As Object
  ''' <summary>
  ''' Works in two phases. GuiInitialize and GuiExit are handled even when the GUI is not
  ''' initialized; every other event is ignored until IsInitialized is True. The result is a Boolean
  ''' only for local init or exit and Nothing otherwise.
  ''' </summary>
  Protected Function DoDtmGUISyncEvent(ByVal aEvent As IGUIObserver.GuiManEventType, Optional ByVal aEventParameter As Object = Nothing) As Object
    Dim dtmGui As CDtmActiveXInterface = m_GuiControlState.ActiveXInterface
    Dim guiControl As IGUIControl = m_GuiControlState.GuiControl
    Select Case aEvent
      Case GuiManEventType.GuiInitialize
        ' Local and remote paths both initialize the control. Only the local path returns the
        ' result, because only InitializeGUI's synchronous call reads it.
        If (Not m_DataServer.IsRemote) Then
          m_GuiControlState.IsInitialized = dtmGui.InitGUIControl(m_DataServer)
          Return m_GuiControlState.IsInitialized
        Else
          m_GuiControlState.IsInitialized = dtmGui.InitGUIControl(m_DataServer)
          Return Nothing
        End If
      Case GuiManEventType.GuiExit
        ' A GuiExit carrying an InvokeId for a different control is traced and refused without
        ' exiting.
        If (aEventParameter IsNot Nothing) AndAlso (guiControl.InvokeId <> aEventParameter.ToString()) Then
          Me.m_Tracer.ReportMessage("CDtmGui.DoDtmGUISyncEvent GuiManEventType.GuiExit: Not matching InvokeID {" & aEventParameter.ToString() & "}", ITracer.RTSeverity.Error)
          Return False
        End If
        If (Not Me.m_DataServer.IsRemote) Then
          ' AllowFinalPrepareToRelease must come before ExitGUIControl; IsInitialized is cleared
          ' only when the exit succeeds.
          dtmGui.AllowFinalPrepareToRelease()
          If (dtmGui.ExitGUIControl()) Then
            Me.m_GuiControlState.IsInitialized = False
            Return True
          Else
            Return False
          End If
        Else
          'Application may Perform asynchronous calls at this point.
          'A Dialog may be open.
          dtmGui.AllowFinalPrepareToRelease()
          If (dtmGui.ExitGUIControl()) Then
            Me.m_GuiControlState.IsInitialized = False
          End If
          ' In the remote path the caller does not wait, so the exit result is not returned.
          Return Nothing
        End If
    End Select
    'All other Events are not considered, when GUI not initialized
    If Not Me.m_GuiControlState.IsInitialized Then
      Return Nothing
    End If
    Select Case aEvent
      Case GuiManEventType.GuiEnable
        dtmGui.GuiEnable()

      Case GuiManEventType.GuiDisable
        dtmGui.GuiDisable()

      Case GuiManEventType.GuiLock
        dtmGui.GuiLock()

      Case GuiManEventType.GuiUnLock
        'This event occurrs if the device finsihes configuration in 
        'the configuring state and does not upload its data.

      Case GuiManEventType.ForeignUnlock
        'OnlineForeignLocked --> Online
        Dim question As String = m_DataServer.GetLanguageText("Dtm.Dialog.LockAfterForeignUnlock")
        Dim env As IGUIAppEnvironment = m_Mirror.Environment
        Dim response As System.Windows.Forms.DialogResult = _
           env.DisplayMessage(question, System.String.Empty, Windows.Forms.MessageBoxButtons.YesNo, _
           Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1)
        If (response = DialogResult.Yes) Then
          Me.DtmGUIEvent(GuiManEventType.LockDataRequest)
        End If

      Case GuiManEventType.LockDataRequest
        ' The control is unlocked first; if taking the data lock fails, a GuiLock event puts it
        ' back into the locked state.
        dtmGui.GuiUnLock()
        If (Not Me.m_GuiControlState.LockData(Me.m_DataState)) Then
          'Lock data result was negative.
          Me.DtmGUIEvent(GuiManEventType.GuiLock)
        End If

      Case GuiManEventType.ContextChanged, GuiManEventType.DataApplied
        ' States are pushed synchronously here, while the properties refresh goes through
        ' DtmGUIEvent and may be queued and deduplicated.
        Me.UpdateGUIStates()
        Me.DtmGUIEvent(GuiManEventType.PropertiesUpdateRequested)

      Case GuiManEventType.GuiClose
        ' The control is prepared for release before the server is asked to close it by InvokeId.
        dtmGui.AllowFinalPrepareToRelease()
        m_DataServer.CloseActiveXControlRequest(guiControl.InvokeId)

      Case GuiManEventType.GuiValidate
        dtmGui.ValidateGUIControl()

      Case GuiManEventType.CommandChanged
        'Aus FDT 1.2 Optimierungskonzept entnommen, um Parameter freizugeben

      Case GuiManEventType.GuiCyclicRefresh
        'Notify cyclic refresh end.
        Dim cyclicRefreshId As String = System.String.Empty
        Dim success As Boolean = False
        Dim cyclicRefreshContinued As Boolean = False
        ' The refresh end is forwarded only when the parameters unpack and the control accepts the
        ' id as one of its own cyclic refreshes.
        If Me.GetCyclicRefreshParameters(aEventParameter, cyclicRefreshId, success, cyclicRefreshContinued) Then
          If (dtmGui.IsValidCyclicRefreshId(cyclicRefreshId)) Then
            dtmGui.GuiCyclicRefresh(cyclicRefreshContinued, cyclicRefreshId)
          End If
        End If

      Case GuiManEventType.GuiStatusChanged

      Case GuiManEventType.DoWriteParameter
        'Get Data sets to download
        dtmGui.UpdateGUIControl(True)

      Case GuiManEventType.DoneReadNodeParameter
        Dim invokeId As String = System.String.Empty
        Dim success As Boolean = False
        ' The success flag is unpacked but not used. Only ids that start with the control's
        ' InvokeId are forwarded: with control "G1", "G1-r" is handled and "G2-r" is ignored.
        If Me.GetDoneParameters(aEventParameter, invokeId, success) Then
          If (invokeId.StartsWith(guiControl.InvokeId)) Then
            If (Not dtmGui.SetGUIDoneReadNodeParameter(invokeId)) Then
              Me.m_Tracer.ReportMessage("CDtmGui.DtmGUISyncEvent; Case IGUIObserver.GuiManEventType.DoneReadNodeParameter: SetGUIDoneReadNodeParameter returned False ", ITracer.RTSeverity.Warning)
            End If
          End If
        End If

      Case GuiManEventType.DoneWriteNodeParameter
        Dim invokeId As String = System.String.Empty
        Dim success As Boolean = False
        ' Uses the same prefix rule as the read case; a refusal by the control is only traced.
        If Me.GetDoneParameters(aEventParameter, invokeId, success) Then
          If (invokeId.StartsWith(guiControl.InvokeId)) Then
            If (Not dtmGui.SetGUIDoneWriteNodeParameter(invokeId)) Then
              Me.m_Tracer.ReportMessage("CDtmGui.DtmGUISyncEvent; Case IGUIObserver.GuiManEventType.DoneWriteNodeParameter: SetGUIDoneWriteNodeParameter returned False ", ITracer.RTSeverity.Warning)
            End If
          End If
        End If

      Case GuiManEventType.DoWriteNodeParameter
        'Confirm write parameter request to GUI.
        dtmGui.SetGUIDoWriteParameter()

      Case GuiManEventType.DoneWriteParameter
        Dim invokeId As String = System.String.Empty
        Dim success As Boolean = False
        ' Unlike the read and write-node cases, a non-matching id still notifies the control, with
        ' an empty id.
        If Me.GetDoneParameters(aEventParameter, invokeId, success) Then
          If (invokeId.StartsWith(guiControl.InvokeId)) Then
            If (Not dtmGui.SetGUIDoneWriteParameter(invokeId)) Then
              Me.m_Tracer.ReportMessage("CDtmGui.DtmGUISyncEvent; Case IGUIObserver.GuiManEventType.DoneWriteParameter: SetGUIDoneWriteParameter returned False ", ITracer.RTSeverity.Warning)
            End If
          Else
            dtmGui.SetGUIDoneWriteParameter(System.String.Empty)
          End If
        End If

      Case GuiManEventType.CommunicationInProgress
        'Set communication in progress state.
        Dim communicationInProgress As Boolean
        ' A Boolean parameter is used as given; without one (as when UpdateGUIStates calls) the
        ' state is queried from the communicator.
        If (aEventParameter IsNot Nothing) AndAlso (TypeOf aEventParameter Is Boolean) Then
          'CommunicationInProgress status supplied.
          communicationInProgress = CBool(aEventParameter)
        Else
          'CommunicationInProgress status has to be retrieved.
          communicationInProgress = CommunicationIsInProgress()
        End If
        If (communicationInProgress) Then
          dtmGui.SetGUICommunicationInProgressState(CommunicationInProgressStates.CommunicationInProgress)
        Else
          dtmGui.SetGUICommunicationInProgressState(CommunicationInProgressStates.CommunicationNotInProgress)
        End If

      Case GuiManEventType.CommunicationStateChanged
        Dim isFDTCommunication As Boolean = m_DataServer.Communicator.IsFdtCommunication
        dtmGui.SetGUICommunication(isFDTCommunication)
        ' Observer registration changes only when a Boolean parameter is present, so the
        ' parameterless call from UpdateGUIStates leaves registrations alone.
        If (Not aEventParameter Is Nothing) AndAlso (TypeOf aEventParameter Is Boolean) Then
          'Update only, when coming from DtmGUIEvent()
          If (isFDTCommunication) Then
            m_DataServer.RegisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, Me)
          Else
            m_DataServer.DeregisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, Me)
          End If
        End If
        ' Without FDT communication, the in-progress indicator is always forced off.
        If (Not isFDTCommunication) Then
          dtmGui.SetGUICommunicationInProgressState(CommunicationInProgressStates.CommunicationNotInProgress)
        End If

      Case GuiManEventType.ConnectionStateChanged
        Dim connectionState As ConnectionStates = m_DataServer.Communicator.CommState
        dtmGui.SetGUIConnenctionState(connectionState)

      Case GuiManEventType.DataSourceStateChanged
        dtmGui.SetGUIDataSourceState(Me.GetDataSourceState())

      Case GuiManEventType.UserLevelChanged

      Case GuiManEventType.InstanceDataSetStateChanged
        dtmGui.SetGUIInstanceDataSetState(m_DataState.InstanceDataSetState)

      Case GuiManEventType.DeviceDiagnosisChanged
        dtmGui.SetGUIDeviceDiagnosisState(Me.GetDeviceDiagnosisState())

      Case GuiManEventType.UserLevelRoleChanged
        If dtmGui Is Nothing Then Return Nothing
        ' Expects an Integer array of {role, level}, as built by UpdateGUIStates; a different
        ' shape throws here.
        Dim userSettings As Integer() = CType(aEventParameter, Integer())
        Dim userRole As UserRoleStates = CType(userSettings(0), UserRoleStates)
        Dim userLevel As Integer = userSettings(1)
        dtmGui.SetGUIUserLevel(userRole, userLevel)

      Case GuiManEventType.ProcessProgressChanged
        Dim invokeId As String = System.String.Empty
        ' The -1 default is never passed on, because the call below runs only when unpacking
        ' succeeds.
        Dim procent As Short = -1
        Dim iscyclic As Boolean = False
        If Me.GetProcessProgressParameters(aEventParameter, invokeId, procent, iscyclic) Then
          dtmGui.SetGUIProcessProgress(invokeId, procent, iscyclic)
        End If

      Case GuiManEventType.LanguageChanged
        ' The parameter must hold an Int32 culture identifier.
        Dim cultureInfo As Integer = CType(aEventParameter, Int32)
        dtmGui.SetLanguage(cultureInfo)

      Case GuiManEventType.ExecActionUpdateGUI
        Dim params() As Object = CType(aEventParameter, Object())
        ' Only the second array element, the button, is used; the first is ignored.
        Dim button As ActionAreaButton = CType(params(1), ActionAreaButton)

        Me.ActionUpdateGUI(button)

      Case GuiManEventType.PropertiesUpdateRequested
        dtmGui.UpdateGUIControl(True)

      Case GuiManEventType.UpdateGUI
        Me.UpdateGUIStates()

      Case GuiManEventType.NodeSelected
        ' Expects "FunctionId:NodeId". "F1:N5" with active function F1 selects N5, while "F2:N5"
        ' and "F1:" are ignored; anything after a second colon is dropped.
        If (TypeOf aEventParameter Is String) Then
          Dim strSelectedNode As String = CStr(aEventParameter)
          Dim parts() As String = strSelectedNode.Split(":"c)
          If parts.Length >= 2 AndAlso String.Compare(guiControl.FunctionId, parts(0)) = 0 AndAlso parts(1) <> "" Then
            dtmGui.SetGUISelectNode(parts(1))
          End If
        End If
    End Select
    Return Nothing
  End Function


#End Region


#Region " PreEvent Handler "


  ''' <summary>
  ''' An empty hook that runs before an event is queued or dispatched; it must stay free of real
  ''' work.
  ''' </summary>
  Private Sub PreDtmGUIEvent(ByVal aEvent As IGUIObserver.GuiManEventType, Optional ByVal aEventParameter As Object = Nothing)
    'Receive notifications from the calling business instance, before the events are queued into the remoting mechanism.
    'Do not perform any real work at this point.
  End Sub

#End Region

#Region " DtmGUISyncEvent "


  '9.2014
  Private Sub DtmGUIEvent(ByVal aEvent As IGUIObserver.GuiManEventType, Optional ByVal aEventParameter As Object = Nothing)

    ' A null queue means TerminateGUI has already run, so the event is dropped.
    If Me.m_AsyncCallQueue Is Nothing Then
      Return
    End If

    ' GuiInitialize sets the flag before the gate so it can pass. GuiExit always passes, and every
    ' other event is dropped until initialization.
    If (aEvent = IGUIObserver.GuiManEventType.GuiInitialize) Then
      m_GuiControlState.IsInitialized = True
    End If
    If (aEvent <> IGUIObserver.GuiManEventType.GuiExit) AndAlso _
       (m_GuiControlState.IsInitialized = False) Then
      Return
    End If

    'Notify preliminary event recognition to selected recipients.
    Me.PreDtmGUIEvent(aEvent, aEventParameter)

    'Determine event based on GUI state.
    If (Me.m_DtmGuiEvents.ForcedAsyncRequired(aEvent) OrElse Me.m_AsyncCallQueue.MarshalRequired()) Then
      'ASynchronous event
      Static delegateListener As New GUISyncEventDelegate(AddressOf DoDtmGUISyncEvent)
      ' The delegate is Static, so every call passes the same instance; that lets EventIsQueued
      ' recognize an identical pending request.
      Dim params1() As Object = New Object() {aEvent, aEventParameter}
      ' Repeated properties updates are merged: an identical queued request means this one is
      ' dropped. Otherwise the request is queued with latency 50, and the latency is reset to 0
      ' right after.
      If (aEvent = IGUIObserver.GuiManEventType.PropertiesUpdateRequested) Then
        If Me.m_AsyncCallQueue.EventIsQueued(delegateListener, params1) Then
          Return
        Else
          Me.m_AsyncCallQueue.QueueLatency = 50
        End If
      End If

      Me.m_AsyncCallQueue.QueueSubDelegate(delegateListener, params1)
      Me.m_AsyncCallQueue.QueueLatency = 0
    Else
      'Synchrone event.
      If (Me.m_AsyncCallQueue IsNot Nothing) Then
        ' Events queued earlier are flushed first, so a direct call never overtakes them.
        Me.m_AsyncCallQueue.Flush()
        DoDtmGUISyncEvent(aEvent, aEventParameter)
      End If

    End If

  End Sub

  '9.2014
  Private Function DtmSyncGUIEvent(ByVal aEvent As IGUIObserver.GuiManEventType, ByVal aEventParameter As Object) As Object
    'Notify events triggered by GUI environment.
    'Wait for feedback.

    If (Me.m_SyncCallQueue Is Nothing OrElse Me.m_AsyncCallQueue Is Nothing) Then Return Nothing

    ' When marshaling is needed, earlier asynchronous events are flushed in sync, and then this
    ' event runs on the control's thread and the caller waits for its result.
    If Me.m_DtmGuiEvents.ForcedAsyncRequired(aEvent) OrElse Me.m_SyncCallQueue.MarshalRequired Then
      'Determine, if event has to be handled asynchronously due to the current GUI state.

      'Trigger all asynchronous events, that have occured before.
      Me.m_AsyncCallQueue.FlushSynchronized()
      'Issue current event, that explicitly requires synchronized execution.
      Static delegateListener As New GUISyncEventDelegate(AddressOf DoDtmGUISyncEvent)
      Return Me.m_SyncCallQueue.InvokeSynchronizeThread(delegateListener, New Object() {aEvent, aEventParameter})
    Else
      'Trigger all asynchronous events, that have occurred before.
      Me.m_AsyncCallQueue.Flush()
      ' On the control's thread, pending events are flushed and the event runs inline, returning
      ' DoDtmGUISyncEvent's result.
      Return DoDtmGUISyncEvent(aEvent, aEventParameter)
    End If
  End Function

#End Region


  '9.2014
  Public Function InitializeGUI() As Boolean
    ' The remote path does not wait and checks no result. The local path needs a Boolean True back
    ' and otherwise returns False before locking or registering anything.
    If (Me.m_DataServer.IsRemote) Then
      Me.m_Tracer.ReportMessage("CDtmGui.InitializeGUI: IsRemote=True", ITracer.RTSeverity.Info)
      Me.DtmGUIEvent(IGUIObserver.GuiManEventType.GuiInitialize)
    Else
      Me.m_Tracer.ReportMessage("CDtmGui.InitializeGUI: IsRemote=False", ITracer.RTSeverity.Info)
      Dim result As Object = Me.DtmSyncGUIEvent(IGUIObserver.GuiManEventType.GuiInitialize, Nothing)
      If (result Is Nothing) Then
        Return False
      Else
        If (Not DirectCast(result, Boolean)) Then Return False
      End If
    End If

    'Initialize GUI lock status.
    If (Not m_GuiControlState.LockData(m_DataState)) Then
      'Lock data result was negative.
      DtmGUIEvent(GuiManEventType.GuiLock)
    End If

    'Update initial GUI state
    Me.DtmGUIEvent(GuiManEventType.UpdateGUI)
    'Register observation event delegate.
    If (m_DataServer.Communicator.IsFdtCommunication) Then
      m_DataServer.RegisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, Me)
    End If

    ' Once the GUI is set up, success depends only on registering the lifecycle-lock observer.
    If (m_DataServer.RegisterGuiObserver(IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock, Me) = False) Then
      Return False
    Else
      Return True
    End If
  End Function


  ''' <summary>
  ''' The InvokeId is passed so the GuiExit check matches this control. The remote path always
  ''' reports True, while the local one returns the exit result and treats Nothing as False.
  ''' </summary>
  Public Function ExitGUI() As Boolean
    'Asure that GUI is in a consistant state by synchronous calls.
    If (Me.m_DataServer.IsRemote) Then
      Me.DtmGUIEvent(GuiManEventType.GuiExit, m_GuiControlState.GuiControl.InvokeId)
      Return True
    Else
      Dim result As Object = Me.DtmSyncGUIEvent(GuiManEventType.GuiExit, m_GuiControlState.GuiControl.InvokeId)
      If (result Is Nothing) Then
        Return False
      Else
        Return DirectCast(result, Boolean)
      End If
    End If

  End Function


  '9.2014
  Public Sub UpdateGUIStates() Implements IGUIObserver.UpdateGUIStates
    'Notify state updates to GUI.
    'Set operation modes
    Dim userRole As UserRoleStates
    Dim userLevel As Integer


    ' Calls DoDtmGUISyncEvent directly, bypassing both queues, so it runs on the caller's thread
    ' in this order; each call is ignored while the GUI is not initialized.
    Me.DoDtmGUISyncEvent(GuiManEventType.ConnectionStateChanged)
    Me.DoDtmGUISyncEvent(GuiManEventType.CommunicationInProgress)
    Me.DoDtmGUISyncEvent(GuiManEventType.DataSourceStateChanged)
    Me.DoDtmGUISyncEvent(GuiManEventType.InstanceDataSetStateChanged)
    ' Sent without a parameter, so observer registrations stay as they are.
    Me.DoDtmGUISyncEvent(GuiManEventType.CommunicationStateChanged)
    Me.DoDtmGUISyncEvent(GuiManEventType.DeviceDiagnosisChanged)
    'Retrieve current User role and level in a state full manner.
    userRole = m_Mirror.UserRole
    userLevel = m_Mirror.UserLevel
    'Communicate user state to GUI.
    Me.DoDtmGUISyncEvent(GuiManEventType.UserLevelRoleChanged, New Integer() {userRole, userLevel})

  End Sub

#End Region

#Region " DtmGUI Interface "
  '9.2014
  Public Function IsDatasetDataSource(ByVal aDataSourceState As DataSourceStates) As Boolean
    ' True for the offline and synchronized states; the online states and any value not listed
    ' fall to False.
    Select Case aDataSourceState
      Case DataSourceStates.OfflineFdtInstance, DataSourceStates.OfflineFdtInstanceForeignLocked, _
        DataSourceStates.SynchronizedFreeInstanceDataSet, DataSourceStates.OfflineFunctionInstance, _
        DataSourceStates.OfflineFunctionInstanceForeignLocked, DataSourceStates.SynchronizedForeignLockedInstanceDataSet
        Return True
      Case Else '.OnlineFDTInstance, .OnlineFDTInstanceOnlineForeignLocked
        Return False
    End Select
  End Function
  '9.2014
  Public Sub ActionUpdateGUI(ByVal aActionAreaButton As ActionAreaButton)
    Me.m_Tracer.ReportMessage("CDtmDataModel.ActionUpdateGUI", ITracer.RTSeverity.Info)

    Select Case aActionAreaButton
      ' Close is requested only when the apply request returns True, so a cancelled prompt keeps
      ' the window open. Plain Apply and plain Discard never close.
      Case ActionAreaButton.closeDiscard, ActionAreaButton.closeApply
        'From FDT Specification 1.2:
        'The actual DTM transfers the displayed parameter values to the device by the use 
        'of one of both buttons "Apply" or "Close / Apply" (will close the DTM Config View). 
        'All already validated values will be transferred. 
        'The actual DTM sets the selected node parameter tag to the selected node parameter tag value
        'in the NodeParameter structure if the "Close / Apply" button was pressed and the 
        'FDT Main asks by the corresponding event  (reference 6.3.2.13 GuiMinimize or
        'reference 6.3.2.12 GuiClose).
        If (Me.ApplyToDataSourceRequest(aActionAreaButton) = True) Then
          ' True tells the control that the close came from the action area.
          Me.CloseRequest(True)
        End If

      Case ActionAreaButton.apply, ActionAreaButton.discard
        Me.ApplyToDataSourceRequest(aActionAreaButton)
    End Select

  End Sub
  '9.2014
  Public Function OpenDTMFunctionNode(ByVal aFunctionId As System.String, ByVal aNodeId As String) As Boolean
    'Invoke open node request to the control passing the node id. 

    Return Me.OpenRequest(aFunctionId, aNodeId)
  End Function

  ''' <summary>
  ''' True means the action may go on, or the window may close; False is returned only for Cancel or
  ''' any other unhandled answer.
  ''' </summary>
  Public Function ApplyToDataSourceRequest(ByVal aActionAreaButton As ActionAreaButton) As Boolean
    'Notified from ActionUpdateGUI()


    Dim guiControl As IGUIControl = Me.m_GuiControlState.GuiControl
    ' No control means there is nothing to apply, which counts as success.
    If (guiControl Is Nothing) Then
      Return True
    End If

    ' Validation is requested as an event and may be queued, so it may not finish before the data
    ' set state is read below.
    Me.DtmGUIEvent(GuiManEventType.GuiValidate)

    ' A foreign lock returns success without applying or prompting.
    If (Me.m_DataState.IsForeignLocked) Then
      'Online GUI allows no apply to data source, 
      'if the device is locked by another device DTM.
      Return True
    End If

    Dim env As IGUIAppEnvironment = Me.m_Mirror.Environment
    Dim dataSet As ParameterState = guiControl.GetGUIDataSetState
    ' Valid is tested as a flag bit, so other bits in the state do not affect it.
    Dim validSet As Boolean = (dataSet And ParameterState.Valid) > 0
    Dim rgi As IGUINavigationNode = Me.m_Mirror.GetRootGroupOfFunction(guiControl.FunctionId)
    Dim modified As Boolean = rgi.IsModified

    Dim answer As DialogResult = DialogResult.None

    Select Case aActionAreaButton

      ' Apply buttons skip the prompt here and leave the answer at None for the check below.
      Case ActionAreaButton.apply, ActionAreaButton.closeApply

      ' For discard buttons, unmodified data or a device data source gives Ignore. Otherwise the
      ' user is asked; valid data defaults to the first button and invalid data to the second.
      Case Else
        'Make choice for data set values to be applied to datasource.
        If (Not modified) Then
          'Nothing to apply.
          answer = DialogResult.Ignore
        ElseIf (Me.IsDeviceDataSource()) Then
          'We cannot do anything to our device.
          answer = DialogResult.Ignore
        Else
          'The dominant answer is triggered by validity of data values.
          If (validSet) Then
            answer = env.DisplayMessage(m_DataServer.GetLanguageText("GuiMsgApplyToDataSource"), Nothing, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing, Nothing)
          Else
            answer = env.DisplayMessage(m_DataServer.GetLanguageText("GuiMsgApplyInvalidToDataSource"), Nothing, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing, Nothing)
          End If
        End If

    End Select
    ' Only the apply path reaches here. Modified invalid data gets an OK/Cancel prompt, and
    ' everything else is applied as if Yes.
    If (answer = DialogResult.None) Then
      If (modified And Not validSet) Then
        answer = env.DisplayMessage(m_DataServer.GetLanguageText("GuiMsgInvalidApplyToDataSource"), Nothing, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, Nothing, Nothing)
      Else
        answer = DialogResult.Yes
      End If
    End If
    ' For example, closeApply with modified invalid data shows OK/Cancel: OK applies and returns
    ' True, and Cancel returns False.
    Select Case answer
      Case DialogResult.Ignore
        'Leave the GUI as it is.
        Return True
      Case DialogResult.OK, DialogResult.Yes
        DoApplyToDataSource()
        Return True
      Case DialogResult.No
        UndoChanges()
        Return True
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Reads the control through the state holder, so it needs an existing GUI control.
  ''' </summary>
  Public ReadOnly Property InvokeId() As String
    Get
      'Identify the GUI window.
      Return m_GuiControlState.GuiControl.InvokeId
    End Get
  End Property
  Public ReadOnly Property FunctionId() As String
    Get
      'Return Function Id.
      Return m_GuiControlState.GuiControl.FunctionId
    End Get
  End Property


#End Region


#Region " Assembly Resolver "

  ''' <summary>
  ''' Resolution is delegated to CPrivateFunction, relative to the environment's application path.
  ''' </summary>
  Public Function AssemblyResolve(ByVal astrAssemblyString As String) As System.Reflection.Assembly   'Called on GUI LoadLibrary request

    Dim pf As New CPrivateFunction

    Return pf.AssemblyResolve(m_Mirror.Environment.ApplicationPath, astrAssemblyString)

  End Function

#End Region


#Region " Observer "

  ''' <summary>
  ''' Always returns True, even when DtmGUIEvent drops the event because the GUI is terminated or
  ''' not yet initialized.
  ''' </summary>
  Public Function GUIEvent(ByVal aEvent As IGUIObserver.GuiManEventType, Optional ByVal aEventParameter As Object = Nothing) As Boolean Implements IGUIObserver.GUIEvent


    'Notify device DTM status change.
    Me.DtmGUIEvent(aEvent, aEventParameter)

    Return True
  End Function

#End Region

#Region "Release "

  ''' <summary>
  ''' Always returns 0 and releases nothing; TerminateGUI calls it before it signals the server.
  ''' </summary>
  Public Function Release() As Integer Implements IGUIObserver.Release

    Return 0
  End Function


#End Region

End Class
