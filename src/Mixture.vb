Public Class Mixture
    Friend MixtureConfLoaded As Boolean
    Friend MixDevInd As Integer
    Friend numDevNum(64) As NumericUpDown
    Friend lblMaxFlow(64) As Label
    Friend lblCurFlowRate(64) As Label

End Class
