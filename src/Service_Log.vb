' Provides the log settings panel for a service item, with error-mail options, three logging flags
' and a built-in file browser on the log folder. The constructor sets up the accordion layout and
' then calls RefreshLogs. RefreshLogs embeds a shell ExplorerBrowser pointed at the folder from
' GetProtokolleFolderName, which builds on GetBasePath. LoadSelectedItemData and
' SaveSelectedItemData copy the flags between the check boxes and a clsMBCSServiceItems object.
' Sending the logs is left to the host through the SendProtokolle event.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Service_Log

    Const _AppTitle As String = "MBCS_Service"

    ''' <summary>
    ''' Created on the first RefreshLogs call and then kept, so later refreshes reuse the same
    ''' browser control.
    ''' </summary>
    Private WithEvents _Explorer As Microsoft.WindowsAPICodePack.Controls.WindowsForms.ExplorerBrowser

#Region "Properties"

    ''' <summary>
    ''' Has no backing field: the check box itself holds the value, so reads and writes go straight
    ''' to the UI.
    ''' </summary>
    Public Property Error_SendMail() As Boolean
        Get
            Return Me.chkSendMail.Checked
        End Get
        Set(value As Boolean)
            Me.chkSendMail.Checked = value
        End Set
    End Property
    Public Property Error_SendMail_EMail() As String
        Get
            Return Me.txtSendMailEMail.Value
        End Get
        Set(value As String)
            Me.txtSendMailEMail.Value = value
        End Set
    End Property
    Public Property Error_SendMail_Sender() As String
        Get
            Return Me.txtSendMailSender.Value
        End Get
        Set(value As String)
            Me.txtSendMailSender.Value = value
        End Set
    End Property

#End Region

#Region "Life-Cycle"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.AccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Hidden

        ' Gives the accordion content the panel's full height so all mail settings show without
        ' scrolling, since the scroll bar is hidden above.
        Me.AccordionContentMailVersand.Height = Me.PanelSendMail.Height

        ' Runs in the constructor so the log folder is already shown when the panel first appears.
        Me.RefreshLogs()

    End Sub

#End Region

