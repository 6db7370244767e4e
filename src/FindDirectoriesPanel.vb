' Shows and edits the flow-unit and K-factor settings of the device at
' allGiDevices(MainForm.CurDevInd), turning the user's choices into "u,..." and "k,..." commands
' passed to SendComandToTxQueue. The Load handler and UpdateParameters copy the device record into
' the controls. The execute button sends both commands, while a unit change after setup sends a
' "u" command at once. SetUpCompleted must be set last in Load so that selection events raised
' while the controls are filled send nothing. A BackgroundWorker separately lists directories into
' searchResults.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.ObjectModel
Public Class FindDirectoriesPanel

    ''' <summary>
    ''' Shared instance created on demand by GetInstance; the unit-change handler sends nothing
    ''' while it is Nothing.
    ''' </summary>
    Public Shared panelInstance As FindDirectoriesPanel
    ''' <summary>
    ''' Result of the background directory search; it keeps its previous value when the search
    ''' throws.
    ''' </summary>
    Private searchResults As ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String
    ''' <summary>
    ''' Stays False until Load has filled every control, so the unit-change handler ignores the
    ''' selection changes made during loading.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Chemical-formula labels indexed by the device's zero-based internal K-factor index; the spin
    ''' box shows that index plus one.
    ''' </summary>
    Friend Shared KF_II_Name() As String = New String() {"C2H2", "Air", "C3H4", "NH3", "Ar", "AsH3", "BCl3", "BF3", "Br2", _
                                                   "Br3", "BrF5 ", "BrF3", "CBrF3", "C4H6", "C4H10", "C4H8", "C4H8 CIS", _
                                                   "C4H8 TRANS", "CO2", "CS2", "CO", "CCl4", "CF4", "COF2", "COS", "Cl2", "ClF3", _
                                                   "CHClF2", "CHCl3", "C2ClF5", "CClF3", "C2N2", "CICN", "C3H5", "D2", "B2H6", _
                                                   "CBr2F2", "CCl2F2", "CHCl2F", "(CH3)2SiCl2", "SiH2Cl2", "C2Cl2F4", _
                                                   "C2H2F2", "(CH3)2NH", "(CH3)2O", "C3H12", "C2H6", "C2H6O", "C4H6", "C2H5Cl", _
                                                   "C2H4", "C2H4O", "F2", "CHF3", "CCl3F", "CCl2F2", "CClF3", "CBrF3", "CF4", _
                                                   "CHCl2F", "CHClF2", "CCl2FCClF2", "C2Cl2F4", "C2ClF5", "C4F6", "GeH4", "GeCl4", _
                                                   "He", "C2F6(Freon-116)", "C6H14", "H2", "HBr", "HCl", "HCN", "HF", "HI", "H2Se", "H2S", _
                                                   "IF5", "CH(CH3)3", "C4H6", "Kr", "CH4", "CH3", "C3H4", "CH2Br", "CH3Cl", "CH3F", "CH3SH", _
                                                   "(CH3)SiCl3", "MoF6", "C2H5NH2", "CH3NH2", "NE", "NO", "N2", "NO2", "NF3", "NOCl", "N2O", _
                                                   "C4F6", "O2", "OF2", "O3", "B5H9", "C5H12", "ClO3F", "C3F8", "COCl2", "PH3", "POCl3", "PH5", _
                                                   "PCl3", "C3H8", "C3H6", "SiH4", "SiCl4", "SiF4", "SO2", "SF6", "SO2F2", "CF3CH2F", "N2F4", _
                                                   "CCl3F", "SiHCl3", "CCl2FCClF2", "(C4H9)AL", "TiCl4", "C2HCl3", "(CH3)3N", "WF6", "UF6", _
                                                   "CH2CHBr", "CH2CHCl", "Xe"}

#Region " Create Singleton Properties"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region


    ''' <summary>
    ''' Clears and hides the method name label.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

    End Sub

#Region " Form Events"

    Private Sub FindDirectories_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Measuring Units and K-Factor"
        ExececuteMethodButton.Visible = True

        InitializeUserControls()

        ' Items are added only once, so loading the panel again does not duplicate them. Indexes 0
        ' to 7 are fixed units, and index 8, "UD", also needs a factor and a time base.
        If cmbVolUnits.Items.Count = 0 Then cmbVolUnits.Items.AddRange(New String() {"%", "SLPM", "SLPH", "MLPM", "MLPH", "SCFH", "LBPH", "LBPM", "UD"})
        Dim spacePos As Integer
        ' Removes every space from the stored unit so that it matches a list item, e.g. "SL PM":
        ' InStr gives 3, Left gives "SL", Mid gives "PM", the result is "SLPM", and the next InStr
        ' returns 0 and ends the loop.
        If Len(allGiDevices(MainForm.CurDevInd).VolFlowUnits) > 0 Then
            Dim units As String = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            Do
                spacePos = InStr(units, " ")
                If spacePos Then
                    units = Strings.Left(units, spacePos - 1) + Mid(units, spacePos + 1)
                End If
            Loop Until spacePos = 0
            cmbVolUnits.SelectedItem = units
        Else
            cmbVolUnits.SelectedItem = "%"
        End If

        If cmbKFMode.Items.Count = 0 Then cmbKFMode.Items.AddRange(New String() {"Disabled", "Internal", "User Defined"})

        Dim KFModeTMP As String = "Disabled"
        ' Maps the device's one-letter mode to a list item; any other letter leaves "Disabled".
        Select Case allGiDevices(MainForm.CurDevInd).KfactorMode
            Case "D"
                KFModeTMP = "Disabled"
            Case "I"
                KFModeTMP = "Internal"
            Case "E"
                KFModeTMP = "User Defined"
        End Select
        cmbKFMode.SelectedItem = KFModeTMP
        txtUDKfactor.Text = allGiDevices(MainForm.CurDevInd).KFUserDefindVal
        ' Stored index "0" shows as 1, and the label then reads KF_II_Name(0), "C2H2". Setting
        ' Value also raises ValueChanged, which sets the same label.
        numInternalIndex.Value = CInt(allGiDevices(MainForm.CurDevInd).KFInternalIndex) + 1
        lblKFIIName.Text = KF_II_Name(CInt(numInternalIndex.Value - 1))

        If cmbTimeBase.Items.Count = 0 Then cmbTimeBase.Items.AddRange(New String() {"Second", "Minute", "Hour"})
        Dim TMBS As String = "Minute"
        Select Case allGiDevices(MainForm.CurDevInd).UDUnitTimeBase
            Case "S"
                TMBS = "Second"
            Case "M"
                TMBS = "Minute"
            Case "H"
                TMBS = "Hour"
        End Select
        ' GetInstance creates the shared panel if none exists, so this sets the time base on the
        ' shared panel, which can be a different object from Me; the next line sets it on this
        ' panel.
        GetInstance.cmbTimeBase.SelectedItem = TMBS
        cmbTimeBase.SelectedItem = TMBS
        txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor

        Me.ResumeLayout()
        Me.Update()
        ' Applies the device values again, this time without removing spaces from the unit, before
        ' setup is marked complete.
        UpdateParameters()
        SetUpCompleted = True

    End Sub

    Public Shared Function GetInstance() As FindDirectoriesPanel
        If panelInstance Is Nothing Then
            panelInstance = New FindDirectoriesPanel()
        End If
        Return panelInstance
    End Function

#End Region

#Region " Button Click Events"


    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' Counts the u and k steps and becomes the progress bar's maximum; it reaches 2 on every
        ' click, whether or not each step sends a command.
        Dim commands As Integer = 0
        commands += 1
        If cmbVolUnits.SelectedIndex = -1 Then
            ' No unit is selected, so no u command is sent.
        ElseIf cmbVolUnits.SelectedIndex < 8 Then
            SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString)
        Else
            ' Only "UD" reaches here: the factor and time base are stored in the device record
            ' first, so selecting UD, entering "2.5" and choosing Hour sends "u,UD,2.5,H".
            Dim UDTimeBase As String = "M"
            Select Case cmbTimeBase.SelectedIndex
                Case 0
                    UDTimeBase = "S"
                Case 1
                    UDTimeBase = "M"
                Case 2
                    UDTimeBase = "H"
            End Select
            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = txtUDUfactor.Text
            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UDTimeBase
            SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString & "," & txtUDUfactor.Text & "," & UDTimeBase)
        End If

        ' With no mode selected (index -1) the mode stays "D" and "k,d" is sent.
        Dim KFMode As String = "D"
        Select Case cmbKFMode.SelectedIndex()
            Case 0
                KFMode = "D"
            Case 1
                KFMode = "I"
            Case 2
                KFMode = "E"
        End Select


        commands += 1
        If KFMode = "D" Then
            SendComandToTxQueue("k,d")
        ElseIf KFMode = "I" Then
            ' The spin box is one-based, so a shown value of 5 sends "k,i,4".
            SendComandToTxQueue("k,i," & numInternalIndex.Value - 1)
        Else
            ' Val reads only the leading numeric part of the text, and empty text gives 0, which
            ' the range check rejects. A rejected value sends no k command; an accepted one sends
            ' the number read.
            If CheckLimits(Val(txtUDKfactor.Text)) Then
                SendComandToTxQueue("k,e," & Val(txtUDKfactor.Text))
            End If
        End If
        ' Starts the progress bar on the main form at its minimum of 1, with a step of 1.
        If commands > 0 Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = commands
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If
    End Sub

    Private Function CheckLimits(ByVal kFactor As Double) As Boolean
        Dim Tmp As Boolean = True
        ' Accepts values from 0.00001 to 999.9, ends included; 1000 shows the message and returns
        ' False, so no k command is sent.
        If kFactor < 0.00001 Or kFactor > 999.9 Then
            MessageBox.Show("User Defined K-Factor Value is out of the range [0.00001-999.9]: " & kFactor.ToString & ControlChars.CrLf & "Please correct settings and try again!")
            Tmp = False
            Return Tmp
        Else
            Return Tmp
        End If
    End Function

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Reloads every control from the device record, dropping edits that have not been sent.
        UpdateParameters()
    End Sub

    
#End Region

#Region " BackGround Worker "

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Runs on the worker thread; recurse decides whether subdirectories of directory that
            ' match wildCards are included.
            If recurse = True Then
                searchResults = My.Computer.FileSystem.GetDirectories(directory, FileIO.SearchOption.SearchAllSubDirectories, wildCards)
            Else
                searchResults = My.Computer.FileSystem.GetDirectories(directory, FileIO.SearchOption.SearchTopLevelOnly, wildCards)
            End If
        Catch ex As Exception
            ' A failure shows its message and leaves searchResults as it was.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Returns early when the search found nothing.
        If searchResults Is Nothing OrElse searchResults.Count < 1 Then Exit Sub
    End Sub


#End Region

    Private Sub GroupBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Leave
       
    End Sub

  

    ''' <summary>
    ''' Used by Load and the reset button. The unit is selected from the stored value without
    ''' removing spaces.
    ''' </summary>
    Private Sub UpdateParameters()
        cmbVolUnits.SelectedItem = allGiDevices(MainForm.CurDevInd).VolFlowUnits

        Dim KFModeTMP As String = "Disabled"
        Select Case allGiDevices(MainForm.CurDevInd).KfactorMode
            Case "D"
                KFModeTMP = "Disabled"
            Case "I"
                KFModeTMP = "Internal"
            Case "E"
                KFModeTMP = "User Defined"
        End Select
        cmbKFMode.SelectedItem = KFModeTMP
        txtUDKfactor.Text = allGiDevices(MainForm.CurDevInd).KFUserDefindVal
        numInternalIndex.Value = CInt(allGiDevices(MainForm.CurDevInd).KFInternalIndex) + 1
        lblKFIIName.Text = KF_II_Name(CInt(numInternalIndex.Value - 1))

        If cmbTimeBase.Items.Count = 0 Then cmbTimeBase.Items.AddRange(New String() {"Second", "Minute", "Hour"})
        Dim TMBS As String = "Minute"
        Select Case allGiDevices(MainForm.CurDevInd).UDUnitTimeBase
            Case "S"
                TMBS = "Second"
            Case "M"
                TMBS = "Minute"
            Case "H"
                TMBS = "Hour"
        End Select
        cmbTimeBase.SelectedItem = TMBS
        txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor
    End Sub

  
    Private Sub cmbVolUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVolUnits.SelectedIndexChanged
        Dim UDUnitTimeBase As String
        Dim IsPanelInstanceNull As Boolean = panelInstance Is Nothing
        ' Nothing is sent during Load, or before the shared instance exists.
        If SetUpCompleted Then
            If Not IsPanelInstanceNull Then
                If cmbVolUnits.SelectedIndex < 8 Then
                    ' A fixed unit is sent only when it differs from the device's stored unit, so
                    ' reselecting the stored unit sends nothing.
                    If cmbVolUnits.SelectedItem.ToString <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
                        SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString)
                    End If
                Else
                    ' "UD" is always sent, with the factor and time base currently shown, after
                    ' storing them in the device record; with no time base selected, "M" is used.
                    UDUnitTimeBase = "M"
                    Select Case cmbTimeBase.SelectedIndex
                        Case 0
                            UDUnitTimeBase = "S"
                        Case 1
                            UDUnitTimeBase = "M"
                        Case 2
                            UDUnitTimeBase = "H"
                    End Select
                    allGiDevices(MainForm.CurDevInd).UDUnitKfactor = txtUDUfactor.Text
                    allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UDUnitTimeBase
                    SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString & "," & txtUDUfactor.Text & "," & UDUnitTimeBase)
                End If
            End If
        End If
    End Sub

    Private Sub cmbTimeBase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTimeBase.SelectedIndexChanged
    End Sub

    Private Sub txtUDUfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDUfactor.KeyPress
        ' If the character is a number, a decimal point, or the backspace 
        ' key, then let the Keypress event pass the character to the control. 
        ' Otherwise, if the character is another type, then cancel the 
        ' keypress so that the control can't get it.
        Dim Keyascii As Integer = Asc(e.KeyChar)
        ' Digits, backspace (8) and the period (46) pass; any other key is marked handled and
        ' never reaches the text box. More than one period can still be typed.
        If Not IsNumeric(Chr(Keyascii)) And Keyascii <> 8 And Keyascii <> 46 Then
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUDKfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDKfactor.KeyPress
        Dim Keyascii As Integer = Asc(e.KeyChar)
        ' Same filter as the unit factor box; Val later reads only the leading number, so "1.2.3"
        ' gives 1.2.
        If Not IsNumeric(Chr(Keyascii)) And Keyascii <> 8 And Keyascii <> 46 Then
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub numInternalIndex_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numInternalIndex.ValueChanged
        ' Shown value 1 selects entry 0 of KF_II_Name.
        lblKFIIName.Text = KF_II_Name(CInt(numInternalIndex.Value - 1))
    End Sub
End Class
