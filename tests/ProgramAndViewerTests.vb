Imports System.Reflection

' File > Load PSP File, Commands > Run Program Set Point, File > Load PI Data Log / Load Alarm
' Log and Help > About / View Help, against the stand-in device.
Public Class ProgramAndViewerTests

    ''' <summary>
    ''' Builds a path in the system temp folder from a fixed prefix, the USER environment variable
    ''' and the given name, so runs under different users get separate files. Writing replaces any
    ''' earlier file of that name, and the path is returned for the dialog or viewer to use.
    ''' </summary>
    Private Shared Function WriteFile(ByVal name As String, ByVal text As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "belratra-" & Environment.GetEnvironmentVariable("USER") & "-" & name)
        IO.File.WriteAllText(path, text)
        Return path
    End Function

    ' Loads the file through File > Load PSP File; the action runs on the dialog before it closes.
    Private Shared Sub LoadProgram(ByVal path As String, ByVal action As Action(Of LoadPSP))
        ' The handler is registered before the menu click below, because that click shows the
        ' dialog. Inside it, the file-dialog answer is queued before Open is pressed, then the
        ' caller's checks run. Close is pressed only if the action left the dialog visible.
        WhenShown(Of LoadPSP)(Sub(d)
                                  AnswerFileDialog(path)
                                  d.btnOpen.PerformClick()
                                  action(d)
                                  If d.Visible Then d.btnClose.PerformClick()
                              End Sub)
        Program().LoadPSPToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns the general record of the device the main window has selected. Tests read its units
    ''' and modes only after the queued commands have drained.
    ''' </summary>
    Private Shared Function Dev() As ComPorts.DeviceGeneralInfo
        Return ComPorts.allGiDevices(Program().CurDevInd)
    End Function

    ' Sets units, SP reference and valve mode other than the run's (%, D, A), runs the test and
    ' puts the device's own modes back (and closes the port if it was closed).
    Private Shared Sub WithModes(ByVal test As Action)
        ' The port state is judged by the menu caption: "Open COM Port" means the port is closed
        ' now, and only in that case is it closed again at the end.
        Dim wasClosed As Boolean = Program().mnuCommands_OpenOrClosePort1.Text = "Open COM Port"
        OpenPort()
        ' Frees the transmitter as the jobs' OPEN-BLOCK does (the Open COM Port item does not).
        Program().UserPort1.ReadyToTransmit = True
        ' Queues the u, m and v queries so the device's current units, set reference and valve
        ' mode are read into its record before they are saved.
        For Each c In {"u", "m", "v"}
            ComPorts.SendComandToTxQueue(c)
        Next
        Assert.True(Idle())
        ' The snapshot order must match the Finally block, which sends before(0) with u, before(1)
        ' with m and before(2) with v.
        Dim before = {Dev().VolFlowUnits, Dev().SetRefMode, Dev().ValveMode}
        Try
            ' Sets units MLPM, reference a and valve c, so a run can be seen switching these modes
            ' and putting them back.
            For Each c In {"u,MLPM", "m,a", "v,c"}
                ComPorts.SendComandToTxQueue(c)
            Next
            Assert.True(Idle())
            test()
        Finally
            ComPorts.SendComandToTxQueue("u," & before(0))
            ComPorts.SendComandToTxQueue("m," & before(1))
            ComPorts.SendComandToTxQueue("v," & before(2))
            ' After the modes are restored, set point zero is sent. The result of Idle is not
            ' asserted here, so the port is still closed even if the queue does not drain.
            ComPorts.SendComandToTxQueue("s,0")
            Idle()
            If wasClosed Then Program().mnuCommands_OpenOrClosePort1.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub LoadedStepsEnableTheRunAndRunStartsTheProgram()
        WithModes(Sub()
                      Dim shown As Boolean
                      ' The run sends the first step's set point.
                      WhenShown(Of RunPSP_Form)(Sub(r)
                                                    ' Waits for the PI device's set point to read 25,
                                                    ' the first step's value. The outcome is kept in
                                                    ' shown, which the outer test asserts after the
                                                    ' dialog has gone.
                                                    shown = WaitFor(Function() Val(ComPorts.allPiDevices(Program().CurDevInd).SetPoint) = 25)
                                                    r.btnClose.PerformClick()
                                                End Sub)
                      ' The first line uses a comma and the second a tab, and both parse. This
                      ' gives set points 25 and 75 and times 30 and 2.5. The mask is true for the
                      ' two loaded slots and false for the third.
                      LoadProgram(WriteFile("load.psp", "25,30" & vbLf & "75" & vbTab & "2.5" & vbLf),
                                  Sub(d)
                                      Assert.Equal(2, d.ValidStepCounter)
                                      Assert.Equal({"25", "75"}, ComPorts.PSPsetPoint.Take(2))
                                      Assert.Equal({"30", "2.5"}, ComPorts.PSPtime.Take(2))
                                      Assert.Equal({True, True, False}, ComPorts.PSPmask.Take(3))
                                      d.btnRun.PerformClick()
                                  End Sub)
                      Assert.True(Program().RunProgramSetPointToolStripMenuItem.Enabled)
                      ' MainForm's tmrRunPSP opens the run once the dialog is gone.
                      Assert.True(WaitFor(Function() shown))
                      Assert.True(Idle())
                  End Sub)
    End Sub

    <Fact>
    Public Sub AStepWithAValueThatIsNotANumberIsRefused()
        ' Only the first line is valid. A non-number set point, a non-number time and a line with
        ' no time each add an ERROR line, giving one step and three errors.
        LoadProgram(WriteFile("bad.psp", "50,5" & vbLf & "abc,2" & vbLf & "10,x" & vbLf & "20" & vbLf),
                    Sub(d)
                        Assert.Equal(1, d.ValidStepCounter)
                        Assert.Equal({True, False, False, False}, ComPorts.PSPmask.Take(4))
                        Assert.Equal(3, d.TextBox1.Lines.Count(Function(l) l.Contains("ERROR")))
                    End Sub)
        ' When a file has no valid step, Run stays disabled. Because this is the last load, the
        ' menu item checked below stays disabled too.
        LoadProgram(WriteFile("none.psp", "abc,2" & vbLf),
                    Sub(d)
                        Assert.Equal(0, d.ValidStepCounter)
                        Assert.False(d.btnRun.Enabled)
                    End Sub)
        Assert.False(Program().RunProgramSetPointToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub RunProgramSetPointFollowsTheStepsCanBeStoppedAndRestoresTheModes()
        WithModes(Sub()
                      ' These readers are lambdas so that each WaitFor poll sees fresh values: the
                      ' flow from the run form's label and the set point from the PI device
                      ' record.
                      Dim flow = Function() Val(BelraTra.My.MyProject.Forms.RunPSP_Form.lblCurrentFlowRate.Text)
                      Dim sp = Function() Val(ComPorts.allPiDevices(Program().CurDevInd).SetPoint)
                      ' The invalid middle line is dropped, so the run is 60 for 8 and then 10 for
                      ' 3. The empty action leaves LoadProgram to close the dialog.
                      LoadProgram(WriteFile("run.psp", "60,8" & vbLf & "x,1" & vbLf & "10,3" & vbLf), Sub(d) Return)
                      WhenShown(Of RunPSP_Form)(Sub(r)
                                                    ' Flow above 45 at set point 60 and below 20 at 10
                                                    ' show that the device follows each step, and the
                                                    ' units read % while the run is active. The label
                                                    ' text is the failure message.
                                                    Assert.True(WaitFor(Function() sp() = 60 AndAlso flow() > 45), r.lblCurrentFlowRate.Text)
                                                    Assert.Equal("%", Dev().VolFlowUnits)
                                                    Assert.True(WaitFor(Function() sp() = 10 AndAlso flow() < 20), r.lblCurrentFlowRate.Text)
                                                    Assert.True(WaitFor(Function() r.lblStep.Text = "Program finished"), r.lblStep.Text)
                                                    ' Start runs the program again from its first step; Stop halts it there.
                                                    r.btnStop.PerformClick()
                                                    Assert.True(WaitFor(Function() sp() = 60))
                                                    r.btnStop.PerformClick()
                                                    Assert.Equal("Program stopped", r.lblStep.Text)
                                                    Pump(1500)
                                                    Assert.Equal("Program stopped", r.lblStep.Text)
                                                    r.Close()
                                                End Sub)
                      ' Closing the run form must clear FormRunPSPActive. Once the queue is idle,
                      ' the modes must be back at the values WithModes set, read back in upper
                      ' case.
                      Program().RunProgramSetPointToolStripMenuItem.PerformClick()
                      Assert.False(BelraTra.My.MyProject.Forms.RunPSP_Form.FormRunPSPActive)
                      Assert.True(Idle())
                      Assert.Equal({"MLPM", "A", "C"}, {Dev().VolFlowUnits, Dev().SetRefMode, Dev().ValveMode})
                  End Sub)
    End Sub

    <Fact>
    Public Sub LoadPIDataLogShowsTheLogFile()
        ' The log has two header lines, a dashed rule, a line holding a single space and one data
        ' row. The viewer must show each line unchanged; the trailing line feed is trimmed before
        ' splitting on line feeds.
        Dim log = "Date and Time" & vbTab & vbTab & "Flow Rate  " & vbLf & "             " & vbTab & vbTab & "%" & vbLf &
                  "--------------------" & vbLf & " " & vbLf & "05/06/2024 10:11:12" & vbTab & "42.5" & vbLf
        Dim path = WriteFile("log.dpi", log)
        ' The job opens the port first; the test closes it again if it was closed.
        Dim wasClosed As Boolean = Program().mnuCommands_OpenOrClosePort1.Text = "Open COM Port"
        WhenShown(Of DL_FromFile)(Sub(d)
                                      AnswerFileDialog(path)
                                      d.btnOpen.PerformClick()
                                      Assert.Equal(log.TrimEnd(vbLf).Split(vbLf), d.TextBox1.Lines)
                                      d.btnClose.PerformClick()
                                  End Sub)
        ' After the menu click returns, the viewer must no longer be visible.
        Program().DataLogToolStripMenuItem.PerformClick()
        Assert.False(BelraTra.My.MyProject.Forms.DL_FromFile.Visible)
        If wasClosed Then Program().mnuCommands_OpenOrClosePort1.PerformClick()
    End Sub

    <Fact>
    Public Sub LoadAlarmLogShowsTheLogFile()
        ' Two alarm rows, each made of a time stamp, a label and a value separated by tabs, must
        ' appear line for line.
        Dim log = "05/06/2024 10:11:12" & vbTab & " Flow Alarm: " & vbTab & "H" & vbLf & "05/06/2024 10:12:00" & vbTab & " Total#1: " & vbTab & "12.5" & vbLf
        Dim path = WriteFile("log.dal", log)
        WhenShown(Of EL_FromFile)(Sub(d)
                                      AnswerFileDialog(path)
                                      d.btnOpen.PerformClick()
                                      Assert.Equal(log.TrimEnd(vbLf).Split(vbLf), d.TextBox1.Lines)
                                      d.btnClose.PerformClick()
                                  End Sub)
        Program().EventLogToolStripMenuItem.PerformClick()
        Assert.False(BelraTra.My.MyProject.Forms.EL_FromFile.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblyInformation()
        ' The labels come from the assembly information: the product name, the version with a
        ' "Version " prefix, the company and the start of the description.
        WhenShown(Of AboutBox1)(Sub(d)
                                    Assert.Equal("BelraTra", d.LabelProductName.Text)
                                    Assert.Equal("Version 1.0.0.0", d.LabelVersion.Text)
                                    Assert.Equal("BelraTra project", d.LabelCompanyName.Text)
                                    Assert.StartsWith("Configures and monitors", d.TextBoxDescription.Text)
                                    d.OKButton.PerformClick()
                                End Sub)
        Program().AboutToolStripMenuItem.PerformClick()
        Assert.False(BelraTra.My.MyProject.Forms.AboutBox1.Visible)
    End Sub

    ' The viewer Mono starts (MONO_HELP_VIEWER) is a stand-in script that notes the file it gets.
    <Fact>
    Public Sub ViewHelpHandsTheHelpFileBesideTheExeToTheViewer()
        ' The note file is created and then deleted, so its later existence shows the viewer ran.
        ' The script writes its first argument into it.
        Dim noted = WriteFile("help.txt", "")
        IO.File.Delete(noted)
        Dim viewer = WriteFile("viewer.sh", "#!/bin/sh" & vbLf & "echo ""$1"" > " & noted & vbLf)
        ' chmod marks the script executable so it can be started as a process.
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Try
            Program().ViewHelpToolStripMenuItem.PerformClick()
            ' Waits for the note to be non-empty as well as present, because the script may still
            ' be writing when the file appears.
            Assert.True(WaitFor(Function() IO.File.Exists(noted) AndAlso IO.File.ReadAllText(noted) <> ""))
            Dim chm = IO.File.ReadAllText(noted).Trim()
            ' The viewer must receive a path in the startup folder ending in -HELP.chm.
            Assert.Equal(Application.StartupPath, IO.Path.GetDirectoryName(chm))
            Assert.EndsWith("-HELP.chm", chm)
            ' Here StartupPath is the test host's folder; the build puts the file beside BelraTra.exe.
            chm = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(MainForm).Assembly.CodeBase).LocalPath), IO.Path.GetFileName(chm))
            ' The first four bytes must read ITSF, the signature compiled HTML Help files begin
            ' with. They are checked on the file beside the program assembly, which is found
            ' through its CodeBase.
            Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(chm), 0, 4))
        Finally
            ' The variable is cleared in Finally so later help requests do not start the script.
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
    End Sub

End Class
