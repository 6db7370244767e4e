<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyFilePanel
    Inherits BelraTra.TaskPanelBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblModelNumber = New System.Windows.Forms.Label()
        Me.lblFlowingFluid = New System.Windows.Forms.Label()
        Me.lblMeterFullScale = New System.Windows.Forms.Label()
        Me.lblDeviceFunction = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Text = "Shows the general information of the current device."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSerialNumber)
        Me.GroupBox2.Controls.Add(Me.lblModelNumber)
        Me.GroupBox2.Controls.Add(Me.lblFlowingFluid)
        Me.GroupBox2.Controls.Add(Me.lblMeterFullScale)
        Me.GroupBox2.Controls.Add(Me.lblDeviceFunction)
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoSize = True
        Me.lblSerialNumber.Location = New System.Drawing.Point(19, 40)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        '
        'lblModelNumber
        '
        Me.lblModelNumber.AutoSize = True
        Me.lblModelNumber.Location = New System.Drawing.Point(19, 70)
        Me.lblModelNumber.Name = "lblModelNumber"
        '
        'lblFlowingFluid
        '
        Me.lblFlowingFluid.AutoSize = True
        Me.lblFlowingFluid.Location = New System.Drawing.Point(19, 100)
        Me.lblFlowingFluid.Name = "lblFlowingFluid"
        '
        'lblMeterFullScale
        '
        Me.lblMeterFullScale.AutoSize = True
        Me.lblMeterFullScale.Location = New System.Drawing.Point(19, 130)
        Me.lblMeterFullScale.Name = "lblMeterFullScale"
        '
        'lblDeviceFunction
        '
        Me.lblDeviceFunction.AutoSize = True
        Me.lblDeviceFunction.Location = New System.Drawing.Point(19, 160)
        Me.lblDeviceFunction.Name = "lblDeviceFunction"
        '
        'CopyFilePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "CopyFilePanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblFlowingFluid As System.Windows.Forms.Label
    Friend WithEvents lblMeterFullScale As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFunction As System.Windows.Forms.Label
End Class
