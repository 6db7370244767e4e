' Shows a settings dialog for the currently selected device. Its title gives the 1-based device
' number and, unless RS232 is set, the RS-485 address. A tree lists seven parameter pages under
' one root, and selecting a page swaps the matching panel instance into the split container's
' right side. Tree nodes are built on load and cleared on cancel or closing.
Partial Public Class MeterSettingsDialog

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hides the dialog rather than closing it, then empties the tree.
        Me.Hide()
        TreeView1.Nodes.Clear()
    End Sub

    Private Sub MeterSettingsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' On RS-232 the title leaves out the RS-485 address; for example, CurDevInd 2 shows
        ' "Device Number: 3".
        If MainForm.RS232 = True Then
            Me.Text = "PRIVORA Settings: Device Number: " & (MainForm.CurDevInd + 1)
        Else
            Me.Text = "PRIVORA Settings: Device Number: " & (MainForm.CurDevInd + 1) & "    RS-485 Address: " & MainForm.strCurrentAddress
        End If

        InitializeTreeView()
        ' Nodes(0) is the single root, so expanding it shows all seven page entries.
        TreeView1.Nodes(0).Expand()

    End Sub

    Private Sub InitializeTreeView()

        TreeView1.BeginUpdate()

        TreeView1.Nodes.Add("Device Parameters")
        TreeView1.Nodes(0).Nodes.Add("General Info")
        TreeView1.Nodes(0).Nodes.Add("Measuring Units & K-Factors")
        TreeView1.Nodes(0).Nodes.Add("Current Gas Table")
        TreeView1.Nodes(0).Nodes.Add("Flow Alarm")
        TreeView1.Nodes(0).Nodes.Add("Flow Totalizer")
        TreeView1.Nodes(0).Nodes.Add("Relays Assignment")
        TreeView1.Nodes(0).Nodes.Add("General Settings")

        TreeView1.EndUpdate()

    End Sub


    ''' <summary>
    ''' Pages are matched by exact node text, so a renamed node must be renamed here too. The root
    ''' "Device Parameters" matches no branch, so selecting it leaves the current panel in place.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        'load the appropriate panel for the selected node
        Dim selectedNodeText As String = e.Node.Text

        If selectedNodeText = "General Info" Then
            ' Each branch clears the right panel before adding, so only one page is shown at a
            ' time.
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(CopyFilePanel.GetInstance())

        ElseIf selectedNodeText = "Measuring Units & K-Factors" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(FindDirectoriesPanel.GetInstance())
        ElseIf selectedNodeText = "Current Gas Table" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(GasTablePanel.GetInstance())
        ElseIf selectedNodeText = "Flow Alarm" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(FlowAlarmPanel.GetInstance())
        ElseIf selectedNodeText = "Flow Totalizer" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(Total1Panel.GetInstance())
        ElseIf selectedNodeText = "Relays Assignment" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(OptOutPanel.GetInstance())
        ElseIf selectedNodeText = "General Settings" Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(FUC_Panel.GetInstance())

        End If

    End Sub

    Private Sub MeterSettingsDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Empties the tree when the form closes.
        TreeView1.Nodes.Clear()
    End Sub


End Class
