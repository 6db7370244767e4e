Public Class EE_Access
    Friend EE_Access_Active As Boolean

End Class
