''' <summary>
''' A TaskPanelBase page whose labels, radio button and text boxes are created with it; GetInstance
''' builds a page only while panelInstance is Nothing, else returns that one.
''' </summary>
Public Class PulseOutput
    Inherits TaskPanelBase

    Public Shared panelInstance As PulseOutput
    Friend lblHFU As New Label
    Friend lblPoutQueue As New Label
    Friend RadioButton1 As New RadioButton
    Friend txtAlarmHFL As New TextBox
    Friend txtAlarmLFL As New TextBox
    Friend txtStartFlow As New TextBox

    Public Shared Function GetInstance() As PulseOutput
        If panelInstance Is Nothing Then panelInstance = New PulseOutput
        Return panelInstance
    End Function

End Class
