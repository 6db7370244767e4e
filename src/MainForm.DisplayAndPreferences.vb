Imports System.IO.Ports

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bound 64 gives 65 slots (0 to 64), shared by every instance of the form.
    ''' </summary>
    Friend Shared myDeviceAddresses(64) As String
    Friend Shared AllPIDevIndexes(64) As Integer

#Region " Miscellaneous Methods"

#Region " Update UI Elements Called Through a Marshaling Delegate "

    ''' <summary>
    ''' A thread-safe way to access GUI elements from other threads.
    ''' </summary>
    ''' 
    ''' <param name="action">
    ''' the action to be carried out.
    ''' </param>
    ''' 
    ''' <param name="formText">the text to be displayed.</param>
    ''' 
    ''' <param name="textColor">
    ''' the color of the text to be displayed.
    ''' </param>
    ''' 
    Private Sub AccessForm(ByVal action As String, _
                           ByVal formText As String, _
                           ByVal textColor As Color)

        ' Action strings must match the callers' text exactly, spelling included; an unmatched
        ' action falls to Case Else and is silently ignored.
        Select Case action

            Case "AppendToReceiveCommandBufer"
                ' AccessForm runs on the UI thread through AccessFormMarshal, so MakeData also
                ' runs there and blocks the caller for as long as it takes.
                IncomingBuffer = formText
                MakeData(IncomingBuffer)

            Case "DisplayTransmitedDataInTr"

                ' The receive timeout is started when a transmission is displayed, so it is timed
                ' from the send.
                tmrRxTimeOut.Start()
                lblTr.ForeColor = textColor
                lblTr.Text = formText    ' updates the status label

            Case "AppendToMonitorTextBox"

                ' Text that arrives while the monitor is hidden is dropped, not held for later.
                If rtbMonitor.Visible Then
                    ' Received text is drawn in colorReceive, then the selection colour goes back
                    ' to colorTransmit so that later appended text defaults to the transmit
                    ' colour; keep this order.
                    rtbMonitor.SelectionColor = colorReceive
                    rtbMonitor.AppendText(formText.Replace(vbCr, vbLf))
                    rtbMonitor.SelectionColor = colorTransmit
                    rtbMonitor.ScrollToCaret()
                    ' maximumTextBoxLength is 10000 characters, set in InitializeDisplayElements.
                    If Me.rtbMonitor.TextLength > maximumTextBoxLength Then TrimTextBoxContents()
                End If

            Case "DisplayStatus"
                DisplayStatus(formText, textColor)

            Case "DisplayCurrentSettings"
                DisplayCurrentSettings()

            Case Else
                'reserved for future use

        End Select

    End Sub

    ''' <summary>
    ''' A thread-safe way to access GUI elements from other threads.
    ''' </summary>
    ''' 
    ''' <param name="action">the action to be carried out.</param>
    ''' <param name="formText">the text to be displayed.</param>
    ''' <param name="textColor">
    ''' the color of the text to be displayed.
    ''' </param>
    ''' 
    Private Sub AccessFormMarshal(ByVal action As String, _
                                  ByVal formText As String, _
                                  ByVal textColor As Color)

        ' This delegate enables asynchronous calls for setting
        ' the text property on a TextBox control.
        Me.AccessFormMarshalDelegate1 = New AccessFormMarshalDelegate(AddressOf AccessForm)

        ' The paramArray() array holds the parameter passed to the AccessForm method.
        ' When calling Invoke, the system creates a thread on the AccessForm method

        Dim [paramArray]() As Object = {action, formText, textColor}

        ' If the GUI control's underlying(?) window handle (HWND) exists, the thread calls the 
        ' AccessFormMarshalDelegate method to create the Sub AccessForm method on the Main thread; 
        ' otherwise, AccessForm runs on the calling thread itself.

        Me.Invoke(Me.AccessFormMarshalDelegate1, [paramArray])

    End Sub

#End Region

    ''' <summary>
    ''' Displays the current port and control settings.
    ''' </summary>
    Private Sub DisplayCurrentSettings()

        ' Stays empty when no port is selected, so the status line then shows no OPEN or CLOSED.
        Dim tempStr As String = ""

        If ComPorts.comPortExists Then

            If Not (UserPort1.SelectedPort Is Nothing) Then
                If UserPort1.SelectedPort.IsOpen Then
                    tempStr = "OPEN"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort
                Else
                    tempStr = "CLOSED"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
                End If
            End If

            ' The & operator turns an unselected item into an empty string, but
            ' cmbHandshaking.SelectedItem.ToString needs a selected item. The result reads like
            ' "RS-232   <port>   9600   N 8 1   Handshake: None   OPEN".
            UpdateStatusLabel(MyPortSettingsDialog.cmbInterfaceType.SelectedItem _
                            & "   " & MyPortSettingsDialog.cmbPort.SelectedItem _
                            & "   " & MyPortSettingsDialog.cmbBitRate.SelectedItem _
                            & "   N 8 1   Handshake" & ": " & MyPortSettingsDialog.cmbHandshaking.SelectedItem.ToString _
                            & "   " & tempStr)

        Else
            DisplayStatus(ComPorts.noComPortsMessage, System.Drawing.Color.Red)

            ' update the status label
            UpdateStatusLabel("")

        End If

    End Sub

    ''' <summary>
    ''' Displays an exception in rtbStatus. This and the inherited methods
    ''' all access the form directly because otherwise the disaply tends to lag a
    ''' step or two behind other events.
    ''' </summary>
    ''' 
    ''' <param name="moduleName">
    ''' Optional name of the module in which the exception occurred.
    ''' </param>
    ''' 
    ''' <param name="ex">An exception whose details will be displayed.</param>
    ''' 
    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)

        ' TargetSite is read without a check, so pass an exception that has been thrown.
        Dim errorMessage As String = "Exception: " & ex.Message & _
            " Module: " & moduleName & ". Method: " & ex.TargetSite.Name

        ' display the message
        DisplayStatus(errorMessage, System.Drawing.Color.Red)

    End Sub

    ''' <summary>
    ''' Displays a status message in rtbStatus.
    ''' </summary>
    ''' 
    ''' <param name="status">the message to be displayed.</param>
    ''' 
    ''' <param name="textColor">
    ''' the color of the text to be displayed.
    ''' </param>
    ''' 
    Private Sub DisplayStatus(ByVal status As String, ByVal textColor As Color)
        ' The whole text is replaced, so only the latest message shows. This touches the control
        ' directly, so call it on the UI thread or through AccessForm.
        rtbStatus.ForeColor = textColor
        rtbStatus.Text = status
    End Sub

