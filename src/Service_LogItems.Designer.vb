<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Service_LogItems
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.AccordionContentMailVersand = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        Me.PanelExplorer = New DevExpress.XtraEditors.XtraUserControl()
        Me.PanelFiles = New DevExpress.XtraEditors.PanelControl()
        Me.AccordionControlMailVersand = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        CType(Me.PanelFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AccordionContentMailVersand
        '
        Me.AccordionContentMailVersand.Name = "AccordionContentMailVersand"
        Me.AccordionContentMailVersand.Size = New System.Drawing.Size(579, 100)
        Me.AccordionContentMailVersand.TabIndex = 4
        '
        'PanelExplorer
        '
        Me.PanelExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExplorer.Location = New System.Drawing.Point(0, 0)
        Me.PanelExplorer.Name = "PanelExplorer"
        Me.PanelExplorer.Size = New System.Drawing.Size(598, 381)
        Me.PanelExplorer.TabIndex = 11
        '
        'PanelFiles
        '
        Me.PanelFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiles.Location = New System.Drawing.Point(0, 0)
        Me.PanelFiles.Name = "PanelFiles"
        Me.PanelFiles.Size = New System.Drawing.Size(565, 164)
        Me.PanelFiles.TabIndex = 12
        '
        'AccordionControlMailVersand
        '
        Me.AccordionControlMailVersand.ContentContainer = Me.AccordionContentMailVersand
        Me.AccordionControlMailVersand.Expanded = True
        Me.AccordionControlMailVersand.Name = "AccordionControlMailVersand"
        Me.AccordionControlMailVersand.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AccordionControlMailVersand.Text = "Fehlerprotokolle per E-Mail versenden"
        '
        'Service_LogItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 125)
        Me.Controls.Add(Me.PanelExplorer)
        Me.Name = "Service_LogItems"
        Me.Size = New System.Drawing.Size(598, 381)
        CType(Me.PanelFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AccordionContentMailVersand As DevExpress.XtraBars.Navigation.AccordionContentContainer
    Friend WithEvents PanelExplorer As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents PanelFiles As DevExpress.XtraEditors.PanelControl
    Friend WithEvents AccordionControlMailVersand As DevExpress.XtraBars.Navigation.AccordionControlElement

End Class
