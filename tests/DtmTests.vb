Imports Xunit
Imports DtmMainLib.GUI
Imports MIDETRA.DTM.FDT.Runtime
Imports MIDETRA.DTM.GUI.Interface

''' <summary>Jobs J1-J5: start, About, registration, GUI life cycle and state display.</summary>
Public Class DtmTests
  ''' <summary>
  ''' Each Host builds its own DTM from the ProgId and gives it a new Object as RTContext. Host.Open
  ''' creates the GUI control and docks it in a shown form, then calls Init and pumps messages; it
  ''' throws if Init returns False.
  ''' </summary>
  <Fact>
  Public Sub J1_StartCreatesDtmAndOpensItsGuiControl()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Assert.IsType(Of PrFunc_pa45d601.CDTMPassword)(control.FunctionControl)
      ' CallByName reads AssemblyName late-bound, so the property need not be declared on the
      ' interface type; StartsWith leaves the rest of the full name unchecked.
      Assert.StartsWith("pa45d601_1_00, Version=1.0.0.0", CStr(CallByName(control, "AssemblyName", CallType.Get)))
    End Using
  End Sub

  <Fact>
  Public Sub J2_AboutShowsTheVersionOnlyWithRuntimeContext()
    Using host As New Host()
      ' MessageBoxText runs the action while a 100 ms timer looks for an open form with a private
      ' msgbox_text field, copies that text and closes the form with OK; the version appears
      ' because Host gave the DTM a runtime context.
      Assert.Equal("Developer DTM Version: 1.0.0.0", Host.MessageBoxText(Sub() host.Dtm.AboutDialog()))
      host.Dtm.RTContext = Nothing
      ' With RTContext cleared the text keeps its prefix but stops right after the colon and
      ' space.
      Assert.Equal("Developer DTM Version: ", Host.MessageBoxText(Sub() host.Dtm.AboutDialog()))
    End Using
  End Sub

  <Fact>
  Public Sub J3_RegistrationRecordsTheControlForTheProxyProtocol()
    Dim name As String = GetType(pa45d601_1_00.CDtmGUIControl).AssemblyQualifiedName
    FrameHost.FrameHost.Main(New String() {"--register"})
    ' Registered() maps the control's assembly-qualified name to its protocol; after --unregister
    ' the key itself must be gone, not just mapped to another value.
    Assert.Equal("Proxy", CRTRegisterServices.Registered()(name))
    FrameHost.FrameHost.Main(New String() {"--unregister"})
    Assert.False(CRTRegisterServices.Registered().ContainsKey(name))
  End Sub

  <Fact>
  Public Sub J4_OpeningRegistersTheGuiAndClosingTerminatesIt()
    Using host As New Host()
      Dim terminated As String = Nothing
      ' The handler keeps only the invoke id; the data source argument is ignored.
      AddHandler host.Dtm.GuiTerminated, Sub(invokeId, deviceDataSource) terminated = invokeId
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Dim gui As IGUIObserver = control.Presentation
      ' Opening must add the same observer under both controlling contexts, and closing must
      ' remove it from both.
      Assert.True(host.Dtm.IsObserver(IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock, gui))
      Assert.True(host.Dtm.IsObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, gui))
      Assert.False(control.Locked)
      Assert.True(control.CloseGUI())
      Assert.False(host.Dtm.IsObserver(IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock, gui))
      Assert.False(host.Dtm.IsObserver(IGUIObserver.eControlingContext.ebcFdt10CommLock, gui))
      Assert.Equal(control.InvokeId, terminated)
      ' After the termination the GUI takes no more events.
      Assert.True(gui.GUIEvent(IGUIObserver.GuiManEventType.GuiDisable))
      ' GUIEvent still returns True for the disable, yet the control stays enabled, so a
      ' terminated GUI accepts events and drops them.
      Assert.True(control.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J4_ForeignLockedDataLocksTheGui()
    Using host As New Host()
      ' The lock is set before Open, so the control must pick it up during Init rather than from a
      ' later event.
      host.Dtm.SetForeignLock(True)
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Assert.True(control.Locked)
      Assert.Equal(DataSourceStates.OfflineFdtInstanceForeignLocked, control.DataSourceState)
      ' A locked GUI takes no edits.
      Assert.False(Host.Find(Of TextBox)(control.FunctionControl, "tbx_ServicePassword").Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J5_StatesFollowTheConnection()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Assert.Equal(ConnectionStates.NotConnected, control.ConnectionState)
      Assert.Equal(DataSourceStates.OfflineFdtInstance, control.DataSourceState)
      Assert.Equal(DeviceDiagnosisStates.NotAvailable, control.DeviceDiagnosisState)
      Assert.Equal(UserRoleStates.Maintenance, control.UserRole)
      Assert.Equal(2, control.UserLevel)
      host.Dtm.Connect()
      Assert.Equal(ConnectionStates.ConnectionEstablished, control.ConnectionState)
      Assert.Equal(DataSourceStates.OnlineFdtInstance, control.DataSourceState)
      Assert.Equal(DeviceDiagnosisStates.OK, control.DeviceDiagnosisState)
      ' StatusLine is looked up in the control's direct Controls collection, so it must be a
      ' direct child whose text contains the state's name.
      Assert.Contains("ConnectionEstablished", control.Controls("StatusLine").Text)
      host.Dtm.SetCommunicationInProgress(True)
      Assert.Equal(CommunicationInProgressStates.CommunicationInProgress, control.CommunicationInProgressState)
      host.Dtm.Disconnect()
      Assert.Equal(DataSourceStates.OfflineFdtInstance, control.DataSourceState)
    End Using
  End Sub

  ''' <summary>
  ''' Each row pairs a raw DeviceState code with the diagnosis state the control must show; the "2"
  ''' row expects 0, the enumeration's zero value.
  ''' </summary>
  <Theory>
  <InlineData("0", DeviceDiagnosisStates.CheckModeActive)>
  <InlineData("1", DeviceDiagnosisStates.IDNotPossible)>
  <InlineData("4", DeviceDiagnosisStates.Failure)>
  <InlineData("7", DeviceDiagnosisStates.Warning)>
  <InlineData("255", DeviceDiagnosisStates.NotYetCompared)>
  <InlineData("2", 0)>
  Public Sub J5_DeviceStateCodesMapToDiagnosisStates(ByVal aCode As String, ByVal aState As DeviceDiagnosisStates)
    ' Host(True) connects in its constructor, so the code written next is on the device before
    ' Init reads the states.
    Using host As New Host(True)
      host.Dtm.Device.Write("DeviceState", aCode)
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Assert.Equal(aState, control.DeviceDiagnosisState)
    End Using
  End Sub
End Class
