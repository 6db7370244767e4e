''' <summary>
''' Shows and edits registers 100 to 109 of the current gas table. While ReadyToReadEE is set the
''' MR reply handler puts register 100 + i into txtBoxes(i); the form clears the flag once the
''' reads have been answered, so the other MR replies are handled again.
''' </summary>
Public Class EditConfig
    Friend ReadyToReadEE As Boolean
    Friend txtBoxes As New List(Of TextBox)

    Private RegisterNames() As String = {"Gas Table Name", "Full Scale Flow", "", "", "Density at STD", _
                                         "Calibration Gas", "", "", "Date Calibrated", "Calibration Due Date"}

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Boxes 0 to 9 are registers 100 to 109. Boxes 10 to 12 are only written by the CS and FP
        ' reply handlers, so they are not shown.
        For i As Integer = 0 To 12
            txtBoxes.Add(New TextBox With {.Location = New Point(190, 12 + i * 26), .Size = New Size(170, 20), .TabIndex = i})
            If i < 10 Then
                Controls.Add(New Label With {.AutoSize = True, .Location = New Point(12, 15 + i * 26), .Text = "EE " & (100 + i) & " " & RegisterNames(i)})
                Controls.Add(txtBoxes(i))
            End If
        Next
    End Sub

    Private Sub ReadGasTable()
        ReadyToReadEE = True
        For i As Integer = 100 To 109
            ComPorts.SendComandToTxQueue("mr," & i)
        Next
        Timer1.Start()
    End Sub

    Private Sub EditConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each box As TextBox In txtBoxes
            box.Text = ""
        Next
        ReadGasTable()
    End Sub

    ' The read is done when the queue is empty and the last reply is in.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ComPorts.TxQueueTailIndex = 0 And MainForm.UserPort1.ReadyToTransmit Then
            Timer1.Stop()
            ReadyToReadEE = False
        End If
    End Sub

    ' Writes the edited boxes back and reads the table again.
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        For i As Integer = 0 To 9
            If txtBoxes(i).Modified Then ComPorts.SendComandToTxQueue("mw," & (100 + i) & "," & txtBoxes(i).Text)
        Next
        ReadGasTable()
    End Sub

    Private Sub EditConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Stop()
        ReadyToReadEE = False
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Timer1.Stop()
        ReadyToReadEE = False
        Me.Hide()
    End Sub
End Class
