' Replaces Krypton.Toolkit (not available here).
Namespace Krypton.Toolkit
    Public Class KryptonForm
        Inherits System.Windows.Forms.Form
    End Class
    Public Class KryptonHeader
        Inherits System.Windows.Forms.Panel
    End Class
    Public Class KryptonDataGridView
        Inherits System.Windows.Forms.DataGridView
    End Class
    Public Class ButtonSpecAny
        Inherits System.ComponentModel.Component
        Public Event Click As EventHandler
    End Class
End Namespace
