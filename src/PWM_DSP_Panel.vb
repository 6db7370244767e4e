''' <summary>
''' Holds a single shared panel, made by GetInstance only when panelInstance is Nothing; its combo
''' box, three numeric boxes, radio button and text box are created as fields.
''' </summary>
Public Class PWM_DSP_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As PWM_DSP_Panel
    Friend ComboBox1 As New ComboBox
    Friend numFlowDamp As New NumericUpDown
    Friend numNRF_SN As New NumericUpDown
    Friend numNRF_TL As New NumericUpDown
    Friend RadioButton1 As New RadioButton
    Friend txtNRF_EL As New TextBox

    Public Shared Function GetInstance() As PWM_DSP_Panel
        If panelInstance Is Nothing Then panelInstance = New PWM_DSP_Panel
        Return panelInstance
    End Function

End Class
