Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.rtbMonitor = New System.Windows.Forms.RichTextBox()
        Me.rtbStatus = New System.Windows.Forms.RichTextBox()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrLookForPortChanges = New System.Windows.Forms.Timer(Me.components)
        Me.lblRs = New System.Windows.Forms.Label()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grbTRmonitor = New System.Windows.Forms.GroupBox()
        Me.lblTr = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadPSPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Read = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands_OpenOrClosePort1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Commands_OpenTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunPIUpdateCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunPIUpdateAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunProgramSetPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GlobalCommandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DigitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS485BusConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HWRS485AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties_PortSettings1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeterSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSpanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeroAdjToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValveAdjustmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValveTableLinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PIDTuningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalogOutCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearizerCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagnosticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EEMemoryAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GasMixtureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands_OpenOrClosePort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties_PortSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRxTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatus_TQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrRealTime = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTxQueue = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.tmrPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPIRecord = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSincAll = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRecord = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRunPSP = New System.Windows.Forms.Timer(Me.components)
        Me.lblStanby = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblAllPI_Valve = New System.Windows.Forms.Label()
        Me.btnTotalC = New System.Windows.Forms.Button()
        Me.btnAlarmC = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.cmdResetDER = New System.Windows.Forms.Button()
        Me.lblDEventsList = New System.Windows.Forms.Label()
        Me.txtEvRegister = New System.Windows.Forms.TextBox()
        Me.btnPILogControl = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnTotalReset = New System.Windows.Forms.Button()
        Me.grbTRmonitor.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbMonitor
        '
        Me.rtbMonitor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMonitor.Location = New System.Drawing.Point(12, 74)
        Me.rtbMonitor.Name = "rtbMonitor"
        Me.rtbMonitor.Size = New System.Drawing.Size(358, 319)
        Me.rtbMonitor.TabIndex = 7
        Me.rtbMonitor.Text = ""
        '
        'rtbStatus
        '
        Me.rtbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.rtbStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbStatus.Location = New System.Drawing.Point(14, 523)
        Me.rtbStatus.Margin = New System.Windows.Forms.Padding(5)
        Me.rtbStatus.Name = "rtbStatus"
        Me.rtbStatus.ReadOnly = True
        Me.rtbStatus.Size = New System.Drawing.Size(598, 43)
        Me.rtbStatus.TabIndex = 8
        Me.rtbStatus.Text = ""
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(607, 27)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tmrLookForPortChanges
        '
        Me.tmrLookForPortChanges.Interval = 1000
        '
        'lblRs
        '
        Me.lblRs.BackColor = System.Drawing.Color.White
        Me.lblRs.Location = New System.Drawing.Point(73, 47)
        Me.lblRs.Name = "lblRs"
        Me.lblRs.Size = New System.Drawing.Size(520, 15)
        Me.lblRs.TabIndex = 13
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        '
        'grbTRmonitor
        '
        Me.grbTRmonitor.Controls.Add(Me.lblTr)
        Me.grbTRmonitor.Controls.Add(Me.Label2)
        Me.grbTRmonitor.Controls.Add(Me.Label1)
        Me.grbTRmonitor.Controls.Add(Me.lblRs)
        Me.grbTRmonitor.Location = New System.Drawing.Point(12, 439)
        Me.grbTRmonitor.Name = "grbTRmonitor"
        Me.grbTRmonitor.Size = New System.Drawing.Size(606, 76)
        Me.grbTRmonitor.TabIndex = 15
        Me.grbTRmonitor.TabStop = False
        Me.grbTRmonitor.Text = "Communication Monitor"
        '
        'lblTr
        '
        Me.lblTr.BackColor = System.Drawing.Color.White
        Me.lblTr.Location = New System.Drawing.Point(73, 20)
        Me.lblTr.Name = "lblTr"
        Me.lblTr.Size = New System.Drawing.Size(520, 15)
        Me.lblTr.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Transmitted:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Received:"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.CommandsToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ToolsToolStripMenuItem1, Me.HelpToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(632, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.DataLogToolStripMenuItem, Me.EventLogToolStripMenuItem, Me.LoadPSPToolStripMenuItem, Me.mnuFile_Read, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.ShortcutKeyDisplayString = """F1"""
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItem2.Text = "Create RS-485 DB"
        '
        'DataLogToolStripMenuItem
        '
        Me.DataLogToolStripMenuItem.Name = "DataLogToolStripMenuItem"
        Me.DataLogToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DataLogToolStripMenuItem.Text = "Load PI Data Log"
        '
        'EventLogToolStripMenuItem
        '
        Me.EventLogToolStripMenuItem.Name = "EventLogToolStripMenuItem"
        Me.EventLogToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.EventLogToolStripMenuItem.Text = "Load Alarm Log"
        '
        'LoadPSPToolStripMenuItem
        '
        Me.LoadPSPToolStripMenuItem.Name = "LoadPSPToolStripMenuItem"
        Me.LoadPSPToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.LoadPSPToolStripMenuItem.Text = "Load PSP File "
        '
        'mnuFile_Read
        '
        Me.mnuFile_Read.Name = "mnuFile_Read"
        Me.mnuFile_Read.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuFile_Read.Size = New System.Drawing.Size(224, 22)
        Me.mnuFile_Read.Text = "Open &Alarm Log File"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItem1.Text = "Open PI Log File"
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'CommandsToolStripMenuItem
        '
        Me.CommandsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommands_OpenOrClosePort1, Me.mnu_Commands_OpenTerminal, Me.SynchroniseCurrentToolStripMenuItem, Me.SynchroniseAllToolStripMenuItem, Me.RunPIUpdateCurrentToolStripMenuItem, Me.RunPIUpdateAllToolStripMenuItem, Me.RunProgramSetPointToolStripMenuItem, Me.GlobalCommandsToolStripMenuItem})
        Me.CommandsToolStripMenuItem.Name = "CommandsToolStripMenuItem"
        Me.CommandsToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.CommandsToolStripMenuItem.Text = "&Commands"
        '
        'mnuCommands_OpenOrClosePort1
        '
        Me.mnuCommands_OpenOrClosePort1.Name = "mnuCommands_OpenOrClosePort1"
        Me.mnuCommands_OpenOrClosePort1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCommands_OpenOrClosePort1.Size = New System.Drawing.Size(221, 22)
        Me.mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
        '
        'mnu_Commands_OpenTerminal
        '
        Me.mnu_Commands_OpenTerminal.Name = "mnu_Commands_OpenTerminal"
        Me.mnu_Commands_OpenTerminal.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnu_Commands_OpenTerminal.Size = New System.Drawing.Size(221, 22)
        Me.mnu_Commands_OpenTerminal.Text = "Open Terminal"
        '
        'SynchroniseCurrentToolStripMenuItem
        '
        Me.SynchroniseCurrentToolStripMenuItem.Name = "SynchroniseCurrentToolStripMenuItem"
        Me.SynchroniseCurrentToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SynchroniseCurrentToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SynchroniseCurrentToolStripMenuItem.Text = "Synchronise Current"
        '
        'SynchroniseAllToolStripMenuItem
        '
        Me.SynchroniseAllToolStripMenuItem.Name = "SynchroniseAllToolStripMenuItem"
        Me.SynchroniseAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SynchroniseAllToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SynchroniseAllToolStripMenuItem.Text = "Synchronise All"
        '
        'RunPIUpdateCurrentToolStripMenuItem
        '
        Me.RunPIUpdateCurrentToolStripMenuItem.Name = "RunPIUpdateCurrentToolStripMenuItem"
        Me.RunPIUpdateCurrentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.RunPIUpdateCurrentToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RunPIUpdateCurrentToolStripMenuItem.Text = "Run PI Update (Current)"
        '
        'RunPIUpdateAllToolStripMenuItem
        '
        Me.RunPIUpdateAllToolStripMenuItem.Name = "RunPIUpdateAllToolStripMenuItem"
        Me.RunPIUpdateAllToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RunPIUpdateAllToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RunPIUpdateAllToolStripMenuItem.Text = "Run PI Update (All)"
        '
        'RunProgramSetPointToolStripMenuItem
        '
        Me.RunProgramSetPointToolStripMenuItem.Name = "RunProgramSetPointToolStripMenuItem"
        Me.RunProgramSetPointToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.RunProgramSetPointToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RunProgramSetPointToolStripMenuItem.Text = "Run Program Set Point"
        '
        'GlobalCommandsToolStripMenuItem
        '
        Me.GlobalCommandsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModeToolStripMenuItem, Me.ValveToolStripMenuItem, Me.SetPointToolStripMenuItem})
        Me.GlobalCommandsToolStripMenuItem.Name = "GlobalCommandsToolStripMenuItem"
        Me.GlobalCommandsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.GlobalCommandsToolStripMenuItem.Text = "Global Commands"
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalogToolStripMenuItem, Me.DigitalToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        Me.ModeToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ModeToolStripMenuItem.Text = "SP Ref. Mode"
        '
        'AnalogToolStripMenuItem
        '
        Me.AnalogToolStripMenuItem.Name = "AnalogToolStripMenuItem"
        Me.AnalogToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.AnalogToolStripMenuItem.Text = "Analog"
        '
        'DigitalToolStripMenuItem
        '
        Me.DigitalToolStripMenuItem.Name = "DigitalToolStripMenuItem"
        Me.DigitalToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.DigitalToolStripMenuItem.Text = "Digital"
        '
        'ValveToolStripMenuItem
        '
        Me.ValveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.AutoToolStripMenuItem, Me.OpenToolStripMenuItem})
        Me.ValveToolStripMenuItem.Name = "ValveToolStripMenuItem"
        Me.ValveToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ValveToolStripMenuItem.Text = "Valve"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'AutoToolStripMenuItem
        '
        Me.AutoToolStripMenuItem.Name = "AutoToolStripMenuItem"
        Me.AutoToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.AutoToolStripMenuItem.Text = "Auto"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SetPointToolStripMenuItem
        '
        Me.SetPointToolStripMenuItem.Name = "SetPointToolStripMenuItem"
        Me.SetPointToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.SetPointToolStripMenuItem.Text = "Set Point"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RS485BusConfigurationToolStripMenuItem, Me.HWRS485AddressToolStripMenuItem, Me.mnuProperties_PortSettings1, Me.MeterSettingsToolStripMenuItem})
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.PropertiesToolStripMenuItem.Text = "&Properties"
        '
        'RS485BusConfigurationToolStripMenuItem
        '
        Me.RS485BusConfigurationToolStripMenuItem.Name = "RS485BusConfigurationToolStripMenuItem"
        Me.RS485BusConfigurationToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.RS485BusConfigurationToolStripMenuItem.Text = "RS485 Bus Config."
        '
        'HWRS485AddressToolStripMenuItem
        '
        Me.HWRS485AddressToolStripMenuItem.Name = "HWRS485AddressToolStripMenuItem"
        Me.HWRS485AddressToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.HWRS485AddressToolStripMenuItem.Text = "H/W RS485 Address"
        '
        'mnuProperties_PortSettings1
        '
        Me.mnuProperties_PortSettings1.Name = "mnuProperties_PortSettings1"
        Me.mnuProperties_PortSettings1.Size = New System.Drawing.Size(178, 22)
        Me.mnuProperties_PortSettings1.Text = "Port Settings"
        '
        'MeterSettingsToolStripMenuItem
        '
        Me.MeterSettingsToolStripMenuItem.Name = "MeterSettingsToolStripMenuItem"
        Me.MeterSettingsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.MeterSettingsToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.MeterSettingsToolStripMenuItem.Text = "Device Settings"
        '
        'ToolsToolStripMenuItem1
        '
        Me.ToolsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetSpanToolStripMenuItem, Me.ZeroAdjToolStripMenuItem, Me.ValveAdjustmentToolStripMenuItem, Me.CalibrationToolStripMenuItem, Me.EditConfigurationToolStripMenuItem, Me.ConfigurationFileToolStripMenuItem, Me.DiagnosticToolStripMenuItem, Me.EEMemoryAccessToolStripMenuItem, Me.GasMixtureToolStripMenuItem})
        Me.ToolsToolStripMenuItem1.Name = "ToolsToolStripMenuItem1"
        Me.ToolsToolStripMenuItem1.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem1.Text = "&Tools"
        '
        'SetSpanToolStripMenuItem
        '
        Me.SetSpanToolStripMenuItem.Name = "SetSpanToolStripMenuItem"
        Me.SetSpanToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SetSpanToolStripMenuItem.Text = "Set Span"
        '
        'ZeroAdjToolStripMenuItem
        '
        Me.ZeroAdjToolStripMenuItem.Name = "ZeroAdjToolStripMenuItem"
        Me.ZeroAdjToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ZeroAdjToolStripMenuItem.Text = "Zero Adjustment"
        '
        'ValveAdjustmentToolStripMenuItem
        '
        Me.ValveAdjustmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValveTableLinToolStripMenuItem, Me.PIDTuningToolStripMenuItem})
        Me.ValveAdjustmentToolStripMenuItem.Name = "ValveAdjustmentToolStripMenuItem"
        Me.ValveAdjustmentToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ValveAdjustmentToolStripMenuItem.Text = "Valve Adjustment"
        '
        'ValveTableLinToolStripMenuItem
        '
        Me.ValveTableLinToolStripMenuItem.Name = "ValveTableLinToolStripMenuItem"
        Me.ValveTableLinToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.ValveTableLinToolStripMenuItem.Text = "Valve Table Lin."
        '
        'PIDTuningToolStripMenuItem
        '
        Me.PIDTuningToolStripMenuItem.Name = "PIDTuningToolStripMenuItem"
        Me.PIDTuningToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.PIDTuningToolStripMenuItem.Text = "PID Tuning"
        '
        'CalibrationToolStripMenuItem
        '
        Me.CalibrationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalogOutCalibrationToolStripMenuItem, Me.LinearizerCalibrationToolStripMenuItem})
        Me.CalibrationToolStripMenuItem.Name = "CalibrationToolStripMenuItem"
        Me.CalibrationToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.CalibrationToolStripMenuItem.Text = "Calibration"
        '
        'AnalogOutCalibrationToolStripMenuItem
        '
        Me.AnalogOutCalibrationToolStripMenuItem.Name = "AnalogOutCalibrationToolStripMenuItem"
        Me.AnalogOutCalibrationToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.AnalogOutCalibrationToolStripMenuItem.Text = "Analog I/O Calibration"
        '
        'LinearizerCalibrationToolStripMenuItem
        '
        Me.LinearizerCalibrationToolStripMenuItem.Name = "LinearizerCalibrationToolStripMenuItem"
        Me.LinearizerCalibrationToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.LinearizerCalibrationToolStripMenuItem.Text = "Linearizer Calibration"
        '
        'EditConfigurationToolStripMenuItem
        '
        Me.EditConfigurationToolStripMenuItem.Name = "EditConfigurationToolStripMenuItem"
        Me.EditConfigurationToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.EditConfigurationToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EditConfigurationToolStripMenuItem.Text = "Edit GT Parameters"
        '
        'ConfigurationFileToolStripMenuItem
        '
        Me.ConfigurationFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem, Me.ImportToolStripMenuItem})
        Me.ConfigurationFileToolStripMenuItem.Name = "ConfigurationFileToolStripMenuItem"
        Me.ConfigurationFileToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ConfigurationFileToolStripMenuItem.Text = "Configuration File"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'DiagnosticToolStripMenuItem
        '
        Me.DiagnosticToolStripMenuItem.Name = "DiagnosticToolStripMenuItem"
        Me.DiagnosticToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DiagnosticToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DiagnosticToolStripMenuItem.Text = "Diagnostic"
        '
        'EEMemoryAccessToolStripMenuItem
        '
        Me.EEMemoryAccessToolStripMenuItem.Name = "EEMemoryAccessToolStripMenuItem"
        Me.EEMemoryAccessToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.EEMemoryAccessToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EEMemoryAccessToolStripMenuItem.Text = "EE Memory Access "
        '
        'GasMixtureToolStripMenuItem
        '
        Me.GasMixtureToolStripMenuItem.Name = "GasMixtureToolStripMenuItem"
        Me.GasMixtureToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.GasMixtureToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.GasMixtureToolStripMenuItem.Text = "Gas Mixture"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem1.Text = "&Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ViewHelpToolStripMenuItem.Text = "View Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(67, 22)
        '
        'mnuCommands
        '
        Me.mnuCommands.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommands_OpenOrClosePort})
        Me.mnuCommands.Name = "mnuCommands"
        Me.mnuCommands.Size = New System.Drawing.Size(71, 20)
        Me.mnuCommands.Text = "Commands"
        '
        'mnuCommands_OpenOrClosePort
        '
        Me.mnuCommands_OpenOrClosePort.Name = "mnuCommands_OpenOrClosePort"
        Me.mnuCommands_OpenOrClosePort.Size = New System.Drawing.Size(159, 22)
        Me.mnuCommands_OpenOrClosePort.Text = ButtonTextOpenPort
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(68, 20)
        Me.mnuProperties.Text = "Properties"
        '
        'mnuProperties_PortSettings
        '
        Me.mnuProperties_PortSettings.Name = "mnuProperties_PortSettings"
        Me.mnuProperties_PortSettings.Size = New System.Drawing.Size(152, 22)
        Me.mnuProperties_PortSettings.Text = "Port Settings"
        '
        'mnuTools
        '
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(44, 20)
        Me.mnuTools.Text = "Tools"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'tmrRxTimeOut
        '
        Me.tmrRxTimeOut.Interval = 2000
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel10, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel13, Me.ToolStripStatusLabel14, Me.ToolStripStatusLabel15, Me.ToolStripStatusLabel11})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 589)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(632, 24)
        Me.StatusStrip2.TabIndex = 14
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(95, 19)
        Me.ToolStripStatusLabel7.Text = "Current Device: "
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(76, 19)
        Me.ToolStripStatusLabel6.Text = "S/N:              "
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Size = New System.Drawing.Size(74, 19)
        Me.ToolStripStatusLabel10.Text = "Gas Table:   "
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Size = New System.Drawing.Size(59, 19)
        Me.ToolStripStatusLabel12.Text = "FS:           "
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Size = New System.Drawing.Size(43, 19)
        Me.ToolStripStatusLabel13.Text = "EU:     "
        '
        'ToolStripStatusLabel14
        '
        Me.ToolStripStatusLabel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel14.Name = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.Size = New System.Drawing.Size(32, 19)
        Me.ToolStripStatusLabel14.Text = "RM:"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Size = New System.Drawing.Size(35, 19)
        Me.ToolStripStatusLabel15.Text = "VM: "
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(45, 19)
        Me.ToolStripStatusLabel11.Text = "SP:      "
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.ToolStripStatus_TQ, Me.ToolStripStatusLabel8, Me.ToolStripStatusLabel9})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 613)
        Me.StatusStrip1.Margin = New System.Windows.Forms.Padding(2)
        Me.StatusStrip1.MinimumSize = New System.Drawing.Size(26, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(632, 24)
        Me.StatusStrip1.TabIndex = 9
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(125, 19)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(28, 19)
        Me.ToolStripStatusLabel5.Tag = "ErrorCounter"
        Me.ToolStripStatusLabel5.Text = "EC:"
        '
        'ToolStripStatus_TQ
        '
        Me.ToolStripStatus_TQ.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatus_TQ.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatus_TQ.Name = "ToolStripStatus_TQ"
        Me.ToolStripStatus_TQ.Size = New System.Drawing.Size(30, 19)
        Me.ToolStripStatus_TQ.Text = "TQ:"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(38, 19)
        Me.ToolStripStatusLabel8.Text = "T D:  "
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.AutoSize = False
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(160, 19)
        Me.ToolStripStatusLabel9.Text = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmrRealTime
        '
        Me.tmrRealTime.Interval = 1000
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBox1, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.ToolStripButton11, Me.OpenToolStripButton, Me.toolStripSeparator, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripSeparator4, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(632, 25)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripLabel1.Text = "Current Device Address: "
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.BackColor = System.Drawing.Color.White
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(40, 23)
        Me.ToolStripComboBox1.Text = "00"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.warning
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Reset RS485 DataBase to default settings."
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(64, 22)
        Me.ToolStripButton11.Text = "OpenA"
        Me.ToolStripButton11.ToolTipText = "Open/Close Alarm Log File"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(69, 22)
        Me.OpenToolStripButton.Text = " OpenPI"
        Me.OpenToolStripButton.ToolTipText = " Open / Close PI Data Log File"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Open / Close Terminal Window"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Synchronise Current Device"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Start / Stop PI Update for current device."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.ToolTipText = "RS-485 bus configuration"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.ToolTipText = "Com Port Settings"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        Me.ToolStripButton7.ToolTipText = "Device Settings"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton8.Text = "ToolStripButton8"
        Me.ToolStripButton8.ToolTipText = "Export EEPROM Configuration File"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "ToolStripButton9"
        Me.ToolStripButton9.ToolTipText = "Import EEPROM Configuration File"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton10.Text = "ToolStripButton10"
        Me.ToolStripButton10.ToolTipText = "Edit Device Configuration"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(50, 574)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(535, 12)
        Me.ProgressBar1.TabIndex = 18
        Me.ProgressBar1.Visible = False
        '
        'tmrPIRecord
        '
        Me.tmrPIRecord.Interval = 1000
        '
        'tmrSincAll
        '
        Me.tmrSincAll.Interval = 300
        '
        'tmrRunPSP
        '
        Me.tmrRunPSP.Interval = 200
        '
        'lblStanby
        '
        Me.lblStanby.AutoSize = True
        Me.lblStanby.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStanby.ForeColor = System.Drawing.Color.Blue
        Me.lblStanby.Location = New System.Drawing.Point(46, 551)
        Me.lblStanby.Name = "lblStanby"
        Me.lblStanby.Size = New System.Drawing.Size(0, 20)
        Me.lblStanby.TabIndex = 29
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnTotalReset)
        Me.GroupBox3.Controls.Add(Me.lblAllPI_Valve)
        Me.GroupBox3.Controls.Add(Me.btnTotalC)
        Me.GroupBox3.Controls.Add(Me.btnAlarmC)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.cmdResetDER)
        Me.GroupBox3.Controls.Add(Me.lblDEventsList)
        Me.GroupBox3.Controls.Add(Me.txtEvRegister)
        Me.GroupBox3.Controls.Add(Me.btnPILogControl)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 52)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(608, 381)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Controllers PI Data"
        '
        'lblAllPI_Valve
        '
        Me.lblAllPI_Valve.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAllPI_Valve.AutoSize = True
        Me.lblAllPI_Valve.Location = New System.Drawing.Point(558, 129)
        Me.lblAllPI_Valve.Name = "lblAllPI_Valve"
        Me.lblAllPI_Valve.Size = New System.Drawing.Size(48, 16)
        Me.lblAllPI_Valve.TabIndex = 46
        Me.lblAllPI_Valve.Text = "Valve"
        '
        'btnTotalC
        '
        Me.btnTotalC.AutoSize = True
        Me.btnTotalC.Location = New System.Drawing.Point(344, 83)
        Me.btnTotalC.Name = "btnTotalC"
        Me.btnTotalC.Size = New System.Drawing.Size(124, 39)
        Me.btnTotalC.TabIndex = 45
        Me.btnTotalC.Text = "Start Totalizer"
        Me.btnTotalC.UseVisualStyleBackColor = True
        '
        'btnAlarmC
        '
        Me.btnAlarmC.AutoSize = True
        Me.btnAlarmC.Location = New System.Drawing.Point(482, 83)
        Me.btnAlarmC.Name = "btnAlarmC"
        Me.btnAlarmC.Size = New System.Drawing.Size(111, 39)
        Me.btnAlarmC.TabIndex = 44
        Me.btnAlarmC.Text = "Enable Alarm"
        Me.btnAlarmC.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(138, 89)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SP Reference Mode"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(36, 65)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(71, 20)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Digital"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(36, 39)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(75, 20)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Analog"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Location = New System.Drawing.Point(185, 83)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(100, 89)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valve Mode"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(6, 65)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(63, 20)
        Me.RadioButton5.TabIndex = 3
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Open"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(57, 20)
        Me.RadioButton4.TabIndex = 2
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Auto"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(66, 20)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Close"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'cmdResetDER
        '
        Me.cmdResetDER.Location = New System.Drawing.Point(506, 196)
        Me.cmdResetDER.Name = "cmdResetDER"
        Me.cmdResetDER.Size = New System.Drawing.Size(87, 43)
        Me.cmdResetDER.TabIndex = 41
        Me.cmdResetDER.Text = "Reset Events Register"
        Me.cmdResetDER.UseVisualStyleBackColor = True
        '
        'lblDEventsList
        '
        Me.lblDEventsList.AutoSize = True
        Me.lblDEventsList.Location = New System.Drawing.Point(297, 173)
        Me.lblDEventsList.Name = "lblDEventsList"
        Me.lblDEventsList.Size = New System.Drawing.Size(196, 16)
        Me.lblDEventsList.TabIndex = 40
        Me.lblDEventsList.Text = "Diagnostic Events Register"
        '
        'txtEvRegister
        '
        Me.txtEvRegister.ForeColor = System.Drawing.Color.Red
        Me.txtEvRegister.Location = New System.Drawing.Point(300, 196)
        Me.txtEvRegister.Multiline = True
        Me.txtEvRegister.Name = "txtEvRegister"
        Me.txtEvRegister.ReadOnly = True
        Me.txtEvRegister.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEvRegister.Size = New System.Drawing.Size(185, 145)
        Me.txtEvRegister.TabIndex = 39
        '
        'btnPILogControl
        '
        Me.btnPILogControl.Location = New System.Drawing.Point(10, 347)
        Me.btnPILogControl.Name = "btnPILogControl"
        Me.btnPILogControl.Size = New System.Drawing.Size(84, 23)
        Me.btnPILogControl.TabIndex = 38
        Me.btnPILogControl.Text = "Start PI Log"
        Me.btnPILogControl.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(558, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Alarm"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(409, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 16)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Totalizer"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(291, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Flow Rate"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(215, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Set Point"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(70, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Tag Name"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 16)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Device"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 41)
        Me.TableLayoutPanel1.MaximumSize = New System.Drawing.Size(690, 325)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(690, 25)
        Me.TableLayoutPanel1.TabIndex = 31
        '
        'btnTotalReset
        '
        Me.btnTotalReset.AutoSize = True
        Me.btnTotalReset.Location = New System.Drawing.Point(344, 133)
        Me.btnTotalReset.Name = "btnTotalReset"
        Me.btnTotalReset.Size = New System.Drawing.Size(124, 39)
        Me.btnTotalReset.TabIndex = 47
        Me.btnTotalReset.Text = "Reset Totalizer"
        Me.btnTotalReset.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 637)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblStanby)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grbTRmonitor)
        Me.Controls.Add(Me.rtbStatus)
        Me.Controls.Add(Me.rtbMonitor)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(2000, 2000)
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = ModuleName
        Me.grbTRmonitor.ResumeLayout(False)
        Me.grbTRmonitor.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
