''' <summary>
''' Keeps one shared instance, made by the first GetInstance call, with slots for 16 check boxes and
''' 14 labels.
''' </summary>
Public Class AER_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As AER_Panel
    Friend chkMask(15) As CheckBox
    Friend Ulabels(13) As Label

    Public Shared Function GetInstance() As AER_Panel
        If panelInstance Is Nothing Then panelInstance = New AER_Panel
        Return panelInstance
    End Function

End Class
