<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Service_BenutzerSQL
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
        Me.PanelBenutzerSQL = New DevExpress.XtraEditors.XtraUserControl()
        Me.cmdUserSQLRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUserSQLAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDoWork_UserSQL = New DevExpress.XtraEditors.CheckEdit()
        Me.lstSQL = New DevExpress.XtraEditors.ListBoxControl()
        Me.PanelBenutzerSQL.SuspendLayout
        Me.SuspendLayout
        '
        'PanelBenutzerSQL
        '
        Me.PanelBenutzerSQL.Controls.Add(Me.cmdUserSQLRemove)
        Me.PanelBenutzerSQL.Controls.Add(Me.cmdUserSQLAdd)
        Me.PanelBenutzerSQL.Controls.Add(Me.chkDoWork_UserSQL)
        Me.PanelBenutzerSQL.Controls.Add(Me.lstSQL)
        Me.PanelBenutzerSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBenutzerSQL.Location = New System.Drawing.Point(0, 0)
        Me.PanelBenutzerSQL.Name = "PanelBenutzerSQL"
        Me.PanelBenutzerSQL.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelBenutzerSQL.Size = New System.Drawing.Size(578, 360)
        Me.PanelBenutzerSQL.TabIndex = 3
        '
        'cmdUserSQLRemove
        '
        Me.cmdUserSQLRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdUserSQLRemove.Location = New System.Drawing.Point(415, 13)
        Me.cmdUserSQLRemove.Name = "cmdUserSQLRemove"
        Me.cmdUserSQLRemove.Size = New System.Drawing.Size(150, 24)
        Me.cmdUserSQLRemove.TabIndex = 2
        Me.cmdUserSQLRemove.Text = "SQL entfernen"
        '
        'cmdUserSQLAdd
        '
        Me.cmdUserSQLAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdUserSQLAdd.Location = New System.Drawing.Point(259, 13)
        Me.cmdUserSQLAdd.Name = "cmdUserSQLAdd"
        Me.cmdUserSQLAdd.Size = New System.Drawing.Size(150, 24)
        Me.cmdUserSQLAdd.TabIndex = 1
        Me.cmdUserSQLAdd.Text = "SQL hinzufügen"
        '
        'chkDoWork_UserSQL
        '
        Me.chkDoWork_UserSQL.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_UserSQL.Name = "chkDoWork_UserSQL"
        Me.chkDoWork_UserSQL.Size = New System.Drawing.Size(146, 20)
        Me.chkDoWork_UserSQL.TabIndex = 0
        Me.chkDoWork_UserSQL.Text = "Bearbeitung aktivieren"
        '
        'lstSQL
        '
        Me.lstSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstSQL.Location = New System.Drawing.Point(13, 43)
        Me.lstSQL.Name = "lstSQL"
        Me.lstSQL.Size = New System.Drawing.Size(552, 304)
        Me.lstSQL.TabIndex = 3
        '
        'Service_BenutzerSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelBenutzerSQL)
        Me.Name = "Service_BenutzerSQL"
        Me.Size = New System.Drawing.Size(578, 360)
        Me.PanelBenutzerSQL.ResumeLayout(false)
        Me.PanelBenutzerSQL.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents PanelBenutzerSQL As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents cmdUserSQLRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUserSQLAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDoWork_UserSQL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lstSQL As DevExpress.XtraEditors.ListBoxControl

End Class
