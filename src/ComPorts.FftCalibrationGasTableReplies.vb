' Parses text replies from a device for the FT, CS, GD and G commands. It checks the shape of each
' reply, stores the parsed fields on the current entry of allGiDevices, and copies them into
' whichever settings panels are open. Each handler reads the pending command from myCommandInfo:
' Arguments(0) picks the expected reply layout, and NumOfArg decides whether panel controls are
' updated. A reply is split with InStr, Left and Mid into a prefix before ':' (or 'G') and
' comma-separated fields after it. Every handler counts the fields it accepts and returns True
' only when that count equals the expected number; most malformed cases write a console message
' and return False at once.
Partial Public Class ComPorts

#Region "Command's Message Handlers"
    ''' <summary>
    ''' Handles a reply to an FT command, where the first argument of the pending command chooses
    ''' the expected reply layout. The device record at MainForm.CurDevInd is written as each field
    ''' is accepted, so a reply that fails part-way can leave earlier fields already stored.
    ''' </summary>
    Friend Function Process_FT_Message(ByVal Reply As String) As Boolean
        Dim index As Integer
        Dim ResultBol As Boolean = False
        ' DataCounter starts at zero. It counts the data fields read and is compared with
        ' NumOfData at the end.
        Dim DataCounter As Integer = 0
        Dim NumOfData As Integer
        Dim FT_Field As String
        Dim Delim As String = ":"
        Dim reply_temp As String
        Dim NoPanel As Boolean = False

        ' Taken once before parsing. When no FFT_DSP_Panel instance exists, every control write
        ' below is skipped, but the device record is still updated.
        NoPanel = (FFT_DSP_Panel.panelInstance Is Nothing)

        ' Arguments(0) must exist; its letter selects the sub-command whose reply is parsed.
        Dim argument As String = myCommandInfo.Arguments(0)
        Select Case argument
#Region "A"
            Case "a"
                NumOfData = 2
                ' InStr is 1-based and returns 0 when ':' is absent. For the reply "FTA:A,2048" it
                ' returns 4, so Left keeps "FTA" and Mid from position 5 keeps "A,2048".
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTA") Then

                        reply_temp = Mid(Reply, index + 1)
                        ' The same Delim variable is switched to ',' to split the data after the
                        ' colon. For "A,2048" the comma is at position 2, which gives "A" as the
                        ' mode and "2048" as the rest.
                        Delim = ","
                        index = InStr(reply_temp, Delim)

                        If (index > 0) Then
                            FT_Field = Left(reply_temp, index - 1)
                            ' The mode is stored before the second field is examined. A reply
                            ' missing the target level therefore still changes FFT_AttMode, even
                            ' though the function returns False.
                            allGiDevices(MainForm.CurDevInd).FFT_AttMode = FT_Field
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not (NoPanel) Then
                                    ' Any mode text other than "A" selects "Manual" in the combo
                                    ' box, while the stored value keeps the raw text.
                                    If FT_Field = "A" Then
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Automatic"
                                    Else
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Manual"
                                    End If
                                End If
                            End If

                            ' Everything after the first comma is taken as the target level, so
                            ' "A,10,20" yields "10,20"; Val then reads its leading number, 10.
                            FT_Field = Mid(reply_temp, index + 1)
                            ' The first field is counted here, before the second field is checked,
                            ' so the two-field total is reached only when the branch below also
                            ' counts.
                            DataCounter = DataCounter + 1
                            If Len(FT_Field) > 0 Then
                                allGiDevices(MainForm.CurDevInd).FFT_TargetLevel = FT_Field
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        ' The 0 to 4095 check runs only when a panel is open and
                                        ' the command had one argument, and the value is already
                                        ' in FFT_TargetLevel by then. Val returns 0 for text with
                                        ' no leading number, so such text passes the check.
                                        If Val(FT_Field) <= 4095 And Val(FT_Field) >= 0 Then
                                            FFT_DSP_Panel.GetInstance.numFFT_TL.Value = Val(FT_Field)
                                        Else
                                            Console.WriteLine("Value of FFT Target Level out of range.")
                                            Return ResultBol
                                        End If
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Argument#2 is missing")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return ResultBol
                        End If

                    Else
                        Console.WriteLine("Command is not: FT,A")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region

#Region "S"
            Case "s"
                ' Two fields are counted only on the single-argument path; the other path reads
                ' the whole remainder as one value.
                NumOfData = 2
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTS") Then
                        reply_temp = Mid(Reply, index + 1)
                        ' With one argument, the remainder holds a rate index, a comma, then text
                        ' shown in lblSR. With any other count, the whole remainder is the index
                        ' and no control is touched.
                        If myCommandInfo.NumOfArg = 1 Then
                            Delim = ","
                            index = InStr(reply_temp, Delim)
                            If (index > 0) Then
                                FT_Field = Left(reply_temp, index - 1)
                                ' Val turns this into a numeric range test on the leading digits:
                                ' "3" and "3abc" both give 3, and text with no leading number
                                ' gives 0, which also passes.
                                If (Val(FT_Field) >= 0 And Val(FT_Field) <= 5) Then
                                    allGiDevices(MainForm.CurDevInd).FFT_SampleRate = FT_Field
                                    If myCommandInfo.NumOfArg = 1 Then
                                        If Not (NoPanel) Then
                                            ' CInt rounds the Double from Val, so an index of 2.5
                                            ' becomes 2 under banker's rounding. The 0 to 5 check
                                            ' above bounds the value given to SelectedIndex.
                                            FFT_DSP_Panel.GetInstance.ComboBox1.SelectedIndex = CInt(Val(FT_Field))
                                        End If
                                    End If
                                    DataCounter = DataCounter + 1
                                    ' The second field is the text after the first comma; it is
                                    ' shown as is and is not stored on the device record.
                                    FT_Field = Mid(reply_temp, index + 1)
                                    If Len(FT_Field) > 0 Then
                                        If Not (NoPanel) Then
                                            FFT_DSP_Panel.GetInstance.lblSR.Text = FT_Field
                                        End If
                                        DataCounter = DataCounter + 1
                                    Else
                                        Console.WriteLine("Data Field #2 is missing")
                                        Return ResultBol
                                    End If
                                Else
                                    Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                    Return ResultBol
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return ResultBol
                            End If
                        Else
                            ' On this path the entire remainder must evaluate between 0 and 5, so
                            ' "FTS:4" stores "4" as the sample rate.
                            If (Val(reply_temp) >= 0 And Val(reply_temp) <= 5) Then
                                allGiDevices(MainForm.CurDevInd).FFT_SampleRate = reply_temp
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                Return ResultBol
                            End If
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,S")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region

#Region "T"
            Case "t"
                ' The trigger level, noise threshold, mode and damping replies each carry a single
                ' value after the colon, with no comma split.
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTT") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' Unlike the target level, this 0 to 4095 check is applied before
                            ' storing, whether or not a panel is open.
                            If (Val(reply_temp) >= 0 And Val(reply_temp) <= 4095) Then
                                allGiDevices(MainForm.CurDevInd).FFT_TriggerLevel = reply_temp
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        ' CInt of the Val result gives the integer for the numeric
                                        ' control, so "1000" becomes 1000.
                                        FFT_DSP_Panel.GetInstance.numFFTtrigLevel.Value = CInt(Val(reply_temp))
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Value of FFT Trigger Level is out of range.")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,T")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region

#Region "N"
            Case "n"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTN") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' Same bounds as the trigger level. FFT_NoizeThresh receives the raw
                            ' reply text, not the parsed number.
                            If (Val(reply_temp) >= 0 And Val(reply_temp) <= 4095) Then
                                allGiDevices(MainForm.CurDevInd).FFT_NoizeThresh = reply_temp
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        FFT_DSP_Panel.GetInstance.numFFT_MNT.Value = CInt(Val(reply_temp))
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Value of FFT Minimum Noize Threshold is out of range.")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,N")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region

#Region "M"
            ' Mode and damping replies hold a one-letter flag rather than a number.
            Case "m"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTM") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' Only the exact strings "E" and "D" are accepted; other text,
                            ' including a flag with a trailing space, is rejected as out of range.
                            If (reply_temp = "E" Or reply_temp = "D") Then
                                allGiDevices(MainForm.CurDevInd).FFT_Mode = reply_temp
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        ' RadioButton1 is checked for "E" and cleared for "D";
                                        ' clearing it does not check any other button here.
                                        If reply_temp = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = False
                                        End If
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Value of FFT Mode is out of range.")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,M")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region

#Region "D"
            Case "d"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "FTD") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' Applies the same E/D rule as the FT,M reply, this time to
                            ' FFT_DampingMode and RadioButton4.
                            If (reply_temp = "E" Or reply_temp = "D") Then
                                allGiDevices(MainForm.CurDevInd).FFT_DampingMode = reply_temp

                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        If reply_temp = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = False
                                        End If
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Value of FFT Damping Mode is out of range.")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,D")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
        End Select

        ' An argument not listed in the Select leaves both NumOfData and DataCounter at zero, so
        ' they compare equal.
        If DataCounter = NumOfData Then
            ResultBol = True
        End If
        Return ResultBol
    End Function

    ''' <summary>
    ''' Handles a reply to a CS command, with Arguments(0) selecting the layout as in
    ''' Process_FT_Message. Its panel writes target CalibrationPanel, and the cut-off fields also
    ''' feed EditConfig's text boxes while EditConfig.ReadyToReadEE is set.
    ''' </summary>
    Friend Function Process_CS_Message(ByVal Reply As String) As Boolean

        Dim index As Integer
        Dim ResultBol As Boolean = False
        Dim DataCounter As Integer = 0
        Dim NumOfData As Integer
        Dim FT_Field As String
        Dim Delim As String = ":"
        Dim reply_temp As String
        Dim NoPanel As Boolean = False

        ' Only CalibrationPanel is checked here; writes to EditConfig depend on ReadyToReadEE
        ' instead.
        NoPanel = (CalibrationPanel.panelInstance Is Nothing)

        Dim argument As String = myCommandInfo.Arguments(0)
        Select Case argument
