' Replaces DevExpress.LookAndFeel (not available here): a few colour schemes (skins) applied to the open forms.
Namespace DevExpress.LookAndFeel
    ''' <summary>A colour scheme.</summary>
    Public Class SkinStyle
        Friend ReadOnly Name As String
        Friend ReadOnly BackColor As Color       ' forms, panels, ribbon page
        Friend ReadOnly WindowColor As Color     ' text boxes, lists, grids
        Friend ReadOnly TextColor As Color
        Friend ReadOnly AccentColor As Color     ' ribbon tab strip, status bar
        Friend ReadOnly AccentTextColor As Color
        Friend ReadOnly HotColor As Color        ' selected/hovered parts, group headers

        Friend Sub New(ByVal Name As String, ByVal BackColor As Color, ByVal WindowColor As Color, ByVal TextColor As Color, ByVal AccentColor As Color, ByVal AccentTextColor As Color, ByVal HotColor As Color)
            Me.Name = Name
            Me.BackColor = BackColor
            Me.WindowColor = WindowColor
            Me.TextColor = TextColor
            Me.AccentColor = AccentColor
            Me.AccentTextColor = AccentTextColor
            Me.HotColor = HotColor
        End Sub

        ''' <summary>
        ''' A skin here is only seven colours, set on BackColor and ForeColor of forms and controls.
        ''' DevExpress skins instead draw each DevExpress control with skin images.
        ''' </summary>
        Friend Shared ReadOnly Blue As New SkinStyle("Blau", Color.FromArgb(227, 236, 247), Color.White, Color.Black, Color.FromArgb(43, 87, 154), Color.White, Color.FromArgb(190, 212, 240))
        Friend Shared ReadOnly Dark As New SkinStyle("Dunkel", Color.FromArgb(45, 45, 48), Color.FromArgb(30, 30, 30), Color.FromArgb(230, 230, 230), Color.FromArgb(20, 20, 22), Color.White, Color.FromArgb(75, 75, 80))
        Friend Shared ReadOnly Light As New SkinStyle("Hell", Color.FromArgb(243, 243, 243), Color.White, Color.Black, Color.FromArgb(218, 218, 218), Color.Black, Color.FromArgb(205, 230, 247))
    End Class

    ''' <summary>Controls that paint themselves from the active skin.</summary>
    Friend Interface ISkinnable
        Sub ApplySkin(ByVal Style As SkinStyle)
    End Interface

    ''' <summary>The look of a control, or (Default) of the whole program.</summary>
    Public Class UserLookAndFeel
        Private Shared ReadOnly _Default As New UserLookAndFeel(Nothing)
        Private Shared ReadOnly _Hooked As New HashSet(Of Control)
        Private Shared ReadOnly _Styled As New List(Of Form)
        Private Shared _IdleHooked As Boolean
        Private ReadOnly _Owner As Object
        Private _Style As SkinStyle

        Public Sub New(ByVal ownerControl As Object)
            _Owner = ownerControl
        End Sub

        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                Return _Default
            End Get
        End Property

        Public Property UseDefaultLookAndFeel As Boolean = True

        ''' <summary>The skin in force for this look (the default's when none of its own).</summary>
        Friend ReadOnly Property ActiveStyle As SkinStyle
            Get
                If Me IsNot _Default AndAlso (UseDefaultLookAndFeel OrElse _Style Is Nothing) Then Return _Default.ActiveStyle
                Return If(_Style, SkinStyle.Light)
            End Get
        End Property

        ''' <summary>Default: colours all open forms (and forms opened later); otherwise only the owner control.</summary>
        Public Sub SetSkinStyle(ByVal Style As SkinStyle)
            _Style = Style
            If Me Is _Default Then
                _Styled.Clear()
                StyleOpenForms()
                If Not _IdleHooked Then
                    _IdleHooked = True
                    AddHandler Application.Idle, Sub(s, e) StyleOpenForms()
                End If
            Else
                UseDefaultLookAndFeel = False
                If TypeOf _Owner Is Control Then Apply(CType(_Owner, Control), Style)
            End If
        End Sub

        Public Sub Assign(ByVal Source As UserLookAndFeel)
            _Style = Source._Style
            UseDefaultLookAndFeel = Source.UseDefaultLookAndFeel
            If TypeOf _Owner Is Control Then Apply(CType(_Owner, Control), ActiveStyle)
        End Sub

        Private Shared Sub StyleOpenForms()
            If _Default._Style Is Nothing Then Return
            _Styled.RemoveAll(Function(f) f.IsDisposed)
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not _Styled.Contains(oForm) Then ApplyDefault(oForm)
            Next
        End Sub

        ''' <summary>Gives a form the default skin (also when it is loaded).</summary>
        Friend Shared Sub ApplyDefault(ByVal oForm As Form)
            If _Default._Style Is Nothing Then Return
            If Not _Styled.Contains(oForm) Then _Styled.Add(oForm)
            Apply(oForm, _Default._Style)
        End Sub

        ''' <summary>Sets the root's colours; children take them over (ambient colours), except window-like controls.</summary>
        Friend Shared Sub Apply(ByVal Root As Control, ByVal Style As SkinStyle)
            Root.BackColor = Style.BackColor
            Root.ForeColor = Style.TextColor
            ApplyChildren(Root, Style)
        End Sub

        Private Shared Sub ApplyChildren(ByVal Parent As Control, ByVal Style As SkinStyle)
            If TypeOf Parent Is ISkinnable Then CType(Parent, ISkinnable).ApplySkin(Style)
            If TypeOf Parent Is DataGridView Then
                With CType(Parent, DataGridView)
                    .BackgroundColor = Style.WindowColor
                    .DefaultCellStyle.BackColor = Style.WindowColor
                    .DefaultCellStyle.ForeColor = Style.TextColor
                End With
            ElseIf TypeOf Parent Is TextBoxBase OrElse TypeOf Parent Is ListBox OrElse TypeOf Parent Is ComboBox OrElse TypeOf Parent Is ListView OrElse TypeOf Parent Is TreeView OrElse TypeOf Parent Is UpDownBase Then
                Parent.BackColor = Style.WindowColor
                Parent.ForeColor = Style.TextColor
            End If
            If _Hooked.Add(Parent) Then
                AddHandler Parent.Disposed, Sub(s, e) _Hooked.Remove(CType(s, Control))
                AddHandler Parent.ControlAdded, Sub(s, e)
                                                    If _Default._Style IsNot Nothing Then ApplyChildren(e.Control, _Default._Style)
                                                End Sub
            End If
            For Each oChild As Control In Parent.Controls
                ApplyChildren(oChild, Style)
            Next
        End Sub
    End Class
End Namespace
