' Replaces Microsoft.WindowsAPICodePack (the Windows shell Explorer view, not available here):
' the ExplorerBrowser is a list of the files of the folder it navigates to.
Namespace Microsoft.WindowsAPICodePack.Shell

    ''' <summary>A shell item: here just the path of a file or folder.</summary>
    Public Class ShellObject
        Public ReadOnly Property ParsingName As String

        Private Sub New(path As String)
            ParsingName = path
        End Sub

        Public Shared Function FromParsingName(parsingName As String) As ShellObject
            Return New ShellObject(parsingName)
        End Function
    End Class

End Namespace

Namespace Microsoft.WindowsAPICodePack.Controls

    Public Enum PaneVisibilityState
        DoNotCare
        Hide
        Show
    End Enum

    Public Class ExplorerBrowserPaneVisibility
        Public Property Navigation As PaneVisibilityState
        Public Property AdvancedQuery As PaneVisibilityState
        Public Property Preview As PaneVisibilityState
        Public Property Commands As PaneVisibilityState
    End Class

    Public Class ExplorerBrowserNavigationOptions
        Public ReadOnly Property PaneVisibility As New ExplorerBrowserPaneVisibility
    End Class

    Public Class ExplorerBrowserContentOptions
        ''' <summary>True: only files are listed, no subfolders.</summary>
        Public Property NoSubfolders As Boolean
        Public Property AutoArrange As Boolean
        Public Property ExtendedTiles As Boolean
    End Class

End Namespace

Namespace Microsoft.WindowsAPICodePack.Controls.WindowsForms

    ''' <summary>Lists name, date and size of the entries of the folder last navigated to; Refresh reads it again.</summary>
    Public Class ExplorerBrowser
        Inherits UserControl

        Private ReadOnly _Liste As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
        Private _Ordner As String = ""

        ''' <summary>
        ''' Of these options, the listing uses only NoSubfolders. Pane visibility, AutoArrange and
        ''' ExtendedTiles are only stored, whereas the Windows shell view applies them.
        ''' </summary>
        Public ReadOnly Property NavigationOptions As New ExplorerBrowserNavigationOptions
        Public ReadOnly Property ContentOptions As New ExplorerBrowserContentOptions

        Public Sub New()
            _Liste.Columns.Add("Name", 250)
            _Liste.Columns.Add("Änderungsdatum", 130)
            _Liste.Columns.Add("Größe", 90, HorizontalAlignment.Right)
            Controls.Add(_Liste)
        End Sub

        Public Sub Navigate(shellObject As Shell.ShellObject)
            _Ordner = shellObject.ParsingName
            Auflisten()
        End Sub

        Public Overrides Sub Refresh()
            Auflisten()
            MyBase.Refresh()
        End Sub

        Private Sub Auflisten()
            Dim d As New IO.DirectoryInfo(_Ordner)
            _Liste.BeginUpdate()
            _Liste.Items.Clear()
            If d.Exists Then
                If Not ContentOptions.NoSubfolders Then
                    For Each u As IO.DirectoryInfo In d.GetDirectories.OrderBy(Function(x) x.Name)
                        _Liste.Items.Add(New ListViewItem({u.Name, u.LastWriteTime.ToString("g"), ""}))
                    Next
                End If
                For Each f As IO.FileInfo In d.GetFiles.OrderBy(Function(x) x.Name)
                    _Liste.Items.Add(New ListViewItem({f.Name, f.LastWriteTime.ToString("g"), Math.Ceiling(f.Length / 1024.0) & " KB"}))
                Next
            End If
            _Liste.EndUpdate()
        End Sub

    End Class

End Namespace
