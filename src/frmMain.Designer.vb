<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitterMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.LayoutControlDataBase = New DevExpress.XtraLayout.LayoutControl()
        Me.grdDataBase = New DevExpress.XtraGrid.GridControl()
        Me.grdViewDataBase = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.RibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterProperties = New DevExpress.XtraEditors.SplitContainerControl()
        Me.LayoutControlAktionen = New DevExpress.XtraLayout.LayoutControl()
        Me.lstProperties = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.LayoutControlGroupAktionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemListeProperties = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlBearbeitung = New DevExpress.XtraLayout.LayoutControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Service_ProxySettings = New NORNERIO.Standard.Controls.DevEx.ProxySettings()
        Me.Service_Bearbeitung = New MBCS_Service_Config.Service_Bearbeitung()
        Me.Service_BenutzerSQL = New MBCS_Service_Config.Service_BenutzerSQL()
        Me.Service_Cloud = New MBCS_Service_Config.Service_Cloud()
        Me.Service_Datenpflege = New MBCS_Service_Config.Service_Datenpflege()
        Me.Service_Datenpflege_Common = New MBCS_Service_Config.Service_Datenpflege_Common()
        Me.Service_DatenRegionen = New MBCS_Service_Config.Service_DatenRegionen()
        Me.Service_DatenTransfer = New MBCS_Service_Config.Service_DatenTransfer()
        Me.Service_DatenTransferTransponiert = New MBCS_Service_Config.Service_DatenTransferTransponiert()
        Me.Service_Geofeatures = New MBCS_Service_Config.Service_Geofeatures()
        Me.Service_LogItems = New MBCS_Service_Config.Service_LogItems()
        Me.Service_LogProperties = New MBCS_Service_Config.Service_LogProperties()
        Me.Service_Sicherungen = New MBCS_Service_Config.Service_Sicherungen()
        Me.Service_Werbeo_Export = New MBCS_Service_Config.Service_Werbeo_Export()
        Me.Service_Werbeo_Import = New MBCS_Service_Config.Service_Werbeo_Import()
        Me.LayoutControlGroupBearbeitung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.DevPanel = New DevExpress.XtraEditors.PanelControl()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.LayoutControlDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlDataBase.SuspendLayout()
        CType(Me.grdDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViewDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterProperties.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterProperties.Panel1.SuspendLayout()
        CType(Me.SplitterProperties.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterProperties.Panel2.SuspendLayout()
        Me.SplitterProperties.SuspendLayout()
        CType(Me.LayoutControlAktionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAktionen.SuspendLayout()
        CType(Me.lstProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAktionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemListeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlBearbeitung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlBearbeitung.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.LayoutControlGroupBearbeitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DevPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DevPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.LayoutControlDataBase)
        Me.SplitterMain.Panel1.MinSize = 200
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.SplitterProperties)
        Me.SplitterMain.Panel2.MinSize = 300
        Me.SplitterMain.Size = New System.Drawing.Size(848, 517)
        Me.SplitterMain.SplitterPosition = 200
        Me.SplitterMain.TabIndex = 2
        '
        'LayoutControlDataBase
        '
        Me.LayoutControlDataBase.Controls.Add(Me.grdDataBase)
        Me.LayoutControlDataBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlDataBase.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlDataBase.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutControlDataBase.Name = "LayoutControlDataBase"
        Me.LayoutControlDataBase.Root = Me.Root
        Me.LayoutControlDataBase.Size = New System.Drawing.Size(848, 200)
        Me.LayoutControlDataBase.TabIndex = 2
        Me.LayoutControlDataBase.Text = "LayoutControl1"
        '
        'grdDataBase
        '
        Me.grdDataBase.Location = New System.Drawing.Point(2, 24)
        Me.grdDataBase.MainView = Me.grdViewDataBase
        Me.grdDataBase.MenuManager = Me.RibbonControl
        Me.grdDataBase.Name = "grdDataBase"
        Me.grdDataBase.Size = New System.Drawing.Size(844, 174)
        Me.grdDataBase.TabIndex = 4
        Me.grdDataBase.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdViewDataBase})
        '
        'grdViewDataBase
        '
        Me.grdViewDataBase.GridControl = Me.grdDataBase
        Me.grdViewDataBase.Name = "grdViewDataBase"
        Me.grdViewDataBase.OptionsView.ShowGroupPanel = False
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(848, 158)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        '
        'RibbonPage
        '
        Me.RibbonPage.Name = "RibbonPage"
        Me.RibbonPage.Text = "RibbonPage1"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 675)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(848, 24)
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(848, 200)
        Me.Root.Text = "MultiBaseCS Service - Datenbankkonfiguration"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.grdDataBase
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(848, 178)
        Me.LayoutControlItem2.TextVisible = False
        '
        'SplitterProperties
        '
        Me.SplitterProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterProperties.IsSplitterFixed = True
        Me.SplitterProperties.Location = New System.Drawing.Point(0, 0)
        Me.SplitterProperties.Name = "SplitterProperties"
        '
        'SplitterProperties.Panel1
        '
        Me.SplitterProperties.Panel1.Controls.Add(Me.LayoutControlAktionen)
        '
        'SplitterProperties.Panel2
        '
        Me.SplitterProperties.Panel2.Controls.Add(Me.LayoutControlBearbeitung)
        Me.SplitterProperties.Size = New System.Drawing.Size(848, 307)
        Me.SplitterProperties.SplitterPosition = 200
        Me.SplitterProperties.TabIndex = 5
        '
        'LayoutControlAktionen
        '
        Me.LayoutControlAktionen.Controls.Add(Me.lstProperties)
        Me.LayoutControlAktionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlAktionen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LayoutControlAktionen.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlAktionen.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutControlAktionen.Name = "LayoutControlAktionen"
        Me.LayoutControlAktionen.Root = Me.LayoutControlGroupAktionen
        Me.LayoutControlAktionen.Size = New System.Drawing.Size(200, 307)
        Me.LayoutControlAktionen.TabIndex = 15
        Me.LayoutControlAktionen.Text = "LayoutControlAktionen"
        '
        'lstProperties
        '
        Me.lstProperties.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lstProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstProperties.Location = New System.Drawing.Point(0, 22)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(200, 285)
        Me.lstProperties.StyleController = Me.LayoutControlAktionen
        Me.lstProperties.TabIndex = 0
        '
        'LayoutControlGroupAktionen
        '
        Me.LayoutControlGroupAktionen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroupAktionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemListeProperties})
        Me.LayoutControlGroupAktionen.Name = "LayoutControlGroupAktionen"
        Me.LayoutControlGroupAktionen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupAktionen.Size = New System.Drawing.Size(200, 307)
        Me.LayoutControlGroupAktionen.Text = "Aktionen"
        '
        'LayoutControlItemListeProperties
        '
        Me.LayoutControlItemListeProperties.Control = Me.lstProperties
        Me.LayoutControlItemListeProperties.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemListeProperties.Name = "LayoutControlItemListeProperties"
        Me.LayoutControlItemListeProperties.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlItemListeProperties.Size = New System.Drawing.Size(200, 285)
        Me.LayoutControlItemListeProperties.TextVisible = False
        '
        'LayoutControlBearbeitung
        '
        Me.LayoutControlBearbeitung.Controls.Add(Me.PanelControl1)
        Me.LayoutControlBearbeitung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlBearbeitung.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlBearbeitung.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutControlBearbeitung.Name = "LayoutControlBearbeitung"
        Me.LayoutControlBearbeitung.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2568, 105, 1024, 668)
        Me.LayoutControlBearbeitung.Root = Me.LayoutControlGroupBearbeitung
        Me.LayoutControlBearbeitung.Size = New System.Drawing.Size(638, 307)
        Me.LayoutControlBearbeitung.TabIndex = 15
        Me.LayoutControlBearbeitung.Text = "LayoutControl1"
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.Service_Bearbeitung)
        Me.PanelControl1.Controls.Add(Me.Service_BenutzerSQL)
        Me.PanelControl1.Controls.Add(Me.Service_Cloud)
        Me.PanelControl1.Controls.Add(Me.Service_Datenpflege)
        Me.PanelControl1.Controls.Add(Me.Service_Datenpflege_Common)
        Me.PanelControl1.Controls.Add(Me.Service_DatenRegionen)
        Me.PanelControl1.Controls.Add(Me.Service_DatenTransfer)
        Me.PanelControl1.Controls.Add(Me.Service_DatenTransferTransponiert)
        Me.PanelControl1.Controls.Add(Me.Service_Geofeatures)
        Me.PanelControl1.Controls.Add(Me.Service_LogItems)
        Me.PanelControl1.Controls.Add(Me.Service_LogProperties)
        Me.PanelControl1.Controls.Add(Me.Service_Sicherungen)
        Me.PanelControl1.Controls.Add(Me.Service_Werbeo_Export)
        Me.PanelControl1.Controls.Add(Me.Service_Werbeo_Import)
        Me.PanelControl1.Controls.Add(Me.Service_ProxySettings)
        Me.PanelControl1.Location = New System.Drawing.Point(2, 24)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(634, 281)
        Me.PanelControl1.TabIndex = 15
        '
        'Service_ProxySettings
        '
        Me.Service_ProxySettings.Adresse = ""
        Me.Service_ProxySettings.AppTitle = "Proxy-Einstellungen"
        Me.Service_ProxySettings.Benutzer = ""
        Me.Service_ProxySettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Service_ProxySettings.Location = New System.Drawing.Point(0, 0)
        Me.Service_ProxySettings.Modus = 1
        Me.Service_ProxySettings.Name = "Service_ProxySettings"
        Me.Service_ProxySettings.Passwort = ""
        Me.Service_ProxySettings.Port = 0
        Me.Service_ProxySettings.Proxy = CType(resources.GetObject("Service_ProxySettings.Proxy"), NORNERIO.Standard.BaseClasses.clsProxyProperties)
        Me.Service_ProxySettings.Size = New System.Drawing.Size(634, 281)
        Me.Service_ProxySettings.TabIndex = 1
        '
        'LayoutControlGroupBearbeitung
        '
        Me.LayoutControlGroupBearbeitung.AllowHtmlStringInCaption = True
        Me.LayoutControlGroupBearbeitung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroupBearbeitung.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.LayoutControlGroupBearbeitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.LayoutControlGroupBearbeitung.Name = "Root"
        Me.LayoutControlGroupBearbeitung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupBearbeitung.Size = New System.Drawing.Size(638, 307)
        Me.LayoutControlGroupBearbeitung.Text = "Bearbeitung"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.PanelControl1
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(638, 285)
        Me.LayoutControlItem1.TextVisible = False
        '
        'Timer
        '
        Me.Timer.Enabled = True
        Me.Timer.Interval = 3000
        '
        'DevPanel
        '
        Me.DevPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DevPanel.Controls.Add(Me.SplitterMain)
        Me.DevPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DevPanel.Location = New System.Drawing.Point(0, 158)
        Me.DevPanel.Name = "DevPanel"
        Me.DevPanel.Size = New System.Drawing.Size(848, 517)
        Me.DevPanel.TabIndex = 5
        Me.DevPanel.TabStop = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 699)
        Me.Controls.Add(Me.DevPanel)
        Me.Controls.Add(Me.RibbonControl)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.IconOptions.Icon = CType(resources.GetObject("frmMain.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "MultiBaseCS Service-Konfiguration"
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.LayoutControlDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlDataBase.ResumeLayout(False)
        CType(Me.grdDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViewDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterProperties.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterProperties.Panel1.ResumeLayout(False)
        CType(Me.SplitterProperties.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterProperties.Panel2.ResumeLayout(False)
        CType(Me.SplitterProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterProperties.ResumeLayout(False)
        CType(Me.LayoutControlAktionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAktionen.ResumeLayout(False)
        CType(Me.lstProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAktionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemListeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlBearbeitung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlBearbeitung.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroupBearbeitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DevPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DevPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SplitterProperties As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents lstProperties As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents Service_ProxySettings As NORNERIO.Standard.Controls.DevEx.ProxySettings
    Friend WithEvents Service_LogItems As Service_LogItems
    Friend WithEvents Service_LogProperties As Service_LogProperties
    Friend WithEvents Service_Geofeatures As Service_Geofeatures
    Friend WithEvents Service_BenutzerSQL As Service_BenutzerSQL
    Friend WithEvents Service_Cloud As Service_Cloud
    Friend WithEvents Service_Bearbeitung As Service_Bearbeitung
    Friend WithEvents Service_Sicherungen As Service_Sicherungen
    Friend WithEvents Service_DatenRegionen As Service_DatenRegionen
    Friend WithEvents Service_DatenTransfer As Service_DatenTransfer
    Friend WithEvents Service_Datenpflege As Service_Datenpflege
    Friend WithEvents SplitterMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents Service_Werbeo_Import As Service_Werbeo_Import
    Friend WithEvents Service_Werbeo_Export As Service_Werbeo_Export
    Friend WithEvents Service_Datenpflege_Common As Service_Datenpflege_Common
    Friend WithEvents Service_DatenTransferTransponiert As Service_DatenTransferTransponiert
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents LayoutControlDataBase As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlAktionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupAktionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemListeProperties As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlBearbeitung As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupBearbeitung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DevPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grdDataBase As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdViewDataBase As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
End Class
