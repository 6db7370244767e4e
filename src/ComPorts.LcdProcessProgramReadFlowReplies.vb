' Parses text replies from a serial device for several command families: LCD settings, PI flow
' readings, PSP program steps, diagnostic reads and flow values. Parsed values go into the shared
' per-device records at MainForm.CurDevInd and into whichever open forms or panels show them. Each
' handler reads myCommandInfo, the command that produced the reply, to learn which sub-command is
' being answered and whether to refresh panel controls. Handlers split the reply at a delimiter,
' check the expected prefix, store the value and count parsed fields, returning True when the
' count matches the expected number. A missing delimiter, prefix or field writes a console message
' and returns False without storing the remaining fields, and the PI handler also steps a
' round-robin poll across PI devices by moving CurDevInd and restarting a timer.
Partial Public Class ComPorts

    ''' <summary>
    ''' Handles replies shaped "L&lt;x&gt;:&lt;value&gt;", where x is the letter in
    ''' myCommandInfo.Arguments(0); for example "m" expects a reply such as "LM:S". If Arguments(0)
    ''' matches none of the cases, NumOfData and DataCounter both stay 0 and the function returns
    ''' True without looking at the reply.
    ''' </summary>
    Friend Function Process_L_Message(ByVal Reply As String) As Boolean
        Dim Delimeter As String = ":"
        Dim Delimeter_Ind As Integer
        Dim DataReply As String
        Dim Reply_Buff As String
        Dim BaseMask_Hex As String

        Dim Ind As Integer
        Dim Mask As Integer
        Dim MaskIn As Integer
        Dim MaskOut As Integer
        Dim NoLcdPanel As Boolean
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim Done As Boolean = False
        ' Checked once so that GetInstance is only reached when a panel instance already exists;
        ' every UI update below is gated on it, while the device record is updated whether or not
        ' the panel is open.
        NoLcdPanel = LCD_Panel.panelInstance Is Nothing

        Select Case myCommandInfo.Arguments(0)

            Case "m"
                NumOfData = 1
                ' InStr is 1-based and returns 0 when ':' is absent, so Left(Reply, Delimeter_Ind
                ' - 1) is the prefix and Mid(Reply, Delimeter_Ind + 1) is everything after the
                ' first colon, further colons included.
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "LM" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            ' Stored as the raw reply text; only the panel controls receive
                            ' converted values.
                            allGiDevices(MainForm.CurDevInd).LCD_SM = DataReply
                            ' Panel controls are refreshed only when the sent command carried
                            ' exactly one argument; otherwise the record is still updated but the
                            ' panel is left as it is.
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoLcdPanel = False Then
                                    ' Only "S" selects the first item; any other non-empty value
                                    ' selects the second.
                                    If DataReply = "S" Then
                                        LCD_Panel.GetInstance.ComboBox1.SelectedIndex = 0
                                    Else
                                        LCD_Panel.GetInstance.ComboBox1.SelectedIndex = 1
                                    End If
                                End If
                            End If
                            ' Reaching the counter means the field was stored; each failure branch
                            ' below returns before it.
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_L_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: L,M")
                        Process_L_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_L_Message = Done
                    Exit Function
                End If

            Case "t"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "LT" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LCD_ScreenTime = DataReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoLcdPanel = False Then
                                    ' Val reads the leading numeric part, so "12x" gives 12 and a
                                    ' non-numeric reply gives 0; a NumericUpDown raises an
                                    ' exception when the value lies outside its Minimum..Maximum.
                                    LCD_Panel.GetInstance.NumericUpDown1.Value = CInt(Val(DataReply))
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Process_L_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: L,T")
                        Process_L_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_L_Message = Done
                    Exit Function
                End If

            ' Contrast and backlight follow the screen-time pattern: the raw text goes to the
            ' record and the Val-converted integer to the panel control.
            Case "c"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "LC" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LCD_Contrast = DataReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoLcdPanel = False Then
                                    LCD_Panel.GetInstance.NumLCDContrast.Value = CInt(Val(DataReply))
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_L_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: L,C")
                        Process_L_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_L_Message = Done
                    Exit Function
                End If

            Case "b"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "LB" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LCD_BackLight = DataReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoLcdPanel = False Then
                                    LCD_Panel.GetInstance.NumLCD_BL.Value = CInt(Val(DataReply))
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_L_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: L,B")
                        Process_L_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_L_Message = Done
                    Exit Function
                End If

            Case "s"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "LS" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            ' The mask is stored as the hex text from the reply and is parsed only
                            ' to set the checkboxes.
                            allGiDevices(MainForm.CurDevInd).LCD_Mask = DataReply
                            If NoLcdPanel = False Then
                                ' The "&H" prefix makes CInt parse the text as hexadecimal, and
                                ' text that is not valid hex makes CInt throw. Example: "5"
                                ' becomes &H5 = 5, binary 0101, so bits 0 and 2 tick chkMask(0)
                                ' and chkMask(2) and clear chkMask(1) and chkMask(3).
                                BaseMask_Hex = "&H" & DataReply
                                If myCommandInfo.NumOfArg = 1 Then
                                    MaskOut = CInt(BaseMask_Hex)
                                    ' Only the low four bits have checkboxes; higher bits stay in
                                    ' LCD_Mask but are not shown.
                                    For Ind = 0 To 3
                                        Mask = 1 << Ind
                                        MaskIn = Mask And MaskOut
                                        If MaskIn > 0 Then
                                            LCD_Panel.GetInstance.chkMask(Ind).Checked = True
                                        Else
                                            LCD_Panel.GetInstance.chkMask(Ind).Checked = False
                                        End If
                                    Next Ind
                                End If
                            End If
                            DataCounter = DataCounter + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_L_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: L,S")
                        Process_L_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_L_Message = Done
                    Exit Function
                End If


        End Select

        ' Reached only when the chosen case parsed its field or when no case matched, because
        ' every failure path has already returned False.
        If DataCounter = NumOfData Then
            Done = True
        End If
        Process_L_Message = Done

    End Function

    ''' <summary>
    ''' Handles a comma-separated PI reading of five fields, e.g. "12.5,3400,7,0,0001". The fields
    ''' go to VolFlow and Total1Reading, the third is consumed and counted, the fourth goes to
    ''' FlowAlarmReading and everything after the fourth comma goes to DiagnosticEventReg. Fields
    ''' are taken one at a time, so fields parsed before a missing one remain stored even though the
    ''' function returns False.
    ''' </summary>
    Friend Function Process_PI_Message(ByVal Reply As String) As Boolean
        Dim Delimeter As String = ","
        Dim Delimeter_Ind As Integer
        Dim DataReply As String
        Dim DataCounter As Integer
        Dim ReplyBuffer As String
        Dim NumOfData As Integer
        Dim Done As Boolean = False
        Dim Ind As Integer
        Dim TotalPIDevice As Integer

        NumOfData = 5

        Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
        If Delimeter_Ind > 0 Then
            DataReply = Left(Reply, Delimeter_Ind - 1)
            ' All stores use CurDevInd as it was when the reply arrived; it changes only at the
            ' end of the polling block below, after every field is written.
            allPiDevices(MainForm.CurDevInd).VolFlow = DataReply
            ReplyBuffer = Mid(Reply, Delimeter_Ind + 1)
            DataCounter = DataCounter + 1
            Delimeter_Ind = InStr(ReplyBuffer, Delimeter, CompareMethod.Binary)
            If Delimeter_Ind > 0 Then
                DataReply = Left(ReplyBuffer, Delimeter_Ind - 1)
                allPiDevices(MainForm.CurDevInd).Total1Reading = DataReply
                ReplyBuffer = Mid(ReplyBuffer, Delimeter_Ind + 1)
                DataCounter = DataCounter + 1
                Delimeter_Ind = InStr(ReplyBuffer, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    DataReply = Left(ReplyBuffer, Delimeter_Ind - 1)
                    ReplyBuffer = Mid(ReplyBuffer, Delimeter_Ind + 1)
                    DataCounter = DataCounter + 1
                    Delimeter_Ind = InStr(ReplyBuffer, Delimeter, CompareMethod.Binary)
                    If Delimeter_Ind > 0 Then
                        DataReply = Left(ReplyBuffer, Delimeter_Ind - 1)
                        allPiDevices(MainForm.CurDevInd).FlowAlarmReading = DataReply
                        ReplyBuffer = Mid(ReplyBuffer, Delimeter_Ind + 1)
                        DataCounter = DataCounter + 1
                        ' An empty tail after the fourth comma counts as a missing fifth field
                        ' even though all four commas were present; a tail that itself holds
                        ' commas is stored whole.
                        If Len(ReplyBuffer) > 0 Then
                            allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = ReplyBuffer
                            DataCounter = DataCounter + 1
                            ' While poll-all mode is on, each complete reply advances the round
                            ' robin to the next PI device and restarts tmrAllPIRead; an incomplete
                            ' reply returns earlier and does not advance it here.
                            If MainForm.RunAllPIupdateActive = True Then
                                ' MainForm.PITable is rebuilt from GetAllPITable on every
                                ' completed reply in this mode.
                                MainForm.PITable = MainForm.GetAllPITable()
                                TotalPIDevice = MainForm.TotalPIDev - 1
                                For Ind = 0 To TotalPIDevice
                                    If allGiDevices(MainForm.AllPIDevIndexes(Ind)).DeviceFunction <> "C" Then
                                    Else
                                    End If
                                Next Ind
                                ' A successful reply clears this device's error counter.
                                If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                End If
                                ' AllDev walks 0..TotalPIDev-1 and then wraps. With TotalPIDev = 3
                                ' it goes 0, 1, 2, then back to 0, and AllPIallRead is set at the
                                ' wrap, when the pass has reached the last device.
                                If MainForm.AllDev < (MainForm.TotalPIDev - 1) Then
                                    MainForm.AllDev = MainForm.AllDev + 1
                                Else
                                    MainForm.AllDev = 0
                                    MainForm.AllPIallRead = True

                                End If
                                ' AllPIDevIndexes maps the round-robin position to an index into
                                ' allGiDevices and allPiDevices; the newly selected device's RS485
                                ' address is copied to strCurrentAddress before the timer
                                ' restarts.
                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address
                                MainForm.tmrAllPIRead.Start()
                            End If
                        Else
                            Console.WriteLine("Argument#5 is missing")
                            Process_PI_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Argument#4 is missing")
                        Process_PI_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Process_PI_Message = Done
                    Exit Function
                End If
            Else
                Console.WriteLine("Argument#2 is missing")
                Process_PI_Message = Done
                Exit Function
            End If
        Else
            Console.WriteLine("Delimiter ',' is missing")
            Process_PI_Message = Done
            Exit Function
        End If


        ' Done becomes True only after all five fields were counted.
        If DataCounter = NumOfData Then
            Done = True

        End If


        Process_PI_Message = Done

    End Function

    ''' <summary>
    ''' Handles "PS&lt;x&gt;:&lt;value&gt;" replies for the PSP program settings, with x taken from
    ''' myCommandInfo.Arguments(0): mode (m), loop (l), run control (c), one step's set point and
    ''' time (p) and the step mask (a). It applies the same delimiter, prefix and field checks as
    ''' Process_L_Message, storing into allGiDevices at CurDevInd or into the PSPsetPoint and
    ''' PSPtime arrays. DataLog_Panel controls are refreshed when that panel is open, and an
    ''' unmatched Arguments(0) returns True with nothing parsed.
    ''' </summary>
    Friend Function Process_PS_Message(ByVal Reply As String) As Boolean
        Dim Delimeter As String = ":"
        Dim Delimeter_Ind As Integer
        Dim DataReply As String
        Dim Reply_Buff As String
        Dim BaseMask_Hex As String
        Dim Ind As Integer
        Dim Mask As Integer
        Dim MaskIn As Integer
        Dim MaskOut As Integer
        Dim NoDataLogPanel As Boolean
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim Done As Boolean = False
        Dim Index As Integer
        Dim Delimeter_SP_Time As String

        NoDataLogPanel = DataLog_Panel.panelInstance Is Nothing

        Select Case myCommandInfo.Arguments(0)

            Case "m"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "PSM" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).PSP_Mode = DataReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoDataLogPanel = False Then
                                    ' "E" checks RadioButton1 and any other non-empty value checks
                                    ' RadioButton2.
                                    If DataReply = "E" Then
                                        DataLog_Panel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.RadioButton2.Checked = True
                                    End If
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_PS_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: PS,M")
                        Process_PS_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_PS_Message = Done
                    Exit Function
                End If


            Case "l"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "PSL" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).PSP_Loop = DataReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoDataLogPanel = False Then
                                    ' The pairing is reversed from the mode case: "E" checks
                                    ' RadioButton4 and anything else checks RadioButton3.
                                    If DataReply = "E" Then
                                        DataLog_Panel.GetInstance.RadioButton4.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.RadioButton3.Checked = True
                                    End If
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Process_PS_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: PS,L")
                        Process_PS_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_PS_Message = Done
                    Exit Function
                End If

            Case "c"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "PSC" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            ' Only "R" sets the run flag and ticks CheckBox1; every other value
                            ' clears both.
                            If DataReply = "R" Then
                                allGiDevices(MainForm.CurDevInd).PSP_RunFlag = True
                            Else
                                allGiDevices(MainForm.CurDevInd).PSP_RunFlag = False
                            End If
                            If myCommandInfo.NumOfArg = 1 Then
                                If NoDataLogPanel = False Then
                                    If DataReply = "R" Then
                                        DataLog_Panel.GetInstance.CheckBox1.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.CheckBox1.Checked = False
                                    End If
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_PS_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: PS,C")
                        Process_PS_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_PS_Message = Done
                    Exit Function
                End If

            Case "p"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    ' The step reply carries a step number between "PSP" and the colon, e.g.
                    ' "PSP12:50.0,30". There the colon is at position 6, so Left(Reply, 3) gives
                    ' "PSP", which matches only when the step number is exactly two characters;
                    ' "PSP3:" yields "PS" and fails the prefix check.
                    Reply_Buff = Left(Reply, Delimeter_Ind - 3)

                    ' Everything before the colon, e.g. "PSP12"; Mid from position 4 then leaves
                    ' the step number "12".
                    Delimeter_SP_Time = Left(Reply, Delimeter_Ind - 1)


                    If Reply_Buff = "PSP" Then


                        BaseMask_Hex = Mid(Delimeter_SP_Time, 4)

                        If Len(BaseMask_Hex) > 0 Then

                            ' Val reads the step number as decimal, so "12" gives Index 11: steps
                            ' are 1-based in the reply and 0-based in the arrays. A step of zero
                            ' or a non-numeric step skips the whole store block, yet the field is
                            ' still counted below and the function returns True.
                            If CInt(CStr(Val(BaseMask_Hex))) > 0 Then


                                Index = CInt(CStr(Val(BaseMask_Hex))) - 1

                                ' DataReply now holds the text after the colon. Set point and time
                                ' are split at its first comma, so "50.0,30" gives set point
                                ' "50.0" and time "30".
                                DataReply = Mid(Reply, Delimeter_Ind + 1)
                                Delimeter = ","
                                Delimeter_Ind = InStr(DataReply, Delimeter, CompareMethod.Binary)
                                If Delimeter_Ind > 0 Then
                                    Delimeter_SP_Time = Left(DataReply, Delimeter_Ind - 1)

                                    Reply_Buff = Mid(DataReply, Delimeter_Ind + 1)
                                    If Len(Reply_Buff) > 0 Then

                                        ' Both values are kept as text. The index comes straight
                                        ' from the reply, so a step number beyond the array bounds
                                        ' throws.
                                        PSPsetPoint(Index) = Delimeter_SP_Time
                                        PSPtime(Index) = Reply_Buff


                                        ' Unlike the other cases, this panel refresh needs exactly
                                        ' two arguments in the sent command.
                                        If myCommandInfo.NumOfArg = 2 Then
                                            If NoDataLogPanel = False Then
                                                DataLog_Panel.GetInstance.SPText(Index).Text = PSPsetPoint(Index)
                                                DataLog_Panel.GetInstance.TimeText(Index).Text = PSPtime(Index)
                                            End If
                                        End If

                                    Else
                                        Console.WriteLine("Data Field #3 is missing")
                                        Process_PS_Message = Done
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Process_PS_Message = Done
                                    Exit Function
                                End If

                            End If

                            DataCounter = DataCounter + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_PS_Message = Done
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,P")
                        Process_PS_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_PS_Message = Done
                    Exit Function
                End If


            Case "a"
                NumOfData = 1
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                    If Reply_Buff = "PSA" Then
                        DataReply = Mid(Reply, Delimeter_Ind + 1)
                        If Len(DataReply) > 0 Then
                            ' Stored as hex text; only the checkbox refresh parses it.
                            allGiDevices(MainForm.CurDevInd).PSP_Mask = DataReply
                            If NoDataLogPanel = False Then
                                BaseMask_Hex = "&H" & DataReply
                                If myCommandInfo.NumOfArg = 1 Then
                                    MaskOut = CInt(BaseMask_Hex)
                                    ' There is one checkbox per bit from 0 to MaxSteps-1, so "3"
                                    ' (binary 11) ticks chkMask(0) and chkMask(1) and clears the
                                    ' rest. Bits at or above MaxSteps are not shown.
                                    For Ind = 0 To MaxSteps - 1
                                        Mask = 1 << Ind
                                        MaskIn = Mask And MaskOut
                                        If MaskIn > 0 Then
                                            DataLog_Panel.GetInstance.chkMask(Ind).Checked = True
                                        Else
                                            DataLog_Panel.GetInstance.chkMask(Ind).Checked = False
                                        End If
                                    Next Ind
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Process_PS_Message = Done
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: PS,A")
                        Process_PS_Message = Done
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Process_PS_Message = Done
                    Exit Function
                End If


        End Select

        ' Same completion rule as Process_L_Message: True only when the chosen case counted its
        ' field or no case matched.
        If DataCounter = NumOfData Then
            Done = True
        End If
        Process_PS_Message = Done

    End Function


    ''' <summary>
    ''' Routes the reply of a read command to whichever open forms expect it, keyed by the numeric
    ''' value of myCommandInfo.Arguments(0). Several independent blocks run in turn, so one reply
    ''' can update more than one form. Done is never set to True, so the function returns False on
    ''' every path, including the early exits in case 14.
    ''' </summary>
    Friend Function Process_READ_Message(ByVal Reply As String) As Boolean
        Dim Delimeter As String = "="
        Dim Delimeter_Ind As Integer
        Dim DataReply As String
        Dim Reply_Buff As String
        Dim RTDstatus As Integer
        Dim Done As Boolean = False
        Dim DiagElabStatus As Integer

        ' Val turns the argument into a number, so a non-numeric argument becomes 0 and is handled
        ' as read 0.
        DiagElabStatus = Val(myCommandInfo.Arguments(0))
        If DiagElabStatus = 1 Then
            ' For read 1 with the calibration dialog loaded, the text after the first ':' goes to
            ' the span label when ProgCurrentInd is 1 and to the offset label otherwise; a reply
            ' without a colon shows nothing.
            If AnalogOutCalDialog.FormAILoaded = True Then

                Delimeter = ":"

                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    DataReply = Mid(Reply, Delimeter_Ind + 1)
                    If AnalogOutCalDialog.ProgCurrentInd = 1 Then
                        AnalogOutCalDialog.lblSpanC1.Text = DataReply
                    Else
                        AnalogOutCalDialog.lblOffsetC1.Text = DataReply
                    End If
                End If
            End If
        End If


        If Diagnostic.FormCompLoaded = True Then
            ' Reads 0 to 8 write the whole reply, prefix and delimiter included, into the matching
            ' lblDescr label; reads 9 and 10 fall into the Select and match no case.
            If DiagElabStatus < 9 Then
                Diagnostic.lblDescr(DiagElabStatus).Text = Reply
            Else
                Select Case DiagElabStatus
                    Case 11
                    Case 12 'ADU Status code
                        Diagnostic.lblADUstatus.Text = Reply
                    Case 13
                    Case 14
                        ' Delimeter is still "=" here because the only earlier reassignment
                        ' happens for read 1, and this case runs only for read 14. The expected
                        ' reply looks like "RTD=<value>".
                        Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                        If Delimeter_Ind > 0 Then
                            Reply_Buff = Left(Reply, Delimeter_Ind - 1)
                            If Reply_Buff = "RTD" Then
                                DataReply = Mid(Reply, Delimeter_Ind + 1)
                                If Len(DataReply) > 0 Then
                                    RTDstatus = Val(DataReply)
                                Else
                                    Console.WriteLine("Argument#1 is missing")
                                    Process_READ_Message = Done
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: read,14")
                                Process_READ_Message = Done
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Delimiter '=' is missing")
                            Process_READ_Message = Done
                            Exit Function
                        End If

                End Select
            End If
        End If

        ' Read 2 while EL_FromEE is active shows the text after the first ':' and tints the label
        ' beige; a reply without a colon leaves the label unchanged.
        If EL_FromEE.EL_Active = True Then
            If DiagElabStatus = 2 Then
                Delimeter = ":"
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    DataReply = Mid(Reply, Delimeter_Ind + 1)
                    EL_FromEE.lbZeroReading.Text = DataReply
                    EL_FromEE.lbZeroReading.BackColor = Drawing.Color.Beige
                End If
            End If

        End If

        ' Read 7 during span setting shows the text after the first ':' on SetSpanForm; without a
        ' colon nothing changes.
        If MainForm.SetSpanActive = True Then
            If DiagElabStatus = 7 Then
                Delimeter = ":"
                Delimeter_Ind = InStr(Reply, Delimeter, CompareMethod.Binary)
                If Delimeter_Ind > 0 Then
                    DataReply = Mid(Reply, Delimeter_Ind + 1)
                    SetSpanForm.lblSensReading.Text = DataReply
                End If
            End If

        End If


        Process_READ_Message = Done
    End Function

    ''' <summary>
    ''' Handles a flow-rate reply that is the bare value, with no prefix or delimiter, e.g. "25.0".
    ''' The text is stored as VolFlow of the current PI device and copied to each open view that
    ''' shows the flow rate. Each view is checked separately, so one reply can update several of
    ''' them. Returns True for any non-empty reply and False for an empty one.
    ''' </summary>
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean
        Dim NumOfData As Integer
        Dim Done As Boolean = False
        Dim NoFucPanel As Boolean
        Dim DataCounter As Integer
        Dim PI_device As Integer
        ' Captured up front so GetInstance is used only when a panel instance already exists.
        NoFucPanel = FUC_Panel.panelInstance Is Nothing

        NumOfData = 1

        If Len(Reply) > 0 Then
            allPiDevices(MainForm.CurDevInd).VolFlow = Reply
            If AnalogOutCalDialog.FormAILoaded Then
                AnalogOutCalDialog.lblInputEU.Text = Reply
            End If


            If NoFucPanel = False Then
                FUC_Panel.GetInstance.lbFlowRate.Text = Reply
            End If

            If MainForm.PID_TuneActive = True Then
                PID_Form.lblFlowRate.Text = Reply
            End If


            If Diagnostic.FormCompLoaded = True Then
                ' This is the same label that read 0 fills in Process_READ_Message.
                Diagnostic.lblDescr(0).Text = Reply
            End If

            If RunPSP_Form.FormRunPSPActive = True Then
                RunPSP_Form.lblCurrentFlowRate.Text = Reply
            End If

            If MainForm.MixtureActive = True Then
                ' The device number from numDevNum becomes a 0-based index into the lblCurFlowRate
                ' and lblMaxFlow arrays by subtracting 1.
                PI_device = Convert.ToInt32(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                ' The reply is treated as a percentage of the device's maximum flow. With
                ' lblMaxFlow "200" and reply "25", 200 * 25 / 100 = 50, shown as "50.0" because
                ' the format keeps at least one and at most five decimals.
                Mixture.lblCurFlowRate(PI_device).Text = Format((Val(Mixture.lblMaxFlow(PI_device).Text) * Val(Reply)) / 100, "###0.0####")
            End If


            DataCounter = DataCounter + 1
        Else
            Console.WriteLine("Data Field is missing")
            Process_F_Message = Done
            Exit Function
        End If

        ' Done becomes True only when the single field was counted, which every non-empty reply
        ' achieves.
        If DataCounter = NumOfData Then
            Done = True
        End If
        Process_F_Message = Done

    End Function

End Class
