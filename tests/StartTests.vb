<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program starts through the VB application framework, which shows the default
' instance of MainForm; every other part reaches the window through that instance.
Public Class StartTests

    <Fact>
    Public Sub StartsAsTheDefaultMainFormAndRunsItsLoad()
        Dim form As MainForm = Program()
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Assert.Same(form, GetType(BelraTra.My.MyApplication).GetProperty("MainForm", flags).GetValue(App))
        ' The last steps of MainForm_Load: the clock and the transmit queue run, the port settings
        ' dialog exists.
        Assert.True(form.tmrRealTime.Enabled)
        Assert.True(form.tmrTxQueue.Enabled)
        Assert.NotNull(form.MyPortSettingsDialog)
    End Sub

End Class
