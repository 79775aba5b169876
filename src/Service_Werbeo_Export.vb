' Edits the WerBeo export settings of one service item in a Windows Forms control.
' LoadSelectedItemData copies the item's values into the controls, SaveSelectedItemData writes
' them back, and ClearData resets them. The portal and project drop-downs are filled from the REST
' client after a login check with the typed credentials, and the value 0 is the placeholder entry
' meaning nothing chosen. Portals must be refreshed before projects, because a portal refresh
' empties the project list. Further buttons open the species mapping dialog and reset the stored
' last work date in the database.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class Service_Werbeo_Export

    ''' <summary>
    ''' Raised after the mapping dialog closes, whether or not the mapping was edited.
    ''' </summary>
    Public Event MappingChanged()

    Private _Application As clsApplication
    Private _Rest As clsREST_Werbeo = Nothing
    Private _Mapping As New Dictionary(Of Integer, clsMBCSServiceItem.udtWerbeoTaxonMapping)
    Private _ConnectionString As String = ""

    ''' <summary>
    ''' Created on first use with whatever _Application holds at that moment, so
    ''' LoadSelectedItemData has to run before any login or list fetch.
    ''' </summary>
    Private ReadOnly Property Rest As clsREST_Werbeo
        Get
            If _Rest Is Nothing Then _Rest = New clsREST_Werbeo(_Application)
            Return _Rest
        End Get
    End Property

    ''' <summary>
    ''' A non-numeric value counts as 0, the same as the placeholder entry, so callers only need to
    ''' test for 0.
    ''' </summary>
    Private ReadOnly Property ID_Portal() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtPortal.Value) = False Then Return 0
            Return txtPortal.Value
        End Get
    End Property

    Private ReadOnly Property ID_Survey() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtSurvey.Value) = False Then Return 0
            Return txtSurvey.Value
        End Get
    End Property


#Region "Public"

    Public Sub ClearData()
        _ConnectionString = ""
        ' A new dictionary: the old one may be the loaded item's own mapping, which must stay.
        _Mapping = New Dictionary(Of Integer, clsMBCSServiceItem.udtWerbeoTaxonMapping)

        chkDoWork.Checked = False
        chkUseNoRealObservers.Checked = True
        chkFailOnError.Checked = True
        ' Credentials are cleared before the refreshes, so both return right after adding the
        ' placeholder and no REST call is made.
        txtUsername.Value = ""
        txtPassword.Value = ""
        txtFilter.Value = ""
        RefreshPortals(0)
        RefreshSurveys(0)
    End Sub

    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        _Application = oLoadedItem.Application
        _ConnectionString = oLoadedItem.ConnectionString
        _Mapping = oLoadedItem.Werbeo_Export_Mapping

        chkDoWork.Checked = oLoadedItem.DoWork_Werbeo_Export
        chkUseNoRealObservers.Checked = oLoadedItem.Werbeo_Export_UseNoRealObservers
        txtFilter.Value = oLoadedItem.Werbeo_Export_Filter
        chkFailOnError.Checked = oLoadedItem.Werbeo_Export_FailOnError

        ' Credentials go into the text boxes before the refresh calls, since both read the login
        ' data from there and not from the item.
        txtUsername.Value = oLoadedItem.Werbeo_Export_Username
        txtPassword.Value = oLoadedItem.Werbeo_Export_Password

        Try
            ' The portal is restored before the project for the same reason; if either call
            ' throws, the error is swallowed and the stored portal and project stay chosen.
            RefreshPortals(oLoadedItem.Werbeo_Export_ID_Portal)
            RefreshSurveys(oLoadedItem.Werbeo_Export_ID_Survey)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the project list for the selected portal and keeps only entries flagged
    ''' IsMultiBaseCSSurvey. The wanted id is selected only if it appears in that filtered list. For
    ''' example, asking for 17 when the portal returns only projects 4 and 9 leaves the placeholder
    ''' 0 chosen.
    ''' </summary>
    Private Sub RefreshSurveys(ByVal ID_Survey_Selected As Integer)

        Dim SessionToken As String
        Dim SurveyList As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim selectionFound As Boolean = False

        txtSurvey.Clear()
        txtSurvey.AddItem(0, "- keine Auswahl -")
        txtSurvey.Value = 0

        ' Without a portal or credentials the list stays at the placeholder with value 0.
        If ID_Portal = 0 Then Exit Sub
        If txtUsername.Value.Trim = "" Then Exit Sub
        If txtPassword.Value.Trim = "" Then Exit Sub

        Try
            ' Before every list fetch the login is checked again; an empty answer leaves only the
            ' placeholder entry. If the portal can't be reached, the project chosen so far stays.
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            If SessionToken = "" Then
                Exit Sub
            End If
            ' The raw txtPortal.Value can be passed here, as the ID_Portal check above has already
            ' ruled out a non-numeric or zero value.
            SurveyList = Rest.GetSurveys(txtPortal.Value)
        Catch ex As Exception
            txtSurvey.Value = ID_Survey_Selected
            Exit Sub
        End Try

        If SurveyList.Count = 0 Then Exit Sub

        For Each oItem In SurveyList
            If Not oItem.Value.IsMultiBaseCSSurvey Then Continue For
            txtSurvey.AddItem(oItem.Value.id, oItem.Value.name)
            If oItem.Value.id = ID_Survey_Selected Then selectionFound = True
        Next

        If selectionFound = True Then
            txtSurvey.Value = ID_Survey_Selected
        Else
            txtSurvey.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the portal list and also empties the project list, so callers restore the project
    ''' afterwards with RefreshSurveys. The SortedList is keyed by portal name, so entries are added
    ''' alphabetically by name, each with its id as value.
    ''' </summary>
    Private Sub RefreshPortals(ByVal ID_Portal_Selected As Integer)

        Dim SessionToken As String
        Dim PortalList As New SortedList(Of String, Integer)
        Dim selectionFound As Boolean = False

        txtPortal.Clear()
        txtPortal.AddItem(0, "- keine Auswahl -")

        txtSurvey.Clear()
        txtSurvey.AddItem(0, "- keine Auswahl -")
        txtSurvey.Value = 0

        If txtUsername.Value.Trim = "" Then Exit Sub
        If txtPassword.Value.Trim = "" Then Exit Sub

        Try
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            If SessionToken = "" Then
                Exit Sub
            End If
            PortalList = Rest.GetPortals()
        Catch ex As Exception
            ' The portal can't be reached: the portal chosen so far stays, so a save keeps it.
            txtPortal.Value = ID_Portal_Selected
            Exit Sub
        End Try

        ' On this path and on the early exits above, the portal value is not set here and only the
        ' placeholder entry exists.
        If PortalList.Count = 0 Then Exit Sub


        For Each oItem In PortalList
            txtPortal.AddItem(oItem.Value, oItem.Key)
            If oItem.Value = ID_Portal_Selected Then selectionFound = True
        Next

        If selectionFound = True Then
            txtPortal.Value = ID_Portal_Selected
        Else
            txtPortal.Value = 0
        End If

    End Sub


    ''' <summary>
    ''' Username and password are stored as typed, while the REST calls use them trimmed, and the
    ''' filter is stored trimmed. Portal and project go through ID_Portal and ID_Survey, so a
    ''' non-numeric selection is saved as 0.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        oLoadedItem.DoWork_Werbeo_Export = chkDoWork.Checked
        oLoadedItem.Werbeo_Export_UseNoRealObservers = chkUseNoRealObservers.Checked
        oLoadedItem.Werbeo_Export_FailOnError = chkFailOnError.Checked
        oLoadedItem.Werbeo_Export_Filter = txtFilter.Value.Trim

        oLoadedItem.Werbeo_Export_Username = txtUsername.Value
        oLoadedItem.Werbeo_Export_Password = txtPassword.Value

        oLoadedItem.Werbeo_Export_ID_Portal = ID_Portal
        oLoadedItem.Werbeo_Export_ID_Survey = ID_Survey

        oLoadedItem.Werbeo_Export_Mapping = _Mapping

    End Sub

