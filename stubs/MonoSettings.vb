' MonoSettings.vb - stand-in for one thing Mono's settings do not do; not the program's own code,
' compiled into it from stubs/ like SerialPort.vb. Mono saves a StringCollection setting that is
' changed in place (Clear, Add) only once it was assigned or read from user.config, never while it
' still holds its default; so the bus lists (RS485Bus, AppdbData) are assigned once at start.
Namespace My

    Partial Friend Class MyApplication

        Private Sub AssignBusLists(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            My.Settings.RS485Bus = My.Settings.RS485Bus
            My.Settings.AppdbData = My.Settings.AppdbData
        End Sub

    End Class

End Namespace
