Option Explicit On

Imports System.IO.Ports


Partial Public Class ComPorts

    Private Const ModuleName As String = "ComPorts"
    Const MaxTxQueueLen As Integer = 20
    Const MaxSteps As Integer = 16
    Friend VolFlowUnitFactors() As Double = {0, 0.0166666, 1, 60, 1440, 0.0000166, 0.001, 0.06, 1.44, _
                                     0.0005886, 0.035315, 2.1189, 50.8536, 0.0044029, 0.264172, 15.8505, 380.412, 0.0036661, _
                                     0.2199691, 13.198301, 316.759232, 0.000000166, 0.000001, 0.00006, 0.00144, 0.00010483, 0.0062898, _
                                     0.3773928, 9.0574286, 1}

    Friend Shared comPortExists As Boolean
    Friend Shared myPortNames() As String
    Friend Shared myCommandInfo As CommandInfo
#Region "Event Definition"
    Friend Shared Event UserInterfaceData As UserInterfaceDataEventHandler
#End Region
#Region "Delegate Variable"
    Friend WriteToComPortDelegate1 As New WriteToComPortDelegate(AddressOf WriteToComPort)
#End Region
#Region "Event Variable"
    Private SerialDataReceivedEventHandler1 As New SerialDataReceivedEventHandler(AddressOf DataReceived)
    Private SerialErrorReceivedEventHandler1 As New SerialErrorReceivedEventHandler(AddressOf ErrorReceived)
