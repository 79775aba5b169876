' Replaces NORNERIO.Standard.RessourcenFiles (the vendor's icon library): blank placeholder icons, one per eIcons16/eIcons32 value.
Namespace NORNERIO.Standard.RessourcenFiles
    Public Enum eIcons16
        AccessServer
        Arrow_Down
        Arrow_Refresh
        Arrow_Up
        BackupDatabase
        Black_Delete_16x16_png
        Black_Refresh_16x16_png
        Black_Reset3_16x16_png
        Cloud
        DataBase_Add
        DataBase_Add2
        DataBase_Empty
        DataBase_Empty2
        DataBase_Server
        Database
        Database_32x32_png
        DeleteList
        DeleteListItems
        EditDataBaseConnection
        EditDataBaseConnection_Gray_Disable
        EditForm
        Editing
        ExportDataBase
        GlobalDataBase_Big_Gray_Disable
        HomeDataBase_Big_Gray_Disable
        ImportBeobachtung
        ImportDatabase
        Info
        Internet
        List_Add
        Log
        OrtGebiet
        ReStartServiceComputer
        SaveDocument
        Sort_Ascending
        StartServiceComputer
        StopServiceComputer
        Sync
        Trash
        World
        mail_new
    End Enum
    Public Enum eIcons32
        DataBase_Add
        Delete
        DownloadCD2
        Info
        ReStartServiceComputer
        Start
        StartServiceComputer
        StopServiceComputer
        VerifyKey
        VistaCleanDoc
        VistaDocDelete
        arrow_down
        arrow_up
        databaseconnection
        save
    End Enum
    Public Class clsRessourcen
        Public Function GetImage(ByVal Icon As eIcons16) As Image
            Return MakeImage(16, CInt(Icon), False)
        End Function
        Public Function GetImage(ByVal Icon As eIcons32) As Image
            Return MakeImage(32, CInt(Icon), False)
        End Function
        Public Function GetImageGray(ByVal Icon As eIcons16) As Image
            Return MakeImage(16, CInt(Icon), True)
        End Function
        Private Shared ReadOnly _Images As New Dictionary(Of String, Image)
        ''' <summary>A blank square with a frame; its tint tells the icons apart, gray for the disabled look. Each is made once.</summary>
        Private Shared Function MakeImage(ByVal Size As Integer, ByVal Number As Integer, ByVal Gray As Boolean) As Image
            Dim sKey As String = Size & "/" & Number & "/" & Gray
            If _Images.ContainsKey(sKey) Then Return _Images(sKey)
            Dim oBitmap As New Bitmap(Size, Size)
            _Images(sKey) = oBitmap
            Dim oColor As Color = If(Gray, Color.Gray, Color.FromArgb(255, (Number * 67) Mod 200, (Number * 113) Mod 200, 160))
            Using g As Graphics = Graphics.FromImage(oBitmap)
                g.Clear(Color.Transparent)
                Using oPen As New Pen(oColor, 2)
                    g.DrawRectangle(oPen, 2, 2, Size - 5, Size - 5)
                End Using
            End Using
            Return oBitmap
        End Function
    End Class
End Namespace
