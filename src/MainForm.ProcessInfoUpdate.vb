' Polls a single device or every device on the bus for live process data, shows it on the form and
' writes it to optional PI and alarm log files. Starting a run disables most menus and toolbar
' buttons and sets a poll interval; stopping re-enables them. Each tick of the single-device timer
' queues read commands and rebuilds the data table, log header and alarm log through GetPITable,
' then refreshes the alarm and event displays through CheckAlarms. A separate record timer,
' started from the log button, appends timestamped rows using the same column mask as the header.
' The RunPIupdateActive, PILogFileOpened, PILogFileHeader and EventCodeHold fields tie these steps
' together.
Imports System.IO.Ports
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the single-device poll on or off, based on RunPIupdateActive. Stopping does not halt
    ''' tmrPIRead directly. The tick handler sees the cleared flag and disables the timer on its
    ''' next run.
    ''' </summary>
    Private Sub RunStopPIUpdateCurrent()

        If RunPIupdateActive = False Then
            RunPIupdateActive = True
            ' Hides the terminal monitor and resets its menu caption, because the terminal and the
            ' poll would share the same port traffic.
            rtbMonitor.Visible = False
            Me.mnu_Commands_OpenTerminal.Text = "Open Terminal"
            Me.RunPIUpdateCurrentToolStripMenuItem.Text = "Stop PI Update (Current)"
            ' Locks out menus and toolbar buttons that could send their own commands or
            ' reconfigure the port while polling runs.
            Me.ToolsToolStripMenuItem1.Enabled = False
            Me.PropertiesToolStripMenuItem.Enabled = False
            Me.mnuCommands_OpenOrClosePort1.Enabled = False
            Me.mnu_Commands_OpenTerminal.Enabled = False

            Me.ToolStripComboBox1.Enabled = False

            Me.ToolStripButton1.Enabled = False
            Me.ToolStripButton11.Enabled = False
            Me.OpenToolStripButton.Enabled = False
            Me.ToolStripButton2.Enabled = False
            Me.ToolStripButton3.Enabled = False
            Me.ToolStripButton5.Enabled = False
            Me.ToolStripButton6.Enabled = False
            Me.ToolStripButton7.Enabled = False
            Me.ToolStripButton8.Enabled = False
            Me.ToolStripButton9.Enabled = False
            Me.ToolStripButton10.Enabled = False

            ' Synchronises the current device before polling starts, so the mode fields read below
            ' reflect the device.
            SyncCurrent()
            '' read update time from Settings Dialog
            If (savedPVSampleInt >= 500) Then
                ' The interval is never below 500 ms. For example, a saved value of 300 gives 500,
                ' while 1200 is kept as is.
                tmrPIRead.Interval = savedPVSampleInt
            Else
                tmrPIRead.Interval = 500
            End If

            Me.SynchroniseCurrentToolStripMenuItem.Enabled = False
            Me.SynchroniseAllToolStripMenuItem.Enabled = False
            Me.RunPIUpdateAllToolStripMenuItem.Enabled = False
            Me.GlobalCommandsToolStripMenuItem.Enabled = False
            Me.FileToolStripMenuItem.Enabled = False
            Me.RunProgramSetPointToolStripMenuItem.Enabled = False
            Me.GasMixtureToolStripMenuItem.Enabled = False
            ' Resetting EventCodeHold to 0 makes CheckAlarms rebuild the event list on the first
            ' non-zero register it sees.
            EventCodeHold = 0
            btnPILogControl.Visible = True
            btnPILogControl.Text = "Start PI Log"
            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"

            Me.ToolStripButton4.Checked = True
            GroupBox1.Visible = True
            GroupBox2.Visible = True
            btnAlarmC.Visible = True
            btnTotalC.Visible = True
            ' The button captions offer the opposite of the device's current mode. A flow alarm
            ' mode of "D" offers "Enable Alarm", and a totalizer mode of "R" offers "Stop
            ' Totalizer".
            If (allGiDevices(CurDevInd).FlowAlarmMode = "D") Then
                btnAlarmC.Text = "Enable Alarm"
            Else
                btnAlarmC.Text = "Disable Alarm"
            End If
            If (allGiDevices(CurDevInd).Total1Mode = "R") Then
                btnTotalC.Text = "Stop Totalizer"
            Else
                btnTotalC.Text = "Start Totalizer"
            End If

            Me.Width = 800
            GroupBox3.Width = 768
            ' The right padding equals the system scrollbar width, leaving room for a vertical
            ' scrollbar inside the widened panel.
            TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)
        Else
            RunPIupdateActive = False
            GroupBox3.Visible = False
            Me.Width = 640
            Me.RunPIUpdateCurrentToolStripMenuItem.Text = "Run PI Update (Current)"
            Me.ToolsToolStripMenuItem1.Enabled = True
            Me.PropertiesToolStripMenuItem.Enabled = True
            Me.mnuCommands_OpenOrClosePort1.Enabled = True
            Me.mnu_Commands_OpenTerminal.Enabled = True
            Me.SynchroniseCurrentToolStripMenuItem.Enabled = True
            Me.ToolStripButton1.Enabled = True
            Me.ToolStripButton11.Enabled = True
            Me.OpenToolStripButton.Enabled = True
            Me.ToolStripButton2.Enabled = True
            Me.ToolStripButton3.Enabled = True
            Me.ToolStripButton5.Enabled = True
            Me.ToolStripButton6.Enabled = True
            Me.ToolStripButton7.Enabled = True
            Me.ToolStripButton8.Enabled = True
            Me.ToolStripButton9.Enabled = True
            Me.ToolStripButton10.Enabled = True
            GroupBox1.Visible = False
            GroupBox2.Visible = False

            btnAlarmC.Visible = False
            btnTotalC.Visible = False


            ' Bus-only items come back only when InterfaceType is True. Otherwise they, and
            ' ToolStripComboBox1, stay disabled after a stop.
            If (My.Settings.InterfaceType = True) Then
                Me.SynchroniseAllToolStripMenuItem.Enabled = True
                Me.RunPIUpdateAllToolStripMenuItem.Enabled = True
                Me.RS485BusConfigurationToolStripMenuItem.Enabled = True
                Me.HWRS485AddressToolStripMenuItem.Enabled = True
                Me.GlobalCommandsToolStripMenuItem.Enabled = True
                Me.GasMixtureToolStripMenuItem.Enabled = True
                Me.ToolStripComboBox1.Enabled = True
            End If
            Me.FileToolStripMenuItem.Enabled = True
            ' Program set point stays disabled unless a loaded program has at least one valid
            ' step.
            If (LoadPSP.ValidStepCounter > 0) Then
                Me.RunProgramSetPointToolStripMenuItem.Enabled = True
            End If
            txtEvRegister.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False

            ' Clearing EventCodeHold makes the next run rebuild the event list even if the
            ' register value has not changed.
            EventCodeHold = 0
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False
            ' Stops any PI recording in progress, so tmrPIRecord cannot keep writing rows after
            ' the poll ends.
            PILogRecActive = False
            tmrPIRecord.Stop()
            tmrPIRecord.Enabled = False
            Me.ToolStripButton4.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Builds a one-row table for the current device from the values last stored in allPiDevices
    ''' and allGiDevices, and copies the same values into the first row of labels. As side effects,
    ''' it writes the PI log header once per opened file and appends flow alarm changes and
    ''' totalizer limit crossings to the alarm log. It does not talk to the device itself. Every
    ''' column is typed as String.
    ''' </summary>
    Public Function GetPITable() As DataTable
        Dim MyDataTable As DataTable
        MyDataTable = New DataTable
        Dim w, cc As Integer
        Dim EVtotalUnits As String
        ' Create Column
        MyDataTable.Columns.Add("Device", GetType(System.String))
        MyDataTable.Columns.Add("Tag Name", GetType(System.String))
        MyDataTable.Columns.Add("Set Point", GetType(System.String))
        MyDataTable.Columns.Add("Flow Rate", GetType(System.String))
        MyDataTable.Columns.Add("Totalizer", GetType(System.String))
        MyDataTable.Columns.Add("F Alarm", GetType(System.String))

        ' Declare DataRows 
        Dim MyDataRow As DataRow
        MyDataRow = MyDataTable.NewRow()

        ' Fill Data into DataTable 
        MyDataRow("Device") = CStr(CurDevInd + 1)
        MyDataRow("Tag Name") = myDeviceName(CurDevInd)
        MyDataRow("Set Point") = allPiDevices(CurDevInd).SetPoint
        MyDataRow("Flow Rate") = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        ' The totalizer unit comes from Total1Panel.GetVolumeBasedEU, so the totalizer column and
        ' the log header use the same unit text.
        EVtotalUnits = Total1Panel.GetVolumeBasedEU(allGiDevices(CurDevInd).VolFlowUnits)
        MyDataRow("Totalizer") = allPiDevices(CurDevInd).Total1Reading & " " & EVtotalUnits
        MyDataRow("F Alarm") = allPiDevices(CurDevInd).FlowAlarmReading
        DeviceNum(0).Text = CurDevInd + 1
        TagName(0).Text = myDeviceName(CurDevInd)
        FlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & EVtotalUnits
        FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading

        ' Add DataRow to DataTable 
        MyDataTable.Rows.Add(MyDataRow)

        Dim PIdatastring As String
        Dim oneline As String
        Dim twoline As String
        Dim val1, val2 As Integer
        Dim EVlength As Integer
        Dim dtNow As DateTime

        ' The header is attempted only while a PI log is open, and only when CheckBox1 on the port
        ' settings dialog is checked.
        If (PILogFileOpened = True) Then
            If (MyPortSettingsDialog.CheckBox1.Checked = True) Then
                If (PILogFileHeader = False) Then


                    If (Not PIlogStream Is Nothing) Then
                        ' Write Header
                        cc = 0
                        PIdatastring = "Date and Time" & Chr(9) & Chr(9)
                        twoline = "             " & Chr(9) & Chr(9)
                        oneline = "---------"
                        w = 0
                        ' Bits 0, 1 and 2 of savedPIlogMask select the Flow Rate, Totalizer and F
                        ' Alarm columns, in that order. For example, a mask of 5 (binary 101)
                        ' gives Flow Rate and F Alarm, and cc ends at 2.
                        While (w <= 2)
                            val1 = 1
                            val2 = val1 << w

                            If (val2 And savedPIlogMask) > 0 Then
                                Select Case (w)
                                    Case 0
                                        If cc > 0 Then
                                            PIdatastring = PIdatastring & Chr(9)
                                            twoline = twoline & Chr(9)
                                        End If
                                        PIdatastring = PIdatastring & "Flow Rate  "
                                        ' twoline is a second header row that carries the unit
                                        ' under each column title, padded with tabs to line up
                                        ' with the titles.
                                        twoline = twoline & allGiDevices(CurDevInd).VolFlowUnits
                                    Case 1
                                        If cc > 0 Then
                                            PIdatastring = PIdatastring & Chr(9)
                                            ' The totalizer column gets two tabs in the unit row,
                                            ' matching the two tabs tmrPIRecord_Tick puts before
                                            ' totalizer values.
                                            twoline = twoline & Chr(9) & Chr(9)
                                        End If
                                        PIdatastring = PIdatastring & "Totalizer    "
                                        twoline = twoline & EVtotalUnits
                                    Case 2
                                        If cc > 0 Then
                                            PIdatastring = PIdatastring & Chr(9)
                                            twoline = twoline & Chr(9)
                                        End If
                                        PIdatastring = PIdatastring & "F Alarm "
                                End Select
                                cc = cc + 1
                            End If
                            w = w + 1

                        End While
                        ' The dash line is nine dashes plus Len(PIdatastring)+9 more, because the
                        ' loop runs EVlength+1 times. With only Flow Rate selected, the title row
                        ' is 26 characters long, so the line has 44 dashes.
                        EVlength = Len(PIdatastring) + 8  'make separation line
                        w = 0
                        While (w <= EVlength)  'make separation line 
                            oneline = oneline & "-"
                            w = w + 1
                        End While

                        ' With a mask that selects no columns, cc stays 0 and no header is
                        ' written. The header is still marked as done below.
                        If (cc > 0) Then
                            PIsw.WriteLine(PIdatastring)
                            PIsw.WriteLine(twoline)
                            PIsw.WriteLine(oneline)
                            PIsw.WriteLine(" ")
                        End If


                    Else
                        MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                    End If
                    ' Set even when the stream is missing, so the header or error message appears
                    ' at most once per opened file until OpenPIdataLogFile resets it.
                    PILogFileHeader = True
                End If
            End If
            ' Once a PI log file is open, the log button becomes usable on every table rebuild.
            btnPILogControl.Enabled = True
        End If

        ' check and save for alarm status

        If (AlarmLogFileOpened = True) Then
            ' Only changes are logged. FAlarmStatusHold remembers the last logged reading, so a
            ' steady alarm produces a single line.
            If (FAlarmStatusHold <> allPiDevices(CurDevInd).FlowAlarmReading) Then
                dtNow = DateTime.Now
                PIdatastring = dtNow.ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)
                oneline = PIdatastring & " Flow Alarm: " & Chr(9) & allPiDevices(CurDevInd).FlowAlarmReading
                ALsw.WriteLine(oneline)
                FAlarmStatusHold = allPiDevices(CurDevInd).FlowAlarmReading
            End If


            'check Total1 limit limit
            If (allGiDevices(CurDevInd).Total1Mode <> "D") Then
                If (allGiDevices(CurDevInd).Total1VolLimit > 0) Then
                    ' Val takes the leading number of the reading text. Total1HitLimit works as a
                    ' latch. With a limit of 100, a reading of 100.5 logs one line, and later
                    ' readings of 101 or more add nothing.
                    If (Val(allPiDevices(CurDevInd).Total1Reading) >= allGiDevices(CurDevInd).Total1VolLimit And Total1HitLimit = False) Then
                        dtNow = DateTime.Now
                        PIdatastring = dtNow.ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)
                        oneline = PIdatastring & " Total#1: " & Chr(9) & allPiDevices(CurDevInd).Total1Reading
                        ALsw.WriteLine(oneline)
                        Total1HitLimit = True
                    End If
                    If Total1HitLimit = True Then
                        ' The latch re-arms once the reading falls below the limit, for example
                        ' after a totalizer reset to 0. The next crossing is then logged again.
                        If (Val(allPiDevices(CurDevInd).Total1Reading) < allGiDevices(CurDevInd).Total1VolLimit) Then
                            Total1HitLimit = False
                        End If
                    End If
                End If
            End If
        End If
        Return MyDataTable

    End Function


    ''' <summary>
    ''' Stops its own timer while working, so a slow tick cannot overlap the next one. The timer is
    ''' restarted at the end only if polling is still active.
    ''' </summary>
    Private Sub tmrPIRead_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPIRead.Tick

        tmrPIRead.Stop()
        ' When more than 17 commands are already queued, this tick sends nothing and only restarts
        ' the timer, so the queue cannot keep growing faster than the port drains it.
        If (TxQueueTailIndex > 17) Then
            ' wait for next time
            tmrPIRead.Start()
        Else
            ' Each tick queues four commands and then builds the table from the values currently
            ' held in allPiDevices.
            SendComandToTxQueue("f")
            SendComandToTxQueue("a,s")
            SendComandToTxQueue("t,r")
            SendComandToTxQueue("de")
            PITable = GetPITable()


            ' Runs after the table rebuild, so colours and the event list reflect the same stored
            ' values the table just showed.
            CheckAlarms()

            If (RunPIupdateActive = True) Then
                tmrPIRead.Start()
            Else
                ' Reached after RunStopPIUpdateCurrent has cleared RunPIupdateActive. It shuts
                ' down the timer and hides the event panel, completing the stop.
                txtEvRegister.Visible = False
                tmrPIRead.Enabled = False
                Me.Width = 640
                lblDEventsList.Visible = False
                cmdResetDER.Visible = False
                EventCodeHold = 0
                btnPILogControl.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the alarm and event displays from the current device's stored readings. An empty
    ''' reading leaves the matching display unchanged.
    ''' </summary>
    Private Sub CheckAlarms()
        Dim val As Integer
        Dim val2, Numevents As Integer
        Dim k As Byte
        Dim eventRegister As Integer
        Dim EVstring As String
        ' Process FLow Alarm and Diagnostic Event Register
        If (Len(allPiDevices(CurDevInd).FlowAlarmReading) > 0) Then
            ' Only the readings "L" and "H" colour the flow alarm label red. Any other non-empty
            ' value resets it to black.
            If (allPiDevices(CurDevInd).FlowAlarmReading = "L" Or allPiDevices(CurDevInd).FlowAlarmReading = "H") Then
                FlowAlarm(0).ForeColor = Color.Red
            Else
                FlowAlarm(0).ForeColor = Color.Black
            End If

        End If

        ' process diagnostic events register (DER)

        If (Len(allPiDevices(CurDevInd).DiagnosticEventReg) > 0) Then

            ' The event register is stored as hex text. A value of 0 hides the event panel, and a
            ' non-zero value shows it.
            If (CInt("&H" & allPiDevices(CurDevInd).DiagnosticEventReg) > 0) Then

                eventRegister = "&H" & allPiDevices(CurDevInd).DiagnosticEventReg
                ' The list and window size are rebuilt only when the register differs from
                ' EventCodeHold, so repeated polls with the same value do not redraw the text box.
                If (EventCodeHold <> eventRegister) Then
                    txtEvRegister.Text = "" ' clear text
                    Numevents = 0

                    k = 0 'calculate EV register window size
                    ' Bits 0 through 13 are checked, and each set bit adds its number and
                    ' EventCodeDesc text as one line. For example, register "0005" sets bits 0 and
                    ' 2, giving two lines.
                    While (k <= 13)
                        val = 1
                        val2 = val << k
                        If (val2 And eventRegister) > 0 Then
                            EVstring = k.ToString() & Chr(9) & EventCodeDesc(k) & vbCrLf    '.txt-file
                            txtEvRegister.AppendText(EVstring)
                            txtEvRegister.ScrollToCaret()
                            Numevents = Numevents + 1
                        End If
                        k = k + 1
                    End While
                    '          If codes changed add new code and adjust window
                    txtEvRegister.ForeColor = Color.Red
                    ' The height grows in steps with the event count: below 4 gives 45, 4 to 7
                    ' gives 90, 8 to 11 gives 135, and 12 or more gives 155. Two events therefore
                    ' give 45.
                    If (Numevents < 4) Then
                        txtEvRegister.Height = 45
                    Else
                        If (Numevents < 8) Then
                            txtEvRegister.Height = 90
                        Else
                            If (Numevents < 12) Then
                                txtEvRegister.Height = 135
                            Else
                                txtEvRegister.Height = 155
                            End If
                        End If
                    End If
                    ' Remembering the shown value keeps the list from being rebuilt until the
                    ' register changes again.
                    EventCodeHold = eventRegister

                End If

                txtEvRegister.Visible = True
                lblDEventsList.Visible = True
                cmdResetDER.Visible = True
            Else
                txtEvRegister.Visible = False
                lblDEventsList.Visible = False
                cmdResetDER.Visible = False
            End If

        End If


    End Sub


    Private Sub RunPIUpdateAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunPIUpdateAllToolStripMenuItem.Click
        ' Polling all devices is allowed only when InterfaceType is True. Otherwise the user is
        ' told to switch the interface first.
        If (My.Settings.InterfaceType = True) Then
            RunStopPIUpdateAll()
        Else
            MessageBox.Show("Default Communication interface is RS-232." & vbCrLf + "Please change settings to RS-485 and try again!")
        End If

    End Sub

    ''' <summary>
    ''' Toggles polling of every device on the bus, based on RunAllPIupdateActive. It disables the
    ''' same controls as single-device polling, plus the single-device run item and
    ''' ToolStripButton4, so the two modes cannot run together.
    ''' </summary>
    Private Sub RunStopPIUpdateAll()
        Dim ik As Integer

        If RunAllPIupdateActive = False Then
            RunAllPIupdateActive = True
            rtbMonitor.Visible = False
            Me.mnu_Commands_OpenTerminal.Text = "Open Terminal"
            Me.RunPIUpdateAllToolStripMenuItem.Text = "Stop PI Update (All)"
            Me.ToolsToolStripMenuItem1.Enabled = False
            Me.PropertiesToolStripMenuItem.Enabled = False
            Me.mnuCommands_OpenOrClosePort1.Enabled = False
            Me.mnu_Commands_OpenTerminal.Enabled = False
            Me.RunPIUpdateCurrentToolStripMenuItem.Enabled = False
            Me.GlobalCommandsToolStripMenuItem.Enabled = False
            Me.ToolStripComboBox1.Enabled = False

            Me.ToolStripButton1.Enabled = False
            Me.ToolStripButton11.Enabled = False
            Me.OpenToolStripButton.Enabled = False
            Me.ToolStripButton2.Enabled = False
            Me.ToolStripButton3.Enabled = False
            Me.ToolStripButton4.Enabled = False
            Me.ToolStripButton5.Enabled = False
            Me.ToolStripButton6.Enabled = False
            Me.ToolStripButton7.Enabled = False
            Me.ToolStripButton8.Enabled = False
            Me.ToolStripButton9.Enabled = False
            Me.ToolStripButton10.Enabled = False
            AllDevSynchronized = False
            Me.SynchroniseCurrentToolStripMenuItem.Enabled = False
            Me.SynchroniseAllToolStripMenuItem.Enabled = False
            Me.FileToolStripMenuItem.Enabled = False
            Me.RunProgramSetPointToolStripMenuItem.Enabled = False
            Me.GasMixtureToolStripMenuItem.Enabled = False
            ' All 64 slots of AllPIDevIndexes are set to -1 before SyncAllActiveDev runs, so no
            ' index left from a previous run remains.
            For ik = 0 To 63
                AllPIDevIndexes(ik) = -1
            Next
            SyncAllActiveDev()

            '' read update time from Settings Dialog
            If (savedPVSampleInt >= 250) Then
                ' This mode allows a shorter minimum than single-device polling: 250 ms instead of
                ' 500. A saved value of 300 is kept here but would be raised to 500 there.
                Me.tmrAllPIRead.Interval = savedPVSampleInt
            Else
                Me.tmrAllPIRead.Interval = 250  ' minimum allowed time
            End If
            AllPIallRead = False
            Me.GroupBox3.Text = "Controllers PI Data"
            Me.GroupBox3.Visible = True


            EventCodeHold = 0
            ' Unlike single-device mode, the log button appears only if a PI log file is already
            ' open when the run starts.
            If (PILogFileOpened = True) Then
                btnPILogControl.Visible = True
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.Location = New Point(14, 198)
            End If
            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"
            Me.Width = 800
            GroupBox3.Width = 768
            TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)


        Else
            RunAllPIupdateActive = False
            lblAllPI_Valve.Visible = False
            GroupBox3.Visible = False
            Me.Width = 640
            GroupBox3.Width = 608
            Me.RunPIUpdateAllToolStripMenuItem.Text = "Run PI Update (All)"
            Me.ToolsToolStripMenuItem1.Enabled = True
            Me.PropertiesToolStripMenuItem.Enabled = True
            Me.mnuCommands_OpenOrClosePort1.Enabled = True
            Me.mnu_Commands_OpenTerminal.Enabled = True
            Me.SynchroniseCurrentToolStripMenuItem.Enabled = True
            Me.ToolStripButton1.Enabled = True
            Me.ToolStripButton11.Enabled = True
            Me.OpenToolStripButton.Enabled = True
            Me.RunPIUpdateCurrentToolStripMenuItem.Enabled = True
            Me.ToolStripButton2.Enabled = True
            Me.ToolStripButton3.Enabled = True
            Me.ToolStripButton4.Enabled = True
            Me.ToolStripButton5.Enabled = True
            Me.ToolStripButton6.Enabled = True
            Me.ToolStripButton7.Enabled = True
            Me.ToolStripButton8.Enabled = True
            Me.ToolStripButton9.Enabled = True
            Me.ToolStripButton10.Enabled = True
            If (My.Settings.InterfaceType = True) Then
                Me.SynchroniseAllToolStripMenuItem.Enabled = True
                Me.RS485BusConfigurationToolStripMenuItem.Enabled = True
                Me.HWRS485AddressToolStripMenuItem.Enabled = True
                Me.GlobalCommandsToolStripMenuItem.Enabled = True
                Me.GasMixtureToolStripMenuItem.Enabled = True
                Me.ToolStripComboBox1.Enabled = True
            End If
            If (LoadPSP.ValidStepCounter > 0) Then
                Me.RunProgramSetPointToolStripMenuItem.Enabled = True
            End If

            Me.FileToolStripMenuItem.Enabled = True

            txtEvRegister.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False
            EventCodeHold = 0
            btnPILogControl.Location = New Point(14, 198)
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False

            AllPILogRecActive = False
            tmrAllPIRecord.Stop()
            tmrAllPIRecord.Enabled = False
            ' Restores CurDevInd from CurDevIndexTmp and reloads its RS-485 address, so
            ' single-device commands after the stop address that saved device.
            CurDevInd = CurDevIndexTmp
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address

        End If
    End Sub


    ''' <summary>
    ''' Returns the volume part of the current device's flow unit, which is the text before the
    ''' first "/". For example, "L/min" gives "L". Without a slash it returns the literal "%*s", and
    ''' for any Mode other than "V" it returns an empty string.
    ''' </summary>
    Public Function GetTotalUnits(ByVal Mode As String) As String
        Dim instrVal As Integer
        Dim strSearch As String
        Dim strTotalUnits As String

        strSearch = "/"   ' check for "/" in the Volumetric flow units string
        strTotalUnits = ""
        If (Mode = "V") Then

            instrVal = InStr(allGiDevices(CurDevInd).VolFlowUnits, strSearch)
            If (instrVal > 0) Then
                strTotalUnits = Microsoft.VisualBasic.Left(allGiDevices(CurDevInd).VolFlowUnits, instrVal - 1)
            Else
                strTotalUnits = "%*s"
            End If
        End If

        Return strTotalUnits

    End Function

    ''' <summary>
    ''' Same unit split as GetTotalUnits, but for the device at PIindex and with no mode check.
    ''' </summary>
    Public Function GetTotalUnitsAllPI(ByVal PIindex As Integer) As String
        Dim instrVal As Integer
        Dim strSearch As String
        Dim strTotalUnits As String

        strSearch = "/" ' check for "/" in the Volumetric flow units string
        instrVal = InStr(allGiDevices(PIindex).VolFlowUnits, strSearch)
        If (instrVal > 0) Then
            strTotalUnits = Microsoft.VisualBasic.Left(allGiDevices(PIindex).VolFlowUnits, instrVal - 1)
        Else
            strTotalUnits = "%*s"
        End If

        Return strTotalUnits

    End Function

    Private Sub cmdResetDER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetDER.Click

        ' Only queues the reset command. The event panel updates once a later poll reads the
        ' register back.
        SendComandToTxQueue("de,r")

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        OpenPIdataLogFile()


    End Sub
    ''' <summary>
    ''' Opens or closes the PI log file, depending on PILogFileOpened. Both the menu item and
    ''' OpenToolStripButton call this method, so it updates both captions together.
    ''' </summary>
    Private Sub OpenPIdataLogFile()

        Dim numL As Integer
        Dim SaveLogPIFile As New SaveFileDialog()
        Dim datestring, flname As String
        Dim flstring As String
        Dim eMsg As Exception
        Dim eMsg2 As Exception
        Dim dtNow As DateTime

        ' Open logfile
        If (PILogFileOpened = False) Then
            SaveLogPIFile.Filter = "PRIVORA PI Log Files (*.DPI)|*.dpi|All Files (*.*)|*.*"
            SaveLogPIFile.FilterIndex = 1
            SaveLogPIFile.RestoreDirectory = True
            ' Clearing the flag before a new file opens lets GetPITable write a fresh header into
            ' it.
            PILogFileHeader = False
            If (Len(allGiDevices(CurDevInd).SerialNumber) > 0) Then
                dtNow = DateTime.Now
                ' The leading underscore is used only when a serial number exists, so the
                ' suggested name reads serial_date. With no serial number, the name starts
                ' directly with the date.
                datestring = dtNow.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                dtNow = DateTime.Now
                datestring = dtNow.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            flname = allGiDevices(CurDevInd).SerialNumber

            flstring = flname
            '' Strip "-Serial Number" from file name if number exists
            Do
                ' Repeats until no colon is left, keeping only the text after the last colon. For
                ' example, "SN:123" becomes "123". A non-zero InStr result counts as True.
                numL = InStr(flstring, ":")
                If (numL) Then
                    flstring = Mid(flstring, numL + 1)
                End If
            Loop While (numL)
            flname = flstring
            SaveLogPIFile.FileName = flname + datestring + "_PILog"
            ' The outer Try reports failures from the dialog itself. The inner Try reports
            ' failures while opening the chosen file, so either failure shows a message and leaves
            ' PILogFileOpened False.
            Try
                If (SaveLogPIFile.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                    ' Tell user if there is an error, or open file
                    Try
                        PIlogStream = SaveLogPIFile.OpenFile()
                        If (Not PIlogStream Is Nothing) Then
                            PIsw = New StreamWriter(PIlogStream)
                            PILogFileName = SaveLogPIFile.FileName
                            PILogFileOpened = True
                            ToolStripMenuItem1.Text = "Close PI Log File"
                            OpenToolStripButton.Text = "ClosePI"
                            OpenToolStripButton.Checked = True

                        Else
                            MessageBox.Show("Error opening File: " + SaveLogPIFile.FileName + "   Can not open!")
                        End If
                    Catch eMsg2
                        MessageBox.Show(eMsg2.Message)
                    End Try
                Else
                    ' Do nothing if user cancelled dialog
                End If
            Catch eMsg
                MessageBox.Show(eMsg.Message)
            End Try

        Else
            ' The writer is closed before the stream, so text still buffered in the StreamWriter
            ' is flushed to the file before the file closes.
            PIsw.Close()
            PIlogStream.Close()
            ToolStripMenuItem1.Text = "Open PI Log File"
            OpenToolStripButton.Text = "OpenPI"
            OpenToolStripButton.Checked = False
            PILogFileOpened = False
            PILogFileName = ""
            PILogFileHeader = False
        End If
    End Sub

    ''' <summary>
    ''' Starts or stops the record timer that belongs to the active mode: tmrAllPIRecord during an
    ''' all-device run, tmrPIRecord otherwise. Each state has its own caption and colour.
    ''' </summary>
    Private Sub btnPILogControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPILogControl.Click
        If (RunAllPIupdateActive = True) Then
            If (AllPILogRecActive = False) Then
                AllPILogRecActive = True
                btnPILogControl.Text = "Stop PI Log"
                ' savedLogSampleInt is in seconds and the timer takes milliseconds. For example, 5
                ' gives 5000.
                tmrAllPIRecord.Interval = savedLogSampleInt * 1000
                tmrAllPIRecord.Start() ' start timer
                btnPILogControl.BackColor = System.Drawing.Color.Pink
                Beep()
            Else
                tmrAllPIRecord.Stop()
                AllPILogRecActive = False
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.BackColor = System.Drawing.Color.Beige
                Beep()
            End If

        Else
            If (PILogRecActive = False) Then
                PILogRecActive = True
                btnPILogControl.Text = "Stop PI Log"
                tmrPIRecord.Interval = savedLogSampleInt * 1000
                tmrPIRecord.Start() ' start timer
                btnPILogControl.BackColor = System.Drawing.Color.Pink
                Beep()
            Else
                tmrPIRecord.Stop()
                PILogRecActive = False
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.BackColor = System.Drawing.Color.Beige
                Beep()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Appends one timestamped data row per tick for the current device, using the same
    ''' savedPIlogMask bits as the header in GetPITable so values line up under their titles.
    ''' </summary>
    Private Sub tmrPIRecord_Tick(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles tmrPIRecord.Tick
        Dim PIdatastring As String
        Dim timeandDatestring As String
        Dim val1, val2, CC, w As Integer
        Dim dtNow As DateTime

        ' Writes only while a log file is open and recording is on. Otherwise the tick does
        ' nothing.
        If (PILogFileOpened = True) Then
            If (PILogRecActive = True) Then

                If (Not PIlogStream Is Nothing) Then
                    CC = 0
                    PIdatastring = ""
                    dtNow = DateTime.Now
                    timeandDatestring = dtNow.ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)

                    w = 0
                    While (w <= 2)
                        val1 = 1
                        val2 = val1 << w

                        If (val2 And savedPIlogMask) > 0 Then
                            Select Case (w)
                                Case 0
                                    If CC > 0 Then
                                        PIdatastring = PIdatastring & Chr(9)
                                    End If
                                    PIdatastring = PIdatastring & allPiDevices(CurDevInd).VolFlow
                                Case 1
                                    If CC > 0 Then
                                        ' Two tabs before the totalizer value match the two tabs
                                        ' in the header's unit row.
                                        PIdatastring = PIdatastring & Chr(9) & Chr(9)
                                    End If
                                    PIdatastring = PIdatastring & allPiDevices(CurDevInd).Total1Reading
                                Case 2
                                    If CC > 0 Then
                                        PIdatastring = PIdatastring & Chr(9)
                                    End If
                                    PIdatastring = PIdatastring & allPiDevices(CurDevInd).FlowAlarmReading
                            End Select
                            CC = CC + 1
                        End If
                        w = w + 1

                    End While

                    ' When the mask selects no columns, no row is written, not even the timestamp.
                    If (CC > 0) Then
                        PIdatastring = timeandDatestring & PIdatastring
                        PIsw.WriteLine(PIdatastring)
                    End If
                Else
                    MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                End If

            End If
        End If

    End Sub

    Private Sub RS485BusConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RS485BusConfigurationToolStripMenuItem.Click

        RS485BusConfiguration()
    End Sub

    Private Sub RS485BusConfiguration()
        BusSettingsDialog.ShowDialog()

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' Opens or closes the alarm log that GetPITable writes flow alarm changes and totalizer
        ' limit hits to.
        OpenCloseAlarmLogFile()
    End Sub


    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        OpenPIdataLogFile()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        OpenTerminalWindow()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        SyncCurrent()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Same toggle as the single-device menu item. RunStopPIUpdateCurrent also sets this
        ' button's checked state.
        RunStopPIUpdateCurrent()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        RS485BusConfiguration()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ComPortSettings()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        MeterSettings()
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ExportConfigFile()
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ImportConfigurationFile()
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        EditConfiguration()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        CreateRS485DatabaseFile()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub ViewHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.Click
        Dim ex As Exception
        Try
            ' Opens the compiled help file from the application's startup folder. Any failure is
            ' shown as a message instead of being raised.
            Help.ShowHelp(Me, Application.StartupPath & "\PRIVORA-HELP.chm")

        Catch ex
            MsgBox(ex.Message)
        End Try
    End Sub


End Class
