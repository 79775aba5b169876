Imports System.Reflection
Imports MBCS_Service_Config
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

''' <summary>Config.xml, the database list and the sections' settings, driven through frmMain.</summary>
Public Class ConfigurationTests
    ''' <summary>
    ''' ConA is the test PostgreSQL connection. ConB and ConC serve only as list entries, and their
    ''' server and catalog make the shown names, for example "Kartierung (server7)".
    ''' </summary>
    Private ReadOnly ConA As String = PgConnection
    Private Const ConB As String = "Provider=SQLOLEDB;Data Source=server7;Initial Catalog=Kartierung;User ID=u;Password=p"
    Private Const ConC As String = "Provider=SQLOLEDB;Data Source=localhost;Initial Catalog=Home;User ID=u;Password=p"

    ''' <summary>
    ''' Builds an item from a connection string. DoWork False makes the grid add "(nicht aktiv)" to
    ''' the name, as the first test checks for ConB.
    ''' </summary>
    Private Function NewItem(ByVal Con As String, Optional ByVal Beschreibung As String = "", Optional ByVal DoWork As Boolean = True) As clsMBCSServiceItem
        Dim o As New clsMBCSServiceItem With {.Beschreibung = Beschreibung, .DoWork = DoWork}
        o.FromConnectionString(Con)
        Return o
    End Function

    ''' <summary>
    ''' Writes Config.xml before a window starts. Items are saved in the given order, and Setup can
    ''' set the global settings first. The folder is created because the save must succeed.
    ''' </summary>
    Private Sub WriteConfig(ByVal Items As clsMBCSServiceItem(), Optional ByVal Setup As Action(Of clsMBCSServiceItems) = Nothing)
        NewDataFolder()
        Dim o As New clsMBCSServiceItems
        o.ServiceItems.AddRange(Items)
        If Setup IsNot Nothing Then Setup(o)
        Directory.CreateDirectory(Path.GetDirectoryName(ConfigFile()))
        Assert.True(o.SaveDataToXML(ConfigFile()))
    End Sub

    ''' <summary>
    ''' Reads Config.xml fresh on each call, so assertions see what was last written to disk, not
    ''' what the form holds.
    ''' </summary>
    Private Function ReadConfig() As clsMBCSServiceItems
        ReadConfig = New clsMBCSServiceItems
        Assert.True(ReadConfig.ReadDataFromXML(ConfigFile()))
    End Function

    Private Function Names(ByVal oForm As frmMain) As String()
        Return Enumerable.Range(0, oForm.grdViewDataBase.RowCount).Select(Function(i) CStr(oForm.grdViewDataBase.GetRowCellValue(i, "Name"))).ToArray
    End Function

    ''' <summary>
    ''' Unlike MainWindowSteps.Section, this selects by list position. Index 6 is the cloud panel
    ''' here, which MainWindowSteps reaches by tag 7.
    ''' </summary>
    Private Sub Section(ByVal oForm As frmMain, ByVal Index As Integer)
        oForm.lstProperties.SelectedIndex = Index
        Application.DoEvents()
    End Sub

    Private Sub SelectDb(ByVal oForm As frmMain, ByVal Row As Integer)
        oForm.grdViewDataBase.FocusedRowHandle = Row
        Application.DoEvents()
    End Sub

    ''' <summary>Sets the editor next to the label with this caption in a dialog.</summary>
    Private Shared Sub Fill(ByVal f As Form, ByVal Caption As String, ByVal Value As String)
        ' The label is found by its caption, and the first TextBox in the same parent is filled. A
        ' label and its editor must therefore share a container.
        AllControls(f).OfType(Of Label).First(Function(l) l.Text = Caption).Parent.Controls.OfType(Of TextBox).First.Text = Value
    End Sub

    Private Shared Sub OK(ByVal f As Form)
        AllControls(f).OfType(Of Button).First(Function(b) b.Text = "&OK").PerformClick()
    End Sub

    ''' <summary>
    ''' Fills the connection dialog through its labels and confirms it. An empty database name is
    ''' expected to add nothing.
    ''' </summary>
    Private Shared Function Connection(ByVal Database As String) As Action(Of Form)
        Return Sub(f)
                   Fill(f, "Datenbank", Database) : Fill(f, "Benutzername", "mbcs") : Fill(f, "Kennwort", "mbcs")
                   OK(f)
               End Sub
    End Function

    Private Shared Function Input(ByVal Value As String) As Action(Of Form)
        Return Sub(f)
                   ' Only visible boxes count, so hidden boxes in the input dialog are skipped.
                   AllControls(f).OfType(Of TextBox).First(Function(t) t.Visible).Text = Value
                   OK(f)
               End Sub
    End Function

    ''' <summary>
    ''' Every row whose first cell is one of Texts is selected and all others are deselected, then
    ''' OK confirms.
    ''' </summary>
    Private Shared Function Pick(ParamArray Texts As String()) As Action(Of Form)
        Return Sub(f)
                   Dim g As DataGridView = AllControls(f).OfType(Of DataGridView).First
                   g.ClearSelection()
                   For Each r As DataGridViewRow In g.Rows
                       r.Selected = Texts.Contains(CStr(r.Cells(0).Value))
                   Next
                   OK(f)
               End Sub
    End Function

    Private Shared Sub SelectField(ByVal lst As ListBox, ByVal Field As Integer)
        ' Selects by Tag, the field's enum value, so a renamed caption does not matter. If the
        ' field is absent, FindIndex gives -1 and the list keeps no selection.
        lst.ClearSelected()
        lst.SelectedIndex = lst.Items.Cast(Of DevExpress.XtraEditors.Controls.ImageListBoxItem).ToList.FindIndex(Function(i) CInt(i.Tag) = Field)
    End Sub

    <Fact>
    Public Sub StartShowsDatabasesAndGlobalSettings()
        ' Three items: an active PostgreSQL one, an inactive one and an active SQLOLEDB one, plus
        ' global log, reference list and proxy settings.
        WriteConfig({NewItem(ConA, "Hauptdatenbank"), NewItem(ConB, "Server", False), NewItem(ConC)},
                    Sub(o)
                        o.Common_UpdateRefLists = True : o.Log_LogData = True : o.Log_LogErrors = False
                        o.ProxyProperties.ProxyType = 2 : o.ProxyProperties.URL = "proxy.example.org" : o.ProxyProperties.Port = 8080
                    End Sub)
        Dim oForm As frmMain = Nothing
        Assert.Empty(WithDialogs(Sub() oForm = ShowMain()))
        Try
            Assert.Equal({DbName & " (localhost)", "Kartierung (server7) (nicht aktiv)", "Home (localhost)"}, Names(oForm))
            Assert.Equal("Server", oForm.grdViewDataBase.GetRowCellValue(1, "Beschreibung"))
            Dim oIcons As New clsRessourcen
            ' Bitmaps compare by reference, so each row's icon is compared with the expected image
            ' by the colour of one pixel.
            Dim Expected = {oIcons.GetImage(eIcons16.Database), oIcons.GetImage(eIcons16.GlobalDataBase_Big_Gray_Disable), oIcons.GetImage(eIcons16.DataBase_Empty)}
            For i As Integer = 0 To 2
                Assert.Equal(CType(Expected(i), Bitmap).GetPixel(2, 2), CType(oForm.grdViewDataBase.GetRowCellValue(i, "Icon"), Bitmap).GetPixel(2, 2))
            Next
            ' On start the first row is selected.
            Assert.Equal({0}, oForm.grdViewDataBase.GetSelectedRows())
            With oForm
                ' Everything is turned into strings, so booleans, numbers and text compare in one
                ' array. Modus must show the ProxyType 2 set in Setup.
                Assert.Equal({"Hauptdatenbank", "True", "False", "True", "False", "2", "proxy.example.org", "8080"},
                             {.Service_Bearbeitung.txtBeschreibung.Value, .Service_Datenpflege_Common.chkDoWork_UpdateRefLists.Checked, .Service_Datenpflege_Common.chkDoWork_Datenpflege.Checked,
                              .Service_LogProperties.chkDoWork_LogData.Checked, .Service_LogProperties.chkDoWork_LogErros.Checked, .Service_ProxySettings.Modus, .Service_ProxySettings.Adresse, .Service_ProxySettings.Port}.Select(Function(v) CStr(v)))
            End With
        Finally
            CloseMain(oForm)
        End Try

        ' An unreadable Config.xml: the program starts with an empty list.
        File.WriteAllText(ConfigFile(), "<MBCS_Service><ServiceItems>")
        Assert.Empty(WithDialogs(Sub() oForm = ShowMain()))
        Assert.Equal(0, oForm.grdViewDataBase.RowCount)
        Assert.False(oForm.Service_Bearbeitung.Enabled)
        CloseMain(oForm)
    End Sub

    <Fact>
    Public Sub SaveByButtonShortcutSectionSelectionAndClose()
        WriteConfig({NewItem(ConA), NewItem(ConC)})
        Dim oForm As frmMain = ShowMain()
        Dim oBeschreibung = oForm.Service_Bearbeitung.txtBeschreibung
        oBeschreibung.Value = "per Knopf"
        Dim oTexts = WithDialogs(Sub() ClickRibbon(oForm, "Speichern"), Answer(DialogResult.OK))
        Assert.Contains("Die Konfiguration wurde gespeichert.", oTexts.Single)
        Assert.Equal("per Knopf", ReadConfig().ServiceItems(0).Beschreibung)
        Assert.Equal("per Knopf", oForm.grdViewDataBase.GetRowCellValue(0, "Beschreibung"))

        oBeschreibung.Value = "per Tastatur"
        Dim oKey = GetType(DevExpress.XtraBars.Ribbon.RibbonForm).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' ProcessCmdKey is protected, so Ctrl+S is sent through reflection. True means the form
        ' handled the key.
        oTexts = WithDialogs(Sub() Assert.True(CBool(oKey.Invoke(oForm, {New Message, Keys.Control Or Keys.S}))), Answer(DialogResult.OK))
        Assert.Contains("gespeichert", oTexts.Single)
        Assert.Equal("per Tastatur", ReadConfig().ServiceItems(0).Beschreibung)

        oBeschreibung.Value = "Abschnittswechsel"
        ' Changing the section saves without a message.
        Section(oForm, 1)
        Assert.Equal("Abschnittswechsel", ReadConfig().ServiceItems(0).Beschreibung)

        Section(oForm, 0)
        oBeschreibung.Value = "Auswahlwechsel"
        ' Changing the database saves item 0 and loads item 1, whose description is empty.
        SelectDb(oForm, 1)
        Assert.Equal("Auswahlwechsel", ReadConfig().ServiceItems(0).Beschreibung)
        Assert.Equal("", oBeschreibung.Value)

        oBeschreibung.Value = "beim Schließen"
        oForm.Service_Bearbeitung.chkDoWork.Checked = False
        ' Closing saves the item shown, here item 1, including its unticked DoWork.
        CloseMain(oForm)
        Assert.Equal("beim Schließen", ReadConfig().ServiceItems(1).Beschreibung)
        Assert.False(ReadConfig().ServiceItems(1).DoWork)

        ' The service's base folder from the registry (BasisPath): Config.xml goes to its Config folder.
        Dim sBasis As String = Path.Combine(Path.GetDirectoryName(Environment.GetEnvironmentVariable("PUBLIC")), "basis")
        Directory.CreateDirectory(Path.Combine(sBasis, "melrevik GmbH", "MBCS_Service"))
        ' The value is written under LocalMachine, and Config.xml is expected in the Config folder
        ' below it. The Finally deletes the value so later tests use the default path.
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\melrevik GmbH\MBCS_Service") : k.SetValue("BasisPath", sBasis) : End Using
        Try
            oForm = ShowMain()
            oTexts = WithDialogs(Sub() ClickRibbon(oForm, "Speichern"), Answer(DialogResult.OK))
            CloseMain(oForm)
            Assert.Contains("Die Konfiguration wurde gespeichert.", oTexts.Single)
            Assert.True(File.Exists(Path.Combine(sBasis, "melrevik GmbH", "MBCS_Service", "Config", "Config.xml")))
        Finally
            Using k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\melrevik GmbH\MBCS_Service", True) : k.DeleteValue("BasisPath") : End Using
        End Try
    End Sub

    <Fact>
    Public Sub AddDatabaseByConnectionDialog()
        WriteConfig({NewItem(ConC)})
        Dim oForm As frmMain = ShowMain()
        Try
            ' The single text is the connection dialog's caption. The new row is then selected and
            ' written at once.
            Dim oTexts = WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"), Connection("neu_db"))
            Assert.Contains("Verbindungseigenschaften", oTexts.Single)
            Assert.Equal({"Home (localhost)", "neu_db (localhost)"}, Names(oForm))
            Assert.Equal({1}, oForm.grdViewDataBase.GetSelectedRows())
            Dim oSaved = ReadConfig().ServiceItems
            Assert.Equal("Provider=PostgreSQL;Data Source=localhost;Initial Catalog=neu_db;User ID=mbcs;Password=mbcs", oSaved(1).ConnectionString)

            ' No database name, a cancelled dialog and the same connection again add nothing.
            WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"), Connection(""))
            WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"))
            WithDialogs(Sub() ClickRibbon(oForm, "Datenbank hinzufügen"), Connection("neu_db"))
            Assert.Equal(2, oForm.grdViewDataBase.RowCount)
            Assert.Equal(2, ReadConfig().ServiceItems.Count)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteAsksThenDeletesSelected()
        WriteConfig({NewItem(ConA), NewItem(ConB), NewItem(ConC)})
        Dim oForm As frmMain = ShowMain()
        Try
            ' The first row is already selected on start, so SelectRow(2) leaves rows 0 and 2
            ' marked. Yes deletes both, and only ConB remains.
            oForm.grdViewDataBase.SelectRow(2)
            Dim oTexts = WithDialogs(Sub() ClickRibbon(oForm, "Konfiguration löschen"), Answer(DialogResult.No))
            Assert.Contains("markierten Einträge wirklich löschen", oTexts.Single)
            Assert.Equal(3, oForm.grdViewDataBase.RowCount)

            WithDialogs(Sub() ClickRibbon(oForm, "Konfiguration löschen"), Answer(DialogResult.Yes))
            Assert.Equal({"Kartierung (server7)"}, Names(oForm))
            Assert.Equal({ConB}, ReadConfig().ServiceItems.Select(Function(i) i.ConnectionString))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseUpAndDownChangeTheSavedOrder()
        WriteConfig({NewItem(ConA), NewItem(ConB), NewItem(ConC)})
        Dim oForm As frmMain = ShowMain()
        Try
            ' Saved reads the file each time, so every move must be written to disk at once.
            Dim Saved = Function() ReadConfig().ServiceItems.Select(Function(i) i.ConnectionString).ToArray
            SelectDb(oForm, 2)
            ' ConC at row 2 moves up, giving A, C, B with the focus following to 1. Two more moves
            ' put it on top, and the second one changes nothing. Moving A down twice from row 1
            ' ends as C, B, A with the focus on row 2.
            ClickRibbon(oForm, "Datenbank hoch")
            Assert.Equal({ConA, ConC, ConB}, Saved())
            Assert.Equal(1, oForm.grdViewDataBase.FocusedRowHandle)
            ClickRibbon(oForm, "Datenbank hoch")
            ClickRibbon(oForm, "Datenbank hoch")
            Assert.Equal({ConC, ConA, ConB}, Saved())
            Assert.Equal("Home (localhost)", Names(oForm)(0))

            SelectDb(oForm, 1)
            ClickRibbon(oForm, "Datenbank runter")
            ClickRibbon(oForm, "Datenbank runter")
            Assert.Equal({ConC, ConB, ConA}, Saved())
            Assert.Equal(2, oForm.grdViewDataBase.FocusedRowHandle)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub StyleMenuAppliesSkinAndKeepsIt()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Dim ChooseStyle = Sub(f As frmMain, Name As String)
                              ClickRibbon(f, "Stil")
                              ' The style menu is a ContextMenuStrip kept in the RibbonControl's
                              ' private field _Menu, read by reflection. The item is clicked by
                              ' its text, then the menu is closed and DoEvents applies the skin.
                              Dim oMenu = CType(GetType(DevExpress.XtraBars.Ribbon.RibbonControl).GetField("_Menu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.RibbonControl), ContextMenuStrip)
                              oMenu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = Name).PerformClick()
                              oMenu.Close()
                              Application.DoEvents()
                          End Sub
        Try
            Assert.Empty(WithDialogs(Sub() ChooseStyle(oForm, "Dunkel")))
            Assert.Equal(Color.FromArgb(45, 45, 48), oForm.BackColor)
            CloseMain(oForm)
            oForm = ShowMain()
            ' The dark back colour must survive a restart, so the style is kept. The Finally sets
            ' "Blau" so later windows do not start dark.
            Assert.Equal(Color.FromArgb(45, 45, 48), oForm.BackColor)
        Finally
            ChooseStyle(oForm, "Blau")
            Assert.Equal(Color.FromArgb(227, 236, 247), oForm.BackColor)
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub SectionsKeepEachDatabasesSettings()
        WriteConfig({NewItem(ConA), NewItem(ConC)})
        Dim oForm As frmMain = ShowMain()
        With oForm
            .Service_Bearbeitung.txtBeschreibung.Value = "A"
            .Service_Bearbeitung.txtTimeout.Value = "60"
            Section(oForm, 1) : .Service_Datenpflege.chkDoWork_Calc_Raster.Checked = True
            Section(oForm, 2)
            Dim cboEPSG As ComboBox = AllControls(.Service_Geofeatures.cboGeofeaturesEPSG).OfType(Of ComboBox).First
            ' The EPSG editor wraps a ComboBox, and the entry is found by its text. The item then
            ' saves 25832, while the second item keeps 4326.
            cboEPSG.SelectedIndex = cboEPSG.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString.Contains("EPSG:25832"))
            .Service_Geofeatures.txtGeofeaturesWhereClauseOrte.Value = "ID_Ort > 5"
            Section(oForm, 3) : .Service_DatenRegionen.txtDatenRegionenMaxDistance.Value = "2500"

            Section(oForm, 4)
            With .Service_DatenTransfer
                ' The browse button opens the connection dialog, and the field shows a summary of
                ' provider, server and database.
                WithDialogs(Sub() AllControls(.txtDatenTransferConnectionString).OfType(Of Button).First.PerformClick(), Connection("ziel"))
                Assert.Equal("PostgreSQL: localhost, Datenbank: ziel", .txtDatenTransferConnectionString.Value)
                .txtDatenTransferSchemaName.Value = "daten"
                .txtDatenTransferTableName.Value = "tblExport"
                WithDialogs(Sub() .cmdFieldAdd.PerformClick(), Pick(clsEnums.GetEnumDescription(clsEnums.eDataTransferField.ID_Daten), clsEnums.GetEnumDescription(clsEnums.eDataTransferField.Art_Deutsch)))
                Assert.Equal(2, .lstFields.Items.Count)
                ' Renaming Art_Deutsch to "Art Name" is expected to be saved as "Art_Name".
                ' Removing ID_Daten leaves one field.
                SelectField(.lstFields, clsEnums.eDataTransferField.Art_Deutsch)
                WithDialogs(Sub() .cmdFieldRename.PerformClick(), Input("Art Name"))
                SelectField(.lstFields, clsEnums.eDataTransferField.ID_Daten)
                WithDialogs(Sub() .cmdFieldRemove.PerformClick(), Answer(DialogResult.Yes))
                Assert.Equal(1, .lstFields.Items.Count)
            End With
            Section(oForm, 5)
            With .Service_DatenTransferTransponiert
                .txtDatenTransferTableName.Value = "tblOrte"
                .txtDatenTransferJahrVon.Value = "1990"
                WithDialogs(Sub() .cmdFieldAdd.PerformClick(), Pick(clsEnums.GetEnumDescription(clsEnums.eDataTransferFieldTransponiert.Gemeinde)))
            End With
            Section(oForm, 6)
            .Service_Cloud.txtCloudUsername.Value = "Tester#125"
            .Service_Cloud.txtPicturePath.Value = "/tmp/bilder"
            ' Only the password is filled, since the user name with its number is already typed.
            ' The two Answers close the messages that follow.
            Dim Login = Sub(f As Form)
                            Fill(f, "Kennwort", "geheim")
                            OK(f)
                        End Sub
            WithDialogs(Sub() .Service_Cloud.cmdCloudEditUserData.PerformClick(), Login, Answer(DialogResult.OK), Answer(DialogResult.OK))
            Section(oForm, 7) : .Service_Werbeo_Export.txtFilter.Value = "ID_Art=1" : .Service_Werbeo_Export.chkFailOnError.Checked = True
            Section(oForm, 8) : .Service_Werbeo_Import.chkOnlyArten.Checked = True
            Section(oForm, 9)
            WithDialogs(Sub() .Service_BenutzerSQL.cmdUserSQLAdd.PerformClick(), Input("UPDATE tblDaten SET Flag_Service=0"))
            WithDialogs(Sub() .Service_BenutzerSQL.cmdUserSQLAdd.PerformClick(), Input("DELETE FROM tblTemp"))
            .Service_BenutzerSQL.lstSQL.SelectedIndex = 1
            ' Of the two statements added, index 1 is removed, so one is left.
            WithDialogs(Sub() .Service_BenutzerSQL.cmdUserSQLRemove.PerformClick(), Answer(DialogResult.Yes))
            Section(oForm, 10) : .Service_Sicherungen.txtBackupPath.Value = "/tmp/sicherung" : .Service_Sicherungen.cboBackupIntervall.Value = clsMBCSServiceItem.eBackupIntervall.Woechentlich
            For Each oPath As Control In {.Service_Sicherungen.txtBackupPath, .Service_Sicherungen.txtBackupCopyPath}
                ' The directory fields browse for a folder.
                Assert.Contains("Bitte wählen Sie einen Pfad für die", WithDialogs(Sub() AllControls(oPath).OfType(Of Button).First.PerformClick()).Single)
            Next
            Section(oForm, 11) : .Service_Datenpflege_Common.chkDoWork_Datenpflege_Indizes.Checked = True
            Section(oForm, 12) : .Service_ProxySettings.Modus = 2 : .Service_ProxySettings.Adresse = "proxy.local" : .Service_ProxySettings.Port = "3128"
            Section(oForm, 13) : .Service_LogProperties.chkDoWork_LogCloudDetails.Checked = True

            ' The second database keeps its own values.
            Section(oForm, 4)
            ' The second database shows none of the first one's transfer or SQL settings, and
            ' changing back restores them.
            SelectDb(oForm, 1)
            Assert.Equal("", .Service_DatenTransfer.txtDatenTransferTableName.Value)
            Assert.Equal(0, .Service_DatenTransfer.lstFields.Items.Count)
            .Service_DatenTransfer.txtDatenTransferTableName.Value = "tblB"
            Section(oForm, 9)
            Assert.Equal(0, .Service_BenutzerSQL.lstSQL.Items.Count)
            SelectDb(oForm, 0)
            Assert.Equal({"UPDATE tblDaten SET Flag_Service=0"}, .Service_BenutzerSQL.lstSQL.Items.Cast(Of String))
            Section(oForm, 4)
            Assert.Equal("tblExport", .Service_DatenTransfer.txtDatenTransferTableName.Value)
            ' Deselected (Ctrl+click) and selected again, the database keeps its fields.
            .grdViewDataBase.ClearSelection()
            .grdViewDataBase.SelectRow(0)
            Application.DoEvents()
            Assert.Equal(1, .Service_DatenTransfer.lstFields.Items.Count)
        End With
        CloseMain(oForm)

        Dim oSaved = ReadConfig()
        ' After CloseMain the file is read back. Every changed value of item 0 is compared as a
        ' string, with the password decrypted, while the file itself must not contain it in plain
        ' text.
        Dim a = oSaved.ServiceItems(0), b = oSaved.ServiceItems(1)
        Assert.Equal({"A", "60", "True", "25832", "ID_Ort > 5", "2500", "Provider=PostgreSQL;Data Source=localhost;Initial Catalog=ziel;User ID=mbcs;Password=mbcs",
                      "daten", "tblExport", "Art_Deutsch", "Art_Name", "tblOrte", "1990", "Gemeinde", "Tester#125", "/tmp/bilder", "geheim",
                      "ID_Art=1", "True", "True", "UPDATE tblDaten SET Flag_Service=0", "/tmp/sicherung", "Woechentlich"},
                     {a.Beschreibung, a.DataBase_Timeout, a.DoWork_Calc_Raster, a.Geofeatures_EPSG, a.Geofeatures_WhereClause_Orte, a.DatenRegionen_MaxDistance, a.DatenTransfer_ConnectionString,
                      a.DatenTransfer_Schema, a.DatenTransfer_TableName, String.Join(",", a.DatenTransfer_AttributFields), a.DatenTransfer_AttributFields_Captions(clsEnums.eDataTransferField.Art_Deutsch),
                      a.DatenTransferTransponiert_TableName, a.DatenTransferTransponiert_JahrVon, String.Join(",", a.DatenTransferTransponiert_AttributFields), a.Cloud_UserName, a.PicturePath,
                      NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(a.Cloud_Password), a.Werbeo_Export_Filter, a.Werbeo_Export_FailOnError, a.Werbeo_Import_OnlyArten,
                      String.Join(";", a.UserSQL), a.BackupPath, a.BackupIntervall.ToString}.Select(Function(v) CStr(v)))
        Assert.DoesNotContain("geheim", File.ReadAllText(ConfigFile()))
        ' Item 1 changed only its table name, and its EPSG stayed 4326.
        Assert.Equal({"", "tblB", "", "4326"}, {b.Beschreibung, b.DatenTransfer_TableName, String.Join(";", b.UserSQL), CStr(b.Geofeatures_EPSG)})
        ' The index, cloud-log and proxy settings are global, so they are read from the item list
        ' itself, not from an item.
        Assert.Equal({"True", "True", "2", "proxy.local", "3128"}, {oSaved.Common_Datenpflege_Indizes, oSaved.Log_LogCloudDetails, oSaved.ProxyProperties.ProxyType, oSaved.ProxyProperties.URL, oSaved.ProxyProperties.Port}.Select(Function(v) CStr(v)))
    End Sub
End Class
