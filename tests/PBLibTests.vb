Imports Xunit
Imports JALDETO.GUI.Controls
Imports MIDETRA.DTM.GUI.Interface

''' <summary>Jobs J32-J37: the PBLib panels, created by the data model like the DTM's own.</summary>
Public Class PBLibTests
  ''' <summary>Opens the reset panel and lets the frame carry out its resets, as FrameHost does.</summary>
  Private Shared Function OpenResetTotalizer(ByVal aHost As Host) As PBLib.CCtrlResetTot
    ' The panel's parent's parent is the CJaldetoActiveXInterface created by Host.Open, which
    ' JoinResetTotalizer needs along with the DTM.
    Dim panel As PBLib.CCtrlResetTot = CType(aHost.Open("ResetTotalizer").FunctionControl, PBLib.CCtrlResetTot)
    ' Each call opens a new control and joins it, so calling this again builds a fresh panel from
    ' the same arguments.
    FrameHost.FrameHost.JoinResetTotalizer(aHost.Dtm, CType(panel.Parent.Parent, DtmMainLib.GUI.CJaldetoActiveXInterface))
    Return panel
  End Function

  <Fact>
  Public Sub J32_ResetTotalizerCarriesOutTheChosenAction()
    Using host As New Host(True)
      Dim panel As PBLib.CCtrlResetTot = OpenResetTotalizer(host)
      Dim action As ComboBox = Host.Find(Of ComboBox)(panel, "cbx_Function")
      ' Actions are listed in this order, so index 2 is Preset and index 1 is Reset.
      Assert.Equal({"Totalize", "Reset", "Preset"}, action.Items.Cast(Of String)())
      action.SelectedIndex = 2
      Host.Find(Of TextBox)(panel, "tbx_PresetVal").Text = "250"
      Host.Click(panel, "btn_Execute")
      ' Preset writes its index "2" to TOT_SET_TOT and the value to TOT_PRESET_TOT; DeviceValue
      ' reads both straight from the device.
      Assert.Equal({"2", "250"}, {host.DeviceValue("TOT_SET_TOT"), host.DeviceValue("TOT_PRESET_TOT")})
      action.SelectedIndex = 1
      Host.Click(panel, "btn_Execute")
      ' Reset writes "1" and leaves the earlier preset value "250" in place.
      Assert.Equal({"1", "250"}, {host.DeviceValue("TOT_SET_TOT"), host.DeviceValue("TOT_PRESET_TOT")})
      ' A panel built again from the same arguments starts on the action last carried out.
      Assert.Equal(1, Host.Find(Of ComboBox)(OpenResetTotalizer(host), "cbx_Function").SelectedIndex)
      ' Offline the frame brings the panel up to date: no more resets.
      host.Dtm.Disconnect()
      ' Pump gives the frame 0.3 s to handle the disconnect before the button is checked.
      Host.Pump()
      Assert.False(Host.Find(Of Button)(panel, "btn_Execute").Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J32_PresetValueMustBeANumberAndOfflineNothingRuns()
    Using host As New Host()
      Dim panel As PBLib.CCtrlResetTot = OpenResetTotalizer(host)
      ' This Host is offline, so Execute starts disabled.
      Assert.False(Host.Find(Of Button)(panel, "btn_Execute").Enabled)
      Dim preset As TextBox = Host.Find(Of TextBox)(panel, "tbx_PresetVal")
      ' Focus enters the box and then leaves it for the combo box, which runs validation; "many"
      ' is not a number, so the frame dialog shows the message.
      preset.Focus()
      preset.Text = "many"
      Host.Find(Of ComboBox)(panel, "cbx_Function").Focus()
      Host.Pump()
      Assert.Equal({"The preset value is not a number."}, host.Messages)
    End Using
  End Sub

  <Fact>
  Public Sub J33_ResetTransfersTheRowsOfThePanel()
    Using host As New Host(True)
      ' Rows of this panel are containers named pcl_…, and each row's editor is the first ComboBox
      ' or TextBox inside it.
      Dim panel As Control = host.Open("ResetTotalizer2").FunctionControl
      Assert.Equal("Reset totalizer", Host.Find(Of Label)(panel, "lbl_HeadLine").Text)
      ' Unlike OpenResetTotalizer, no JoinResetTotalizer call is made here.
      Dim control As DtmMainLib.GUI.CJaldetoActiveXInterface = CType(panel.Parent.Parent, DtmMainLib.GUI.CJaldetoActiveXInterface)
      Dim totalizerFunction As ComboBox = Host.Find(Of Control)(panel, "pcl_TotalizerFunction").Controls.OfType(Of ComboBox)().First()
      Assert.Equal({"Totalize", "Reset", "Preset"}, totalizerFunction.Items.Cast(Of String)())
      totalizerFunction.SelectedIndex = 2
      Host.Find(Of Control)(panel, "pcl_PresetValue").Controls.OfType(Of TextBox)().First().Text = "500"
      Host.Click(panel, "btn_Execute")
      Assert.Equal({"2", "500"}, {host.DeviceValue("TOT_SET_TOT"), host.DeviceValue("TOT_PRESET_TOT")})
      ' After the click LastDone holds the control's own invoke id and communication is no longer
      ' in progress.
      Assert.Equal(control.InvokeId, control.LastDone)
      Assert.Equal(CommunicationInProgressStates.CommunicationNotInProgress, control.CommunicationInProgressState)
      ' Offline the panel takes no more resets.
      host.Dtm.Disconnect()
      Host.Pump()
      Assert.False(Host.Find(Of Button)(panel, "btn_Execute").Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub J34_IdentAndMaintenanceRecordIsRead()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_IdentAndMaintenance").FunctionControl
      Host.Click(panel, "btnUpdate")
      ' Pump stops as soon as the read value arrives, or after five seconds.
      Host.Pump(Function() Host.Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value = "PA-FLOW-100")
      Assert.Equal("PA-FLOW-100", Host.Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value)
      Assert.Equal("Flow", Host.Find(Of CParameterControl)(panel, "prmIM0_ProfileSpecType_2").Proc)
    End Using
  End Sub

  <Fact>
  Public Sub J35_BmcpIsDecoded()
    Using host As New Host()
      Dim panel As Control = host.Open("PBLib_BMCP").FunctionControl
      ' No connection is made, so decoding works without reading the device.
      Assert.Equal("0x4531", Host.Find(Of TextBox)(panel, "txtIdent_Number").Text)
      Assert.Equal("0x0000000000", Host.Find(Of TextBox)(panel, "txtUser_Prm_Data").Text)
    End Using
  End Sub

  <Fact>
  Public Sub J36_AiSimulationReadsAndWrites()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_Simulation_AI").FunctionControl
      Host.Click(panel, "btnRead")
      ' btnRead fills the box with "12.5", the same starting value the Measurement panel test
      ' reads.
      Assert.Equal("12.5", Host.Find(Of TextBox)(panel, "txtAI_OUT_Val").Text)
      Host.Find(Of TextBox)(panel, "txtSimVal").Text = "3.25"
      Host.Click(panel, "btnWrite")
      ' btnWrite sends the text to AI_SIM_VALUE unchanged.
      Assert.Equal("3.25", host.DeviceValue("AI_SIM_VALUE"))
    End Using
  End Sub

  <Fact>
  Public Sub J37_TotalizerSimulationReadsWritesAndChecksRanges()
    Using host As New Host(True)
      Dim panel As Control = host.Open("PBLib_Simulation_TOT").FunctionControl
      Host.Click(panel, "btnRead")
      Assert.Equal("1250.5", Host.Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text)
      ' Target mode index 1 is chosen before writing; the written value is checked on
      ' TOT_OUT_VALUE.
      Host.Find(Of ComboBox)(panel, "cbxTOT_TargetMode").SelectedIndex = 1
      Host.Find(Of TextBox)(panel, "txtTOT_OUT_Val").Text = "12"
      Host.Click(panel, "btnWrite")
      Assert.Equal("12", host.DeviceValue("TOT_OUT_VALUE"))
      ' 5000000000 is outside the field's range; ValidateChildren below runs the check, and the No
      ' queued next answers the correction prompt.
      Host.Find(Of TextBox)(panel, "txtTimeDiff").Text = "5000000000"
      host.Answers.Enqueue(DialogResult.No)
      CType(panel, ContainerControl).ValidateChildren()
      Assert.Equal("The value is out of range." & vbNewLine & "Would you like to correct it?", host.Messages(0))
      ' The range prompt carries "Simulation" as its caption.
      Assert.Equal("Simulation", host.Captions(0))
    End Using
  End Sub
End Class
