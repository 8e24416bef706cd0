' Stand-in for the vendor DTM toolkit's GUI control base (DtmMainLib.GUI.CJaldetoActiveXInterface): opens
' one function of the DTM through CDtmGui, docks the function's control, and has the action area.
Imports MIDETRA.DTM.GUI.[Interface]
Imports MIDETRA.DTM.GUI.[Interface].Remoting
Imports MIDETRA.DTM.PrivateFunctions
Imports MIDETRA.DTM.DeviceDTM.Presentation
Imports DtmMainLib.DtmMain

Namespace DtmMainLib.GUI
  Public Class CJaldetoActiveXInterface
    Inherits CDtmActiveXInterface

    Private m_Dtm As CDtmMainPrototypeProfibus
    Private m_Gui As CDtmGui
    Private m_Args() As IFunctionArgument
    Private m_Extern As IExternGUIControl
    Private ReadOnly m_Body As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Private ReadOnly m_ActionArea As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}

    Public Sub New()
      Controls.Add(m_Body)
      Controls.Add(m_ActionArea)
      AddButton("Cancel", Sub() ActionArea(ActionAreaButton.closeDiscard))
      AddButton("OK", Sub() ActionArea(ActionAreaButton.closeApply))
      AddButton("Apply", Sub() ActionArea(ActionAreaButton.apply))
      AddButton("Discard", Sub() ActionArea(ActionAreaButton.discard))
      AddButton("About", Sub() m_Dtm.AboutDialog())
    End Sub

    Private Sub AddButton(ByVal aText As String, ByVal aClick As Action)
      Dim button As New Button With {.Text = aText, .Name = "btn" & aText}
      AddHandler button.Click, Sub(sender, e) aClick()
      m_ActionArea.Controls.Add(button)
    End Sub

    Public ReadOnly Property Presentation() As CDtmGui
      Get
        Return m_Gui
      End Get
    End Property

    ''' <summary>The control of the function shown, Nothing before Init.</summary>
    Public ReadOnly Property FunctionControl() As Control
      Get
        Return If(m_Body.Controls.Count = 0, Nothing, m_Body.Controls(0))
      End Get
    End Property

    ''' <summary>Called by the frame: opens the DTM's function in this control.</summary>
    Public Function Init(ByVal aDtm As CDtmMainPrototypeProfibus, ByVal aFunctionId As String) As Boolean
      m_Dtm = aDtm
      FunctionId = aFunctionId
      InvokeId = aFunctionId & "#" & Guid.NewGuid().ToString()
      CreateControl()
      m_Gui = New CDtmGui(aDtm, aDtm.Tracer, Me)
      AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
      Return m_Gui.InitializeGUI()
    End Function

    ''' <summary>Called by the frame on close: exits and terminates the GUI.</summary>
    Public Function CloseGUI() As Boolean
      If m_Gui Is Nothing OrElse Not m_Gui.ExitGUI() Then Return False
      m_Gui.TerminateGUI(InvokeId)
      RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
      If m_Extern IsNot Nothing Then m_Extern.Close()
      Return True
    End Function

    Private Function OnAssemblyResolve(ByVal sender As Object, ByVal e As ResolveEventArgs) As Reflection.Assembly
      Return m_Gui.AssemblyResolve(e.Name)
    End Function

    Private Sub ActionArea(ByVal aButton As ActionAreaButton)
      m_Gui.GUIEvent(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.ExecActionUpdateGUI, New Object() {InvokeId, aButton})
    End Sub

    Public Overrides Function InitGUIControl(ByVal aDataServer As IGUIDataServer) As Boolean
      MyBase.InitGUIControl(aDataServer)
      m_Dtm.StartRecording(InvokeId, FunctionId)
      m_Args = m_Dtm.GetArguments(FunctionId)
      Dim control As Control = CType(m_Dtm.InvokeFunction(FunctionId), Control)
      m_Extern = TryCast(control, IExternGUIControl)
      If m_Extern IsNot Nothing Then
        AddHandler m_Extern.updateDataEvent, AddressOf OnUpdateData
        m_Extern.SetLanguage(m_Dtm.Language)
      End If
      Dim nodeEvents As IFunctionNodeEvent = TryCast(control, IFunctionNodeEvent)
      If nodeEvents IsNot Nothing Then
        AddHandler nodeEvents.OpenDTMFunctionNodeRequestedEvent, Sub(sender, e) m_Gui.OpenDTMFunctionNode(e.FunctionId, e.NodeId)
        AddHandler nodeEvents.ReadWriteRequestedEvent, AddressOf OnReadWriteRequested
      End If
      m_Body.Controls.Add(control)
      UpdateGUIControl(True)
      Return True
    End Function

    ''' <summary>The docked control reports changed data: take it into the data set and refresh the GUIs.</summary>
    Private Sub OnUpdateData(ByVal sender As Object, ByVal e As UpdateDataEventArgs)
      m_Extern.UpdateDataFromExternalControl(m_Args, m_Dtm)
      NotifyColleagues(52)
      m_Dtm.NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.PropertiesUpdateRequested, Nothing, m_Gui)
    End Sub

    ''' <summary>A write-only transfer of the function's data to the device: the values of its other arguments
    ''' first, then argument 0, the command that uses them (e.g. the preset value, then the totalizer function).</summary>
    Private Sub OnReadWriteRequested(ByVal sender As Object, ByVal e As ReadWriteRequestedEventArgs)
      If m_Dtm.Device Is Nothing OrElse m_Args.Length = 0 Then Return
      m_Dtm.SetCommunicationInProgress(True)
      m_Dtm.NotifyObservers(IGUIObserver.GuiManEventType.ProcessProgressChanged, New Object() {InvokeId, 0S, False})
      Dim code As Byte = 0
      For Each arg As IFunctionArgument In m_Args.Skip(1).Concat({m_Args(0)})
        If code = 0 AndAlso arg.CommunicationItem <> "" Then code = m_Dtm.Device.Write(arg.CommunicationItem, arg.Value)
      Next
      m_Dtm.NotifyObservers(IGUIObserver.GuiManEventType.ProcessProgressChanged, New Object() {InvokeId, 100S, False})
      m_Dtm.SetCommunicationInProgress(False)
      m_Gui.GUIEvent(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.DoneWriteParameter, New Object() {InvokeId, code = 0})
    End Sub

    Private m_Valid As Boolean = True

    ''' <summary>Validates the entries of the function's control that a user can reach, as WinForms validation does.</summary>
    Public Overrides Function ValidateGUIControl() As Boolean
      m_Valid = ValidateChildren(ValidationConstraints.Visible Or ValidationConstraints.Enabled)
      Return m_Valid
    End Function

    Public Overrides ReadOnly Property GetGUIDataSetState() As ParameterState
      Get
        Return If(m_Valid, ParameterState.Valid, CType(0, ParameterState))
      End Get
    End Property

    ''' <summary>Raised when the docked control is to be brought up to date; the frame does it for a control that is no IExternGUIControl.</summary>
    Public Event ControlUpdated As EventHandler

    Public Overrides Sub UpdateGUIControl(ByVal aUpdateAll As Boolean)
      If m_Extern IsNot Nothing Then m_Extern.UpdateDataToExternalControl(m_Args, m_Dtm)
      RaiseEvent ControlUpdated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>A locked GUI shows its data but takes no edits.</summary>
    Public Overrides Sub GuiLock()
      MyBase.GuiLock()
      m_Body.Enabled = False
    End Sub

    Public Overrides Sub GuiUnLock()
      MyBase.GuiUnLock()
      m_Body.Enabled = True
    End Sub

    Public Overrides Sub DoApplyToDataSource()
      If m_Extern IsNot Nothing Then m_Extern.UpdateDataFromExternalControl(m_Args, m_Dtm)
    End Sub

    Public Overrides Sub SetLanguage(ByVal aLcid As Integer)
      MyBase.SetLanguage(aLcid)
      If m_Extern IsNot Nothing Then m_Extern.SetLanguage(m_Dtm.Language)
    End Sub
  End Class
End Namespace
