Public Class PID_Form
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Mode values resent as "m,&lt;RefModeHold&gt;" and "v,&lt;ValveModeHold&gt;" on exit or
    ''' close; they are public, so other code can replace the defaults "C" and "D" before then.
    ''' </summary>
    Public ValveModeHold As String = "C"
    Public RefModeHold As String = "D"
    Public TimerStage As Integer = 0

    ''' <summary>
    ''' Chooses the poll command in Timer1_Tick; it is set only after the user confirms auto-tune
    ''' with OK, and cleared on load, exit and close.
    ''' </summary>
    Public blAutoTuneInProcess As Boolean = False

    ''' <summary>
    ''' Same teardown as btnExit_Click, for when the form is actually closed rather than hidden.
    ''' </summary>
    Private Sub PID_Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles MyBase.FormClosing

        btnStart.Enabled = True
        btnrestore.Enabled = True
        btnExit.Enabled = True

        Timer1.Stop()
        Timer1.Enabled = False
        CheckBox1.Checked = False

        MainForm.PID_TuneActive = False

        ' Queued in this order, so "mw,1000,0" reaches the device before the mode restores.
        SendComandToTxQueue("mw,1000,0")
        SendComandToTxQueue("m," & RefModeHold)
        SendComandToTxQueue("v," & ValveModeHold)

        blAutoTuneInProcess = False
    End Sub

    Public strPID_Phold As String
    Public strPID_Ihold As String
    Public strPID_Dhold As String

    ''' <summary>
    ''' Puts the form into manual mode with polling off and the auto-tune set point defaulted to
    ''' 80.0.
    ''' </summary>
    Private Sub PID_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Controls
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        txtAT_SP.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        GroupBox4.Enabled = True
        GroupBox3.Enabled = False
        btnStart.Enabled = True
        btnrestore.Enabled = True
        btnExit.Enabled = True

        lblMessage1.Visible = False
        lblMessage2.Visible = False

        lbPID_P.Text = ""
        lbPID_P.BackColor = Color.White
        lbPID_I.Text = ""
        lbPID_I.BackColor = Color.White
        lbPID_D.Text = ""
        lbPID_D.BackColor = Color.White
        ' The eleven set points 0.0–100.0 in steps of 10 are added only when the list is empty, so
        ' entries are never duplicated.
        If ListBox1.Items.Count = 0 Then
            ListBox1.Items.AddRange(New Object() {"0.0", "10.0", "20.0", "30.0", "40.0", "50.0", "60.0", "70.0", "80.0", "90.0", "100.0"})
        End If
        ' If this changes the selection, it raises ListBox1_SelectedIndexChanged, which queues
        ' "s,0.0".
        ListBox1.SelectedItem = "0.0"
        btnStart.Text = "Start Tuning"
        CheckBox1.Checked = False

        txtAT_SP.Text = "80.0"
        MainForm.ATProcessActive = False
        blAutoTuneInProcess = False
        Timer1.Stop()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Each new selection is sent at once, e.g. picking "30.0" queues "s,30.0".
        SendComandToTxQueue("s," & ListBox1.SelectedItem.ToString)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        btnStart.Enabled = True
        btnrestore.Enabled = True
        btnExit.Enabled = True

        Timer1.Stop()
        Timer1.Enabled = False
        CheckBox1.Checked = False

        MainForm.PID_TuneActive = False

        SendComandToTxQueue("mw,1000,0")
        SendComandToTxQueue("m," & RefModeHold)
        SendComandToTxQueue("v," & ValveModeHold)
        blAutoTuneInProcess = False

        ' Hide keeps this instance and its public fields alive; FormClosing is not raised, which
        ' is why the teardown is repeated here.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Manual-mode polling switch; the interval is reset to 500 ms on every start.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Timer1.Enabled = True
            Timer1.Interval = 500
            Timer1.Start()
        Else
            Timer1.Stop()
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The button text serves as the run state: "Stop Tuning" means a session is running.
    ''' RadioButton1 decides between the manual and auto-tune branches.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim strMessage As String
        Dim intStyle As MsgBoxStyle
        Dim strTitle As String
        Dim response As MsgBoxResult

        If RadioButton1.Checked = True Then
            If btnStart.Text = "Stop Tuning" Then
                btnStart.Text = "Start Tuning"
                btnStart.Enabled = True
                GroupBox2.Enabled = True
                GroupBox1.Enabled = False
            Else
                ' Starting a manual session disables GroupBox2, enables GroupBox1 and resends the
                ' selected set point, e.g. "s,50.0".
                btnStart.Text = "Stop Tuning"
                GroupBox2.Enabled = False
                GroupBox1.Enabled = True
                SendComandToTxQueue("s," & ListBox1.SelectedItem.ToString)
            End If
        Else
            If btnStart.Text = "Stop Tuning" Then
                ' While auto-tune runs, this branch only queues "at,STOP".
                SendComandToTxQueue("at,STOP")
            Else
                Timer1.Stop()

                ' Val reads the leading number, so "80.0" gives 80 and passes, "15" fails, and
                ' non-numeric text gives 0 and fails; both limits are inclusive.
                If Val(txtAT_SP.Text) >= 20 And Val(txtAT_SP.Text) <= 100 Then
                    strMessage = "Apply desired inlet pressure (Max. Differential 50 PSID), make sure hardware valve control is in Auto!" & vbNewLine & "Recommended Set Point range for Auto Tune is 20 to 80% F.S."
                    ' Cancel is the default button, so pressing Enter on the prompt does not start
                    ' tuning.
                    intStyle = vbOKCancel Or vbInformation Or vbDefaultButton2
                    strTitle = "Click [OK] when Ready, [Cancel] to Quit"

                    response = MsgBox(strMessage, intStyle, strTitle)
                    If response = vbOK Then
                        lblMessage1.ForeColor = Color.Red
                        lblMessage1.Text = "Auto Tune is in process"
                        lblMessage1.Visible = True
                        lblMessage2.Visible = True
                        btnStart.Text = "Stop Tuning"

                        ' Set before the timer starts, so the first tick already polls with
                        ' "at,s".
                        blAutoTuneInProcess = True
                        SendComandToTxQueue("at," & txtAT_SP.Text)

                        ' Exit stays disabled during auto-tune; closing the form still runs the
                        ' same teardown.
                        btnExit.Enabled = False
                        GroupBox2.Enabled = False

                        Timer1.Interval = 500
                        Timer1.Start()

                        lbPID_P.BackColor = Color.White
                        lbPID_I.BackColor = Color.White
                        lbPID_D.BackColor = Color.White
                    End If
                Else
                    MessageBox.Show("Target PID Auto Tune Set Point value is out of the range [20-100 % F.S.]: " & txtAT_SP.Text & vbNewLine & "Please correct settings and try again!")
                End If
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped and restarted around the send, so the next tick comes a full
        ' interval after this one.
        Timer1.Stop()

        If blAutoTuneInProcess = False Then
            SendComandToTxQueue("f")
        Else
            SendComandToTxQueue("at,s")
        End If

        Timer1.Start()
    End Sub

    Private Sub btnrestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrestore.Click
        SendComandToTxQueue("mw,110," & strPID_Phold)
        SendComandToTxQueue("mw,111," & strPID_Ihold)
        SendComandToTxQueue("mw,112," & strPID_Dhold)

        'Set form PID parameters
        txtPID_P.Text = strPID_Phold
        txtPID_I.Text = strPID_Ihold
        txtPID_D.Text = strPID_Dhold
    End Sub

    ''' <summary>
    ''' Digits, Backspace (8) and '.' (46) pass through. Enter (13) checks P against 0–1 and sends
    ''' it, e.g. "0.5" gives "mw,110,0.5" while "1.5" shows an error. Any other key sets KeyAscii to
    ''' 0 and is swallowed through e.Handled.
    ''' </summary>
    Private Sub txtPID_P_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPID_P.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If (Not (IsNumeric(Chr(KeyAscii))) And Not (KeyAscii = 8) And Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                If Val(txtPID_P.Text) >= 0 And Val(txtPID_P.Text) <= 1 Then
                    SendComandToTxQueue("mw,110," & txtPID_P.Text)
                Else
                    MessageBox.Show("Proportional PID parameter is out of the range [0-1.0]: " & txtPID_P.Text & vbNewLine & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPID_I_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPID_I.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If (Not (IsNumeric(Chr(KeyAscii))) And Not (KeyAscii = 8) And Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                If Val(txtPID_I.Text) >= 0.001 And Val(txtPID_I.Text) <= 0.1 Then
                    SendComandToTxQueue("mw,111," & txtPID_I.Text)
                Else
                    MessageBox.Show("Integral PID parameter is out of the range [0.001-0.1]: " & txtPID_I.Text & vbNewLine & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter; D must be in 0–2.5, so "2.5" is sent as "mw,112,2.5" and "3" is rejected.
    ''' </summary>
    Private Sub txtPID_D_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPID_D.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If (Not (IsNumeric(Chr(KeyAscii))) And Not (KeyAscii = 8) And Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                If Val(txtPID_D.Text) >= 0 And Val(txtPID_D.Text) <= 2.5 Then
                    SendComandToTxQueue("mw,112," & txtPID_D.Text)
                Else
                    MessageBox.Show("Derivative PID parameter is out of the range [0.0-2.5]: " & txtPID_D.Text & vbNewLine & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving manual mode enables the auto-tune set point and GroupBox3, disables the manual
    ''' controls, polling checkbox and restore, and stops the timer.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked = True Then
            GroupBox3.Enabled = False
            txtAT_SP.Enabled = False

            CheckBox1.Enabled = True
            btnrestore.Enabled = True
            GroupBox4.Enabled = True
        Else
            GroupBox3.Enabled = True
            txtAT_SP.Enabled = True
            CheckBox1.Enabled = False
            GroupBox1.Enabled = False
            GroupBox4.Enabled = False
            btnrestore.Enabled = False
            Timer1.Stop()
        End If
    End Sub
End Class
