' Replaces the vendor's own NORNERIO libraries (not available here).
Namespace NORNERIO.Standard.BaseClasses
    Public Class clsProxyProperties
    End Class
End Namespace
Namespace NORNERIO.MultiBaseCS.BaseClasses
    Public Class clsApplication
    End Class
    Public Class clsMBCSServiceItems
        Public Event AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ByVal ErrNumber As Integer, ByVal ErrLine As Integer, ByVal DebugInfo As String)
    End Class
    Public Class clsMBCSServiceItem
        Public Structure udtWerbeoTaxonMapping
        End Structure
    End Class
    Public Class clsDatenTransfer
    End Class
    Public Class clsTransponierteOrte
    End Class
    Public Class clsEnums
        Public Enum eDataTransferField
            None
        End Enum
        Public Enum eDataTransferFieldTransponiert
            None
        End Enum
    End Class
    Public Enum eHelpContext
        cMBCS_Service
    End Enum
End Namespace
