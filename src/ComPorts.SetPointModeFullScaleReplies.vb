Imports System.IO.Ports

Partial Public Class ComPorts

    ' allGiDevices will be resized dynamically. We want to add each device as it is found
    ' Also to store info for devices that had been located previously on other ports


#Region "Process Message Responses"


    ''' <summary>
    ''' Returns True only when the reply fits the argument of the sent command. A mismatch, or an
    ''' argument other than A, D or S, gives False.
    ''' </summary>
    Friend Function Process_M_Message(ByVal Reply As String) As Boolean
        ' routine for changing reference mode
        ' command sends . returns M....change of command mode required

        ' ie (tx)08Cd,MD (rx)08CD,MD

        Dim PanelExists As Boolean = False
        ' check if FUC changes panel exists
        If FUC_Panel.panelInstance Is Nothing Then
            PanelExists = False
        Else
            PanelExists = True
        End If

        ' When more than one comm port found, these functions will be called one device only, hence the total received messages will be 1
        Dim totalReceivedMessages As Integer = 1
        Dim currentReceivedMessages As Integer

        ' With any other argument no case runs and currentReceivedMessages stays 0. Only the radio
        ' buttons below are refreshed, from the mode already stored.
        Select Case myCommandInfo.Arguments(0)
            Case "a", "A"
                currentReceivedMessages = 1

                ' Process_NA_FromDevice
                If Reply = "MA" Then
                    ' The mode is stored before the settings record is built, so the saved record
                    ' carries the new mode.
                    allGiDevices(MainForm.CurDevInd).SetRefMode = "A"
                    ' The status bar shows only the device selected there; other devices are
                    ' updated without touching it.
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel14.Text = "RM: A"
                    End If


                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)


                Else
                    Console.WriteLine("Command is not M,A")
                    Return False
                End If

            Case "d", "D"
                currentReceivedMessages = 1

                If Reply = "MD" Then

                    allGiDevices(MainForm.CurDevInd).SetRefMode = "D"
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel14.Text = "RM: D"
                    End If
                    My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)


                Else
                    Console.WriteLine("Command is not M,D")
                    Return False
                End If

            Case "s", "S"

                currentReceivedMessages = 1
                ' During an address search a reply only proves that a device answers at that
                ' address. Nothing is stored, and any reply, matching or not, still ends with
                ' True.
                If (HW_RS485Find.SearchAddress_Active = True) Then

                    If (Reply = "MD") Or (Reply = "MA") Then
                        HW_RS485Find.AddressFound = True
                        HW_RS485Find.lblReply.Text = Reply
                    End If
                Else

                    If Reply = "MD" Then
                        allGiDevices(MainForm.CurDevInd).SetRefMode = "D"

                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                            MainForm.ToolStripStatusLabel14.Text = "RM: D"
                        End If

                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                    ElseIf Reply = "MA" Then
                        allGiDevices(MainForm.CurDevInd).SetRefMode = "A"

                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                            MainForm.ToolStripStatusLabel14.Text = "RM: A"
                        End If

                        My.Settings.AppdbData(MainForm.CurDevInd) = BusSettingsDialog.GetStringRecord(MainForm.CurDevInd)

                        ' Process_NA_FromDevice
                    Else
                        Console.WriteLine("Command is not M,S")
                        Return False

                    End If

                    ' The calibration and PID dialogs keep their own copy of the mode, and only
                    ' the S case refreshes them.
                    If MainForm.AnalogCalActive = True Then
                        AnalogOutCalDialog.RefModeHold = allGiDevices(MainForm.CurDevInd).SetRefMode
                    End If

                    If MainForm.PID_TuneActive = True Then
                        PID_Form.RefModeHold = allGiDevices(MainForm.CurDevInd).SetRefMode
                    End If

                    Diagnostic.RefModeHold = allGiDevices(MainForm.CurDevInd).SetRefMode

                    ' Any stored mode other than A selects RadioButton5. The buttons send m,a or m,d
                    ' when they change, so they are set only while the Diagnostic form is loaded.
                    If Diagnostic.FormCompLoaded Then
                        If Diagnostic.RefModeHold = "A" Then
                            Diagnostic.RadioButton4.Checked = True
                            Diagnostic.RadioButton5.Checked = False
                        Else
                            Diagnostic.RadioButton4.Checked = False
                            Diagnostic.RadioButton5.Checked = True
                        End If
                    End If

                    ' Any MD or MA reply while a new-address check is pending counts as success.
                    If HW_RS485Find.NewAddressCheck_Request = True Then
                        HW_RS485Find.AddressChanged_Success = True

                        ' ver 2.5111
                        'At revision ver. 2,5111, the Status message is replaced by the Reference Mode Message, and
                        'shall not be sent by the HART military module (i.e., only {'s','S'} is supported going forward,
                        'the use of {'t','T'} will be supported as well, but a negative response will be returned 
                        '(this is to prevent the accidental deletion of HART devices). Therefore, address setting shall
                        'be done as follows:
                        'Send command, ie., {02Ct,1,3}
                        'Receive message {02CMt,1,3,ADR}
                        'When ADR is present, the HMT must be powered cycled, and upon power up, the requested address 
                        'is now active, and listed accordingly
                        'When ADR is not present and HMT DOES not require power cycle, it is assumed
                        'that this action failed due to use of illegal adress

                        ' Thus, when we have set a new address, need to write it down and prod user to power cycle.
                        ' everything else about addressing must be handled externally. 

                        HW_RS485Find.lblNotify1.ForeColor = Color.Green
                        HW_RS485Find.lblNotify1.Text = "Success: new address is " + HW_RS485Find.txtNewAddress.Text
                        HW_RS485Find.lblNotify1.Visible = True

                        ' Cleared so that later S replies are not reported as another address
                        ' change.
                        HW_RS485Find.NewAddressCheck_Request = False


                    End If


                End If

        End Select

        If Not (PanelExists = False) Then

            If allGiDevices(MainForm.CurDevInd).SetRefMode = "A" Then
                FUC_Panel.GetInstance.RadioButton1.Checked = True
                FUC_Panel.GetInstance.RadioButton2.Checked = False

            Else
                FUC_Panel.GetInstance.RadioButton2.Checked = True
                FUC_Panel.GetInstance.RadioButton1.Checked = False

            End If

        End If

        ' Update Form inputs accordingly
        If allGiDevices(MainForm.CurDevInd).SetRefMode = "A" Then
            MainForm.RadioButton1.Checked = True
            MainForm.RadioButton2.Checked = False
        Else
            MainForm.RadioButton2.Checked = True
            MainForm.RadioButton1.Checked = False
        End If


        ' Each matched case sets the count to 1, so a matched reply returns True here. Otherwise
        ' the function keeps its default of False.
        If currentReceivedMessages = totalReceivedMessages Then
            Process_M_Message = True
        End If


    End Function

    ''' <summary>
    ''' Stores the full-scale flow reply text as it is for the current device. An empty reply
    ''' returns False and leaves the stored value untouched.
    ''' </summary>
    Friend Function Process_E_Message(ByVal Reply As String) As Boolean

        Dim copyFilePanelExists As Boolean = False
        Dim gasTablePanelExists As Boolean = False
        ' When more than one comm port found, these functions will be called one device only, hence the total received messages will be 1
        Dim totalReceivedMessages As Integer = 1
        Dim currentReceivedMessages As Integer
        Process_E_Message = False


        ' check if the CopyFilePanel exists
        If CopyFilePanel.panelInstance Is Nothing Then
            copyFilePanelExists = False
        Else
            copyFilePanelExists = True
        End If

        ' Check if gas table panel exists
        If GasTablePanel.panelInstance Is Nothing Then
            gasTablePanelExists = False
        Else
            gasTablePanelExists = True
        End If

        ' On an empty reply nothing is written to the device record, the status bar or the panels.
        If Len(Reply) > 0 Then
            allGiDevices(MainForm.CurDevInd).FullScaleFlow = Reply
            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                ' For a reply of 100 the label reads "FS: 100 SLPM". The reply is not parsed, so
                ' any text is shown.
                MainForm.ToolStripStatusLabel12.Text = "FS: " + Reply + " SLPM"
            End If

            If Not (copyFilePanelExists = False) Then
                CopyFilePanel.GetInstance.lblMeterFullScale.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
            End If

            If Not (gasTablePanelExists = False) Then
                GasTablePanel.GetInstance.lbFullScaleRange.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
            End If

            ' Counts from 0 to 1, matching totalReceivedMessages, so a non-empty reply returns
            ' True.
            currentReceivedMessages += 1

        Else
            Console.WriteLine("Data Field is missing")
            Return False

        End If
        If currentReceivedMessages = totalReceivedMessages Then
            Process_E_Message = True
        End If


    End Function


#End Region
End Class
