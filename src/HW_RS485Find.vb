Public Class HW_RS485Find
    Friend AddressHold As String
    Friend SearchAddress_Active As Boolean
    Friend AddressFound As Boolean
    Friend NewAddressCheck_Request As Boolean
    Friend AddressChanged_Success As Boolean
    ' The address the search asks last; the search runs from 1 to 255.
    Private SearchAddress As Integer

    Private Sub HW_RS485Find_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            lblAddress.Text = "Address: " & AddressHold
            lblReply.Text = ""
            lblNotify1.Visible = False
        Else
            tmrSearch.Stop()
            SearchAddress_Active = False
            NewAddressCheck_Request = False
            MainForm.strCurrentAddress = AddressHold
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchAddress_Active = True
        AddressFound = False
        SearchAddress = 0
        lblReply.Text = ""
        tmrSearch.Start()
    End Sub

    ' The device takes a new address written to its register 1001; once that write is answered,
    ' the timer asks m,s at the new address, and the reply handler reports the success.
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        SearchAddress_Active = False
        AddressChanged_Success = False
        NewAddressCheck_Request = True
        lblNotify1.Visible = False
        ComPorts.SendComandToTxQueue("mw,1001," & txtNewAddress.Text)
        tmrSearch.Start()
    End Sub

    ' One step a tick, once the previous command is answered or timed out, because the address
    ' is taken when a command is transmitted (as tmrSincAll does).
    Private Sub tmrSearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSearch.Tick
        If ComPorts.TxQueueTailIndex > 0 Or Not MainForm.UserPort1.ReadyToTransmit Then Exit Sub
        If NewAddressCheck_Request Then
            tmrSearch.Stop()
            MainForm.strCurrentAddress = txtNewAddress.Text
            ComPorts.SendComandToTxQueue("m,s")
        ElseIf AddressFound Or SearchAddress = 255 Then
            tmrSearch.Stop()
            SearchAddress_Active = False
            If Not AddressFound Then MainForm.strCurrentAddress = AddressHold
            lblAddress.Text = If(AddressFound, "Found at address: ", "No answer; address: ") & MainForm.strCurrentAddress
        Else
            SearchAddress += 1
            MainForm.strCurrentAddress = SearchAddress.ToString
            lblAddress.Text = "Searching address: " & SearchAddress
            ComPorts.SendComandToTxQueue("m,s")
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Hide()
    End Sub

End Class
