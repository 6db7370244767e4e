Imports System.Threading
Imports System.IO.Ports
Imports System.Data.OleDb

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Receives the dialog values through UserInterfacePortSettings. They are applied only when the
    ''' dialog reports a change; otherwise ParameterChanged is cleared.
    ''' </summary>
    Private Sub SetPortParameters( _
        ByVal userPort As String, _
        ByVal userBitRate As Integer, _
        ByVal userHandshake As Handshake, _
        ByVal userInterfaceType As Boolean, _
        ByVal userTxRxMonitor As Boolean _
        )
        Try
            ' Set the port's settings.
            If ComPorts.comPortExists Then
                ' The transmit queue timer starts whenever a port exists, even if no setting
                ' changed.
                tmrTxQueue.Start()
                If MyPortSettingsDialog.ParameterChanged Then   'Some of the port parameters have changed
                    ' Port names are compared ignoring case, so "com3" and "COM3" count as the
                    ' same port.
                    If String.Compare(MyPortSettingsDialog.oldPortName, userPort, True) <> 0 Then
                        ' User's changing the port for communication.
                        Me.UserPort1.PreviousPort = Me.UserPort1.SelectedPort
                        ' SerialPort does not allow PortName to change while the port is open, so
                        ' it is closed first. The new port is not reopened here.
                        Me.UserPort1.CloseComPort(Me.UserPort1.SelectedPort)
                        Me.UserPort1.SelectedPort.PortName = userPort
                        Me.UserPort1.PortChanged = True
                    End If
                    Me.UserPort1.SelectedPort.BaudRate = userBitRate
                    Me.UserPort1.SelectedPort.Handshake = userHandshake
                    RS232 = Not userInterfaceType                              'if userInterfaceType = "0" means RS232; otherwise RS485
                    My.Settings.InterfaceType = userInterfaceType
                    ' Bus-wide menus and the device selector are enabled only in RS-485 mode.
                    If RS232 Then
                        SynchroniseAllToolStripMenuItem.Enabled = False
                        RunPIUpdateAllToolStripMenuItem.Enabled = False
                        RS485BusConfigurationToolStripMenuItem.Enabled = False
                        HWRS485AddressToolStripMenuItem.Enabled = False
                        GlobalCommandsToolStripMenuItem.Enabled = False
                        GasMixtureToolStripMenuItem.Enabled = False
                        ToolStripComboBox1.Enabled = False
                    Else
                        SynchroniseAllToolStripMenuItem.Enabled = True
                        RunPIUpdateAllToolStripMenuItem.Enabled = True
                        RS485BusConfigurationToolStripMenuItem.Enabled = True
                        HWRS485AddressToolStripMenuItem.Enabled = True
                        GlobalCommandsToolStripMenuItem.Enabled = True
                        GasMixtureToolStripMenuItem.Enabled = True
                        ToolStripComboBox1.Enabled = True
                    End If
                    grbTRmonitor.Visible = userTxRxMonitor             'If User selected to see Rx-Tx Queue Count
                    MyPortSettingsDialog.SavePortParameters()
                    SavePreferences()
                    Me.UserPort1.ParameterChanged = True
                Else
                    Me.UserPort1.ParameterChanged = False
                End If
            End If
        Catch excpt As System.InvalidOperationException
            ' On failure, ParameterChanged is still set True.
            Me.UserPort1.ParameterChanged = True
            DisplayException(ModuleName, excpt)
        Catch excpt As System.UnauthorizedAccessException
            Me.UserPort1.ParameterChanged = True
            DisplayException(ModuleName, excpt)
            ' Only an access failure closes the port.
            Me.UserPort1.CloseComPort(Me.UserPort1.SelectedPort)
        Catch excpt As System.IO.IOException
            Me.UserPort1.ParameterChanged = True
            DisplayException(ModuleName, excpt)
        End Try
    End Sub

    Private Sub TrimTextBoxContents()
        Dim scratchBox As New RichTextBox
        Dim len As Integer = maximumTextBoxLength \ 2
        ' Keeps about the newest half of maximumTextBoxLength characters. With 10000 and 12000
        ' characters held, the selection starts at 7001 with length 5000. Select rejects a
        ' negative start, so call this only when TextLength is at least len - 1.
        rtbMonitor.Select(rtbMonitor.TextLength - len + 1, len)
        ' Copying through a scratch RichTextBox keeps the formatting of the kept text.
        scratchBox.Rtf = rtbMonitor.SelectedRtf
        rtbMonitor.Clear()
        rtbMonitor.Rtf = scratchBox.Rtf
        scratchBox.Dispose()
        ' Puts the caret at the end so later text goes after the kept tail.
        rtbMonitor.SelectionStart = rtbMonitor.TextLength

    End Sub

    Private Sub UpdateStatusLabel(ByVal status As String)
        ToolStripStatusLabel4.Text = status
        StatusStrip1.Text = status
        ' Update repaints the strip at once, so the text shows even while the UI thread stays
        ' busy.
        Me.StatusStrip1.Update()

    End Sub

    Private Sub UsePreferencesToSelectParameters()
        ' Attempt to use the saved preferences to set the port parameters.
        MyPortSettingsDialog.SelectComPort(Me.UserPort1.SavedPortName)
        MyPortSettingsDialog.SelectBitRate(Me.UserPort1.SavedBitRate)
        ' The saved bit rate and handshake go to both the dialog and the port object, but the port
        ' name goes only to the dialog.
        Me.UserPort1.SelectedPort.BaudRate = Me.UserPort1.SavedBitRate
        MyPortSettingsDialog.SelectHandshaking(Me.UserPort1.SavedHandshake)
        Me.UserPort1.SelectedPort.Handshake = Me.UserPort1.SavedHandshake
        MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = savedOpenPortOnStartup
        MyPortSettingsDialog.chkMonitor.Checked = savedTxRxMonitor
        MyPortSettingsDialog.SelectInterfaceType(Me.UserPort1.SavedInterface)
        MyPortSettingsDialog.chkErrorRep.Checked = savedErrorRep
        MyPortSettingsDialog.numErrEventLimit.Value = savedNumOfErrors
        MyPortSettingsDialog.txtSampleInterval.Text = savedPVSampleInt
        MyPortSettingsDialog.txtLogSampleInterval.Text = savedLogSampleInt
        MyPortSettingsDialog.txtRxTimeOut.Text = savedRxTimeOut
        UpdatePI_Mask(savedPIlogMask)
    End Sub
    Private Sub UpdatePI_Mask(ByVal logMask As Integer)
        Dim iL As Byte
        Dim mask, found As Integer
        For iL = 0 To 15
            ' Bits 0 to 2 of logMask check CheckBox2 to CheckBox4, and other bits have no effect.
            ' A mask of 5 (binary 101) checks CheckBox2 and CheckBox4. Boxes are only ever checked
            ' here, never cleared.
            mask = (1 << iL)
            found = mask And logMask
            If found > 0 Then
                Select Case iL
                    Case 0
                        MyPortSettingsDialog.CheckBox2.Checked = True
                    Case 1
                        MyPortSettingsDialog.CheckBox3.Checked = True
                    Case 2
                        MyPortSettingsDialog.CheckBox4.Checked = True
                    Case 3
                End Select
            End If
        Next

    End Sub

    Private Sub MainForm_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Show makes the form visible before the start-up steps below run.
        Show()
        btnPILogControl.Visible = False
        btnPILogControl.Enabled = False
        GroupBox3.Visible = False
        lblAllPI_Valve.Visible = False
        ' Right padding equal to a scroll bar width leaves room for the vertical scroll bar beside
        ' the table.
        TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)
        PILogFileOpened = False             'initially Logging file NOT Opened
        PILogFileHeader = False             'initially Logging file does NOT have header
        PILogRecActive = False

        AlarmLogFileOpened = False

        ' UserPort1 and MyPortSettingsDialog must exist before SetInitialPortParameters and the
        ' port set-up below use them.
        UserPort1 = New ComPorts
        SyncCurrentActive = False
        SyncAllActive = False
        '===============================================================
        'This is ONLY a global variable which holds the dialog settings
        MyPortSettingsDialog = New PortSettingsDialog
        '==============================================================
        txtEvRegister.Visible = False                            'For debug purposes only
        lblDEventsList.Visible = False                           'Not active display for the Error Event List
        cmdResetDER.Visible = False                              'On-Demand DER Control

        tmrLookForPortChanges.Interval = 1000                   ' 1 seconds
        tmrLookForPortChanges.Stop()                            ' {start | stop}
        ' SetControlParameters replaces this interval when the user changes the time-out.
        tmrRxTimeOut.Interval = 2000                            ' 2 seconds Set Comm Port Rx Time OUT 3/16/11
        tmrRealTime.Interval = 1000                             ' 1 seconds
        tmrRealTime.Start()                                     ' {start | stop}
        tmrRxTimeOut.Stop()                                     ' Start after sending the command                    3/16/11
        tmrTxQueue.Interval = 100                               ' 100 Milliseconds                                   4/27/11
        TableExsist = False
        lblStanby.Text = ""
        lblStanby.Visible = False
        rtbMonitor.Visible = False
        ToolStripStatusLabel5.ForeColor = Color.Black           '                                                    3/20/11
        UserPort1.ReadyToTransmit = False                       '                                                    3/16/11
        CommErrorCounter = 0                                    '                                                    3/17/11
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter   '                                                    3/20/11
        ToolStripStatusLabel9.Text = DateTime.Now.ToString      '                                                    4/27/11
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        btnAlarmC.Visible = False
        btnTotalC.Visible = False

        MixtureActive = False                                                                              '         4/29/11
        RunProgramSetPointToolStripMenuItem.Enabled = False                                                '         4/29/11

        InitializeDisplayElements()

        SetInitialPortParameters()          'Set up the initial port parameters.

        CF_Export.EE_Export_Active = False
        If ComPorts.comPortExists Then
            'Read RS485 Bus Scan Table data from Data Base of Configured devices
            RS485BusTable = BusSettingsDialog.GetBusTable()
            If TableExsist Then                     'Add 12/11/13
                Dim primarykey() As DataColumn      'Add 1/23/14
                Dim row As DataRow
                primarykey = RS485BusTable.PrimaryKey ' Add 1/23/14
                Dim NumbRows As Integer = RS485BusTable.Rows.Count 'Total number of devices ' Add 1/23/14
                Dim activeDevices As Integer = 0
                Dim totalDevices As Integer = 0
                BusSettingsDialog.ActiveDeviceNumber = 0
                ' Row position, not Address, is the device index, so the table must not have more
                ' rows than allGiDevices has slots. Inactive rows keep their slot but get no
                ' address.
                For Each row In RS485BusTable.Rows
                    If row.Item("Active").ToString = "0" Then
                        ComPorts.allGiDevices(totalDevices).PresentOnBus = False
                    Else
                        activeDevices += 1
                        BusSettingsDialog.ActiveDeviceNumber += 1
                        ComPorts.allGiDevices(totalDevices).PresentOnBus = True
                        ComPorts.allGiDevices(totalDevices).RS485Address = row.Item("Address").ToString
                    End If
                    totalDevices += 1
                Next
                ' Shows total rows over active rows. With 5 rows and 3 active, it reads "Total
                ' Devices: 5/3".
                ToolStripStatusLabel8.Text = "Total Devices: " & NumbRows & "/" & activeDevices
                DisplayDeviceAddresses()
                ' With nothing selected, SelectedIndex is -1 and this shows "Current Device: 0".
                ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1 'index starts from zero
            Else
                ToolStripStatusLabel8.Text = "Total Devices: " & 1 & "/" & 0
                ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1
            End If
            ' This needs a selected entry in cmbPort, because SelectedIndex -1 is out of range for
            ' the array.
            UserPort1.SelectedPort.PortName = ComPorts.myPortNames(MyPortSettingsDialog.cmbPort.SelectedIndex)
            tqLabelBackColor = ToolStripStatus_TQ.BackColor
            If MyPortSettingsDialog.chkOpenComPortOnStartup.Checked Then
                UserPort1.PortOpen = UserPort1.OpenComPort()
                ' ReadyToTransmit is set True even if the open failed.
                UserPort1.ReadyToTransmit = True      'Initial condition for the comm. port
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            Else
                DisplayCurrentSettings()
            End If
            tmrTxQueue.Start()
            'customized options
            If MyPortSettingsDialog.chkMonitor.Checked Then
                grbTRmonitor.Visible = True          'Add 9/3/10
            Else
                grbTRmonitor.Visible = False          'Add 9/3/10
            End If

        End If

        'Create a new delegate for user defined Event Handler
        AddHandler ComPorts.UserInterfaceData, AddressOf AccessFormMarshal
        ' These shared events are wired only at the end of Load, so nothing raised earlier in Load
        ' reaches these handlers.
        AddHandler PortSettingsDialog.UserInterfaceData, AddressOf AccessFormMarshal
        AddHandler PortSettingsDialog.UserInterfacePortSettings, AddressOf SetPortParameters
        AddHandler PortSettingsDialog.UserInterfaceControlSettings, AddressOf SetControlParameters
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If PIlogStream IsNot Nothing Then
            ' The writer is closed before its stream so buffered lines are written out first.
            PIsw.Close()                          'close the streamwriter object
            PIlogStream.Close()                   'close the stream
        End If
        'Close the Alarm log file
        If AlarmLogStream IsNot Nothing Then
            ALsw.Close()                          'close the streamwriter object
            AlarmLogStream.Close()                'close the stream
            mnuFile_Read.Text = "Open Alarm Log File"
            AlarmLogFileOpened = False
            AlarmLogFileName = ""
        End If
        ' The port is closed before the preferences are saved. The Exit menu also reaches this
        ' handler through Me.Close.
        UserPort1.CloseComPort(Me.UserPort1.SelectedPort)
        SavePreferences()       'Save the current settings to the preferences file.
    End Sub

    ' When we extract data from the rs232 input string we 
    '   will remove the line feeds and carriage returns, 
    '   so the program will also have to insert the carriage return.
    '   When the user presses the enter key, a carriage return alone is 
    '   returned to the object.  In that case we want to send a 
    '   carriage return line feed.
    Private Sub rtbMonitor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbMonitor.TextChanged
        ' Runs on every text change, including changes made by code such as TrimTextBoxContents.
        ProcessTextboxInput()
    End Sub

    ' Set by rtbMonitor_KeyPress when the user types a character other than Backspace.
    Private userKeyPending As Boolean

    ''' <summary>
    ''' Sends what the user typed in the terminal since the last change. Text appended or
    ''' trimmed by code, and deletions (Backspace is sent by rtbMonitor_KeyPress), only move
    ''' userInputIndex to the end.
    ''' </summary>
    Private Sub ProcessTextboxInput()
        Dim typed As String = ""
        If userKeyPending AndAlso rtbMonitor.TextLength > userInputIndex Then
            typed = rtbMonitor.Text.Substring(userInputIndex)
        End If
        userKeyPending = False
        userInputIndex = rtbMonitor.TextLength
        If typed.Length > 0 Then UserPort1.WriteToComPort(typed.Replace(vbLf, vbCrLf))
    End Sub

    ' ***************************************************************************************
    '   LookForPortChanges
    '       Runs periodically to check if any com ports are available.  
    '       Displays the available com ports (if selected by the user) when  the list of 
    '   available comports changes.
    Private Sub tmrLookForPortChanges_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLookForPortChanges.Tick
        ' Look for available com ports.
        ComPorts.FindComPorts()
        ' The timer stops itself once any port is found. SetPortParameters applies the saved
        ' values only if the dialog reports a change, and ParameterChanged is forced True
        ' afterwards.
        If ComPorts.comPortExists Then
            ' Stop trying to look for ports   3-20-11
            Me.tmrLookForPortChanges.Stop()
            ' Display a message on the status label and in the monitor window (if it's displayed).
            DisplayStatus("COM port(s) found.", Color.Black)
            ' If the Port Settings dialog is displayed, update the available com ports. 
            MyPortSettingsDialog.DisplayComPorts()
            ' Attempt to use the saved preferences to set the port parameters.
            MyPortSettingsDialog.SelectComPort(Me.UserPort1.SavedPortName)
            MyPortSettingsDialog.SelectBitRate(Me.UserPort1.SavedBitRate)
            MyPortSettingsDialog.SelectHandshaking(Me.UserPort1.SavedHandshake)
            SetPortParameters(UserPort1.SavedPortName, _
            UserPort1.SavedBitRate, _
            UserPort1.SavedHandshake, _
            UserPort1.SavedInterface, _
            UserPort1.SavedTxRxMonitor)
            DisplayCurrentSettings()
            Me.UserPort1.ParameterChanged = True
        End If

    End Sub
    '
    ' ***************************************************************************************

    ' ***************************************************************************************
    '
    '   When using the USB bus all messages are received through serial port terminated by
    '   CR followed by LF.
    '   MakeData removes the CR, LF, ">" from the receive string.
    '
    Private Sub MakeData(ByVal Data As String)
        Dim nPos As Integer
        Dim nDataLen As Integer
        Dim ch As Char
        Dim nAsc As Integer
        Dim sPrompt As String
        sPrompt = ">"
        ' blFlagCR is reset on every call, so only a CR in the current chunk completes the
        ' message.
        blFlagCR = False
        If RS232 Then
            Do
                nPos = InStr(Data, sPrompt)
                If nPos > 0 Then Data = Microsoft.VisualBasic.Left(Data, nPos - 1) & _
                    Mid(Data, nPos + 1)
            Loop While nPos
        End If
        Do
            nPos = InStr(Data, Chr(10))
            If nPos Then Data = Microsoft.VisualBasic.Left(Data, nPos - 1) & _
                Mid(Data, nPos + 1)
        Loop While nPos

        Do
            nPos = InStr(Data, Chr(13))
            If nPos Then
                Data = Microsoft.VisualBasic.Left(Data, nPos - 1) & _
                Mid(Data, nPos + 1)
                blFlagCR = True             ' Set Flag that a full message has been received      3/16/11
                tmrRxTimeOut.Stop()         ' Stop counting controller response time              3/17/11
                AccessForm("DisplayStatus", "", Color.Black)    ' Clear Status     3/18/11
                CommErrorCounter = 0                            ' Clear Error Counter                3/17/11
                ToolStripStatusLabel5.ForeColor = Color.Black     ' to Black                         3/20/11
                ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
            End If

        Loop While nPos
        nDataLen = Len(Data)
        ' From the end, so removing a character shifts only what has been checked already.
        For nPos = nDataLen To 1 Step -1
            ch = Mid$(Data, nPos, 1)
            nAsc = Asc(ch)
            If nAsc > 126 Or nAsc < 32 Then
                If nPos Then
                    Data = Microsoft.VisualBasic.Left(Data, nPos - 1) & _
                        Mid(Data, nPos + 1)
                End If
            End If
        Next
        ' A reply can arrive in several chunks, so text gathers in strRxMessage across calls and is
        ' handed on only when a chunk carries a CR. Every CR is stripped first, so any text after
        ' a CR in the same chunk joins this message: "OK\rAB" gives "OKAB".
        strRxMessage = strRxMessage & Data
        If blFlagCR Then
            UserPort1.RxString = strRxMessage
            ' ProcessRxMessage runs only while ReadyToTransmit is False, which means a command is
            ' still waiting for this reply. A line that arrives with nothing outstanding is only
            ' shown in lblRs.
            If Not UserPort1.ReadyToTransmit Then       '                            3-20-11
                UserPort1.ProcessRxMessage(strRxMessage)
            End If
            UserPort1.ReadyToTransmit = True            'ready to execute the next comm. line
            lblRs.Text = strRxMessage
            ToolStripStatus_TQ.BackColor = tqLabelBackColor
            Debug.Print("Filtered - " & strRxMessage)
            strRxMessage = ""                               ' Empty the received string   '3/20/11
        End If

    End Sub
    ' ***************************************************************************************
    Private Sub tmrRxTimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRxTimeOut.Tick

        Dim msgRxTimeOut As String = "Slave Responce Time Out!" & vbCrLf & _
                "Do you want to continue?"
        Dim answer As MsgBoxResult
        Dim Style As MsgBoxStyle = MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        Dim Title As String = "Communication Error"
        Dim outStr As String
        ' Time-Out has elapsed no response from RS. Display the message and continue
        If RunAllPIupdateActive Then
            If AllDevSynchronized Then
                Try
                    outStr = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress
                    ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter += 1     'Increment Device No. ResponceTimeOuts
                    DisplayStatus(outStr, Color.Red)
                    ' A device that times out the first or second time is passed over for the next
                    ' one. Its third time-out sets ActuallyOnBus False and drops it from polling.
                    If ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter < 3 Then    '3/17/11
                        ' This is a round robin over AllPIDevIndexes. With TotalPIDev = 4, AllDev
                        ' goes 0, 1, 2, 3, 0.
                        If AllDev < (TotalPIDev - 1) Then
                            AllDev += 1
                        Else
                            AllDev = 0 'Otherwise reset the device index
                        End If
                        CurDevInd = AllPIDevIndexes(AllDev)
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                    Else                         'Remove the faulted Device form the available devices 3/25/11
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        'Clear Device Indexes Table  'Add 1/22/14
                        For indI As Integer = 0 To 63
                            ' The index table has 64 slots, and -1 marks a slot with no device.
                            AllPIDevIndexes(indI) = -1
                        Next indI
                        'Check Total number of devices ActuallyOnBus 'Add 1/22/14
                        NumOfControllers = 0          'Add 1/16/14
                        TotalPIDev = 0
                        Dim indx As Integer = 0
                        ' Only devices that are both configured (PresentOnBus) and still answering
                        ' (ActuallyOnBus) are kept. They are packed from slot 0 in ascending
                        ' device order.
                        For devInd As Integer = 0 To 63
                            If ComPorts.allGiDevices(devInd).PresentOnBus Then
                                If ComPorts.allPiDevices(devInd).ActuallyOnBus Then
                                    AllPIDevIndexes(indx) = devInd
                                    indx += 1
                                    LastPIIndex = devInd
                                    TotalPIDev += 1
                                End If
                            End If
                        Next
                        InitializeTableLayout()     'Add 6/17/12
                        AllDev = 0
                        ' If no devices are left, CurDevInd keeps its previous value, and the
                        ' range check below guards the array access.
                        If TotalPIDev > 0 Then
                            CurDevInd = AllPIDevIndexes(AllDev)
                        End If
                        If CurDevInd >= 0 And CurDevInd < 64 Then
                            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                        End If
                    End If
                    ' Polling resumes only while at least one device remains.
                    If TotalPIDev > 0 Then
                        tmrAllPIRead.Start()
                    End If
                Catch ex As Exception
                    DisplayException(ModuleName, ex)
                End Try
            Else
                DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Color.Red)
                If CommErrorCounter >= savedNumOfErrors Then           'Add 5/26/11
                    tmrSincAll.Start()
                End If
            End If
        Else
            DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Color.Red)
        End If
        ' The counter is raised only after the branches above. The threshold check in the sync
        ' branch therefore sees the count from before this time-out.
        CommErrorCounter += 1
        If CommErrorCounter > 0 Then           '                3/10/11
            ToolStripStatusLabel5.ForeColor = Color.Red
        End If
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        ' The timer is stopped here, so it ticks only once for each start.
        tmrRxTimeOut.Stop()
        '                    Add 5/26/11
        If CommErrorCounter >= savedNumOfErrors Then
            If SyncAllActive Then        ' Time-Out has elapsed (Add 5/26/11) 
                msgRxTimeOut = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress & vbCrLf & _
                "Do you want to continue All Devices Synchronization?"
                ' A full progress bar means the sync pass has reached its last step. The saved
                ' current device is then restored, whatever the answer below.
                If ProgressBar1.Value > (ProgressBar1.Maximum - 1) Then
                    SyncAllActive = False
                    CurDevInd = CurDevIndexTmp
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                End If
                If savedErrorRep Then                           'Add 11/24/13
                    ' The box is modal, but the other form timers, such as tmrTxQueue, keep
                    ' ticking while it is open.
                    answer = MsgBox(msgRxTimeOut, Style, Title)
                    If answer = MsgBoxResult.Yes Then
                        ' Yes empties the transmit queue and restarts the all-device sync from its
                        ' timer.
                        ComPorts.TxQueueTailIndex = 0
                        UserPort1.ReadyToTransmit = True
                        tmrSincAll.Start()
                    Else
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False     'Set Device status offline
                        SyncAllActive = False
                        CurDevInd = CurDevIndexTmp
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                        lblStanby.Text = ""
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        lblStanby.Visible = False
                        ProgressBar1.Visible = False
                        If RunAllPIupdateActive Then
                            RunStopPIUpdateAll()
                        End If
                        UserPort1.ReadyToTransmit = True
                    End If
                Else
                    ' With savedErrorRep off, nobody is asked. The sync ends as it does on No,
                    ' except that the device is not marked offline.
                    SyncAllActive = False
                    CurDevInd = CurDevIndexTmp
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                    lblStanby.Text = ""
                    MenuStrip1.Enabled = True
                    ToolStrip1.Enabled = True
                    lblStanby.Visible = False
                    ProgressBar1.Visible = False
                    If RunAllPIupdateActive Then
                        RunStopPIUpdateAll()
                    End If
                    UserPort1.ReadyToTransmit = True
                End If
            Else
                If SyncCurrentActive Then
                    msgRxTimeOut = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress & vbCrLf & _
                    "Do you want to continue Device Synchronization?"
                    If savedErrorRep Then                 'Add 11/24/13
                        answer = MsgBox(msgRxTimeOut, Style, Title)
                        If answer = MsgBoxResult.Yes Then
                            UserPort1.ReadyToTransmit = True
                        Else
                            SyncCurrentActive = False
                            ComPorts.TxQueueTailIndex = 0
                            ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                            MenuStrip1.Enabled = True
                            ToolStrip1.Enabled = True
                            ProgressBar1.Visible = False
                            If RunPIupdateActive Then
                                RunStopPIUpdateCurrent()
                            End If
                            UserPort1.ReadyToTransmit = True
                        End If
                    Else
                        ' Without a prompt, the current-device sync ends exactly as it does on No,
                        ' including marking the device offline.
                        SyncCurrentActive = False
                        ComPorts.TxQueueTailIndex = 0
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        ProgressBar1.Visible = False
                        If RunPIupdateActive Then
                            RunStopPIUpdateCurrent()
                        End If
                        UserPort1.ReadyToTransmit = True
                    End If
                Else
                    UserPort1.ReadyToTransmit = True
                End If
            End If
            ToolStripStatusLabel5.ForeColor = Color.Black           '                                                       3/20/11
            CommErrorCounter = 0
            ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        Else
            ' Below the threshold, only the transmitter is freed, so the queue moves on to its
            ' next command.
            UserPort1.ReadyToTransmit = True
        End If

    End Sub
    ' ***************************************************************************************

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        UserPort1.CloseComPort(UserPort1.SelectedPort)
        SavePreferences()       'Save the current settings to the preferences file.
        If PIlogStream IsNot Nothing Then
            PIsw.Close()                  'close the streamwriter object
            PIlogStream.Close()           'close the stream
        End If
        ' Me.Close raises FormClosing, which closes the logs and the port and saves the
        ' preferences a second time.
        Me.Close()
    End Sub

    Private Sub mnuCommands_OpenOrClosePort1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommands_OpenOrClosePort1.Click
        ' Show the appropriate text in the menu and try to open the comm. port if the user selected the open port option.
        If mnuCommands_OpenOrClosePort1.Text Is ButtonTextOpenPort Then       ' IF
            UserPort1.OpenComPort()                                            'Open COM Port
            ' The result of OpenComPort is not used; IsOpen decides the menu text.
            If UserPort1.SelectedPort.IsOpen Then                              'If COM Port is Open Update "Button" Caption
                mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort       'Change Open Port to Close
            End If
        Else 'Close The Port
            UserPort1.CloseComPort(UserPort1.SelectedPort)                    'Close COM Port
            If UserPort1.SelectedPort.IsOpen = False Then                     'If COM Port Closed Update "Button" Caption
                mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort        'Change Close Port to Open
                mnu_Commands_OpenTerminal.Text = "Open Terminal"              'Close Terminal
                rtbMonitor.Visible = False
            End If
        End If

    End Sub

    Private Sub mnuProperties_PortSettings1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties_PortSettings1.Click
        ComPortSettings()
    End Sub

    ''' <summary>
    ''' The dialog is filled from the live port settings, not from the saved preferences, before it
    ''' is shown modally.
    ''' </summary>
    Private Sub ComPortSettings()
        ' Show the current port options in the dialog.
        MyPortSettingsDialog.DisplayComPorts()
        MyPortSettingsDialog.SelectComPort(Me.UserPort1.SelectedPort.PortName)
        MyPortSettingsDialog.SelectBitRate(Me.UserPort1.SelectedPort.BaudRate)
        MyPortSettingsDialog.SelectHandshaking(Me.UserPort1.SelectedPort.Handshake)
        ' Indicate that no parameters have yet been changed.
        Me.UserPort1.ParameterChanged = False
        ' Display the dialog.
        MyPortSettingsDialog.ShowDialog()
    End Sub

    Private Sub SetControlParameters( _
        ByVal userErrorRep As Boolean, _
        ByVal userNumOfErrors As Integer, _
        ByVal userPVSampleInt As Integer, _
        ByVal userLogSampleInt As Integer, _
        ByVal userRxTimeOut As Integer, _
        ByVal userPIlogMask As Integer _
        )
        ' Set the controls parameters.
        If MyPortSettingsDialog.ControlParameterChanged() = True Then
            'Some of the control parameters have changed
            savedErrorRep = userErrorRep                 'Checkbox  Suppress the Error repetitions
            savedNumOfErrors = userNumOfErrors             'Number of Errors before Action is taken
            savedPVSampleInt = userPVSampleInt             'PV logging interval
            savedLogSampleInt = userLogSampleInt           'Log File Refresh Interval
            ' The interval is in milliseconds and must be at least 1, or the timer throws
            ' ArgumentOutOfRangeException.
            tmrRxTimeOut.Interval = userRxTimeOut          'Rs232/Rs4XX Time-Out Interval: CU Slave response is not expected Time-OUT
            savedPIlogMask = userPIlogMask
            MyPortSettingsDialog.SaveControlParameters()   'Save Control Panel Paremeters into Pref File
        End If

    End Sub

    Private Sub mnu_Commands_OpenTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Commands_OpenTerminal.Click
        OpenTerminalWindow()
    End Sub
    Private Sub OpenTerminalWindow()
        ' Toggle the text on the comm. port terminal & the visibility of the terminal window.
        If rtbMonitor.Visible Then
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
            rtbMonitor.Visible = False
            ToolStripButton2.Checked = False

        Else
            mnu_Commands_OpenTerminal.Text = "Close Terminal"
            rtbMonitor.Visible = True
            rtbMonitor.Focus()
            ToolStripButton2.Checked = True
        End If

    End Sub

    Private Sub tmrRealTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRealTime.Tick
        ToolStripStatusLabel9.Text = DateTime.Now.ToString
    End Sub
    Private Sub tmrTxQueue_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTxQueue.Tick
        ' Runs every 100 ms. TQ shows the tail index of the transmit queue.
        UserPort1.ProcessTxQueue()
        ToolStripStatus_TQ.Text = "TQ:" & ComPorts.TxQueueTailIndex                   '3-20-11
    End Sub

    '*********************************************************************************************
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'Add to make bus connection table as a database SQLite
        CreateRS485DatabaseFile()

    End Sub
    '*********************************************************************************************

End Class
