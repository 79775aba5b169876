Imports System.Reflection
Imports MBCS_Service_Config
Imports DevExpress.Utils
Imports NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync

''' <summary>Steps shared by the GIS and Cloud/Werbeo tests: a configured PostgreSQL item and the sections.</summary>
Friend Module MainWindowSteps
    ''' <summary>Main window with the test database entered through "Datenbank hinzufügen".</summary>
    Function MainWithDatabase() As frmMain
        ' Resetting the database and the data folder comes before ShowMain, so the window loads
        ' its state only after the reset. The new item is then added through the ribbon's
        ' add-database dialog, the same way a user would add it.
        ResetDatabase()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"),
                    Sub(f)
                        ' The text boxes are taken in reverse control order. Index 0 gets the
                        ' server, and 1 to 3 get the database name, user and password. If the
                        ' dialog's layout changes, these indexes shift.
                        Dim t = AllControls(f).OfType(Of TextBox).Reverse().ToList()
                        t(0).Text = "localhost" : t(1).Text = DbName : t(2).Text = "mbcs" : t(3).Text = "mbcs"
                        f.DialogResult = DialogResult.OK
                    End Sub)
        Return oForm
    End Function

    ''' <summary>
    ''' The section is found by its Tag, not by list position, and the two differ.
    ''' ConfigurationTests reaches the cloud panel at index 6, while here it has tag 7. If no item
    ''' has the tag, the selection stays unchanged. DoEvents lets the selection's handlers load the
    ''' panel before the caller goes on.
    ''' </summary>
    Sub Section(oForm As frmMain, nSection As Integer)
        For i As Integer = 0 To oForm.lstProperties.Items.Count - 1
            If CInt(oForm.lstProperties.Items(i).Tag) = nSection Then oForm.lstProperties.SelectedIndex = i
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Speichern (its message answered).</summary>
    Sub Save(oForm As frmMain)
        WithDialogs(Sub() ClickRibbon(oForm, "Speichern"), Answer(DialogResult.OK))
    End Sub

    ''' <summary>
    ''' Closing and reopening run inside one WithDialogs call. Asserting an empty list makes any
    ''' message raised while closing or loading fail the test, so callers save before they reopen.
    ''' </summary>
    Function Reopen(oForm As frmMain) As frmMain
        Dim oNew As frmMain = Nothing
        Dim oTexts = WithDialogs(Sub()
                                     CloseMain(oForm)
                                     oNew = ShowMain()
                                 End Sub)
        Assert.Empty(oTexts)
        Return oNew
    End Function

    ''' <summary>
    ''' With the default "..." the predicate is true for every button, so the first button under c
    ''' is clicked. The tests use this for the browse button inside an editor such as txtHerkunft.
    ''' Any other text must match the caption exactly, including the &amp; accelerator, as in
    ''' "&amp;OK".
    ''' </summary>
    Sub ClickButton(c As Control, Optional sText As String = "...")
        AllControls(c).OfType(Of Button).First(Function(b) b.Text = sText OrElse sText = "...").PerformClick()
    End Sub

    ''' <summary>
    ''' Reads the items of the first ComboBox under c as strings. This is the inner list of an
    ''' editor, and its item 0 is the placeholder "- keine Auswahl -" in the asserted lists.
    ''' </summary>
    Function ComboTexts(c As Control) As List(Of String)
        Return AllControls(c).OfType(Of ComboBox).First().Items.Cast(Of Object).Select(Function(o) o.ToString).ToList()
    End Function

    ''' <summary>
    ''' The boxes are reversed as in MainWithDatabase, so index 0 gets the user name and index 1 the
    ''' password. Setting DialogResult then closes the login dialog.
    ''' </summary>
    Function Login(sUser As String, sPass As String) As Action(Of Form)
        Return Sub(f)
                   Dim t = AllControls(f).OfType(Of TextBox).Reverse().ToList()
                   t(0).Text = sUser : t(1).Text = sPass
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Clicks the OK button of a dialog (a list search takes its current row so).</summary>
    Function OK() As Action(Of Form)
        Return Sub(f) ClickButton(f, "&OK")
    End Function

    ''' <summary>
    ''' Sets Value on the input form directly instead of typing into it. The cast throws if the
    ''' dialog that opens is some other form, so a dialog arriving out of the expected order shows
    ''' up as an error.
    ''' </summary>
    Function Input(sValue As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, NORNERIO.Standard.Components.Forms.DevEx.frmInput).Value = sValue
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ' The dialog's context buttons by their fixed IDs: 1 AddArten, 2 AddTaxon, 3 Refresh, 4 RemoveItems, 5 ClearItems.
    Function Context(e As DevExpress.XtraBars.Navigation.AccordionControlElement, n As Integer) As ContextItem
        ' The Id is matched by its text prefix, so n = 3 finds the item whose Id starts with "3".
        ' First throws if none matches.
        Return e.ContextButtons.Cast(Of ContextItem).First(Function(x) x.Id.ToString.StartsWith(CStr(n)))
    End Function

    Sub ClickContext(e As DevExpress.XtraBars.Navigation.AccordionControlElement, n As Integer)
        Dim b = Context(e, n)
        ' PerformClick is non-public on ContextItem, so it is called through reflection to raise
        ' the same click a user would. An exception from the handler comes back wrapped in a
        ' TargetInvocationException.
        GetType(ContextItem).GetMethod("PerformClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, Nothing)
    End Sub
    ''' <summary>Answers the date picker with this day.</summary>
    Function PickDate(d As Date) As Action(Of Form)
        Return Sub(f)
                   CType(f, NORNERIO.Standard.Components.Forms.frmDatePicker).Datum = d
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Types into a list's search box and clicks OK (the first row left is taken).</summary>
    Function Choose(sSearch As String) As Action(Of Form)
        ' The first TextBox is the search box. After filtering, OK takes the first row left, so
        ' "Kartierung" leaves "Kartierung 2020" in ImportKeepsHerkunftAndDates.
        Return Sub(f)
                   AllControls(f).OfType(Of TextBox).First().Text = sSearch
                   ClickButton(f, "&OK")
               End Sub
    End Function

    ''' <summary>Double-clicks a row of the form's grid (the grid raises RowCellClick with two clicks).</summary>
    Sub DoubleClickRow(f As Form, nRow As Integer)
        ' The protected OnCellMouseDoubleClick is invoked with column 0, row nRow and a left
        ' button clicked twice, so the grid's double-click handling runs without a real mouse.
        ' Callers take nRow from MappingRows, so they rely on both listing rows in the same order.
        Dim g = AllControls(f).OfType(Of DataGridView).First()
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(0, nRow, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))})
    End Sub

    ''' <summary>WithDialogs from inside a dialog's handler: the open dialog is seen first there and kept open.</summary>
    Function Inside(Action As Action, ParamArray Handlers As Action(Of Form)()) As List(Of String)
        ' Keep does nothing, so the dialog that is already open gets the first handler and stays
        ' open. Skip(1) then drops that dialog's text. In
        ' MappingImportAddsTaxaMatchesChoosesAndRemoves, oTexts(0) is therefore the input dialog
        ' and oTexts(1) the list that follows.
        Dim Keep As Action(Of Form) = Sub(f) Return
        Return WithDialogs(Action, {Keep}.Concat(Handlers).ToArray()).Skip(1).ToList()
    End Function

    ''' <summary>How many more connections to the test database the action leaves open (idle pooled ones are closed before counting).</summary>
    Function LeftOpen(Action As Action) As Long
        ' Count first clears every Npgsql pool so idle pooled connections close, then waits 500 ms
        ' for the server to drop them. It then counts the sessions on the test database, leaving
        ' out the session that runs this query.
        Dim Count = Function() As Long
                        Npgsql.NpgsqlConnection.ClearAllPools()
                        Threading.Thread.Sleep(500)
                        Return CLng(Scalar("SELECT COUNT(*) FROM pg_stat_activity WHERE datname = '" & DbName & "' AND pid <> pg_backend_pid()"))
                    End Function
        ' The difference of the two counts is what the action left open. 0 means every connection
        ' it opened was closed again, and a positive number means sessions stayed open.
        Dim n As Long = Count()
        Action()
        Return Count() - n
    End Function

    Function MappingRows(d As frmMappingArtenWerbeoDevEx) As List(Of String)
        ' Each row becomes "TaxonID Art_Werbeo=ID_Art", for example "2001 Bufo bufo=105". An empty
        ' cell joins as empty text. The tests compare these strings and find rows by them.
        Return Enumerable.Range(0, d.GridView.RowCount).Select(Function(r) CStr(d.GridView.GetRowCellValue(r, "TaxonID") & " " & d.GridView.GetRowCellValue(r, "Art_Werbeo") & "=" & d.GridView.GetRowCellValue(r, "ID_Art"))).ToList()
    End Function
End Module

Public Class CloudWerbeoTests
    ''' <summary>
    ''' Tags passed to Section; they are not list positions.
    ''' </summary>
    Const Cloud As Integer = 7, Export As Integer = 8, Import As Integer = 9

    <Fact>
    Public Sub CloudLoginChoosesCloudAndKeepsPasswordEncoded()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Cloud)
            ' Login fills the credentials, OK takes the current row of the cloud list, and the
            ' last Answer closes the result message. The chosen cloud's number ends up in the
            ' stored user name.
            Dim oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester", "geheim"), OK(), Answer(DialogResult.OK))
            Assert.Equal("Tester#125", oForm.Service_Cloud.txtCloudUsername.Value)
            Assert.Contains(oTexts, Function(s) s.Contains("erfolgreich") AndAlso s.Contains("Kartierung Nord") AndAlso s.Contains("Hochladen von Daten: " & vbTab & "erlaubt"))
            Save(oForm)
            Dim sXml = File.ReadAllText(ConfigFile())
            ' The password must not appear in the saved XML. After reopening, it is read back into
            ' the Tag of the user name field.
            Assert.DoesNotContain("geheim", sXml)
            oForm = Reopen(oForm)
            Section(oForm, Cloud)
            Assert.Equal("geheim", oForm.Service_Cloud.txtCloudUsername.Tag)
            ' The stored user with cloud number is checked directly.
            oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudCheckUserData.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains(oTexts, Function(s) s.Contains("Kartierung Nord"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub CloudLoginRefusesWrongPasswordOtherCloudAndMissingNumber()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Cloud)
            ' Wrong password: the task dialog, then the login dialog opens again (cancelled).
            Dim oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester", "falsch"), Answer(DialogResult.OK))
            ' The three texts are the login, the task dialog and the login shown again. The third
            ' has no handler left and is cancelled.
            Assert.Contains(oTexts, Function(s) s.Contains("Anmeldung nicht erfolgreich") AndAlso s.Contains("Benutzername oder Kennwort ist falsch."))
            Assert.Equal(3, oTexts.Count)
            ' A cloud the account has no access to.
            oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Gast#125", "gast"), Answer(DialogResult.OK))
            ' "Gast#125" already carries a cloud number. The error code text is what the test
            ' expects for a cloud the account cannot reach.
            Assert.Contains(oTexts, Function(s) s.Contains("Fehlercode: -2"))
            ' The cloud choice cancelled: the name lacks the number.
            oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester", "geheim"), Answer(DialogResult.Cancel), Answer(DialogResult.OK))
            ' Answer(Cancel) dismisses the cloud list, so the name stays without a number and the
            ' message asks for it.
            Assert.Contains(oTexts, Function(s) s.Contains("inkl. der Cloud-Nummer"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub CloudSyncDirectionWarnsOncePerItem()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Cloud)
            Dim c = oForm.Service_Cloud
            ' The mode is set four times and the boxes ticked twice, but only three warnings are
            ' expected. Download, Synchronisation and Download again warn once, for Download.
            ' Upload gives the second warning. Ticking both sync-all boxes gives a single third
            ' one.
            Dim oTexts = WithDialogs(Sub()
                                         c.cboCloudModus.Value = eCloudModus.NurDownload : c.cboCloudModus.Value = eCloudModus.Synchronisation : c.cboCloudModus.Value = eCloudModus.NurDownload
                                         c.cboCloudModus.Value = eCloudModus.NurUpload
                                         c.chkSyncAllDaten.Checked = True : c.chkSyncAllGeometrie.Checked = True
                                     End Sub, Answer(DialogResult.OK), Answer(DialogResult.OK), Answer(DialogResult.OK))
            Assert.Equal(3, oTexts.Count)
            Assert.Contains("Nur Download", oTexts(0)) : Assert.Contains("Nur Upload", oTexts(1)) : Assert.Contains("Alle Elemente synchronisieren", oTexts(2))
            ' Loading the item again (section change) lets the warnings come back; loading itself warns of nothing.
            Section(oForm, Export)
            ' Changing to Export and back reloads the item. Loading sets the stored mode without a
            ' warning, and the next Download warns exactly once, as Assert.Single checks.
            oTexts = WithDialogs(Sub()
                                     Section(oForm, Cloud)
                                     c.cboCloudModus.Value = eCloudModus.NurDownload
                                 End Sub, Answer(DialogResult.OK))
            Assert.Single(oTexts)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub WerbeoLoginCheckFillsPortalsAndSurveysOfEachDirection()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Export)
            Dim oExport = oForm.Service_Werbeo_Export
            oExport.txtUsername.Value = "kartierer@example.org" : oExport.txtPassword.Value = "falsch"
            ' With the wrong password the check gives one message about valid credentials. With
            ' the right one it succeeds and fills the portal list.
            Dim oTexts = WithDialogs(Sub() oExport.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("gültige Zugangsdaten", oTexts.Single())
            oExport.txtPassword.Value = "werbeo"
            oTexts = WithDialogs(Sub() oExport.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("erfolgreich", oTexts.Single())
            Assert.Equal({"- keine Auswahl -", "Fauna Sachsen", "Flora Mecklenburg-Vorpommern"}, ComboTexts(oExport.txtPortal))
            ' Choosing a portal refills the survey list for that portal. The IDs chosen here are
            ' checked again after reopening and after the second save.
            oExport.txtPortal.Value = 1
            Assert.Equal({"- keine Auswahl -", "MultiBaseCS Kartierung", "MultiBaseCS Monitoring"}, ComboTexts(oExport.txtSurvey))
            oExport.txtSurvey.Value = 103
            Section(oForm, Import)
            Dim oImport = oForm.Service_Werbeo_Import
            oImport.txtUsername.Value = "flora@example.org" : oImport.txtPassword.Value = "flora"
            ' The import panel signs in with its own account and gets its own survey list, so
            ' export and import keep separate choices.
            WithDialogs(Sub() oImport.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            oImport.txtPortal.Value = 1
            Assert.Equal({"- keine Auswahl -", "Florenatlas Meldungen"}, ComboTexts(oImport.txtSurvey))
            oImport.txtSurvey.Value = 102
            Save(oForm)
            oForm = Reopen(oForm)
            Section(oForm, Export)
            Assert.Equal(103, CInt(oForm.Service_Werbeo_Export.txtSurvey.Value))
            Section(oForm, Import)
            Assert.Equal(102, CInt(oForm.Service_Werbeo_Import.txtSurvey.Value))
            ' Portal unreachable: the stored portals and surveys stay and are saved again.
            Environment.SetEnvironmentVariable("WERBEO_DATA", Path.Combine(Path.GetTempPath(), "fehlt.xml"))
            Section(oForm, Export)
            Section(oForm, Import)
            Save(oForm)
            ' The saved file is read back with the configuration class itself, so the check does
            ' not depend on the XML's element layout.
            Dim oSaved As New NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItems
            oSaved.ReadDataFromXML(ConfigFile())
            With oSaved.ServiceItems.Single
                Assert.Equal({1, 103, 1, 102}, {.Werbeo_Export_ID_Portal, .Werbeo_Export_ID_Survey, .Werbeo_Import_ID_Portal, .Werbeo_Import_ID_Survey})
            End With
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub MappingDialogNeedsPortalAndSurvey()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Export)
            ' With no portal chosen, the button shows a single message and opens no mapping
            ' dialog.
            Dim oTexts = WithDialogs(Sub() oForm.Service_Werbeo_Export.cmdCheckMapping.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("Bitte wählen Sie ein Portal für den Export aus.", oTexts.Single())
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    ' Signs in at portal 2 with the survey chosen; gives the panel's mapping button.
    Private Function OpenWerbeo(oForm As frmMain, nSection As Integer, nSurvey As Integer) As Button
        ' Both branches sign in at the panel of the given direction. The export branch returns
        ' from inside its With block, so the import block runs only for other section values, as
        ' with OpenWerbeo(oForm, Import, 202).
        Section(oForm, nSection)
        If nSection = Export Then
            With oForm.Service_Werbeo_Export
                .txtUsername.Value = "kartierer@example.org" : .txtPassword.Value = "werbeo"
                WithDialogs(Sub() .cmdCheckData.PerformClick(), Answer(DialogResult.OK))
                .txtPortal.Value = 2 : .txtSurvey.Value = nSurvey
                Return .cmdCheckMapping
            End With
        End If
        With oForm.Service_Werbeo_Import
            .txtUsername.Value = "kartierer@example.org" : .txtPassword.Value = "werbeo"
            WithDialogs(Sub() .cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            .txtPortal.Value = 2 : .txtSurvey.Value = nSurvey
            Return .cmdCheckMapping
        End With
    End Function

    <Fact>
    Public Sub MappingExportAddsSpeciesMatchesTaxaAndSaves()
        Dim oForm = MainWithDatabase()
        Try
            Dim cmdMapping = OpenWerbeo(oForm, Export, 201)
            Dim oRows As New List(Of String)
            Dim nLeftOpen As Long = -1
            WithDialogs(Sub() cmdMapping.PerformClick(),
                        Sub(f)
                            Dim d = CType(f, frmMappingArtenWerbeoDevEx)
                            Dim e = d.AccordionControlElement
                            ' In the export direction only context item 2 (AddTaxon) is expected
                            ' to be hidden.
                            Assert.Equal({ContextItemVisibility.Visible, ContextItemVisibility.Hidden, ContextItemVisibility.Visible, ContextItemVisibility.Visible, ContextItemVisibility.Visible}, Enumerable.Range(1, 5).Select(Function(n) Context(e, n).Visibility).ToArray())
                            ' AddArten runs under LeftOpen. Then Refresh (3) matches species to
                            ' taxa, and the rows are read as "ID_Art=TaxonID Art_Werbeo" before OK
                            ' closes the dialog.
                            nLeftOpen = LeftOpen(Sub() ClickContext(e, 1))
                            ClickContext(e, 3)
                            For r = 0 To d.GridView.RowCount - 1
                                oRows.Add(d.GridView.GetRowCellValue(r, "ID_Art") & "=" & d.GridView.GetRowCellValue(r, "TaxonID") & " " & d.GridView.GetRowCellValue(r, "Art_Werbeo"))
                            Next
                            f.DialogResult = DialogResult.OK
                        End Sub)
            Assert.Equal(0L, nLeftOpen)
            Assert.Equal(4, oRows.Count)
            Assert.Contains("105=2001 Bufo bufo", oRows)
            ' A species with no taxon found shows TaxonID 0 and the placeholder name.
            Assert.Contains("101=0 - keine Art gefunden -", oRows)
            ' MappingChanged saved the configuration.
            Assert.Contains("Bufo bufo", File.ReadAllText(ConfigFile()))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub CloudWarnsOfOldVersionAndChecksWebThroughProxy()
        Dim oForm = MainWithDatabase()
        Dim sData = Path.Combine(Path.GetTempPath(), "cloud-" & Guid.NewGuid.ToString("N") & ".xml")
        ' The cloud data is copied with its minimum version raised, so the running version counts
        ' as outdated. The environment variable then points at the copy.
        File.WriteAllText(sData, File.ReadAllText(Environment.GetEnvironmentVariable("MBCS_CLOUD_DATA")).Replace("MinVersion=""0.0.0""", "MinVersion=""1.0.1"""))
        Environment.SetEnvironmentVariable("MBCS_CLOUD_DATA", sData)
        Try
            ' The proxy settings are saved before the login so that the cloud check can hand them
            ' on.
            With oForm.Service_ProxySettings : .Modus = 2 : .Adresse = "proxy.example.org" : .Port = "3128" : End With
            Save(oForm)
            Section(oForm, Cloud)
            Dim SignIn = Function() WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester#125", "geheim"), Answer(DialogResult.OK))
            Dim oTexts = SignIn()
            Assert.Contains(oTexts, Function(s) s.Contains("Ihre MultiBaseCS Version ist veraltet."))
            ' CloudCheck handed the proxy over: web requests now go through it.
            Assert.Equal("http://proxy.example.org:3128/", Net.WebRequest.DefaultWebProxy.GetProxy(New Uri("http://cloud.example.org/")).ToString)
            ' Service unreachable: the web check skips the version query and the login reports it; without the check the query fails.
            File.Delete(sData)
            ' The copy has been deleted, so the service cannot be reached. With the web check on,
            ' the login reports error code -3. With it off, the version query itself fails and its
            ' message carries no error code.
            oForm.Service_Bearbeitung.chkWebConnectionCheck.Checked = True
            oTexts = SignIn()
            Assert.Contains(oTexts, Function(s) s.Contains("Fehlercode: -3"))
            oForm.Service_Bearbeitung.chkWebConnectionCheck.Checked = False
            oTexts = SignIn()
            Assert.Contains(oTexts, Function(s) s.Contains("nicht erreichbar") AndAlso Not s.Contains("Fehlercode"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub ImportKeepsHerkunftAndDates()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Import)
            Dim oImport = oForm.Service_Werbeo_Import
            Dim nRows As Integer
            WithDialogs(Sub() ClickButton(oImport.txtHerkunft), Sub(f)
                                                             ' The row count is read before the search filters
                                                             ' the list, then Choose takes "Kartierung 2020" and
                                                             ' closes it.
                                                             nRows = AllControls(f).OfType(Of DataGridView).First().Rows.Count
                                                             Choose("Kartierung")(f)
                                                         End Sub)
            Assert.Equal(3, nRows) ' the deleted origin is not offered
            Assert.Equal("Kartierung 2020", oImport.txtHerkunft.Value)
            ' Each date field's button opens the date picker. After reopening, the dates come back
            ' in day.month.year form, as the last assertion shows.
            WithDialogs(Sub() ClickButton(oImport.txtDatumStart), PickDate(#3/1/2024#))
            WithDialogs(Sub() ClickButton(oImport.txtDatumEnde), PickDate(#10/31/2024#))
            Save(oForm)
            oForm = Reopen(oForm)
            Section(oForm, Import)
            oImport = oForm.Service_Werbeo_Import
            Assert.Equal({"Kartierung 2020", "01.03.2024", "31.10.2024"}, {oImport.txtHerkunft.Value, oImport.txtDatumStart.Value, oImport.txtDatumEnde.Value})
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub MappingImportAddsTaxaMatchesChoosesAndRemoves()
        Dim oForm = MainWithDatabase()
        Try
            Dim cmdMapping = OpenWerbeo(oForm, Import, 202)
            Dim oRows As List(Of String) = Nothing, oPicked As List(Of String) = Nothing, oTexts As List(Of String) = Nothing
            Dim nLeftOpen As Long = -1
            ' The handler runs inside the timer's tick: the dialogs it opens need their own timer (Inside).
            WithDialogs(Sub() cmdMapping.PerformClick(),
                        Sub(f)
                            Dim d = CType(f, frmMappingArtenWerbeoDevEx)
                            Dim e = d.AccordionControlElement
                            ' "bufo" gives one hit, so it is taken without a list. "io" gives
                            ' several, so a list opens and Choose picks the row.
                            Inside(Sub() ClickContext(e, 2), Input("bufo"))         ' one hit: taken
                            oTexts = Inside(Sub() ClickContext(e, 2), Input("io"), Choose("Inachis")) ' several: chosen from a list
                            nLeftOpen = LeftOpen(Sub() ClickContext(e, 3))              ' matching with frmProgress
                            oRows = MappingRows(d)
                            ' The Inachis row has no species yet (=0). Double-clicking it opens a
                            ' species search where Choose picks "Kohlmeise", and the row ends as
                            ' ID_Art 101, as oPicked shows.
                            Dim n = oRows.IndexOf("2005 Inachis io=0")
                            Inside(Sub() DoubleClickRow(f, n), Choose("Kohlmeise"))
                            ' Only the Bufo row is selected, so RemoveItems (4) removes just that
                            ' row after its confirmation is answered.
                            d.GridView.ClearSelection() : d.GridView.SelectRow(oRows.IndexOf("2001 Bufo bufo=105"))
                            Inside(Sub() ClickContext(e, 4), Answer(DialogResult.OK)) ' removing asks first
                            oPicked = MappingRows(d)
                            f.DialogResult = DialogResult.OK
                        End Sub)
            ' oRows was read before the pick and the removal. It is sorted before comparing, so
            ' the grid's order does not matter.
            Assert.Equal({"2001 Bufo bufo=105", "2005 Inachis io=0"}, oRows.OrderBy(Function(s) s))
            Assert.Equal(0L, nLeftOpen)
            Assert.Contains("Taxon auswählen", oTexts(1))
            Assert.Equal({"2005 Inachis io=101"}, oPicked)
            ' MappingChanged saved the configuration.
            Dim sXml = File.ReadAllText(ConfigFile())
            Assert.Contains("Inachis io", sXml) : Assert.Contains("Parus major", sXml) : Assert.DoesNotContain("Bufo bufo", sXml)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub MappingExportChoosesTaxonInSearchDialog()
        Dim oForm = MainWithDatabase()
        Try
            Dim cmdMapping = OpenWerbeo(oForm, Export, 201)
            Dim oRows As List(Of String) = Nothing
            WithDialogs(Sub() cmdMapping.PerformClick(),
                        Sub(f)
                            Dim d = CType(f, frmMappingArtenWerbeoDevEx)
                            ClickContext(d.AccordionControlElement, 1)
                            ' AddArten filled the rows, and the row whose ID_Art is 103 is
                            ' double-clicked. The search dialog's handler types "Rana", clicks
                            ' Suchen, then OK by its plain caption. The row ends as taxon 2002.
                            Dim n = MappingRows(d).FindIndex(Function(s) s.EndsWith("=103"))
                            Inside(Sub() DoubleClickRow(f, n), Sub(s)
                                                                   AllControls(s).OfType(Of TextBox).First().Text = "Rana"
                                                                   ClickButton(s, "Suchen") : ClickButton(s, "OK")
                                                               End Sub)
                            oRows = MappingRows(d)
                            f.DialogResult = DialogResult.OK
                        End Sub)
            Assert.Contains("2002 Rana temporaria=103", oRows)
            Assert.Contains("Rana temporaria", File.ReadAllText(ConfigFile()))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

End Class
