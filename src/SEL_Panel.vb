''' <summary>
''' A TaskPanelBase page whose six labels, numeric box and two radio buttons are created with it;
''' GetInstance constructs a page only when panelInstance is Nothing and otherwise returns the one
''' kept there.
''' </summary>
Public Class SEL_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As SEL_Panel
    Friend lblDate As New Label
    Friend lblEventCode As New Label
    Friend lblEventDesc As New Label
    Friend lblSEL_CI As New Label
    Friend lblSEL_RC As New Label
    Friend lblTime As New Label
    Friend NumericUpDown1 As New NumericUpDown
    Friend RadioButton1 As New RadioButton
    Friend RadioButton2 As New RadioButton

    Public Shared Function GetInstance() As SEL_Panel
        If panelInstance Is Nothing Then panelInstance = New SEL_Panel
        Return panelInstance
    End Function

End Class
