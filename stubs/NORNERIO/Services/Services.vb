' Replaces the vendor's own NORNERIO libraries (not available here): MultiBaseCS Cloud and Werbeo clients.
Namespace NORNERIO.MultiBaseCS.BaseClasses
    Public Class clsREST_Werbeo
    End Class
    Public Class clsCloudSync
        Public Enum eCloudModus
            Synchronisation = 1
            NurUpload = 2
            NurDownload = 3
        End Enum
    End Class
End Namespace
