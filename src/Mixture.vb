Public Class Mixture
    Friend MixtureConfLoaded As Boolean
    Friend MixDevInd As Integer
    ' Kept by device index, as the reply handlers read them (numDevNum(d).Value = d + 1).
    Friend numDevNum(64) As NumericUpDown
    Friend lblMaxFlow(64) As Label
    Friend lblCurFlowRate(64) As Label
    Friend txtPercent(64) As TextBox
    Friend lblSetPoint(64) As Label
    ' The commands still to send to each device, and the table row addressed last.
    Private Pending(64)() As String
    Private Row As Integer

    ' One row for each device that answered the sync (MainForm.AllPIDevIndexes); the flow is read
    ' in %FS, so each device is first set to % units.
    Private Sub Mixture_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            tmrMixture.Stop()
            MixtureConfLoaded = False
            MainForm.MixtureActive = False
            MainForm.CurDevInd = MainForm.CurDevIndexTmp
            MainForm.strCurrentAddress = ComPorts.allGiDevices(MainForm.CurDevInd).RS485Address
            Exit Sub
        End If
        TableLayoutPanel1.Controls.Clear()
        For Each title As String In {"Device", "Name", "Gas", "Max Flow", "Percent [%]", "Set Point [%FS]", "Flow [SLPM]"}
            TableLayoutPanel1.Controls.Add(New Label With {.Text = title, .AutoSize = True})
        Next
        For r As Integer = 0 To MainForm.TotalPIDev - 1
            Dim d As Integer = MainForm.AllPIDevIndexes(r)
            numDevNum(d) = New NumericUpDown With {.Maximum = 64, .Value = d + 1, .Enabled = False, .Width = 45}
            lblMaxFlow(d) = New Label With {.Text = ComPorts.allGiDevices(d).FullScaleFlow, .AutoSize = True}
            txtPercent(d) = New TextBox With {.Text = "0", .Width = 60}
            lblSetPoint(d) = New Label With {.AutoSize = True}
            lblCurFlowRate(d) = New Label With {.AutoSize = True}
            TableLayoutPanel1.Controls.AddRange(New Control() {numDevNum(d), New Label With {.Text = MainForm.myDeviceName(d), .AutoSize = True},
                New Label With {.Text = ComPorts.allPiDevices(d).CurrentGasTableName, .AutoSize = True}, lblMaxFlow(d), txtPercent(d), lblSetPoint(d), lblCurFlowRate(d)})
            Pending(d) = New String() {"u,%"}
        Next
        MixtureConfLoaded = True
        If MainForm.TotalPIDev > 0 Then tmrMixture.Start()
    End Sub

    ' A device's set point in %FS is its share of the total flow over its full scale.
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        For r As Integer = 0 To MainForm.TotalPIDev - 1
            Dim d As Integer = MainForm.AllPIDevIndexes(r)
            lblSetPoint(d).Text = Format(Val(txtTotalFlow.Text) * Val(txtPercent(d).Text) / Val(lblMaxFlow(d).Text), "##0.0#")
            Pending(d) = New String() {"m,d", "s," & lblSetPoint(d).Text, "v,a"}
        Next
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        For r As Integer = 0 To MainForm.TotalPIDev - 1
            Pending(MainForm.AllPIDevIndexes(r)) = New String() {"v,c"}
        Next
    End Sub

    ' One device a tick, once the previous one's commands are answered or timed out, because the
    ' address is taken when a command is transmitted (as tmrSincAll does): its pending commands,
    ' then f for its current flow.
    Private Sub tmrMixture_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMixture.Tick
        If ComPorts.TxQueueTailIndex > 0 Or Not MainForm.UserPort1.ReadyToTransmit Then Exit Sub
        Row = (Row + 1) Mod MainForm.TotalPIDev
        MixDevInd = MainForm.AllPIDevIndexes(Row)
        MainForm.CurDevInd = MixDevInd
        MainForm.strCurrentAddress = ComPorts.allGiDevices(MixDevInd).RS485Address
        For Each command As String In If(Pending(MixDevInd), New String() {})
            ComPorts.SendComandToTxQueue(command)
        Next
        Pending(MixDevInd) = Nothing
        ComPorts.SendComandToTxQueue("f")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Hide()
    End Sub

End Class