#Region "O"
            Case "o"
                ' The reply is "CSO:" followed by a low and a high cut-off separated by a comma.
                ' For example, "CSO:10,500" stores "10" in LowFreqCutOff and "500" in
                ' HighFreqCutOff.
                NumOfData = 2
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "CSO") Then

                        reply_temp = Mid(Reply, index + 1)
                        Delim = ","
                        index = InStr(reply_temp, Delim)

                        If (index > 0) Then
                            FT_Field = Left(reply_temp, index - 1)
                            ' The low cut-off is stored before the high one is checked, so a reply
                            ' missing the second field still updates LowFreqCutOff.
                            allGiDevices(MainForm.CurDevInd).LowFreqCutOff = FT_Field
                            If myCommandInfo.NumOfArg = 1 Then
                                ' Text box 9 receives the low cut-off whether or not the
                                ' calibration panel is open.
                                If EditConfig.ReadyToReadEE Then
                                    EditConfig.txtBoxes.Item(9).Text = FT_Field
                                End If

                            End If

                            FT_Field = Mid(reply_temp, index + 1)
                            DataCounter = DataCounter + 1
                            If Len(FT_Field) > 0 Then
                                allGiDevices(MainForm.CurDevInd).HighFreqCutOff = FT_Field
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not (NoPanel) Then
                                        CalibrationPanel.GetInstance.txtHFcutOff.Text = FT_Field
                                    End If
                                    ' The high cut-off goes to both the calibration panel and
                                    ' EditConfig box 10, each under its own condition.
                                    If EditConfig.ReadyToReadEE Then
                                        EditConfig.txtBoxes.Item(10).Text = FT_Field
                                    End If
                                End If

                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If

                    Else
                        Console.WriteLine("Command is not: CS,O")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
