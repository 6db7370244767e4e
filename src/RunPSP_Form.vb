Public Class RunPSP_Form
    Friend EU_Hold As String
    Friend SP_Ref_Hold As String
    Friend Valve_Mode_Hold As String
    Friend FormRunPSPActive As Boolean

End Class
