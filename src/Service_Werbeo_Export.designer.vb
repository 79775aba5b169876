<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Werbeo_Export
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
        Me.PanelWerbeo = New DevExpress.XtraEditors.XtraUserControl()
        Me.chkFailOnError = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdResetExport = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheckMapping = New DevExpress.XtraEditors.SimpleButton()
        Me.txtFilter = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtSurvey = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtPortal = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.chkUseNoRealObservers = New DevExpress.XtraEditors.CheckEdit()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtUsername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cmdCheckData = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDoWork = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelWerbeo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelWerbeo
        '
        Me.PanelWerbeo.Controls.Add(Me.chkFailOnError)
        Me.PanelWerbeo.Controls.Add(Me.cmdResetExport)
        Me.PanelWerbeo.Controls.Add(Me.cmdCheckMapping)
        Me.PanelWerbeo.Controls.Add(Me.txtFilter)
        Me.PanelWerbeo.Controls.Add(Me.txtSurvey)
        Me.PanelWerbeo.Controls.Add(Me.txtPortal)
        Me.PanelWerbeo.Controls.Add(Me.chkUseNoRealObservers)
        Me.PanelWerbeo.Controls.Add(Me.txtPassword)
        Me.PanelWerbeo.Controls.Add(Me.txtUsername)
        Me.PanelWerbeo.Controls.Add(Me.cmdCheckData)
        Me.PanelWerbeo.Controls.Add(Me.chkDoWork)
        Me.PanelWerbeo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWerbeo.Location = New System.Drawing.Point(0, 0)
        Me.PanelWerbeo.Name = "PanelWerbeo"
        Me.PanelWerbeo.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelWerbeo.Size = New System.Drawing.Size(609, 341)
        Me.PanelWerbeo.TabIndex = 5
        '
        'chkFailOnError
        '
        Me.chkFailOnError.Location = New System.Drawing.Point(13, 281)
        Me.chkFailOnError.Name = "chkFailOnError"
        Me.chkFailOnError.Size = New System.Drawing.Size(189, 20)
        Me.chkFailOnError.TabIndex = 8
        Me.chkFailOnError.Text = "Export im Fehlerfall abbrechen"
        '
        'cmdResetExport
        '
        Me.cmdResetExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResetExport.Location = New System.Drawing.Point(240, 307)
        Me.cmdResetExport.Name = "cmdResetExport"
        Me.cmdResetExport.Size = New System.Drawing.Size(175, 24)
        Me.cmdResetExport.TabIndex = 9
        Me.cmdResetExport.Text = "Alle Daten neu exportieren"
        '
        'cmdCheckMapping
        '
        Me.cmdCheckMapping.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckMapping.Location = New System.Drawing.Point(421, 307)
        Me.cmdCheckMapping.Name = "cmdCheckMapping"
        Me.cmdCheckMapping.Size = New System.Drawing.Size(175, 24)
        Me.cmdCheckMapping.TabIndex = 10
        Me.cmdCheckMapping.Text = "Arten-Mapping bearbeiten"
        '
        'txtFilter
        '
        Me.txtFilter.AllowedChars = ""
        Me.txtFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFilter.IsLabelBold = False
        Me.txtFilter.IsLabelVisible = True
        Me.txtFilter.IsReadOnly = False
        Me.txtFilter.Label = "Filter"
        Me.txtFilter.LabelWidth = 150
        Me.txtFilter.Location = New System.Drawing.Point(13, 174)
        Me.txtFilter.MaxLength = 0
        Me.txtFilter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(583, 71)
        Me.txtFilter.TabIndex = 6
        Me.txtFilter.Value = ""
        '
        'txtSurvey
        '
        Me.txtSurvey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSurvey.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSurvey.IsLabelBold = False
        Me.txtSurvey.IsLabelVisible = True
        Me.txtSurvey.IsReadOnly = False
        Me.txtSurvey.Label = "Projekt"
        Me.txtSurvey.LabelWidth = 150
        Me.txtSurvey.Location = New System.Drawing.Point(13, 147)
        Me.txtSurvey.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSurvey.Name = "txtSurvey"
        Me.txtSurvey.Size = New System.Drawing.Size(583, 21)
        Me.txtSurvey.TabIndex = 5
        Me.txtSurvey.Value = ""
        '
        'txtPortal
        '
        Me.txtPortal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPortal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPortal.IsLabelBold = False
        Me.txtPortal.IsLabelVisible = True
        Me.txtPortal.IsReadOnly = False
        Me.txtPortal.Label = "Portal"
        Me.txtPortal.LabelWidth = 150
        Me.txtPortal.Location = New System.Drawing.Point(13, 120)
        Me.txtPortal.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPortal.Name = "txtPortal"
        Me.txtPortal.Size = New System.Drawing.Size(583, 21)
        Me.txtPortal.TabIndex = 4
        Me.txtPortal.Value = ""
        '
        'chkUseNoRealObservers
        '
        Me.chkUseNoRealObservers.Location = New System.Drawing.Point(13, 255)
        Me.chkUseNoRealObservers.Name = "chkUseNoRealObservers"
        Me.chkUseNoRealObservers.Size = New System.Drawing.Size(287, 20)
        Me.chkUseNoRealObservers.TabIndex = 7
        Me.chkUseNoRealObservers.Text = "Platzhalter anstatt Beobachternamen verwenden"
        '
        'txtPassword
        '
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = True
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = 150
        Me.txtPassword.Location = New System.Drawing.Point(13, 63)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(583, 21)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Value = ""
        '
        'txtUsername
        '
        Me.txtUsername.AllowedChars = ""
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUsername.IsLabelBold = False
        Me.txtUsername.IsLabelVisible = True
        Me.txtUsername.IsReadOnly = False
        Me.txtUsername.Label = "Benutzername"
        Me.txtUsername.LabelWidth = 150
        Me.txtUsername.Location = New System.Drawing.Point(13, 36)
        Me.txtUsername.MaxLength = 0
        Me.txtUsername.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(583, 21)
        Me.txtUsername.TabIndex = 1
        Me.txtUsername.Value = ""
        '
        'cmdCheckData
        '
        Me.cmdCheckData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckData.Location = New System.Drawing.Point(421, 90)
        Me.cmdCheckData.Name = "cmdCheckData"
        Me.cmdCheckData.Size = New System.Drawing.Size(175, 24)
        Me.cmdCheckData.TabIndex = 3
        Me.cmdCheckData.Text = "Benutzerdaten prüfen"
        '
        'chkDoWork
        '
        Me.chkDoWork.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork.Name = "chkDoWork"
        Me.chkDoWork.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork.TabIndex = 0
        Me.chkDoWork.Text = "Bearbeitung aktivieren"
        '
        'Service_Werbeo_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 341)
        Me.Controls.Add(Me.PanelWerbeo)
        Me.Name = "Service_Werbeo_Export"
        Me.Size = New System.Drawing.Size(609, 341)
        Me.PanelWerbeo.ResumeLayout(False)
        Me.PanelWerbeo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelWerbeo As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtUsername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cmdCheckData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseNoRealObservers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSurvey As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtPortal As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtFilter As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents cmdCheckMapping As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdResetExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkFailOnError As DevExpress.XtraEditors.CheckEdit

End Class
