''' <summary>
''' Runs a guided calibration of a device's analog input and analog output through the ComPorts
''' command queue, plus manual test controls. Input calibration is a state machine in Timer3_Tick
''' keyed on ProgCurrentInd: btnStartCal1 starts the timer, each tick sends "read,1", and after 30
''' ticks the span and offset counts are checked and turned into a gain and offset that are saved
''' with "mw" commands. Output calibration chains Button2, then Timer1, then Timer2. The device is
''' driven high and then low, the user types a meter reading each time, and the two readings give
''' the scale and offset. Readings pass between these handlers in fields, so Timer1 must finish
''' before Timer2 runs, and Button1 hides the form after re-sending the held reference and valve
''' modes.
''' </summary>
Public Class AnalogOutCalDialog
    ''' <summary>
    ''' Full-scale meter reading entered in Timer1_Tick and read again in Timer2_Tick, where it is
    ''' the numerator term for both output formulas.
    ''' </summary>
    Public AOspan1Reading As Double
    Public AOoffset1Reading As Double
    ''' <summary>
    ''' Output scale and offset computed in Timer2_Tick; the scale is sent as the label text and the
    ''' offset as a rounded integer.
    ''' </summary>
    Public Out1_Scale_mA As Double
    Public Out1_Offset_mA As Double
    ''' <summary>
    ''' Set to 1 by the input path and 2 by the output path; Timer3_Tick uses it on Cancel to choose
    ''' which group box to re-enable.
    ''' </summary>
    Public ChannelNumber As Integer
    Public OutCurrentInd As Integer
    Public AnalogInterfaceIn As String
    Public AnalogInterfaceOut As String
    Friend FormAILoaded As Boolean = False
    ''' <summary>
    ''' Input-calibration phase for Timer3_Tick: 0 sets up the interface labels, 1 samples the
    ''' full-scale point, and 2 samples the zero point and saves.
    ''' </summary>
    Public ProgCurrentInd As Integer = 0
    ''' <summary>
    ''' Counts Timer3 ticks within a phase; it starts at 1 and sampling ends when it reaches 30, so
    ''' 29 "read,1" commands are sent per phase.
    ''' </summary>
    Friend ACProgBarCounter As Integer = 0
    ''' <summary>
    ''' Modes re-sent on close with "m," and "v,"; they are public, so callers can replace these
    ''' defaults before the form is shown.
    ''' </summary>
    Public RefModeHold As String = "D"
    Public ValveModeHold As String = "C"

    ''' <summary>
    ''' Because Button1 only hides the form, this runs for the first showing of an instance and not
    ''' again on later shows, so OutCurrentInd and the other fields keep their values between uses.
    ''' </summary>
    Private Sub AnalogOutCalDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OutCurrentInd = 0
        Label7.Visible = False
        ProgressBar1.Visible = False
        ChannelNumber = 1
        FormAILoaded = True
        chkTestEnabled.Checked = False
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False
    End Sub

    ''' <summary>
    ''' Close button: clears every reading label, ends calibration on the device, restores the held
    ''' modes, and hides the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Resetting to phase 0 means the next Timer3 tick after a start press only reconfigures
        ' the labels instead of sampling.
        ProgCurrentInd = 0
        lblSpanV1.Text = ""
        lblOffsetV1.Text = ""
        lblSpanC1.Text = ""
        lblOffsetC1.Text = ""
        lblInputEU.Text = ""
        lblSpanV2.Text = ""
        lblOffsetV2.Text = ""
        lblSpanC2.Text = ""
        lblOffsetC2.Text = ""
        TextBox2.Text = ""
        ComPorts.SendComandToTxQueue("write,4,n") 'send end of calibration command
        ComPorts.SendComandToTxQueue("m," & RefModeHold)
        ComPorts.SendComandToTxQueue("v," & ValveModeHold)
        FormAILoaded = False
        MainForm.AnalogCalActive = False
        GroupBox5.Enabled = True
        chkTestEnabled.Checked = False
        ' Hide keeps this instance and its fields alive for the next time the dialog is shown.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Starts input calibration. It asks the user to apply full scale (5.0 V or 20 mA depending on
    ''' AnalogInterfaceIn), then hands control to Timer3_Tick.
    ''' </summary>
    Private Sub btnStartCal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCal1.Click
        Dim WarningMsg As String
        Dim TitleMsg As String
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        lblSpanV1.Text = ""
        lblOffsetV1.Text = ""
        lblSpanC1.Text = ""
        lblOffsetC1.Text = ""
        lblInputEU.Text = ""
        GroupBox5.Enabled = False
        ChannelNumber = 1
        If AnalogInterfaceIn = "V" Then
            WarningMsg = "Make sure Interface jumpers are set to 0-5 Vdc mode. Apply 5.0 Vdc to the PRIVORA input terminals!" & vbCrLf & "Click [OK] when done."
        Else
            WarningMsg = "Make sure Interface jumpers are set to 4-20 mA mode. Apply 20 mA to the PRIVORA input terminals!" & vbCrLf & "Click [OK] when done."
        End If
        ' The defaults are OK/Cancel with Cancel preselected, so pressing Enter by mistake does
        ' not start a calibration.
        Style = vbOKCancel + vbInformation + vbDefaultButton2
        TitleMsg = "Click [OK] to calibrate, [Cancel] to Quit"
        btnStartCal1.Enabled = False
        Response = MsgBox(WarningMsg, Style, TitleMsg)
        If Response = vbOK Then    ' User chose OK.
            GroupBox1.Enabled = False
            Label7.Visible = True
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 30
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            ACProgBarCounter = 1
            ' Sets up a 30-step bar that matches the 30-tick count checked in Timer3_Tick. If
            ' ProgCurrentInd is still 0, the first tick only prepares the labels and does not
            ' restart the timer.
            Timer3.Enabled = True
            Timer3.Start()
        Else
            btnStartCal1.Enabled = True
            GroupBox5.Enabled = True 'Cancel
        End If
    End Sub

    ''' <summary>
    ''' Second step of output calibration, started by Button2 after it commands full-scale output.
    ''' It waits, asks for the meter reading, validates it, commands the low point, and starts
    ''' Timer2.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim AOspan1Prompt As String
        ' Stopping first makes this a one-shot handler, so the blocking waits below cannot trigger
        ' another tick.
        Timer1.Stop()
        Dim Title, Def As String
        Dim MyValue As Object
        If AnalogInterfaceOut = "V" Then
            AOspan1Prompt = "Enter VoltMeter Reading in Vdc." & vbCrLf & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Span Voltage of Analog Output"    ' Set title.
        Else
            AOspan1Prompt = "Enter AmpMeter Reading in mA." & vbCrLf & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Span current of Analog Output"    ' Set title.
        End If
        Def = ""    ' Set default.
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 10
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        ' Ten one-second sleeps on the UI thread give the output time to settle. They freeze the
        ' window for about ten seconds, and PerformStep only redraws the bar when the thread is
        ' free.
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        ProgressBar1.Visible = False
        Label7.Visible = False
        Beep()
        ' Whatever is typed is parsed with Val, so text such as "4.98V" gives 4.98, and
        ' non-numeric text gives 0 and fails the range check below.
        MyValue = InputBox(AOspan1Prompt, Title, Def)    ' Get user input.
        If MyValue Is "" Then 'user click CANCEL button
            GroupBox2.Enabled = True
            Button2.Enabled = True
            GroupBox5.Enabled = True
            Exit Sub
        End If
        AOspan1Reading = Val(MyValue)
        If AnalogInterfaceOut = "V" Then
            ' The full-scale reading must be at least 4.9 V for the voltage interface or above
            ' 16.0 mA for current. Otherwise the run aborts and the user's controls are
            ' re-enabled.
            If AOspan1Reading >= 4.9 Then
                lblSpanC2.Text = MyValue
                ' Drives the output to its low point before Timer2 asks for the offset reading.
                ' The voltage interface uses 0, and the current interface uses 400 instead.
                ComPorts.SendComandToTxQueue("write,1,0")
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 1
                ProgressBar1.Maximum = 10
                ProgressBar1.Value = 1
                ProgressBar1.Step = 1
                Timer2.Enabled = True
                Timer2.Start()
                Label7.Visible = True
            Else
                MessageBox.Show("Analog Output 100% reading is below 4.9 Vdc." & vbCrLf & "Calibration is Aborted. Click [OK] to continue.")
                Label7.Visible = False
                GroupBox2.Enabled = True
                Button2.Enabled = True
                GroupBox5.Enabled = True
                Exit Sub
            End If
        Else
            If AOspan1Reading > 16.0 Then
                lblSpanC2.Text = MyValue
                ComPorts.SendComandToTxQueue("write,1,400")
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 1
                ProgressBar1.Maximum = 10
                ProgressBar1.Value = 1
                ProgressBar1.Step = 1
                Timer2.Enabled = True
                Timer2.Start()
                Label7.Visible = True
            Else
                MessageBox.Show("Analog Output 100% reading is below 16.0 mA." & vbCrLf & "Calibration is Aborted. Click [OK] to continue.")
                Label7.Visible = False
                GroupBox2.Enabled = True
                Button2.Enabled = True
                GroupBox5.Enabled = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Final step of output calibration. It waits ten seconds for the low point to settle, takes
    ''' the offset reading, computes scale and offset from both readings, and on confirmation writes
    ''' them to the device.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim AOoffset1Prompt As String
        Timer2.Stop()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        ProgressBar1.Visible = False
        Label7.Visible = False
        Beep()
        Dim Title, Def As String
        Dim MyValue As Object
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim WarningMsg As String
        Dim TitleMsg As String
        Dim TempString As String
        Dim IntValue As Integer
        If AnalogInterfaceOut = "V" Then
            AOoffset1Prompt = "Enter VoltMeter Reading in Vdc." & vbCrLf & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Offset Voltage of Analog Output"    ' Set title.
        Else
            AOoffset1Prompt = "Enter AmpMeter Reading in mA." & vbCrLf & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Offset current of Analog Output"    ' Set title.
        End If
        Def = ""    ' Set default.
        MyValue = InputBox(AOoffset1Prompt, Title, Def)    ' Get user input.
        If MyValue Is "" Then 'user click CANCEL button
            GroupBox2.Enabled = True
            Button2.Enabled = True
            GroupBox5.Enabled = True
            Exit Sub
        End If
        AOoffset1Reading = Val(MyValue)
        ' Every reading at or above 6.0 is rejected first. The voltage interface then also
        ' requires the value to be below 0.5, so the 6.0 limit effectively applies to the current
        ' interface.
        If AOoffset1Reading < 6.0 Then
            lblOffsetC2.Text = MyValue
            If AnalogInterfaceOut = "V" Then 'Analog Output is set to 0-5 Vdc interface
                If AOoffset1Reading < 0.5 Then
                    ' Voltage case: the scale is 20000 divided by the full-scale volts, and the
                    ' offset cancels the zero reading. For example, readings of 5.0 and 0.1 give
                    ' 20000/5.0 = 4000 and -(0.1 × 4000) = -400.
                    Out1_Scale_mA = 20000 / AOspan1Reading
                    Out1_Offset_mA = -(AOoffset1Reading * Out1_Scale_mA)
                Else 'Out of range!
                    MessageBox.Show("Analog Output 0% F.S. reading is above 0.5 Vdc." & vbCrLf & "Calibration is Aborted. Click [OK] to continue.")
                    ProgressBar1.Visible = False
                    Label7.Visible = False
                    GroupBox2.Enabled = True
                    Button2.Enabled = True
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            Else   'Analog Output is set to 4-20 mA interface
                ' Current case: 3600 divided by the measured span. For example, readings of 20.0
                ' and 4.0 give 3600/16 = 225, and the offset is (20.0/10 - 4.0) × 225 = -450.
                Out1_Scale_mA = 3600.0 / (AOspan1Reading - AOoffset1Reading)
                Out1_Offset_mA = ((AOspan1Reading / 10.0) - AOoffset1Reading) * Out1_Scale_mA
            End If
            ' Shows at most six decimals for display; the text is reused below to derive the
            ' integer offset.
            TempString = Format(Out1_Offset_mA, "#0.######")
            lblSpanV2.Text = Out1_Scale_mA.ToString
            lblOffsetV2.Text = TempString
            If AnalogInterfaceOut = "V" Then
                WarningMsg = "0-5 Vdc Output calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
            Else
                WarningMsg = "4-20mA Output calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
            End If
            Style = vbOKCancel + vbInformation + vbDefaultButton2
            TitleMsg = "Click [OK] to Save, [Cancel] to Quit"
            Response = MsgBox(WarningMsg, Style, TitleMsg)
            ' The voltage interface saves only the scale, to register 12. The current interface
            ' saves the scale to 13 and the offset to 6.
            If Response = vbOK Then    ' User chose OK.
                If AnalogInterfaceOut = "V" Then
                    ComPorts.SendComandToTxQueue("mw,12," & lblSpanV2.Text)
                Else
                    ComPorts.SendComandToTxQueue("mw,13," & lblSpanV2.Text)
                    ' Val returns a Double that is implicitly converted to Integer, which rounds
                    ' half to even. For example, "-450.5" becomes -450, and "-449.5" also becomes
                    ' -450.
                    IntValue = Val(TempString)
                    ComPorts.SendComandToTxQueue("mw,6," & IntValue)
                End If
                If AnalogInterfaceOut = "V" Then
                    MessageBox.Show("Analog 0-5 Vdc Output Calibration has been completed." & vbCrLf & "Click [OK] to continue.")
                    GroupBox2.Enabled = True
                Else
                    MessageBox.Show("Analog 4-20mA Output Calibration has been completed." & vbCrLf & "Click [OK] to continue.")
                    GroupBox2.Enabled = True
                End If
                Button2.Enabled = True
                GroupBox5.Enabled = True
            Else
                If AnalogInterfaceOut = "V" Then
                    MessageBox.Show("WARNING: Analog 0-5 Vdc Output Calibration has been Aborted." & vbCrLf & "Click [OK] to continue.")
                    GroupBox2.Enabled = True
                Else
                    MessageBox.Show("WARNING: Analog 4-20mA Output Calibration has been Aborted." & vbCrLf & "Click [OK] to continue.")
                    GroupBox2.Enabled = True
                End If
                ProgressBar1.Visible = False
                Label7.Visible = False
                GroupBox2.Enabled = True
                Button2.Enabled = True
                GroupBox5.Enabled = True
            End If
        Else
            MessageBox.Show("Analog Output 0% F.S. reading is above 6.0 mA." & vbCrLf & "Calibration is Aborted. Click [OK] to continue.")
            ProgressBar1.Visible = False
            Label7.Visible = False
            GroupBox2.Enabled = True
            Button2.Enabled = True
            GroupBox5.Enabled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' First step of output calibration. It prompts for meter wiring, puts the device into a
    ''' fixed-output state, commands the high point, and starts Timer1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim WarningMsg As String
        Dim TitleMsg As String
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        ChannelNumber = 2
        GroupBox5.Enabled = False
        If AnalogInterfaceOut = "V" Then
            WarningMsg = "Make Sure Interface jumpers are set to 0-5 Vdc mode and PRIVORA Analog Output (pin 2 on the 25 pins D-connector) is connected to VoltMeter!" & vbCrLf & "Click [OK] when done."
        Else
            WarningMsg = "Make Sure Interface jumpers are set to 4-20 mA mode and PRIVORA Analog Output (pin 2 on the 25 pins D-connector) is connected to AmpMeter!" & vbCrLf & "Click [OK] when done."
        End If
        Style = vbOKCancel + vbInformation + vbDefaultButton2
        TitleMsg = "Click [OK] to calibrate, [Cancel] to Quit"
        Response = MsgBox(WarningMsg, Style, TitleMsg)
        If Response = vbOK Then    ' User chose OK.
            Label7.Visible = True
            GroupBox2.Enabled = False
            ' These three commands go out before Timer1 starts, so the device is already at the
            ' high output when the ten-second settle begins.
            ComPorts.SendComandToTxQueue("mw,1000,1") 'Disable ProcessStatus flags - ignore Out of Range flag
            ComPorts.SendComandToTxQueue("write,4,D") 'prevent control by Analog outputs
            ' The high-point value 4000 is what Timer1 expects the user to measure as full scale.
            ComPorts.SendComandToTxQueue("write,1,4000")
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 10
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            Timer1.Enabled = True
            Timer1.Start()
            Button2.Enabled = False
        Else
            GroupBox5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the user type an output level in percent of full scale and send it with Enter while the
    ''' test group is enabled.
    ''' </summary>
    Private Sub txtAOut2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAOut2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Digits, Backspace (8) and '.' (46) pass through to the box; Enter (13) sends the value;
        ' every other key is discarded by setting KeyAscii to 0.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                If AnalogInterfaceOut = "V" Then
                    If Val(txtAOut2.Text) >= 0.0 And Val(txtAOut2.Text) <= 105.0 Then
                        ' The percent value is sent as a fraction. For example, "50" gives 50/100
                        ' = 0.5, formatted as "0.5", giving "write,5,0.5".
                        ComPorts.SendComandToTxQueue("write,5," & Format((Val(txtAOut2.Text) / 100.0), "#0.0####")) 'Write Analog output
                    Else
                        MessageBox.Show("Analog Output out of range [0-105.0 %F.S.]" & vbCrLf & "Make correction and try again! Click [OK] to continue.")
                        Exit Sub
                    End If
                Else
                    ' The current branch excludes 105 itself, while the voltage branch above
                    ' accepts exactly 105.
                    If Val(txtAOut2.Text) >= 0.0 And Val(txtAOut2.Text) < 105.0 Then
                        ComPorts.SendComandToTxQueue("write,5," & Format((Val(txtAOut2.Text) / 100.0), "#0.0####")) 'Write Analog output
                    Else
                        MessageBox.Show("Analog Output out of range [0-105.0 %F.S.]" & vbCrLf & "Make correction and try again! Click [OK] to continue.")
                        Exit Sub
                    End If
                End If
            Else
                KeyAscii = 0
            End If
        End If
        ' Only keys reset to 0 are swallowed, so digits, Backspace, '.', and Enter still reach the
        ' text box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub cmdTest1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest1.Click
        ComPorts.SendComandToTxQueue("f")
    End Sub

    ''' <summary>
    ''' Each click steps to the next preset level and shows its percent in txtAOut2. The index wraps
    ''' from 5 back to 0, so after the form loads the first click gives level 1.
    ''' </summary>
    Private Sub cmdTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest2.Click
        OutCurrentInd += 1
        ' The voltage interface cycles 0, 20, 40, 60, 80, 100 percent.
        If OutCurrentInd > 5 Then OutCurrentInd = 0
        If AnalogInterfaceOut = "V" Then
            Select Case OutCurrentInd
                Case 0
                    ComPorts.SendComandToTxQueue("write,5,0.0")
                    txtAOut2.Text = "0.0"
                Case 1
                    ComPorts.SendComandToTxQueue("write,5,0.2")
                    txtAOut2.Text = "20.0"
                Case 2
                    ComPorts.SendComandToTxQueue("write,5,0.4")
                    txtAOut2.Text = "40.0"
                Case 3
                    ComPorts.SendComandToTxQueue("write,5,0.6")
                    txtAOut2.Text = "60.0"
                Case 4
                    ComPorts.SendComandToTxQueue("write,5,0.8")
                    txtAOut2.Text = "80.0"
                Case 5
                    ComPorts.SendComandToTxQueue("write,5,1.0")
                    txtAOut2.Text = "100.0"
            End Select
        Else
            ' The current interface cycles 0, 25, 50, 75, 100 percent, then 3 percent at index 5.
            Select Case OutCurrentInd
                Case 0
                    ComPorts.SendComandToTxQueue("write,5,0.0")
                    txtAOut2.Text = "0.0"
                Case 1
                    ComPorts.SendComandToTxQueue("write,5,0.25")
                    txtAOut2.Text = "25.0"
                Case 2
                    ComPorts.SendComandToTxQueue("write,5,0.5")
                    txtAOut2.Text = "50.0"
                Case 3
                    ComPorts.SendComandToTxQueue("write,5,0.75")
                    txtAOut2.Text = "75.0"
                Case 4
                    ComPorts.SendComandToTxQueue("write,5,1.0")
                    txtAOut2.Text = "100.0"
                Case 5
                    ComPorts.SendComandToTxQueue("write,5,0.03")
                    txtAOut2.Text = "3.0"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sends a typed value on Enter to the same registers the input calibration uses for its
    ''' offset: 9 for voltage and 11 for current.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Same key filter as txtAOut2_KeyPress, but '-' (45) is also allowed so negative values
        ' can be typed.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                ' Values outside [-50, 50) are ignored silently, and the raw text is sent
                ' unchanged rather than being reformatted.
                If Val(TextBox1.Text) >= -50.0 And Val(TextBox1.Text) < 50.0 Then
                    If AnalogInterfaceIn = "V" Then
                        ComPorts.SendComandToTxQueue("mw,9," & TextBox1.Text)
                    Else
                        ComPorts.SendComandToTxQueue("mw,11," & TextBox1.Text)
                    End If
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Button form of TextBox1's Enter handling, with the same range and the same registers.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Val(TextBox1.Text) >= -50.0 And Val(TextBox1.Text) < 50.0 Then
            If AnalogInterfaceIn = "V" Then
                ComPorts.SendComandToTxQueue("mw,9," & TextBox1.Text)
            Else
                ComPorts.SendComandToTxQueue("mw,11," & TextBox1.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a manual integer offset to register 6, the same register Timer2_Tick writes for the
    ''' current output.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim IntValue As Integer
        If Val(TextBox2.Text) >= -50.0 And Val(TextBox2.Text) < 50.0 Then
            ' Nothing is sent for the voltage interface.
            If AnalogInterfaceOut = "V" Then
            Else
                ' The conversion rounds half to even. For example, 12.5 becomes 12 and 13.5
                ' becomes 14, and the label shows that integer.
                IntValue = CInt(Val(TextBox2.Text))
                lblOffsetV2.Text = Format(IntValue, "#0.######")
                ComPorts.SendComandToTxQueue("mw,6," & IntValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter version of Button4. Here the label is updated for both interfaces, but only the
    ''' current interface sends to register 6.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Dim IntValue As Integer
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                If Val(TextBox2.Text) >= -50.0 And Val(TextBox2.Text) < 50.0 Then
                    IntValue = CInt(Val(TextBox2.Text))
                    lblOffsetV2.Text = Format(IntValue, "#0.######")
                    If AnalogInterfaceOut = "V" Then
                    Else
                        ComPorts.SendComandToTxQueue("mw,6," & IntValue)
                    End If
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Input-calibration state machine. Each tick stops the timer and restarts it only when another
    ''' tick is wanted, so phases advance strictly one tick at a time.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Stop()
        Dim ValueC As Double
        Dim ValueV As Double
        Dim WarningMsg As String
        Dim Response As MsgBoxResult
        Dim Style As MsgBoxStyle
        Dim TitleMsg As String
        ' Phase 0 copies the radio-button choice into the interface fields and labels, as
        ' RadioButton1_CheckedChanged does, and moves to phase 1 without restarting the timer.
        If ProgCurrentInd = 0 Then 'start with first reading
            If RadioButton1.Checked Then
                btnStartCal1.Enabled = True
                AnalogInterfaceIn = "V"
                Label3.Text = "Reading [Vdc]"
                GroupBox1.Text = "0-5Vdc Input Test"
                Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            Else
                btnStartCal1.Enabled = True
                AnalogInterfaceIn = "M"
                Label3.Text = "Reading [mA]"
                GroupBox1.Text = "4-20 mA Input Test"
                Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            End If
            If RadioButton1.Checked Then
                Button2.Enabled = True
                AnalogInterfaceOut = "V"
                Label6.Text = "Reading [Vdc]"
                GroupBox2.Text = "0-5Vdc Output Test"
                Label13.Text = "Test Value [Vdc]:"
            Else
                AnalogInterfaceOut = "M"
                Button2.Enabled = True
                Label6.Text = "Reading [mA]"
                GroupBox2.Text = "4-20 mA Output Test"
                Label13.Text = "Test Value [%F.S.]:"
            End If
            ' The timer stays stopped here, so a later btnStartCal1 press begins the actual
            ' full-scale sampling.
            ProgCurrentInd = 1 'set first phase reading
            Exit Sub
        ElseIf ProgCurrentInd = 1 Then
            ' Each tick of phase 1 asks the device for its calibration values, then waits for the
            ' next tick, up to 30 ticks in total.
            ComPorts.SendComandToTxQueue("read,1") 'read analog input calibration parameters
            ProgressBar1.PerformStep()
            ACProgBarCounter += 1
            If ACProgBarCounter < 30 Then 'wait for all variables
                Timer3.Start()
                Exit Sub
            End If
            ProgressBar1.Visible = False
            Label7.Visible = False
            Beep()
            ' This class only clears lblSpanC1; the check uses whatever count text it holds after
            ' sampling. Empty text parses as 0, which is below 3000 and aborts the run.
            If Val(lblSpanC1.Text) < 3000.0 Then
                If AnalogInterfaceIn = "V" Then
                    MessageBox.Show("Analog 0-5 Vdc Input 100% F.S. ADC Counts are below 3000." & vbCrLf & "Check Input signal! Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                    ComPorts.SendComandToTxQueue("write,4,N")
                Else
                    MessageBox.Show("Analog 4-20mA Input 100% F.S. ADC Counts are below 3000." & vbCrLf & "Check Input signal! Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                    ComPorts.SendComandToTxQueue("write,4,N")
                End If
                GroupBox5.Enabled = True
                Exit Sub
            End If
            If AnalogInterfaceIn = "V" Then
                WarningMsg = "Apply 0.0 Vdc to the PRIVORA input terminals!" & vbCrLf & "Click [OK] when done."
            Else
                WarningMsg = "Apply 4.0 mA to the PRIVORA input terminals!" & vbCrLf & "Click [OK] when done."
            End If
            Style = vbOKCancel + vbInformation + vbDefaultButton2
            TitleMsg = "Click [OK] to calibrate, [Cancel] to Quit"
            Response = MsgBox(WarningMsg, Style, TitleMsg)
            ' On OK the bar and counter are reset and phase 2 samples the zero point with the same
            ' 30-tick loop.
            If Response = vbOK Then    ' User chose OK.
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 1
                ProgressBar1.Maximum = 30
                ProgressBar1.Value = 1
                ProgressBar1.Step = 1
                ACProgBarCounter = 1
                Timer3.Start()
                Label7.Visible = True
                ProgCurrentInd = 2
            Else
                btnStartCal1.Enabled = True
                ' Staying in phase 1 means the next start press repeats full-scale sampling rather
                ' than setting up the labels again.
                ProgCurrentInd = 1 'to trigger the same calibration phase
                If ChannelNumber = 1 Then
                    GroupBox1.Enabled = True
                Else
                    GroupBox2.Enabled = True
                End If
                ComPorts.SendComandToTxQueue("write,4,N") 'end of  calibration
                GroupBox5.Enabled = True
            End If
            Exit Sub
        Else ' value read
            ' Phase 2 (any value other than 0 or 1) samples the zero-point counts in the same way
            ' as phase 1.
            ComPorts.SendComandToTxQueue("read,1") 'read analog input calibration parameters
            ProgressBar1.PerformStep()
            ACProgBarCounter += 1
            If ACProgBarCounter < 30 Then 'wait for all variables
                Timer3.Start()
                Exit Sub
            End If
            ProgressBar1.Visible = False
            Label7.Visible = False
            Beep()
            If AnalogInterfaceIn = "V" Then
                ' Voltage zero counts must be at most 500. Current zero counts must be between 500
                ' and 1200, since 4 mA still gives a nonzero reading.
                If Val(lblOffsetC1.Text) > 500.0 Then
                    MessageBox.Show("Analog 0-5 Vdc Input 0.0 %F.S. ADC Counts are above 500." & vbCrLf & "Check Input signal! Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                    ComPorts.SendComandToTxQueue("write,4,N")
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            Else
                If Val(lblOffsetC1.Text) < 500.0 Or Val(lblOffsetC1.Text) > 1200.0 Then
                    MessageBox.Show("Analog 4-20mA Input 0% F.S. ADC Counts are outside of the range [500 - 1200]." & vbCrLf & "Check Input signal! Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                    ComPorts.SendComandToTxQueue("write,4,N")
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            End If
            ' Gain is 1 divided by (span counts minus zero counts), and the offset moves zero
            ' counts to 0. For example, 4000 and 800 give 1/3200 = 0.0003125 and an offset of
            ' -0.25.
            ValueC = Val(lblSpanC1.Text) - Val(lblOffsetC1.Text)
            ValueV = 1 / ValueC
            ValueC = -ValueV * Val(lblOffsetC1.Text)
            lblSpanV1.Text = Format(ValueV, "#0.######")
            lblOffsetV1.Text = Format(ValueC, "#0.######")
            If AnalogInterfaceIn = "V" Then
                WarningMsg = "0-5 Vdc Input calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
            Else
                WarningMsg = "4-20mA Input calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
            End If
            Style = vbOKCancel + vbInformation + vbDefaultButton2
            TitleMsg = "Click [OK] to Save, [Cancel] to Quit"
            Response = MsgBox(WarningMsg, Style, TitleMsg)
            If Response = vbOK Then    ' User chose OK.
                ' Voltage saves gain and offset to registers 8 and 9; current saves them to 10 and
                ' 11. The formatted label text is what gets sent.
                If AnalogInterfaceIn = "V" Then
                    ComPorts.SendComandToTxQueue("mw,8," & lblSpanV1.Text)
                    ComPorts.SendComandToTxQueue("mw,9," & lblOffsetV1.Text)
                Else
                    ComPorts.SendComandToTxQueue("mw,10," & lblSpanV1.Text)
                    ComPorts.SendComandToTxQueue("mw,11," & lblOffsetV1.Text)
                End If
                If AnalogInterfaceIn = "V" Then
                    MessageBox.Show("Analog 0-5Vdc Input Calibration Parameters have been saved." & vbCrLf & "Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                Else
                    MessageBox.Show("Analog 4-20mA Input Calibration Parameters have been saved." & vbCrLf & "Click [OK] to continue.")
                    GroupBox1.Enabled = True
                    btnStartCal1.Enabled = True
                    ProgCurrentInd = 1
                End If
                ComPorts.SendComandToTxQueue("write,4,N") 'end of  calibration
                GroupBox5.Enabled = True
            Else
                btnStartCal1.Enabled = True
                ProgCurrentInd = 1 'to trigger the same calibration phase
                ProgressBar1.Visible = False
                Label7.Visible = False
                If ChannelNumber = 1 Then
                    GroupBox1.Enabled = True
                    ComPorts.SendComandToTxQueue("write,4,N")
                Else
                    GroupBox2.Enabled = True
                End If
                GroupBox5.Enabled = True
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches both input and output between the voltage and current interfaces together, updating
    ''' labels and the fields read by every calibration handler. Timer3_Tick and
    ''' TabControl1_SelectedIndexChanged repeat this logic, so any change must be made in all three.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            btnStartCal1.Enabled = True
            AnalogInterfaceIn = "V"
            Label3.Text = "Reading [Vdc]"
            GroupBox1.Text = "0-5Vdc Input Test"
            Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            Button2.Enabled = True
            AnalogInterfaceOut = "V"
            Label6.Text = "Reading [Vdc]"
            GroupBox2.Text = "0-5Vdc Output Test"
            Label13.Text = "Test Value [Vdc]:"
        Else
            btnStartCal1.Enabled = True
            AnalogInterfaceIn = "M"
            Label3.Text = "Reading [mA]"
            GroupBox1.Text = "4-20 mA Input Test"
            Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            AnalogInterfaceOut = "M"
            Button2.Enabled = True
            Label6.Text = "Reading [mA]"
            GroupBox2.Text = "4-20 mA Output Test"
            Label13.Text = "Test Value [%F.S.]:"
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the radio-button choice whenever the tab changes, so the interface fields match
    ''' the visible selection.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If RadioButton1.Checked Then
            btnStartCal1.Enabled = True
            AnalogInterfaceIn = "V"
            Label3.Text = "Reading [Vdc]"
            GroupBox1.Text = "0-5Vdc Input Test"
            Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            Button2.Enabled = True
            AnalogInterfaceOut = "V"
            Label6.Text = "Reading [Vdc]"
            GroupBox2.Text = "0-5Vdc Output Test"
            Label13.Text = "Test Value [Vdc]:"
        Else
            btnStartCal1.Enabled = True
            AnalogInterfaceIn = "M"
            Label3.Text = "Reading [mA]"
            GroupBox1.Text = "4-20 mA Input Test"
            Label10.Text = "Test Value [" & ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits & "]"
            AnalogInterfaceOut = "M"
            Button2.Enabled = True
            Label6.Text = "Reading [mA]"
            GroupBox2.Text = "4-20 mA Output Test"
            Label13.Text = "Test Value [%F.S.]:"
        End If
    End Sub

    ''' <summary>
    ''' Turns the manual test controls on or off and sends the matching mode commands to the device.
    ''' </summary>
    Private Sub chkTestEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTestEnabled.CheckedChanged
        If chkTestEnabled.Checked Then
            GroupBox2.Enabled = True
            GroupBox4.Enabled = True
            ComPorts.SendComandToTxQueue("write,4,D") 'enable control by AIn/AOut only (CAL Script is disabled)
            ComPorts.SendComandToTxQueue("m,d") 'enable control by AIn/AOut only
            ComPorts.SendComandToTxQueue("v,a") 'enable control by AIn/AOut only
            ' Output calibration is blocked while manual testing is active, and is allowed again
            ' when the box is cleared.
            Button2.Enabled = False
        Else
            GroupBox2.Enabled = False
            GroupBox4.Enabled = False
            ComPorts.SendComandToTxQueue("write,4,D") 'disable control by AIn/AOut only (CAL Script is disabled)
            ComPorts.SendComandToTxQueue("m,a") 'disable control by AIn/AOut only
            Button2.Enabled = True
        End If
    End Sub
End Class
