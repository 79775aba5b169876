' Lets a user edit the logging settings of a service item and reach its log files.
' LoadSelectedItemData copies three logging flags from a clsMBCSServiceItems record into check
' boxes, and SaveSelectedItemData writes them back. ClearData resets the same three boxes when no
' record is loaded. The mail properties read and write their controls directly. The send button
' only raises SendProtokolle for the host to handle. The show button builds the log folder from a
' shared base path, creates it if needed and opens it in Explorer.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Public Class Service_LogProperties


    ' -----------------------------------------------------------------------------------------------------
    ' Deklarationen
    ' -----------------------------------------------------------------------------------------------------
    ' Anwendung
    Private Const _AppTitle As String = "MBCS_Service"

    ''' <summary>
    ''' Raised without arguments. The panel does no sending itself, so nothing happens unless the
    ''' host handles this event.
    ''' </summary>
    Public Event SendProtokolle()


    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim oRess As New clsRessourcen
        LayoutControlGroupMailVersand.CaptionImageOptions.Image = oRess.GetImage(eIcons16.mail_new)

    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' There is no backing field. The value exists only in the check box, so it reads as whatever
    ''' the control currently shows.
    ''' </summary>
    Public Property Error_SendMail As Boolean
        Get
            Error_SendMail = chkSendMail.Checked
        End Get
        Set(value As Boolean)
            chkSendMail.Checked = value
        End Set
    End Property

    Public Property Error_SendMail_EMail As String
        Get
            Error_SendMail_EMail = txtSendMailEMail.Value
        End Get
        Set(value As String)
            txtSendMailEMail.Value = value
        End Set
    End Property

    Public Property Error_SendMail_Sender As String
        Get
            Error_SendMail_Sender = txtSendMailSender.Value
        End Get
        Set(value As String)
            txtSendMailSender.Value = value
        End Set
    End Property

#End Region

#Region "Daten anzeigen"

    ' Wird verwendet, wenn kein Datensatz geladen ist.
    Public Sub ClearData()

        ' Only the three logging flags are reset; the mail properties keep their current control
        ' values.
        chkDoWork_LogData.Checked = False
        chkDoWork_LogErros.Checked = False
        chkDoWork_LogCloudDetails.Checked = False

    End Sub

    ' Übernimmt die Daten aus dem Records ins Formular.
    Public Sub LoadSelectedItemData(ByVal oLoadedItems As clsMBCSServiceItems)

        ' Mirrors SaveSelectedItemData field for field, so a flag added to one must be added to
        ' the other.
        chkDoWork_LogData.Checked = oLoadedItems.Log_LogData
        chkDoWork_LogErros.Checked = oLoadedItems.Log_LogErrors
        chkDoWork_LogCloudDetails.Checked = oLoadedItems.Log_LogCloudDetails

    End Sub

#End Region

#Region "Daten schreiben"

    ' Holt die Werte der Controls und schreibt sie in die Items.
    Public Sub SaveSelectedItemData(oLoadedItems As clsMBCSServiceItems)

        oLoadedItems.Log_LogData = chkDoWork_LogData.Checked
        oLoadedItems.Log_LogErrors = chkDoWork_LogErros.Checked
        oLoadedItems.Log_LogCloudDetails = chkDoWork_LogCloudDetails.Checked

    End Sub

#End Region

#Region "Protokoll versenden"

    Private Sub cmdSendProtokolle_Click(sender As Object, e As EventArgs) Handles cmdSendProtokolle.Click

        RaiseEvent SendProtokolle()

    End Sub

#End Region

#Region "Protokolle anzeigen"


    Private Sub cmdShowProtokolle_Click(sender As Object, e As EventArgs) Handles cmdShowProtokolle.Click

        ' Verzeichnis anhand der Einstellungen öffnen.
        Dim strPathProtokolle As String = _
                    GetProtokolleFolderName()
        ' The folder is created first so Explorer opens an existing, possibly empty folder. The
        ' second Exists check confirms that creation worked before Explorer is launched.
        If IO.Directory.Exists(strPathProtokolle) = False Then
            IO.Directory.CreateDirectory(strPathProtokolle)
        End If

        If IO.Directory.Exists(strPathProtokolle) Then
            ' The path is wrapped in quotes so that a base path containing spaces reaches Explorer
            ' as a single argument.
            Process.Start("explorer.exe", """" & strPathProtokolle & """")
        End If
    End Sub


    Private Function GetProtokolleFolderName() As String

        Dim strPathBase As String = GetBasePath()

        ' A blank or whitespace-only base means no usable location, and the empty string is passed
        ' on. Otherwise a base "<base>" yields "<base>\MBCS_Service\Protokolle".
        If strPathBase.Trim <> "" Then
            Return strPathBase & "\MBCS_Service\Protokolle"
        Else
            Return ""
        End If

    End Function

    Private Function GetBasePath() As String

        ' The public folder is tried first. If %PUBLIC% is undefined, ExpandEnvironmentVariables
        ' returns the text unchanged, which normally is not an existing directory, so control
        ' falls through to the next location.
        Dim PublicPath As String = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString()
        If IO.Directory.Exists(PublicPath) Then
            If IO.Directory.Exists(PublicPath & "\melrevik GmbH") = False Then
                IO.Directory.CreateDirectory(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH")
            End If

            If IO.Directory.Exists(PublicPath & "\melrevik GmbH") Then
                Return System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH"
            End If
        End If

        ' The second candidate is the machine-wide application data folder, such as
        ' C:\ProgramData, with the same fixed subfolder created under it.
        Dim AllUsersPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If IO.Directory.Exists(AllUsersPath) Then
            If IO.Directory.Exists(AllUsersPath & "\melrevik GmbH") = False Then
                IO.Directory.CreateDirectory(AllUsersPath & "\melrevik GmbH")
            End If

            If IO.Directory.Exists(AllUsersPath & "\melrevik GmbH") Then
                Return AllUsersPath & "\melrevik GmbH"
            End If
        End If

        ' An empty string tells every path helper that neither location could be used.
        Return ""

    End Function

    Private Function GetXMLFileName() As String

        Dim strPathBase As String = GetBasePath()

        If strPathBase.Trim <> "" Then
            ' Uses the same base as the log folder, so the configuration file and the logs share
            ' one MBCS_Service tree.
            Return strPathBase & "\MBCS_Service\Config\Config.xml"
        Else
            Return ""
        End If

    End Function

    Private Function GetXMLFolderName() As String

        Dim strPathBase As String = GetBasePath()

        If strPathBase.Trim <> "" Then
            Return strPathBase & "\MBCS_Service\Config"
        Else
            Return ""
        End If

    End Function

#End Region

End Class
