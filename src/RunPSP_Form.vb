''' <summary>
''' Runs the loaded set-point program on the current device, one marked step (ComPorts.PSPmask)
''' after the other: sends its set point and holds it for its time while the flow is polled. The
''' opener switched the device to %, digital set point and auto valve and keeps the former
''' settings in the holds, which go back to the device when the form closes.
''' </summary>
Public Class RunPSP_Form
    Friend EU_Hold As String
    Friend SP_Ref_Hold As String
    Friend Valve_Mode_Hold As String
    Friend FormRunPSPActive As Boolean
    Private StepIndex As Integer
    Private TimeLeft As Double

    ' The form is hidden, not closed, so Load runs only once: the program starts on each showing,
    ' and on hiding (Close or the window's close box) the holds go back to the device.
    Private Sub RunPSP_Form_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            StartProgram()
        Else
            Timer1.Stop()
            FormRunPSPActive = False
            ComPorts.SendComandToTxQueue("u," & EU_Hold)
            ComPorts.SendComandToTxQueue("m," & SP_Ref_Hold)
            ComPorts.SendComandToTxQueue("v," & Valve_Mode_Hold)
        End If
    End Sub

    Private Sub StartProgram()
        FormRunPSPActive = True
        StepIndex = -1
        TimeLeft = 0
        btnStop.Text = "Stop"
        Timer1_Tick(Timer1, EventArgs.Empty)
        Timer1.Start()
    End Sub

    ' Once a second: polls the flow (the F reply fills lblCurrentFlowRate) and counts the step
    ' down; when its time is up the next marked step's set point is sent.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ComPorts.SendComandToTxQueue("f")
        TimeLeft = TimeLeft - 1
        If TimeLeft <= 0 Then
            Do
                StepIndex = StepIndex + 1
            Loop While StepIndex < 16 AndAlso ComPorts.PSPmask(StepIndex) = False
            If StepIndex = 16 Then
                Timer1.Stop()
                btnStop.Text = "Start"
                lblStep.Text = "Program finished"
                Exit Sub
            End If
            TimeLeft = Val(ComPorts.PSPtime(StepIndex))
            ComPorts.SendComandToTxQueue("s," & ComPorts.PSPsetPoint(StepIndex))
        End If
        lblStep.Text = "Step " & (StepIndex + 1) & ": " & ComPorts.PSPsetPoint(StepIndex) & " %, " & TimeLeft & " s left"
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        If Timer1.Enabled Then
            Timer1.Stop()
            btnStop.Text = "Start"
            lblStep.Text = "Program stopped"
        Else
            StartProgram()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

End Class
