''' <summary>
''' A TaskPanelBase page whose controls are created along with its fields; GetInstance creates a
''' page only while panelInstance is Nothing and otherwise returns the stored one.
''' </summary>
Public Class PresAlarmPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As PresAlarmPanel
    Friend CheckBox3 As New CheckBox
    Friend NumericUpDown1 As New NumericUpDown
    Friend RadioButton1 As New RadioButton
    Friend txtAlarmHPL As New TextBox
    Friend txtAlarmLPL As New TextBox

    Public Shared Function GetInstance() As PresAlarmPanel
        If panelInstance Is Nothing Then panelInstance = New PresAlarmPanel
        Return panelInstance
    End Function

End Class