#Region "Public Methods"

    Public Sub RefreshLogs()

        ' Any exception while resolving or showing the folder is caught and dropped, so it never
        ' reaches the constructor or other callers.
        Try

            ' Guarding creation keeps PanelFiles at a single browser; adding one on every refresh
            ' would stack controls.
            If _Explorer Is Nothing Then

                _Explorer = New Microsoft.WindowsAPICodePack.Controls.WindowsForms.ExplorerBrowser
                With _Explorer
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                Me.PanelFiles.Controls.Add(_Explorer)

            End If

            Dim sFolder As String = GetProtokolleFolderName()
            Dim objShellFolder As Microsoft.WindowsAPICodePack.Shell.ShellObject = Microsoft.WindowsAPICodePack.Shell.ShellObject.FromParsingName(sFolder)

            With _Explorer

                .NavigationOptions.PaneVisibility.Navigation = Microsoft.WindowsAPICodePack.Controls.PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.AdvancedQuery = Microsoft.WindowsAPICodePack.Controls.PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.Preview = Microsoft.WindowsAPICodePack.Controls.PaneVisibilityState.Hide
                .NavigationOptions.PaneVisibility.Commands = Microsoft.WindowsAPICodePack.Controls.PaneVisibilityState.Hide

                ' Content options are applied after navigation to the folder, then Refresh redraws
                ' the view.
                .Navigate(objShellFolder)
                .ContentOptions.NoSubfolders = True
                .ContentOptions.AutoArrange = True
                .ContentOptions.ExtendedTiles = False

                .Refresh()

            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resets only the three logging flags; the mail properties keep their values.
    ''' </summary>
    Public Sub ClearData()

        Me.chkDoWork_LogData.Checked = False
        Me.chkDoWork_LogErros.Checked = False
        Me.chkDoWork_LogCloudDetails.Checked = False

    End Sub

    ''' <summary>
    ''' oLoadedItems must not be Nothing, or the first member access throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub LoadSelectedItemData(ByVal oLoadedItems As clsMBCSServiceItems)

        ' LOG ...
        Me.chkDoWork_LogData.Checked = oLoadedItems.Log_LogData
        Me.chkDoWork_LogErros.Checked = oLoadedItems.Log_LogErrors
        Me.chkDoWork_LogCloudDetails.Checked = oLoadedItems.Log_LogCloudDetails

    End Sub

    ''' <summary>
    ''' Mirrors LoadSelectedItemData and writes the same three flags back, so a load followed by a
    ''' save with no edits leaves the item unchanged.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItems As clsMBCSServiceItems)

        ' LOG ...
        oLoadedItems.Log_LogData = Me.chkDoWork_LogData.Checked
        oLoadedItems.Log_LogErrors = Me.chkDoWork_LogErros.Checked
        oLoadedItems.Log_LogCloudDetails = Me.chkDoWork_LogCloudDetails.Checked

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Carries no data; the handler decides how and where to send the logs.
    ''' </summary>
    Public Event SendProtokolle()

#End Region

#Region "Private Methods"

    Private Sub cmdSendProtokolle_Click(sender As Object, e As EventArgs) Handles cmdSendProtokolle.Click
        RaiseEvent SendProtokolle()
    End Sub

    Private Sub cmdShowProtokolle_Click(sender As Object, e As EventArgs) Handles cmdShowProtokolle.Click
        Dim sPath As String = GetProtokolleFolderName()
        ' Creates the folder first so explorer opens an existing directory, then checks again
        ' before starting it.
        If Not System.IO.Directory.Exists(sPath) Then
            System.IO.Directory.CreateDirectory(sPath)
        End If
        If System.IO.Directory.Exists(sPath) Then
            System.Diagnostics.Process.Start("explorer.exe", sPath)
        End If
    End Sub

    ''' <summary>
    ''' With base path P the result is P\MBCS_Service\Protokolle; an empty or blank base gives ""
    ''' and not a rootless "\MBCS_Service\Protokolle".
    ''' </summary>
    Private Function GetProtokolleFolderName() As String
        Dim sPath As String = GetBasePath()
        If sPath.Trim <> "" Then
            Return sPath & "\MBCS_Service\Protokolle"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Tries the public profile folder (%PUBLIC%) first and falls back to common application data.
    ''' In each case it creates the vendor subfolder if needed and checks it again before returning
    ''' it, and it returns "" only when neither location works.
    ''' </summary>
    Private Function GetBasePath() As String

        If System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString) Then

            If Not System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH") Then
                System.IO.Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH")
            End If
            If System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH") Then
                Return Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH"
            End If

        End If

        If System.IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then

            '=> Windows XP bis alle Systeme
            If Not System.IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then
                System.IO.Directory.CreateDirectory(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH")
            End If
            If System.IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then
                Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH"
            End If

        End If
        Return ""

    End Function

    ''' <summary>
    ''' Builds the config file path on the same base as the log folder, with the same rule that an
    ''' empty base gives "".
    ''' </summary>
    Private Function GetXMLFileName() As String
        Dim sPath As String = GetBasePath()
        If sPath.Trim <> "" Then
            Return sPath & "\MBCS_Service\Config\Config.xml"
        Else
            Return ""
        End If
    End Function

    Private Function GetXMLFolderName() As String
        Dim sPath As String = GetBasePath()
        If sPath.Trim <> "" Then
            Return sPath & "\MBCS_Service\Config"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' With the MouseMove handler below, any collapse is undone as soon as the mouse moves over or
    ''' leaves the accordion, so both groups stay open.
    ''' </summary>
    Private Sub AccordionControl_MouseLeave(sender As Object, e As EventArgs) Handles AccordionControl.MouseLeave
        Me.AccordionControlMailVersand.Expanded = True
        Me.AccordionControlProtokolldateien.Expanded = True
    End Sub

    Private Sub AccordionControl_MouseMove(sender As Object, e As MouseEventArgs) Handles AccordionControl.MouseMove
        Me.AccordionControlMailVersand.Expanded = True
        Me.AccordionControlProtokolldateien.Expanded = True
    End Sub

    Private Sub Service_Log_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
    End Sub

#End Region

End Class
