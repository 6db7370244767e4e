' Interprets the replies a serial device sends back for pressure-alarm and totalizer commands,
' checking each against the command held in myCommandInfo. Both functions branch on the first
' command argument, check the argument count and confirm the reply's prefix. They then copy the
' parsed values into the current device's record in allGiDevices or allPiDevices at
' MainForm.CurDevInd, and mirror them onto the matching panel when it is open. Pressure limits
' arrive in pascals and are stored as psi text. The totalizer reading reply also drives the main
' form's device synchronisation and round-robin polling, moving CurDevInd to the next device and
' restarting its timers. Parsing problems are written to the console rather than raised.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO.Ports

Partial Public Class ComPorts

#Region "Variable Declarations"
#End Region

    ''' <summary>
    ''' Process all received data in Pres Alarm case
    ''' </summary>
    ''' <param name="Reply">A response string received from the communication port.</param>

    Friend Function Process_PA_Message(ByVal Reply As String) As Boolean
        Dim tmpData As String
        Dim argStr As String           ' Holds the string for arguments
        Dim ArgId As Integer           ' Indecates the argument index
        Dim Loc As Integer
        Dim delimiter As String
        Dim ArgCounter As Integer
        Dim limitPsi As Double
        Dim presAlarmPanelClosed As Boolean
        ' Stays False unless the "s" branch stores all five fields. Every other branch may update
        ' the device record and still returns False, and each failure path exits with this value.
        Process_PA_Message = False
        ' The colon splits the reply's command prefix from its data; the "s" branch later switches
        ' to commas for the individual fields.
        delimiter = ":"

        ' True when PresAlarmPanel has no instance, so every "Not presAlarmPanelClosed" branch below
        ' runs only while the panel is open.
        presAlarmPanelClosed = (PresAlarmPanel.panelInstance Is Nothing)
        ' Each branch accepts only replies whose prefix before the colon matches that command,
        ' such as "PAS" for "s", "PAB" for "b" or plain "PA" for "E" and "D".
        Select Case myCommandInfo.Arguments(0)           ' Switch by argument at position 0

            Case "s"                              ' Sets presure alarm
                ' Any other argument count skips the branch without a message and leaves the
                ' result False.
                If myCommandInfo.NumOfArg = 1 Then

                    ' The reply reads "PAS:" then mode, low limit, high limit, delay and latch,
                    ' separated by commas. ArgCounter counts each field stored, so a complete
                    ' reply gives five.
                    ArgId = 5
                    ' InStr is 1-based and returns 0 when the colon is absent, so Loc - 1 is the
                    ' prefix length and Loc + 1 is where the data starts.
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        If tmpData = "PAS" Then
                            ' argStr is consumed from left to right: after each field is read, Mid
                            ' drops that field and its comma, so the next InStr finds the
                            ' following comma.
                            argStr = Mid(Reply, Loc + 1)
                            delimiter = ","
                            Loc = InStr(argStr, delimiter)
                            If Loc > 0 Then
                                tmpData = Left(argStr, Loc - 1)
                                ' The mode text is stored exactly as received; the radio button is
                                ' checked only for exactly "E", and any other value clears it.
                                allGiDevices(MainForm.CurDevInd).PresAlarmMode = tmpData
                                If Not presAlarmPanelClosed Then
                                    If tmpData = "E" Then
                                        PresAlarmPanel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        PresAlarmPanel.GetInstance.RadioButton1.Checked = False
                                    End If
                                End If

                                argStr = Mid(argStr, Loc + 1)
                                ArgCounter = ArgCounter + 1
                                Loc = InStr(argStr, delimiter)
                                If Loc > 0 Then
                                    tmpData = Left(argStr, Loc - 1)
                                    ' The limit arrives in pascals, and dividing by 6894.757
                                    ' pascals per psi gives psi. For example, 100000 becomes
                                    ' 14.5037... and is stored and shown as "14.504", because the
                                    ' format rounds to at most three decimals.
                                    limitPsi = Val(tmpData) / 6894.757
                                    allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = Format(limitPsi, "####.###")
                                    If Not presAlarmPanelClosed Then
                                        PresAlarmPanel.GetInstance.txtAlarmLPL.Text = Format(limitPsi, "####.###")
                                    End If


                                    argStr = Mid(argStr, Loc + 1)
                                    ArgCounter = ArgCounter + 1
                                    Loc = InStr(argStr, delimiter)
                                    If Loc > 0 Then
                                        tmpData = Left(argStr, Loc - 1)
                                        limitPsi = Val(tmpData) / 6894.757
                                        allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = Format(limitPsi, "####.###")
                                        If Not presAlarmPanelClosed Then
                                            PresAlarmPanel.GetInstance.txtAlarmHPL.Text = Format(limitPsi, "####.###")
                                        End If
                                        argStr = Mid(argStr, Loc + 1)
                                        ArgCounter = ArgCounter + 1
                                        Loc = InStr(argStr, delimiter)
                                        ' The delay must be followed by a comma. Without one the
                                        ' latch is absent and the function exits False, even
                                        ' though the mode and both limits have already been
                                        ' written to the record and panel.
                                        If Loc > 0 Then
                                            If Len(argStr) > 0 Then
                                                tmpData = Left(argStr, Loc - 1)
                                                allGiDevices(MainForm.CurDevInd).PresAlarmDelay = tmpData
                                                If Not presAlarmPanelClosed Then
                                                    ' Val returns a Double, which Option Strict Off
                                                    ' converts for the control. A value outside the
                                                    ' control's Minimum to Maximum range raises an
                                                    ' exception here.
                                                    PresAlarmPanel.GetInstance.NumericUpDown1.Value = Val(tmpData)
                                                End If

                                                ArgCounter = ArgCounter + 1
                                                argStr = Mid(argStr, Loc + 1)
                                                If Len(argStr) > 0 Then
                                                    ' The latch is whatever follows the last comma. It
                                                    ' is written to the device record, and to the check
                                                    ' box only while the panel is open.
                                                    tmpData = argStr                        ' Latch argument
                                                    ' Val reads only the leading numeric part, so "1" or
                                                    ' "1x" sets the latch, while "0" or non-numeric text
                                                    ' clears it.
                                                    If Val(tmpData) = 1 Then
                                                        allGiDevices(MainForm.CurDevInd).PresAlarmLatch = True
                                                        If Not presAlarmPanelClosed Then PresAlarmPanel.GetInstance.CheckBox3.Checked = True
                                                    Else
                                                        allGiDevices(MainForm.CurDevInd).PresAlarmLatch = False
                                                        If Not presAlarmPanelClosed Then PresAlarmPanel.GetInstance.CheckBox3.Checked = False
                                                    End If
                                                    ArgCounter = ArgCounter + 1
                                                Else
                                                    Console.WriteLine("Argument#6 is missing")
                                                    Exit Function
                                                End If
                                            Else
                                                Console.WriteLine("Argument#5 is missing")
                                                Exit Function
                                            End If
                                        Else
                                            Console.WriteLine("Argument#5 is missing")
                                            Exit Function
                                        End If
                                    Else
                                        Console.WriteLine("Argument#4 is missing")
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("Argument#3 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: ta")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If

                    ' With a full reply ArgCounter reaches 5 and matches ArgId. For example,
                    ' "PAS:E,68947.57,100000,3,1" stores mode E, limits "10" and "14.504" psi,
                    ' delay 3 and latch on.
                    If ArgCounter = ArgId Then
                        Process_PA_Message = True
                    End If
                End If

            Case "b"                              ' Sets or resets pressure alarm latch
                ' Needs two command arguments. The reply updates only the device record, not the
                ' panel, and the branch returns False even on success.
                If myCommandInfo.NumOfArg = 2 Then

                    ArgId = 1
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        If tmpData = "PAB" Then
                            argStr = Mid(Reply, Loc + 1)
                            If Len(argStr) > 0 Then
                                ' Only a value that Val reads as 1 sets the latch; anything else,
                                ' including "0", clears it.
                                If Val(argStr) = 1 Then
                                    allGiDevices(MainForm.CurDevInd).PresAlarmLatch = True
                                Else
                                    allGiDevices(MainForm.CurDevInd).PresAlarmLatch = False
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: PA,B")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If

            Case "a"                          ' Presure Alarm Delay
                If myCommandInfo.NumOfArg = 2 Then
                    ArgId = 1
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        If tmpData = "PAA" Then
                            argStr = Mid(Reply, Loc + 1)
                            If Len(argStr) > 0 Then
                                ' A negative delay is dropped without a message. A non-numeric
                                ' value reads as 0 through Val, so it passes and is stored as its
                                ' raw text.
                                If Val(argStr) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).PresAlarmDelay = argStr
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: PA,A")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If

            ' Both letters share the reply prefix "PA", so the stored mode comes from the reply
            ' text after the colon, not from the command letter.
            Case "E", "D"                        ' Pressure Alarm (E)nabled or (D)isabled
                If myCommandInfo.NumOfArg = 1 Then
                    ArgId = 1
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        If tmpData = "PA" Then
                            argStr = Mid(Reply, Loc + 1)
                            If Len(argStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).PresAlarmMode = argStr
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: PA,E or PA,D")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If

                End If

            ' The reply prefix, not the command letter, decides which limit is updated, and an
            ' empty value reads as 0 through Val. This is the only pressure branch that logs a
            ' wrong argument count.
            Case "h", "l"                        ' Pressure Low limit or High Limit
                If myCommandInfo.NumOfArg = 2 Then
                    ArgId = 1
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        argStr = Mid(Reply, Loc + 1)
                        If tmpData = "PAH" Then
                            ' Converted from pascals to psi and stored as text with up to three
                            ' decimals, as in the "s" branch.
                            limitPsi = Val(argStr) / 6894.757
                            allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = Format(limitPsi, "####.###")
                        ElseIf tmpData = "PAL" Then
                            limitPsi = Val(argStr) / 6894.757
                            allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = Format(limitPsi, "####.###")
                        Else
                            Console.WriteLine("Command is not: PA,H or PA,L")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Exit Function
                End If

            ' Checks that the "PAR" reply carries a value but stores nothing from it, and the
            ' function returns False either way.
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    ArgId = 1
                    Loc = InStr(Reply, delimiter)
                    If Loc > 0 Then
                        tmpData = Left(Reply, Loc - 1)
                        If tmpData = "PAR" Then
                            argStr = Mid(Reply, Loc + 1)

                            If Len(argStr) > 0 Then

                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If

                        Else
                            Console.WriteLine("Command is not: PA,R")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If

        End Select

    End Function

    Friend Function Process_T_Message(ByVal Reply As String) As Boolean
        Dim tmpData As String
        Dim argStr As String           ' Holds the string for arguments
        Dim i As Integer               ' Arguments counter
        Dim ArgId As Integer           ' Indecates the argument index
        ' Never assigned, so every Return tReply returns False.
        Dim tReply As Boolean
        Dim Loc As Integer
        Dim delimiter As String
        Dim ArgCounter As Integer
        Dim total1PanelClosed As Boolean

        ' Unlike Process_PA_Message, the result comes from the ArgCounter = ArgId check at the
        ' end. Each branch sets ArgId to 1 and adds 1 to ArgCounter once its reply is accepted.
        Process_T_Message = False
        delimiter = ":"

        ' True when the panel has no instance, that is, when it is not shown.
        total1PanelClosed = (Total1Panel.panelInstance Is Nothing)        ' Check if control panel is shown
        i = Val(myCommandInfo.Arguments(0))
        ' Most totalizer replies are matched as whole strings, such as "TSN", "TD" or "TZ", rather
        ' than split at a colon.
        Select Case myCommandInfo.Arguments(0)

            Case "s"                       ' Sets Total
                ' With two arguments the reply must be exactly "TSN" and totaling starts from zero
                ' flow; with three arguments the start flow is read from the reply instead.
                If myCommandInfo.NumOfArg = 2 Then
                    ArgId = 1
                    If Reply = "TSN" Then
                        ' Mode "R" is the value the reading branch later checks when it labels the
                        ' main button "Stop Totalizer".
                        allGiDevices(MainForm.CurDevInd).Total1Mode = "R"
                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = 0.0          ' start totaling at flow
                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                        ArgCounter = ArgCounter + 1
                        ' Panel controls are reached through GetInstance here, without the
                        ' open-panel check that the "r" and "z" branches use.
                        Total1Panel.GetInstance.Button2.Enabled = True
                        Total1Panel.GetInstance.txtAlarmHFL.Text = "0.0"
                    Else
                        Console.WriteLine("Wrong argument #1")
                    End If
                ElseIf myCommandInfo.NumOfArg = 3 Then
                    ArgId = 1
                    If Len(Reply) > 0 Then
                        ' The start flow is everything after the first "S" in the reply. For
                        ' example, "TS12.5" gives 12.5, and Val yields 0 when nothing numeric
                        ' follows.
                        delimiter = "S"
                        Loc = InStr(Reply, delimiter)
                        If Loc > 0 Then
                            tmpData = Mid(Reply, Loc + 1)
                            allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(tmpData)          ' start totaling at flow
                            allGiDevices(MainForm.CurDevInd).Total1Mode = "R"
                            My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                            Total1Panel.GetInstance.Button2.Enabled = True
                            ArgCounter = ArgCounter + 1
                        Else
                            Console.WriteLine("Delimiter S is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong command or argument")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "d", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    ArgId = 1

                    ' Only the exact reply "TD" stops totaling; anything else returns False at
                    ' once through tReply.
                    If Reply = "TD" Then
                        allGiDevices(MainForm.CurDevInd).Total1Mode = "D"
                        MainForm.btnTotalC.Text = "Start Totalizer"
                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                        Total1Panel.GetInstance.Button2.Enabled = False
                        ArgCounter = ArgCounter + 1
                    Else
                        Console.WriteLine("Command is not: T,D")
                        Return tReply
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If


            Case "p"                               ' Sets Total Preset
                If myCommandInfo.NumOfArg = 2 Then

                    ArgId = 1
                    ' Mode "S" marks totaling that stops at a preset volume, and Button2 is
                    ' disabled just as in the stop branch.
                    If Reply = "TPN" Then
                        allGiDevices(MainForm.CurDevInd).Total1Mode = "S"        ' Set mode to stop totalizing at a preset volume
                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                        Total1Panel.GetInstance.Button2.Enabled = False
                        ArgCounter = ArgCounter + 1
                    Else
                        Console.WriteLine("Wrong argument #1")
                    End If

                ElseIf myCommandInfo.NumOfArg = 4 Then                    ' Check how many parameters we get in this case. 4 -message with argument

                    ArgId = 1
                    If Len(Reply) > 0 Then
                        ' With four arguments the reply must start with "TPT", followed by the
                        ' volume limit and a trailing N or C, as in "TPT250N".
                        tmpData = Left(Reply, 3)
                        If tmpData = "TPT" Then
                            argStr = Mid(Reply, 4)              ' Store the value of parameters N or C and Total value
                            Loc = Len(argStr)
                            If Loc > 0 Then
                                ' Mid from the last position returns only the final character, for
                                ' example "N" from "250N".
                                tmpData = Mid(argStr, Loc)
                                If tmpData = "N" Or tmpData = "C" Then     ' New/Current argument at position 2
                                    allGiDevices(MainForm.CurDevInd).TotalAction = tmpData
                                    ' Left over the full length keeps the trailing letter, giving
                                    ' "250N". Val stops at the first non-numeric character, so the
                                    ' stored limit is 250.
                                    tmpData = Left(argStr, Loc)                     ' Total value argument at position 3
                                    If Len(tmpData) > 0 Then
                                        allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(tmpData)
                                        Console.WriteLine("TotalStop: " & tmpData)
                                    Else
                                        Console.WriteLine("TotalStop Field is missing")
                                    End If
                                    ' The settings entry is rewritten even when the volume field
                                    ' is missing, as long as the N or C flag was valid.
                                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                                    ArgCounter = ArgCounter + 1
                                Else
                                    Console.WriteLine("Wrong Data Field:N/C")
                                End If
                            Else
                                Console.WriteLine("Wrong command or argument")
                            End If
                        Else
                            Console.WriteLine("Wrong command or argument:TPT")
                        End If
                    Else
                        Console.WriteLine("Wrong command or argument")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "r"            ' Sets Total 1 Reading
                If myCommandInfo.NumOfArg = 1 Then
                    ArgId = 1
                    If Len(Reply) > 0 Then
                        ' The whole reply is the reading and is kept as text in the device's
                        ' allPiDevices record. The label is updated only while the panel exists.
                        allPiDevices(MainForm.CurDevInd).Total1Reading = Reply
                        If Not total1PanelClosed Then
                            ' Make sure that the Control Panel is shown
                            Total1Panel.GetInstance.lblToalReading.Text = Reply
                        End If
                        ArgCounter = ArgCounter + 1

                        ' When a single-device sync is pending, this reading completes it: the
                        ' flag is cleared and the menu and toolbar are enabled again.
                        If MainForm.SyncCurrentActive Then

                            MainForm.SyncCurrentActive = False
                            MainForm.MenuStrip1.Enabled = True
                            MainForm.ToolStrip1.Enabled = True
                            ' In single-device update mode the grid is rebuilt for one device, and
                            ' its setpoint and button captions are refreshed from the stored alarm
                            ' and totalizer modes before the read timer restarts.
                            If MainForm.RunPIupdateActive Then
                                MainForm.TotalPIDev = 1
                                MainForm.InitializeTableLayoutCurrent()
                                MainForm.SetPoint(0).Text = allPiDevices(MainForm.CurDevInd).SetPoint
                                If allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
                                    MainForm.btnAlarmC.Text = "Enable Alarm"
                                Else
                                    MainForm.btnAlarmC.Text = "Disable Alarm"
                                End If
                                If allGiDevices(MainForm.CurDevInd).Total1Mode = "R" Then
                                    MainForm.btnTotalC.Text = "Stop Totalizer"
                                Else
                                    MainForm.btnTotalC.Text = "Start Totalizer"
                                End If
                                MainForm.tmrPIRead.Enabled = True
                                MainForm.tmrPIRead.Start()
                                MainForm.FAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading

                            End If
                        End If

                        ' During startup sync the reply shows the device answered. It is marked on
                        ' the bus, its flow alarm hold is seeded from the current reading, both
                        ' hit-limit flags are cleared, and tmrSincAll is restarted.
                        If MainForm.SyncAllActive Then                          ' Syncronize all devices on the bus during the Startup

                            allPiDevices(MainForm.CurDevInd).ActuallyOnBus = True
                            allPiDevices(MainForm.CurDevInd).FlowAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                            allPiDevices(MainForm.CurDevInd).Total1HitLimit = False
                            allPiDevices(MainForm.CurDevInd).Total2HitLimit = False
                            MainForm.tmrSincAll.Start()
                        End If
                        ' In all-device polling, once every device is synchronized, each reading
                        ' moves the poll on to the next device listed in AllPIDevIndexes.
                        If MainForm.RunAllPIupdateActive Then
                            If MainForm.AllDevSynchronized Then
                                Try
                                    ' Layout is suspended while the table is rebuilt, so the panel
                                    ' does not lay itself out again partway through the update.
                                    MainForm.TableLayoutPanel1.SuspendLayout()
                                    MainForm.PITable = MainForm.GetAllPITable()
                                    MainForm.TableLayoutPanel1.ResumeLayout()
                                    Dim c As Integer
                                    Dim r As Integer
                                    Dim defColor As Color
                                    'Restore color of all DevNum
                                    defColor = MainForm.TagName(0).BackColor                                   'Saving background color
                                    ' Every row's device number is reset to the saved default
                                    ' colours before the current row is highlighted, so only one
                                    ' row stays blue.
                                    For r = 0 To MainForm.TableLayoutPanel1.RowCount - 1
                                        ' All devices on the bus in normal mode
                                        MainForm.DeviceNum(r).BackColor = defColor
                                        MainForm.DeviceNum(r).ForeColor = Color.Black
                                    Next r
                                    ' AllDev still indexes the row of the device that just
                                    ' answered, because it is advanced only further down.
                                    MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue           ' Blue color indicates current device
                                    MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White          ' White foreground

                                    ' c holds a y coordinate 14 pixels below the table's bottom
                                    ' edge, which keeps the log button under the table as the
                                    ' table's height changes.
                                    c = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                    MainForm.btnPILogControl.Location = New Point(14, c)
                                    If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                        allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0                               ' instant device - AllPIErrorCounter
                                    End If

                                    ' Round-robin over TotalPIDev devices: with 3 devices AllDev
                                    ' goes 0, 1, 2, then wraps to 0 and sets AllPIallRead to mark
                                    ' a complete pass.
                                    If MainForm.AllDev < (MainForm.TotalPIDev - 1) Then
                                        MainForm.AllDev = MainForm.AllDev + 1
                                    Else
                                        MainForm.AllDev = 0
                                        MainForm.AllPIallRead = True
                                    End If
                                    ' CurDevInd and strCurrentAddress switch to the next device
                                    ' here, so replies handled after this point apply to that
                                    ' device.
                                    MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                    MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address

                                Catch ex As Exception
                                    ' On an exception the timer is not restarted, and the function
                                    ' exits with its default False even though the reading was
                                    ' already stored.
                                    DisplayException(ModuleName, ex)
                                    Exit Function
                                End Try
                                ' Restarted only when the block above completes without an
                                ' exception.
                                MainForm.tmrAllPIRead.Start()
                            End If
                        End If

                    Else
                        Console.WriteLine("Command is not: T,R")
                        Return tReply
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "z"
                If myCommandInfo.NumOfArg = 1 Then
                    ArgId = 1
                    ' Only the exact reply "TZ" clears the total, and both the stored and the
                    ' displayed reading become "0.0".
                    If Reply = "TZ" Then
                        ArgCounter = ArgCounter + 1
                        allPiDevices(MainForm.CurDevInd).Total1Reading = "0.0"
                        If Not total1PanelClosed Then
                            Total1Panel.GetInstance.lblToalReading.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Command is not: TZ")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

        End Select

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Checks how many arguments have been filled, if it is equal
        '  to the wanted number of arguments, returns True (Message completed)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Complete message
        If ArgCounter = ArgId Then
            ' Each accepted reply leaves ArgCounter at 1, equal to ArgId, so the message is
            ' reported complete.
            Return True
        Else
            ' Replies rejected after ArgId is set leave ArgCounter at 0 and fall through to
            ' tReply, which is False.
            Return tReply
        End If

    End Function


End Class
