' Tests of the database jobs on the PostgreSQL stand-in: Verbindung testen, the resets, the Herkunft choice and the figures of the logs mail.
Imports MBCS_Service_Config
Imports NORNERIO.Standard.Controls.DevEx

Public Class DatabaseTests
    ''' <summary>A fresh data folder and schema, the main window and a database added through "Datenbank hinzufügen" (selected).</summary>
    Private Function Open(Optional ByVal Server As String = "localhost", Optional ByVal Password As String = "mbcs") As frmMain
        ' Order matters here: the data folder and the schema are reset before the window is shown.
        ' Each test therefore starts from the same rows that its counts assume, for example five
        ' rows in tblDaten and eight in tblArten.
        NewDataFolder()
        ResetDatabase()
        Dim oForm As frmMain = ShowMain()
        ' Server and Password go straight into the connection dialog. A wrong password or the
        ' server "localhost:1" still gives a configured, selected database, but one that cannot be
        ' reached, and the failure tests rely on this.
        AddDatabase(oForm, Server, Password)
        Return oForm
    End Function

    Private Sub AddDatabase(ByVal oForm As frmMain, ByVal Server As String, ByVal Password As String)
        ' The ribbon click opens the connection dialog, and the handler built by ConnectionDialog
        ' fills that dialog and closes it.
        WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"), ConnectionDialog(Server, Password))
    End Sub

    ''' <summary>Fills the connection properties dialog (PostgreSQL) and answers OK.</summary>
    Private Function ConnectionDialog(ByVal Server As String, Optional ByVal Password As String = "mbcs") As Action(Of Form)
        Return Sub(f)
                   ' The text boxes are taken in reverse order of AllControls, so index 0 is the
                   ' last one found. The mapping to server, database name, user and password
                   ' depends on that order of the dialog's controls.
                   Dim t = AllControls(f).OfType(Of TextBox).Reverse().ToList()
                   ' The user is fixed to "mbcs" while the password varies, so in
                   ' CheckConnectionTellsSuccessAndFailure only the password decides whether the
                   ' login works.
                   t(0).Text = Server : t(1).Text = DbName : t(2).Text = "mbcs" : t(3).Text = Password
                   ' Setting DialogResult on the modal dialog closes it with OK without clicking
                   ' any of its buttons.
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Chooses the target database of a Datentransfer section through its connection button.</summary>
    Private Sub TransferTarget(ByVal Box As EingabeTextButton, ByVal Server As String)
        ' The first button inside the EingabeTextButton opens the connection dialog, which is
        ' answered with the given server and the default password.
        WithDialogs(Sub() AllControls(Box).OfType(Of Button).First().PerformClick(), ConnectionDialog(Server))
    End Sub

    Private Sub Section(ByVal oForm As frmMain, ByVal nSection As Integer)
        ' The tests number sections from 1 while the list index starts at 0, so Section(oForm, 3)
        ' selects index 2. DoEvents lets the form process the selection change before the test
        ' touches the section's controls.
        oForm.lstProperties.SelectedIndex = nSection - 1
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks and gives the texts of the dialogs (each answered OK).</summary>
    Private Function Click(ByVal b As Button) As List(Of String)
        ' Three OK answers are passed, so a click may raise up to three dialogs. Callers use
        ' Single, Last or Empty on the returned texts to check how many dialogs actually appeared.
        Return WithDialogs(Sub() b.PerformClick(), Answer(DialogResult.OK), Answer(DialogResult.OK), Answer(DialogResult.OK))
    End Function

    Private Function Count(ByVal Sql As String) As Long
        ' Sql is the rest of the statement after FROM, a table with an optional WHERE clause. For
        ' example, Count("tblDaten") runs SELECT COUNT(*) FROM tblDaten, and CLng turns the scalar
        ' into the Long the assertions compare.
        Return CLng(Scalar("SELECT COUNT(*) FROM " & Sql))
    End Function

    ''' <summary>
    ''' Logs in, then picks portal 1 and survey 101. WerbeoResetsSetLastWorkDateBack looks for
    ''' exactly these values in tblWerbeoLastWork.
    ''' </summary>
    Private Sub WerbeoLogin(ByVal User As EingabeDev, ByVal Password As EingabeDev, ByVal Check As Button, ByVal Portal As EingabeComboListBox, ByVal Survey As EingabeComboListBox)
        User.Value = "kartierer@example.org"
        Password.Value = "werbeo"
        ' Any dialogs of the check are answered OK and their texts are dropped; portal and survey
        ' are set only after the check.
        Click(Check)
        Portal.Value = 1
        Survey.Value = 101
    End Sub

    ''' <summary>
    ''' Both overloads hand the same five controls of the export or import section to the shared
    ''' login routine.
    ''' </summary>
    Private Sub WerbeoLogin(ByVal s As Service_Werbeo_Export)
        WerbeoLogin(s.txtUsername, s.txtPassword, s.cmdCheckData, s.txtPortal, s.txtSurvey)
    End Sub

    Private Sub WerbeoLogin(ByVal s As Service_Werbeo_Import)
        WerbeoLogin(s.txtUsername, s.txtPassword, s.cmdCheckData, s.txtPortal, s.txtSurvey)
    End Sub

    <Fact>
    Public Sub CheckConnectionTellsSuccessAndFailure()
        ' Each pass opens a fresh window and database. The correct password must succeed, and the
        ' wrong one must fail.
        For Each sPassword In {"mbcs", "falsch"}
            Dim oForm = Open(Password:=sPassword)
            Try
                Section(oForm, 1)
                ' Single requires that the check shows exactly one dialog.
                Dim sText = Click(oForm.Service_Bearbeitung.cmdCheckConnection).Single()
                If sPassword = "mbcs" Then
                    Assert.Contains("Das Testen der Verbindung war erfolgreich.", sText)
                Else
                    Assert.Contains("Das Testen der Verbindung war nicht erfolgreich.", sText)
                    ' The failure text must also carry the server's reason, which here mentions
                    ' the password.
                    Assert.Contains("password", sText)
                End If
            Finally
                CloseMain(oForm)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub GeofeaturesResetDeletesRowsOfChosenEpsg()
        Dim oForm = Open()
        Try
            Section(oForm, 3)
            ' Only rows with EPSG 25832 may be reset. The 4326 rows, one in each geometry table,
            ' must stay.
            oForm.Service_Geofeatures.cboGeofeaturesEPSG.EPSG = 25832
            Assert.Contains("Der Status der Referenzgeometrien wurde zurückgesetzt.", Click(oForm.Service_Geofeatures.cmdResetGeometry).Single())
            ' The sum of both counts being zero means neither geometry table keeps a 25832 row.
            Assert.Equal(0, Count("tblDatenGeometrie WHERE EPSG=25832") + Count("tblGeometrieGeometrie WHERE EPSG=25832"))
            Assert.Equal(1, Count("tblDatenGeometrie WHERE EPSG=4326"))
            Assert.Equal(1, Count("tblGeometrieGeometrie WHERE EPSG=4326"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub RegionenResetEmptiesTable()
        Dim oForm = Open()
        Try
            Section(oForm, 4)
            Assert.Contains("Der Status der Regionen wurde zurückgesetzt.", Click(oForm.Service_DatenRegionen.cmdResetDatenRegionen).Single())
            ' The reset empties tblDatenRegionen, while the five data rows in tblDaten stay.
            Assert.Equal(0, Count("tblDatenRegionen"))
            Assert.Equal(5, Count("tblDaten"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub DatenTransferResetsDropTheNamedTableInItsSchema()
        Dim oForm = Open()
        Try
            ' Creates tblOrte twice, once in schema transfer and once in public. This lets the
            ' transposed reset show that it drops only the table in the chosen schema.
            Scalar("CREATE SCHEMA IF NOT EXISTS transfer; DROP TABLE IF EXISTS transfer.tblOrte; CREATE TABLE transfer.tblOrte (ID integer); CREATE TABLE IF NOT EXISTS public.tblOrte (ID integer)")
            Section(oForm, 5)
            TransferTarget(oForm.Service_DatenTransfer.txtDatenTransferConnectionString, "localhost")
            oForm.Service_DatenTransfer.txtDatenTransferSchemaName.Value = "public"
            oForm.Service_DatenTransfer.txtDatenTransferTableName.Value = "tblTransferBeobachtungen"
            Assert.Contains("Die Tabelle [tblTransferBeobachtungen] wurde gelöscht.", Click(oForm.Service_DatenTransfer.cmdResetDatenTransfer).Single())
            ' PostgreSQL folds unquoted names to lower case, so information_schema is queried with
            ' the lower-case table name.
            Assert.Equal(0, Count("information_schema.tables WHERE table_name='tbltransferbeobachtungen'"))
            Section(oForm, 6)
            TransferTarget(oForm.Service_DatenTransferTransponiert.txtDatenTransferConnectionString, "localhost")
            oForm.Service_DatenTransferTransponiert.txtDatenTransferSchemaName.Value = "transfer"
            oForm.Service_DatenTransferTransponiert.txtDatenTransferTableName.Value = "tblOrte"
            Assert.Contains("Die Tabelle [tblOrte] wurde gelöscht.", Click(oForm.Service_DatenTransferTransponiert.cmdResetDatenTransfer).Single())
            ' string_agg over every schema that still holds tblorte must give just "public". That
            ' means the transfer copy is gone and the public one is untouched.
            Assert.Equal("public", Scalar("SELECT string_agg(table_schema, ',') FROM information_schema.tables WHERE table_name='tblorte'"))
        Finally
            ' The cleanup runs even after a failed assertion; CASCADE drops the schema together
            ' with anything left in it.
            Scalar("DROP SCHEMA transfer CASCADE; DROP TABLE IF EXISTS public.tblOrte")
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub DatenTransferResetsRefuseInvalidNames()
        Dim oForm = Open()
        Try
            Section(oForm, 5)
            TransferTarget(oForm.Service_DatenTransfer.txtDatenTransferConnectionString, "localhost")
            ' This name carries a second statement, and the first section refuses it with its own
            ' message. The transposed section below refuses a name ending in comment dashes with a
            ' different wording.
            oForm.Service_DatenTransfer.txtDatenTransferTableName.Value = "tblDaten; DROP TABLE tblArten"
            Assert.Contains("Ungültiger Tabellen- oder Schemaname.", Click(oForm.Service_DatenTransfer.cmdResetDatenTransfer).Single())
            Section(oForm, 6)
            TransferTarget(oForm.Service_DatenTransferTransponiert.txtDatenTransferConnectionString, "localhost")
            oForm.Service_DatenTransferTransponiert.txtDatenTransferSchemaName.Value = "public"
            oForm.Service_DatenTransferTransponiert.txtDatenTransferTableName.Value = "tblDaten--"
            Assert.Contains("Der Tabellenname ist ungültig.", Click(oForm.Service_DatenTransferTransponiert.cmdResetDatenTransfer).Single())
            ' The unchanged counts, 8 in tblArten and 5 in tblDaten, show that neither refused
            ' name reached the database.
            Assert.Equal(8, Count("tblArten"))
            Assert.Equal(5, Count("tblDaten"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub CloudResetsUploadAndDownloadStatus()
        Dim oForm = Open()
        Try
            Section(oForm, 7)
            Assert.Contains("Der Upload-Status wurde zurückgesetzt.", Click(oForm.Service_Cloud.cmdCloudResetUpload).Single())
            For Each sTable In {"tblDaten", "tblGeometrie", "tblBeobachter", "tblHerkunft"}
                ' After the upload reset, no row of the four tables may carry a nonzero
                ' Flag_CloudUpload.
                Assert.Equal(0, Count(sTable & " WHERE Flag_CloudUpload <> 0"))
            Next
            ' The upload reset leaves the four parameter values set; only the download reset below
            ' clears them to null.
            Assert.Equal(4, Count("tblParameter WHERE Wert IS NOT NULL"))
            Assert.Contains("Der Download-Status wurde zurückgesetzt.", Click(oForm.Service_Cloud.cmdCloudResetDownload).Single())
            Assert.Equal(0, Count("tblParameter WHERE Wert IS NOT NULL"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub WerbeoResetsSetLastWorkDateBack()
        Dim oForm = Open()
        Try
            Section(oForm, 8)
            WerbeoLogin(oForm.Service_Werbeo_Export)
            ' The WERBEO resets must show no dialog at all.
            Assert.Empty(Click(oForm.Service_Werbeo_Export.cmdResetExport))
            Section(oForm, 9)
            WerbeoLogin(oForm.Service_Werbeo_Import)
            Assert.Empty(Click(oForm.Service_Werbeo_Import.cmdResetImport))
            ' After both resets, two rows, one for export and one for import, must hold the
            ' logged-in user, portal 1, survey 101 and the reset date.
            Assert.Equal(2, Count("tblWerbeoLastWork WHERE ID_Portal=1 AND ID_Survey=101 AND Username='kartierer@example.org' AND LastWorkDate='1900-01-01'"))
            ' Rows of another user keep their later dates, so a reset touches only the logged-in
            ' user's rows.
            Assert.Equal(2, Count("tblWerbeoLastWork WHERE Username='werbeo-user' AND LastWorkDate > '2024-01-01'"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub WerbeoImportHerkunftIsChosenAndShownAfterReload()
        Dim oForm = Open()
        Try
            Section(oForm, 9)
            Dim oButton = AllControls(oForm.Service_Werbeo_Import.txtHerkunft).OfType(Of Button).First()
            Dim oTexts = WithDialogs(Sub() oButton.PerformClick(),
                                     Sub(f)
                                         ' The choice dialog is answered by typing "Kartierung"
                                         ' into its first text box and clicking its OK button.
                                         ' DoEvents lets the typed text take effect before the
                                         ' click.
                                         AllControls(f).OfType(Of TextBox).First().Text = "Kartierung"
                                         Application.DoEvents()
                                         AllControls(f).OfType(Of Button).First(Function(b) b.Text = "&OK").PerformClick()
                                     End Sub)
            ' Exactly one message must appear: the one about adding a Herkunft, not the one about
            ' a deleted Herkunft.
            Assert.Contains("Herkunft hinzufügen", oTexts.Single())
            Assert.DoesNotContain("Gelöschte Herkunft", oTexts.Single())
            ' The field shows the full entry name, not just the typed text.
            Assert.Equal("Kartierung 2020", oForm.Service_Werbeo_Import.txtHerkunft.Value)
            ' Saving through the ribbon before closing is what the second window below checks,
            ' since it reads the value back without any reset.
            WithDialogs(Sub() ClickRibbon(oForm, "Speichern"), Answer(DialogResult.OK))
        Finally
            CloseMain(oForm)
        End Try
        oForm = ShowMain()
        Try
            Section(oForm, 9)
            Assert.Equal("Kartierung 2020", oForm.Service_Werbeo_Import.txtHerkunft.Value)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub SendProtokolleCountsTheTablesOfEachDatabase()
        Dim oForm = Open()
        Try
            Section(oForm, 14)
            Dim oError As Exception = Nothing
            ' The click runs inside WithDialogs with a Yes answer. Its exception is caught inside
            ' the action, so the test can inspect it after the dialogs are handled.
            WithDialogs(Sub()
                            Try
                                oForm.Service_LogProperties.cmdSendProtokolle.PerformClick()
                            Catch ex As Exception
                                oError = ex
                            End Try
                        End Sub, Answer(DialogResult.Yes))
            ' The mail (and its body) can't be sent: the hidden addresses stay empty.
            Assert.Contains("Fehlercode: -99", oError.Message)
            Assert.IsType(Of ArgumentException)(oError.InnerException)
            ' The body's figures: the counts on the connection that SendProtokolle opened for the database, with the body's own criteria.
            Dim oItems As NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItems = GetType(frmMain).GetProperty("_ServiceItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm)
            ' Single requires exactly one configured service item, which is the database added by
            ' Open.
            Dim oApp = oItems.ServiceItems.Single().Application
            ' The connection must still be open after the failed send, because the counts below
            ' run on it.
            Assert.Equal(ConnectionState.Open, CType(oApp.Database.OLEDBConnection, Common.DbConnection).State)
            ' Each entry is "table|criteria", and Split gives the table and the criteria. The
            ' criteria are empty for the first two tables, so deleted rows are left out only for
            ' tblBeobachter and tblHerkunft.
            Dim oCounts = {"tblDaten|", "tblGeometrie|", "tblBeobachter|Flag_Deleted=0", "tblHerkunft|Flag_Deleted=0"}.Select(Function(t) oApp.NetObjects.Access.DCount(oApp.Database.OLEDBConnection, "*", t.Split("|"c)(0), t.Split("|"c)(1), 0, Nothing, True))
            ' The expected figures are 5 data rows, 3 geometries, 2 observers and 3 Herkunft rows
            ' that are not marked deleted.
            Assert.Equal({5L, 3L, 2L, 3L}, oCounts.ToArray())
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableDatabaseGivesEachJobsOwnMessage()
        ' Port 1 on localhost is used as a server that cannot be reached, so every job below must
        ' fail to connect.
        Dim oForm = Open("localhost:1")
        Try
            ' Two wordings are expected: the geometry, region and transfer resets use the first,
            ' and the cloud and WERBEO jobs use the second.
            Const sNoConnection As String = "Es konnte keine Verbindung zur Datenbank hergestellt werden."
            Const sNoDatabaseConnection As String = "Es konnte keine Datenbankverbindung hergestellt werden."
            Section(oForm, 1)
            Assert.Contains("Das Testen der Verbindung war nicht erfolgreich.", Click(oForm.Service_Bearbeitung.cmdCheckConnection).Single())
            Section(oForm, 3)
            Assert.Contains(sNoConnection, Click(oForm.Service_Geofeatures.cmdResetGeometry).Single())
            Section(oForm, 4)
            Assert.Contains(sNoConnection, Click(oForm.Service_DatenRegionen.cmdResetDatenRegionen).Single())
            Section(oForm, 5)
            ' The transfer sections get their own target, which is unreachable as well.
            TransferTarget(oForm.Service_DatenTransfer.txtDatenTransferConnectionString, "localhost:1")
            Assert.Contains(sNoConnection, Click(oForm.Service_DatenTransfer.cmdResetDatenTransfer).Single())
            Section(oForm, 6)
            TransferTarget(oForm.Service_DatenTransferTransponiert.txtDatenTransferConnectionString, "localhost:1")
            Assert.Contains(sNoConnection, Click(oForm.Service_DatenTransferTransponiert.cmdResetDatenTransfer).Single())
            Section(oForm, 7)
            Assert.Contains(sNoDatabaseConnection, Click(oForm.Service_Cloud.cmdCloudResetUpload).Single())
            Assert.Contains(sNoDatabaseConnection, Click(oForm.Service_Cloud.cmdCloudResetDownload).Single())
            Section(oForm, 8)
            WerbeoLogin(oForm.Service_Werbeo_Export)
            Assert.Contains(sNoDatabaseConnection, Click(oForm.Service_Werbeo_Export.cmdResetExport).Single())
            Section(oForm, 9)
            WerbeoLogin(oForm.Service_Werbeo_Import)
            ' Last is used because the import reset may show more than one dialog, and only the
            ' last one must name the missing connection.
            Assert.Contains(sNoDatabaseConnection, Click(oForm.Service_Werbeo_Import.cmdResetImport).Last())
            Dim oButton = AllControls(oForm.Service_Werbeo_Import.txtHerkunft).OfType(Of Button).First()
            ' The Herkunft button gives yet another wording, which names the selected database.
            Assert.Contains("Es konnte keine Datenbankverbindung zur ausgewählten MultiBaseCS Datenbank hergestellt werden.", Click(oButton).Last())
        Finally
            CloseMain(oForm)
        End Try
    End Sub
End Class
