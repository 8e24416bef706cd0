Imports Xunit
Imports DtmMainLib.GUI

''' <summary>Jobs J14-J17: the simulation panels of part 004 against the device stand-in.</summary>
Public Class SimulationTests
  ''' <summary>
  ''' Sets the first combo box inside the "prm_SimulationMode" control and then calls Host.Pump, so
  ''' the panel can be used right after. Tests call it after btnRead and before btnWrite.
  ''' </summary>
  Private Shared Sub SelectMode(ByVal aPanel As Control, ByVal aIndex As Integer)
    Host.Find(Of Control)(aPanel, "prm_SimulationMode").Controls.OfType(Of ComboBox)().First().SelectedIndex = aIndex
    Host.Pump()
  End Sub

  ''' <summary>
  ''' Exercises one AI panel in two passes. The first pass writes the simulation entries, with index
  ''' 1 of cbxSimEnable giving "1". The second pass picks index 1 on the target-mode combo, and "16"
  ''' goes out with the output value.
  ''' </summary>
  <Fact>
  Public Sub J14_AiSimulationReadsAndWritesInAutoAndMan()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_AI").FunctionControl
      Host.Click(panel, "btnRead")
      Assert.Equal("12.5", Host.Find(Of TextBox)(panel, "txtAI_OUT_Val").Text)
      Assert.Equal("Good", Host.Find(Of ComboBox)(panel, "cbxAI_OUT_Quality").Text)
      Host.Find(Of TextBox)(panel, "txtSimVal").Text = "5.5"
      Host.Find(Of ComboBox)(panel, "cbxSimEnable").SelectedIndex = 1
      Host.Click(panel, "btnWrite")
      ' AI_TARGET_MODE is expected as "8" although this pass never touches the target-mode combo.
      Assert.Equal({"5.5", "1", "8"}, {host.DeviceValue("AI_SIM_VALUE"), host.DeviceValue("AI_SIM_ENABLE"), host.DeviceValue("AI_TARGET_MODE")})
      ' The device value is changed behind the panel's back. After btnWriteRead, txtSimVal must
      ' still show "5.5" and not "6".
      host.Dtm.Device.Write("AI_SIM_VALUE", "6")
      Host.Click(panel, "btnWriteRead")
      Assert.Equal("5.5", Host.Find(Of TextBox)(panel, "txtSimVal").Text)
      Host.Find(Of ComboBox)(panel, "cbxAI_TargetMode").SelectedIndex = 1
      Host.Find(Of TextBox)(panel, "txtAI_OUT_Val").Text = "7"
      Host.Click(panel, "btnWrite")
      Assert.Equal({"7", "16"}, {host.DeviceValue("AI_OUT_VALUE"), host.DeviceValue("AI_TARGET_MODE")})
    End Using
  End Sub

  <Fact>
  Public Sub J14_NonNumericSimulationValueWritesNothing()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_AI").FunctionControl
      Host.Click(panel, "btnRead")
      Host.Find(Of TextBox)(panel, "txtSimVal").Text = "abc"
      Host.Click(panel, "btnWrite")
      Assert.Equal("The simulation value is not a number.", host.Messages.Last())
      ' "0" is what the device holds for AI_SIM_VALUE before the refused write, so the assertion
      ' proves nothing was sent.
      Assert.Equal("0", host.DeviceValue("AI_SIM_VALUE"))
    End Using
  End Sub

  <Fact>
  Public Sub J15_TotalizerReadsWritesAndChecksEntries()
    Using host As New Host(True)
      ' The data-set item is set before Open, because the panel takes its starting target mode
      ' from it when it opens.
      host.Dtm.Items("TOT_TARGET_MODE").Value = "16"
      Dim panel As Control = host.Open("Simulation_TOT").FunctionControl
      ' The panel opens on the target mode the data set holds and keeps it.
      Assert.Equal({"16", "Manual"}, {host.Dtm.Items("TOT_TARGET_MODE").Value, Host.Find(Of ComboBox)(panel, "cbxTOT_TargetMode").Text})
      Host.Click(panel, "btnRead")
      Assert.Equal("1250.5", Host.Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text)
      Assert.Equal("9000", Host.Find(Of TextBox)(panel, "txtHiHiVal").Text)
      Host.Find(Of ComboBox)(panel, "cbxTOT_TargetMode").SelectedIndex = 1
      Host.Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "99"
      Host.Click(panel, "btnWrite")
      Assert.Equal({"99", "16"}, {host.DeviceValue("TOT_OUT_VALUE"), host.DeviceValue("TOT_TARGET_MODE")})
      ' "1e38" is entered without clicking a button. ValidateChildren then runs the entry check
      ' directly, and the queued No answers the question it asks.
      Host.Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "1e38"
      host.Answers.Enqueue(DialogResult.No)
      CType(panel, ContainerControl).ValidateChildren()
      ' Messages(0) is checked, so the range question must be the first message shown since the
      ' host was created.
      Assert.Equal("The value is out of range." & vbCrLf & "Would you like to correct it?", host.Messages(0))
    End Using
  End Sub

  <Fact>
  Public Sub J16_PhysicalBlockDiagnosisSimulationIsWritten()
    Using host As New Host(True)
      ' The access level is raised in the data set before opening the PB panel.
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      Dim panel As Control = host.Open("Simulation_PB").FunctionControl
      Host.Click(panel, "btnRead")
      SelectMode(panel, 1)
      Host.Find(Of TextBox)(panel, "tbx_0").Text = "0x00000012"
      Host.Click(panel, "btnWrite")
      ' The "0x" prefix typed into tbx_0 does not reach the device; PB_LS0 is stored as
      ' "00000012".
      Assert.Equal({"1", "00000012"}, {host.DeviceValue("PB_SIM_MODE"), host.DeviceValue("PB_LS0")})
    End Using
  End Sub

  <Fact>
  Public Sub J16_OldDeviceVersionIsRefused()
    Using host As New Host(True)
      ' The old version is put on the device before the panel opens, and the refusal message
      ' appears on btnRead.
      host.Dtm.Device.Write("PB_VERSION", "02010000")
      Dim panel As Control = host.Open("Simulation_PB").FunctionControl
      Host.Click(panel, "btnRead")
      Assert.Equal("The device version is too old for this function.", host.Messages.Last())
    End Using
  End Sub

  <Fact>
  Public Sub J17_TransducerBlockSimulationIsWritten()
    Using host As New Host(True)
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      Dim panel As Control = host.Open("Simulation_TB").FunctionControl
      Host.Click(panel, "btnRead")
      SelectMode(panel, 1)
      Host.Click(panel, "btnWrite")
      ' No simulation value is typed here, so the "2.5" written must be the value the panel
      ' already held after btnRead.
      Assert.Equal({"1", "2.5"}, {host.DeviceValue("TB_SIM_MODE"), host.DeviceValue("TB_SIM_VALUE")})
    End Using
  End Sub

  <Fact>
  Public Sub J17_HexEntriesAreChecked()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Simulation_TB").FunctionControl
      Host.Click(panel, "btnRead")
      SelectMode(panel, 1)
      ' "0xzz" has the hex prefix but no hex digits.
      Host.Find(Of TextBox)(panel, "tbxSimStatus").Text = "0xzz"
      host.Answers.Enqueue(DialogResult.No)
      CType(panel, ContainerControl).ValidateChildren()
      ' Only the start of the message is checked, since the text continues past the first
      ' sentence.
      Assert.StartsWith("The entry is not a hex number.", host.Messages(0))
    End Using
  End Sub
End Class
