<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Log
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
        Me.PanelLog = New DevExpress.XtraEditors.XtraUserControl()
        Me.PanelSendMail = New DevExpress.XtraEditors.XtraUserControl()
        Me.chkSendMail = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSendMailSender = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSendMailEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.PanelProtokoll = New DevExpress.XtraEditors.XtraUserControl()
        Me.cmdSendProtokolle = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdShowProtokolle = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDoWork_LogCloudDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_LogErros = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_LogData = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelExplorer = New DevExpress.XtraEditors.XtraUserControl()
        Me.PanelFiles = New DevExpress.XtraEditors.PanelControl()
        Me.AccordionControl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.AccordionContentProtokolldateien = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        Me.AccordionContentMailVersand = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        Me.AccordionControlProtokolldateien = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AccordionControlMailVersand = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.PanelSendMail.SuspendLayout()
        CType(Me.chkSendMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSendMailSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSendMailEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProtokoll.SuspendLayout()
        CType(Me.chkDoWork_LogCloudDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_LogErros.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoWork_LogData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExplorer.SuspendLayout()
        CType(Me.PanelFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccordionControl.SuspendLayout()
        Me.AccordionContentProtokolldateien.SuspendLayout()
        Me.AccordionContentMailVersand.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelLog
        '
        Me.PanelLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLog.Location = New System.Drawing.Point(0, 93)
        Me.PanelLog.Name = "PanelLog"
        Me.PanelLog.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelLog.Size = New System.Drawing.Size(598, 493)
        Me.PanelLog.TabIndex = 3
        '
        'PanelSendMail
        '
        Me.PanelSendMail.Controls.Add(Me.chkSendMail)
        Me.PanelSendMail.Controls.Add(Me.txtSendMailSender)
        Me.PanelSendMail.Controls.Add(Me.txtSendMailEMail)
        Me.PanelSendMail.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSendMail.Location = New System.Drawing.Point(0, 0)
        Me.PanelSendMail.Name = "PanelSendMail"
        Me.PanelSendMail.Size = New System.Drawing.Size(579, 94)
        Me.PanelSendMail.TabIndex = 9
        '
        'chkSendMail
        '
        Me.chkSendMail.Location = New System.Drawing.Point(13, 5)
        Me.chkSendMail.Name = "chkSendMail"
        Me.chkSendMail.Properties.Caption = "Fehlerprotokolle per E-Mail versenden"
        Me.chkSendMail.Size = New System.Drawing.Size(232, 20)
        Me.chkSendMail.TabIndex = 0
        '
        'txtSendMailSender
        '
        Me.txtSendMailSender.AccessibleName = "Absender-Info"
        Me.txtSendMailSender.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSendMailSender.AllowedChars = ""
        Me.txtSendMailSender.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSendMailSender.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSendMailSender.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtSendMailSender.IsLabelBold = False
        Me.txtSendMailSender.IsLabelVisible = True
        Me.txtSendMailSender.IsReadOnly = False
        Me.txtSendMailSender.Label = "Absender-Info"
        Me.txtSendMailSender.LabelWidth = 120
        Me.txtSendMailSender.Location = New System.Drawing.Point(10, 58)
        Me.txtSendMailSender.MaxLength = 32767
        Me.txtSendMailSender.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSendMailSender.Name = "txtSendMailSender"
        Me.txtSendMailSender.Size = New System.Drawing.Size(554, 21)
        Me.txtSendMailSender.TabIndex = 2
        Me.txtSendMailSender.Value = ""
        '
        'txtSendMailEMail
        '
        Me.txtSendMailEMail.AccessibleName = "E-Mail Adresse"
        Me.txtSendMailEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSendMailEMail.AllowedChars = ""
        Me.txtSendMailEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSendMailEMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSendMailEMail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtSendMailEMail.IsLabelBold = False
        Me.txtSendMailEMail.IsLabelVisible = True
        Me.txtSendMailEMail.IsReadOnly = False
        Me.txtSendMailEMail.Label = "E-Mail Adresse"
        Me.txtSendMailEMail.LabelWidth = 120
        Me.txtSendMailEMail.Location = New System.Drawing.Point(10, 31)
        Me.txtSendMailEMail.MaxLength = 32767
        Me.txtSendMailEMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSendMailEMail.Name = "txtSendMailEMail"
        Me.txtSendMailEMail.Size = New System.Drawing.Size(554, 21)
        Me.txtSendMailEMail.TabIndex = 1
        Me.txtSendMailEMail.Value = ""
        '
        'PanelProtokoll
        '
        Me.PanelProtokoll.Controls.Add(Me.cmdSendProtokolle)
        Me.PanelProtokoll.Controls.Add(Me.cmdShowProtokolle)
        Me.PanelProtokoll.Controls.Add(Me.chkDoWork_LogCloudDetails)
        Me.PanelProtokoll.Controls.Add(Me.chkDoWork_LogErros)
        Me.PanelProtokoll.Controls.Add(Me.chkDoWork_LogData)
        Me.PanelProtokoll.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelProtokoll.Location = New System.Drawing.Point(0, 0)
        Me.PanelProtokoll.Name = "PanelProtokoll"
        Me.PanelProtokoll.Size = New System.Drawing.Size(598, 93)
        Me.PanelProtokoll.TabIndex = 10
        '
        'cmdSendProtokolle
        '
        Me.cmdSendProtokolle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSendProtokolle.Location = New System.Drawing.Point(385, 43)
        Me.cmdSendProtokolle.Name = "cmdSendProtokolle"
        Me.cmdSendProtokolle.Size = New System.Drawing.Size(200, 24)
        Me.cmdSendProtokolle.TabIndex = 9
        Me.cmdSendProtokolle.Text = "Protokolle an melrevik GmbH senden"
        '
        'cmdShowProtokolle
        '
        Me.cmdShowProtokolle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShowProtokolle.Location = New System.Drawing.Point(385, 13)
        Me.cmdShowProtokolle.Name = "cmdShowProtokolle"
        Me.cmdShowProtokolle.Size = New System.Drawing.Size(200, 24)
        Me.cmdShowProtokolle.TabIndex = 10
        Me.cmdShowProtokolle.Text = "Protokolle anzeigen"
        '
        'chkDoWork_LogCloudDetails
        '
        Me.chkDoWork_LogCloudDetails.Location = New System.Drawing.Point(13, 65)
        Me.chkDoWork_LogCloudDetails.Name = "chkDoWork_LogCloudDetails"
        Me.chkDoWork_LogCloudDetails.Properties.Caption = "Cloud-Details-Protokollierung aktivieren"
        Me.chkDoWork_LogCloudDetails.Size = New System.Drawing.Size(243, 20)
        Me.chkDoWork_LogCloudDetails.TabIndex = 5
        '
        'chkDoWork_LogErros
        '
        Me.chkDoWork_LogErros.Location = New System.Drawing.Point(13, 39)
        Me.chkDoWork_LogErros.Name = "chkDoWork_LogErros"
        Me.chkDoWork_LogErros.Properties.Caption = "Fehler-Protokollierung aktivieren"
        Me.chkDoWork_LogErros.Size = New System.Drawing.Size(202, 20)
        Me.chkDoWork_LogErros.TabIndex = 4
        '
        'chkDoWork_LogData
        '
        Me.chkDoWork_LogData.Location = New System.Drawing.Point(13, 13)
        Me.chkDoWork_LogData.Name = "chkDoWork_LogData"
        Me.chkDoWork_LogData.Properties.Caption = "Aktions-Protokollierung aktivieren"
        Me.chkDoWork_LogData.Size = New System.Drawing.Size(210, 20)
        Me.chkDoWork_LogData.TabIndex = 3
        '
        'PanelExplorer
        '
        Me.PanelExplorer.Controls.Add(Me.PanelFiles)
        Me.PanelExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExplorer.Location = New System.Drawing.Point(0, 0)
        Me.PanelExplorer.Name = "PanelExplorer"
        Me.PanelExplorer.Size = New System.Drawing.Size(579, 333)
        Me.PanelExplorer.TabIndex = 11
        '
        'PanelFiles
        '
        Me.PanelFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiles.Location = New System.Drawing.Point(0, 0)
        Me.PanelFiles.Name = "PanelFiles"
        Me.PanelFiles.Size = New System.Drawing.Size(579, 333)
        Me.PanelFiles.TabIndex = 12
        '
        'AccordionControl
        '
        Me.AccordionControl.Controls.Add(Me.AccordionContentProtokolldateien)
        Me.AccordionControl.Controls.Add(Me.AccordionContentMailVersand)
        Me.AccordionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccordionControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.AccordionControlProtokolldateien, Me.AccordionControlMailVersand})
        Me.AccordionControl.ExpandElementMode = DevExpress.XtraBars.Navigation.ExpandElementMode.[Single]
        Me.AccordionControl.Location = New System.Drawing.Point(0, 93)
        Me.AccordionControl.Name = "AccordionControl"
        Me.AccordionControl.ShowFilterControl = DevExpress.XtraBars.Navigation.ShowFilterControl.Hidden
        Me.AccordionControl.ShowGroupExpandButtons = False
        Me.AccordionControl.ShowItemExpandButtons = False
        Me.AccordionControl.Size = New System.Drawing.Size(598, 493)
        Me.AccordionControl.TabIndex = 16
        '
        'AccordionContentProtokolldateien
        '
        Me.AccordionContentProtokolldateien.Controls.Add(Me.PanelExplorer)
        Me.AccordionContentProtokolldateien.Name = "AccordionContentProtokolldateien"
        Me.AccordionContentProtokolldateien.Size = New System.Drawing.Size(579, 333)
        Me.AccordionContentProtokolldateien.SizeMode = DevExpress.XtraBars.Navigation.AccordionContentContainerSizeMode.Fill
        Me.AccordionContentProtokolldateien.TabIndex = 1
        '
        'AccordionContentMailVersand
        '
        Me.AccordionContentMailVersand.Controls.Add(Me.PanelSendMail)
        Me.AccordionContentMailVersand.Name = "AccordionContentMailVersand"
        Me.AccordionContentMailVersand.Size = New System.Drawing.Size(579, 100)
        Me.AccordionContentMailVersand.TabIndex = 4
        '
        'AccordionControlProtokolldateien
        '
        Me.AccordionControlProtokolldateien.ContentContainer = Me.AccordionContentProtokolldateien
        Me.AccordionControlProtokolldateien.Expanded = True
        Me.AccordionControlProtokolldateien.HeaderTemplate.AddRange(New DevExpress.XtraBars.Navigation.HeaderElementInfo() {New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.ContextButtons), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Image), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Text), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.HeaderControl, DevExpress.XtraBars.Navigation.HeaderElementAlignment.Right)})
        Me.AccordionControlProtokolldateien.Name = "AccordionControlProtokolldateien"
        Me.AccordionControlProtokolldateien.Style = DevExpress.XtraBars.Navigation.ElementStyle.Group
        Me.AccordionControlProtokolldateien.Text = "Protokolldateien"
        '
        'AccordionControlMailVersand
        '
        Me.AccordionControlMailVersand.ContentContainer = Me.AccordionContentMailVersand
        Me.AccordionControlMailVersand.Expanded = True
        Me.AccordionControlMailVersand.Name = "AccordionControlMailVersand"
        Me.AccordionControlMailVersand.Style = DevExpress.XtraBars.Navigation.ElementStyle.Group
        Me.AccordionControlMailVersand.Text = "Fehlerprotokolle per E-Mail versenden"
        '
        'Service_Log
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 125)
        Me.Controls.Add(Me.AccordionControl)
        Me.Controls.Add(Me.PanelLog)
        Me.Controls.Add(Me.PanelProtokoll)
        Me.Name = "Service_Log"
        Me.Size = New System.Drawing.Size(598, 586)
        Me.PanelSendMail.ResumeLayout(False)
        CType(Me.chkSendMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSendMailSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSendMailEMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProtokoll.ResumeLayout(False)
        CType(Me.chkDoWork_LogCloudDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_LogErros.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoWork_LogData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExplorer.ResumeLayout(False)
        CType(Me.PanelFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccordionControl.ResumeLayout(False)
        Me.AccordionContentProtokolldateien.ResumeLayout(False)
        Me.AccordionContentMailVersand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelLog As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents PanelSendMail As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents chkSendMail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSendMailSender As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSendMailEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents PanelExplorer As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents PanelProtokoll As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents cmdSendProtokolle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdShowProtokolle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork_LogCloudDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_LogErros As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_LogData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelFiles As DevExpress.XtraEditors.PanelControl
    Friend WithEvents AccordionControl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents AccordionContentProtokolldateien As DevExpress.XtraBars.Navigation.AccordionContentContainer
    Friend WithEvents AccordionControlProtokolldateien As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlMailVersand As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionContentMailVersand As DevExpress.XtraBars.Navigation.AccordionContentContainer
End Class
