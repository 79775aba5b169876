' Replaces the DevExpress layout control (DevExpress.XtraLayout, not available here), rebuilt on a plain Windows Forms panel.
Imports System.ComponentModel

Namespace DevExpress.XtraLayout
    ''' <summary>Panel that shows its Root group's caption (with image) as a header and places the controls of the
    ''' group's items below it, stretched from their designed positions to the present size.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize
        Private Const DesignHeaderHeight As Integer = 22
        Private _Root As LayoutControlGroup
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm
        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub
        Public Property Root As LayoutControlGroup
            Get
                Return _Root
            End Get
            Set(value As LayoutControlGroup)
                _Root = value
                If value IsNot Nothing Then value.Owner = Me
                PerformLayout()
                Invalidate()
            End Set
        End Property
        Private ReadOnly Property HeaderHeight As Integer
            Get
                If _Root Is Nothing OrElse String.IsNullOrEmpty(_Root.Text) Then Return 0
                Return Math.Max(DesignHeaderHeight, Font.Height + 8)
            End Get
        End Property
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _Root Is Nothing Then Return
            Dim nHeader As Integer = HeaderHeight
            Dim oArea As New Rectangle(0, nHeader, ClientSize.Width, Math.Max(0, ClientSize.Height - nHeader))
            Dim oDesign As Size = _Root.Size
            If nHeader > 0 Then oDesign.Height -= DesignHeaderHeight
            Dim sx As Double = oArea.Width / Math.Max(1, oDesign.Width)
            Dim sy As Double = oArea.Height / Math.Max(1, oDesign.Height)
            ' Only direct LayoutControlItems of Root are placed; nested groups and their items are
            ' skipped. No item caption is drawn beside its control, while DevExpress's layout
            ' control shows the text label of each item whose TextVisible is True.
            For Each oItem As LayoutControlItem In _Root.Items.OfType(Of LayoutControlItem)()
                If oItem.Control Is Nothing Then Continue For
                Dim p As DevExpress.XtraLayout.Utils.Padding = oItem.Padding
                Dim x As Integer = oArea.X + CInt(oItem.Location.X * sx)
                Dim y As Integer = oArea.Y + CInt(oItem.Location.Y * sy)
                Dim w As Integer = CInt(oItem.Size.Width * sx)
                Dim h As Integer = CInt(oItem.Size.Height * sy)
                oItem.Control.SetBounds(x + p.Left, y + p.Top, Math.Max(0, w - p.Left - p.Right), Math.Max(0, h - p.Top - p.Bottom))
            Next
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim nHeader As Integer = HeaderHeight
            If nHeader = 0 Then Return
            Dim oRect As New Rectangle(0, 0, ClientSize.Width, nHeader)
            Using oBrush As New SolidBrush(ControlPaint.Light(BackColor, 0.5F))
                e.Graphics.FillRectangle(oBrush, oRect)
            End Using
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, nHeader - 1, oRect.Right, nHeader - 1)
            Dim x As Integer = 4
            Dim oImage As Image = _Root.CaptionImageOptions.Image
            If oImage IsNot Nothing Then
                e.Graphics.DrawImage(oImage, x, (nHeader - 16) \ 2, 16, 16)
                x += 20
            End If
            Using oFont As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, _Root.Text, oFont, New Rectangle(x, 0, oRect.Width - x, nHeader), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End Using
        End Sub
        Friend Sub RootChanged()
            PerformLayout()
            Invalidate()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    ''' <summary>Item of a layout group: its designed position and size, in the group's area.</summary>
    Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Private _Text As String = ""
        Friend Owner As LayoutControl
        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property Padding As New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                If Owner IsNot Nothing Then Owner.RootChanged()
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Public Property Control As Control
        Public Property TextVisible As Boolean = True
    End Class

    ''' <summary>Group of layout items; as a layout control's Root its Text and caption image are the header.</summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem
        Public ReadOnly Property Items As New List(Of BaseLayoutItem)
        Public ReadOnly Property CaptionImageOptions As CaptionImageOptions
        Public Property GroupStyle As DevExpress.Utils.GroupStyle
        Public Property EnableIndentsWithoutBorders As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        ''' <summary>
        ''' GroupStyle, EnableIndentsWithoutBorders and AllowHtmlStringInCaption are stored but
        ''' never read here, so the header always draws as plain bold text.
        ''' </summary>
        Public Property AllowHtmlStringInCaption As Boolean
        Public Sub New()
            CaptionImageOptions = New CaptionImageOptions(Me)
        End Sub
    End Class

    Public Class CaptionImageOptions
        Private ReadOnly _Group As BaseLayoutItem
        Private _Image As Image
        Public Sub New(ByVal oGroup As BaseLayoutItem)
            _Group = oGroup
        End Sub
        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(value As Image)
                _Image = value
                If _Group.Owner IsNot Nothing Then _Group.Owner.RootChanged()
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraLayout.Utils
    ''' <summary>Inner spacing of a layout item (note the order: left, right, top, bottom).</summary>
    Public Structure Padding
        Public Left, Right, Top, Bottom As Integer
        Public Sub New(ByVal nLeft As Integer, ByVal nRight As Integer, ByVal nTop As Integer, ByVal nBottom As Integer)
            Left = nLeft : Right = nRight : Top = nTop : Bottom = nBottom
        End Sub
    End Structure
End Namespace
