''' <summary>
''' Shows the sensor reading once a second while the span is set. MainForm puts the device in
''' maintenance mode and starts Timer1 before showing the form; leaving it restores the valve mode.
''' </summary>
Public Class SetSpanForm
    Friend ValveModeHold As String = "C"

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The read,7 reply fills lblSensReading while MainForm.SetSpanActive is set.
        ComPorts.SendComandToTxQueue("read,7")
    End Sub

    Private Sub EndSetSpan()
        Timer1.Stop()
        Timer1.Enabled = False
        ComPorts.SendComandToTxQueue("mw,1000,0")
        ComPorts.SendComandToTxQueue("v," & ValveModeHold)
        MainForm.SetSpanActive = False
    End Sub

    Private Sub SetSpanForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        EndSetSpan()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        EndSetSpan()
        Me.Hide()
    End Sub
End Class
