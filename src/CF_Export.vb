''' <summary>
''' Reads a device's EEPROM into two parallel string arrays, shows it, and saves it to a
''' tab-separated .epr file. Loading the form starts Timer1, which sends one "mr,&lt;address&gt;"
''' read command per tick: addresses 0–63 first, then 100–134, for 99 reads. myIndex and myValue are
''' expected to hold the replies at positions 0–98. Timer2_Tick prints those 99 entries in two
''' labelled sections and sets EE_Loaded. Button1 saves the file only once EE_Loaded is True.
''' </summary>
Public Class CF_Export

    Public myIndex(137) As String
    Public myValue(137) As String
    Public EE_Export_Active As Boolean = False
    Public EE_Address As Integer
    Public EE_Loaded As Boolean = False
    Public intInd As Integer = 0

    Private Sub CF_Export_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        EE_Export_Active = False
    End Sub


    Private Sub CF_Export_Load(sender As Object, e As EventArgs) Handles Me.Load
        EE_Export_Active = True
        EE_Address = 0
        intInd = 0
        Timer1.Enabled = False
        Timer2.Enabled = False
        TextBox1.Text = ""
        ' Starts the timed read; its Boolean result is always True and is ignored here.
        LoadEEtoArray() 'access EEPROM to array
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Timer1.Stop()
        EE_Export_Active = False
        Hide()

    End Sub

    Private Function LoadEEtoArray() As Boolean
        Dim retVal As Boolean = True
        ' Clearing EE_Loaded blocks saving until Timer2_Tick has displayed a complete set of
        ' values.
        EE_Loaded = False
        ProgressBar1.Visible = True
        ' The bar runs 1–99 with one step per read command, so the 99 reads fill it exactly.
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 99
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Label1.Visible = True
        Label1.Text = "0 %"
        EE_Address = 0
        intInd = 0
        ' Each tick sends one command, so the 200 ms interval sets the spacing between device
        ' requests.
        Timer1.Interval = 200
        Timer1.Enabled = True
        Timer1.Start()
        ' Button1 stays disabled until Timer1_Tick passes the last address.
        Button1.Enabled = False
        Return retVal
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim intPercentage As Integer
        ' Stopping at the start and restarting at the end keeps one tick from overlapping the next
        ' while a command is queued.
        Timer1.Stop()
        If (EE_Address < 135) Then
            ' The percentage uses the count before this send, so it runs from 0 up to 99
            ' (98/99·100 ≈ 98.99, rounded).
            intPercentage = (intInd / 99) * 100
            Label1.Text = CStr(intPercentage) + " %"
            ComPorts.SendComandToTxQueue("mr," + CStr(EE_Address)) ' + EEPROM MR_format
            EE_Address = EE_Address + 1
            intInd = intInd + 1
            ' After 64 reads (addresses 0–63) the address jumps to 100. The next 35 reads cover
            ' 100–134, which leaves intInd at 99 and EE_Address at 135, ending the loop.
            If (intInd = 64) Then
                'before sending 2nd block of 35 values 
                EE_Address = 100
            End If
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            Timer1.Enabled = False
            Button1.Enabled = True
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Dim i As Integer
        Dim intIndex As Integer = 0
        ProgressBar1.Visible = False
        Label1.Visible = False
        TextBox1.AppendText("[Gas Independent Variables]" & vbCrLf)
        TextBox1.ScrollToCaret()
        ' Entries 0–63 match the first address block, 0–63.
        For i = 0 To 63
            TextBox1.AppendText(myIndex(i) & vbTab & myValue(i) & vbCrLf)
            TextBox1.ScrollToCaret()
        Next

        TextBox1.AppendText("[Gas Dependent Variables]" & vbCrLf)
        TextBox1.ScrollToCaret()
        ' Entries 64–98 hold the block read from addresses 100–134.
        For intIndex = 0 To 34
            TextBox1.AppendText(myIndex(intIndex + 64) & vbTab & myValue(intIndex + 64) & vbCrLf)
            TextBox1.ScrollToCaret()
        Next
        EE_Loaded = True 'make save enabled
        Timer2.Stop()
        Timer2.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim EEP_File As String
        Dim baseName As String
        Dim nChar As Integer
        Dim intIndex As Integer

        Dim EEP_stream As System.IO.Stream
        Dim EEP_SaveFileDialog As New System.Windows.Forms.SaveFileDialog()

        Dim myWriter As System.IO.StreamWriter

        If (EE_Loaded) Then
            EEP_SaveFileDialog.Filter = "EEPROM Files (*.EPR)|*.epr|All Files (*.*)|*.*"
            EEP_SaveFileDialog.FilterIndex = 1
            EEP_SaveFileDialog.RestoreDirectory = True

            ' The default file name comes from entry 1, cut after its last colon. For example,
            ' "A:B:name" becomes "B:name" and then "name"; text with no colon is kept as it is.
            EEP_File = myValue(1)
            baseName = EEP_File
            Do
                nChar = InStr(baseName, ":")
                If nChar <> 0 Then
                    baseName = Mid(baseName, nChar + 1)
                End If
            Loop While (nChar <> 0)
            EEP_File = baseName
            EEP_SaveFileDialog.FileName = EEP_File

            Try
                If (EEP_SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    EEP_stream = EEP_SaveFileDialog.OpenFile
                    If (EEP_stream IsNot Nothing) Then
                        myWriter = New System.IO.StreamWriter(EEP_stream)
                        Try
                            ' Writes 99 lines, the same 0–98 entries shown in the text box.
                            For intIndex = 0 To 98  'save only those items which have data
                                'remember to account for the strings in the value field          
                                myWriter.WriteLine(myIndex(intIndex) & vbTab & myValue(intIndex))
                            Next
                            myWriter.Close()
                        Finally
                            If (myWriter IsNot Nothing) Then
                                myWriter.Dispose()
                            End If
                        End Try

                        EEP_stream.Close()
                        MessageBox.Show("Device Configuration Parameters Table has been Saved." _
                                        + vbCrLf + "Click [OK] to continue.", "System Monitor")
                    End If
                End If
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            End Try
        Else
            MessageBox.Show("Device Configuration Parameters have not been Loaded from EEPROM!" _
                             + vbCrLf + "Please try again! Click [OK] to continue.", "System Monitor")
        End If
        ' The form hides after every save attempt, whether it succeeded, was cancelled or failed.
        EE_Export_Active = False
        Hide()
    End Sub

End Class
