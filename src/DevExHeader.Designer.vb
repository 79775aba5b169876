<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DevExHeader
    Inherits DevExpress.XtraEditors.PanelControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        SuspendLayout()
        ' 
        ' DevExHeader
        ' 
        Name = "DevExHeader"
        Size = New System.Drawing.Size(236, 50)
        ResumeLayout(False)

    End Sub
End Class
