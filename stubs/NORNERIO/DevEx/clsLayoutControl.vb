' Replaces NORNERIO.Standard.DevEx.clsLayoutControl (the vendor's layout helper).
Namespace NORNERIO.Standard.DevEx
    Public Class clsLayoutControl
        ''' <summary>Gives the layout control's Root group the caption and icon that it shows as its header.</summary>
        Public Sub AddHeader(ByVal oLayoutControl As DevExpress.XtraLayout.LayoutControl, ByVal Caption As String, ByVal Icon As NORNERIO.Standard.RessourcenFiles.eIcons16)
            oLayoutControl.Root.Text = Caption
            oLayoutControl.Root.CaptionImageOptions.Image = New NORNERIO.Standard.RessourcenFiles.clsRessourcen().GetImage(Icon)
        End Sub
    End Class
End Namespace
