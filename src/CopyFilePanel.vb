''' <summary>
''' Shows the read-only general information for the device at MainForm.CurDevInd as a single shared
''' panel returned by GetInstance. Loading the panel and pressing Reset Values both run
''' UpdateParameters. That method fills the labels from the stored allGiDevices and allPiDevices
''' entries at that index, then queues reads whose replies refresh the same labels.
''' </summary>
Public Class CopyFilePanel

    Public Shared panelInstance As CopyFilePanel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As CopyFilePanel
        ' The panel is created on the first call, and later calls return that same object. Because
        ' panelInstance is public, assigning it from outside changes what later calls return.
        If panelInstance Is Nothing Then panelInstance = New CopyFilePanel
        Return panelInstance
    End Function

    Private Sub CopyFilePanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        GroupBox2.Text = "General Info"
        ' Nothing on this page is written to the device.
        ExececuteMethodButton.Visible = False
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        Me.ResumeLayout()
        ' Repaints the panel now, before UpdateParameters fills the labels and queues the reads.
        Me.Update()
        UpdateParameters()
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Shows the stored values, then queues the reads whose replies (MR1, MR2, E, MR100, M and V)
    ''' write the labels again.
    ''' </summary>
    Private Sub UpdateParameters()
        lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
        lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
        ' The stored table number is shown one higher, so a stored "0" reads G:1; text that Val
        ' cannot parse also counts as 0.
        lblFlowingFluid.Text = "G:" & (CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1) & " " & allPiDevices(MainForm.CurDevInd).CurrentGasTableName
        lblMeterFullScale.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
        lblDeviceFunction.Text = "RM: " & allGiDevices(MainForm.CurDevInd).SetRefMode & "   VM: " & allGiDevices(MainForm.CurDevInd).ValveMode
        SendComandToTxQueue("mr,1")
        SendComandToTxQueue("mr,2")
        SendComandToTxQueue("e")
        SendComandToTxQueue("mr,100")
        SendComandToTxQueue("m,s")
        SendComandToTxQueue("v,s")
    End Sub

End Class
