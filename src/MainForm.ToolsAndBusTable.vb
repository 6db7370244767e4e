' Handles the main form's tool menu, mode controls and multi-device table. Each menu handler first
' opens the serial port if it is closed, often asks for confirmation, then queues text commands
' for the device at CurDevInd and opens a modal dialog, so the commands are queued before the
' dialog runs. Radio buttons and the alarm and totalizer buttons turn UI changes into queued
' commands, reading and comparing the shared records in ComPorts.allGiDevices.
' InitializeTableLayout builds one row of controls per entry of AllPIDevIndexes.
' cmbValveMode_SelectedIndexChanged maps a changed valve box back to its row through TabIndex,
' then temporarily points CurDevInd at that row's device to send a valve command.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Menu Bar stuff"
    ''' <summary>
    ''' Used to initialize the gas linearizer table for the current device. Nothing is queued or
    ''' shown on Cancel, but the port may already have been opened by then. On OK, SetSpanActive is
    ''' set and four commands are queued in order. The first carries the device's GasTableNumber, so
    ''' "g,3" is queued for table 3.
    ''' </summary>
    Private Sub SetSpanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSpanToolStripMenuItem.Click
        Dim bText As String
        bText = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters!" & Chr(13) & Chr(10) &
                "Do You Want to perform Gas Linearizer Table Initialization?"
        ' DefaultButton2 makes Cancel the default button, so pressing Enter on the warning does
        ' not proceed.
        Dim style As MsgBoxStyle = MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2
        Dim title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim response As MsgBoxResult

        ' Pattern repeated in most handlers here. PortOpen takes whatever OpenComPort returns, and
        ' ReadyToTransmit is set in either case. AccessForm is then asked to run its
        ' DisplayCurrentSettings and DisplayStatus actions with empty text in black.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        response = MsgBox(bText, style, title)
        If response = MsgBoxResult.Ok Then
            SetSpanActive = True

            ComPorts.SendComandToTxQueue("g," & ComPorts.allGiDevices(CurDevInd).GasTableNumber)
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ComPorts.SendComandToTxQueue("v,s")
            ComPorts.SendComandToTxQueue("mr,100")
            ' The timer is configured and started before ShowDialog because ShowDialog blocks
            ' until the dialog closes. SetSpanForm's timer therefore ticks at 1000 ms while the
            ' dialog is open.
            SetSpanForm.Timer1.Enabled = True
            SetSpanForm.Timer1.Interval = 1000
            SetSpanForm.Timer1.Start()
            SetSpanForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same port check and confirmation as the span handler, for PID tuning. On OK, PID_TuneActive
    ''' is set and auto-tune is cleared. Commands are queued that include "m,d" and "v,a", which by
    ''' this file's mode handlers select reference mode D and valve mode Auto. Three reads follow,
    ''' and then the dialog opens at TimerStage 0.
    ''' </summary>
    Private Sub PIDTuningToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIDTuningToolStripMenuItem.Click
        Dim bText As String
        bText = "WARNING: Proceeding with this may cause loosing of the device original PID Parameters!" & Chr(13) & Chr(10) &
                "Do You Want to perform PID Turning?"
        Dim style As MsgBoxStyle = MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2
        Dim title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim response As MsgBoxResult

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        response = MsgBox(bText, style, title)
        If response = MsgBoxResult.Ok Then
            PID_TuneActive = True
            PID_Form.blAutoTuneInProcess = False
            ComPorts.SendComandToTxQueue("v,s")
            ComPorts.SendComandToTxQueue("m,s")
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ComPorts.SendComandToTxQueue("u,%")
            ComPorts.SendComandToTxQueue("m,d")
            ComPorts.SendComandToTxQueue("v,a")

            ComPorts.SendComandToTxQueue("mr,110")
            ComPorts.SendComandToTxQueue("mr,111")
            ComPorts.SendComandToTxQueue("mr,112")
            ' The stage is reset before ShowDialog so each opening of the dialog starts from stage
            ' 0, not from where a previous session stopped.
            PID_Form.TimerStage = 0
            PID_Form.ShowDialog()
        End If
    End Sub


    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' This handler runs on both check and uncheck, so it sends either "m,a" or "m,d", unless
        ' the device is in that mode already: a reply stores the mode before it sets the button,
        ' so the reply is not echoed back to the device.
        If RadioButton1.Checked = True Then
            If ComPorts.allGiDevices(CurDevInd).SetRefMode <> "A" Then ComPorts.SendComandToTxQueue("m,a")
        ElseIf ComPorts.allGiDevices(CurDevInd).SetRefMode <> "D" Then
            ComPorts.SendComandToTxQueue("m,d")
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' Sends only on check. The uncheck event raised when switching between buttons therefore
        ' queues nothing. A valve reply stores the mode before it checks the button, so the
        ' reply is not echoed back to the device.
        If RadioButton3.Checked = True And ComPorts.allGiDevices(CurDevInd).ValveMode <> "C" Then
            ComPorts.SendComandToTxQueue("v,c")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as RadioButton3 for valve mode Auto: it sends only on check, and only when the
    ''' stored mode is not already "A".
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True And ComPorts.allGiDevices(CurDevInd).ValveMode <> "A" Then
            ComPorts.SendComandToTxQueue("v,a")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for valve mode Open: it sends "v,o" only on check and only when the stored mode
    ''' is not "O".
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True And ComPorts.allGiDevices(CurDevInd).ValveMode <> "O" Then
            ComPorts.SendComandToTxQueue("v,o")
        End If
    End Sub

    ''' <summary>
    ''' The button's own text holds the alarm state. Enabling queues the high and low limits,
    ''' formatted with "##0.0#", so a limit of 5 is sent as "a,h,5.0" and 12.25 as "a,h,12.25".
    ''' Disabling queues "a,d". The text flips as soon as the commands are queued, without waiting
    ''' for a device reply.
    ''' </summary>
    Private Sub btnAlarmC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmC.Click
        If btnAlarmC.Text = "Enable Alarm" Then
            ComPorts.SendComandToTxQueue("a,h," & Format(ComPorts.allGiDevices(CurDevInd).HighFlowAlarmLimit, "##0.0#"))
            ComPorts.SendComandToTxQueue("a,l," & Format(ComPorts.allGiDevices(CurDevInd).LowFlowAlarmLimit, "##0.0#"))
            btnAlarmC.Text = "Disable Alarm"
        Else
            btnAlarmC.Text = "Enable Alarm"
            ComPorts.SendComandToTxQueue("a,d")
        End If
    End Sub

    ''' <summary>
    ''' The button text holds the totalizer state. In mode "D" the start waits for the flow
    ''' threshold StartTotal1atFlow. If Val of Total1VolLimit is above zero, a stop-at-volume
    ''' command is also queued with TotalAction. A limit of 250 is formatted as "250.0".
    ''' </summary>
    Private Sub btnTotalC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTotalC.Click

        If btnTotalC.Text = "Start Totalizer" Then
            If ComPorts.allGiDevices(CurDevInd).Total1Mode = "D" Then
                ComPorts.SendComandToTxQueue("t,s,f," & Format(ComPorts.allGiDevices(CurDevInd).StartTotal1atFlow, "##0.0#"))
                ' Val returns 0 for empty or non-numeric text, so such a limit queues no volume
                ' command.
                If Val(ComPorts.allGiDevices(CurDevInd).Total1VolLimit) > 0 Then
                    ComPorts.SendComandToTxQueue("t,p,t," & Format(ComPorts.allGiDevices(CurDevInd).Total1VolLimit, "#####0.0##") & "," & ComPorts.allGiDevices(CurDevInd).TotalAction)
                End If
            ElseIf ComPorts.allGiDevices(CurDevInd).Total1Mode = "S" Then  'start totalizer now
                ComPorts.SendComandToTxQueue("t,s,n")
            End If
            ' The text changes to "Stop Totalizer" even when Total1Mode is neither "D" nor "S", in
            ' which case no start command was queued.
            btnTotalC.Text = "Stop Totalizer"
        Else
            ComPorts.SendComandToTxQueue("t,p,n")
            btnTotalC.Text = "Start Totalizer"
        End If
    End Sub

    ''' <summary>
    ''' No confirmation here. The port is opened if needed, EE_Access_Active is set before
    ''' ShowDialog so the dialog sees the flag from its start, and the call blocks until the dialog
    ''' closes.
    ''' </summary>
    Private Sub EEMemoryAccessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EEMemoryAccessToolStripMenuItem.Click

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EE_Access.EE_Access_Active = True
        EE_Access.ShowDialog()
    End Sub

    ''' <summary>
    ''' The warning requires a single controller on the RS-485 bus. On OK, the current device's
    ''' RS485Address is copied both to strCurrentAddress and to HW_RS485Find.AddressHold before the
    ''' search dialog opens.
    ''' </summary>
    Private Sub HWRS485AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HWRS485AddressToolStripMenuItem.Click

        Dim bText As String
        bText = "WARNING: Make sure only one PRIVORA controller which address is beeing searched or changed is connected to RS-485 bus!" & Chr(13) & Chr(10) &
                "If more than one Devices are connected to the RS-485 bus you may assign the same address" & Chr(13) & Chr(10) &
                "  to multiple devices. This will create collision during communication and destroy functionality of the RS-485 bus!" & Chr(13) & Chr(10) &
                "Do You have only One PRIVORA controller connected to the RS-485 bus?"
        Dim style As MsgBoxStyle = MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2
        Dim title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim response As MsgBoxResult

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        response = MsgBox(bText, style, title)
        If response = MsgBoxResult.Ok Then
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.AddressHold = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Opens the dialog directly, with no port check and no commands queued.
    ''' </summary>
    Private Sub LoadPSPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadPSPToolStripMenuItem.Click
        LoadPSP.ShowDialog()
    End Sub

    ''' <summary>
    ''' The device's units, reference mode and valve mode are copied into RunPSP_Form's hold fields
    ''' before the three commands are queued. They therefore keep the settings in force before the
    ''' program run. The queued commands set reference mode D and valve Auto, as mapped by the mode
    ''' handlers above.
    ''' </summary>
    Private Sub RunProgramSetPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProgramSetPointToolStripMenuItem.Click

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        RunPSP_Form.EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
        RunPSP_Form.SP_Ref_Hold = ComPorts.allGiDevices(CurDevInd).SetRefMode
        RunPSP_Form.Valve_Mode_Hold = ComPorts.allGiDevices(CurDevInd).ValveMode

        ComPorts.SendComandToTxQueue("u,%")
        ComPorts.SendComandToTxQueue("m,d")
        ComPorts.SendComandToTxQueue("v,a")

        RunPSP_Form.ShowDialog()

    End Sub

    ''' <summary>
    ''' Timer-driven twin of the Run Program Set Point menu handler, with the same port check, saved
    ''' settings and queued commands.
    ''' </summary>
    Private Sub tmrRunPSP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRunPSP.Tick
        ' The timer is stopped first. ShowDialog runs a modal message loop, and that loop would
        ' otherwise keep delivering ticks to this handler while the dialog is already open.
        tmrRunPSP.Stop()


        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        RunPSP_Form.EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
        RunPSP_Form.SP_Ref_Hold = ComPorts.allGiDevices(CurDevInd).SetRefMode
        RunPSP_Form.Valve_Mode_Hold = ComPorts.allGiDevices(CurDevInd).ValveMode

        ComPorts.SendComandToTxQueue("u,%")
        ComPorts.SendComandToTxQueue("m,d")
        ComPorts.SendComandToTxQueue("v,a")

        RunPSP_Form.ShowDialog()
    End Sub

    ''' <summary>
    ''' MixtureActive is set before the port check. The whole table mapping is then cleared before
    ''' SyncAllActiveDev runs.
    ''' </summary>
    Private Sub GasMixtureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasMixtureToolStripMenuItem.Click

        MixtureActive = True
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' All 64 slots, 0 to 63, are set to -1. InitializeTableLayout treats a negative slot as a
        ' blank row, so stale device indexes cannot survive into the next rebuild.
        For i As Integer = 0 To 63
            AllPIDevIndexes(i) = -1
        Next
        SyncAllActiveDev()
    End Sub
