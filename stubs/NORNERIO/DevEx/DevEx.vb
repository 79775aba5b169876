' Replaces the vendor's own NORNERIO libraries (not available here).
Namespace NORNERIO.Standard.DevEx
    Public Class clsRibbon
        Public Enum eStyles
            BlueColors
            DarkColors
        End Enum
    End Class
    Public Class clsAccordion
    End Class
End Namespace
