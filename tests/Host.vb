Imports DtmMainLib.DtmMain
Imports DtmMainLib.GUI

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Does the frame's part for a test, as FrameHost does: the DTM by ProgId, its GUI control in a
''' window, and the frame's dialog answered from a list.</summary>
Public Class Host
  Implements IDisposable

  Public ReadOnly Dtm As CDtmMainPrototypeProfibus
  Public ReadOnly Messages As New List(Of String)
  Public ReadOnly Captions As New List(Of String)
  Public ReadOnly Answers As New Queue(Of DialogResult)
  Public ReadOnly Closed As New List(Of String)
  Public ReadOnly Opened As New List(Of String)
  Private ReadOnly m_Windows As New List(Of Form)

  Public Sub New(Optional ByVal aOnline As Boolean = False)
    Dtm = CType(CreateObject("pa45d601_1_00.CDtmMain"), CDtmMainPrototypeProfibus)
    Dtm.RTContext = New Object()
    Dtm.FrameDialog = Function(text, caption, buttons, icon, defaultButton)
                        Messages.Add(text)
                        Captions.Add(caption)
                        Return If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                      End Function
    AddHandler Dtm.CloseRequested, Sub(invokeId) Closed.Add(invokeId)
    AddHandler Dtm.OpenRequested, Sub(functionId, nodeId) Opened.Add(functionId & ":" & nodeId)
    If aOnline Then Dtm.Connect()
  End Sub

  ''' <summary>Opens the function's GUI control in a shown window.</summary>
  Public Function Open(ByVal aFunctionId As String) As CJaldetoActiveXInterface
    Dim control As CJaldetoActiveXInterface = CType(CreateObject("pa45d601_1_00.CDtmGUIControl"), CJaldetoActiveXInterface)
    Dim window As New Form With {.ClientSize = control.Size}
    control.Dock = DockStyle.Fill
    window.Controls.Add(control)
    window.Show()
    m_Windows.Add(window)
    If Not control.Init(Dtm, aFunctionId) Then Throw New InvalidOperationException("Init failed")
    Pump()
    Return control
  End Function

  ''' <summary>Runs the window messages until the condition holds (or a few seconds have passed).</summary>
  Public Shared Sub Pump(Optional ByVal aUntil As Func(Of Boolean) = Nothing)
    Dim until As DateTime = DateTime.Now.AddSeconds(If(aUntil Is Nothing, 0.3, 5))
    Do
      Application.DoEvents()
      Threading.Thread.Sleep(10)
      If aUntil IsNot Nothing AndAlso aUntil() Then Return
    Loop While DateTime.Now < until
  End Sub

  ''' <summary>Runs an action that shows a message box, answers it with OK and returns its text.</summary>
  Public Shared Function MessageBoxText(ByVal aAction As Action) As String
    Dim text As String = Nothing
    Dim timer As New Timer With {.Interval = 100}
    AddHandler timer.Tick, Sub()
                             For Each form As Form In Application.OpenForms
                               Dim field As Reflection.FieldInfo = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                               If field Is Nothing Then Continue For
                               text = CStr(field.GetValue(form))
                               form.DialogResult = DialogResult.OK
                               timer.Stop()
                               Return
                             Next
                           End Sub
    timer.Start()
    aAction()
    timer.Dispose()
    Return text
  End Function

  Public Shared Function Find(Of T As Control)(ByVal aControl As Control, ByVal aName As String) As T
    Return CType(aControl.Controls.Find(aName, True)(0), T)
  End Function

  ''' <summary>Clicks a button as soon as it is enabled and waits until it is enabled again.</summary>
  Public Shared Sub Click(ByVal aControl As Control, ByVal aButton As String)
    Dim button As Button = Find(Of Button)(aControl, aButton)
    Pump(Function() button.Enabled)
    button.PerformClick()
    Pump(Function() button.Enabled)
  End Sub

  Public Function DeviceValue(ByVal aItem As String) As String
    Dim value As String = Nothing
    Dtm.Device.Read(aItem, value)
    Return value
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    For Each window As Form In m_Windows
      For Each control As CJaldetoActiveXInterface In window.Controls.OfType(Of CJaldetoActiveXInterface)()
        control.CloseGUI()
      Next
      window.Dispose()
    Next
  End Sub
End Class
