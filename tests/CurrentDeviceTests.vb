Imports System.IO
Imports System.Reflection

' The current device's jobs on the main window (Synchronise Current, Run PI Update and its live
' controls, the PI and alarm log files, Exit, reply time-outs), against the stand-in device.
Public Class CurrentDeviceTests

    ' The program's copy of the current device's settings (a structure: read it afresh).
    Private Shared Function Dev() As ComPorts.DeviceGeneralInfo
        Return ComPorts.allGiDevices(Program().CurDevInd)
    End Function

    ' A table cell's number ("12.5 %"; Val refuses the unit as a type character).
    Private Shared Function Num(ByVal cell As Label) As Double
        Return Double.Parse(cell.Text.Split(" "c)(0), Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Flow(ByVal form As MainForm) As Double
        Return Num(form.FlowRate(0))
    End Function

    ' Commands > Run PI Update (Current); returns once the live table is polled.
    Private Shared Function StartUpdate() As MainForm
        Dim form = Program()
        form.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() form.tmrPIRead.Enabled AndAlso Not form.SyncCurrentActive))
        Return form
    End Function

    Private Shared Sub StopUpdate(ByVal form As MainForm)
        If form.RunPIupdateActive Then form.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
        WaitFor(Function() Not form.tmrPIRead.Enabled AndAlso Idle())
    End Sub

    ' Sets the valve or SP mode radio as a user click does and waits until the device confirmed
    ' it. The click waits for the queue to empty: ComPorts sets these radios from every M/V reply
    ' and each set queues its command again, so a click while another one is pending ping-pongs.
    Private Shared Sub Choose(ByVal form As MainForm, ByVal radio As RadioButton, ByVal label As ToolStripStatusLabel, ByVal shown As String)
        Assert.True(Idle())
        radio.Checked = True
        Assert.True(WaitFor(Function() label.Text = shown AndAlso Idle()), label.Text)
    End Sub

    <Fact>
    Public Sub SynchroniseCurrentFillsTheDeviceDataAndTheStatusBar()
        Dim form = Program()
        For Each click As Action In {Sub() form.SynchroniseCurrentToolStripMenuItem.PerformClick(), Sub() form.ToolStripButton3.PerformClick()}
            form.ToolStripStatusLabel6.Text = ""
            form.ToolStripStatusLabel10.Text = ""
            form.ToolStripStatusLabel12.Text = ""
            ComPorts.allGiDevices(form.CurDevInd).SerialNumber = ""
            click()
            Assert.True(form.SyncCurrentActive)
            Assert.True(WaitFor(Function() Not form.SyncCurrentActive AndAlso Idle()))
            Dim g = Dev()
            ' The stand-in's serial number, full scale and the gas table's name (mr,1 e mr,100).
            Assert.Matches("^SIM\d+$", g.SerialNumber)
            Assert.Equal("S/N: " & g.SerialNumber, form.ToolStripStatusLabel6.Text)
            Assert.Equal("FS: 100.0 SLPM", form.ToolStripStatusLabel12.Text)
            Assert.Matches("^Gas Table: \d+ \w+", form.ToolStripStatusLabel10.Text)
            Assert.Equal("VM: " & g.ValveMode, form.ToolStripStatusLabel15.Text)
            Assert.Equal("RM: " & g.SetRefMode, form.ToolStripStatusLabel14.Text)
        Next
    End Sub

    <Fact>
    Public Sub RunPIUpdateShowsTheLiveTableFromMenuAndToolStripButton()
        Dim form = Program()
        ' Started with the tool-strip button (F2's twin), stopped with the menu item.
        form.ToolStripButton4.PerformClick()
        Try
            Assert.True(form.RunPIupdateActive)
            Assert.True(WaitFor(Function() form.tmrPIRead.Enabled AndAlso Not form.SyncCurrentActive))
            Assert.True(form.ToolStripButton4.Checked)
            Assert.Equal("Stop PI Update (Current)", form.RunPIUpdateCurrentToolStripMenuItem.Text)
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
            Assert.True(WaitFor(Function() form.FlowRate(0).Text <> "" AndAlso form.FlowAlarm(0).Text <> ""))
            Dim first As String = form.FlowRate(0).Text
            ' The stand-in's flow ripples, so the polled column changes.
            Assert.True(WaitFor(Function() form.FlowRate(0).Text <> first), first)
            Assert.Matches("^-?\d+\.\d+ %$", form.FlowRate(0).Text)
            Assert.Equal("1", form.DeviceNum(0).Text)
            Assert.All({form.DeviceNum(0), form.TagName(0), form.FlowRate(0), form.Totalizer(0), form.FlowAlarm(0)}, Sub(c) Assert.True(Drawn(c), c.Text))
        Finally
            StopUpdate(form)
        End Try
        Assert.False(form.GroupBox3.Visible)
        Assert.False(form.ToolStripButton4.Checked)
        Assert.Equal("Run PI Update (Current)", form.RunPIUpdateCurrentToolStripMenuItem.Text)
    End Sub

    <Fact>
    Public Sub SetPointValveAndSpModeReachTheDeviceWhileTheUpdateRuns()
        Dim form = StartUpdate()
        Try
            Choose(form, form.RadioButton2, form.ToolStripStatusLabel14, "RM: D")
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
            ' Only digits, Backspace and Enter pass; Enter sends the box's value.
            form.SetPoint(0).Focus()
            form.SetPoint(0).Clear()
            TypeKeys(form.SetPoint(0), "6x0" & vbCr)
            Assert.Equal("60", form.SetPoint(0).Text)
            Assert.True(WaitFor(Function() form.ToolStripStatusLabel11.Text = "SP: 60.0 %"), form.ToolStripStatusLabel11.Text)
            Assert.True(WaitFor(Function() Math.Abs(Flow(form) - 60) < 2, 15000), form.FlowRate(0).Text)
            Choose(form, form.RadioButton3, form.ToolStripStatusLabel15, "VM: C")
            Assert.True(WaitFor(Function() Flow(form) = 0, 15000), form.FlowRate(0).Text)
            Choose(form, form.RadioButton5, form.ToolStripStatusLabel15, "VM: O")
            Assert.True(WaitFor(Function() Flow(form) > 100, 15000), form.FlowRate(0).Text)
            ' Analog reference: the stand-in follows its analog input (about 40 %FS).
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
            Choose(form, form.RadioButton1, form.ToolStripStatusLabel14, "RM: A")
            Assert.True(WaitFor(Function() Math.Abs(Flow(form) - 40) < 3, 15000), form.FlowRate(0).Text)
            Choose(form, form.RadioButton2, form.ToolStripStatusLabel14, "RM: D")
        Finally
            StopUpdate(form)
        End Try
    End Sub

    <Fact>
    Public Sub AnAlarmTheFlowCrossesIsShownAndWrittenToTheAlarmLog()
        Dim form = Program()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "cdt_alarm.dal")
        If File.Exists(path) Then File.Delete(path)
        AnswerFileDialog(path)
        form.mnuFile_Read.PerformClick()
        Assert.True(form.AlarmLogFileOpened)
        Assert.Equal("Close Alarm Log File", form.mnuFile_Read.Text)
        StartUpdate()
        Try
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
            If form.btnAlarmC.Text = "Disable Alarm" Then form.btnAlarmC.PerformClick()
            Assert.True(WaitFor(Function() form.FlowAlarm(0).Text = "N" AndAlso Idle()))
            form.btnAlarmC.PerformClick()
            Assert.True(WaitFor(Function() Dev().FlowAlarmMode <> "D" AndAlso Idle()))
            ' Above the high limit, then below the low limit with the valve closed.
            Choose(form, form.RadioButton5, form.ToolStripStatusLabel15, "VM: O")
            Assert.True(WaitFor(Function() form.FlowAlarm(0).Text = "H", 15000), form.FlowAlarm(0).Text)
            Assert.Equal(Drawing.Color.Red, form.FlowAlarm(0).ForeColor)
            Choose(form, form.RadioButton3, form.ToolStripStatusLabel15, "VM: C")
            Assert.True(WaitFor(Function() form.FlowAlarm(0).Text = "L", 15000), form.FlowAlarm(0).Text)
            form.btnAlarmC.PerformClick()
            Assert.Equal("Enable Alarm", form.btnAlarmC.Text)
            Assert.True(WaitFor(Function() form.FlowAlarm(0).Text = "N", 15000), form.FlowAlarm(0).Text)
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
        Finally
            StopUpdate(form)
            ' Closed with the tool-strip button.
            If form.AlarmLogFileOpened Then form.ToolStripButton11.PerformClick()
        End Try
        Assert.False(form.AlarmLogFileOpened)
        Dim alarms = File.ReadAllLines(path).Select(Function(l) l.Split(ControlChars.Tab).Last()).ToArray()
        Assert.Equal({"H", "L", "N"}, alarms.SkipWhile(Function(a) a <> "H").ToArray())
        Assert.All(File.ReadAllLines(path), Sub(l) Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d\t Flow Alarm: \t[NHL]$", l))
    End Sub

    <Fact>
    Public Sub TheTotalizerRunsStopsAndResets()
        Dim form = StartUpdate()
        Try
            Choose(form, form.RadioButton5, form.ToolStripStatusLabel15, "VM: O")
            If form.btnTotalC.Text = "Stop Totalizer" Then form.btnTotalC.PerformClick()
            Assert.True(Idle())
            form.btnTotalC.PerformClick()
            Assert.Equal("Stop Totalizer", form.btnTotalC.Text)
            Assert.True(WaitFor(Function() Dev().Total1Mode = "R" AndAlso Num(form.Totalizer(0)) > 0.05, 15000), form.Totalizer(0).Text)
            Dim running As Double = Num(form.Totalizer(0))
            Assert.True(WaitFor(Function() Num(form.Totalizer(0)) > running), form.Totalizer(0).Text)
            form.btnTotalC.PerformClick()
            Assert.Equal("Start Totalizer", form.btnTotalC.Text)
            Assert.True(WaitFor(Function() Dev().Total1Mode = "S" AndAlso Idle()))
            ' The table shows the replies to the poll before (one poll interval behind).
            Pump(2500)
            Dim stopped As String = form.Totalizer(0).Text
            Pump(2000)
            Assert.Equal(stopped, form.Totalizer(0).Text)
            ' Reset Totalizer asks first; Yes sends t,d t,z v,s.
            AnswerMessageBox(DialogResult.Yes)
            form.btnTotalReset.PerformClick()
            Assert.True(WaitFor(Function() Num(form.Totalizer(0)) = 0 AndAlso Dev().Total1Mode = "D", 15000), form.Totalizer(0).Text)
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
        Finally
            StopUpdate(form)
        End Try
    End Sub

    <Fact>
    Public Sub APILogRecordsTheMaskedColumnsAtTheLogInterval()
        Dim form = Program()
        ' The interval, header and mask as set in Port Settings.
        Dim seconds As Integer = CInt(form.MyPortSettingsDialog.txtLogSampleInterval.Text)
        Dim mask As Integer = form.MyPortSettingsDialog.GetPIlogMask()
        Assert.True(form.MyPortSettingsDialog.CheckBox1.Checked)
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "cdt_pi.dpi")
        If File.Exists(path) Then File.Delete(path)
        AnswerFileDialog(path)
        form.OpenToolStripButton.PerformClick()
        Try
            Assert.True(form.PILogFileOpened)
            Assert.Equal("Close PI Log File", form.ToolStripMenuItem1.Text)
            StartUpdate()
            Assert.True(WaitFor(Function() form.btnPILogControl.Enabled))
            form.btnPILogControl.PerformClick()
            Assert.Equal("Stop PI Log", form.btnPILogControl.Text)
            Pump(seconds * 2500)
            form.btnPILogControl.PerformClick()
            Assert.Equal("Start PI Log", form.btnPILogControl.Text)
        Finally
            StopUpdate(form)
            ' Closed with the menu item.
            If form.PILogFileOpened Then form.ToolStripMenuItem1.PerformClick()
        End Try
        Assert.False(form.PILogFileOpened)
        Dim lines = File.ReadAllLines(path)
        Dim columns = {"Flow Rate  ", "Totalizer    ", "F Alarm "}.Where(Function(c, i) (mask And (1 << i)) > 0)
        Assert.Equal("Date and Time" & vbTab & vbTab & String.Join(vbTab, columns), lines(0))
        Dim rows = lines.Skip(4).ToArray()
        Assert.Equal(2, rows.Length)
        Assert.All(rows, Sub(r) Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d(\t+\S+){" & columns.Count & "}$", r))
    End Sub

    <Fact>
    Public Sub ADeviceEventIsListedAndResetEventsRegisterClearsIt()
        Dim form = StartUpdate()
        Try
            ' The stand-in keeps a high flow alarm in its event register until it is reset.
            Choose(form, form.RadioButton5, form.ToolStripStatusLabel15, "VM: O")
            If form.btnAlarmC.Text = "Enable Alarm" Then form.btnAlarmC.PerformClick()
            Assert.True(WaitFor(Function() form.cmdResetDER.Visible AndAlso form.txtEvRegister.Text.Contains("1" & vbTab & "High Flow Alarm"), 15000), form.txtEvRegister.Text)
            ' With the alarm off, Reset Events Register clears the register: the event goes (and
            ' with it the list, unless another of the device's events is set again at once).
            form.btnAlarmC.PerformClick()
            Assert.True(WaitFor(Function() Dev().FlowAlarmMode = "D" AndAlso Idle()))
            form.cmdResetDER.PerformClick()
            Assert.True(WaitFor(Function() Not form.txtEvRegister.Visible OrElse Not form.txtEvRegister.Text.Contains("High Flow Alarm"), 15000), form.txtEvRegister.Text)
            Choose(form, form.RadioButton4, form.ToolStripStatusLabel15, "VM: A")
        Finally
            StopUpdate(form)
        End Try
    End Sub

    <Fact>
    Public Sub ExitAndClosingTheWindowCloseThePortAndSaveTheSettings()
        Dim form = Program()
        ' The test process goes on, so the close itself is refused after the program's own
        ' FormClosing handler ran.
        Dim keepOpen As FormClosingEventHandler = Sub(s, e) e.Cancel = True
        AddHandler form.FormClosing, keepOpen
        Try
            For Each close As Action In {Sub() form.ExitToolStripMenuItem1.PerformClick(), Sub() form.Close()}
                OpenPort()
                BelraTra.My.MySettings.Default.ComPort = "unsaved"
                close()
                Assert.False(form.UserPort1.SelectedPort.IsOpen)
                BelraTra.My.MySettings.Default.Reload()
                Assert.Equal(DevicePort, BelraTra.My.MySettings.Default.ComPort)
            Next
        Finally
            RemoveHandler form.FormClosing, keepOpen
        End Try
        Assert.Equal("Open COM Port", form.mnuCommands_OpenOrClosePort1.Text)
    End Sub

    <Fact>
    Public Sub ASilentDeviceIsCountedAndTheSyncIsAbandonedAtTheErrorLimit()
        Dim form = Program()
        Dim address As String = form.strCurrentAddress
        Dim present As Boolean = Dev().PresentOnBus
        Dim limit As Integer = CInt(form.MyPortSettingsDialog.numErrEventLimit.Value)
        Dim asked As Boolean = False
        Assert.True(form.MyPortSettingsDialog.chkErrorRep.Checked)
        ' RS-485 to an address the stand-in does not host: it stays silent.
        form.RS232 = False
        form.strCurrentAddress = "99"
        ComPorts.allGiDevices(form.CurDevInd).PresentOnBus = True
        Try
            form.SynchroniseCurrentToolStripMenuItem.PerformClick()
            Assert.True(WaitFor(Function() form.ToolStripStatusLabel5.Text = "EC:1", 10000), form.ToolStripStatusLabel5.Text)
            Assert.Equal(Drawing.Color.Red, form.ToolStripStatusLabel5.ForeColor)
            Assert.Equal(ComPorts.Rx_TimeOutComPortsMessage, form.rtbStatus.Text)
            ' At the limit the sync asks whether to go on; No abandons it.
            WhenShown(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f)
                                                                         asked = True
                                                                         Answer(f, DialogResult.No)
                                                                     End Sub)
            Assert.True(WaitFor(Function() asked AndAlso Not form.SyncCurrentActive, 5000 * limit))
            Assert.Equal("EC:0", form.ToolStripStatusLabel5.Text)
            Assert.Equal(0, ComPorts.TxQueueTailIndex)
        Finally
            form.RS232 = True
            form.strCurrentAddress = address
            ComPorts.allGiDevices(form.CurDevInd).PresentOnBus = present
            Idle()
        End Try
    End Sub

End Class
