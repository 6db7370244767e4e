Partial Public Class ComPorts


    ''' <summary>
    ''' Per-device configuration record, kept almost entirely as text. In this file,
    ''' Process_MW_Message stores FullScaleFlow and FD_at_STD into the allGiDevices entry for
    ''' MainForm.CurDevInd and reads GasTableNumber for the status bar.
    ''' </summary>
    Public Structure DeviceGeneralInfo
        Public FullScaleFlow As String
        Public DeviceFunction As String
        Public TPoption As String
        Public AInputType As String
        Public AOutputType As String
        Public VolFlowUnits As String
        Public TotalizerUnits As String
        Public SavedSetPoint As String
        Public PresentOnBus As Boolean
        Public PowerOnDelay As String
        Public FlowUnitsConditions As String
        Public SerialNumber As String
        Public ModelNumber As String
        Public FlowingFluid As String
        Public UserTagNumber As String


        Public FlowAlarmMode As String       'EE# 0
        Public FlowAlarmPV As String
        Public HighFlowAlarmLimit As Double
        Public LowFlowAlarmLimit As Double
        Public FlowAlarmDelay As String
        Public FlowAlarmLatch As Boolean


        Public RS485Address As String
        Public HighTempAlarmLimit As String  'DPP Members
        Public LowTempAlarmLimit As String
        Public TempAlarmDelay As String      'EE# 1
        Public TempAlarmLatch As Boolean


        Public PresAlarmMode As String    'EE# 2
        Public HighPresAlarmLimit As String   'DPP Memebers
        Public LowPresAlarmLimit As String
        Public PresAlarmDelay As String       'EE# 3
        Public PresAlarmLatch As Boolean

        Public Total1Mode As String
        Public TotalAction As String
        Public StartTotal1atFlow As Double
        Public Total1VolLimit As Double
        Public Total1PODelay As String
        Public Total1AutoResetMode As Boolean
        Public Total1ARDelay As String
        Public Total1Locked As Boolean

        Public Total2Mode As String
        Public Total2PV As String
        Public StartTotal2atFlow As Double
        Public Total2VolLimit As Double
        Public Total2PODelay As String
        Public Total2AutoResetMode As Boolean
        Public Total2ARDelay As String
        Public Total2Locked As Boolean
        Public Total2CountDirection As String

        Public POMode As String
        Public POStartFlow As String
        Public POUnitPerPulse As String
        Public POActiveTime As String

        Public AO1PV As String
        Public AO1Value4mA As String
        Public AO1Value20mA As String

        Public AO2PV As String
        Public AO2Value4mA As String
        Public AO2Value20mA As String

        Public VolFlowEUindex As String
        Public DigOptOut1 As String
        Public DigOptOut2 As String
        Public PWM_NRF_NumSampl As String
        Public PWM_NRF_TimeLimit As String
        Public PWM_NRF_ErrorLimit As String
        Public PWM_VortexFreqSource As String
        Public PWM_PulseMeasureInt As String
        Public PWM_FlowDamping As String
        Public PWM_TurbWindow As String
        Public PWM_FlowLinearizer As String
        Public FFT_AttMode As String
        Public FFT_TargetLevel As String
        Public FFT_SampleRate As String
        Public FFT_TriggerLevel As String
        Public FFT_NoizeThresh As String
        Public FFT_Mode As String
        Public FFT_DampingMode As String
        Public LowFreqCutOff As String
        Public HighFreqCutOff As String
        Public CalibrationFactor As String

        Public LowFlowCutOff As String
        Public CalibrationGas As String
        Public FF_Index As String
        Public FD_at_STD As String  ' Flow Cal density
        Public GasTableNumber As String
        Public SetRefMode As String
        Public ValveMode As String
        Public GD_CritCompZc As String
        Public Other_Fluid_Name As String
        Public STD_T As String
        Public STD_P As String
        Public Normal_T As String
        Public Normal_P As String
        Public Actual_T As String
        Public Actual_P As String
        Public API_Dens As String
        Public MatedDeviceSerNumber As String
        Public API_K1 As String
        Public OG_DensityMode As String
        Public OG_Gr As String
        Public OG_G As String
        Public OG_CT As String
        Public OG_CP As String
        Public OG_CZ As String
        Public OG_MW As String
        Public KFInternalIndexName As String
        Public UDUnitKfactor As String
        Public UDUnitTimeBase As String
        Public UDUnitUseDensity As String
        Public KfactorMode As String
        Public KFInternalIndex As String
        Public KFUserDefindVal As String
        Public SEL_CI As String
        Public SEL_RC As String
        Public SEL_Date As String
        Public SEL_Time As String
        Public SEL_Code As String
        Public SEL_LM As String
        Public LCD_SM As String
        Public LCD_Mask As String
        Public LCD_ScreenTime As String
        Public PSP_Mode As String
        Public PSP_Loop As String
        Public PSP_RunFlag As Boolean
        Public PSP_Mask As String
        Public LCD_Contrast As String
        Public LCD_BackLight As String
        Public DL_StopCond As String
        Public DL_CI As String
        Public UserTagName As String


    End Structure


    ''' <summary>
    ''' Per-device live readings; in this file only CurrentGasTableName is written, from a
    ''' memory-write reply at index 100.
    ''' </summary>
    Public Structure DeviceProcessInfo
        Public SetPoint As String
        Public VolFlow As String
        Public ZeroValue As String
        Public Total1HitLimit As Boolean
        Public Total2HitLimit As Boolean
        Public FlowAlarmStatusHold As String
        Public Total1Reading As String
        Public CalTimerReading As String
        Public FlowAlarmReading As String
        Public AllPIErrorCounter As Integer
        Public ActuallyOnBus As Boolean
        Public DiagnosticEventReg As String
        Public CurrentGasTableName As String
        Public AutoZeroStatus As String
        Public AutoZeroNowStatus As String
    End Structure


    ''' <summary>
    ''' Describes the request whose reply is being parsed. Both parsers key off Arguments(0), so it
    ''' must hold at least one element. Process_AT_Message also requires NumOfArg to be 1.
    ''' </summary>
    Friend Structure CommandInfo
        Friend Command As String
        Friend NumOfArg As Integer
        Friend Arguments As String()
        Friend ValidationField As String
    End Structure


    Friend Delegate Sub UserInterfaceDataEventHandler(ByVal action As String, ByVal formText As String, ByVal textColor As Color)
    Friend Delegate Function WriteToComPortDelegate(ByVal textToWrite As String) As Boolean


    ''' <summary>
    ''' Parses an auto-tune reply according to the argument of the pending request. An argument of s
    ''' or S expects a status reply of the form ATSI,P,I,D or ATSD,P,I,D and pushes the three gains
    ''' into PID_Form. Any other argument is treated as a numeric request from 1 to 100, and the
    ''' reply must echo it after an AT prefix. Returns True only when the reply was fully parsed.
    ''' </summary>
    Friend Function Process_AT_Message(ByVal Reply As String) As Boolean
        Dim PositionCol As Integer
        Dim returnStatus As Boolean
        Dim CommandType As String
        Dim Separator As String
        Dim MessageSnippet As String
        Dim temp As String

        returnStatus = False
        Separator = ","

        ' Both letter cases are listed so the match holds under Option Compare Binary.
        Select Case myCommandInfo.Arguments(0)

            Case "s", "S"

                If myCommandInfo.NumOfArg = 1 Then

                    If Len(Reply) > 0 Then

                        ' InStr is 1-based and returns 0 when no comma is found, so PositionCol -
                        ' 1 is the length of the leading tag. Example: for ATSI,1.5,0.2,0.01 the
                        ' first comma is at 5 and the tag is ATSI.
                        PositionCol = InStr(Reply, Separator)

                        If PositionCol > 0 Then

                            CommandType = Left(Reply, PositionCol - 1)

                            ' A tag other than ATSI or ATSD falls past both branches with no
                            ' console message, and the function returns False.
                            If CommandType = "ATSI" Then

                                ' The status letter is recorded before the gains are checked, so
                                ' it stays set even if the rest of the reply proves malformed.
                                MainForm.AutoTuneStatusReply = "I"

                                temp = Mid(Reply, PositionCol + 1)

                                PositionCol = InStr(temp, Separator)
                                If PositionCol > 0 Then

                                    MessageSnippet = Left(temp, PositionCol - 1)
                                    ' CommandType is reused to hold the unparsed remainder. In the
                                    ' example, temp is 1.5,0.2,0.01, so P is 1.5 and the remainder
                                    ' is 0.2,0.01.
                                    CommandType = Mid(temp, PositionCol + 1)

                                    PID_Form.lbPID_P.Text = MessageSnippet

                                    ' Val gives 0 for text that does not start with a number, so
                                    ' such a gain, like a zero or negative one, leaves the label
                                    ' colour unchanged.
                                    If Val(PID_Form.lbPID_P.Text) > 0 Then
                                        PID_Form.lbPID_P.BackColor = Color.Yellow
                                    End If

                                    PositionCol = InStr(CommandType, Separator)

                                    If PositionCol > 0 Then

                                        MessageSnippet = Left(CommandType, PositionCol - 1)
                                        temp = Mid(CommandType, PositionCol + 1)

                                        PID_Form.lbPID_I.Text = MessageSnippet

                                        If Val(PID_Form.lbPID_I.Text) > 0 Then
                                            PID_Form.lbPID_I.BackColor = Color.Yellow
                                        End If

                                        ' Everything after the third comma becomes D, including
                                        ' any further commas; an empty tail counts as missing.
                                        If Len(temp) > 0 Then

                                            PID_Form.lbPID_D.Text = temp

                                            If Val(PID_Form.lbPID_D.Text) > 0 Then
                                                PID_Form.lbPID_D.BackColor = Color.Yellow
                                            End If
                                            returnStatus = True

                                        Else
                                            Console.WriteLine("D parameter is missing for AT,S command")
                                            Return returnStatus
                                        End If

                                    Else
                                        Console.WriteLine("Third delimiter missing for AT,S command")
                                        Return returnStatus
                                    End If

                                Else
                                    Console.WriteLine("Second delimiter missing for AT,S command")
                                    Return returnStatus
                                End If

                            ElseIf CommandType = "ATSD" Then

                                MainForm.AutoTuneStatusReply = "D"
                                ' Timer1 is stopped as soon as this reply arrives, before the
                                ' gains are validated.
                                PID_Form.Timer1.Stop()

                                temp = Mid(Reply, PositionCol + 1)
                                PositionCol = InStr(temp, Separator)

                                If PositionCol > 0 Then

                                    MessageSnippet = Left(temp, PositionCol - 1)
                                    CommandType = Mid(temp, PositionCol + 1)

                                    ' These labels are written without the nonzero check used in
                                    ' the ATSI branch; the yellow colouring below is applied only
                                    ' when a tuning run was active.
                                    PID_Form.lbPID_P.Text = MessageSnippet

                                    PositionCol = InStr(CommandType, Separator)

                                    If PositionCol > 0 Then

                                        MessageSnippet = Left(CommandType, PositionCol - 1)
                                        temp = Mid(CommandType, PositionCol + 1)

                                        PID_Form.lbPID_I.Text = MessageSnippet

                                        If Len(temp) > 0 Then

                                            PID_Form.lbPID_D.Text = temp

                                            ' The completion steps run only while
                                            ' MainForm.ATProcessActive is set. Clearing the flag
                                            ' here means a repeated ATSD reply still updates the
                                            ' labels but does not redo these steps.
                                            If MainForm.ATProcessActive Then
                                                PID_Form.lblMessage1.ForeColor = Color.Green
                                                PID_Form.lblMessage1.Text = "Auto Tune is Done!"
                                                PID_Form.lblMessage1.Visible = True
                                                PID_Form.lblMessage2.Visible = False
                                                MainForm.ATProcessActive = False
                                                PID_Form.btnStart.Text = "Start Tuning"
                                                PID_Form.Timer1.Stop()
                                                PID_Form.blAutoTuneInProcess = False
                                                PID_Form.btnExit.Enabled = True
                                                PID_Form.GroupBox2.Enabled = True
                                                PID_Form.lbPID_P.BackColor = Color.Yellow
                                                PID_Form.lbPID_I.BackColor = Color.Yellow
                                                PID_Form.lbPID_D.BackColor = Color.Yellow
                                                ' The reported gains are copied from the labels into
                                                ' the txtPID text boxes.
                                                PID_Form.txtPID_P.Text = PID_Form.lbPID_P.Text
                                                PID_Form.txtPID_I.Text = PID_Form.lbPID_I.Text
                                                PID_Form.txtPID_D.Text = PID_Form.lbPID_D.Text
                                            End If
                                            returnStatus = True

                                        Else
                                            Console.WriteLine("D parameter is missing for AT,S command")
                                            Return returnStatus
                                        End If

                                    Else
                                        Console.WriteLine("Third delimiter missing for AT,S command")
                                        Return returnStatus
                                    End If

                                Else
                                    Console.WriteLine("Second delimiter missing for AT,S command")
                                    Return returnStatus
                                End If

                            End If

                        Else
                            Console.WriteLine("First delimiter missing for AT,S command")
                            Return returnStatus
                        End If

                    Else
                        Console.WriteLine("Response missing on AT,S command")
                        Return returnStatus
                    End If

                Else
                    Console.WriteLine("Wrong Number of Arguments for AT,S command")
                    Return returnStatus
                End If

            ' Any other argument is handled as a numeric tuning request rather than a status
            ' query.
            Case Else

                If myCommandInfo.NumOfArg = 1 Then

                    ' Val parses the argument, so 50 is accepted while 0, 101 or non-numeric text
                    ' is rejected. A rejected argument logs a message but does not return early;
                    ' it reaches the final Return with False.
                    If Val(myCommandInfo.Arguments(0)) > 0 And Val(myCommandInfo.Arguments(0)) <= 100 Then

                        If Len(Reply) > 0 Then

                            ' Left returns the whole reply when it is shorter than two characters,
                            ' so a one-character reply fails the prefix test instead of throwing.
                            CommandType = Left(Reply, 2)

                            If CommandType = "AT" Then
                                MessageSnippet = Mid(Reply, 3)
                                ' The echo is compared numerically, so for argument 50 a reply of
                                ' AT50 or AT050 matches. A mismatched echo returns False without a
                                ' console message. Only a match sets ATProcessActive, which later
                                ' gates the ATSD completion handling.
                                If Val(MessageSnippet) = Val(myCommandInfo.Arguments(0)) Then
                                    MainForm.ATProcessActive = True
                                    returnStatus = True
                                End If
                            Else
                                Console.WriteLine("No AT prefix in AT command reply")
                            End If


                        Else
                            Console.WriteLine("Not a AT command")
                            Return returnStatus
                        End If
                    Else
                        Console.WriteLine("Not MulticastNotSupportedException Argument for AT command")
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for AT command")
                    Return returnStatus
                End If
        End Select
        Return returnStatus


    End Function


    ''' <summary>
    ''' Parses the reply to a memory-write request for the index held in myCommandInfo.Arguments(0),
    ''' expecting the form MW,index,value. Only indexes 100 to 109 are parsed. Of those, 100, 101
    ''' and 104 store their value for the device at MainForm.CurDevInd and return True.
    ''' </summary>
    Friend Function Process_MW_Message(ByVal Reply As String) As Boolean

        Dim PositionCol As Integer
        Dim returnStatus As Boolean
        Dim CommandType As String
        Dim Separator As String
        Dim MessageSnippet As String
        Dim temp As String
        Dim IndexEE As Integer

        returnStatus = False
        Separator = ","


        ' The string argument is converted implicitly to Integer, so a non-numeric argument throws
        ' here rather than returning False.
        IndexEE = myCommandInfo.Arguments(0)

        If EE_Access.EE_Access_Active Then
            ' The raw reply is shown on the EE_Access form before any validation, whatever the
            ' index.
            EE_Access.Label5.Text = Reply
        End If
        ' Indexes outside 100 to 109 skip parsing and return False with no console message.
        If IndexEE >= 100 And IndexEE <= 109 Then
            If Len(Reply) > 0 Then

                PositionCol = InStr(Reply, Separator)
                If PositionCol > 0 Then

                    CommandType = Left(Reply, PositionCol - 1)
                    If CommandType = "MW" Then

                        ' Example: for MW,101,20.5 the tag is MW, temp becomes 101,20.5, the index
                        ' field is 101 and the value is 20.5.
                        temp = Mid(Reply, PositionCol + 1)
                        PositionCol = InStr(temp, Separator)

                        If PositionCol > 0 Then
                            MessageSnippet = Left(temp, PositionCol - 1)

                            ' Val reads a non-numeric index field as 0. The match rejects a reply
                            ' that belongs to a write at a different index.
                            If Val(MessageSnippet) = IndexEE Then
                                ' The value is everything after the second comma, including any
                                ' further commas.
                                CommandType = Mid(temp, PositionCol + 1)

                                If Len(CommandType) > 0 Then

                                    Select Case IndexEE

                                        Case 100
                                            ' The status bar shows the stored GasTableNumber plus
                                            ' one, followed by the received name. For example, a
                                            ' stored number of 2 and a reply name of X display Gas
                                            ' Table: 3 X.
                                            allPiDevices(MainForm.CurDevInd).CurrentGasTableName = CommandType
                                            MainForm.ToolStripStatusLabel10.Text = "Gas Table: " + Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") + " " + CommandType
                                        Case 101
                                            allGiDevices(MainForm.CurDevInd).FullScaleFlow = CommandType
                                            ' Val converts the value for display only; the string
                                            ' is stored as received. A value of 20.5 shows as FS:
                                            ' 20.5 SLPM, and digits beyond four decimals are
                                            ' rounded away in the label.
                                            MainForm.ToolStripStatusLabel12.Text = "FS: " + Format((Val(CommandType)), "#0.####") + " SLPM"
                                        Case 104
                                            ' Stored without any status-bar update.
                                            allGiDevices(MainForm.CurDevInd).FD_at_STD = CommandType

                                        ' Indexes 102, 103 and 105 to 109 pass the range check but
                                        ' have no case here, so they return False with nothing
                                        ' stored.
                                        Case Else
                                                Return returnStatus

                                    End Select
                                    returnStatus = True

                                Else
                                    Console.WriteLine("The length of second argument in MW command is zero")
                                    Return returnStatus
                                End If


                            Else
                                Console.WriteLine("Received EE Index does not match with EE index in MW command")
                                Return returnStatus
                            End If

                        Else
                            Console.WriteLine("Second delimiter missing for MW command")
                            Return returnStatus
                        End If

                    Else
                        Console.WriteLine("Not a MW command")
                        Return returnStatus
                    End If

                Else
                    Console.WriteLine("First delimiter missing for MW command")
                    Return returnStatus
                End If

            Else
                Console.WriteLine("No Reply for MW command")
                Return returnStatus
            End If

        End If
        Return returnStatus


    End Function

End Class
