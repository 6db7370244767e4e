' Handles device replies to three commands: U (flow units), A (flow alarm) and Z (auto-zero). Each
' handler writes the parsed values into the current device's record, picked by MainForm.CurDevInd
' in allGiDevices or allPiDevices. Some changes are also saved into My.Settings.AppdbData, and any
' panels or forms that are open are refreshed. Process_U_Message checks the reply's own first
' letter. The A and Z handlers instead take the sub-command from myCommandInfo.Arguments(0) and
' NumOfArg, so myCommandInfo must still describe the sent command when its reply arrives. Each
' rejected reply is logged to the console and returns False.
#Region " ComPorts Class "

Partial Class ComPorts

#Region " Class Variables"
#End Region

#Region " Class Methods "

#Region " Process Received Message "
    ''' <summary>
    ''' Returns True for any reply that starts with "U" and has at least one more character. A "UD"
    ''' reply with no comma is logged but still accepted.
    ''' </summary>
    Friend Function Process_U_Message(ByVal Reply As String) As Boolean
        Dim Vtext As String
        Dim i, j As Integer
        Dim Result As Boolean = False
        Dim Delimiter As String = ","
        Dim fndpnl, t1pnl, flwal, fucpnl As Boolean

        Dim command As String
        Dim Expected_U_Count As Integer = 1

        ' Each flag is True when that panel's shared instance is Nothing, so each "If Not flag"
        ' below touches a panel only while it exists. The flags are read once here, before any
        ' update.
        fndpnl = (FindDirectoriesPanel.panelInstance Is Nothing)
        t1pnl = (Total1Panel.panelInstance Is Nothing)
        flwal = (FlowAlarmPanel.panelInstance Is Nothing)
        fucpnl = (FUC_Panel.panelInstance Is Nothing)

        command = Left(Reply, 1)
        j = 0
        If command = "U" Then 'flow rate units reply
            ' Vtext is the reply without its leading "U", and it becomes the units text. For
            ' example, "UGPM" gives "GPM".
            Vtext = Mid(Reply, 2)
            If Len(Vtext) > 0 Then
                If Len(Vtext) > 1 Then
                    command = Left(Vtext, 2)
                    ' The UD test runs on Vtext, which has already lost one "U", so the reply must
                    ' begin "UUD". For "UUD,2.5,M", Vtext is "UD,2.5,M".
                    If command = "UD" Then
                        ' Mid from position 4 skips "UD" and the separator after it. In the
                        ' example this leaves "2.5,M", and Vtext is reduced to "UD" so that only
                        ' that tag is stored as the units.
                        command = Mid(Vtext, 4)
                        Vtext = "UD"
                        ' The comma splits the K-factor from the time base. In the example j is 4,
                        ' so the K-factor is "2.5" and the time base is "M".
                        j = InStr(command, Delimiter)
                        If j > 0 Then
                            allGiDevices(My.Forms.MainForm.CurDevInd).UDUnitKfactor = Microsoft.VisualBasic.Left(command, j - 1)
                            command = Mid(command, j + 1)
                            allGiDevices(My.Forms.MainForm.CurDevInd).UDUnitTimeBase = command
                        Else
                            Console.WriteLine("Coma Delimiter is missing for UD command")

                        End If
                    End If
                End If
                ' This runs for both plain and UD replies. The settings record on the next line is
                ' rebuilt after this value is stored and before TotalizerUnits is recomputed.
                allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits = Vtext
                ' The status bar shows units only when the device being processed is the one
                ' CurDevIndexTmp marks.
                If My.Forms.MainForm.CurDevIndexTmp = My.Forms.MainForm.CurDevInd Then
                    My.Forms.MainForm.ToolStripStatusLabel13.Text = "EU: " & Vtext
                End If

                '-- updating UnitsData string for BusSettings Dialog box --
                My.Settings.AppdbData(My.Forms.MainForm.CurDevInd) = My.Forms.BusSettingsDialog.GetStringRecord(My.Forms.MainForm.CurDevInd)
                ' The totalizer units are derived from the new flow units through the shared
                ' GetVolumeBasedEU, so this works even when Total1Panel is not open.
                allGiDevices(My.Forms.MainForm.CurDevInd).TotalizerUnits = Total1Panel.GetVolumeBasedEU(allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits)
                If Not t1pnl Then
                    Total1Panel.GetInstance.lblHFU.Text = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                    ' lblTVEU copies lblVolBasedU, so it must be set after it.
                    Total1Panel.GetInstance.lblVolBasedU.Text = Total1Panel.GetVolumeBasedEU(allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits)
                    Total1Panel.GetInstance.lblTVEU.Text = Total1Panel.GetInstance.lblVolBasedU.Text
                End If
                If Not flwal Then
                    FlowAlarmPanel.GetInstance.lblHFU.Text = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                    ' The low-flow label mirrors the high-flow label just set. Both show the flow
                    ' units here, while the A,H and A,L handlers set them to "%FS".
                    FlowAlarmPanel.GetInstance.lblLFU.Text = FlowAlarmPanel.GetInstance.lblHFU.Text
                End If
                If Not fucpnl Then
                    FUC_Panel.GetInstance.Label2.Text = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                    FUC_Panel.GetInstance.Label3.Text = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                End If
                ' i starts at zero, so this single increment is what makes i equal
                ' Expected_U_Count.
                i = i + 1
                ' Records that the reply was validated as a U reply in the shared command info.
                myCommandInfo.ValidationField = "U"
                If My.Forms.DL_FromEE.DL_Active Then
                    My.Forms.DL_FromEE.lblEU.Text = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                End If
                If Not fndpnl Then
                    ' Setting SelectedItem selects the matching entry of the combo box.
                    FindDirectoriesPanel.panelInstance.cmbVolUnits.SelectedItem = allGiDevices(My.Forms.MainForm.CurDevInd).VolFlowUnits
                End If
            Else
                ' A bare "U" has no units text, so nothing is changed.
                Console.WriteLine("Arguments are missing for 'U' command")
                Return Result
            End If
        Else
            Console.WriteLine("Command is not: U")
            Return Result
        End If
        ' Reached only after a reply with units text, so i is 1 and the result is True.
        If i = Expected_U_Count Then
            Result = True
        End If
        Return Result

    End Function
