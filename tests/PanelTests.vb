Imports Xunit
Imports DtmMainLib.GUI
Imports JALDETO.GUI.Controls

''' <summary>Jobs J10-J23: the private panels of part 004, opened from the data model with the device online.</summary>
Public Class PanelTests
  <Fact>
  Public Sub J10_ServicePasswordSetsTheAccessLevelOfTheServicePanels()
    Using host As New Host(True)
      ' The write button of Simulation_TB starts disabled at the default access level.
      Dim write As Button = Host.Find(Of Button)(host.Open("Simulation_TB").FunctionControl, "btnWrite")
      Assert.False(write.Enabled)
      Dim panel As Control = host.Open("DTMPassword").FunctionControl
      ' Applying this password sets ACCESS_LEVEL to "1", and the panel that is already open then
      ' enables its write button.
      Host.Find(Of TextBox)(panel, "tbx_ServicePassword").Text = "cdf"
      Host.Click(panel, "btn_ApplyPasswd")
      Host.Pump(Function() write.Enabled)
      Assert.Equal("1", host.Dtm.Items("ACCESS_LEVEL").Value)
      Assert.True(write.Enabled)
      ' A wrong password disables the write button again; each attempt adds one message.
      Host.Find(Of TextBox)(panel, "tbx_ServicePassword").Text = "wrong"
      Host.Click(panel, "btn_ApplyPasswd")
      Host.Pump(Function() Not write.Enabled)
      Assert.False(write.Enabled)
      Assert.Equal({"The service functions are available now.", "The service password is not valid."}, host.Messages)
    End Using
  End Sub

  <Fact>
  Public Sub J11_MeasurementReadsTheValueAndUpdatesCyclically()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Measurement").FunctionControl
      Host.Pump()
      ' The first Pump lets the initial read finish; the value comes with its unit and quality.
      Assert.Equal("12.5", Host.Find(Of CParameterControl)(panel, "pcOutVal").Value)
      Assert.Equal("m3/h", Host.Find(Of CParameterControl)(panel, "pcOutVal").Unit)
      Assert.Equal("Good", Host.Find(Of CParameterControl)(panel, "cpOutQuality").Proc)
      ' The device value changes without the panel knowing; only the cyclic update brings "20" to
      ' the panel.
      host.Dtm.Device.Write("AI_OUT_VALUE", "20")
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = True
      Host.Pump(Function() Host.Find(Of CParameterControl)(panel, "pcOutVal").Value = "20")
      Assert.Equal("20", Host.Find(Of CParameterControl)(panel, "pcOutVal").Value)
      ' Unchecking stops the cycle, and the final Pump handles that change before the host is
      ' disposed.
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = False
      Host.Pump()
    End Using
  End Sub

  <Fact>
  Public Sub J12_BmcpIsDecoded()
    Using host As New Host()
      Dim panel As Control = host.Open("BMCP").FunctionControl
      Assert.Equal("0x2C", Host.Find(Of TextBox)(panel, "txtSI_Flag").Text)
      Assert.Equal("0x4531", Host.Find(Of TextBox)(panel, "txtIdent_Number").Text)
      ' The configuration bytes are compared as one hex string.
      Assert.Equal("0x944284858142848581", Host.Find(Of TextBox)(panel, "txtConfigData").Text)
    End Using
  End Sub

  <Fact>
  Public Sub J13_IdentAndMaintenanceRecordIsRead()
    Using host As New Host(True)
      Dim panel As Control = host.Open("IdentAndMaintenance").FunctionControl
      Host.Pump(Function() Host.Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value = "PA-FLOW-100")
      Assert.Equal("PA-FLOW-100", Host.Find(Of CParameterControl)(panel, "prm_IM0_OrderID").Value)
      Dim selector As String = Nothing
      host.Dtm.Device.Read("IM_SELECTOR", selector)
      ' The selector is stored as a decimal string: &H8000000 + 65000 = 134217728 + 65000 =
      ' "134282728".
      Assert.Equal(CStr(&H8000000 + 65000), selector)
      ' Offline, a window opened later shows that the values came from the device.
      host.Dtm.Disconnect()
      ' A window opened after the disconnect marks the order id as data that came from the device.
      Assert.Equal(CParameterControl.e_DataState.dsIsDeviceData, Host.Find(Of CParameterControl)(host.Open("IdentAndMaintenance").FunctionControl, "prm_IM0_OrderID").DataState)
    End Using
  End Sub
End Class
