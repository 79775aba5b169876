' Replaces DevExpress.XtraBars.Navigation (accordion) and the DevExpress.Utils context items (not available here), on plain Windows Forms.
Imports DevExpress.LookAndFeel

Namespace DevExpress.Utils
    Public Enum ContextItemVisibility
        Auto
        Visible
        Hidden
    End Enum

    ''' <summary>A small image button in an element's header (Auto: shown while the mouse is over the header).</summary>
    Public Class ContextItem
        Private _Visibility As ContextItemVisibility = ContextItemVisibility.Auto
        Friend Owner As DevExpress.XtraBars.Navigation.AccordionControlElement
        Friend Image As Image
        Friend Hint As String = ""
        Friend Enabled As Boolean = True
        Friend Event Click As EventHandler
        Public Property Id As Guid
        Public Property Visibility As ContextItemVisibility
            Get
                Return _Visibility
            End Get
            Set(ByVal value As ContextItemVisibility)
                _Visibility = value
                Owner?.Refresh()
            End Set
        End Property
        Friend Sub PerformClick()
            If Enabled Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ContextItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ContextItem)
        Private ReadOnly _Owner As DevExpress.XtraBars.Navigation.AccordionControlElement
        Friend Sub New(ByVal Owner As DevExpress.XtraBars.Navigation.AccordionControlElement)
            _Owner = Owner
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ContextItem)
            MyBase.InsertItem(index, item)
            item.Owner = _Owner
            _Owner.Refresh()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Navigation
    Public Enum ElementStyle
        Group
        Item
    End Enum
    Public Enum ExpandElementMode
        [Single]
        Multiple
    End Enum
    Public Enum ShowFilterControl
        Auto
        Always
        Hidden
    End Enum
    Public Enum ElementPositionOnExpanding
        [Default]
        Last
    End Enum
    Public Enum ScrollBarMode
        [Default]
        Touch
        Hidden
    End Enum
    Public Enum AccordionContentContainerSizeMode
        Auto
        Fill
    End Enum
    Public Enum HeaderElementType
        Image
        Text
        ContextButtons
        HeaderControl
    End Enum
    Public Enum HeaderElementAlignment
        Left
        Right
    End Enum

    ''' <summary>One part of an element's header, in template order.</summary>
    Public Class HeaderElementInfo
        Friend ReadOnly ElementType As HeaderElementType
        Friend ReadOnly Alignment As HeaderElementAlignment
        Public Sub New(ByVal ElementType As HeaderElementType, Optional ByVal Alignment As HeaderElementAlignment = HeaderElementAlignment.Left)
            Me.ElementType = ElementType
            Me.Alignment = Alignment
        End Sub
    End Class

    Public Class AccordionContextButton
        Inherits DevExpress.Utils.ContextItem
    End Class

    Public Class AccordionElementAppearance
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
    End Class
    Public Class AccordionElementStateAppearances
        Public ReadOnly Property Normal As New AccordionElementAppearance
        Public ReadOnly Property Hovered As New AccordionElementAppearance
    End Class

    ''' <summary>A header (group or item) with its content container and context buttons.</summary>
    Public Class AccordionControlElement
        Inherits System.ComponentModel.Component
        Private _Text As String = ""
        Private _Expanded As Boolean
        Private _Style As ElementStyle = ElementStyle.Item
        Private _ContentContainer As AccordionContentContainer
        Friend Owner As AccordionControl

        Public Sub New()
            ContextButtons = New DevExpress.Utils.ContextItemCollection(Me)
        End Sub

        Public Property Name As String
        ''' <summary>
        ''' Here an element holds no child elements, so a group cannot contain items the way it does
        ''' in DevExpress. Group and item differ only in the header back colour, the bold font and
        ''' which expand-button setting applies.
        ''' </summary>
        Public ReadOnly Property HeaderTemplate As New List(Of HeaderElementInfo)
        Public ReadOnly Property ContextButtons As DevExpress.Utils.ContextItemCollection
        Public ReadOnly Property Appearance As New AccordionElementStateAppearances
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
                Refresh()
            End Set
        End Property
        Public Property Style As ElementStyle
            Get
                Return _Style
            End Get
            Set(ByVal value As ElementStyle)
                _Style = value
                Refresh()
            End Set
        End Property
        Public Property Expanded As Boolean
            Get
                Return _Expanded
            End Get
            Set(ByVal value As Boolean)
                If _Expanded = value Then Return
                _Expanded = value
                Refresh()
            End Set
        End Property
        Public Property ContentContainer As AccordionContentContainer
            Get
                Return _ContentContainer
            End Get
            Set(ByVal value As AccordionContentContainer)
                _ContentContainer = value
                Refresh()
            End Set
        End Property
        Friend Sub Refresh()
            Owner?.LayoutElements()
        End Sub
    End Class

    Public Class AccordionElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of AccordionControlElement)
        Private ReadOnly _Owner As AccordionControl
        Friend Sub New(ByVal Owner As AccordionControl)
            _Owner = Owner
        End Sub
        Public Sub AddRange(ByVal Elements As AccordionControlElement())
            For Each oElement As AccordionControlElement In Elements
                Add(oElement)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As AccordionControlElement)
            MyBase.InsertItem(index, item)
            item.Owner = _Owner
            _Owner.LayoutElements()
        End Sub
    End Class

    ''' <summary>The panel shown under an expanded element (Fill: takes the height the other elements leave).</summary>
    Public Class AccordionContentContainer
        Inherits System.Windows.Forms.Panel
        Public Property SizeMode As AccordionContentContainerSizeMode
    End Class

    ''' <summary>Elements stacked top-down: a clickable header each, the content container below an expanded one.</summary>
    Public Class AccordionControl
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize, ISkinnable
        Private Const cHeaderHeight As Integer = 30
        Private ReadOnly _Headers As New List(Of KeyValuePair(Of AccordionControlElement, Rectangle))
        Private ReadOnly _Buttons As New List(Of KeyValuePair(Of DevExpress.Utils.ContextItem, Rectangle))
        Private ReadOnly _Watched As New HashSet(Of Control)
        Private ReadOnly _ToolTip As New ToolTip
        Private _Hot As AccordionControlElement
        Private _HotButton As DevExpress.Utils.ContextItem
        Private _InitCount As Integer
        Private _InLayout As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Elements = New AccordionElementCollection(Me)
        End Sub

        Public ReadOnly Property Elements As AccordionElementCollection
        Public Property ExpandElementMode As ExpandElementMode
        ''' <summary>
        ''' Filtering is not implemented here. The value is only stored, and no search box is ever
        ''' shown, whereas DevExpress's accordion shows a filter box.
        ''' </summary>
        Public Property ShowFilterControl As ShowFilterControl
        Public Property ShowGroupExpandButtons As Boolean = True
        Public Property ShowItemExpandButtons As Boolean = True
        ''' <summary>
        ''' ElementPositionOnExpanding and ScrollBarMode are only stored. This control never
        ''' scrolls, so headers and containers placed below the client area are cut off, whereas
        ''' DevExpress's accordion scrolls its elements.
        ''' </summary>
        Public Property ElementPositionOnExpanding As ElementPositionOnExpanding
        Public Property ScrollBarMode As ScrollBarMode

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _InitCount += 1
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _InitCount -= 1
            LayoutElements()
        End Sub

        ''' <summary>Places the headers and the containers of the expanded elements; hides the others.</summary>
        Friend Sub LayoutElements()
            If _InitCount > 0 OrElse _InLayout Then Return
            _InLayout = True
            Try
                Dim nFixed As Integer = Elements.Count * cHeaderHeight
                Dim nFill As Integer = 0
                For Each oElement As AccordionControlElement In Elements
                    Dim oContainer As AccordionContentContainer = oElement.ContentContainer
                    If oContainer Is Nothing OrElse Not oElement.Expanded Then Continue For
                    If oContainer.SizeMode = AccordionContentContainerSizeMode.Fill Then nFill += 1 Else nFixed += oContainer.Height
                Next
                Dim nFillHeight As Integer = Math.Max(40, (ClientSize.Height - nFixed) \ Math.Max(1, nFill))
                _Headers.Clear()
                Dim y As Integer = 0
                For Each oElement As AccordionControlElement In Elements
                    _Headers.Add(New KeyValuePair(Of AccordionControlElement, Rectangle)(oElement, New Rectangle(0, y, ClientSize.Width, cHeaderHeight)))
                    y += cHeaderHeight
                    Dim oContainer As AccordionContentContainer = oElement.ContentContainer
                    If oContainer Is Nothing Then Continue For
                    If oContainer.Parent IsNot Me Then Controls.Add(oContainer)
                    If _Watched.Add(oContainer) Then AddHandler oContainer.SizeChanged, Sub(s, e) LayoutElements()
                    oContainer.Visible = oElement.Expanded
                    If Not oElement.Expanded Then Continue For
                    Dim h As Integer = If(oContainer.SizeMode = AccordionContentContainerSizeMode.Fill, nFillHeight, oContainer.Height)
                    oContainer.SetBounds(0, y, ClientSize.Width, h)
                    y += h
                Next
            Finally
                _InLayout = False
            End Try
            Invalidate()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            LayoutElements()
        End Sub

        Private Function IsShown(ByVal oButton As DevExpress.Utils.ContextItem, ByVal oElement As AccordionControlElement) As Boolean
            Return oButton.Visibility = DevExpress.Utils.ContextItemVisibility.Visible OrElse (oButton.Visibility = DevExpress.Utils.ContextItemVisibility.Auto AndAlso oElement Is _Hot)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim oStyle As SkinStyle = UserLookAndFeel.Default.ActiveStyle
            e.Graphics.Clear(BackColor)
            _Buttons.Clear()
            For Each oHeader As KeyValuePair(Of AccordionControlElement, Rectangle) In _Headers
                Dim oElement As AccordionControlElement = oHeader.Key
                Dim oRect As Rectangle = oHeader.Value
                Dim oLook As AccordionElementAppearance = oElement.Appearance.Normal
                Dim oBack As Color = If(oElement.Style = ElementStyle.Group, oStyle.HotColor, oStyle.BackColor)
                Dim oFore As Color = oStyle.TextColor
                If Not oLook.BackColor.IsEmpty Then oBack = oLook.BackColor
                If Not oLook.ForeColor.IsEmpty Then oFore = oLook.ForeColor
                If oElement Is _Hot AndAlso Not oElement.Appearance.Hovered.BackColor.IsEmpty Then oBack = oElement.Appearance.Hovered.BackColor
                If oElement Is _Hot AndAlso Not oElement.Appearance.Hovered.ForeColor.IsEmpty Then oFore = oElement.Appearance.Hovered.ForeColor
                Using oBrush As New SolidBrush(oBack)
                    e.Graphics.FillRectangle(oBrush, oRect)
                End Using
                Using oPen As New Pen(If(oLook.BorderColor.IsEmpty, Color.FromArgb(80, oFore), oLook.BorderColor))
                    e.Graphics.DrawLine(oPen, oRect.Left, oRect.Bottom - 1, oRect.Right, oRect.Bottom - 1)
                End Using
                Dim xLeft As Integer = oRect.Left + 8
                Dim xRight As Integer = oRect.Right - 8
                If If(oElement.Style = ElementStyle.Group, ShowGroupExpandButtons, ShowItemExpandButtons) Then
                    TextRenderer.DrawText(e.Graphics, If(oElement.Expanded, "▾", "▸"), Font, New Rectangle(xRight - 12, oRect.Top, 12, oRect.Height), oFore, TextFormatFlags.VerticalCenter)
                    xRight -= 16
                End If
                Dim oTemplate As IEnumerable(Of HeaderElementInfo) = oElement.HeaderTemplate
                If oElement.HeaderTemplate.Count = 0 Then oTemplate = {New HeaderElementInfo(HeaderElementType.Text), New HeaderElementInfo(HeaderElementType.ContextButtons)}
                Dim oBold As Font = If(oElement.Style = ElementStyle.Group, New Font(Font, FontStyle.Bold), Nothing)
                Dim oFont As Font = If(oBold, Font)
                For Each oInfo As HeaderElementInfo In oTemplate
                    Dim oShown As New List(Of DevExpress.Utils.ContextItem)
                    Dim w As Integer = 0
                    If oInfo.ElementType = HeaderElementType.Text Then
                        w = TextRenderer.MeasureText(oElement.Text, oFont).Width
                    ElseIf oInfo.ElementType = HeaderElementType.ContextButtons Then
                        oShown = oElement.ContextButtons.Where(Function(b) IsShown(b, oElement)).ToList()
                        w = oShown.Count * 22
                    End If
                    If w = 0 Then Continue For
                    Dim x As Integer
                    If oInfo.Alignment = HeaderElementAlignment.Right Then
                        xRight -= w
                        x = xRight
                        xRight -= 6
                    Else
                        x = xLeft
                        xLeft += w + 6
                    End If
                    If oInfo.ElementType = HeaderElementType.Text Then
                        TextRenderer.DrawText(e.Graphics, oElement.Text, oFont, New Rectangle(x, oRect.Top, w, oRect.Height), oFore, TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
                    Else
                        For Each oButton As DevExpress.Utils.ContextItem In oShown
                            Dim oButtonRect As New Rectangle(x, oRect.Top + (oRect.Height - 20) \ 2, 20, 20)
                            If oButton Is _HotButton Then
                                Using oBrush As New SolidBrush(Color.FromArgb(60, oFore))
                                    e.Graphics.FillRectangle(oBrush, oButtonRect)
                                End Using
                            End If
                            If oButton.Image IsNot Nothing Then
                                If oButton.Enabled Then
                                    e.Graphics.DrawImage(oButton.Image, oButtonRect.Left + 2, oButtonRect.Top + 2, 16, 16)
                                Else
                                    ControlPaint.DrawImageDisabled(e.Graphics, oButton.Image, oButtonRect.Left + 2, oButtonRect.Top + 2, oBack)
                                End If
                            End If
                            _Buttons.Add(New KeyValuePair(Of DevExpress.Utils.ContextItem, Rectangle)(oButton, oButtonRect))
                            x += 22
                        Next
                    End If
                Next
                oBold?.Dispose()
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim oHot As AccordionControlElement = _Headers.Where(Function(h) h.Value.Contains(e.Location)).Select(Function(h) h.Key).FirstOrDefault()
            Dim oHotButton As DevExpress.Utils.ContextItem = _Buttons.Where(Function(b) b.Value.Contains(e.Location)).Select(Function(b) b.Key).FirstOrDefault()
            If oHot IsNot _Hot OrElse oHotButton IsNot _HotButton Then
                _Hot = oHot
                _HotButton = oHotButton
                _ToolTip.SetToolTip(Me, If(oHotButton Is Nothing, "", oHotButton.Hint))
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _Hot = Nothing
            _HotButton = Nothing
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>A context button raises its Click; a header click expands or collapses its element.</summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            Dim oButton As DevExpress.Utils.ContextItem = _Buttons.Where(Function(b) b.Value.Contains(e.Location)).Select(Function(b) b.Key).FirstOrDefault()
            If oButton IsNot Nothing Then
                oButton.PerformClick()
            Else
                Dim oElement As AccordionControlElement = _Headers.Where(Function(h) h.Value.Contains(e.Location)).Select(Function(h) h.Key).FirstOrDefault()
                If oElement IsNot Nothing Then
                    ' Single mode is enforced only on a header click. Setting Expanded from code
                    ' leaves other elements expanded.
                    If Not oElement.Expanded AndAlso ExpandElementMode = ExpandElementMode.Single Then
                        For Each oOther As AccordionControlElement In Elements
                            If oOther IsNot oElement Then oOther.Expanded = False
                        Next
                    End If
                    oElement.Expanded = Not oElement.Expanded
                End If
            End If
            MyBase.OnMouseClick(e)
        End Sub

        Private Sub ApplySkin(ByVal Style As SkinStyle) Implements ISkinnable.ApplySkin
            BackColor = Style.BackColor
            ForeColor = Style.TextColor
            Invalidate()
        End Sub
    End Class
End Namespace
