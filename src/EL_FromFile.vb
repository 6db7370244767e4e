''' <summary>
''' Shows an alarm log file as the program writes it (*.DAL, one time-stamped line per alarm).
''' </summary>
Public Class EL_FromFile

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Lines = IO.File.ReadAllLines(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

End Class