#End Region

#Region "Private"


    ''' <summary>
    ''' Requires both a portal and a project, although only the portal id is handed to the dialog.
    ''' The dialog receives _Mapping, the field that SaveSelectedItemData later stores on the item.
    ''' </summary>
    Private Sub CheckMapping()

        If ID_Portal = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Portal für den Export aus.", "Portalauswahl Werbeo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If ID_Survey = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Projekt für den Export aus.", "Portalauswahl Werbeo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        Dim dlg As New frmMappingArtenWerbeoDevEx
        With dlg
            .Application = _Application
            .ConnectionString = _ConnectionString
            .Mapping = _Mapping
            .ID_Portal = ID_Portal
            .Filter = txtFilter.Value.Trim
            .IsForExport = True
            .Username = txtUsername.Value.Trim
            .Password = txtPassword.Value.Trim
            .Text = "Artenmapping MultiBaseCS <-> Werbeo"
            ' The list is loaded before ShowDialog so the dialog opens already filled.
            .RefreshList()
        End With

        dlg.ShowDialog(Me)
        dlg.Dispose()

        ' The dialog result is not checked, so listeners can't tell from this event whether
        ' anything changed.
        RaiseEvent MappingChanged()

    End Sub


    Private Sub cmdCheckMapping_Click(sender As Object, e As EventArgs) Handles cmdCheckMapping.Click
        CheckMapping()
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Checks the typed credentials once here to report the outcome, then rebuilds both lists, and
    ''' each rebuild logs in again.
    ''' </summary>
    Private Sub cmdCheckData_Click(sender As Object, e As EventArgs) Handles cmdCheckData.Click
        Dim SessionToken As String = ""
        ' These locals hide the properties of the same name, so the current values are read
        ' through Me further down.
        Dim ID_Portal As Integer = 0
        Dim ID_Survey As Integer = 0

        If txtUsername.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        If txtPassword.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' The wait cursor is switched off again before every message box. DoEvents lets the cursor
        ' change paint before the blocking REST call or dialog.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            SessionToken = Rest.CheckLoginData(txtUsername.Value.Trim, txtPassword.Value.Trim)
            If SessionToken = "" Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Application.DoEvents()

                MessageBox.Show("Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", "Prüfung Zugangsdaten", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                UseWaitCursor = False
                Cursor = Cursors.Default
                Exit Sub
            End If
        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()

            MsgBox("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message)
            Exit Sub
        End Try

        ' Both ids are captured before RefreshPortals, which resets the project list to 0. Reading
        ' the project afterwards would give the placeholder and lose the current choice.
        ID_Portal = Me.ID_Portal
        ID_Survey = Me.ID_Survey

        ' Layout is suspended while both lists are rebuilt, then resumed with a pending layout
        ' pass performed.
        Me.SuspendLayout()

        RefreshPortals(ID_Portal)
        RefreshSurveys(ID_Survey)

        Me.ResumeLayout(True)

        UseWaitCursor = False
        Cursor = Cursors.Default
        Application.DoEvents()

        MessageBox.Show("Die Anmeldung am Portal WerBeo war erfolgreich.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' When a real portal is chosen, the project list is rebuilt for it, and the current project
    ''' stays chosen only if that portal offers it. Choosing the placeholder clears the list without
    ''' any REST call.
    ''' </summary>
    Private Sub txtPortal_ValueChanged(Sender As Object) Handles txtPortal.ValueChanged

        If ID_Portal = 0 Then
            txtSurvey.Clear()
            txtSurvey.AddItem(0, "- keine Auswahl -")
            txtSurvey.Value = 0

        Else
            RefreshSurveys(ID_Survey)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Stores the fixed date given in code as the last work date for the selected portal, project
    ''' and trimmed username. It needs both ids and a connection string, and stops with a message if
    ''' the connection can't be opened.
    ''' </summary>
    Private Sub cmdResetExport_Click(sender As Object, e As EventArgs) Handles cmdResetExport.Click

        Dim oConnection As Object = Nothing

        If ID_Portal = 0 Then
            MsgBox("Bitte wählen Sie ein Portal für den Export aus.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        If ID_Survey = 0 Then
            MsgBox("Bitte wählen Sie ein Projekt für den Export aus.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        If _ConnectionString.Trim = "" Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        oConnection = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)

        If oConnection Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        Dim oFunctions As New clsFunctions
        oFunctions.SetWerbeoLastWorkDate(oConnection, Nothing, True, ID_Portal, ID_Survey, txtUsername.Value.Trim, New Date(1900, 1, 1))
        _Application.NetObjects.Access.CloseConnection(oConnection)

    End Sub
End Class
