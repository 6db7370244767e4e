Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting


Partial Public Class ComPorts


'----------------------------------------------------------------------------------------------
'     NG,M:1 - Air Side Leak Ejector Action [0, 1]

'     Example:
'            1) GET --->  NG,m
'               |--->REPLY --> NGM:1
'            2) Set -----> NG,m,1
'               |----> No REPLY -----REPLY Expected (boards upgrdare needed)
'----------------------------------------------------------------------------------------------
'
Friend Function Process_NG_Message(ByVal Reply As String) As Boolean

    ' This parses an NG reply of the form "NGx:field", or "NGx:first,second" for f and r. A
    ' missing colon, a wrong header or a missing field is logged to the console and ends the
    ' function with False.
    Dim ArgsActuallyReceived As Integer
    Dim Res As Boolean
    Dim NumOfArgToExpect As Integer
    Dim Delimitor As String
    Dim ArgPosn As Integer
    Dim Arg As String
    Dim Remainder As String

    Res = False
    Delimitor = ":"
    Dim NoPanel As Boolean

    ' True when no NG_Panel instance exists. Every control write below is then skipped, but the
    ' reply is still parsed and counted.
    NoPanel = NG_Panel.panelInstance Is Nothing

    ' Arguments(0) must exist and hold the sub-command letter. A letter not listed here parses
    ' nothing and leaves both counts at zero.
    Select Case myCommandInfo.Arguments(0)          ' Second Argument of Command (m, d, g, f, r, o)

        ' ------  Set Pre-Masking Checkbox ------------------------
        Case "m"
            NumOfArgToExpect = 1            ' Applies to NG,M(GET), and reply from NG,M,n
            ' InStr is 1-based and returns 0 when the colon is absent. The header is everything
            ' before the first colon and the field everything after it, so "NGM:1" gives "NGM" and
            ' "1".
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "NGM" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----
                    Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    If (Len(Arg) > 0) Then          ' to convert from string to number
                        If myCommandInfo.NumOfArg = 1 Then
                            If Not NoPanel Then            '  3/20/13
                                ' Val returns 0 for text without leading digits, so "0" and "abc"
                                ' both select RadioButton1. Any nonzero number, such as "1" or
                                ' "2x", selects RadioButton2.
                                If (Val(Arg)) = 0 Then
                                    NG_Panel.GetInstance().RadioButton1.Checked = True
                                Else
                                    NG_Panel.GetInstance().RadioButton2.Checked = True
                                End If

                            End If
                        End If

                        ArgsActuallyReceived = ArgsActuallyReceived + 1

                    Else              '     <<<<<== Argument #1 is missing in the reply
                        System.Console.WriteLine("Data Field #1is missing")
                        Process_NG_Message = Res
                        Exit Function
                    End If

                Else                  ' first command is not NGM
                    System.Console.WriteLine("Command is not: NG,M")
                    Process_NG_Message = Res      ' set return value to False
                    Exit Function
                End If
            Else                     ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_NG_Message = Res      ' set return value to False
                Exit Function
            End If

        ' Set Pre-Masking Checkbox -----------------------------
        Case "d"      ' NG,D:Val is not expected. -- but check if val/status it is
            NumOfArgToExpect = 1            ' Applies to NG,D , and reply from NG,D,n
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "NGD" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----
                    Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    If (Len(Arg) > 0) Then          ' to convert from string to number
                        If myCommandInfo.NumOfArg = 1 Then

                            If Not NoPanel Then

                                NG_Panel.GetInstance().TextBox1.Text = Arg
                            End If
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                    Else              '     <<<<<== Argument #1 is missing in the reply

                        System.Console.WriteLine("Data Field #1is missing")
                        Process_NG_Message = Res
                        Exit Function
                    End If
                Else                  ' First command is not NGD
                    System.Console.WriteLine("Command is not: NG,D")
                    Process_NG_Message = Res
                    Exit Function
                End If
            Else        ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_NG_Message = Res        ' set return value to False
                Exit Function
            End If

            ' Determine N/G ' 3.0.0.8
        Case "g"      ' NGM:m (toggle, m = current value.
            NumOfArgToExpect = 1            ' Applies to NG,G:n, and reply from NG,G
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "NGG" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----
                    Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    If (Len(Arg) > 0) Then          ' to convert from string to number
                        If myCommandInfo.NumOfArg = 1 Then

                            If Not NoPanel Then

                                NG_Panel.GetInstance().TextBox2.Text = Arg
                            End If
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                    Else              '     <<<<<== Argument #1 is missing in the reply

                        System.Console.WriteLine("Data Field #1 is missing")
                        Process_NG_Message = Res
                        Exit Function
                    End If
                Else                  ' first command is not NGG
                    System.Console.WriteLine("Command is not: NG,G")
                    Process_NG_Message = Res
                    Exit Function
                End If
            Else        ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_NG_Message = Res       ' set return value to False
                Exit Function
            End If

        ' ------  NG,F: Go Command Argument -----------------
        Case "f"
            NumOfArgToExpect = 2            ' Applies to NG,F:n,m, and reply from NG,F
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "NGF" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----
                    Remainder = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    Delimitor = ","
                    ' The expected shape is "NGF:first,second". A remainder without a comma is
                    ' logged as missing field #1 and rejected.
                    ArgPosn = InStr(Remainder, Delimitor)
                    If ArgPosn > 0 Then
                        ' The first field is not checked for length, so "NGF:,7" puts an empty
                        ' string in TextBox3 and still counts it.
                        Arg = Microsoft.VisualBasic.Left(Remainder, ArgPosn - 1)
                        ' The text boxes are written only when the command carried just the
                        ' sub-command letter. A reply to a command with values is counted but
                        ' leaves the boxes as typed.
                        If myCommandInfo.NumOfArg = 1 Then
                            If Not NoPanel Then

                                NG_Panel.GetInstance().TextBox3.Text = Arg
                            End If
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Arg = Microsoft.VisualBasic.Mid(Remainder, ArgPosn + 1)
                        If (Len(Arg) > 0) Then
                            '  If the TextBox is empty, the following code cannot convert back to number because of a null string
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not NoPanel Then

                                    NG_Panel.GetInstance().TextBox4.Text = Arg
                                End If
                            End If
                            ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Else              '     <<<<<== Argument #2 is missing in the reply

                            System.Console.WriteLine("Data Field #2 is missing")
                            Process_NG_Message = Res
                            Exit Function
                        End If
                    Else              '   <-----     Argument #1 is missing in the reply

                        System.Console.WriteLine("Data Field #1 is missing")
                        Process_NG_Message = Res
                        Exit Function
                    End If
                Else                  ' first command is not NGF
                    System.Console.WriteLine("Command is not: NG,F")
                    Process_NG_Message = Res
                    Exit Function
                End If
            Else        ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_NG_Message = Res        ' set return value to False
                Exit Function
            End If

            ' Read PRIVORA setting NG;Set-up record
        Case "r"          ' NGR# (toggle, m = current value, can not be change while Go command is active.
            NumOfArgToExpect = 2            ' Applies to NG,R:n, and reply from NG,R
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "NGR" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----
                    Remainder = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    Delimitor = ","
                    ' The expected shape is "NGR:first,second", split the same way as NG,F.
                    ArgPosn = InStr(Remainder, Delimitor)
                    If ArgPosn > 0 Then
                        Arg = Microsoft.VisualBasic.Left(Remainder, ArgPosn - 1)
                        If myCommandInfo.NumOfArg = 1 Then
                            If Not NoPanel Then

                                NG_Panel.GetInstance.TextBox5.Text = Arg
                            End If
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Arg = Microsoft.VisualBasic.Mid(Remainder, ArgPosn + 1)
                        If (Len(Arg) > 0) Then
                            '  If the TextBox is empty, the following code cannot convert back to number because of a null string
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not NoPanel Then

                                    NG_Panel.GetInstance().TextBox6.Text = Arg
                                End If
                            End If
                            ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Else              '     <<<<<== Argument #2 is missing in the reply

                            System.Console.WriteLine("Data Field #2 is missing")
                            Process_NG_Message = Res
                            Exit Function
                        End If
                    Else              '   <-----     Argument #1 is missing in the reply

                        System.Console.WriteLine("Data Field #1 is missing")
                        Process_NG_Message = Res
                        Exit Function
                    End If
                Else                  ' first command is not NGR
                    System.Console.WriteLine("Command is not: NG,R")
                    Process_NG_Message = Res
                    Exit Function
                End If
            Else        ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_NG_Message = Res        ' set return value to False
                Exit Function
            End If

    End Select

    If (ArgsActuallyReceived = NumOfArgToExpect) Then
        Res = True
    End If
    Process_NG_Message = Res

