' Shows the service's log folder in an ExplorerBrowser docked inside PanelExplorer. The
' constructor calls RefreshLogs, which creates the browser once and gets the folder path from
' GetProtokolleFolderName. That path is built on GetBasePath, which prefers the %PUBLIC% folder
' and falls back to the common application data folder, creating a fixed subfolder under the first
' root that exists. Each later call to RefreshLogs reuses the same browser and navigates it again.
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Controls.WindowsForms
Imports Microsoft.WindowsAPICodePack.Controls
Imports System.Drawing.Printing
Imports System.CodeDom
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraDataLayout

Public Class Service_LogItems

    Private Const _AppTitle As String = "MBCS_Service"

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        RefreshLogs()

    End Sub

    ''' <summary>
    ''' Created on the first RefreshLogs call and kept afterwards, so repeated refreshes do not add
    ''' more controls to the panel.
    ''' </summary>
    Private WithEvents _Explorer As ExplorerBrowser

    Public Sub RefreshLogs()
        Try


            If _Explorer Is Nothing Then
                _Explorer = New ExplorerBrowser()
                With _Explorer
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With

                Me.PanelExplorer.Controls.Add(_Explorer)
            End If

            Dim Pfad As String = GetProtokolleFolderName()

            Dim MyShellFolder As ShellObject
            ' Turns the path string into a shell object that Navigate accepts.
            MyShellFolder = ShellObject.FromParsingName(Pfad)

            With _Explorer
                .NavigationOptions.PaneVisibility.Navigation = PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.AdvancedQuery = PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.Preview = PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.Commands = PaneVisibilityState.Hide
                .Navigate(MyShellFolder)
                ' These content options are set after Navigate, and Refresh then reloads the view.
                .ContentOptions.NoSubfolders = True
                .ContentOptions.AutoArrange = True
                .ContentOptions.ExtendedTiles = False
                .Refresh()
            End With
        Catch ex As Exception

        End Try


    End Sub

    Private Function GetProtokolleFolderName() As String

        Dim s As String = GetBasePath()

        ' A blank base path gives "" rather than a path that starts with a backslash. For a base
        ' path X, the result is X\MBCS_Service\Protokolle.
        If s.Trim() <> "" Then
            Return s & "\MBCS_Service\Protokolle"
        End If

        Return ""

    End Function

    Private Function GetBasePath() As String
        If System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString) = True Then
            ' The subfolder is created if it is missing. The Exists check that follows returns the
            ' path only if the folder is really there.
            If System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH") = False Then
                System.IO.Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH")
            End If
            If System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH") Then
                Return Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH"
            End If
        End If
        ' Fallback root, reached when %PUBLIC% is absent or its subfolder is still missing. It
        ' uses the same create-then-check steps.
        If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) = True Then
            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") = False Then
                System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH")
            End If
            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH"
            End If
        End If
        ' When neither root works, the result is "", and GetProtokolleFolderName returns "" too.
        Return ""
    End Function

    Public Event SendProtokolle()

End Class
