' Replaces DevExpress.XtraBars.Ribbon (not available here): ribbon form, ribbon with tabs, groups and buttons, status bar.
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraBars.Ribbon
    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    ''' <summary>A form with the ribbon docked on top and the status bar at the bottom; runs the ribbon's shortcuts.</summary>
    Public Class RibbonForm
        Inherits System.Windows.Forms.Form
        Private _Ribbon As RibbonControl
        Private _StatusBar As RibbonStatusBar
        Private ReadOnly _IconOptions As DevExpress.XtraEditors.FormIconOptions

        Public Sub New()
            _IconOptions = New DevExpress.XtraEditors.FormIconOptions(Me)
        End Sub

        Public Property Ribbon As RibbonControl
            Get
                Return _Ribbon
            End Get
            Set(ByVal value As RibbonControl)
                _Ribbon = value
                ' The ribbon is only docked to the top of the client area. DevExpress's RibbonForm
                ' draws the ribbon into the window's title bar.
                If value IsNot Nothing Then value.Dock = DockStyle.Top
            End Set
        End Property
        Public Property StatusBar As RibbonStatusBar
            Get
                Return _StatusBar
            End Get
            Set(ByVal value As RibbonStatusBar)
                _StatusBar = value
                If value IsNot Nothing Then value.Dock = DockStyle.Bottom
            End Set
        End Property
        Public ReadOnly Property IconOptions As DevExpress.XtraEditors.FormIconOptions
            Get
                Return _IconOptions
            End Get
        End Property

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If _Ribbon IsNot Nothing AndAlso _Ribbon.ProcessShortcut(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            UserLookAndFeel.ApplyDefault(Me)
            MyBase.OnLoad(e)
        End Sub
    End Class

    Public Class RibbonBarManager
        ''' <summary>Raised when the mouse enters a ribbon button (Link = its link) or leaves it (Link = Nothing).</summary>
        Public Event HighlightedLinkChanged(ByVal sender As Object, ByVal e As HighlightedLinkChangedEventArgs)
        Friend Sub OnHighlight(ByVal Link As BarItemLink)
            RaiseEvent HighlightedLinkChanged(Me, New HighlightedLinkChangedEventArgs(Link))
        End Sub
    End Class

    Public Class RibbonPage
        Inherits System.ComponentModel.Component
        Private _Text As String = ""
        Private _Visible As Boolean = True
        Friend Owner As RibbonControl
        Friend ReadOnly Groups As New List(Of RibbonPageGroup)
        Public Property Name As String
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
                Owner?.Rebuild()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
                Owner?.Rebuild()
            End Set
        End Property
        Friend Sub AddGroup(ByVal Group As RibbonPageGroup)
            Group.Page = Me
            Groups.Add(Group)
            Owner?.Rebuild()
        End Sub
    End Class

    Public Class RibbonPageGroup
        Inherits System.ComponentModel.Component
        Friend Page As RibbonPage
        Friend Text As String = ""
        Friend Visible As Boolean = True
        Friend ReadOnly Items As New List(Of BarItem)
        Friend Sub AddItem(ByVal Item As BarItem)
            Items.Add(Item)
            Page?.Owner?.Rebuild()
        End Sub
    End Class

    Public Class RibbonPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPage)
        Private ReadOnly _Owner As RibbonControl
        Friend Sub New(ByVal Owner As RibbonControl)
            _Owner = Owner
        End Sub
        Public Sub AddRange(ByVal Pages As RibbonPage())
            For Each oPage As RibbonPage In Pages
                Add(oPage)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RibbonPage)
            MyBase.InsertItem(index, item)
            item.Owner = _Owner
            _Owner.Rebuild()
        End Sub
    End Class

    Public Class RibbonBarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
        Public Sub AddRange(ByVal Items As BarItem())
            For Each oItem As BarItem In Items
                Add(oItem)
            Next
        End Sub
    End Class

    ''' <summary>Tab strip on top (one tab per visible page), the selected page's groups below: buttons with caption, group caption underneath.</summary>
    Public Class RibbonControl
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize, ISkinnable
        Private Const cTabHeight As Integer = 26
        Private Const cPageHeight As Integer = 96
        Private Const cCaptionHeight As Integer = 18
        Private ReadOnly _PageHost As New Panel With {.Dock = DockStyle.Bottom, .Height = cPageHeight + SystemInformation.HorizontalScrollBarHeight, .AutoScroll = True}
        Private ReadOnly _Manager As New RibbonBarManager
        Private ReadOnly _ToolTip As New ToolTip
        Private ReadOnly _Menu As New ContextMenuStrip
        Private ReadOnly _Buttons As New List(Of KeyValuePair(Of BarItem, Button))
        Private ReadOnly _Watched As New HashSet(Of BarItem)
        Private ReadOnly _Tabs As New List(Of KeyValuePair(Of RibbonPage, Rectangle))
        Private _Selected As RibbonPage
        Private _InitCount As Integer

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Pages = New RibbonPageCollection(Me)
            Controls.Add(_PageHost)
            Height = cTabHeight + cPageHeight
        End Sub

        Public ReadOnly Property Pages As RibbonPageCollection
        Public ReadOnly Property Items As New RibbonBarItems
        ''' <summary>
        ''' Nothing uses this item, so the ribbon cannot be collapsed here.
        ''' </summary>
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public Property MaxItemId As Integer
        Public Property StatusBar As RibbonStatusBar
        ''' <summary>
        ''' This and the properties down to ShowDisplayOptionsMenuButton are only stored. No
        ''' application button, quick access toolbar, customization or display options menu is
        ''' drawn, unlike in DevExpress.
        ''' </summary>
        Public Property ShowApplicationButton As DevExpress.Utils.DefaultBoolean
        Public Property ApplicationButtonText As String
        Public Property ApplicationCaption As String
        Public Property ShowToolbarCustomizeItem As Boolean
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation
        Public Property AllowCustomization As Boolean
        Public Property ShowDisplayOptionsMenuButton As DevExpress.Utils.DefaultBoolean
        Public ReadOnly Property Manager As RibbonBarManager
            Get
                Return _Manager
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _InitCount += 1
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _InitCount -= 1
            Rebuild()
        End Sub

        ''' <summary>The ribbon keeps its own height; the groups scroll sideways when the window is narrower than they are.</summary>
        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, cTabHeight + _PageHost.Height, specified)
        End Sub

        ''' <summary>Runs the click of the enabled, visible item with this shortcut.</summary>
        Friend Function ProcessShortcut(ByVal KeyData As Keys) As Boolean
            For Each oItem As BarItem In Items
                If oItem.Shortcut <> Keys.None AndAlso oItem.Shortcut = KeyData AndAlso oItem.Enabled AndAlso oItem.IsVisible Then
                    oItem.PerformClick(_Manager)
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Recreates the buttons of the selected page.</summary>
        Friend Sub Rebuild()
            If _InitCount > 0 Then Return
            Dim oVisible As List(Of RibbonPage) = Pages.Where(Function(p) p.Visible).ToList()
            If _Selected Is Nothing OrElse Not oVisible.Contains(_Selected) Then _Selected = oVisible.FirstOrDefault()
            _Buttons.Clear()
            For Each oOld As Control In _PageHost.Controls.Cast(Of Control).ToList()
                oOld.Dispose()
            Next
            Dim x As Integer = 0
            If _Selected IsNot Nothing Then
                For Each oGroup As RibbonPageGroup In _Selected.Groups.Where(Function(g) g.Visible)
                    Dim oView As New RibbonGroupView With {.Caption = oGroup.Text, .Left = x, .Top = 0, .Height = cPageHeight}
                    LayoutGroup(oGroup, oView)
                    _PageHost.Controls.Add(oView)
                    x += oView.Width
                Next
            End If
            Invalidate()
        End Sub

        Private Sub LayoutGroup(ByVal oGroup As RibbonPageGroup, ByVal oView As RibbonGroupView)
            Dim x As Integer = 4
            Dim oColumn As New List(Of Button)
            Dim EndColumn = Sub()
                                If oColumn.Count = 0 Then Return
                                Dim w As Integer = oColumn.Max(Function(b) b.Width)
                                oColumn.ForEach(Sub(b) b.Width = w)
                                x += w + 2
                                oColumn.Clear()
                            End Sub
            For Each oItem As BarItem In oGroup.Items.Where(Function(i) i.IsVisible)
                Dim oButton As Button = MakeButton(oItem)
                If oItem.Large Then
                    EndColumn()
                    oButton.Location = New Point(x, 2)
                    x += oButton.Width + 2
                Else
                    oButton.Location = New Point(x, 3 + oColumn.Count * 24)
                    oColumn.Add(oButton)
                    If oColumn.Count = 3 Then EndColumn()
                End If
                oView.Controls.Add(oButton)
            Next
            EndColumn()
            oView.Width = Math.Max(x + 4, TextRenderer.MeasureText(oGroup.Text, Font).Width + 16)
        End Sub

        Private Function MakeButton(ByVal oItem As BarItem) As Button
            Dim oButton As New Button With {.FlatStyle = FlatStyle.Flat, .TabStop = False, .Tag = oItem}
            oButton.FlatAppearance.BorderSize = 0
            oButton.FlatAppearance.MouseOverBackColor = UserLookAndFeel.Default.ActiveStyle.HotColor
            If oItem.Large Then
                oButton.Image = oItem.LargeGlyph
                oButton.TextImageRelation = TextImageRelation.ImageAboveText
                oButton.ImageAlign = ContentAlignment.TopCenter
                oButton.TextAlign = ContentAlignment.BottomCenter
                oButton.Size = New Size(Math.Max(54, TextRenderer.MeasureText(oItem.Caption, Font).Width + 14), cPageHeight - cCaptionHeight - 4)
            Else
                oButton.Image = oItem.Glyph
                oButton.TextImageRelation = TextImageRelation.ImageBeforeText
                oButton.ImageAlign = ContentAlignment.MiddleLeft
                oButton.TextAlign = ContentAlignment.MiddleLeft
                oButton.Size = New Size(TextRenderer.MeasureText(SmallText(oItem), Font).Width + 34, 23)
            End If
            AddHandler oButton.Click, Sub(s, e) OnButtonClick(oItem, oButton)
            ' A new link object is passed on each mouse enter, so handlers can't compare links by
            ' reference. Compare Link.Item instead.
            AddHandler oButton.MouseEnter, Sub(s, e) _Manager.OnHighlight(New BarButtonItemLink(oItem))
            AddHandler oButton.MouseLeave, Sub(s, e) _Manager.OnHighlight(Nothing)
            _ToolTip.SetToolTip(oButton, oItem.Hint)
            UpdateButton(oItem, oButton)
            _Buttons.Add(New KeyValuePair(Of BarItem, Button)(oItem, oButton))
            If _Watched.Add(oItem) Then AddHandler oItem.Changed, AddressOf ItemChanged
            Return oButton
        End Function

        Private Shared Function SmallText(ByVal oItem As BarItem) As String
            Return oItem.Caption.Replace(vbNewLine, " ")
        End Function

        Private Sub UpdateButton(ByVal oItem As BarItem, ByVal oButton As Button)
            oButton.Text = If(oItem.Large, oItem.Caption, SmallText(oItem))
            oButton.Enabled = oItem.Enabled
            oButton.Visible = oItem.IsVisible
        End Sub

        Private Sub ItemChanged(ByVal oItem As BarItem)
            For Each oButton As KeyValuePair(Of BarItem, Button) In _Buttons
                If oButton.Key Is oItem Then UpdateButton(oItem, oButton.Value)
            Next
        End Sub

        ''' <summary>A button with sub items (the style menu) opens them as a menu; the others raise their click.</summary>
        Private Sub OnButtonClick(ByVal oItem As BarItem, ByVal oButton As Button)
            If oItem.DropDownItems.Count = 0 Then
                oItem.PerformClick(_Manager)
                Return
            End If
            _Menu.Items.Clear()
            For Each oSub As BarItem In oItem.DropDownItems
                Dim oEntry As New ToolStripMenuItem(oSub.Caption, oSub.Glyph) With {.Enabled = oSub.Enabled}
                If TypeOf oSub Is BarButtonItem Then oEntry.Checked = CType(oSub, BarButtonItem).Down
                AddHandler oEntry.Click, Sub(s, e) oSub.PerformClick(_Manager)
                _Menu.Items.Add(oEntry)
            Next
            _Menu.Show(oButton, New Point(0, oButton.Height))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim oStyle As SkinStyle = UserLookAndFeel.Default.ActiveStyle
            Using oBrush As New SolidBrush(oStyle.AccentColor)
                e.Graphics.FillRectangle(oBrush, 0, 0, Width, cTabHeight)
            End Using
            _Tabs.Clear()
            Dim x As Integer = 6
            For Each oPage As RibbonPage In Pages.Where(Function(p) p.Visible)
                Dim oRect As New Rectangle(x, 4, TextRenderer.MeasureText(oPage.Text, Font).Width + 20, cTabHeight - 4)
                If oPage Is _Selected Then
                    Using oBrush As New SolidBrush(oStyle.BackColor)
                        e.Graphics.FillRectangle(oBrush, oRect)
                    End Using
                End If
                TextRenderer.DrawText(e.Graphics, oPage.Text, Font, oRect, If(oPage Is _Selected, oStyle.TextColor, oStyle.AccentTextColor), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                _Tabs.Add(New KeyValuePair(Of RibbonPage, Rectangle)(oPage, oRect))
                x += oRect.Width + 2
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            For Each oTab As KeyValuePair(Of RibbonPage, Rectangle) In _Tabs
                If oTab.Value.Contains(e.Location) AndAlso oTab.Key IsNot _Selected Then
                    _Selected = oTab.Key
                    Rebuild()
                    Exit For
                End If
            Next
            MyBase.OnMouseClick(e)
        End Sub

        Private Sub ApplySkin(ByVal Style As SkinStyle) Implements ISkinnable.ApplySkin
            BackColor = Style.BackColor
            ForeColor = Style.TextColor
            _PageHost.BackColor = Style.BackColor
            For Each oButton As KeyValuePair(Of BarItem, Button) In _Buttons
                oButton.Value.FlatAppearance.MouseOverBackColor = Style.HotColor
            Next
            Invalidate(True)
        End Sub
    End Class

    ''' <summary>One ribbon group: its buttons, the caption underneath and a separator on the right.</summary>
    Friend Class RibbonGroupView
        Inherits Panel
        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
        Public Sub New()
            DoubleBuffered = True
        End Sub
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, Caption, Font, New Rectangle(0, Height - 19, Width - 1, 17), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Using oPen As New Pen(Color.FromArgb(90, ForeColor))
                e.Graphics.DrawLine(oPen, Width - 1, 4, Width - 1, Height - 4)
            End Using
        End Sub
    End Class

    ''' <summary>Shows the captions of its items: left-aligned ones from the left, right-aligned ones from the right.</summary>
    Public Class RibbonStatusBar
        Inherits System.Windows.Forms.Control
        Implements ISkinnable

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Height = 24
            ItemLinks.OnChange = Sub()
                                     Invalidate()
                                     If IsHandleCreated Then Update()
                                 End Sub
        End Sub

        ''' <summary>
        ''' This is only stored; the status bar draws nothing from the ribbon.
        ''' </summary>
        Public Property Ribbon As RibbonControl
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim oStyle As SkinStyle = UserLookAndFeel.Default.ActiveStyle
            e.Graphics.Clear(oStyle.AccentColor)
            Dim xLeft As Integer = 8
            Dim xRight As Integer = Width - 8
            ' Only captions are drawn, and the bar reacts to no clicks. In DevExpress, status bar
            ' links show their glyphs and button links raise ItemClick.
            For Each oLink As BarItemLink In ItemLinks
                If Not oLink.Item.IsVisible OrElse String.IsNullOrEmpty(oLink.Item.Caption) Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(oLink.Item.Caption, Font).Width
                Dim x As Integer
                If oLink.Item.Alignment = BarItemLinkAlignment.Right Then
                    xRight -= w
                    x = xRight
                    xRight -= 16
                Else
                    x = xLeft
                    xLeft += w + 16
                End If
                TextRenderer.DrawText(e.Graphics, oLink.Item.Caption, Font, New Rectangle(x, 0, w, Height), oStyle.AccentTextColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
            Next
            MyBase.OnPaint(e)
        End Sub

        Private Sub ApplySkin(ByVal Style As SkinStyle) Implements ISkinnable.ApplySkin
            Invalidate()
        End Sub
    End Class
End Namespace