End Function            '. 8/5/13
''' <summary>
''' This parses a "DE:hex" alarm word, stores it as the current device's DiagnosticEventReg and
''' shows each of its low 14 bits on the AER panel. A missing colon, a wrong header or an empty
''' field ends the function with False.
''' </summary>
Friend Function Process_DE_Message(ByVal Reply As String) As Boolean

    Dim Mask As Integer
    Dim Extracted_Val As Integer
    Dim PosVal As Byte
    Dim Masked_Val As Integer
    Dim ArgsActuallyReceived As Integer
    Dim ArgToExpect As Integer
    Dim Res As Boolean
    Dim Message As String = ""
    Dim Delimitor As String
    Dim ArgPosn As Integer
    Dim Arg As String
    Dim NoPanel As Boolean


    Res = False

    Delimitor = ":"

    ' True when no AER_Panel instance exists. The labels are then left alone, but the alarm word
    ' is still parsed and counted.
    NoPanel = AER_Panel.panelInstance Is Nothing

    ArgToExpect = 1
    ' NumOfArg = 0 is tested first, so Arguments(0) is read only when the command carried
    ' arguments. A command whose first argument is not "r" parses nothing and leaves the count at
    ' zero.
    If myCommandInfo.NumOfArg = 0 Then      'DE -----------------------------------------  (This Reply shoule be one agrument in Reply)

        ArgPosn = InStr(Reply, Delimitor)
        If ArgPosn > 0 Then
            Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
            If Arg = "DE" Then

                '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                If (Len(Arg) > 0) Then
                    Message = "&H" + Arg
                    ' The field is read as hex: "DE:2005" gives &H2005 = 8197, with bits 0, 2 and
                    ' 13 set. Text that is not hex makes CInt throw InvalidCastException, and it
                    ' is not caught here.
                    Extracted_Val = CInt(Message)
                    allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = Arg
                    If Not NoPanel Then

                        ' Only bits 0 to 13 are shown, so Ulabels needs at least 14 entries, and
                        ' bits 14 and up are ignored. With 8197, labels 0, 2 and 13 get a red "X"
                        ' and all others a green "O".
                        For PosVal = 0 To 13
                            Mask = 1 << PosVal
                            Masked_Val = Mask And Extracted_Val
                            If Masked_Val > 0 Then
                                AER_Panel.GetInstance().Ulabels(PosVal).Text = "X"
                                AER_Panel.GetInstance().Ulabels(PosVal).ForeColor = Color.Red
                            Else     ' = 0
                                AER_Panel.GetInstance().Ulabels(PosVal).Text = "O"
                                AER_Panel.GetInstance().Ulabels(PosVal).ForeColor = Color.Green
                            End If
                        Next PosVal


                    End If
                    ArgsActuallyReceived = ArgsActuallyReceived + 1

                Else              '     <<<<<== Argument #1 is missing in the reply

                    System.Console.WriteLine("Data Field #1 is missing")
                    Process_DE_Message = Res
                    Exit Function
                End If

            Else                  ' first command is not DE
                System.Console.WriteLine("Command is not: DE")
                Process_DE_Message = Res      ' set return value to False
                Exit Function
            End If


        Else                     ' Ignore this command, there is no delimiter ":"
            System.Console.WriteLine("Delimiter ':' is missing")
            Process_DE_Message = Res        ' set return value to False
            Exit Function
        End If

    ElseIf myCommandInfo.Arguments(0) = "r" Then   ' Dr:# (Alarm #), read PRIVORA alarm status (by number), value 1 - Alarm A    (ignore if no argument)
        ArgPosn = InStr(Reply, Delimitor)
        If ArgPosn > 0 Then
            Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
            If Arg = "DE" Then

                '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                If (Len(Arg) > 0) Then
                    Message = "&H" + Arg
                    Extracted_Val = CInt(Message)
                    allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = Arg
                    If Not NoPanel Then
                        For PosVal = 0 To 13
                            Mask = 1 << PosVal
                            Masked_Val = Mask And Extracted_Val
                            If Masked_Val > 0 Then
                                AER_Panel.GetInstance().Ulabels(PosVal).Text = "X"
                                AER_Panel.GetInstance().Ulabels(PosVal).ForeColor = Color.Red
                            Else     ' = 0
                                AER_Panel.GetInstance().Ulabels(PosVal).Text = "O"
                                AER_Panel.GetInstance().Ulabels(PosVal).ForeColor = Color.Green
                            End If
                        Next PosVal

                    End If
                    ArgsActuallyReceived = ArgsActuallyReceived + 1

                Else              '     <<<<<== Argument #1 is missing in the reply
                    System.Console.WriteLine("Data Field #1 is missing")
                    Process_DE_Message = Res
                    Exit Function
                End If

            Else                  ' first command is not DE
                System.Console.WriteLine("Command is not: DE")
                Process_DE_Message = Res      ' set return value to False
                Exit Function
            End If

        Else                     ' Ignore this command, there is no delimiter ":"
            System.Console.WriteLine("Delimiter ':' is missing")
            Process_DE_Message = Res        ' set return value to False
            Exit Function
        End If

    End If
    If ArgsActuallyReceived = ArgToExpect Then
        Res = True
    End If
    Process_DE_Message = Res

End Function

'  0 - Air Side Leak                (active low)
'  1 - Water Side Leak               (active low)
'  2 - PRIVORA Disabled (Over voltage or comm. shutdown)       (active high)
'  3 - Vacuum Status                (reserved,  User label - Not Used)  ' 0.23
'  4 - Water Delivery Pressure      (reserved,  User label - Not Used)  ' 0.24
'  5 - Membrane Resistance Alarm    (reserved,  User label - Not Used)  ' 1.00
'  6 - Membrane Current Alarm       (reserved,  User label - Not Used)  ' 1.00
'  7 - Internal Target Water Leak  (reserved,  User label - Not Used)   '5/18/11           ' Not Used
'  8 - Internal P.S. PFC over temp (reserved,  User label - Not Used)   '5/18/11           ' Not Used
'  9 - Internal P.S. Over current (active low, reserved, User label - Not Used) ' 1.07
' 10 - Internal P.S., Comm failure (reserved,  User label - Not Used)   '5/18/11           ' Not Used

Friend Function Process_DM_Message(ByVal Reply As String) As Boolean

    ' This parses a "DM:hex" mask word into the AER panel checkboxes. A missing colon, a wrong
    ' header or an empty field ends the function with False.
    Dim Mask As Integer
    Dim Extracted_Val As Integer
    Dim PosVal As Byte
    Dim Masked_Val As Integer
    Dim ArgsActuallyReceived As Integer
    Dim ArgToExpect As Integer
    Dim Res As Boolean
    Dim Message As String = ""
    Dim Delimitor As String
    Dim ArgPosn As Integer
    Dim Arg As String
    Dim NoPanel As Boolean


    Res = False

    Delimitor = ":"

    ' True when no AER_Panel instance exists. The mask checkboxes are then left alone.
    NoPanel = AER_Panel.panelInstance Is Nothing

    ArgToExpect = 1

    ArgPosn = InStr(Reply, Delimitor)
    If ArgPosn > 0 Then
        Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
        If Arg = "DM" Then
            '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

            Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
            If (Len(Arg) > 0) Then
                Message = "&H" + Arg
                Extracted_Val = CInt(Message)
                ' The checkboxes are set only for the plain DM query with no arguments. A reply to
                ' a command with arguments is still parsed and counted, but leaves the masks
                ' unchanged.
                If myCommandInfo.NumOfArg = 0 Then
                    If Not NoPanel Then
                        ' chkMask needs at least 14 entries. Bit n sets checkbox n, so "DM:3"
                        ' checks boxes 0 and 1 and clears the rest.
                        For PosVal = 0 To 13
                            Mask = 1 << PosVal
                            Masked_Val = Mask And Extracted_Val
                            If Masked_Val > 0 Then
                                AER_Panel.GetInstance().chkMask(PosVal).Checked = True
                            Else     ' = 0
                                AER_Panel.GetInstance().chkMask(PosVal).Checked = False
                            End If
                        Next PosVal
                    End If
                End If

                ArgsActuallyReceived = ArgsActuallyReceived + 1

            Else              '     <<<<<== Argument #1 is missing in the reply
                System.Console.WriteLine("Data Field #1 is missing")
                Process_DM_Message = Res
                Exit Function
            End If

        Else                  ' first command is not DM
            System.Console.WriteLine("Command is not: DM")
            Process_DM_Message = Res      ' set return value to False
            Exit Function
        End If

    Else                     ' Ignore this command, there is no delimiter ":"
        System.Console.WriteLine("Delimiter ':' is missing")
        Process_DM_Message = Res        ' set return value to False
        Exit Function
    End If


    If ArgsActuallyReceived = ArgToExpect Then
        Res = True
    End If
    Process_DM_Message = Res

End Function
''' <summary>
''' This parses a "DL:hex" mask word into the SEM panel checkboxes, using the same bit layout as DM.
''' </summary>
Friend Function Process_DL_Message(ByVal Reply As String) As Boolean

    Dim Mask As Integer
    Dim Extracted_Val As Integer
    Dim PosVal As Byte
    Dim Masked_Val As Integer
    Dim ArgsActuallyReceived As Integer
    Dim ArgToExpect As Integer
    Dim Res As Boolean
    Dim Message As String = ""
    Dim Delimitor As String
    Dim ArgPosn As Integer
    Dim Arg As String
    Dim NoPanel As Boolean


    Res = False

    Delimitor = ":"

    ' DL writes to SEM_Panel, not AER_Panel, so it is that panel's instance that decides whether
    ' checkboxes are updated.
    NoPanel = SEM_Panel.panelInstance Is Nothing

    ArgToExpect = 1

    ArgPosn = InStr(Reply, Delimitor)
    If ArgPosn > 0 Then
        Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
        If Arg = "DL" Then
            '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

            Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
            If (Len(Arg) > 0) Then
                Message = "&H" + Arg
                Extracted_Val = CInt(Message)
                If myCommandInfo.NumOfArg = 0 Then
                    If Not NoPanel Then
                        ' SEM_Panel.chkMask needs at least 14 entries for this loop. "DL:3" checks
                        ' boxes 0 and 1 and clears the rest.
                        For PosVal = 0 To 13
                            Mask = 1 << PosVal
                            Masked_Val = Mask And Extracted_Val
                            If Masked_Val > 0 Then
                                SEM_Panel.GetInstance().chkMask(PosVal).Checked = True
                            Else     ' = 0
                                SEM_Panel.GetInstance().chkMask(PosVal).Checked = False
                            End If

                        Next PosVal


                    End If
                End If

                ArgsActuallyReceived = ArgsActuallyReceived + 1

            Else              '     <<<<<== Argument #1 is missing in the reply
                System.Console.WriteLine("Data Field #1 is missing")
                Process_DL_Message = Res
                Exit Function
            End If

        Else                  ' first command is not DL
            System.Console.WriteLine("Command is not: DL")
            Process_DL_Message = Res      ' set return value to False
            Exit Function
        End If

    Else                     ' Ignore this command, there is no delimiter ":"
        System.Console.WriteLine("Delimiter ':' is missing")
        Process_DL_Message = Res        ' set return value to False
        Exit Function
    End If


    If ArgsActuallyReceived = ArgToExpect Then
        Res = True
    End If
    Process_DL_Message = Res

