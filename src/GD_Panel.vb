''' <summary>
''' A single shared panel, created by the first GetInstance call, that exposes four text boxes as
''' Friend fields.
''' </summary>
Public Class GD_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As GD_Panel
    Friend TextBox1 As New TextBox
    Friend TextBox2 As New TextBox
    Friend TextBox3 As New TextBox
    Friend TextBox4 As New TextBox

    Public Shared Function GetInstance() As GD_Panel
        If panelInstance Is Nothing Then panelInstance = New GD_Panel
        Return panelInstance
    End Function

End Class
