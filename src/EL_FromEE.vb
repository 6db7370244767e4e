Public Class EL_FromEE
    Friend DoZeroNow_Active As Boolean
    Friend EL_Active As Boolean
    Friend ValveModeHold As String = "C"
    Friend allELRecords(64) As ELRecord

    Friend Structure ELRecord
        Dim EventIndex As String
        Dim EL_Date As String
        Dim EL_Time As String
        Dim EventCode As String
        Dim EventDescription As String
    End Structure

    ''' <summary>
    ''' The Z,S reply handler keeps the controls in step with the device: RadioButton3 (auto-zero
    ''' enabled) locks the manual zero group boxes 1 and 3, and the end of a zero-now run unlocks
    ''' the form again. The read,2 reply fills lbZeroReading and the Z,V reply NumericUpDown1.
    ''' </summary>
    Private Sub EL_FromEE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EL_Active = True
        DoZeroNow_Active = False
        ProgressBar1.Visible = False
        Label3.Visible = False
        Label5.Visible = False
        ComPorts.SendComandToTxQueue("z,s")
        ComPorts.SendComandToTxQueue("z,v")
        ComPorts.SendComandToTxQueue("read,2")
    End Sub

    ' The radio buttons do not check themselves (AutoCheck off): the Z,S reply sets them from the
    ' device's auto-zero status.
    Private Sub AutoZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click, RadioButton4.Click
        ComPorts.SendComandToTxQueue(If(sender Is RadioButton3, "z,e", "z,d"))
        ComPorts.SendComandToTxQueue("z,s")
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DoZeroNow_Active = True
        Button5.Enabled = False
        Button2.Enabled = False
        GroupBox2.Enabled = False
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Label3.Visible = True
        Label5.Visible = True
        ComPorts.SendComandToTxQueue("z,w")
        Timer1.Start()
    End Sub

    ' Polls the zeroing until a ZE or ZD status reply stops Timer1.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ComPorts.SendComandToTxQueue("z,s")
        ComPorts.SendComandToTxQueue("z,v")
        ComPorts.SendComandToTxQueue("read,2")
    End Sub

    Private Sub EndZeroAdjustment()
        Timer1.Stop()
        EL_Active = False
        DoZeroNow_Active = False
    End Sub

    Private Sub EL_FromEE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        EndZeroAdjustment()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        EndZeroAdjustment()
        Me.Hide()
    End Sub

End Class