End Function
''' <summary>
''' This handles the SL replies for sub-commands s, m, r and l. Values go to the current device's
''' record, the event log records and the SEL or SEM panel when that panel is open.
''' </summary>
Friend Function Process_SL_Message(ByVal Reply As String) As Boolean
    Dim El As Integer   ' 8/5/13
    Dim Mask As Integer
    Dim Extracted_Val As Integer
    Dim PosVal As Byte
    Dim Masked_Val As Integer
    Dim ArgsActuallyReceived As Integer
    Dim Res As Boolean
    Dim Message As String = ""
    Dim Delimitor As String
    Dim ArgPosn As Integer
    Dim Arg As String
    Dim Remainder As String
    Dim ArgToExpect As Integer
    Dim Sp As Integer
    Dim NoSelPanel As Boolean
    Dim NoSemPanel As Boolean
    Res = False
    Delimitor = ":"



    ' Each flag is True when its panel has no instance. Device data in allGiDevices is still
    ' updated when the panel is closed.
    NoSelPanel = SEL_Panel.panelInstance Is Nothing
    NoSemPanel = SEM_Panel.panelInstance Is Nothing


    Select Case myCommandInfo.Arguments(0)   ' based on second argument of command  SL,s; SL,m; SL,; SL,l; 
        Case "s"


            ' Two comma-separated fields are expected after "SLS:".
            ArgToExpect = 2
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "SLS" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                    Remainder = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    Delimitor = ","
                    ArgPosn = InStr(Remainder, Delimitor)
                    If ArgPosn > 0 Then
                        Arg = Microsoft.VisualBasic.Left(Remainder, ArgPosn - 1)
                        ' This is stored in the current device's record whether or not the panel
                        ' is open. If the second field then turns out to be missing, the value
                        ' stays stored even though the reply is rejected.
                        allGiDevices(MainForm.CurDevInd).SEL_CI = Arg
                        If Not NoSelPanel Then
                            SEL_Panel.GetInstance().lblSEL_CI.Text = Arg
                            ' The spinner shows one less than a positive value, and the value
                            ' itself for zero or less, so "SLS:5,12" sets it to 4. The result must
                            ' lie within the control's Minimum and Maximum, or the NumericUpDown
                            ' setter throws ArgumentOutOfRangeException.
                            Sp = Val(Arg)
                            If Sp > 0 Then
                                SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Arg)) - 1
                            Else
                                SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Arg))
                            End If
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                        ' The second field is everything after the first comma, so "SLS:5,12,3"
                        ' stores "12,3". The f and r cases of NG split their second field the same
                        ' way.
                        Arg = Microsoft.VisualBasic.Mid(Remainder, ArgPosn + 1)
                        If (Len(Arg) > 0) Then
                            allGiDevices(MainForm.CurDevInd).SEL_RC = Arg
                            If Not NoSelPanel Then
                                SEL_Panel.GetInstance().lblSEL_RC.Text = Arg
                            End If
                            ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Else              '     <<<<<== Argument #2 is missing in the reply
                            System.Console.WriteLine("Data Field #2 is missing")
                            Process_SL_Message = Res
                            Exit Function
                        End If
                    Else              '   <-----     Argument #1 is missing in the reply
                        System.Console.WriteLine("Data Field #1 is missing")
                        Process_SL_Message = Res
                        Exit Function
                    End If
                Else                  ' first command is not SLS
                    System.Console.WriteLine("Command is not: SL,S")
                    Process_SL_Message = Res      ' set return value to False
                    Exit Function
                End If
            Else                     ' Ignore this command, there is no delimiter ":"
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_SL_Message = Res        ' set return value to False
                Exit Function
            End If


        Case "m"

            If myCommandInfo.NumOfArg = 1 Then       'SL,M -------------
                ArgPosn = InStr(Reply, Delimitor)
                If ArgPosn > 0 Then
                    Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                    If Arg = "SLM" Then
                        '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                        Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                        If (Len(Arg) > 0) Then
                            Message = "&H" + Arg
                            Extracted_Val = CInt(Message)
                            If Not NoSemPanel Then

                                ' SL,M covers 16 bits, so SEM_Panel.chkMask needs 16 entries here,
                                ' two more than DL uses. "SLM:8001" checks boxes 0 and 15 and
                                ' clears the rest.
                                For PosVal = 0 To 15
                                    Mask = 1 << PosVal
                                    Masked_Val = Mask And Extracted_Val
                                    If Masked_Val > 0 Then
                                        SEM_Panel.GetInstance().chkMask(PosVal).Checked = True
                                    Else     ' = 0
                                        SEM_Panel.GetInstance().chkMask(PosVal).Checked = False
                                    End If

                                Next PosVal

                            End If
                            ArgsActuallyReceived = ArgsActuallyReceived + 1

                        Else              '     <<<<<== Argument #1 is missing in the reply
                            System.Console.WriteLine("Data Field #1 is missing")
                            Process_SL_Message = Res
                            Exit Function
                        End If

                    Else                  ' first command is not SLM
                        System.Console.WriteLine("Command is not: SL,M")
                        Process_SL_Message = Res      ' set return value to False
                        Exit Function
                    End If

                Else                     ' Ignore this command, there is no delimiter ":"
                    System.Console.WriteLine("Delimiter ':' is missing")
                    Process_SL_Message = Res        ' set return value to False
                    Exit Function
                End If

            Else

                ' For any other argument count, the hex field is still converted and counted, and
                ' the panel is left as it is. CInt still throws on text that is not hex.
                ArgPosn = InStr(Reply, Delimitor)
                If ArgPosn > 0 Then
                    Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                    If Arg = "SLM" Then
                        '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                        Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                        If (Len(Arg) > 0) Then
                            Message = "&H" + Arg
                            Extracted_Val = CInt(Message)
                            ArgsActuallyReceived = ArgsActuallyReceived + 1

                        Else              '     <<<<<== Argument #1 is missing in the reply
                            System.Console.WriteLine("Data Field #1 is missing")
                            Process_SL_Message = Res
                            Exit Function
                        End If

                    Else                  ' first command is not SLM
                        System.Console.WriteLine("Command is not: SL,M")
                        Process_SL_Message = Res      ' set return value to False
                        Exit Function
                    End If

                Else                     ' Ignore this command, there is no delimiter ":"
                    System.Console.WriteLine("Delimiter ':' is missing")
                    Process_SL_Message = Res        ' set return value to False
                    Exit Function
                End If
            End If

        Case "r"   ' SL,R:#,0 -------------------------------

            ' ## Ignore this command, (Important - make the corresponding changes in 'OnReadMode_changed function')
            If myCommandInfo.NumOfArg = 2 Then  ' There must be 2 arguments. 0 NumOfArg is a bug ignore it.
                ArgToExpect = 3
                ' The element number is used directly as the allELRecords index, so that array
                ' must hold an entry at that index. Val gives 0 for text without leading digits.
                El = Val(myCommandInfo.Arguments(1))  ' for plar EL #, start with "1". To find the appropriate element #, substract 1

                Delimitor = "EMPTY"
                ' "EMPTY" anywhere in the reply marks an empty log slot. The stored date, time and
                ' code are cleared and the panel shows "EMPTY". This path adds nothing to the
                ' count.
                ArgPosn = InStr(Reply, Delimitor)
                If ArgPosn > 0 Then
                    allGiDevices(MainForm.CurDevInd).SEL_Date = ""
                    allGiDevices(MainForm.CurDevInd).SEL_Time = ""
                    allGiDevices(MainForm.CurDevInd).SEL_Code = ""
                    If Not NoSelPanel Then

                        SEL_Panel.GetInstance().lblDate.Text = ""
                        SEL_Panel.GetInstance().lblTime.Text = ""
                        SEL_Panel.GetInstance().lblEventCode.Text = ""
                        SEL_Panel.GetInstance().lblEventDesc.Text = "EMPTY"
                    End If
                    If (EL_FromEE.EL_Active) Then
                    End If


                Else                    ' Not "EMPTY"
                    ' The record's index is written before any field is checked, so it is set even
                    ' when the rest of the reply is rejected.
                    EL_FromEE.allELRecords(El).EventIndex = El.ToString
                    Delimitor = " "
                    ' A non-empty reply is split on spaces into date, then time, then a last
                    ' segment whose code follows its second colon. For "d t a:b:12" the date is
                    ' "d", the time is "t" and the code is "12".
                    ArgPosn = InStr(Reply, Delimitor)
                    If ArgPosn > 0 Then
                        Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                        allGiDevices(MainForm.CurDevInd).SEL_Date = Arg
                        EL_FromEE.allELRecords(El).EL_Date = Arg
                        If Not NoSelPanel Then
                            SEL_Panel.GetInstance().lblDate.Text = Arg
                        End If
                        ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Remainder = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)

                        ArgPosn = InStr(Remainder, Delimitor)
                        If ArgPosn > 0 Then
                            Arg = Microsoft.VisualBasic.Left(Remainder, ArgPosn - 1)
                            allGiDevices(MainForm.CurDevInd).SEL_Time = Arg
                            EL_FromEE.allELRecords(El).EL_Time = Arg
                            If Not NoSelPanel Then
                                SEL_Panel.GetInstance().lblTime.Text = Arg
                            End If

                            ArgsActuallyReceived = ArgsActuallyReceived + 1

                            Arg = Microsoft.VisualBasic.Mid(Remainder, ArgPosn + 1)
                            If (Len(Arg) > 0) Then
                                Delimitor = ":"
                                ArgPosn = InStr(Arg, Delimitor)
                                ' With no colon in the last segment, or with nothing after the
                                ' second colon, no third field is counted and nothing is logged. A
                                ' segment with only one colon is logged as field #3 missing.
                                If (ArgPosn > 0) Then
                                    Remainder = Microsoft.VisualBasic.Mid(Arg, ArgPosn + 1)
                                    ArgPosn = InStr(Remainder, Delimitor)
                                    If ArgPosn > 0 Then
                                        Arg = Microsoft.VisualBasic.Mid(Remainder, ArgPosn + 1)
                                        If (Len(Arg) > 0) Then
                                            allGiDevices(MainForm.CurDevInd).SEL_Code = Arg

                                            EL_FromEE.allELRecords(El).EventCode = Arg
                                            '9/18/13

                                            EL_FromEE.allELRecords(El).EventDescription = EventCodeDesc(Val(Arg))
                                            If Not NoSelPanel Then
                                                SEL_Panel.GetInstance().lblEventCode.Text = Arg
                                                SEL_Panel.GetInstance().lblEventDesc.Text = EventCodeDesc(Val(Arg))

                                            End If

                                            ArgsActuallyReceived = ArgsActuallyReceived + 1
                                        End If
                                    Else              '     <<<<<== Argument #3 is missing in the reply
                                        System.Console.WriteLine("Data Field #3 is missing")
                                        Process_SL_Message = Res
                                        Exit Function
                                    End If
                                End If
                            Else              '     <<<<<== Argument #2 is missing in the reply
                                System.Console.WriteLine("Data Field #2 is missing")
                                Process_SL_Message = Res
                                Exit Function
                            End If
                        Else              '     <<<<<== Argument #1 is missing in the reply
                            System.Console.WriteLine("Data Field #1 is missing")
                            Process_SL_Message = Res
                            Exit Function
                        End If
                    Else                     ' Ignore this command, there is no delimiter ":"
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Process_SL_Message = Res        ' set return value to False
                        Exit Function
                    End If
                End If

            End If


        Case "l" ' SL,L:#  Part 1-----------------------------------------------
            ArgToExpect = 1
            ArgPosn = InStr(Reply, Delimitor)
            If ArgPosn > 0 Then
                Arg = Microsoft.VisualBasic.Left(Reply, ArgPosn - 1)
                If Arg = "SLL" Then
                    '  ^^^^^^^^^^^^ PROCESS Data FIELD#1, no need to get it, but process it -----

                    Arg = Microsoft.VisualBasic.Mid(Reply, ArgPosn + 1)
                    If (Len(Arg) > 0) Then

                        ' Loop mode must be exactly "E" or "D". Anything else is logged as out of
                        ' range and rejected, with nothing stored.
                        If Arg = "E" Or Arg = "D" Then
                            ' This is stored for the current device even when the panel is closed
                            ' or the command carried a value.
                            allGiDevices(MainForm.CurDevInd).SEL_LM = Arg
                            If (myCommandInfo.NumOfArg = 1) Then
                                If Not NoSelPanel Then
                                    ' Both buttons are set explicitly, so exactly one of the two
                                    ' is checked afterwards.
                                    If Arg = "E" Then
                                        SEL_Panel.GetInstance().RadioButton1.Checked = True
                                        SEL_Panel.GetInstance().RadioButton2.Checked = False
                                    Else
                                        SEL_Panel.GetInstance().RadioButton1.Checked = False
                                        SEL_Panel.GetInstance().RadioButton2.Checked = True

                                    End If
                                End If
                            End If
                            ArgsActuallyReceived = ArgsActuallyReceived + 1
                        Else
                            System.Console.WriteLine("Value of Loop Mode is out of range.")
                            Process_SL_Message = Res
                            Exit Function

                        End If
                    Else              '     <<<<<== Argument#1 is missing in the reply
                        System.Console.WriteLine("Argument#1 is missing")
                        Process_SL_Message = Res
                        Exit Function
                    End If

                Else                  ' first command is not SLL
                    System.Console.WriteLine("Command is not: SL,L")
                    Process_SL_Message = Res      ' set return value to False
                    Exit Function
                End If

            Else
                System.Console.WriteLine("Delimiter ':' is missing")
                Process_SL_Message = Res        ' set return value to False
                Exit Function
            End If

    End Select

    If ArgsActuallyReceived = ArgToExpect Then
        Res = True
    End If
    Process_SL_Message = Res

End Function

End Class
