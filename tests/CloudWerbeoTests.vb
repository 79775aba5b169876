Imports System.Reflection
Imports MBCS_Service_Config
Imports DevExpress.Utils

''' <summary>Shared steps of the T6 tests: a configured PostgreSQL item and the sections.</summary>
Friend Module T6Steps
    ''' <summary>Main window with the test database entered through "Datenbank hinzufügen".</summary>
    Function MainWithDatabase() As frmMain
        ResetDatabase()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"),
                    Sub(f)
                        Dim t = AllControls(f).OfType(Of TextBox).Reverse().ToList()
                        t(0).Text = "localhost" : t(1).Text = DbName : t(2).Text = "mbcs" : t(3).Text = "mbcs"
                        f.DialogResult = DialogResult.OK
                    End Sub)
        Return oForm
    End Function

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

    Function Reopen(oForm As frmMain) As frmMain
        Dim oNew As frmMain = Nothing
        Dim oTexts = WithDialogs(Sub()
                                     CloseMain(oForm)
                                     oNew = ShowMain()
                                 End Sub)
        Assert.Empty(oTexts)
        Return oNew
    End Function

    Sub ClickButton(c As Control, Optional sText As String = "...")
        AllControls(c).OfType(Of Button).First(Function(b) b.Text = sText OrElse sText = "...").PerformClick()
    End Sub

    Function ComboTexts(c As Control) As List(Of String)
        Return AllControls(c).OfType(Of ComboBox).First().Items.Cast(Of Object).Select(Function(o) o.ToString).ToList()
    End Function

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

    Function Input(sValue As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, NORNERIO.Standard.Components.Forms.DevEx.frmInput).Value = sValue
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ' The dialog's context buttons by their fixed IDs: 1 AddArten, 2 AddTaxon, 3 Refresh, 4 RemoveItems, 5 ClearItems.
    Function Context(e As DevExpress.XtraBars.Navigation.AccordionControlElement, n As Integer) As ContextItem
        Return e.ContextButtons.Cast(Of ContextItem).First(Function(x) x.Id.ToString.StartsWith(CStr(n)))
    End Function

    Sub ClickContext(e As DevExpress.XtraBars.Navigation.AccordionControlElement, n As Integer)
        Dim b = Context(e, n)
        GetType(ContextItem).GetMethod("PerformClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, Nothing)
    End Sub
End Module

Public Class CloudWerbeoTests
    Const Cloud As Integer = 7, Export As Integer = 8, Import As Integer = 9

    <Fact>
    Public Sub CloudLoginChoosesCloudAndKeepsPasswordEncoded()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Cloud)
            Dim oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester", "geheim"), OK(), Answer(DialogResult.OK))
            Assert.Equal("Tester#125", oForm.Service_Cloud.txtCloudUsername.Value)
            Assert.Contains(oTexts, Function(s) s.Contains("erfolgreich") AndAlso s.Contains("Kartierung Nord") AndAlso s.Contains("Hochladen von Daten: " & vbTab & "erlaubt"))
            Save(oForm)
            Dim sXml = File.ReadAllText(ConfigFile())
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
            Assert.Contains(oTexts, Function(s) s.Contains("Anmeldung nicht erfolgreich") AndAlso s.Contains("Benutzername oder Kennwort ist falsch."))
            Assert.Equal(3, oTexts.Count)
            ' A cloud the account has no access to.
            oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Gast#125", "gast"), Answer(DialogResult.OK))
            Assert.Contains(oTexts, Function(s) s.Contains("Fehlercode: -2"))
            ' The cloud choice cancelled: the name lacks the number.
            oTexts = WithDialogs(Sub() oForm.Service_Cloud.cmdCloudEditUserData.PerformClick(), Login("Tester", "geheim"), Answer(DialogResult.Cancel), Answer(DialogResult.OK))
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
            Dim oTexts = WithDialogs(Sub()
                                         c.cboCloudModus.Value = 3 : c.cboCloudModus.Value = 1 : c.cboCloudModus.Value = 3
                                         c.cboCloudModus.Value = 2
                                         c.chkSyncAllDaten.Checked = True : c.chkSyncAllGeometrie.Checked = True
                                     End Sub, Answer(DialogResult.OK), Answer(DialogResult.OK), Answer(DialogResult.OK))
            Assert.Equal(3, oTexts.Count)
            Assert.Contains("Nur Download", oTexts(0)) : Assert.Contains("Nur Upload", oTexts(1)) : Assert.Contains("Alle Elemente synchronisieren", oTexts(2))
            ' Loading the item again (section change) lets the warnings come back; loading itself warns of nothing.
            Section(oForm, Export)
            oTexts = WithDialogs(Sub()
                                     Section(oForm, Cloud)
                                     c.cboCloudModus.Value = 3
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
            Dim x = oForm.Service_Werbeo_Export
            x.txtUsername.Value = "kartierer@example.org" : x.txtPassword.Value = "falsch"
            Dim oTexts = WithDialogs(Sub() x.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("gültige Zugangsdaten", oTexts.Single())
            x.txtPassword.Value = "werbeo"
            oTexts = WithDialogs(Sub() x.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("erfolgreich", oTexts.Single())
            Assert.Equal({"- keine Auswahl -", "Fauna Sachsen", "Flora Mecklenburg-Vorpommern"}, ComboTexts(x.txtPortal))
            x.txtPortal.Value = 1
            Assert.Equal({"- keine Auswahl -", "MultiBaseCS Kartierung", "MultiBaseCS Monitoring"}, ComboTexts(x.txtSurvey))
            x.txtSurvey.Value = 103
            Section(oForm, Import)
            Dim i = oForm.Service_Werbeo_Import
            i.txtUsername.Value = "flora@example.org" : i.txtPassword.Value = "flora"
            WithDialogs(Sub() i.cmdCheckData.PerformClick(), Answer(DialogResult.OK))
            i.txtPortal.Value = 1
            Assert.Equal({"- keine Auswahl -", "Florenatlas Meldungen"}, ComboTexts(i.txtSurvey))
            i.txtSurvey.Value = 102
            Save(oForm)
            oForm = Reopen(oForm)
            Section(oForm, Export)
            Assert.Equal(103, CInt(oForm.Service_Werbeo_Export.txtSurvey.Value))
            Section(oForm, Import)
            Assert.Equal(102, CInt(oForm.Service_Werbeo_Import.txtSurvey.Value))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub MappingDialogNeedsPortalAndSurvey()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Export)
            Dim oTexts = WithDialogs(Sub() oForm.Service_Werbeo_Export.cmdCheckMapping.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("Bitte wählen Sie ein Portal für den Export aus.", oTexts.Single())
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    ' Signs in at portal 2 with the survey chosen; gives the panel's mapping button.
    Private Function OpenWerbeo(oForm As frmMain, nSection As Integer, nSurvey As Integer) As Button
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
            Dim p = OpenWerbeo(oForm, Export, 201)
            Dim oRows As New List(Of String)
            WithDialogs(Sub() p.PerformClick(),
                        Sub(f)
                            Dim d = CType(f, frmMappingArtenWerbeoDevEx)
                            Dim e = d.AccordionControlElement
                            Assert.Equal({ContextItemVisibility.Visible, ContextItemVisibility.Hidden}, {Context(e, 1).Visibility, Context(e, 2).Visibility})
                            ClickContext(e, 1)
                            ClickContext(e, 3)
                            For r = 0 To d.GridView.RowCount - 1
                                oRows.Add(d.GridView.GetRowCellValue(r, "ID_Art") & "=" & d.GridView.GetRowCellValue(r, "TaxonID") & " " & d.GridView.GetRowCellValue(r, "Art_Werbeo"))
                            Next
                            f.DialogResult = DialogResult.OK
                        End Sub)
            Assert.Equal(4, oRows.Count)
            Assert.Contains("105=2001 Bufo bufo", oRows)
            Assert.Contains("101=0 - keine Art gefunden -", oRows)
            ' MappingChanged saved the configuration.
            Dim oItem = File.ReadAllText(ConfigFile())
            Assert.Contains("Bufo bufo", oItem)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

End Class
