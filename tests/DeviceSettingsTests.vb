' Properties > Device Settings: the General Info page and the six settings pages, against the
' stand-in device. Every test puts the device and the program's record back as it found them.
Public Class DeviceSettingsTests
    Implements IDisposable

    ' The port is left closed when the test found it closed.
    Private ReadOnly wasOpen As Boolean = Program().UserPort1.SelectedPort.IsOpen

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so wasOpen holds the
    ''' port state from before this test's OpenPort calls. Clicking the open/close menu item then
    ''' closes only a port that the test itself opened.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not wasOpen AndAlso Program().UserPort1.SelectedPort.IsOpen Then Program().mnuCommands_OpenOrClosePort1.PerformClick()
    End Sub

    ' Opens Device Settings (the menu item, or the tool-strip button), shows the page of the node,
    ' waits for its reads, runs the steps and closes the dialog; a failed step is rethrown once
    ' the dialog is closed.
    Private Sub OnPage(ByVal node As String, ByVal steps As Action, Optional ByVal opener As ToolStripItem = Nothing)
        ' Holds an exception thrown by a step so that Cancel still closes the dialog before the
        ' test sees the failure.
        Dim failure As Exception = Nothing
        OpenPort()
        ' The handler is registered before the opener is clicked below. The failure check right
        ' after that click relies on the steps having run and the dialog having closed by the time
        ' the click returns.
        WhenShown(Of MeterSettingsDialog)(Sub(d)
                                              Try
                                                  ' Picks the page by text among the children of the
                                                  ' first root node. If no child matches, First throws
                                                  ' InvalidOperationException, which is caught and
                                                  ' rethrown like any failed step.
                                                  d.TreeView1.SelectedNode = d.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = node)
                                                  ' Selecting the node starts the page's reads, so the
                                                  ' steps run only once these are answered and the
                                                  ' controls hold the device's values.
                                                  Assert.True(Idle())
                                                  steps()
                                              Catch ex As Exception
                                                  failure = ex
                                              Finally
                                                  ' Runs in Finally so that the dialog closes whether
                                                  ' or not a step failed, which lets the opener's
                                                  ' click return.
                                                  d.btnCancel.PerformClick()
                                              End Try
                                          End Sub)
        ' Only the General Info test passes its own opener, the tool-strip button.
        If opener Is Nothing Then opener = Program().MeterSettingsToolStripMenuItem
        opener.PerformClick()
        ' Rethrowing the held object resets its stack trace to this point, but the assertion
        ' message stays intact.
        If failure IsNot Nothing Then Throw failure
    End Sub

    ' Presses a button and waits until the commands it queued are answered.
    Private Sub Press(ByVal button As Button)
        button.PerformClick()
        ' Asserting Idle makes a queue that never empties fail here, before any later step reads
        ' the replies.
        Assert.True(Idle())
    End Sub

    ' Queues commands as the program's other senders (a synchronise, the main window) do and
    ' waits for the replies.
    Private Sub Send(ByVal ParamArray commands() As String)
        ' Each string is queued as given and in order, and one Idle then waits for all of them.
        ' For example, "a,h," & hi and then "a,l," & lo reach the device in that order.
        For Each c In commands
            ComPorts.SendComandToTxQueue(c)
        Next
        Assert.True(Idle())
    End Sub

    ''' <summary>
    ''' Called at each check rather than held, so each assertion sees the record as the latest
    ''' replies left it.
    ''' </summary>
    Private Function Dev() As ComPorts.DeviceGeneralInfo
        Return ComPorts.allGiDevices(Program().CurDevInd)
    End Function

    ''' <summary>
    ''' Clearing and then typing key by key runs the page's key filter on every character. Setting
    ''' Text directly would skip it, and the filtered results such as "1x000" to "1000" are what the
    ''' checks expect.
    ''' </summary>
    Private Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = ""
        TypeKeys(box, text)
    End Sub

    <Fact>
    Public Sub GeneralInfoShowsTheDeviceAndResetReadsItAgain()
        Dim form = Program()
        OnPage("General Info", Sub()
                                   Dim p = CopyFilePanel.GetInstance()
                                   ' The first round checks the values read when the page opened.
                                   ' The second round checks them again after the labels were
                                   ' blanked, which proves that Reset read them back from the
                                   ' device.
                                   For round = 1 To 2
                                       Assert.Equal("SIM104700", p.lblSerialNumber.Text)
                                       Assert.Equal("BTM-100-SIM", p.lblModelNumber.Text)
                                       Assert.Equal("100.0", p.lblMeterFullScale.Text)
                                       Assert.Matches("^G:\d+ \w+$", p.lblFlowingFluid.Text)
                                       ' The function label is built from the record's reference
                                       ' and valve modes, so it follows whatever the device last
                                       ' reported.
                                       Assert.Equal("RM: " & Dev().SetRefMode & "   VM: " & Dev().ValveMode, p.lblDeviceFunction.Text)
                                       Assert.Matches("^[AD]$", Dev().SetRefMode)
                                       p.lblSerialNumber.Text = ""
                                       p.lblMeterFullScale.Text = ""
                                       Press(p.ResetValuesButton)
                                   Next
                                   Assert.False(p.ExececuteMethodButton.Visible)
                                   Assert.Equal("General Info", p.GroupBox2.Text)
                                   ' Reading the General Info page also refreshes the main
                                   ' window's status bar.
                                   Assert.Equal("S/N: SIM104700", form.ToolStripStatusLabel6.Text)
                                   Assert.Equal("FS: 100.0 SLPM", form.ToolStripStatusLabel12.Text)
                               End Sub, form.ToolStripButton7)
    End Sub

    <Fact>
    Public Sub UnitsAndKFactorAreSetAndShownAgain()
        Dim form = Program()
        Dim p = FindDirectoriesPanel.GetInstance()
        ' Saved before the dialog opens so that Finally can put the device's units back.
        Dim units As String = Dev().VolFlowUnits
        Try
            OnPage("Measuring Units & K-Factors", Sub()
                                                     p.cmbVolUnits.SelectedItem = "SLPH"
                                                     p.cmbKFMode.SelectedItem = "User Defined"
                                                     Type(p.txtUDKfactor, "2.5")
                                                     Press(p.ExececuteMethodButton)
                                                 End Sub)
            Assert.Equal("SLPH", Dev().VolFlowUnits)
            ' Choosing "User Defined" on the page is recorded as K-factor mode "E".
            Assert.Equal("E", Dev().KfactorMode)
            Assert.Equal("2.5", Dev().KFUserDefindVal)
            Assert.Equal("EU: SLPH", form.ToolStripStatusLabel13.Text)
            ' Reopening the page must show the values from the record, not the ones left in the
            ' controls.
            OnPage("Measuring Units & K-Factors", Sub()
                                                     Assert.Equal("SLPH", p.cmbVolUnits.SelectedItem)
                                                     Assert.Equal("User Defined", p.cmbKFMode.SelectedItem)
                                                     Assert.Equal("2.5", p.txtUDKfactor.Text)
                                                 End Sub)
        Finally
            ' Restores the saved units, and sends k,d for the K-factor mode whatever mode was
            ' there before.
            Send("u," & units, "k,d")
        End Try
        ' Asserted with the dialog closed, so the replies to the restore commands also reach the
        ' panel's combo box.
        Assert.Equal(units, p.cmbVolUnits.SelectedItem)
    End Sub

    <Fact>
    Public Sub GasTablePageShowsTheDeviceTableAndSwitchesIt()
        Dim form = Program()
        Dim p = GasTablePanel.GetInstance()
        Dim before As String = Dev().GasTableNumber
        Try
            OnPage("Current Gas Table", Sub()
                                           ' A table change from elsewhere (as a synchronise sends) shows in the page.
                                           Send("g,4")
                                           ' The page shows the device's table number plus one:
                                           ' after g,4 the box reads 5.
                                           Assert.Equal(5D, p.NumericUpDown1.Value)
                                           p.NumericUpDown1.Value = 3
                                           Press(p.ExececuteMethodButton)
                                           Assert.True(WaitFor(Function() p.lbGasTableName.Text = "CO2" AndAlso Idle()))
                                           Assert.True(Drawn(p.lbGasTableName))
                                       End Sub)
            ' Worked example: the page value 3 is stored as device table 2, while the status bar
            ' uses the page's numbering, "Gas Table: 3 CO2".
            Assert.Equal("2", Dev().GasTableNumber)
            Assert.Equal("Gas Table: 3 CO2", form.ToolStripStatusLabel10.Text)
            OnPage("Current Gas Table", Sub()
                                           Assert.Equal(3D, p.NumericUpDown1.Value)
                                           Assert.Equal("CO2", p.lbGasTableName.Text)
                                           Assert.Equal("100.0", p.lbFullScaleRange.Text)
                                       End Sub)
        Finally
            ' Restores with the device's own number, taken from the record before any change.
            Send("g," & before)
        End Try
    End Sub

    <Fact>
    Public Sub FlowAlarmLimitsAreSetAndShownAgain()
        Dim p = FlowAlarmPanel.GetInstance()
        Dim hi As Double = Dev().HighFlowAlarmLimit, lo As Double = Dev().LowFlowAlarmLimit, mode As String = Dev().FlowAlarmMode
        Try
            OnPage("Flow Alarm", Sub()
                                    ' RadioButton1 on this page is the choice recorded as alarm
                                    ' mode "E".
                                    p.RadioButton1.Checked = True
                                    Type(p.txtAlarmHFL, "80")
                                    ' A second period typed is cut off by the page's Val, as it checks.
                                    Type(p.txtAlarmLFL, "10.5.")
                                    Press(p.ExececuteMethodButton)
                                End Sub)
            Assert.Equal(80.0, Dev().HighFlowAlarmLimit)
            Assert.Equal(10.5, Dev().LowFlowAlarmLimit)
            Assert.Equal("E", Dev().FlowAlarmMode)
            OnPage("Flow Alarm", Sub()
                                    Assert.True(p.RadioButton1.Checked)
                                    Assert.Equal(80.0, Val(p.txtAlarmHFL.Text))
                                    Assert.Equal(10.5, Val(p.txtAlarmLFL.Text))
                                    Assert.Matches("^[NHL]$", p.lblAlarmStatus.Text)
                                End Sub)
        Finally
            ' Both limits are restored first. The mode is sent back only when it was "D", since
            ' executing the page enabled the alarm.
            Send("a,h," & hi, "a,l," & lo)
            If mode = "D" Then Send("a,d")
        End Try
    End Sub

    <Fact>
    Public Sub TotalizerLimitAndActionAreSetAndShownAgain()
        Dim p = Total1Panel.GetInstance()
        ' Kept whole so that the refusal check and the Finally block can compare against the
        ' values from before the dialog.
        Dim before = Dev()
        Try
            OnPage("Flow Totalizer", Sub()
                                        ' RadioButton1 and RadioButton4 end up as Total1Mode "R"
                                        ' and TotalAction "C". On this page txtAlarmLFL carries
                                        ' the volume limit and txtAlarmHFL the start flow, as the
                                        ' asserts after the dialog show.
                                        p.RadioButton1.Checked = True
                                        p.RadioButton4.Checked = True
                                        Type(p.txtAlarmLFL, "1500")
                                        ' A start flow over 100 %FS is refused with the page's message; nothing is sent.
                                        Dim refused As Boolean = False
                                        ' Registered before Execute is pressed, so the refusal
                                        ' message is answered OK and recorded.
                                        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f)
                                                                                                       refused = True
                                                                                                       Answer(f, DialogResult.OK)
                                                                                                   End Sub)
                                        Type(p.txtAlarmHFL, "150")
                                        Press(p.ExececuteMethodButton)
                                        Assert.True(refused)
                                        Assert.Equal(before.StartTotal1atFlow, Dev().StartTotal1atFlow)
                                        Type(p.txtAlarmHFL, "2.5")
                                        Press(p.ExececuteMethodButton)
                                    End Sub)
            Assert.Equal(2.5, Dev().StartTotal1atFlow)
            Assert.Equal(1500.0, Dev().Total1VolLimit)
            Assert.Equal("C", Dev().TotalAction)
            Assert.Equal("R", Dev().Total1Mode)
            OnPage("Flow Totalizer", Sub()
                                        Assert.True(p.RadioButton4.Checked)
                                        Assert.Equal(1500.0, Val(p.txtAlarmLFL.Text))
                                        ' Reset reads the device back: the limit returns formatted
                                        ' with one decimal, "1500.0".
                                        Press(p.ResetValuesButton)
                                        Assert.True(p.RadioButton1.Checked)
                                        Assert.Equal("1500.0", p.txtAlarmLFL.Text)
                                        Assert.Matches("^\d+\.\d+$", p.lblToalReading.Text)
                                    End Sub)
        Finally
            ' Sends the saved start flow, then the saved limit and action together in one command.
            ' Totalizing is stopped again only if it was "D" before.
            Send("t,s,f," & before.StartTotal1atFlow, "t,p,t," & before.Total1VolLimit & "," & before.TotalAction)
            If before.Total1Mode = "D" Then Send("t,d")
        End Try
    End Sub

    <Fact>
    Public Sub RelayAssignmentIsSentOnPickAndResetReadsItBack()
        Dim p = OptOutPanel.GetInstance()
        ' An empty record value is restored as "N" in Finally.
        Dim before As String = Dev().DigOptOut1
        Try
            OnPage("Relays Assignment", Sub()
                                           Assert.False(p.ExececuteMethodButton.Visible)
                                           ' A user's pick: the only way this page writes.
                                           p.cmbOptOut1.SelectedIndex = 1
                                           GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.cmbOptOut1, New Object() {EventArgs.Empty})
                                           Assert.True(Idle())
                                       End Sub)
            ' Index 1 is sent and recorded as "T", which the page lists as "Tot reading > limit".
            Assert.Equal("T", Dev().DigOptOut1)
            OnPage("Relays Assignment", Sub()
                                           ' Index 0 is chosen without committing it, so only
                                           ' Reset can bring back the device's "T".
                                           p.cmbOptOut1.SelectedIndex = 0
                                           Press(p.ResetValuesButton)
                                           Assert.Equal("Tot reading > limit", p.cmbOptOut1.SelectedItem)
                                       End Sub)
        Finally
            Send("r,1," & If(before = "", "N", before))
        End Try
    End Sub

    <Fact>
    Public Sub GeneralSettingValveModeAndSetPointAreSetAndShownAgain()
        Dim form = Program()
        Dim p = FUC_Panel.GetInstance()
        Dim before As String = ""
        OpenPort()
        ' The device's current reference mode and set point are read before anything changes. Mid
        ' drops the reply's first character: "MD" becomes "D", which is restored as "m,D".
        Dim refMode As String = Device("m,s")
        Dim setPoint As String = Device("s")
        Try
            ' Showing a record's mode on the page leaves the device's mode alone, even when the
            ' record is out of date with the device.
            Send("m,d", "s,20")
            ' Makes the record say "A" while the device is in "D", so that showing the page cannot
            ' simply echo what the device already holds.
            ComPorts.allGiDevices(Program().CurDevInd).SetRefMode = "A"
            OnPage("General Settings", Sub()
                                          before = Dev().ValveMode
                                          Assert.Equal(before = "C", p.RadioButton3.Checked)
                                          Assert.Equal(before = "A", p.RadioButton4.Checked)
                                          ' Toggles the valve mode: C becomes O, and anything else
                                          ' becomes C.
                                          If before = "C" Then p.RadioButton5.Checked = True Else p.RadioButton3.Checked = True
                                          ' A cleared set point box reads as 0, as the page checks it.
                                          p.TextBox3P.Text = ""
                                          Press(p.ExececuteMethodButton)
                                      End Sub)
            ' The cleared box is sent as 0 and recorded as "0.0".
            Assert.Equal("0.0", Dev().SavedSetPoint)
            Dim now As String = If(before = "C", "O", "C")
            Assert.Equal(now, Dev().ValveMode)
            Assert.Equal("VM: " & now, form.ToolStripStatusLabel15.Text)
            OnPage("General Settings", Sub() Assert.Equal(now = "C", p.RadioButton3.Checked))
            ' The device still answers "MD", so executing the page left the reference mode alone.
            Assert.Equal("MD", Device("m,s"))
        Finally
            ' The valve mode is restored only if the page step ran and recorded it.
            If before <> "" Then Send("v," & before)
            Send("m," & Mid(refMode, 2), "s," & Mid(setPoint, 2))
        End Try
    End Sub

    <Fact>
    Public Sub EntriesThePagesCheckAreRefused()
        Dim fd = FindDirectoriesPanel.GetInstance()
        OnPage("Measuring Units & K-Factors", Sub()
                                                 Dim kf As String = Dev().KFUserDefindVal
                                                 fd.cmbKFMode.SelectedItem = "User Defined"
                                                 ' The key filter drops the "x", leaving 1000.
                                                 ' Execute then refuses the value with a message that
                                                 ' is answered OK, and the record keeps its K-factor.
                                                 Type(fd.txtUDKfactor, "1x000")
                                                 Assert.Equal("1000", fd.txtUDKfactor.Text)
                                                 AnswerMessageBox(DialogResult.OK)
                                                 Press(fd.ExececuteMethodButton)
                                                 Assert.Equal(kf, Dev().KFUserDefindVal)
                                                 ' Each refused page is Reset so that the typed text
                                                 ' is not left in the shared panel.
                                                 Press(fd.ResetValuesButton)
                                             End Sub)
        Dim fa = FlowAlarmPanel.GetInstance()
        OnPage("Flow Alarm", Sub()
                                Dim hi As Double = Dev().HighFlowAlarmLimit
                                fa.RadioButton1.Checked = True
                                ' The "a" is filtered out and 120 is refused at Execute, so the
                                ' high limit stays as read.
                                Type(fa.txtAlarmHFL, "12a0")
                                Assert.Equal("120", fa.txtAlarmHFL.Text)
                                AnswerMessageBox(DialogResult.OK)
                                Press(fa.ExececuteMethodButton)
                                Assert.Equal(hi, Dev().HighFlowAlarmLimit)
                                Press(fa.ResetValuesButton)
                            End Sub)
        OnPage("Flow Totalizer", Sub()
                                    ' The minus sign and the "e" do not pass the filter, so only
                                    ' "5" remains.
                                    Type(Total1Panel.GetInstance().txtAlarmLFL, "-5e")
                                    Assert.Equal("5", Total1Panel.GetInstance().txtAlarmLFL.Text)
                                    Press(Total1Panel.GetInstance().ResetValuesButton)
                                End Sub)
        OnPage("General Settings", Sub()
                                      ' The minus sign is filtered out, so a negative set point
                                      ' cannot be typed.
                                      Type(FUC_Panel.GetInstance().TextBox3P, "-3")
                                      Assert.Equal("3", FUC_Panel.GetInstance().TextBox3P.Text)
                                      Press(FUC_Panel.GetInstance().ResetValuesButton)
                                  End Sub)
    End Sub

End Class
