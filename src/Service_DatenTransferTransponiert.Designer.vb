<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_DatenTransferTransponiert
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelDatenTransfer = New DevExpress.XtraEditors.XtraUserControl()
        Me.cmdResetDatenTransfer = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDatenTransferJahrBis = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDatenTransferJahrVon = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDatenTransferSchemaName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cmdFieldRename = New DevExpress.XtraEditors.SimpleButton()
        Me.cboDatenTransferEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.cmdFieldRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdFieldAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.lblDatenTransferFields = New DevExpress.XtraEditors.LabelControl()
        Me.txtDatenTransferWhereClause = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtDatenTransferTableName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDatenTransferConnectionString = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.chkDoWork_DatenTransfer = New DevExpress.XtraEditors.CheckEdit()
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl()
        Me.PanelDatenTransfer.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDatenTransfer
        '
        Me.PanelDatenTransfer.Controls.Add(Me.cmdResetDatenTransfer)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferJahrBis)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferJahrVon)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferSchemaName)
        Me.PanelDatenTransfer.Controls.Add(Me.cmdFieldRename)
        Me.PanelDatenTransfer.Controls.Add(Me.cboDatenTransferEPSG)
        Me.PanelDatenTransfer.Controls.Add(Me.cmdFieldRemove)
        Me.PanelDatenTransfer.Controls.Add(Me.cmdFieldAdd)
        Me.PanelDatenTransfer.Controls.Add(Me.lblDatenTransferFields)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferWhereClause)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferTableName)
        Me.PanelDatenTransfer.Controls.Add(Me.txtDatenTransferConnectionString)
        Me.PanelDatenTransfer.Controls.Add(Me.chkDoWork_DatenTransfer)
        Me.PanelDatenTransfer.Controls.Add(Me.lstFields)
        Me.PanelDatenTransfer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatenTransfer.Location = New System.Drawing.Point(0, 0)
        Me.PanelDatenTransfer.Name = "PanelDatenTransfer"
        Me.PanelDatenTransfer.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelDatenTransfer.Size = New System.Drawing.Size(448, 452)
        Me.PanelDatenTransfer.TabIndex = 6
        '
        'cmdResetDatenTransfer
        '
        Me.cmdResetDatenTransfer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResetDatenTransfer.Location = New System.Drawing.Point(235, 415)
        Me.cmdResetDatenTransfer.Name = "cmdResetDatenTransfer"
        Me.cmdResetDatenTransfer.Size = New System.Drawing.Size(200, 24)
        Me.cmdResetDatenTransfer.TabIndex = 13
        Me.cmdResetDatenTransfer.Text = "Vorhandene Tabelle zurücksetzen"
        '
        'txtDatenTransferJahrBis
        '
        Me.txtDatenTransferJahrBis.AccessibleName = "Tabellenname"
        Me.txtDatenTransferJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferJahrBis.AllowedChars = "0123456789"
        Me.txtDatenTransferJahrBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferJahrBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferJahrBis.IsLabelBold = False
        Me.txtDatenTransferJahrBis.IsLabelVisible = True
        Me.txtDatenTransferJahrBis.IsReadOnly = False
        Me.txtDatenTransferJahrBis.Label = "Endjahr"
        Me.txtDatenTransferJahrBis.LabelWidth = 170
        Me.txtDatenTransferJahrBis.Location = New System.Drawing.Point(13, 250)
        Me.txtDatenTransferJahrBis.MaxLength = 4
        Me.txtDatenTransferJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferJahrBis.Name = "txtDatenTransferJahrBis"
        Me.txtDatenTransferJahrBis.Size = New System.Drawing.Size(422, 21)
        Me.txtDatenTransferJahrBis.TabIndex = 7
        Me.txtDatenTransferJahrBis.Value = ""
        '
        'txtDatenTransferJahrVon
        '
        Me.txtDatenTransferJahrVon.AccessibleName = "Tabellenname"
        Me.txtDatenTransferJahrVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferJahrVon.AllowedChars = "0123456789"
        Me.txtDatenTransferJahrVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferJahrVon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferJahrVon.IsLabelBold = False
        Me.txtDatenTransferJahrVon.IsLabelVisible = True
        Me.txtDatenTransferJahrVon.IsReadOnly = False
        Me.txtDatenTransferJahrVon.Label = "Startjahr"
        Me.txtDatenTransferJahrVon.LabelWidth = 170
        Me.txtDatenTransferJahrVon.Location = New System.Drawing.Point(13, 223)
        Me.txtDatenTransferJahrVon.MaxLength = 4
        Me.txtDatenTransferJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferJahrVon.Name = "txtDatenTransferJahrVon"
        Me.txtDatenTransferJahrVon.Size = New System.Drawing.Size(422, 21)
        Me.txtDatenTransferJahrVon.TabIndex = 6
        Me.txtDatenTransferJahrVon.Value = ""
        '
        'txtDatenTransferSchemaName
        '
        Me.txtDatenTransferSchemaName.AccessibleName = "Schema"
        Me.txtDatenTransferSchemaName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferSchemaName.AllowedChars = ""
        Me.txtDatenTransferSchemaName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferSchemaName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferSchemaName.IsLabelBold = False
        Me.txtDatenTransferSchemaName.IsLabelVisible = True
        Me.txtDatenTransferSchemaName.IsReadOnly = False
        Me.txtDatenTransferSchemaName.Label = "Schema"
        Me.txtDatenTransferSchemaName.LabelWidth = 170
        Me.txtDatenTransferSchemaName.Location = New System.Drawing.Point(13, 63)
        Me.txtDatenTransferSchemaName.MaxLength = 32767
        Me.txtDatenTransferSchemaName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferSchemaName.Name = "txtDatenTransferSchemaName"
        Me.txtDatenTransferSchemaName.Size = New System.Drawing.Size(422, 21)
        Me.txtDatenTransferSchemaName.TabIndex = 2
        Me.txtDatenTransferSchemaName.Value = ""
        '
        'cmdFieldRename
        '
        Me.cmdFieldRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFieldRename.Location = New System.Drawing.Point(169, 277)
        Me.cmdFieldRename.Name = "cmdFieldRename"
        Me.cmdFieldRename.Size = New System.Drawing.Size(130, 24)
        Me.cmdFieldRename.TabIndex = 9
        Me.cmdFieldRename.Text = "Feld umbenennen"
        '
        'cboDatenTransferEPSG
        '
        Me.cboDatenTransferEPSG.AllowedSystems = ""
        Me.cboDatenTransferEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDatenTransferEPSG.EPSG = CType(2397, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        Me.cboDatenTransferEPSG.IsLabelBold = False
        Me.cboDatenTransferEPSG.IsLabelVisible = True
        Me.cboDatenTransferEPSG.Label = "Referenzsystem"
        Me.cboDatenTransferEPSG.LabelWidth = 170
        Me.cboDatenTransferEPSG.Location = New System.Drawing.Point(13, 118)
        Me.cboDatenTransferEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboDatenTransferEPSG.Name = "cboDatenTransferEPSG"
        Me.cboDatenTransferEPSG.NotAllowedSystems = ""
        Me.cboDatenTransferEPSG.Size = New System.Drawing.Size(422, 21)
        Me.cboDatenTransferEPSG.TabIndex = 4
        '
        'cmdFieldRemove
        '
        Me.cmdFieldRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFieldRemove.Location = New System.Drawing.Point(305, 277)
        Me.cmdFieldRemove.Name = "cmdFieldRemove"
        Me.cmdFieldRemove.Size = New System.Drawing.Size(130, 24)
        Me.cmdFieldRemove.TabIndex = 10
        Me.cmdFieldRemove.Text = "Feld entfernen"
        '
        'cmdFieldAdd
        '
        Me.cmdFieldAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFieldAdd.Location = New System.Drawing.Point(33, 277)
        Me.cmdFieldAdd.Name = "cmdFieldAdd"
        Me.cmdFieldAdd.Size = New System.Drawing.Size(130, 24)
        Me.cmdFieldAdd.TabIndex = 8
        Me.cmdFieldAdd.Text = "Feld hinzufügen"
        '
        'lblDatenTransferFields
        '
        Me.lblDatenTransferFields.Location = New System.Drawing.Point(16, 308)
        Me.lblDatenTransferFields.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.lblDatenTransferFields.Name = "lblDatenTransferFields"
        Me.lblDatenTransferFields.Size = New System.Drawing.Size(84, 20)
        Me.lblDatenTransferFields.TabIndex = 1
        Me.lblDatenTransferFields.Text = "Attributfelder"
        '
        'txtDatenTransferWhereClause
        '
        Me.txtDatenTransferWhereClause.AccessibleName = "Filter (Beobachtungen)"
        Me.txtDatenTransferWhereClause.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferWhereClause.AllowedChars = ""
        Me.txtDatenTransferWhereClause.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferWhereClause.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferWhereClause.IsLabelBold = False
        Me.txtDatenTransferWhereClause.IsLabelVisible = True
        Me.txtDatenTransferWhereClause.IsReadOnly = False
        Me.txtDatenTransferWhereClause.Label = "Filter (Beobachtungen)"
        Me.txtDatenTransferWhereClause.LabelWidth = 170
        Me.txtDatenTransferWhereClause.Location = New System.Drawing.Point(13, 146)
        Me.txtDatenTransferWhereClause.MaxLength = 32767
        Me.txtDatenTransferWhereClause.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferWhereClause.Name = "txtDatenTransferWhereClause"
        Me.txtDatenTransferWhereClause.Size = New System.Drawing.Size(422, 71)
        Me.txtDatenTransferWhereClause.TabIndex = 5
        Me.txtDatenTransferWhereClause.Value = ""
        '
        'txtDatenTransferTableName
        '
        Me.txtDatenTransferTableName.AccessibleName = "Tabellenname"
        Me.txtDatenTransferTableName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferTableName.AllowedChars = ""
        Me.txtDatenTransferTableName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferTableName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferTableName.IsLabelBold = False
        Me.txtDatenTransferTableName.IsLabelVisible = True
        Me.txtDatenTransferTableName.IsReadOnly = False
        Me.txtDatenTransferTableName.Label = "Tabellenname"
        Me.txtDatenTransferTableName.LabelWidth = 170
        Me.txtDatenTransferTableName.Location = New System.Drawing.Point(13, 90)
        Me.txtDatenTransferTableName.MaxLength = 32767
        Me.txtDatenTransferTableName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferTableName.Name = "txtDatenTransferTableName"
        Me.txtDatenTransferTableName.Size = New System.Drawing.Size(422, 21)
        Me.txtDatenTransferTableName.TabIndex = 3
        Me.txtDatenTransferTableName.Value = ""
        '
        'txtDatenTransferConnectionString
        '
        Me.txtDatenTransferConnectionString.AccessibleName = "Ziel-Datenbank"
        Me.txtDatenTransferConnectionString.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatenTransferConnectionString.AllowedChars = ""
        Me.txtDatenTransferConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenTransferConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatenTransferConnectionString.IsLabelBold = False
        Me.txtDatenTransferConnectionString.IsLabelVisible = True
        Me.txtDatenTransferConnectionString.IsReadOnly = True
        Me.txtDatenTransferConnectionString.Label = "Ziel-Datenbank"
        Me.txtDatenTransferConnectionString.LabelWidth = 170
        Me.txtDatenTransferConnectionString.Location = New System.Drawing.Point(13, 36)
        Me.txtDatenTransferConnectionString.MaxLength = 32767
        Me.txtDatenTransferConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatenTransferConnectionString.Name = "txtDatenTransferConnectionString"
        Me.txtDatenTransferConnectionString.Size = New System.Drawing.Size(422, 21)
        Me.txtDatenTransferConnectionString.TabIndex = 1
        Me.txtDatenTransferConnectionString.Value = ""
        '
        'chkDoWork_DatenTransfer
        '
        Me.chkDoWork_DatenTransfer.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_DatenTransfer.Name = "chkDoWork_DatenTransfer"
        Me.chkDoWork_DatenTransfer.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_DatenTransfer.TabIndex = 0
        Me.chkDoWork_DatenTransfer.Text = "Bearbeitung aktivieren"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(183, 308)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFields.Size = New System.Drawing.Size(252, 101)
        Me.lstFields.TabIndex = 11
        '
        'Service_DatenTransferTransponiert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 450)
        Me.Controls.Add(Me.PanelDatenTransfer)
        Me.Name = "Service_DatenTransferTransponiert"
        Me.Size = New System.Drawing.Size(448, 452)
        Me.PanelDatenTransfer.ResumeLayout(False)
        Me.PanelDatenTransfer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelDatenTransfer As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtDatenTransferWhereClause As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtDatenTransferTableName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDatenTransferConnectionString As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents chkDoWork_DatenTransfer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblDatenTransferFields As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdFieldRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdFieldAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cboDatenTransferEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents cmdFieldRename As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDatenTransferSchemaName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDatenTransferJahrBis As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDatenTransferJahrVon As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cmdResetDatenTransfer As DevExpress.XtraEditors.SimpleButton

End Class
