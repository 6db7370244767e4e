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
        Me.components = New System.ComponentModel.Container()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblReply = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNewAddress = New System.Windows.Forms.TextBox()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.lblNotify1 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.tmrSearch = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(12, 17)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(230, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 24)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lblReply
        '
        Me.lblReply.AutoSize = True
        Me.lblReply.Location = New System.Drawing.Point(340, 17)
        Me.lblReply.Name = "lblReply"
        Me.lblReply.Size = New System.Drawing.Size(0, 13)
        Me.lblReply.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "New Address:"
        '
        'txtNewAddress
        '
        Me.txtNewAddress.Location = New System.Drawing.Point(100, 50)
        Me.txtNewAddress.Name = "txtNewAddress"
        Me.txtNewAddress.Size = New System.Drawing.Size(60, 20)
        Me.txtNewAddress.TabIndex = 4
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(230, 48)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(100, 24)
        Me.btnChange.TabIndex = 5
        Me.btnChange.Text = "Change Address"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'lblNotify1
        '
        Me.lblNotify1.AutoSize = True
        Me.lblNotify1.Location = New System.Drawing.Point(12, 88)
        Me.lblNotify1.Name = "lblNotify1"
        Me.lblNotify1.Size = New System.Drawing.Size(0, 13)
        Me.lblNotify1.TabIndex = 6
        Me.lblNotify1.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(230, 114)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 24)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tmrSearch
        '
        Me.tmrSearch.Interval = 100
        '
        'HW_RS485Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(400, 150)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblNotify1)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.txtNewAddress)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblReply)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblAddress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HW_RS485Find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "H/W RS485 Address"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblReply As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNewAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents lblNotify1 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tmrSearch As System.Windows.Forms.Timer
End Class
