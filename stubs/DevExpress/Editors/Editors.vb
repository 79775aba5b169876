' Replaces the DevExpress control suite (not available here), rebuilt on plain Windows Forms.
Namespace DevExpress.XtraEditors
    Public Class XtraUserControl
        Inherits System.Windows.Forms.UserControl
    End Class
    Public Class XtraForm
        Inherits System.Windows.Forms.Form
    End Class
    Public Class PanelControl
        Inherits System.Windows.Forms.Panel
    End Class
    Public Class LabelControl
        Inherits System.Windows.Forms.Label
    End Class
    Public Class SimpleButton
        Inherits System.Windows.Forms.Button
    End Class
    Public Class CheckEdit
        Inherits System.Windows.Forms.CheckBox
    End Class
    Public Class ListBoxControl
        Inherits System.Windows.Forms.ListBox
    End Class
    Public Class ImageListBoxControl
        Inherits ListBoxControl
    End Class
    Public Class TimeEdit
        Inherits System.Windows.Forms.DateTimePicker
    End Class
    Public Class SplitContainerControl
        Inherits System.Windows.Forms.SplitContainer
    End Class
End Namespace
Namespace DevExpress.XtraLayout
    Public Class LayoutControl
        Inherits System.Windows.Forms.Panel
    End Class
    Public Class BaseLayoutItem
        Inherits System.ComponentModel.Component
    End Class
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
    End Class
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem
    End Class
End Namespace
Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits System.Windows.Forms.Control
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridView
        Inherits System.ComponentModel.Component
        Public Event SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
        Public Event RowCellClick(sender As Object, e As RowCellClickEventArgs)
    End Class
    Public Class RowCellClickEventArgs
        Inherits System.EventArgs
    End Class
End Namespace
Namespace DevExpress.Data
    Public Class SelectionChangedEventArgs
        Inherits System.EventArgs
    End Class
End Namespace
Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
End Namespace
