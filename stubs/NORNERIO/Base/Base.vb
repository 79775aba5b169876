' Replaces the vendor's own NORNERIO libraries (not available here): the application object, registry, proxy, form status and file search helpers.
Imports System.IO
Imports Microsoft.Win32

Namespace NORNERIO.Standard.BaseClasses

    ''' <summary>Proxy settings kept in Config.xml. ProxyType: 0 = kein Proxy, 1 = Systemeinstellung, 2 = manuell (URL, Port, Benutzer).</summary>
    Public Class clsProxyProperties
        Public Property ProxyType As Integer = 1
        Public Property URL As String = ""
        Public Property Port As Integer
        Public Property UserName As String = ""
        Public Property Password As String = ""
    End Class

    ''' <summary>Settings in the registry (Mono keeps them under ~/.mono/registry).</summary>
    Public Class clsRegistry
        Public Enum eRegistryType
            CurrentUser
            HKEY_LOCAL_MACHINE
        End Enum

        Private Shared Function Root(ByVal RegType As eRegistryType) As RegistryKey
            Return If(RegType = eRegistryType.HKEY_LOCAL_MACHINE, Registry.LocalMachine, Registry.CurrentUser)
        End Function

        Public Function GetSetting(ByVal RegType As eRegistryType, ByVal Key As String, ByVal Name As String, ByVal DefaultValue As Object) As Object
            Using oKey As RegistryKey = Root(RegType).OpenSubKey(Key)
                If oKey Is Nothing Then Return DefaultValue
                Return oKey.GetValue(Name, DefaultValue)
            End Using
        End Function

        Public Sub SaveSetting(ByVal RegType As eRegistryType, ByVal Key As String, ByVal Name As String, ByVal Value As Object)
            Using oKey As RegistryKey = Root(RegType).CreateSubKey(Key)
                oKey.SetValue(Name, Value)
            End Using
        End Sub
    End Class

End Namespace

Namespace NORNERIO.Standard.Components

    ''' <summary>Keeps a window's position, size and state in the registry (HKCU\Software\melrevik GmbH\AppTitle\FormStatus\FormName).</summary>
    Public Class clsControls
        Private ReadOnly _Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
        Private Const _CU As NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType = NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.CurrentUser

        Public Sub RestoreFormStatus(ByVal Form As Form, ByVal AppTitle As String, ByVal FormName As String, ByVal DefaultWidth As Integer, ByVal DefaultHeight As Integer, ByVal DefaultLeft As Integer, ByVal DefaultTop As Integer, ByVal DefaultStartPosition As FormStartPosition, ByVal DefaultWindowState As FormWindowState)
            Dim sKey As String = "Software\melrevik GmbH\" & AppTitle & "\FormStatus\" & FormName
            Dim nLeft As Integer = CInt(_Registry.GetSetting(_CU, sKey, "Left", DefaultLeft))
            Dim nTop As Integer = CInt(_Registry.GetSetting(_CU, sKey, "Top", DefaultTop))
            Form.Size = New Size(Math.Max(Form.MinimumSize.Width, CInt(_Registry.GetSetting(_CU, sKey, "Width", DefaultWidth))), Math.Max(Form.MinimumSize.Height, CInt(_Registry.GetSetting(_CU, sKey, "Height", DefaultHeight))))
            If nLeft >= 0 AndAlso nTop >= 0 Then
                Form.StartPosition = FormStartPosition.Manual
                Form.Location = New Point(nLeft, nTop)
            Else
                Form.StartPosition = DefaultStartPosition
            End If
            Form.WindowState = CType(CInt(_Registry.GetSetting(_CU, sKey, "WindowState", CInt(DefaultWindowState))), FormWindowState)
        End Sub

        Public Sub SaveFormStatus(ByVal Form As Form, ByVal AppTitle As String, ByVal FormName As String)
            Dim sKey As String = "Software\melrevik GmbH\" & AppTitle & "\FormStatus\" & FormName
            Dim oBounds As Rectangle = If(Form.WindowState = FormWindowState.Normal, Form.Bounds, Form.RestoreBounds)
            _Registry.SaveSetting(_CU, sKey, "Left", oBounds.Left)
            _Registry.SaveSetting(_CU, sKey, "Top", oBounds.Top)
            _Registry.SaveSetting(_CU, sKey, "Width", oBounds.Width)
            _Registry.SaveSetting(_CU, sKey, "Height", oBounds.Height)
            _Registry.SaveSetting(_CU, sKey, "WindowState", CInt(If(Form.WindowState = FormWindowState.Minimized, FormWindowState.Normal, Form.WindowState)))
        End Sub
    End Class

    ''' <summary>Collects the files matching a pattern in a folder and its subfolders.</summary>
    Public Class clsFileSearch
        Private ReadOnly _DirectoryPattern As String
        Public ReadOnly Property Files As New List(Of FileInfo)

        Public Sub New(ByVal Directory As String, ByVal FilePattern As String, ByVal DirectoryPattern As String)
            _DirectoryPattern = DirectoryPattern
        End Sub

        Public Sub Search(ByVal Folder As DirectoryInfo, ByVal FilePattern As String, ByVal Progress As Object)
            Files.AddRange(Folder.GetFiles(FilePattern))
            For Each oSub As DirectoryInfo In Folder.GetDirectories(_DirectoryPattern)
                Search(oSub, FilePattern, Progress)
            Next
        End Sub
    End Class

