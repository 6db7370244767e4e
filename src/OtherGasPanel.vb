''' <summary>
''' GetInstance returns the panel held in the shared panelInstance field, constructing it only while
''' that field is empty, so callers share one object with two radio buttons and six text boxes.
''' </summary>
Public Class OtherGasPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As OtherGasPanel
    Friend RadioButton1 As New RadioButton
    Friend RadioButton2 As New RadioButton
    Friend TextBox1 As New TextBox
    Friend TextBox2 As New TextBox
    Friend TextBox3 As New TextBox
    Friend TextBox4 As New TextBox
    Friend TextBox5 As New TextBox
    Friend TextBox6 As New TextBox

    Public Shared Function GetInstance() As OtherGasPanel
        If panelInstance Is Nothing Then panelInstance = New OtherGasPanel
        Return panelInstance
    End Function

End Class
