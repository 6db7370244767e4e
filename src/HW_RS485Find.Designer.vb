<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HW_RS485Find
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.lblReply = New System.Windows.Forms.Label()
        Me.lblNotify1 = New System.Windows.Forms.Label()
        Me.txtNewAddress = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblReply
        '
        Me.lblReply.Location = New System.Drawing.Point(12, 12)
        Me.lblReply.Name = "lblReply"
        Me.lblReply.AutoSize = True
        '
        'lblNotify1
        '
        Me.lblNotify1.Location = New System.Drawing.Point(12, 42)
        Me.lblNotify1.Name = "lblNotify1"
        Me.lblNotify1.AutoSize = True
        '
        'txtNewAddress
        '
        Me.txtNewAddress.Location = New System.Drawing.Point(12, 72)
        Me.txtNewAddress.Name = "txtNewAddress"
        '
        'HW_RS485Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 150)
        Me.Controls.Add(Me.lblReply)
        Me.Controls.Add(Me.lblNotify1)
        Me.Controls.Add(Me.txtNewAddress)
        Me.Name = "HW_RS485Find"
        Me.Text = "H/W RS485 Address"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblReply As System.Windows.Forms.Label
    Friend WithEvents lblNotify1 As System.Windows.Forms.Label
    Friend WithEvents txtNewAddress As System.Windows.Forms.TextBox
End Class
