Imports Xunit
Imports JALDETO.GUI.Controls

''' <summary>Jobs J32-J37: the PBLib panels, created by the data model like the DTM's own.</summary>
Public Class PBLibTests
  Private Shared Function Find(Of T As Control)(ByVal aControl As Control, ByVal aName As String) As T
    Return PanelTests.Find(Of T)(aControl, aName)
  End Function

  Private Shared Function DeviceValue(ByVal aHost As Host, ByVal aItem As String) As String
    Dim value As String = Nothing
    aHost.Dtm.Device.Read(aItem, value)
    Return value
  End Function

  Private Shared Sub ClickWhenEnabled(ByVal aPanel As Control, ByVal aButton As String)
    Dim button As Button = Find(Of Button)(aPanel, aButton)
    Host.Pump(Function() button.Enabled)
    button.PerformClick()
    Host.Pump(Function() button.Enabled)
  End Sub

  ''' <summary>Opens the reset panel and lets the frame carry out its resets, as FrameHost does.</summary>
  Private Shared Function OpenResetTotalizer(ByVal aHost As Host) As PBLib.CCtrlResetTot
    Dim panel As PBLib.CCtrlResetTot = CType(aHost.Open("ResetTotalizer").FunctionControl, PBLib.CCtrlResetTot)
    AddHandler panel.ResetEvent, Sub(sender, e) FrameHost.FrameHost.CarryOutReset(aHost.Dtm, e)
    Return panel
  End Function

  <Fact>
  Public Sub J32_ResetTotalizerCarriesOutTheChosenAction()
    Using host As New Host(True)
      Dim panel As PBLib.CCtrlResetTot = OpenResetTotalizer(host)
      Dim action As ComboBox = Find(Of ComboBox)(panel, "cbx_Function")
      Assert.Equal({"Totalize", "Reset", "Preset"}, action.Items.Cast(Of String)())
      action.SelectedIndex = 2
      Find(Of TextBox)(panel, "tbx_PresetVal").Text = "250"
      PanelTests.Click(panel, "btn_Execute")
      Assert.Equal({"2", "250"}, {DeviceValue(host, "TOT_SET_TOT"), DeviceValue(host, "TOT_PRESET_TOT")})
      action.SelectedIndex = 1
      PanelTests.Click(panel, "btn_Execute")
      Assert.Equal({"1", "250"}, {DeviceValue(host, "TOT_SET_TOT"), DeviceValue(host, "TOT_PRESET_TOT")})
    End Using
  End Sub

  <Fact>
  Public Sub J32_PresetValueMustBeANumberAndOfflineNothingRuns()
    Using host As New Host()
      Dim panel As PBLib.CCtrlResetTot = OpenResetTotalizer(host)
      Assert.False(Find(Of Button)(panel, "btn_Execute").Enabled)
      Dim preset As TextBox = Find(Of TextBox)(panel, "tbx_PresetVal")
      preset.Focus()
      preset.Text = "many"
      Find(Of ComboBox)(panel, "cbx_Function").Focus()
      Host.Pump()
      Assert.Equal({"The preset value is not a number."}, host.Messages)
    End Using
  End Sub

  <Fact>
  Public Sub J33_ResetRequestReachesTheDevice()
    Using host As New Host(True)
      Dim panel As Control = host.Open("ResetTotalizer2").FunctionControl
      Assert.Equal("Reset totalizer", Find(Of Label)(panel, "lbl_HeadLine").Text)
      PanelTests.Click(panel, "btn_Execute")
      Assert.Equal("1", DeviceValue(host, "TOT_SET_TOT"))
    End Using
  End Sub

  <Fact>
  Public Sub J34_IdentAndMaintenanceRecordIsRead()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_IdentAndMaintenance").FunctionControl
      ClickWhenEnabled(panel, "btnUpdate")
      Host.Pump(Function() Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value = "PA-FLOW-100")
      Assert.Equal("PA-FLOW-100", Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value)
      Assert.Equal("Flow", Find(Of CParameterControl)(panel, "prmIM0_ProfileSpecType_2").Proc)
    End Using
  End Sub

  <Fact>
  Public Sub J35_BmcpIsDecoded()
    Using host As New Host()
      Dim panel As Control = host.Open("PBLib_BMCP").FunctionControl
      Assert.Equal("0x4531", Find(Of TextBox)(panel, "txtIdent_Number").Text)
      Assert.Equal("0x0000000000", Find(Of TextBox)(panel, "txtUser_Prm_Data").Text)
    End Using
  End Sub

  <Fact>
  Public Sub J36_AiSimulationReadsAndWrites()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_Simulation_AI").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Assert.Equal("12.5", Find(Of TextBox)(panel, "txtAI_OUT_Val").Text)
      Find(Of TextBox)(panel, "txtSimVal").Text = "3.25"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal("3.25", DeviceValue(host, "AI_SIM_VALUE"))
    End Using
  End Sub

  <Fact>
  Public Sub J37_TotalizerSimulationReadsWritesAndChecksRanges()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_Simulation_TOT").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Assert.Equal("1250.5", Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text)
      Find(Of ComboBox)(panel, "cbxTOT_TargetMode").SelectedIndex = 1
      Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "12"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal("12", DeviceValue(host, "TOT_OUT_VALUE"))
      Find(Of TextBox)(panel, "txtTimeDiff").Text = "5000000000"
      host.Answers.Enqueue(DialogResult.No)
      CType(panel, ContainerControl).ValidateChildren()
      Assert.Equal("The value is out of range." & vbNewLine & "Would you like to correct it?", host.Messages(0))
      Assert.Equal("Simulation", host.Captions(0))
    End Using
  End Sub
End Class
