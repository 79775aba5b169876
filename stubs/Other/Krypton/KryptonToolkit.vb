' Replaces Krypton.Toolkit (not available here): form, header with caption and buttons, and grid on plain Windows Forms.
Namespace Krypton.Toolkit

    Public Class KryptonForm
        Inherits Form
    End Class

    Public Enum DataGridViewStyle
        Mixed = 3
    End Enum

    ''' <summary>Only kept as a setting: the caller gives a number (CType(19, PaletteBackStyle)).</summary>
    Public Enum PaletteBackStyle
        GridBackgroundList
    End Enum

    Public Class DataGridViewStyles
        Public Property Style As DataGridViewStyle
        Public Property StyleBackground As PaletteBackStyle
    End Class

    Public Class KryptonDataGridView
        Inherits DataGridView
        Public ReadOnly Property GridStyles As New DataGridViewStyles
    End Class

    ''' <summary>A header button: shown as a flat button on the right of the KryptonHeader.</summary>
    Public Class ButtonSpecAny
        Inherits ComponentModel.Component

        Friend ReadOnly Knopf As New Button With {.FlatStyle = FlatStyle.Flat, .Dock = DockStyle.Right, .Width = 28, .ImageAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly _Tipp As New ToolTip
        Private _Titel As String = ""
        Public Property UniqueName As String
        Public Event Click As EventHandler

        Public Sub New()
            Knopf.FlatAppearance.BorderSize = 0
            AddHandler Knopf.Click, Sub(s, e) RaiseEvent Click(Me, e)
        End Sub

        Public Property ToolTipTitle As String
            Get
                Return _Titel
            End Get
            Set(value As String)
                _Titel = value
                _Tipp.SetToolTip(Knopf, value)
            End Set
        End Property

        Public Property Image As Image
            Get
                Return Knopf.Image
            End Get
            Set(value As Image)
                Knopf.Image = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Knopf.Visible
            End Get
            Set(value As Boolean)
                Knopf.Visible = value
            End Set
        End Property
    End Class

    Public Class HeaderValues
        Private ReadOnly _Kopf As KryptonHeader
        Public Property Description As String = ""
        Friend Sub New(kopf As KryptonHeader)
            _Kopf = kopf
        End Sub
        Public Property Heading As String
            Get
                Return _Kopf.Titel.Text
            End Get
            Set(value As String)
                _Kopf.Titel.Text = value
            End Set
        End Property
        Public Property Image As Image
            Get
                Return _Kopf.Titel.Image
            End Get
            Set(value As Image)
                _Kopf.Titel.Image = value
            End Set
        End Property
    End Class

    ''' <summary>The buttons of a header: adding one puts its button into the header.</summary>
    Public Class ButtonSpecCollection
        Inherits List(Of ButtonSpecAny)
        Private ReadOnly _Kopf As KryptonHeader
        Friend Sub New(kopf As KryptonHeader)
            _Kopf = kopf
        End Sub
        Public Overloads Sub AddRange(specs As ButtonSpecAny())
            MyBase.AddRange(specs)
            ' Dock Right stacks in reverse order, so the first spec ends up right-most as in Krypton.
            For Each s As ButtonSpecAny In specs
                _Kopf.Controls.Add(s.Knopf)
                s.Knopf.BringToFront()
            Next
            _Kopf.Titel.BringToFront()
        End Sub
    End Class

    ''' <summary>A header panel with a bold caption on the left and its ButtonSpecs on the right.</summary>
    Public Class KryptonHeader
        Inherits Panel

        Friend ReadOnly Titel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .ImageAlign = ContentAlignment.MiddleLeft, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 10.0!, FontStyle.Bold)}
        Public ReadOnly Property Values As HeaderValues
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection
        Public Property AllowButtonSpecToolTips As Boolean

        Public Sub New()
            Values = New HeaderValues(Me)
            ButtonSpecs = New ButtonSpecCollection(Me)
            Controls.Add(Titel)
        End Sub
    End Class

End Namespace