#Region "S"
            Case "s"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "CSS") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then

                            ' The function text is stored as received, with no range check and no
                            ' panel update, whatever NumOfArg is.
                            allGiDevices(MainForm.CurDevInd).DeviceFunction = reply_temp
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: CS,S")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
#Region "F"
            Case "f"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    ' The expected prefix is "CF" rather than "CSF", so a reply such as "CF:100"
                    ' is accepted for this sub-command.
                    If (FT_Field = "CF") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).FullScaleFlow = reply_temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not (NoPanel) Then
                                    CalibrationPanel.GetInstance.txtFSrange.Text = reply_temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: C,F")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
#Region "P"
            Case "p"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "CP") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then

                            ' The delay is stored as raw text; it is converted with CInt only for
                            ' the numeric control.
                            allGiDevices(MainForm.CurDevInd).PowerOnDelay = reply_temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not (NoPanel) Then
                                    ' CInt converts the string directly, without Val, so "2.5" is
                                    ' rounded to 2, and non-numeric text makes CInt throw
                                    ' InvalidCastException.
                                    CalibrationPanel.GetInstance.numPUDelay.Value = CInt(reply_temp)
                                End If
                                If (EditConfig.ReadyToReadEE) Then

                                End If
                            End If

                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: C,P")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
