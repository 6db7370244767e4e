Partial Class FindDirectoriesPanel
    Inherits BelraTra.TaskPanelBase
    
    'Control overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Public WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbKFMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTimeBase As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUDUfactor As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUDKfactor As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numInternalIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKFIIName As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbVolUnits = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbKFMode = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbTimeBase = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtUDUfactor = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.numInternalIndex = New System.Windows.Forms.NumericUpDown
        Me.lblKFIIName = New System.Windows.Forms.Label
        Me.txtUDKfactor = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.numInternalIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(384, 58)
        Me.DescriptionTextBox.Text = "Select desired measuring units and K-Factor settings."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.cmbVolUnits)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbVolUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(198, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Measuring Units:"
        '
        'cmbVolUnits
        '
        Me.cmbVolUnits.BackColor = System.Drawing.Color.White
        Me.cmbVolUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolUnits.FormattingEnabled = True
        Me.cmbVolUnits.Location = New System.Drawing.Point(300, 25)
        Me.cmbVolUnits.Name = "cmbVolUnits"
        Me.cmbVolUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbVolUnits.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "K-Factor:"
        '
        'cmbKFMode
        '
        Me.cmbKFMode.BackColor = System.Drawing.Color.White
        Me.cmbKFMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKFMode.FormattingEnabled = True
        Me.cmbKFMode.Location = New System.Drawing.Point(87, 19)
        Me.cmbKFMode.Name = "cmbKFMode"
        Me.cmbKFMode.Size = New System.Drawing.Size(97, 21)
        Me.cmbKFMode.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(223, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Time Base:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(133, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "litr"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "K-Factor Mode:"
        '
        'cmbTimeBase
        '
        Me.cmbTimeBase.BackColor = System.Drawing.Color.White
        Me.cmbTimeBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeBase.FormattingEnabled = True
        Me.cmbTimeBase.Location = New System.Drawing.Point(289, 28)
        Me.cmbTimeBase.Name = "cmbTimeBase"
        Me.cmbTimeBase.Size = New System.Drawing.Size(73, 21)
        Me.cmbTimeBase.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtUDUfactor)
        Me.GroupBox3.Controls.Add(Me.cmbTimeBase)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 63)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(376, 76)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User Defined Unit"
        '
        'txtUDUfactor
        '
        Me.txtUDUfactor.BackColor = System.Drawing.Color.White
        Me.txtUDUfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDUfactor.Location = New System.Drawing.Point(66, 29)
        Me.txtUDUfactor.Name = "txtUDUfactor"
        Me.txtUDUfactor.Size = New System.Drawing.Size(61, 20)
        Me.txtUDUfactor.TabIndex = 14
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.txtUDKfactor)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.cmbKFMode)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 145)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(376, 114)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "K-Factor Settings"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.numInternalIndex)
        Me.GroupBox5.Controls.Add(Me.lblKFIIName)
        Me.GroupBox5.Location = New System.Drawing.Point(208, 13)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(154, 84)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Internal Index"
        '
        'numInternalIndex
        '
        Me.numInternalIndex.BackColor = System.Drawing.Color.White
        Me.numInternalIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numInternalIndex.Location = New System.Drawing.Point(12, 19)
        Me.numInternalIndex.Maximum = New Decimal(New Integer() {135, 0, 0, 0})
        Me.numInternalIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numInternalIndex.Name = "numInternalIndex"
        Me.numInternalIndex.Size = New System.Drawing.Size(58, 20)
        Me.numInternalIndex.TabIndex = 13
        Me.numInternalIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblKFIIName
        '
        Me.lblKFIIName.BackColor = System.Drawing.Color.White
        Me.lblKFIIName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKFIIName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKFIIName.Location = New System.Drawing.Point(12, 47)
        Me.lblKFIIName.Name = "lblKFIIName"
        Me.lblKFIIName.Size = New System.Drawing.Size(136, 23)
        Me.lblKFIIName.TabIndex = 16
        '
        'txtUDKfactor
        '
        Me.txtUDKfactor.BackColor = System.Drawing.Color.White
        Me.txtUDKfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDKfactor.Location = New System.Drawing.Point(87, 57)
        Me.txtUDKfactor.Name = "txtUDKfactor"
        Me.txtUDKfactor.Size = New System.Drawing.Size(69, 20)
        Me.txtUDKfactor.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "User Defined: "
        '
        'FindDirectoriesPanel
        '
        Me.Name = "FindDirectoriesPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.numInternalIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
