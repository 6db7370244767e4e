''' <summary>
''' A single shared panel, created by the first GetInstance call. It exposes controls as Friend
''' fields: mask boxes chkMask 0 to 15, four radio buttons, and set point and time boxes 0 to 16.
''' </summary>
Public Class DataLog_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As DataLog_Panel
    Friend CheckBox1 As New CheckBox
    Friend chkMask(15) As CheckBox
    Friend RadioButton1 As New RadioButton
    Friend RadioButton2 As New RadioButton
    Friend RadioButton3 As New RadioButton
    Friend RadioButton4 As New RadioButton
    Friend SPText(16) As TextBox
    Friend TimeText(16) As TextBox

    Public Shared Function GetInstance() As DataLog_Panel
        If panelInstance Is Nothing Then panelInstance = New DataLog_Panel
        Return panelInstance
    End Function

End Class
