' Does the FDT frame's part for the DTM: creates it by ProgId, gives it its runtime context, lists its
' functions, opens its GUI control for a function in a window, goes online/offline, and registers the
' control as regasm would.
Imports System.Runtime.InteropServices
Imports DtmMainLib.DtmMain
Imports DtmMainLib.GUI

Public Module FrameHost
  Private m_Dtm As CDtmMainPrototypeProfibus
  ''' <summary>
  ''' Keyed by each control's InvokeId, so a close request from the DTM can find its window; an
  ''' entry is removed when its window closes.
  ''' </summary>
  Private ReadOnly m_Windows As New Dictionary(Of String, Form)

  ''' <summary>
  ''' Main has three modes: with --register or --unregister it only runs the control's COM
  ''' registration methods; with a data function as first argument it runs that function on the
  ''' console; otherwise it shows the frame window and, when that function is the only argument,
  ''' opens it.
  ''' </summary>
  Function Main(ByVal args() As String) As Integer
    If args.Length > 0 AndAlso (args(0) = "--register" OrElse args(0) = "--unregister") Then
      Dim controlType As Type = GetType(pa45d601_1_00.CDtmGUIControl)
      Dim attribute As Type = If(args(0) = "--register", GetType(ComRegisterFunctionAttribute), GetType(ComUnregisterFunctionAttribute))
      ' Each public method carrying the chosen attribute is invoked as a shared method, with the
      ' control type as its one argument.
      For Each method As Reflection.MethodInfo In controlType.GetMethods()
        If method.IsDefined(attribute, False) Then method.Invoke(Nothing, New Object() {controlType})
      Next
      ' Substring(2) drops the dashes, so "--register" prints "registered …" and "--unregister"
      ' prints "unregistered …".
      Console.WriteLine(args(0).Substring(2) & "ed " & controlType.FullName)
      Return 0
    End If

    ' The DTM is created through COM by ProgId, so it must be registered; the cast fails if the
    ' object is of another type.
    m_Dtm = CType(CreateObject("pa45d601_1_00.CDtmMain"), CDtmMainPrototypeProfibus)
    m_Dtm.RTContext = New Object()
    m_Dtm.DataSetPath = IO.Path.Combine(Environment.CurrentDirectory, "pa45d601.dataset.xml")
    ' A data set is loaded only when its file already exists in the current directory, so a first
    ' run loads nothing.
    If IO.File.Exists(m_Dtm.DataSetPath) Then m_Dtm.LoadDataSet()
    AddHandler m_Dtm.OpenRequested, Sub(functionId, nodeId) OpenFunction(functionId, nodeId)
    ' A close request for an InvokeId that has no open window is ignored.
    AddHandler m_Dtm.CloseRequested, Sub(invokeId) If m_Windows.ContainsKey(invokeId) Then m_Windows(invokeId).Close()

    For Each row As DataRow In m_Dtm.Functions
      Console.WriteLine(row("ID") & vbTab & row("Name"))
    Next

    ' An unknown function stops with exit code 1 before any window is made.
    If args.Length > 0 AndAlso m_Dtm.FindFunction(args(0)) Is Nothing Then
      Console.Error.WriteLine("Unknown function " & args(0))
      Return 1
    End If
    If args.Length > 0 AndAlso m_Dtm.IsDataFunction(args(0)) Then Return RunDataFunction(args)

    Dim frame As New Form With {.Text = "FrameHost", .Width = 300, .Height = 520}
    Dim list As New ListBox With {.Dock = DockStyle.Fill}
    For Each row As DataRow In m_Dtm.Functions
      ' Only functions that open a panel are listed; data functions run from the command line
      ' only.
      If Not m_Dtm.IsDataFunction(CStr(row("ID"))) Then list.Items.Add(row("ID"))
    Next
    ' A double-click with nothing selected does nothing.
    AddHandler list.DoubleClick, Sub() If list.SelectedItem IsNot Nothing Then OpenFunction(CStr(list.SelectedItem))
    Dim online As New CheckBox With {.Text = "Online", .Dock = DockStyle.Top, .Name = "chkOnline"}
    AddHandler online.CheckedChanged, Sub() If online.Checked Then m_Dtm.Connect() Else m_Dtm.Disconnect()
    Dim foreignLock As New CheckBox With {.Text = "Locked by another application", .Dock = DockStyle.Top}
    AddHandler foreignLock.CheckedChanged, Sub() m_Dtm.SetForeignLock(foreignLock.Checked)
    Dim language As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    language.Items.AddRange(New Object() {"en-US", "de-DE"})
    AddHandler language.SelectedIndexChanged, Sub() m_Dtm.SetLanguage(Globalization.CultureInfo.GetCultureInfo(CStr(language.SelectedItem)).LCID)
    ' Top-docked controls stack in reverse order of adding, so online ends up topmost, then
    ' foreignLock and language, and the list, added first, fills what is left.
    frame.Controls.AddRange(New Control() {list, language, foreignLock, online})
    ' Checking the box here raises CheckedChanged, so the DTM connects before the frame is shown.
    If Environment.GetEnvironmentVariable("FRAMEHOST_ONLINE") = "1" Then online.Checked = True
    ' Unknown and data functions have returned above, so a single argument here is a panel
    ' function, opened once the frame is visible.
    If args.Length = 1 Then AddHandler frame.Shown, Sub() OpenFunction(args(0))
    Application.Run(frame)
    Return 0
  End Function

  ''' <summary>Opens the GUI control for a function in a window of its own and selects the node, if one is given.</summary>
  Private Sub OpenFunction(ByVal aFunctionId As String, Optional ByVal aNodeId As String = Nothing)
    Dim control As CJaldetoActiveXInterface = CType(CreateObject("pa45d601_1_00.CDtmGUIControl"), CJaldetoActiveXInterface)
    ' The window takes the control's own size before the control is docked to fill it.
    Dim window As New FunctionWindow With {.Text = aFunctionId, .ClientSize = control.Size}
    control.Dock = DockStyle.Fill
    window.Controls.Add(control)
    window.Show()
    ' A failed Init is only reported on the console; the window stays open and is still registered
    ' below.
    If Not control.Init(m_Dtm, aFunctionId) Then Console.WriteLine("Init of " & aFunctionId & " failed")
    ' Assigning by index replaces any window already stored under the same InvokeId.
    m_Windows(control.InvokeId) = window
    JoinResetTotalizer(m_Dtm, control)
    ' The node is sent to the DTM's observers as "function:node", after the control is
    ' initialized.
    If Not String.IsNullOrEmpty(aNodeId) Then m_Dtm.NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.NodeSelected, aFunctionId & ":" & aNodeId)
    AddHandler window.FormClosed, Sub(sender, e)
                                    ' The entry is removed before CloseGUI, so a close request
                                    ' raised meanwhile finds no window to close again.
                                    m_Windows.Remove(control.InvokeId)
                                    control.CloseGUI()
                                  End Sub
  End Sub

  ''' <summary>The reset panel is no DTM panel: the frame translates it, carries out its resets and brings it up to date.</summary>
  Public Sub JoinResetTotalizer(ByVal aDtm As CDtmMainPrototypeProfibus, ByVal aControl As CJaldetoActiveXInterface)
    Dim resetTotalizer As PBLib.CCtrlResetTot = TryCast(aControl.FunctionControl, PBLib.CCtrlResetTot)
    ' Controls whose panel is not a reset panel get none of the wiring below.
    If resetTotalizer Is Nothing Then Return
    resetTotalizer.SetLanguage(New JALDETO.GUI.CJaldetoPrivateGUITranslator(aDtm, "PBLib"))
    AddHandler resetTotalizer.ResetEvent, Sub(sender, e) CarryOutReset(aDtm, e)
    ' Each ControlUpdated refreshes the panel with the function's current arguments.
    AddHandler aControl.ControlUpdated, Sub() resetTotalizer.UpdateCtrl(aDtm.GetArguments(aControl.FunctionId), aDtm)
  End Sub

  ''' <summary>The window of a function: closing it validates only what a user can reach.</summary>
  Private Class FunctionWindow
    Inherits Form
    Public Overrides Function ValidateChildren() As Boolean
      ' Hidden or disabled controls are skipped, so a value the user can neither see nor change
      ' cannot make validation fail.
      Return ValidateChildren(ValidationConstraints.Visible Or ValidationConstraints.Enabled)
    End Function
  End Class

  ''' <summary>Carries out a totalizer reset on the device: the preset value first when presetting, then the action.</summary>
  Public Sub CarryOutReset(ByVal aDtm As CDtmMainPrototypeProfibus, ByVal e As PBLib.CCtrlResetTot.ResetEventArg)
    ' Offline there is no device, and the reset is silently dropped.
    If aDtm.Device Is Nothing Then Return
    ' Presetting writes args(2) before args(0); every other action writes args(0) only.
    If e.ResetAction = PBLib.CCtrlResetTot.eResetAction.Preset Then aDtm.Device.Write(e.args(2).CommunicationItem, e.args(2).Value)
    aDtm.Device.Write(e.args(0).CommunicationItem, e.args(0).Value)
  End Sub

  ''' <summary>Runs a data function with the item values given as ID=value and prints what it did.</summary>
  Private Function RunDataFunction(ByVal args() As String) As Integer
    Dim before As New Dictionary(Of String, String)
    For Each arg As String In args.Skip(1)
      ' The limit of 2 keeps later "=" in the value: "A=x=y" sets A to "x=y". An argument without
      ' "=" fails at pair(1), and an unknown ID fails at the Items lookup.
      Dim pair() As String = arg.Split(New Char() {"="c}, 2)
      If pair(0) = "action" Then Continue For
      m_Dtm.Items(pair(0)).Value = pair(1)
    Next
    For Each item As CDtmItem In m_Dtm.Items.Values
      ' Value and flags are joined with "|", so a change to either one is reported below.
      before(item.ID) = item.Value & "|" & item.TreeItemFlags
    Next
    ' The first "action=" argument wins; Substring(7) strips "action=".
    Dim action As String = args.Skip(1).Where(Function(a) a.StartsWith("action=")).Select(Function(a) a.Substring(7)).FirstOrDefault()
    ' Without an action argument NO_ACTION is passed; Enum.Parse throws on a name that is not a
    ' TCurrentAction member.
    Dim result As Object = m_Dtm.InvokeFunction(args(0), If(action Is Nothing, MIDETRA.DTM.PrivateFunctions.TCurrentAction.NO_ACTION, [Enum].Parse(GetType(MIDETRA.DTM.PrivateFunctions.TCurrentAction), action)))
    Console.WriteLine("result: " & Convert.ToString(result))
    For Each item As CDtmItem In m_Dtm.Items.Values
      ' Only changed items are printed, with the flags in parentheses when they are not 0.
      If before(item.ID) <> item.Value & "|" & item.TreeItemFlags Then Console.WriteLine(item.ID & " = " & item.Value & If(item.TreeItemFlags = 0, "", " (" & item.TreeItemFlags.ToString() & ")"))
    Next
    Return 0
  End Function
End Module
