' Edits the data-transfer settings of one service item: a target connection, schema, table, filter
' clause, coordinate system and a set of attribute fields with optional custom captions.
' LoadSelectedItemData copies an item's values into the controls. The user then changes them
' through the connection dialog and the add, rename and remove buttons, and SaveSelectedItemData
' writes them back. ClearData empties everything between items. The field list and caption
' dictionary are the state these handlers share, and RefreshList rebuilds the visible list from
' them after each change; a separate button drops the configured target table in the database.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text.RegularExpressions

Public Class Service_DatenTransfer
#Region "Eigenschaften"
    ''' <summary>
    ''' Raw connection string last handed to SetConnectionString, kept before the null-to-empty
    ''' conversion; the drop-table button connects with it.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' Fields chosen for transfer, in insertion order; after loading it is the loaded item's own
    ''' list, so adds and removes change that item directly.
    ''' </summary>
    Private _AttributFields As New List(Of clsEnums.eDataTransferField)
    ''' <summary>
    ''' Custom output names keyed by field; a missing or blank entry means RefreshList shows the
    ''' default field name from GetFieldData.
    ''' </summary>
    Private _AttributFieldsCaptions As New Dictionary(Of clsEnums.eDataTransferField, String)
    ''' <summary>
    ''' Choice table for the add dialog; the previous one is disposed when the dialog is opened
    ''' again.
    ''' </summary>
    Private _DataTable As DataTable
    Private _DataTransfer As clsDatenTransfer = Nothing
#End Region
#Region "Methoden"

    ''' <summary>
    ''' Created on first use and then reused; here only its GetFieldData is called, to get default
    ''' field names.
    ''' </summary>
    Private ReadOnly Property DataTransfer As clsDatenTransfer
        Get
            If _DataTransfer Is Nothing Then _DataTransfer = New clsDatenTransfer
            Return _DataTransfer
        End Get
    End Property

    ''' <summary>
    ''' Alle Dateninhalte löschen
    ''' </summary>
    Public Sub ClearData()

        ' Resets every control to its empty state; clearing both Value and Tag of the connection
        ' box matters because Tag, not Value, is what SaveSelectedItemData stores.
        chkDoWork_DatenTransfer.Checked = False
        txtDatenTransferConnectionString.Value = ""
        txtDatenTransferConnectionString.Tag = ""
        txtDatenTransferTableName.Value = ""
        txtDatenTransferWhereClause.Value = ""
        txtDatenTransferSchemaName.Value = ""
        cboDatenTransferEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.WorldGCS2000
        txtDatenTransferSchemaName.IsReadOnly = True

        ' New lists: the old ones may be the loaded item's own, which must keep its fields.
        _AttributFields = New List(Of clsEnums.eDataTransferField)
        _AttributFieldsCaptions = New Dictionary(Of clsEnums.eDataTransferField, String)
        RefreshList()

    End Sub

    ''' <summary>
    ''' Fills the controls from an item. The schema is set before SetConnectionString, so for
    ''' PostgreSQL the stored schema survives, while for Oracle and SQL Server that method clears it
    ''' again. The two field collections are taken by reference, not copied.
    ''' </summary>
    Public Sub LoadSelectedItemData(oLoadedItem As clsMBCSServiceItem)
        chkDoWork_DatenTransfer.Checked = oLoadedItem.DoWork_DatenTransfer
        txtDatenTransferSchemaName.Value = oLoadedItem.DatenTransfer_Schema
        txtDatenTransferTableName.Value = oLoadedItem.DatenTransfer_TableName
        txtDatenTransferWhereClause.Value = oLoadedItem.DatenTransfer_WhereClause
        cboDatenTransferEPSG.EPSG = oLoadedItem.DatenTransfer_EPSG
        txtDatenTransferSchemaName.Value = oLoadedItem.DatenTransfer_Schema
        SetConnectionString(oLoadedItem.DatenTransfer_ConnectionString)
        _AttributFields = oLoadedItem.DatenTransfer_AttributFields
        _AttributFieldsCaptions = oLoadedItem.DatenTransfer_AttributFields_Captions
        ' Locks the connection box once a recognised connection has produced a description; an
        ' unrecognised or empty one leaves it blank and editable.
        txtDatenTransferConnectionString.IsReadOnly = (txtDatenTransferConnectionString.Text <> "")
        RefreshList()
    End Sub

    ''' <summary>
    ''' Saves the Tag of the connection box, which holds the full connection string, rather than its
    ''' displayed description. The field collections are handed over by reference, so edits made
    ''' here also reach the item held by the list.
    ''' </summary>
    Public Sub SaveSelectedItemData(oLoadedItem As clsMBCSServiceItem)
        oLoadedItem.DoWork_DatenTransfer = chkDoWork_DatenTransfer.Checked
        oLoadedItem.DatenTransfer_ConnectionString = txtDatenTransferConnectionString.Tag
        oLoadedItem.DatenTransfer_TableName = txtDatenTransferTableName.Value
        oLoadedItem.DatenTransfer_Schema = txtDatenTransferSchemaName.Value
        oLoadedItem.DatenTransfer_WhereClause = txtDatenTransferWhereClause.Value
        oLoadedItem.DatenTransfer_EPSG = cboDatenTransferEPSG.EPSG
        oLoadedItem.DatenTransfer_AttributFields = _AttributFields
        oLoadedItem.DatenTransfer_AttributFields_Captions = _AttributFieldsCaptions
    End Sub

    ''' <summary>
    ''' Parses the string and shows a readable description in Value for each database system, while
    ''' keeping the full string in Tag. Example: a PostgreSQL string with host db01 and database gis
    ''' shows "PostgreSQL: db01, Datenbank: gis" and fills in "public" if the schema box is blank.
    ''' Only PostgreSQL gets an editable schema; Oracle and SQL Server clear and lock it, and any
    ''' other result clears the connection.
    ''' </summary>
    Private Sub SetConnectionString(sConnectionString As String)
        Dim oUDL As New clsUDLData
        Dim sDBDescription As String = ""
        _ConnectionString = sConnectionString
        sConnectionString = clsGlobalFunctions.NZ(sConnectionString, "")
        ' A blank string empties the box here; parsing still runs afterwards, and the Select below
        ' settles the final state.
        If sConnectionString.Trim = "" Then
            txtDatenTransferConnectionString.Value = ""
            txtDatenTransferConnectionString.Tag = ""
        End If
        oUDL.FromConnectionString(sConnectionString)
        Select Case oUDL.DBMS
            Case eDBMS.ORACLE_DB
                ' For Oracle the user ID is shown as the schema, which is why the schema box
                ' itself stays empty.
                sDBDescription = "Oracle-DB: " & oUDL.DataSource & ", Schema: " & oUDL.UserID
                txtDatenTransferConnectionString.Value = sDBDescription
                txtDatenTransferConnectionString.Tag = sConnectionString
                txtDatenTransferSchemaName.Value = ""
                txtDatenTransferSchemaName.IsReadOnly = True
            Case eDBMS.PostgreSQL
                sDBDescription = "PostgreSQL: " & oUDL.DataSource & ", Datenbank: " & oUDL.InitialCatalog
                txtDatenTransferConnectionString.Value = sDBDescription
                txtDatenTransferConnectionString.Tag = sConnectionString
                If txtDatenTransferSchemaName.Value.Trim = "" Then txtDatenTransferSchemaName.Value = "public"
                txtDatenTransferSchemaName.IsReadOnly = False
            Case eDBMS.SQLSERVER
                sDBDescription = "SQL-Server: " & oUDL.DataSource & ", Datenbank: " & oUDL.InitialCatalog
                txtDatenTransferConnectionString.Value = sDBDescription
                txtDatenTransferConnectionString.Tag = sConnectionString
                txtDatenTransferSchemaName.Value = ""
                txtDatenTransferSchemaName.IsReadOnly = True
            Case Else
                txtDatenTransferConnectionString.Value = ""
                txtDatenTransferConnectionString.Tag = ""
                txtDatenTransferSchemaName.Value = ""
                txtDatenTransferSchemaName.IsReadOnly = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens the connection dialog; a cancelled dialog or a blank result leaves the current
    ''' connection unchanged.
    ''' </summary>
    Private Sub txtDatenTransferConnectionString_ButtonClick(Sender As Object) Handles txtDatenTransferConnectionString.ButtonClick
        Dim oForm As Forms.DevEx.frmConnectionString
        Dim sConnectionString As String = ""
        oForm = New Forms.DevEx.frmConnectionString
        If oForm.ShowDialog = DialogResult.OK Then
            sConnectionString = oForm.ConnectionString
            If sConnectionString.Trim = "" Then Exit Sub
            SetConnectionString(sConnectionString)
        End If
    End Sub

    ''' <summary>
    ''' Offers every enum value not yet chosen, with its integer as a hidden index and its
    ''' description as the visible, searchable text, then appends the values the user picked.
    ''' </summary>
    Private Sub cmdFieldAdd_Click(sender As Object, e As EventArgs) Handles cmdFieldAdd.Click
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
        _DataTable = New DataTable
        _DataTable.Columns.Add("ID_DataTransferField", Type.GetType("System.Int32"))
        _DataTable.Columns.Add("DataTransferField", Type.GetType("System.String"))
        For Each eValue As clsEnums.eDataTransferField In [Enum].GetValues(GetType(clsEnums.eDataTransferField))
            If _AttributFields.Contains(eValue) Then Continue For
            Dim oRow As DataRow = _DataTable.NewRow
            oRow("ID_DataTransferField") = CInt(eValue)
            oRow("DataTransferField") = clsEnums.GetEnumDescription(eValue)
            _DataTable.Rows.Add(oRow)
        Next
        Dim oForm As New Forms.DevEx.frmListSearch
        With oForm
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("ID_DataTransferField")
            .Datatable = _DataTable
            .IndexColumn = "ID_DataTransferField"
            .HeaderTitle = "Attributfeld hinzufügen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .SortedColumn = "DataTransferField"
            .VisibleColumns.Clear()
            .VisibleColumns.Add("DataTransferField")
            .MultiSelect = True
            .IsUseAlternatingRowColor = True
        End With
        If oForm.ShowDialog = DialogResult.OK Then
            For Each nAttributField As Integer In oForm.SelectedValues
                ' Guards against duplicates even though chosen values were already filtered out;
                ' SelectedValues are integers that convert implicitly to the enum.
                If _AttributFields.Contains(nAttributField) Then Continue For
                _AttributFields.Add(nAttributField)
            Next
            RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Works only on exactly one selected item; the prompt starts with the current custom caption
    ''' or, if there is none, the default field name.
    ''' </summary>
    Private Sub cmdFieldRename_Click(sender As Object, e As EventArgs) Handles cmdFieldRename.Click

        Dim oSelectedItem As DevExpress.XtraEditors.Controls.ImageListBoxItem = Nothing
        Dim oInputForm As New Forms.DevEx.frmInput
        Dim sNewCaption As String = ""
        If lstFields.SelectedItems.Count <> 1 Then Exit Sub
        oSelectedItem = lstFields.SelectedItem
        If _AttributFieldsCaptions.ContainsKey(CType(oSelectedItem.Tag, clsEnums.eDataTransferField)) Then
            sNewCaption = _AttributFieldsCaptions.Item(oSelectedItem.Tag)
        Else
            sNewCaption = DataTransfer.GetFieldData(oSelectedItem.Tag).FieldName
        End If
        If oSelectedItem Is Nothing Then Exit Sub
        oInputForm = New Forms.DevEx.frmInput
        With oInputForm
            .Title = "MultiBaseCS Service-Konfiguration"
            .HeaderText = "Neue Feldbezeichnung"
            .Caption = "Neue Feldbezeichnung"
            .IsShowCaption = False
            .InputType = Forms.DevEx.frmInput.eInputType.tString
            .Value = sNewCaption
        End With
        If oInputForm.ShowDialog = DialogResult.OK Then
            sNewCaption = oInputForm.Value
            ' Sanitises the caption: colons and spaces become underscores, apostrophes and
            ' semicolons are dropped, then it is trimmed. Example: "Flur Nr: 1;" becomes
            ' "Flur_Nr__1".
            sNewCaption = sNewCaption.Replace(":", "_")
            sNewCaption = sNewCaption.Replace(" ", "_")
            sNewCaption = sNewCaption.Replace("'", "")
            sNewCaption = sNewCaption.Replace(";", "").Trim
            ' Replaces any earlier caption. An empty result is still stored, and RefreshList and
            ' the lines below show the default field name for it.
            If _AttributFieldsCaptions.ContainsKey(CType(oSelectedItem.Tag, clsEnums.eDataTransferField)) Then _AttributFieldsCaptions.Remove(CType(oSelectedItem.Tag, clsEnums.eDataTransferField))
            _AttributFieldsCaptions.Add(CType(oSelectedItem.Tag, clsEnums.eDataTransferField), sNewCaption)
            If sNewCaption = "" Then sNewCaption = DataTransfer.GetFieldData(oSelectedItem.Tag).FieldName
            ' Updates the item text in place by the same rule as RefreshList: the enum
            ' description, plus the caption in brackets when the two differ.
            If sNewCaption.Trim <> clsEnums.GetEnumDescription(oSelectedItem.Tag).Trim Then
                oSelectedItem.Value = clsEnums.GetEnumDescription(oSelectedItem.Tag) & " [" & sNewCaption & "]"
            Else
                oSelectedItem.Value = clsEnums.GetEnumDescription(oSelectedItem.Tag)
            End If
            lstFields.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from _AttributFields and stores each enum value in the item Tag, so the
    ''' handlers can map items back to fields. Example: a field described as "Gemarkung" with
    ''' caption "GEM" shows as "Gemarkung [GEM]"; if the name equals the description, only the
    ''' description appears. Items are sorted by display text.
    ''' </summary>
    Private Sub RefreshList()
        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem
        Dim sFieldName As String = ""
        lstFields.Items.Clear()
        For Each nAttributField As clsEnums.eDataTransferField In _AttributFields
            sFieldName = ""
            If _AttributFieldsCaptions.ContainsKey(nAttributField) Then sFieldName = _AttributFieldsCaptions.Item(nAttributField).Trim
            If sFieldName = "" Then
                Dim oFieldData As clsDatenTransfer.udtFieldData = DataTransfer.GetFieldData(nAttributField)
                sFieldName = oFieldData.FieldName
            End If
            If sFieldName.Trim <> clsEnums.GetEnumDescription(nAttributField).Trim Then
                sFieldName = clsEnums.GetEnumDescription(nAttributField) & " [" & sFieldName & "]"
            Else
                sFieldName = clsEnums.GetEnumDescription(nAttributField)
            End If
            oItem = New DevExpress.XtraEditors.Controls.ImageListBoxItem(sFieldName)
            oItem.Tag = nAttributField
            lstFields.Items.Add(oItem)
        Next
        lstFields.Sort()
    End Sub

    ''' <summary>
    ''' Asks once for confirmation, worded for one or several fields, and does nothing when no item
    ''' is selected.
    ''' </summary>
    Private Sub cmdFieldRemove_Click(sender As Object, e As EventArgs) Handles cmdFieldRemove.Click
        Dim oSelectedItem As DevExpress.XtraEditors.Controls.ImageListBoxItem = Nothing

        If lstFields.SelectedItems.Count = 0 Then Exit Sub
        If lstFields.SelectedItems.Count = 1 Then
            If MessageBox.Show("Möchten Sie das markierte Feld wirklich löschen?",
                               My.Application.Info.Title,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If
        ElseIf lstFields.SelectedItems.Count > 1 Then
            If MessageBox.Show("Möchten Sie die markierten Felder wirklich löschen?",
                               My.Application.Info.Title,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' Only the backing collections change inside the loop, so the list items and their indices
        ' stay stable until RefreshList rebuilds them; the caption of a removed field is dropped
        ' too.
        For nIndex As Integer = 0 To lstFields.ItemCount - 1

            If lstFields.SelectedIndices.Contains(nIndex) Then
                oSelectedItem = lstFields.Items.Item(nIndex)
                If _AttributFields.Contains(CType(oSelectedItem.Tag, clsEnums.eDataTransferField)) Then _AttributFields.Remove(CType(oSelectedItem.Tag, clsEnums.eDataTransferField))
                If _AttributFieldsCaptions.ContainsKey(CType(oSelectedItem.Tag, clsEnums.eDataTransferField)) Then _AttributFieldsCaptions.Remove(CType(oSelectedItem.Tag, clsEnums.eDataTransferField))
            End If
        Next
        RefreshList()
    End Sub

    ''' <summary>
    ''' Drops the configured target table. It connects with _ConnectionString, so it acts on the
    ''' last loaded or chosen connection; the wait cursor is reset on each exit path.
    ''' </summary>
    Private Sub cmdResetDatenTransfer_Click(sender As Object, e As EventArgs) Handles cmdResetDatenTransfer.Click
        Dim oConnection As Object
        Dim oAccess As New clsAccess
        Dim sSchema As String = ""
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' A failed connection is reported and ends the handler before any table is touched.
        Try
            oConnection = oAccess.ConnectDataBase_ConnectionString(_ConnectionString, False)
        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()
            MessageBox.Show("Es konnte keine Verbindung zur Datenbank hergestellt werden.",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' Only PostgreSQL qualifies the table with a schema; the other systems use the bare name,
        ' and an unmatched system also leaves the schema empty.
        Select Case oAccess.DBMS(oConnection)
            Case eDBMS.SQLSERVER
                sSchema = ""
            Case eDBMS.ORACLE_DB
                sSchema = ""
            Case eDBMS.PostgreSQL
                sSchema = txtDatenTransferSchemaName.Value
        End Select
        ' Appends a dot unless one is already there. Example: schema "public" and table "orte"
        ' give "public.orte".
        If sSchema.Trim <> "" Then
            If Not sSchema.Trim.EndsWith(".") Then sSchema = sSchema.Trim & "."
        End If
        ' The name is spliced into the DROP TABLE text, so only word characters and dots are
        ' accepted; the connection is closed before leaving.
        If Not Regex.IsMatch(sSchema & txtDatenTransferTableName.Value.Trim, "^[\w\.]*$") Then
            oAccess.CloseConnection(oConnection)
            UseWaitCursor = False
            Cursor = Cursors.Default
            MessageBox.Show("Ungültiger Tabellen- oder Schemaname.",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Drops the table only if it exists, so a missing table raises no error from the drop.
        If oAccess.ExistTable(oConnection, sSchema & txtDatenTransferTableName.Value.Trim, Nothing, False) Then
            oAccess.Execute(oConnection, "DROP TABLE " & sSchema & txtDatenTransferTableName.Value.Trim, 0, Nothing, True)
        End If
        oAccess.CloseConnection(oConnection)


        UseWaitCursor = False
        Cursor = Cursors.Default
        Application.DoEvents()
        ' The confirmation names only the table, without the schema prefix.
        MessageBox.Show("Die Tabelle [" & txtDatenTransferTableName.Value.Trim & "] wurde gelöscht.",
                        My.Application.Info.Title,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub


#End Region
End Class
