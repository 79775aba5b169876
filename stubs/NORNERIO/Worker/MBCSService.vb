' Replaces the vendor's own NORNERIO libraries (not available here).
Namespace NORNERIO.MultiBaseCS.Interfaces
    Public Class MBCSService
        Public Event AddLogItem(ByVal LogText As String)
    End Class
End Namespace
