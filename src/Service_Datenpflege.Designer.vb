<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Service_Datenpflege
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
        Me.PanelDatenpflege = New DevExpress.XtraEditors.XtraUserControl()
        Me.chkDoWork_Calc_Raster = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege_Indizes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_UpdateRefLists = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_UpdateTableVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege_BirdBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege_BatBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelDatenpflege.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDatenpflege
        '
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Calc_Raster)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Datenpflege_Indizes)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_UpdateRefLists)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_UpdateTableVersion)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Datenpflege_BirdBase)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Datenpflege_BatBase)
        Me.PanelDatenpflege.Controls.Add(Me.chkDoWork_Datenpflege)
        Me.PanelDatenpflege.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatenpflege.Location = New System.Drawing.Point(0, 0)
        Me.PanelDatenpflege.Name = "PanelDatenpflege"
        Me.PanelDatenpflege.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelDatenpflege.Size = New System.Drawing.Size(447, 220)
        Me.PanelDatenpflege.TabIndex = 4
        '
        'chkDoWork_Calc_Raster
        '
        Me.chkDoWork_Calc_Raster.Location = New System.Drawing.Point(13, 62)
        Me.chkDoWork_Calc_Raster.Name = "chkDoWork_Calc_Raster"
        Me.chkDoWork_Calc_Raster.Size = New System.Drawing.Size(277, 20)
        Me.chkDoWork_Calc_Raster.TabIndex = 2
        Me.chkDoWork_Calc_Raster.Text = "Rasterwerte (MTB, LAEA) bei Bedarf berechnen"
        '
        'chkDoWork_Datenpflege_Indizes
        '
        Me.chkDoWork_Datenpflege_Indizes.Location = New System.Drawing.Point(33, 166)
        Me.chkDoWork_Datenpflege_Indizes.Name = "chkDoWork_Datenpflege_Indizes"
        Me.chkDoWork_Datenpflege_Indizes.Size = New System.Drawing.Size(183, 20)
        Me.chkDoWork_Datenpflege_Indizes.TabIndex = 6
        Me.chkDoWork_Datenpflege_Indizes.Text = "Indizes bei Bedarf optimieren"
        '
        'chkDoWork_UpdateRefLists
        '
        Me.chkDoWork_UpdateRefLists.Location = New System.Drawing.Point(13, 36)
        Me.chkDoWork_UpdateRefLists.Name = "chkDoWork_UpdateRefLists"
        Me.chkDoWork_UpdateRefLists.Size = New System.Drawing.Size(172, 20)
        Me.chkDoWork_UpdateRefLists.TabIndex = 1
        Me.chkDoWork_UpdateRefLists.Text = "Referenzlisten aktualisieren"
        '
        'chkDoWork_UpdateTableVersion
        '
        Me.chkDoWork_UpdateTableVersion.Location = New System.Drawing.Point(13, 10)
        Me.chkDoWork_UpdateTableVersion.Name = "chkDoWork_UpdateTableVersion"
        Me.chkDoWork_UpdateTableVersion.Size = New System.Drawing.Size(222, 20)
        Me.chkDoWork_UpdateTableVersion.TabIndex = 0
        Me.chkDoWork_UpdateTableVersion.Text = "Tabellenversion bei Bedarf anpassen"
        '
        'chkDoWork_Datenpflege_BirdBase
        '
        Me.chkDoWork_Datenpflege_BirdBase.Location = New System.Drawing.Point(33, 140)
        Me.chkDoWork_Datenpflege_BirdBase.Name = "chkDoWork_Datenpflege_BirdBase"
        Me.chkDoWork_Datenpflege_BirdBase.Size = New System.Drawing.Size(267, 20)
        Me.chkDoWork_Datenpflege_BirdBase.TabIndex = 5
        Me.chkDoWork_Datenpflege_BirdBase.Text = "Datenpflege für BirdBase-Daten durchführen"
        '
        'chkDoWork_Datenpflege_BatBase
        '
        Me.chkDoWork_Datenpflege_BatBase.Location = New System.Drawing.Point(33, 114)
        Me.chkDoWork_Datenpflege_BatBase.Name = "chkDoWork_Datenpflege_BatBase"
        Me.chkDoWork_Datenpflege_BatBase.Size = New System.Drawing.Size(263, 20)
        Me.chkDoWork_Datenpflege_BatBase.TabIndex = 4
        Me.chkDoWork_Datenpflege_BatBase.Text = "Datenpflege für BatBase-Daten durchführen"
        '
        'chkDoWork_Datenpflege
        '
        Me.chkDoWork_Datenpflege.Location = New System.Drawing.Point(13, 88)
        Me.chkDoWork_Datenpflege.Name = "chkDoWork_Datenpflege"
        Me.chkDoWork_Datenpflege.Size = New System.Drawing.Size(161, 20)
        Me.chkDoWork_Datenpflege.TabIndex = 3
        Me.chkDoWork_Datenpflege.Text = "Datenpflege durchführen"
        '
        'chkDoWork_Datenpflege_ReduceTransactionProtokoll
        '
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Location = New System.Drawing.Point(33, 192)
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Name = "chkDoWork_Datenpflege_ReduceTransactionProtokoll"
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Size = New System.Drawing.Size(205, 20)
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.TabIndex = 7
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Text = "Transaktionsprotokoll verkleinern"
        '
        'Service_Datenpflege
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 170)
        Me.Controls.Add(Me.PanelDatenpflege)
        Me.Name = "Service_Datenpflege"
        Me.Size = New System.Drawing.Size(447, 220)
        Me.PanelDatenpflege.ResumeLayout(False)
        Me.PanelDatenpflege.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelDatenpflege As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents chkDoWork_Datenpflege_Indizes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_UpdateRefLists As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_UpdateTableVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege_BirdBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege_BatBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Calc_Raster As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoWork_Datenpflege_ReduceTransactionProtokoll As DevExpress.XtraEditors.CheckEdit
End Class
