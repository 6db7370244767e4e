Public Class VTL_Form

    Friend LTFormCompLoaded As Boolean = False
    Friend labels(11) As Label
    Friend lblDescr(11) As Label
    Friend chkMask(11) As CheckBox
    Friend lblPFS(11) As Label
    Friend txtFreqVal(11) As TextBox
    Friend ActiveTBIndex As Integer
    Friend EELoaded As Boolean = False
    Friend EEMemInd As Integer
    Friend EELoadActive As Boolean = False
    Friend FValue(11) As String
    Friend ValveModeHold As String = "C"
    Friend ValveTableCnt(10) As Integer
    Friend EE_Index As Integer
    Friend Arr_Ind As Integer

    Public Sub New()
        InitializeComponent()
        ' Row i: its %F.S. point, the Lin. Counts box and its EE address 58 - 2*i.
        For i = 0 To 9
            lblPFS(i) = New Label With {.Text = CStr((9 - i) * 10), .AutoSize = True}
            txtFreqVal(i) = New TextBox With {.Width = 80}
            labels(i) = New Label With {.Text = CStr(58 - 2 * i), .AutoSize = True}
            AddHandler txtFreqVal(i).KeyPress, AddressOf FreqTextBox_KeyPress
            TableLayoutPanel1.Controls.Add(lblPFS(i), 0, i)
            TableLayoutPanel1.Controls.Add(txtFreqVal(i), 1, i)
            TableLayoutPanel1.Controls.Add(labels(i), 2, i)
        Next
    End Sub

    ''' <summary>
    ''' Reads the ten table entries at EE addresses 58 down to 40 in steps of 2, so row i maps to
    ''' address 58 - 2*i (row 0 is 58, row 9 is 40). Timer1 then fires once after 1 s to finish the
    ''' load.
    ''' </summary>
    Friend Function GetLinTable() As Integer
        'Start + Stop Timer1
        Dim ErrCode As Integer = 0
        Dim i, j As Integer
        'Request Lin. Table from PRIVORA EE
        ' Lin. Table values
        j = 58
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 10
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        For i = 0 To 9
            SendComandToTxQueue("mr," + j.ToString())
            j -= 2
        Next i
        Timer1.Interval = 1000
        Timer1.Start()
        Return (ErrCode)
    End Function


    ''' <summary>
    ''' Timer1 has two roles. The first tick after a load (EELoaded False) ends the load. Every
    ''' later tick polls the flow rate for auto mode.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not EELoaded Then
            Timer1.Stop()
            lblUnits.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode
            EELoaded = True
            ProgressBar1.Visible = False
            ' RadioButton4 starts unchecked, so checking it here raises
            ' RadioButton4_CheckedChanged. That handler puts the device in manual mode and stops
            ' Timer1, so polling stays off until auto mode is chosen.
            RadioButton4.Checked = True
            RadioButton5.Checked = False

        Else
            Timer1.Stop()
            ' The timer is stopped while sending and restarted afterwards, so the next poll comes
            ' a full interval after this one.
            SendComandToTxQueue("f")
            TextBox1.Text = allPiDevices(MainForm.CurDevInd).VolFlow
            Timer1.Start()
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits and backspace. Enter writes the focused row to its EE address.
    ''' </summary>
    Friend Sub FreqTextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        Dim FreqInd, ind, EEInd As Integer
        FreqInd = 0
        If (Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8) Then
            ' Only enter key if numeric or backspace
            If KeyAsc = Keys.Enter Then
                ' Enter key entered - update Text Box
                For ind = 0 To 9
                    If txtFreqVal(ind).Focused Then
                        ' If no row box has focus, FreqInd stays 0 and row 0 (address 58) is
                        ' written.
                        FreqInd = ind
                    End If
                Next
                If (FreqInd >= 0 And FreqInd < 10) Then
                    ' Chk if value entered is within range
                    If txtFreqVal(FreqInd).Text <> "" And Val(txtFreqVal(FreqInd).Text) >= 0 And Val(txtFreqVal(FreqInd).Text) <= 4095 Then
                        ' Example: row 3 maps to 58 - 6 = 52.
                        EEInd = 58 - FreqInd * 2
                        If EEInd >= 40 And EEInd <= 58 Then
                            SendComandToTxQueue("mw," + EEInd.ToString() + "," + txtFreqVal(FreqInd).Text)
                        End If
                    Else
                        MessageBox.Show("Adjusted Lin. Counts Value is out of the range [0-4095] counts: [" + txtFreqVal(FreqInd).Text + "] " + vbCrLf + _
                        "Please correct settings and try again!")
                    End If

                End If
            Else
                ' Setting KeyAsc to 0 marks the key as handled below, so the character is
                ' discarded.
                KeyAsc = 0
            End If
        End If
        If KeyAsc = 0 Then
            ' Not a numeric key
            e.Handled = True
        End If
    End Sub


    Private Sub VTL_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EELoaded = False
        EELoadActive = True
        ' Setup radio buttons, 100x, 10x, and 1x
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        RadioButton3.Checked = False
        ' Setup up/down text box
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        NumericUpDown1.Value = 2200
        NumericUpDown1.Increment = 10
        cmdStartStop.Text = "Start Update"
        btnUpload.Enabled = True
        GetLinTable()
        ' Get Lin. Table from EE , timer1 is used to get the valve lin. table
    End Sub
    ' Event Handlers
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        ' This also runs when RadioButton5 is chosen, because RadioButton4 then unchecks and the
        ' Else branch switches to auto mode.
        If RadioButton4.Checked Then
            RadioButton5.Checked = False
            SendComandToTxQueue("mw,1000,1")  ' Valve DAC control = TRUE
            SendComandToTxQueue("v," & ValveModeHold) ' Valve check  (normal: C,M,B,0,1) set from Value Polling command (6)
            SendComandToTxQueue("write,4,n")
            GroupBox1.Enabled = True
            GroupBox2.Enabled = False
            Timer1.Stop()
            cmdStartStop.Text = "Start Update"
            btnUpload.Enabled = True
        Else
            ' Auto mode opens the valve and starts live flow polling. Manual table editing is
            ' locked while it runs.
            RadioButton5.Checked = True
            cmdStartStop.Text = "Stop Update"
            Timer1.Interval = 1000
            Timer1.Start()
            GroupBox2.Enabled = True
            GroupBox1.Enabled = False
            cmdStartStop.Enabled = True
            btnUpload.Enabled = False
            SendComandToTxQueue("mw,1000,1")
            SendComandToTxQueue("v,a") ' Valve Open
            SendComandToTxQueue("write,4,d")
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Make sure to restore valve status back to original and exit form
        Timer1.Stop()
        Timer1.Enabled = False
        EELoadActive = False
        SendComandToTxQueue("write,4,n")
        ' The valve mode is sent again only if it differs from the mode saved when the table was
        ' loaded.
        If ValveModeHold <> allGiDevices(MainForm.CurDevInd).ValveMode Then
            SendComandToTxQueue("v," & ValveModeHold) ' Valve check  (normal: C,M,B,0,1) set from Value Polling command (6)
        End If
        SendComandToTxQueue("mw,1000,0")
        ' Hide keeps this instance alive. Load, which reads the table, runs again at the next
        ' showing.
        Me.Hide()
    End Sub

    Private Sub cmdStartStop_Click(sender As Object, e As EventArgs) Handles cmdStartStop.Click
        ' The button caption holds the polling state.
        If cmdStartStop.Text = "Stop Update" Then
            cmdStartStop.Text = "Start Update"
            btnUpload.Enabled = True
            Timer1.Stop()
        Else
            cmdStartStop.Text = "Stop Update"
            Timer1.Start()
            btnUpload.Enabled = False
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            NumericUpDown1.Increment = 1
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            NumericUpDown1.Increment = 10
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            NumericUpDown1.Increment = 100
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8) Then
            ' Only enter key if numeric or backspace
            If KeyAsc = Keys.Enter Then
                If NumericUpDown1.Value >= 0 And NumericUpDown1.Value <= 4095 Then
                    SendComandToTxQueue("write,2," + CStr(NumericUpDown1.Value))
                Else
                    MessageBox.Show("Adjusted VLT. Counts Value is out of the range [0-4095] counts: [" + CStr(NumericUpDown1.Value) + "] " + vbCrLf + _
                        "Please correct settings and try again!")

                End If
                ' Enter key entered - update Text Box
            Else
                KeyAsc = 0
            End If
        End If
        If KeyAsc = 0 Then
            ' Not a numeric key
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_Click(sender As Object, e As EventArgs) Handles NumericUpDown1.Click
        SendComandToTxQueue("write,2," + CStr(NumericUpDown1.Value))
    End Sub

    Private Sub btnBuildTable_Click(sender As Object, e As EventArgs) Handles btnBuildTable.Click
        Dim i, j, incr, maxCount As Integer
        If (NumericUpDown1.Value >= 1000 And NumericUpDown1.Value <= 4095) Then
            ' do a saturation calulation on the anchor point Vmax,  Vmax*1.2 
            'Assume a non-zero voltage at maximum of 4096 (4095) count change voltage limit
            maxCount = Convert.ToInt32(NumericUpDown1.Value)
            ' Example: anchor 2200 gives 2640. That falls in 2000-3000, so the step is 150 and the
            ' table is 2640, 2490, ... 1440, 0.
            maxCount = maxCount * 1.2
            'Value step size (delta V (count)) based upon anchor count value
            If maxCount < 2000 Then
                incr = 100
            ElseIf maxCount > 3000 Then
                incr = 200
            Else
                incr = 150
            End If
            ' The clamp comes after the step is chosen. So 3500 gives 4200, which picks step 200
            ' and is then clamped to 4095.
            If maxCount > 4095 Then
                maxCount = 4095
            End If
            ' assign a calculated table of 10 entries stepping down from Vmax*1.2
            For i = 0 To 9
                ValveTableCnt(i) = maxCount
                maxCount = maxCount - incr
            Next
            ' The upload check requires the last entry, at address 40, to be zero.
            ValveTableCnt(9) = 0        ' Clobber this entry to zero
            For j = 0 To 9
                txtFreqVal(j).Text = CStr(ValveTableCnt(j))
            Next j
        Else
            MessageBox.Show("Adjusted VLT. Counts Value is out of the range [1000-4095] counts: [" + CStr(NumericUpDown1.Value) + "] " + vbCrLf + _
    "Please correct settings and try again!")

        End If
    End Sub

    ''' <summary>
    ''' Only the text boxes change here. Nothing reaches the device until Upload.
    ''' </summary>
    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        Dim i As Integer
        For i = 0 To 9
            txtFreqVal(i).Text = FValue(i)
        Next i
    End Sub

    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Dim jj As Integer
        Dim ErrFlag As Boolean = False
        For jj = 0 To 9
            If jj < 9 Then  ' Chk first n-1 elements for monotonic behavior
                ' Each entry must be strictly greater than the next. Equal neighbours are
                ' rejected, and so is an empty box (Val gives 0).
                If Val(txtFreqVal(jj).Text) <= Val(txtFreqVal(jj + 1).Text) Then
                    ErrFlag = True
                    MessageBox.Show("VLT Counts Values are not monotonic: [" + txtFreqVal(jj).Text + "] must be > [" + txtFreqVal(jj + 1).Text + "] " + vbCrLf + _
                        "Please correct settings and try again!")
                    Exit Sub
                End If
            Else
                If Val(txtFreqVal(jj).Text) <> 0 Or txtFreqVal(jj).Text = "" Then    ' Chk 10th element  for zeroness
                    ErrFlag = True
                    MessageBox.Show("VLT Counts Value for index 40 must be zero: [" + txtFreqVal(jj).Text + "] " + vbCrLf + _
                    "Please correct settings and try again!")
                    Exit Sub
                End If
            End If
        Next jj


        If Not ErrFlag Then ' Checks passed, start uploading values from table
            'Start uploading Values
            EE_Index = 58
            Arr_Ind = 0
            ' One write is sent per tick. Ten writes take about 6 s.
            Timer2.Interval = 600   ' Send every 0.6 seconds
            Timer2.Enabled = True
            Timer2.Start()
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 10
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            ' All inputs and Cancel are disabled so the table cannot change and the form cannot
            ' close mid-upload.
            btnUpload.Enabled = False
            GroupBox2.Enabled = False
            GroupBox1.Enabled = False
            GroupBox4.Enabled = False
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        'Send next value and advance
        Timer2.Stop()
        ' Arr_Ind stays in step with EE_Index, so Arr_Ind = (58 - EE_Index) / 2.
        SendComandToTxQueue("mw," + EE_Index.ToString() + "," + txtFreqVal(Arr_Ind).Text)
        ProgressBar1.PerformStep()
        EE_Index -= 2
        Arr_Ind += 1
        ' After the write to address 40, EE_Index becomes 38 and the upload ends.
        If EE_Index >= 40 Then
            Timer2.Start()
        Else
            Timer2.Enabled = False
            ProgressBar1.Visible = False
            btnUpload.Enabled = True
            GroupBox4.Enabled = True
            Button1.Enabled = True
            ' Only the group for the current mode is re-enabled.
            If RadioButton4.Checked Then
                GroupBox1.Enabled = True
            Else
                GroupBox2.Enabled = True
            End If
        End If

    End Sub
End Class
