' Lets the user edit the cloud-sync settings of a service item. LoadSelectedItemData copies an
' item into the controls and SaveSelectedItemData writes them back. Between those two calls the
' plaintext password lives in the Tag of the username box: it is decrypted on load and encrypted
' on save. CheckLoginData asks the host for proxy settings through CloudCheck, contacts the cloud
' service and lets the user pick a cloud when the username has no "#" suffix. Warnings go to the
' host through DoShowTaskDialog, and the _IsShowInfo flags limit each warning to once per loaded
' item.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

Public Class Service_Cloud

#Region "Properties"

    ''' <summary>
    ''' Application object taken from the loaded item. CheckLoginData and both reset handlers
    ''' dereference it, so they depend on LoadSelectedItemData having run first; ClearData sets it
    ''' back to Nothing.
    ''' </summary>
    Private _Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Connection string used by the two reset handlers. ClearData does not reset it, so it keeps
    ''' the value of the last loaded item.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' True while code fills the controls, so the sync-all CheckedChanged handlers skip their
    ''' warning for programmatic changes.
    ''' </summary>
    Private _LoadData As Boolean = False
    ''' <summary>
    ''' Set once the sync-all warning has been raised. Load and clear reset it, so the warning can
    ''' appear again for the next item.
    ''' </summary>
    Private _IsShowInfoSyncAll As Boolean = False
    ''' <summary>
    ''' Set once the download-only warning has been raised; reset together with the other info flags
    ''' on load and clear.
    ''' </summary>
    Private _IsShowInfoDownload As Boolean = False
    ''' <summary>
    ''' Set once the upload-only warning has been raised; reset together with the other info flags
    ''' on load and clear.
    ''' </summary>
    Private _IsShowInfoUpload As Boolean = False

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised before the cloud is contacted. Both arguments are ByRef, so the host's handler can
    ''' supply the proxy and decide whether the web connection is tested; CheckLoginData reads both
    ''' back after the event returns.
    ''' </summary>
    Public Event CloudCheck(ByRef oProxy As NORNERIO.Standard.BaseClasses.clsProxyProperties, ByRef IsCheckWebConnection As Boolean)
    ''' <summary>
    ''' Every warning and login error in this control is routed to the host through this event
    ''' instead of being displayed here.
    ''' </summary>
    Public Event DoShowTaskDialog(ByVal WindowTitle As String, ByVal MainInstruction As String, ByVal Icon As Microsoft.Samples.TaskDialogIcon, ByVal Content As String)

#End Region

#Region "Methoden"

    ''' <summary>
    ''' The combo keys are the numbers that SaveSelectedItemData casts to eCloudModus: 1 is
    ''' synchronisation, 2 upload only and 3 download only. They are listed in the order 1, 3, 2,
    ''' and 1 is the default.
    ''' </summary>
    Public Sub InitControl()
        With Me.cboCloudModus
            .Clear()
            .AddItem(1, "Synchronisation")
            .AddItem(3, "Nur Download")
            .AddItem(2, "Nur Upload")
            .Value = 1
        End With

        ' Configures the browse dialog of the path box for pictures and documents: all files, with
        ' a new-folder button.
        Me.txtPicturePath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPicturePath.FileDialog_FilterIndex = 1
        Me.txtPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie den Pfad für die Bilder und Dokumente aus."
        Me.txtPicturePath.FileDialog_ShowNewFolderButton = True
    End Sub

    ''' <summary>
    ''' Resets the controls to their defaults. _LoadData is True while the checkboxes change, and
    ''' the info flags are cleared at the end, so later edits can warn again.
    ''' </summary>
    Public Sub ClearData()
        _LoadData = True

        Me.chkDoWork_Cloud.Checked = False

        Me.txtCloudUsername.Text = ""
        Me.txtCloudUsername.Tag = ""
        Me.chkSyncAllMasterData.Checked = False
        Me.chkSyncAllDaten.Checked = False
        Me.chkSyncAllAufnahmen.Checked = False
        Me.chkSyncAllGeometrie.Checked = False
        Me.chkSyncAllMonitoring.Checked = False
        Me.txtPicturePath.Value = ""

        ' Mode 1 raises no warning in cboCloudModus_ValueChanged, so this reset stays silent.
        Me.cboCloudModus.Value = 1

        _Application = Nothing
        _LoadData = False
        _IsShowInfoSyncAll = False
        _IsShowInfoDownload = False
        _IsShowInfoUpload = False
    End Sub

    ''' <summary>
    ''' Copies one service item into the controls and keeps its application and connection string
    ''' for the login check and the reset buttons.
    ''' </summary>
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItem)
        _Application = oLoadedItem.Application
        _ConnectionString = oLoadedItem.ConnectionString
        _LoadData = True

        Me.chkDoWork_Cloud.Checked = oLoadedItem.DoWork_Cloud
        Me.txtPicturePath.Value = oLoadedItem.PicturePath
        Me.chkSyncAllMasterData.Checked = oLoadedItem.Cloud_SyncAllMasterData
        Me.chkSyncAllDaten.Checked = oLoadedItem.Cloud_SyncAllDaten
        Me.chkSyncAllAufnahmen.Checked = oLoadedItem.Cloud_SyncAllAufnahmen
        Me.chkSyncAllGeometrie.Checked = oLoadedItem.Cloud_SyncAllGeometrie
        Me.chkSyncAllMonitoring.Checked = oLoadedItem.Cloud_SyncAllMonitoring

        ' The combo's ValueChanged handler does not look at _LoadData, so loading mode 2 or 3
        ' raises that mode's warning here if its flag is still False.
        Me.cboCloudModus.Value = CType(oLoadedItem.Cloud_Modus, Integer)
        Me.txtCloudUsername.Value = oLoadedItem.Cloud_UserName
        ' Tag is cleared first so an item without a stored password leaves an empty string.
        ' CheckLoginData reports an empty Tag as a missing password.
        Me.txtCloudUsername.Tag = ""
        If oLoadedItem.Cloud_Password.Trim <> "" Then
            Me.txtCloudUsername.Tag = NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(oLoadedItem.Cloud_Password)
        End If

        ' The info flags are reset only after every control has been filled, so the warnings can
        ' show once for user edits on this item.
        _LoadData = False
        _IsShowInfoSyncAll = False
        _IsShowInfoDownload = False
        _IsShowInfoUpload = False
    End Sub

    ''' <summary>
    ''' Writes the controls back into the item; the caller decides when to call it and what happens
    ''' to the item afterwards.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As NORNERIO.MultiBaseCS.BaseClasses.clsMBCSServiceItem)
        oLoadedItem.DoWork_Cloud = Me.chkDoWork_Cloud.Checked
        oLoadedItem.Cloud_UserName = Me.txtCloudUsername.Value
        ' The Tag text is encrypted on every save, including when it is empty.
        oLoadedItem.Cloud_Password = NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt(Me.txtCloudUsername.Tag.ToString)
        oLoadedItem.Cloud_SyncAllMasterData = Me.chkSyncAllMasterData.Checked
        oLoadedItem.Cloud_SyncAllAufnahmen = Me.chkSyncAllAufnahmen.Checked
        oLoadedItem.Cloud_SyncAllGeometrie = Me.chkSyncAllGeometrie.Checked
        oLoadedItem.Cloud_SyncAllDaten = Me.chkSyncAllDaten.Checked
        oLoadedItem.Cloud_SyncAllMonitoring = Me.chkSyncAllMonitoring.Checked

        ' Falls back to mode 1 when the combo value is not a number, for example when nothing is
        ' selected.
        oLoadedItem.Cloud_Modus = CType(1, NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync.eCloudModus)
        If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Me.cboCloudModus.Value) Then
            oLoadedItem.Cloud_Modus = CType(Me.cboCloudModus.Value, NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync.eCloudModus)
        End If

        ' The path is stored trimmed, so leading or trailing blanks typed by the user are dropped.
        oLoadedItem.PicturePath = Me.txtPicturePath.Value.Trim
    End Sub

    ''' <summary>
    ''' Loops until the login check succeeds or the dialog is cancelled. Each accepted attempt is
    ''' copied into the controls before it is checked, so cancelling later keeps the last entered
    ''' values, including a "#" cloud suffix added by CheckLoginData.
    ''' </summary>
    Private Sub cmdCloudEditUserData_Click(sender As Object, e As EventArgs) Handles cmdCloudEditUserData.Click

        Dim frm As NORNERIO.Standard.Components.Forms.DevEx.frmLogin = New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
        With frm
            .Text = "MultiBaseCS Service-Konfiguration"
            .HeaderText = "MultiBaseCS Benutzerkonto"
            ' The password is assigned only once, before the loop; each retry reuses the same
            ' dialog instance.
            .Kennwort = Me.txtCloudUsername.Tag.ToString
        End With

        Do
            ' The username is refreshed on each pass, so a retry shows any cloud suffix added by
            ' the previous check.
            frm.Username = Me.txtCloudUsername.Value.Trim
            If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Me.txtCloudUsername.Value = frm.Username
            Me.txtCloudUsername.Tag = frm.Kennwort

            If CheckLoginData() Then
                Exit Sub
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Returns True only when the service's login check returns a code of 1 or more. Every other
    ''' path shows a message and returns False, which makes the edit loop reopen the login dialog.
    ''' </summary>
    Private Function CheckLoginData() As Boolean
        Dim Proxy As clsProxyProperties = Nothing
        Dim oCloudService As NORNERIO.MultiBaseCS.BaseClasses.clsCloudService
        Dim IsCheckWebConnection As Boolean = False
        Dim ErrCode As Integer

        Dim Ret As Integer
        Dim CanDownload As Boolean = True
        Dim CanUpload As Boolean = True
        Dim Limit As Boolean = False
        Dim Klartext As String = ""

        Dim sErr As String = ""
        Dim sMsg As System.Text.StringBuilder
        Dim newCloudID As Integer

        Dim mandateData As DataSet = Nothing
        Dim fSel As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = Nothing

        Try
            ' These checks run before the wait cursor is set, so their early returns need no
            ' cursor reset.
            If Me.txtCloudUsername.Value.Trim = "" Then
                Windows.Forms.MessageBox.Show("Es wurde kein Benutzername angegeben.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
            If Me.txtCloudUsername.Tag.ToString.Trim = "" Then
                Windows.Forms.MessageBox.Show("Es wurde kein Kennwort angegeben.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If

            ' DoEvents lets the wait cursor repaint before the blocking network calls that follow.
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Proxy starts as Nothing and the connection test as False; the host's handler may
            ' replace both, and the proxy is applied to the application as well as to the service.
            RaiseEvent CloudCheck(Proxy, IsCheckWebConnection)
            _Application.Proxy.SetProxy(Proxy)

            oCloudService = New NORNERIO.MultiBaseCS.BaseClasses.clsCloudService(_Application)
            With oCloudService
                .IsCheckWebConnection = IsCheckWebConnection
                .IsQueryLogin = False
                .IsForSync = True
                .Proxy = Proxy
            End With

            ' The version check runs only when a web connection is reported; without one the code
            ' goes straight on to the login.
            If oCloudService.HasWebConnection Then
                ErrCode = CInt(oCloudService.CheckVersion(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build))
                If Not ErrCode Then
                    ' An outdated client version ends the check with a warning before any login is
                    ' attempted.
                    RaiseEvent DoShowTaskDialog("", "Veraltete MultiBaseCS Version", Microsoft.Samples.TaskDialogIcon.Warning, "Ihre MultiBaseCS Version ist veraltet. Bitte aktualisieren Sie Ihre MultiBaseCS Installation.")
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If
            End If

            ' The service gets the username from the text box and the plaintext password from its
            ' Tag.
            oCloudService.Username = Me.txtCloudUsername.Value
            oCloudService.Password = Me.txtCloudUsername.Tag.ToString

            'Add Mandate key to username if not already present
            If Not oCloudService.Username.Contains("#") Then

                ' GetClouds reports errors through sErr. A result of Nothing is treated as a
                ' failed login, and sErr is appended to the message if it is not empty.
                sErr = ""
                mandateData = oCloudService.GetClouds(sErr)

                'Let the user select which cloud of this account should be used
                If Not mandateData Is Nothing Then
                    ' Single-select list that shows only the Bezeichnung column, sorted by it, and
                    ' returns ID_Cloud as the selected value.
                    fSel = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
                    With fSel
                        .SortedColumn = "Bezeichnung"
                        .Datatable = mandateData.Tables(0)
                        .IndexColumn = "ID_Cloud"
                        .HeaderTitle = "MultiBaseCS Cloud auswählen"
                        .Text = My.Application.Info.Title
                        .ShowIndexColumn = False
                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Bezeichnung")
                        .MultiSelect = False

                    End With
                    If fSel.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' If the user enters "Tester" and picks cloud 125, the name becomes
                        ' "Tester#125". It is written back to the text box, so the next save
                        ' stores it. A cancelled selection or an ID of 0 or less leaves the name
                        ' without "#", and the next check stops the login.
                        newCloudID = CInt(fSel.SelectedValue("ID_Cloud"))
                        If newCloudID > 0 Then
                            'Add correct CloudID to Login name
                            Me.txtCloudUsername.Value = Me.txtCloudUsername.Value & "#" & newCloudID

                            'Use the corrected login name
                            oCloudService.Username = Me.txtCloudUsername.Value
                        End If
                    End If

                Else
                    ' The cursor is restored before the task dialog so the user is not left with a
                    ' wait cursor.
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()

                    'No cloud data could be retrieved. Login has obviously failed.
                    sMsg = New System.Text.StringBuilder
                    sMsg.Append("Die Anmeldung an der MultiBaseCS-Cloud war nicht erfolgreich." & vbCrLf & vbCrLf)
                    If sErr.Trim <> "" Then
                        sMsg.Append(sErr)
                    End If
                    RaiseEvent DoShowTaskDialog(My.Application.Info.Title, "Anmeldung nicht erfolgreich", Microsoft.Samples.TaskDialogIcon.Warning, sMsg.ToString)

                    Return False
                End If
            End If

            'Without the mandate key in the username we cannot proceed any further
            If Not oCloudService.Username.Contains("#") Then
                ' Reached when the user cancelled the cloud selection or the selected ID was not
                ' positive.
                System.Windows.Forms.MessageBox.Show("Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Tester#125).", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Return False
            End If


            sErr = ""
            ' The account rights, storage limit and cloud name are read right after the check and
            ' shown only on success. Any return value below 1 counts as a failure and is shown as
            ' the error code.
            Ret = oCloudService.CheckLoginData(sErr)
            CanDownload = oCloudService.CanDownloadData
            CanUpload = oCloudService.CanUploadData
            Limit = oCloudService.CloudLimitReached
            Klartext = oCloudService.GetCloudName
            ' The cursor is reset before either outcome is reported, so both message paths leave
            ' the default cursor.
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            If Ret < 1 Then
                sMsg = New System.Text.StringBuilder
                sMsg.Append("Die Anmeldung an der MultiBaseCS-Cloud war nicht erfolgreich." & vbCrLf & vbCrLf)
                sMsg.Append("Fehlercode: " & Ret & vbCrLf)
                If sErr.Trim <> "" Then
                    sMsg.Append(sErr)
                End If
                RaiseEvent DoShowTaskDialog(My.Application.Info.Title, "Anmeldung nicht erfolgreich", Microsoft.Samples.TaskDialogIcon.Warning, sMsg.ToString)

                Return False

            Else
                sMsg = New System.Text.StringBuilder
                sMsg.Append("Die Anmeldung an der MultiBaseCS-Cloud war erfolgreich." & vbCrLf & vbCrLf)
                sMsg.Append("Bezeichnung der Cloud: " & vbTab & Klartext & vbCrLf)
                ' IIf returns Object; the concatenation turns the chosen text into part of the
                ' summary line.
                sMsg.Append("Herunterladen von Daten: " & vbTab & IIf(CanDownload, "erlaubt", "nicht erlaubt") & vbCrLf)
                sMsg.Append("Hochladen von Daten: " & vbTab & IIf(CanUpload, "erlaubt", "nicht erlaubt") & vbCrLf)
                sMsg.Append("Speicherlimit erreicht: " & vbTab & IIf(Limit, "ja", "nein") & vbCrLf)
                System.Windows.Forms.MessageBox.Show(sMsg.ToString, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

                Return True
            End If

        Catch ex As Exception
            ' Any exception during the check is reported through the host and returns False, so
            ' the edit loop offers the dialog again.
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            sMsg = New System.Text.StringBuilder
            sMsg.Append("Die Anmeldung an der MultiBaseCS-Cloud war nicht erfolgreich." & vbCrLf & vbCrLf)
            sMsg.Append(ex.Message)
            RaiseEvent DoShowTaskDialog(My.Application.Info.Title, "Anmeldung nicht erfolgreich", Microsoft.Samples.TaskDialogIcon.Warning, sMsg.ToString)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection from the stored connection string and resets the upload status of
    ''' every table that clsCloudSync lists. It reports one combined result and then closes the
    ''' connection.
    ''' </summary>
    Private Sub cmdCloudResetUpload_Click(sender As Object, e As EventArgs) Handles cmdCloudResetUpload.Click
        Dim oCloudSync As NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync
        Dim oCN As Object = Nothing

        Dim bln As Boolean = True
        Dim i As Integer

        oCN = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)
        If oCN Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        oCloudSync = New NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync(_Application)
        With oCloudSync
            For i = 0 To .CloudTables.Count - 1
                ' VB's And does not short-circuit, so every table is reset even after one reset
                ' has failed; bln ends up False if any table failed.
                bln = bln And _Application.NetObjects.Functions.ResetCloud_Upload(oCN, Nothing, .CloudTables(i).TableName)
            Next
        End With

        If bln = True Then
            Windows.Forms.MessageBox.Show("Der Upload-Status wurde zurückgesetzt.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        Else
            Windows.Forms.MessageBox.Show("Der Upload-Status konnte nicht zurückgesetzt werden.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End If

        ' Closed only after the message, and only on the path where a connection was opened; the
        ' early exit above has nothing to close.
        _Application.NetObjects.Access.CloseConnection(oCN, True)
    End Sub

    ''' <summary>
    ''' Same flow as the upload reset, but each table's download reset also receives its
    ''' ID_Parameter.
    ''' </summary>
    Private Sub cmdCloudResetDownload_Click(sender As Object, e As EventArgs) Handles cmdCloudResetDownload.Click
        Dim oCloudSync As NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync
        Dim oCN As Object = Nothing

        Dim bln As Boolean = True
        Dim i As Integer

        oCN = _Application.NetObjects.Access.ConnectDataBase_ConnectionString(_ConnectionString.Trim, False)
        If oCN Is Nothing Then
            MsgBox("Es konnte keine Datenbankverbindung hergestellt werden.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        oCloudSync = New NORNERIO.MultiBaseCS.BaseClasses.clsCloudSync(_Application)
        With oCloudSync
            For i = 0 To .CloudTables.Count - 1
                ' The non-short-circuit And again calls the reset for every table, and any single
                ' failure turns the final message into the failure text.
                bln = bln And _Application.NetObjects.Functions.ResetCloud_Download(oCN, Nothing, .CloudTables(i).TableName, .CloudTables(i).ID_Parameter)
            Next
        End With

        If bln = True Then
            Windows.Forms.MessageBox.Show("Der Download-Status wurde zurückgesetzt.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        Else
            Windows.Forms.MessageBox.Show("Der Download-Status konnte nicht zurückgesetzt werden.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End If

        _Application.NetObjects.Access.CloseConnection(oCN, True)
    End Sub

    ''' <summary>
    ''' The result is ignored because CheckLoginData reports success or failure to the user itself.
    ''' </summary>
    Private Sub cmdCloudCheckUserData_Click(sender As Object, e As EventArgs) Handles cmdCloudCheckUserData.Click

        CheckLoginData()

    End Sub

    ''' <summary>
    ''' Shared by all five sync-all checkboxes; the flag makes the warning appear only once per
    ''' loaded item, however many boxes are checked.
    ''' </summary>
    Private Sub ShowInfoSyncAll()
        Dim sMsg As String
        If _IsShowInfoSyncAll Then
            Exit Sub
        End If

        sMsg = "Durch die Verwendung der Option [Alle Elemente synchronisieren] werden alle entsprechenden Elemente aus der Datenbank in die MultiBaseCS-Cloud übertragen." & vbCrLf & vbCrLf & "Der Wert des Feldes [Synchronisation] wird auf [Synchronisieren] festgelegt." & vbCrLf & vbCrLf & "Sie können diese Elemente anschließend nicht mehr aus der Synchronisation entfernen."
        RaiseEvent DoShowTaskDialog("MultiBaseCS Service-Konfiguration", "Achtung: Alle Elemente synchronisieren", Microsoft.Samples.TaskDialogIcon.Warning, sMsg)

        _IsShowInfoSyncAll = True
    End Sub

#End Region


    ''' <summary>
    ''' Only the one-way modes 3 and 2 warn, each at most once per loaded item; mode 1 is silent.
    ''' </summary>
    Private Sub cboCloudModus_ValueChanged(Sender As Object) Handles cboCloudModus.ValueChanged
        Dim sMsg As String

        Select Case Me.cboCloudModus.Value
            Case 3
                If Not _IsShowInfoDownload Then
                    sMsg = "Durch die Verwendung der Option [Nur Download] werden keine Daten aus der lokalen Datenbank in die MultiBaseCS-Cloud übertragen." & vbCrLf & vbCrLf & "Dadurch können inkonsistente Datenbestände entstehen."
                    RaiseEvent DoShowTaskDialog("MultiBaseCS Service-Konfiguration", "Nur Download", Microsoft.Samples.TaskDialogIcon.Warning, sMsg)

                    _IsShowInfoDownload = True
                End If

            Case 2
                If Not _IsShowInfoUpload Then
                    sMsg = "Durch die Verwendung der Option [Nur Upload] werden keine Daten aus der MultiBaseCS-Cloud in die lokale Datenbank übertragen." & vbCrLf & vbCrLf & "Dadurch können inkonsistente Datenbestände entstehen."
                    RaiseEvent DoShowTaskDialog("MultiBaseCS Service-Konfiguration", "Nur Upload", Microsoft.Samples.TaskDialogIcon.Warning, sMsg)

                    _IsShowInfoUpload = True
                End If
        End Select
    End Sub

#Region "SyncAll - Warnung"

    ''' <summary>
    ''' Warns only when a box becomes checked by the user; unchecking and programmatic changes
    ''' during a load stay silent.
    ''' </summary>
    Private Sub chkSyncAllAufnahmen_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncAllAufnahmen.CheckedChanged
        If _LoadData Then Exit Sub
        If Me.chkSyncAllAufnahmen.Checked Then
            ShowInfoSyncAll()
        End If
    End Sub

    Private Sub chkSyncAllDaten_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncAllDaten.CheckedChanged
        If _LoadData Then Exit Sub
        If Me.chkSyncAllDaten.Checked Then
            ShowInfoSyncAll()
        End If
    End Sub

    Private Sub chkSyncAllGeometrie_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncAllGeometrie.CheckedChanged
        If _LoadData Then Exit Sub
        If Me.chkSyncAllGeometrie.Checked Then
            ShowInfoSyncAll()
        End If
    End Sub

    Private Sub chkSyncAllMasterData_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncAllMasterData.CheckedChanged
        If _LoadData Then Exit Sub
        If Me.chkSyncAllMasterData.Checked Then
            ShowInfoSyncAll()
        End If
    End Sub

    Private Sub chkSyncAllMonitoring_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncAllMonitoring.CheckedChanged
        If _LoadData Then Exit Sub
        If Me.chkSyncAllMonitoring.Checked Then
            ShowInfoSyncAll()
        End If
    End Sub

#End Region
End Class
