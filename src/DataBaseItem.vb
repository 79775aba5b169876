''' <summary>
''' Holds one item's GUID, Name, Beschreibung and Icon as settable properties, without validation.
''' </summary>
Public Class DataBaseItem
    Public Property GUID As String
    Public Property Name As String
    Public Property Beschreibung As String
    Public Property Icon As Image
End Class
