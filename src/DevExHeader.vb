Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors

Partial Public Class DevExHeader
    Inherits PanelControl

    ''' <summary>
    ''' Size stays 500 by 20 whatever the text, since AutoSizeMode is None.
    ''' </summary>
    Private _primaryLabel As LabelControl
    ''' <summary>
    ''' Its location from construction lasts only until OnResize moves it.
    ''' </summary>
    Private _secondaryLabel As LabelControl

    Public Sub New()
        InitializeComponents()
    End Sub

    Private Sub InitializeComponents()
        BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Height = 35

        LookAndFeel.UseDefaultLookAndFeel = True

        ' Erstellen der LabelControl-Elemente
        _primaryLabel = New LabelControl() With {
            .Text = "Primary Text",
            .Location = New System.Drawing.Point(10, 7),
            .AutoSizeMode = LabelAutoSizeMode.None,
            .Size = New System.Drawing.Size(500, 20),
            .Font = New System.Drawing.Font("Segoe UI", SystemFonts.DefaultFont.Size + 5, System.Drawing.FontStyle.Bold)
        }

        _secondaryLabel = New LabelControl() With {
            .Text = "Secondary Text",
            .Location = New System.Drawing.Point(10, 3),
            .AutoSizeMode = LabelAutoSizeMode.None,
            .Size = New System.Drawing.Size(140, 20),
            .Font = New System.Drawing.Font("Segoe UI", SystemFonts.DefaultFont.Size + 2, System.Drawing.FontStyle.Regular)
        }
        _secondaryLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far

        Controls.Add(_primaryLabel)
        Controls.Add(_secondaryLabel)
    End Sub

    ''' <summary>
    ''' Reads and writes the label directly, with no backing field.
    ''' </summary>
    Public Property TextPrimary As String
        Get
            Return _primaryLabel.Text
        End Get
        Set(value As String)
            _primaryLabel.Text = value
        End Set
    End Property

    Public Property TextSecondery As String
        Get
            Return _secondaryLabel.Text
        End Get
        Set(value As String)
            _secondaryLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Adopts the default look and feel, then the ribbon's font for both labels; a Nothing ribbon
    ''' throws after the look and feel has changed.
    ''' </summary>
    Public Sub ApplyRibbonStyle(ribbon As RibbonControl)
        LookAndFeel.Assign(DevExpress.LookAndFeel.UserLookAndFeel.Default)
        _primaryLabel.Appearance.Font = ribbon.Font
        _secondaryLabel.Appearance.Font = ribbon.Font
    End Sub

    ''' <summary>
    ''' Setting Height in the constructor raises a resize before the labels exist, so the label
    ''' check must stay.
    ''' </summary>
    Protected Overrides Sub OnResize(e As EventArgs)
        If _secondaryLabel IsNot Nothing Then
            ' The base handler, and so Resize subscribers, runs only once the labels exist.
            MyBase.OnResize(e)
            ' Pins the secondary label to the right edge with a 10-pixel margin; a 236-wide panel
            ' and 140-wide label give x = 86.
            _secondaryLabel.Location = New System.Drawing.Point(Me.Width - _secondaryLabel.Width - 10, 10)
        End If
    End Sub
End Class
