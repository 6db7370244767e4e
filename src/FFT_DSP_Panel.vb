''' <summary>
''' A single shared panel, created by the first GetInstance call. Its Friend fields expose two combo
''' boxes, a label, three numeric up-downs and two radio buttons to the whole assembly.
''' </summary>
Public Class FFT_DSP_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As FFT_DSP_Panel
    Friend ComboBox1 As New ComboBox
    Friend ComboBox2 As New ComboBox
    Friend lblSR As New Label
    Friend numFFT_MNT As New NumericUpDown
    Friend numFFT_TL As New NumericUpDown
    Friend numFFTtrigLevel As New NumericUpDown
    Friend RadioButton1 As New RadioButton
    Friend RadioButton4 As New RadioButton

    Public Shared Function GetInstance() As FFT_DSP_Panel
        If panelInstance Is Nothing Then panelInstance = New FFT_DSP_Panel
        Return panelInstance
    End Function

End Class
