' Replaces the vendor's own NORNERIO libraries (not available here).
Namespace NORNERIO.Standard.Controls.DevEx
    Public Class EingabeDev
        Inherits System.Windows.Forms.UserControl
        Public Event ValueChanged(Sender As Object)
        Public Event ButtonClick(Sender As Object)
    End Class
    Public Class EingabeText
        Inherits EingabeDev
    End Class
    Public Class EingabeTextMemo
        Inherits EingabeDev
    End Class
    Public Class EingabeTextButton
        Inherits EingabeDev
    End Class
    Public Class EingabePassword
        Inherits EingabeDev
    End Class
    Public Class EingabeComboListBox
        Inherits EingabeDev
    End Class
    Public Class EingabeFileDialog
        Inherits EingabeDev
        Public Event FileDialogFinished()
        Public Event FileValidating(Sender As Object, ByRef Cancel As Boolean)
    End Class
    Public Class ProxySettings
        Inherits System.Windows.Forms.UserControl
    End Class
    Public Class FormFooterDev
        Inherits System.Windows.Forms.UserControl
        Public Event OKButtonClick()
        Public Event CancelButtonClick()
    End Class
End Namespace
Namespace NORNERIO.Standard.Controls
    Public Class FormFooter
        Inherits System.Windows.Forms.UserControl
        Public Event OKButtonClick()
        Public Event CancelButtonClick()
    End Class
End Namespace
Namespace NORNERIO.Standard.GIS.Controls.DevEx
    Public Class Combo_EPSG
        Inherits NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    End Class
End Namespace
Namespace NORNERIO.Standard.Components.Forms
    Public Class frmShowLogsSimple
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
