' Pushes a stored configuration to every device on an RS-485 bus and then reads the flagged
' devices in a loop, all from the main form. SyncAllActiveDev queues the commands for slot 0, and
' tmrSincAll_Tick then moves CurDevInd one slot at a time up to LastIndex. After the last slot it
' restores the saved current device and either starts the polling loop or opens the Mixture
' dialog. In the polling loop, tmrAllPIRead queues read commands, GetAllPITable turns the readings
' into a table, screen labels and alarm-log lines, and tmrAllPIRecord appends the masked values to
' the PI log. Set points typed into the grid are queued as "s," commands by the key-press
' handlers, and every part shares form-wide state such as CurDevInd, strCurrentAddress,
' AllPIDevIndexes and TotalPIDev.
Imports System.IO
Imports System
Imports System.IO.Ports
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Try
            ' The help file is looked up beside the executable, and any failure to open it is
            ' reported in a message box rather than raised.
            Help.ShowHelp(Me, Application.StartupPath + "\PRIVORA-HELP.chm")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub DataLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataLogToolStripMenuItem.Click
        ' The result of OpenComPort becomes PortOpen, and ReadyToTransmit is set to True whether
        ' or not the open succeeded; the status displays are refreshed before the modal dialog
        ' opens.
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        DL_FromFile.ShowDialog()
    End Sub

    Private Sub EventLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventLogToolStripMenuItem.Click
        ' Unlike the data-log item, this one shows its dialog without first opening the port.
        EL_FromFile.ShowDialog()
    End Sub
    Private Sub SynchroniseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchroniseAllToolStripMenuItem.Click
        SyncAllActiveDev()
    End Sub
    ''' <summary>
    ''' Starts a synchronise pass over the 64 device slots. Only slot 0 is handled here; each later
    ''' slot is handled by one tmrSincAll_Tick, so CurDevInd, LastIndex and CurDevIndexTmp must stay
    ''' untouched by other code until the pass ends.
    ''' </summary>
    Private Sub SyncAllActiveDev()
        Dim indwk As Integer
        Dim numofdev As Integer = 0
        LastIndex = 0
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Clears every slot's ActuallyOnBus flag and error counter, and records the count of
        ' present devices and the highest present index. For example, with devices present in
        ' slots 2, 5 and 9, numofdev is 3 and LastIndex is 9.
        For indwk = 0 To 63
            allPiDevices(indwk).ActuallyOnBus = False
            allPiDevices(indwk).AllPIErrorCounter = 0
            If allGiDevices(indwk).PresentOnBus Then
                LastIndex = indwk
                numofdev += 1
            End If
        Next
        ' With no present device nothing further happens: the menus stay enabled and no timer is
        ' started.
        If numofdev > 0 Then
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' The bar allows 17 steps per device plus one; for 3 devices the range is 1 to 52.
            ProgressBar1.Maximum = 17 * numofdev + 1
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            lblStanby.Text = "Synchronizing Devices on RS-485 Bus. Please Standby… "
            lblStanby.Visible = True
            ' The menus stay disabled until tmrSincAll_Tick passes LastIndex, so that no other
            ' command can be mixed into the queued sequence.
            MenuStrip1.Enabled = False
            ToolStrip1.Enabled = False
            SyncAllActive = True
            ' The user's current device is saved here and restored at the end of the pass. The
            ' walk always begins at slot 0, not at the first present slot.
            CurDevIndexTmp = CurDevInd
            CurDevInd = 0
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
            ' The order is: read two memory registers, write the gas table, mode, valve, alarm,
            ' relay outputs, totalizer, K-factor, units and set point, then "e", then read
            ' registers 100, 104 and 105 and request "t,r". tmrSincAll_Tick repeats this same
            ' sequence for each later slot.
            If allGiDevices(CurDevInd).PresentOnBus Then
                SendComandToTxQueue("mr,1")
                SendComandToTxQueue("mr,2")
                SendComandToTxQueue("g," + allGiDevices(CurDevInd).GasTableNumber)
                SendComandToTxQueue("m," + allGiDevices(CurDevInd).SetRefMode)
                SendComandToTxQueue("v," + allGiDevices(CurDevInd).ValveMode)
                ' Mode "D" sends only the disable command; any other mode sends the high limit and
                ' then the low limit, each formatted with one to two decimals, so 5 becomes "5.0"
                ' and 12.345 becomes "12.35".
                If allGiDevices(CurDevInd).FlowAlarmMode = "D" Then
                    SendComandToTxQueue("a,d")
                Else
                    SendComandToTxQueue("a,h," + Format(allGiDevices(CurDevInd).HighFlowAlarmLimit, "##0.0#"))
                    SendComandToTxQueue("a,l," + Format(allGiDevices(CurDevInd).LowFlowAlarmLimit, "##0.0#"))
                End If
                SendComandToTxQueue("r,1," + allGiDevices(CurDevInd).DigOptOut1)
                SendComandToTxQueue("r,2," + allGiDevices(CurDevInd).DigOptOut2)
                SetTotalizerParameters()
                If allGiDevices(CurDevInd).KfactorMode = "D" Then
                    SendComandToTxQueue("k,d")
                ElseIf allGiDevices(CurDevInd).KfactorMode = "I" Then
                    SendComandToTxQueue("k,i," + allGiDevices(CurDevInd).KFInternalIndex)
                Else
                    SendComandToTxQueue("k,e," + allGiDevices(CurDevInd).KFUserDefindVal)
                End If
                ' Only the user-defined unit "UD" carries its K-factor and time base as extra
                ' fields; other units send just the unit code.
                If allGiDevices(CurDevInd).VolFlowUnits = "UD" Then
                    SendComandToTxQueue("u," + allGiDevices(CurDevInd).VolFlowUnits + "," + allGiDevices(CurDevInd).UDUnitKfactor + "," + allGiDevices(CurDevInd).UDUnitTimeBase)
                Else
                    SendComandToTxQueue("u," + allGiDevices(CurDevInd).VolFlowUnits)
                End If
                SendComandToTxQueue("s," + allGiDevices(CurDevInd).SavedSetPoint)
                SendComandToTxQueue("e")
                SendComandToTxQueue("mr,100")
                SendComandToTxQueue("mr,104")
                SendComandToTxQueue("mr,105")
                SendComandToTxQueue("t,r")
            Else
                ' An absent slot 0 is skipped by starting the timer, whose tick moves on to slot
                ' 1.
                tmrSincAll.Start()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the next slot of a synchronise pass. The timer is stopped first so that a slow queue
    ''' of commands cannot make the tick run again before this slot is finished.
    ''' </summary>
    Private Sub tmrSincAll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSincAll.Tick
        Dim strTotal1UnitsAllPI As String
        Dim indwk As Integer

        strTotal1UnitsAllPI = ""
        tmrSincAll.Stop()
        CurDevInd = CurDevInd + 1
        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        ' While CurDevInd is at most LastIndex, a present slot gets the full command sequence and
        ' an absent slot restarts the timer at once. Past LastIndex, the pass ends.
        If CurDevInd <= LastIndex Then
            If allGiDevices(CurDevInd).PresentOnBus Then
                SendComandToTxQueue("mr,1")
                SendComandToTxQueue("mr,2")
                SendComandToTxQueue("g," + allGiDevices(CurDevInd).GasTableNumber) 'set  gas table number which unit will be working with
                SendComandToTxQueue("m," + allGiDevices(CurDevInd).SetRefMode)
                SendComandToTxQueue("v," + allGiDevices(CurDevInd).ValveMode)
                If allGiDevices(CurDevInd).FlowAlarmMode = "D" Then
                    SendComandToTxQueue("a,d")
                Else
                    SendComandToTxQueue("a,h," + Format(allGiDevices(CurDevInd).HighFlowAlarmLimit, "##0.0#"))
                    SendComandToTxQueue("a,l," + Format(allGiDevices(CurDevInd).LowFlowAlarmLimit, "##0.0#"))
                End If
                SendComandToTxQueue("r,1," + allGiDevices(CurDevInd).DigOptOut1)
                SendComandToTxQueue("r,2," + allGiDevices(CurDevInd).DigOptOut2)
                SetTotalizerParameters()
                If allGiDevices(CurDevInd).KfactorMode = "D" Then
                    SendComandToTxQueue("k,d")
                ElseIf allGiDevices(CurDevInd).KfactorMode = "I" Then
                    SendComandToTxQueue("k,i," + allGiDevices(CurDevInd).KFInternalIndex)
                Else
                    SendComandToTxQueue("k,e," + allGiDevices(CurDevInd).KFUserDefindVal)
                End If
                If allGiDevices(CurDevInd).VolFlowUnits = "UD" Then
                    SendComandToTxQueue("u," + allGiDevices(CurDevInd).VolFlowUnits + "," + allGiDevices(CurDevInd).UDUnitKfactor + "," + allGiDevices(CurDevInd).UDUnitTimeBase)
                Else
                    SendComandToTxQueue("u," + allGiDevices(CurDevInd).VolFlowUnits)
                End If
                SendComandToTxQueue("s," + allGiDevices(CurDevInd).SavedSetPoint)
                SendComandToTxQueue("e")
                SendComandToTxQueue("mr,100") 'valve position
                SendComandToTxQueue("mr,104") 'open loop
                SendComandToTxQueue("mr,105") 'closed loop
                SendComandToTxQueue("t,r")
            Else
                tmrSincAll.Start()
            End If

        Else
            ' Ending the pass clears SyncAllActive, restores the device that was current before
            ' the sync, and re-enables the menus and toolbar.
            SyncAllActive = False

            CurDevInd = CurDevIndexTmp
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
            lblStanby.Text = ""
            MenuStrip1.Enabled = True
            ToolStrip1.Enabled = True
            lblStanby.Visible = False
            ProgressBar1.Visible = False
            ' Builds the compact list of devices to poll. A slot qualifies only if it is present
            ' and has had ActuallyOnBus set again since the pass cleared it. With present slots 2,
            ' 5 and 9 and flags set on 2 and 9, AllPIDevIndexes starts 2, 9, TotalPIDev is 2 and
            ' LastPIIndex is 9.
            If RunAllPIupdateActive Then
                NumOfControllers = 0
                TotalPIDev = 0
                Dim j As Integer = 0
                For indwk = 0 To 63
                    If allGiDevices(indwk).PresentOnBus = True Then
                        If allPiDevices(indwk).ActuallyOnBus = True Then
                            AllPIDevIndexes(j) = indwk
                            j = j + 1
                            NumOfControllers += 1
                            LastPIIndex = indwk
                            TotalPIDev += 1
                        End If
                    End If
                Next indwk
                GroupBox3.Visible = True
                InitializeTableLayout()

                ' The log header is written at most once per file, and only when logging is
                ' enabled in the port-settings dialog. PILogFileHeader is set even when the stream
                ' is missing or no value bit is set, so no header is tried again for that file.
                If PILogFileOpened Then
                    If MyPortSettingsDialog.CheckBox1.Checked Then
                        If Not PILogFileHeader Then
                            If Not PIlogStream Is Nothing Then
                                Dim posVal As Integer

                                Dim checkBitVal As Integer
                                Dim totalRecPVs As Integer = 0
                                Dim tmpstrH As String = "Device ID:   " & vbTab & vbTab
                                Dim tmpstrH1 As String = "Date and Time" & vbTab & vbTab
                                Dim tmpstrH2 As String = "             " & vbTab & vbTab
                                Dim tmpstrH3 As String = "---------"
                                ' Bits 0, 1 and 2 of savedPIlogMask select flow rate, totalizer
                                ' and flow alarm. For mask 5, bits 0 and 2 are set, so totalRecPVs
                                ' is 2. TotalRecPVNumber keeps this count for the tab layout in
                                ' tmrAllPIRecord_Tick.
                                For i2 As Integer = 0 To 2
                                    checkBitVal = (CInt(2 ^ i2)) And savedPIlogMask
                                    If checkBitVal > 0 Then
                                        totalRecPVs += 1
                                    End If
                                Next
                                TotalRecPVNumber = totalRecPVs
                                ' Each device adds a name cell to the first line and, for each
                                ' selected value, a column title to the second line and a unit to
                                ' the third. The extra tabs depend on totalRecPVs and are meant to
                                ' keep the three lines in the same columns.
                                For indw As Integer = 0 To TotalPIDev - 1
                                    If indw > 0 Then
                                        tmpstrH = tmpstrH & vbTab
                                    End If
                                    tmpstrH = tmpstrH & "Device# " & (AllPIDevIndexes(indw) + 1).ToString & "  " & myDeviceName(AllPIDevIndexes(indw))
                                    If totalRecPVs = 1 Then
                                    ElseIf totalRecPVs = 2 Then
                                        tmpstrH = tmpstrH & vbTab
                                    Else
                                        tmpstrH = tmpstrH & vbTab & vbTab & vbTab
                                    End If
                                    ' The unit text for the totalizer is worked out once per
                                    ' device; it is used only by the bit 1 column.
                                    strTotal1UnitsAllPI = GetTotalUnitsAllPI(AllPIDevIndexes(indw))
                                    For i2 As Integer = 0 To 2
                                        checkBitVal = (CInt(2 ^ i2)) And savedPIlogMask
                                        If checkBitVal > 0 Then
                                            Select Case i2
                                                Case 0
                                                    If indw > 0 Then
                                                        If totalRecPVs = 1 Then
                                                            tmpstrH1 = tmpstrH1 & vbTab & vbTab
                                                            tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                        Else
                                                            If totalRecPVs = 2 Then
                                                                tmpstrH1 = tmpstrH1 & vbTab
                                                                tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                            Else
                                                                tmpstrH1 = tmpstrH1 & vbTab
                                                                tmpstrH2 = tmpstrH2 & vbTab
                                                            End If

                                                        End If
                                                    End If

                                                    tmpstrH1 = tmpstrH1 & "Flow Rate  "
                                                    tmpstrH2 = tmpstrH2 & allGiDevices(AllPIDevIndexes(indw)).VolFlowUnits
                                                Case 1
                                                    If indw > 0 Then
                                                        If totalRecPVs > 0 Then
                                                            If totalRecPVs = 1 Then
                                                                tmpstrH1 = tmpstrH1 & vbTab & vbTab
                                                                tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                            Else
                                                                If totalRecPVs = 2 Then
                                                                    tmpstrH1 = tmpstrH1 & vbTab
                                                                    tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                                Else
                                                                    tmpstrH1 = tmpstrH1 & vbTab
                                                                    tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                                End If

                                                            End If
                                                        End If
                                                    Else
                                                        tmpstrH1 = tmpstrH1 & vbTab
                                                        tmpstrH2 = tmpstrH2 & vbTab & vbTab
                                                    End If
                                                    tmpstrH2 = tmpstrH2 & strTotal1UnitsAllPI
                                                    tmpstrH1 = tmpstrH1 & "Totalizer"

                                                Case 2
                                                    If totalRecPVs > 0 Then
                                                        tmpstrH1 = tmpstrH1 & vbTab
                                                        tmpstrH2 = tmpstrH2 & vbTab
                                                    End If
                                                    ' The flow-alarm column adds no unit, only the tab
                                                    ' that keeps the units line aligned.
                                                    tmpstrH1 = tmpstrH1 & "Flow Alarm"
                                            End Select
                                        End If
                                    Next
                                Next

                                ' The loop runs from 0 to posVal, so it adds one more dash than
                                ' the length of the device line. A 40-character device line gives
                                ' 9 + 41 = 50 dashes.
                                posVal = Len(tmpstrH)
                                For ind3 As Integer = 0 To posVal
                                    tmpstrH3 = tmpstrH3 & "-"
                                Next
                                ' The header lines plus a blank line are written only when at
                                ' least one value is selected.
                                If totalRecPVs > 0 Then
                                    PIsw.WriteLine(tmpstrH)
                                    PIsw.WriteLine(tmpstrH1)
                                    PIsw.WriteLine(tmpstrH2)
                                    PIsw.WriteLine(tmpstrH3)
                                    PIsw.WriteLine(" ")
                                End If
                            Else
                                MessageBox.Show("Error when writing to File: " + PILogFileName + "   File does not exist!")
                            End If
                            PILogFileHeader = True
                        End If
                    End If
                    ' The log start/stop button is enabled whenever a PI log file is open, whether
                    ' or not the header was written in this pass.
                    btnPILogControl.Enabled = True
                End If

                AllDevSynchronized = True
                ' CurDevInd already holds the restored device, so CurDevIndexTmp now saves that
                ' device again before polling moves CurDevInd. Polling starts at the first listed
                ' device, and only if there is at least one.
                CurDevIndexTmp = CurDevInd
                AllDev = 0
                If TotalPIDev > 0 Then
                    CurDevInd = AllPIDevIndexes(AllDev)
                    strCurrentAddress = allGiDevices(CurDevInd).RS485Address
                    tmrAllPIRead.Start()
                End If
            End If
            ' The same device list is built for the mixture dialog. It opens modally, so this tick
            ' does not return until the dialog is closed.
            If MixtureActive Then
                NumOfControllers = 0
                TotalPIDev = 0
                Dim j As Integer = 0
                For indwk = 0 To 63
                    If allGiDevices(indwk).PresentOnBus = True Then
                        If allPiDevices(indwk).ActuallyOnBus = True Then
                            AllPIDevIndexes(j) = indwk
                            j = j + 1
                            NumOfControllers += 1
                            LastPIIndex = indwk
                            TotalPIDev += 1
                        End If
                    End If
                Next indwk

                Mixture.ShowDialog()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Filters keys in the grid's set-point boxes. Digits, Backspace (8) and character 46 pass;
    ''' because Keys.Delete is also 46, a typed period passes as well. Enter submits the value, and
    ''' every other key is swallowed.
    ''' </summary>
    Friend Sub SetPText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tmpAscii As Integer
        Dim cont As Control
        Dim ind As Integer
        Dim indTmp As Integer
        tmpAscii = Asc(e.KeyChar)
        If Not IsNumeric(Chr(tmpAscii)) And (tmpAscii <> Keys.Back) And (tmpAscii <> Keys.Delete) Then
            If (tmpAscii = Keys.Enter) Then

                ' Polling is paused so that the set-point command is not mixed with queued read
                ' commands.
                tmrAllPIRead.Stop()
                cont = FindFocussedControl(Me)

                ' Grid boxes are found by tab order: boxes start at TabIndex 50 and each row uses
                ' two indexes. TabIndex 54 gives row 2. The division gives a Double that is
                ' converted with rounding to even, so 53 also gives row 2.
                If cont.TabIndex >= 50 Then
                    ind = (cont.TabIndex - 50) / 2
                    indTmp = AllPIDevIndexes(ind)
                    ' A non-empty entry is taken with Val, so "12.5abc" becomes 12.5. CurDevInd is
                    ' switched to the target device and the old value is kept in AllPIindexHold.
                    ' Polling is left stopped on this path, and an empty entry simply restarts it.
                    If Len(SetPoint(ind).Text) > 0 Then

                        tmrAllPIRead.Stop()
                        allPiDevices(indTmp).SetPoint = Val(SetPoint(ind).Text)
                        AllPISPRequest = True
                        AllPIindexHold = CurDevInd
                        CurDevInd = indTmp
                        strAllPI_SP_Address = allGiDevices(indTmp).RS485Address
                        SendComandToTxQueue("s," + allPiDevices(indTmp).SetPoint)
                    Else

                        tmrAllPIRead.Start()

                    End If
                Else

                    tmrAllPIRead.Start()

                End If

            Else
                ' Setting tmpAscii to 0 marks the key as handled so it never reaches the box.
                ' Enter is not marked handled.
                tmpAscii = 0
            End If
        End If
        If tmpAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Follows ActiveControl through nested container controls down to the innermost focused
    ''' control. A control that is not a container is returned as it is, and a container with no
    ''' active control gives Nothing.
    ''' </summary>
    Public Function FindFocussedControl(ByVal ctr As Control) As Control
        Dim container As ContainerControl = TryCast(ctr, ContainerControl)
        While container IsNot Nothing
            ctr = container.ActiveControl
            container = TryCast(ctr, ContainerControl)
        End While
        Return ctr
    End Function

    ''' <summary>
    ''' Works like SetPText_KeyPress, but only for the single box SetPoint(0) and the current
    ''' device. It sends on strCurrentAddress, and polling is left stopped after Enter.
    ''' </summary>
    Friend Sub SetPText_KeyPressCurrent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tmpAscii As Integer

        tmpAscii = Asc(e.KeyChar)
        If Not IsNumeric(Chr(tmpAscii)) And (tmpAscii <> Keys.Back) And (tmpAscii <> Keys.Delete) Then
            If (tmpAscii = Keys.Enter) Then
                tmrAllPIRead.Stop()
                If Len(SetPoint(0).Text) > 0 Then
                    allPiDevices(CurDevInd).SetPoint = Val(SetPoint(0).Text)
                    strCurrentAddress = allGiDevices(CurDevInd).RS485Address
                    SendComandToTxQueue("s," + allPiDevices(CurDevInd).SetPoint)
                End If
            Else
                tmpAscii = 0
            End If
        End If
        If tmpAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Friend Sub SetPText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
    Friend Sub SetPText_ValidatingCurrent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
    ''' <summary>
    ''' Each tick queues one poll, for flow, alarm status and totalizer, on whatever address is
    ''' current. While more than 17 entries are queued, the timer only re-arms and waits. It is not
    ''' re-armed after queueing, so something else must start the next poll.
    ''' </summary>
    Private Sub tmrAllPIRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAllPIRead.Tick
        tmrAllPIRead.Stop()

        If TxQueueTailIndex > 17 Then
            'WAIT UNTILL SERIAL port TRANSMITTER  IS EMPTY
            tmrAllPIRead.Start()

        Else

            SendComandToTxQueue("f")
            SendComandToTxQueue("a,s")
            SendComandToTxQueue("t,r")

        End If
    End Sub

    ''' <summary>
    ''' Builds a table of six string columns with one row per polled device. It also copies the same
    ''' values into the on-screen label arrays at the same row position, and it appends alarm-log
    ''' lines when reading is complete.
    ''' </summary>
    Function GetAllPITable() As DataTable
        Dim newRow As DataRow
        Dim ind As Integer
        Dim dt As New DataTable

        Dim strTotal1Units As String
        dt.Columns.Add("Device", System.Type.GetType("System.String"))
        dt.Columns.Add("Tag Name", System.Type.GetType("System.String"))
        dt.Columns.Add("Set Point", System.Type.GetType("System.String"))
        dt.Columns.Add("Flow Rate", System.Type.GetType("System.String"))
        dt.Columns.Add("Totalizer", System.Type.GetType("System.String"))
        dt.Columns.Add("F Alarm", System.Type.GetType("System.String"))

        Dim strL As String
        Dim strLF As String
        Dim indw As Integer

        For ind = 0 To TotalPIDev - 1
            indw = AllPIDevIndexes(ind)
            If indw >= 0 Then

                newRow = dt.NewRow

                newRow.Item("Device") = (indw + 1).ToString
                DeviceNum(ind).Text = (indw + 1).ToString
                newRow.Item("Tag Name") = myDeviceName(indw)
                TagName(ind).Text = myDeviceName(indw)
                newRow.Item("Set Point") = allPiDevices(indw).SetPoint
                ' The flow rate and totalizer are shown with their unit text; the totalizer unit
                ' comes from the device's volume-flow unit through Total1Panel.
                newRow.Item("Flow Rate") = allPiDevices(indw).VolFlow + " " + allGiDevices(indw).VolFlowUnits
                FlowRate(ind).Text = allPiDevices(indw).VolFlow + " " + allGiDevices(indw).VolFlowUnits

                strTotal1Units = Total1Panel.GetVolumeBasedEU(allGiDevices(indw).VolFlowUnits)

                newRow.Item("Totalizer") = allPiDevices(indw).Total1Reading + " " + strTotal1Units
                Totalizer(ind).Text = allPiDevices(indw).Total1Reading + " " + strTotal1Units
                newRow.Item("F Alarm") = allPiDevices(indw).FlowAlarmReading
                FlowAlarm(ind).Text = allPiDevices(indw).FlowAlarmReading

                ' "L" or "H" turns the alarm text red, and any other non-empty reading turns it
                ' black. An empty reading leaves the previous colour.
                If Len(allPiDevices(indw).FlowAlarmReading) > 0 Then
                    If allPiDevices(indw).FlowAlarmReading = "L" Or allPiDevices(indw).FlowAlarmReading = "H" Then
                        FlowAlarm(ind).ForeColor = Color.Red
                    Else
                        FlowAlarm(ind).ForeColor = Color.Black

                    End If
                End If

                dt.Rows.Add(newRow)


            End If

            ' Alarm-log lines are written only once AllPIallRead is set. A flow-alarm line is
            ' written each time the reading differs from FlowAlarmStatusHold, and the hold is then
            ' updated, so each change is logged once. In the "MM/dd/yyyy" format, "/" is the
            ' culture's date separator.
            If AlarmLogFileOpened Then
                If AllPIallRead Then
                    If allPiDevices(indw).FlowAlarmStatusHold <> allPiDevices(indw).FlowAlarmReading Then
                        'write alarm status to alarm log file
                        strL = "Device: " + (indw + 1).ToString + vbTab
                        strL += Date.Now.ToString("MM/dd/yyyy HH:mm:ss") + vbTab
                        strLF = strL + " Flow Alarm: " + vbTab + allPiDevices(indw).FlowAlarmReading
                        ALsw.WriteLine(strLF)
                        allPiDevices(indw).FlowAlarmStatusHold = allPiDevices(indw).FlowAlarmReading
                    End If

                    ' The totalizer limit check is skipped when the mode is "D" or the limit is
                    ' not above 0.
                    If allGiDevices(indw).Total1Mode <> "D" Then

                        If allGiDevices(indw).Total1VolLimit > 0 Then
                            ' Total1HitLimit latches so that crossing the limit is logged only
                            ' once. With a limit of 100, a reading of 100.5 logs and latches, 101
                            ' logs nothing, and a drop below 100 such as a reset clears the latch
                            ' so the next crossing logs again.
                            If Val(allPiDevices(indw).Total1Reading) >= allGiDevices(indw).Total1VolLimit And Not allPiDevices(indw).Total1HitLimit Then
                                'write alarm status to alarm log file
                                strL = "Device: " + (indw + 1).ToString + vbTab
                                strL += Date.Now.ToString("MM/dd/yyyy HH:mm:ss") + vbTab
                                strLF = strL + " Total#1: " + vbTab + allPiDevices(indw).Total1Reading
                                ALsw.WriteLine(strLF)
                                allPiDevices(indw).Total1HitLimit = True

                            End If
                            If allPiDevices(indw).Total1HitLimit Then
                                If Val(allPiDevices(indw).Total1Reading) < allGiDevices(indw).Total1VolLimit Then
                                    allPiDevices(indw).Total1HitLimit = False
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Next

        Return dt
    End Function
    ''' <summary>
    ''' Appends one line to the PI log on each tick while recording is active: a timestamp, then
    ''' each polled device's selected values in bit order, each followed by padding tabs.
    ''' </summary>
    Private Sub tmrAllPIRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAllPIRecord.Tick

        Dim tmpstr As String
        Dim tmpstrV As String

        Dim indw As Integer
        Dim checkBitVal As Integer
        Dim valLen As Integer

        If PILogFileOpened Then
            If AllPILogRecActive Then

                If Not PIlogStream Is Nothing Then
                    Dim j As Integer = 0
                    tmpstr = ""
                    tmpstrV = Date.Now.ToString("MM/dd/yyyy HH:mm:ss") + vbTab
                    For indw = 0 To TotalPIDev - 1
                        For i2 As Integer = 0 To 2
                            ' The bits are tested against savedPIlogMask now, but the tab counts
                            ' use TotalRecPVNumber from when the header was written. If the mask
                            ' changed after that, the columns no longer line up with the header.
                            checkBitVal = CInt(2 ^ i2)
                            If (checkBitVal And savedPIlogMask) > 0 Then
                                Select Case i2
                                    Case 0
                                        valLen = Len(allPiDevices(AllPIDevIndexes(indw)).VolFlow)
                                        tmpstr = tmpstr & allPiDevices(AllPIDevIndexes(indw)).VolFlow
                                        ' Values shorter than 9 characters get one more tab than
                                        ' longer ones. With one selected value the padding is 3 or
                                        ' 2 tabs; otherwise it is 2 or 1. With two values, "12.5"
                                        ' gets 2 tabs and "123456.789" gets 1.
                                        If TotalRecPVNumber = 1 Then
                                            If valLen < 9 Then
                                                tmpstr = tmpstr & vbTab & vbTab & vbTab
                                            Else
                                                tmpstr = tmpstr & vbTab & vbTab
                                            End If
                                        Else
                                            If TotalRecPVNumber = 2 Then
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            Else
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            End If

                                        End If

                                    Case 1
                                        valLen = Len(allPiDevices(AllPIDevIndexes(indw)).Total1Reading)
                                        tmpstr = tmpstr & allPiDevices(AllPIDevIndexes(indw)).Total1Reading
                                        If TotalRecPVNumber = 1 Then
                                            If valLen < 9 Then
                                                tmpstr = tmpstr & vbTab & vbTab & vbTab
                                            Else
                                                tmpstr = tmpstr & vbTab & vbTab
                                            End If
                                        Else
                                            If TotalRecPVNumber = 2 Then
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            Else
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            End If

                                        End If

                                    Case 2
                                        valLen = Len(allPiDevices(AllPIDevIndexes(indw)).FlowAlarmReading)
                                        tmpstr = tmpstr & allPiDevices(AllPIDevIndexes(indw)).FlowAlarmReading
                                        If TotalRecPVNumber = 1 Then
                                            If valLen < 9 Then
                                                tmpstr = tmpstr & vbTab & vbTab & vbTab
                                            Else
                                                tmpstr = tmpstr & vbTab & vbTab
                                            End If
                                        Else
                                            If TotalRecPVNumber = 2 Then
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            Else
                                                If valLen < 9 Then
                                                    tmpstr = tmpstr & vbTab & vbTab
                                                Else
                                                    tmpstr = tmpstr & vbTab
                                                End If

                                            End If

                                        End If
                                End Select
                                ' j counts the values written, so a mask with no bits set writes
                                ' no line at all, not even a bare timestamp.
                                j += 1

                            End If
                        Next
                    Next
                    If j > 0 Then
                        tmpstr = tmpstrV + tmpstr
                        PIsw.WriteLine(tmpstr)
                    End If
                Else
                    ' A missing stream is reported on every tick for as long as recording stays
                    ' active.
                    MessageBox.Show("Error when writing to File: " + PILogFileName + "   File does not exist!")
                End If

            End If
        End If


    End Sub
    Private Sub ZeroAdjToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeroAdjToolStripMenuItem.Click
        ZeroAdjustmentControl()
    End Sub
    ''' <summary>
    ''' Opens the port in the same way as the other menu actions, then shows the modal EL_FromEE
    ''' dialog.
    ''' </summary>
    Private Sub ZeroAdjustmentControl()
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EL_FromEE.ShowDialog()
    End Sub
    Private Sub ValveTableLinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValveTableLinToolStripMenuItem.Click
        ValveTableLinearizer()
    End Sub

    ''' <summary>
    ''' The port is opened before the confirmation, so it stays open even if the user cancels.
    ''' </summary>
    Private Sub ValveTableLinearizer()
        Dim bText As String = "WARNING: Proceeding with this may cause loosing of the device original Valve Linearizer Table!" & Chr(13) & Chr(10) &
                "Do You Want to perform Valve Table Linearization?"
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' VTL_Form's Load, which runs at every showing, reads the table from the EEPROM.
        If MsgBox(bText, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit") = MsgBoxResult.Ok Then VTL_Form.ShowDialog()
    End Sub
End Class
