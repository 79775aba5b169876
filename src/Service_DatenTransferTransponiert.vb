' Binds the transposed data transfer settings of a service item to this control's editors and lets
' the user edit them. LoadSelectedItemData copies the item's values and field collections into the
' editors and the two private collections. The add, rename and remove handlers then change those
' collections, and SaveSelectedItemData writes the editors and collections back, so a load must
' come before edits are saved to the intended item. SetConnectionString is the single place that
' turns a raw connection string into the shown summary, the Tag copy used on save, and the schema
' editor's state. The reset button connects with the stored raw string and, after a name check,
' drops the configured target table.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Steuerelement zur Konfiguration der transponierten Daten-Übertragung
''' </summary>
''' <remarks></remarks>
Public Class Service_DatenTransferTransponiert
    ''' <summary>
    ''' Raw connection string as last passed to SetConnectionString, before the null conversion; the
    ''' reset handler connects with it, while saving reads the editor's Tag instead.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' Chosen attribute fields in the order they were added; RefreshList shows them sorted by
    ''' display text, so list box positions do not match positions here.
    ''' </summary>
    Private _AttributFields As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)
    ''' <summary>
    ''' Custom captions keyed by field; a field without an entry, or with an empty one, is shown and
    ''' edited under the name returned by GetInitFieldName.
    ''' </summary>
    Private _AttributFieldsCaptions As New Dictionary(Of NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert, String)
    ''' <summary>
    ''' Backing table for the field picker; each add click disposes the previous one and builds a
    ''' new one.
    ''' </summary>
    Private _DataTable As DataTable
    Private _DataTransfer As NORNERIO.MultiBaseCS.BaseClasses.clsTransponierteOrte = Nothing

    ''' <summary>
    ''' Created on first use with a Nothing argument and then reused; here it only supplies default
    ''' field names through GetInitFieldName.
    ''' </summary>
    Private ReadOnly Property DataTransfer As NORNERIO.MultiBaseCS.BaseClasses.clsTransponierteOrte
        Get
            If _DataTransfer Is Nothing Then _DataTransfer = New NORNERIO.MultiBaseCS.BaseClasses.clsTransponierteOrte(Nothing)
            Return _DataTransfer
        End Get
    End Property


#Region "Set/Get Data from/to Form"
    ''' <summary>
    ''' löscht die Anzeige
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearData()
        Me.chkDoWork_DatenTransfer.Checked = False
        Me.txtDatenTransferConnectionString.Value = ""
        Me.txtDatenTransferConnectionString.Tag = ""
        Me.txtDatenTransferTableName.Value = ""
        Me.txtDatenTransferWhereClause.Value = ""
        Me.txtDatenTransferSchemaName.Value = ""
        Me.txtDatenTransferJahrVon.Value = ""
        Me.txtDatenTransferJahrBis.Value = ""
        ' Clearing resets EPSG to WorldGCS2000 and locks the schema editor, the same state
        ' SetConnectionString leaves for a non-PostgreSQL connection.
        Me.cboDatenTransferEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.WorldGCS2000
        Me.txtDatenTransferSchemaName.IsReadOnly = True
        ' New lists: the old ones may be the loaded item's own, which must keep its fields.
        Me._AttributFields = New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)
        Me._AttributFieldsCaptions = New Dictionary(Of NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert, String)
        Me.RefreshList()
    End Sub

    ''' <summary>
    ''' uebergibt den Inhalt eines Serviceobjekts an die Anzeige/die Oberflaeche
    ''' </summary>
    ''' <param name="oLoadedItem"></param>
    ''' <remarks></remarks>
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItem)
        Me.chkDoWork_DatenTransfer.Checked = oLoadedItem.DoWork_DatenTransferTransponiert
        ' The schema is set before SetConnectionString runs, because that call keeps a non-empty
        ' schema only for PostgreSQL, fills "public" there when it is blank, and clears it for
        ' every other database.
        Me.txtDatenTransferSchemaName.Value = oLoadedItem.DatenTransferTransponiert_Schema
        Me.txtDatenTransferTableName.Value = oLoadedItem.DatenTransferTransponiert_TableName
        Me.txtDatenTransferWhereClause.Value = oLoadedItem.DatenTransferTransponiert_WhereClause
        Me.cboDatenTransferEPSG.EPSG = oLoadedItem.DatenTransferTransponiert_EPSG
        Me.txtDatenTransferSchemaName.Value = oLoadedItem.DatenTransferTransponiert_Schema
        ' A year of zero or less means unset and shows an empty box; SaveSelectedItemData maps an
        ' empty or non-numeric box back to 0, so 0 round-trips as blank and 2015 as 2015.
        If oLoadedItem.DatenTransferTransponiert_JahrVon > 0 Then
            Me.txtDatenTransferJahrVon.Value = oLoadedItem.DatenTransferTransponiert_JahrVon
        Else
            Me.txtDatenTransferJahrVon.Value = ""
        End If

        If oLoadedItem.DatenTransferTransponiert_JahrBis > 0 Then
            Me.txtDatenTransferJahrBis.Value = oLoadedItem.DatenTransferTransponiert_JahrBis
        Else
            Me.txtDatenTransferJahrBis.Value = ""
        End If
        SetConnectionString(oLoadedItem.DatenTransferTransponiert_ConnectionString)
        ' The control now works on the collections returned by the item's properties; the add,
        ' rename and remove handlers change them in place until the next ClearData or load.
        _AttributFields = oLoadedItem.DatenTransferTransponiert_AttributFields
        _AttributFieldsCaptions = oLoadedItem.DatenTransferTransponiert_AttributFields_Captions
        Me.RefreshList()
    End Sub

    ''' <summary>
    ''' speichert die Anzeige in das Serviceobjekt
    ''' </summary>
    ''' <param name="oLoadedItem"></param>
    ''' <remarks></remarks>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItem)
        oLoadedItem.DoWork_DatenTransferTransponiert = Me.chkDoWork_DatenTransfer.Checked
        ' Tag holds the raw connection string set by SetConnectionString; the Value only shows a
        ' readable summary such as "PostgreSQL: host, Datenbank: db".
        oLoadedItem.DatenTransferTransponiert_ConnectionString = CStr(Me.txtDatenTransferConnectionString.Tag)
        oLoadedItem.DatenTransferTransponiert_TableName = Me.txtDatenTransferTableName.Value
        oLoadedItem.DatenTransferTransponiert_Schema = Me.txtDatenTransferSchemaName.Value()
        oLoadedItem.DatenTransferTransponiert_WhereClause = Me.txtDatenTransferWhereClause.Value
        oLoadedItem.DatenTransferTransponiert_EPSG = CInt(Me.cboDatenTransferEPSG.EPSG)
        If IsNumeric(Me.txtDatenTransferJahrVon.Value) = True Then
            oLoadedItem.DatenTransferTransponiert_JahrVon = CType(Me.txtDatenTransferJahrVon.Value, Integer)
        Else
            oLoadedItem.DatenTransferTransponiert_JahrVon = 0
        End If

        If IsNumeric(Me.txtDatenTransferJahrBis.Value) = True Then
            oLoadedItem.DatenTransferTransponiert_JahrBis = CType(Me.txtDatenTransferJahrBis.Value, Integer)
        Else
            oLoadedItem.DatenTransferTransponiert_JahrBis = 0
        End If

        ' Writes back the same collection objects the field handlers have been editing.
        oLoadedItem.DatenTransferTransponiert_AttributFields = _AttributFields
        oLoadedItem.DatenTransferTransponiert_AttributFields_Captions = _AttributFieldsCaptions
    End Sub


#End Region

    Private Sub SetConnectionString(ByVal sConnectionString As String)
        Dim myData As New clsUDLData
        Dim sInfo As String = ""
        _ConnectionString = sConnectionString
        ' NZ turns Nothing into "", so Trim and the parsing below never see a null.
        sConnectionString = CStr(clsGlobalFunctions.NZ(sConnectionString, ""))

        If sConnectionString.Trim() = "" Then
            Me.txtDatenTransferConnectionString.Value = ""
            Me.txtDatenTransferConnectionString.Tag = ""
        End If
        myData.FromConnectionString(sConnectionString)

        ' Only Oracle, PostgreSQL and SQL Server are accepted; for any other DBMS the Tag ends up
        ' empty, so a later save stores an empty connection string. Only PostgreSQL makes the
        ' schema editable; for Oracle, the summary shows the user ID as the schema.
        Select Case myData.DBMS
            Case Enums.eDBMS.Oracle
                sInfo = "Oracle-DB: " & myData.DataSource & ", Schema: " & myData.UserID
                Me.txtDatenTransferConnectionString.Value = sInfo
                Me.txtDatenTransferConnectionString.Tag = sConnectionString
                Me.txtDatenTransferSchemaName.Value = ""
                Me.txtDatenTransferSchemaName.IsReadOnly = True
            Case Enums.eDBMS.PostgreSQL
                sInfo = "PostgreSQL: " & myData.DataSource & ", Datenbank: " & myData.InitialCatalog
                Me.txtDatenTransferConnectionString.Value = sInfo
                Me.txtDatenTransferConnectionString.Tag = sConnectionString
                ' Keeps a schema that was already typed or loaded, and fills in "public" only when
                ' the box is blank.
                If Me.txtDatenTransferSchemaName.Value.Trim() = "" Then Me.txtDatenTransferSchemaName.Value = "public"
                Me.txtDatenTransferSchemaName.IsReadOnly = False
            Case Enums.eDBMS.SQL_Server
                sInfo = "SQL-Server: " & myData.DataSource & ", Datenbank: " & myData.InitialCatalog
                Me.txtDatenTransferConnectionString.Value = sInfo
                Me.txtDatenTransferConnectionString.Tag = sConnectionString
                Me.txtDatenTransferSchemaName.Value = ""
                Me.txtDatenTransferSchemaName.IsReadOnly = True
            Case Else
                Me.txtDatenTransferConnectionString.Value = ""
                Me.txtDatenTransferConnectionString.Tag = ""
                Me.txtDatenTransferSchemaName.Value = ""
                Me.txtDatenTransferSchemaName.IsReadOnly = True
        End Select
    End Sub

    Private Sub txtDatenTransferConnectionString_ButtonClick(ByVal Sender As Object) Handles txtDatenTransferConnectionString.ButtonClick
        Dim frmCon As NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString
        Dim sConnectionString As String = ""

        frmCon = New NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString()
        ' Cancelling the dialog or getting back a blank string leaves the current connection and
        ' its Tag untouched.
        If frmCon.ShowDialog() <> DialogResult.OK Then Return

        sConnectionString = frmCon.ConnectionString

        If sConnectionString.Trim() = "" Then Return

        SetConnectionString(sConnectionString)
    End Sub

    Private Sub cmdFieldAdd_Click(sender As Object, e As EventArgs) Handles cmdFieldAdd.Click
        If _DataTable Is Nothing = False Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
        _DataTable = New DataTable
        ' The ID column carries the enum's integer value, so the picker's selected values can be
        ' cast straight back to the enum.
        _DataTable.Columns.Add("ID_DataTransferField", Type.GetType("System.Int32"))
        _DataTable.Columns.Add("DataTransferField", Type.GetType("System.String"))
        For Each value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert In [Enum].GetValues(GetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
            ' Fields already chosen are left out, so the picker offers only new ones.
            If _AttributFields.Contains(value) = True Then Continue For
            Dim NewRow As DataRow = _DataTable.NewRow()
            NewRow("ID_DataTransferField") = CInt(value)
            NewRow("DataTransferField") = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(value)
            _DataTable.Rows.Add(NewRow)
        Next

        Dim oListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        With oListSearch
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
        End With
        If oListSearch.ShowDialog() <> DialogResult.OK Then Return
        ' Selected values come from the ID column; the Contains check still guards against adding
        ' the same field twice.
        For Each iIndex As Integer In oListSearch.SelectedValues
            If _AttributFields.Contains(CType(iIndex, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) = True Then Continue For
            _AttributFields.Add(CType(iIndex, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
        Next
        Me.RefreshList()
    End Sub

    Private Sub cmdFieldRename_Click(sender As Object, e As EventArgs) Handles cmdFieldRename.Click
        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem = Nothing
        Dim oFrm As NORNERIO.Standard.Components.Forms.DevEx.frmInput = Nothing
        Dim Caption As String = ""

        ' Renaming needs exactly one selected item; with none or several selected, nothing
        ' happens.
        If Me.lstFields.SelectedItems.Count <> 1 Then Return
        oItem = CType(Me.lstFields.SelectedItem, DevExpress.XtraEditors.Controls.ImageListBoxItem)

        ' The input box starts with the custom caption if one exists, otherwise with the field's
        ' default name.
        If _AttributFieldsCaptions.ContainsKey(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) Then
            Caption = _AttributFieldsCaptions(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
        Else
            Caption = Me.DataTransfer.GetInitFieldName(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert), False)
        End If
        If oItem Is Nothing Then Return

        oFrm = New NORNERIO.Standard.Components.Forms.DevEx.frmInput
        With oFrm
            .Title = "MultiBaseCS Service-Konfiguration"
            .HeaderText = "Neue Feldbezeichnung"
            .Caption = "Neue Feldbezeichnung"
            .IsShowCaption = False
            .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.InpText
            .Value = Caption
        End With

        If oFrm.ShowDialog <> DialogResult.OK Then oFrm.Dispose() : Return
        Caption = CStr(oFrm.Value)
        oFrm.Dispose()

        ' Cleans the caption for use as a field name: colons and spaces become underscores,
        ' apostrophes and semicolons are dropped, then the result is trimmed; for example "Wert
        ' A;1" becomes "Wert_A1".
        Caption = Caption.Replace(":", "_")
        Caption = Caption.Replace(" ", "_")
        Caption = Caption.Replace("'", "")
        Caption = Caption.Replace(";", "").Trim()

        ' An existing entry is removed before Add, because Dictionary.Add throws on a duplicate
        ' key.
        If _AttributFieldsCaptions.ContainsKey(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) Then _
            _AttributFieldsCaptions.Remove(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))

        ' An empty caption is stored as it is; the display then falls back to the default name,
        ' both below and in RefreshList.
        _AttributFieldsCaptions.Add(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert), Caption)
        If Caption = "" Then Caption = Me.DataTransfer.GetInitFieldName(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert), False)

        ' Same display rule as RefreshList: a description "Temperatur" with caption "Temp_C" shows
        ' "Temperatur [Temp_C]", while a caption equal to the description shows the description
        ' alone.
        If Caption.Trim() <> NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)).Trim() Then
            oItem.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) & " [" & Caption & "]"
        Else
            oItem.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
        End If
        ' Only this item's text changed, so the list box is refreshed instead of being rebuilt
        ' from the collections.
        Me.lstFields.Refresh()
    End Sub

    Private Sub RefreshList()
        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem
        Dim sFieldCaption As String = ""
        Me.lstFields.Items.Clear()
        ' Each item's Tag holds its enum value, which the rename and remove handlers read back.
        For Each item As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert In _AttributFields
            sFieldCaption = ""
            If _AttributFieldsCaptions.ContainsKey(item) = True Then sFieldCaption = _AttributFieldsCaptions(item).Trim()
            If sFieldCaption = "" Then sFieldCaption = DataTransfer.GetInitFieldName(item, False)
            If sFieldCaption.Trim() <> NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(item).Trim() Then
                sFieldCaption = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(item) & " [" & sFieldCaption & "]"
            Else
                sFieldCaption = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(item)
            End If

            oItem = New DevExpress.XtraEditors.Controls.ImageListBoxItem(sFieldCaption)
            oItem.Tag = item
            lstFields.Items.Add(oItem)
        Next
        ' Sorting happens after filling, so the order follows the shown text rather than the order
        ' in _AttributFields.
        Me.lstFields.SortOrder = Windows.Forms.SortOrder.Ascending
        Me.lstFields.Sort()
    End Sub

    Private Sub cmdFieldRemove_Click(sender As Object, e As EventArgs) Handles cmdFieldRemove.Click
        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem = Nothing
        If Me.lstFields.SelectedItems.Count = 0 Then Return
        If Me.lstFields.SelectedItems.Count = 1 Then
            If MessageBox.Show("Möchten Sie das markierte Feld wirklich löschen?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ElseIf Me.lstFields.SelectedItems.Count > 1 Then
            If MessageBox.Show("Möchten Sie die markierten Felder wirklich löschen?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        End If

        ' Only the collections change inside the loop while the list box stays as it is, so every
        ' index still points at the same item; the list is rebuilt from the collections
        ' afterwards.
        For iIndex As Integer = 0 To Me.lstFields.Items.Count - 1
            If Me.lstFields.SelectedIndices.Contains(iIndex) = True Then
                oItem = CType(Me.lstFields.Items(iIndex), DevExpress.XtraEditors.Controls.ImageListBoxItem)
                If _AttributFields.Contains(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) Then _AttributFields.Remove(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
                If _AttributFieldsCaptions.ContainsKey(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert)) Then _AttributFieldsCaptions.Remove(CType(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataTransferFieldTransponiert))
            End If
        Next

        Me.RefreshList()
    End Sub

    Private Sub cmdResetDatenTransfer_Click(sender As Object, e As EventArgs) Handles cmdResetDatenTransfer.Click
        Dim moConnection As Object
        Dim myAccess As New clsAccess
        Dim SchemaName As String = ""
        'Cursor-Form-Status setzen
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            ' Connects with _ConnectionString from the last SetConnectionString, not with the
            ' editor's Tag.
            moConnection = myAccess.ConnectDataBase_ConnectionString(_ConnectionString, False)
        Catch ex As Exception
            'Cursor-Form-Status zurücksetzen
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MessageBox.Show("Es konnte keine Verbindung zur Datenbank hergestellt werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End Try
        ' Only PostgreSQL uses the schema prefix; for SQL Server, Oracle and any other DBMS the
        ' table name is used without one.
        Select Case myAccess.DBMS(moConnection)
            Case Enums.eDBMS.SQL_Server
                SchemaName = ""
            Case Enums.eDBMS.Oracle
                SchemaName = ""
            Case Enums.eDBMS.PostgreSQL
                SchemaName = Me.txtDatenTransferSchemaName.Value
        End Select

        ' Adds the separating dot when it is missing: schema "public" and table "orte" give
        ' "public.orte"; a schema that already ends in "." is kept as it is.
        If SchemaName.Trim() <> "" Then
            If SchemaName.Trim.EndsWith(".") = False Then SchemaName = SchemaName.Trim & "."
        End If

        ' The name is concatenated into DROP TABLE, so it is checked first, and the connection is
        ' closed before returning.
        If Not IsSafeTableName(SchemaName & Me.txtDatenTransferTableName.Value.Trim()) Then
            myAccess.CloseConnection(moConnection)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Der Tabellenname ist ungültig.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The table is dropped only if it exists; the closing message appears either way.
        If myAccess.ExistTable(moConnection, SchemaName & Me.txtDatenTransferTableName.Value.Trim(), Nothing, False) = True Then
            myAccess.Execute(moConnection, "DROP TABLE " & SchemaName & Me.txtDatenTransferTableName.Value.Trim(), 0, Nothing, True)
        End If
        myAccess.CloseConnection(moConnection)
        'Cursor-Form-Status zurücksetzen
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        MessageBox.Show("Die Tabelle [" & Me.txtDatenTransferTableName.Value.Trim() & "] wurde gelöscht.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Allows only letters, digits and the characters _ . $ #, so "public.orte" passes and "orte;
    ''' x" fails on the semicolon and the space; an empty name has no character to reject and
    ''' returns True.
    ''' </summary>
    Private Shared Function IsSafeTableName(ByVal sName As String) As Boolean
        For Each c As Char In sName
            If Not (Char.IsLetterOrDigit(c) OrElse "_.$#".IndexOf(c) >= 0) Then Return False
        Next
        Return True
    End Function
End Class
