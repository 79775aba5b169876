' Replaces the vendor's own NORNERIO libraries (not available here): the MultiBaseCS Cloud client, answering from the accounts file named by MBCS_CLOUD_DATA (unset or missing: the service can't be reached).
Imports System.Xml.Linq

Namespace NORNERIO.MultiBaseCS.BaseClasses

    ''' <summary>
    ''' Sign-in at the MultiBaseCS Cloud. Username is "user" or "user#cloud id"; after CheckLoginData the
    ''' rights and name of that cloud are known.
    ''' </summary>
    Public Class clsCloudService
        Protected _Application As clsApplication
        Protected _Cloud As XElement = Nothing
        Private _Access As XElement = Nothing

        Public Property IsCheckWebConnection As Boolean
        Public Property IsQueryLogin As Boolean
        Public Property IsForSync As Boolean
        Public Property Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties
        Public Property Username As String = ""
        Public Property Password As String = ""

        Public Sub New(ByVal oApplication As clsApplication)
            _Application = oApplication
        End Sub

        ''' <summary>The accounts file, or Nothing when the service can't be reached.</summary>
        Private Shared Function LoadData() As XElement
            Dim f As String = Environment.GetEnvironmentVariable("MBCS_CLOUD_DATA")
            If String.IsNullOrEmpty(f) OrElse Not IO.File.Exists(f) Then Return Nothing
            Return XDocument.Load(f).Root
        End Function

        Private Function FindAccount(ByVal oRoot As XElement) As XElement
            Dim sUser As String = Username.Split("#"c)(0).Trim
            Return oRoot.Elements("Account").FirstOrDefault(Function(a) String.Equals(a.@User, sUser, StringComparison.OrdinalIgnoreCase) AndAlso a.@Password = Password)
        End Function

        ''' <summary>Without IsCheckWebConnection no check is made and a connection is assumed.</summary>
        Public Function HasWebConnection() As Boolean
            Return Not IsCheckWebConnection OrElse LoadData() IsNot Nothing
        End Function

        ''' <summary>True when the program version is at least the service's MinVersion.</summary>
        Public Function CheckVersion(ByVal Major As Integer, ByVal Minor As Integer, ByVal Build As Integer) As Boolean
            Dim oRoot As XElement = LoadData()
            If oRoot Is Nothing Then Throw New Net.WebException(GetErrorCodeText(-3))
            Return New Version(Major, Minor, Math.Max(Build, 0)) >= Version.Parse(oRoot.@MinVersion)
        End Function

        ''' <summary>The clouds (ID_Cloud, Bezeichnung) of the account; Nothing with sErr set when the login fails.</summary>
        Public Function GetClouds(ByRef sErr As String) As DataSet
            Dim oRoot As XElement = LoadData()
            If oRoot Is Nothing Then sErr = GetErrorCodeText(-3) : Return Nothing
            Dim oAccount As XElement = FindAccount(oRoot)
            If oAccount Is Nothing Then sErr = GetErrorCodeText(0) : Return Nothing

            Dim t As New DataTable("Clouds")
            t.Columns.Add("ID_Cloud", GetType(Integer))
            t.Columns.Add("Bezeichnung", GetType(String))
            For Each oAccess As XElement In oAccount.Elements("Access")
                Dim oCloud As XElement = oRoot.Elements("Cloud").FirstOrDefault(Function(c) c.@ID = oAccess.@Cloud)
                If oCloud IsNot Nothing Then t.Rows.Add(CInt(oCloud.@ID), oCloud.@Bezeichnung)
            Next
            Dim ds As New DataSet
            ds.Tables.Add(t)
            Return ds
        End Function

        ''' <summary>1 = logged in, 0 = wrong user/password, -1 = no cloud number, -2 = no access to the cloud, -3 = not reachable.</summary>
        Public Function CheckLoginData(ByRef sErr As String) As Integer
            Dim Ret As Integer
            Dim oRoot As XElement = LoadData()
            Dim sParts() As String = Username.Split("#"c)
            _Cloud = Nothing
            _Access = Nothing

            If oRoot Is Nothing Then
                Ret = -3
            ElseIf FindAccount(oRoot) Is Nothing Then
                Ret = 0
            ElseIf sParts.Length < 2 Then
                Ret = -1
            Else
                _Access = FindAccount(oRoot).Elements("Access").FirstOrDefault(Function(a) a.@Cloud = sParts(1).Trim)
                _Cloud = oRoot.Elements("Cloud").FirstOrDefault(Function(c) c.@ID = sParts(1).Trim)
                Ret = If(_Access Is Nothing OrElse _Cloud Is Nothing, -2, 1)
            End If

            If Ret < 1 Then
                _Cloud = Nothing
                _Access = Nothing
                sErr = GetErrorCodeText(Ret)
            End If
            Return Ret
        End Function

        Public Function CanDownloadData() As Boolean
            Return _Access IsNot Nothing AndAlso CBool(_Access.@Download)
        End Function

        Public Function CanUploadData() As Boolean
            Return _Access IsNot Nothing AndAlso CBool(_Access.@Upload)
        End Function

        Public Function CloudLimitReached() As Boolean
            Return _Cloud IsNot Nothing AndAlso CBool(_Cloud.@LimitReached)
        End Function

        Public Function GetCloudName() As String
            Return If(_Cloud Is Nothing, "", _Cloud.@Bezeichnung)
        End Function

        Public Function GetErrorCodeText(ByVal ErrCode As Integer) As String
            Select Case ErrCode
                Case Is > 0 : Return "Anmeldung erfolgreich."
                Case 0 : Return "Benutzername oder Kennwort ist falsch."
                Case -1 : Return "Der Benutzername enthält keine Cloud-Nummer."
                Case -2 : Return "Das Benutzerkonto hat keinen Zugriff auf diese Cloud."
                Case Else : Return "Der MultiBaseCS Cloud-Dienst ist nicht erreichbar."
            End Select
        End Function
    End Class

    ''' <summary>One table that the cloud synchronisation handles; ID_Parameter holds its last download.</summary>
    Public Class clsCloudTable
        Public Property TableName As String
        Public Property ID_Parameter As Integer
    End Class

    ''' <summary>Cloud synchronisation: the synced tables and the cloud's counts. Account_Password takes the stored (encrypted) password.</summary>
    Public Class clsCloudSync
        Inherits clsCloudService

        Public Enum eCloudModus
            Synchronisation = 1
            NurUpload = 2
            NurDownload = 3
        End Enum

        Public ReadOnly Property CloudTables As New List(Of clsCloudTable) From {
            New clsCloudTable With {.TableName = "tblHerkunft", .ID_Parameter = 1004},
            New clsCloudTable With {.TableName = "tblBeobachter", .ID_Parameter = 1003},
            New clsCloudTable With {.TableName = "tblGeometrie", .ID_Parameter = 1002},
            New clsCloudTable With {.TableName = "tblDaten", .ID_Parameter = 1001}}

        Public Sub New(ByVal oApplication As clsApplication)
            MyBase.New(oApplication)
        End Sub

        Public Property Account_UserName As String
            Get
                Return Username
            End Get
            Set(value As String)
                Username = value
            End Set
        End Property

        Private _Account_Password As String = ""
        Public Property Account_Password As String
            Get
                Return _Account_Password
            End Get
            Set(value As String)
                _Account_Password = value
                Password = NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(value)
            End Set
        End Property

        ''' <summary>Rows of the table in the cloud of the account; 0 when the login fails.</summary>
        Public Function GetNumInCloud(ByVal TableName As String) As Integer
            If CheckLoginData("") < 1 Then Return 0
            Dim oCount As XElement = _Cloud.Elements("Count").FirstOrDefault(Function(c) String.Equals(c.@Table, TableName, StringComparison.OrdinalIgnoreCase))
            Return If(oCount Is Nothing, 0, CInt(oCount.@Value))
        End Function
    End Class

End Namespace
