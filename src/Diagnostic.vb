''' <summary>
''' Runs a diagnostic form that polls a device through the shared ComPorts transmit queue and lets
''' the user queue one-off write and mode commands. InitializeUserControls builds eleven rows, each
''' with a command label, a reply label and a check box. Diagnostic_Load and CheckBox_Click turn the
''' checked boxes into the ReadInd flags and the ComNum count, and set Timer1's interval from that
''' count. Timer1_Tick then queues one command per flagged row on each tick. ComNumHold keeps the
''' previous count so the timer is started only when polling goes from no rows to some. Key-press
''' handlers limit text boxes to numeric input and queue a write on Enter after a range check, and
''' Button1 queues the held mode values before hiding the form.
''' </summary>
Public Class Diagnostic

    ''' <summary>
    ''' True from the end of Diagnostic_Load until Button1 hides the form.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' Sized for 17 entries, but InitializeUserControls creates only indices 0 to 10, so any index
    ''' above 10 holds Nothing.
    ''' </summary>
    Friend labels(16), lblDescr(16) As Label
    Friend chkMask(16) As CheckBox
    ''' <summary>
    ''' ReadInd(i) is True when row i is to be polled. Timer1_Tick reads only this array, not the
    ''' boxes, so polling changes only when Load or CheckBox_Click rescans.
    ''' </summary>
    Friend ReadInd(16) As Boolean
    ''' <summary>
    ''' Count of checked rows from the latest scan; Timer1_Tick rearms the timer only while it is
    ''' above 0.
    ''' </summary>
    Friend ComNum As Integer = 0
    ''' <summary>
    ''' Count from the previous scan, compared by CheckBox_Click to detect the step from zero rows
    ''' to some.
    ''' </summary>
    Friend ComNumHold As Integer = 0

    ''' <summary>
    ''' Button1 sends these back as the m, v, u and z commands when the form is dismissed; the
    ''' defaults here are used unless other code assigns them.
    ''' </summary>
    Public RefModeHold As String = "D"
    Public ValveModeHold As String = "C"
    Public EU_Hold As String = "%"
    Public AZ_Hold As String = "N"

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because it adds rows to TableLayoutPanel1, which the
        ' designer code creates.
        InitializeUserControls()
    End Sub

    ''' <summary>
    ''' Counts the checked read boxes 0 to 10 and picks the poll interval from that count, as
    ''' CheckBox_Click does: fewer than 5 without box 2 gives 1 s, fewer than 10 gives 2.5 s,
    ''' otherwise 3 s.
    ''' </summary>
    Private Sub Diagnostic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ComNum = 0
        ' Scans 0 to 10, one more than CheckBox_Click does; box 10 is hidden, so the user cannot
        ' check it.
        For i As Byte = 0 To 10

            If chkMask(i).Checked = True Then
                ReadInd(i) = True
                ComNum = ComNum + 1
            Else
                ReadInd(i) = False
            End If

        Next

        ' With a hold of 0, the first later box click starts the timer.
        ComNumHold = ComNum
        ' Setting Enabled already starts a Windows Forms timer, even with no rows checked; that
        ' first tick queues nothing and, with ComNum at 0, leaves the timer stopped.
        Timer1.Enabled = True
        ' Example: boxes 0, 1 and 3 give ComNum 3 and 1000 ms, and adding box 2 gives 2500 ms,
        ' although the count is only 4.
        If ComNum < 5 And Not chkMask(2).Checked Then
            Timer1.Interval = 1000
        ElseIf ComNum < 10 Then
            Timer1.Interval = 2500
        Else
            Timer1.Interval = 3000
        End If

        If ComNum > 0 Then Timer1.Start()

        ' GroupBox2 stays unusable until CheckBox3 is checked, which is the only place that
        ' enables it.
        GroupBox2.Enabled = False
        FormCompLoaded = True

    End Sub

    ''' <summary>
    ''' Row i: the command Timer1 sends for it, its last reply and the box that adds it to the poll.
    ''' Row 10 has no command, so its box stays hidden.
    ''' </summary>
    Private Sub InitializeUserControls()
        ' Index i is row i. Timer1_Tick sends the same strings through its own Select Case, so a
        ' command change must be made in both places.
        Dim names() As String = {"f", "read,1", "read,2", "z,s", "read,4", "read,5", "read,6", "read,7", "read,8", "mr,58", ""}
        For i As Integer = 0 To 10
            labels(i) = New Label With {.Text = names(i), .AutoSize = True}
            lblDescr(i) = New Label With {.AutoSize = True}
            chkMask(i) = New CheckBox With {.AutoSize = True, .Visible = (i < 10)}
            ' The handler is on Click, not CheckedChanged, so setting Checked from code, as
            ' Button2 does, does not run CheckBox_Click.
            AddHandler chkMask(i).Click, AddressOf CheckBox_Click
            ' Columns 0, 1 and 2 hold the command, the reply and the box for row i.
            TableLayoutPanel1.Controls.Add(labels(i), 0, i)
            TableLayoutPanel1.Controls.Add(lblDescr(i), 1, i)
            TableLayoutPanel1.Controls.Add(chkMask(i), 2, i)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'Restore RefModes and ValveMode
        Timer1.Stop()
        Timer1.Enabled = False

        ' write,4 is undone here only while CheckBox3 is still checked, because unchecking
        ' CheckBox3 already queues its own write,4.
        If CheckBox3.Checked = True Then ComPorts.SendComandToTxQueue("write,4,n")
        ComPorts.SendComandToTxQueue("m," & RefModeHold)
        ComPorts.SendComandToTxQueue("v," & ValveModeHold)
        ComPorts.SendComandToTxQueue("u," & EU_Hold)
        ComPorts.SendComandToTxQueue("z," & AZ_Hold)
        FormCompLoaded = False
        ' Hides rather than closes, so the instance and its box states remain for the next Show.
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Commands check boxes
    ''' </summary>
    ''' <param name="sender">btn</param>
    ''' <param name="e">MouseClick</param>
    ''' <remarks></remarks>
    Friend Sub CheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Every click on any row box recounts rows 0 to 9 from scratch instead of adjusting the
        ' old count.
        ComNum = 0

        For i As Byte = 0 To 9

            If chkMask(i).Checked = True Then
                ReadInd(i) = True
                ComNum = ComNum + 1
            Else
                ReadInd(i) = False
            End If

        Next

        If ComNum < 5 And Not chkMask(2).Checked Then
            Timer1.Interval = 1000
        ElseIf ComNum < 10 Then
            Timer1.Interval = 2500
        Else
            Timer1.Interval = 3000
        End If

        ' The timer is started only on the step from zero checked rows to some. When the count
        ' falls to zero, nothing stops it here, but Timer1_Tick then skips its restart because
        ' ComNum is 0.
        If ComNum > 0 Then
            If ComNumHold = 0 Then
                Timer1.Start()
            End If
        End If

        ComNumHold = ComNum

    End Sub

    ''' <summary>
    ''' Diagnostic Timer. Queues the selected read commands, then restarts the timer
    ''' </summary>
    ''' <param name="sender">Timer</param>
    ''' <param name="e">Tick event</param>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The timer is stopped first so that each path below decides on its own whether polling
        ' continues.
        Timer1.Stop()

        ' While the transmit queue's tail index is above 17, this tick queues nothing and only
        ' rearms the timer, so polling waits until the index is 17 or lower.
        If ComPorts.TxQueueTailIndex > 17 Then

            Timer1.Start()
            Exit Sub

        Else
            ' Row 10 matches no Case, so at most ten commands are queued per tick. Example:
            ' ReadInd 0, 2 and 9 set queues f, read,2 and mr,58 in that order.
            For i As Integer = 0 To 10
                If ReadInd(i) = True Then

                    Select Case i
                        Case 0
                            ComPorts.SendComandToTxQueue("f")

                        Case 3
                            ComPorts.SendComandToTxQueue("z,s")

                        ' The command is read plus the row number, so row 5 sends read,5.
                        Case 1, 2, 4 To 8
                            ComPorts.SendComandToTxQueue("read," & i)

                        Case 9
                            ComPorts.SendComandToTxQueue("mr,58")

                    End Select

                End If
            Next

            ' With ComNum at 0, the timer stays stopped until CheckBox_Click starts it again.
            If ComNum > 0 Then Timer1.Start()

        End If

    End Sub

    Private Sub btnVFUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ComPorts.SendComandToTxQueue("read,11")


    End Sub

    Private Sub btnADUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ComPorts.SendComandToTxQueue("read,4")

    End Sub

    Private Sub btnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ComPorts.SendComandToTxQueue("read,13")

    End Sub

    Private Sub btnTPoption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ComPorts.SendComandToTxQueue("read,14")

    End Sub

    Private Sub txtDAC1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        ' Digits and backspace (8) reach the box, and Enter runs the range check. Any other key
        ' sets KeyAsciiValue to 0, and the event is marked handled so the box never receives it.
        ' Enter itself is not marked handled.
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.
                    ' Val of an empty box is 0, so the empty test is what rejects a blank Enter.
                    ' Example: 4095 queues write,0,4095, while 4096 shows the message. The raw
                    ' text is sent, not the Val result.
                    If txtDAC1.Text <> "" And Val(txtDAC1.Text) >= 0 And Val(txtDAC1.Text) < 4096 Then
                        ComPorts.SendComandToTxQueue("write,0," & txtDAC1.Text)
                    Else
                        MessageBox.Show("DAC0 Value is out of the range [0-4095] counts: " & txtDAC1.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDAC2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        ' Same filter as txtDAC1_KeyPress, but Enter queues nothing.
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

 
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) 

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        ' Checking queues write,4,D and unlocks GroupBox2; unchecking queues write,4,N and locks
        ' it again.
        If CheckBox3.Checked = True Then
            ComPorts.SendComandToTxQueue("write,4,D")
            lblADUstatus.Text = "Update Disabled: D"
            GroupBox2.Enabled = True

        Else
            ComPorts.SendComandToTxQueue("write,4,N")
            lblADUstatus.Text = "Update Disabled: N"
            GroupBox2.Enabled = False
        End If

    End Sub

    Private Sub txtmACh1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        ' 46 is the decimal point, so fractional values can be typed; Enter queues nothing here.
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 And KeyAsciiValue <> 46 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmACh2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmACh2.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 And KeyAsciiValue <> 46 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.
                    ' The upper bound is inclusive, so 120 is accepted. The Val result is sent,
                    ' not the typed text, and an empty box counts as 0, which passes the check.
                    If Val(txtmACh2.Text) >= 0 And Val(txtmACh2.Text) <= 120 Then
                        ComPorts.SendComandToTxQueue("s," & Val(txtmACh2.Text))
                    Else
                        MessageBox.Show("Set Point Value is out of the range [0-120.0] %F.S.: " & txtmACh2.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDPch1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDPch1.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 And KeyAsciiValue <> 46 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.
                    ' The upper bound is exclusive, so 1.25 is rejected while 1.249 is accepted
                    ' and sent as typed, giving write,5,1.249.
                    If Val(txtDPch1.Text) >= 0 And Val(txtDPch1.Text) < 1.25 Then
                        ComPorts.SendComandToTxQueue("write,5," & txtDPch1.Text)
                    Else
                        MessageBox.Show("Analog Output %F.S. Value is out of the range [0.0-1.25] fractional %F.S.: " & txtDPch1.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDPch2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        ' Unlike txtDPch1_KeyPress, the decimal point (46) is swallowed here, and Enter queues
        ' nothing.
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtVortexFreq_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)

        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.

            End Select
        Else
            KeyAsciiValue = 0
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Unchecking from code does not raise Click, so ReadInd keeps its flags. The stopped timer
        ' and ComNum at 0 are what end polling, and with ComNumHold at 0 the next box click
        ' restarts the timer.
        ComNum = 0

        For i As Byte = 0 To 9

            chkMask(i).Checked = False

        Next

        ComNumHold = ComNum
        Timer1.Interval = 1000
        Timer1.Stop()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        'Clear read data fields
        For i As Byte = 0 To 9

            lblDescr(i).Text = ""

        Next

        lblADUstatus.Text = ""


    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        ' This runs on both check and uncheck, so every change of RadioButton4 queues either m,a
        ' or m,d.
        If RadioButton4.Checked Then
            ComPorts.SendComandToTxQueue("m,a")
        Else
            ComPorts.SendComandToTxQueue("m,d")
        End If


    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        ' A command is queued only when this button becomes checked, so unchecking it sends
        ' nothing.
        If RadioButton1.Checked Then
            ComPorts.SendComandToTxQueue("v,c")
        End If


    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        If RadioButton2.Checked Then
            ComPorts.SendComandToTxQueue("v,a")
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If RadioButton3.Checked Then
            ComPorts.SendComandToTxQueue("v,o")
        End If

    End Sub

    Private Sub txtDAC1Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1Reg.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.

                    ' Same checks as txtDAC1_KeyPress; a value from 0 to 4095 is sent as typed
                    ' with write,1.
                    If txtDAC1Reg.Text <> "" And Val(txtDAC1Reg.Text) >= 0 And Val(txtDAC1Reg.Text) < 4096 Then
                        ComPorts.SendComandToTxQueue("write,1," & txtDAC1Reg.Text)
                    Else
                        MessageBox.Show("DAC1 Value is out of the range [0-4095] counts: " & txtDAC1Reg.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDAC2Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC2Reg.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key
                    ' Same checks again; a valid value goes out with write,2.
                    If txtDAC2Reg.Text <> "" And Val(txtDAC2Reg.Text) >= 0 And Val(txtDAC2Reg.Text) < 4096 Then
                        ComPorts.SendComandToTxQueue("write,2," & txtDAC2Reg.Text)
                    Else
                        MessageBox.Show("DAC2 Value is out of the range [0-4095] counts: " & txtDAC2Reg.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDAC3Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC3Reg.KeyPress

        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsciiValue)) And KeyAsciiValue <> 8 Then
            Select Case KeyAsciiValue
                Case Is = 13 ' Enter key.
                    ' Same checks again; a valid value goes out with write,3.
                    If txtDAC3Reg.Text <> "" And Val(txtDAC3Reg.Text) >= 0 And Val(txtDAC3Reg.Text) < 4096 Then
                        ComPorts.SendComandToTxQueue("write,3," & txtDAC3Reg.Text)
                    Else
                        MessageBox.Show("DAC3 Value is out of the range [0-4095] counts: " & txtDAC3Reg.Text &
                        vbCrLf & "Please correct settings and try again!")
                    End If

                Case Else ' Ignore all other keys.
                    KeyAsciiValue = 0
            End Select
        End If

        If KeyAsciiValue = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub CheckBox1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged


        ' Checking queues z,d and unchecking queues z,e; Button1 later queues z with AZ_Hold,
        ' whatever this box's state.
        If CheckBox1.Checked = True Then
            ComPorts.SendComandToTxQueue("z,d")

        Else
            ComPorts.SendComandToTxQueue("z,e")
        End If

    End Sub


End Class
