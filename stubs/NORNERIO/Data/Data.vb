' Replaces the vendor's own NORNERIO libraries (not available here): database access and global functions.
Namespace NORNERIO.Standard.Components
    Public Class clsGlobalFunctions
    End Class
    Public Class clsAccess
    End Class
End Namespace
