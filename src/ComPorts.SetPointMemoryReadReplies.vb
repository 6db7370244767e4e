Partial Public Class ComPorts

    Friend Function Process_S_Message(Reply As String) As Boolean
        Dim ArgOK As Boolean
        Dim ArgCounter, TotalArg, NumOfParameters As Integer
        Dim ArgNum, SP_Value As String
        Dim MessageComplete As Boolean = False

        TotalArg = 1
        ' An S reply is only accepted when the pending command was sent with exactly one argument.
        ArgOK = (myCommandInfo.NumOfArg = TotalArg)
        If ArgOK Then
            'Get fields from message received
            ArgOK = (Len(Reply) > 0)          'SP value
            If ArgOK Then
                'Save Loop data
                ArgNum = Left(Reply, 1)
                ArgOK = (ArgNum = "S")
                If ArgOK Then
                    ' The value is everything after the leading "S", so "S50.0" gives "50.0".
                    SP_Value = Mid(Reply, 2)
                    ArgOK = (Len(SP_Value) > 0)
                    If ArgOK Then
                        NumOfParameters = 1
                        'Update program data
                        '-------------------
                        If Not MainForm.MixtureActive Then
                            allPiDevices(MainForm.CurDevInd).SetPoint = SP_Value
                            allGiDevices(MainForm.CurDevInd).SavedSetPoint = SP_Value
                            'Update Properties Panel
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel11.Text = "SP: " + SP_Value + " " + allGiDevices(MainForm.CurDevInd).VolFlowUnits
                            End If
                        End If
                        'Update Status in AllPIMsg, currect selected is auto update
                        '----------------------------------------------------------
                        If Not MainForm.RunAllPIupdateActive And Not MainForm.MixtureActive Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel11.Text = "SP: " + SP_Value + " " + allGiDevices(MainForm.CurDevInd).VolFlowUnits
                                ' AppdbData holds one record string per device index, so the saved
                                ' settings follow the record just changed.
                                My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                            End If
                        End If
                        'Save all Data if we have used AllPI command
                        '--------------------------------------------
                        If MainForm.RunAllPIupdateActive Then
                            If MainForm.AllPISPRequest Then
                                'Update Properties Panel
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    MainForm.ToolStripStatusLabel11.Text = "SP: " + SP_Value + " " + allGiDevices(MainForm.CurDevInd).VolFlowUnits
                                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)
                                End If
                                ' CurDevInd is put back to the held index only after the label and
                                ' saved record are written for the polled device. Clearing the
                                ' request and restarting the timer then lets the AllPI poll move
                                ' on.
                                MainForm.CurDevInd = MainForm.AllPIindexHold
                                MainForm.AllPISPRequest = False
                                MainForm.tmrAllPIRead.Start()
                            End If
                        End If
                        'Update Mixture data, if the configuration is loaded
                        '---------------------------------------------------
                        If Mixture.MixtureConfLoaded Then
                            ' The mixture device number is 1-based, so 3 gives index 2, and a
                            ' value of 0 gives -1 and skips the update.
                            Dim deviceInd As Integer = CInt(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                            If deviceInd >= 0 Then
                                allPiDevices(deviceInd).SetPoint = SP_Value
                                allGiDevices(deviceInd).SavedSetPoint = SP_Value
                                'Save info also in AppdbData
                                My.Settings.AppdbData(deviceInd) = BusSettingsDialog.GetStringRecord(deviceInd)
                                'Update Properties Panel
                                If MainForm.CurDevIndexTmp = deviceInd Then MainForm.ToolStripStatusLabel11.Text = "SP: " + SP_Value + " " + allGiDevices(deviceInd).VolFlowUnits
                            End If
                        End If
                    Else    '(Len(SP_Value) > 0)
                        'No value found for the variable
                    End If
                Else    '(ArgNum = "S")
                    'A command different from "S" is found in data field
                End If
                ' The counter goes up even when the prefix or the value was bad, but
                ' NumOfParameters is then still 0, so the two do not match.
                ArgCounter = ArgCounter + 1
            Else    '(Len(Reply) > 0)
                Console.WriteLine("Data Field for 'S' command is missing")
                Return MessageComplete
            End If
        Else
            Console.WriteLine("Wrong Number of arguments for 'S' command")
            Return MessageComplete
        End If

        If ArgCounter = NumOfParameters Then MessageComplete = True
        Return MessageComplete

    End Function

    Friend Function Process_MR_Message(Reply As String) As Boolean
        Dim ChoosenArg As String
        Dim index As Integer
        Dim MessageComplete As Boolean = False

        Dim tmpValue As Double
        Dim notUsed1, notUsed2, findDirPanelClosed As Boolean
        notUsed1 = False
        notUsed2 = False
        findDirPanelClosed = False


        'Put here code to save answer (s) in EE Config Report pane
        '---------------------------------------------------------
        If CF_Export.EE_Export_Active Then
            ' The EE export stores registers below 64 in their own slot and shifts 64 and above
            ' down by 36, so register 100 lands in slot 64 and register 134 in slot 98.
            index = CInt(myCommandInfo.Arguments(0))
            If index < 64 Then
                CF_Export.myIndex(index) = myCommandInfo.Arguments(0)
                CF_Export.myValue(index) = Reply
            Else
                CF_Export.myIndex(index - 36) = myCommandInfo.Arguments(0)
                CF_Export.myValue(index - 36) = Reply
            End If
            'Activate the Timer2 to cover the case in which a MR command procesing does not end
            If CInt(myCommandInfo.Arguments(0)) = 134 Then
                CF_Export.Timer2.Enabled = True
                CF_Export.Timer2.Start()
            End If

        ElseIf LTCalibration.EELoadActive Then
            'In case we are reading a config to load for LT calibration 
            Dim myIndex As Integer = CInt(myCommandInfo.Arguments(0))
            If myIndex >= 113 And myIndex <= 134 Then
                Select Case myIndex
                    Case 113, 115, 117, 119, 121, 123, 125, 127, 129, 131, 133
                        ' Odd registers 113 to 133 fill the frequency slots in reverse order: 133
                        ' goes to slot 0 and 113 to slot 10.
                        index = CInt((133 - myIndex) / 2)
                        If index >= 0 Then
                            ' A slot with no text box keeps no value, but the progress bar below
                            ' still steps so the count of steps stays right.
                            notUsed1 = (LTCalibration.txtFreqVal(index) Is Nothing)
                            If Not notUsed1 Then
                                LTCalibration.FValue(index) = Reply 'store value in string array
                                LTCalibration.txtFreqVal(index).Text = Reply 'copy value to textBox Frequency
                            End If
                        End If
                        LTCalibration.ProgressBar1.PerformStep()    'update progress bar
                        'EE loading completed when arrive to index 113
                        If myIndex = 113 Then
                            'work completed -> Update all boxes and controls
                            LTCalibration.EELoadActive = False
                            LTCalibration.ProgressBar1.Visible = False
                        End If
                    Case 114, 116, 118, 120, 122, 124, 126, 128, 130, 132, 134
                        ' Even registers 114 to 134 fill the PFS slots in reverse order: 134 goes
                        ' to slot 0 and 114 to slot 10.
                        index = CInt((134 - myIndex) / 2)
                        If index >= 0 Then
                            notUsed2 = (LTCalibration.txtPFS(index) Is Nothing)
                            If Not notUsed2 Then
                                LTCalibration.PFS(index) = Reply 'store value in string array
                                ' The raw fraction is kept in PFS, while the box shows a
                                ' percentage, so a reply of 0.255 is shown as 25.5.
                                LTCalibration.txtPFS(index).Text = Format(Val(Reply) * 100, "##0.0#") 'copy value to textBox Percentage
                            End If
                        End If
                        LTCalibration.ProgressBar1.PerformStep()
                End Select
            End If
            'EE Config Report Form is visible, start loading readings
        ElseIf EditConfig.ReadyToReadEE Then
            index = CInt(myCommandInfo.Arguments(0))
            ' Registers 100 to 109 fill boxes 0 to 9 in order. While this form is reading, this
            ' branch takes the reply and the per-register handling below is not reached.
            If index >= 100 And index <= 109 Then EditConfig.txtBoxes(index - 100).Text = Reply
            'VTL Form
        ElseIf VTL_Form.EELoadActive Then
            'In case we are reading a config to load for VTL calibration 
            Dim myIndex As Integer = CInt(myCommandInfo.Arguments(0))
            If myIndex >= 40 And myIndex <= 58 Then
                ' Even registers 58 down to 40 fill slots 0 to 9, so 58 goes to slot 0 and 40 to
                ' slot 9. Every register in the range steps the progress bar.
                index = CInt((58 - myIndex) / 2)
                If index >= 0 Then
                    notUsed1 = (VTL_Form.txtFreqVal(index) Is Nothing)
                    If Not notUsed1 Then
                        VTL_Form.FValue(index) = Reply 'store value in string array
                        VTL_Form.txtFreqVal(index).Text = Reply 'copy value in textbox
                    End If
                End If
                VTL_Form.ProgressBar1.PerformStep()    'update progress bar
                'EE loading completed when arrive to index 40
                If myIndex = 40 Then
                    'work completed -> Update all boxes and controls
                    VTL_Form.EELoadActive = False
                    VTL_Form.ProgressBar1.Visible = False
                End If
            End If
        Else
            If EE_Access.EE_Access_Active Then EE_Access.lblMR_Reply.Text = Reply

            'Case to read single parameter
            notUsed1 = (CopyFilePanel.panelInstance Is Nothing)      'CSV Report panel is closed?
            notUsed2 = (GasTablePanel.panelInstance Is Nothing)
            findDirPanelClosed = (FindDirectoriesPanel.panelInstance Is Nothing)

            ChoosenArg = myCommandInfo.Arguments(0)
            Select Case ChoosenArg
                Case "1"
                    'MR1 Case
                    'Save Serial Number in Global variable & AllDevice, checking fields
                    '-------------------------------------------------------------------
                    If Len(Reply) > 5 Then
                        'Data OK
                        'Update Properties Panel, if the current device is the selected one
                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then MainForm.ToolStripStatusLabel6.Text = "S/N: " + Reply
                        'Save into PI Array
                        allGiDevices(MainForm.CurDevInd).SerialNumber = Reply
                        'NOTE: Save the info if CSV Report form is already opened
                        If Not notUsed1 Then CopyFilePanel.GetInstance().lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(0).Text = Reply
                        MessageComplete = True
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If

                    'CF2 Case
                Case "2"
                    If Len(Reply) > 4 Then
                        'Data OK
                        'Save into PI Array
                        allGiDevices(MainForm.CurDevInd).ModelNumber = Reply
                        'NOTE: Save the info if CSV Report form is already opened
                        If Not notUsed1 Then CopyFilePanel.GetInstance().lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(1).Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                        MessageComplete = True
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'MR8 Case
                    'ReadInterval to differentiate a change after a START command
                    '-------------------------------------------------------------
                Case "8"
                    ' The MR8 reply is taken as the point where the 200 ms queue interval goes
                    ' back to 100 ms. Any other interval is left as it is.
                    If MainForm.tmrTxQueue.Interval = 200 Then MainForm.tmrTxQueue.Interval = 100       'restore original value
                    If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(2).Text = Reply

                    'MR26 Case
                    'K-factor save just to verify setup
                    '----------------------------------
                Case "26"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).UDUnitKfactor = Reply
                        If Not findDirPanelClosed Then FindDirectoriesPanel.GetInstance.txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'MR27 Case
                    'UDUnitVartimeBase save just to verify setup
                    '-------------------------------------------
                Case "27"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = Reply
                        If Not findDirPanelClosed Then
                            Dim timeBaseName As String = "Minute"
                            tmpValue = Val(Reply)
                            ' Only 1, 60, 3600 and 86400 seconds map to a name, and any other
                            ' value leaves "Minute" shown. Val reads "60.0" as 60.
                            If tmpValue = 1 Then
                                timeBaseName = "Second"
                            ElseIf tmpValue = 60 Then
                                timeBaseName = "Minute"
                            ElseIf tmpValue = 3600 Then
                                timeBaseName = "Hour"
                            ElseIf tmpValue = 86400 Then
                                timeBaseName = "Day"
                            End If
                            FindDirectoriesPanel.GetInstance.cmbTimeBase.SelectedItem = timeBaseName
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'MR28 Case
                    'UDUnitDensity save just to verify setup
                    '---------------------------------------
                Case "28"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Reply
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "58"   'MR58 is the last parameter send by the CsvReport opened by Diagnostic button in FW version 8.02
                    If Len(Reply) > 0 Then
                        If Diagnostic.FormCompLoaded Then Diagnostic.lblDescr(9).Text = Reply
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "80"   'Total2Lock Status
                    If Len(Reply) > 0 Then
                        ' Only a value of 1 locks Total2. Any other text, including text Val reads
                        ' as 0, unlocks it.
                        If Val(Reply) = 1 Then
                            allGiDevices(MainForm.CurDevInd).Total2Locked = True
                        Else
                            allGiDevices(MainForm.CurDevInd).Total2Locked = False
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "100"
                    'Save GTName in PI Array, checking fields
                    '----------------------------------------
                    If Len(Reply) > 0 Then
                        'Data OK
                        'Save GTName into PI Array
                        allPiDevices(MainForm.CurDevInd).CurrentGasTableName = Reply
                        'NOTE: Save the info if CSV Report form is already opened
                        If Not notUsed1 Then CopyFilePanel.GetInstance().lblFlowingFluid.Text = "G:" +
                                                                       Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") + " " +
                                                                       allPiDevices(MainForm.CurDevInd).CurrentGasTableName
                        'NOTE: Save the info if gas Table Panel form is already opened
                        If Not notUsed2 Then GasTablePanel.GetInstance.lbGasTableName.Text = allPiDevices(MainForm.CurDevInd).CurrentGasTableName
                        'Save for EE Access Config Report
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(7).Text = Reply
                        'Update Properties Panel, if the currect device is the selected one
                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                            ' This uses the same plus-one display as the CSV panel, so both show
                            ' the same table number.
                            MainForm.ToolStripStatusLabel10.Text = "Gas Table: " + Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") + " " + Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'Save Gas Density at STD conditions in PI Array, checking fields
                    '---------------------------------------------------------------
                Case "104"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).FD_at_STD = Reply
                        If Not notUsed2 Then GasTablePanel.GetInstance.lbGasStdDensity.Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
                    Else
                        Console.WriteLine("Gas Density Data not valid: " + Reply)
                    End If
                    'Save Calibration Gas Name in PI Array, checking fields
                    '------------------------------------------------------
                Case "105"
                    'save data, checking fields
                    '--------------------------
                    If Len(Reply) > 0 Then
                        'Data Seems to be OK 
                        'Save Calibration Gas into PI Array
                        allGiDevices(MainForm.CurDevInd).CalibrationGas = Reply
                        'NOTE: Save the info if gastable Panel form is already opened
                        If Not notUsed2 Then GasTablePanel.GetInstance.lbCalibrationGas.Text = allGiDevices(MainForm.CurDevInd).CalibrationGas
                        'Save for EE Access Config Report
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(9).Text = Reply
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'MR108 Case
                    'Show CalDate, checking fields
                    '-----------------------------------------
                Case "108"
                    If Len(Reply) > 0 Then
                        'NOTE: Save the info if Gas Table form is opened
                        If Not notUsed2 Then GasTablePanel.GetInstance.lblDateCalibrated.Text = Reply
                        'Save for EE Access Config Report
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(11).Text = Reply
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'MR109 Case
                    'Show CalDueDate, checking fields
                    '--------------------------------------------
                Case "109"
                    If Len(Reply) > 0 Then
                        'NOTE: Save the info if Gas Table form is opened
                        If Not notUsed2 Then GasTablePanel.GetInstance.lbDateCalibrationDue.Text = Reply
                        'Save for EE Access Config Report
                        If EditConfig.ReadyToReadEE Then EditConfig.txtBoxes(12).Text = Reply
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "110"
                    If Len(Reply) > 0 Then
                        'NOTE: Save the info if Autotune Form is opened
                        If MainForm.PID_TuneActive Then
                            PID_Form.txtPID_P.Text = Reply
                            PID_Form.strPID_Phold = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "111"
                    If Len(Reply) > 0 Then
                        'NOTE: Save the info if Autotune Form is opened
                        If MainForm.PID_TuneActive Then
                            PID_Form.txtPID_I.Text = Reply
                            PID_Form.strPID_Ihold = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                Case "112"
                    If Len(Reply) > 0 Then
                        'NOTE: Save the info if Autotune Form is opened
                        If MainForm.PID_TuneActive Then
                            PID_Form.txtPID_D.Text = Reply
                            PID_Form.strPID_Dhold = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " + Reply)
                    End If
                    'Case 29, that was misleading, now this address is not used anymore
                Case "29"

                    '***   End Of Case Selection
            End Select
        End If
        Return MessageComplete
    End Function


    Friend Function Process_FC_Message(Reply As String) As Boolean
        Dim ArgCounter, TotalArg, NumOfParameters As Integer
        Dim Cmd, fcValue As String
        Dim colonIndex As Integer
        Dim findDirPanelClosed As Boolean
        Dim delimiter As String
        Dim MessageComplete As Boolean = False

        delimiter = ":"
        TotalArg = 1
        NumOfParameters = TotalArg

        'Check the validity of the response
        '----------------------------------
        findDirPanelClosed = (FindDirectoriesPanel.panelInstance Is Nothing)      'FindDirectories panel is closed?
        ' InStr gives the 1-based position of the first ':', so "FC:STD" gives 3, a command of
        ' "FC" and a value of "STD". Any later colons stay in the value.
        colonIndex = InStr(Reply, delimiter)
        If colonIndex > 0 Then
            'get the command name
            Cmd = Left(Reply, colonIndex - 1)
            ' A reply that starts with ':' gives an empty command name and is rejected here.
            If Cmd = "FC" Then
                'Extract data fields from message received
                fcValue = Mid(Reply, colonIndex + 1)
                If Len(fcValue) > 0 Then
                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = fcValue
                    MainForm.ToolStripStatusLabel14.Text = "FC: " + fcValue
                    ArgCounter = ArgCounter + 1

                    'NOTE: Save the info if FindDirectories panel is already opened
                    If Not findDirPanelClosed Then FindDirectoriesPanel.panelInstance.cmbKFMode.SelectedItem = allGiDevices(MainForm.CurDevInd).FlowUnitsConditions
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return MessageComplete
                End If
            Else
                Console.WriteLine("Command is not: FC")
                Return MessageComplete
            End If
        Else
            'case without delimeter ":"
            Console.WriteLine("Delimiter ':' is missing")
            Return MessageComplete
        End If

        ' The reply is complete only when its single field was stored, so ArgCounter 1 equals
        ' NumOfParameters 1.
        If ArgCounter = NumOfParameters Then MessageComplete = True

        Return MessageComplete
    End Function

End Class
