Public Class LTCalibration
    Friend EELoadActive As Boolean
    Friend txtFreqVal(10) As TextBox
    Friend FValue(10) As String
    Friend txtPFS(10) As TextBox
    Friend PFS(10) As String
    Friend labels(10) As Label
    Friend EE_Index As Integer

    Public Sub New()
        InitializeComponent()
        ' Row i: its %F.S. box (EE address 134 - 2*i), its frequency box (133 - 2*i) and the two
        ' addresses.
        For i = 0 To 10
            txtPFS(i) = New TextBox With {.Width = 70}
            txtFreqVal(i) = New TextBox With {.Width = 80}
            labels(i) = New Label With {.Text = (134 - 2 * i) & ", " & (133 - 2 * i), .AutoSize = True}
            TableLayoutPanel1.Controls.Add(txtPFS(i), 0, i)
            TableLayoutPanel1.Controls.Add(txtFreqVal(i), 1, i)
            TableLayoutPanel1.Controls.Add(labels(i), 2, i)
        Next
    End Sub

    ''' <summary>
    ''' Reads the table, one register per Timer1 tick from 134 down to 113, so the 22 reads never
    ''' fill the 20-entry transmit queue. The reply for 113 ends the load (ComPorts).
    ''' </summary>
    Private Sub LTCalibration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EELoadActive = True
        EE_Index = 134
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 22
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        Timer1.Interval = 200
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        SendComandToTxQueue("mr," & EE_Index)
        EE_Index -= 1
        If EE_Index < 113 Then Timer1.Stop()
    End Sub

    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        ' Writes 134 down to 113, one per Timer2 tick, as VTL_Form does.
        EE_Index = 134
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        GroupBox1.Enabled = False
        btnUpload.Enabled = False
        Button1.Enabled = False
        Timer2.Interval = 300
        Timer2.Start()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Even addresses take the row's %F.S. as a fraction of full scale (25.5 is sent as 0.255),
        ' odd ones its frequency.
        If EE_Index Mod 2 = 0 Then
            SendComandToTxQueue("mw," & EE_Index & "," & Format(Val(txtPFS((134 - EE_Index) \ 2).Text) / 100.0, "#0.0####"))
        Else
            SendComandToTxQueue("mw," & EE_Index & "," & txtFreqVal((133 - EE_Index) \ 2).Text)
        End If
        ProgressBar1.PerformStep()
        EE_Index -= 1
        If EE_Index < 113 Then
            Timer2.Stop()
            ProgressBar1.Visible = False
            GroupBox1.Enabled = True
            btnUpload.Enabled = True
            Button1.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Timer1.Stop()
        EELoadActive = False
        Me.Hide()
    End Sub

End Class
