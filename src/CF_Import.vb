''' <summary>
''' Loads a tab- or comma-separated EEPROM file into the CF_Export.myValue table, lists it, then
''' writes it to the device one entry per Timer1 tick. Button3 parses and lists the file, then on
''' success sets Array_Loaded and enables Button1. Button1 starts Timer1, and each tick sends one
''' "mw" command. EE_Address is shared by the file, listing and upload code and reset by each.
''' Entries 0–63 go to addresses 0–63 and entries 64–98 to addresses 100–134.
''' </summary>
Public Class CF_Import
    ''' <summary>
    ''' Device address of the entry being listed or sent; after entry 63 it jumps to 100, so it no
    ''' longer equals the table index.
    ''' </summary>
    Public EE_Address As Integer
    Public intInd As Integer
    Public FileReadError As Integer
    ''' <summary>
    ''' Button1_Click checks this before any upload starts.
    ''' </summary>
    Public Array_Loaded As Boolean = False

    ''' <summary>
    ''' Button1 starts disabled, so nothing can be uploaded until Button3 reads a file.
    ''' </summary>
    Private Sub CF_Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EE_Address = 0                                                  'Current address pointer in the EE
        FileReadError = 0
        lblError.Visible = False
        ProgressBar1.Visible = False
        Array_Loaded = False
        Button1.Enabled = False
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Stops an upload in progress and hides rather than closes, so the instance keeps its fields
    ''' and loaded values.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Timer1.Stop()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Line n of the file fills CF_Export.myValue(n), so the line order fixes each entry's place in
    ''' the table.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ofd As New OpenFileDialog()
        Dim myStream As System.IO.Stream = Nothing
        Dim ReadLine As String
        Dim delimiterPosition As Integer
        Dim CommaDelimiterFound As Boolean = False
        Dim FieldDelimiter As String = vbTab
        Dim myIndex As Integer
        Dim myLine As String
        Dim QuoteChar As String = """"
        Dim myQuotePosition As Integer
        EE_Address = 0                                      'Current address pointer in the EE
        FileReadError = 0
        ofd.InitialDirectory = "c:\"
        ofd.Filter = "EEPROM Files (*.EPR)|*.epr|All Files (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        myIndex = 0
        If ofd.ShowDialog() = DialogResult.OK Then
            Try
                myStream = ofd.OpenFile()
                If (myStream IsNot Nothing) Then
                    Using streamReader As New System.IO.StreamReader(myStream)
                        Do
                            ReadLine = streamReader.ReadLine()
                            FieldDelimiter = vbTab
                            CommaDelimiterFound = False
                            delimiterPosition = InStr(ReadLine, FieldDelimiter)     'Check if string has TABs

                            ' A line without a tab is tried with a comma; the next line starts
                            ' again with a tab.
                            If (delimiterPosition = 0) Then                         'IF no TABs, check if it uses commas
                                FieldDelimiter = ","
                                ' FieldDelimiter is now a single character in both cases.
                                delimiterPosition = InStr(ReadLine, FieldDelimiter)
                                If delimiterPosition > 0 Then
                                    CommaDelimiterFound = True
                                End If
                            End If

                            If (delimiterPosition > 0) Then                       'TABs or commas were found
                                ' Only the text after the first delimiter is kept, so "5<tab>120"
                                ' stores "120" and any later delimiters stay in the value.
                                myLine = Mid(ReadLine, delimiterPosition + 1)
                                If (CommaDelimiterFound = True) Then              'only do this if the string has commas
                                    ' Comma lines lose every double quote, one per pass, so
                                    ' 7,"abc" stores abc; tab lines keep theirs.
                                    Do
                                        myQuotePosition = InStr(myLine, QuoteChar)
                                        If (myQuotePosition > 0) Then
                                            myLine = Strings.Left(myLine, myQuotePosition - 1) + Mid(myLine, myQuotePosition + 1)
                                        End If
                                    Loop While myQuotePosition <> 0                           'this is an ugly hack.
                                End If

                                CF_Export.myValue(myIndex) = myLine
                            Else
                                ' Lines with no delimiter are marked "ERROR" and counted only
                                ' among entries 0–98; EE_Address equals myIndex here because both
                                ' start at 0 and rise together.
                                If myIndex < 99 Then
                                    CF_Export.myValue(EE_Address) = "ERROR"
                                    FileReadError = FileReadError + 1
                                End If
                            End If
                            EE_Address = EE_Address + 1
                            myIndex = myIndex + 1
                        Loop Until ReadLine Is Nothing
                    End Using

                    ' One "ERROR" entry turns the whole box red, since ForeColor applies to all
                    ' its text.
                    TextBox1.Text = ""
                    TextBox1.ForeColor = Color.Black
                    EE_Address = 0
                    Dim intIndex As Integer
                    For intIndex = 0 To 98
                        If CF_Export.myValue(intIndex) = "ERROR" Then
                            TextBox1.ForeColor = Color.Red
                        End If
                        TextBox1.AppendText(EE_Address & vbTab & CF_Export.myValue(intIndex) & vbNewLine)
                        TextBox1.ScrollToCaret()
                        EE_Address = EE_Address + 1
                        ' Entry 64 is therefore listed at address 100 and entry 98 at 134,
                        ' matching the upload.
                        If intIndex = 63 Then EE_Address = 100
                    Next intIndex

                    If FileReadError > 0 Then
                        lblError.Visible = True
                        lblError.Text = "Read Errors: " + FileReadError.ToString
                    End If
                    Array_Loaded = True
                    Button1.Enabled = True
                End If
            Catch Ex As Exception
                ' A failed read disables uploading even if an earlier file had loaded.
                Array_Loaded = False
                Button1.Enabled = False
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If (myStream IsNot Nothing) Then
                    myStream.Close()
                End If
            End Try
        End If
    End Sub


    ''' <summary>
    ''' The progress bar's 99 steps match the 99 entries the ticks send.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (Array_Loaded = True) Then
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 99
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            Label1.Visible = True
            Label1.Text = "0 %"
            EE_Address = 0
            intInd = 0
            Timer1.Interval = 400
            Timer1.Enabled = True
            Timer1.Start()
        Else
            MessageBox.Show("Device Configuration Parameters have not been Loaded from *.EPR file!" & vbNewLine & _
                            "Please try [Open File] again! Click [OK] to continue.", "System Monitor")
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer restarts only after the command is queued, so ticks never overlap.
        Timer1.Stop()
        Dim Percent As Integer
        ' Address 135 is reached only after entry 98 goes to 134, so 99 ticks send and the 100th
        ' ends the upload.
        If EE_Address < 135 Then
            ' The division is done in floating point and rounded on assignment to Integer, so
            ' intInd 50 shows 51 %; the value shown is taken before the send, so the last send
            ' shows 99 %.
            Percent = (intInd / 99) * 100
            Label1.Text = Percent & " %"
            ' Commands read mw,address,value, e.g. mw,100,<entry 64>.
            ComPorts.SendComandToTxQueue("mw," & EE_Address & "," & CF_Export.myValue(intInd))
            EE_Address = EE_Address + 1
            intInd = intInd + 1
            If intInd = 64 Then EE_Address = 100
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            MessageBox.Show("Device Configuration Parameters Table has been Up Loaded to the EEPROM." & vbNewLine & _
                            "Click [OK] to continue.", "System Monitor")
            ' Hiding keeps the loaded table for another upload.
            Me.Hide()
        End If
    End Sub

End Class