#End Region
    Private WritenText As String
    Private TxCommand As String = ""
    Private m_RxString As String
    Private m_ReadyToTransmit As Boolean
    Private m_ParameterChanged As Boolean
    Private m_PortChanged As Boolean
    Private m_PortOpen As Boolean
    Private m_PreviousPort As New SerialPort
    Private m_ReceivedDataLength As Integer
    Private m_SavedBitRate As Integer = 9600
    Private m_SavedHandshake As Handshake = Handshake.None
    Private m_SavedPortName As String = ""
    Private m_SelectedPort As New SerialPort
    Private m_SavedInterface As Boolean = False
    Private m_SavedTxRxMonitor As Boolean = False

    Friend Shared EventCodeDesc() As String = {"CPU Temp. High", "High Flow Alarm", "Low Flow Alarm", _
                                        "Range b/w High-Low", "Totalizer#1 > Limit", "Totalizer#2 > Limit", _
                                        "Opt. Pulse Output Queue", "Flow Over Limit", "Vcc Out Of Range" _
                                        , "SERIAL COMMUNICATION ERROR", "EEPROM ACCESS ERROR", "POWER ON EVENT", _
                                        "PASSWORD EVENT", "FATAL ERROR"}
    Friend Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Slave device. Please check address or connection cable."
    ''' <summary>
    ''' These hold indices 0 to 64, which is 65 entries.
    ''' </summary>
    Friend Shared allPiDevices(64) As DeviceProcessInfo
    Friend Shared allGiDevices(64) As DeviceGeneralInfo
    ''' <summary>
    ''' Declared with upper bound MaxTxQueueLen, so it has 21 elements. Only indices 0 to 19 are
    ''' filled by SendComandToTxQueue.
    ''' </summary>
    Friend Shared TxQueue(MaxTxQueueLen) As String
    Friend Shared TxQueueTailIndex As Integer = 0
    Friend Shared TxQueueHeadIndex As Integer = 0

    'Variables for Process Programmer ( PSP command )
    Friend Shared PSPsetPoint(MaxSteps) As String
    Friend Shared PSPtime(MaxSteps) As String
    Friend Shared PSPmask(MaxSteps) As Boolean

#Region "Properties"

    Friend Property ReadyToTransmit() As Boolean
        Get
            Return m_ReadyToTransmit
        End Get
        Set(ByVal Value As Boolean)
            m_ReadyToTransmit = Value
        End Set
    End Property

    Friend Property SavedTxRxMonitor() As Boolean
        Get
            Return m_SavedTxRxMonitor
        End Get
        Set(ByVal Value As Boolean)
            m_SavedTxRxMonitor = Value
        End Set
    End Property

    Friend Property SavedInterface() As Boolean
        Get
            Return m_SavedInterface
        End Get
        Set(ByVal Value As Boolean)
            m_SavedInterface = Value
        End Set
    End Property

    Friend Property ParameterChanged() As Boolean
        Get
            Return m_ParameterChanged
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterChanged = Value
        End Set
    End Property


    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get
        Set(ByVal Value As Boolean)
            m_PortChanged = Value
        End Set
    End Property

    Friend Property PortOpen() As Boolean
        Get
            Return m_PortOpen
        End Get
        Set(ByVal Value As Boolean)
            m_PortOpen = Value
        End Set
    End Property


    Friend Property PreviousPort() As SerialPort
        Get
            Return m_PreviousPort
        End Get
        Set(ByVal Value As SerialPort)
            m_PreviousPort = Value
        End Set
    End Property

    Friend Property ReceivedDataLength() As Integer
        Get
            Return m_ReceivedDataLength
        End Get
        Set(ByVal Value As Integer)
            m_ReceivedDataLength = Value
        End Set
    End Property

    Friend Property SavedBitRate() As Integer
        Get
            Return m_SavedBitRate
        End Get
        Set(ByVal Value As Integer)
            m_SavedBitRate = Value
        End Set
    End Property

    Friend Property SavedHandshake() As Handshake
        Get
            Return m_SavedHandshake
        End Get
        Set(ByVal Value As Handshake)
            m_SavedHandshake = Value
        End Set
    End Property

    Friend Property SavedPortName() As String
        Get
            Return m_SavedPortName
        End Get
        Set(ByVal Value As String)
            m_SavedPortName = Value
        End Set
    End Property

    Friend Property SelectedPort() As SerialPort
        Get
            Return m_SelectedPort
        End Get
        Set(ByVal Value As SerialPort)
            m_SelectedPort = Value
        End Set
    End Property

    Friend Property RxString() As String
        Get
            Return m_RxString
        End Get
        Set(ByVal Value As String)
            m_RxString = Value
        End Set
    End Property

#End Region

#Region "Methods"

    'Attempt to close the specified serial port. The method closes the Com port and raises
    'RaiseEvent to update the user interface.
    Friend Sub CloseComPort(ByVal portToClose As SerialPort)

        Try

            'Update the UI.
            RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)

            If IsNothing(portToClose) = False Then
                If portToClose.IsOpen = True Then
                    portToClose.Close()
                    'Update the UI
                    RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                End If
            End If


        Catch ex1 As InvalidOperationException
            ' The flags make the next WriteToComPort try to reopen the port.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex1)
        Catch ex2 As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex2)
        Catch ex3 As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex3)
        End Try
    End Sub

    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        'This event  handler is called by the .Net  Framework when new data is received 
        'at a communications port ( not every time you make a new receive buffer ! )

        Try

            'Read the data.
            Dim Reply As String = SelectedPort.ReadExisting

            ' This is a running total that is never reset here.
            ReceivedDataLength += Reply.Length

            'Show the data.
            RaiseEvent UserInterfaceData("AppendToReceiveCommandBufer", Reply, Color.Black)
            RaiseEvent UserInterfaceData("AppendToMonitorTextBox", Reply, Color.Black)

        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        'PURPOSE: Create an exception report.
        Dim ExceptionReport As String
        ExceptionReport = "Exception: " & ex.Message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        RaiseEvent UserInterfaceData("DisplayStatus", ExceptionReport, Color.Red)
    End Sub

    Private Sub ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)

        ' Serial errors go to the console only and are not shown to the user.
        Select Case e.EventType

            Case SerialError.Frame
                Console.WriteLine("Framing error.")

            Case SerialError.Overrun
                Console.WriteLine("Character buffer overrun.")

            Case SerialError.RXOver
                Console.WriteLine("Input buffer overflow.")

            Case SerialError.RXParity
                Console.WriteLine("Parity error.")

            Case SerialError.TXFull
                Console.WriteLine("Output buffer full.")

        End Select
    End Sub

    Friend Shared Sub FindComPorts()

        'PURPOSE: Read the names of the available COM ports.

        'Fill the list of com ports.
        myPortNames = SerialPort.GetPortNames()

        If myPortNames.Length > 0 Then
            'At  least one COM port exists.
            comPortExists = True

            'Sort the port names.
            Array.Sort(myPortNames)
        Else
            'No COM ports exist.
            comPortExists = False
        End If

    End Sub

    Friend Function OpenComPort() As Boolean

        'Open the selected com port with the current settings.
        'Returns True if the port is open.
        OpenComPort = False

        Try

            'Open the com port if a com port has been selected.
            If comPortExists = True Then

                'Close the current  port.
                If PreviousPort.IsOpen = True Then
                    CloseComPort(PreviousPort)
                End If

                'Open the new port.
                If SelectedPort.IsOpen = False Or PortChanged = True Then
                    SelectedPort.Open()

                    'CHECK if port opened successfuly
                    If SelectedPort.IsOpen = True Then

                        ' Timeouts are set after Open, at 5000 ms each. A write that cannot finish
                        ' in that time raises TimeoutException in WriteToComPort.
                        SelectedPort.ReadTimeout = 5000
                        SelectedPort.WriteTimeout = 5000

                        'Enable data and error events on the COM port, once: a port that was closed
                        'and is opened again still holds the handlers of its last open.
                        RemoveHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        RemoveHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1

                        'Update the current settings in UI.
                        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)

                        'Clean up status line - happy end of initialization.
                        RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)

                        'Flag that the port is open.
                        OpenComPort = True

                        'Flag that the selected port hasn't changed yet.
                        PortChanged = False

                    End If

                End If

            End If

        Catch ex1 As InvalidOperationException
            ' Setting both flags makes the next WriteToComPort attempt to open the port again.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex1)
        Catch ex2 As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex2)
        Catch ex3 As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex3)
        End Try

    End Function

    Friend Sub WriteCompleted(ByVal ar As IAsyncResult)

        'This method is called when the Write method completes.
        Dim sendTime As String = CType(ar.AsyncState, String)
        ' The delegate is recovered from the remoting AsyncResult so that EndInvoke can be called.
        ' EndInvoke returns WriteToComPort's result and rethrows any exception it let escape.
        Dim del As WriteToComPortDelegate = CType(CType(ar, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, WriteToComPortDelegate)

        'Get the result of calling the asynchronous method. Get the success value.
        Dim success As Boolean = del.EndInvoke(ar)

        'If there was a successful write, display the text that was written.
        'This has to go to the user interface thread.
        If success = True Then

            Dim inPoint As Integer
            Dim LeftText As String

            'Display commands in transmit text box
            TxCommand += WritenText
            ' The transmitted text is collected in TxCommand and cut at each carriage return, so
            ' one queued command is removed per complete line. Text without a CR stays in
            ' TxCommand until a later write supplies it. For example, "!12,f" followed by CR gives
            ' LeftText "!12,f" and leaves TxCommand empty.
            While (True)
                inPoint = InStr(TxCommand, vbCr)
                If (inPoint) Then
                    LeftText = Left(TxCommand, inPoint - 1)
                    TxCommand = Mid(TxCommand, inPoint + 1)
                    ' This blocks ProcessTxQueue from sending the next head entry until
                    ' ReadyToTransmit is set True again.
                    ReadyToTransmit = False

                    ' The queue entry is removed only after a successful write, so a failed write
                    ' leaves the command at the head of the queue. The guard keeps
                    ' TxQueueTailIndex from going below zero.
                    If TxQueueTailIndex > 0 Then
                        RecupTxQueue()
                    End If
                    RaiseEvent UserInterfaceData("DisplayTransmitedDataInTr", LeftText, Color.Red)
                Else
                    Exit While
                End If
            End While

            'Update status label
            RaiseEvent UserInterfaceData("UpdateStatusLabel", "", Color.Black)

        End If

    End Sub

    Friend Function WriteToComPort(ByVal textToWrite As String) As Boolean
        'Attempt to write the specified text to the serial port. Returns True of success.

        Try

            'Verify the port is open.
            If Not (SelectedPort Is Nothing) Then
                If (SelectedPort.IsOpen = False) Or (PortChanged = True) Then
                    PortOpen = OpenComPort()
                End If
            End If

            ' When the port cannot be opened, no text is written and the function returns False.
            If (SelectedPort.IsOpen = True) Then
                ' Do Not Use System.Windows.Forms.Application.DoEvents() If DataReceived Event Handler Used !!!!!

                'Write the specified text to the port.
                'The .Net Framework will receive the reply and raise a DataReceived event. 
                SelectedPort.Write(textToWrite)
                ' WriteCompleted reads this after the write to display what was sent.
                WritenText = textToWrite
                'Return success.
                Return True

            End If
        Catch ex1 As TimeoutException
            DisplayException(ModuleName, ex1)
        Catch ex2 As InvalidOperationException
            DisplayException(ModuleName, ex2)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        Catch ex5 As UnauthorizedAccessException
            DisplayException(ModuleName, ex5)
            CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End Try

    End Function

    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean

        ' At most MaxTxQueueLen (20) commands can be pending. When the queue is full, the command
        ' is dropped, logged only to the console, and False is returned.
        If TxQueueTailIndex < MaxTxQueueLen Then

            'Add the specified text to the transmit queue.
            TxQueue(TxQueueTailIndex) = textToWrite
            TxQueueTailIndex += 1

            Return True
        Else
            Console.WriteLine("TxQueue is overloaded: " & TxQueueTailIndex)
            Return False
        End If

    End Function

    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean

        Dim inPoint As Integer
        Dim token As String = ","
        Dim LeftText As String
        Dim RightText As String
        Dim FullText As String
        Dim ArgumentIndex As Integer

        'Clean Previous Command
        ReDim myCommandInfo.Arguments(4)
        FullText = Command

        ArgumentIndex = 0
        ' Example: "f,1,2" gives Command "f", Arguments(0) "1", Arguments(1) "2" and NumOfArg 2. A
        ' trailing comma as in "f," gives NumOfArg 0.
        While (True)
            inPoint = InStr(FullText, token)
            If (inPoint > 0) Then
                LeftText = Left(FullText, inPoint - 1)
                FullText = Mid(FullText, inPoint + 1)
                If (ArgumentIndex = 0) Then
                    ' We are at beginning parameters - Command Present
                    myCommandInfo.Command = LeftText
                Else
                    myCommandInfo.Arguments(ArgumentIndex - 1) = LeftText
                End If
                ArgumentIndex += 1
            Else
                ' Do we have something more than Arguments - Last value
                RightText = FullText
                If Len(RightText) > 0 And ArgumentIndex > 0 Then
                    myCommandInfo.Arguments(ArgumentIndex - 1) = RightText
                    ArgumentIndex += 1
                End If
            End If
            If (inPoint = 0) Then
                ' No more delimiter end of text
                Exit While
            End If
        End While
        ' Check Number of Argument in command txt
        If ArgumentIndex > 0 Then
            myCommandInfo.NumOfArg = ArgumentIndex - 1
        End If

        If ArgumentIndex > 0 Then
            '----- there is Argument in Command Line ---
            GetTxCommandInfo = True
        ElseIf Len(FullText) > 0 Then
            '--  No Argument just COmmand  -
            GetTxCommandInfo = True
            myCommandInfo.Command = FullText
            ArgumentIndex = 0
            myCommandInfo.NumOfArg = ArgumentIndex
        Else
            GetTxCommandInfo = False
        End If

        ' Not needed just command value used
        myCommandInfo.ValidationField = ""
    End Function

    Friend Function ProcessTxQueue() As Boolean

        Dim textToWrite As String = ""
        Dim sendTime As String
        Dim result As Boolean = False


        If TxQueueTailIndex > 0 Then

            If ReadyToTransmit Then
                ' Read the command at the head of the TxQueue
                GetTxCommandInfo(TxQueue(0))

                '----------  RS485 code Added -----------------------
                If MainForm.RS232 = False Then
                    ' This is for RS 485  selection
                    '      Mark !address

                    If MainForm.RunAllPIupdateActive And (MainForm.AllPISPRequest = True) Then
                        ' this is for PI Alarm setpoints # 5
                        If myCommandInfo.Command = "s" Then
                            textToWrite = "!" + MainForm.strAllPI_SP_Address + ","
                        Else
                            textToWrite = "!" + MainForm.strCurrentAddress + ","
                        End If
                    Else
                        If MainForm.RunAllPIupdateActive And (MainForm.AllPIVMRequest = True) Then
                            ' this is for PI Setup parameters # 53
                            If myCommandInfo.Command = "v" Then
                                textToWrite = "!" + MainForm.strAllPI_VM_Address + ","
                            Else
                                textToWrite = "!" + MainForm.strCurrentAddress + ","
                            End If
                        Else
                            ' this is regular run - one PI one update
                            textToWrite = "!" + MainForm.strCurrentAddress + ","
                        End If
                    End If
                End If
                '----------  RS485 code Added END -----------------
                textToWrite = textToWrite + TxQueue(0) + Chr(13)
                sendTime = DateTime.Now.ToString()
                ' WriteToComPort runs on a thread-pool thread, and WriteCompleted also runs off
                ' the UI thread. The timestamp string travels as AsyncState.
                WriteToComPortDelegate1.BeginInvoke(textToWrite, AddressOf WriteCompleted, sendTime)
                ' Modification to show commands in progress
                MainForm.ToolStripStatus_TQ.BackColor = Color.Yellow
                ' Each sent command advances the bar one step. Menus and toolbar are re-enabled
                ' only when the bar reaches its Maximum.
                MainForm.ProgressBar1.PerformStep()
                If MainForm.ProgressBar1.Value = MainForm.ProgressBar1.Maximum Then
                    MainForm.ProgressBar1.Visible = False
                    MainForm.MenuStrip1.Enabled = True
                    MainForm.ToolStrip1.Enabled = True
                End If
            End If
        End If
        ProcessTxQueue = result

    End Function

    Friend Sub RecupTxQueue()
        '-------- Remove the sent command from the transmit queue ------- 
        ' Move one level up other levels

        Dim i As Integer
        ' Entries shift down by one, so the head is always index 0. Slot MaxTxQueueLen - 1 keeps
        ' its old value, and slot MaxTxQueueLen is never written.
        For i = 0 To MaxTxQueueLen - 2
            TxQueue(i) = TxQueue(i + 1)
        Next i
        TxQueueTailIndex -= 1

    End Sub

    Friend Function ProcessRxMessage(ByVal ReplyString As String) As Boolean

        Dim myCommand As String
        Dim myMessage As String
        Dim inPoint As Integer
        Dim token As String = ","
        Dim firstChar As Char

        '------------   Select Command and change function --------
        ' !230, $command  , argc, value, ... total ArgC

        ProcessRxMessage = False         ' Set default message was not for Command line to false
        If Not MainForm.RS232 Then
            '----------------------------------
            'This is for RS485
            firstChar = ReplyString(0)
            ' An RS-485 reply must start with "!" and contain a comma. Everything up to and
            ' including the first comma is dropped, so "!12,f,..." becomes "f,...". ReplyString
            ' must not be empty, because its first character is read directly.
            If firstChar = "!"c Then
                inPoint = InStr(ReplyString, token)
                If (inPoint > 0) Then
                    myMessage = Mid(ReplyString, inPoint + 1)
                Else
                    ' wrong message no comma(,)
                    Exit Function
                End If
            Else
                Exit Function
            End If
            '-------------------------------
        Else
            'RS232 - no address - all data only for one PI
            myMessage = ReplyString
        End If

        '-Select Command
        If Len(myCommandInfo.Command) > 0 Then
            myCommand = myCommandInfo.Command

            If (myCommand = "f") Then

                ProcessRxMessage = Process_F_Message(myMessage)

            ElseIf (myCommand = "s") Then
                ProcessRxMessage = Process_S_Message(myMessage)

            ElseIf (myCommand = "u") Then
                Process_U_Message(myMessage)
            ElseIf (myCommand = "m") Then
                Process_M_Message(myMessage)
            ElseIf (myCommand = "v") Then
                Process_V_Message(myMessage)
            ElseIf (myCommand = "mr") Then
                Process_MR_Message(myMessage)
            ElseIf (myCommand = "a") Then
                Process_A_Message(myMessage)

            ElseIf (myCommand = "t") Then
                Process_T_Message(myMessage)

            ElseIf (myCommand = "z") Then
                Process_Z_Message(myMessage)

            ElseIf (myCommand = "r") Then
                Process_R_Message(myMessage)
                'Check command of Firmware is "g" not "G"

            ElseIf (myCommand = "g") Then
                Process_G_Message(myMessage)
            ElseIf (myCommand = "k") Then
                Process_K_Message(myMessage)
            ElseIf (myCommand = "c") Then
                Process_C_Message(myMessage)
            ElseIf (myCommand = "mw") Then
                Process_MW_Message(myMessage)
            ElseIf (myCommand = "read") Then
                Process_READ_Message(myMessage)
            ElseIf (myCommand = "e") Then
                Process_E_Message(myMessage)
            ElseIf (myCommand = "at") Then
                Process_AT_Message(myMessage)
            ElseIf (myCommand = "de") Then
                Process_DE_Message(myMessage)
            Else
                Exit Function
            End If

        End If
    End Function
#End Region

End Class
