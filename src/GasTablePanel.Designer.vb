Partial Class GasTablePanel
    Inherits BelraTra.TaskPanelBase

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLTU As System.Windows.Forms.Label
    Friend WithEvents lblHTU As System.Windows.Forms.Label
    Friend WithEvents lbGasTableName As System.Windows.Forms.Label
    Friend WithEvents lbCalibrationGas As System.Windows.Forms.Label
    Friend WithEvents lbFullScaleRange As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbGasStdDensity As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDateCalibrated As System.Windows.Forms.Label
    Friend WithEvents lblDateCalibrationDue As System.Windows.Forms.Label
    Friend WithEvents lbDateCalibrationDue As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GasTablePanel))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.lblLTU = New System.Windows.Forms.Label()
        Me.lblHTU = New System.Windows.Forms.Label()
        Me.lbGasTableName = New System.Windows.Forms.Label()
        Me.lbFullScaleRange = New System.Windows.Forms.Label()
        Me.lbCalibrationGas = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbGasStdDensity = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDateCalibrated = New System.Windows.Forms.Label()
        Me.lblDateCalibrationDue = New System.Windows.Forms.Label()
        Me.lbDateCalibrationDue = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbDateCalibrationDue)
        Me.GroupBox2.Controls.Add(Me.lblDateCalibrationDue)
        Me.GroupBox2.Controls.Add(Me.lblDateCalibrated)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lbGasStdDensity)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lbCalibrationGas)
        Me.GroupBox2.Controls.Add(Me.lbFullScaleRange)
        Me.GroupBox2.Controls.Add(Me.lbGasTableName)
        Me.GroupBox2.Controls.Add(Me.lblLTU)
        Me.GroupBox2.Controls.Add(Me.lblHTU)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasTableName, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbFullScaleRange, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbCalibrationGas, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasStdDensity, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDateCalibrated, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDateCalibrationDue, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbDateCalibrationDue, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Calibration Gas:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Current Gas Table Number:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Full Scale Range:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BackColor = System.Drawing.Color.White
        Me.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(158, 38)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(53, 26)
        Me.NumericUpDown1.TabIndex = 20
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblLTU
        '
        Me.lblLTU.AutoSize = True
        Me.lblLTU.Location = New System.Drawing.Point(324, 154)
        Me.lblLTU.Name = "lblLTU"
        Me.lblLTU.Size = New System.Drawing.Size(53, 13)
        Me.lblLTU.TabIndex = 24
        Me.lblLTU.Text = "Gram/liter"
        '
        'lblHTU
        '
        Me.lblHTU.AutoSize = True
        Me.lblHTU.Location = New System.Drawing.Point(324, 82)
        Me.lblHTU.Name = "lblHTU"
        Me.lblHTU.Size = New System.Drawing.Size(34, 13)
        Me.lblHTU.TabIndex = 23
        Me.lblHTU.Text = "L/min"
        '
        'lbGasTableName
        '
        Me.lbGasTableName.AutoSize = True
        Me.lbGasTableName.BackColor = System.Drawing.Color.White
        Me.lbGasTableName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGasTableName.Location = New System.Drawing.Point(233, 43)
        Me.lbGasTableName.MinimumSize = New System.Drawing.Size(0, 19)
        Me.lbGasTableName.Name = "lbGasTableName"
        Me.lbGasTableName.Size = New System.Drawing.Size(32, 19)
        Me.lbGasTableName.TabIndex = 25
        Me.lbGasTableName.Text = "AIR"
        '
        'lbFullScaleRange
        '
        Me.lbFullScaleRange.BackColor = System.Drawing.Color.White
        Me.lbFullScaleRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFullScaleRange.Location = New System.Drawing.Point(233, 82)
        Me.lbFullScaleRange.Name = "lbFullScaleRange"
        Me.lbFullScaleRange.Size = New System.Drawing.Size(77, 18)
        Me.lbFullScaleRange.TabIndex = 26
        Me.lbFullScaleRange.Text = "100.0"
        '
        'lbCalibrationGas
        '
        Me.lbCalibrationGas.BackColor = System.Drawing.Color.White
        Me.lbCalibrationGas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCalibrationGas.Location = New System.Drawing.Point(233, 114)
        Me.lbCalibrationGas.Name = "lbCalibrationGas"
        Me.lbCalibrationGas.Size = New System.Drawing.Size(125, 18)
        Me.lbCalibrationGas.TabIndex = 27
        Me.lbCalibrationGas.Text = "AIR"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Operating Gas STD Density:"
        '
        'lbGasStdDensity
        '
        Me.lbGasStdDensity.BackColor = System.Drawing.Color.White
        Me.lbGasStdDensity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasStdDensity.Location = New System.Drawing.Point(233, 149)
        Me.lbGasStdDensity.Name = "lbGasStdDensity"
        Me.lbGasStdDensity.Size = New System.Drawing.Size(79, 18)
        Me.lbGasStdDensity.TabIndex = 29
        Me.lbGasStdDensity.Text = "1.293"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Date Calibrated:"
        '
        'lblDateCalibrated
        '
        Me.lblDateCalibrated.BackColor = System.Drawing.Color.White
        Me.lblDateCalibrated.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDateCalibrated.Location = New System.Drawing.Point(233, 183)
        Me.lblDateCalibrated.Name = "lblDateCalibrated"
        Me.lblDateCalibrated.Size = New System.Drawing.Size(79, 18)
        Me.lblDateCalibrated.TabIndex = 31
        Me.lblDateCalibrated.Text = "01/01/2012"
        '
        'lblDateCalibrationDue
        '
        Me.lblDateCalibrationDue.AutoSize = True
        Me.lblDateCalibrationDue.Location = New System.Drawing.Point(16, 217)
        Me.lblDateCalibrationDue.Name = "lblDateCalibrationDue"
        Me.lblDateCalibrationDue.Size = New System.Drawing.Size(108, 13)
        Me.lblDateCalibrationDue.TabIndex = 32
        Me.lblDateCalibrationDue.Text = "Date Calibration Due:"
        '
        'lbDateCalibrationDue
        '
        Me.lbDateCalibrationDue.BackColor = System.Drawing.Color.White
        Me.lbDateCalibrationDue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDateCalibrationDue.Location = New System.Drawing.Point(233, 216)
        Me.lbDateCalibrationDue.Name = "lbDateCalibrationDue"
        Me.lbDateCalibrationDue.Size = New System.Drawing.Size(79, 18)
        Me.lbDateCalibrationDue.TabIndex = 33
        Me.lbDateCalibrationDue.Text = "12/31/2012"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'GasTablePanel
        '
        Me.Name = "GasTablePanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
