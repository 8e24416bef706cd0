Imports Xunit
Imports DtmMainLib.GUI
Imports MIDETRA.DTM.GUI.Interface

''' <summary>Jobs J6-J9: action area, events from the DTM and the frame, navigation, assembly resolving.</summary>
Public Class GuiTests
  ''' <summary>
  ''' Cancelling every Validating event of the password box makes each validation of the function
  ''' control report invalid data, which the action buttons then have to handle.
  ''' </summary>
  Private Shared Sub MakeInvalid(ByVal aControl As CJaldetoActiveXInterface)
    Dim entry As Control = aControl.FunctionControl.Controls.Find("tbx_ServicePassword", True)(0)
    AddHandler entry.Validating, Sub(sender, e) e.Cancel = True
  End Sub

  <Fact>
  Public Sub J6_CancelAsksAndNoRestoresTheRecordedValues()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      ' The item is changed after Open, so it differs from the value recorded when the GUI opened;
      ' answering No restores that recorded "0".
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      ' FrameDialog dequeues one answer per prompt and answers OK once the queue is empty.
      host.Answers.Enqueue(DialogResult.No)
      ' Click waits until the button is enabled, clicks it, then waits until it is enabled again,
      ' each wait giving up after five seconds.
      Host.Click(control, "btnCancel")
      Assert.Equal({"Apply the changed values to the data set?"}, host.Messages)
      Assert.Equal("0", host.Dtm.Items("ACCESS_LEVEL").Value)
      ' CloseRequested is raised exactly once, with this control's invoke id; the Discard test
      ' below expects no entry at all.
      Assert.Equal({control.InvokeId}, host.Closed)
    End Using
  End Sub

  <Fact>
  Public Sub J6_DiscardAsksAndNoRestoresButKeepsTheWindow()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      host.Answers.Enqueue(DialogResult.No)
      Host.Click(control, "btnDiscard")
      Assert.Equal({"Apply the changed values to the data set?"}, host.Messages)
      Assert.Equal("0", host.Dtm.Items("ACCESS_LEVEL").Value)
      Assert.Empty(host.Closed)
    End Using
  End Sub

  <Fact>
  Public Sub J6_CancelledPromptKeepsTheWindowAndTheValues()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      ' Cancel in the prompt aborts the whole action: the change stays and no close is requested.
      host.Answers.Enqueue(DialogResult.Cancel)
      Host.Click(control, "btnCancel")
      Assert.Equal("1", host.Dtm.Items("ACCESS_LEVEL").Value)
      Assert.Empty(host.Closed)
    End Using
  End Sub

  <Fact>
  Public Sub J6_OkAppliesSavesAndCloses()
    Using host As New Host()
      ' GetTempFileName creates an empty file and returns its unique path, which serves as the
      ' store for the data set.
      host.Dtm.DataSetPath = IO.Path.GetTempFileName()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      Host.Click(control, "btnOK")
      ' With valid data OK shows no prompt at all, and the state becomes Stored.
      Assert.Empty(host.Messages)
      Assert.Equal(InstanceDataSetStates.Stored, control.InstanceDataSetState)
      Assert.Equal({control.InvokeId}, host.Closed)
      ' The saved value is what a new instance of the DTM loads.
      Using other As New Host()
        other.Dtm.DataSetPath = host.Dtm.DataSetPath
        ' The second Host creates a second DTM from the same ProgId, so this load reads the file
        ' and not the first instance's memory.
        other.Dtm.LoadDataSet()
        Assert.Equal("1", other.Dtm.Items("ACCESS_LEVEL").Value)
      End Using
      ' Applied values are the new baseline: Cancel now asks nothing.
      Host.Click(control, "btnCancel")
      Assert.Empty(host.Messages)
    End Using
  End Sub

  <Fact>
  Public Sub J6_InvalidDataIsAppliedOnlyAfterConfirmation()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      MakeInvalid(control)
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      ' Cancel to the invalid-data prompt leaves the data set Allocated, that is not applied.
      host.Answers.Enqueue(DialogResult.Cancel)
      Host.Click(control, "btnApply")
      Assert.Equal({"Some values are not valid. Apply them anyway?"}, host.Messages)
      Assert.Equal(InstanceDataSetStates.Allocated, control.InstanceDataSetState)
      host.Answers.Enqueue(DialogResult.No)
      Host.Click(control, "btnCancel")
      ' Messages(1) is the second prompt: Cancel words its question differently when the changed
      ' values are invalid, and No then restores "0".
      Assert.Equal("Some changed values are not valid. Apply them to the data set anyway?", host.Messages(1))
      Assert.Equal("0", host.Dtm.Items("ACCESS_LEVEL").Value)
    End Using
  End Sub

  <Fact>
  Public Sub J6_ForeignLockedOrOnlineDataClosesWithoutAsking()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      host.Dtm.SetForeignLock(True)
      ' With a foreign lock Cancel closes without a prompt; the second click does the same with
      ' the DTM online.
      Host.Click(control, "btnCancel")
      host.Dtm.SetForeignLock(False)
      host.Dtm.Connect()
      Host.Click(control, "btnCancel")
      ' Only prompts starting with "Apply" are checked, so the offer to lock again after
      ' SetForeignLock(False) does not fail the test.
      Assert.Empty(host.Messages.Where(Function(m) m.StartsWith("Apply")))
      Assert.Equal("1", host.Dtm.Items("ACCESS_LEVEL").Value)
      ' Neither click restored anything, yet both requested a close.
      Assert.Equal(2, host.Closed.Count)
    End Using
  End Sub

  <Fact>
  Public Sub J7_EventsFromTheDtmReachTheControl()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Dim gui As IGUIObserver = control.Presentation
      ' These calls are made on the GUI's own thread, so enable and disable take effect before
      ' GUIEvent returns.
      gui.GUIEvent(IGUIObserver.GuiManEventType.GuiDisable)
      Assert.False(control.Enabled)
      gui.GUIEvent(IGUIObserver.GuiManEventType.GuiEnable)
      Assert.True(control.Enabled)
      host.Dtm.SetLanguage(1031)
      Assert.Equal(1031, control.LanguageId)
      ' A node is taken only when the part before the colon names this control's function, so
      ' "Other:N1" leaves the selection empty.
      gui.GUIEvent(IGUIObserver.GuiManEventType.NodeSelected, "Other:N1")
      Assert.Null(control.SelectedNode)
      gui.GUIEvent(IGUIObserver.GuiManEventType.NodeSelected, "DTMPassword:N7")
      Assert.Equal("N7", control.SelectedNode)
      ' The arguments are invoke id, percent and a flag; 40 is shown as "40%".
      gui.GUIEvent(IGUIObserver.GuiManEventType.ProcessProgressChanged, New Object() {control.InvokeId, 40, False})
      Assert.Equal("40%", control.ProgressText)
      ' A DoneWriteParameter whose id starts with this control's invoke id is recorded in
      ' LastDone.
      gui.GUIEvent(IGUIObserver.GuiManEventType.DoneWriteParameter, New Object() {control.InvokeId & ".1", True})
      Assert.Equal(control.InvokeId & ".1", control.LastDone)
      ' A DoneReadNodeParameter for a foreign id leaves LastDone alone, while the
      ' DoneWriteParameter for a foreign id that follows clears it to "".
      gui.GUIEvent(IGUIObserver.GuiManEventType.DoneReadNodeParameter, New Object() {"other.1", True})
      Assert.Equal(control.InvokeId & ".1", control.LastDone)
      gui.GUIEvent(IGUIObserver.GuiManEventType.DoneWriteParameter, New Object() {"other.1", True})
      Assert.Equal("", control.LastDone)
      gui.GUIEvent(IGUIObserver.GuiManEventType.GuiClose)
      Assert.Equal({control.InvokeId}, host.Closed)
    End Using
  End Sub

  <Fact>
  Public Sub J7_ForeignUnlockOffersToLockAgain()
    Using host As New Host()
      host.Dtm.SetForeignLock(True)
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Assert.True(control.Locked)
      ' Yes is queued before the unlock because the prompt is shown while SetForeignLock(False)
      ' runs.
      host.Answers.Enqueue(DialogResult.Yes)
      host.Dtm.SetForeignLock(False)
      Assert.Equal({"The data set is free again. Lock it for this window?"}, host.Messages)
      Assert.False(control.Locked)
      Assert.True(Host.Find(Of TextBox)(control.FunctionControl, "tbx_ServicePassword").Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J7_EventsFromOtherThreadsAreQueuedAndPropertiesUpdatesMerged()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Dim panel As JALDETO.GUI.CJaldetoAuxPrivateGUI = CType(control.FunctionControl, JALDETO.GUI.CJaldetoAuxPrivateGUI)
      Dim updates As Integer = 0
      AddHandler panel.UpdateDataToExternalControlFinished, Sub() updates += 1
      Dim gui As IGUIObserver = control.Presentation
      ' Two properties-update requests and a disable are raised from a thread that is not the
      ' GUI's.
      Dim worker As New Threading.Thread(Sub()
                                           gui.GUIEvent(IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
                                           gui.GUIEvent(IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
                                           gui.GUIEvent(IGUIObserver.GuiManEventType.GuiDisable)
                                         End Sub)
      worker.Start()
      worker.Join()
      ' Right after Join the control is still enabled, so the disable was queued rather than
      ' applied on the worker thread.
      Assert.True(control.Enabled)
      ' The first Pump runs queued events until both effects appear; the second gives any leftover
      ' update 0.3 s to show up, so a count of 1 proves the two requests were merged.
      Host.Pump(Function() Not control.Enabled AndAlso updates > 0)
      Host.Pump()
      Assert.False(control.Enabled)
      Assert.Equal(1, updates)
      ' Properties updates raised on the GUI's own thread are queued and merged as well.
      gui.GUIEvent(IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
      gui.GUIEvent(IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
      ' Even on the GUI thread the requests are not handled inline, and the count stays 1 until
      ' messages are pumped.
      Assert.Equal(1, updates)
      Host.Pump()
      Assert.Equal(2, updates)
    End Using
  End Sub

  <Fact>
  Public Sub J7_ExitWithAnotherInvokeIdIsRefused()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      Dim gui As IGUIObserver = control.Presentation
      ' The argument differs from the control's invoke id, so the exit is refused and traced as an
      ' error.
      gui.GUIEvent(IGUIObserver.GuiManEventType.GuiExit, "another window")
      Assert.Contains(host.Dtm.Tracer.Messages, Function(m) m.StartsWith("Error: CDtmGui.DoDtmGUISyncEvent GuiManEventType.GuiExit: Not matching InvokeID"))
      gui.GUIEvent(IGUIObserver.GuiManEventType.GuiDisable)
      ' A refused exit leaves the control processing events as before.
      Assert.False(control.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J8_NavigationSelectsANodeOrOpensAnotherFunction()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      ' A blank function id means the control's own function, and the node id is trimmed to "N3".
      Assert.True(control.Presentation.OpenDTMFunctionNode(" ", "N3 "))
      Assert.Equal("N3", control.SelectedNode)
      Assert.True(control.Presentation.OpenDTMFunctionNode("DTMPassword", "N4"))
      Assert.Equal("N4", control.SelectedNode)
      ' Another function is passed to the frame through OpenRequested, which Host records as
      ' "function:node".
      Assert.True(control.Presentation.OpenDTMFunctionNode("BMCP", "N1"))
      Assert.Equal({"BMCP:N1"}, host.Opened)
      Assert.False(control.Presentation.OpenDTMFunctionNode("NoSuchFunction", Nothing))
      Dim refused As Boolean = True
      ' refused starts as True, so the assertion proves the call ran and returned False; a call
      ' from a non-GUI thread is refused and the selection stays "N4".
      Dim worker As New Threading.Thread(Sub() refused = control.Presentation.OpenDTMFunctionNode("", "N9"))
      worker.Start()
      worker.Join()
      Assert.False(refused)
      Assert.Equal("N4", control.SelectedNode)
    End Using
  End Sub

  <Fact>
  Public Sub J9_AssembliesResolveFromTheApplicationPath()
    Using host As New Host()
      Dim control As CJaldetoActiveXInterface = host.Open("DTMPassword")
      ' The name carries only a version, and the resolver still returns PBLib from the application
      ' path; an unknown name gives Nothing.
      Assert.Equal("PBLib", control.Presentation.AssemblyResolve("PBLib, Version=1.0.0.0").GetName().Name)
      Assert.Null(control.Presentation.AssemblyResolve("Missing"))
    End Using
  End Sub
End Class
