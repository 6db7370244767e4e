''' <summary>
''' Shows a PI data log file as the program writes it (*.DPI, tab-separated rows under a header).
''' </summary>
Public Class DL_FromFile

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Lines = IO.File.ReadAllLines(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

End Class