#Region "L"
            Case "l"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    If (FT_Field = "CL") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' The low-flow cut-off is stored as text and shown unchanged in
                            ' txtLowFlowCO.
                            allGiDevices(MainForm.CurDevInd).LowFlowCutOff = reply_temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not (NoPanel) Then
                                    CalibrationPanel.GetInstance.txtLowFlowCO.Text = reply_temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: C,L")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
#Region "T"
            Case "t"
                NumOfData = 1
                index = InStr(Reply, Delim)
                If (index > 0) Then
                    FT_Field = Left(Reply, index - 1)
                    ' Nothing is stored on the device record for this sub-command; the reply only
                    ' drives the calibration timer label.
                    If (FT_Field = "CT") Then
                        reply_temp = Mid(Reply, index + 1)
                        If Len(reply_temp) > 0 Then
                            ' With one argument, the reply text (for example "12.5") is shown as
                            ' the timer value. With any other count, the reply must be exactly
                            ' "Z", which resets the label to "0.0".
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not (NoPanel) Then
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = reply_temp
                                End If
                            Else
                                If reply_temp = "Z" Then
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = "0.0"
                                Else
                                    Console.WriteLine("Argument is not 'Z'")
                                    Return ResultBol
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Command is not: C,T")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ResultBol
                End If