#End Region 'for 'U'
#Region " Process Message 'A'"
    '
    '    A command
    ' 1) syntax: A <sub-command> - sets flow alarm/error modes
    '            example: 'a,d', 'A,D', 'a,h', 'A,H'
    '            Form    Action    Reply
    '            A,D      Manual   "AD" (alarm disable)
    '            A,H      Manual   "AH<value>" - <value> - alarm limit
    '    A command 'S' actually returns status: 'S', 'D', 'L', 'H'.
    '        x              -  any of four possible replies for the 'A,S' command

    Friend Function Process_A_Message(ByVal Reply As String) As Boolean
        ' The sub-command comes from myCommandInfo and not from the reply. A sub-command other
        ' than D, H, L or S, or a D or S with the wrong argument count, matches no branch and
        ' changes nothing.
        Dim Vtext As String
        Dim Result As Boolean = False
        Dim replyPrefix As String
        Dim flwalm As Boolean = False

        ' True when the flow alarm panel is not open. The panel is then skipped, but the device
        ' record is still updated.
        flwalm = (FlowAlarmPanel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)
            Case "d", "D"
                ' If D was sent with a count other than one argument, this branch does nothing and
                ' logs nothing.
                If myCommandInfo.NumOfArg = 1 Then
                    ' A D command expects exactly "AD" back. It disables the alarm and saves the
                    ' record before any panel update.
                    If Reply = "AD" Then
                        allGiDevices(My.Forms.MainForm.CurDevInd).FlowAlarmMode = "D"
                        My.Settings.AppdbData(My.Forms.MainForm.CurDevInd) = My.Forms.BusSettingsDialog.GetStringRecord(My.Forms.MainForm.CurDevInd)
                        If Not flwalm Then
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                            FlowAlarmPanel.GetInstance.RadioButton1.Checked = False
                        End If
                    Else
                        Console.WriteLine("Argument#1 is missing for A,D command")
                        Return Result
                    End If
                End If
            Case "h", "H"
                ' H and L are sent with two arguments, the second being the limit, and the device
                ' echoes the stored limit after a two-letter prefix.
                If myCommandInfo.NumOfArg = 2 Then
                    replyPrefix = Microsoft.VisualBasic.Left(Reply, 2)
                    If replyPrefix = "AH" Then 'show existing High flow Alarm Value
                        Vtext = Microsoft.VisualBasic.Mid(Reply, 3)
                        ' Val reads the leading number and ignores the rest. For example, "AH85.5"
                        ' gives 85.5, and a non-numeric tail gives 0.
                        allGiDevices(My.Forms.MainForm.CurDevInd).HighFlowAlarmLimit = Val(Vtext)
                        ' Reporting a limit also marks the alarm mode as enabled ("E"), and this
                        ' is saved with the record.
                        allGiDevices(My.Forms.MainForm.CurDevInd).FlowAlarmMode = "E"
                        My.Settings.AppdbData(My.Forms.MainForm.CurDevInd) = My.Forms.BusSettingsDialog.GetStringRecord(My.Forms.MainForm.CurDevInd)
                        If Not flwalm Then
                            FlowAlarmPanel.GetInstance.RadioButton1.Checked = True
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "E"
                            FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = allGiDevices(My.Forms.MainForm.CurDevInd).HighFlowAlarmLimit
                            ' Once a limit is shown, both units labels are set to "%FS", replacing
                            ' any flow units that the U handler placed there.
                            FlowAlarmPanel.GetInstance.lblHFU.Text = "%FS"
                            FlowAlarmPanel.GetInstance.lblLFU.Text = "%FS"
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                        End If
                    Else
                        Console.WriteLine("Command is not: A,H")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return Result
                End If
            Case "l", "L"
                ' Same path as H, but it stores the low limit and fills the low-limit text box.
                If myCommandInfo.NumOfArg = 2 Then
                    replyPrefix = Microsoft.VisualBasic.Left(Reply, 2)
                    If replyPrefix = "AL" Then 'show existing Low flow Alarm Value
                        Vtext = Microsoft.VisualBasic.Mid(Reply, 3)
                        allGiDevices(My.Forms.MainForm.CurDevInd).LowFlowAlarmLimit = Val(Vtext)
                        allGiDevices(My.Forms.MainForm.CurDevInd).FlowAlarmMode = "E"
                        My.Settings.AppdbData(My.Forms.MainForm.CurDevInd) = My.Forms.BusSettingsDialog.GetStringRecord(My.Forms.MainForm.CurDevInd)
                        If Not flwalm Then
                            FlowAlarmPanel.GetInstance.RadioButton1.Checked = True
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "E"
                            FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = allGiDevices(My.Forms.MainForm.CurDevInd).LowFlowAlarmLimit
                            FlowAlarmPanel.GetInstance.lblHFU.Text = "%FS"
                            FlowAlarmPanel.GetInstance.lblLFU.Text = "%FS"
                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                        End If
                    Else
                        Console.WriteLine("Command is not: A,L")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return Result
                End If
            Case "s", "S"
                ' The S status reply is a single character. Any longer reply is rejected.
                If myCommandInfo.NumOfArg = 1 Then
                    If Len(Reply) = 1 Then
                        ' The reading goes into allPiDevices, while the alarm mode checked below
                        ' is read from allGiDevices.
                        allPiDevices(My.Forms.MainForm.CurDevInd).FlowAlarmReading = Reply
                        If Not flwalm Then
                            ' If the stored mode is disabled, the panel shows "D" whatever the
                            ' device reported. Otherwise it shows the reported character.
                            If allGiDevices(My.Forms.MainForm.CurDevInd).FlowAlarmMode = "D" Then
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                            Else
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = Reply
                                ' "N" is shown on the normal WhiteSmoke background, and any other
                                ' status is highlighted yellow.
                                If Reply <> "N" Then
                                    FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.Yellow
                                Else
                                    FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                End If
                            End If
                        End If
                    Else
                        Console.WriteLine("Command is not: A,S")
                        Return Result
                    End If

                End If
        End Select
        Return Result

    End Function
