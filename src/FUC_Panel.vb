''' <summary>
''' A settings panel for the device that MainForm.CurDevInd selects in allGiDevices, shared through
''' one stored instance that GetInstance creates on first use. On load, and again on reset,
''' UpdateParameters copies the device's stored modes and set point into the radio buttons and text
''' box, then queues four query commands. The execute button compares each control with those stored
''' values and queues an m, v or s command only for the ones that differ. It then sizes MainForm's
''' progress bar to the number of commands queued.
''' </summary>
Public Class FUC_Panel
    ''' <summary>
    ''' Filled by GetInstance on its first call; New stays public, so other instances can still be
    ''' created directly.
    ''' </summary>
    Public Shared panelInstance As FUC_Panel
    ''' <summary>
    ''' Becomes True only as the last step of the Load handler, after UpdateParameters has filled
    ''' the controls.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As FUC_Panel 'Implements of Singleton
        ' Later calls skip creation and return the same object.
        If panelInstance Is Nothing Then
            panelInstance = New FUC_Panel
        End If
        Return panelInstance
    End Function

    ''' <summary>
    ''' Layout is suspended while the label is reset, and the device values are read only after the
    ''' form has redrawn.
    ''' </summary>
    Private Sub FindDirectories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Name = "General Settings"
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()

        Me.UpdateParameters()
        Me.SetUpCompleted = True
    End Sub

    ''' <summary>
    ''' The method name label stays empty and hidden until other code fills it.
    ''' </summary>
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Discards unsent edits by reloading the stored device values and queuing the queries again.
    ''' </summary>
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        Me.UpdateParameters()
    End Sub

    ''' <summary>
    ''' The progress bar is set to the range 1 to 5, starting at 1.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 5
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ' Any SetRefMode other than "A", including empty text, selects RadioButton2.
        If (allGiDevices(MainForm.CurDevInd).SetRefMode = "A") Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton2.Checked = True
            RadioButton1.Checked = False
        End If
        ' "C" selects RadioButton3 and "A" selects RadioButton4; every other ValveMode selects
        ' RadioButton5.
        If (allGiDevices(MainForm.CurDevInd).ValveMode = "C") Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
            RadioButton5.Checked = False
        ElseIf (allGiDevices(MainForm.CurDevInd).ValveMode = "A") Then
            RadioButton3.Checked = False
            RadioButton4.Checked = True
            RadioButton5.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = False
            RadioButton5.Checked = True
        End If

        TextBox3P.Text = allGiDevices(MainForm.CurDevInd).SavedSetPoint

        Label2.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
        Label3.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
        ' These four commands are queued in this order on every load and reset.
        SendComandToTxQueue("c,r")
        SendComandToTxQueue("m,s")
        SendComandToTxQueue("v,s")
        SendComandToTxQueue("f")
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' Counts the queued commands; it sets the progress bar maximum below.
        Dim iCmd As Integer = 0
        Dim sCommand As String

        If RadioButton1.Checked Then
            sCommand = "A"
        Else
            sCommand = "D"
        End If
        ' Example: RadioButton2 checked while SetRefMode is "A" queues "m,D" and raises iCmd to 1.
        If allGiDevices(MainForm.CurDevInd).SetRefMode <> sCommand Then
            SendComandToTxQueue("m," + sCommand)
            iCmd += 1
        End If

        ' RadioButton3 maps to C and RadioButton4 to A; any other selection maps to O.
        If RadioButton3.Checked Then
            sCommand = "C"
        Else
            If RadioButton4.Checked Then
                sCommand = "A"
            Else
                sCommand = "O"
            End If
        End If
        If allGiDevices(MainForm.CurDevInd).ValveMode <> sCommand Then
            SendComandToTxQueue("v," + sCommand)
            iCmd += 1
        End If

        ' Val compares numerically, so "5" against "5.0" sends nothing. Val reads only the leading
        ' number: "12abc" gives 12, and empty text gives 0. The number read is what is sent.
        If Val(TextBox3P.Text) <> Val(allGiDevices(MainForm.CurDevInd).SavedSetPoint) Then
            If Val(TextBox3P.Text) >= 0.0 Then
                SendComandToTxQueue("s," & Val(TextBox3P.Text))
                iCmd += 1
            Else
                ' A negative set point is only reported; mode commands already queued in this
                ' click still go out.
                MessageBox.Show("Set Point Value can NOT be negativ [" + TextBox3P.Text + "] " + ControlChars.CrLf + "Please correct settings and try again!")
            End If
        End If
        ' When nothing differs, the progress bar is left as UpdateParameters set it; with two
        ' commands it runs from 1 to 2.
        If iCmd > 0 Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = iCmd
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If
    End Sub


    Private Sub TextBox2T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox3T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox1P_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox2P_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    Private Sub TextBox3P_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3P.KeyPress
        Dim chrKeyPress As Integer

        chrKeyPress = Asc(e.KeyChar)
        ' Digits, backspace (8) and period (46) pass through unchanged.
        If IsNumeric(Chr(chrKeyPress)) = False And chrKeyPress <> 8 And chrKeyPress <> 46 Then
            ' Enter applies the set point as the execute button does, but leaves the progress bar
            ' alone and is not swallowed.
            If chrKeyPress = 13 Then
                If Val(TextBox3P.Text) <> Val(allGiDevices(MainForm.CurDevInd).SavedSetPoint) Then
                    If Val(TextBox3P.Text) >= 0.0 Then
                        SendComandToTxQueue("s," & Val(TextBox3P.Text))
                    Else
                        MessageBox.Show("Set Point Value can NOT be negativ [" + TextBox3P.Text + "] " + ControlChars.CrLf + "Please correct settings and try again!")
                    End If
                End If
            Else
                ' Any other key, such as "a" or a minus sign, is marked 0 so that the next check
                ' swallows it.
                chrKeyPress = 0
            End If
        End If

        If chrKeyPress = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdCTreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCTreset.Click
        Dim Msg, Title As String
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult

        Msg = "WARNING: Proceeding with this will reset Calibration Pilot Timer!" & vbCrLf & "Do You Want Reset Calibration Pilot Timer?"
        ' Cancel is the default button, so pressing Enter straight away does not reset the timer.
        Style = vbOKCancel Or vbInformation Or vbDefaultButton2    ' Define buttons.
        Title = "Click [OK] to Proceed, [Cancel] to Quit"    ' Define title.
        ' Display message.
        Response = MsgBox(Msg, Style, Title)
        If Response = vbOK Then    ' User chose OK button.
            ' Only an explicit OK queues the reset command.
            SendComandToTxQueue("c,c")
        End If
    End Sub

    ''' <summary>
    ''' This runs when RadioButton1 is checked or unchecked, including when RadioButton2 is clicked
    ''' or UpdateParameters sets the buttons. A change to a mode the device is not in queues an m
    ''' command at once, in lowercase; setting the buttons from the stored mode sends nothing.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            If allGiDevices(MainForm.CurDevInd).SetRefMode <> "A" Then SendComandToTxQueue("m,a")
        ElseIf allGiDevices(MainForm.CurDevInd).SetRefMode <> "D" Then
            SendComandToTxQueue("m,d")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Queues the same "f" command that UpdateParameters sends last.
        SendComandToTxQueue("f")
    End Sub
End Class
