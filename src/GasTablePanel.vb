' Displays and changes the gas table selected on the current device, using the device entry at
' MainForm.CurDevInd. Commands are placed on the ComPorts transmit queue, which sends them to the
' device. Loading the panel or pressing Reset sends a "g," command with the device's current table
' number. Execute sends "g," only when the chosen table differs. Every path then starts Timer1,
' which queues a fixed follow-up batch one second later.
Imports System.IO
Imports System.Collections.ObjectModel

Public Class GasTablePanel
    Public Shared panelInstance As GasTablePanel
    Private searchResults As ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards As String()
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Creates the panel on the first call and returns that same object later. Because
    ''' panelInstance is public, other code can replace or clear it.
    ''' </summary>
    Public Shared Function GetInstance() As GasTablePanel
        If (panelInstance Is Nothing) Then
            panelInstance = New GasTablePanel()
        End If

        Return panelInstance
    End Function

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Layout is suspended while the base-class controls are adjusted. The device query runs only
    ''' after layout resumes. SetUpCompleted becomes True only after that query has been queued.
    ''' </summary>
    Private Sub FindDirectories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()

        MyBase.GroupBox2.Text = "Current Gas Table"
        ExececuteMethodButton.Visible = True
        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub
    Private Sub InitializeUserControls()
        MyBase.MethodNameLabel.Text = ""
        MyBase.MethodNameLabel.Visible = False
    End Sub
    Private Sub UpdateParameters()
        'Have to be able to read and write Table #11 to Gas Inspector
        Timer1.Interval = 1000
        Timer1.Enabled = True

        ' Sends the stored table number back unchanged, so the device reports its current table.
        ComPorts.SendComandToTxQueue("g," + ComPorts.allGiDevices(MainForm.CurDevInd).GasTableNumber)

        Timer1.Start()
    End Sub

    Private Sub txtAlarmHTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer

        KeyAscii = Asc(e.KeyChar)

        ' Accepts digits, backspace (8), minus (45) and period (46). Any other key is rejected by
        ' setting e.Handled.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then KeyAscii = 0

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub txtAlarmLTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer

        KeyAscii = Asc(e.KeyChar)

        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then KeyAscii = 0

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        'Have to be able to read and write Table #11 to Gas Inspector
        Timer1.Interval = 1000

        ' The spinner is one-based and the device table number is zero-based. For example, stored
        ' table 3 matches a spinner value of 4, so no "g," command is sent. A value of 5 sends
        ' "g,4".
        If NumericUpDown1.Value <> CInt(ComPorts.allGiDevices(MainForm.CurDevInd).GasTableNumber) + 1 Then
            ComPorts.SendComandToTxQueue("g," + CStr(NumericUpDown1.Value - 1))

        End If
        Timer1.Enabled = True
        Timer1.Start()
    End Sub
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub
    ''' <summary>
    ''' Val reads the leading number of each string, so a non-numeric string counts as 0. The checks
    ''' run in order and only the first failure is shown. For example, Hi 30 and Low 40 pass both
    ''' range checks but fail the ordering check.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean

        Dim ReturnValue As Boolean = True

        Dim TempHi As Double = Val(HiLimit)
        Dim TempLow As Double = Val(LowLimit)

        If (TempHi > 260.0 Or TempLow > 260.0) Then
            MessageBox.Show("Temperature Alarm Limits Values more than 260 deg C: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
            ReturnValue = False
        Else
            If (TempHi < -20.1 Or TempLow < -20.1) Then
                MessageBox.Show("Temperature Alarm Limits Values less than -20.1 deg C: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
                ReturnValue = False
            Else
                If (TempLow >= TempHi) Then
                    MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
                    ReturnValue = False
                End If
            End If
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' The timer is stopped on its first tick, so each start produces a single batch of queued
    ''' commands about 1000 ms later.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Stop()
        Timer1.Enabled = False
        ComPorts.SendComandToTxQueue("e")
        ComPorts.SendComandToTxQueue("mr,100")
        ComPorts.SendComandToTxQueue("mr,104")
        ComPorts.SendComandToTxQueue("mr,105")
        ComPorts.SendComandToTxQueue("mr,108")
        ComPorts.SendComandToTxQueue("mr,109")

    End Sub

End Class
