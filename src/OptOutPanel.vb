''' <summary>
''' Gives each of two relay outputs a behaviour chosen from a combo box and queues a relay command
''' for the current device when the user commits a choice. On load, the combos are filled, and then
''' UpdateParameters shows the main form's progress bar and queues an "r,n,s" command for each
''' relay. The reset button repeats those two commands. A choice is sent through SendComandToTxQueue
''' only when its code differs from the value stored in allGiDevices at MainForm.CurDevInd.
''' GetInstance creates one shared instance on first use and returns it after that.
''' </summary>
Public Class OptOutPanel

    Public Shared panelInstance As OptOutPanel
    ''' <summary>
    ''' Set to True only at the end of the Load handler, after the first UpdateParameters call has
    ''' queued its commands.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As OptOutPanel
        If panelInstance Is Nothing Then panelInstance = New OptOutPanel
        Return panelInstance
    End Function

    Private Sub FindDirectories_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Relays Assignment"

        ExececuteMethodButton.Visible = False


        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False


        ' Items are added only when the list is empty, so running Load again does not add them
        ' twice.
        If cmbOptOut1.Items.Count = 0 Then
            cmbOptOut1.Items.AddRange(New String() {"Disabled", "Tot reading > limit", "High Flow Alarm", "Low Flow Alarm", "Range Between H & L Flow"})
            cmbOptOut1.SelectedItem = "Disabled"
        End If
        If cmbOptOut2.Items.Count = 0 Then
            cmbOptOut2.Items.AddRange(New String() {"Disabled", "Tot reading > limit", "High Flow Alarm", "Low Flow Alarm", "Range Between H & L Flow"})
            cmbOptOut2.SelectedItem = "Disabled"
        End If
    End Sub


    Private Sub cmbOptOut1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut1.SelectedIndexChanged
    End Sub

    Private Sub cmbOptOut1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut1.SelectionChangeCommitted
        ' The selected index maps to a one-letter code: 0 is N, 1 is T, 2 is H, 3 is L and 4 is R.
        ' Any other index, such as -1, keeps the default N.
        Dim cmdValue As String = "N"
        Select Case cmbOptOut1.SelectedIndex
            Case 0
                cmdValue = "N"
            Case 1
                cmdValue = "T"
            Case 2
                cmdValue = "H"
            Case 3
                cmdValue = "L"
            Case 4
                cmdValue = "R"
        End Select
        ' For example, picking "High Flow Alarm" gives H, so "r,1,H" is queued unless DigOptOut1
        ' already holds H.
        If allGiDevices(MainForm.CurDevInd).DigOptOut1 <> cmdValue Then SendComandToTxQueue("r,1," & cmdValue)
    End Sub

    Private Sub cmbOptOut2_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut2.SelectionChangeCommitted
        Dim cmdValue As String = "N"
        Select Case cmbOptOut2.SelectedIndex
            Case 0
                cmdValue = "N"
            Case 1
                cmdValue = "T"
            Case 2
                cmdValue = "H"
            Case 3
                cmdValue = "L"
            Case 4
                cmdValue = "R"
        End Select
        ' Uses the same mapping as relay 1, but the command is "r,2,<code>" and the comparison is
        ' against DigOptOut2.
        If allGiDevices(MainForm.CurDevInd).DigOptOut2 <> cmdValue Then SendComandToTxQueue("r,2," & cmdValue)
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        ' Undoes the hiding done in Load once the button loses focus.
        ExececuteMethodButton.Visible = True
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ' Queues the commands in relay order, 1 and then 2. Nothing in this method waits for a
        ' reply or moves the bar past 1.
        SendComandToTxQueue("r,1,s")
        SendComandToTxQueue("r,2,s")
    End Sub

End Class
