' Tools > Calibration (Analog I/O, Linearizer), Tools > Valve Adjustment (PID Tuning, Valve Table
' Lin.) and Tools > Diagnostic, against the stand-in device.
Public Class CalibrationTests

    ''' <summary>
    ''' A step that does nothing, so its box is only answered with OK.
    ''' </summary>
    Private Shared ReadOnly Ok As Action(Of Form) = Sub(f)
                                                    End Sub

    ' Answers the next message boxes and input boxes in order with OK; step k runs first on box
    ' k (Ok: nothing more; Typed: types the input box's answer).
    Private Shared Sub AnswerBoxes(ParamArray steps() As Action(Of Form))
        ' The list records the boxes already handled, so each box is taken once. Its count is the
        ' index of the next step.
        Dim seen As New List(Of Form)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Plain Form instances (the exact type, not subclasses) are
                                       ' input boxes. The program's own dialogs are subclasses and
                                       ' are skipped.
                                       If f.Visible AndAlso (f.GetType().Name = "MessageBoxForm" OrElse f.GetType() Is GetType(Form)) AndAlso Not seen.Contains(f) Then
                                           seen.Add(f)
                                           ' The step runs before the answer, so Typed can fill
                                           ' the input box before it is closed with OK.
                                           steps(seen.Count - 1)(f)
                                           ' The timer stops after the last step, leaving later
                                           ' boxes to a newly armed AnswerBoxes.
                                           If seen.Count = steps.Length Then timer.Stop()
                                           Answer(f, DialogResult.OK)
                                           ' One box per tick: answering it changes the open
                                           ' forms, so the loop is left and the next box waits for
                                           ' the next tick.
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function Typed(ByVal text As String) As Action(Of Form)
        ' Fills the first text box of the input box.
        Return Sub(f) f.Controls.OfType(Of TextBox).First().Text = text
    End Function

    ' The stand-in's analog input: a signal in ADC counts applied at its terminals (-1: none).
    Private Shared Sub Apply(ByVal counts As Integer)
        ComPorts.SendComandToTxQueue("mw,1002," & counts)
    End Sub

    ' Clicks a control as the mouse does, so its Click (and a check box's toggle) runs.
    Private Shared Sub ClickOn(ByVal target As Control)
        ' WndProc is protected, so it is called through reflection. &H201 and &H202 are the
        ' Windows left-button down and up messages. wParam 1 marks the left button, and lParam
        ' packs y into the high word and x into the low word, giving the point (5, 5) inside the
        ' control.
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each msg In {&H201, &H202}
            wndProc.Invoke(target, New Object() {Message.Create(target.Handle, msg, New IntPtr(1), New IntPtr(5 << 16 Or 5))})
        Next
        ' Lets the messages raised by the click run before the caller continues.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AnalogInputCalibrationReadsSpanAndOffsetAndSavesTheFit()
        Dim form = Program()
        Dim shown As String() = {}
        ' The Finally block removes the applied signal (-1) even when the assertions fail, so
        ' later tests start with no input.
        Try
            ' Answers the first box that appears, before the dialog's own steps arm their answers.
            AnswerBoxes(Ok)
            WhenShown(Of AnalogOutCalDialog)(Sub(dlg)
                                                 WaitFor(Function() dlg.ProgCurrentInd = 1 AndAlso Idle())
                                                 dlg.TabControl1.SelectedIndex = 0
                                                 ' 3950 counts are the full-scale signal. The second
                                                 ' box's step switches the input to 12 counts for the
                                                 ' offset reading.
                                                 Apply(3950)
                                                 ' 5.0 Vdc applied, then 0.0 Vdc, save, saved.
                                                 AnswerBoxes(Ok, Sub(f) Apply(12), Ok, Ok)
                                                 dlg.btnStartCal1.PerformClick()
                                                 WaitFor(Function() dlg.lblSpanV1.Text <> "" AndAlso dlg.btnStartCal1.Enabled, 60000)
                                                 shown = {dlg.lblSpanC1.Text, dlg.lblOffsetC1.Text, dlg.lblSpanV1.Text, dlg.lblOffsetV1.Text}
                                                 dlg.Button1.PerformClick()
                                             End Sub)
            form.AnalogOutCalibrationToolStripMenuItem.PerformClick()
            ' The fit maps 12 counts to 0 and 3950 counts to 1: 1/(3950 − 12) = 0.000254 and
            ' −12/3938 = −0.003047.
            Assert.Equal({"3950", "12", "0.000254", "-0.003047"}, shown)
        Finally
            Apply(-1)
        End Try
        Assert.Equal("0.000254", Device("mr,8"))
        Assert.Equal("-0.003047", Device("mr,9"))
        Assert.False(form.AnalogCalActive)
    End Sub

    <Fact>
    Public Sub AnalogInputCalibrationWithoutFullScaleSignalIsAborted()
        Dim form = Program()
        Dim shown As String() = {}
        ' The register is read before the run so the test can show the aborted run left it
        ' unchanged.
        Dim before As String = Device("mr,8")
        AnswerBoxes(Ok)
        WhenShown(Of AnalogOutCalDialog)(Sub(dlg)
                                             WaitFor(Function() dlg.ProgCurrentInd = 1 AndAlso Idle())
                                             dlg.TabControl1.SelectedIndex = 0
                                             ' 5.0 Vdc "applied", but the stand-in's input reads only 1600 counts.
                                             Apply(1600)
                                             ' Two boxes are answered here, against four in the
                                             ' successful run.
                                             AnswerBoxes(Ok, Ok)
                                             dlg.btnStartCal1.PerformClick()
                                             WaitFor(Function() dlg.btnStartCal1.Enabled, 30000)
                                             shown = {dlg.lblSpanC1.Text, dlg.lblSpanV1.Text}
                                             dlg.Button1.PerformClick()
                                         End Sub)
        form.AnalogOutCalibrationToolStripMenuItem.PerformClick()
        Apply(-1)
        ' The span count is shown, but it must stay below 3000, and no span value is computed.
        Assert.True(Val(shown(0)) > 0 AndAlso Val(shown(0)) < 3000, shown(0))
        Assert.Equal("", shown(1))
        Assert.Equal(before, Device("mr,8"))
    End Sub

    <Fact>
    Public Sub AnalogOutputCalibrationTakesTheMeterReadingsAndSavesScaleAndOffset()
        Dim form = Program()
        Dim shown As String() = {}
        AnswerBoxes(Ok)
        WhenShown(Of AnalogOutCalDialog)(Sub(dlg)
                                             WaitFor(Function() dlg.ProgCurrentInd = 1 AndAlso Idle())
                                             ' With RadioButton2 checked, the reading label
                                             ' becomes "Reading [mA]", as asserted.
                                             dlg.RadioButton2.Checked = True
                                             dlg.TabControl1.SelectedIndex = 1
                                             ' meter connected, 20.0 mA at span, 4.0 mA at offset, save, saved.
                                             AnswerBoxes(Ok, Typed("20.0"), Typed("4.0"), Ok, Ok)
                                             dlg.Button2.PerformClick()
                                             WaitFor(Function() dlg.lblOffsetV2.Text <> "" AndAlso dlg.Button2.Enabled, 60000)
                                             shown = {dlg.lblSpanC2.Text, dlg.lblSpanV2.Text, dlg.lblOffsetV2.Text, dlg.Label6.Text}
                                             dlg.Button1.PerformClick()
                                         End Sub)
        form.AnalogOutCalibrationToolStripMenuItem.PerformClick()
        Assert.Equal({"20.0", "225", "-450", "Reading [mA]"}, shown)
        Assert.Equal("225", Device("mr,13"))
        Assert.Equal("-450", Device("mr,6"))
    End Sub

    <Fact>
    Public Sub LinearizerCalibrationLoadsTheElevenPointsAndUploadsTheEdits()
        Dim form = Program()
        ' The default form instance is the one the dialog uses, so its fields can still be checked
        ' after it closes.
        Dim d = BelraTra.My.MyProject.Forms.LTCalibration
        Dim loaded As New List(Of String)
        AnswerBoxes(Ok)
        WhenShown(Of LTCalibration)(Sub(dlg)
                                        WaitFor(Function() Not dlg.EELoadActive, 20000)
                                        For i = 0 To 10
                                            loaded.Add(dlg.txtPFS(i).Text & "/" & dlg.txtFreqVal(i).Text)
                                        Next
                                        ' Percent 31.5 is uploaded as 0.315. Row r holds frequency
                                        ' in register 133 − 2r and fraction in 134 − 2r, so row 3
                                        ' uses 127/128 and row 10 uses 113/114.
                                        dlg.txtPFS(3).Text = "31.5"
                                        dlg.txtFreqVal(3).Text = "480"
                                        dlg.btnUpload.PerformClick()
                                        WaitFor(Function() dlg.btnUpload.Enabled, 20000)
                                        dlg.Button1.PerformClick()
                                    End Sub)
        form.LinearizerCalibrationToolStripMenuItem.PerformClick()
        Assert.False(d.EELoadActive)
        Assert.Equal(11, loaded.Count)
        ' Row 10 is the last read (113 and 114); row 3 holds what was uploaded.
        Assert.Equal(Format(Val(Device("mr,114")) * 100, "##0.0#") & "/" & Device("mr,113"), loaded(10))
        Assert.Equal("0.315", Device("mr,128"))
        Assert.Equal("480", Device("mr,127"))
        ' Row 4 (registers 125/126) still matches what was loaded, so the upload changed only row
        ' 3.
        Assert.Equal(loaded(4), Format(Val(Device("mr,126")) * 100, "##0.0#") & "/" & Device("mr,125"))
    End Sub

    <Fact>
    Public Sub PidTuningWritesTheGainsByHandAndByAutoTune()
        Dim form = Program()
        Dim d = BelraTra.My.MyProject.Forms.PID_Form
        Dim held As String = "", typed As String = "", refused As String = ""
        AnswerBoxes(Ok)
        WhenShown(Of PID_Form)(Sub(dlg)
                                   WaitFor(Function() dlg.txtPID_D.Text <> "" AndAlso Idle())
                                   held = dlg.txtPID_P.Text
                                   ' Clicking Start enables editing. The gain is then sent with
                                   ' Enter and read back from register 110.
                                   dlg.btnStart.PerformClick()
                                   dlg.txtPID_P.Text = "0.7"
                                   TypeKeys(dlg.txtPID_P, vbCr)
                                   typed = Device("mr,110")
                                   ' 1.5 is refused with a box, and register 110 keeps 0.7.
                                   dlg.txtPID_P.Text = "1.5"
                                   AnswerBoxes(Ok)
                                   TypeKeys(dlg.txtPID_P, vbCr)
                                   refused = Device("mr,110")
                                   dlg.btnrestore.PerformClick()
                                   dlg.btnStart.PerformClick()
                                   ' After restoring and a second Start, RadioButton2 selects the
                                   ' run that ends with "Auto Tune is Done!".
                                   dlg.RadioButton2.Checked = True
                                   AnswerBoxes(Ok)
                                   dlg.btnStart.PerformClick()
                                   WaitFor(Function() dlg.btnExit.Enabled, 30000)
                                   dlg.btnExit.PerformClick()
                               End Sub)
        form.PIDTuningToolStripMenuItem.PerformClick()
        Assert.Equal({"0.7", "0.7"}, {typed, refused})
        Assert.Equal("Auto Tune is Done!", d.lblMessage1.Text)
        ' Stand-in auto-tune at 80 %: P 0.36, I 0.026, D 0.9.
        Assert.Equal({"0.36", "0.026", "0.9"}, {d.txtPID_P.Text, d.txtPID_I.Text, d.txtPID_D.Text})
        Assert.Equal("0.36", Device("mr,110"))
        Assert.NotEqual("", held)
        Assert.False(form.PID_TuneActive)
    End Sub

    <Fact>
    Public Sub ValveTableLoadsIsEditedAndUploaded()
        Dim form = Program()
        Dim d = BelraTra.My.MyProject.Forms.VTL_Form
        Dim before As String = Device("mr,50")
        Dim loaded As String = ""
        AnswerBoxes(Ok)
        WhenShown(Of VTL_Form)(Sub(dlg)
                                   ' The loaded value of box 4 is compared with register 50, which
                                   ' was read before the form opened.
                                   WaitFor(Function() dlg.EELoaded AndAlso Idle())
                                   loaded = dlg.txtFreqVal(4).Text
                                   ' Auto Configuration builds the table from the anchor; Manual edits it.
                                   dlg.RadioButton5.Checked = True
                                   dlg.NumericUpDown1.Value = 2200
                                   dlg.btnBuildTable.PerformClick()
                                   dlg.RadioButton4.Checked = True
                                   dlg.txtFreqVal(3).Text = "2200"
                                   ' The box gets focus before Enter, as when a user edits it.
                                   dlg.txtFreqVal(3).Focus()
                                   TypeKeys(dlg.txtFreqVal(3), vbCr)
                                   dlg.btnUpload.PerformClick()
                                   WaitFor(Function() dlg.Button1.Enabled AndAlso Idle(), 20000)
                                   dlg.Button1.PerformClick()
                               End Sub)
        form.ValveTableLinToolStripMenuItem.PerformClick()
        Assert.Equal(before, loaded)
        Assert.Equal({"2640", "2200", "1440", "0"}, {Device("mr,58"), Device("mr,52"), Device("mr,42"), Device("mr,40")})
    End Sub

    <Fact>
    Public Sub ValveTableUploadRefusesATableThatDoesNotFallToZero()
        Dim form = Program()
        Dim before As String = Device("mr,56")
        Dim boxes As Integer = 0
        AnswerBoxes(Ok)
        WhenShown(Of VTL_Form)(Sub(dlg)
                                   WaitFor(Function() dlg.EELoaded AndAlso Idle())
                                   ' 900, 900, 700 ... 0 does not fall; 900 ... 100, 5 does not end at zero; a
                                   ' box left empty (in the table or the last one) holds no count.
                                   For Each change In {"1=900", "9=5", "4=", "9="}
                                       For i = 0 To 9
                                           dlg.txtFreqVal(i).Text = CStr((9 - i) * 100)
                                       Next
                                       ' "4=" splits into "4" and "", which empties box 4. "9=5"
                                       ' puts 5 in the last box.
                                       dlg.txtFreqVal(CInt(change.Split("="c)(0))).Text = change.Split("="c)(1)
                                       ' Each pass arms a counter. The wait needs at least one box
                                       ' and Timer2 stopped before the next pass.
                                       AnswerBoxes(Sub(f) boxes += 1)
                                       dlg.btnUpload.PerformClick()
                                       WaitFor(Function() boxes > 0 AndAlso Not dlg.Timer2.Enabled)
                                   Next
                                   Pump(300)
                                   dlg.Button1.PerformClick()
                               End Sub)
        form.ValveTableLinToolStripMenuItem.PerformClick()
        ' Four changes give four refusals, and register 56 stays unchanged.
        Assert.Equal(4, boxes)
        Assert.Equal(before, Device("mr,56"))
    End Sub

    <Fact>
    Public Sub DiagnosticShowsPolledReadingsAndActsOnTheDevice()
        Dim form = Program()
        Dim d = BelraTra.My.MyProject.Forms.Diagnostic
        Dim low, high As Double
        Dim ain As String = ""
        Dim refused As Boolean = False
        WhenShown(Of Diagnostic)(Sub(dlg)
                                     Idle()
                                     dlg.RadioButton2.Checked = True
                                     dlg.RadioButton5.Checked = True
                                     Idle()
                                     ' Check boxes have no PerformClick, so the click is delivered
                                     ' as mouse messages to toggle them.
                                     ClickOn(dlg.chkMask(0))
                                     ClickOn(dlg.chkMask(1))
                                     dlg.txtmACh2.Text = "10"
                                     TypeKeys(dlg.txtmACh2, vbCr)
                                     ' 10 then 80 is entered in the mA box. The first reading must
                                     ' settle between 0 and 15, the second above 70.
                                     WaitFor(Function() Val(dlg.lblDescr(0).Text) > 0 AndAlso Val(dlg.lblDescr(0).Text) < 15, 20000)
                                     low = Val(dlg.lblDescr(0).Text)
                                     dlg.txtmACh2.Text = "80"
                                     TypeKeys(dlg.txtmACh2, vbCr)
                                     WaitFor(Function() Val(dlg.lblDescr(0).Text) > 70, 20000)
                                     high = Val(dlg.lblDescr(0).Text)
                                     dlg.CheckBox3.Checked = True
                                     ' An empty DAC box gets the range message.
                                     dlg.txtDAC1Reg.Text = ""
                                     AnswerBoxes(Sub(f) refused = True)
                                     ' Enter on the empty DAC box is answered by the range box,
                                     ' which sets refused. The box is then filled with 1000 for
                                     ' the AIN:999 reading.
                                     TypeKeys(dlg.txtDAC1Reg, vbCr)
                                     dlg.txtDAC1Reg.Text = "1000"
                                     TypeKeys(dlg.txtDAC1Reg, vbCr)
                                     WaitFor(Function() dlg.lblDescr(1).Text = "AIN:999", 20000)
                                     ain = dlg.lblDescr(1).Text
                                     dlg.CheckBox3.Checked = False
                                     dlg.Button2.PerformClick()
                                     dlg.Button1.PerformClick()
                                 End Sub)
        form.DiagnosticToolStripMenuItem.PerformClick()
        Assert.True(low > 0 AndAlso low < 15 AndAlso high > 70, low & " " & high)
        Assert.Equal("AIN:999", ain)
        Assert.True(refused)
        ' The component-loaded flag clears once the window closes.
        Assert.False(d.FormCompLoaded)
        Assert.True(Idle())
        Assert.Equal("Update Disabled: N", d.lblADUstatus.Text)
    End Sub

End Class
