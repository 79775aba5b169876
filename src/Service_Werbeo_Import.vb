' Edits the WerBeo import settings of one service item, using checkboxes, text fields, a portal
' dropdown and a survey dropdown. LoadSelectedItemData copies the item's stored values into the
' controls, then reloads the portal list and the survey list from the REST service after a login
' check. SaveSelectedItemData reads the controls back through properties that turn unparseable
' input into 0 or Nothing. The taxon mapping dictionary goes from the item to the mapping form and
' back to the item. The item's connection string is used to pick an origin record and to reset the
' last import date.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx

Public Class Service_Werbeo_Import
    ''' <summary>
    ''' Raised after the mapping dialog closes, whether or not anything was changed there.
    ''' </summary>
    Public Event MappingChanged()
    ''' <summary>
    ''' Set only by LoadSelectedItemData, so Rest, the origin picker and the reset button need an
    ''' item loaded first.
    ''' </summary>
    Private _Application As clsApplication
    Private _Rest As clsREST_Werbeo = Nothing
    ''' <summary>
    ''' LoadSelectedItemData sets this to the item's Werbeo_Import_Mapping, CheckMapping hands it to
    ''' the mapping form, and SaveSelectedItemData writes it back to the item.
    ''' </summary>
    Private _Mapping As New Dictionary(Of Integer, clsMBCSServiceItem.udtWerbeoTaxonMapping)
    Private _ConnectionString As String = ""

    Private ReadOnly Property Rest As clsREST_Werbeo
        Get
            ' Created lazily on first use with the current _Application. TimeOut is set to 10000
            ' on every access, so any other value set elsewhere lasts only until the next access.
            If _Rest Is Nothing Then
                _Rest = New clsREST_Werbeo(_Application)
            End If
            _Rest.TimeOut = 10000
            Return _Rest
        End Get
    End Property

    ''' <summary>
    ''' Holds the chosen origin's GUID, while txtHerkunft shows only its name. An empty GUID, as
    ''' judged by GUID_Empty, means no selection and is saved as "".
    ''' </summary>
    Private _GUID_Herkunft As String = ""
    Private ReadOnly Property GUID_Herkunft As String
        Get
            Return _GUID_Herkunft
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 for a non-numeric value, such as an empty dropdown. 0 is also the key of the "-
    ''' keine Auswahl -" entry, so callers treat 0 as "no portal".
    ''' </summary>
    Private ReadOnly Property ID_Portal As Integer
        Get
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtPortal.Value) Then
                Return 0
            Else
                Return CInt(txtPortal.Value)
            End If
        End Get
    End Property
    Private ReadOnly Property ID_Survey As Integer
        Get
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtSurvey.Value) Then
                Return 0
            Else
                Return CInt(txtSurvey.Value)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the text is not a date, for example "" after ClearData, so the save
    ''' stores no start date. The text is written as dd.MM.yyyy and read back with CDate, which
    ''' follows the current culture.
    ''' </summary>
    Private ReadOnly Property StartDatum As Date?
        Get
            If Not IsDate(txtDatumStart.Value) Then
                Return Nothing
            Else
                Return CDate(txtDatumStart.Value)
            End If
        End Get
    End Property
    Private ReadOnly Property EndDatum As Date?
        Get
            If Not IsDate(txtDatumEnde.Value) Then
                Return Nothing
            Else
                Return CDate(txtDatumEnde.Value)
            End If
        End Get
    End Property
    Public Sub ClearData()
        _ConnectionString = ""
        ' A new dictionary: the old one may be the loaded item's own mapping, which must stay.
        _Mapping = New Dictionary(Of Integer, clsMBCSServiceItem.udtWerbeoTaxonMapping)
        _GUID_Herkunft = ""

        chkDoWork.Checked = False
        chkChangedBeobachtungen.Checked = False
        chkOnlyArten.Checked = False
        chkOnlyCoords.Checked = False
        chkOnlyProtectedArten.Checked = False
        chkWriteDataToUserFields.Checked = False

        txtUsername.Value = ""
        txtPassword.Value = ""
        txtHerkunft.Value = "- keine Auswahl -"

        txtDatumStart.Value = ""
        txtDatumEnde.Value = ""

        ' The user name is now blank, so both refresh calls exit before any REST call and leave
        ' only the "- keine Auswahl -" entries.
        RefreshPortals(0)
        RefreshSurveys(0)
    End Sub
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        ' Must be set before the refresh calls below, because Rest builds its client from
        ' _Application.
        _Application = oLoadedItem.Application
        _ConnectionString = oLoadedItem.ConnectionString
        _Mapping = oLoadedItem.Werbeo_Import_Mapping
        chkDoWork.Checked = oLoadedItem.DoWork_Werbeo_Import
        chkChangedBeobachtungen.Checked = oLoadedItem.Werbeo_Import_ChangedBeobachtungen
        chkOnlyArten.Checked = oLoadedItem.Werbeo_Import_OnlyArten
        chkOnlyCoords.Checked = oLoadedItem.Werbeo_Import_OnlyWithCoords
        chkOnlyProtectedArten.Checked = oLoadedItem.Werbeo_Import_OnlyProtectedArten
        chkWriteDataToUserFields.Checked = oLoadedItem.Werbeo_Import_WriteDataToUserFields

        txtUsername.Value = oLoadedItem.Werbeo_Import_Username
        txtPassword.Value = oLoadedItem.Werbeo_Import_Password

        _GUID_Herkunft = oLoadedItem.Werbeo_Import_GUID_Herkunft
        ' A stored name with an empty GUID is shown as no selection.
        If clsGlobalFunctions.GUID_Empty(_GUID_Herkunft) Then
            txtHerkunft.Value = "- keine Auswahl -"
        Else
            txtHerkunft.Value = oLoadedItem.Werbeo_Import_Herkunft
        End If
        ' The dd.MM.yyyy format matches what the date pickers write and what StartDatum and
        ' EndDatum parse back.
        txtDatumStart.Value = If(oLoadedItem.Werbeo_Import_DatumStart.HasValue, oLoadedItem.Werbeo_Import_DatumStart.Value.ToString("dd.MM.yyyy"), "")
        txtDatumEnde.Value = If(oLoadedItem.Werbeo_Import_DatumEnde.HasValue, oLoadedItem.Werbeo_Import_DatumEnde.Value.ToString("dd.MM.yyyy"), "")

        ' Portals must be filled before surveys, because RefreshSurveys reads ID_Portal from
        ' txtPortal. Login or network errors are swallowed so an item always loads. In that case
        ' the stored portal and survey stay chosen, so a save keeps them.
        Try
            RefreshPortals(oLoadedItem.Werbeo_Import_ID_Portal)
            RefreshSurveys(oLoadedItem.Werbeo_Import_ID_Survey)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The list is reset to the single "- keine Auswahl -" entry (0) first, so every early exit
    ''' but an unreachable portal leaves survey 0 selected. The login is checked again against the
    ''' portal on every call.
    ''' </summary>
    Private Sub RefreshSurveys(ID_Survey_Selected As Integer)
        Dim SessionToken As String
        ' A SortedList, so the loop below adds surveys in key order.
        Dim lstSurveys As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim exists As Boolean = False
        txtSurvey.Clear()
        txtSurvey.AddItem(0, "- keine Auswahl -")
        txtSurvey.Value = 0

        If ID_Portal = 0 Then Exit Sub
        If txtUsername.Value.Trim = "" Then Exit Sub
        If txtPassword.Value.Trim = "" Then Exit Sub

        Try
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            ' An empty session token means the login was rejected, so only entry 0 remains.
            If SessionToken = "" Then Exit Sub
            ' Reading txtPortal.Value directly is safe to convert here, because ID_Portal has
            ' already been checked as numeric and non-zero.
            lstSurveys = Rest.GetSurveys(CInt(txtPortal.Value))
        Catch ex As Exception
            ' The portal can't be reached: the survey chosen so far stays, so a save keeps it.
            txtSurvey.Value = ID_Survey_Selected
            Exit Sub
        End Try

        If lstSurveys.Count = 0 Then Exit Sub

        For Each oSurvey In lstSurveys
            ' Surveys flagged IsMultiBaseCSSurvey are never offered. If the stored survey is one
            ' of them, exists stays False and the selection falls back to 0.
            If oSurvey.Value.IsMultiBaseCSSurvey Then Continue For
            txtSurvey.AddItem(oSurvey.Value.id, oSurvey.Value.name)
            If oSurvey.Value.id = ID_Survey_Selected Then exists = True
        Next
        ' Example: with stored survey 17, a list holding 12 and 17 selects 17, but a list holding
        ' only 12 selects 0, and a save would then store 0.
        If exists Then
            txtSurvey.Value = ID_Survey_Selected
        Else
            txtSurvey.Value = 0
        End If
    End Sub
    Private Sub RefreshPortals(ID_Portal_Selected As Integer)
        Dim SessionToken As String
        ' Keys are display names and values are portal IDs (see AddItem below), so the dropdown is
        ' sorted by name.
        Dim lstPortals As New SortedList(Of String, Integer)
        Dim exists As Boolean = False
        txtPortal.Clear()
        txtPortal.AddItem(0, "- keine Auswahl -")
        ' The survey list depends on the portal, so it is emptied here. Callers that want surveys
        ' call RefreshSurveys afterwards.
        txtSurvey.Clear()
        txtSurvey.AddItem(0, "- keine Auswahl -")
        txtSurvey.Value = 0

        If txtUsername.Value.Trim = "" Then Exit Sub
        If txtPassword.Value.Trim = "" Then Exit Sub

        Try
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            If SessionToken = "" Then Exit Sub
            lstPortals = Rest.GetPortals()
        Catch ex As Exception
            ' The portal can't be reached: the portal chosen so far stays, so a save keeps it.
            txtPortal.Value = ID_Portal_Selected
            Exit Sub
        End Try

        If lstPortals.Count = 0 Then Exit Sub

        For Each oPortal In lstPortals
            txtPortal.AddItem(oPortal.Value, oPortal.Key)
            ' Same rule as in RefreshSurveys: a stored portal that is no longer returned falls
            ' back to 0.
            If oPortal.Value = ID_Portal_Selected Then exists = True
        Next
        If exists Then
            txtPortal.Value = ID_Portal_Selected
        Else
            txtPortal.Value = 0
        End If
    End Sub
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        oLoadedItem.DoWork_Werbeo_Import = chkDoWork.Checked
        oLoadedItem.Werbeo_Import_ChangedBeobachtungen = chkChangedBeobachtungen.Checked
        oLoadedItem.Werbeo_Import_OnlyArten = chkOnlyArten.Checked
        oLoadedItem.Werbeo_Import_OnlyWithCoords = chkOnlyCoords.Checked
        oLoadedItem.Werbeo_Import_OnlyProtectedArten = chkOnlyProtectedArten.Checked
        oLoadedItem.Werbeo_Import_WriteDataToUserFields = chkWriteDataToUserFields.Checked

        ' Credentials are stored untrimmed, while every login call trims them.
        oLoadedItem.Werbeo_Import_Username = txtUsername.Value
        oLoadedItem.Werbeo_Import_Password = txtPassword.Value
        ' These go through ID_Portal and ID_Survey, so a non-numeric selection is saved as 0.
        oLoadedItem.Werbeo_Import_ID_Portal = ID_Portal
        oLoadedItem.Werbeo_Import_ID_Survey = ID_Survey

        ' The origin name is saved only together with a valid GUID, so name and GUID cannot get
        ' out of step.
        If clsGlobalFunctions.GUID_Empty(_GUID_Herkunft) Then
            oLoadedItem.Werbeo_Import_GUID_Herkunft = ""
            oLoadedItem.Werbeo_Import_Herkunft = ""
        Else
            oLoadedItem.Werbeo_Import_GUID_Herkunft = _GUID_Herkunft
            oLoadedItem.Werbeo_Import_Herkunft = txtHerkunft.Value
        End If

        oLoadedItem.Werbeo_Import_DatumStart = StartDatum
        oLoadedItem.Werbeo_Import_DatumEnde = EndDatum

        oLoadedItem.Werbeo_Import_Mapping = _Mapping
    End Sub
    Private Sub CheckMapping()
        Dim frmMapping As frmMappingArtenWerbeoDevEx = Nothing

        ' Both a portal and a survey are required, although the form receives only the portal ID.
        If ID_Portal = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Portal für den Import aus.", "Portalauswahl Werbeo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If ID_Survey = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Projekt für den Import aus.", "Projektauswahl Werbeo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        frmMapping = New frmMappingArtenWerbeoDevEx
        With frmMapping
            .Application = _Application
            .ConnectionString = _ConnectionString
            .Mapping = _Mapping
            .ID_Portal = ID_Portal
            .IsForExport = False
            .Filter = ""
            .Username = txtUsername.Value.Trim
            .Password = txtPassword.Value.Trim
            .Text = My.Application.Info.Title
            ' The form loads its list with the values set above, so all properties must be
            ' assigned before this call.
            .RefreshList()
        End With
        frmMapping.ShowDialog(Me)
        ' Forms shown with ShowDialog are not disposed when they close, so this is done
        ' explicitly.
        frmMapping.Dispose()

        RaiseEvent MappingChanged()
    End Sub
    Private Sub txtDatumStart_ButtonClick(Sender As Object) Handles txtDatumStart.ButtonClick
        Dim frmDP As New NORNERIO.Standard.Components.Forms.frmDatePicker
        Dim P As Point = PanelWerbeo.PointToScreen(txtDatumStart.Location)
        ' Places the picker below the input area: shifted right by the label width, and down by
        ' the box height plus 21.
        P.Offset(txtDatumStart.LabelWidth, txtDatumStart.Height + 21)
        With frmDP
            .Location = P
            ' Opens at the date already entered when it parses, otherwise at the picker's own
            ' default.
            If IsDate(txtDatumStart.Value) Then .Datum = CDate(txtDatumStart.Value)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                txtDatumStart.Value = frmDP.Datum.ToString("dd.MM.yyyy")
            End If
        End With
    End Sub
    Private Sub txtDatumEnde_ButtonClick(Sender As Object) Handles txtDatumEnde.ButtonClick
        Dim frmDP As New NORNERIO.Standard.Components.Forms.frmDatePicker
        Dim P As Point = PanelWerbeo.PointToScreen(txtDatumEnde.Location)
        P.Offset(txtDatumEnde.LabelWidth, txtDatumEnde.Height + 21)
        With frmDP
            .Location = P
            If IsDate(txtDatumEnde.Value) Then .Datum = CDate(txtDatumEnde.Value)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                txtDatumEnde.Value = frmDP.Datum.ToString("dd.MM.yyyy")
            End If
        End With
    End Sub
    Private Sub cmdCheckMapping_Click(sender As Object, e As EventArgs) Handles cmdCheckMapping.Click
        CheckMapping()
    End Sub

    Private Sub txtHerkunft_ButtonClick() Handles txtHerkunft.ButtonClick
        Dim frmLS As frmListSearch
        Dim conNorm As Object = Nothing

        ' The origin list comes from the item's database, so a loaded connection string is
        ' required.
        If _ConnectionString.Trim = "" Then
            MessageBox.Show("Es wurde keine Datenbankverbindung festgelegt.", "Werbeo-Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        conNorm = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim)
        If conNorm Is Nothing Then
            MessageBox.Show("Es konnte keine Datenbankverbindung zur ausgewählten MultiBaseCS Datenbank hergestellt werden.", "Werbeo-Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Only rows not flagged as deleted are offered. The form allows a single selection, keyed
        ' by GUID_Herkunft with the GUID column hidden.
        Dim Datatable = _Application.NetObjects.Access.GetDataSet(conNorm, "SELECT GUID_Herkunft AS GUID_Herkunft, Herkunft AS Herkunft FROM tblHerkunft WHERE Flag_Deleted = 0").Tables(0)
        frmLS = New frmListSearch
        With frmLS
            .SortedColumn = "Herkunft"
            .Datatable = Datatable
            .IndexColumn = "GUID_Herkunft"
            .HeaderTitle = "Herkunft hinzufügen"
            .Text = My.Application.Info.Title
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Herkunft")
            .MultiSelect = False
        End With
        If frmLS.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' SelectedValue comes from IndexColumn, so this is the GUID. The name is then looked
            ' up again in tblHerkunft by that GUID.
            _GUID_Herkunft = frmLS.SelectedValue.ToString
            txtHerkunft.Value = clsGlobalFunctions.NZ(_Application.NetObjects.Access.DLookup(conNorm, "Herkunft", "tblHerkunft", "GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(_GUID_Herkunft, conNorm)), "")
        End If
        Datatable.Dispose()
        Datatable = Nothing

        ' Reached after both OK and cancel. On cancel, the GUID and the name stay as they were.
        _Application.NetObjects.Access.CloseConnection(conNorm)
        conNorm = Nothing
    End Sub
    Private Sub cmdCheckData_Click(sender As Object, e As EventArgs) Handles cmdCheckData.Click
        Dim SessionToken As String = ""
        Dim ID_Portal_Selected As Integer = 0
        Dim ID_Survey_Selected As Integer = 0
        If txtUsername.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail Adresse für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        If txtPassword.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        ' The wait cursor is set and DoEvents is called so the cursor change paints before the
        ' blocking login call. Every exit path below restores the cursor.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Try
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            If SessionToken = "" Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message)
            Exit Sub
        End Try
        ' Read before refreshing, because RefreshPortals empties both dropdowns and ID_Portal and
        ' ID_Survey would then return 0.
        ID_Portal_Selected = ID_Portal
        ID_Survey_Selected = ID_Survey
        ' Layout is suspended while both lists are refilled. The refresh methods log in again on
        ' their own.
        Me.SuspendLayout()
        RefreshPortals(ID_Portal_Selected)
        RefreshSurveys(ID_Survey_Selected)
        Me.ResumeLayout(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        ' Shown once the login check succeeds, even if the refresh then found no portals or
        ' surveys.
        MessageBox.Show("Die Anmeldung am Portal WerBeo war erfolgreich.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub txtPortal_ValueChanged(Sender As Object) Handles txtPortal.ValueChanged
        ' Without a portal the survey list is reset locally, with no network call. Otherwise
        ' surveys are reloaded, keeping the current survey if it exists in the new portal.
        If ID_Portal = 0 Then
            txtSurvey.Clear()
            txtSurvey.AddItem(0, "- keine Auswahl -")
            txtSurvey.Value = 0
        Else
            RefreshSurveys(ID_Survey)
        End If
    End Sub
    Private Sub cmdResetImport_Click(sender As Object, e As EventArgs) Handles cmdResetImport.Click
        Dim Functions As clsFunctions
        Dim con As Object = Nothing

        ' The reset is bound to a portal, a survey and a user, so all three must be known.
        If ID_Portal = 0 Then
            MsgBox("Bitte wählen Sie ein Portal für den Import aus.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        If ID_Survey = 0 Then
            MsgBox("Bitte wählen Sie ein Projekt für den Import aus.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        If _ConnectionString.Trim = "" Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        con = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim)
        If con Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        Functions = New clsFunctions
        ' Sets the last work date for this portal, survey and trimmed user name to 1 January 1900.
        ' No confirmation is asked, and the connection is closed right after.
        Functions.SetWerbeoLastWorkDate(con, Nothing, False, ID_Portal, ID_Survey, txtUsername.Value.Trim, New DateTime(1900, 1, 1))
        _Application.NetObjects.Access.CloseConnection(con)
    End Sub
End Class
