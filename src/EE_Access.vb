''' <summary>
''' Reads (mr) and writes (mw) one EEPROM register. The replies are shown by the MR and MW reply
''' handlers while EE_Access_Active is set: lblMR_Reply for a read, Label5 for a write.
''' </summary>
Public Class EE_Access
    Friend EE_Access_Active As Boolean

    Private Sub EE_Access_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMR_Reply.Text = ""
        Label5.Text = ""
    End Sub

    ' The MW reply handler converts the register with CInt, so a register that is not a number
    ' is not sent.
    Private Function RegisterIsNumber() As Boolean
        If IsNumeric(txtRegister.Text) Then Return True
        MessageBox.Show("EE register is not a number: [" & txtRegister.Text & "]" & vbNewLine & "Please correct settings and try again!")
        Return False
    End Function

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If RegisterIsNumber() Then ComPorts.SendComandToTxQueue("mr," & txtRegister.Text)
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        If RegisterIsNumber() Then ComPorts.SendComandToTxQueue("mw," & txtRegister.Text & "," & txtValue.Text)
    End Sub

    Private Sub EE_Access_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        EE_Access_Active = False
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        EE_Access_Active = False
        Me.Hide()
    End Sub
End Class
