' Replaces the vendor's own NORNERIO libraries (not available here): MultiBaseCS Cloud and Werbeo clients.
Namespace NORNERIO.MultiBaseCS.BaseClasses
    Public Class clsREST_Werbeo
    End Class
End Namespace
