<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Service_Datenpflege_Common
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
        Me.PanelBearbeitung = New DevExpress.XtraEditors.XtraUserControl()
        Me.chkDoWork_Datenpflege_Indizes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_UpdateRefLists = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_UpdateTableVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelBearbeitung.SuspendLayout
        Me.SuspendLayout
        '
        'PanelBearbeitung
        '
        Me.PanelBearbeitung.Controls.Add(Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll)
        Me.PanelBearbeitung.Controls.Add(Me.chkDoWork_Datenpflege_Indizes)
        Me.PanelBearbeitung.Controls.Add(Me.chkDoWork_UpdateRefLists)
        Me.PanelBearbeitung.Controls.Add(Me.chkDoWork_UpdateTableVersion)
        Me.PanelBearbeitung.Controls.Add(Me.chkDoWork_Datenpflege)
        Me.PanelBearbeitung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBearbeitung.Location = New System.Drawing.Point(0, 0)
        Me.PanelBearbeitung.Name = "PanelBearbeitung"
        Me.PanelBearbeitung.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelBearbeitung.Size = New System.Drawing.Size(447, 264)
        Me.PanelBearbeitung.TabIndex = 0
        '
        'chkDoWork_Datenpflege_Indizes
        '
        Me.chkDoWork_Datenpflege_Indizes.Location = New System.Drawing.Point(13, 88)
        Me.chkDoWork_Datenpflege_Indizes.Name = "chkDoWork_Datenpflege_Indizes"
        Me.chkDoWork_Datenpflege_Indizes.Size = New System.Drawing.Size(300, 20)
        Me.chkDoWork_Datenpflege_Indizes.TabIndex = 3
        Me.chkDoWork_Datenpflege_Indizes.Text = "Indizes bei Bedarf für alle Datenbanken optimieren"
        '
        'chkDoWork_UpdateRefLists
        '
        Me.chkDoWork_UpdateRefLists.Location = New System.Drawing.Point(13, 36)
        Me.chkDoWork_UpdateRefLists.Name = "chkDoWork_UpdateRefLists"
        Me.chkDoWork_UpdateRefLists.Size = New System.Drawing.Size(288, 20)
        Me.chkDoWork_UpdateRefLists.TabIndex = 1
        Me.chkDoWork_UpdateRefLists.Text = "Referenzlisten für alle Datenbanken aktualisieren"
        '
        'chkDoWork_UpdateTableVersion
        '
        Me.chkDoWork_UpdateTableVersion.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_UpdateTableVersion.Name = "chkDoWork_UpdateTableVersion"
        Me.chkDoWork_UpdateTableVersion.Size = New System.Drawing.Size(338, 20)
        Me.chkDoWork_UpdateTableVersion.TabIndex = 0
        Me.chkDoWork_UpdateTableVersion.Text = "Tabellenversion bei Bedarf für alle Datenbanken anpassen"
        '
        'chkDoWork_Datenpflege
        '
        Me.chkDoWork_Datenpflege.Location = New System.Drawing.Point(13, 62)
        Me.chkDoWork_Datenpflege.Name = "chkDoWork_Datenpflege"
        Me.chkDoWork_Datenpflege.Size = New System.Drawing.Size(278, 20)
        Me.chkDoWork_Datenpflege.TabIndex = 2
        Me.chkDoWork_Datenpflege.Text = "Datenpflege für alle Datenbanken durchführen"
        '
        'chkDoWork_Datenpflege_ReduceTransactionProtokoll
        '
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Location = New System.Drawing.Point(13, 114)
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Name = "chkDoWork_Datenpflege_ReduceTransactionProtokoll"
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Size = New System.Drawing.Size(322, 20)
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.TabIndex = 4
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Text = "Transaktionsprotokoll für alle Datenbanken verkleinern"
        '
        'Service_Datenpflege_Common
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = true
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 210)
        Me.Controls.Add(Me.PanelBearbeitung)
        Me.Name = "Service_Datenpflege_Common"
        Me.Size = New System.Drawing.Size(447, 264)
        Me.PanelBearbeitung.ResumeLayout(false)
        Me.PanelBearbeitung.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents PanelBearbeitung As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents chkDoWork_Datenpflege_Indizes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_UpdateRefLists As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_UpdateTableVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege_ReduceTransactionProtokoll As DevExpress.XtraEditors.CheckEdit

End Class
