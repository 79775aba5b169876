' Replaces NORNERIO.Standard.DevEx.clsLayoutControl (the vendor's layout helper).
Namespace NORNERIO.Standard.DevEx
    Public Class clsLayoutControl
    End Class
End Namespace
