Imports BelraTra.ComPorts

' The RS-485 bus against the stand-in device (addresses 11-14): bus configuration, Create RS-485
' DB, the device combo, Synchronise All, PI Update (All), Global Commands, H/W address and Gas
' Mixture. Each test switches to RS-485 and back, and restores the saved bus.
Public Class BusTests

    ''' <summary>
    ''' Each entry is index, address, name and a trailing 1/0 flag. The tests treat address 14 (flag
    ''' 0) as the inactive device, so the status label counts this bus as "4/3".
    ''' </summary>
    Private Shared ReadOnly ThreeActive() As String = {"1,11,Device #1,1", "2,12,Device #2,1", "3,13,Device #3,1", "4,14,Device #4,0"}
    ''' <summary>
    ''' One AppdbData record per device, compared whole. The first character is swapped for "3" in a
    ''' test, and that value comes back as the device's GasTableNumber.
    ''' </summary>
    Private Shared ReadOnly DefaultRecord As String = "0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M"

    ''' <summary>
    ''' Gives the tests the same settings object the program reads, so writing RS485Bus or AppdbData
    ''' here is what the program's dialogs load.
    ''' </summary>
    Private Shared ReadOnly Property Settings As BelraTra.My.MySettings
        Get
            Return BelraTra.My.MySettings.Default
        End Get
    End Property

    ' Runs the test in RS-485 mode on the given bus, then restores the saved bus and RS-232 mode.
    Private Sub OnBus(ByVal bus() As String, ByVal test As Action(Of MainForm))
        ' Both lists are copied with ToArray before anything changes, so the later Clear and
        ' AddRange calls cannot alter the copies used for restoring.
        Dim form = Program()
        Dim savedBus() As String = Settings.RS485Bus.Cast(Of String).ToArray
        Dim savedData() As String = Settings.AppdbData.Cast(Of String).ToArray
        ' The port's state is recorded so the Finally block closes it only when this helper opened
        ' it.
        Dim wasOpen As Boolean = form.UserPort1.SelectedPort.IsOpen
        OpenPort()
        SetInterface(True)
        Try
            ' The bus is applied inside the Try, so a failure while applying it still runs the
            ' restore.
            ApplyBus(bus)
            ' Under Mono the harness's modal dialogs leave the main form disabled.
            form.Enabled = True
            test(form)
        Finally
            ' Waits for the transmit queue to empty (tail index back to 0), then pumps messages,
            ' so the test's outstanding commands and replies are handled before the bus and
            ' interface are switched back.
            WaitFor(Function() TxQueueTailIndex = 0)
            Pump(300)
            ' The records are put back before the saved bus is applied, so the bus dialog's OK
            ' works on the original records.
            Settings.AppdbData.Clear()
            Settings.AppdbData.AddRange(savedData)
            ApplyBus(savedBus)
            SetInterface(False)
            ' The menu item toggles the port, so it is clicked only when the port was closed
            ' before the test.
            If Not wasOpen Then form.mnuCommands_OpenOrClosePort1.PerformClick()
        End Try
    End Sub

    ' Saves the bus through the bus dialog's OK (tool-strip button).
    Private Sub ApplyBus(ByVal bus() As String)
        ' The settings are written first and the dialog is only confirmed, so the dialog loads
        ' this list and its OK makes the program apply it. WhenShown is armed before the click
        ' because the modal dialog blocks the click until it closes.
        Settings.RS485Bus.Clear()
        Settings.RS485Bus.AddRange(bus)
        WhenShown(Of BusSettingsDialog)(Sub(d) d.btnOK.PerformClick())
        Program().ToolStripButton5.PerformClick()
    End Sub

    ''' <summary>
    ''' True selects RS-485 and False selects RS-232, through the port settings dialog's OK, armed
    ''' before the modal dialog opens.
    ''' </summary>
    Private Sub SetInterface(ByVal rs485 As Boolean)
        WhenShown(Of PortSettingsDialog)(Sub(d)
                                             d.SelectInterfaceType(rs485)
                                             d.btnOK.PerformClick()
                                         End Sub)
        Program().mnuProperties_PortSettings1.PerformClick()
    End Sub

    ' Answers every message box that shows, however many, until disposed.
    Private Function AnswerBoxes(ByVal result As DialogResult) As Timer
        ' Polls every 50 ms on the UI thread, so it keeps firing while a modal box runs its own
        ' message loop. Setting DialogResult closes each box it finds. Message boxes are
        ' recognised by the type name of their form. Callers dispose the timer with Using, which
        ' stops it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' ToArray takes a snapshot, because closing a box changes
                                   ' Application.OpenForms while the loop runs.
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.GetType.Name = "MessageBoxForm").ToArray
                                       box.DialogResult = result
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' The device combo's items, which hold the device addresses.
    ''' </summary>
    Private Function ComboItems(ByVal form As MainForm) As String()
        Return form.ToolStripComboBox1.Items.Cast(Of String).ToArray
    End Function

    <Fact>
    Public Sub BusConfigEditsTheDevicesAndRefreshesTheDeviceList()
        ' Trace: the dialog opens with 11, 12, 13, 14 and a blank row. Row 0 (11) is deleted, so
        ' 12 becomes row 0 and gets renamed. Row 2 is now 14, which is made active. 15 is added as
        ' inactive. On save the entries are renumbered 1 to 4.
        OnBus(ThreeActive, Sub(form)
                               ' Marks the record of device 12 (index 1) so the test can follow it
                               ' after the first row is removed.
                               Settings.AppdbData(1) = "3" & DefaultRecord.Substring(1)
                               Dim rows As Integer
                               WhenShown(Of BusSettingsDialog)(Sub(d)
                                                                   rows = d.dgvBus.Rows.Count
                                                                   d.dgvBus.Rows.RemoveAt(0)
                                                                   ' The saved list shows "Mix B", so the comma, which
                                                                   ' separates the fields of an entry, does not survive
                                                                   ' into the name.
                                                                   d.dgvBus.Rows(0).Cells(2).Value = "Mix, B"
                                                                   d.dgvBus.Rows(2).Cells(3).Value = True
                                                                   d.dgvBus.Rows.Add(Nothing, "15", "Device #5", False, Nothing)
                                                                   d.btnOK.PerformClick()
                                                               End Sub)
                               form.RS485BusConfigurationToolStripMenuItem.PerformClick()
                               Assert.Equal(5, rows)       ' four devices and the row for a new one
                               ' Kept for the next start: read back from the saved settings.
                               Settings.Reload()
                               Assert.Equal({"1,12,Mix B,1", "2,13,Device #3,1", "3,14,Device #4,1", "4,15,Device #5,0"}, Settings.RS485Bus.Cast(Of String))
                               ' The records move with their rows.
                               Assert.Equal({"3" & DefaultRecord.Substring(1), DefaultRecord, DefaultRecord, DefaultRecord}, Settings.AppdbData.Cast(Of String))
                               ' Device 12's record moved from index 1 to index 0 along with its
                               ' row, so its gas table number is now found on device 0.
                               Assert.Equal("3", allGiDevices(0).GasTableNumber)
                               Assert.True(allGiDevices(2).PresentOnBus)
                               Assert.False(allGiDevices(3).PresentOnBus)
                               Assert.Equal({"12", "13", "14", "15"}, ComboItems(form))
                               ' Four devices, of which 12, 13 and 14 are active.
                               Assert.Equal("Total Devices: 4/3", form.ToolStripStatusLabel8.Text)
                               ' With 11 removed, the first row's address, 12, becomes the current
                               ' address.
                               Assert.Equal("12", form.strCurrentAddress)
                           End Sub)
    End Sub

    <Fact>
    Public Sub CreateRs485DbWritesTheFourDefaultDevices()
        ' Cancelling the confirmation box leaves the single-entry bus untouched. Answering OK on
        ' the second control replaces it with four devices.
        OnBus({"1,21,X,1"}, Sub(form)
                                Using AnswerBoxes(DialogResult.Cancel)
                                    form.ToolStripMenuItem2.PerformClick()
                                End Using
                                Assert.Equal({"1,21,X,1"}, Settings.RS485Bus.Cast(Of String))
                                Using AnswerBoxes(DialogResult.OK)
                                    form.ToolStripButton1.PerformClick()
                                End Using
                                ' Only the index and address prefix of each entry is compared. The
                                ' last character is the active flag, so only device 11 ends up
                                ' active.
                                Assert.Equal({"1,11,", "2,12,", "3,13,", "4,14,"}, Settings.RS485Bus.Cast(Of String).Select(Function(s) s.Substring(0, 5)))
                                Assert.Equal({"1", "0", "0", "0"}, Settings.RS485Bus.Cast(Of String).Select(Function(s) s.Substring(s.Length - 1)))
                                Assert.Equal(Enumerable.Repeat(DefaultRecord, 4), Settings.AppdbData.Cast(Of String))
                                Assert.Equal({"11", "12", "13", "14"}, ComboItems(form))
                                ' Four devices in the database, of which one is active.
                                Assert.Equal("Total Devices: 4/1", form.ToolStripStatusLabel8.Text)
                                Assert.False(allGiDevices(1).PresentOnBus)
                            End Sub)
    End Sub

    <Fact>
    Public Sub TheDeviceComboMakesADeviceCurrent()
        ' The status label shows index plus one: index 2 selects address 13 and reads "Current
        ' Device: 3".
        OnBus(ThreeActive, Sub(form)
                               form.ToolStripComboBox1.SelectedIndex = 2
                               Assert.Equal(2, form.CurDevInd)
                               Assert.Equal("13", form.strCurrentAddress)
                               Assert.Equal("Current Device: 3", form.ToolStripStatusLabel7.Text)
                               form.ToolStripComboBox1.SelectedIndex = 0
                           End Sub)
    End Sub

    <Fact>
    Public Sub AnInactiveDeviceAndANonNumericGlobalSetPointAreRefused()
        OnBus(ThreeActive, Sub(form)
                               Using AnswerBoxes(DialogResult.OK)
                                   ' Index 3 is the inactive address 14. Its message box is
                                   ' answered, and the asserts show the combo falls back to index
                                   ' 0 and device 11.
                                   form.ToolStripComboBox1.SelectedIndex = 3
                               End Using
                               Assert.Equal(0, form.ToolStripComboBox1.SelectedIndex)
                               Assert.Equal(0, form.CurDevInd)
                               Assert.Equal("11", form.strCurrentAddress)
                               Dim before = allGiDevices(0).SavedSetPoint
                               ' A non-numeric entry, "1x", is typed into the Global Set Point
                               ' input. The asserts then check that nothing was queued, the saved
                               ' set point is unchanged and the menu is enabled again.
                               WhenShown(Function(f) f.Text = "Global Set Point", Sub(f)
                                                                                      f.Controls.OfType(Of TextBox).First.Text = "1x"
                                                                                      f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                                                  End Sub)
                               Using AnswerBoxes(DialogResult.OK)
                                   form.SetPointToolStripMenuItem.PerformClick()
                               End Using
                               Pump(500)
                               Assert.Equal(0, TxQueueTailIndex)
                               Assert.Equal(before, allGiDevices(0).SavedSetPoint)
                               Assert.True(form.MenuStrip1.Enabled)
                           End Sub)
    End Sub

    <Fact>
    Public Sub SynchroniseAllReadsEveryActiveDevice()
        OnBus(ThreeActive, Sub(form)
                               ' The serial number is cleared so that the later assertion proves
                               ' the synchronisation read it from the device.
                               allGiDevices(2).SerialNumber = ""
                               form.SynchroniseAllToolStripMenuItem.PerformClick()
                               ' Waits up to 40 s for the synchronisation flag to clear.
                               Assert.True(WaitFor(Function() Not form.SyncAllActive, 40000))
                               For i As Integer = 0 To 2
                                   Assert.True(allPiDevices(i).ActuallyOnBus, "device " & i)
                                   ' Expected serials step by 11 per device: SIM104700, SIM104711
                                   ' and SIM104722 for i = 0, 1 and 2. Full scales are 100.0,
                                   ' 200.0 and 300.0.
                                   Assert.Equal("SIM" & (104700 + i * 11), allGiDevices(i).SerialNumber)
                                   Assert.Equal((100 * (i + 1)).ToString("0.0"), allGiDevices(i).FullScaleFlow)
                               Next
                               ' The inactive fourth device is not found on the bus.
                               Assert.False(allPiDevices(3).ActuallyOnBus)
                               Assert.Equal(0, form.CurDevInd)
                               Assert.True(form.MenuStrip1.Enabled)
                           End Sub)
    End Sub

    <Fact>
    Public Sub PIUpdateAllShowsEveryDeviceItsRowsActOnTheirDeviceAndThePILogRecordsAll()
        ' TickCount makes the log name unique per run. The file is read and deleted after OnBus
        ' returns.
        Dim log As String = IO.Path.Combine(IO.Path.GetTempPath(), "BusTests_" & Environment.TickCount & ".dpi")
        OnBus(ThreeActive, Sub(form)
                               ' Replaces the suggested name ending "_PILog" in the Save As dialog
                               ' with the temporary path, then saves.
                               WhenShown(Function(f) f.Text = "Save As", Sub(f)
                                                                             f.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith("_PILog")).Text = log
                                                                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                                                         End Sub)
                               ' This click raises the Save As dialog. The same item is clicked
                               ' again in the Finally block.
                               form.ToolStripMenuItem1.PerformClick()
                               ' The synchronisation sends each device its stored valve mode, so all three start closed.
                               For i As Integer = 0 To 2 : allGiDevices(i).ValveMode = "C" : Next
                               Try
                                   form.RunPIUpdateAllToolStripMenuItem.PerformClick()
                                   Assert.True(WaitFor(Function() form.AllPIallRead, 40000))
                                   Assert.Equal(3, form.TotalPIDev)
                                   ' One row per active device, numbered 1 to 3.
                                   Assert.Equal({"1", "2", "3"}, Enumerable.Range(0, 3).Select(Function(k) form.DeviceNum(k).Text))
                                   Assert.All({form.DeviceNum(2), form.TagName(2), form.FlowRate(2), form.Totalizer(2), form.FlowAlarm(2)}, Sub(c) Assert.True(Drawn(c), c.Text))
                                   ' Row 2 (device 12): valve Auto and set point 40; the other rows stay closed.
                                   ' As a user does, each with the control in focus.
                                   form.ActiveControl = form.ValveMode(1)
                                   form.ValveMode(1).SelectedItem = "Auto"
                                   ' The valve-mode request must finish before the set point is
                                   ' typed.
                                   Assert.True(WaitFor(Function() Not form.AllPIVMRequest))
                                   form.ActiveControl = form.SetPoint(1)
                                   ' The box is cleared so the typed keys replace its text. The
                                   ' Enter key sends the value.
                                   form.SetPoint(1).Text = ""
                                   TypeKeys(form.SetPoint(1), "40" & vbCr)
                                   ' The numeric part of a flow label is the text before its first
                                   ' space. Val returns 0 for an empty reading.
                                   Dim flow = Function(k As Integer) Val(form.FlowRate(k).Text.Split(" "c)(0))
                                   ' With set point 40, a reading above 38 counts as reached.
                                   Assert.True(WaitFor(Function() flow(1) > 38, 20000), form.FlowRate(1).Text)
                                   Assert.Equal("A", allGiDevices(1).ValveMode)
                                   Assert.Equal(0, flow(0))
                                   Assert.Equal(0, flow(2))
                                   ' Starts the PI log. The six-second pump lets enough rows
                                   ' accumulate for the row assertions below.
                                   form.btnPILogControl.PerformClick()
                                   Pump(6000)
                               Finally
                                   ' Stops the update run if it is still going, so the closing
                                   ' click and the restore find the bus quiet.
                                   If form.RunAllPIupdateActive Then form.RunPIUpdateAllToolStripMenuItem.PerformClick()
                                   Idle()
                                   form.ToolStripMenuItem1.PerformClick()
                               End Try
                           End Sub)
        Dim lines() As String = IO.File.ReadAllLines(log)
        IO.File.Delete(log)
        Assert.Contains("Device# 1  Device #1", lines(0))
        Assert.Contains("Device# 3  Device #3", lines(0))
        ' A row: the time, then flow, totalizer and alarm of each of the three devices.
        Assert.True(lines.Length > 5, String.Join(vbLf, lines))
        ' One time column plus flow, totalizer and alarm for each of three devices gives 1 + 3 × 3
        ' = 10 fields.
        Assert.Equal(1 + 9, lines(5).Split({vbTab}, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub

    <Fact>
    Public Sub GlobalCommandsReachEveryActiveDevice()
        OnBus(ThreeActive, Sub(form)
                               ' Each step is a menu item, the SetRefMode every active device must
                               ' reach, and the valve mode it must reach. "?" means the valve mode
                               ' is not checked.
                               Dim steps = {Tuple.Create(form.AnalogToolStripMenuItem, "A", "?"), Tuple.Create(form.OpenToolStripMenuItem, "A", "O"),
                                            Tuple.Create(form.CloseToolStripMenuItem, "A", "C"), Tuple.Create(form.DigitalToolStripMenuItem, "D", "C"),
                                            Tuple.Create(form.AutoToolStripMenuItem, "D", "A")}
                               For Each s In steps
                                   s.Item1.PerformClick()
                                   ' A step passes only when all three active devices match and
                                   ' the current device is back at index 0.
                                   Assert.True(WaitFor(Function() Enumerable.Range(0, 3).All(Function(i) allGiDevices(i).SetRefMode = s.Item2 AndAlso
                                       (s.Item3 = "?" OrElse allGiDevices(i).ValveMode = s.Item3)) AndAlso form.CurDevInd = 0), s.Item1.Text)
                               Next
                               WhenShown(Function(f) f.Text = "Global Set Point", Sub(f)
                                                                                      f.Controls.OfType(Of TextBox).First.Text = "25"
                                                                                      f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                                                  End Sub)
                               ' The set points are cleared so the wait only succeeds on values
                               ' read back after the command.
                               For i As Integer = 0 To 2 : allPiDevices(i).SetPoint = "" : Next
                               form.SetPointToolStripMenuItem.PerformClick()
                               ' The entered 25 is read back formatted as "25.0" on each active
                               ' device.
                               Assert.True(WaitFor(Function() Enumerable.Range(0, 3).All(Function(i) allPiDevices(i).SetPoint = "25.0") AndAlso form.CurDevInd = 0))
                               Idle()
                               ' The inactive device keeps its record; the current device is restored.
                               Assert.Equal("D", allGiDevices(3).SetRefMode)
                               Assert.Equal("C", allGiDevices(3).ValveMode)
                               Assert.Equal(0, form.CurDevInd)
                               Assert.Equal("11", form.strCurrentAddress)
                           End Sub)
    End Sub

    <Fact>
    Public Sub HWAddressFindsTheDeviceAndChangesItsAddress()
        OnBus(ThreeActive, Sub(form)
                               ' The receive timeout is shortened to 150 ms so unanswered probes
                               ' during the search end sooner. It is restored after the dialog
                               ' closes.
                               Dim timeOut As Integer = form.tmrRxTimeOut.Interval
                               Dim found As String = Nothing, reply As String = Nothing, changed As String = Nothing, back As String = Nothing
                               form.tmrRxTimeOut.Interval = 150
                               WhenShown(Of HW_RS485Find)(Sub(d)
                                                              Try
                                                                  d.btnSearch.PerformClick()
                                                                  WaitFor(Function() d.lblAddress.Text.StartsWith("Found"), 20000)
                                                                  found = d.lblAddress.Text
                                                                  reply = d.lblReply.Text
                                                                  ' The address is changed to 21 and then back to 11,
                                                                  ' which leaves the device where the rest of the
                                                                  ' tests expect it.
                                                                  For Each address In {"21", "11"}
                                                                      d.txtNewAddress.Text = address
                                                                      d.btnChange.PerformClick()
                                                                      ' The notification label turning visible marks the
                                                                      ' end of each change.
                                                                      WaitFor(Function() d.lblNotify1.Visible)
                                                                      If address = "21" Then changed = d.lblNotify1.Text Else back = d.lblNotify1.Text
                                                                  Next
                                                              Finally
                                                                  ' Exit is clicked in the Finally block, so the modal
                                                                  ' dialog closes even if a wait fails.
                                                                  d.btnExit.PerformClick()
                                                              End Try
                                                          End Sub)
                               Using AnswerBoxes(DialogResult.OK)
                                   form.HWRS485AddressToolStripMenuItem.PerformClick()
                               End Using
                               form.tmrRxTimeOut.Interval = timeOut
                               Assert.Equal("Found at address: 11", found)
                               Assert.Equal("MD", reply)
                               Assert.Equal("Success: new address is 21", changed)
                               Assert.Equal("Success: new address is 11", back)
                               Assert.Equal("11", form.strCurrentAddress)
                           End Sub)
    End Sub

    <Fact>
    Public Sub GasMixtureSetsEachDevicesShareAndStartsAndStopsTheFlow()
        OnBus(ThreeActive, Sub(form)
                               Dim maxFlow() As String = Nothing, setPoints() As String = Nothing
                               Dim flowing, stopped As Boolean
                               WhenShown(Of Mixture)(Sub(m)
                                                         Try
                                                             ' Full scales are read before any change. The
                                                             ' asserts expect 100.0, 200.0 and 300.0.
                                                             maxFlow = {m.lblMaxFlow(0).Text, m.lblMaxFlow(1).Text, m.lblMaxFlow(2).Text}
                                                             ' 120 SLPM at 50 %, 25 % and 25 % gives 60, 30 and
                                                             ' 30 SLPM, each allowed 1.5 SLPM of error.
                                                             m.txtTotalFlow.Text = "120"
                                                             m.txtPercent(0).Text = "50"
                                                             m.txtPercent(1).Text = "25"
                                                             m.txtPercent(2).Text = "25"
                                                             m.btnStart.PerformClick()
                                                             ' 60, 30 and 30 SLPM
                                                             flowing = WaitFor(Function() Enumerable.Range(0, 3).All(Function(i) Math.Abs(Val(m.lblCurFlowRate(i).Text) - {60, 30, 30}(i)) < 1.5), 20000)
                                                             ' Saved set points are percentages of each device's
                                                             ' full scale: 60/100 = 60.0, 30/200 = 15.0 and
                                                             ' 30/300 = 10.0.
                                                             setPoints = Enumerable.Range(0, 3).Select(Function(i) allGiDevices(i).SavedSetPoint).ToArray
                                                             m.btnStop.PerformClick()
                                                             ' Stopping must close every valve and bring each
                                                             ' reading below 1.
                                                             stopped = WaitFor(Function() Enumerable.Range(0, 3).All(Function(i) allGiDevices(i).ValveMode = "C" AndAlso Val(m.lblCurFlowRate(i).Text) < 1), 20000)
                                                         Finally
                                                             m.btnClose.PerformClick()
                                                         End Try
                                                     End Sub)
                               form.GasMixtureToolStripMenuItem.PerformClick()
                               ' The mixture may take up to 90 s to end after the window closes.
                               Assert.True(WaitFor(Function() Not form.MixtureActive, 90000))
                               Assert.Equal({"100.0", "200.0", "300.0"}, maxFlow)
                               ' 60, 30 and 30 SLPM of 100, 200 and 300 SLPM full scale.
                               Assert.Equal({"60.0", "15.0", "10.0"}, setPoints)
                               Assert.True(flowing)
                               Assert.True(stopped)
                               Assert.False(form.MixtureActive)
                               ' The mixture window's configuration flag is cleared once it
                               ' closes.
                               Assert.False(BelraTra.My.MyProject.Forms.Mixture.MixtureConfLoaded)
                               Assert.Equal("11", form.strCurrentAddress)
                           End Sub)
    End Sub

End Class
