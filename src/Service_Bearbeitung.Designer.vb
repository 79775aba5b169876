<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Bearbeitung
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
        PanelBearbeitung = New DevExpress.XtraEditors.XtraUserControl()
        txtTimeout = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtBeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        chkDoWork = New DevExpress.XtraEditors.CheckEdit()
        chkWebConnectionCheck = New DevExpress.XtraEditors.CheckEdit()
        TimeEnde = New DevExpress.XtraEditors.TimeEdit()
        lblTimeEnde = New DevExpress.XtraEditors.LabelControl()
        lblTimeStart = New DevExpress.XtraEditors.LabelControl()
        TimeStart = New DevExpress.XtraEditors.TimeEdit()
        chkWorkTime = New DevExpress.XtraEditors.CheckEdit()
        cmdCheckConnection = New DevExpress.XtraEditors.SimpleButton()
        chkDoWorkerItems = New DevExpress.XtraEditors.CheckEdit()
        PanelBearbeitung.SuspendLayout()
        CType(txtTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkDoWork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkWebConnectionCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TimeEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(TimeStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkWorkTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkDoWorkerItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PanelBearbeitung
        ' 
        PanelBearbeitung.Controls.Add(txtTimeout)
        PanelBearbeitung.Controls.Add(txtBeschreibung)
        PanelBearbeitung.Controls.Add(chkDoWork)
        PanelBearbeitung.Controls.Add(chkWebConnectionCheck)
        PanelBearbeitung.Controls.Add(TimeEnde)
        PanelBearbeitung.Controls.Add(lblTimeEnde)
        PanelBearbeitung.Controls.Add(lblTimeStart)
        PanelBearbeitung.Controls.Add(TimeStart)
        PanelBearbeitung.Controls.Add(chkWorkTime)
        PanelBearbeitung.Controls.Add(cmdCheckConnection)
        PanelBearbeitung.Dock = DockStyle.Fill
        PanelBearbeitung.Location = New Point(0, 0)
        PanelBearbeitung.Name = "PanelBearbeitung"
        PanelBearbeitung.Padding = New Padding(10)
        PanelBearbeitung.Size = New Size(512, 316)
        PanelBearbeitung.TabIndex = 1
        ' 
        ' txtTimeout
        ' 
        txtTimeout.AccessibleDescriptionLabel = ""
        txtTimeout.AccessibleDescriptionTextBox = ""
        txtTimeout.AccessibleName = ""
        txtTimeout.AccessibleNameLabel = ""
        txtTimeout.AccessibleNameTextBox = ""
        txtTimeout.AccessibleRole = AccessibleRole.Text
        txtTimeout.AllowedChars = "0123456789"
        txtTimeout.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtTimeout.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtTimeout.IsLabelBold = False
        txtTimeout.IsLabelVisible = True
        txtTimeout.IsReadOnly = False
        txtTimeout.Label = "Command-Timeout (sec.)"
        txtTimeout.LabelWidth = 150
        txtTimeout.Location = New Point(13, 63)
        txtTimeout.Margin = New Padding(6, 3, 3, 3)
        txtTimeout.MaxLength = 3
        txtTimeout.MinimumSize = New Size(0, 21)
        txtTimeout.Name = "txtTimeout"
        txtTimeout.Size = New Size(250, 21)
        txtTimeout.TabIndex = 2
        txtTimeout.Value = ""
        ' 
        ' txtBeschreibung
        ' 
        txtBeschreibung.AccessibleDescriptionLabel = ""
        txtBeschreibung.AccessibleDescriptionTextBox = ""
        txtBeschreibung.AccessibleName = ""
        txtBeschreibung.AccessibleNameLabel = ""
        txtBeschreibung.AccessibleNameTextBox = ""
        txtBeschreibung.AccessibleRole = AccessibleRole.Text
        txtBeschreibung.AllowedChars = ""
        txtBeschreibung.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtBeschreibung.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtBeschreibung.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtBeschreibung.IsLabelBold = False
        txtBeschreibung.IsLabelVisible = True
        txtBeschreibung.IsReadOnly = False
        txtBeschreibung.Label = "Beschreibung"
        txtBeschreibung.LabelWidth = 150
        txtBeschreibung.Location = New Point(13, 36)
        txtBeschreibung.Margin = New Padding(6, 3, 3, 3)
        txtBeschreibung.MaxLength = 0
        txtBeschreibung.MinimumSize = New Size(0, 21)
        txtBeschreibung.Name = "txtBeschreibung"
        txtBeschreibung.Size = New Size(486, 21)
        txtBeschreibung.TabIndex = 1
        txtBeschreibung.Value = ""
        ' 
        ' chkDoWork
        ' 
        chkDoWork.Location = New Point(13, 10)
        chkDoWork.Name = "chkDoWork"
        chkDoWork.Properties.Caption = "Bearbeitung aktivieren"
        chkDoWork.Size = New Size(146, 20)
        chkDoWork.TabIndex = 0
        ' 
        ' chkWebConnectionCheck
        ' 
        chkWebConnectionCheck.Location = New Point(13, 116)
        chkWebConnectionCheck.Name = "chkWebConnectionCheck"
        chkWebConnectionCheck.Properties.Caption = "Auf bestehende Internetverbindung prüfen"
        chkWebConnectionCheck.Size = New Size(258, 20)
        chkWebConnectionCheck.TabIndex = 3
        ' 
        ' TimeEnde
        ' 
        TimeEnde.EditValue = New TimeOnly(12, 0, 0, 0, 0)
        TimeEnde.Location = New Point(166, 196)
        TimeEnde.Name = "TimeEnde"
        TimeEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        TimeEnde.Properties.MaskSettings.Set("mask", "t")
        TimeEnde.Size = New Size(97, 20)
        TimeEnde.TabIndex = 8
        ' 
        ' lblTimeEnde
        ' 
        lblTimeEnde.Location = New Point(32, 199)
        lblTimeEnde.Name = "lblTimeEnde"
        lblTimeEnde.Size = New Size(103, 13)
        lblTimeEnde.TabIndex = 7
        lblTimeEnde.Text = "Bearbeitung beenden"
        ' 
        ' lblTimeStart
        ' 
        lblTimeStart.Location = New Point(32, 172)
        lblTimeStart.Name = "lblTimeStart"
        lblTimeStart.Size = New Size(96, 13)
        lblTimeStart.TabIndex = 5
        lblTimeStart.Text = "Bearbeitung starten"
        ' 
        ' TimeStart
        ' 
        TimeStart.EditValue = New TimeOnly(12, 0, 0, 0, 0)
        TimeStart.Location = New Point(166, 169)
        TimeStart.Name = "TimeStart"
        TimeStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        TimeStart.Properties.MaskSettings.Set("mask", "t")
        TimeStart.Size = New Size(97, 20)
        TimeStart.TabIndex = 6
        ' 
        ' chkWorkTime
        ' 
        chkWorkTime.Location = New Point(13, 142)
        chkWorkTime.Name = "chkWorkTime"
        chkWorkTime.Properties.Caption = "Bearbeitung nur in folgendem Zeitraum durchführen"
        chkWorkTime.Size = New Size(310, 20)
        chkWorkTime.TabIndex = 4
        ' 
        ' cmdCheckConnection
        ' 
        cmdCheckConnection.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdCheckConnection.Location = New Point(335, 222)
        cmdCheckConnection.Name = "cmdCheckConnection"
        cmdCheckConnection.Size = New Size(164, 24)
        cmdCheckConnection.TabIndex = 9
        cmdCheckConnection.Text = "Verbindung testen"
        ' 
        ' chkDoWorkerItems
        ' 
        chkDoWorkerItems.Location = New Point(13, 90)
        chkDoWorkerItems.Name = "chkDoWorkerItems"
        chkDoWorkerItems.Properties.Caption = "Konfigurierte Aufgaben ausführen (Batch Ex- und Import)"
        chkDoWorkerItems.Size = New Size(474, 20)
        chkDoWorkerItems.TabIndex = 0
        ' 
        ' Service_Bearbeitung
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoScroll = True
        AutoScrollMinSize = New Size(0, 210)
        Controls.Add(chkDoWorkerItems)
        Controls.Add(PanelBearbeitung)
        Name = "Service_Bearbeitung"
        Size = New Size(512, 316)
        PanelBearbeitung.ResumeLayout(False)
        PanelBearbeitung.PerformLayout()
        CType(txtTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkDoWork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkWebConnectionCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TimeEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(TimeStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkWorkTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkDoWorkerItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanelBearbeitung As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents chkWorkTime As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWebConnectionCheck As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdCheckConnection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtTimeout As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents TimeEnde As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents TimeStart As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblTimeEnde As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTimeStart As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDoWorkerItems As DevExpress.XtraEditors.CheckEdit

End Class
