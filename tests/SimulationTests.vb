Imports Xunit
Imports DtmMainLib.GUI

''' <summary>Jobs J14-J17: the simulation panels of part 004 against the device stand-in.</summary>
Public Class SimulationTests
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

  Private Shared Sub SelectMode(ByVal aPanel As Control, ByVal aIndex As Integer)
    Find(Of Control)(aPanel, "prm_SimulationMode").Controls.OfType(Of ComboBox)().First().SelectedIndex = aIndex
    Host.Pump()
  End Sub

  <Fact>
  Public Sub J14_AiSimulationReadsAndWritesInAutoAndMan()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_AI").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Assert.Equal("12.5", Find(Of TextBox)(panel, "txtAI_OUT_Val").Text)
      Assert.Equal("Good", Find(Of ComboBox)(panel, "cbxAI_OUT_Quality").Text)
      Find(Of TextBox)(panel, "txtSimVal").Text = "5.5"
      Find(Of ComboBox)(panel, "cbxSimEnable").SelectedIndex = 1
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal({"5.5", "1", "8"}, {DeviceValue(host, "AI_SIM_VALUE"), DeviceValue(host, "AI_SIM_ENABLE"), DeviceValue(host, "AI_TARGET_MODE")})
      host.Dtm.Device.Write("AI_SIM_VALUE", "6")
      ClickWhenEnabled(panel, "btnWriteRead")
      Assert.Equal("5.5", Find(Of TextBox)(panel, "txtSimVal").Text)
      Find(Of ComboBox)(panel, "cbxAI_TargetMode").SelectedIndex = 1
      Find(Of TextBox)(panel, "txtAI_OUT_Val").Text = "7"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal({"7", "16"}, {DeviceValue(host, "AI_OUT_VALUE"), DeviceValue(host, "AI_TARGET_MODE")})
    End Using
  End Sub

  <Fact>
  Public Sub J14_NonNumericSimulationValueWritesNothing()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_AI").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Find(Of TextBox)(panel, "txtSimVal").Text = "abc"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal("The simulation value is not a number.", host.Messages.Last())
      Assert.Equal("0", DeviceValue(host, "AI_SIM_VALUE"))
    End Using
  End Sub

  <Fact>
  Public Sub J15_TotalizerReadsWritesAndChecksEntries()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_TOT").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Assert.Equal("1250.5", Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text)
      Assert.Equal("9000", Find(Of TextBox)(panel, "txtHiHiVal").Text)
      Find(Of ComboBox)(panel, "cbxTOT_TargetMode").SelectedIndex = 1
      Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "99"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal({"99", "16"}, {DeviceValue(host, "TOT_OUT_VALUE"), DeviceValue(host, "TOT_TARGET_MODE")})
      Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "1e38"
      host.Answers.Enqueue(DialogResult.No)
      CType(panel, ContainerControl).ValidateChildren()
      Assert.Equal("The value is out of range." & vbCrLf & "Would you like to correct it?", host.Messages(0))
    End Using
  End Sub

  <Fact>
  Public Sub J16_PhysicalBlockDiagnosisSimulationIsWritten()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_PB").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      SelectMode(panel, 1)
      Find(Of TextBox)(panel, "tbx_0").Text = "0x00000012"
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal({"1", "00000012"}, {DeviceValue(host, "PB_SIM_MODE"), DeviceValue(host, "PB_LS0")})
    End Using
  End Sub

  <Fact>
  Public Sub J16_OldDeviceVersionIsRefused()
    Using host As New Host(True)
      host.Dtm.Device.Write("PB_VERSION", "02010000")
      Dim panel As Control = host.Open("Simulation_PB").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      Assert.Equal("The device version is too old for this function.", host.Messages.Last())
    End Using
  End Sub

  <Fact>
  Public Sub J17_TransducerBlockSimulationIsWritten()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_TB").FunctionControl
      ClickWhenEnabled(panel, "btnRead")
      SelectMode(panel, 1)
      ClickWhenEnabled(panel, "btnWrite")
      Assert.Equal({"1", "2.5"}, {DeviceValue(host, "TB_SIM_MODE"), DeviceValue(host, "TB_SIM_VALUE")})
    End Using
  End Sub
End Class
