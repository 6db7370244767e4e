' ModalDialogs.vb - stand-in for one thing Mono's Windows Forms does not do; not the program's own
' code, compiled into it from stubs/ like SerialPort.vb. The program's dialogs end with Me.Hide().
' Under Windows that ends ShowDialog and enables again the windows ShowDialog disabled; Mono enables
' them again only when a dialog closes, so after the first dialog the main window stays disabled.
' A timer started with the application enables them again once no modal dialog is shown.
Namespace My

    Partial Friend Class MyApplication

        Private WithEvents ModalCheck As New System.Windows.Forms.Timer With {.Interval = 200}

        Private Sub StartModalCheck(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ModalCheck.Start()
        End Sub

        Private Sub ModalCheck_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ModalCheck.Tick
            Dim forms = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            If forms.Any(Function(f) f.Visible AndAlso f.Modal) Then Return
            For Each f In forms
                If Not f.Enabled Then f.Enabled = True
            Next
        End Sub

    End Class

End Namespace
