' Replaces Microsoft.WindowsAPICodePack (not available here).
Namespace Microsoft.WindowsAPICodePack.Controls.WindowsForms
    Public Class ExplorerBrowser
        Inherits System.Windows.Forms.UserControl
    End Class
End Namespace
