' Parses the device's replies to the DF, FP, K and OG commands. Each function splits the reply
' text on fixed delimiters and checks its prefix against the form expected for the command in
' myCommandInfo. It then copies the fields into the allGiDevices entry at MainForm.CurDevInd.
' Depending on that command's argument count, the parsed values are also shown in FUC_Panel,
' FindDirectoriesPanel, OtherGasPanel or EditConfig, and the K replies save the device record to
' My.Settings.AppdbData. myCommandInfo and MainForm.CurDevInd must already describe the command
' this reply answers, and each function returns True only when the number of fields stored equals
' the number it expected, logging and returning False at the first malformed part.
Partial Public Class ComPorts

#Region "Process messages"

    ''' <summary>
    ''' Handles a reply of the form "DF:&lt;value&gt;". For "DF:M", InStr finds ':' at 3, Left gives
    ''' "DF" and Mid gives "M", which becomes DeviceFunction of the current device. NumOfData is
    ''' fixed at 1, so a well-formed reply returns True.
    ''' </summary>
    Friend Function Process_DF_Message(ByVal Reply As String) As Boolean
        Dim Delimit As String
        Dim Pos As Integer
        Dim Temp As String
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim IsPanelInstanceNull As Boolean
        Dim retval As Boolean = False
        Dim CommEndTemp As String

        Delimit = ":"
        ' Whether the panel exists is checked once, here at entry; GetInstance is called below
        ' only when an instance existed at that point.
        IsPanelInstanceNull = (FUC_Panel.panelInstance Is Nothing)

        NumOfData = 1
        ' InStr is 1-based and returns 0 when ':' is absent, which leads to the "Delimiter ':' is
        ' missing" branch.
        Pos = InStr(Reply, Delimit) : If Pos > 0 Then
            Temp = Left(Reply, Pos - 1) : If Temp = "DF" Then
                ' Everything after the first ':' is the value, so any later ':' stays part of it;
                ' an empty value is rejected.
                CommEndTemp = Mid(Reply, Pos + 1) : If Len(CommEndTemp) > 0 Then
                    ' The value is stored before the argument check, so it is kept whatever
                    ' argument count the sent command had.
                    allGiDevices(MainForm.CurDevInd).DeviceFunction = CommEndTemp
                    ' The panel is updated only when the sent command carried no arguments.
                    If myCommandInfo.NumOfArg = 0 Then
                        If Not IsPanelInstanceNull Then
                            ' Only the exact value "M" checks RadioButton1 and disables TextBox3P;
                            ' any other value checks RadioButton2 and enables TextBox3P.
                            If CommEndTemp = "M" Then
                                FUC_Panel.GetInstance().RadioButton1.Checked = True
                                FUC_Panel.GetInstance().TextBox3P.Enabled = False
                            Else
                                FUC_Panel.GetInstance().RadioButton2.Checked = True
                                FUC_Panel.GetInstance().TextBox3P.Enabled = True

                            End If
                        End If

                        If EditConfig.ReadyToReadEE Then

                        End If

                    End If
                    ' DataCounter starts at 0, so one successful parse brings it to NumOfData.
                    DataCounter = DataCounter + 1
                Else
                    Console.WriteLine("Data Field #3 is missing")
                    Return retval
                End If

            Else
                Console.WriteLine("Command is not: F")
                Return retval
            End If

        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return retval

        End If

        ' DataCounter counts the fields stored. NumOfData is the number expected for this reply.
        If DataCounter = NumOfData Then
            retval = True
        End If
        Return retval

    End Function

    ''' <summary>
    ''' Handles FP replies, and the sent command's first argument picks the form expected. "s"
    ''' expects "FPS:a,b" into STD_T/STD_P, "n" expects "FPN:a,b" into Normal_T/Normal_P, and "c"
    ''' expects "FPC:a,b" into Actual_T/Actual_P with UI updates. Each of these cases expects two
    ''' fields.
    ''' </summary>
    Friend Function Process_FP_Message(ByVal Reply As String) As Boolean
        Dim Delimit As String
        Dim Temp As String
        Dim TempSub As String
        Dim Pos As Integer
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim IsPanelInstanceNull As Boolean
        Dim retval As Boolean = False
        Dim CommEndTemp As String

        Delimit = ":"
        IsPanelInstanceNull = (FUC_Panel.panelInstance Is Nothing)

        ' Element 0 of Arguments is read unconditionally, so it must exist. An argument that
        ' matches no case leaves DataCounter and NumOfData both at 0, and the function then
        ' returns True without reading Reply.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                NumOfData = 2
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    Temp = Left(Reply, Pos - 1) : If Temp = "FPS" Then
                        CommEndTemp = Mid(Reply, Pos + 1)
                        ' Example: for "FPS:20,1", ':' is at 4 and CommEndTemp is "20,1". The
                        ' comma is then found at 3, so STD_T becomes "20" and STD_P becomes "1".
                        Delimit = "," '2 structure fieldts in FPS
                        Pos = InStr(CommEndTemp, Delimit) : If Pos > 0 Then
                            ' The first field is not length-checked, so "FPS:,1" stores an empty
                            ' STD_T, counts it, and still returns True.
                            Temp = Left(CommEndTemp, Pos - 1)
                            allGiDevices(MainForm.CurDevInd).STD_T = Temp
                            DataCounter = DataCounter + 1

                            ' Only the first comma splits. Everything after it, including any
                            ' further commas, goes into the second field.
                            TempSub = Mid(CommEndTemp, Pos + 1)
                            If Len(TempSub) > 0 Then
                                allGiDevices(MainForm.CurDevInd).STD_P = TempSub
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return retval
                            End If
                        Else
                            ' Reached when the text after ':' contains no comma at all.
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If

                    Else
                        Console.WriteLine("Command is not: FP,S")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If
            Case "n"
                NumOfData = 2
                ' Same parsing as the "s" case, but the prefix must be "FPN" and the fields go to
                ' Normal_T and Normal_P with no UI update.
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    Temp = Left(Reply, Pos - 1) : If Temp = "FPN" Then
                        CommEndTemp = Mid(Reply, Pos + 1)
                        Delimit = "," '2 structure fieldts in FPN
                        Pos = InStr(CommEndTemp, Delimit) : If Pos > 0 Then
                            Temp = Left(CommEndTemp, Pos - 1)
                            allGiDevices(MainForm.CurDevInd).Normal_T = Temp
                            DataCounter = DataCounter + 1

                            TempSub = Mid(CommEndTemp, Pos + 1)
                            If Len(TempSub) > 0 Then
                                allGiDevices(MainForm.CurDevInd).Normal_P = TempSub
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return retval
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: FP,N")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "c"
                NumOfData = 2
                ' Same split as "s" with the prefix "FPC". When the sent command had exactly one
                ' argument, each field is also shown in the UI as it is stored.
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    Temp = Left(Reply, Pos - 1) : If Temp = "FPC" Then
                        CommEndTemp = Mid(Reply, Pos + 1)
                        Delimit = ","
                        Pos = InStr(CommEndTemp, Delimit) : If Pos > 0 Then
                            Temp = Left(CommEndTemp, Pos - 1)
                            allGiDevices(MainForm.CurDevInd).Actual_T = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                ' EditConfig text box 11 is filled only while
                                ' EditConfig.ReadyToReadEE is set. Its text comes from the device
                                ' entry written just above, so it equals the first field.
                                If EditConfig.ReadyToReadEE Then
                                    EditConfig.txtBoxes(11).Text = allGiDevices(MainForm.CurDevInd).Actual_T
                                End If
                            End If
                            DataCounter = DataCounter + 1

                            TempSub = Mid(CommEndTemp, Pos + 1)
                            If Len(TempSub) > 0 Then
                                allGiDevices(MainForm.CurDevInd).Actual_P = TempSub

                                ' The second field goes to TextBox3P on FUC_Panel if an instance
                                ' existed at entry, and to EditConfig text box 12 under the same
                                ' ReadyToReadEE rule.
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not IsPanelInstanceNull Then
                                        FUC_Panel.GetInstance().TextBox3P.Text = TempSub
                                    End If
                                    If EditConfig.ReadyToReadEE Then
                                        EditConfig.txtBoxes(12).Text = allGiDevices(MainForm.CurDevInd).Actual_P
                                    End If

                                End If

                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return retval
                            End If
                        Else
                            ' If the comma is missing, nothing is stored and the UI is left as it
                            ' was.
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: FP,C")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

        End Select

        ' Any failure inside a matched case has already returned, so reaching this point from a
        ' matched case means both fields were stored.
        If DataCounter = NumOfData Then
            retval = True
        End If
        Return retval

    End Function

    Friend Function Process_K_Message(ByVal Reply As String) As Boolean
        Dim Delimit As String
        Dim LeftReadSideStr As String
        Dim RightReadSideStr As String
        Dim Pos As Integer
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim IsPanelInstanceNull As Boolean
        Dim retval As Boolean = False

        Delimit = ":"
        ' This handler checks FindDirectoriesPanel, whose lblKFIIName shows the internal index
        ' name.
        IsPanelInstanceNull = (FindDirectoriesPanel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)

            Case "D", "d"
                If myCommandInfo.NumOfArg = 1 Then
                    NumOfData = 1
                    ' The whole reply must equal "KD"; no ':' or data follows it.
                    If Reply = "KD" Then
                        allGiDevices(MainForm.CurDevInd).KfactorMode = "D"
                        DataCounter = DataCounter + 1
                        ' The current device's settings slot is overwritten with the record from
                        ' BusSettingsDialog.GetStringRecord, requested after the mode is set.
                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                    Else
                        Console.WriteLine("Command is not: K,D")
                        Return retval
                    End If
                End If

            Case "I", "i"
                If myCommandInfo.NumOfArg = 2 Then
                    NumOfData = 2
                    ' Here the prefix is the first two characters, not the text before a
                    ' delimiter.
                    LeftReadSideStr = Left(Reply, 2) : If LeftReadSideStr = "KI" Then
                        RightReadSideStr = Mid(Reply, 3)
                        Delimit = "]"
                        Pos = InStr(RightReadSideStr, Delimit) : If Pos > 0 Then
                            Dim TempIdxStr As String
                            TempIdxStr = Left(RightReadSideStr, Pos - 1)
                            ' Example: for "KI[3]ABC=x", RightReadSideStr is "[3]ABC=x", ']' is at
                            ' 3 and TempIdxStr is "[3". Mid from 2 then drops the first character,
                            ' whatever it is, giving the index "3".
                            LeftReadSideStr = Mid(TempIdxStr, 2)
                            allGiDevices(MainForm.CurDevInd).KfactorMode = "I"
                            allGiDevices(MainForm.CurDevInd).KFInternalIndex = LeftReadSideStr
                            DataCounter = DataCounter + 1
                            ' In the example, the remainder is "ABC=x". If nothing follows ']',
                            ' the reply fails with the Field #2 message.
                            RightReadSideStr = Mid(RightReadSideStr, Pos + 1)
                            If Len(RightReadSideStr) > 0 Then
                                Delimit = "="
                                Pos = InStr(RightReadSideStr, Delimit) : If Pos > 0 Then
                                    ' The name is the text before the first '=', "ABC" in the
                                    ' example.
                                    LeftReadSideStr = Left(RightReadSideStr, Pos - 1)
                                    RightReadSideStr = Mid(RightReadSideStr, Pos + 1)
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndexName = LeftReadSideStr
                                    ' Settings are saved only after mode, index and name are all
                                    ' set. A reply that fails at the '=' check leaves KfactorMode
                                    ' and KFInternalIndex changed in the device entry but not
                                    ' saved.
                                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                                    If Not IsPanelInstanceNull Then
                                        FindDirectoriesPanel.GetInstance().lblKFIIName.Text = LeftReadSideStr
                                    End If
                                    DataCounter = DataCounter + 1
                                Else
                                    Console.WriteLine("KF Command Data Field #3 is missing")
                                    Return retval
                                End If
                            Else
                                Console.WriteLine("KF Command Data Field #2 is missing")
                                Return retval
                            End If
                        Else
                            Console.WriteLine("Internal KF index fiels is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: K,I")
                        Return retval
                    End If
                End If

            Case "E", "e"
                If myCommandInfo.NumOfArg = 2 Then
                    NumOfData = 1
                    LeftReadSideStr = Left(Reply, 2) : If LeftReadSideStr = "KE" Then
                        RightReadSideStr = Mid(Reply, 3)
                        ' Everything after "KE" is taken verbatim as the user value, with no
                        ' delimiter; "KE1.5" stores "1.5".
                        If Len(RightReadSideStr) > 0 Then
                            allGiDevices(MainForm.CurDevInd).KFUserDefindVal = RightReadSideStr
                            ' The mode becomes "E" only when a non-empty value came with it; the
                            ' record is then saved as in the other cases.
                            allGiDevices(MainForm.CurDevInd).KfactorMode = "E"
                            DataCounter = DataCounter + 1
                            My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: K,E")
                        Return retval
                    End If
                End If

        End Select

        ' For a matched case with the required argument count, any parse failure has already
        ' returned, so the counts match here.
        If DataCounter = NumOfData Then
            retval = True
        End If
        Return retval

    End Function

    ''' <summary>
    ''' Handles OG replies of the form "OG&lt;letter&gt;:&lt;data&gt;", where the letter is the
    ''' upper-case form of the sent command's first argument. The m, g, r, z and w cases each store
    ''' one field, and c stores two comma-separated fields. Each value goes into its OG_ property of
    ''' the current device. It also goes into an OtherGasPanel control when the command had exactly
    ''' one argument and the panel existed at entry.
    ''' </summary>
    Friend Function Process_OG_Message(ByVal Reply As String) As Boolean
        Dim Delimit As String
        Dim LeftReadSideStr As String
        Dim Temp As String
        Dim TempSub As String
        Dim Pos As Integer
        Dim DataCounter As Integer
        Dim NumOfData As Integer
        Dim IsPanelInstanceNull As Boolean
        Dim retval As Boolean = False
        Dim CommEndTemp As String

        Delimit = ":"
        IsPanelInstanceNull = (OtherGasPanel.panelInstance Is Nothing)

        ' An argument that matches no case leaves both counters at 0, so the function returns True
        ' without parsing.
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                NumOfData = 1
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGM" Then
                        Temp = Mid(Reply, Pos + 1)
                        If Len(Temp) > 0 Then
                            ' The mode text is stored whatever the argument count; only the radio
                            ' buttons depend on it.
                            allGiDevices(MainForm.CurDevInd).OG_DensityMode = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    ' Val reads the leading number of the text and gives 0 when
                                    ' there is none. So "0" and non-numeric text such as "x" check
                                    ' RadioButton1, while "1" or "2" check RadioButton2.
                                    If Val(Temp) = 0 Then
                                        OtherGasPanel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        OtherGasPanel.GetInstance().RadioButton2.Checked = True
                                    End If
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,M")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "g"
                NumOfData = 1
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGG" Then
                        Temp = Mid(Reply, Pos + 1)
                        If Len(Temp) > 0 Then
                            ' Stored as raw text; no numeric check is made on it.
                            allGiDevices(MainForm.CurDevInd).OG_G = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    OtherGasPanel.GetInstance().TextBox1.Text = Temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,G")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "r"
                NumOfData = 1
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGR" Then
                        Temp = Mid(Reply, Pos + 1)
                        If Len(Temp) > 0 Then
                            ' Same single-field pattern as "g", storing into OG_Gr and showing it
                            ' in TextBox2.
                            allGiDevices(MainForm.CurDevInd).OG_Gr = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    OtherGasPanel.GetInstance().TextBox2.Text = Temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,R")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "c"
                NumOfData = 2
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGC" Then
                        CommEndTemp = Mid(Reply, Pos + 1)
                        ' As in the FP handler, only the first comma splits: "OGC:a,b,c" stores
                        ' "a" in OG_CT and "b,c" in OG_CP.
                        Delimit = ","
                        Pos = InStr(CommEndTemp, Delimit) : If Pos > 0 Then
                            Temp = Left(CommEndTemp, Pos - 1)
                            allGiDevices(MainForm.CurDevInd).OG_CT = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    OtherGasPanel.GetInstance().TextBox3.Text = Temp
                                End If
                            End If
                            ' If the second field is then missing, OG_CT and TextBox3 have already
                            ' been updated when the function returns False.
                            DataCounter = DataCounter + 1

                            TempSub = Mid(CommEndTemp, Pos + 1)
                            If Len(TempSub) > 0 Then
                                allGiDevices(MainForm.CurDevInd).OG_CP = TempSub
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not IsPanelInstanceNull Then
                                        OtherGasPanel.GetInstance().TextBox4.Text = TempSub
                                    End If
                                End If
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return retval
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If

                    Else
                        Console.WriteLine("Command is not: OG,C")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "z"
                NumOfData = 1
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGZ" Then
                        Temp = Mid(Reply, Pos + 1)
                        If Len(Temp) > 0 Then
                            ' Same single-field pattern as "g", storing into OG_CZ and showing it
                            ' in TextBox5.
                            allGiDevices(MainForm.CurDevInd).OG_CZ = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    OtherGasPanel.GetInstance().TextBox5.Text = Temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,Z")
                        Return retval
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval

                End If

            Case "w"
                NumOfData = 1
                Pos = InStr(Reply, Delimit) : If Pos > 0 Then
                    LeftReadSideStr = Left(Reply, Pos - 1) : If LeftReadSideStr = "OGW" Then
                        Temp = Mid(Reply, Pos + 1)
                        If Len(Temp) > 0 Then
                            ' Same single-field pattern, storing into OG_MW and showing it in
                            ' TextBox6.
                            allGiDevices(MainForm.CurDevInd).OG_MW = Temp
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not IsPanelInstanceNull Then
                                    OtherGasPanel.GetInstance().TextBox6.Text = Temp
                                End If
                            End If
                            DataCounter = DataCounter + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return retval
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,W")
                        Return retval
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return retval
                End If

        End Select

        ' NumOfData is 1 or 2 depending on the case, and a successful parse reaches exactly that
        ' count.
        If DataCounter = NumOfData Then
            retval = True
        End If
        Return retval

    End Function


#End Region


End Class
