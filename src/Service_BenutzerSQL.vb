' Edits one service item's list of user-defined SQL statements and the flag that switches that
' work on or off. LoadSelectedItemData copies the flag and statements from the item into the
' checkbox and list box. SaveSelectedItemData writes them back. The add and remove buttons change
' only the list box, so their edits reach the item only when SaveSelectedItemData is called
' afterwards.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Service_BenutzerSQL

#Region "Public Methods"
    Public Sub ClearData()
        Me.chkDoWork_UserSQL.Checked = False
        Me.lstSQL.Items.Clear()
    End Sub
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        Me.chkDoWork_UserSQL.Checked = oLoadedItem.DoWork_UserSQL
        ' The list is emptied before filling so that loading another item does not mix its
        ' statements with the previous ones.
        Me.lstSQL.Items.Clear()
        For Each sSQL As String In oLoadedItem.UserSQL
            Me.lstSQL.Items.Add(sSQL)
        Next
    End Sub
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        oLoadedItem.DoWork_UserSQL = Me.chkDoWork_UserSQL.Checked
        ' The item's list is cleared first so that it ends up matching the list box exactly,
        ' including entries the user removed.
        oLoadedItem.UserSQL.Clear()
        For Each sSQL As String In Me.lstSQL.Items
            oLoadedItem.UserSQL.Add(sSQL)
        Next
    End Sub
#End Region
#Region "Private Methods"
    Private Sub cmdAddSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUserSQLAdd.Click
        Dim oFrmInput As New NORNERIO.Standard.Components.Forms.DevEx.frmInput
        With oFrmInput
            .Title = "MultiBaseCS Service-Konfiguration"
            .HeaderText = "Benutzerdefiniertes SQL-Statement"
            .Caption = "Bitte geben Sie Ihr benutzerdefiniertes SQL-Statement ein."
            .IsShowCaption = True
            .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.TextBoxMemo
            .Height = 500 : .Width = 600
        End With
        If oFrmInput.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The trimmed text is added only if no equal entry exists, so "SELECT 1 " is skipped
            ' when "SELECT 1" is already listed.
            If Not Me.lstSQL.Items.Contains(oFrmInput.Value.Trim) Then Me.lstSQL.Items.Add(oFrmInput.Value.Trim)
        End If
        ' The dialog is disposed whether the user confirmed or cancelled.
        oFrmInput.Dispose()
    End Sub
    Private Sub cmdDeleteSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUserSQLRemove.Click
        If Me.lstSQL.SelectedItems.Count = 0 Then Exit Sub
        ' Only the confirmation wording differs between one and several selected entries.
        If Me.lstSQL.SelectedItems.Count = 1 Then
            If (Windows.Forms.MessageBox.Show("Möchten Sie den markierten Eintrag wirklich löschen?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then Exit Sub
        ElseIf (Me.lstSQL.SelectedItems.Count > 1) Then
            If (Windows.Forms.MessageBox.Show("Möchten Sie die markierten Einträge wirklich löschen?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then Exit Sub
        End If
        ' The selection is copied to a list first, because removing items changes the live
        ' SelectedItems collection while it is being enumerated.
        For Each oItem As Object In Me.lstSQL.SelectedItems.Cast(Of Object).ToList
            Me.lstSQL.Items.Remove(oItem)
        Next
    End Sub
#End Region
End Class
