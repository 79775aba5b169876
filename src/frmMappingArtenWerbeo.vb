' Keeps a two-way mapping between species IDs in a local database table (tblArten) and taxon IDs
' on a remote portal reached through a REST client. IsForExport chooses the direction: in export
' mode Mapping is keyed by local ID_Art and each entry receives a TaxonID; in import mode it is
' keyed by portal TaxonID and each entry receives an ID_Art. Entries enter Mapping through
' AddArten (local query) or AddTaxon (portal search). RefreshMapping_Export or
' RefreshMapping_Import then match them automatically, and a double-click on a grid row corrects
' them by hand. RefreshList rebuilds the grid from Mapping after each change, reloading local
' names first. Application must be set before any other use, because it initialises the controls
' and nearly every method reaches the database and helpers through it.
Imports Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItem
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components

Public Class frmMappingArtenWerbeo

#Region "Declarations"

    ''' <summary>
    ''' Supplies button images, database access, and the species classification checks (negative
    ''' record, not mapped, dummy) used to filter IDs. Almost every method dereferences it.
    ''' </summary>
    Private _Application As clsApplication = Nothing
    ''' <summary>
    ''' Stays Nothing until the Rest property creates it on first use.
    ''' </summary>
    Private _Rest As clsREST_Werbeo = Nothing
    ''' <summary>
    ''' Data source of the grid. RefreshList rebuilds it on every refresh and disposes the previous
    ''' table first.
    ''' </summary>
    Private _DataTable_ArtMapping As DataTable = Nothing
    ''' <summary>
    ''' Candidate list for the taxon picker in AddTaxon. It is replaced each time a name search
    ''' returns more than one taxon.
    ''' </summary>
    Private _DataTable_ArtSearch As DataTable = Nothing
    ''' <summary>
    ''' Local species list for the import picker. It is loaded on the first import double-click and
    ''' reused for the life of the form, so species added to the database later appear only in a new
    ''' form instance.
    ''' </summary>
    Private _DataTable_ArtSearchMBCS As DataTable = Nothing
    ''' <summary>
    ''' Defaults to true, so the export layout and behaviour apply until a caller sets IsForExport
    ''' to False.
    ''' </summary>
    Private _IsForExport As Boolean = True
    ''' <summary>
    ''' Cache from ID_Art to scientific name, filled from tblArten by RefreshArtnamenMultiBaseCS.
    ''' RefreshList uses it to display names, and RefreshMapping_Export uses it as the search text
    ''' for the portal.
    ''' </summary>
    Private _Artnamen_MultiBaseCS As New Dictionary(Of Integer, String)

#End Region

#Region "Properties"

    ''' <summary>
    ''' The client is built from whatever _Application holds at first access. Assigning Application
    ''' later does not rebuild an existing client.
    ''' </summary>
    Private ReadOnly Property Rest As clsREST_Werbeo
        Get
            If _Rest Is Nothing Then
                _Rest = New clsREST_Werbeo(_Application)
            End If
            Return _Rest
        End Get
    End Property

    ''' <summary>
    ''' Assigning a value runs InitForm, which loads the button images, sets the visible add button
    ''' and configures the grid. Assigning Nothing leaves all of that untouched.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _Application
        End Get
        Set(value As clsApplication)
            _Application = value
            InitForm()
        End Set
    End Property

    Public Property ConnectionString As String

    ''' <summary>
    ''' The meaning of the key depends on IsForExport: local ID_Art in export mode, portal TaxonID
    ''' in import mode. Callers fill it before showing the form and read the edited mapping back
    ''' from here afterwards.
    ''' </summary>
    Public Property Mapping As New Dictionary(Of Integer, udtWerbeoTaxonMapping)

    Public Property ID_Portal As Integer

    Public Property Username As String

    Public Property Password As String

    Public Property Filter As String

    ''' <summary>
    ''' Holds the token from the first successful login check so later portal calls skip logging in.
    ''' An empty string means no login has succeeded yet, and a cached token is reused without being
    ''' checked again.
    ''' </summary>
    Public Property SessionToken As String = ""

    ''' <summary>
    ''' Changing the mode only toggles the add buttons. Mapping and the grid keep their current
    ''' contents and column layout until the next RefreshList.
    ''' </summary>
    Public Property IsForExport As Boolean
        Get
            Return _IsForExport
        End Get
        Set(value As Boolean)
            _IsForExport = value
            RefreshDesign()
        End Set
    End Property

#End Region

#Region "Init"

    ''' <summary>
    ''' Returns early while Application is Nothing, so the buttons keep their designer images. The
    ''' grid is read-only with full-row multi-select, which lets cmdRemoveItems act on several
    ''' selected rows at once.
    ''' </summary>
    Private Sub InitForm()
        If _Application Is Nothing Then Return
        cmdAddArten.Image = _Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Database_32x32_png)
        cmdAddTaxon.Image = _Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Database_32x32_png)
        cmdRefresh.Image = _Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Black_Refresh_16x16_png)
        cmdRemoveItems.Image = _Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Black_Delete_16x16_png)
        cmdClearItems.Image = _Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Black_Reset3_16x16_png)

        RefreshDesign()

        With DataGrid_ArtMapping
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .ReadOnly = True
            .RowTemplate.Height = 26
        End With

    End Sub

    ''' <summary>
    ''' Exactly one add button is visible at a time: local species are added in export mode, portal
    ''' taxa in import mode.
    ''' </summary>
    Private Sub RefreshDesign()
        If IsForExport Then
            cmdAddTaxon.Visible = False
            cmdAddArten.Visible = True
        Else
            cmdAddTaxon.Visible = True
            cmdAddArten.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Automatic matching runs before RefreshList so that the rebuilt grid already shows the newly
    ''' found assignments.
    ''' </summary>
    Private Sub cmdRefresh_Click() Handles cmdRefresh.Click
        If IsForExport Then
            RefreshMapping_Export()
        Else
            RefreshMapping_Import()
        End If

        RefreshList()
    End Sub

    ''' <summary>
    ''' Empties the whole mapping without asking for confirmation. The grid is then rebuilt from the
    ''' empty dictionary.
    ''' </summary>
    Private Sub cmdClearItems_Click() Handles cmdClearItems.Click
        Mapping.Clear()
        RefreshList()
    End Sub

    Private Sub cmdAddArten_Click() Handles cmdAddArten.Click
        AddArten()
        RefreshList()
    End Sub

    Private Sub cmdAddTaxon_Click() Handles cmdAddTaxon.Click
        AddTaxon()
        RefreshList()
    End Sub

    ''' <summary>
    ''' Loops from the last selected row down to the first, because each Rows.Remove also drops that
    ''' row from SelectedRows and would shift the higher indices. The key column follows the mode
    ''' (ID_Art for export, TaxonID for import). Rows are removed from the grid directly, without a
    ''' call to RefreshList.
    ''' </summary>
    Private Sub cmdRemoveItems_Click() Handles cmdRemoveItems.Click
        Dim i As Integer = 0

        If IsForExport Then
            For i = DataGrid_ArtMapping.SelectedRows.Count - 1 To 0 Step -1
                If Mapping.ContainsKey(CInt(DataGrid_ArtMapping.SelectedRows(i).Cells("ID_Art").Value)) Then
                    Mapping.Remove(CInt(DataGrid_ArtMapping.SelectedRows(i).Cells("ID_Art").Value))
                End If

                DataGrid_ArtMapping.Rows.Remove(DataGrid_ArtMapping.SelectedRows(i))
            Next

        Else
            For i = DataGrid_ArtMapping.SelectedRows.Count - 1 To 0 Step -1
                If Mapping.ContainsKey(CInt(DataGrid_ArtMapping.SelectedRows(i).Cells("TaxonID").Value)) Then
                    Mapping.Remove(CInt(DataGrid_ArtMapping.SelectedRows(i).Cells("TaxonID").Value))
                End If

                DataGrid_ArtMapping.Rows.Remove(DataGrid_ArtMapping.SelectedRows(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _Artnamen_MultiBaseCS with the scientific names of the mapped keys, read in batched
    ''' IN queries on tblArten. Every key is treated as an ID_Art, whatever the mode, and zero or
    ''' specially flagged IDs are skipped. If there is no connection string or connection, it
    ''' returns with the cache unchanged. If the connection succeeds but Mapping is empty, the cache
    ''' is cleared and stays empty.
    ''' </summary>
    Private Sub RefreshArtnamenMultiBaseCS()
        Dim Connection As Object = Nothing
        Dim intPos As Integer = 0
        Dim strIDs As New Text.StringBuilder
        Dim ds As DataSet = Nothing

        If _ConnectionString.Trim = "" Then Return

        Connection = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)
        If Connection Is Nothing Then Return

        ' Cleared only after the connection succeeds, so a failed connection keeps the names from
        ' the previous refresh available to RefreshList.
        _Artnamen_MultiBaseCS.Clear()
        ' The connection is closed before this early return so it is not left open when there is
        ' nothing to look up.
        If Mapping.Count = 0 Then _Application.NetObjects.Access.CloseConnection(Connection, True) : Return

        For intPos = 0 To Mapping.Count - 1
            ' Uses the same exclusions as the export loop in RefreshList, so the cache only holds
            ' names for keys that can appear as grid rows.
            If Mapping.Keys(intPos) = 0 Then Continue For
            If (_Application.NetObjects.Functions.IsNegativNachweis(Mapping.Keys(intPos))) Then Continue For
            If (_Application.NetObjects.Functions.IsNichtKartiert(Mapping.Keys(intPos))) Then Continue For
            If (_Application.NetObjects.Functions.IsDummyArt(Mapping.Keys(intPos))) Then Continue For

            If strIDs.Length > 0 Then strIDs.Append(",")
            strIDs.Append(Mapping.Keys(intPos))

            ' IDs are sent in IN lists of about 5000 characters to keep each SQL statement
            ' bounded. A batch is also sent at the last index, and after the loop for IDs left when
            ' the last key is skipped. For example, five-digit IDs take six characters each
            ' including the comma, so a batch is sent after 834 IDs (6 × 834 − 1 = 5003).
            If strIDs.Length > 5000 OrElse intPos = Mapping.Count - 1 Then
                ds = _Application.NetObjects.Access.GetDataSet(Connection,
                                                               "SELECT ID_Art AS ID_Art, " &
                                                               "Art_Deutsch AS Art_Deutsch, " &
                                                               "Art_wissenschaftlich AS Art_wissenschaftlich, " &
                                                               "Autor AS Autor " &
                                                               "FROM tblArten " &
                                                               "WHERE ID_Art IN (" & strIDs.ToString & ")",
                                                               30, False, Nothing, False, 0)

                ' NZ turns database nulls into 0 and an empty string, so a row without a
                ' scientific name is cached with an empty name rather than failing.
                For Each drTemp As DataRow In ds.Tables(0).Rows
                    _Artnamen_MultiBaseCS.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("ID_Art"), 0), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("Art_wissenschaftlich"), ""))
                Next
                strIDs.Clear()
            End If
        Next

        If strIDs.Length > 0 Then
            ds = _Application.NetObjects.Access.GetDataSet(Connection, "SELECT ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_wissenschaftlich AS Art_wissenschaftlich, Autor AS Autor FROM tblArten WHERE ID_Art IN (" & strIDs.ToString & ")", 30, False, Nothing, False, 0)
            For Each drTemp As DataRow In ds.Tables(0).Rows
                _Artnamen_MultiBaseCS.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("ID_Art"), 0), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("Art_wissenschaftlich"), ""))
            Next
        End If

        ds?.Dispose()
        ds = Nothing

        _Application.NetObjects.Access.CloseConnection(Connection, True)
    End Sub

