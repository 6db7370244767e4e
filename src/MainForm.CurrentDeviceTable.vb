' Builds the one-row "Controller PI Data" table showing the selected device's number, name,
' editable set point, flow reading, totalizer reading and flow alarm. It also handles menu and
' button actions that queue serial commands. The totalizer reset goes straight into the transmit
' queue for the current device. A global command is sent to each device present on the bus, one
' per timer tick, with CurDevInd and strCurrentAddress pointing at each device in turn and then
' set back to the selected device. The menu and tool strip stay disabled while the timer walks the
' bus.
Imports System.Threading
Imports System.Runtime.InteropServices


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form





    ''' <summary>
    ''' Rebuilds TableLayoutPanel1 from scratch on each call, clearing old controls and styles and
    ''' then adding one control per column in row 0. When CurDevInd is negative, meaning no device
    ''' is selected, every control is still created and placed but left blank, so the table keeps
    ''' its shape.
    ''' </summary>
    Friend Sub InitializeTableLayoutCurrent()
        ' Stays empty unless a device is selected; it is then filled with units derived from that
        ' device's volume flow units.
        Dim TotalEU As String = ""

        GroupBox3.Text = "Controller PI Data"
        GroupBox3.Visible = True
        '**** Build Holding Register Table
        TableLayoutPanel1.SuspendLayout()
        ' Clearing first keeps repeated calls from stacking extra controls, and layout stays
        ' suspended until ResumeLayout at the end.
        TableLayoutPanel1.Controls.Clear()
        TableLayoutPanel1.ColumnCount = 6
        TableLayoutPanel1.RowCount = 1
        TableLayoutPanel1.CellBorderStyle = Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        '  Column #0
        TableLayoutPanel1.ColumnStyles.Clear()
        ' Six fixed-width columns of 50, 150, 70, 120, 150 and 34 pixels (574 in all), in the same
        ' order as the controls added below: number, name, set point, flow, total, alarm.
        Dim ColumnStyle1 As New Windows.Forms.ColumnStyle()
        ColumnStyle1.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle1.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle1)

        Dim ColumnStyle2 As New Windows.Forms.ColumnStyle()
        ColumnStyle2.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle2.Width = 150
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle2)

        Dim ColumnStyle3 As New Windows.Forms.ColumnStyle()
        ColumnStyle3.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle3.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle3)

        Dim ColumnStyle4 As New Windows.Forms.ColumnStyle()
        ColumnStyle4.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle4.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle4)

        Dim ColumnStyle5 As New Windows.Forms.ColumnStyle()
        ColumnStyle5.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle5.Width = 150
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle5)

        Dim ColumnStyle6 As New Windows.Forms.ColumnStyle()
        ColumnStyle6.SizeType = Windows.Forms.SizeType.Absolute
        ColumnStyle6.Width = 34
        TableLayoutPanel1.ColumnStyles.Add(ColumnStyle6)



        ' One fixed 24-pixel row; each 20-pixel label plus its top margin of 4 fills it.
        TableLayoutPanel1.RowStyles.Clear()
        '  Row #0
        Dim RowStyle1 As New Windows.Forms.RowStyle()
        RowStyle1.SizeType = Windows.Forms.SizeType.Absolute
        RowStyle1.Height = 24
        TableLayoutPanel1.RowStyles.Add(RowStyle1)

        DeviceNum(0) = New Windows.Forms.Label()
        DeviceNum(0).Size = New System.Drawing.Size(54, 20)
        DeviceNum(0).TextAlign = System.Drawing.ContentAlignment.BottomLeft
        ' Keeps the label's default left, right and bottom margins and only changes the top to 4,
        ' matching the other labels in the row.
        Dim currDeviceMargin As Padding = DeviceNum(0).Margin
        DeviceNum(0).Margin = New Padding(currDeviceMargin.Left, 4, currDeviceMargin.Right, currDeviceMargin.Bottom)
        ' Shown 1-based, so index 0 appears as "1".
        If CurDevInd >= 0 Then
            DeviceNum(0).Text = CStr(CurDevInd + 1)
        End If
        TableLayoutPanel1.Controls.Add(DeviceNum(0), 0, 0)


        TagName(0) = New Windows.Forms.Label()
        TagName(0).Size = New System.Drawing.Size(140, 20)
        TagName(0).TextAlign = System.Drawing.ContentAlignment.BottomLeft
        TagName(0).Margin = New Padding(0, 4, 0, 0)

        If CurDevInd >= 0 Then
            TagName(0).Text = myDeviceName(CurDevInd)
        End If

        TableLayoutPanel1.Controls.Add(TagName(0), 1, 0)


        SetPoint(0) = New Windows.Forms.TextBox()  'Set Point
        SetPoint(0).Size = New System.Drawing.Size(65, 14)
        SetPoint(0).Multiline = False
        SetPoint(0).MaxLength = 10
        SetPoint(0).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        ' Handlers are attached again on every rebuild because the text box is a new object each
        ' time.
        AddHandler SetPoint(0).KeyPress, AddressOf SetPText_KeyPressCurrent
        AddHandler SetPoint(0).Validating, AddressOf SetPText_ValidatingCurrent
        SetPoint(0).Margin = New Padding(2, 2, 0, 0)

        If CurDevInd >= 0 Then
            SetPoint(0).Text = ComPorts.allPiDevices(CurDevInd).SetPoint
        End If

        TableLayoutPanel1.Controls.Add(SetPoint(0), 2, 0)


        FlowRate(0) = New Windows.Forms.Label()  'Flow Reading
        FlowRate(0).Size = New System.Drawing.Size(110, 20)
        FlowRate(0).TextAlign = System.Drawing.ContentAlignment.BottomLeft
        FlowRate(0).Margin = New Padding(0, 4, 0, 0)

        If CurDevInd >= 0 Then
            ' The reading comes from the PI device record, while the units text comes from the GI
            ' device record at the same index.
            FlowRate(0).Text = ComPorts.allPiDevices(CurDevInd).VolFlow & " " & ComPorts.allGiDevices(CurDevInd).VolFlowUnits
        End If

        TableLayoutPanel1.Controls.Add(FlowRate(0), 3, 0)


        Totalizer(0) = New Windows.Forms.Label()
        Totalizer(0).Size = New System.Drawing.Size(140, 20)
        Totalizer(0).TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Totalizer(0).Margin = New Padding(0, 4, 0, 0)

        If CurDevInd >= 0 Then
            ' Total units are derived from the flow units through Total1Panel.GetVolumeBasedEU and
            ' appended after the reading.
            TotalEU = Total1Panel.GetVolumeBasedEU(ComPorts.allGiDevices(CurDevInd).VolFlowUnits)
            Totalizer(0).Text = ComPorts.allPiDevices(CurDevInd).Total1Reading & " " & TotalEU
        End If

        TableLayoutPanel1.Controls.Add(Totalizer(0), 4, 0)


        FlowAlarm(0) = New Windows.Forms.Label()  'Flow Alarm
        FlowAlarm(0).Size = New System.Drawing.Size(44, 20)
        FlowAlarm(0).TextAlign = System.Drawing.ContentAlignment.BottomLeft
        FlowAlarm(0).Margin = New Padding(0, 4, 0, 0)

        If CurDevInd >= 0 Then
            'its a label and not a checkbox, so use text and not checked
            FlowAlarm(0).Text = ComPorts.allPiDevices(CurDevInd).FlowAlarmReading
        End If

        TableLayoutPanel1.Controls.Add(FlowAlarm(0), 5, 0)


        TableLayoutPanel1.ResumeLayout()

    End Sub


    ''' <summary>
    ''' Asks for confirmation first; on Yes it queues three commands in a fixed order ("t,d", then
    ''' "t,z", then "v,s"), and on No nothing is sent.
    ''' </summary>
    Private Sub btnTotalReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTotalReset.Click
        'Send Totalizer 2 reset command

        Dim myMessage As String = "Are you sure that you would like to Reset Totalizer?"
        Dim myCaption As String = "Totalizer Reset Requst"
        Dim MyButtons As System.Windows.Forms.MessageBoxButtons = MessageBoxButtons.YesNo
        Dim response As DialogResult = MessageBox.Show(myMessage, myCaption, MyButtons)

        If response = System.Windows.Forms.DialogResult.Yes Then

            ComPorts.SendComandToTxQueue("t,d")
            ComPorts.SendComandToTxQueue("t,z")
            ComPorts.SendComandToTxQueue("v,s")

        End If

    End Sub


    ' Commands > Global Commands: the command goes to every active device on the bus, one device
    ' a tick, once the previous one has answered or timed out, because the address is taken when
    ' a command is transmitted (as SyncAllActiveDev and tmrSincAll do).
    Private WithEvents tmrGlobalCommand As New System.Windows.Forms.Timer With {.Interval = 100}
    ''' <summary>
    ''' Command text chosen by the last menu click; the same string is queued once for each device
    ''' found.
    ''' </summary>
    Private GlobalCommand As String
    ''' <summary>
    ''' Bus slot being addressed: -1 before the first tick, 0 to 63 while walking, and 64 once past
    ''' the last slot.
    ''' </summary>
    Private GlobalDevInd As Integer

    Private Sub GlobalCommands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogToolStripMenuItem.Click, DigitalToolStripMenuItem.Click, CloseToolStripMenuItem.Click, AutoToolStripMenuItem.Click, OpenToolStripMenuItem.Click, SetPointToolStripMenuItem.Click
        ' Select Case True runs the first Case whose sender test holds; Case Else covers the
        ' set-point item, the only other handled menu entry.
        Select Case True
            Case sender Is AnalogToolStripMenuItem : GlobalCommand = "m,a"
            Case sender Is DigitalToolStripMenuItem : GlobalCommand = "m,d"
            Case sender Is CloseToolStripMenuItem : GlobalCommand = "v,c"
            Case sender Is AutoToolStripMenuItem : GlobalCommand = "v,a"
            Case sender Is OpenToolStripMenuItem : GlobalCommand = "v,o"
            Case Else
                ' InputBox returns an empty string when cancelled or left blank, which ends the
                ' click without sending anything. For example, entering 25.5 produces "s,25.5".
                Dim value As String = InputBox("Set Point for all active devices:", "Global Set Point")
                If value = "" Then Exit Sub
                If Not IsNumeric(value) Then
                    MessageBox.Show("Set Point [" & value & "] is not a number.")
                    Exit Sub
                End If
                GlobalCommand = "s," & value
        End Select
        ' Opens the user port if it is closed and marks it ready, so the first tick is not held
        ' back by ReadyToTransmit.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Both bars stay disabled until the final tick re-enables them, so a second global command
        ' cannot start mid-walk.
        MenuStrip1.Enabled = False
        ToolStrip1.Enabled = False
        ' Starts at -1 so the first increment in the tick lands on slot 0.
        GlobalDevInd = -1
        tmrGlobalCommand.Start()
    End Sub

    Private Sub tmrGlobalCommand_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGlobalCommand.Tick
        ' Waits while the transmit queue still holds entries or the port is not ready. The next
        ' device is addressed only after the previous command has left the queue.
        If TxQueueTailIndex > 0 Or Not UserPort1.ReadyToTransmit Then Exit Sub
        ' Skips slots not present on the bus, and AndAlso stops before allGiDevices(64) is read.
        ' Example: with devices at 3 and 7, successive ticks address 3, then 7, then reach 64 and
        ' finish.
        Do
            GlobalDevInd += 1
        Loop While GlobalDevInd < 64 AndAlso Not allGiDevices(GlobalDevInd).PresentOnBus
        ' The reply handlers store the answer under CurDevInd; CurDevIndexTmp is the selected device.
        CurDevInd = If(GlobalDevInd < 64, GlobalDevInd, CurDevIndexTmp)
        ' Set before queueing so the command carries this device's address; on the last tick it
        ' points back at the selected device.
        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        If GlobalDevInd < 64 Then
            SendComandToTxQueue(GlobalCommand)
        Else
            tmrGlobalCommand.Stop()
            MenuStrip1.Enabled = True
            ToolStrip1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Delegates are delivering a function call from a secondary thread to the main thread. This is needed because we may want
    ''' to update controls or perform other kinds of operations that may only execute in the main thread. See:
    ''' http://www.codeproject.com/Articles/37642/Avoiding-InvokeRequired
    ''' http://www.codeproject.com/Tips/463402/Using-accessor-functions-to-replace-Invoke-in-Wind
    ''' http://stackoverflow.com/questions/661561/how-do-i-update-the-gui-from-another-thread
    ''' </summary>
    Private Delegate Sub AccessFormMarshalDelegate(ByVal action As String, ByVal textToAdd As String, ByVal textColor As System.Drawing.Color)


End Class
