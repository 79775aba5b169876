<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMappingArtenWerbeo
    Inherits Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.DataGrid_ArtMapping = New Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderMain = New Krypton.Toolkit.KryptonHeader()
        Me.cmdRefresh = New Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddTaxon = New Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddArten = New Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveItems = New Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearItems = New Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid_ArtMapping
        '
        Me.DataGrid_ArtMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_ArtMapping.GridStyles.Style = Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_ArtMapping.GridStyles.StyleBackground = CType(19, Krypton.Toolkit.PaletteBackStyle)
        Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(0, 31)
        Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
        Me.DataGrid_ArtMapping.RowTemplate.Height = 24
        Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(924, 517)
        Me.DataGrid_ArtMapping.TabIndex = 5
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New Krypton.Toolkit.ButtonSpecAny() {Me.cmdRefresh, Me.cmdAddTaxon, Me.cmdAddArten, Me.cmdRemoveItems, Me.cmdClearItems})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(924, 31)
        Me.HeaderMain.TabIndex = 6
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Arten-Mapping"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdRefresh
        '
        Me.cmdRefresh.ToolTipTitle = "Fehlende Mapping-Einträge prüfen"
        Me.cmdRefresh.UniqueName = "0aafd5f31e874a0f8767f6386ce39423"
        '
        'cmdAddTaxon
        '
        Me.cmdAddTaxon.ToolTipTitle = "Taxon hinzufügen"
        Me.cmdAddTaxon.UniqueName = "6362d271c9584904b60a0507f88ce161"
        '
        'cmdAddArten
        '
        Me.cmdAddArten.ToolTipTitle = "Fehlende Arten für den Export hinzufügen"
        Me.cmdAddArten.UniqueName = "43f0f693639745e5b6ce82f56ba7958d"
        '
        'cmdRemoveItems
        '
        Me.cmdRemoveItems.ToolTipTitle = "Ausgewählte Mapping-Einträge entfernen"
        Me.cmdRemoveItems.UniqueName = "327be31de9cc4083a59b0790541b3267"
        '
        'cmdClearItems
        '
        Me.cmdClearItems.ToolTipTitle = "Alle Mapping-Einträge entfernen"
        Me.cmdClearItems.UniqueName = "15e6b5786da647f791a3db6f405f0709"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 548)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(924, 38)
        Me.FormFooter.TabIndex = 14
        '
        'frmMappingArtenWerbeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 586)
        Me.Controls.Add(Me.DataGrid_ArtMapping)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.HeaderMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMappingArtenWerbeo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Artenmapping MultiBaseCS <-> Werbeo"
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGrid_ArtMapping As Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderMain As Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdRefresh As Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddTaxon As Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemoveItems As Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClearItems As Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAddArten As Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
End Class
