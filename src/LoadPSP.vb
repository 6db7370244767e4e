''' <summary>
''' Loads a set-point program file into ComPorts.PSPsetPoint, PSPtime and PSPmask: one step a line,
''' the set point (%) and the time (s) separated by a tab or a comma, the separators CF_Import
''' reads. A step whose set point or time is not a number is shown as an error and left unmarked.
''' </summary>
Public Class LoadPSP
    Friend ValidStepCounter As Integer

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim Lines() As String
        Dim Fields() As String
        Dim Index As Integer
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Lines = IO.File.ReadAllLines(OpenFileDialog1.FileName)
            TextBox1.Text = ""
            ValidStepCounter = 0
            ' Steps 0 to 15 are the device's steps 1 to 16; lines after the 16th are not read.
            For Index = 0 To 15
                ComPorts.PSPmask(Index) = False
                If Index < Lines.Length Then
                    Fields = Lines(Index).Split(New Char() {vbTab, ","c}, 2)
                    If Fields.Length = 2 AndAlso IsNumeric(Fields(0)) AndAlso IsNumeric(Fields(1)) Then
                        ComPorts.PSPsetPoint(Index) = Fields(0).Trim
                        ComPorts.PSPtime(Index) = Fields(1).Trim
                        ComPorts.PSPmask(Index) = True
                        ValidStepCounter = ValidStepCounter + 1
                        TextBox1.AppendText("Step " & (Index + 1) & vbTab & Fields(0).Trim & " %" & vbTab & Fields(1).Trim & " s" & vbNewLine)
                    Else
                        TextBox1.AppendText("Step " & (Index + 1) & vbTab & "ERROR" & vbTab & Lines(Index) & vbNewLine)
                    End If
                End If
            Next Index
            lblSteps.Text = "Valid Steps: " & ValidStepCounter
            btnRun.Enabled = (ValidStepCounter > 0)
            MainForm.RunProgramSetPointToolStripMenuItem.Enabled = (ValidStepCounter > 0)
        End If
    End Sub

    ' The dialog is hidden first; MainForm's tmrRunPSP then opens the run as
    ' Commands > Run Program Set Point does.
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        Me.Hide()
        MainForm.tmrRunPSP.Start()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

End Class
