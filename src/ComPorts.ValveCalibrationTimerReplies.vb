' Interprets a device's reply to the valve-mode (V) and calibration-timer (C) commands, choosing
' the branch from the first argument of the command held in myCommandInfo rather than from the
' reply itself. Each handler checks that the reply echoes the expected text, writes the result
' into the shared device tables and the saved settings record, and then refreshes whichever forms
' and panels are open so their labels and radio buttons match. The valve handler also ties into
' MainForm's all-PI polling cycle: when that cycle issued the request, the reply restores the held
' device index, clears the request flag and restarts the read timer. Both functions return True
' only when a known argument got its expected reply.
Partial Public Class ComPorts

#Region "Command Process"

#Region "Computed Message Process"

    ''' <summary>
    ''' Returns True only for a recognised argument (a, c, o or s) whose reply matches. A mismatched
    ''' reply returns False at once and skips all the UI refreshing below. An unrecognised argument
    ''' still falls through to that refresh code, then returns False because NumOfData keeps its
    ''' default of 0. For example, argument "a" with reply "VC" logs a message and returns False
    ''' without touching any device.
    ''' </summary>
    Friend Function Process_V_Message(Reply As String) As Boolean

        Dim NumOfData As Integer
        Dim True_Flag As Boolean = False
        Dim Set_Ind As Integer

        ' Panel presence is sampled once, before any branch runs; a null panelInstance means the
        ' panel is not open, so its controls are left alone at the end.
        Dim CopyFile_NotActive As Boolean = (CopyFilePanel.panelInstance Is Nothing)
        Dim FUC_NotActive As Boolean = (FUC_Panel.panelInstance Is Nothing)

        ' Dispatch is on the argument that was sent, so the reply is only checked for the matching
        ' echo; for example, argument "a" expects exactly "VA".
        Select Case myCommandInfo.Arguments(0)

            Case "a", "A"

                NumOfData = 1

                If (Reply = "VA") Then
                    ' Valve Mode set request to Active

                    If (MainForm.MixtureActive = False) Then
                        ' While the all-PI read cycle runs, the reply completes that cycle's
                        ' valve-mode request, and if AllPIVMRequest is not set nothing changes.
                        ' This branch does not assign allGiDevices(...).ValveMode; it only updates
                        ' the status label and settings record when the indices match.
                        If (MainForm.RunAllPIupdateActive = True) Then

                            If (MainForm.AllPIVMRequest = True) Then

                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel15.Text = "VM: A"

                                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                                End If
                                ' Restoring CurDevInd from AllPIindexHold before restarting
                                ' tmrAllPIRead hands the poll back to the device it was on. The
                                ' refresh after the Select then reads ValveMode from this restored
                                ' index.
                                MainForm.CurDevInd = MainForm.AllPIindexHold
                                MainForm.AllPIVMRequest = False

                                MainForm.tmrAllPIRead.Start()

                            End If

                        Else
                            ' Outside the all-PI cycle the new mode goes on the current device.
                            ' The status label changes only when CurDevIndexTmp equals CurDevInd,
                            ' but the settings record is rebuilt either way, after the assignment.
                            allGiDevices(MainForm.CurDevInd).ValveMode = "A"
                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel15.Text = "VM: A"

                            End If
                            My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                        End If
                    Else

                        If (Mixture.MixtureConfLoaded = True) Then
                            ' During a mixture the target comes from the mixture form's 1-based
                            ' device-number control. A value of 3 gives Set_Ind 2; a value of 0
                            ' gives -1, which the check below skips, so no device is changed.
                            Set_Ind = Convert.ToInt32(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                            If (Set_Ind >= 0) Then

                                allGiDevices(Set_Ind).ValveMode = "A"
                                My.Settings.AppdbData(Set_Ind) = BusSettingsDialog.GetStringRecord(Set_Ind)

                            End If

                        End If

                    End If

                Else
                    Console.WriteLine("Command is not " + "V,A")
                    Return True_Flag
                End If

            Case "c", "C"

                NumOfData = 1

                If (Reply = "VC") Then
                    ' Valve Mode set request to Closed

                    If (MainForm.MixtureActive = False) Then
                        If (MainForm.RunAllPIupdateActive = True) Then

                            If (MainForm.AllPIVMRequest = True) Then

                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel15.Text = "VM: C"

                                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                                End If

                                MainForm.CurDevInd = MainForm.AllPIindexHold
                                MainForm.AllPIVMRequest = False

                                MainForm.tmrAllPIRead.Start()

                            End If

                        Else
                            allGiDevices(MainForm.CurDevInd).ValveMode = "C"
                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel15.Text = "VM: C"

                            End If

                            My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                        End If
                    Else
                        If (Mixture.MixtureConfLoaded = True) Then
                            Set_Ind = Convert.ToInt32(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                            If (Set_Ind >= 0) Then

                                allGiDevices(Set_Ind).ValveMode = "C"
                                My.Settings.AppdbData(Set_Ind) = BusSettingsDialog.GetStringRecord(Set_Ind)

                            End If

                        End If
                    End If

                Else
                    Console.WriteLine("Command is not " + "V,C")
                    Return True_Flag
                End If

            Case "o", "O"

                NumOfData = 1

                ' Open has no mixture branch, so a "VO" reply always takes the all-PI path or the
                ' current-device path, even while a mixture is active.
                If (Reply = "VO") Then
                    ' Valve Mode set request to Open

                    If (MainForm.RunAllPIupdateActive = True) Then

                        If (MainForm.AllPIVMRequest = True) Then

                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel15.Text = "VM: O"

                                My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                            End If

                            MainForm.CurDevInd = MainForm.AllPIindexHold
                            MainForm.AllPIVMRequest = False

                            MainForm.tmrAllPIRead.Start()

                        End If

                    Else
                        allGiDevices(MainForm.CurDevInd).ValveMode = "O"
                        If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                            MainForm.ToolStripStatusLabel15.Text = "VM: O"

                        End If

                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                    End If

                Else
                    Console.WriteLine("Command is not " + "V,O")
                    Return True_Flag
                End If


            ' S asks for the current mode, so any of the three echoes is accepted and applied to
            ' the current device; the all-PI and mixture paths are not consulted here.
            Case "s", "S"    ' V,S

                NumOfData = 1

                If (Reply = "VC") Then
                    ' Valve Mode set request to Closed

                    allGiDevices(MainForm.CurDevInd).ValveMode = "C"
                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                        MainForm.ToolStripStatusLabel15.Text = "VM: C"

                    End If

                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                ElseIf (Reply = "VA") Then

                    ' Valve Mode set request to Active
                    allGiDevices(MainForm.CurDevInd).ValveMode = "A"

                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                        MainForm.ToolStripStatusLabel15.Text = "VM: A"

                    End If

                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                ElseIf (Reply = "VO") Then

                    ' Valve Mode set request to Open
                    allGiDevices(MainForm.CurDevInd).ValveMode = "O"

                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                        MainForm.ToolStripStatusLabel15.Text = "VM: O"

                    End If

                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                Else
                    Console.WriteLine("Command is not " + "V,S")
                    Return True_Flag
                End If

                ' Each dialog keeps its own copy of the mode in ValveModeHold. These copies are
                ' written only while the matching MainForm flag is set, whereas Diagnostic's copy
                ' is always written.
                If (EL_FromEE.EL_Active = True) Then
                    EL_FromEE.ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode
                End If

                If (MainForm.SetSpanActive = True) Then
                    SetSpanForm.ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode
                End If

                If (MainForm.AnalogCalActive = True) Then
                    AnalogOutCalDialog.ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode
                End If

                If (MainForm.PID_TuneActive = True) Then
                    PID_Form.ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode
                End If

                Diagnostic.ValveModeHold = allGiDevices(MainForm.CurDevInd).ValveMode

                ' Mapping: C checks Diagnostic 1 and MainForm 3, A checks 2 and 4, and any other
                ' value, including O, checks 3 and 5. Diagnostic's buttons send v,c, v,a or v,o when
                ' they change, so they are set only while the Diagnostic form is loaded.
                If (allGiDevices(MainForm.CurDevInd).ValveMode = "C") Then
                    If Diagnostic.FormCompLoaded Then
                        Diagnostic.RadioButton1.Checked = True
                        Diagnostic.RadioButton2.Checked = False
                        Diagnostic.RadioButton3.Checked = False
                    End If

                    MainForm.RadioButton3.Checked = True
                    MainForm.RadioButton4.Checked = False
                    MainForm.RadioButton5.Checked = False

                Else

                    If (allGiDevices(MainForm.CurDevInd).ValveMode = "A") Then
                        If Diagnostic.FormCompLoaded Then
                            Diagnostic.RadioButton1.Checked = False
                            Diagnostic.RadioButton2.Checked = True
                            Diagnostic.RadioButton3.Checked = False
                        End If

                        MainForm.RadioButton3.Checked = False
                        MainForm.RadioButton4.Checked = True
                        MainForm.RadioButton5.Checked = False

                    Else

                        If Diagnostic.FormCompLoaded Then
                            Diagnostic.RadioButton1.Checked = False
                            Diagnostic.RadioButton2.Checked = False
                            Diagnostic.RadioButton3.Checked = True
                        End If

                        MainForm.RadioButton3.Checked = False
                        MainForm.RadioButton4.Checked = False
                        MainForm.RadioButton5.Checked = True

                    End If
                End If

        End Select


        ' These refreshes run after every case, including an unrecognised argument. They read the
        ' device at CurDevInd, not Set_Ind, so during a mixture they show the current device's
        ' mode rather than the mixture target's.
        If (CopyFile_NotActive = False) Then
            CopyFilePanel.GetInstance.lblDeviceFunction.Text = "RM: " + allGiDevices(MainForm.CurDevInd).SetRefMode + "   VM: " + allGiDevices(MainForm.CurDevInd).ValveMode
        End If


        If (FUC_NotActive = False) Then

            ' Same mapping as MainForm: C checks 3, A checks 4, and any other value checks 5.
            If (allGiDevices(MainForm.CurDevInd).ValveMode = "C") Then
                FUC_Panel.GetInstance.RadioButton3.Checked = True
                FUC_Panel.GetInstance.RadioButton4.Checked = False
                FUC_Panel.GetInstance.RadioButton5.Checked = False
            Else
                If (allGiDevices(MainForm.CurDevInd).ValveMode = "A") Then
                    FUC_Panel.GetInstance.RadioButton3.Checked = False
                    FUC_Panel.GetInstance.RadioButton4.Checked = True
                    FUC_Panel.GetInstance.RadioButton5.Checked = False
                Else
                    FUC_Panel.GetInstance.RadioButton3.Checked = False
                    FUC_Panel.GetInstance.RadioButton4.Checked = False
                    FUC_Panel.GetInstance.RadioButton5.Checked = True
                End If
            End If

        End If

        ' MainForm's buttons are set here for every case; for S they were already set to the same
        ' values above, so this repeats them.
        If (allGiDevices(MainForm.CurDevInd).ValveMode = "C") Then

            MainForm.RadioButton3.Checked = True
            MainForm.RadioButton4.Checked = False
            MainForm.RadioButton5.Checked = False

        Else
            If (allGiDevices(MainForm.CurDevInd).ValveMode = "A") Then
                MainForm.RadioButton3.Checked = False
                MainForm.RadioButton4.Checked = True
                MainForm.RadioButton5.Checked = False
            Else
                MainForm.RadioButton3.Checked = False
                MainForm.RadioButton4.Checked = False
                MainForm.RadioButton5.Checked = True
            End If
        End If


        ' Every case returns early on a refused reply, so a matched case reaching here accepted one.
        If (NumOfData = 1) Then True_Flag = True
        Return True_Flag

    End Function

    ''' <summary>
    ''' Handles calibration-timer replies. R stores the reading text as returned, and C expects "CC"
    ''' and resets the reading to "0.0". Either case needs exactly one argument in myCommandInfo. A
    ''' wrong count, an empty or mismatched reply, or an unknown argument returns False. Readings go
    ''' to allPiDevices, not to the allGiDevices table the valve handler uses.
    ''' </summary>
    Friend Function Process_C_Message(Reply As String) As Boolean

        Dim NumOfData As Integer
        Dim True_Flag As Boolean = False
        Dim FUC_NotActive As Boolean = (FUC_Panel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)

            Case "r", "R"
                If (myCommandInfo.NumOfArg = 1) Then
                    NumOfData = 1

                    ' Any non-empty reply is accepted without parsing, so a reply of "12.5" is
                    ' stored and shown as that exact text. Len gives 0 for an empty or Nothing
                    ' string, which lands in the failure branch.
                    If (Len(Reply) > 0) Then
                        allPiDevices(MainForm.CurDevInd).CalTimerReading = Reply
                        If (FUC_NotActive = False) Then
                            FUC_Panel.GetInstance.lblCalTimer.Text = Reply
                        End If
                    Else
                        Console.WriteLine("Response missing on C,R command")
                        Return True_Flag
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for " + "C,R command")
                    Return True_Flag
                End If

            Case "c", "C"
                If (myCommandInfo.NumOfArg = 1) Then
                    NumOfData = 1

                    If (Reply = "CC") Then
                        ' A confirmed clear writes the literal "0.0" to both the device and the
                        ' FUC label; a later R reply overwrites it with whatever text the device
                        ' returns.
                        allPiDevices(MainForm.CurDevInd).CalTimerReading = "0.0"
                        If (FUC_NotActive = False) Then
                            FUC_Panel.GetInstance.lblCalTimer.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Not a " + "C,C command")
                        Return True_Flag
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for " + "C,C command")
                    Return True_Flag
                End If
        End Select

        ' NumOfData is set only inside a recognised case, so an unknown argument leaves it at 0
        ' and the function returns False.
        If (NumOfData = 1) Then True_Flag = True
        Return True_Flag


    End Function

#End Region

#End Region

End Class
