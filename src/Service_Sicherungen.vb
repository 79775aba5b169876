Imports NORNERIO.MultiBaseCS.BaseClasses


Public Class Service_Sicherungen

    ''' <summary>
    ''' Must run before ClearData or LoadSelectedItemData, because those select list entries by key.
    ''' Both directory fields choose their folder in a folder browser.
    ''' </summary>
    Public Sub InitControl()
        'Stellt das Steuerelement zur Dateiauswahl in den Modus für Einträge
        txtBackupPath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog

        'Stellt das Steuerelement zur Dateiauswahl in den Modus für Einträge
        txtBackupCopyPath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog

        'Für das Feld - letzte Sicherungen
        With cboBackupFiles
            'Löscht alle vorhanden Einträger im Feld
            .Clear()
            'Eintrag hinzufügen: letzte Sicherung
            .AddItem(1, "letzte Sicherung")
            'Eintrag hinzufügen: letzte 3 Sicherungen
            .AddItem(2, "letzte 3 Sicherungen")
            'Eintrag hinzufügen: letzte 5 Sicherungen
            .AddItem(3, "letzte 5 Sicherungen")
            'Eintrag hinzufügen: alle Sicherungen
            .AddItem(4, "alle Sicherungen")
        End With

        'Das Kopierverzeichnis
        With cboBackupCopyFiles
            'Löscht alle vorhanden Einträger im Feld
            .Clear()
            'Eintrag hinzufügen: letzte Sicherung
            .AddItem(1, "letzte Sicherung")
            'Eintrag hinzufügen: letzte 3 Sicherungen
            .AddItem(2, "letzte 3 Sicherungen")
            'Eintrag hinzufügen: letzte 5 Sicherungen
            .AddItem(3, "letzte 5 Sicherungen")
            'Eintrag hinzufügen: alle Sicherungen
            .AddItem(4, "alle Sicherungen")
        End With

        'Für das Backup Feld - Intervalle
        With cboBackupIntervall
            'Löscht alle vorhanden Einträger im Feld
            .Clear()

            'Eintrag hinzufügen: täglich
            .AddItem(1, "tägliche Sicherung")

            'Eintrag hinzufügen: wöchentlich
            .AddItem(2, "wöchentliche Sicherung")

            'Eintrag hinzufügen: monatlich
            .AddItem(3, "monatliche Sicherung")
        End With

    End Sub


    ''' <summary>
    ''' Defaults: keep only the last backup, keep all copies, and back up daily.
    ''' </summary>
    Public Sub ClearData()
        'Bearbeitung aktivieren
        Me.chkDoWork_Backup.Checked = False

        'Das Verzeichnis zu den Sicherungen
        Me.txtBackupPath.Value = ""

        'Anzahl der Sicherungen
        Me.cboBackupFiles.Value = 1

        'Anzahl der Sicherungen
        Me.cboBackupCopyFiles.Value = 4

        'Das Sicherungsintervall
        Me.cboBackupIntervall.Value = 1

        'Kopiert die Sicherungsdatei
        Me.chkCopyBackup.Checked = False

        'Das Verzeichnis zu den Sicherungen
        Me.txtBackupCopyPath.Value = ""
    End Sub


    ''' <summary>
    ''' Stored keys are assigned without range checks, so a key with no list entry is not caught
    ''' here.
    ''' </summary>
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        'Bearbeitung aktivieren
        Me.chkDoWork_Backup.Checked = oLoadedItem.DoWork_Backup

        'Das Verzeichnis zu den Sicherungen
        Me.txtBackupPath.Value = oLoadedItem.BackupPath

        'Das Verzeichnis der Sicherungskopien
        Me.txtBackupCopyPath.Value = oLoadedItem.BackupCopyPath

        'Kopiert die Sicherungsdatei
        Me.chkCopyBackup.Checked = oLoadedItem.BackupCopyFile

        'Anzahl der Sicherungen
        Me.cboBackupFiles.Value = oLoadedItem.BackupFiles

        'Das Sicherungsintervall
        Me.cboBackupIntervall.Value = oLoadedItem.BackupIntervall

        'Anzahl der Sicherungen
        Me.cboBackupCopyFiles.Value = oLoadedItem.BackupCopyFiles
    End Sub


    ''' <summary>
    ''' The list keys are stored, not the counts they name: saving "letzte 5 Sicherungen" writes 3.
    ''' The interval key is cast straight to eBackupIntervall, so keys 1 to 3 must keep matching
    ''' that enum. CInt throws on an empty Value, so ClearData or LoadSelectedItemData must have run
    ''' first.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        'Bearbeitung aktivieren
        oLoadedItem.DoWork_Backup = Me.chkDoWork_Backup.Checked

        'Anzahl der Sicherungen
        oLoadedItem.BackupFiles = CInt(Me.cboBackupFiles.Value)

        'Das Sicherungsintervall
        oLoadedItem.BackupIntervall = CType(CInt(Me.cboBackupIntervall.Value), clsMBCSServiceItem.eBackupIntervall)

        'Das Verzeichnis zu den Sicherungen
        oLoadedItem.BackupPath = Me.txtBackupPath.Value

        'Das Verzeichnis zu den Sicherungskopien
        oLoadedItem.BackupCopyPath = Me.txtBackupCopyPath.Value

        'Kopiert die Sicherungsdatei
        oLoadedItem.BackupCopyFile = Me.chkCopyBackup.Checked

        'Kopiere, Anzahl der Sicherungen
        oLoadedItem.BackupCopyFiles = CInt(Me.cboBackupCopyFiles.Value)
    End Sub

End Class
