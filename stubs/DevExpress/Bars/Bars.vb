' Replaces the DevExpress control suite (not available here), rebuilt on plain Windows Forms.
Namespace DevExpress.XtraBars
    Public Class BarItem
        Inherits System.ComponentModel.Component
    End Class
    Public Class BarStaticItem
        Inherits BarItem
    End Class
    Public Class HighlightedLinkChangedEventArgs
        Inherits System.EventArgs
    End Class
End Namespace
Namespace DevExpress.XtraBars.Ribbon
    Public Class RibbonForm
        Inherits System.Windows.Forms.Form
    End Class
    Public Class RibbonControl
        Inherits System.Windows.Forms.Control
    End Class
    Public Class RibbonPage
        Inherits System.ComponentModel.Component
    End Class
    Public Class RibbonStatusBar
        Inherits System.Windows.Forms.Control
    End Class
End Namespace
Namespace DevExpress.XtraBars.Navigation
    Public Class AccordionControl
        Inherits System.Windows.Forms.Control
    End Class
    Public Class AccordionControlElement
        Inherits System.ComponentModel.Component
    End Class
    Public Class AccordionContentContainer
        Inherits System.Windows.Forms.Panel
    End Class
End Namespace
