<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Werbeo_Import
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
        PanelWerbeo = New DevExpress.XtraEditors.XtraUserControl()
        cmdResetImport = New DevExpress.XtraEditors.SimpleButton()
        cmdCheckMapping = New DevExpress.XtraEditors.SimpleButton()
        txtHerkunft = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        txtDatumStart = New NORNERIO.Standard.Controls.DevEx.EingabeDev()
        txtDatumEnde = New NORNERIO.Standard.Controls.DevEx.EingabeDev()
        chkWriteDataToUserFields = New DevExpress.XtraEditors.CheckEdit()
        chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyProtectedArten = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyArten = New DevExpress.XtraEditors.CheckEdit()
        chkOnlyCoords = New DevExpress.XtraEditors.CheckEdit()
        txtSurvey = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtPortal = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        txtUsername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        cmdCheckData = New DevExpress.XtraEditors.SimpleButton()
        chkDoWork = New DevExpress.XtraEditors.CheckEdit()
        PanelWerbeo.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanelWerbeo
        ' 
        PanelWerbeo.Controls.Add(cmdResetImport)
        PanelWerbeo.Controls.Add(cmdCheckMapping)
        PanelWerbeo.Controls.Add(txtDatumEnde)
        PanelWerbeo.Controls.Add(txtDatumStart)
        PanelWerbeo.Controls.Add(txtHerkunft)
        PanelWerbeo.Controls.Add(chkWriteDataToUserFields)
        PanelWerbeo.Controls.Add(chkChangedBeobachtungen)
        PanelWerbeo.Controls.Add(chkOnlyProtectedArten)
        PanelWerbeo.Controls.Add(chkOnlyArten)
        PanelWerbeo.Controls.Add(chkOnlyCoords)
        PanelWerbeo.Controls.Add(txtSurvey)
        PanelWerbeo.Controls.Add(txtPortal)
        PanelWerbeo.Controls.Add(txtPassword)
        PanelWerbeo.Controls.Add(txtUsername)
        PanelWerbeo.Controls.Add(cmdCheckData)
        PanelWerbeo.Controls.Add(chkDoWork)
        PanelWerbeo.Dock = DockStyle.Fill
        PanelWerbeo.Location = New Point(0, 0)
        PanelWerbeo.Name = "PanelWerbeo"
        PanelWerbeo.Padding = New Padding(10)
        PanelWerbeo.Size = New Size(733, 423)
        PanelWerbeo.TabIndex = 4
        ' 
        ' cmdResetImport
        ' 
        cmdResetImport.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdResetImport.Location = New Point(364, 389)
        cmdResetImport.Name = "cmdResetImport"
        cmdResetImport.Size = New Size(175, 24)
        cmdResetImport.TabIndex = 14
        cmdResetImport.Text = "Alle Daten neu importieren"
        ' 
        ' cmdCheckMapping
        ' 
        cmdCheckMapping.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdCheckMapping.Location = New Point(545, 389)
        cmdCheckMapping.Name = "cmdCheckMapping"
        cmdCheckMapping.Size = New Size(175, 24)
        cmdCheckMapping.TabIndex = 15
        cmdCheckMapping.Text = "Arten-Mapping bearbeiten"
        ' 
        ' txtHerkunft
        ' 
        txtHerkunft.AllowedChars = ""
        txtHerkunft.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtHerkunft.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtHerkunft.IsLabelBold = False
        txtHerkunft.IsLabelVisible = True
        txtHerkunft.IsReadOnly = True
        txtHerkunft.Label = "Herkunft"
        txtHerkunft.LabelWidth = 150
        txtHerkunft.Location = New Point(13, 228)
        txtHerkunft.MaxLength = 0
        txtHerkunft.MinimumSize = New Size(0, 21)
        txtHerkunft.Name = "txtHerkunft"
        txtHerkunft.Size = New Size(707, 21)
        txtHerkunft.TabIndex = 8
        txtHerkunft.Value = ""
        ' 
        ' txtDatumStart
        ' 
        txtDatumStart.AllowedChars = "0123456789."
        txtDatumStart.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtDatumStart.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtDatumStart.IsLabelBold = False
        txtDatumStart.IsLabelVisible = True
        txtDatumStart.IsReadOnly = False
        txtDatumStart.Label = "Startdatum"
        txtDatumStart.LabelWidth = 150
        txtDatumStart.Location = New Point(13, 174)
        txtDatumStart.MaxLength = 10
        txtDatumStart.MinimumSize = New Size(0, 21)
        txtDatumStart.Name = "txtDatumStart"
        txtDatumStart.Size = New Size(707, 21)
        txtDatumStart.TabIndex = 6
        txtDatumStart.Type = NORNERIO.Standard.Controls.DevEx.EingabeDev.eType.PickerDate
        txtDatumStart.Value = ""
        ' 
        ' txtDatumEnde
        ' 
        txtDatumEnde.AllowedChars = "0123456789."
        txtDatumEnde.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtDatumEnde.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtDatumEnde.IsLabelBold = False
        txtDatumEnde.IsLabelVisible = True
        txtDatumEnde.IsReadOnly = False
        txtDatumEnde.Label = "Enddatum"
        txtDatumEnde.LabelWidth = 150
        txtDatumEnde.Location = New Point(13, 201)
        txtDatumEnde.MaxLength = 10
        txtDatumEnde.MinimumSize = New Size(0, 21)
        txtDatumEnde.Name = "txtDatumEnde"
        txtDatumEnde.Size = New Size(707, 21)
        txtDatumEnde.TabIndex = 7
        txtDatumEnde.Type = NORNERIO.Standard.Controls.DevEx.EingabeDev.eType.PickerDate
        txtDatumEnde.Value = ""
        ' 
        ' chkWriteDataToUserFields
        ' 
        chkWriteDataToUserFields.Location = New Point(13, 363)
        chkWriteDataToUserFields.Name = "chkWriteDataToUserFields"
        chkWriteDataToUserFields.Size = New Size(307, 20)
        chkWriteDataToUserFields.TabIndex = 13
        chkWriteDataToUserFields.Text = "Weitere Daten in einzelne Zusatzfelder übernehmen"
        ' 
        ' chkChangedBeobachtungen
        ' 
        chkChangedBeobachtungen.Location = New Point(13, 259)
        chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        chkChangedBeobachtungen.Size = New Size(243, 20)
        chkChangedBeobachtungen.TabIndex = 9
        chkChangedBeobachtungen.Text = "Geänderte Beobachtungen übernehmen"
        ' 
        ' chkOnlyProtectedArten
        ' 
        chkOnlyProtectedArten.Checked = True
        chkOnlyProtectedArten.CheckState = CheckState.Checked
        chkOnlyProtectedArten.Location = New Point(13, 337)
        chkOnlyProtectedArten.Name = "chkOnlyProtectedArten"
        chkOnlyProtectedArten.Size = New Size(325, 20)
        chkOnlyProtectedArten.TabIndex = 12
        chkOnlyProtectedArten.Text = "Nur Beobachtungen mit geschützten Arten importieren"
        ' 
        ' chkOnlyArten
        ' 
        chkOnlyArten.Checked = True
        chkOnlyArten.CheckState = CheckState.Checked
        chkOnlyArten.Location = New Point(13, 311)
        chkOnlyArten.Name = "chkOnlyArten"
        chkOnlyArten.Size = New Size(354, 20)
        chkOnlyArten.TabIndex = 11
        chkOnlyArten.Text = "Nur Beobachtungen mit gültiger Artenzordnung importieren"
        ' 
        ' chkOnlyCoords
        ' 
        chkOnlyCoords.Checked = True
        chkOnlyCoords.CheckState = CheckState.Checked
        chkOnlyCoords.Location = New Point(13, 285)
        chkOnlyCoords.Name = "chkOnlyCoords"
        chkOnlyCoords.Size = New Size(292, 20)
        chkOnlyCoords.TabIndex = 10
        chkOnlyCoords.Text = "Nur Beobachtungen mit Koordinaten importieren"
        ' 
        ' txtSurvey
        ' 
        txtSurvey.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtSurvey.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtSurvey.IsLabelBold = False
        txtSurvey.IsLabelVisible = True
        txtSurvey.IsReadOnly = False
        txtSurvey.Label = "Projekt"
        txtSurvey.LabelWidth = 150
        txtSurvey.Location = New Point(13, 147)
        txtSurvey.MinimumSize = New Size(0, 21)
        txtSurvey.Name = "txtSurvey"
        txtSurvey.Size = New Size(707, 21)
        txtSurvey.TabIndex = 5
        txtSurvey.Value = ""
        ' 
        ' txtPortal
        ' 
        txtPortal.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtPortal.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtPortal.IsLabelBold = False
        txtPortal.IsLabelVisible = True
        txtPortal.IsReadOnly = False
        txtPortal.Label = "Portal"
        txtPortal.LabelWidth = 150
        txtPortal.Location = New Point(13, 120)
        txtPortal.MinimumSize = New Size(0, 21)
        txtPortal.Name = "txtPortal"
        txtPortal.Size = New Size(707, 21)
        txtPortal.TabIndex = 4
        txtPortal.Value = ""
        ' 
        ' txtPassword
        ' 
        txtPassword.AllowedChars = ""
        txtPassword.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtPassword.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtPassword.IsLabelBold = False
        txtPassword.IsLabelVisible = True
        txtPassword.IsReadOnly = False
        txtPassword.Label = "Kennwort"
        txtPassword.LabelWidth = 150
        txtPassword.Location = New Point(13, 63)
        txtPassword.MaxLength = 0
        txtPassword.MinimumSize = New Size(0, 21)
        txtPassword.Name = "txtPassword"
        txtPassword.Size = New Size(707, 21)
        txtPassword.TabIndex = 2
        txtPassword.Value = ""
        ' 
        ' txtUsername
        ' 
        txtUsername.AllowedChars = ""
        txtUsername.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtUsername.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtUsername.IsLabelBold = False
        txtUsername.IsLabelVisible = True
        txtUsername.IsReadOnly = False
        txtUsername.Label = "Benutzername"
        txtUsername.LabelWidth = 150
        txtUsername.Location = New Point(13, 36)
        txtUsername.MaxLength = 0
        txtUsername.MinimumSize = New Size(0, 21)
        txtUsername.Name = "txtUsername"
        txtUsername.Size = New Size(707, 21)
        txtUsername.TabIndex = 1
        txtUsername.Value = ""
        ' 
        ' cmdCheckData
        ' 
        cmdCheckData.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdCheckData.Location = New Point(545, 90)
        cmdCheckData.Name = "cmdCheckData"
        cmdCheckData.Size = New Size(175, 24)
        cmdCheckData.TabIndex = 3
        cmdCheckData.Text = "Benutzerdaten prüfen"
        ' 
        ' chkDoWork
        ' 
        chkDoWork.Location = New Point(13, 10)
        chkDoWork.Name = "chkDoWork"
        chkDoWork.Size = New Size(146, 20)
        chkDoWork.TabIndex = 0
        chkDoWork.Text = "Bearbeitung aktivieren"
        ' 
        ' Service_Werbeo_Import
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoScroll = True
        AutoScrollMinSize = New Size(0, 423)
        Controls.Add(PanelWerbeo)
        Name = "Service_Werbeo_Import"
        Size = New Size(733, 423)
        PanelWerbeo.ResumeLayout(False)
        PanelWerbeo.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanelWerbeo As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtUsername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cmdCheckData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSurvey As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtPortal As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents chkWriteDataToUserFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyProtectedArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOnlyCoords As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cmdCheckMapping As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdResetImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDatumStart As NORNERIO.Standard.Controls.DevEx.EingabeDev
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.DevEx.EingabeDev

End Class