#End Region ' for A command
#Region " Process Message 'Z'"
    '
    '    Z command
    ' 1) syntax: Z <sub-command> - sets flow alarm/error modes
    '            example: 'Z,E', 'Z,D', 'Z,W', 'z,s', 'z,v'
    '            Form       Action    Reply
    '            Z,E        "ZE"
    '            Z,D        "ZD"
    '            Z,W        ""   - initiated auto-zero action
    '
    '    Z,S command actually returns status: 'ZE', 'ZD',
    '           ZNI:dddd  - "ZNI" - auto zero is in progress, dddd - current D/A zero value
    '           ZNc:dddd  - "ZNc" - "c" alphabetic code for completed action,
    '                              "ZNc" code is zero if the zero operation was successfully compeleted

    Friend Function Process_Z_Message(ByVal Reply As String) As Boolean
        Dim Vtext As String
        Dim j As Integer
        Dim Result As Boolean = False
        Dim Delimiter As String = ","
        Dim Param2 As String
        Dim replyPrefix As String
        Dim zeroPercent As Double
        ' Z_ArgPtr starts at zero and is set to 1 only inside a branch whose argument count is
        ' right. An unknown sub-command therefore ends with False.
        Dim Expected_Z_Count As Integer = 1
        Dim Z_ArgPtr As Integer

        Select Case myCommandInfo.Arguments(0)
            Case "e", "E" 'enable Auto-Zero
                If myCommandInfo.NumOfArg = 1 Then
                    ' Z_ArgPtr is set before the reply is checked. Each mismatch after this
                    ' returns early, so reaching the end with 1 means the reply was accepted.
                    Z_ArgPtr = 1
                    If Reply = "ZE" Then
                        allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "E"
                    Else
                        Console.WriteLine("Not a Z,E command")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,E command")
                    Return Result
                End If
            Case "d", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    Z_ArgPtr = 1
                    If Reply = "ZD" Then
                        allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "D"
                    Else
                        Console.WriteLine("Not a Z,D command")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,D command")
                    Return Result
                End If
            Case "n", "N"
                If myCommandInfo.NumOfArg = 1 Then
                    Z_ArgPtr = 1
                    If Reply = "ZN" Then
                        allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "N"
                    Else
                        Console.WriteLine("Not a Z,N command")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,N command")
                    Return Result
                End If
            Case "w", "W"
                If myCommandInfo.NumOfArg = 1 Then
                    Z_ArgPtr = 1
                    ' A "ZW" reply changes no state. It only lets the method return True.
                    If Reply = "ZW" Then
                    Else
                        Console.WriteLine("Not a Z,W command")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,W command")
                    Return Result
                End If
            Case "s", "S"
                If myCommandInfo.NumOfArg = 1 Then
                    Z_ArgPtr = 1
                    ' A ZE or ZD status sets the radio buttons and group boxes on EL_FromEE even
                    ' when that form is not shown. Reading a My.Forms member creates its default
                    ' instance if none exists.
                    If Reply = "ZE" Then
                        allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "E"
                        If My.Forms.Diagnostic.FormCompLoaded Then
                            My.Forms.Diagnostic.lblDescr(3).Text = Reply
                        End If
                        ' For enabled auto-zero, RadioButton3 is checked and group boxes 1 and 3
                        ' are disabled. The ZD branch below does the opposite.
                        My.Forms.EL_FromEE.RadioButton4.Checked = False
                        My.Forms.EL_FromEE.RadioButton3.Checked = True
                        My.Forms.EL_FromEE.GroupBox1.Enabled = False
                        My.Forms.EL_FromEE.GroupBox3.Enabled = False
                        ' A final E or D status while a zero-now run is active ends that run. It
                        ' stops Timer1, clears DoZeroNow_Active, hides the progress display and
                        ' re-enables the buttons. The ZD branch repeats these steps.
                        If My.Forms.EL_FromEE.DoZeroNow_Active Then
                            My.Forms.EL_FromEE.Button5.Enabled = True
                            My.Forms.EL_FromEE.Timer1.Stop()
                            My.Forms.EL_FromEE.Timer1.Enabled = False
                            My.Forms.EL_FromEE.DoZeroNow_Active = False
                            My.Forms.EL_FromEE.Label5.Visible = False
                            My.Forms.EL_FromEE.GroupBox2.Enabled = True
                            My.Forms.EL_FromEE.Button2.Enabled = True
                            My.Forms.EL_FromEE.ProgressBar1.Visible = False
                            My.Forms.EL_FromEE.Label3.Visible = False
                        End If
                    ElseIf Reply = "ZD" Then
                        ' Mirrors the ZE branch with the radio buttons and group enables reversed.
                        allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "D"
                        If My.Forms.Diagnostic.FormCompLoaded Then
                            My.Forms.Diagnostic.lblDescr(3).Text = Reply
                        End If
                        My.Forms.EL_FromEE.RadioButton3.Checked = False
                        My.Forms.EL_FromEE.RadioButton4.Checked = True
                        My.Forms.EL_FromEE.GroupBox1.Enabled = True
                        My.Forms.EL_FromEE.GroupBox3.Enabled = True
                        If My.Forms.EL_FromEE.DoZeroNow_Active Then
                            My.Forms.EL_FromEE.Button5.Enabled = True
                            My.Forms.EL_FromEE.Timer1.Stop()
                            My.Forms.EL_FromEE.Timer1.Enabled = False
                            My.Forms.EL_FromEE.DoZeroNow_Active = False
                            My.Forms.EL_FromEE.Label5.Visible = False
                            My.Forms.EL_FromEE.GroupBox2.Enabled = True
                            My.Forms.EL_FromEE.Button2.Enabled = True
                            My.Forms.EL_FromEE.ProgressBar1.Visible = False
                            My.Forms.EL_FromEE.Label3.Visible = False
                        End If
                    Else
                        ' Any reply other than ZE or ZD is split at its comma. Without one, the
                        ' whole reply is taken as the prefix and the value is empty.
                        j = InStr(Reply, Delimiter)
                        If j = 0 Then j = Len(Reply) + 1
                        replyPrefix = Microsoft.VisualBasic.Left(Reply, j - 1)
                        If My.Forms.Diagnostic.FormCompLoaded Then
                            My.Forms.Diagnostic.lblDescr(3).Text = Reply
                        End If
                        ' Only the in-progress prefix "ZNI" is accepted here. Any other prefix,
                        ' including other "ZN" codes, is logged as not Z,S and returns False.
                        If replyPrefix = "ZNI" Then 'Auto-Zero is in-progress
                            allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "N"
                            If My.Forms.EL_FromEE.DoZeroNow_Active Then
                                My.Forms.EL_FromEE.Label5.Visible = True
                            End If

                            ' With no comma, j was set one past the end, so Vtext is empty and the
                            ' missing-value branch is taken.
                            Vtext = Microsoft.VisualBasic.Mid(Reply, j + 1)
                            If Len(Vtext) > 0 Then
                                ' The raw count is stored as text even when no zero-now run is
                                ' active. The display below is updated only during such a run.
                                allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroNowStatus = Vtext
                                If My.Forms.EL_FromEE.DoZeroNow_Active Then
                                    My.Forms.EL_FromEE.lblDacZeroCounts.Text = Vtext
                                    My.Forms.EL_FromEE.lblDacZeroCounts.BackColor = Color.Beige
                                    ' The count goes straight into the progress bar. A non-numeric
                                    ' count, or one outside the bar's Minimum to Maximum, raises
                                    ' an exception here.
                                    My.Forms.EL_FromEE.ProgressBar1.Value = Vtext

                                    ' The percentage grows as the count moves toward 2048, on
                                    ' either side of it. For example, 1024 gives 1024/20.48 =
                                    ' 50.0, 3071 gives (4095-3071)/20.48 = 50.0, and exactly 2048
                                    ' gives 100.
                                    If CInt(Vtext) > 2048 Then
                                        zeroPercent = ((4095 - CInt(Vtext)) / 20.48)
                                    ElseIf CInt(Vtext) < 2048 Then
                                        zeroPercent = (CInt(Vtext) / 20.48)
                                    Else
                                        zeroPercent = 100
                                    End If
                                    ' With "##0.0#", 50 is shown as "50.0 %" and 12.345 as "12.35
                                    ' %".
                                    My.Forms.EL_FromEE.Label3.Text = Format(zeroPercent, "##0.0#") & " %"

                                End If
                            Else
                                Console.WriteLine("Zero value Argument is missing for Z,S command")
                                Return Result
                            End If
                        Else
                            ' Reached for any comma-split prefix other than ZNI. The Diagnostic
                            ' label above has already shown the raw reply.
                            Console.WriteLine("Command is not: Z,S")
                            Return Result
                        End If
                    End If
                    ' This runs after every accepted Z,S reply. The check box is ticked only for a
                    ' disabled ("D") status, and AZ_Hold copies the status. The check box sends z,d or
                    ' z,e when it changes, so it is set only while the Diagnostic form is loaded.
                    If My.Forms.Diagnostic.FormCompLoaded Then
                        If allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus = "D" Then

                            My.Forms.Diagnostic.CheckBox1.Checked = True
                        Else
                            My.Forms.Diagnostic.CheckBox1.Checked = False
                        End If
                    End If
                    ' This runs whether or not the Diagnostic form is loaded, so AZ_Hold always
                    ' matches the status just stored.
                    My.Forms.Diagnostic.AZ_Hold = allPiDevices(My.Forms.MainForm.CurDevInd).AutoZeroStatus
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,S command")
                    Return Result
                End If
            Case "v", "V"
                If myCommandInfo.NumOfArg = 1 Then
                    Z_ArgPtr = 1
                    ' A V reply must have the form "ZV,<value>". For example, "ZV,512" gives j =
                    ' 3, the prefix "ZV" and the value "512".
                    j = InStr(Reply, Delimiter)
                    If j > 0 Then
                        replyPrefix = Microsoft.VisualBasic.Left(Reply, j - 1)
                        If replyPrefix = "ZV" Then
                            Param2 = Microsoft.VisualBasic.Mid(Reply, j + 1)
                            If Len(Param2) > 0 Then
                                ' The value is stored as received. CInt then throws for a
                                ' non-numeric value, and setting the NumericUpDown throws if the
                                ' number lies outside its Minimum to Maximum.
                                allPiDevices(My.Forms.MainForm.CurDevInd).ZeroValue = Param2
                                My.Forms.EL_FromEE.NumericUpDown1.Value = CInt(Param2)
                            Else
                                Console.WriteLine("Second argument is missing for Z,V command")
                                Return Result
                            End If
                        Else
                            Console.WriteLine("Not a Z,V command")
                            Return Result
                        End If
                    Else
                        Console.WriteLine("Delimiter is missing for Z,V command")
                        Return Result
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,V command")
                    Return Result
                End If
        End Select
        ' Only branches that passed their argument check and accepted the reply get here with
        ' Z_ArgPtr = 1, which is the single expected match.
        If Z_ArgPtr = Expected_Z_Count Then Result = True
        Return Result

    End Function
#End Region ' for Z command

#End Region 'other routines
End Class

#End Region
