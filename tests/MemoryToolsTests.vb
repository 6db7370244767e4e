Imports System.Text.RegularExpressions

' Tools menu: Set Span, Zero Adjustment, EE Memory Access, Edit GT Parameters and the
' configuration file export/import, against the stand-in device.
Public Class MemoryToolsTests

    ' Sends a register read as the program does and returns the device's reply (MainForm.lblRs).
    Private Shared Function ReadRegister(ByVal register As Integer) As String
        ' Device queues the command, waits until the queue is empty and the reply is in, and
        ' returns MainForm.lblRs, so ReadRegister(1000) yields the register's value as text, e.g.
        ' "0" after Set Span is left.
        Return Device("mr," & register)
    End Function

    ''' <summary>
    ''' Pattern of every dialog test here: WhenShown is registered before the menu click, because
    ''' PerformClick blocks while the modal form runs and the handler then runs from that form's
    ''' message loop; the exit click sits in Finally so a failed assertion still closes the form and
    ''' lets the click return.
    ''' </summary>
    <Fact>
    Public Sub SetSpanShowsTheSensorReadingAndExitRestoresTheDevice()
        Dim form = Program()
        ' Filled inside the dialog handler and checked only after the modal form is gone, where a
        ' count of 2 shows the handler ran to the end of its loop.
        Dim readings As New List(Of String)
        ' The valve is put on auto for Set Span to hold, and the mode found is restored at the end.
        Dim found As String = Device("v,s")
        ' found keeps the reply to v,s; the last step sends "v," plus that reply after its first
        ' character in lower case, so a reply whose second character is A restores with "v,a".
        Device("v,a")
        ' Registered before the click because the click blocks; it answers OK to whichever message
        ' box the Set Span run shows first.
        AnswerMessageBox(DialogResult.OK)
        WhenShown(Of SetSpanForm)(Sub(d)
                                      Try
                                          ' read,7 once a second: the stand-in answers "SENS:<counts>".
                                          For i = 1 To 2
                                              ' Clearing the label makes each WaitFor see a fresh
                                              ' reading, not the last one; the digits-only pattern
                                              ' shows the program strips the reply's prefix before
                                              ' showing the counts.
                                              d.lblSensReading.Text = ""
                                              Assert.True(WaitFor(Function() Regex.IsMatch(d.lblSensReading.Text, "^\d+$"), 3000))
                                              readings.Add(d.lblSensReading.Text)
                                          Next
                                          Assert.True(form.SetSpanActive)
                                          ' Changes the valve mode while Set Span runs, so the
                                          ' ValveMode check after exit shows that leaving sends
                                          ' the mode held from the start, not whatever the device
                                          ' last had.
                                          ComPorts.SendComandToTxQueue("v,c")
                                          ' The v,c command must be out before exit, or exit's own
                                          ' commands would queue behind it.
                                          Assert.True(Idle())
                                      Finally
                                          d.btnExit.PerformClick()
                                      End Try
                                  End Sub)
        ' Returns only after btnExit has closed SetSpanForm, so every assertion below sees the
        ' state after leaving.
        form.SetSpanToolStripMenuItem.PerformClick()
        Assert.Equal(2, readings.Count)
        Assert.False(form.SetSpanActive)
        ' The form's timer drives the once-a-second sensor read; it must be stopped once the form
        ' is closed.
        Assert.False(BelraTra.My.MyProject.Forms.SetSpanForm.Timer1.Enabled)
        ' Leaving sends mw,1000,0 and the valve mode held from the v,s reply (auto).
        Assert.Equal("0", ReadRegister(1000))
        Assert.Equal("A", ComPorts.allGiDevices(form.CurDevInd).ValveMode)
        ' Puts the device back in the mode found before the test forced auto.
        Device("v," & found.Substring(1).ToLower())
    End Sub

    <Fact>
    Public Sub ZeroAdjustmentDisablesAutoZeroZeroesNowAndShowsTheZeroReading()
        Dim form = Program()
        Dim sawProgress As Boolean
        ' The form opens with RadioButton3 checked and GroupBox1 locked; RadioButton4 unlocks
        ' GroupBox1 and GroupBox3, and the Finally block checks RadioButton3 again so the device
        ' is left as it was found.
        WhenShown(Of EL_FromEE)(Sub(d)
                                    Try
                                        Assert.True(WaitFor(Function() d.RadioButton3.Checked AndAlso d.lbZeroReading.Text <> ""))
                                        Assert.False(d.GroupBox1.Enabled)
                                        d.RadioButton4.PerformClick()
                                        Assert.True(WaitFor(Function() d.GroupBox1.Enabled AndAlso d.GroupBox3.Enabled))
                                        d.Button5.PerformClick()
                                        ' Button2 is the form's exit; it is locked as soon as
                                        ' Button5 starts the run, so the form cannot be closed
                                        ' mid-run.
                                        Assert.False(d.Button2.Enabled)
                                        ' Kept in a flag, not asserted here, so a missed progress
                                        ' reading does not skip the wait for the run to finish; it
                                        ' is asserted once the form has closed.
                                        sawProgress = WaitFor(Function() d.ProgressBar1.Value >= 1500 AndAlso d.Label3.Text.EndsWith(" %") AndAlso d.lblDacZeroCounts.Text <> "")
                                        ' The ZD status reply ends the run and unlocks the form.
                                        Assert.True(WaitFor(Function() Not d.DoZeroNow_Active, 15000))
                                        Assert.True(d.Button2.Enabled AndAlso d.Button5.Enabled AndAlso d.GroupBox2.Enabled)
                                        Assert.False(d.ProgressBar1.Visible)
                                        ' The stand-in's zero after a run is 2040 counts.
                                        Assert.True(WaitFor(Function() d.lbZeroReading.Text = "2040" AndAlso d.NumericUpDown1.Value = 2040))
                                    Finally
                                        ' The queue must be empty before RadioButton3 sends its
                                        ' command, so that command is not mixed with the run's
                                        ' last replies.
                                        Assert.True(Idle())
                                        d.RadioButton3.PerformClick()
                                        ' Waiting for GroupBox1 to lock again shows the state
                                        ' change has taken effect before Button2 closes the form.
                                        WaitFor(Function() Not d.GroupBox1.Enabled)
                                        d.Button2.PerformClick()
                                    End Try
                                End Sub)
        form.ZeroAdjToolStripMenuItem.PerformClick()
        Assert.True(sawProgress)
        Assert.False(BelraTra.My.MyProject.Forms.EL_FromEE.EL_Active)
        ' "E" here follows from RadioButton3 being checked again in the Finally block.
        Assert.Equal("E", ComPorts.allPiDevices(form.CurDevInd).AutoZeroStatus)
    End Sub

    <Fact>
    Public Sub EEMemoryAccessWritesAndReadsARegister()
        Dim form = Program()
        WhenShown(Of EE_Access)(Sub(d)
                                    Try
                                        ' Register 30 is read first so its value can be written
                                        ' back at the end and the device keeps its contents.
                                        d.txtRegister.Text = "30"
                                        d.btnRead.PerformClick()
                                        Assert.True(WaitFor(Function() d.lblMR_Reply.Text <> ""))
                                        Dim before As String = d.lblMR_Reply.Text
                                        d.txtValue.Text = "777"
                                        d.btnWrite.PerformClick()
                                        ' Label5 shows the write as sent, in upper case, e.g.
                                        ' "MW,30,777" for register 30 and value 777.
                                        Assert.True(WaitFor(Function() d.Label5.Text = "MW,30,777"))
                                        d.btnRead.PerformClick()
                                        ' Reading back after the write proves the value reached
                                        ' the device, not just the label.
                                        Assert.True(WaitFor(Function() d.lblMR_Reply.Text = "777"))
                                        d.txtValue.Text = before
                                        d.btnWrite.PerformClick()
                                        Assert.True(WaitFor(Function() d.Label5.Text = "MW,30," & before))
                                    Finally
                                        d.btnExit.PerformClick()
                                    End Try
                                End Sub)
        form.EEMemoryAccessToolStripMenuItem.PerformClick()
        Assert.False(BelraTra.My.MyProject.Forms.EE_Access.EE_Access_Active)
    End Sub

    <Fact>
    Public Sub EEMemoryAccessRefusesARegisterThatIsNotANumber()
        Dim form = Program()
        Dim refused As Boolean
        WhenShown(Of EE_Access)(Sub(d)
                                    Try
                                        ' The queue must already be empty, so the later check that
                                        ' TxQueueTailIndex is 0 reflects only these two clicks.
                                        Assert.True(Idle())
                                        d.txtRegister.Text = "abc"
                                        d.txtValue.Text = "1"
                                        For Each b In {d.btnRead, d.btnWrite}
                                            ' Reset for each button; the nested watcher sets it
                                            ' from inside the modal message box the click shows,
                                            ' so it is True before PerformClick returns if, and
                                            ' only if, a box appeared.
                                            refused = False
                                            WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                                                      Sub(f)
                                                          refused = True
                                                          Answer(f, DialogResult.OK)
                                                      End Sub)
                                            b.PerformClick()
                                            Assert.True(refused)
                                            Assert.Equal(0, ComPorts.TxQueueTailIndex)   ' nothing was queued
                                        Next
                                    Finally
                                        d.btnExit.PerformClick()
                                    End Try
                                End Sub)
        form.EEMemoryAccessToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub EditGasTableParameterIsWrittenAndReadBack()
        Dim form = Program()
        Dim shownAfterRead As String = Nothing
        Dim before As String = Nothing
        AnswerMessageBox(DialogResult.OK)
        WhenShown(Of EditConfig)(Sub(d)
                                     ' txtBoxes(8) holds register 108 in the form's layout; the
                                     ' test writes into that one box only.
                                     Dim box = d.txtBoxes(8)   ' register 108, date calibrated
                                     Try
                                         ' The form clears ReadyToReadEE itself once the ten reads are in.
                                         Assert.True(WaitFor(Function() Not d.ReadyToReadEE))
                                         Assert.Equal(13, d.txtBoxes.Count)
                                         Assert.NotEqual("", d.txtBoxes(0).Text)
                                         before = box.Text
                                         Assert.NotEqual("", before)
                                         ' The box is given focus and the text typed key by key so
                                         ' the form's key and text handlers see the edit as they
                                         ' would from a user.
                                         box.Focus()
                                         box.Text = ""
                                         TypeKeys(box, "2030-01-01")
                                         d.btnWrite.PerformClick()
                                         ' btnWrite sets ReadyToReadEE at once, so a read-back
                                         ' follows every write and the box then shows what the
                                         ' device holds.
                                         Assert.True(d.ReadyToReadEE)
                                         Assert.True(WaitFor(Function() Not d.ReadyToReadEE))
                                         shownAfterRead = box.Text
                                     Finally
                                         ' before is Nothing if the test failed before the first
                                         ' read finished, and then there is nothing to write back.
                                         If before IsNot Nothing Then
                                             box.Text = ""
                                             TypeKeys(box, before)
                                             d.btnWrite.PerformClick()
                                             WaitFor(Function() Not d.ReadyToReadEE)
                                         End If
                                         d.btnExit.PerformClick()
                                     End Try
                                 End Sub)
        form.ToolStripButton10.PerformClick()
        Assert.Equal("2030-01-01", shownAfterRead)
        Assert.False(BelraTra.My.MyProject.Forms.EditConfig.ReadyToReadEE)
        ' Register 108 matching before proves the write in the Finally block reached the device.
        Assert.Equal(before, ReadRegister(108))
    End Sub

    <Fact>
    Public Sub ExportedConfigurationIsImportedBack()
        Dim form = Program()
        ' A GUID in "N" form gives each run its own file name, so runs never read each other's
        ' export.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "belratra-export-" & Guid.NewGuid().ToString("N") & ".epr")
        Try
            WhenShown(Of CF_Export)(Sub(d)
                                        ' If the EE load does not finish within 60 s, Button2
                                        ' closes the form without saving, and ReadAllLines then
                                        ' fails because the file was never written.
                                        If Not WaitFor(Function() d.EE_Loaded AndAlso d.Button1.Enabled, 60000) Then d.Button2.PerformClick() : Return
                                        ' Both answers are registered before Button1 is clicked,
                                        ' because that click shows the save dialog and then a
                                        ' message box, each modally.
                                        AnswerFileDialog(path)
                                        AnswerMessageBox(DialogResult.OK)
                                        d.Button1.PerformClick()
                                    End Sub)
            form.ExportToolStripMenuItem.PerformClick()
            Dim lines = IO.File.ReadAllLines(path)
            ' Row index and register differ: row 20 holds register 20 but row 98, the last of 99,
            ' holds register 134, so the export does not cover every register in between.
            Assert.Equal(99, lines.Length)
            Assert.Equal("20" & vbTab & ReadRegister(20), lines(20))
            Assert.StartsWith("134" & vbTab, lines(98))

            ' Changing register 20 to 4321 gives the import something to undo.
            ComPorts.SendComandToTxQueue("mw,20,4321")
            Assert.Equal("4321", ReadRegister(20))

            AnswerMessageBox(DialogResult.OK)
            WhenShown(Of CF_Import)(Sub(d)
                                        AnswerFileDialog(path)
                                        d.Button3.PerformClick()
                                        ' Button3 loads the chosen file; its first 99 lines must
                                        ' equal the exported file line for line.
                                        Assert.Equal(lines, d.TextBox1.Lines.Take(99).ToArray())
                                        AnswerMessageBox(DialogResult.OK)
                                        d.Button1.PerformClick()
                                    End Sub)
            form.ToolStripButton9.PerformClick()
            ' Mid from position 4 drops "20" and the tab, e.g. "20\t1234" gives "1234", the value
            ' the import must have written back.
            Assert.Equal(Mid(lines(20), 4), ReadRegister(20))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub ImportMarksAnUnreadableRowRedAndCancelStopsTheUpload()
        Dim form = Program()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "belratra-bad-" & Guid.NewGuid().ToString("N") & ".epr")
        ' 99 rows of "i\t0", but row 50 has no tab, so exactly one row cannot be read.
        IO.File.WriteAllLines(path, Enumerable.Range(0, 99).Select(Function(i) If(i = 50, "no delimiter", i & vbTab & "0")))
        ' Kept outside the handler so the form's timer can be checked after the modal form has
        ' closed.
        Dim import As CF_Import = Nothing
        Try
            AnswerMessageBox(DialogResult.OK)
            WhenShown(Of CF_Import)(Sub(d)
                                        import = d
                                        Try
                                            AnswerFileDialog(path)
                                            d.Button3.PerformClick()
                                            ' The rows after the unreadable one are read with their tabs.
                                            Assert.Equal("Read Errors: 1", d.lblError.Text)
                                            ' The unreadable row is shown as its index followed by
                                            ' ERROR, and row 51 is read normally, so one bad row
                                            ' does not shift the rest.
                                            Assert.Equal({"50" & vbTab & "ERROR", "51" & vbTab & "0"}, d.TextBox1.Lines.Skip(50).Take(2).ToArray())
                                            Assert.Equal(Drawing.Color.Red, d.TextBox1.ForeColor)
                                            d.Button1.PerformClick()
                                        Finally
                                            ' Button2 cancels the upload Button1 started; Timer1
                                            ' must be stopped afterwards.
                                            d.Button2.PerformClick()
                                        End Try
                                    End Sub)
            form.ImportToolStripMenuItem.PerformClick()
            Assert.False(import.Timer1.Enabled)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class
