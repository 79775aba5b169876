' Lets the user build and edit a mapping between species in a local MultiBaseCS database (table
' tblArten, reached through ConnectionString) and taxa of the WerBeo portal, which are fetched
' over REST. The caller sets Application, which builds the accordion menu and the grid options,
' and also supplies the connection string, portal credentials and the Mapping dictionary, which
' the form edits in place. IsForExport chooses the direction: in export mode Mapping is keyed by
' ID_Art and gaps are filled from WerBeo, and in import mode it is keyed by WerBeo TaxonID and
' gaps are filled from tblArten. Menu actions change Mapping and then call RefreshList, which
' rebuilds the grid table from Mapping. Double-click edits change both Mapping and the clicked
' grid row directly. The WerBeo session token is fetched on first need and reused for all later
' REST calls.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraGrid.Views.Grid

Public Class frmMappingArtenWerbeoDevEx

    ''' <summary>
    ''' Fixed IDs for the accordion buttons; InitForm registers the buttons with them, and
    ''' Menu_Clicked and RefreshDesign find the buttons again by comparing against them, so each
    ''' value must stay distinct.
    ''' </summary>
    Private Class MenuConstants
        Private Shared _AddArten As System.Guid = System.Guid.Parse("11111111-1111-1111-1111-111111111111") ' Beliebige, statische Guid
        Public Shared ReadOnly Property AddArten As System.Guid 'Beliebige, statische Guid
            Get
                Return _AddArten
            End Get
        End Property

        Private Shared _AddTaxon As System.Guid = System.Guid.Parse("22222222-2222-2222-2222-222222222222") ' Beliebige, statische Guid
        Public Shared ReadOnly Property AddTaxon As System.Guid 'Beliebige, statische Guid
            Get
                Return _AddTaxon
            End Get
        End Property

        Private Shared _Refresh As System.Guid = System.Guid.Parse("33333333-3333-3333-3333-333333333333") ' Beliebige, statische Guid
        Public Shared ReadOnly Property Refresh As System.Guid 'Beliebige, statische Guid
            Get
                Return _Refresh
            End Get
        End Property

        Private Shared _RemoveItems As System.Guid = System.Guid.Parse("44444444-4444-4444-4444-444444444444") ' Beliebige, statische Guid
        Public Shared ReadOnly Property RemoveItems As System.Guid 'Beliebige, statische Guid
            Get
                Return _RemoveItems
            End Get
        End Property

        Private Shared _ClearItems As System.Guid = System.Guid.Parse("55555555-5555-5555-5555-555555555555") ' Beliebige, statische Guid
        Public Shared ReadOnly Property ClearItems As System.Guid 'Beliebige, statische Guid
            Get
                Return _ClearItems
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Only assigned through the Application property, whose setter also runs InitForm; Rest and
    ''' every database helper call below go through this object.
    ''' </summary>
    Private _Application As clsApplication = Nothing
    Private _Rest As clsREST_Werbeo = Nothing
    ''' <summary>
    ''' Grid source rebuilt from Mapping on every RefreshList; the previous table is disposed first.
    ''' </summary>
    Private _DataTable_ArtMapping As DataTable = Nothing
    Private _DataTable_ArtSearch As DataTable = Nothing
    ''' <summary>
    ''' Species list for the import-mode picker, loaded on the first double-click and reused until
    ''' Dispose.
    ''' </summary>
    Private _DataTable_ArtSearchMBCS As DataTable = Nothing
    Private _IsForExport As Boolean = True
    ''' <summary>
    ''' ID_Art to scientific name from tblArten, refilled by RefreshArtnamenMultiBaseCS; its names
    ''' win over the names stored in Mapping when the grid is built.
    ''' </summary>
    Private _Artnamen_MultiBaseCS As New Dictionary(Of Integer, String) ' Dictionary für die schnelle Suche in der DB
    Private _Res As New clsRessourcen
    Private _Accordion As New clsAccordion
    '
    ' Lokale Eigenschaften
    '
    Public Property ConnectionString As String
    ''' <summary>
    ''' Shared with the caller. The key is ID_Art in export mode and WerBeo TaxonID in import mode,
    ''' which is how every Add, Remove and lookup below treats it; switching IsForExport without
    ''' rebuilding the dictionary mixes the two key kinds.
    ''' </summary>
    Public Property Mapping As New Dictionary(Of Integer, clsMBCSServiceItem.udtWerbeoTaxonMapping)
    Public Property ID_Portal As Integer
    Public Property Username As String
    Public Property Password As String
    Public Property Filter As String
    ''' <summary>
    ''' An empty string means not yet logged in; AddTaxon, RefreshMapping_Export and
    ''' SetMappingItem_Export log in once and keep the token.
    ''' </summary>
    Public Property SessionToken As String = ""
    '
    ' Konstruktor
    '
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Created on first access from _Application, so Application must be set before any WerBeo
    ''' call; the same instance is reused afterwards.
    ''' </summary>
    Private ReadOnly Property Rest As clsREST_Werbeo
        Get
            ' Die REST-Instanz initialisieren
            If _Rest Is Nothing Then
                _Rest = New clsREST_Werbeo(_Application)
            End If
            ' Die REST-Instanz zurückgeben
            Return _Rest
        End Get
    End Property
    '
    ' Eigenschaften
    '
    Public Property Application As clsApplication
        Get
            Return _Application
        End Get
        Set
            _Application = Value
            ' Every assignment runs InitForm again; a Nothing value makes InitForm return at once.
            Call InitForm()
        End Set
    End Property

    Public Property IsForExport As Boolean
        Get
            Return _IsForExport
        End Get
        Set
            _IsForExport = Value
            ' Only button visibility changes here; the grid keeps its old column order until
            ' RefreshList runs again.
            Call RefreshDesign()
        End Set
    End Property
    '
    ' Private Funktionen
    '
    Private Sub InitForm()

        ' Das aufrufende Objekt muss eine Referenz übergeben haben!
        If _Application Is Nothing Then Exit Sub

        ' Accordion initialisieren ******************************************
        Me.AccordionControl.ScrollBarMode = ScrollBarMode.Touch
        ' Hover colours are copied from the normal state so that the menu element does not change
        ' its look under the mouse.
        AccordionControlElement.Appearance.Hovered.BackColor = AccordionControlElement.Appearance.Normal.BackColor
        AccordionControlElement.Appearance.Hovered.ForeColor = AccordionControlElement.Appearance.Normal.ForeColor
        AccordionControlElement.Appearance.Hovered.BorderColor = AccordionControlElement.Appearance.Normal.BorderColor

        ' Clearing, removing and checking are always shown; the two add buttons start hidden and
        ' RefreshDesign shows the one of the current mode.
        _Accordion.AddSmallButton(AccordionControlElement, "", MenuConstants.ClearItems, 393, eIcons16.DeleteList, eIcons32.VistaCleanDoc, "Löscht alle Einträge aus der Mapping-Liste.", "Mapping-Liste leeren", Keys.None, "", ContextItemVisibility.Visible, True, AddressOf Menu_Clicked)
        _Accordion.AddSmallButton(AccordionControlElement, "", MenuConstants.RemoveItems, 393, eIcons16.DeleteListItems, eIcons32.VistaDocDelete, "Löscht die markierten Einträge aus der Mapping-Liste.", "Einträge löschen", Keys.None, "", ContextItemVisibility.Visible, True, AddressOf Menu_Clicked)
        _Accordion.AddSmallButton(AccordionControlElement, "", MenuConstants.AddArten, 393, eIcons16.List_Add, eIcons32.DownloadCD2, "Fügt alle fehlenden Arten der Mapping-Liste hinzu.", "Fehlende Arten für den Export hinzufügen", Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf Menu_Clicked)
        _Accordion.AddSmallButton(AccordionControlElement, "", MenuConstants.AddTaxon, 393, eIcons16.List_Add, eIcons32.DownloadCD2, "Fügt ein Taxon der Mapping-Liste hinzu.", "Taxon hinzufügen", Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf Menu_Clicked)
        _Accordion.AddSmallButton(AccordionControlElement, "", MenuConstants.Refresh, 393, eIcons16.Arrow_Refresh, eIcons32.VerifyKey, "Prüft fehlende Mapping-Einträge.", "Fehlende Mapping-Einträge prüfen", Keys.None, "", ContextItemVisibility.Visible, True, AddressOf Menu_Clicked)

        ' Ansicht gemäß den Eigenschaften einstellen
        Call RefreshDesign()

        ' Leseschutz setzen
        With GridView
            ' Cells are read-only; changes happen only through double-click dialogs and the menu,
            ' which keeps Mapping and the grid in step.
            .OptionsBehavior.Editable = False

            ' Mehrfachauswahl möglich
            .OptionsSelection.MultiSelect = True
            .OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect

            ' Keine Sortierung nach Benutzeranpassung
            .OptionsCustomization.AllowColumnMoving = False
            .OptionsCustomization.AllowColumnResizing = True
            .OptionsCustomization.AllowRowSizing = False  ' Verhindert, dass Zeilen übereinanderliegen
        End With
        '
        ' Die Schaltfläche bestätigen auf sichtbar setzen
        '
        FormFooter.Visible = True
        FormFooter.OKButtonVisible = True

        ' Both keys (Enter and Escape) map to the footer OK button, whose click sets DialogResult
        ' OK and closes the form.
        AcceptButton = FormFooter.AcceptButton
        CancelButton = FormFooter.AcceptButton

    End Sub

    ''' <summary>
    ''' Dispatches accordion clicks by the button's ID. Every branch except RemoveItems ends by
    ''' rebuilding the grid from Mapping; RemoveItems deletes grid rows directly instead.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        ' The sender is read late-bound through its ID member and compared against the
        ' MenuConstants IDs.
        Select Case CType(sender.ID, System.Guid)

            Case MenuConstants.AddArten
                Call AddArten()
                Call RefreshList()

            Case MenuConstants.AddTaxon
                Call AddTaxon()
                Call RefreshList()

            Case MenuConstants.ClearItems
                MessageBox.Show("Löschen? > Noch fertig bauen!!!")
                Mapping.Clear()
                Call RefreshList()

            Case MenuConstants.RemoveItems
                ' Gridview zurückgeben
                MessageBox.Show("Löschen? > Noch fertig bauen!!!")
                ' Selected rows are removed both from Mapping and from the bound grid, so no
                ' RefreshList is needed afterwards.
                Dim view As GridView = CType(DataGrid_ArtMapping.MainView, GridView)

                If IsForExport = True Then
                    ' Walks the selection from last to first so that deleting a row does not shift
                    ' the handles of rows not yet processed. In export mode the Mapping key is the
                    ' row's ID_Art.
                    For i As Integer = view.GetSelectedRows.Length - 1 To 0 Step -1
                        Dim rowIndex = view.GetSelectedRows()(i) ' Wert direkt holen
                        Dim ID_Art As Integer = CInt(view.GetRowCellValue(rowIndex, "ID_Art"))
                        If Mapping.ContainsKey(ID_Art) = True Then
                            Mapping.Remove(ID_Art)
                        End If
                        view.DeleteRow(rowIndex)
                    Next
                Else
                    ' Same as above, but in import mode the Mapping key is the row's TaxonID.
                    For i As Integer = view.GetSelectedRows.Length - 1 To 0 Step -1
                        Dim rowIndex = view.GetSelectedRows()(i) ' Wert direkt holen
                        Dim TaxonID As Integer = CInt(view.GetRowCellValue(rowIndex, "TaxonID"))
                        If Mapping.ContainsKey(TaxonID) = True Then
                            Mapping.Remove(TaxonID)
                        End If
                        view.DeleteRow(rowIndex)
                    Next
                End If

            ' Fills in missing assignments for the current direction, then shows the result.
            Case MenuConstants.Refresh
                If IsForExport = True Then
                    Call RefreshMapping_Export()
                Else
                    Call RefreshMapping_Import()
                End If
                Call RefreshList()

        End Select

    End Sub

    ''' <summary>
    ''' Shows exactly one of the two add buttons: AddTaxon in import mode and AddArten in export
    ''' mode. The Nothing checks cover calls made before InitForm has created the buttons, for
    ''' example when IsForExport is set before Application.
    ''' </summary>
    Private Sub RefreshDesign()

        If IsForExport = False Then
            ' Sichtbares Menü gemäß Formulareigenschaften setzen
            Dim button As AccordionContextButton
            ' Looks the button up by the ID it was registered with in InitForm.
            button = AccordionControlElement.ContextButtons.FirstOrDefault(Function(btn As ContextItem) btn.Id = MenuConstants.AddTaxon)
            If button IsNot Nothing Then button.Visibility = ContextItemVisibility.Visible

            button = AccordionControlElement.ContextButtons.FirstOrDefault(Function(btn As ContextItem) btn.Id = MenuConstants.AddArten)
            If button IsNot Nothing Then button.Visibility = ContextItemVisibility.Hidden
        Else
            ' Sichtbares Menü gemäß Formulareigenschaften setzen
            Dim button As AccordionContextButton
            button = AccordionControlElement.ContextButtons.FirstOrDefault(Function(btn As ContextItem) btn.Id = MenuConstants.AddTaxon)
            If button IsNot Nothing Then button.Visibility = ContextItemVisibility.Hidden

            button = AccordionControlElement.ContextButtons.FirstOrDefault(Function(btn As ContextItem) btn.Id = MenuConstants.AddArten)
            If button IsNot Nothing Then button.Visibility = ContextItemVisibility.Visible
        End If

    End Sub

    ''' <summary>
    ''' Fills _Artnamen_MultiBaseCS with the tblArten names of all Mapping keys, querying them in
    ''' batches with IN lists. It returns early without touching the dictionary when there is no
    ''' connection string or no connection. When Mapping is empty, it clears the dictionary, closes
    ''' the connection and returns. Keys that are 0, or that the negative, not-mapped and dummy
    ''' checks flag, are never sent to the database.
    ''' </summary>
    Private Sub RefreshArtnamenMultiBaseCS()

        Dim conn As Object = Nothing
        Dim sb As New StringBuilder
        Dim ds As DataSet = Nothing

        ' Ohne Datenbankverbindungszeichenfolge kein Datenbankabzug möglich
        If _ConnectionString.Trim = "" Then Exit Sub

        ' Datenbankverbindung erstellen und testen
        conn = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        ' Keine Datenbankverbindung, Methode abbrechen
        If conn Is Nothing Then Exit Sub

        ' Dictionary leeren
        _Artnamen_MultiBaseCS.Clear()

        ' Ohne Mappingeinträge kann auch nichts ermittelt werden
        If _Mapping.Count = 0 Then _Application.NetObjects.Access.CloseConnection(conn, True) : Exit Sub

        ' Arten-Datensatz ermitteln
        For i As Integer = 0 To _Mapping.Count - 1

            ' Nur gültige Artnummern übergeben
            If _Mapping.Keys(i) = 0 Then Continue For

            ' Negative IDs dürfen nicht verwendet werden
            If _Application.NetObjects.Functions.IsNegativNachweis(_Mapping.Keys(i)) = True Then Continue For

            ' Nicht kartiert-IDs dürfen auch nicht ausgewertet werden
            If _Application.NetObjects.Functions.IsNichtKartiert(_Mapping.Keys(i)) = True Then Continue For

            ' Datensätze mit Dummy-IDs dürfen nicht hinzugezogen werden
            If _Application.NetObjects.Functions.IsDummyArt(_Mapping.Keys(i)) = True Then Continue For

            ' SQL-String für die Abfrage erstellen
            If sb.Length > 0 Then sb.Append(",")
            ' Keys are collected into a comma list such as "12,15,40" and sent once the text
            ' exceeds 5000 characters or the last index is reached. If the last key was skipped by
            ' a Continue For, the list is still pending, and the query after the loop picks it up.
            sb.Append(_Mapping.Keys(i))

            ' Gruppen müssen in einem Stapel von max. 5000 oder beim letzten Datensatz ausgeführt werden
            If sb.Length > 5000 OrElse i = _Mapping.Count - 1 Then

                ' Abfragen zur Ermittlung des Datensatzes
                ds = _Application.NetObjects.Access.GetDataSet(conn, "SELECT ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_wissenschaftlich AS Art_wissenschaftlich, Autor AS Autor FROM tblArten WHERE ID_Art IN (" & sb.ToString & ")", 30, False, Nothing, False, 0)

                ' Each returned row becomes one dictionary entry; NZ replaces database nulls with
                ' 0 for the ID and an empty string for the name.
                For Each dr As DataRow In ds.Tables(0).Rows

                    _Artnamen_MultiBaseCS.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Art_wissenschaftlich"), ""))

                Next

                ' StringBuilder leeren
                sb.Clear()

            End If

        Next

        ' Verbleibende Artnummern abfragen
        If sb.Length > 0 Then
            ' Sends the leftover batch whose final Mapping key was filtered out before the in-loop
            ' check could fire.
            ds = _Application.NetObjects.Access.GetDataSet(conn, "SELECT ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_wissenschaftlich AS Art_wissenschaftlich, Autor AS Autor FROM tblArten WHERE ID_Art IN (" & sb.ToString & ")", 30, False, Nothing, False, 0)
            For Each dr As DataRow In ds.Tables(0).Rows
                _Artnamen_MultiBaseCS.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Art_wissenschaftlich"), ""))
            Next
            sb.Clear()
        End If

        ' Datensatz entladen
        ds?.Dispose()
        ds = Nothing

        ' The connection opened at the start is closed on the normal path as well as on the early
        ' returns.
        _Application.NetObjects.Access.CloseConnection(conn, True)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Mapping: it first refreshes the database names, then creates a new
    ''' table whose column order depends on the direction, fills one row per usable entry and
    ''' rebinds the grid. Edits made only in the grid are lost, because the table comes solely from
    ''' Mapping.
    ''' </summary>
    Public Sub RefreshList()
        Dim ID_Art As Integer = 0
        Dim taxonID As Integer = 0
        Dim taxonName As String = ""
        Dim artName As String = ""

        ' Artnamen aus der MultiBaseCS-Datenbank ermitteln
        Call RefreshArtnamenMultiBaseCS()

        ' Datatable anlegen
        _DataTable_ArtMapping?.Dispose()
        _DataTable_ArtMapping = Nothing
        _DataTable_ArtMapping = New DataTable

        Dim dr As DataRow

        ' Export mode puts the local species first. It skips the same IDs that
        ' RefreshArtnamenMultiBaseCS leaves out, so every shown ID_Art had a chance at a database
        ' name.
        If IsForExport = True Then
            _DataTable_ArtMapping.Columns.Add("ID_Art", System.Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", System.Type.GetType("System.String"))
            _DataTable_ArtMapping.Columns.Add("TaxonID", System.Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_Werbeo", System.Type.GetType("System.String"))

            ' Die Mapping-Items durchlaufen und eine Tabelle erstellen
            For Each item In Mapping

                ' Nachweis, kartiert geht nicht
                ID_Art = item.Key
                ' Key 0 is never shown in export mode.
                If ID_Art = 0 Then Continue For

                ' Negative IDs dürfen nicht verwendet werden
                If _Application.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then Continue For

                ' Nicht kartiert-IDs dürfen auch nicht ausgewertet werden
                If _Application.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then Continue For

                ' Datensätze mit Dummy-IDs dürfen nicht hinzugezogen werden
                If _Application.NetObjects.Functions.IsDummyArt(ID_Art) = True Then Continue For

                ' The current name from tblArten is preferred. For example, if ID_Art 40 is in the
                ' dictionary as "Parus major", that name is shown even if Mapping holds an older
                ' text; otherwise the name stored in the mapping entry is used.
                If ID_Art > 0 AndAlso _Artnamen_MultiBaseCS.ContainsKey(ID_Art) Then
                    artName = _Artnamen_MultiBaseCS(ID_Art)
                Else
                    artName = item.Value.Art_Wissenschaftlich
                End If

                taxonID = item.Value.TaxonID
                taxonName = item.Value.TaxonName

                dr = _DataTable_ArtMapping.NewRow
                With dr
                    .Item("ID_Art") = ID_Art
                    .Item("TaxonID") = taxonID
                    .Item("Art_MultiBaseCS") = artName
                    .Item("Art_Werbeo") = taxonName
                End With

                _DataTable_ArtMapping.Rows.Add(dr)

            Next
        Else

            ' Import mode puts the WerBeo taxon first and only skips TaxonID 0; ID_Art comes from
            ' the entry's value and may be 0 for entries not yet assigned.
            _DataTable_ArtMapping.Columns.Add("TaxonID", System.Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_Werbeo", System.Type.GetType("System.String"))
            _DataTable_ArtMapping.Columns.Add("ID_Art", System.Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", System.Type.GetType("System.String"))

            ' Die Mapping-Items durchlaufen und eine Tabelle erstellen
            For Each item In Mapping

                ' Nachweis, kartiert geht nicht
                taxonID = item.Key
                If taxonID = 0 Then Continue For

                ID_Art = item.Value.ID_Art
                taxonName = item.Value.TaxonName

                ' An ID_Art of 0 always falls back to the stored text, which for unassigned
                ' entries is the "- keine Zuordnung -" placeholder.
                If ID_Art > 0 AndAlso _Artnamen_MultiBaseCS.ContainsKey(ID_Art) Then
                    artName = _Artnamen_MultiBaseCS(ID_Art)
                Else
                    artName = item.Value.Art_Wissenschaftlich
                End If

                dr = _DataTable_ArtMapping.NewRow
                With dr
                    .Item("ID_Art") = ID_Art
                    .Item("TaxonID") = taxonID
                    .Item("Art_MultiBaseCS") = artName
                    .Item("Art_Werbeo") = taxonName
                End With

                _DataTable_ArtMapping.Rows.Add(dr)

            Next
        End If

        ' Layout is suspended while the binding and the columns are rebuilt, and resumed at the
        ' end.
        With DataGrid_ArtMapping
            ' Pause aktivieren
            .SuspendLayout()

            ' Datenbindung löschen
            .DataSource = Nothing
            ' The old binding is cleared before the new table is set, so the grid takes its
            ' columns from the new table.
            .DataBindings.Clear()

            .DataSource = _DataTable_ArtMapping

            ' Gridview zurückgeben
            With CType(.MainView, GridView)
                ' Spaltenüberschriften setzen
                .Columns.Item("Art_MultiBaseCS").Caption = "Art (MultiBaseCS)"
                .Columns.Item("Art_Werbeo").Caption = "Art (Werbeo)"

                .Columns.Item("Art_MultiBaseCS").BestFit()
                .Columns.Item("Art_Werbeo").BestFit()

                ' Spaltengröße anpassen
                .Columns.Item("Art_MultiBaseCS").Width = CInt(Me.Width * 0.4)
                .Columns.Item("Art_Werbeo").Width = CInt(Me.Width * 0.4)
                .Columns.Item("ID_Art").Width = CInt(Me.Width * 0.1)
                .Columns.Item("TaxonID").Width = CInt(Me.Width * 0.1)

                ' Sorts by the name on the side being mapped from: local names in export mode,
                ' WerBeo names in import mode.
                If IsForExport = True Then
                    .Columns.Item("Art_MultiBaseCS").SortOrder = ColumnSortOrder.Ascending
                Else
                    .Columns.Item("Art_Werbeo").SortOrder = ColumnSortOrder.Ascending
                End If

                ' Optionen setzen
                .OptionsView.ColumnAutoWidth = True
                .OptionsView.ShowGroupPanel = False
            End With

            ' Pause deaktivieren
            .ResumeLayout()

        End With

        ' die Darstellung des DataGrid aktualisieren
        DataGrid_ArtMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds one WerBeo taxon to Mapping under its TaxonID with no local species yet (ID_Art 0). A
    ''' numeric input is taken as a TaxonID and its name is fetched. A text input is searched: no
    ''' hit shows a message, one hit is taken directly, and several hits open a picker. An existing
    ''' entry for the same TaxonID is left unchanged.
    ''' </summary>
    Private Sub AddTaxon()
        Dim dlg As frmInput
        Dim suchwert As String = ""
        Dim taxonName As String = ""
        Dim taxonID As Integer = 0
        Dim dic As SortedList(Of String, Integer)
        Dim dr As DataRow
        Dim lstColumns As List(Of String)

        ' Both credentials are required before a login is tried; the checks stop the method
        ' without changing Mapping.
        If Username.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        If Password.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' Session-Token ermitteln
        If SessionToken = "" Then
            ' Logs in only when no token is cached; an empty result means the login failed.
            SessionToken = Rest.CheckLoginData(Username, Password)
        End If

        If SessionToken = "" Then
            MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        dlg = New frmInput
        With dlg
            .HeaderText = "Neues Werbeo-Taxon hinzufügen"
            .Caption = "Wissenschaftliche Artbezeichnung hinzufügen"
            .IsShowCaption = True
            .InputType = frmInput.eInputType.Text
            .Value = ""
        End With

        ' Suchdialog anzeigen
        If dlg.ShowDialog = DialogResult.OK Then

            ' Eingegebenen Suchwert übernehmen
            suchwert = CType(dlg.Value, String)

            ' Aktive Taxon-ID übergeben?
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(suchwert.Trim) Then

                ' Taxonname ermitteln
                taxonName = Rest.GetTaxonName(SessionToken, ID_Portal, CInt(suchwert.Trim))

                ' Taxon-ID übernehmen
                taxonID = CInt(suchwert.Trim)

            Else
                ' Nach Artnamen suchen
                If suchwert.Trim <> "" Then

                    ' The result maps taxon name to TaxonID, so each name appears at most once in
                    ' the list.
                    dic = Rest.GetTaxons(SessionToken, ID_Portal, suchwert.Trim)

                    ' Dazugehörige Taxon-ID ermitteln
                    Select Case dic.Count

                        Case 0
                            MsgBox("Es wurden keine passenden Taxa gefunden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub

                        ' A single hit is used without asking the user.
                        Case 1
                            taxonID = dic.Values(0)
                            taxonName = dic.Keys(0)

                        Case Else
                            ' Mehrere mögliche Arten gefunden
                            lstColumns = New List(Of String)

                            ' Inhaltsdaten laden...
                            Dim dlgListSearch As New DevEx.frmListSearch
                            ' The picker gets a new table of the hits; the previous search table
                            ' is disposed first.
                            _DataTable_ArtSearch?.Dispose()
                            _DataTable_ArtSearch = Nothing
                            _DataTable_ArtSearch = New DataTable
                            _DataTable_ArtSearch.Columns.Add("TaxonID", System.Type.GetType("System.Int32"))
                            _DataTable_ArtSearch.Columns.Add("Art_Werbeo", System.Type.GetType("System.String"))

                            For Each item In dic
                                dr = _DataTable_ArtSearch.NewRow

                                With dr
                                    .Item("TaxonID") = item.Value
                                    .Item("Art_Werbeo") = item.Key
                                End With

                                _DataTable_ArtSearch.Rows.Add(dr)
                            Next

                            lstColumns.Add("Art_Werbeo")

                            With dlgListSearch
                                .Datatable = _DataTable_ArtSearch
                                .IndexColumn = "TaxonID"
                                .HeaderTitle = "Taxon auswählen..."
                                .Text = Application.Version.AppTitle
                                .ShowIndexColumn = False
                                .VisibleColumns = lstColumns
                                .MultiSelect = False
                            End With

                            ' Cancelling the picker, or confirming it without a selection, leaves
                            ' Mapping unchanged.
                            If dlgListSearch.ShowDialog = DialogResult.OK Then

                                ' Kein Taxon ausgewählt?
                                If dlgListSearch.SelectedValue Is Nothing Then
                                    Exit Sub
                                Else
                                    taxonID = dlgListSearch.SelectedValue
                                    taxonName = Rest.GetTaxonName(SessionToken, ID_Portal, taxonID)
                                End If

                            Else
                                Exit Sub
                            End If
                    End Select
                End If
            End If

            ' Wenn noch kein Mapping angelegt wurde wird dies jetzt gemacht
            If Not Mapping.ContainsKey(taxonID) Then
                ' The local side is left unassigned; a double-click on the row or the Refresh menu
                ' fills it in later.
                Mapping.Add(taxonID, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = taxonID, .TaxonName = taxonName, .Art_Wissenschaftlich = "- keine Zuordnung -", .ID_Art = 0})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export mode only. Adds every species that occurs in tblDaten, optionally restricted by
    ''' Filter, to Mapping under its ID_Art with TaxonID 0. Entries already present keep their
    ''' assignment, so running it again only adds new species.
    ''' </summary>
    Private Sub AddArten()
        Dim conn As Object = Nothing
        Dim ds As DataSet
        Dim mbcs_id As Integer = 0
        Dim mbcs_artname As String = ""

        ' In import mode Mapping is keyed by TaxonID, so ID_Art keys must not be mixed in.
        If _IsForExport = False Then Exit Sub

        If _ConnectionString.Trim = "" Then
            MsgBox("Es wurde keine Datenbankverbindung festgelegt.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' Datenbankverbindung aufbauen...
        conn = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        If conn Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' Daten je nach Filter übernehmen
        If Filter.Trim = "" Then
            Try

                ' DISTINCT yields one row per species however many data records it has; the join
                ' drops data rows whose species is missing from tblArten.
                ds = _Application.NetObjects.Access.GetDataSet(conn, "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art", 0, False, Nothing, False, 0)

            Catch ex As Exception
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(conn, True)
                Exit Sub

            End Try

            If ds Is Nothing Then
                MsgBox("Die Arten konnten nicht ermittelt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(conn, True)
                Exit Sub
            End If
        Else
            Try
                ' Filter is appended as the text of the WHERE clause, so it must be a valid
                ' condition on tblDaten or tblArten columns.
                ds = _Application.NetObjects.Access.GetDataSet(conn, "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art WHERE " & Filter.Trim, 0, False, Nothing, False, 0)

            Catch ex As Exception
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(conn, True)
                Exit Sub

            End Try

            If ds Is Nothing Then
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine & "Bitte prüfen Sie Ihren Filter.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(conn, True)
                Exit Sub
            End If
        End If

        ' Each error path above closes the connection before leaving; from here on, the connection
        ' is closed after the loop.
        For Each dr As DataRow In ds.Tables(0).Rows

            mbcs_id = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0)
            mbcs_artname = CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Art_Wissenschaftlich"), ""), String)

            ' Wenn noch kein Mapping angelegt wurde wird dies jetzt gemacht
            If Not Mapping.ContainsKey(mbcs_id) Then
                ' "- keine Zuordnung -" marks an entry not yet matched to a WerBeo taxon;
                ' RefreshMapping_Export selects entries by TaxonID = 0, not by this text.
                Mapping.Add(mbcs_id, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = 0, .TaxonName = "- keine Zuordnung -", .Art_Wissenschaftlich = mbcs_artname, .ID_Art = mbcs_id})
            End If

        Next
        _Application.NetObjects.Access.CloseConnection(conn, True)

    End Sub

    ''' <summary>
    ''' Import mode: for every entry whose ID_Art is still 0, looks up a tblArten species whose
    ''' scientific name, German name or subgenus matches the WerBeo name, ignoring case, and
    ''' rewrites the entry. A progress window runs during the loop and can be cancelled. The method
    ''' returns False only when no connection string or connection is available.
    ''' </summary>
    Private Function RefreshMapping_Import() As Boolean
        Dim conn As Object = Nothing

        Dim msg As frmProgress
        Dim lstTaxonIDs As New List(Of Integer)
        Dim artname As String = ""
        Dim werbeoTaxonId As Integer = 0
        Dim artID As Integer = 0
        Dim artName_MultiBaseCS As String = ""

        ' Ohne Datenbankverbindungszeichenfolge kein Datenbankabzug möglich
        If _ConnectionString.Trim = "" Then Return False

        ' Datenbankverbindung erstellen und testen
        conn = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        ' Keine Datenbankverbindung, Methode abbrechen
        If conn Is Nothing Then Return False

        ' Alle noch nicht zugeordnete Arten ermitteln
        For Each item In Mapping

            ' Keys are collected first because the loop below removes and re-adds Mapping entries,
            ' and changing a Dictionary while enumerating it throws.
            If item.Value.ID_Art = 0 Then
                lstTaxonIDs.Add(item.Key)
            End If

        Next

        ' The progress range is the number of collected keys, so each PerformStep call matches one
        ' lookup.
        msg = New frmProgress(False)
        With msg
            .MinValue = 0
            .MaxValue = lstTaxonIDs.Count
            .Increment = 1
            .Value = 0
            .AllowCancel = True
            .InfoText = "Artzuordnung wird ermittelt... Bitte warten..."
            .ShowAsChild(Handle.ToInt32)
        End With

        ' Fortschrittsanzeige aktualisieren
        System.Windows.Forms.Application.DoEvents()

        ' DoEvents keeps the progress window and its cancel button responsive during the database
        ' lookups.
        For Each werbeoTaxonId In lstTaxonIDs

            ' Fortschrittsanzeige aktualisieren
            msg.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            ' Nur gültige Artnummern übergeben
            If werbeoTaxonId = 0 Then Continue For

            ' Fehlertoleranz testen
            If Not Mapping.ContainsKey(werbeoTaxonId) Then Continue For

            ' The WerBeo name stored in the entry is the search text for the lookup.
            artname = Mapping(werbeoTaxonId).TaxonName.Trim

            ' Abbrechen?
            If msg.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?", "Vorgang abbrechen?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    msg?.CloseProgress()
                    msg?.Dispose()
                    Exit For
                Else
                    msg.IsCancelClicked = False
                End If

            End If

            ' Zuordnung ermitteln
            artName_MultiBaseCS = "- keine Zuordnung -"
            ' LIKE without wildcards compares whole values; single quotes are doubled so that a
            ' name such as O'Brien becomes O''BRIEN inside the SQL literal. DLookup returns one
            ' ID_Art, and NZ turns no match into 0.
            artID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Application.NetObjects.Access.DLookup(conn, "ID_Art", "tblArten", "UPPER(Art_wissenschaftlich) LIKE '" & artname.Trim.ToUpper.Replace("'", "''") & "' OR UPPER(Art_deutsch) LIKE '" & artname.Trim.ToUpper.Replace("'", "''") & "' OR UPPER(Art_Subgenus) LIKE '" & artname.Trim.ToUpper.Replace("'", "''") & "'", 30, Nothing, False), 0)

            ' Only a real match replaces the placeholder with the scientific name from tblArten.
            If artID > 0 Then
                artName_MultiBaseCS = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Application.NetObjects.Access.DLookup(conn, "Art_wissenschaftlich", "tblArten", "ID_Art=" & CStr(artID), 30, Nothing, False), 0)
            End If

            ' Listeneintrag in das Mapping aktualisieren
            Call Mapping.Remove(werbeoTaxonId)
            ' Remove and Add replace the entry with one carrying the found ID_Art; entries without
            ' a match are rewritten with ID_Art 0 and the placeholder.
            Call Mapping.Add(werbeoTaxonId, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = werbeoTaxonId, .TaxonName = artname, .Art_Wissenschaftlich = artName_MultiBaseCS, .ID_Art = artID})

        Next

        ' Fortschrittsanzeige unterbrechen
        msg?.CloseProgress()

        ' Fortschrittsanzeige disposen
        msg?.Dispose()

        _Application.NetObjects.Access.CloseConnection(conn, True)

        Return True
    End Function

    ''' <summary>
    ''' Export mode: for every entry with TaxonID 0, asks WerBeo for a taxon matching the species'
    ''' tblArten name and rewrites the entry. Entries whose ID_Art has no name in the refreshed
    ''' dictionary, or that the negative, not-mapped or dummy checks flag, are skipped and left
    ''' unchanged.
    ''' </summary>
    Private Function RefreshMapping_Export() As Boolean
        Dim w_Id As Integer = 0
        Dim w_Name As String = ""
        Dim artName As String = ""

        Dim lstArtIDs As New List(Of Integer)
        Dim msg As frmProgress
        Dim SynonymIds As SortedSet(Of String) = Nothing

        If Username.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        If Password.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        ' Session-Token ermitteln
        If SessionToken = "" Then
            ' Logs in only when no token is cached; an empty result means the login failed.
            SessionToken = Rest.CheckLoginData(Username, Password)
        End If

        If SessionToken = "" Then
            MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        ' Artnamen aus der MultiBaseCS-Datenbank ermitteln
        Call RefreshArtnamenMultiBaseCS()

        ' Alle noch nicht zugeordnete Arten ermitteln
        For Each item In Mapping

            ' Keys are collected first because the loop below replaces Mapping entries, and
            ' changing a Dictionary while enumerating it throws.
            If item.Value.TaxonID = 0 Then
                lstArtIDs.Add(item.Key)
            End If

        Next

        ' The range equals the number of collected IDs, and PerformStep runs before any skip
        ' check, so skipped IDs still advance the bar.
        msg = New frmProgress(False)
        With msg
            .MinValue = 0
            .MaxValue = lstArtIDs.Count
            .Increment = 1
            .Value = 0
            .AllowCancel = True
            .InfoText = "Artzuordnung wird ermittelt... Bitte warten..."
            .ShowAsChild(Handle.ToInt32)
        End With

        ' Fortschrittsanzeige aktualisieren
        System.Windows.Forms.Application.DoEvents()

        ' Art-ID's durchlaufen
        For Each mbcs_id In lstArtIDs

            ' Fortschrittsanzeige aktualisieren
            msg.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            ' Fehlertoleranz (doppelte ID_Arts)
            If Not _Artnamen_MultiBaseCS.ContainsKey(mbcs_id) Then Continue For

            ' Only names found in tblArten are sent to WerBeo.
            artName = _Artnamen_MultiBaseCS(mbcs_id)

            ' Nur gültige Artnummern übergeben
            If mbcs_id = 0 Then Continue For

            ' Negative IDs dürfen nicht verwendet werden
            If _Application.NetObjects.Functions.IsNegativNachweis(mbcs_id) = True Then Continue For

            ' Nicht kartiert-IDs dürfen auch nicht ausgewertet werden
            If _Application.NetObjects.Functions.IsNichtKartiert(mbcs_id) = True Then Continue For

            ' Datensätze mit Dummy-IDs dürfen nicht hinzugezogen werden
            If _Application.NetObjects.Functions.IsDummyArt(mbcs_id) = True Then Continue For

            ' Abbrechen?
            If msg.IsCancelClicked Then
                ' Answering No resets the flag so that the loop goes on; Yes closes the window and
                ' leaves the entries not yet reached unchanged.
                If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?", "Vorgang abbrechen?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    msg?.CloseProgress()
                    msg?.Dispose()
                    Exit For
                Else
                    msg.IsCancelClicked = False
                End If

            End If

            ' Zuordnung ermitteln
            w_Id = Rest.GetTaxonID(SessionToken, ID_Portal, artName, SynonymIds)

            ' Das Ergebnis je nach Zuordnung eintragen
            If w_Id > 0 Then
                ' The result text depends on the ID and on SynonymIds after the call: a positive
                ' ID stores the local name as the WerBeo name, a non-empty SynonymIds gives "-
                ' keine Zuordnung -", and anything else gives "- keine Art gefunden -".
                w_Name = artName
            ElseIf SynonymIds.Count > 0 Then
                w_Name = "- keine Zuordnung -"
            Else
                w_Name = "- keine Art gefunden -"
            End If

            ' Listeneintrag in das Mapping aktualisieren
            Call Mapping.Remove(mbcs_id)
            ' The rewritten entry keeps ID_Art as the key and the database name as
            ' Art_Wissenschaftlich, with w_Id 0 or less when nothing was matched.
            Call Mapping.Add(mbcs_id, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = w_Id, .TaxonName = w_Name, .Art_Wissenschaftlich = artName, .ID_Art = mbcs_id})

        Next

        ' Fortschrittsanzeige unterbrechen
        msg?.CloseProgress()

        ' Fortschrittsanzeige disposen
        msg?.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' Import-mode double-click: lets the user pick a tblArten species for the clicked row's
    ''' TaxonID, then stores the pick in Mapping and in the grid row. The connection opened here is
    ''' closed on each way out after it succeeds.
    ''' </summary>
    Private Sub SetMappingItem_Import(e As RowCellClickEventArgs)
        Dim conn As Object = Nothing
        Dim list As New DevEx.frmListSearch
        Dim lstColumns As New List(Of String)
        Dim ID_Art As Integer = 0
        Dim TaxonID As Integer = 0
        Dim ArtName_MultiBaseCS As String = ""
        Dim ArtName_Werbeo As String = ""

        ' Ohne Datenbankverbindungszeichenfolge kein Datenbankabzug möglich
        If _ConnectionString.Trim = "" Then Exit Sub

        ' Datenbankverbindung erstellen und testen
        conn = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        ' Keine Datenbankverbindung, Methode abbrechen
        If conn Is Nothing Then Exit Sub

        ' Gridview zurückgeben
        With CType(DataGrid_ArtMapping.MainView, GridView)

            ' Rows without a numeric TaxonID are ignored.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(.GetRowCellValue(e.RowHandle, "TaxonID")) Then _Application.NetObjects.Access.CloseConnection(conn, True) : Exit Sub

            TaxonID = CType(.GetRowCellValue(e.RowHandle, "TaxonID"), Integer)
            ArtName_Werbeo = CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.GetRowCellValue(e.RowHandle, "Art_Werbeo"), ""), String)
        End With

        ' The species list is loaded once and reused for later double-clicks. It leaves out IDs
        ' listed in tblDeletedArten and IDs at or above the limit in the query.
        If _DataTable_ArtSearchMBCS Is Nothing Then
            ' Inhaltsdaten laden...
            _DataTable_ArtSearchMBCS = _Application.NetObjects.Access.GetDataSet(conn, "SELECT ID_Art AS ID_Art, Art_wissenschaftlich AS Art_wissenschaftlich, Autor AS Autor, Art_deutsch AS Art_deutsch FROM tblArten WHERE NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten) AND ID_Art < 9999991", 30, False, Nothing, False, 0).Tables(0)
        End If

        lstColumns.Add("Art_wissenschaftlich")
        lstColumns.Add("Autor")
        lstColumns.Add("Art_deutsch")

        With list
            .Datatable = _DataTable_ArtSearchMBCS
            .IndexColumn = "ID_Art"
            .HeaderTitle = "Art auswählen..."
            .Text = Application.Version.AppTitle
            .ShowIndexColumn = False
            .VisibleColumns = lstColumns
            .MultiSelect = False
        End With

        If list.ShowDialog = DialogResult.OK Then

            ' Kein Taxon ausgewählt?
            If list.SelectedValue Is Nothing Then _Application.NetObjects.Access.CloseConnection(conn, True) : Exit Sub

            ' Taxoninformationen ermitteln und in das Mapping übertragen
            ID_Art = CType(list.SelectedValue, Integer)
            ' The stored name is read again from tblArten for the chosen ID rather than taken from
            ' the picker row.
            ArtName_MultiBaseCS = CType(_Application.NetObjects.Access.DLookup(conn, "Art_Wissenschaftlich", "tblArten", "ID_Art=" & CStr(ID_Art), 30, Nothing, False), String)

            ' Datenbestand entladen
            _Application.NetObjects.Access.CloseConnection(conn, True)

            ' Replaces any earlier assignment for this TaxonID; the WerBeo name is kept from the
            ' grid row.
            If Mapping.ContainsKey(TaxonID) Then Call Mapping.Remove(TaxonID)
            Call Mapping.Add(TaxonID, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = TaxonID, .TaxonName = ArtName_Werbeo, .ID_Art = ID_Art, .Art_Wissenschaftlich = ArtName_MultiBaseCS})

            ' Markiertes Taxon in das Mapping übertragen
            With CType(DataGrid_ArtMapping.MainView, GridView)
                ' Updating the cells directly keeps the sort order and selection that a full
                ' RefreshList would reset.
                .SetRowCellValue(e.RowHandle, "ID_Art", ID_Art)
                .SetRowCellValue(e.RowHandle, "Art_MultiBaseCS", ArtName_MultiBaseCS)
            End With

            ' die Darstellung des DataGrid aktualisieren
            DataGrid_ArtMapping.Invalidate()
        Else
            _Application.NetObjects.Access.CloseConnection(conn, True)
        End If
    End Sub

    ''' <summary>
    ''' Export-mode double-click: opens the WerBeo search seeded with the row's local name, then
    ''' stores the chosen taxon in Mapping under the row's ID_Art and in the grid row. Without a
    ''' valid session, or when the dialog is cancelled, nothing changes.
    ''' </summary>
    Private Sub SetMappingItem_Export(e As RowCellClickEventArgs)
        Dim dlgSearch As frmSearchArtenWerbeo
        Dim mbcs_id As Integer = 0
        Dim mbcs_artname As String = ""
        Dim taxonName As String = ""
        Dim TaxonID As Integer = 0

        ' Session-Token ermitteln
        If SessionToken = "" Then
            ' Unlike AddTaxon, this login is tried without checking the credentials first; an
            ' empty token ends the method silently.
            SessionToken = Rest.CheckLoginData(Username, Password)
        End If

        If SessionToken = "" Then Exit Sub

        ' Gridview zurückgeben
        With CType(DataGrid_ArtMapping.MainView, GridView)

            ' Rows without a numeric ID_Art are ignored.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(.GetRowCellValue(e.RowHandle, "ID_Art")) Then Exit Sub

            mbcs_id = CType(.GetRowCellValue(e.RowHandle, "ID_Art"), Integer)
            mbcs_artname = CType(.GetRowCellValue(e.RowHandle, "Art_MultiBaseCS"), String)

            ' Suchdialog initialisieren
            dlgSearch = New frmSearchArtenWerbeo
            With dlgSearch
                .Text = "MultiBaseCS Service-Konfiguration"
                .Application = _Application
                .InitSuchwert = mbcs_artname
                .SessionToken = SessionToken
                .ID_Portal = ID_Portal
            End With

            ' Ohne Auswahl nach Namen kann es nicht weitergehen
            If dlgSearch.ShowDialog(Me) <> DialogResult.OK Then
                ' Cancel leaves both Mapping and the grid row unchanged.
                dlgSearch?.Dispose()
                dlgSearch = Nothing
                Exit Sub
            End If

            ' Taxoninformationen ermitteln und in das Mapping übertragen
            TaxonID = dlgSearch.TaxonID
            ' The taxon name is fetched from WerBeo for the chosen ID instead of being taken from
            ' the dialog.
            taxonName = Rest.GetTaxonName(SessionToken, ID_Portal, TaxonID)

            ' Suchdialog freigeben
            dlgSearch?.Dispose()
            dlgSearch = Nothing

            ' Replaces any earlier assignment for this ID_Art, keeping the local name shown in the
            ' row.
            If Mapping.ContainsKey(mbcs_id) Then Call Mapping.Remove(mbcs_id)
            Call Mapping.Add(mbcs_id, New clsMBCSServiceItem.udtWerbeoTaxonMapping() With {.TaxonID = TaxonID, .TaxonName = taxonName, .ID_Art = mbcs_id, .Art_Wissenschaftlich = mbcs_artname})

            ' Markiertes Taxon in das Mapping übertragen
            .SetRowCellValue(e.RowHandle, "TaxonID", TaxonID)
            .SetRowCellValue(e.RowHandle, "Art_Werbeo", taxonName)

            ' die Darstellung des DataGrid aktualisieren
            DataGrid_ArtMapping.Invalidate()
        End With
    End Sub

    ''' <summary>
    ''' Releases the cached tables, the name dictionary and the form itself. RefreshList must not
    ''' run afterwards, because the dictionary is then Nothing.
    ''' </summary>
    Public Overloads Sub Dispose()
        _DataTable_ArtMapping?.Dispose()
        _DataTable_ArtMapping = Nothing

        _DataTable_ArtSearch?.Dispose()
        _DataTable_ArtSearch = Nothing

        _DataTable_ArtSearchMBCS?.Dispose()
        _DataTable_ArtSearchMBCS = Nothing

        _Artnamen_MultiBaseCS?.Clear()
        _Artnamen_MultiBaseCS = Nothing

        MyBase.Dispose()
    End Sub

    '
    ' Events
    '
    Private Sub AccordionControl_MouseLeave(sender As Object, e As EventArgs) Handles AccordionControl.MouseLeave
        ' Together with the MouseMove handler, this keeps the menu element expanded so that the
        ' buttons stay reachable.
        AccordionControlElement.Expanded = True
    End Sub

    Private Sub AccordionControl_MouseMove(sender As Object, e As Windows.Forms.MouseEventArgs) Handles AccordionControl.MouseMove
        ' Sicherstellen, dass der Ordner nicht eingeklappt wird
        AccordionControlElement.Expanded = True
    End Sub

    Private Sub GridView_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles GridView.RowCellClick

        ' Only double-clicks start an edit; single clicks only select rows for the RemoveItems
        ' button.
        If e.Clicks <> 2 Then Exit Sub

        If IsForExport = True Then
            Call SetMappingItem_Export(e)
        Else
            Call SetMappingItem_Import(e)
        End If

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Closing with OK tells the caller to take over the Mapping dictionary, which has already
        ' been edited in place.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
