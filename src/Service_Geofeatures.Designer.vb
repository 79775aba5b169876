<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Geofeatures
    Inherits System.Windows.Forms.UserControl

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
        Me.PanelGeofeatures = New DevExpress.XtraEditors.XtraUserControl
        Me.chkDoWork_GeofeaturesOrte = New DevExpress.XtraEditors.CheckEdit
        Me.chkDoWork_GeofeaturesBeobachtungen = New DevExpress.XtraEditors.CheckEdit
        Me.txtGeofeaturesWhereClauseOrte = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
        Me.cboGeofeaturesGenauigkeit = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.txtGeofeaturesWhereClauseBeobachtungen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
        Me.cboGeofeaturesEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
        Me.cmdResetGeometry = New DevExpress.XtraEditors.SimpleButton
        Me.chkDoWork_Geofeatures = New DevExpress.XtraEditors.CheckEdit
        Me.PanelGeofeatures.SuspendLayout()
        CType(Me.chkDoWork_GeofeaturesOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_GeofeaturesBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeofeaturesWhereClauseOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGeofeaturesGenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeofeaturesWhereClauseBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGeofeaturesEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_Geofeatures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelGeofeatures
        '
        Me.PanelGeofeatures.Controls.Add(Me.chkDoWork_GeofeaturesOrte)
        Me.PanelGeofeatures.Controls.Add(Me.chkDoWork_GeofeaturesBeobachtungen)
        Me.PanelGeofeatures.Controls.Add(Me.txtGeofeaturesWhereClauseOrte)
        Me.PanelGeofeatures.Controls.Add(Me.cboGeofeaturesGenauigkeit)
        Me.PanelGeofeatures.Controls.Add(Me.txtGeofeaturesWhereClauseBeobachtungen)
        Me.PanelGeofeatures.Controls.Add(Me.cboGeofeaturesEPSG)
        Me.PanelGeofeatures.Controls.Add(Me.chkDoWork_Geofeatures)
        Me.PanelGeofeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGeofeatures.Location = New System.Drawing.Point(0, 0)
        Me.PanelGeofeatures.Name = "PanelGeofeatures"
        Me.PanelGeofeatures.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelGeofeatures.Size = New System.Drawing.Size(562, 351)
        Me.PanelGeofeatures.TabIndex = 3
        '
        'chkDoWork_GeofeaturesOrte
        '
        Me.chkDoWork_GeofeaturesOrte.Location = New System.Drawing.Point(13, 195)
        Me.chkDoWork_GeofeaturesOrte.Name = "chkDoWork_GeofeaturesOrte"
        Me.chkDoWork_GeofeaturesOrte.Properties.Caption = "Orte und Gebiete berechnen"
        Me.chkDoWork_GeofeaturesOrte.Size = New System.Drawing.Size(179, 20)
        Me.chkDoWork_GeofeaturesOrte.TabIndex = 5
        '
        'chkDoWork_GeofeaturesBeobachtungen
        '
        Me.chkDoWork_GeofeaturesBeobachtungen.Location = New System.Drawing.Point(13, 65)
        Me.chkDoWork_GeofeaturesBeobachtungen.Name = "chkDoWork_GeofeaturesBeobachtungen"
        Me.chkDoWork_GeofeaturesBeobachtungen.Properties.Caption = "Beobachtungen berechnen"
        Me.chkDoWork_GeofeaturesBeobachtungen.Size = New System.Drawing.Size(170, 20)
        Me.chkDoWork_GeofeaturesBeobachtungen.TabIndex = 2
        '
        'txtGeofeaturesWhereClauseOrte
        '
        Me.txtGeofeaturesWhereClauseOrte.AllowedChars = ""
        Me.txtGeofeaturesWhereClauseOrte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeofeaturesWhereClauseOrte.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeofeaturesWhereClauseOrte.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtGeofeaturesWhereClauseOrte.IsLabelBold = False
        Me.txtGeofeaturesWhereClauseOrte.IsLabelVisible = True
        Me.txtGeofeaturesWhereClauseOrte.IsReadOnly = False
        Me.txtGeofeaturesWhereClauseOrte.Label = "Filter für Orte && Gebiete"
        Me.txtGeofeaturesWhereClauseOrte.LabelWidth = 170
        Me.txtGeofeaturesWhereClauseOrte.Location = New System.Drawing.Point(13, 221)
        Me.txtGeofeaturesWhereClauseOrte.MaxLength = 32767
        Me.txtGeofeaturesWhereClauseOrte.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeofeaturesWhereClauseOrte.Name = "txtGeofeaturesWhereClauseOrte"
        Me.txtGeofeaturesWhereClauseOrte.Size = New System.Drawing.Size(536, 71)
        Me.txtGeofeaturesWhereClauseOrte.TabIndex = 6
        Me.txtGeofeaturesWhereClauseOrte.Value = ""
        '
        'cboGeofeaturesGenauigkeit
        '
        Me.cboGeofeaturesGenauigkeit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGeofeaturesGenauigkeit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboGeofeaturesGenauigkeit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboGeofeaturesGenauigkeit.IsLabelBold = False
        Me.cboGeofeaturesGenauigkeit.IsLabelVisible = True
        Me.cboGeofeaturesGenauigkeit.IsReadOnly = False
        Me.cboGeofeaturesGenauigkeit.Label = "Fehlende Genauigkeit"
        Me.cboGeofeaturesGenauigkeit.LabelWidth = 170
        Me.cboGeofeaturesGenauigkeit.Location = New System.Drawing.Point(13, 91)
        Me.cboGeofeaturesGenauigkeit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboGeofeaturesGenauigkeit.Name = "cboGeofeaturesGenauigkeit"
        Me.cboGeofeaturesGenauigkeit.Size = New System.Drawing.Size(535, 21)
        Me.cboGeofeaturesGenauigkeit.TabIndex = 3
        Me.cboGeofeaturesGenauigkeit.Value = ""
        '
        'txtGeofeaturesWhereClauseBeobachtungen
        '
        Me.txtGeofeaturesWhereClauseBeobachtungen.AllowedChars = ""
        Me.txtGeofeaturesWhereClauseBeobachtungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeofeaturesWhereClauseBeobachtungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeofeaturesWhereClauseBeobachtungen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtGeofeaturesWhereClauseBeobachtungen.IsLabelBold = False
        Me.txtGeofeaturesWhereClauseBeobachtungen.IsLabelVisible = True
        Me.txtGeofeaturesWhereClauseBeobachtungen.IsReadOnly = False
        Me.txtGeofeaturesWhereClauseBeobachtungen.Label = "Filter für Beobachtungen"
        Me.txtGeofeaturesWhereClauseBeobachtungen.LabelWidth = 170
        Me.txtGeofeaturesWhereClauseBeobachtungen.Location = New System.Drawing.Point(13, 118)
        Me.txtGeofeaturesWhereClauseBeobachtungen.MaxLength = 32767
        Me.txtGeofeaturesWhereClauseBeobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeofeaturesWhereClauseBeobachtungen.Name = "txtGeofeaturesWhereClauseBeobachtungen"
        Me.txtGeofeaturesWhereClauseBeobachtungen.Size = New System.Drawing.Size(535, 71)
        Me.txtGeofeaturesWhereClauseBeobachtungen.TabIndex = 4
        Me.txtGeofeaturesWhereClauseBeobachtungen.Value = ""
        '
        'cboGeofeaturesEPSG
        '
        Me.cboGeofeaturesEPSG.AllowedSystems = ""
        Me.cboGeofeaturesEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGeofeaturesEPSG.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboGeofeaturesEPSG.EPSG = CType(4326, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        Me.cboGeofeaturesEPSG.IsLabelBold = False
        Me.cboGeofeaturesEPSG.IsLabelVisible = True
        Me.cboGeofeaturesEPSG.Label = "Referenzsystem"
        Me.cboGeofeaturesEPSG.LabelWidth = 170
        Me.cboGeofeaturesEPSG.Location = New System.Drawing.Point(14, 37)
        Me.cboGeofeaturesEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboGeofeaturesEPSG.Name = "cboGeofeaturesEPSG"
        Me.cboGeofeaturesEPSG.NotAllowedSystems = ""
        Me.cboGeofeaturesEPSG.Size = New System.Drawing.Size(535, 20)
        Me.cboGeofeaturesEPSG.TabIndex = 1
        '
        'cmdResetGeometry
        '
        Me.cmdResetGeometry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResetGeometry.Location = New System.Drawing.Point(379, 298)
        Me.cmdResetGeometry.Name = "cmdResetGeometry"
        Me.cmdResetGeometry.Size = New System.Drawing.Size(170, 24)
        Me.cmdResetGeometry.TabIndex = 7
        Me.cmdResetGeometry.Text = "Alle Daten neu berechnen"
        '
        'chkDoWork_Geofeatures
        '
        Me.chkDoWork_Geofeatures.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_Geofeatures.Name = "chkDoWork_Geofeatures"
        Me.chkDoWork_Geofeatures.Properties.Caption = "Bearbeitung aktivieren"
        Me.chkDoWork_Geofeatures.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_Geofeatures.TabIndex = 0
        '
        'Service_Geofeatures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 335)
        Me.Controls.Add(Me.cmdResetGeometry)
        Me.Controls.Add(Me.PanelGeofeatures)
        Me.Name = "Service_Geofeatures"
        Me.Size = New System.Drawing.Size(562, 351)
        Me.PanelGeofeatures.ResumeLayout(False)
        CType(Me.chkDoWork_GeofeaturesOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_GeofeaturesBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeofeaturesWhereClauseOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGeofeaturesGenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeofeaturesWhereClauseBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGeofeaturesEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_Geofeatures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelGeofeatures As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents cmdResetGeometry As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork_Geofeatures As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboGeofeaturesEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents txtGeofeaturesWhereClauseBeobachtungen As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtGeofeaturesWhereClauseOrte As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents cboGeofeaturesGenauigkeit As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents chkDoWork_GeofeaturesOrte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_GeofeaturesBeobachtungen As DevExpress.XtraEditors.CheckEdit
End Class
