' Stand-in for the worker of the MultiBaseCS Service (NORNERIO.MultiBaseCS.Interfaces.MBCSService), which can't be had here:
' a test run reads the saved Config.xml, tries each active database's connection for real and reports the steps that its
' settings turn on, without running them.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace NORNERIO.MultiBaseCS.Interfaces
    Public Class MBCSService
        Public Event AddLogItem(ByVal LogText As String)

        Private _Cancel As Boolean
        Public Property Version_Major As Integer
        Public Property Version_Minor As Integer
        Public Property Version_Build As Integer
        Public ReadOnly Property IsInWork As Boolean

        Public Sub CancelWork()
            _Cancel = True
        End Sub

        Public Sub StartWork()
            Dim oItems As New clsMBCSServiceItems
            _IsInWork = True
            _Cancel = False
            Try
                Log("MultiBaseCS Service " & Version_Major & "." & Version_Minor & "." & Version_Build & ": Bearbeitung gestartet")
                If Not oItems.ReadDataFromXML(ConfigFileName()) Then
                    Log("Die Konfiguration " & ConfigFileName() & " konnte nicht gelesen werden.")
                    Exit Sub
                End If
                For Each oItem As clsMBCSServiceItem In oItems.ServiceItems
                    If _Cancel Then Exit For
                    If Not oItem.DoWork Then Continue For
                    DoWorkItem(oItem)
                Next
                If _Cancel Then Log("Bearbeitung abgebrochen")
            Finally
                _IsInWork = False
            End Try
        End Sub

        Private Sub DoWorkItem(ByVal oItem As clsMBCSServiceItem)
            Dim sError As String = ""
            Log("Datenbank: " & oItem.DisplayText)
            If Not oItem.ConnectDataBase(sError) Then
                Log("Verbindung zur Datenbank fehlgeschlagen: " & sError)
                Exit Sub
            End If
            Log("Verbindung zur Datenbank hergestellt")
            Dim oSteps As New List(Of KeyValuePair(Of Boolean, String)) From {
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Datenpflege, "Datenpflege"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Geofeatures, "Geofeatures (EPSG " & oItem.Geofeatures_EPSG & ")"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_DatenRegionen OrElse oItem.DoWork_DatenRegionen_Bundesland, "Regionen"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_DatenTransfer, "Datentransfer (Beobachtungen) nach " & oItem.DatenTransfer_TableName),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_DatenTransferTransponiert, "Datentransfer (Transp. Orte) nach " & oItem.DatenTransferTransponiert_TableName),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Cloud, "MultiBaseCS Cloud (" & oItem.Cloud_Modus.ToString & ")"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Werbeo_Export, "Export: Werbeo"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Werbeo_Import, "Import: Werbeo"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_UserSQL, "Benutzer-SQL (" & oItem.UserSQL.Count & " Anweisungen)"),
                New KeyValuePair(Of Boolean, String)(oItem.DoWork_Backup, "Datensicherung nach " & oItem.BackupPath)}
            For Each oStep In oSteps.Where(Function(s) s.Key)
                If _Cancel Then Exit For
                Log("Schritt: " & oStep.Value)
            Next
            oItem.Application.NetObjects.Access.CloseConnection(oItem.Application.Database.OLEDBConnection)
        End Sub

        Private Sub Log(ByVal Text As String)
            RaiseEvent AddLogItem(Now.ToLongTimeString & ": " & Text)
        End Sub

        ''' <summary>Config.xml in the service's folder: BasisPath from the registry, else %PUBLIC%\melrevik GmbH.</summary>
        Private Shared Function ConfigFileName() As String
            Dim oRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry
            Dim sBase As String = oRegistry.GetSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\MBCS_Service", "BasisPath", "")
            ' The same folder as frmMain's BasePath and GetXMLFileName.
            If sBase.Trim <> "" AndAlso IO.Directory.Exists(sBase & "\melrevik GmbH\MBCS_Service") Then Return sBase & "\melrevik GmbH\MBCS_Service\Config\Config.xml"
            Return Environment.ExpandEnvironmentVariables("%PUBLIC%") & "\melrevik GmbH\MBCS_Service\Config\Config.xml"
        End Function
    End Class
End Namespace
