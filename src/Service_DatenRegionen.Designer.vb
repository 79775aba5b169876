<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_DatenRegionen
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
        Me.PanelDatenRegionen = New DevExpress.XtraEditors.XtraUserControl()
        Me.txtDatenRegionenMaxDistanceBundesland = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkDoWork_DatenRegionenBundesland = New DevExpress.XtraEditors.CheckEdit()
        Me.txtDatenRegionenMaxDistance = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDatenRegionenShapeField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtDatenRegionenShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.cmdResetDatenRegionen = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDoWork_DatenRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelDatenRegionen.SuspendLayout()
        DirectCast(Me.txtDatenRegionenMaxDistanceBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.chkDoWork_DatenRegionenBundesland.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.txtDatenRegionenMaxDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.txtDatenRegionenShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.txtDatenRegionenShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.chkDoWork_DatenRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelDatenRegionen
        '
        Me.PanelDatenRegionen.Controls.Add(Me.txtDatenRegionenMaxDistanceBundesland)
        Me.PanelDatenRegionen.Controls.Add(Me.chkDoWork_DatenRegionenBundesland)
        Me.PanelDatenRegionen.Controls.Add(Me.txtDatenRegionenMaxDistance)
        Me.PanelDatenRegionen.Controls.Add(Me.txtDatenRegionenShapeField)
        Me.PanelDatenRegionen.Controls.Add(Me.txtDatenRegionenShapeFile)
        Me.PanelDatenRegionen.Controls.Add(Me.cmdResetDatenRegionen)
        Me.PanelDatenRegionen.Controls.Add(Me.chkDoWork_DatenRegionen)
        Me.PanelDatenRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatenRegionen.Location = New System.Drawing.Point(0, 0)
        Me.PanelDatenRegionen.Name = "PanelDatenRegionen"
        Me.PanelDatenRegionen.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelDatenRegionen.Size = New System.Drawing.Size(455, 289)
        Me.PanelDatenRegionen.TabIndex = 0
        '
        'txtDatenRegionenMaxDistanceBundesland
        '
        Me.txtDatenRegionenMaxDistanceBundesland.AccessibleDescriptionLabel = ""
        Me.txtDatenRegionenMaxDistanceBundesland.AccessibleDescriptionTextBox = ""
        Me.txtDatenRegionenMaxDistanceBundesland.AccessibleNameLabel = ""
        Me.txtDatenRegionenMaxDistanceBundesland.AccessibleNameTextBox = ""
        Me.txtDatenRegionenMaxDistanceBundesland.AllowedChars = "0123456789"
        Me.txtDatenRegionenMaxDistanceBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenRegionenMaxDistanceBundesland.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenRegionenMaxDistanceBundesland.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDatenRegionenMaxDistanceBundesland.IsLabelBold = False
        Me.txtDatenRegionenMaxDistanceBundesland.IsLabelVisible = True
        Me.txtDatenRegionenMaxDistanceBundesland.IsReadOnly = False
        Me.txtDatenRegionenMaxDistanceBundesland.Label = "Maximale Entfernung (m)"
        Me.txtDatenRegionenMaxDistanceBundesland.LabelWidth = 170
        Me.txtDatenRegionenMaxDistanceBundesland.Location = New System.Drawing.Point(13, 156)
        Me.txtDatenRegionenMaxDistanceBundesland.MaxLength = 32767
        Me.txtDatenRegionenMaxDistanceBundesland.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenRegionenMaxDistanceBundesland.Name = "txtDatenRegionenMaxDistanceBundesland"
        Me.txtDatenRegionenMaxDistanceBundesland.Size = New System.Drawing.Size(429, 21)
        Me.txtDatenRegionenMaxDistanceBundesland.TabIndex = 5
        Me.txtDatenRegionenMaxDistanceBundesland.Value = ""
        '
        'chkDoWork_DatenRegionenBundesland
        '
        Me.chkDoWork_DatenRegionenBundesland.Location = New System.Drawing.Point(13, 130)
        Me.chkDoWork_DatenRegionenBundesland.Name = "chkDoWork_DatenRegionenBundesland"
        Me.chkDoWork_DatenRegionenBundesland.Properties.Caption = "Bearbeitung aktivieren (Bundesländer)"
        Me.chkDoWork_DatenRegionenBundesland.Size = New System.Drawing.Size(231, 20)
        Me.chkDoWork_DatenRegionenBundesland.TabIndex = 4
        '
        'txtDatenRegionenMaxDistance
        '
        Me.txtDatenRegionenMaxDistance.AccessibleDescriptionLabel = ""
        Me.txtDatenRegionenMaxDistance.AccessibleDescriptionTextBox = ""
        Me.txtDatenRegionenMaxDistance.AccessibleNameLabel = ""
        Me.txtDatenRegionenMaxDistance.AccessibleNameTextBox = ""
        Me.txtDatenRegionenMaxDistance.AllowedChars = "0123456789"
        Me.txtDatenRegionenMaxDistance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenRegionenMaxDistance.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenRegionenMaxDistance.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDatenRegionenMaxDistance.IsLabelBold = False
        Me.txtDatenRegionenMaxDistance.IsLabelVisible = True
        Me.txtDatenRegionenMaxDistance.IsReadOnly = False
        Me.txtDatenRegionenMaxDistance.Label = "Maximale Entfernung (m)"
        Me.txtDatenRegionenMaxDistance.LabelWidth = 170
        Me.txtDatenRegionenMaxDistance.Location = New System.Drawing.Point(13, 91)
        Me.txtDatenRegionenMaxDistance.MaxLength = 32767
        Me.txtDatenRegionenMaxDistance.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenRegionenMaxDistance.Name = "txtDatenRegionenMaxDistance"
        Me.txtDatenRegionenMaxDistance.Size = New System.Drawing.Size(429, 21)
        Me.txtDatenRegionenMaxDistance.TabIndex = 3
        Me.txtDatenRegionenMaxDistance.Value = ""
        '
        'txtDatenRegionenShapeField
        '
        Me.txtDatenRegionenShapeField.AccessibleDescriptionComboBox = ""
        Me.txtDatenRegionenShapeField.AccessibleDescriptionLabel = ""
        Me.txtDatenRegionenShapeField.AccessibleNameComboBox = ""
        Me.txtDatenRegionenShapeField.AccessibleNameLabel = ""
        Me.txtDatenRegionenShapeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenRegionenShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenRegionenShapeField.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDatenRegionenShapeField.IsLabelBold = False
        Me.txtDatenRegionenShapeField.IsLabelVisible = True
        Me.txtDatenRegionenShapeField.IsReadOnly = False
        Me.txtDatenRegionenShapeField.Label = "Shapefeld"
        Me.txtDatenRegionenShapeField.LabelWidth = 170
        Me.txtDatenRegionenShapeField.Location = New System.Drawing.Point(13, 64)
        Me.txtDatenRegionenShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenRegionenShapeField.Name = "txtDatenRegionenShapeField"
        Me.txtDatenRegionenShapeField.Size = New System.Drawing.Size(429, 21)
        Me.txtDatenRegionenShapeField.TabIndex = 2
        Me.txtDatenRegionenShapeField.Value = ""
        '
        'txtDatenRegionenShapeFile
        '
        Me.txtDatenRegionenShapeFile.AllowedChars = ""
        Me.txtDatenRegionenShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenRegionenShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenRegionenShapeFile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDatenRegionenShapeFile.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.File_OpenDialog
        Me.txtDatenRegionenShapeFile.FileDialog_FileFilter = "ESRI-Shapedateien (*.shp)|*.shp"
        Me.txtDatenRegionenShapeFile.FileDialog_FilterIndex = 1
        Me.txtDatenRegionenShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatenRegionenShapeFile.FileDialog_ShowNewFolderButton = True
        Me.txtDatenRegionenShapeFile.IsLabelBold = False
        Me.txtDatenRegionenShapeFile.IsLabelVisible = True
        Me.txtDatenRegionenShapeFile.IsReadOnly = False
        Me.txtDatenRegionenShapeFile.Label = "Shapedatei"
        Me.txtDatenRegionenShapeFile.LabelWidth = 170
        Me.txtDatenRegionenShapeFile.Location = New System.Drawing.Point(13, 37)
        Me.txtDatenRegionenShapeFile.MaxLength = 255
        Me.txtDatenRegionenShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenRegionenShapeFile.Name = "txtDatenRegionenShapeFile"
        Me.txtDatenRegionenShapeFile.Size = New System.Drawing.Size(429, 21)
        Me.txtDatenRegionenShapeFile.TabIndex = 1
        Me.txtDatenRegionenShapeFile.Value = ""
        '
        'cmdResetDatenRegionen
        '
        Me.cmdResetDatenRegionen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResetDatenRegionen.Location = New System.Drawing.Point(272, 183)
        Me.cmdResetDatenRegionen.Name = "cmdResetDatenRegionen"
        Me.cmdResetDatenRegionen.Size = New System.Drawing.Size(170, 24)
        Me.cmdResetDatenRegionen.TabIndex = 6
        Me.cmdResetDatenRegionen.Text = "Alle Daten neu berechnen"
        '
        'chkDoWork_DatenRegionen
        '
        Me.chkDoWork_DatenRegionen.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_DatenRegionen.Name = "chkDoWork_DatenRegionen"
        Me.chkDoWork_DatenRegionen.Properties.Caption = "Bearbeitung aktivieren"
        Me.chkDoWork_DatenRegionen.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_DatenRegionen.TabIndex = 0
        '
        'Service_DatenRegionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 220)
        Me.Controls.Add(Me.PanelDatenRegionen)
        Me.Name = "Service_DatenRegionen"
        Me.Size = New System.Drawing.Size(455, 289)
        Me.PanelDatenRegionen.ResumeLayout(False)
        DirectCast(Me.txtDatenRegionenMaxDistanceBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.chkDoWork_DatenRegionenBundesland.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.txtDatenRegionenMaxDistance, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.txtDatenRegionenShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.txtDatenRegionenShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.chkDoWork_DatenRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents PanelDatenRegionen As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtDatenRegionenMaxDistanceBundesland As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents chkDoWork_DatenRegionenBundesland As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtDatenRegionenMaxDistance As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDatenRegionenShapeField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtDatenRegionenShapeFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents cmdResetDatenRegionen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork_DatenRegionen As DevExpress.XtraEditors.CheckEdit

End Class
