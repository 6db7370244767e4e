Imports System.Threading

' Drives the program as a user does, in this test process: MainForm's default instance with its
' Load run, menu items clicked with PerformClick, modal dialogs answered when they show. The
' stand-in device runs on BELRATRA_PORT (default /dev/ttyUSB0), started by .ci/run.
Module Harness

    Friend ReadOnly DevicePort As String = If(Environment.GetEnvironmentVariable("BELRATRA_PORT"), "/dev/ttyUSB0")

    ' The application framework object the program started with.
    Friend App As BelraTra.My.MyApplication

    ' The running program: started once as the application framework starts it (Startup, then
    ' the main form from OnCreateMainForm, shown), on the stand-in device's port, in RS-232 mode.
    Friend Function Program() As MainForm
        If App Is Nothing Then
            ' As the application framework's Main does before the first window.
            Application.SetCompatibleTextRenderingDefault(False)
            BelraTra.My.MySettings.Default.ComPort = DevicePort
            BelraTra.My.MySettings.Default.InterfaceType = False
            BelraTra.My.MySettings.Default.OpenComPortOnStartup = False
            App = New BelraTra.My.MyApplication
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim noArgs As New ObjectModel.ReadOnlyCollection(Of String)(New String() {})
            GetType(BelraTra.My.MyApplication).GetMethod("OnStartup", flags).Invoke(App, New Object() {New ApplicationServices.StartupEventArgs(noArgs)})
            GetType(BelraTra.My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(App, Nothing)
            BelraTra.My.MyProject.Forms.MainForm.Show()
            Pump(200)
        End If
        Return BelraTra.My.MyProject.Forms.MainForm
    End Function

    ' Runs the message loop for a while.
    Friend Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ' Runs the message loop until the condition holds; False after the time-out.
    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 30000) As Boolean
        Dim until As Date = Now.AddMilliseconds(timeoutMs)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While Now < until
        Return condition()
    End Function

    ' Waits until the program's transmit queue is empty and the last reply is in.
    Friend Function Idle(Optional ByVal timeoutMs As Integer = 30000) As Boolean
        Return WaitFor(Function() ComPorts.TxQueueTailIndex = 0 AndAlso Program().UserPort1.ReadyToTransmit, timeoutMs)
    End Function

    ' Once a visible form that matches shows up (a modal dialog, a message box), runs the action
    ' on it, from the message loop of whatever is showing it.
    Friend Sub WhenShown(ByVal match As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso match(f) Then
                                           timer.Stop()
                                           timer.Dispose()
                                           action(f)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Friend Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        WhenShown(Function(f) TypeOf f Is T, Sub(f) action(DirectCast(f, T)))
    End Sub

    ' Answers a dialog that shows with the result. A result set before Mono's dialog loop starts
    ' is lost, so it is set again until the dialog is gone.
    Friend Sub Answer(ByVal f As Form, ByVal result As DialogResult)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   If f.IsDisposed OrElse Not f.Visible Then
                                       timer.Stop()
                                       timer.Dispose()
                                   Else
                                       f.DialogResult = result
                                   End If
                               End Sub
        f.DialogResult = result
        timer.Start()
    End Sub

    ' Answers the next message box (MsgBox / MessageBox.Show) with the given result.
    Friend Sub AnswerMessageBox(ByVal result As DialogResult)
        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) Answer(f, result))
    End Sub

    ' Types the text into a control as the keyboard does: one WM_CHAR message a character, so
    ' the control's KeyPress and TextChanged run as for a user.
    Friend Sub TypeKeys(ByVal target As Control, ByVal text As String)
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each c As Char In text
            wndProc.Invoke(target, New Object() {Message.Create(target.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
            Application.DoEvents()
        Next
    End Sub

    ' Whether the control draws anything inside its border, as it paints on screen (Mono draws no
    ' text in a label lower than a line of its font).
    Friend Function Drawn(ByVal c As Control) As Boolean
        Using bmp As New Drawing.Bitmap(c.Width, c.Height)
            c.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, c.Width, c.Height))
            For x As Integer = 2 To c.Width - 3
                For y As Integer = 2 To c.Height - 3
                    If bmp.GetPixel(x, y).ToArgb() <> c.BackColor.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    ' What the stand-in device answers to a command sent through the program's queue.
    Friend Function Device(ByVal command As String) As String
        Dim port = Program().UserPort1
        If port.PortOpen = False Then
            port.PortOpen = port.OpenComPort()
            port.ReadyToTransmit = True
        End If
        Idle()
        ComPorts.SendComandToTxQueue(command)
        Assert.True(Idle(), Program().lblTr.Text & " | " & Program().lblRs.Text)
        Return Program().lblRs.Text
    End Function

    ' Opens the port the way every job does when it finds it closed.
    Friend Sub OpenPort()
        Dim form = Program()
        If form.mnuCommands_OpenOrClosePort1.Text = "Open COM Port" Then form.mnuCommands_OpenOrClosePort1.PerformClick()
        Assert.True(form.UserPort1.SelectedPort.IsOpen)
    End Sub

    ' Answers the next Save/Open file dialog as a user who types the path into the file name box
    ' and presses Save/Open. Mono shows a FileDialog as its own DialogForm, whose owner is the
    ' FileDialog that holds the box and the button.
    Friend Sub AnswerFileDialog(ByVal path As String)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        WhenShown(Function(f) f.GetType().Name = "DialogForm",
                  Sub(f)
                      Dim dialog = f.GetType().GetField("owner", flags).GetValue(f)
                      DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = path
                      DirectCast(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                  End Sub)
    End Sub

End Module
