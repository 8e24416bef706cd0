Imports Xunit
Imports MIDETRA.DTM.PrivateFunctions

''' <summary>Jobs J24-J31: the data functions of part 004, run by the DTM's data model with item values
''' as FrameHost gives them.</summary>
Public Class DataFunctionTests
  ''' <summary>
  ''' xUnit builds a new instance of this class for each Fact, so each test gets its own Host, with
  ''' empty Messages and Answers and item values that only that test has changed.
  ''' </summary>
  Private ReadOnly m_Host As New Host()

  ''' <summary>
  ''' Argument i of the call goes to the item "&lt;function&gt;.&lt;i&gt;", counting from 0, and the
  ''' function is then invoked and its result returned. A Nothing skips that index, so the item
  ''' keeps whatever it held, including a value an earlier Run in the same test wrote. For example,
  ''' Run("GetDefault_OutScale_AI", "1", Nothing, Nothing, Nothing, "1342") sets only items .0 and
  ''' .4.
  ''' </summary>
  Private Function Run(ByVal aFunction As String, ParamArray aValues() As String) As Object
    For i As Integer = 0 To aValues.Length - 1
      If aValues(i) IsNot Nothing Then m_Host.Dtm.Items(aFunction & "." & i).Value = aValues(i)
    Next
    Return m_Host.Dtm.InvokeFunction(aFunction)
  End Function

  ''' <summary>
  ''' Reads an item back after a function ran, to check what the function wrote into its arguments.
  ''' </summary>
  Private Function Value(ByVal aItem As String) As String
    Return m_Host.Dtm.Items(aItem).Value
  End Function

  <Fact>
  Public Sub J24_DeviceAndCalibrationChecks()
    ' The type string is accepted only with its space padding; the same text without it fails.
    Assert.True(CBool(Run("IsCorrectDeviceType", "ESK4-PA         ")))
    Assert.False(CBool(Run("IsCorrectDeviceType", "ESK4-PA")))
    Assert.True(CBool(Run("IsCorrectCalCondSystemUnit", "2", "14")))
    Assert.False(CBool(Run("IsCorrectCalCondSystemUnit", "3", "11")))
    Assert.True(CBool(Run("IsCorrectCalCondSystemUnit", "3", "22")))
    Assert.True(CBool(Run("PostRead_CalType", "11", "11")))
    Assert.False(CBool(Run("PostRead_CalType", "11", "21")))
    ' Invoked for a download, with no argument values set, the check passes and adds no message.
    Assert.True(CBool(m_Host.Dtm.InvokeFunction("PostRead_CalType", TCurrentAction.DEV_DOWNLOAD)))
    Assert.False(CBool(Run("PreEdit_CyclicSlot", "132", "3")))
    Assert.True(CBool(Run("PreEdit_CyclicSlot", "132", "2")))
    Assert.Equal({"The connected device is not of the type of this DTM.", "The unit system does not fit the calibration type.", _
                  "The calibration type of the device differs from the one of the DTM.", "Only two cyclic slots are allowed."}, m_Host.Messages)
  End Sub

  <Fact>
  Public Sub J25_DisplayConversions()
    ' 770 is 3 * 256 + 2, so the high byte gives the major part and the low byte the minor part:
    ' "3.02".
    Assert.Equal("3.02", Run("ConvertProfileRevision", "1", "770"))
    ' With selector 0 the text in argument 2 comes back unchanged.
    Assert.Equal("as text", Run("ConvertProfileRevision", "0", Nothing, "as text"))
    ' In "DC070C1F" the first two bytes are the year low byte first (0x07DC = 2012), then month
    ' 0x0C = 12 and day 0x1F = 31.
    Assert.Equal("2012-12-31", Run("ConvertJaldetoDate", "1", Nothing, "DC070C1F"))
    ' A month byte of 00 gives an empty string instead of a date.
    Assert.Equal("", Run("ConvertJaldetoDate", "1", Nothing, "DC07001F"))
    ' The fourth byte 0x41 is appended as the letter A; 00 there adds no suffix.
    Assert.Equal("1.2.3A", Run("ConvertJaldetoVersion", "1", Nothing, "01020341"))
    Assert.Equal("1.2.3", Run("ConvertJaldetoVersion", "1", Nothing, "01020300"))
    ' Selector 0 strips the "0x" prefix; selector 1 adds it and turns the digits to upper case.
    Assert.Equal("1A2B", Run("RawAsHexString", "0", "0x1A2B", "", "4"))
    Assert.Equal("0x1A2B", Run("RawAsHexString", "1", "1a2b"))
    Assert.Equal("0x", Run("RawAsHexString", "0", "0x1A", "", "4"))
    Assert.Equal("PA-FLOW", Run("Add_Text_AtStart", "1", Nothing, "PA-", "FLOW"))
    ' Argument 3 still holds "FLOW" from the previous Run, and selector 0 returns it without the
    ' prefix.
    Assert.Equal("FLOW", Run("Add_Text_AtStart", "0"))
    ' With factor 2 and offset 4, selector 1 computes 12 * 2 + 4 = 28 and selector 0 the inverse
    ' (12 - 4) / 2 = 4; the printf-style format then sets decimals, sign and zero padding.
    Assert.Equal("4.00", Run("ConvertByLinearFunction", "0", "12", "2", "4", "%.2f"))
    Assert.Equal("+028.0", Run("ConvertByLinearFunction", "1", "12", "2", "4", "%+06.1f"))
    Assert.Equal("42", Run("GetLinkedValue"))
  End Sub

  <Fact>
  Public Sub J26_RevisionDetectionAndPresentation()
    ' The detected revision is written to argument 2: leading 03 gives 4 or 3 depending on the
    ' remaining digits, and leading 02 gives 0.
    Run("PostRead_PROFI_SoftwareRevision", "03000105", "0", "0")
    Assert.Equal("4", Value("PostRead_PROFI_SoftwareRevision.2"))
    Run("PostRead_PROFI_SoftwareRevision", "03000009", "0", "0")
    Assert.Equal("3", Value("PostRead_PROFI_SoftwareRevision.2"))
    Run("PostRead_PROFI_SoftwareRevision", "02000009", "0", "0")
    Assert.Equal("0", Value("PostRead_PROFI_SoftwareRevision.2"))
    ' The same raw "0302" gives 2 or 1 depending on the flag in argument 1.
    Run("PostRead_PA_SoftwareRevision", "0302", "0", "1")
    Assert.Equal("2", Value("PostRead_PA_SoftwareRevision.2"))
    Run("PostRead_PA_SoftwareRevision", "0302", "1", "1")
    Assert.Equal("1", Value("PostRead_PA_SoftwareRevision.2"))
    ' A nonzero edit is copied into argument 1; 0 leaves argument 1 at the "1" that Run wrote.
    Run("PostEdit_InstrumentRevision", "3", "1")
    Assert.Equal("3", Value("PostEdit_InstrumentRevision.1"))
    Run("PostEdit_InstrumentRevision", "0", "1")
    Assert.Equal("1", Value("PostEdit_InstrumentRevision.1"))
    ' Reference 770 keeps item 1 visible and hides items 2 and 3; 769 does the opposite.
    Run("SetPresentationForDDReference", "770")
    Assert.Equal({TTreeItemFlags.None, TTreeItemFlags.Invisible, TTreeItemFlags.Invisible}, _
                 {1, 2, 3}.Select(Function(i) m_Host.Dtm.Items("SetPresentationForDDReference." & i).TreeItemFlags).ToArray())
    Run("SetPresentationForDDReference", "769")
    Assert.Equal({TTreeItemFlags.Invisible, TTreeItemFlags.None, TTreeItemFlags.None}, _
                 {1, 2, 3}.Select(Function(i) m_Host.Dtm.Items("SetPresentationForDDReference." & i).TreeItemFlags).ToArray())
  End Sub

  <Fact>
  Public Sub J27_WriteProtection()
    ' 0 allows the write and 128 blocks it.
    Assert.True(CBool(Run("PreWrite_CheckProtection", "0")))
    Assert.False(CBool(Run("PreWrite_CheckProtection", "128")))
    Assert.True(CBool(Run("PostRead_AccessRight", "128")))
    ' After both the blocked write and the read of 128, exactly one message exists.
    Assert.Equal({"The device is write protected: writing is impossible."}, m_Host.Messages)
    ' Neither access right 1 nor a read during a download adds another message.
    Run("PostRead_AccessRight", "1")
    m_Host.Dtm.InvokeFunction("PostRead_AccessRight", TCurrentAction.DEV_DOWNLOAD)
    Assert.Single(m_Host.Messages)
  End Sub

  <Fact>
  Public Sub J28_DefaultsAndRanges()
    ' With no arguments set, defaults 100, 0 and 0.5 fill items 1 to 3; values that are given are
    ' kept.
    Run("GlobalValidate")
    Assert.Equal({"100", "0", "0.5"}, {Value("GlobalValidate.1"), Value("GlobalValidate.2"), Value("GlobalValidate.3")})
    Run("GlobalValidate", Nothing, "7", "8")
    Assert.Equal({"7", "8"}, {Value("GlobalValidate.1"), Value("GlobalValidate.2")})
    Assert.Equal("131", Run("GetDefault_IdentNumberSelector", "15"))
    Assert.Equal("0", Run("GetDefault_IdentNumberSelector", "22"))
    Assert.Equal("1", Run("GetDefault_IdentNumberSelector", "11"))
    Assert.Equal("40", Run("GetDefault_OutScale_AI", "1"))
    ' The unit code in argument 4 changes the default from 40 to "100.0".
    Assert.Equal("100.0", Run("GetDefault_OutScale_AI", "1", Nothing, Nothing, Nothing, "1342"))
    Assert.Equal("0.2", Run("GetDefault_AlarmHys_AI"))
    Assert.Equal("10", Run("GetValue_FromRange", "25", "10", "50"))
    Assert.Equal("10", Run("GetAbsValue_FromRange", "25", "50", "10"))
    ' The range ends at 5 - 2 = 3; when the second value is larger, "0.0" comes back instead.
    Assert.Equal("0..3", Run("GetLFCHysteresis_Range", "5", "2"))
    Assert.Equal("0.0", Run("GetLFCHysteresis_Range", "2", "5"))
    ' 1 m3/h in m3/s, times 43800, in l/s.
    Assert.Equal(CDbl(CSng(1 / 3600 * 43800 * 1000)).ToString(), Run("GetDefault_Lim_TOT"))
    ' The function also writes "1" into its argument 1.
    Assert.Equal("1", Value("GetDefault_Lim_TOT.1"))
  End Sub

  <Fact>
  Public Sub J29_ChannelAndUnitSetup()
    ' Each Answers entry answers the next question the function asks.
    m_Host.Answers.Enqueue(DialogResult.Yes)
    Run("SetChannel_AI", Nothing, "0", "40", "1349")
    ' Yes takes the inputs over: unit 1349 into item 7 and 40 into item 11, with 0.2 (the
    ' hysteresis default from GetDefault_AlarmHys_AI) in item 13.
    Assert.Equal({"1349", "40", "0", "0.2"}, {Value("SetChannel_AI.7"), Value("SetChannel_AI.11"), Value("SetChannel_AI.16"), Value("SetChannel_AI.13")})
    m_Host.Answers.Enqueue(DialogResult.No)
    Run("SetChannel_AI", Nothing, "0", "40", "1349")
    ' No keeps unit 1342 and 100 in item 11, while 40 lands in item 9.
    Assert.Equal({"1342", "40", "100"}, {Value("SetChannel_AI.7"), Value("SetChannel_AI.9"), Value("SetChannel_AI.11")})
    m_Host.Answers.Enqueue(DialogResult.Yes)
    ' Limit and minimum in l/s go to the default unit m3/h, scaled by 43800; the inputs are kept.
    Run("SetChannel_TOT", Nothing, Nothing, "1", "0.5", "1351")
    Assert.Equal({"1349", "1349", "1", "0.5", "1351"}, {Value("SetChannel_TOT.10"), Value("SetChannel_TOT.11"), Value("SetChannel_TOT.2"), Value("SetChannel_TOT.3"), Value("SetChannel_TOT.4")})
    ' 1 l/s is 3.6 m3/h, so a limit of 1 becomes 3.6 * 43800 and a minimum of 0.5 becomes 1.8 *
    ' 43800, compared to 6 decimals.
    Assert.Equal(3.6 * 43800, m_Host.Dtm.Items("SetChannel_TOT.16").DoubleValue, 6)
    Assert.Equal(1.8 * 43800, m_Host.Dtm.Items("SetChannel_TOT.14").DoubleValue, 6)
    Run("UpdateChannelUnit")
    Assert.Equal({"10", "1351"}, {Value("UpdateChannelUnit.5"), Value("UpdateChannelUnit.3")})
    m_Host.Answers.Enqueue(DialogResult.Yes)
    Run("UpdateFBUnit", Nothing, Nothing, Nothing, Nothing, "1001", "1000", Nothing, Nothing, "100", "0", "0.5")
    ' Both range ends shift by -273.15 (100 gives -173.15, checked to 6 characters because of
    ' float digits, and 0 gives -273.15); the hysteresis 0.5 is a width, keeps its value and
    ' brings no message.
    Assert.Equal({"-173.1", "-273.15", "0.5"}, {Value("UpdateFBUnit.8").Substring(0, 6), Value("UpdateFBUnit.9"), Value("UpdateFBUnit.10")})
    Assert.Empty(m_Host.Messages.Where(Function(m) m.StartsWith("The hysteresis")))
    Run("ChangeNominalSizeUnit", "4", "1013", "1")
    ' 4 * 25.4 = 101.6; the other way 100 / 25.4 ≈ 3.94 is shown as 4.
    Assert.Equal("101.6", Value("ChangeNominalSizeUnit.0"))
    Run("ChangeNominalSizeUnit", "100", "1019", "0")
    Assert.Equal("4", Value("ChangeNominalSizeUnit.0"))
    Run("PostEdit_CalType")
    Assert.Equal({"1347", "1019", "1342"}, {Value("PostEdit_CalType.3"), Value("PostEdit_CalType.5"), Value("PostEdit_CalType.6")})
    ' The second lower unit follows the default one only when that one moves.
    Run("PostEdit_SetCalType")
    Assert.Equal({"21", "1013", "1342", "1342"}, {Value("PostEdit_SetCalType.0"), Value("PostEdit_SetCalType.3"), Value("PostEdit_SetCalType.5"), Value("PostEdit_SetCalType.6")})
  End Sub

  <Fact>
  Public Sub J29_UnitUpdateOfAnAiBlockAsksAndKeepsTheHysteresis()
    ' With No, item 8 keeps 100 unconverted.
    m_Host.Answers.Enqueue(DialogResult.No)
    Run("UpdateFBUnit", Nothing, Nothing, Nothing, Nothing, "1002", "1001", Nothing, Nothing, "100")
    Assert.Equal("100", Value("UpdateFBUnit.8"))
    m_Host.Answers.Enqueue(DialogResult.Yes)
    ' Run with no values reuses the unit codes and 100 left from the previous call; Yes now
    ' converts 100 * 1.8 + 32 = 212, rounded to 6 decimals, and keeps the hysteresis 0.5 while
    ' reporting that it was not converted, unlike the Yes case in the test above.
    Run("UpdateFBUnit")
    Assert.Equal({"212", "0.5"}, {Math.Round(m_Host.Dtm.Items("UpdateFBUnit.8").DoubleValue, 6).ToString(), Value("UpdateFBUnit.10")})
    Assert.Equal("The hysteresis was not converted.", m_Host.Messages.Last())
  End Sub

  <Fact>
  Public Sub J30_VisibilityAndPostEdits()
    ' 0 hides item 2 and 1 shows it again.
    Run("SetVisibilityFailSafe", "0")
    Assert.Equal(TTreeItemFlags.Invisible, m_Host.Dtm.Items("SetVisibilityFailSafe.2").TreeItemFlags)
    Run("SetVisibilityFailSafe", "1")
    Assert.Equal(TTreeItemFlags.None, m_Host.Dtm.Items("SetVisibilityFailSafe.2").TreeItemFlags)
    Run("SetResetSupressFrameMessages", Nothing, "5")
    Assert.Equal("5", Value("SetResetSupressFrameMessages.0"))
    ' Selection 0 clears item 1 to "0"; selection 1 keeps the 5.
    Run("PostEdit_GK_Selection", "0", "5")
    Assert.Equal("0", Value("PostEdit_GK_Selection.1"))
    Run("PostEdit_GK_Selection", "1", "5")
    Assert.Equal("5", Value("PostEdit_GK_Selection.1"))
    ' Only selector 131 warns about the cyclic data; 1 adds no message.
    Run("PostEdit_IdentNumberSelector", "1")
    Assert.Empty(m_Host.Messages)
    Run("PostEdit_IdentNumberSelector", "131")
    Assert.Equal({"Changing the ident number changes the device's cyclic data."}, m_Host.Messages)
  End Sub

  <Fact>
  Public Sub J31_BusParameters()
    Dim bmcp As New ICS.DTM.Comm_PB.BMCP.CSlaveBMCP(True)
    ' The default parameter string for 12 must parse; the fields it yields are then checked one by
    ' one.
    Assert.True(bmcp.SetBMCP(CStr(Run("GetDefault_BMCP", "12"))))
    Assert.Equal({"9740", "94418485", "0C"}, {bmcp.Prm_Ident_Number, bmcp.Cfg_Data, bmcp.Std_Max_Channel_Data_Len})
    ' The mode goes into the parameter string in item 1, as the last user parameter byte: 01 for
    ' mode 1 and 00 for mode 0.
    Assert.True(CBool(Run("SetStatusMode", "1")))
    bmcp.SetBMCP(Value("SetStatusMode.1"))
    Assert.Equal("0000000001", bmcp.Prm_User_Prm_Data)
    Run("SetStatusMode", "0")
    bmcp.SetBMCP(Value("SetStatusMode.1"))
    Assert.Equal("0000000000", bmcp.Prm_User_Prm_Data)
    Assert.True(CBool(Run("GetBMCP")))
  End Sub
End Class