#End Region

    ''' <summary>
    ''' Builds a 7-column grid with TotalPIDev rows. Row k shows the device whose index is
    ''' AllPIDevIndexes(k). A row whose slot is negative still gets all its controls, but with no
    ''' text or valve items. The arrays DeviceNum through ValveMode are indexed by row and must hold
    ''' at least TotalPIDev elements.
    ''' </summary>
    Friend Sub InitializeTableLayout()
        Dim i As Integer
        Dim totalUnits As String = ""

        '--- Initialize TableLayout----------------------------------
        lblAllPI_Valve.Location = New Point(610, 22)
        lblAllPI_Valve.Visible = True
        GroupBox3.Visible = True

        '--- TABLELAYOUTPANEL1 ----
        Me.TableLayoutPanel1.SuspendLayout()
        ' Earlier controls are removed first, so a rebuild replaces the grid instead of appending
        ' a second set of rows.
        TableLayoutPanel1.Controls.Clear()
        ' Columns are fixed widths of 50, 150, 70, 120, 150, 34 and 70 pixels, 644 in total, in
        ' the order device number, tag, set point, flow, totalizer, alarm and valve mode.
        TableLayoutPanel1.ColumnCount = 7
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble

        TableLayoutPanel1.ColumnStyles.Clear()
        '--- Analog Dev Number -------
        Dim ColumnStyle1 As New System.Windows.Forms.ColumnStyle
        ColumnStyle1.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle1.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle1)
        '--- Tag Name Value-----
        Dim ColumnStyle2 As New System.Windows.Forms.ColumnStyle
        ColumnStyle2.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle2.Width = 150
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle2)
        '--- SetPoint Value-----
        Dim ColumnStyle3 As New System.Windows.Forms.ColumnStyle
        ColumnStyle3.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle3.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle3)
        '--- Flow Value-----
        Dim ColumnStyle4 As New System.Windows.Forms.ColumnStyle
        ColumnStyle4.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle4.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle4)
        '--- Totalizer -------
        Dim ColumnStyle5 As New System.Windows.Forms.ColumnStyle
        ColumnStyle5.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle5.Width = 150
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle5)
        '--- AlarmStatus---
        Dim ColumnStyle6 As New System.Windows.Forms.ColumnStyle
        ColumnStyle6.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle6.Width = 34
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle6)
        '--- Valve Mode -------
        Dim ColumnStyle7 As New System.Windows.Forms.ColumnStyle
        ColumnStyle7.SizeType = System.Windows.Forms.SizeType.Absolute
        ColumnStyle7.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle7)


        TableLayoutPanel1.RowStyles.Clear()
        ' Every row gets an absolute height of 24 pixels. With 4 devices the rows total 96 pixels
        ' plus borders.
        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            Dim RowStyle1 As New System.Windows.Forms.RowStyle
            RowStyle1.SizeType = System.Windows.Forms.SizeType.Absolute
            RowStyle1.Height = 24
            TableLayoutPanel1.RowStyles.Add(RowStyle1)
        Next

        ' Each column is filled by its own pass over the rows. Controls.Add places each control
        ' explicitly at its column and row, so the order of the passes does not affect placement.
        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- PLC ANALOG DEVICE NUMBER LABEL
            DeviceNum(k) = New Label
            DeviceNum(k).Size = New System.Drawing.Size(54, 20)
            DeviceNum(k).TextAlign = ContentAlignment.BottomLeft
            Dim eMargin9 As System.Windows.Forms.Padding = Me.DeviceNum(k).Margin
            DeviceNum(k).Margin = New System.Windows.Forms.Padding(eMargin9.Left, 4, eMargin9.Right, eMargin9.Bottom)
            If i >= 0 Then
                ' Device numbers are shown one-based, so slot value 0 is shown as "1".
                DeviceNum(k).Text = CStr(i + 1)
            End If
            TableLayoutPanel1.Controls.Add(DeviceNum(k), 0, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- TAG NAME LABEL
            TagName(k) = New Label
            TagName(k).Size = New System.Drawing.Size(140, 20)
            TagName(k).TextAlign = ContentAlignment.BottomLeft
            TagName(k).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
            If i >= 0 Then
                TagName(k).Text = myDeviceName(i)
            End If
            TableLayoutPanel1.Controls.Add(TagName(k), 1, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- SetPoint Text Box
            SetPoint(k) = New TextBox
            SetPoint(k).Size = New System.Drawing.Size(65, 14)
            SetPoint(k).Multiline = False
            SetPoint(k).MaxLength = 10
            SetPoint(k).BorderStyle = BorderStyle.FixedSingle
            ' Set point boxes take even TabIndex values 50 + 2k and valve boxes take odd values 51
            ' + 2k. Tabbing therefore moves from a row's set point to its valve and then to the
            ' next row. The valve handler relies on this numbering to find the row.
            SetPoint(k).TabIndex = ((k * 2) + 50)
            AddHandler SetPoint(k).KeyPress, AddressOf SetPText_KeyPress
            AddHandler SetPoint(k).Validating, AddressOf SetPText_Validating
            SetPoint(k).Margin = New System.Windows.Forms.Padding(2, 2, 0, 0)
            If i >= 0 Then
                SetPoint(k).Text = ComPorts.allPiDevices(i).SetPoint
            End If
            TableLayoutPanel1.Controls.Add(SetPoint(k), 2, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- Flow Rate Label
            FlowRate(k) = New Label
            FlowRate(k).Size = New System.Drawing.Size(110, 20)
            FlowRate(k).TextAlign = ContentAlignment.BottomLeft
            FlowRate(k).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
            If i >= 0 Then
                ' Flow is shown as the reading followed by the units from the matching
                ' allGiDevices record at the same index.
                FlowRate(k).Text = ComPorts.allPiDevices(i).VolFlow & " " & ComPorts.allGiDevices(i).VolFlowUnits
            End If
            TableLayoutPanel1.Controls.Add(FlowRate(k), 3, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- Totalizer Label
            Totalizer(k) = New Label
            Totalizer(k).Size = New System.Drawing.Size(140, 20)
            Totalizer(k).TextAlign = ContentAlignment.BottomLeft
            Totalizer(k).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
            If i >= 0 Then
                ' The totalizer shows a volume, so its unit comes from GetVolumeBasedEU applied to
                ' the device's flow units, not from the flow units themselves.
                totalUnits = Total1Panel.GetVolumeBasedEU(ComPorts.allGiDevices(i).VolFlowUnits)
                Totalizer(k).Text = ComPorts.allPiDevices(i).Total1Reading & " " & totalUnits
            End If
            TableLayoutPanel1.Controls.Add(Totalizer(k), 4, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '--- AlarmStatus Image
            FlowAlarm(k) = New Label
            FlowAlarm(k).Size = New System.Drawing.Size(44, 20)
            FlowAlarm(k).TextAlign = ContentAlignment.BottomLeft
            FlowAlarm(k).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
            If i >= 0 Then FlowAlarm(k).Text = ComPorts.allPiDevices(i).FlowAlarmReading
            TableLayoutPanel1.Controls.Add(FlowAlarm(k), 5, k)
        Next

        For k As Integer = 0 To (TableLayoutPanel1.RowCount - 1)
            i = AllPIDevIndexes(k)

            '-- ValveMode combobox
            ValveMode(k) = New ComboBox
            ValveMode(k).Size = New System.Drawing.Size(65, 10)
            ValveMode(k).DropDownStyle = ComboBoxStyle.DropDownList
            ' The handler is attached before SelectedItem is set below, so filling the box raises
            ' SelectedIndexChanged. The handler ignores that event because the new box does not
            ' have focus.
            AddHandler ValveMode(k).SelectedIndexChanged, AddressOf cmbValveMode_SelectedIndexChanged
            ValveMode(k).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
            ValveMode(k).TabIndex = ((k * 2) + 51)
            If i >= 0 Then
                ' A freshly created box always has zero items, so valid rows always get the three
                ' choices. Any stored code other than C, A or O is shown as "Close".
                If ValveMode(k).Items.Count = 0 Then
                    ValveMode(k).Items.AddRange(New String() {"Close", "Auto", "Open"})
                    Dim myVM As String = "Close"
                    Select Case ComPorts.allGiDevices(i).ValveMode
                        Case "C"
                            myVM = "Close"
                        Case "A"
                            myVM = "Auto"
                        Case "O"
                            myVM = "Open"
                    End Select
                    ValveMode(k).SelectedItem = myVM
                End If
            End If
            TableLayoutPanel1.Controls.Add(ValveMode(k), 6, k)
        Next


        ' SuspendLayout and ResumeLayout surround the rebuild so the panel lays out once, not
        ' after each of the many added controls.
        Me.TableLayoutPanel1.ResumeLayout()

    End Sub

    ''' <summary>
    ''' The poll timer tmrAllPIRead is stopped on entry. It is restarted only when nothing is sent,
    ''' so after a valve command it stays stopped. FindFocussedControl decides whether the user made
    ''' the change.
    ''' </summary>
    Private Sub cmbValveMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        tmrAllPIRead.Stop()
        Dim activeControl As Control = FindFocussedControl(Me)

        ' Row index comes from TabIndex: valve boxes use 51 + 2k (odd), set point boxes use 50 +
        ' 2k. For example, TabIndex 57 gives (57 - 51) / 2 = 3, row 3. Only a change made in the
        ' focused valve box is sent, so a selection set while building the table sends nothing.
        If activeControl Is sender Then
            ' Valve TabIndex values are odd, so the difference from 51 is always even and the
            ' division never rounds.
            Dim k As Integer = ((activeControl.TabIndex - 51) / 2)
            Dim i As Integer = AllPIDevIndexes(k)
            If Len(ValveMode(k).SelectedItem.ToString) > 0 Then
                Dim tempVm As String = "C"
                Select Case ValveMode(k).SelectedItem.ToString
                    Case "Close"
                        tempVm = "C"
                    Case "Auto"
                        tempVm = "A"
                    Case "Open"
                        tempVm = "O"
                End Select
                ' The stored mode is updated before the command is queued, so later comparisons
                ' against ValveMode already see the new value.
                ComPorts.allGiDevices(i).ValveMode = tempVm

                ' AllPIindexHold keeps the previous CurDevInd before it is switched to this row's
                ' device. AllPIVMRequest and strAllPI_VM_Address record which device the queued
                ' valve command is for.
                AllPIVMRequest = True
                AllPIindexHold = CurDevInd
                CurDevInd = i
                strAllPI_VM_Address = ComPorts.allGiDevices(i).RS485Address
                ' The command is built from the stored code, so choosing "Auto" queues "v,A" with
                ' an uppercase letter, unlike the radio buttons, which queue "v,a".
                ComPorts.SendComandToTxQueue("v," & ComPorts.allGiDevices(i).ValveMode)

            Else
                tmrAllPIRead.Start()
            End If

        Else
            tmrAllPIRead.Start()
        End If


    End Sub

End Class
