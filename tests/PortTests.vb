' Properties > Port Settings, Commands > Open/Close COM Port and the terminal, against the
' stand-in device.
Public Class PortTests

    <Fact>
    Public Sub PortSettingsListsTheDevicePortAndOkAppliesTheValues()
        Dim form = Program()
        WhenShown(Of PortSettingsDialog)(Sub(d)
                                             ' The port list must equal ComPorts.myPortNames item
                                             ' for item and in order, and contain the device's
                                             ' port.
                                             Assert.Contains(DevicePort, d.cmbPort.Items.Cast(Of String))
                                             Assert.Equal(ComPorts.myPortNames, d.cmbPort.Items.Cast(Of String).ToArray)
                                             d.SelectComPort(DevicePort)
                                             d.SelectBitRate(19200)
                                             d.txtRxTimeOut.Text = "1500"
                                             ' Toggling the box instead of setting it tests
                                             ' whichever state the earlier tests left.
                                             d.chkMonitor.Checked = Not d.chkMonitor.Checked
                                             d.btnOK.PerformClick()
                                         End Sub)
        form.mnuProperties_PortSettings1.PerformClick()
        Assert.Equal(19200, form.UserPort1.SelectedPort.BaudRate)
        Assert.Equal(1500, form.tmrRxTimeOut.Interval)
        ' The monitor group's visibility follows the dialog's checkbox.
        Assert.Equal(form.MyPortSettingsDialog.chkMonitor.Checked, form.grbTRmonitor.Visible)
        Assert.Equal(19200, BelraTra.My.MySettings.Default.BitRate)
        Assert.Equal(DevicePort, BelraTra.My.MySettings.Default.ComPort)
    End Sub

    <Fact>
    Public Sub PortSettingsRefusesAZeroTimeOutAndCancelRestores()
        Dim form = Program()
        ' Kept to show that neither the refused OK nor Cancel changes the time-out.
        Dim before As Integer = form.tmrRxTimeOut.Interval
        WhenShown(Of PortSettingsDialog)(Sub(d)
                                             d.txtRxTimeOut.Text = "0"
                                             AnswerMessageBox(DialogResult.OK)
                                             d.btnOK.PerformClick()
                                             ' After the message box for a zero time-out is
                                             ' answered, the dialog stays open, so OK did not
                                             ' apply the value.
                                             Assert.True(d.Visible)
                                             d.btnCancel.PerformClick()
                                         End Sub)
        form.mnuProperties_PortSettings1.PerformClick()
        ' The dialog ends with Hide; the main window takes input again.
        Assert.True(WaitFor(Function() form.Enabled))
        Assert.Equal(before, form.tmrRxTimeOut.Interval)
        ' Cancel also puts the old value back into the text box, so the next opening shows it
        ' again.
        Assert.Equal(before.ToString, form.MyPortSettingsDialog.txtRxTimeOut.Text)
    End Sub

    <Fact>
    Public Sub SwitchingToRs485EnablesTheBusMenusAndIsSaved()
        Dim form = Program()
        ' RS-485 first and RS-232 last, so the program is left in the RS-232 mode it was started
        ' in.
        For Each rs485 In {True, False}
            WhenShown(Of PortSettingsDialog)(Sub(d)
                                                 d.SelectInterfaceType(rs485)
                                                 d.btnOK.PerformClick()
                                             End Sub)
            form.mnuProperties_PortSettings1.PerformClick()
            ' The bus menu is enabled only in RS-485 mode.
            Assert.Equal(rs485, form.SynchroniseAllToolStripMenuItem.Enabled)
            Assert.Equal(rs485, BelraTra.My.MySettings.Default.InterfaceType)
        Next
    End Sub

    <Fact>
    Public Sub OpenAndCloseThePort()
        Dim form = Program()
        OpenPort()
        Assert.Equal("Close COM Port", form.mnuCommands_OpenOrClosePort1.Text)
        form.mnuCommands_OpenOrClosePort1.PerformClick()
        Assert.False(form.UserPort1.SelectedPort.IsOpen)
        Assert.Equal("Open COM Port", form.mnuCommands_OpenOrClosePort1.Text)
        ' Opened again, each reply is read once: a second read would wait out the 5 s read
        ' time-out and show its exception.
        form.mnuCommands_OpenOrClosePort1.PerformClick()
        ' The reply to f is a signed decimal, e.g. "-0.25" or "12.5".
        Assert.Matches("^-?\d+\.\d+$", Device("f"))
        ' Six seconds is longer than the 5 s read time-out, so a second read of the same reply
        ' would have put its exception in rtbStatus by now.
        Pump(6000)
        Assert.DoesNotContain("Exception", form.rtbStatus.Text)
    End Sub

    <Fact>
    Public Sub ACommandTypedInTheTerminalReachesTheDeviceAndItsReplyIsShown()
        Dim form = Program()
        OpenPort()
        form.mnu_Commands_OpenTerminal.PerformClick()
        Assert.True(form.rtbMonitor.Visible)
        ' Activating the main form and pumping first lets rtbMonitor take the focus before keys
        ' are typed.
        form.Activate()
        Pump(200)
        form.rtbMonitor.Focus()
        ' Only text after this point is matched, so earlier terminal output cannot satisfy the
        ' patterns.
        Dim start As Integer = form.rtbMonitor.TextLength
        TypeKeys(form.rtbMonitor, "f" & vbCr)
        ' The stand-in answers f with its flow value, which appears after the typed command; each
        ' reply ends its line.
        Assert.True(WaitFor(Function() Text.RegularExpressions.Regex.IsMatch(form.rtbMonitor.Text.Substring(start), "^f\n-?\d+\.\d+\n")), form.rtbMonitor.Text)
        ' The Communication Monitor shows the line received.
        Assert.Matches("^-?\d+\.\d+$", form.lblRs.Text)
        TypeKeys(form.rtbMonitor, "mr,100" & vbCr)
        ' The pattern is anchored at both ends: each command and its reply take one line each, in
        ' order, with nothing after the reply to mr,100.
        Assert.True(WaitFor(Function() Text.RegularExpressions.Regex.IsMatch(form.rtbMonitor.Text.Substring(start), "^f\n-?\d+\.\d+\nmr,100\n\w+\n$")), form.rtbMonitor.Text)
        ' The same menu item toggles the terminal, so a second click hides it.
        form.mnu_Commands_OpenTerminal.PerformClick()
        Assert.False(form.rtbMonitor.Visible)
    End Sub

End Class
