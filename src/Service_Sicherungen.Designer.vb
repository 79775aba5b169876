<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Sicherungen
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelSicherung = New DevExpress.XtraEditors.XtraUserControl()
        Me.cboBackupCopyFiles = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboBackupFiles = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboBackupIntervall = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtBackupCopyPath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.chkCopyBackup = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Backup = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBackupPath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.PanelSicherung.SuspendLayout()
        CType(Me.cboBackupCopyFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBackupFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBackupIntervall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackupCopyPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_Backup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackupPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelSicherung
        '
        Me.PanelSicherung.Controls.Add(Me.cboBackupCopyFiles)
        Me.PanelSicherung.Controls.Add(Me.cboBackupFiles)
        Me.PanelSicherung.Controls.Add(Me.cboBackupIntervall)
        Me.PanelSicherung.Controls.Add(Me.txtBackupCopyPath)
        Me.PanelSicherung.Controls.Add(Me.chkCopyBackup)
        Me.PanelSicherung.Controls.Add(Me.chkDoWork_Backup)
        Me.PanelSicherung.Controls.Add(Me.txtBackupPath)
        Me.PanelSicherung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSicherung.Location = New System.Drawing.Point(0, 0)
        Me.PanelSicherung.Name = "PanelSicherung"
        Me.PanelSicherung.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelSicherung.Size = New System.Drawing.Size(530, 220)
        Me.PanelSicherung.TabIndex = 0
        '
        'cboBackupCopyFiles
        '
        Me.cboBackupCopyFiles.AccessibleName = "Zu behaltende Sicherungen"
        Me.cboBackupCopyFiles.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBackupCopyFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBackupCopyFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBackupCopyFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboBackupCopyFiles.IsLabelBold = False
        Me.cboBackupCopyFiles.IsLabelVisible = True
        Me.cboBackupCopyFiles.IsReadOnly = False
        Me.cboBackupCopyFiles.Label = "Zu behaltende Sicherungen"
        Me.cboBackupCopyFiles.LabelWidth = 170
        Me.cboBackupCopyFiles.Location = New System.Drawing.Point(13, 187)
        Me.cboBackupCopyFiles.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBackupCopyFiles.Name = "cboBackupCopyFiles"
        Me.cboBackupCopyFiles.Size = New System.Drawing.Size(502, 21)
        Me.cboBackupCopyFiles.TabIndex = 6
        Me.cboBackupCopyFiles.Value = ""
        '
        'cboBackupFiles
        '
        Me.cboBackupFiles.AccessibleName = "Zu behaltende Sicherungen"
        Me.cboBackupFiles.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBackupFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBackupFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBackupFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboBackupFiles.IsLabelBold = False
        Me.cboBackupFiles.IsLabelVisible = True
        Me.cboBackupFiles.IsReadOnly = False
        Me.cboBackupFiles.Label = "Zu behaltende Sicherungen"
        Me.cboBackupFiles.LabelWidth = 170
        Me.cboBackupFiles.Location = New System.Drawing.Point(13, 90)
        Me.cboBackupFiles.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBackupFiles.Name = "cboBackupFiles"
        Me.cboBackupFiles.Size = New System.Drawing.Size(502, 21)
        Me.cboBackupFiles.TabIndex = 3
        Me.cboBackupFiles.Value = ""
        '
        'cboBackupIntervall
        '
        Me.cboBackupIntervall.AccessibleName = "Sicherungsintervall"
        Me.cboBackupIntervall.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBackupIntervall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBackupIntervall.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBackupIntervall.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboBackupIntervall.IsLabelBold = False
        Me.cboBackupIntervall.IsLabelVisible = True
        Me.cboBackupIntervall.IsReadOnly = False
        Me.cboBackupIntervall.Label = "Sicherungsintervall"
        Me.cboBackupIntervall.LabelWidth = 170
        Me.cboBackupIntervall.Location = New System.Drawing.Point(13, 63)
        Me.cboBackupIntervall.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBackupIntervall.Name = "cboBackupIntervall"
        Me.cboBackupIntervall.Size = New System.Drawing.Size(502, 21)
        Me.cboBackupIntervall.TabIndex = 2
        Me.cboBackupIntervall.Value = ""
        '
        'txtBackupCopyPath
        '
        Me.txtBackupCopyPath.AccessibleName = "Zielverzeichnis:"
        Me.txtBackupCopyPath.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBackupCopyPath.AllowedChars = ""
        Me.txtBackupCopyPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackupCopyPath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBackupCopyPath.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtBackupCopyPath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog
        Me.txtBackupCopyPath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBackupCopyPath.FileDialog_FilterIndex = 1
        Me.txtBackupCopyPath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie einen Pfad für die Kopien der Datenbank-Sicherungen aus."
        Me.txtBackupCopyPath.FileDialog_ShowNewFolderButton = True
        Me.txtBackupCopyPath.IsLabelBold = False
        Me.txtBackupCopyPath.IsLabelVisible = True
        Me.txtBackupCopyPath.IsReadOnly = False
        Me.txtBackupCopyPath.Label = "Zielverzeichnis:"
        Me.txtBackupCopyPath.LabelWidth = 170
        Me.txtBackupCopyPath.Location = New System.Drawing.Point(13, 160)
        Me.txtBackupCopyPath.MaxLength = 255
        Me.txtBackupCopyPath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBackupCopyPath.Name = "txtBackupCopyPath"
        Me.txtBackupCopyPath.Size = New System.Drawing.Size(502, 21)
        Me.txtBackupCopyPath.TabIndex = 5
        Me.txtBackupCopyPath.Value = ""
        '
        'chkCopyBackup
        '
        Me.chkCopyBackup.Location = New System.Drawing.Point(13, 134)
        Me.chkCopyBackup.Name = "chkCopyBackup"
        Me.chkCopyBackup.Properties.Caption = "Sicherungsdatei nach der Sicherung komprimieren und kopieren"
        Me.chkCopyBackup.Size = New System.Drawing.Size(374, 20)
        Me.chkCopyBackup.TabIndex = 4
        '
        'chkDoWork_Backup
        '
        Me.chkDoWork_Backup.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_Backup.Name = "chkDoWork_Backup"
        Me.chkDoWork_Backup.Properties.Caption = "Bearbeitung aktivieren"
        Me.chkDoWork_Backup.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_Backup.TabIndex = 0
        '
        'txtBackupPath
        '
        Me.txtBackupPath.AllowedChars = ""
        Me.txtBackupPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackupPath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBackupPath.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtBackupPath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog
        Me.txtBackupPath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBackupPath.FileDialog_FilterIndex = 1
        Me.txtBackupPath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie einen Pfad für die Datenbank-Sicherungen aus."
        Me.txtBackupPath.FileDialog_ShowNewFolderButton = True
        Me.txtBackupPath.IsLabelBold = False
        Me.txtBackupPath.IsLabelVisible = True
        Me.txtBackupPath.IsReadOnly = False
        Me.txtBackupPath.Label = "Sicherungverzeichnis"
        Me.txtBackupPath.LabelWidth = 170
        Me.txtBackupPath.Location = New System.Drawing.Point(13, 36)
        Me.txtBackupPath.MaxLength = 255
        Me.txtBackupPath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBackupPath.Name = "txtBackupPath"
        Me.txtBackupPath.Size = New System.Drawing.Size(502, 21)
        Me.txtBackupPath.TabIndex = 1
        Me.txtBackupPath.Value = ""
        '
        'Service_Sicherungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 190)
        Me.Controls.Add(Me.PanelSicherung)
        Me.Name = "Service_Sicherungen"
        Me.Size = New System.Drawing.Size(530, 220)
        Me.PanelSicherung.ResumeLayout(False)
        CType(Me.cboBackupCopyFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBackupFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBackupIntervall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackupCopyPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_Backup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackupPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelSicherung As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtBackupCopyPath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents chkCopyBackup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Backup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtBackupPath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents cboBackupFiles As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboBackupIntervall As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboBackupCopyFiles As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
End Class
