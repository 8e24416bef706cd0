Imports Xunit
Imports C1.Win.C1FlexGrid

''' <summary>Jobs J18-J23: diagnosis, alarm and protection panels of part 004 against the device stand-in.</summary>
Public Class DiagnosisTests
  ''' <summary>The rows of a grid as "name=value[=col2]", captions left out.</summary>
  Private Shared Function Rows(ByVal aGrid As C1FlexGrid) As String()
    ' Row r of the result is grid row r + Rows.Fixed, and every column joins in, column 0
    ' included. With one fixed row, Rows(grid)(2) is grid row 3.
    Return Enumerable.Range(aGrid.Rows.Fixed, aGrid.Rows.Count - aGrid.Rows.Fixed).Select(Function(r) String.Join("=", Enumerable.Range(0, aGrid.Cols.Count).Select(Function(c) Convert.ToString(aGrid(r, c))))).ToArray()
  End Function

  ''' <summary>Clicks a cell (a check box) as a user would.</summary>
  Private Shared Sub Click(ByVal aGrid As C1FlexGrid, ByVal aRow As Integer, ByVal aCol As Integer)
    ' The grid's cells live in an inner DataGridView, so the click goes to that control.
    Dim view As DataGridView = aGrid.Controls.OfType(Of DataGridView)().First()
    view.CurrentCell = view(aCol, aRow)
    ' OnCellClick is protected, so reflection calls it to run the same handling as a mouse click;
    ' making the cell current first lets that handling act on the clicked cell.
    GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New DataGridViewCellEventArgs(aCol, aRow)})
    ' Lets the work the click queued run before the test reads the grid.
    Host.Pump()
  End Sub

  <Fact>
  Public Sub J18_DiagnosisShowsActiveBitsFirst()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Diagnosis").FunctionControl
      Host.Pump()
      Assert.Equal({"Hardware failure electronics=True", "Maintenance required=True", "Hardware failure mechanics=False"}, Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Std")).Take(3))
      Assert.Equal("Empty pipe=True", Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Ext"))(0))
      ' Another language writes each name to its bit's row.
      host.Dtm.SetLanguage(1031)
      Assert.Equal({"Hardware failure electronics=True", "Maintenance required=True", "Hardware failure mechanics=False"}, Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Std")).Take(3))
      ' The zeroed extended word only shows once a cyclic read picks it up, so the Pump waits
      ' until the first row ends in False.
      host.Dtm.Device.Write("DIAG_EXT", "000000000000")
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = True
      Host.Pump(Function() Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Ext"))(0).EndsWith("False"))
      Assert.DoesNotContain("Empty pipe=True", Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Ext")))
      ' Stops the cyclic loop and lets it wind down before the host is disposed.
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = False
      Host.Pump()
    End Using
  End Sub

  <Fact>
  Public Sub J19_DetailedDiagnosisWritesTheFilterOfEditableBitsOnly()
    Using host As New Host(True)
      host.Dtm.Device.Write("DIAG_STD", "0900000000800000")
      Dim panel As Control = host.Open("DetailedDiagnosis").FunctionControl
      Host.Pump()
      Dim grid As C1FlexGrid = Host.Find(Of C1FlexGrid)(panel, "FG_Std")
      ' Active bits come first: bit 47, the one whose filter may be changed, is in row 3.
      Assert.Equal("Extended diagnosis available=True=True", Rows(grid)(2))
      Assert.Equal("Cold start=False=True", Rows(grid)(5))
      ' Only the filter of bit 47 is not gray, wherever the read moved it.
      Assert.Equal({3}, Enumerable.Range(1, 7).Where(Function(r) grid.GetCellStyle(r, 2) Is Nothing))
      host.Dtm.SetLanguage(1031)
      Assert.Equal("Extended diagnosis available=True=True", Rows(grid)(2))
      ' Clicks toggle filter cells: row 6 turns on and the editable row 3 turns off before the
      ' mask is written.
      Click(grid, 6, 2)
      Assert.Equal("True", Convert.ToString(grid(6, 2)))
      Click(grid, 3, 2)
      Assert.Equal("False", Convert.ToString(grid(3, 2)))
      Host.Click(panel, "btnWriteMasks")
      Assert.Equal("FFFFFFFFFF7FFFFF", host.DeviceValue("DIAG_STD_FILTER"))
    End Using
  End Sub

  <Fact>
  Public Sub J20_LongStatusWordsAreReadFromTheirArguments()
    Using host As New Host(True)
      Dim panel As Control = host.Open("GDC_LongStatus").FunctionControl
      ' The Pump ends once the last text box shows its value, so all boxes have been filled by
      ' then.
      Host.Pump(Function() Host.Find(Of TextBox)(panel, "tbx_10").Text = "0x00000000")
      ' Each long status word shows in two boxes: its 32-bit value and a 16-bit form.
      Assert.Equal({"0x00000006", "0x0006"}, {Host.Find(Of TextBox)(panel, "tbx_6").Text, Host.Find(Of TextBox)(panel, "tbx_6_1").Text})
      Assert.Equal({"0x00000001", "0x0001"}, {Host.Find(Of TextBox)(panel, "tbx_1").Text, Host.Find(Of TextBox)(panel, "tbx_1_1").Text})
      host.Dtm.Device.Write("PB_LS9", "00000099")
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = True
      Host.Pump(Function() Host.Find(Of TextBox)(panel, "tbx_9").Text = "0x00000099")
      ' After the loop stops, the last value read stays on screen.
      Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate").Checked = False
      Host.Pump()
      Assert.Equal("0x00000099", Host.Find(Of TextBox)(panel, "tbx_9").Text)
    End Using
  End Sub

  <Fact>
  Public Sub J21_HistoryIsReadAndReset()
    Using host As New Host(True)
      ' Access level 1 allows marking rows; the test that leaves it unset gets a refusal.
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      Dim panel As Control = host.Open("DiagnosisHistory").FunctionControl
      Host.Click(panel, "btnUpdate")
      Dim grid As C1FlexGrid = Host.Find(Of C1FlexGrid)(panel, "FG_Std")
      Assert.Equal({"Hardware failure electronics=True=False", "Maintenance required=True=False", "Cold start=True=False"}, Rows(grid).Take(3))
      Host.Click(panel, "btnResetAllFlags")
      ' Reset writes zero to the history and refreshes the rows.
      Assert.Equal("00000000", host.DeviceValue("DIAG_HISTORY"))
      Assert.StartsWith("Hardware failure electronics=False", Rows(grid)(0))
    End Using
  End Sub

  <Fact>
  Public Sub J21_NamesAndMarksFollowTheirBits()
    Using host As New Host(True)
      host.Dtm.Items("ACCESS_LEVEL").Value = "1"
      Dim panel As Control = host.Open("DiagnosisHistory").FunctionControl
      Host.Click(panel, "btnUpdate")
      Dim grid As C1FlexGrid = Host.Find(Of C1FlexGrid)(panel, "FG_Std")
      host.Dtm.SetLanguage(1031)
      Assert.Equal({"Hardware failure electronics=True=False", "Maintenance required=True=False", "Cold start=True=False"}, Rows(grid).Take(3))
      ' The mark set on Cold start stays with that bit when the new history reorders the rows.
      Click(grid, 3, 2)
      host.Dtm.Device.Write("DIAG_HISTORY", "01100000")
      Host.Click(panel, "btnUpdate")
      Assert.Equal({"Hardware failure electronics=True=False", "Cold start=True=True", "Hardware failure mechanics=False=False"}, Rows(grid).Take(3))
    End Using
  End Sub

  <Fact>
  Public Sub J21_MarkingNeedsTheServiceAccessLevel()
    Using host As New Host(True)
      Dim panel As Control = host.Open("DiagnosisHistory").FunctionControl
      Host.Click(panel, "btnUpdate")
      Dim grid As C1FlexGrid = Host.Find(Of C1FlexGrid)(panel, "FG_Std")
      Click(grid, 1, 2)
      ' Without the service access level the click is refused with a message and the mark stays
      ' False.
      Assert.Equal({"Enter the service password first."}, host.Messages)
      Assert.False(CBool(grid(1, 2)))
    End Using
  End Sub

  <Fact>
  Public Sub J22_WriteLockingIsReadChangedAndWritten()
    Using host As New Host(True)
      host.Dtm.Device.Write("ACCESS_RIGHTS", "2")
      Dim panel As Control = host.Open("ParameterProtection").FunctionControl
      Host.Pump()
      Assert.Equal({"Write locking active=True", "Service functions unlocked=False"}, Rows(Host.Find(Of C1FlexGrid)(panel, "FG_Acc")).Take(2))
      ' Choosing combo index 1 edits the data-bound parameter, and the button text follows that
      ' choice.
      Host.Find(Of Control)(panel, "prmWriteLocking").Controls.OfType(Of ComboBox)().First().SelectedIndex = 1
      Assert.Equal("Deactivate", Host.Find(Of Button)(panel, "btnWriteLocking").Text)
      Host.Click(panel, "btnWriteLocking")
      Assert.Equal("2457", host.DeviceValue("WRITE_LOCKING"))
      Assert.Equal("Write locking is active.", host.Messages.Last())
    End Using
  End Sub

  <Fact>
  Public Sub J23_AlarmSummaryShowsTheActiveAlarms()
    Using host As New Host(True)
      Dim panel As Control = host.Open("Alarms").FunctionControl
      Host.Pump()
      Dim grid As C1FlexGrid = Host.Find(Of C1FlexGrid)(panel, "FG_AlarmSum")
      Assert.Equal("Upper limit alarm=True=38", Rows(grid)(0))
      Assert.Equal("Upper limit warning=False=36", Rows(grid)(1))
      ' Row 0 is the fixed caption row, and the limit column's caption carries the unit.
      Assert.Equal("Limit [m3/h]", Convert.ToString(grid(0, 2)))
      Assert.Contains("Flow", Host.Find(Of Label)(panel, "lblHeader").Text)
      ' Checked again while a read is pending: that read goes on as the loop, no second one starts.
      Dim completions As Integer = 0
      AddHandler CType(panel, JALDETO.GUI.CJaldetoAuxPrivateGUIComm).CommTransactionsFinished, Sub() completions += 1
      Dim cyclic As CheckBox = Host.Find(Of CheckBox)(panel, "cbxCyclicUpdate")
      cyclic.Checked = True
      cyclic.Checked = False
      cyclic.Checked = True
      cyclic.Checked = False
      ' None of the four toggles is pumped, so all of them happen before the first read ends, and
      ' one completion shows that unchecking ended the loop after that read.
      Host.Pump()
      Assert.Equal(1, completions)
    End Using
  End Sub
End Class
