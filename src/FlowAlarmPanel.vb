''' <summary>
''' A form that shows and edits the flow alarm mode and the high and low limits of the device
''' selected by MainForm.CurDevInd. On load and on reset it queues "a,s" and fills the radio
''' buttons, limit boxes and unit labels from the ComPorts.allGiDevices record. The execute button
''' compares the controls with that record. Only when something differs does it queue either "a,d"
''' for mode D, or the "a,h" and "a,l" limit commands followed by "a,s". GetInstance hands out one
''' shared instance.
''' </summary>
Public Class FlowAlarmPanel

    ''' <summary>
    ''' Filled lazily by GetInstance; forms made directly with New are not stored here.
    ''' </summary>
    Public Shared panelInstance As FlowAlarmPanel
    Private searchResults As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String

    ''' <summary>
    ''' Stays False until the load handler has filled the controls from the device record.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Public Shared Function GetInstance() As  _
         FlowAlarmPanel
        ' The first call creates the form and later calls return that same object.
        If panelInstance Is Nothing Then
            panelInstance = New FlowAlarmPanel()
        End If
        Return panelInstance
    End Function

    Private Sub FindDirectories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended while the title and visibility change, then resumed and repainted
        ' before the device values are loaded.
        Me.SuspendLayout()

        Me.GroupBox2.Text = "Flow Alarm"

        Me.ExececuteMethodButton.Visible = True

        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()

        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

    End Sub

    Private Sub UpdateParameters()

        MainForm.ProgressBar1.Visible = True
        ' Minimum, Maximum and Value are all 1, so the bar shows as full.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 1
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        ComPorts.SendComandToTxQueue("a,s")

        ' Mode "D" selects RadioButton2, and any other mode value selects RadioButton1.
        If ComPorts.allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
            ' Then assign controls based on flow alarm mode
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' "##0.0#" keeps at least one decimal, so 5 shows as "5.0" and 0.25 as "0.25".
        txtAlarmHFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit, "##0.0#")

        txtAlarmLFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit, "##0.0#")

        ' A "%" unit is shown as "% F.S." and any other unit as stored; the low limit label copies
        ' the result.
        If ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits = "%" Then
            lblHFU.Text = "% F.S."
        Else
            lblHFU.Text = ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits
        End If

        lblLFU.Text = lblHFU.Text

    End Sub


    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Only digits, backspace (8) and period (46) get through. Repeated periods are allowed and
        ' are cut off later by Val, whose number is what is sent.
        If Not IsNumeric(Chr(KeyAscii)) And (KeyAscii <> 8) And KeyAscii <> 46 Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Same filter as the high limit box.
        If Not IsNumeric(Chr(KeyAscii)) And (KeyAscii <> 8) And KeyAscii <> 46 Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        Dim strLFL As String
        Dim strHFL As String

        ' Both checks always run because Or does not short-circuit; if the limits and mode match
        ' the record, nothing is queued.
        If LimitsChanged() Or ModeChanged() Then
            ' Send new parameters to the device

            strHFL = txtAlarmHFL.Text
            strLFL = txtAlarmLFL.Text

            ' In mode D the typed limits are not sent, and the boxes are reset to the stored
            ' values without queuing "a,s".
            If RadioButton2.Checked = True Then
                ComPorts.SendComandToTxQueue("a,d")

                txtAlarmHFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit, "##0.0#")

                txtAlarmLFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit, "##0.0#")

            Else

                ' When the limits are rejected, no limit commands are queued, but "a,s" is still
                ' queued below.
                If CheckLimits(strHFL, strLFL) Then
                    ' Set internal mass flow alarm level for sensor 
                    ComPorts.SendComandToTxQueue("a,h," & Val(strHFL))

                    ComPorts.SendComandToTxQueue("a,l," & Val(strLFL))
                End If

                ' Activate new settings
                ComPorts.SendComandToTxQueue("a,s")

            End If

        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Function LimitsChanged() As Boolean

        Dim CurrHFL As Double
        Dim CurrLFL As Double

        LimitsChanged = False

        ' Val reads leading numeric text and gives 0 for an empty box, so "12.5.3" compares as
        ' 12.5.
        CurrHFL = Val(txtAlarmHFL.Text)
        CurrLFL = Val(txtAlarmLFL.Text)

        If CurrHFL <> ComPorts.allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit Then
            LimitsChanged = True
        End If

        If CurrLFL <> ComPorts.allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit Then
            LimitsChanged = True
        End If

    End Function

    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean
        'Checks that neither limit is above 110 %FS
        Dim CurrHFL As Double
        Dim CurrLFL As Double

        CheckLimits = True

        CurrHFL = Val(HiLimit)
        CurrLFL = Val(LowLimit)

        ' Only the upper bound is checked: 110 passes and 110.5 fails; either limit failing
        ' rejects both.
        If CurrHFL > 110 Or CurrLFL > 110 Then
            MessageBox.Show("Flow Alarm Limits Values more than 110 %FS: " + HiLimit + "   " + LowLimit + vbNewLine + "Please correct settings and try again!")
            CheckLimits = False
        End If
    End Function

    Private Function ModeChanged() As Boolean

        ModeChanged = False

        ' True when the selected radio button disagrees with the stored mode, in either direction.
        If RadioButton2.Checked = True And ComPorts.allGiDevices(MainForm.CurDevInd).FlowAlarmMode <> "D" Then
            ModeChanged = True
        End If

        If RadioButton1.Checked = True And ComPorts.allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
            ModeChanged = True
        End If

    End Function
End Class
