Imports System.IO.Ports

''' <summary>
''' Port and control settings. MainForm creates one instance with New and listens to the
''' Shared events, which report the values when the user presses OK.
''' </summary>
Public Class PortSettingsDialog

    ''' <summary>
    ''' Shared, so handlers see the event whichever instance raises it; btnOK_Click uses it for a
    ''' red "DisplayStatus" message on bad input and for "DisplayCurrentSettings" after a successful
    ''' OK.
    ''' </summary>
    Friend Shared Event UserInterfaceData As ComPorts.UserInterfaceDataEventHandler
    ''' <summary>
    ''' userInterfaceType is True for RS-485. btnOK_Click raises this only when a port is selected.
    ''' </summary>
    Friend Shared Event UserInterfacePortSettings(ByVal userPort As String, ByVal userBitRate As Integer, _
        ByVal userHandshake As Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)
    ''' <summary>
    ''' Raised on every OK that passes validation, even when no port is selected.
    ''' </summary>
    Friend Shared Event UserInterfaceControlSettings(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, _
        ByVal userPVSampleInt As Integer, ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, _
        ByVal userPIlogMask As Integer)

    ' The port name at the last SavePortParameters.
    Friend oldPortName As String
    ' Snapshots taken by SavePortParameters and SaveControlParameters; Cancel restores them.
    Private savedPortValues() As String
    ''' <summary>
    ''' Both snapshots hold strings in a fixed order that btnCancel_Click reads back by index, so
    ''' PortValues, ControlValues and the restore code must change together.
    ''' </summary>
    Private savedControlValues() As String

    Public Sub New()
        InitializeComponent()
        ' Rates are stored as boxed Integers, so selecting 9600 matches by value and btnOK_Click
        ' can read the item back with CInt.
        cmbBitRate.Items.AddRange(New Object() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200})
        cmbBitRate.SelectedItem = 9600
        cmbHandshaking.Items.AddRange(New Object() {Handshake.None, Handshake.XOnXOff, Handshake.RequestToSend, Handshake.RequestToSendXOnXOff})
        cmbHandshaking.SelectedIndex = 0
        cmbInterfaceType.Items.AddRange(New Object() {"RS-232", "RS-485"})
        cmbInterfaceType.SelectedIndex = 0
        ' MainForm_Load tests ComPorts.comPortExists right after creating this dialog.
        DisplayComPorts()
    End Sub

    ''' <summary>
    ''' Fills the port list from ComPorts.myPortNames, in the same order.
    ''' </summary>
    Friend Sub DisplayComPorts()
        ' The selection is captured before the list is cleared and then looked up again by name,
        ' so a refresh keeps the chosen port when it still exists.
        Dim selected As Object = cmbPort.SelectedItem
        ComPorts.FindComPorts()
        cmbPort.Items.Clear()
        If ComPorts.comPortExists Then cmbPort.Items.AddRange(ComPorts.myPortNames)
        If selected IsNot Nothing Then SelectComPort(selected.ToString)
    End Sub

    Friend Sub SelectComPort(ByVal portName As String)
        cmbPort.SelectedIndex = -1
        ' The match ignores case, so "com3" selects "COM3"; if several items match, the last one
        ' wins.
        For i As Integer = 0 To cmbPort.Items.Count - 1
            If String.Compare(cmbPort.Items(i).ToString, portName, True) = 0 Then cmbPort.SelectedIndex = i
        Next
        ' With no match the first port is chosen; an empty list leaves the index at -1.
        If cmbPort.SelectedIndex < 0 AndAlso cmbPort.Items.Count > 0 Then cmbPort.SelectedIndex = 0
    End Sub

    Friend Sub SelectBitRate(ByVal bitRate As Integer)
        ' A rate missing from the list, such as 14400, is appended first so that it can be
        ' selected.
        If Not cmbBitRate.Items.Contains(bitRate) Then cmbBitRate.Items.Add(bitRate)
        cmbBitRate.SelectedItem = bitRate
    End Sub

    Friend Sub SelectHandshaking(ByVal handshake As Handshake)
        ' If the value is not found the index stays -1, and the first entry (Handshake.None) is
        ' used instead.
        cmbHandshaking.SelectedItem = handshake
        If cmbHandshaking.SelectedIndex < 0 Then cmbHandshaking.SelectedIndex = 0
    End Sub

    ' True selects RS-485, as My.Settings.InterfaceType stores it.
    Friend Sub SelectInterfaceType(ByVal isRS485 As Boolean)
        cmbInterfaceType.SelectedItem = If(isRS485, "RS-485", "RS-232")
    End Sub

    Friend Function GetPIlogMask() As Integer
        ' Each box sets one bit: CheckBox2 is 1, CheckBox3 is 2 and CheckBox4 is 4, so checking
        ' the last two gives 6.
        Return If(CheckBox2.Checked, 1, 0) Or If(CheckBox3.Checked, 2, 0) Or If(CheckBox4.Checked, 4, 0)
    End Function

    Private Function PortValues() As String()
        ' Index 0 is the port name, which SavePortParameters also copies to oldPortName.
        Return New String() {CStr(cmbPort.SelectedItem), CStr(cmbBitRate.SelectedItem), CStr(cmbHandshaking.SelectedItem), _
            CStr(cmbInterfaceType.SelectedItem), CStr(chkOpenComPortOnStartup.Checked), CStr(chkMonitor.Checked)}
    End Function

    Private Function ControlValues() As String()
        Return New String() {CStr(chkErrorRep.Checked), CStr(numErrEventLimit.Value), txtSampleInterval.Text, _
            txtLogSampleInterval.Text, txtRxTimeOut.Text, CStr(CheckBox1.Checked), CStr(GetPIlogMask())}
    End Function

    Friend Sub SavePortParameters()
        savedPortValues = PortValues()
        oldPortName = savedPortValues(0)
    End Sub

    Friend Sub SaveControlParameters()
        savedControlValues = ControlValues()
    End Sub

    ' True when a port value differs from the last snapshot, or when there is none yet.
    Friend ReadOnly Property ParameterChanged() As Boolean
        Get
            ' Both lists are joined with commas and compared as text; with no snapshot yet, any
            ' state counts as changed.
            Return savedPortValues Is Nothing OrElse String.Join(",", PortValues()) <> String.Join(",", savedPortValues)
        End Get
    End Property

    Friend Function ControlParameterChanged() As Boolean
        Return savedControlValues Is Nothing OrElse String.Join(",", ControlValues()) <> String.Join(",", savedControlValues)
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        For Each box As TextBox In New TextBox() {txtSampleInterval, txtLogSampleInterval, txtRxTimeOut}
            ' IsNumeric rejects text such as "abc", and values below 1 such as "0.5" fail too;
            ' checking stops at the first bad box, focuses it and raises no settings event.
            If Not IsNumeric(box.Text) OrElse Val(box.Text) < 1 Then
                RaiseEvent UserInterfaceData("DisplayStatus", "Enter a number of at least 1.", Color.Red)
                MsgBox("Enter a number of at least 1.", MsgBoxStyle.Exclamation, Me.Text)
                box.Focus()
                Exit Sub
            End If
        Next
        If cmbPort.SelectedIndex > -1 Then
            RaiseEvent UserInterfacePortSettings(cmbPort.SelectedItem.ToString, CInt(cmbBitRate.SelectedItem), _
                CType(cmbHandshaking.SelectedItem, Handshake), cmbInterfaceType.SelectedItem.ToString = "RS-485", chkMonitor.Checked)
        End If
        ' Val then CInt rounds halves to even, so "2.5" becomes 2 and "3.5" becomes 4.
        RaiseEvent UserInterfaceControlSettings(chkErrorRep.Checked, CInt(numErrEventLimit.Value), CInt(Val(txtSampleInterval.Text)), _
            CInt(Val(txtLogSampleInterval.Text)), CInt(Val(txtRxTimeOut.Text)), GetPIlogMask())
        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        ' Hidden rather than closed, so the same instance and its snapshots are reused when the
        ' dialog is shown again.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Each group is restored only when a snapshot exists; otherwise the edited values stay on
        ' the hidden form.
        If savedPortValues IsNot Nothing Then
            SelectComPort(savedPortValues(0))
            SelectBitRate(CInt(savedPortValues(1)))
            SelectHandshaking(CType([Enum].Parse(GetType(Handshake), savedPortValues(2)), Handshake))
            cmbInterfaceType.SelectedItem = savedPortValues(3)
            chkOpenComPortOnStartup.Checked = CBool(savedPortValues(4))
            chkMonitor.Checked = CBool(savedPortValues(5))
        End If
        If savedControlValues IsNot Nothing Then
            chkErrorRep.Checked = CBool(savedControlValues(0))
            numErrEventLimit.Value = CDec(savedControlValues(1))
            txtSampleInterval.Text = savedControlValues(2)
            txtLogSampleInterval.Text = savedControlValues(3)
            txtRxTimeOut.Text = savedControlValues(4)
            CheckBox1.Checked = CBool(savedControlValues(5))
            ' The stored mask is split into its three bits, so 5 checks CheckBox2 and CheckBox4
            ' and clears CheckBox3.
            Dim mask As Integer = CInt(savedControlValues(6))
            CheckBox2.Checked = (mask And 1) <> 0
            CheckBox3.Checked = (mask And 2) <> 0
            CheckBox4.Checked = (mask And 4) <> 0
        End If
        Me.Hide()
    End Sub

End Class
