<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Cloud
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
        Me.PanelCloud = New DevExpress.XtraEditors.XtraUserControl()
        Me.cmdCloudCheckUserData = New DevExpress.XtraEditors.SimpleButton()
        Me.txtCloudUsername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboCloudModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtPicturePath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.cmdCloudResetDownload = New DevExpress.XtraEditors.SimpleButton()
        Me.chkSyncAllMonitoring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSyncAllGeometrie = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSyncAllAufnahmen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSyncAllDaten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSyncAllMasterData = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdCloudEditUserData = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCloudResetUpload = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDoWork_Cloud = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelCloud.SuspendLayout()
        CType(Me.txtCloudUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCloudModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPicturePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAllMonitoring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAllGeometrie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAllAufnahmen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAllDaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAllMasterData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_Cloud.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelCloud
        '
        Me.PanelCloud.Controls.Add(Me.cmdCloudCheckUserData)
        Me.PanelCloud.Controls.Add(Me.txtCloudUsername)
        Me.PanelCloud.Controls.Add(Me.cboCloudModus)
        Me.PanelCloud.Controls.Add(Me.txtPicturePath)
        Me.PanelCloud.Controls.Add(Me.chkSyncAllMonitoring)
        Me.PanelCloud.Controls.Add(Me.chkSyncAllGeometrie)
        Me.PanelCloud.Controls.Add(Me.chkSyncAllAufnahmen)
        Me.PanelCloud.Controls.Add(Me.chkSyncAllDaten)
        Me.PanelCloud.Controls.Add(Me.chkSyncAllMasterData)
        Me.PanelCloud.Controls.Add(Me.cmdCloudEditUserData)
        Me.PanelCloud.Controls.Add(Me.chkDoWork_Cloud)
        Me.PanelCloud.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCloud.Location = New System.Drawing.Point(0, 0)
        Me.PanelCloud.Name = "PanelCloud"
        Me.PanelCloud.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelCloud.Size = New System.Drawing.Size(651, 433)
        Me.PanelCloud.TabIndex = 0
        '
        'cmdCloudCheckUserData
        '
        Me.cmdCloudCheckUserData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloudCheckUserData.Location = New System.Drawing.Point(462, 63)
        Me.cmdCloudCheckUserData.Name = "cmdCloudCheckUserData"
        Me.cmdCloudCheckUserData.Size = New System.Drawing.Size(175, 24)
        Me.cmdCloudCheckUserData.TabIndex = 3
        Me.cmdCloudCheckUserData.Text = "Zugangsdaten prüfen"
        '
        'txtCloudUsername
        '
        Me.txtCloudUsername.AllowedChars = ""
        Me.txtCloudUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCloudUsername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCloudUsername.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtCloudUsername.IsLabelBold = False
        Me.txtCloudUsername.IsLabelVisible = True
        Me.txtCloudUsername.IsReadOnly = True
        Me.txtCloudUsername.Label = "Benutzername"
        Me.txtCloudUsername.LabelWidth = 150
        Me.txtCloudUsername.Location = New System.Drawing.Point(13, 36)
        Me.txtCloudUsername.MaxLength = 0
        Me.txtCloudUsername.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCloudUsername.Name = "txtCloudUsername"
        Me.txtCloudUsername.Size = New System.Drawing.Size(624, 21)
        Me.txtCloudUsername.TabIndex = 1
        Me.txtCloudUsername.Value = ""
        '
        'cboCloudModus
        '
        Me.cboCloudModus.AccessibleName = "Cloud-Modus"
        Me.cboCloudModus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboCloudModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCloudModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboCloudModus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboCloudModus.IsLabelBold = False
        Me.cboCloudModus.IsLabelVisible = True
        Me.cboCloudModus.IsReadOnly = False
        Me.cboCloudModus.Label = "Cloud-Modus"
        Me.cboCloudModus.LabelWidth = 150
        Me.cboCloudModus.Location = New System.Drawing.Point(13, 120)
        Me.cboCloudModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboCloudModus.Name = "cboCloudModus"
        Me.cboCloudModus.Size = New System.Drawing.Size(624, 21)
        Me.cboCloudModus.TabIndex = 5
        Me.cboCloudModus.Value = ""
        '
        'txtPicturePath
        '
        Me.txtPicturePath.AllowedChars = ""
        Me.txtPicturePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPicturePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPicturePath.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPicturePath.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowser
        Me.txtPicturePath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPicturePath.FileDialog_FilterIndex = 1
        Me.txtPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPicturePath.FileDialog_ShowNewFolderButton = True
        Me.txtPicturePath.IsLabelBold = False
        Me.txtPicturePath.IsLabelVisible = True
        Me.txtPicturePath.IsReadOnly = False
        Me.txtPicturePath.Label = "Dokumente-Verzeichnis"
        Me.txtPicturePath.LabelWidth = 150
        Me.txtPicturePath.Location = New System.Drawing.Point(13, 93)
        Me.txtPicturePath.MaxLength = 255
        Me.txtPicturePath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPicturePath.Name = "txtPicturePath"
        Me.txtPicturePath.Size = New System.Drawing.Size(624, 21)
        Me.txtPicturePath.TabIndex = 4
        Me.txtPicturePath.Value = ""
        '
        'cmdCloudResetDownload
        '
        Me.cmdCloudResetDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloudResetDownload.Location = New System.Drawing.Point(462, 286)
        Me.cmdCloudResetDownload.Name = "cmdCloudResetDownload"
        Me.cmdCloudResetDownload.Size = New System.Drawing.Size(175, 24)
        Me.cmdCloudResetDownload.TabIndex = 12
        Me.cmdCloudResetDownload.Text = "Alle Daten neu herunterladen"
        '
        'chkSyncAllMonitoring
        '
        Me.chkSyncAllMonitoring.Location = New System.Drawing.Point(13, 260)
        Me.chkSyncAllMonitoring.Name = "chkSyncAllMonitoring"
        Me.chkSyncAllMonitoring.Properties.Caption = "Alle Monitoring-Datensätze synchronisieren"
        Me.chkSyncAllMonitoring.Size = New System.Drawing.Size(558, 20)
        Me.chkSyncAllMonitoring.TabIndex = 10
        '
        'chkSyncAllGeometrie
        '
        Me.chkSyncAllGeometrie.Location = New System.Drawing.Point(13, 234)
        Me.chkSyncAllGeometrie.Name = "chkSyncAllGeometrie"
        Me.chkSyncAllGeometrie.Properties.Caption = "Alle Orte und Gebiete synchronisieren"
        Me.chkSyncAllGeometrie.Size = New System.Drawing.Size(526, 20)
        Me.chkSyncAllGeometrie.TabIndex = 9
        '
        'chkSyncAllAufnahmen
        '
        Me.chkSyncAllAufnahmen.Location = New System.Drawing.Point(13, 182)
        Me.chkSyncAllAufnahmen.Name = "chkSyncAllAufnahmen"
        Me.chkSyncAllAufnahmen.Properties.Caption = "Alle Aufnahmen synchronisieren"
        Me.chkSyncAllAufnahmen.Size = New System.Drawing.Size(495, 20)
        Me.chkSyncAllAufnahmen.TabIndex = 7
        '
        'chkSyncAllDaten
        '
        Me.chkSyncAllDaten.Location = New System.Drawing.Point(13, 156)
        Me.chkSyncAllDaten.Name = "chkSyncAllDaten"
        Me.chkSyncAllDaten.Properties.Caption = "Alle Beobachtungen synchronisieren"
        Me.chkSyncAllDaten.Size = New System.Drawing.Size(518, 20)
        Me.chkSyncAllDaten.TabIndex = 6
        '
        'chkSyncAllMasterData
        '
        Me.chkSyncAllMasterData.Location = New System.Drawing.Point(13, 208)
        Me.chkSyncAllMasterData.Name = "chkSyncAllMasterData"
        Me.chkSyncAllMasterData.Properties.Caption = "Alle Stammdaten synchronisieren"
        Me.chkSyncAllMasterData.Size = New System.Drawing.Size(501, 20)
        Me.chkSyncAllMasterData.TabIndex = 8
        '
        'cmdCloudEditUserData
        '
        Me.cmdCloudEditUserData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloudEditUserData.Location = New System.Drawing.Point(281, 63)
        Me.cmdCloudEditUserData.Name = "cmdCloudEditUserData"
        Me.cmdCloudEditUserData.Size = New System.Drawing.Size(175, 24)
        Me.cmdCloudEditUserData.TabIndex = 2
        Me.cmdCloudEditUserData.Text = "Zugangsdaten ändern"
        '
        'cmdCloudResetUpload
        '
        Me.cmdCloudResetUpload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloudResetUpload.Location = New System.Drawing.Point(281, 286)
        Me.cmdCloudResetUpload.Name = "cmdCloudResetUpload"
        Me.cmdCloudResetUpload.Size = New System.Drawing.Size(175, 24)
        Me.cmdCloudResetUpload.TabIndex = 11
        Me.cmdCloudResetUpload.Text = "Alle Daten neu hochladen"
        '
        'chkDoWork_Cloud
        '
        Me.chkDoWork_Cloud.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_Cloud.Name = "chkDoWork_Cloud"
        Me.chkDoWork_Cloud.Properties.Caption = "Bearbeitung aktivieren"
        Me.chkDoWork_Cloud.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_Cloud.TabIndex = 0
        '
        'Service_Cloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 325)
        Me.Controls.Add(Me.cmdCloudResetUpload)
        Me.Controls.Add(Me.cmdCloudResetDownload)
        Me.Controls.Add(Me.PanelCloud)
        Me.Name = "Service_Cloud"
        Me.Size = New System.Drawing.Size(651, 433)
        Me.PanelCloud.ResumeLayout(False)
        CType(Me.txtCloudUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCloudModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPicturePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAllMonitoring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAllGeometrie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAllAufnahmen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAllDaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAllMasterData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_Cloud.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelCloud As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtPicturePath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents cmdCloudResetDownload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSyncAllMonitoring As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSyncAllGeometrie As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSyncAllAufnahmen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSyncAllDaten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSyncAllMasterData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdCloudEditUserData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloudResetUpload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork_Cloud As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtCloudUsername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboCloudModus As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cmdCloudCheckUserData As DevExpress.XtraEditors.SimpleButton

End Class
