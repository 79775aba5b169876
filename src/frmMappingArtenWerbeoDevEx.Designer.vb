<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMappingArtenWerbeoDevEx
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.AccordionControlElement = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AccordionContentContainer1 = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        Me.DataGrid_ArtMapping = New DevExpress.XtraGrid.GridControl()
        Me.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.AccordionControl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.AccordionContentContainer1.SuspendLayout()
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccordionControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'AccordionControlElement
        '
        Me.AccordionControlElement.ContentContainer = Me.AccordionContentContainer1
        Me.AccordionControlElement.Expanded = True
        Me.AccordionControlElement.HeaderTemplate.AddRange(New DevExpress.XtraBars.Navigation.HeaderElementInfo() {New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.HeaderControl), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Image), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Text), New DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.ContextButtons, DevExpress.XtraBars.Navigation.HeaderElementAlignment.Left)})
        Me.AccordionControlElement.Name = "AccordionControlElement"
        Me.AccordionControlElement.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AccordionControlElement.Text = "Arten-Mapping"
        '
        'AccordionContentContainer1
        '
        Me.AccordionContentContainer1.Controls.Add(Me.DataGrid_ArtMapping)
        Me.AccordionContentContainer1.Name = "AccordionContentContainer1"
        Me.AccordionContentContainer1.Size = New System.Drawing.Size(879, 542)
        Me.AccordionContentContainer1.SizeMode = DevExpress.XtraBars.Navigation.AccordionContentContainerSizeMode.Auto
        Me.AccordionContentContainer1.TabIndex = 1
        '
        'DataGrid_ArtMapping
        '
        Me.DataGrid_ArtMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_ArtMapping.MainView = Me.GridView
        Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
        Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(879, 542)
        Me.DataGrid_ArtMapping.TabIndex = 0
        Me.DataGrid_ArtMapping.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView})
        '
        'GridView
        '
        Me.GridView.GridControl = Me.DataGrid_ArtMapping
        Me.GridView.Name = "GridView"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 530)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Schließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(898, 38)
        Me.FormFooter.TabIndex = 1
        '
        'AccordionControl
        '
        Me.AccordionControl.Controls.Add(Me.AccordionContentContainer1)
        Me.AccordionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccordionControl.ElementPositionOnExpanding = DevExpress.XtraBars.Navigation.ElementPositionOnExpanding.Last
        Me.AccordionControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.AccordionControlElement})
        Me.AccordionControl.ExpandElementMode = DevExpress.XtraBars.Navigation.ExpandElementMode.Multiple
        Me.AccordionControl.Location = New System.Drawing.Point(0, 0)
        Me.AccordionControl.Name = "AccordionControl"
        Me.AccordionControl.ShowFilterControl = DevExpress.XtraBars.Navigation.ShowFilterControl.Always
        Me.AccordionControl.ShowGroupExpandButtons = False
        Me.AccordionControl.ShowItemExpandButtons = False
        Me.AccordionControl.Size = New System.Drawing.Size(898, 568)
        Me.AccordionControl.TabIndex = 15
        '
        'frmMappingArtenWerbeoDevEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(898, 568)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.AccordionControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMappingArtenWerbeoDevEx"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Artenmapping MultiBaseCS <-> Werbeo"
        Me.AccordionContentContainer1.ResumeLayout(False)
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccordionControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AccordionControl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents AccordionContentContainer1 As DevExpress.XtraBars.Navigation.AccordionContentContainer
    Friend WithEvents AccordionControlElement As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents DataGrid_ArtMapping As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooterDev
End Class
