' Replaces the vendor's own NORNERIO libraries (not available here): the MultiBaseCS Service configuration (database items and Config.xml).
Imports System.Collections
Imports System.Globalization
Imports System.Reflection
Imports System.Xml.Linq

Namespace NORNERIO.MultiBaseCS.BaseClasses

    ''' <summary>The list of database configurations and the global settings, kept in Config.xml.</summary>
    Public Class clsMBCSServiceItems
        Public Event AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ByVal ErrNumber As Integer, ByVal ErrLine As Integer, ByVal DebugInfo As String)

        Public Property ServiceItems As New List(Of clsMBCSServiceItem)
        Public Property Error_SendMail As Boolean
        Public Property Error_SendMail_EMail As String = ""
        Public Property Error_SendMail_Sender As String = ""
        Public Property Log_LogData As Boolean
        Public Property Log_LogErrors As Boolean = True
        Public Property Log_LogCloudDetails As Boolean
        Public Property Common_Datenpflege As Boolean
        Public Property Common_Datenpflege_Indizes As Boolean
        Public Property Common_Datenpflege_ReduceTransactionProtokoll As Boolean
        Public Property Common_UpdateRefLists As Boolean
        Public Property Common_UpdateTableVersion As Boolean
        Public Property ProxyProperties As New NORNERIO.Standard.BaseClasses.clsProxyProperties

        ''' <summary>Reads the list and the global settings; False when the file is missing or cannot be read.</summary>
        Public Function ReadDataFromXML(ByVal FileName As String) As Boolean
            Try
                ServiceItems.Clear()
                If Not IO.File.Exists(FileName) Then Return False
                clsXmlConfig.ReadObject(XDocument.Load(FileName, LoadOptions.PreserveWhitespace).Root, Me)
                Return True
            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.BaseClasses", "clsMBCSServiceItems", "ReadDataFromXML", Err.Number, 0, FileName)
                Return False
            End Try
        End Function

        ''' <summary>Writes the list (one element per item, one child per property) and the global settings.</summary>
        Public Function SaveDataToXML(ByVal FileName As String) As Boolean
            Try
                ' Line breaks in values (Benutzer-SQL, filters) are written as entities, so they read back unchanged.
                Using oWriter As Xml.XmlWriter = Xml.XmlWriter.Create(FileName, New Xml.XmlWriterSettings With {.Indent = True, .NewLineHandling = Xml.NewLineHandling.Entitize})
                    Call New XDocument(clsXmlConfig.WriteValue("MBCS_Service", Me, GetType(clsMBCSServiceItems))).Save(oWriter)
                End Using
                Return True
            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.BaseClasses", "clsMBCSServiceItems", "SaveDataToXML", Err.Number, 0, FileName)
                Return False
            End Try
        End Function

        ''' <summary>Adds the item unless a configuration with the same connection string is already in the list.</summary>
        Public Function AddServiceItem(ByVal Item As clsMBCSServiceItem) As Boolean
            If ServiceItems.Any(Function(x) String.Equals(x.ConnectionString.Trim, Item.ConnectionString.Trim, StringComparison.OrdinalIgnoreCase)) Then Return False
            ServiceItems.Add(Item)
            Return True
        End Function
    End Class

    ''' <summary>One database configuration of the service.</summary>
    Public Class clsMBCSServiceItem

        Public Structure udtWerbeoTaxonMapping
            Public TaxonID As Integer
            Public TaxonName As String
            Public ID_Art As Integer
            Public Art_Wissenschaftlich As String
        End Structure

        Public Enum eBackupIntervall
            Taeglich = 1
            Woechentlich = 2
            Monatlich = 3
        End Enum

        Private _Application As clsApplication

        Public ReadOnly Property Application As clsApplication
            Get
                If _Application Is Nothing Then _Application = New clsApplication
                Return _Application
            End Get
        End Property

        Public Property GUID_Item As String = Guid.NewGuid.ToString("B").ToUpper
        Public Property ConnectionString As String = ""
        Public Property MaxTryConnectDataBase As Integer = 1
        Public Property Beschreibung As String = ""
        Public Property DataBase_Timeout As Integer = 180

        ' Bearbeitung
        Public Property DoWork As Boolean = True
        Public Property DoCheckWebConnection As Boolean
        Public Property DoWork_AtNight As Boolean
        Public Property DoWork_WorkItems As Boolean
        Public Property DoWork_StartTime As String = "06:00"
        Public Property DoWork_EndTime As String = "21:00"

        ' Datenpflege
        Public Property DoWork_UpdateTableVersion As Boolean
        Public Property DoWork_UpdateRefLists As Boolean
        Public Property DoWork_Datenpflege As Boolean
        Public Property DoWork_Datenpflege_BatBase As Boolean
        Public Property DoWork_Datenpflege_BirdBase As Boolean
        Public Property DoWork_Datenpflege_Indizes As Boolean
        Public Property DoWork_Datenpflege_ReduceTransactionProtokoll As Boolean
        Public Property DoWork_Calc_Raster As Boolean

        ' Geofeatures
        Public Property DoWork_Geofeatures As Boolean
        Public Property Geofeatures_WhereClause_Beobachtungen As String = ""
        Public Property Geofeatures_WhereClause_Orte As String = ""
        Public Property Geofeatures_EPSG As Integer = 4326
        Public Property Geofeatures_GenauigkeitModus_Beobachtungen As NORNERIO.Standard.GIS.clsRefSystemCoords.eGenauigkeitModus = NORNERIO.Standard.GIS.clsRefSystemCoords.eGenauigkeitModus.KeineKoordinaten
        Public Property Geofeatures_DoWork_Beobachtungen As Boolean
        Public Property Geofeatures_DoWork_Orte As Boolean

        ' Regionen
        Public Property DoWork_DatenRegionen As Boolean
        Public Property DatenRegionen_MaxDistance As Integer = 10000
        Public Property DatenRegionen_ShapeFile As String = ""
        Public Property DatenRegionen_ShapeField As String = ""
        Public Property DoWork_DatenRegionen_Bundesland As Boolean
        Public Property DatenRegionen_MaxDistance_Bundesland As Integer = 10000

        ' Datentransfer (Beobachtungen)
        Public Property DoWork_DatenTransfer As Boolean
        Public Property DatenTransfer_ConnectionString As String = ""
        Public Property DatenTransfer_Schema As String = ""
        Public Property DatenTransfer_TableName As String = ""
        Public Property DatenTransfer_WhereClause As String = ""
        Public Property DatenTransfer_EPSG As Integer = 4326
        Public Property DatenTransfer_AttributFields As New List(Of clsEnums.eDataTransferField)
        Public Property DatenTransfer_AttributFields_Captions As New Dictionary(Of clsEnums.eDataTransferField, String)

        ' Datentransfer (transponierte Orte)
        Public Property DoWork_DatenTransferTransponiert As Boolean
        Public Property DatenTransferTransponiert_ConnectionString As String = ""
        Public Property DatenTransferTransponiert_Schema As String = ""
        Public Property DatenTransferTransponiert_TableName As String = ""
        Public Property DatenTransferTransponiert_WhereClause As String = ""
        Public Property DatenTransferTransponiert_EPSG As Integer = 4326
        Public Property DatenTransferTransponiert_JahrVon As Integer
        Public Property DatenTransferTransponiert_JahrBis As Integer
        Public Property DatenTransferTransponiert_AttributFields As New List(Of clsEnums.eDataTransferFieldTransponiert)
        Public Property DatenTransferTransponiert_AttributFields_Captions As New Dictionary(Of clsEnums.eDataTransferFieldTransponiert, String)

        ' Cloud
        Public Property DoWork_Cloud As Boolean
        Public Property Cloud_UserName As String = ""
        Public Property Cloud_Password As String = ""
        Public Property Cloud_Modus As clsCloudSync.eCloudModus = clsCloudSync.eCloudModus.Synchronisation
        Public Property Cloud_SyncAllMasterData As Boolean
        Public Property Cloud_SyncAllDaten As Boolean
        Public Property Cloud_SyncAllAufnahmen As Boolean
        Public Property Cloud_SyncAllGeometrie As Boolean
        Public Property Cloud_SyncAllMonitoring As Boolean
        Public Property PicturePath As String = ""

        ' Export Werbeo
        Public Property DoWork_Werbeo_Export As Boolean
        Public Property Werbeo_Export_UseNoRealObservers As Boolean
        Public Property Werbeo_Export_FailOnError As Boolean
        Public Property Werbeo_Export_Filter As String = ""
        Public Property Werbeo_Export_Username As String = ""
        Public Property Werbeo_Export_Password As String = ""
        Public Property Werbeo_Export_ID_Portal As Integer
        Public Property Werbeo_Export_ID_Survey As Integer
        ''' <summary>Keyed by the local ID_Art.</summary>
        Public Property Werbeo_Export_Mapping As New Dictionary(Of Integer, udtWerbeoTaxonMapping)

        ' Import Werbeo
        Public Property DoWork_Werbeo_Import As Boolean
        Public Property Werbeo_Import_ChangedBeobachtungen As Boolean
        Public Property Werbeo_Import_OnlyArten As Boolean
        Public Property Werbeo_Import_OnlyWithCoords As Boolean
        Public Property Werbeo_Import_OnlyProtectedArten As Boolean
        Public Property Werbeo_Import_WriteDataToUserFields As Boolean
        Public Property Werbeo_Import_Username As String = ""
        Public Property Werbeo_Import_Password As String = ""
        Public Property Werbeo_Import_ID_Portal As Integer
        Public Property Werbeo_Import_ID_Survey As Integer
        Public Property Werbeo_Import_GUID_Herkunft As String = ""
        Public Property Werbeo_Import_Herkunft As String = ""
        Public Property Werbeo_Import_DatumStart As Date?
        Public Property Werbeo_Import_DatumEnde As Date?
        ''' <summary>Keyed by the Werbeo TaxonID.</summary>
        Public Property Werbeo_Import_Mapping As New Dictionary(Of Integer, udtWerbeoTaxonMapping)

        ' Benutzer-SQL
        Public Property DoWork_UserSQL As Boolean
        Public Property UserSQL As New List(Of String)

        ' Datensicherung
        Public Property DoWork_Backup As Boolean
        Public Property BackupPath As String = ""
        Public Property BackupCopyPath As String = ""
        Public Property BackupCopyFile As Boolean
        Public Property BackupFiles As Integer = 1
        Public Property BackupCopyFiles As Integer = 4
        Public Property BackupIntervall As eBackupIntervall = eBackupIntervall.Taeglich

        ''' <summary>Takes over an OLE DB connection string (Provider=...;Data Source=...;Initial Catalog=...;User ID=...;Password=...).</summary>
        Public Sub FromConnectionString(ByVal sConnectionString As String)
            ConnectionString = sConnectionString.Trim
        End Sub

        Private Function Parts() As NORNERIO.Standard.Components.clsUDLData
            Parts = New NORNERIO.Standard.Components.clsUDLData
            Parts.FromConnectionString(ConnectionString)
        End Function

        ''' <summary>Database and server, e.g. "mbcs (localhost)".</summary>
        Public ReadOnly Property DisplayText As String
            Get
                Dim oParts = Parts()
                If oParts.DataSource.Trim = "" Then Return oParts.InitialCatalog.Trim
                Return oParts.InitialCatalog.Trim & " (" & oParts.DataSource.Trim & ")"
            End Get
        End Property

        ''' <summary>The database system from the provider; a SQL Server on this machine counts as local.</summary>
        Public ReadOnly Property DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
            Get
                Dim oParts = Parts()
                Dim sServer As String = oParts.DataSource.Split("\"c, ","c)(0).Trim.ToLower
                If oParts.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLServer AndAlso {"localhost", "(local)", ".", "127.0.0.1", Environment.MachineName.ToLower}.Contains(sServer) Then Return NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLLocal
                Return oParts.DBMS
            End Get
        End Property

        ''' <summary>Opens the database (up to MaxTryConnectDataBase tries) into Application.Database.OLEDBConnection.</summary>
        Public Function ConnectDataBase(ByRef strError As String) As Boolean
            Dim oAccess As New NORNERIO.Standard.Components.clsAccess
            For i As Integer = 1 To Math.Max(1, MaxTryConnectDataBase)
                Try
                    Dim oConnection As Object = oAccess.ConnectDataBase_ConnectionString(ConnectionString, False)
                    oAccess.OpenConnection(oConnection)
                    Application.Database.OLEDBConnection = oConnection
                    Return True
                Catch ex As Exception
                    strError = ex.GetBaseException.Message
                End Try
            Next
            Return False
        End Function
    End Class

    ''' <summary>Writes objects to XML and back by reflection: one child element per read/write property (or structure field), lists and dictionaries as Item elements.</summary>
    Friend Class clsXmlConfig

        Private Shared Function Props(ByVal t As Type) As IEnumerable(Of PropertyInfo)
            Return t.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters.Length = 0)
        End Function

        Private Shared Function IsScalar(ByVal t As Type) As Boolean
            Return t Is GetType(String) OrElse t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(Date) OrElse t Is GetType(Decimal) OrElse Nullable.GetUnderlyingType(t) IsNot Nothing
        End Function

        Private Shared Function ToText(ByVal Value As Object) As String
            If TypeOf Value Is Date Then Return CDate(Value).ToString("o", CultureInfo.InvariantCulture)
            If TypeOf Value Is IFormattable Then Return CType(Value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return Value.ToString
        End Function

        Private Shared Function FromText(ByVal Text As String, ByVal t As Type) As Object
            If Nullable.GetUnderlyingType(t) IsNot Nothing Then
                If Text = "" Then Return Nothing
                t = Nullable.GetUnderlyingType(t)
            End If
            If t Is GetType(String) Then Return Text
            If t.IsEnum Then Return [Enum].Parse(t, Text)
            If t Is GetType(Date) Then Return Date.Parse(Text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            Return Convert.ChangeType(Text, t, CultureInfo.InvariantCulture)
        End Function

        Public Shared Function WriteValue(ByVal Name As String, ByVal Value As Object, ByVal t As Type) As XElement
            Dim x As New XElement(Name)
            If Value Is Nothing Then Return x
            If TypeOf Value Is IDictionary Then
                For Each kv As DictionaryEntry In CType(Value, IDictionary)
                    Dim xItem As XElement = WriteValue("Item", kv.Value, t.GetGenericArguments()(1))
                    xItem.SetAttributeValue("Key", ToText(kv.Key))
                    x.Add(xItem)
                Next
            ElseIf TypeOf Value Is IList Then
                For Each v As Object In CType(Value, IList)
                    x.Add(WriteValue("Item", v, t.GetGenericArguments()(0)))
                Next
            ElseIf IsScalar(t) Then
                x.Value = ToText(Value)
            ElseIf t.IsValueType Then
                For Each f As FieldInfo In t.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    x.Add(WriteValue(f.Name, f.GetValue(Value), f.FieldType))
                Next
            Else
                For Each p As PropertyInfo In Props(t)
                    x.Add(WriteValue(p.Name, p.GetValue(Value, Nothing), p.PropertyType))
                Next
            End If
            Return x
        End Function

        Public Shared Function ReadValue(ByVal x As XElement, ByVal t As Type) As Object
            If GetType(IDictionary).IsAssignableFrom(t) Then
                Dim d As IDictionary = CType(Activator.CreateInstance(t), IDictionary)
                For Each xItem As XElement In x.Elements("Item")
                    d(FromText(xItem.Attribute("Key").Value, t.GetGenericArguments()(0))) = ReadValue(xItem, t.GetGenericArguments()(1))
                Next
                Return d
            ElseIf GetType(IList).IsAssignableFrom(t) Then
                Dim l As IList = CType(Activator.CreateInstance(t), IList)
                For Each xItem As XElement In x.Elements("Item")
                    l.Add(ReadValue(xItem, t.GetGenericArguments()(0)))
                Next
                Return l
            ElseIf IsScalar(t) Then
                Return FromText(x.Value, t)
            ElseIf t.IsValueType Then
                Dim o As ValueType = CType(Activator.CreateInstance(t), ValueType)
                For Each f As FieldInfo In t.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    If x.Element(f.Name) IsNot Nothing Then f.SetValue(o, ReadValue(x.Element(f.Name), f.FieldType))
                Next
                Return o
            End If
            Dim oObject As Object = Activator.CreateInstance(t)
            ReadObject(x, oObject)
            Return oObject
        End Function

        ''' <summary>Sets each property that has an element; missing elements keep the defaults.</summary>
        Public Shared Sub ReadObject(ByVal x As XElement, ByVal Target As Object)
            For Each p As PropertyInfo In Props(Target.GetType)
                If x.Element(p.Name) IsNot Nothing Then p.SetValue(Target, ReadValue(x.Element(p.Name), p.PropertyType), Nothing)
            Next
        End Sub
    End Class

End Namespace
