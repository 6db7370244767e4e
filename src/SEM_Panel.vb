''' <summary>
''' A TaskPanelBase page with a sixteen-slot check box array (0 to 15), built by GetInstance only
''' while panelInstance is Nothing.
''' </summary>
Public Class SEM_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As SEM_Panel
    Friend chkMask(15) As CheckBox

    Public Shared Function GetInstance() As SEM_Panel
        If panelInstance Is Nothing Then panelInstance = New SEM_Panel
        Return panelInstance
    End Function

End Class
