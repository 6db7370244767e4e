Imports System.IO.Ports

Partial Public Class ComPorts

    Friend Function Process_P_Message(ByVal Reply As String) As Boolean
        Dim PtrComma As Integer, PtrColon As Integer
        Dim panelClosed As Boolean
        Dim ch2 As String
        Dim CorrectMsg As Boolean = False
        Dim Delimiter As String = ":"
        Dim ParsedString As String
        Dim I As Integer
        Dim NumExpected As Integer

        ' panelClosed is True when no PulseOutput panel exists, so panel controls are touched only
        ' when panelClosed is False; device values are stored either way.
        panelClosed = (PulseOutput.panelInstance Is Nothing)

        ' The sub-command letter from the pending command picks the reply format. "s" expects four
        ' comma-separated fields and every other case a single value after the colon.
        Select Case myCommandInfo.Arguments(0)

            Case "s"
                ' The status read is accepted only when the command had exactly one argument.
                ' NumExpected 4 is the number of fields the reply must yield.
                If (myCommandInfo.NumOfArg = 1) Then
                    NumExpected = 4
                    ' InStr is 1-based and returns 0 when ':' is absent. For "PS:E,10,2.5,100",
                    ' PtrColon is 3 and Left(Reply, 2) gives the prefix "PS".
                    PtrColon = InStr(Reply, Delimiter)
                    If PtrColon > 0 Then ' the delimiter is found
                        ch2 = Left(Reply, PtrColon - 1)

                        If (ch2 = "PS") Then

                            ParsedString = Mid(Reply, PtrColon + 1)
                            ' From here the same Delimiter variable serves as the field separator;
                            ' it is not set back to ':' later in this call.
                            Delimiter = ","
                            PtrComma = InStr(ParsedString, Delimiter) ' after Comma
                            If PtrComma > 0 Then
                                ch2 = Left(ParsedString, PtrComma - 1)
                                ' The mode is stored exactly as received. On the panel, only "E"
                                ' checks RadioButton1, and any other text, such as "D", clears it.
                                allGiDevices(MainForm.CurDevInd).POMode = ch2

                                If (panelClosed = False) Then
                                    If (ch2 = "E") Then
                                        PulseOutput.GetInstance.RadioButton1.Checked = True
                                    Else
                                        PulseOutput.GetInstance.RadioButton1.Checked = False

                                    End If
                                End If

                                ' Mid from PtrComma + 1 drops the field just read and its comma,
                                ' so the next InStr finds the following separator. With
                                ' "E,10,2.5,100" the remainder becomes "10,2.5,100".
                                ParsedString = Mid(ParsedString, PtrComma + 1)
                                I += 1
                                PtrComma = InStr(ParsedString, Delimiter) ' after Comma
                                If PtrComma > 0 Then
                                    ch2 = Left(ParsedString, PtrComma - 1)
                                    allGiDevices(MainForm.CurDevInd).POStartFlow = ch2
                                    If (panelClosed = False) Then PulseOutput.GetInstance.txtStartFlow.Text = ch2
                                    ParsedString = Mid(ParsedString, PtrComma + 1)
                                    I += 1
                                    PtrComma = InStr(ParsedString, Delimiter) ' after Comma

                                    If PtrComma > 0 Then

                                        ch2 = Left(ParsedString, PtrComma - 1)

                                        allGiDevices(MainForm.CurDevInd).POUnitPerPulse = ch2

                                        If (panelClosed = False) Then

                                            ' The unit-per-pulse value is shown in txtAlarmHFL,
                                            ' read back from the device record that was set just
                                            ' above.
                                            PulseOutput.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).POUnitPerPulse

                                            Dim t As String

                                            t = allGiDevices(MainForm.CurDevInd).VolFlowUnits

                                            Dim ptr As Integer

                                            ' The pulse unit label takes the volume part of
                                            ' VolFlowUnits before the first slash, so "L/min"
                                            ' gives "L/pulse". Units with no slash get the fixed
                                            ' "%F.S.*s/pulse" label instead.
                                            ptr = InStr(t, "/")

                                            If (ptr > 0) Then
                                                PulseOutput.GetInstance.lblHFU.Text = Left(t, ptr - 1) + "/pulse"

                                            Else

                                                PulseOutput.GetInstance.lblHFU.Text = "%F.S.*s/pulse"

                                            End If

                                        End If

                                        ParsedString = Mid(ParsedString, PtrComma + 1)

                                        I += 1

                                        If (Len(ParsedString) > 0) Then

                                            ch2 = ParsedString

                                            allGiDevices(MainForm.CurDevInd).POActiveTime = ch2

                                            If (panelClosed = False) Then

                                                PulseOutput.GetInstance.txtAlarmLFL.Text = ch2

                                            End If

                                            I += 1

                                        Else
                                            ' Each failure path here returns False at once, but
                                            ' fields written to the device record before the
                                            ' failure are kept.
                                            Console.WriteLine("Fourth argument is missing")
                                            Return CorrectMsg
                                        End If
                                    Else
                                        Console.WriteLine("Third ',' delimiter is missing")
                                        Return CorrectMsg
                                    End If
                                Else
                                    Console.WriteLine("Second ',' delimiter is missing")
                                    Return CorrectMsg
                                End If
                            Else
                                Console.WriteLine("First ',' delimiter is missing")
                                Return CorrectMsg
                            End If

                        Else
                            Console.WriteLine("Command is not: P,S")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If
                Else
                    Console.WriteLine("Wrong value of arguments #0")
                    Return CorrectMsg
                End If


            ' The queue reply "PQ:<value>" is only displayed in lblPoutQueue; nothing is written
            ' to the device record.
            Case "q"
                If (myCommandInfo.NumOfArg = 1) Then
                    NumExpected = 1
                    PtrColon = InStr(Reply, Delimiter)
                    If PtrColon > 0 Then ' the delimiter is found
                        ch2 = Left(Reply, PtrColon - 1)
                        If (ch2 = "PQ") Then

                            ParsedString = Mid(Reply, PtrColon + 1)
                            If (Len(ParsedString) > 0) Then
                                If (panelClosed = False) Then
                                    PulseOutput.GetInstance.lblPoutQueue.Text = ParsedString
                                    I += 1
                                End If
                            Else
                                Console.WriteLine("Data Field is missing")
                                Return CorrectMsg
                            End If

                        Else
                            Console.WriteLine("Command is not: P,Q")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return CorrectMsg
                End If

            Case "u"
                ' This reply follows a set command that carries a value, so two arguments are
                ' required. The reply "PU:<value>" replaces POUnitPerPulse without touching the
                ' panel.
                If (myCommandInfo.NumOfArg = 2) Then
                    NumExpected = 1
                    PtrColon = InStr(Reply, Delimiter)
                    If PtrColon > 0 Then ' the delimiter is found
                        ch2 = Left(Reply, PtrColon - 1)
                        If (ch2 = "PU") Then
                            ParsedString = Mid(Reply, PtrColon + 1)

                            If (Len(ParsedString) > 0) Then
                                allGiDevices(MainForm.CurDevInd).POUnitPerPulse = ParsedString
                                I += 1
                            Else
                                Console.WriteLine("Data Field is missing" + ch2)
                                Return CorrectMsg
                            End If


                        Else
                            Console.WriteLine("Wrong argument #2:" + ch2)
                            Return CorrectMsg

                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return CorrectMsg
                End If
            ' Enable and disable share one handler. The reply prefix is just "P", as in "P:E", and
            ' the text after the colon becomes POMode.
            Case "E", "D"
                If (myCommandInfo.NumOfArg = 1) Then
                    NumExpected = 1
                    PtrColon = InStr(Reply, Delimiter)
                    If PtrColon > 0 Then ' the delimiter is found
                        ch2 = Left(Reply, PtrColon - 1)
                        If (ch2 = "P") Then
                            ParsedString = Mid(Reply, PtrColon + 1)
                            If (Len(ParsedString) > 0) Then
                                allGiDevices(MainForm.CurDevInd).POMode = ParsedString
                                I += 1
                            Else
                                Console.WriteLine("Data Field is missing: " + ParsedString)
                                Return CorrectMsg
                            End If
                        Else
                            Console.WriteLine("Command is not: P,E or P,D")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "t"
                ' After a two-argument set command, "PT:<value>" replaces POActiveTime; the panel
                ' is not updated here.
                If (myCommandInfo.NumOfArg = 2) Then
                    NumExpected = 1
                    PtrColon = InStr(Reply, Delimiter)
                    If PtrColon > 0 Then ' the delimiter is found
                        ch2 = Left(Reply, PtrColon - 1)
                        If (ch2 = "PT") Then
                            ParsedString = Mid(Reply, PtrColon + 1)

                            If (Len(ParsedString) > 0) Then
                                allGiDevices(MainForm.CurDevInd).POActiveTime = ParsedString
                                I += 1
                            Else
                                Console.WriteLine("Data Field is missing: " + ParsedString)
                                Return CorrectMsg
                            End If

                        Else
                            Console.WriteLine("Command is not: P,T")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return CorrectMsg
                End If
            Case "f"
                ' After a two-argument set command, "PF:<value>" replaces POStartFlow; the panel
                ' is not updated here.
                If (myCommandInfo.NumOfArg = 2) Then
                    NumExpected = 1

                    PtrColon = InStr(Reply, Delimiter)

                    If PtrColon > 0 Then ' the delimiter is found

                        ch2 = Left(Reply, PtrColon - 1)
                        If (ch2 = "PF") Then

                            ParsedString = Mid(Reply, PtrColon + 1)

                            If (Len(ParsedString) > 0) Then

                                allGiDevices(MainForm.CurDevInd).POStartFlow = ParsedString

                                I += 1

                            Else

                                Console.WriteLine("Data Field is missing: " + ParsedString)

                                Return CorrectMsg

                            End If



                        Else
                            Console.WriteLine("Command is not: P,T")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return CorrectMsg
                End If

        End Select

        ' NumExpected was set by the matched case. The result is True only when the count of
        ' stored fields equals it, which for "s" means all four fields were read.
        If (I = NumExpected) Then
            CorrectMsg = True
        End If
        Return (CorrectMsg)
    End Function

    ''' <summary>
    ''' Converts a value given as a fraction of full scale to display units. With unit index 0 it
    ''' gives percent: "0.5" becomes 50. Otherwise it is value × FullScaleFlow ×
    ''' VolFlowUnitFactors(index), e.g. 0.5 × 200 × the factor for that unit.
    ''' </summary>
    Private Function PFStoENG(ByVal PFS_Value As String) As Double
        Dim PFS_Decim As Double
        Dim VolUnit As Integer

        ' Val returns 0 for text that does not begin with a number, so such an index also takes
        ' the percent branch.
        If (Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex) = 0) Then

            PFS_Decim = Val(PFS_Value) * 100.0
        Else

            ' VolUnit indexes VolFlowUnitFactors directly, so a nonzero stored index must lie
            ' within that array's bounds.
            VolUnit = Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex)
            PFS_Decim = Val(PFS_Value) * Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) * VolFlowUnitFactors(VolUnit)

        End If

        Return PFS_Decim

    End Function
    ''' <summary>
    ''' Handles the reply to a digital output command for output 1 or 2, named by the first command
    ''' argument. With "s" or "S" as the second argument it is a status read, and the single-letter
    ''' code is mapped to combo box text. Otherwise it is the reply to a set, and the value is
    ''' stored as received. In both cases the device record is then saved to settings.
    ''' </summary>
    Friend Function Process_R_Message(ByVal Reply As String) As Boolean

        Dim CorrectMsg As Boolean = False
        Dim Delimiter As String = ":"
        Dim ch2, ch3 As String
        Dim I As Integer
        Dim NumExpected As Integer
        Dim outputNumber As Integer
        Dim VarStatus As String
        Dim findStatus As String
        Dim panelClosed As Boolean

        ' Only the OptOutPanel combo boxes depend on the panel being open; storing values and
        ' writing settings happen when it is closed too.
        panelClosed = (OptOutPanel.panelInstance Is Nothing)

        ' Val turns the first argument into a number, so "1" and "2" pass. Non-numeric text gives
        ' 0 and is rejected by the check below.
        outputNumber = Val(myCommandInfo.Arguments(0))
        If (outputNumber = 1) Or (outputNumber = 2) Then   '1st argument
            ch3 = myCommandInfo.Arguments(1)

            If (ch3 = "s") OrElse (ch3 = "S") Then  'for Receive
                If (myCommandInfo.NumOfArg = 2) Then
                    NumExpected = 1
                    ' The reply has no colon; it is "R" followed directly by the status.
                    ' Mid(Reply, 2) therefore takes everything after the first character.
                    ch2 = Microsoft.VisualBasic.Left(Reply, 1)
                    If (ch2 = "R") Then
                        VarStatus = Microsoft.VisualBasic.Mid(Reply, 2)
                        findStatus = VarStatus
                        ' Example: "RH" gives findStatus "H" and shows "High Flow Alarm". An
                        ' unknown code, or an empty one from a bare "R", shows "Disabled", while
                        ' the raw code is still stored in the device record.
                        Select Case findStatus
                            Case "N"
                                VarStatus = "Disabled"
                            Case "H"
                                VarStatus = "High Flow Alarm"
                            Case "L"
                                VarStatus = "Low Flow Alarm"
                            Case "R"
                                VarStatus = "Range Between H & L Flow"
                            Case "T"
                                VarStatus = "Tot reading > limit"
                            Case Else
                                VarStatus = "Disabled"
                        End Select
                        If outputNumber = 1 Then
                            allGiDevices(MainForm.CurDevInd).DigOptOut1 = findStatus
                            If Not panelClosed Then
                                OptOutPanel.GetInstance().cmbOptOut1.SelectedItem = VarStatus
                            End If
                        Else
                            allGiDevices(MainForm.CurDevInd).DigOptOut2 = findStatus
                            If Not panelClosed Then
                                OptOutPanel.GetInstance().cmbOptOut2.SelectedItem = VarStatus
                            End If
                        End If
                        ' After the change, the current device's record is rebuilt by
                        ' BusSettingsDialog.GetStringRecord and written to My.Settings.AppdbData
                        ' at the same index. That index must therefore be valid for both
                        ' allGiDevices and AppdbData.
                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                        I += 1
                    Else
                        Console.WriteLine("Wrong Reply for 'R' command")
                        Return CorrectMsg
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for 'R' command")
                    Return CorrectMsg
                End If
            Else

                'For  Set Reply
                If (myCommandInfo.NumOfArg = 2) Then

                    ' The set reply uses the same "R" prefix, but the value must be non-empty and
                    ' is stored without mapping. Example: "RL" stores "L" for the chosen output.
                    NumExpected = 1
                    ch2 = Microsoft.VisualBasic.Left(Reply, 1)
                    If (ch2 = "R") Then
                        VarStatus = Microsoft.VisualBasic.Mid(Reply, 2)
                        If (Len(VarStatus) > 0) Then
                            If outputNumber = 1 Then
                                allGiDevices(MainForm.CurDevInd).DigOptOut1 = VarStatus
                            Else
                                allGiDevices(MainForm.CurDevInd).DigOptOut2 = VarStatus
                            End If
                            My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                            I += 1
                        Else
                            Console.WriteLine("Data Field is missing")
                            Return CorrectMsg
                        End If
                    Else
                        Console.WriteLine("Command is not O,1 or O,2")
                        Return CorrectMsg
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return CorrectMsg
                End If
            End If
        Else
            Console.WriteLine("Wrong value of argument #0: " + CStr(outputNumber))
            Return CorrectMsg
        End If

        ' Both branches expect exactly one stored value, so a True result means the reply matched
        ' its format and the record was saved.
        If (I = NumExpected) Then
            CorrectMsg = True
        End If
        Return (CorrectMsg)

    End Function

    ''' <summary>
    ''' Parses signal-conditioning replies ("SCF", "SCM", "SCD", "SCL") into the PWM_ fields of the
    ''' current device record. NumOfArg = 1 marks a read, and only then is PWM_DSP_Panel updated.
    ''' Replies with other argument counts update the record alone.
    ''' </summary>
    Friend Function Process_SC_Message(ByVal Reply As String) As Boolean
        Dim modeIndex As Integer
        Dim PtrComma As Integer, PtrColon As Integer
        Dim panelClosed As Boolean
        Dim ch2 As String
        Dim CorrectMsg As Boolean = False
        Dim Delimiter As String = ":"
        Dim ParsedString As String
        Dim I As Integer
        Dim NumExpected As Integer

        ' The panel is read through GetInstance only when this flag is False, so replies processed
        ' with the panel closed still store their values.
        panelClosed = (PWM_DSP_Panel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "f"

                NumExpected = 3

                PtrColon = InStr(Reply, Delimiter)

                If PtrColon > 0 Then ' the delimiter is found

                    ch2 = Left(Reply, PtrColon - 1)

                    If (ch2 = "SCF") Then

                        ParsedString = Mid(Reply, PtrColon + 1)

                        Delimiter = ","

                        PtrComma = InStr(ParsedString, Delimiter) ' after Comma

                        If PtrComma > 0 Then

                            ch2 = Left(ParsedString, PtrComma - 1)

                            ' Each field is stored before its range check. The check (1 to 32
                            ' here) runs only on a read with the panel open. An out-of-range value
                            ' then returns False but stays in the device record.
                            allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl = ch2

                            If (myCommandInfo.NumOfArg = 1) Then

                                If (panelClosed = False) Then

                                    If (Val(ch2) <= 32) And Val(ch2) >= 1 Then
                                        PWM_DSP_Panel.GetInstance.numNRF_SN.Value = Val(ch2)
                                    Else
                                        Console.WriteLine("Value of NRF_NumSamples out of range.")
                                        Return CorrectMsg

                                    End If

                                End If

                            End If

                            ParsedString = Mid(ParsedString, PtrComma + 1)

                            I += 1

                            PtrComma = InStr(ParsedString, Delimiter) ' after Comma

                            If PtrComma > 0 Then

                                ch2 = Left(ParsedString, PtrComma - 1)

                                allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit = ch2

                                If (myCommandInfo.NumOfArg = 1) Then

                                    If (panelClosed = False) Then

                                        ' The time limit is accepted from 0 to 199 inclusive,
                                        ' under the same read-and-open-panel condition as the
                                        ' field before.
                                        If (Val(ch2) <= 199) And Val(ch2) >= 0 Then

                                            PWM_DSP_Panel.GetInstance.numNRF_TL.Value = Val(ch2)
                                        Else
                                            Console.WriteLine("Value of NRF_TimeLimit out of range.")
                                            Return CorrectMsg

                                        End If

                                    End If

                                End If

                                ' The third field is the whole remainder after the second comma,
                                ' taken directly into ch2 with no further split.
                                ch2 = Mid(ParsedString, PtrComma + 1)

                                I += 1

                                If (Len(ch2) > 0) Then

                                    allGiDevices(MainForm.CurDevInd).PWM_NRF_ErrorLimit = ch2

                                    If (myCommandInfo.NumOfArg = 1) Then

                                        If (panelClosed = False) Then

                                            ' The error limit must be at least 0 and below 10:
                                            ' "9.9" passes while "10" fails and returns False.
                                            If (Val(ch2) < 10) And Val(ch2) >= 0 Then

                                                PWM_DSP_Panel.GetInstance.txtNRF_EL.Text = ch2
                                            Else
                                                Console.WriteLine("Value of NRF_ErrorLimit out of range.")
                                                Return CorrectMsg

                                            End If
                                        End If
                                    End If

                                    I += 1

                                Else
                                    Console.WriteLine("Argument#3 is missing")
                                    Return CorrectMsg
                                End If

                            Else
                                Console.WriteLine("Argument#2 is missing")
                                Return CorrectMsg
                            End If

                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return CorrectMsg
                        End If

                    Else
                        Console.WriteLine("Command is not:SC,F")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return CorrectMsg
                End If

            Case "m"

                NumExpected = 1

                PtrColon = InStr(Reply, Delimiter)

                If PtrColon > 0 Then ' the delimiter is found

                    ch2 = Left(Reply, PtrColon - 1)

                    If (ch2 = "SCM") Then

                        ParsedString = Mid(Reply, PtrColon + 1)

                        If (Len(ParsedString) > 0) Then

                            ' Only "N", "F" or "A" are accepted, and this check runs before
                            ' storing whether or not the panel is open. On the panel they map to
                            ' ComboBox1 indices 0, 1 and 2.
                            If (ParsedString = "N") Or (ParsedString = "F") Or (ParsedString = "A") Then

                                allGiDevices(MainForm.CurDevInd).PWM_VortexFreqSource = ParsedString

                                If (myCommandInfo.NumOfArg = 1) Then

                                    If (panelClosed = False) Then

                                        If (ParsedString = "N") Then

                                            modeIndex = 0

                                        ElseIf (ParsedString = "F") Then

                                            modeIndex = 1

                                        Else

                                            modeIndex = 2

                                        End If

                                        PWM_DSP_Panel.GetInstance().ComboBox1.SelectedIndex = modeIndex

                                    End If
                                End If

                                I += 1

                            Else
                                Console.WriteLine("Value of SC Mode is out of range.")
                                Return CorrectMsg
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return CorrectMsg
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,M")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return CorrectMsg
                End If

            Case "d"

                NumExpected = 1

                PtrColon = InStr(Reply, Delimiter)

                If PtrColon > 0 Then ' the delimiter is found

                    ch2 = Left(Reply, PtrColon - 1)

                    If (ch2 = "SCD") Then

                        ParsedString = Mid(Reply, PtrColon + 1)

                        If (Len(ParsedString) > 0) Then

                            ' Damping from 0 to 500 is checked before storing, whatever the panel
                            ' state. Val reads only the leading number, so "12abc" counts as 12
                            ' and passes.
                            If ((Val(ParsedString) >= 0) And (Val(ParsedString) <= 500)) Then

                                allGiDevices(MainForm.CurDevInd).PWM_FlowDamping = ParsedString

                                If (myCommandInfo.NumOfArg = 1) Then

                                    If (panelClosed = False) Then

                                        ' CInt rounds to the nearest integer, with halves going to
                                        ' the even neighbour: "12.6" shows 13 and "12.5" shows 12.
                                        PWM_DSP_Panel.GetInstance.numFlowDamp.Value = CInt(Val(ParsedString))

                                    End If
                                End If

                                I += 1

                            Else

                                Console.WriteLine("Value of Flow Damping is out of range.")
                                Return CorrectMsg

                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return CorrectMsg
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,D")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return CorrectMsg
                End If

            Case "l"
                NumExpected = 1

                PtrColon = InStr(Reply, Delimiter)

                If PtrColon > 0 Then ' the delimiter is found

                    ch2 = Left(Reply, PtrColon - 1)

                    If (ch2 = "SCL") Then

                        ParsedString = Mid(Reply, PtrColon + 1)

                        If (Len(ParsedString) > 0) Then

                            ' Only "E" or "D" is accepted and stored; on a read with the panel
                            ' open, "E" checks RadioButton1 and "D" clears it.
                            If (ParsedString = "E") Or (ParsedString = "D") Then

                                allGiDevices(MainForm.CurDevInd).PWM_FlowLinearizer = ParsedString

                                If (myCommandInfo.NumOfArg = 1) Then
                                    If (panelClosed = False) Then
                                        If (ParsedString = "E") Then
                                            PWM_DSP_Panel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            PWM_DSP_Panel.GetInstance.RadioButton1.Checked = False
                                        End If
                                    End If
                                End If

                                I += 1

                            Else

                                Console.WriteLine("Value of Flow Linearizer is out of range.")
                                Return CorrectMsg

                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return CorrectMsg
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,L")
                        Return CorrectMsg
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return CorrectMsg
                End If

        End Select


        If (I = NumExpected) Then
            CorrectMsg = True
        End If

        Return (CorrectMsg)

    End Function


End Class
