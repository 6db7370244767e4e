Imports System.Globalization

''' <summary>
''' RS485Bus and AppdbData are parallel lists, and entry i of each describes device i. btnOK_Click
''' clears and rebuilds both from the grid in one pass, which keeps them aligned.
''' </summary>
Public Class BusSettingsDialog

    ' Number of active devices, counted by the callers that load the bus table.
    Friend ActiveDeviceNumber As Integer

    ' The record every new device starts with (the same one CreateRS485DatabaseFile writes).
    Private Const DefaultRecord As String = "0,D,C,D,5.0,5.0,N,N,D,5.0,-1.0,N,D,0,1.0,%,0.0,1.0,M"

    ''' <summary>
    ''' Builds the bus table from My.Settings.RS485Bus ("Number,Address,Name,Active" per device)
    ''' and loads each device's record from My.Settings.AppdbData into allGiDevices.
    ''' </summary>
    Friend Function GetBusTable() As DataTable
        Dim table As New DataTable("RS485Bus")
        table.Columns.Add("Number", GetType(Integer))
        table.Columns.Add("Address", GetType(String))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Active", GetType(String))
        ' Number is the key, so two saved entries with the same number make Rows.Add throw.
        ' btnOK_Click numbers entries 1..n, which keeps them distinct.
        table.PrimaryKey = New DataColumn() {table.Columns("Number")}

        ' A missing list becomes an empty one, because the handlers below use both lists without a
        ' Nothing check.
        If My.Settings.RS485Bus Is Nothing Then My.Settings.RS485Bus = New Specialized.StringCollection
        If My.Settings.AppdbData Is Nothing Then My.Settings.AppdbData = New Specialized.StringCollection
        Dim i As Integer = 0
        For Each entry As String In My.Settings.RS485Bus
            Dim fields() As String = entry.Split(","c)
            ' An entry with fewer than four fields, such as "3,12,Pump", is skipped without
            ' advancing i. Rows stop at 64, matching the device loop.
            If fields.Length < 4 OrElse i > 63 Then Continue For
            table.Rows.Add(CInt(Val(fields(0))), fields(1), fields(2), fields(3))
            i += 1
        Next
        ' Every device index the reply handlers write must have a record.
        Do While My.Settings.AppdbData.Count < Math.Max(table.Rows.Count, 1)
            ' For example, three rows and one saved record gives two appended defaults, and an
            ' empty bus still keeps one record.
            My.Settings.AppdbData.Add(DefaultRecord)
        Loop
        ' Rows map to devices by position, not by Number. Slots past the last row are marked
        ' absent but still load any saved record.
        For i = 0 To 63
            If i < table.Rows.Count Then
                ComPorts.allGiDevices(i).RS485Address = table.Rows(i).Item("Address").ToString
                ' Any Active text except "0", including empty text, counts as present.
                ComPorts.allGiDevices(i).PresentOnBus = table.Rows(i).Item("Active").ToString <> "0"
            Else
                ComPorts.allGiDevices(i).PresentOnBus = False
            End If
            If i < My.Settings.AppdbData.Count Then SetStringRecord(i, My.Settings.AppdbData(i))
        Next
        MainForm.TableExsist = table.Rows.Count > 0
        Return table
    End Function

    ''' <summary>
    ''' The 19-field settings record of a device, as stored in My.Settings.AppdbData.
    ''' </summary>
    Friend Function GetStringRecord(ByVal devIndex As Integer) As String
        ' The field order must match the indices SetStringRecord reads. Num writes doubles with a
        ' point, so no number adds a comma.
        With ComPorts.allGiDevices(devIndex)
            Return String.Join(",", New String() {.GasTableNumber, .SetRefMode, .ValveMode, .FlowAlarmMode,
                Num(.HighFlowAlarmLimit), Num(.LowFlowAlarmLimit), .DigOptOut1, .DigOptOut2, .Total1Mode,
                Num(.StartTotal1atFlow), Num(.Total1VolLimit), .TotalAction, .KfactorMode, .KFInternalIndex,
                .KFUserDefindVal, .VolFlowUnits, .SavedSetPoint, .UDUnitKfactor, .UDUnitTimeBase})
        End With
    End Function

    Private Sub SetStringRecord(ByVal devIndex As Integer, ByVal record As String)
        ' Appending 18 commas gives at least 19 parts. "3,D" yields f(0)="3", f(1)="D" and empty
        ' strings for the rest, and parts past f(18) are ignored.
        Dim f() As String = (record & New String(","c, 18)).Split(","c)
        With ComPorts.allGiDevices(devIndex)
            .GasTableNumber = f(0) : .SetRefMode = f(1) : .ValveMode = f(2) : .FlowAlarmMode = f(3)
            .HighFlowAlarmLimit = Val(f(4)) : .LowFlowAlarmLimit = Val(f(5))
            .DigOptOut1 = f(6) : .DigOptOut2 = f(7) : .Total1Mode = f(8)
            .StartTotal1atFlow = Val(f(9)) : .Total1VolLimit = Val(f(10)) : .TotalAction = f(11)
            .KfactorMode = f(12) : .KFInternalIndex = f(13) : .KFUserDefindVal = f(14)
            .VolFlowUnits = f(15) : .SavedSetPoint = f(16) : .UDUnitKfactor = f(17) : .UDUnitTimeBase = f(18)
        End With
    End Sub

    ' Each time the dialog shows, the grid is refilled from the saved bus, each row carrying its
    ' device record.
    Private Sub BusSettingsDialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Hiding also raises this event, so only showing refills the grid.
        If Not Visible Then Exit Sub
        dgvBus.Rows.Clear()
        For i As Integer = 0 To My.Settings.RS485Bus.Count - 1
            Dim f() As String = My.Settings.RS485Bus(i).Split(","c)
            ' The Active column becomes a Boolean for the check box. The last column holds the
            ' record, or DefaultRecord when AppdbData is shorter than the bus list.
            dgvBus.Rows.Add(f(0), f(1), f(2), f(3) <> "0", If(i < My.Settings.AppdbData.Count, My.Settings.AppdbData(i), DefaultRecord))
        Next
    End Sub

    ' Saves the rows renumbered 1..n (a comma would split an entry), then refreshes the main
    ' window's device list and totals.
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.RS485Bus.Clear()
        My.Settings.AppdbData.Clear()
        For Each row As DataGridViewRow In dgvBus.Rows
            If row.IsNewRow Then Continue For
            ' The number is the count before Add, giving 1, 2, 3. Appending "" turns an empty cell
            ' into text, and a name "Pump,A" is saved as "PumpA".
            My.Settings.RS485Bus.Add(My.Settings.RS485Bus.Count + 1 & "," & Replace(row.Cells(1).Value & "", ",", "") & "," &
                Replace(row.Cells(2).Value & "", ",", "") & "," & If(row.Cells(3).Value, "1", "0"))
            ' A row added in the grid has no record, so it gets DefaultRecord.
            My.Settings.AppdbData.Add(If(row.Cells(4).Value, DefaultRecord))
        Next
        My.Settings.Save()
        MainForm.RS485BusTable = GetBusTable()
        ActiveDeviceNumber = MainForm.RS485BusTable.Select("Active <> '0'").Length
        ' This clamps to the last device. Cutting five devices to three turns 4 into 2, and an
        ' empty bus gives 0.
        My.Settings.SavedDevInd = Math.Min(My.Settings.SavedDevInd, Math.Max(My.Settings.RS485Bus.Count - 1, 0))
        MainForm.ToolStripComboBox1.Items.Clear()
        MainForm.ToolStripStatusLabel8.Text = "Total Devices: " & My.Settings.RS485Bus.Count & "/" & ActiveDeviceNumber
        MainForm.DisplayDeviceAddresses()
        ' With no selection, SelectedIndex is -1, so the label reads "Current Device: 0".
        MainForm.ToolStripStatusLabel7.Text = "Current Device: " & MainForm.ToolStripComboBox1.SelectedIndex + 1
        Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is saved here. The next show refills the grid, which drops unsaved edits.
        Hide()
    End Sub

    Private Shared Function Num(ByVal value As Double) As String
        ' The format keeps one to four decimals, so 5 gives "5.0" and 0.123456 gives "0.1235".
        Return value.ToString("0.0###", CultureInfo.InvariantCulture)
    End Function

End Class