#End Region

#Region "Mapping"

    ''' <summary>
    ''' Rebuilds the grid from Mapping. Column order and skip rules depend on the mode: export drops
    ''' key 0 and keys flagged by the species checks, while import drops only TaxonID 0. The local
    ''' name shown prefers the freshly cached database name and falls back to the name stored in the
    ''' entry. For example, an export entry with key 123 whose cached name is "Parus major" shows
    ''' that name even if its stored Art_Wissenschaftlich differs.
    ''' </summary>
    Public Sub RefreshList()
        Dim drAdd As DataRow = Nothing
        Dim intID_Art As Integer = 0
        Dim intTaxonID As Integer = 0
        Dim strArt_Werbeo As String = ""
        Dim strArt_MultiBaseCS As String = ""

        ' Runs on every refresh, so the shown local names match the database at the time of the
        ' refresh rather than when the entries were added.
        RefreshArtnamenMultiBaseCS()

        _DataTable_ArtMapping?.Dispose()
        _DataTable_ArtMapping = Nothing

        _DataTable_ArtMapping = New DataTable

        If IsForExport Then
            _DataTable_ArtMapping.Columns.Add("ID_Art", Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", Type.GetType("System.String"))
            _DataTable_ArtMapping.Columns.Add("TaxonID", Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_Werbeo", Type.GetType("System.String"))

            For Each item As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Mapping
                intID_Art = item.Key
                If intID_Art = 0 Then Continue For
                If (_Application.NetObjects.Functions.IsNegativNachweis(intID_Art)) Then Continue For
                If (_Application.NetObjects.Functions.IsNichtKartiert(intID_Art)) Then Continue For
                If (_Application.NetObjects.Functions.IsDummyArt(intID_Art)) Then Continue For

                ' The fallback applies when the ID is missing from tblArten or when the name
                ' lookup could not connect and the cache stayed empty.
                If intID_Art > 0 AndAlso _Artnamen_MultiBaseCS.ContainsKey(intID_Art) Then
                    strArt_MultiBaseCS = _Artnamen_MultiBaseCS.Item(intID_Art)
                Else
                    strArt_MultiBaseCS = item.Value.Art_Wissenschaftlich
                End If

                intTaxonID = item.Value.TaxonID
                strArt_Werbeo = item.Value.TaxonName

                drAdd = _DataTable_ArtMapping.NewRow
                With drAdd
                    .Item("ID_Art") = intID_Art
                    .Item("TaxonID") = intTaxonID
                    .Item("Art_MultiBaseCS") = strArt_MultiBaseCS
                    .Item("Art_Werbeo") = strArt_Werbeo
                End With
                _DataTable_ArtMapping.Rows.Add(drAdd)
            Next

        Else
            _DataTable_ArtMapping.Columns.Add("TaxonID", Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_Werbeo", Type.GetType("System.String"))
            _DataTable_ArtMapping.Columns.Add("ID_Art", Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", Type.GetType("System.String"))

            For Each item As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Mapping
                intTaxonID = item.Key
                If intTaxonID = 0 Then Continue For

                intID_Art = item.Value.ID_Art
                strArt_Werbeo = item.Value.TaxonName
                ' Unmatched imported taxa carry ID_Art 0, so they show the placeholder text stored
                ' in the entry instead of a database name.
                If intID_Art > 0 AndAlso _Artnamen_MultiBaseCS.ContainsKey(intID_Art) Then
                    strArt_MultiBaseCS = _Artnamen_MultiBaseCS.Item(intID_Art)
                Else
                    strArt_MultiBaseCS = item.Value.Art_Wissenschaftlich
                End If

                drAdd = _DataTable_ArtMapping.NewRow
                With drAdd
                    .Item("ID_Art") = intID_Art
                    .Item("TaxonID") = intTaxonID
                    .Item("Art_MultiBaseCS") = strArt_MultiBaseCS
                    .Item("Art_Werbeo") = strArt_Werbeo
                End With
                _DataTable_ArtMapping.Rows.Add(drAdd)
            Next
        End If

        With DataGrid_ArtMapping
            .SuspendLayout()

            ' Detaching the old source before assigning the new table drops the previous columns,
            ' whose order differs between the two modes.
            .DataSource = Nothing
            .Rows.Clear()

            .DataBindings.Clear()
            .DataSource = _DataTable_ArtMapping

            ' All four column names exist in both layouts, which lets this header and width setup
            ' run unchanged for either mode.
            .Columns("Art_MultiBaseCS").HeaderText = "Art (MultiBaseCS)"
            .Columns("Art_Werbeo").HeaderText = "Art (Werbeo)"

            ' Only the two name columns fill the remaining width, and they share it equally
            ' through their equal fill weights.
            .Columns("Art_MultiBaseCS").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Art_Werbeo").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns("Art_MultiBaseCS").FillWeight = 40
            .Columns("Art_Werbeo").FillWeight = 40
            .Columns("ID_Art").FillWeight = 10
            .Columns("TaxonID").FillWeight = 10

            ' Rows are sorted by the name on the source side of the mapping: local names for
            ' export, portal names for import.
            If IsForExport Then
                .Sort(.Columns("Art_MultiBaseCS"), System.ComponentModel.ListSortDirection.Ascending)
            Else
                .Sort(.Columns("Art_Werbeo"), System.ComponentModel.ListSortDirection.Ascending)
            End If

            .ResumeLayout()
        End With

        DataGrid_ArtMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds one portal taxon to Mapping as unassigned (ID_Art 0), for use in import mode. It
    ''' requires credentials, logs in only when no token is cached, and stores the token. Numeric
    ''' input is taken as a TaxonID; any other input is searched by name, and more than one hit
    ''' opens a picker.
    ''' </summary>
    Private Sub AddTaxon()
        Dim strValue As String = ""
        Dim strArtname As String = ""
        Dim intTaxonID As Integer = 0
        Dim drFilter As DataRow = Nothing
        Dim lstTaxons As SortedList(Of String, Integer) = Nothing
        Dim lstColumnsVisible As List(Of String) = Nothing
        Dim frmListSearch As Forms.frmListSearch = Nothing

        If Username.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail Adresse für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Exit Sub
        End If
        If Password.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Exit Sub
        End If
        If SessionToken = "" Then SessionToken = Rest.CheckLoginData(Username, Password)

        If SessionToken = "" Then
            MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Exit Sub
        End If

        With New Forms.frmInputExt("Neues Werbeo-Taxon hinzufügen", "Neues Taxon hinzufügen", "")
            .Height = 150
            .IsShowCaption = False
            .IsShowHeader = True
            .IsMultiLine = False
            .HeaderText = "Wissenschaftliche Artbezeichnung hinzufügen"
            ' Cancelling the input dialog returns without touching Mapping.
            If .ShowDialog <> DialogResult.OK Then Return
            strValue = .Value
        End With

        'Versuchen nur als ID zu Suchen....
        If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(strValue.Trim) Then
            ' The name comes from GetTaxonName, but the typed number is stored as the TaxonID as
            ' entered, without a separate check that the portal knows it.
            strArtname = Rest.GetTaxonName(SessionToken, ID_Portal, CInt(strValue.Trim))
            intTaxonID = CInt(strValue.Trim)

        Else
            ' Blank input skips both lookups and falls through with intTaxonID 0. Key 0 may then
            ' be added to Mapping, but RefreshList never shows it in import mode.
            If strValue.Trim <> "" Then
                lstTaxons = Rest.GetTaxons(SessionToken, ID_Portal, strValue.Trim)

                ' The result is a SortedList keyed by taxon name: a single hit is taken directly,
                ' and several hits are offered in a picker.
                Select Case lstTaxons.Count
                    Case 0
                        MsgBox("Es wurden keine passenden Taxa gefunden.",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)
                        Exit Sub

                    Case 1
                        intTaxonID = lstTaxons.Values(0)
                        strArtname = lstTaxons.Keys(0)

                    Case Else
                        lstColumnsVisible = New List(Of String)
                        frmListSearch = New Forms.frmListSearch

                        _DataTable_ArtSearch?.Dispose()
                        _DataTable_ArtSearch = Nothing
                        _DataTable_ArtSearch = New DataTable

                        _DataTable_ArtSearch.Columns.Add("TaxonID", Type.GetType("System.Int32"))
                        _DataTable_ArtSearch.Columns.Add("Art_Werbeo", Type.GetType("System.String"))

                        ' Rows are added in SortedList order, so the picker lists the candidates
                        ' alphabetically by name.
                        For Each item As KeyValuePair(Of String, Integer) In lstTaxons

                            drFilter = _DataTable_ArtSearch.NewRow
                            With drFilter
                                .Item("TaxonID") = item.Value
                                .Item("Art_Werbeo") = item.Key
                            End With
                            _DataTable_ArtSearch.Rows.Add(drFilter)
                        Next

                        lstColumnsVisible.Add("Art_Werbeo")

                        With frmListSearch
                            .Datatable = _DataTable_ArtSearch
                            .IndexColumn = "TaxonID"
                            .HeaderTitle = "Taxon auswählen..."
                            .Text = _Application.Version.AppTitle
                            .ShowIndexColumn = False
                            .VisibleColumns = lstColumnsVisible
                            .MultiSelect = False

                            ' Cancelling the picker or confirming without a selection leaves
                            ' Mapping unchanged.
                            If .ShowDialog <> DialogResult.OK Then Exit Sub

                            If .SelectedValue Is Nothing Then Exit Sub
                            intTaxonID = CInt(.SelectedValue)

                        End With

                        ' The name is fetched again by ID instead of being taken from the picked
                        ' row.
                        strArtname = Rest.GetTaxonName(SessionToken, ID_Portal, intTaxonID)

                End Select

            End If
        End If

        ' A taxon that is already mapped keeps its current assignment, so adding it again has no
        ' effect.
        If Not Mapping.ContainsKey(intTaxonID) Then
            Mapping.Add(intTaxonID, New udtWerbeoTaxonMapping() With {.TaxonID = intTaxonID,
                                                                      .TaxonName = strArtname,
                                                                      .Art_Wissenschaftlich = "- keine Zuordnung -",
                                                                      .ID_Art = 0})
        End If

    End Sub

    ''' <summary>
    ''' Works in export mode only. It loads each species that has at least one record in tblDaten
    ''' (inner join with tblArten) and adds it unassigned with TaxonID 0. Filter is appended
    ''' verbatim as a WHERE clause, so it must be valid SQL against the joined tables. Every failure
    ''' path shows a message and closes the connection before returning.
    ''' </summary>
    Private Sub AddArten()
        Dim Connection As Object = Nothing
        Dim ds As DataSet = Nothing
        Dim intID_Art As Integer = 0
        Dim strArt_Wissenschaftlich As String = ""

        If Not IsForExport Then Return

        If _ConnectionString.Trim = "" Then
            MsgBox("Es wurde keine Datenbankverbindung festgelegt.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Return
        End If

        Connection = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        If Connection Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Return
        End If

        ' A blank filter loads every species that has at least one record.
        If Filter.Trim = "" Then
            Try
                ds = _Application.NetObjects.Access.GetDataSet(Connection,
                                                               "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art",
                                                               0, False, Nothing, False, 0)
            Catch ex As Exception
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine & ex.Message,
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(Connection, True)
                Exit Sub
            End Try

            If ds Is Nothing Then
                MsgBox("Die Arten konnten nicht ermittelt werden.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(Connection, True)
                Exit Sub
            End If

        Else
            Try
                ds = _Application.NetObjects.Access.GetDataSet(Connection,
                                                               "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art WHERE " & Filter.Trim,
                                                               0, False, Nothing, False, 0)
            Catch ex As Exception
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine & ex.Message,
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(Connection, True)
                Exit Sub
            End Try

            If ds Is Nothing Then
                MsgBox("Die Arten konnten nicht ermittelt werden." & vbNewLine & vbNewLine &
                       "Bitte prüfen Sie Ihren Filter.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                _Application.NetObjects.Access.CloseConnection(Connection, True)
                Exit Sub
            End If
        End If

        ' Keys already present keep their assignment, so running this again only appends newly
        ' recorded species.
        For Each drTemp As DataRow In ds.Tables(0).Rows
            intID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("ID_Art"), 0)
            strArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drTemp("Art_Wissenschaftlich"), "")

            If Not Mapping.ContainsKey(intID_Art) Then
                Mapping.Add(intID_Art, New udtWerbeoTaxonMapping() With {.TaxonID = 0,
                                                                         .TaxonName = "- keine Zuordnung -",
                                                                         .Art_Wissenschaftlich = strArt_Wissenschaftlich,
                                                                         .ID_Art = intID_Art})
            End If
        Next
        _Application.NetObjects.Access.CloseConnection(Connection, True)

    End Sub

    ''' <summary>
    ''' Automatic matching for import mode. For each taxon still at ID_Art 0, it looks up tblArten
    ''' by case-insensitive name against the scientific, German or subgenus name. It returns False
    ''' only when there is no connection string or no connection. A cancel still returns True and
    ''' keeps the matches found up to that point.
    ''' </summary>
    Private Function RefreshMapping_Import() As Boolean
        Dim Connection As Object = Nothing
        Dim lstIDs As New List(Of Integer)
        Dim strArtname As String = ""
        Dim intID_Art As Integer = 0
        Dim strArt_Wissenschaftlich As String = ""
        Dim frmProgress As Forms.frmProgress = Nothing

        If _ConnectionString.Trim = "" Then Return False

        Connection = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)
        If Connection Is Nothing Then Return False

        ' The keys are collected first because the loop below replaces entries in Mapping, and
        ' changing a Dictionary while enumerating it throws.
        For Each item As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Mapping
            If item.Value.ID_Art = 0 Then
                'Versuchen anhand des Namens zu zuordnen
                lstIDs.Add(item.Key)
            End If
        Next

        frmProgress = New Forms.frmProgress(False)
        With frmProgress
            .MinValue = 0
            .MaxValue = lstIDs.Count
            .Increment = 1
            .Value = 0
            .AllowCancel = True
            .InfoText = "Artzuordnung wird ermittelt... Bitte warten..."
            .ShowAsChild(Handle)
        End With
        System.Windows.Forms.Application.DoEvents()

        ' The progress bar steps before any skip check, so it advances once per collected ID,
        ' including skipped ones.
        For Each intTaxonID As Integer In lstIDs
            frmProgress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            If intTaxonID = 0 Then Continue For

            ' DoEvents lets other UI handlers run during the loop, so a collected key may no
            ' longer be in Mapping by the time it is reached.
            If Not Mapping.ContainsKey(intTaxonID) Then Continue For

            strArtname = Mapping.Item(intTaxonID).TaxonName.Trim

            If frmProgress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?",
                                   "Vorgang abbrechen?",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                    frmProgress?.CloseProgress()
                    frmProgress?.Dispose()

                    Exit For
                Else
                    frmProgress.IsCancelClicked = False
                End If
            End If

            ' Reset for each taxon, so a name without a match is stored with the placeholder
            ' rather than the previous taxon's name.
            strArt_Wissenschaftlich = "- keine Zuordnung -"
            ' LIKE without wildcards compares the whole upper-cased name, and single quotes are
            ' doubled to keep the SQL literal intact. For example, "Parus major" matches a row
            ' whose upper-cased scientific name is "PARUS MAJOR". When several rows match, DLookup
            ' decides which ID is returned.
            intID_Art = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Application.NetObjects.Access.DLookup(Connection,
                                                                                      "ID_Art",
                                                                                      "tblArten",
                                                                                      "UPPER(Art_wissenschaftlich) LIKE '" & strArtname.Trim.ToUpper.Replace("'", "''") & "' OR UPPER(Art_deutsch) LIKE '" & strArtname.Trim.ToUpper.Replace("'", "''") & "' OR UPPER(Art_Subgenus) LIKE '" & strArtname.Trim.ToUpper.Replace("'", "''") & "'",
                                                                                      30, Nothing, False), 0)
            If intID_Art > 0 Then
                strArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Application.NetObjects.Access.DLookup(Connection,
                                                                                                        "Art_wissenschaftlich",
                                                                                                        "tblArten",
                                                                                                        "ID_Art=" & intID_Art,
                                                                                                        30, Nothing, False), "")
            End If

            ' Remove then Add replaces the entry. A failed match stores ID_Art 0 again, so the
            ' taxon is retried on the next refresh.
            Mapping.Remove(intTaxonID)
            Mapping.Add(intTaxonID, New udtWerbeoTaxonMapping() With {.TaxonID = intTaxonID,
                                                                      .TaxonName = strArtname,
                                                                      .Art_Wissenschaftlich = strArt_Wissenschaftlich,
                                                                      .ID_Art = intID_Art})
        Next

        frmProgress?.CloseProgress()
        frmProgress?.Dispose()
        _Application.NetObjects.Access.CloseConnection(Connection, True)

        Return True
    End Function

    ''' <summary>
    ''' Automatic matching for export mode. For each local species still at TaxonID 0, it searches
    ''' the portal by the species' cached scientific name. There are three outcomes: a positive
    ''' TaxonID; no ID but synonyms found, shown as unassigned; or neither, shown as not found. It
    ''' returns False when credentials are missing or the login fails, and True otherwise, including
    ''' after a cancel.
    ''' </summary>
    Private Function RefreshMapping_Export() As Boolean
        Dim intTaxonID As Integer = 0
        Dim strArtname As String = ""
        Dim strArt_Wissenschaftlich As String = ""
        Dim lstSynonymIDs As SortedSet(Of String) = Nothing
        Dim lstIDs As New List(Of Integer)

        If Username.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail Adresse für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Return False
        End If
        If Password.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Return False
        End If
        If SessionToken = "" Then SessionToken = Rest.CheckLoginData(Username, Password)

        If SessionToken = "" Then
            MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            Return False
        End If

        ' The cache must be current here because the search names are read from it below;
        ' RefreshList rebuilds it again afterwards.
        RefreshArtnamenMultiBaseCS()

        'Zuerst die IDs sortieren, da sonst die Enummeration gestört wird
        For Each item As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Mapping
            If item.Value.TaxonID = 0 Then
                'Versuchen anhand des Namens zu zuordnen
                lstIDs.Add(item.Key)
            End If
        Next

        Dim frmProgress As New Forms.frmProgress(False)
        With frmProgress
            .MinValue = 0
            .MaxValue = lstIDs.Count
            .Increment = 1
            .Value = 0
            .AllowCancel = True
            .InfoText = "Artzuordnung wird ermittelt... Bitte warten..."
            .ShowAsChild(Handle)
        End With
        System.Windows.Forms.Application.DoEvents()

        For Each intID_Art As Integer In lstIDs
            frmProgress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            ' Species missing from tblArten have no cached name and remain unassigned.
            If (Not _Artnamen_MultiBaseCS.ContainsKey(intID_Art)) Then Continue For
            strArtname = _Artnamen_MultiBaseCS.Item(intID_Art)

            If intID_Art = 0 Then Continue For
            If (_Application.NetObjects.Functions.IsNegativNachweis(intID_Art)) Then Continue For
            If (_Application.NetObjects.Functions.IsNichtKartiert(intID_Art)) Then Continue For
            If (_Application.NetObjects.Functions.IsDummyArt(intID_Art)) Then Continue For

            If frmProgress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?",
                                   "Vorgang abbrechen?",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                    frmProgress?.CloseProgress()
                    frmProgress?.Dispose()

                    Exit For
                Else
                    frmProgress.IsCancelClicked = False
                End If
            End If

            ' lstSynonymIDs starts as Nothing. GetTaxonID must supply it whenever it returns no
            ' positive ID, because the ElseIf below reads its Count.
            intTaxonID = Rest.GetTaxonID(SessionToken, ID_Portal, strArtname, lstSynonymIDs)
            ' On a match, the local name is also stored as the portal name. The portal's own
            ' spelling is not fetched here, unlike in SetMappingItem_Export.
            If intTaxonID > 0 Then
                strArt_Wissenschaftlich = strArtname
            ElseIf lstSynonymIDs.Count > 0 Then
                strArt_Wissenschaftlich = "- keine Zuordnung -"
            Else
                strArt_Wissenschaftlich = "- keine Art gefunden -"
            End If

            ' The entry is replaced. Only a returned TaxonID of 0 puts the species back among
            ' those searched on the next refresh, since selection above tests for exactly 0.
            Mapping.Remove(intID_Art)
            Mapping.Add(intID_Art, New udtWerbeoTaxonMapping() With {.TaxonID = intTaxonID,
                                                                     .TaxonName = strArt_Wissenschaftlich,
                                                                     .Art_Wissenschaftlich = strArtname,
                                                                     .ID_Art = intID_Art})
        Next

        frmProgress?.CloseProgress()
        frmProgress?.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' Clicks on the header row have RowIndex -1 and are ignored. Each mode has its own edit
    ''' routine.
    ''' </summary>
    Private Sub DataGrid_ArtMapping_CellDoubleClick(sender As Object,
                                                    e As DataGridViewCellEventArgs) Handles DataGrid_ArtMapping.CellDoubleClick

        If e.RowIndex < 0 Then Return

        If IsForExport Then
            SetMappingItem_Export(e)
        Else
            SetMappingItem_Import(e)
        End If
    End Sub

    ''' <summary>
    ''' Manual assignment for import mode. It picks a local species for the clicked taxon and writes
    ''' the choice both to Mapping and to the grid cells, without calling RefreshList. Once the
    ''' connection is open, every exit path closes it.
    ''' </summary>
    Private Sub SetMappingItem_Import(e As DataGridViewCellEventArgs)
        Dim Connection As Object = Nothing
        Dim frmListSearch As New Forms.frmListSearch
        Dim lstColumnsVisible As New List(Of String)
        Dim intID_Art As Integer = 0
        Dim intTaxonID As Integer = 0
        Dim strArt_Wissenschaftlich As String = ""
        Dim strArtname As String = ""

        If _ConnectionString.Trim = "" Then Return

        Connection = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)
        If Connection Is Nothing Then Return

        ' The numeric check keeps CInt from failing on an empty or non-numeric cell.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("TaxonID").Value) Then _Application.NetObjects.Access.CloseConnection(Connection, True) : Return
        intTaxonID = CInt(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("TaxonID").Value)
        strArtname = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("Art_Werbeo").Value, "")

        ' The list excludes species recorded as deleted in tblDeletedArten and IDs at or above the
        ' fixed limit. It is cached on first use.
        If _DataTable_ArtSearchMBCS Is Nothing Then
            _DataTable_ArtSearchMBCS = _Application.NetObjects.Access.GetDataSet(Connection,
                                                                                 "SELECT ID_Art AS ID_Art, " &
                                                                                 "Art_wissenschaftlich AS Art_wissenschaftlich, " &
                                                                                 "Autor AS Autor, " &
                                                                                 "Art_deutsch AS Art_deutsch " &
                                                                                 "FROM tblArten " &
                                                                                 "WHERE NOT ID_Art IN " &
                                                                                       "(SELECT ID_Art_Old FROM tblDeletedArten) " &
                                                                                 "AND ID_Art < 9999991",
                                                                                 30, False, Nothing, False, 0).Tables(0)
        End If

        lstColumnsVisible.Add("Art_wissenschaftlich")
        lstColumnsVisible.Add("Autor")
        lstColumnsVisible.Add("Art_deutsch")

        With frmListSearch
            .Datatable = _DataTable_ArtSearchMBCS
            .IndexColumn = "ID_Art"
            .HeaderTitle = "Art auswählen..."
            .Text = _Application.Version.AppTitle
            .ShowIndexColumn = False
            .VisibleColumns = lstColumnsVisible
            .MultiSelect = False

            If .ShowDialog <> DialogResult.OK Then _Application.NetObjects.Access.CloseConnection(Connection, True) : Exit Sub

            If .SelectedValue Is Nothing Then _Application.NetObjects.Access.CloseConnection(Connection, True) : Exit Sub
            intID_Art = CInt(.SelectedValue)

            ' The scientific name is read again by ID rather than taken from the picked row.
            strArt_Wissenschaftlich = CStr(_Application.NetObjects.Access.DLookup(Connection, "Art_Wissenschaftlich", "tblArten", "ID_Art=" & intID_Art, 30, Nothing, False))
            _Application.NetObjects.Access.CloseConnection(Connection, True)

            ' Replaces any existing entry, whereas AddTaxon keeps an existing one.
            If Mapping.ContainsKey(intTaxonID) Then Mapping.Remove(intTaxonID)
            Mapping.Add(intTaxonID, New udtWerbeoTaxonMapping() With {.TaxonID = intTaxonID,
                                                                      .TaxonName = strArtname,
                                                                      .ID_Art = intID_Art,
                                                                      .Art_Wissenschaftlich = strArt_Wissenschaftlich})
        End With

        ' The cells are updated in place, which avoids the database round trip and full rebuild
        ' that RefreshList would cost.
        DataGrid_ArtMapping.Rows(e.RowIndex).Cells("ID_Art").Value = intID_Art
        DataGrid_ArtMapping.Rows(e.RowIndex).Cells("Art_MultiBaseCS").Value = strArt_Wissenschaftlich
        DataGrid_ArtMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Manual assignment for export mode. It opens the portal search dialog prefilled with the
    ''' row's local name, then stores the chosen TaxonID together with the portal's name for it.
    ''' Unlike RefreshMapping_Export, it passes the credentials to the login check without first
    ''' testing them for blanks.
    ''' </summary>
    Private Sub SetMappingItem_Export(e As DataGridViewCellEventArgs)
        Dim frmSearchArtenWerbeo As frmSearchArtenWerbeo = Nothing
        Dim intID_Art As Integer = 0
        Dim strArt_Wissenschaftlich As String = ""
        Dim strArtname As String = ""
        Dim intTaxonID As Integer = 0

        If SessionToken = "" Then SessionToken = Rest.CheckLoginData(Username, Password)

        ' Without a token the double-click does nothing and shows no message.
        If SessionToken = "" Then Return
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("ID_Art").Value) Then Return

        intID_Art = CInt(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("ID_Art").Value)
        ' The local name comes from the grid cell, which RefreshList filled from the cache or from
        ' the stored entry.
        strArt_Wissenschaftlich = CStr(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("Art_MultiBaseCS").Value)
        frmSearchArtenWerbeo = New frmSearchArtenWerbeo

        With frmSearchArtenWerbeo
            .Text = "MultiBaseCS Service-Konfiguration"
            .Application = Me.Application

            .InitSuchwert = strArt_Wissenschaftlich

            .SessionToken = SessionToken
            .ID_Portal = ID_Portal

        End With

        If frmSearchArtenWerbeo.ShowDialog(Me) <> DialogResult.OK Then
            frmSearchArtenWerbeo?.Dispose()
            frmSearchArtenWerbeo = Nothing
            Exit Sub
        End If

        intTaxonID = frmSearchArtenWerbeo.TaxonID
        ' The name is fetched from the portal, so the grid shows the portal's spelling for the
        ' chosen taxon.
        strArtname = Rest.GetTaxonName(SessionToken, ID_Portal, intTaxonID)

        frmSearchArtenWerbeo?.Dispose()
        frmSearchArtenWerbeo = Nothing

        ' An existing entry for this species is replaced by the manual choice.
        If Mapping.ContainsKey(intID_Art) Then Mapping.Remove(intID_Art)
        Mapping.Add(intID_Art, New udtWerbeoTaxonMapping() With {.TaxonID = intTaxonID,
                                                                 .TaxonName = strArtname,
                                                                 .ID_Art = intID_Art,
                                                                 .Art_Wissenschaftlich = strArt_Wissenschaftlich})
        DataGrid_ArtMapping.Rows(e.RowIndex).Cells("TaxonID").Value = intTaxonID
        DataGrid_ArtMapping.Rows(e.RowIndex).Cells("Art_Werbeo").Value = strArtname
        DataGrid_ArtMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Releases the DataTables and the name cache, then calls the base disposal. Because this is
    ''' declared Overloads with the same signature as the inherited Dispose, it runs only when
    ''' called through a reference typed as this form. The name cache is Nothing afterwards, so the
    ''' form must not be refreshed again after this call.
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

    ''' <summary>
    ''' Sets the Cancel result and closes the form. Edits already made stay in Mapping, because
    ''' every change is written to the dictionary directly.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


#End Region

End Class
