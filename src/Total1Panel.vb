''' <summary>
''' Shows and edits the totalizer settings of the device at
''' ComPorts.allGiDevices(MainForm.CurDevInd), and turns user actions into text commands on the
''' ComPorts transmit queue. On load, UpdateParameters copies the stored unit, action, mode, start
''' flow and volume limit into the controls and then queues "t,r". The execute button uses
''' LimitsChanged and CheckLimits to decide whether the start-flow and limit commands go out, and
''' the reset button runs UpdateParameters again. Other buttons and the timer queue fixed commands,
''' and GetInstance hands out a single shared panel.
''' </summary>
Public Class Total1Panel

    ''' <summary>
    ''' Created by GetInstance the first time it finds this Nothing, and returned on every later
    ''' call.
    ''' </summary>
    Public Shared panelInstance As Total1Panel
    ''' <summary>
    ''' Set True only at the end of Load, after UpdateParameters has filled the controls from the
    ''' device.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Timer1_Tick sets this back to False each time it queues a read.
    ''' </summary>
    Public RestoreCompleted As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Creates the panel lazily, so every caller gets the same instance until panelInstance is
    ''' reset.
    ''' </summary>
    Public Shared Function GetInstance() As Total1Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total1Panel()
        End If

        Return panelInstance
    End Function


    ''' <summary>
    ''' Layout is suspended while the controls are cleared, and the device values are loaded after
    ''' ResumeLayout and Update. Timer1 is switched off here, so it stays idle until something
    ''' enables it again.
    ''' </summary>
    Private Sub FindDirectories_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Me.SuspendLayout()
        Me.GroupBox2.Text = "Totalizer"
        Me.ExececuteMethodButton.Visible = True
        Timer1.Enabled = False

        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()

        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

    End Sub

    ''' <summary>
    ''' Action "C" checks RadioButton4 and any other value checks RadioButton3. Mode "D" checks
    ''' RadioButton2 and any other value checks RadioButton1. ExececuteMethodButton_Click and
    ''' LimitsChanged read the buttons back with the same mapping.
    ''' </summary>
    Private Sub UpdateParameters()
        With MainForm
            .ProgressBar1.Visible = True
            .ProgressBar1.Minimum = 1
            .ProgressBar1.Maximum = 2
            .ProgressBar1.Value = 1
            .ProgressBar1.Step = 1
        End With

        ' The "%" unit is shown as "% F.S."; any other unit code is shown as stored.
        If ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits = "%" Then
            lblHFU.Text = "% F.S."
        Else
            lblHFU.Text = ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits
        End If
        lblVolBasedU.Text = GetVolumeBasedEU(ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits)
        lblTVEU.Text = lblVolBasedU.Text
        If ComPorts.allGiDevices(MainForm.CurDevInd).TotalAction = "C" Then
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        Else
            RadioButton4.Checked = False
            RadioButton3.Checked = True
        End If
        If ComPorts.allGiDevices(MainForm.CurDevInd).Total1Mode = "D" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton2.Checked = False
            RadioButton1.Checked = True
        End If

        ' The formats keep at least one decimal, for example a start flow of 5 shows as "5.0" and
        ' a limit of 250 as "250.0".
        txtAlarmHFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).StartTotal1atFlow, "##0.0#")
        txtAlarmLFL.Text = Format(ComPorts.allGiDevices(MainForm.CurDevInd).Total1VolLimit, "#####0.0##")

        ' The read request is queued only after every control holds the stored values.
        ComPorts.SendComandToTxQueue("t,r")

    End Sub

    ''' <summary>
    ''' Lets through characters that IsNumeric accepts on their own, backspace (8) and the period
    ''' (46). Any other key is marked handled, so it never reaches the box.
    ''' </summary>
    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the same key filter as txtAlarmHFL.
    ''' </summary>
    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' When mode is disabled, "t,d" is queued with no change check; the start-flow and limit
    ''' commands are sent only in enabled mode.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim CurTotaluModeString As String
        Dim hf, lf As String
        Dim CurTotalAction As String
        If RadioButton1.Checked = True Then
            CurTotaluModeString = "E"
        Else
            CurTotaluModeString = "D"
        End If

        If RadioButton3.Checked = False Then
            CurTotalAction = "C"
        Else
            CurTotalAction = "N"
        End If
        If CurTotaluModeString = "E" Then
            ' Commands go out only when enabled, at least one of start flow, limit, action or mode
            ' differs from the stored device values, and CheckLimits accepts the start flow.
            If LimitsChanged() = True AndAlso CheckLimits(txtAlarmHFL.Text) Then

                ' A start flow of "5" becomes "5.0" here. A value of zero or less sends "t,s,n" in
                ' place of a number.
                hf = Format(Val(txtAlarmHFL.Text), "#0.0#")

                ' The Double from Val is stored as text, so "250.50" is sent as "250.5".
                lf = Val(txtAlarmLFL.Text)
                If Val(txtAlarmHFL.Text) <= 0 Then
                    ComPorts.SendComandToTxQueue("t,s,n")
                Else
                    ComPorts.SendComandToTxQueue("t,s,f," + hf)
                End If
                If Val(txtAlarmLFL.Text) > 0 Then
                    ' A positive limit is sent as the number Val reads. A zero or negative limit that
                    ' differs from the stored one is replaced by -1.0, written back to the box,
                    ' and sent. A non-positive limit equal to the stored one queues no limit
                    ' command.
                    ComPorts.SendComandToTxQueue("t,p,t," & lf & "," & CurTotalAction)
                ElseIf Val(txtAlarmLFL.Text) <> ComPorts.allGiDevices(MainForm.CurDevInd).Total1VolLimit Then
                    txtAlarmLFL.Text = "-1.0"
                    ComPorts.SendComandToTxQueue("t,p,t," & txtAlarmLFL.Text & "," & CurTotalAction)
                End If
            End If

        Else

            ' Queued on every click while RadioButton2 is checked.
            ComPorts.SendComandToTxQueue("t,d")

        End If


    End Sub

    ''' <summary>
    ''' Per-minute and per-hour codes of the same quantity share one volume unit, for example "SCFH"
    ''' gives "f^3". A code that is not listed falls back to "%s", the same as "%".
    ''' </summary>
    Friend Shared Function GetVolumeBasedEU(ByVal CurEU As String) As String
        GetVolumeBasedEU = "%s"
        Select Case CurEU

            Case "%"
                GetVolumeBasedEU = "%s"
            Case "SLPM", "SLPH"
                GetVolumeBasedEU = "Liter"
            Case "MLPM", "MLPH"
                GetVolumeBasedEU = "mL"
            Case "SCFM", "SCFH"
                GetVolumeBasedEU = "f^3"
            Case "LBPM", "LBPH"
                GetVolumeBasedEU = "Lb"
            Case "UD"
                GetVolumeBasedEU = "UDnt"

        End Select
    End Function

    ''' <summary>
    ''' Throws away unsent edits by reloading the stored device values, which also queues another
    ''' "t,r".
    ''' </summary>
    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Returns True if any of the four settings differs. The text boxes are compared as numbers
    ''' through Val, so "5.00" matches a stored 5.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim flTot1Hi As Double

        Dim CurTotalAction As String

        LimitsChanged = False
        flTot1Hi = Val(Me.txtAlarmHFL.Text)
        If flTot1Hi <> ComPorts.allGiDevices(MainForm.CurDevInd).StartTotal1atFlow Then LimitsChanged = True
        If Val(txtAlarmLFL.Text) <> ComPorts.allGiDevices(MainForm.CurDevInd).Total1VolLimit Then LimitsChanged = True
        If RadioButton3.Checked = False Then
            CurTotalAction = "C"
        Else
            CurTotalAction = "N"
        End If
        If CurTotalAction <> ComPorts.allGiDevices(MainForm.CurDevInd).TotalAction Then LimitsChanged = True
        If RadioButton1.Checked = True Then
            CurTotalAction = "E"
        Else
            CurTotalAction = "D"
        End If
        If CurTotalAction <> ComPorts.allGiDevices(MainForm.CurDevInd).Total1Mode Then LimitsChanged = True

    End Function

    ''' <summary>
    ''' Only the upper bound is checked. "120" shows the message and returns False, while zero or
    ''' negative values pass and are handled by the caller.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String) As Boolean
        CheckLimits = True
        If Val(HiLimit) > 100 Then
            MessageBox.Show("Totalizer Start @ Flow Value more than 100 %FS: " & HiLimit & vbCrLf & "Please correct settings and try again!")
            Return False
        End If
    End Function

    ''' <summary>
    ''' The reset command "t,z" is queued only when the user answers Yes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim msg As String
        Dim title As String
        Dim style As MessageBoxButtons
        Dim response As DialogResult

        msg = "Are you sure that you would like to Reset Totalizer?"   ' Define message.
        title = "Totalizer Reset Requst"   ' Define title.
        ' Define buttons.
        style = MessageBoxButtons.YesNo
        ' Display message.
        response = MessageBox.Show(msg, title, style)
        If response = DialogResult.Yes Then
            ComPorts.SendComandToTxQueue("t,z")
        End If

    End Sub


    ''' <summary>
    ''' Queues its fixed command at once, with no confirmation.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ComPorts.SendComandToTxQueue("t,p,N")
    End Sub

    ''' <summary>
    ''' Stops and disables itself on the first tick, so each time it is enabled it queues only one
    ''' "t,r".
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Timer1.Enabled = False
        ComPorts.SendComandToTxQueue("t,r")
        RestoreCompleted = False
    End Sub

    ''' <summary>
    ''' Uses the same digit, backspace and period filter as the alarm boxes.
    ''' </summary>
    Private Sub txtPODelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the same key filter as txtPODelay_KeyPress.
    ''' </summary>
    Private Sub txtARDelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


End Class
