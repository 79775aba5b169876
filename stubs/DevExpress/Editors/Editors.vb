' Replaces the DevExpress editors (DevExpress.XtraEditors, not available here), rebuilt on plain Windows Forms controls.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    Public Class XtraUserControl
        Inherits UserControl
    End Class

    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property IconOptions As FormIconOptions
        Public Sub New()
            IconOptions = New FormIconOptions(Me)
        End Sub
    End Class

    ''' <summary>Icon settings of an XtraForm, passed on to the form.</summary>
    Public Class FormIconOptions
        Private ReadOnly _Form As Form
        Public Sub New(ByVal oForm As Form)
            _Form = oForm
        End Sub
        Public Property Icon As Icon
            Get
                Return _Form.Icon
            End Get
            Set(value As Icon)
                _Form.Icon = value
            End Set
        End Property
        Public Property ShowIcon As Boolean
            Get
                Return _Form.ShowIcon
            End Get
            Set(value As Boolean)
                _Form.ShowIcon = value
            End Set
        End Property
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Private _BorderStyle As BorderStyles = BorderStyles.Default
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            _LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        End Sub
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _BorderStyle
            End Get
            Set(value As BorderStyles)
                _BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum LabelAutoSizeMode
        None
    End Enum

    Public Class LabelControl
        Inherits Label
        Private _AutoSizeMode As LabelAutoSizeMode
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Sub New()
            AddHandler Appearance.Changed, Sub()
                                               If Appearance.Font IsNot Nothing Then Font = Appearance.Font
                                               TextAlign = If(Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far, ContentAlignment.TopRight, ContentAlignment.TopLeft)
                                           End Sub
        End Sub
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _AutoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _AutoSizeMode = value
                AutoSize = value <> LabelAutoSizeMode.None
            End Set
        End Property
    End Class

    Public Class SimpleButton
        Inherits Button
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        ''' <summary>Editor settings; Properties.Caption is the text next to the box.</summary>
        Public ReadOnly Property Properties As RepositoryItemCheckEdit
        Public Sub New()
            Properties = New RepositoryItemCheckEdit(Me)
        End Sub
    End Class

    ''' <summary>List box that draws its items itself, with the image of an ImageListBoxItem in front of the text.</summary>
    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Private _BorderStyle As BorderStyles = BorderStyles.Default
        Public Property StyleController As Object
        ''' <summary>
        ''' The value is only stored and never read. The items are reordered only when Sort is
        ''' called, unlike DevExpress, where the list sorts itself by this value.
        ''' </summary>
        Public Property SortOrder As Global.System.Windows.Forms.SortOrder
        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
            ItemHeight = 20
            IntegralHeight = False
        End Sub
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _BorderStyle
            End Get
            Set(value As BorderStyles)
                _BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property
        ''' <summary>Sorts the items by their text (SortOrder is only ever Ascending here).</summary>
        Public Shadows Sub Sort()
            Dim oItems As List(Of Object) = Items.Cast(Of Object).OrderBy(Function(o) GetItemText(o), StringComparer.CurrentCultureIgnoreCase).ToList
            BeginUpdate()
            Items.Clear()
            Items.AddRange(oItems.ToArray)
            EndUpdate()
        End Sub
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            Dim oItem As Object = Items(e.Index)
            Dim x As Integer = e.Bounds.X + 2
            Dim oImageItem As ImageListBoxItem = TryCast(oItem, ImageListBoxItem)
            If oImageItem IsNot Nothing AndAlso oImageItem.Image IsNot Nothing Then
                e.Graphics.DrawImage(oImageItem.Image, x, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
                x += 20
            End If
            Dim oColor As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, ForeColor)
            TextRenderer.DrawText(e.Graphics, GetItemText(oItem), Font, New Rectangle(x, e.Bounds.Y, e.Bounds.Right - x, e.Bounds.Height), oColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            e.DrawFocusRectangle()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ImageListBoxControl
        Inherits ListBoxControl
    End Class

    ''' <summary>Time editor (hours and minutes) on a DateTimePicker.</summary>
    Public Class TimeEdit
        Inherits DateTimePicker
        Public ReadOnly Property Properties As New RepositoryItemTimeEdit
        Public Sub New()
            Format = DateTimePickerFormat.Custom
            CustomFormat = "HH:mm"
            ShowUpDown = True
        End Sub
        Public Property EditValue As Object
            Get
                Return TimeOnly
            End Get
            Set(value As Object)
                TimeOnly = value
            End Set
        End Property
        Public Property TimeOnly As TimeOnly
            Get
                Return New TimeOnly(Value.Hour, Value.Minute, 0, 0, 0)
            End Get
            Set(value As TimeOnly)
                Me.Value = Date.Today.Add(DateTime.Parse(value.ToString).TimeOfDay)
            End Set
        End Property
    End Class

    ''' <summary>Two panels with a splitter bar between them: side by side if Horizontal, else one above the other.
    ''' SplitterPosition is the size of Panel1; the bar can be dragged unless IsSplitterFixed.</summary>
    Public Class SplitContainerControl
        Inherits Panel
        Implements ISupportInitialize
        Private Const BarSize As Integer = 5
        Private ReadOnly _Bar As New Control
        Private _Horizontal As Boolean = True
        Private _Position As Integer = 100
        Private _Fixed As Boolean
        Private _Dragging As Boolean
        Public ReadOnly Property Panel1 As New SplitGroupPanel
        Public ReadOnly Property Panel2 As New SplitGroupPanel
        ''' <summary>
        ''' The value is stored but never read, so no glyph is drawn on the bar, unlike DevExpress,
        ''' where this option controls a glyph on the splitter.
        ''' </summary>
        Public Property ShowSplitGlyph As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Sub New()
            Controls.Add(Panel1)
            Controls.Add(Panel2)
            Controls.Add(_Bar)
            SetCursor()
            AddHandler _Bar.MouseDown, Sub(s, e) _Dragging = Not _Fixed AndAlso e.Button = MouseButtons.Left
            AddHandler _Bar.MouseUp, Sub(s, e) _Dragging = False
            AddHandler _Bar.MouseMove, Sub(s, e)
                                           If Not _Dragging Then Return
                                           Dim p As Point = PointToClient(Cursor.Position)
                                           SplitterPosition = If(_Horizontal, p.X, p.Y)
                                       End Sub
        End Sub
        Public Property Horizontal As Boolean
            Get
                Return _Horizontal
            End Get
            Set(value As Boolean)
                _Horizontal = value
                SetCursor()
                PerformLayout()
            End Set
        End Property
        Public Property IsSplitterFixed As Boolean
            Get
                Return _Fixed
            End Get
            Set(value As Boolean)
                _Fixed = value
                SetCursor()
            End Set
        End Property
        Public Property SplitterPosition As Integer
            Get
                Return _Position
            End Get
            Set(value As Integer)
                _Position = value
                PerformLayout()
            End Set
        End Property
        Private Sub SetCursor()
            _Bar.Cursor = If(_Fixed, Cursors.Default, If(_Horizontal, Cursors.VSplit, Cursors.HSplit))
        End Sub
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim nSize As Integer = If(_Horizontal, ClientSize.Width, ClientSize.Height)
            Dim nPos As Integer = Math.Max(0, Math.Min(Math.Max(_Position, Panel1.MinSize), nSize - Panel2.MinSize - BarSize))
            If _Horizontal Then
                Panel1.SetBounds(0, 0, nPos, ClientSize.Height)
                _Bar.SetBounds(nPos, 0, BarSize, ClientSize.Height)
                Panel2.SetBounds(nPos + BarSize, 0, Math.Max(0, nSize - nPos - BarSize), ClientSize.Height)
            Else
                Panel1.SetBounds(0, 0, ClientSize.Width, nPos)
                _Bar.SetBounds(0, nPos, ClientSize.Width, BarSize)
                Panel2.SetBounds(0, nPos + BarSize, ClientSize.Width, Math.Max(0, nSize - nPos - BarSize))
            End If
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    ''' <summary>One side of a SplitContainerControl; MinSize is its smallest size along the split.</summary>
    Public Class SplitGroupPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property MinSize As Integer
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
    End Enum

    Public Enum ButtonPredefines
        Combo
    End Enum

    ''' <summary>A button of an editor; the time editor shows its own spin buttons instead.</summary>
    Public Class EditorButton
        ''' <summary>
        ''' The kind argument is ignored and the button keeps nothing, unlike DevExpress, where this
        ''' constructor creates a button of the given predefined kind.
        ''' </summary>
        Public Sub New(ByVal oKind As ButtonPredefines)
        End Sub
    End Class

    ''' <summary>An entry of an image list box: its Value is the shown text, Image is drawn in front of it.</summary>
    Public Class ImageListBoxItem
        Public Property Value As Object
        Public Property Image As Image
        Public Property Tag As Object
        Public Sub New(ByVal oValue As Object)
            Value = oValue
        End Sub
        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString)
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Settings of an editor (in a control's Properties or a grid column's ColumnEdit).</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private ReadOnly _Owner As CheckBox
        Public Sub New(ByVal oOwner As CheckBox)
            _Owner = oOwner
        End Sub
        Public Property Caption As String
            Get
                Return _Owner.Text
            End Get
            Set(value As String)
                _Owner.Text = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItem
        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public ReadOnly Property MaskSettings As New MaskSettings
    End Class

    ''' <summary>Mask options of an editor; the time editor's own "HH:mm" format stands for the short-time mask ("t").</summary>
    Public Class MaskSettings
        ''' <summary>
        ''' Both arguments are discarded, so no mask reaches the picker, unlike DevExpress, where
        ''' Set stores the named mask setting on the editor.
        ''' </summary>
        Public Sub [Set](ByVal Name As String, ByVal Value As Object)
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property Padding As Padding
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
    End Class
End Namespace

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum GroupStyle
        Light
    End Enum

    Public Enum HorzAlignment
        [Default]
        Far
    End Enum

    ''' <summary>Look of a control or grid cell; Changed tells the owner to apply it.</summary>
    Public Class AppearanceObject
        Private _Font As Font
        Public Event Changed As EventHandler
        Public ReadOnly Property TextOptions As TextOptions
        Public Sub New()
            TextOptions = New TextOptions(Me)
        End Sub
        Public Property Font As Font
            Get
                Return _Font
            End Get
            Set(value As Font)
                _Font = value
                OnChanged()
            End Set
        End Property
        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class TextOptions
        Private ReadOnly _Owner As AppearanceObject
        Private _HAlignment As HorzAlignment
        Public Sub New(ByVal oOwner As AppearanceObject)
            _Owner = oOwner
        End Sub
        Public Property HAlignment As HorzAlignment
            Get
                Return _HAlignment
            End Get
            Set(value As HorzAlignment)
                _HAlignment = value
                _Owner.OnChanged()
            End Set
        End Property
    End Class
End Namespace
