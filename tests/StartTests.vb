<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program starts through the VB application framework, which shows the default
' instance of MainForm; every other part reaches the window through that instance.
Public Class StartTests

    <Fact>
    Public Sub StartsAsTheDefaultMainFormAndRunsItsLoad()
        Dim app As New BelraTra.My.MyApplication
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(BelraTra.My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim form As MainForm = BelraTra.My.MyProject.Forms.MainForm
        Assert.Same(form, GetType(BelraTra.My.MyApplication).GetProperty("MainForm", flags).GetValue(app))
        form.Show()
        Application.DoEvents()
        ' The last steps of Form1_Load: the clock runs and the port settings dialog exists.
        Assert.True(form.tmrRealTime.Enabled)
        Assert.NotNull(form.MyPortSettingsDialog)
        Assert.Equal("Open COM Port", form.mnuCommands_OpenOrClosePort1.Text)
    End Sub

End Class
