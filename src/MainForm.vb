' Declares the main window's class: the controls it shows, plus the state that serial-port
' communication, device polling and logging share across the rest of the class. The fields group
' into link state (port helper, receive text, transmit terminator, error count), per-device
' arrays, and busy flags with matching log streams. Because fields are not tied to one method, any
' method in the class can read or change them. The constructor must build the controls before
' anything touches them, and Dispose releases the component container before handing off to the
' base form.
Option Strict On              'Force code to explicitly declare Types
Option Explicit On

Imports System.Threading.Thread             'Needed to access .sleep method
Imports System.IO.Ports                     'Needed to access SerialPort and General Serial Port Methods
Imports System.text.RegularExpressions      'Needed to access regular expression matching

Imports System.Runtime.InteropServices      'Imports types used to interact with unmanaged code
Imports Microsoft.Win32                     'Imports the registry classes.
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Data.OleDb


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class handle these controls' events through Handles clauses;
    ''' each field stays Nothing until something assigns a control to it.
    ''' </summary>
    Friend WithEvents rtbMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbStatus As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can touch
    ''' controls directly but block the window while they run.
    ''' </summary>
    Friend WithEvents tmrLookForPortChanges As System.Windows.Forms.Timer
    Friend WithEvents lblRs As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents grbTRmonitor As System.Windows.Forms.GroupBox
    Friend WithEvents lblTr As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommands_OpenOrClosePort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties_PortSettings As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Also a UI-thread Windows Forms timer, so its Tick waits behind any other UI work and is not
    ''' an exact deadline.
    ''' </summary>
    Friend WithEvents tmrRxTimeOut As System.Windows.Forms.Timer
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommandsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommands_OpenOrClosePort1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties_PortSettings1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Commands_OpenTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrRealTime As System.Windows.Forms.Timer
    Friend WithEvents tmrTxQueue As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatus_TQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuFile_Read As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SynchroniseCurrentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchroniseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MeterSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunPIUpdateCurrentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrRunPSP As System.Windows.Forms.Timer
    Friend WithEvents GlobalCommandsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DigitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GasMixtureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetSpanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStanby As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPILogControl As System.Windows.Forms.Button
    Friend WithEvents btnTotalC As System.Windows.Forms.Button
    Friend WithEvents btnAlarmC As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdResetDER As System.Windows.Forms.Button
    Friend WithEvents lblDEventsList As System.Windows.Forms.Label
    Friend WithEvents txtEvRegister As System.Windows.Forms.TextBox
    Friend WithEvents lblAllPI_Valve As System.Windows.Forms.Label
    Friend WithEvents btnTotalReset As System.Windows.Forms.Button

    ' **** All program specific constants, variables, and module level objects are declared here *****
    Const ButtonTextOpenPort As String = "Open COM Port"
    ''' <summary>
    ''' Const values are fixed at compile time and cannot be changed at run time; these two strings
    ''' are the alternate captions for the open/close port action.
    ''' </summary>
    Const ButtonTextClosePort As String = "Close COM Port"
    Const ModuleName As String = "PRIVORA Communication Utility"

    ' Declare a form object
    Friend MyMainForm As MainForm
    'Declare a port setting dialog
    Friend MyPortSettingsDialog As PortSettingsDialog

    'Declare a userPort object of the helper class ComPorts
    'this object now contains all of the needed methods and properties associated with talking to the SerialPort class
    Public UserPort1 As ComPorts

    'Declare a buffer to hold the incoming data
    Friend IncomingBuffer As String

    ''' <summary>
    ''' Drawing.Color is a structure, so this holds Color.Empty until a value is assigned.
    ''' </summary>
    Friend tqLabelBackColor As Drawing.Color

    ''' <summary>
    ''' Starts True, so the RS-232 setting is the default until code sets it to False.
    ''' </summary>
    Public RS232 As Boolean = True  'defines serial port type
    Public blFlagCR As Boolean      'Indicates when CR received


    ''' <summary>
    ''' Stays Nothing until first assigned, so code that appends to it or reads its length before
    ''' any reception must allow for a Nothing value.
    ''' </summary>
    Public strRxMessage As String      'Received text gathered until a CR arrives
    Public strTxTerm As String         'The termination string to use when transmitting a command to the device
    ''' <summary>
    ''' Starts at zero and is a 32-bit Integer, so it overflows only after about 2.1 billion
    ''' increments.
    ''' </summary>
    Public CommErrorCounter As Integer = 0

    ''' <summary>
    ''' Created with the form, so it is never Nothing, but it has no columns or rows until they are
    ''' added.
    ''' </summary>
    Public RS485BusTable As New DataTable
    Public strCurrentAddress As String  'Current Serial Port Address 
    Public strAllPI_SP_Address As String
    Public strAllPI_VM_Address As String
    Public CurDevInd As Integer   'Index of current device, correlates with selected tab
    ''' <summary>
    ''' In VB the number in parentheses is the upper bound, so this array has 65 slots, indices 0
    ''' through 64; every slot starts as Nothing.
    ''' </summary>
    Public myDeviceName(64) As String  'Array which holds the device names, populated with RS485 Bus Config executes
    Public TableExsist As Boolean = False
    ''' <summary>
    ''' Starts at zero, which is also the default any Integer field would get.
    ''' </summary>
    Friend EventCodeHold As Integer = 0

    Friend ResourceFilePathPrefix As String  'applet folder path prefix

    ''' <summary>
    ''' These index and count fields all start at zero; an index of zero is a valid array position,
    ''' so zero alone does not mean "not set".
    ''' </summary>
    Friend LastIndex As Integer
    Friend CurDevIndexTmp As Integer
    Friend LastPIIndex As Integer
    Friend TotalPIDev As Integer
    Friend NumOfControllers As Integer
    Friend AllDev As Integer
    Friend AllPIindexHold As Integer

    ''' <summary>
    ''' Both request flags start False, so no all-device request is marked pending when the form is
    ''' created.
    ''' </summary>
    Friend AllPISPRequest As Boolean = False
    Friend AllPIVMRequest As Boolean = False
    Friend TotalRecPVNumber As Integer
    Friend AllPIallRead As Boolean = False
    Friend AllDevSynchronized As Boolean = False

    ''' <summary>
    ''' Like myDeviceName, each of these control arrays has 65 slots (0 to 64) that hold only
    ''' references, all Nothing until individual controls are created and stored in them.
    ''' </summary>
    Friend DeviceNum(64) As Label
    Friend TagName(64) As Label
    Friend SetPoint(64) As TextBox

    ''' <summary>
    ''' Indexes in these arrays line up with DeviceNum, TagName and SetPoint only if every array is
    ''' filled using the same device index.
    ''' </summary>
    Friend FlowRate(64) As Label
    Friend Totalizer(64) As Label
    Friend FlowAlarm(64) As Label
    Friend ValveMode(64) As ComboBox

    ''' <summary>
    ''' Nothing until a delegate instance is assigned, so invoking it before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Private AccessFormMarshalDelegate1 As AccessFormMarshalDelegate

    ''' <summary>
    ''' Green for received text and red for transmitted text are the starting values; the fields are
    ''' not constants, so code may change them.
    ''' </summary>
    Private colorReceive As Drawing.Color = Drawing.Color.Green
    Private colorTransmit As Drawing.Color = Drawing.Color.Red
    ''' <summary>
    ''' Defaults to 0 until assigned, so any length check against it before setup compares with
    ''' zero.
    ''' </summary>
    Private maximumTextBoxLength As Integer
    Private receiveBuffer As String

    ''' <summary>
    ''' These start False, as every Boolean field does by default.
    ''' </summary>
    Private savedOpenPortOnStartup As Boolean
    Private savedTxRxMonitor As Boolean

    Private userInputIndex As Integer

    Private savedErrorRep As Boolean
    Private savedNumOfErrors As Integer

    ''' <summary>
    ''' Integer sample intervals start at zero; code that divides by them or uses them as timer
    ''' intervals must assign them first.
    ''' </summary>
    Friend savedPVSampleInt As Integer
    Friend savedLogSampleInt As Integer
    Private savedRxTimeOut As Integer

    Friend savedPIlogMask As Integer

    ''' <summary>
    ''' Each busy flag starts False so that no operation appears to be running when the form opens.
    ''' </summary>
    Friend RunPIupdateActive As Boolean = False  'Run PI update is running
    Friend RunAllPIupdateActive As Boolean = False   'Run All PI update in running
    ''' <summary>
    ''' Like RS485BusTable, this is created empty with the form, so it is never Nothing but has no
    ''' schema at first.
    ''' </summary>
    Friend PITable As New DataTable
    Friend SyncCurrentActive As Boolean = False  'Sync Active
    Friend SyncAllActive As Boolean = False  'Sync all active

    ''' <summary>
    ''' The stream and writer fields are Nothing until a file is opened; the paired Opened Boolean
    ''' starts False to match that state.
    ''' </summary>
    Friend PIlogStream As IO.Stream
    Friend PILogFileOpened As Boolean = False
    Friend PILogFileName As String
    Friend PILogFileHeader As Boolean = False

    ''' <summary>
    ''' A StreamWriter buffers its output, so text written through it may not reach the file until
    ''' it is flushed or closed.
    ''' </summary>
    Friend PIsw As IO.StreamWriter

    ''' <summary>
    ''' Both recording flags start False.
    ''' </summary>
    Friend PILogRecActive As Boolean = False
    Friend AllPILogRecActive As Boolean = False


    ''' <summary>
    ''' Same pattern as the PI log fields: the stream is Nothing and AlarmLogFileOpened is False
    ''' until a file is opened.
    ''' </summary>
    Friend AlarmLogStream As IO.Stream
    Friend AlarmLogFileOpened As Boolean = False
    Friend AlarmLogFileName As String

    Friend ALsw As IO.StreamWriter

    ''' <summary>
    ''' These three String fields start as Nothing, not an empty string, so comparisons against them
    ''' should allow for Nothing.
    ''' </summary>
    Friend FAlarmStatusHold As String  'Hold Analog output alarm status
    Friend TAlarmStatusHold As String   'Hold Analog output alarm status
    Friend PAlarmStatusHold As String   'Hold Analog output alarm status

    Friend Total1HitLimit As Boolean = False    'This flag is set when limit is hit, once set, totalizer counter will no longer work. It needs to be reset by sending at least 0% commmand using MANUAL mode only.
    Friend Total2HitLimit As Boolean = False

    ''' <summary>
    ''' All the calibration and tuning activity flags start False.
    ''' </summary>
    Friend SetSpanActive As Boolean = False
    Friend AnalogCalActive As Boolean = False
    Friend PID_TuneActive As Boolean = False
    Friend ATProcessActive As Boolean = False
    ''' <summary>
    ''' Unlike the other status strings in this class, this reply starts with the value "D" rather
    ''' than Nothing.
    ''' </summary>
    Friend AutoTuneStatusReply As String = "D"

    ''' <summary>
    ''' The PSP and mixture writers follow the same pattern as the other logs: Nothing until a file
    ''' is opened.
    ''' </summary>
    Friend PSPStream As IO.Stream
    Friend PSPsw As IO.StreamWriter

    Friend MixtureActive As Boolean = False
    Friend MixStream As IO.Stream
    Friend MIXsw As IO.StreamWriter

    ''' <summary>
    ''' InitializeComponent must run first, because until it returns every WithEvents control field
    ''' is Nothing and any access to one would fail.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose runs only when disposing is True and the
        ' container exists; when disposing is False, other managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form's Dispose always runs, whether or not the container was disposed, so the
        ' window's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