End Namespace

Namespace NORNERIO.MultiBaseCS.BaseClasses

    Public Enum eAppType
        MBCS_Service = 1
    End Enum

    ''' <summary>Help topics of the program (one per section of frmMain).</summary>
    Public Enum eHelpContext
        cMBCS_Service
        cfrmMain
        cfrmMain_CommonDatabase
        cfrmMain_Datenpflege
        cfrmMain_BenutzerSQL
        cfrmMain_Cloud
        cfrmMain_Export
        cfrmMain_ImportWerbeo
        cfrmMain_Geofeatures
        cfrmMain_LogItems
        cfrmMain_ProxySettings
        cfrmMain_Datensicherung
        cfrmMain_DatenRegionen
        cfrmMain_DatenTransfer
        cfrmMain_TransferTransponiert
    End Enum

    ''' <summary>The application object: shared helpers (NetObjects), proxy, version, help and the open database.</summary>
    Public Class clsApplication
        Public ReadOnly Property NetObjects As New clsNetObjects
        Public ReadOnly Property Proxy As New clsProxy
        Public ReadOnly Property Version As New clsVersion
        Public ReadOnly Property Database As New clsDatabase
        Public ReadOnly Property System As clsSystem

        Public Sub New()
            System = New clsSystem(Me)
        End Sub
    End Class

    Public Class clsNetObjects
        Public ReadOnly Property Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
        Public ReadOnly Property Access As New NORNERIO.Standard.Components.clsAccess With {.ReturnsNothingOnError = True}
        Public ReadOnly Property RessourcenFiles As New NORNERIO.Standard.RessourcenFiles.clsRessourcen
        Public ReadOnly Property Functions As New clsFunctions
    End Class

    Public Class clsProxy
        ''' <summary>Applies the proxy settings to all web requests of the program.</summary>
        Public Sub SetProxy(ByVal Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties)
            If Proxy Is Nothing Then Exit Sub
            ' ProxyType as ProxySettings.Modus: 0 no proxy, 1 the system's settings, 2 manual.
            Select Case Proxy.ProxyType
                Case 0
                    Net.WebRequest.DefaultWebProxy = New Net.WebProxy()
                Case 2
                    If Proxy.URL.Trim = "" Then Exit Sub
                    Dim oProxy As New Net.WebProxy(Proxy.URL.Trim, Proxy.Port)
                    If Proxy.UserName.Trim <> "" Then oProxy.Credentials = New Net.NetworkCredential(Proxy.UserName, Proxy.Password)
                    Net.WebRequest.DefaultWebProxy = oProxy
                Case Else
                    Net.WebRequest.DefaultWebProxy = Net.WebRequest.GetSystemWebProxy()
            End Select
        End Sub
    End Class

    Public Class clsVersion
        Public Property Version_Major As Integer
        Public Property Version_Minor As Integer
        Public Property Version_Build As Integer
        Public Property AppType As eAppType = eAppType.MBCS_Service
        Public ReadOnly Property Version As String
            Get
                Return Version_Major & "." & Version_Minor & "." & Version_Build
            End Get
        End Property
        Public ReadOnly Property AppTitle As String
            Get
                Return "MultiBaseCS Service"
            End Get
        End Property
    End Class

    Public Class clsDatabase
        ''' <summary>The open connection of the database (set by clsMBCSServiceItem.ConnectDataBase).</summary>
        Public Property OLEDBConnection As Object
    End Class

    Public Class clsSystem
        Private ReadOnly _App As clsApplication
        Public Sub New(ByVal App As clsApplication)
            _App = App
        End Sub
        ''' <summary>Opens the program's help file at the topic of the context with the Windows help viewer (hh.exe).</summary>
        Public Sub ShowHelp(ByVal HelpContext As eHelpContext, ByVal Topic As String)
            Dim sHelpFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _App.Version.AppType.ToString() & ".chm")
            Process.Start("hh.exe", "-mapid " & CInt(HelpContext) & " """ & sHelpFile & If(Topic.Trim = "", "", "::/" & Topic.Trim) & """")
        End Sub
    End Class

End Namespace
