' Handles the main form's menu and toolbar actions for the device bus table, the alarm log file,
' choosing the current device, and the dialogs that configure, calibrate or diagnose that device.
' The shared state is CurDevInd, which indexes allGiDevices, together with CurDevIndexTmp as the
' last accepted choice, plus the alarm log stream fields. Most device actions first open UserPort1
' if it is closed, mark it ready to transmit and refresh the display through AccessForm, then
' either show a modal dialog or queue text commands with SendComandToTxQueue. Resetting the bus
' database rebuilds the device combo box through DisplayDeviceAddresses, and the combo box
' selection then drives the status bar through its SelectedIndexChanged handler.
Imports System.IO
Imports BelraTra.ComPorts

Partial Public Class MainForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then replaces both settings collections with four default entries,
    ''' marks only the first device as present, and refreshes the combo box and status labels;
    ''' Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub CreateRS485DatabaseFile()
        Dim mystyle1 As MsgBoxStyle
        Dim Response1 As MsgBoxResult
        Dim Msg1, Title1 As String
        Msg1 = "WARNING: Proceeding with this will Reset RS-485 Bus DataBase to default values! Default DataBase has entries only for four devices." & Chr(13) & Chr(10) & _
        "Do You Want to Reset RS-485 Bus DataBase?"   ' Define message.
        ' Adding the style flags combines them; DefaultButton2 makes Cancel the default, so
        ' pressing Enter does not reset the database.
        mystyle1 = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2   ' Define buttons.
        Title1 = "Click [OK] to Proceed, [Cancel] to Quit"   ' Define title.
        ' Display message.
        Response1 = MsgBox(Msg1, mystyle1, Title1)
        If Response1 = MsgBoxResult.Ok Then    ' User chose Yes.
            ' Both collections are cleared before the adds, so each ends with exactly four
            ' entries, and index 0..3 in each lines up with allGiDevices(0..3).
            My.Settings.RS485Bus.Clear()
            My.Settings.AppdbData.Clear()
            Try
                ' The last field of each bus record is 1 only for the first device, mirrored by
                ' the PresentOnBus flags set below.
                My.Settings.RS485Bus.Add("1,11,PRIVORA #1,1")
                My.Settings.RS485Bus.Add("2,12,PRIVORA #2,0")
                My.Settings.RS485Bus.Add("3,13,PRIVORA #3,0")
                My.Settings.RS485Bus.Add("4,14,PRIVORA #4,0")

                ' String device parameters
                My.Settings.AppdbData.Add("0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M")
                ' All four devices get the same default parameter record, one entry per bus entry.
                My.Settings.AppdbData.Add("0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M")
                My.Settings.AppdbData.Add("0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M")
                My.Settings.AppdbData.Add("0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M")

                ' Is dev present on bus
                allGiDevices(0).PresentOnBus = True
                ' Only device 0 is marked present, so on RS-485 the SelectedIndexChanged handler
                ' will refuse devices 2 to 4 until the bus settings change.
                allGiDevices(1).PresentOnBus = False
                allGiDevices(2).PresentOnBus = False
                allGiDevices(3).PresentOnBus = False

                ' Show Table
                RS485BusTable = BusSettingsDialog.GetBusTable()
                If TableExsist = True Then
                    Dim rows1 As Integer = RS485BusTable.Rows.Count
                    ' DisplayDeviceAddresses only adds items, so the old addresses must be cleared
                    ' first or the new ones would be appended after them.
                    ToolStripComboBox1.Items.Clear()
                    ToolStripStatusLabel8.Text = "Total Devices: " & rows1 & "/1"
                    DisplayDeviceAddresses()
                    ' SelectedIndex is 0-based, so the label shows it plus one; with nothing
                    ' selected (-1) it shows 0.
                    ToolStripStatusLabel7.Text = "Current Device: " + (ToolStripComboBox1.SelectedIndex + 1).ToString
                Else
                    ToolStripStatusLabel8.Text = "Total Devices: " & 1 & "/0"
                    ToolStripStatusLabel7.Text = "Current Device: " + (ToolStripComboBox1.SelectedIndex + 1).ToString
                End If
            Catch ex As Exception
                ' Any exception from the adds or the table refresh lands here; the collections
                ' were cleared before the Try, so they stay cleared or partly filled.
                MessageBox.Show("The file [c:\deviceinfo.dat] for RS-485 DB can not be created: " & ex.Message & Chr(13) & Chr(10) & "Please correct settings and try again!")
                Console.WriteLine("The file can not be created")
            End Try
        End If
    End Sub

    Private Sub mnuFile_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Read.Click
        OpenCloseAlarmLogFile()
    End Sub

    ''' <summary>
    ''' Toggles the alarm log: when closed it asks for a file and keeps a StreamWriter ALsw over
    ''' AlarmLogStream, when open it closes both and restores the menu and toolbar text.
    ''' AlarmLogFileOpened is the toggle state and is set True only after the writer exists.
    ''' </summary>
    Private Sub OpenCloseAlarmLogFile()
        Dim mystr As String
        Dim saveFileDialog1 As New SaveFileDialog()

        If AlarmLogFileOpened = False Then
            saveFileDialog1.Filter = "PRIVORA Alarm Log Files (*.DAL)|*.dal|All Files (*.*)|*.*"
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.RestoreDirectory = True

            Dim dateSuffix, mystr2X As String
            Dim colonPos As Integer
            ' The underscore separates the serial number from the timestamp only when there is a
            ' serial; with an empty serial the name starts directly with the timestamp.
            If Len(allGiDevices(CurDevInd).SerialNumber) > 0 Then
                dateSuffix = Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                dateSuffix = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If

            mystr = allGiDevices(CurDevInd).SerialNumber

            mystr2X = mystr
            ' Keeps only the text after the last colon, since colons are not allowed in Windows
            ' file names; for example "A:B:42" becomes "B:42", then "42", and InStr then returns 0
            ' and ends the loop. A serial without a colon passes through unchanged.
            Do
                colonPos = InStr(mystr2X, ":")
                ' InStr returns a 1-based position or 0, and any non-zero position converts to
                ' True.
                If colonPos Then
                    mystr2X = Mid(mystr2X, colonPos + 1)
                End If
            Loop Until colonPos = 0
            mystr = mystr2X

            ' Suggested name is the cleaned serial, the timestamp and "_AlarmLog"; with the first
            ' filter selected the dialog adds the .dal extension when the user types none.
            saveFileDialog1.FileName = mystr + dateSuffix + "_AlarmLog"

            Try

                If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Try
                        ' OpenFile creates the chosen file, or truncates an existing one, so
                        ' choosing an old log overwrites it.
                        AlarmLogStream = saveFileDialog1.OpenFile()
                        If Not (AlarmLogStream Is Nothing) Then
                            ALsw = New StreamWriter(AlarmLogStream)
                            ' The name and the open state are recorded only after the writer
                            ' exists, so a failed open leaves the log marked closed.
                            AlarmLogFileName = saveFileDialog1.FileName

                            AlarmLogFileOpened = True
                            mnuFile_Read.Text = "Close Alarm Log File"
                            ToolStripButton11.Text = "Close"
                            ToolStripButton11.Checked = True
                        Else
                            MessageBox.Show("Error opening File: " + saveFileDialog1.FileName + "   Can not open!")
                        End If
                    Catch Ex As Exception
                        MessageBox.Show(Ex.Message)
                    End Try
                Else
                End If
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            End Try
        Else

            ' Closing the writer flushes its buffered log lines to the file before the stream
            ' itself is closed.
            ALsw.Close()
            AlarmLogStream.Close()

            mnuFile_Read.Text = "Open Alarm Log File"
            ToolStripButton11.Text = "Open"
            ToolStripButton11.Checked = False
            AlarmLogFileOpened = False
            AlarmLogFileName = ""
        End If
    End Sub


    Private Sub mnuTools_RS485BusConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BusSettingsDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills myDeviceAddresses, myDeviceName and the combo box from the bus table sorted by Number,
    ''' then restores the saved selection. Without a table it falls back to the four default
    ''' addresses 11 to 14 and selects the first. It only adds items, so the combo box must be empty
    ''' beforehand.
    ''' </summary>
    Friend Sub DisplayDeviceAddresses()
        Dim AddrFilter, strSort As String
        Dim _rows() As DataRow
        ' A length is never negative, so this filter keeps every row and the Select serves to get
        ' the rows sorted by Number ascending.
        AddrFilter = "Len(Address) >= 0"
        strSort = "Number ASC"
        If TableExsist = True Then
            _rows = RS485BusTable.Select(AddrFilter, strSort)
            Dim i As Integer
            For i = 0 To (_rows.GetUpperBound(0))
                ' Column 1 is the address and column 2 the name; a row's position in the sorted
                ' result becomes its device index, so both arrays must hold at least as many
                ' entries as there are rows.
                myDeviceAddresses(i) = _rows(i)(1)
                myDeviceName(i) = _rows(i)(2)
                ToolStripComboBox1.Items.Add(CStr(_rows(i)(1)))
            Next
            ToolStripComboBox1.AutoCompleteCustomSource.AddRange(New String() {"aaa", "bbb", "ccc"})
            ToolStripComboBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ToolStripComboBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
            ToolStripComboBox1.MaxDropDownItems = 8
            ' Setting SelectedIndex raises SelectedIndexChanged, which may already check the
            ' device and update the status bar; the saved index must be below the item count or
            ' the combo box throws ArgumentOutOfRangeException.
            ToolStripComboBox1.SelectedIndex = My.Settings.SavedDevInd
            strCurrentAddress = ToolStripComboBox1.SelectedItem
            CurDevInd = ToolStripComboBox1.SelectedIndex
            ' CurDevIndexTmp holds the last accepted device, which the SelectedIndexChanged
            ' handler falls back to when it refuses a choice.
            CurDevIndexTmp = CurDevInd
        Else
            ' Without a bus table the four default addresses are offered and device 0 is selected,
            ' but CurDevIndexTmp is left as it was.
            ToolStripComboBox1.Items.AddRange(New String() {"11", "12", "13", "14"})
            ToolStripComboBox1.MaxDropDownItems = 8
            ToolStripComboBox1.SelectedIndex = 0
            strCurrentAddress = ToolStripComboBox1.SelectedItem
            CurDevInd = 0
        End If
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.Click
    End Sub

    ''' <summary>
    ''' On RS-485 (RS232 False) refuses a device not flagged present by reselecting CurDevIndexTmp;
    ''' otherwise it accepts the index and shows that device's stored settings in the status bar.
    ''' With RS232 True this handler changes nothing.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim myNewDevice As Integer
        myNewDevice = ToolStripComboBox1.SelectedIndex

        If RS232 = False Then
            If allGiDevices(myNewDevice).PresentOnBus = False Then
                MessageBox.Show("Currently selected device [#: " + (myNewDevice + 1).ToString + "] is not enabled for RS-485 communication." & Chr(13) & Chr(10) & "Make sure the device is actually connected to the RS-485 bus. Check RS-485 Bus Configuration settings!" & Chr(13) & Chr(10) & "Click [OK] to continue.")
                ' Setting SelectedIndex here re-enters this handler with the previous index before
                ' the lines below run.
                ToolStripComboBox1.SelectedIndex = CurDevIndexTmp
                strCurrentAddress = ToolStripComboBox1.SelectedItem
                CurDevInd = CurDevIndexTmp
                Exit Sub
            End If
            strCurrentAddress = ToolStripComboBox1.SelectedItem
            CurDevInd = ToolStripComboBox1.SelectedIndex
            CurDevIndexTmp = CurDevInd
            ToolStripStatusLabel7.Text = "Current Device: " & (ToolStripComboBox1.SelectedIndex + 1)
            ToolStripStatusLabel6.Text = "S/N: " + allGiDevices(CurDevInd).SerialNumber
            ' The gas table number is stored as text and 0-based, so Val plus one shows it
            ' 1-based; for example "3" is shown as 4.
            ToolStripStatusLabel10.Text = "Gas Table: " & Format(CInt(Val(allGiDevices(CurDevInd).GasTableNumber)) + 1, "##") & " " & allPiDevices(CurDevInd).CurrentGasTableName
            ToolStripStatusLabel12.Text = "FS: " & allGiDevices(CurDevInd).FullScaleFlow & " SLPM"
            ToolStripStatusLabel13.Text = "EU: " & allGiDevices(CurDevInd).VolFlowUnits
            ToolStripStatusLabel14.Text = "RM: " & allGiDevices(CurDevInd).SetRefMode
            ToolStripStatusLabel15.Text = "VM: " & allGiDevices(CurDevInd).ValveMode
            ToolStripStatusLabel11.Text = "SP: " & allGiDevices(CurDevInd).SavedSetPoint & " " & allGiDevices(CurDevInd).VolFlowUnits
        End If

    End Sub

    Private Sub SynchroniseCurrentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchroniseCurrentToolStripMenuItem.Click

        SyncCurrent()

    End Sub

    ''' <summary>
    ''' Writes the selected device's stored settings to the device by queueing commands in a fixed
    ''' order, then sets SyncCurrentActive. It queues 17 to 19 commands: 17 when the alarm mode is D
    ''' and the totalizer needs one command, up to 19 when two alarm limits and the volume limit are
    ''' added.
    ''' </summary>
    Private Sub SyncCurrent()

        ' PortOpen takes OpenComPort's result, so a failed open leaves it False and the next
        ' action tries again.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        If RS232 = False Then
            ' This check comes before the menus are disabled, so a refused device returns with the
            ' menus still usable.
            If allGiDevices(CurDevInd).PresentOnBus = False Then
                MessageBox.Show("Currently selected device [#: " + (CurDevInd + 1).ToString + "] is not enabled for RS-485 communication." & Chr(13) & Chr(10) & "Make sure the device is actually connected to the RS-485 bus. Check RS-485 Bus Configuration settings!" & Chr(13) & Chr(10) & "Click [OK] to continue.")
                Exit Sub
            End If
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 17
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        ' The menus stay disabled when this method returns, so the user cannot start another
        ' action while the queued commands are pending.
        MenuStrip1.Enabled = False
        ToolStrip1.Enabled = False
        SendComandToTxQueue("mr,1")
        SendComandToTxQueue("mr,2")
        SendComandToTxQueue("g," & allGiDevices(CurDevInd).GasTableNumber)
        SendComandToTxQueue("m," & allGiDevices(CurDevInd).SetRefMode)
        SendComandToTxQueue("v," & allGiDevices(CurDevInd).ValveMode)
        ' Mode D disables the alarm with one command; any other mode sends the high and then the
        ' low limit with "##0.0#", so 7 becomes "7.0" and 12.5 becomes "12.5".
        If allGiDevices(CurDevInd).FlowAlarmMode = "D" Then
            SendComandToTxQueue("a,d")
        Else
            SendComandToTxQueue("a,h," & Format(allGiDevices(CurDevInd).HighFlowAlarmLimit, "##0.0#"))
            SendComandToTxQueue("a,l," & Format(allGiDevices(CurDevInd).LowFlowAlarmLimit, "##0.0#"))
        End If
        SendComandToTxQueue("r,1," & allGiDevices(CurDevInd).DigOptOut1)
        SendComandToTxQueue("r,2," & allGiDevices(CurDevInd).DigOptOut2)
        ' The totalizer commands are queued between the output and the K-factor commands, keeping
        ' the order of the whole sequence.
        SetTotalizerParameters()
        If allGiDevices(CurDevInd).KfactorMode = "D" Then 'Set to DEFAULT
            SendComandToTxQueue("k,d")
        ElseIf allGiDevices(CurDevInd).KfactorMode = "I" Then 'Set INTERNAL
            SendComandToTxQueue("k,i," & allGiDevices(CurDevInd).KFInternalIndex)
        Else 'Set external
            SendComandToTxQueue("k,e," & allGiDevices(CurDevInd).KFUserDefindVal)
        End If
        ' Only the "UD" unit needs its own K-factor and time base appended to the units command.
        If allGiDevices(CurDevInd).VolFlowUnits <> "UD" Then
            SendComandToTxQueue("u," & allGiDevices(CurDevInd).VolFlowUnits) 'Change Vol Flow Units
        Else
            SendComandToTxQueue("u," & allGiDevices(CurDevInd).VolFlowUnits & "," & allGiDevices(CurDevInd).UDUnitKfactor & "," & allGiDevices(CurDevInd).UDUnitTimeBase) 'Change Vol Flow Units
        End If
        SendComandToTxQueue("s," & allGiDevices(CurDevInd).SavedSetPoint)
        SendComandToTxQueue("e")
        SendComandToTxQueue("mr,100")
        SendComandToTxQueue("mr,104")
        SendComandToTxQueue("mr,105")
        SendComandToTxQueue("t,r")

        ' Set only after every command has been queued, and not on the early return for a device
        ' missing from the bus.
        SyncCurrentActive = True
    End Sub


    ''' <summary>
    ''' Mode D selects the default, R sends the start flow and, when set, a volume limit with its
    ''' action, and any other value sends "t,p,N". The limit is sent only when Val gives more than
    ''' 0, so empty text or "0" sends no limit; a limit of 1500 is formatted as "1500.0".
    ''' </summary>
    Private Sub SetTotalizerParameters()
        If allGiDevices(CurDevInd).Total1Mode = "D" Then 'Set to DEFAULT
            SendComandToTxQueue("t,d")
        ElseIf allGiDevices(CurDevInd).Total1Mode = "R" Then 'Set to Start At Set Value
            SendComandToTxQueue("t,s,f," + Format(allGiDevices(CurDevInd).StartTotal1atFlow, "##0.0#"))
            If Val(allGiDevices(CurDevInd).Total1VolLimit) > 0 Then
                SendComandToTxQueue("t,p,t," & Format(allGiDevices(CurDevInd).Total1VolLimit, "#####0.0##") & "," & allGiDevices(CurDevInd).TotalAction)
            End If
        Else ' Set to NO
            SendComandToTxQueue("t,p,N")

        End If
    End Sub 'End of SetTotalizerParameters


    Private Sub MeterSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeterSettingsToolStripMenuItem.Click

        MeterSettings()

    End Sub

    ''' <summary>
    ''' Opens the port if needed, then shows the meter settings dialog modally.
    ''' </summary>
    Private Sub MeterSettings()
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        MeterSettingsDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' After confirmation, opens the port if needed, disables two dialog buttons, selects bipolar
    ''' by default, sets AnalogCalActive and starts the dialog's timer, queues the commands and then
    ''' shows the dialog. Cancel sends nothing and leaves AnalogCalActive unchanged.
    ''' </summary>
    Private Sub AnalogOutCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogOutCalibrationToolStripMenuItem.Click

        Dim mystyle1 As MsgBoxStyle
        Dim Response1 As MsgBoxResult
        Dim Msg1, Title1 As String
        Msg1 = "WARNING: Your PRIVORA’s Analog Interface was calibrated at the factory. There is no need" & Chr(13) & Chr(10) & _
        "to perform additional analog calibration, unless EEPROM variables" & Chr(13) & Chr(10) & _
        "were accidentally changed or some PCB components were replaced.  " & Chr(13) & Chr(10) & _
        "Proceeding with this may cause loosing of the device original Analog Calibration Parameters!" & Chr(13) & Chr(10) & _
        "Do You Want to perform Analog Interface Calibration?"   ' Define message.
        mystyle1 = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2   ' Define buttons.
        Title1 = "Click [OK] to Proceed, [Cancel] to Quit"   ' Define title.
        ' Display message.
        Response1 = MsgBox(Msg1, mystyle1, Title1)
        If Response1 = MsgBoxResult.Ok Then    ' User chose Yes.
            If UserPort1.PortOpen = False Then
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If
            AnalogOutCalDialog.btnStartCal1.Enabled = False
            AnalogOutCalDialog.Button2.Enabled = False

            AnalogOutCalDialog.RadioButton1.Checked = True 'Bipolar check default
            AnalogCalActive = True
            AnalogOutCalDialog.Timer3.Start()
            ' All of these are queued before ShowDialog, which blocks until the dialog closes, so
            ' the dialog opens with them already queued.
            SendComandToTxQueue("m,s")
            SendComandToTxQueue("v,s")
            SendComandToTxQueue("m,a") 'enter analog cal Mode
            SendComandToTxQueue("v,a")
            SendComandToTxQueue("mw,1000,1") 'MW mini com to go to maintenance mode
            AnalogOutCalDialog.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Confirms before opening the port and showing the linearizer dialog; Cancel sends nothing.
    ''' </summary>
    Private Sub LinearizerCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearizerCalibrationToolStripMenuItem.Click
        Dim mystyle1 As MsgBoxStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
        Dim Msg1 As String = "WARNING: Proceeding with this may cause loosing of the device original Linearizer Calibration Parameters!" & Chr(13) & Chr(10) & _
        "Do You Want to perform Linearizer Calibration?"
        If MsgBox(Msg1, mystyle1, "Click [OK] to Proceed, [Cancel] to Quit") = MsgBoxResult.Ok Then
            If UserPort1.PortOpen = False Then
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If
            ' LTCalibration's Load reads the table from the EEPROM.
            LTCalibration.ShowDialog()
        End If
    End Sub

    Private Sub DiagnosticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnosticToolStripMenuItem.Click
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Diagnostic's Cancel restores these. The m,s, v,s and z,s replies set the mode holds and
        ' the form's mode buttons; the set point box is in %F.S.
        Diagnostic.EU_Hold = allGiDevices(CurDevInd).VolFlowUnits
        ' EU_Hold takes the units from the stored device data rather than from a reply, and it is
        ' set before u,% switches the device to %F.S.
        SendComandToTxQueue("m,s")
        SendComandToTxQueue("v,s")
        SendComandToTxQueue("z,s")
        SendComandToTxQueue("u,%")
        Diagnostic.ShowDialog()
    End Sub

    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        ExportConfigFile()
    End Sub

    ''' <summary>
    ''' Opens the port if needed, then shows the export dialog modally.
    ''' </summary>
    Private Sub ExportConfigFile()
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        CF_Export.ShowDialog()
    End Sub

    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        ImportConfigurationFile()
    End Sub

    ''' <summary>
    ''' Confirms before opening the port and showing the import dialog; Cancel sends nothing.
    ''' </summary>
    Private Sub ImportConfigurationFile()
        Dim mystyle1 As MsgBoxStyle
        Dim Response1 As MsgBoxResult
        Dim Msg1, Title1 As String
        Msg1 = "WARNING: Proceeding with this may cause loosing of the Device original Calibration and Configuration Parameters!" & Chr(13) & Chr(10) & _
        "Do You Want to Import Configuration Parameters?"   ' Define message.
        mystyle1 = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2   ' Define buttons.
        Title1 = "Click [OK] to Proceed, [Cancel] to Quit"   ' Define title.
        ' Display message.
        Response1 = MsgBox(Msg1, mystyle1, Title1)
        If Response1 = MsgBoxResult.Ok Then    ' User chose Yes.
            If UserPort1.PortOpen = False Then
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If

            CF_Import.ShowDialog()
        End If

    End Sub

    Private Sub EditConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditConfigurationToolStripMenuItem.Click
        EditConfiguration()
    End Sub

    ''' <summary>
    ''' Queues the select command for the stored gas table before asking for confirmation, so it is
    ''' sent even when the user cancels; on OK it opens the port if needed and shows the editor.
    ''' </summary>
    Private Sub EditConfiguration()
        Dim mystyle1 As MsgBoxStyle
        Dim Response1 As MsgBoxResult
        Dim Msg1, Title1 As String
        Msg1 = "WARNING: Proceeding with this may cause loosing of the Device original Gas Table Configuration Parameters!" & Chr(13) & Chr(10) & _
        "Do You Want to Edit Gas Table Configuration Parameters?"   ' Define message.
        mystyle1 = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2   ' Define buttons.
        Title1 = "Click [OK] to Proceed, [Cancel] to Quit"   ' Define title.

        SendComandToTxQueue("g," & allGiDevices(CurDevInd).GasTableNumber)

        ' Display message.
        Response1 = MsgBox(Msg1, mystyle1, Title1)
        If Response1 = MsgBoxResult.Ok Then    ' User chose Yes.
            If UserPort1.PortOpen = False Then
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If

            ' The flag is cleared before every showing, so each opening of the editor starts with
            ' it False.
            EditConfig.ReadyToReadEE = False
            EditConfig.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Backspace is forwarded at once as Chr(8), and Keys.Back has the value 8, so comparing with
    ''' Asc works; every other key only sets userKeyPending.
    ''' </summary>
    Private Sub rtbMonitor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMonitor.KeyPress
        Dim KeyCode As Integer = Asc(e.KeyChar)
        If KeyCode = Keys.Back Then
            UserPort1.WriteToComPort(Chr(8))
        Else
            userKeyPending = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the port if needed, then shows the loader dialog modally.
    ''' </summary>
    Private Sub LoadFromEEPROMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        DL_FromEE.ShowDialog()
    End Sub

    Private Sub LoadFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        DL_FromFile.ShowDialog()
    End Sub

    Private Sub LoadFromEEPROMToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EL_FromEE.ShowDialog()
    End Sub

    ''' <summary>
    ''' Unlike the other loaders, shows its dialog without opening the port first.
    ''' </summary>
    Private Sub LoadFromFileToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EL_FromFile.ShowDialog()
    End Sub

    Private Sub RunPIUpdateCurrentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunPIUpdateCurrentToolStripMenuItem.Click
        RunStopPIUpdateCurrent()
    End Sub
End Class
