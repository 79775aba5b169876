' Replaces DevExpress.XtraBars (not available here): bar items and their links, rebuilt on plain Windows Forms.
Namespace DevExpress.XtraBars
    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum
    Public Enum BarItemLinkAlignment
        [Default]
        Left
        Right
    End Enum

    ''' <summary>A command or text shown by the ribbon or the status bar; views follow its changes.</summary>
    Public Class BarItem
        Inherits System.ComponentModel.Component
        Private _Caption As String = ""
        Private _Enabled As Boolean = True
        Private _Visibility As BarItemVisibility = BarItemVisibility.Always
        Public Property Id As Integer
        Public Property Alignment As BarItemLinkAlignment
        Friend Glyph As Image
        Friend LargeGlyph As Image
        Friend Hint As String = ""
        Friend Shortcut As Keys = Keys.None
        Friend Large As Boolean
        ''' <summary>Items of a drop-down button (the style menu).</summary>
        Friend DropDownItems As New List(Of BarItem)
        Friend Event Changed(ByVal Item As BarItem)
        Friend Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(ByVal value As String)
                _Caption = value
                RaiseEvent Changed(Me)
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(ByVal value As Boolean)
                _Enabled = value
                RaiseEvent Changed(Me)
            End Set
        End Property
        Public Property Visibility As BarItemVisibility
            Get
                Return _Visibility
            End Get
            Set(ByVal value As BarItemVisibility)
                _Visibility = value
                RaiseEvent Changed(Me)
            End Set
        End Property
        Friend ReadOnly Property IsVisible As Boolean
            Get
                ' There is no customizing mode here, so OnlyInCustomizing and Never items are
                ' never shown.
                Return _Visibility = BarItemVisibility.Always OrElse _Visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property
        Friend Sub OnChanged()
            RaiseEvent Changed(Me)
        End Sub
        Friend Sub PerformClick(ByVal sender As Object)
            If Not _Enabled Then Return
            ' The event gets a new link on every click, not the link the user clicked, unlike
            ' DevExpress, where e.Link is the clicked link.
            RaiseEvent ItemClick(sender, New ItemClickEventArgs(Me, New BarItemLink(Me)))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Private _Down As Boolean
        ''' <summary>Checked state (shown as a tick in the style menu).</summary>
        Public Property Down As Boolean
            Get
                Return _Down
            End Get
            Set(ByVal value As Boolean)
                _Down = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class BarStaticItem
        Inherits BarItem
    End Class

    Public Class BarItemLink
        Private ReadOnly _Item As BarItem
        Friend Sub New(ByVal Item As BarItem)
            _Item = Item
        End Sub
        Public ReadOnly Property Item As BarItem
            Get
                Return _Item
            End Get
        End Property
    End Class
    Public Class BarButtonItemLink
        Inherits BarItemLink
        Friend Sub New(ByVal Item As BarItem)
            MyBase.New(Item)
        End Sub
    End Class

    ''' <summary>Links shown by a status bar; the owner repaints on any change of the linked items.</summary>
    Public Class BarItemLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of BarItemLink)
        Friend OnChange As Action
        Public Overloads Function Add(ByVal Item As BarItem) As BarItemLink
            Dim oLink As BarItemLink = If(TypeOf Item Is BarButtonItem, New BarButtonItemLink(Item), New BarItemLink(Item))
            AddHandler Item.Changed, Sub(i) OnChange?.Invoke()
            Add(oLink)
            Return oLink
        End Function
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BarItemLink)
            MyBase.InsertItem(index, item)
            OnChange?.Invoke()
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits System.EventArgs
        Private ReadOnly _Item As BarItem
        Private ReadOnly _Link As BarItemLink
        Friend Sub New(ByVal Item As BarItem, ByVal Link As BarItemLink)
            _Item = Item
            _Link = Link
        End Sub
        Public ReadOnly Property Item As BarItem
            Get
                Return _Item
            End Get
        End Property
        Public ReadOnly Property Link As BarItemLink
            Get
                Return _Link
            End Get
        End Property
    End Class
    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class HighlightedLinkChangedEventArgs
        Inherits System.EventArgs
        Private ReadOnly _Link As BarItemLink
        Friend Sub New(ByVal Link As BarItemLink)
            _Link = Link
        End Sub
        ''' <summary>The link under the mouse, Nothing when the mouse left it.</summary>
        Public ReadOnly Property Link As BarItemLink
            Get
                Return _Link
            End Get
        End Property
    End Class
End Namespace