#Region " Ports, Devices, and Displays "

    ''' <summary>
    ''' Get saved preferences and apply them if appropriate.
    ''' </summary>
    Private Sub GetPreferences()

        UserPort1.SavedPortName = My.Settings.ComPort
        UserPort1.SavedBitRate = My.Settings.BitRate
        UserPort1.SavedHandshake = My.Settings.Handshaking
        UserPort1.SavedInterface = My.Settings.InterfaceType
        savedOpenPortOnStartup = My.Settings.OpenComPortOnStartup
        UserPort1.SavedTxRxMonitor = My.Settings.TxRxMonitor
        savedTxRxMonitor = My.Settings.TxRxMonitor
        savedErrorRep = My.Settings.ErrorRep
        savedNumOfErrors = My.Settings.NumOfErrors
        savedPVSampleInt = My.Settings.PVSampleInt
        savedLogSampleInt = My.Settings.LogSampleInt
        savedRxTimeOut = My.Settings.RxTimeOut
        savedPIlogMask = My.Settings.PIlogMask
        MyPortSettingsDialog.CheckBox1.Checked = My.Settings.PIlogHeader

        ' InterfaceType False means RS-232; True enables the bus-only menu items and the device
        ' selector. SavePreferences writes the same mapping.
        If My.Settings.InterfaceType = False Then
            RS232 = True
            SynchroniseAllToolStripMenuItem.Enabled = False
            RunPIUpdateAllToolStripMenuItem.Enabled = False
            RS485BusConfigurationToolStripMenuItem.Enabled = False
            HWRS485AddressToolStripMenuItem.Enabled = False
            GlobalCommandsToolStripMenuItem.Enabled = False
            GasMixtureToolStripMenuItem.Enabled = False
            ToolStripComboBox1.Enabled = False
        Else
            RS232 = False
            SynchroniseAllToolStripMenuItem.Enabled = True
            RunPIUpdateAllToolStripMenuItem.Enabled = True
            RS485BusConfigurationToolStripMenuItem.Enabled = True
            HWRS485AddressToolStripMenuItem.Enabled = True
            GlobalCommandsToolStripMenuItem.Enabled = True
            GasMixtureToolStripMenuItem.Enabled = True
            ToolStripComboBox1.Enabled = True
        End If

        ' Timer.Interval is in milliseconds and must be at least 1; a saved RxTimeOut of 0 or less
        ' makes this line throw.
        tmrRxTimeOut.Interval = savedRxTimeOut

    End Sub

    ''' <summary>
    ''' Establish initial values for variables and other elements.
    ''' </summary>
    Private Sub InitializeDisplayElements()

        ' The monitor is trimmed once its text grows past this many characters.
        maximumTextBoxLength = 10000

        rtbMonitor.SelectionColor = colorTransmit

        If rtbMonitor.Visible Then
            mnu_Commands_OpenTerminal.Text = "Close Terminal"
        Else
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
        End If

    End Sub

    ''' <summary>
    ''' Set the initial state of port-related controls, enable
    ''' and disable controls, look for devices, and
    ''' open or close a port.
    ''' </summary>
    Private Sub SetInitialPortParameters()

        ' Assume RS-232. Try to find a port; set default parameters.

        GetPreferences()

        ' look for a port
        If ComPorts.comPortExists Then

            ' use saved settings to select port parameters
            ' in the Port Settings dialog
            UsePreferencesToSelectParameters()

            ' save the initial control and port settings to the dialog's 
            ' tag and use them to select values of elements,
            ' especially in the port settings dialogue
            MyPortSettingsDialog.SavePortParameters()
            ' Both snapshots are taken after UsePreferencesToSelectParameters so that the dialog
            ' restores the values the preferences chose.
            MyPortSettingsDialog.SaveControlParameters()

        Else
            ' turn on looking for ports
            tmrLookForPortChanges.Start()

            ' display message
            DisplayStatus(ComPorts.noComPortsMessage, System.Drawing.Color.Red)

        End If

        ' reset the port parameters changed variable
        UserPort1.ParameterChanged = False

    End Sub

    ''' <summary>
    ''' Save preference values selected by the user.
    ''' </summary>
    Private Sub SavePreferences()

        ' save port settings if the user made changes
        If MyPortSettingsDialog.cmbPort.SelectedIndex > -1 Then

            ' save port settings
            My.Settings.ComPort = MyPortSettingsDialog.cmbPort.SelectedItem.ToString
            ' Preferences are saved only when a port is selected; otherwise none of them are
            ' written.
            My.Settings.BitRate = CInt(MyPortSettingsDialog.cmbBitRate.SelectedItem)
            ' The handshaking items must be Handshake values, or values CType can convert to
            ' Handshake.
            My.Settings.Handshaking = CType _
                                           (MyPortSettingsDialog.cmbHandshaking.SelectedItem, Handshake)

            ' Open Com Port on Startup
            My.Settings.OpenComPortOnStartup = MyPortSettingsDialog.chkOpenComPortOnStartup.Checked
            ' saves monitor on or off
            My.Settings.TxRxMonitor = MyPortSettingsDialog.chkMonitor.Checked
            'save error report setting
            My.Settings.ErrorRep = MyPortSettingsDialog.chkErrorRep.Checked
            'save number of actual communication errors
            My.Settings.NumOfErrors = MyPortSettingsDialog.numErrEventLimit.Value
            'save sampling interval
            My.Settings.PVSampleInt = CInt(Val(MyPortSettingsDialog.txtSampleInterval.Text))
            ' Val reads only the leading number: "250ms" gives 250, "abc" gives 0, and CInt rounds
            ' half to even, so "2.5" gives 2 and "3.5" gives 4.
            My.Settings.LogSampleInt = CInt(Val(MyPortSettingsDialog.txtLogSampleInterval.Text))
            ' Non-numeric text saves 0 here, and GetPreferences assigns the saved value to
            ' tmrRxTimeOut.Interval at the next start.
            My.Settings.RxTimeOut = CInt(Val(MyPortSettingsDialog.txtRxTimeOut.Text))
            My.Settings.PIlogMask = MyPortSettingsDialog.GetPIlogMask()
            My.Settings.PIlogHeader = MyPortSettingsDialog.CheckBox1.Checked
            ' Saves -1 when no device is selected.
            My.Settings.SavedDevInd = ToolStripComboBox1.SelectedIndex

            'save Interface Setting
            If MyPortSettingsDialog.cmbInterfaceType.SelectedItem.ToString = "RS-232" Then
                ' Every interface type other than "RS-232" is saved as True.
                My.Settings.InterfaceType = False
            Else
                My.Settings.InterfaceType = True
            End If

            ' save the new settings
            My.Settings.Save()

        End If

    End Sub
#End Region

#End Region

End Class