#End Region
        End Select

        If DataCounter = NumOfData Then
            ResultBol = True
        End If
        Return ResultBol
    End Function

    ''' <summary>
    ''' Handles the GD reply, which has no sub-command: four comma-separated fields follow "GD:".
    ''' The first three are only shown in GD_Panel text boxes, and the fourth is also stored as
    ''' GD_CritCompZc.
    ''' </summary>
    Friend Function Process_GD_Message(ByVal Reply As String) As Boolean

        Dim index As Integer
        Dim ResultBol As Boolean = False
        Dim DataCounter As Integer = 0
        Dim NumOfData As Integer
        Dim FT_Field As String
        Dim Delim As String = ":"
        Dim reply_temp As String
        Dim NoPanel As Boolean = False

        NoPanel = (GD_Panel.panelInstance Is Nothing)

        ' Four fields are expected; a missing comma or an empty last field ends parsing with
        ' False.
        NumOfData = 4
        index = InStr(Reply, Delim)
        If (index > 0) Then
            FT_Field = Left(Reply, index - 1)
            If (FT_Field = "GD") Then
                reply_temp = Mid(Reply, index + 1)
                Delim = ","
                index = InStr(reply_temp, Delim)
                If (index > 0) Then
                    FT_Field = Left(reply_temp, index - 1)

                    ' Here the panel is updated when the pending command had no arguments, the
                    ' opposite condition to the FT and CS handlers.
                    If myCommandInfo.NumOfArg = 0 Then
                        If Not (NoPanel) Then
                            GD_Panel.GetInstance.TextBox1.Text = FT_Field
                        End If
                    End If
                    ' reply_temp is cut after each comma so the next InStr finds the following
                    ' separator. For "GD:1,2,3,4", the remainders are "2,3,4" and then "3,4".
                    reply_temp = Mid(reply_temp, index + 1)
                    DataCounter = DataCounter + 1
                    index = InStr(reply_temp, Delim)
                    If (index > 0) Then
                        FT_Field = Left(reply_temp, index - 1)

                        If myCommandInfo.NumOfArg = 0 Then
                            If Not (NoPanel) Then
                                GD_Panel.GetInstance.TextBox2.Text = FT_Field
                            End If
                        End If
                        DataCounter = DataCounter + 1
                        reply_temp = Mid(reply_temp, index + 1)
                        index = InStr(reply_temp, Delim)
                        If (index > 0) Then
                            FT_Field = Left(reply_temp, index - 1)

                            If myCommandInfo.NumOfArg = 0 Then
                                If Not (NoPanel) Then
                                    GD_Panel.GetInstance.TextBox3.Text = FT_Field
                                End If
                            End If

                            ' The fourth field is everything after the third comma, so
                            ' "GD:1,2,3,4,5" gives "4,5" for GD_CritCompZc.
                            FT_Field = Mid(reply_temp, index + 1)
                            If Len(FT_Field) > 0 Then
                                allGiDevices(MainForm.CurDevInd).GD_CritCompZc = FT_Field

                                If myCommandInfo.NumOfArg = 0 Then
                                    If Not (NoPanel) Then
                                        GD_Panel.GetInstance.TextBox4.Text = FT_Field
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #4 is missing")
                                Return ResultBol
                            End If
                        Else
                            Console.WriteLine("Data Field #3 is missing")
                            Return ResultBol
                        End If
                    Else
                        Console.WriteLine("Data Field #2 is missing")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Return ResultBol
                End If
            Else
                Console.WriteLine("Command is not: GD")
                Return ResultBol
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return ResultBol
        End If

        If DataCounter = NumOfData Then
            ResultBol = True
        End If
        Return ResultBol

    End Function
    ''' <summary>
    ''' Handles a gas table reply of the form "G" followed by the table number; it is parsed only
    ''' when the pending command had exactly one argument.
    ''' </summary>
    Friend Function Process_G_Message(ByVal Reply As String) As Boolean

        Dim index As Integer
        Dim ResultBol As Boolean = False
        Dim DataCounter As Integer = 0
        Dim NumOfData As Integer
        Dim FT_Field As String
        ' The letter G itself serves as the delimiter, since this reply has no colon.
        Dim Delim As String = "G"
        Dim reply_temp As String
        Dim NoPanel As Boolean = False
        Dim NoEditPanel As Boolean

        ' Taken before parsing; the GasTablePanel control below is updated only when an instance
        ' exists.
        NoPanel = (GasTablePanel.panelInstance Is Nothing)
        NoEditPanel = (CalibrationPanel.panelInstance Is Nothing)


        NumOfData = 1
        If (myCommandInfo.NumOfArg = 1) Then
            index = InStr(Reply, Delim)

            If (index > 0) Then
                ' Left keeps the text up to and including the first "G", so the check passes only
                ' when the reply starts with "G". For "G3", index 1 gives "G", while "XG3" gives
                ' "XG" and is rejected.
                FT_Field = Left(Reply, index)
                If (FT_Field = "G") Then

                    reply_temp = Mid(Reply, index + 1)
                    If Len(reply_temp) > 0 Then
                        ' The number is stored as the raw text after the G, for example "3" from
                        ' "G3".
                        allGiDevices(MainForm.CurDevInd).GasTableNumber = reply_temp

                        ' The settings entry at the current device index is replaced with the
                        ' string record from BusSettingsDialog.GetStringRecord, which is called
                        ' after GasTableNumber has been assigned.
                        My.Settings.AppdbData.Item(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                        If Not (NoPanel) Then
                            ' The control shows the stored number plus one, so a reply of "G3"
                            ' displays 4. CInt of non-numeric text throws InvalidCastException.
                            GasTablePanel.GetInstance.NumericUpDown1.Value = CInt(allGiDevices(MainForm.CurDevInd).GasTableNumber) + 1
                        End If

                        DataCounter = DataCounter + 1
                    Else
                        Console.WriteLine("Gus Number Data Field is missing")
                        Return ResultBol
                    End If
                Else
                    Console.WriteLine("Command is not: G")
                    Return ResultBol
                End If
            Else
                Console.WriteLine("Delimiter 'G' is missing")
                Return ResultBol
            End If
        Else
            ' This path does not return early: DataCounter stays 0 against a NumOfData of 1, so
            ' the comparison below yields False.
            Console.WriteLine("Wrong Number of Arguments for 'G' command")
        End If

        If DataCounter = NumOfData Then
            ResultBol = True
        End If
        Return ResultBol


    End Function
#End Region

End Class
