' Replaces the vendor's own NORNERIO input controls (not available here): caption + editor controls, proxy settings, form footer; plain Windows Forms.
Namespace NORNERIO.Standard.Controls.DevEx

    ''' <summary>Input line: a caption (Label) on the left, an editor (TextBox) and an optional button.</summary>
    Public Class EingabeDev
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Enum eType
            Text
            PickerDate
        End Enum

        Public Event ValueChanged(Sender As Object)
        Public Event ButtonClick(Sender As Object)

        Protected ReadOnly lbl As New Label With {.Dock = DockStyle.Left, .Width = 100, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True}
        Protected ReadOnly txt As New TextBox With {.Dock = DockStyle.Fill}
        ' Mono draws a button's text only when a line of its font fits the button less 8 px: the line is 21 px high, so the "..." takes a small font.
        Protected ReadOnly btn As New Button With {.Dock = DockStyle.Right, .Width = 32, .Text = "...", .Visible = False, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 7)}
        Private _Type As eType = eType.Text
        Private _Border As Object
        Private _IsLabelBold As Boolean

        Public Property AccessibleNameLabel As String
            Get
                Return lbl.AccessibleName
            End Get
            Set(value As String)
                lbl.AccessibleName = value
            End Set
        End Property
        Public Property AccessibleDescriptionLabel As String
            Get
                Return lbl.AccessibleDescription
            End Get
            Set(value As String)
                lbl.AccessibleDescription = value
            End Set
        End Property

        Public Sub New()
            Controls.Add(txt) : Controls.Add(btn) : Controls.Add(lbl)
            Height = 21
            AddHandler txt.TextChanged, Sub() OnValueChanged()
            AddHandler txt.KeyPress, AddressOf txt_KeyPress
            AddHandler btn.Click, Sub() OnButtonClick()
        End Sub

        Protected Sub OnValueChanged()
            RaiseEvent ValueChanged(Me)
        End Sub
        Protected Overridable Sub OnButtonClick()
            RaiseEvent ButtonClick(Me)
        End Sub

        Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs)
            If AllowedChars <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not AllowedChars.Contains(e.KeyChar) Then e.Handled = True
        End Sub

        Public Property Value As String
            Get
                Return txt.Text
            End Get
            Set(value As String)
                txt.Text = If(value, "")
            End Set
        End Property

        Public Property Label As String
            Get
                Return lbl.Text
            End Get
            Set(value As String)
                lbl.Text = value
            End Set
        End Property

        Public Property LabelWidth As Integer
            Get
                Return lbl.Width
            End Get
            Set(value As Integer)
                lbl.Width = value
            End Set
        End Property

        Public Property IsLabelBold As Boolean
            Get
                Return _IsLabelBold
            End Get
            Set(value As Boolean)
                _IsLabelBold = value
                lbl.Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property

        Public Property IsLabelVisible As Boolean
            Get
                Return lbl.Visible
            End Get
            Set(value As Boolean)
                lbl.Visible = value
            End Set
        End Property

        ''' <summary>The text can't be typed; the button stays usable (the picker fields are read-only text with a button).</summary>
        Public Overridable Property IsReadOnly As Boolean
            Get
                Return txt.ReadOnly
            End Get
            Set(value As Boolean)
                txt.ReadOnly = value
            End Set
        End Property

        ''' <summary>Characters that may be typed ("" = all).</summary>
        Public Property AllowedChars As String = ""

        Public Property MaxLength As Integer
            Get
                Return txt.MaxLength
            End Get
            Set(value As Integer)
                txt.MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property

        ''' <summary>PickerDate shows the button that raises ButtonClick.</summary>
        Public Property Type As eType
            Get
                Return _Type
            End Get
            Set(value As eType)
                _Type = value
                btn.Visible = (value = eType.PickerDate)
            End Set
        End Property

        ''' <summary>DevExpress border style (BorderStyles); NoBorder draws none.</summary>
        Public Shadows Property BorderStyle As Object
            Get
                Return _Border
            End Get
            Set(value As Object)
                _Border = value
                MyBase.BorderStyle = If(value Is Nothing OrElse value.ToString = "NoBorder", System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub
    End Class

    ''' <summary>Text line with accessible names for caption and text box.</summary>
    Public Class EingabeText
        Inherits EingabeDev

        Public Property AccessibleNameTextBox As String
            Get
                Return txt.AccessibleName
            End Get
            Set(value As String)
                txt.AccessibleName = value
            End Set
        End Property
        Public Property AccessibleDescriptionTextBox As String
            Get
                Return txt.AccessibleDescription
            End Get
            Set(value As String)
                txt.AccessibleDescription = value
            End Set
        End Property
    End Class

    ''' <summary>Multi-line text; the caption stands at the top.</summary>
    Public Class EingabeTextMemo
        Inherits EingabeText
        Public Sub New()
            txt.Multiline = True
            txt.ScrollBars = ScrollBars.Vertical
            txt.AcceptsReturn = True
            lbl.TextAlign = ContentAlignment.TopLeft
        End Sub
    End Class

    ''' <summary>Text with a button that raises ButtonClick.</summary>
    Public Class EingabeTextButton
        Inherits EingabeDev
        Public Sub New()
            btn.Visible = True
        End Sub
    End Class

    Public Class EingabePassword
        Inherits EingabeDev
        Public Sub New()
            txt.UseSystemPasswordChar = True
        End Sub
    End Class

    ''' <summary>Drop-down list of (key, text) items; Value is the key of the chosen item.</summary>
    Public Class EingabeComboListBox
        Inherits EingabeDev

        Private Class Item
            Public Key As Object, Text As String
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Protected ReadOnly cbo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private _Value As Object = ""
        Private _Busy As Boolean

        Public Sub New()
            Controls.Remove(txt)
            Controls.Add(cbo)
            cbo.BringToFront()
            AddHandler cbo.SelectedIndexChanged, AddressOf cbo_SelectedIndexChanged
        End Sub

        Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs)
            If _Busy Then Return
            _Value = If(cbo.SelectedIndex >= 0, CType(cbo.SelectedItem, Item).Key, "")
            OnValueChanged()
        End Sub

        Public Sub AddItem(Key As Object, Text As String)
            cbo.Items.Add(New Item With {.Key = Key, .Text = Text})
            ' A value set before its item existed is shown once the item is there.
            If cbo.SelectedIndex < 0 AndAlso CStr(_Value) = CStr(Key) Then
                _Busy = True : cbo.SelectedIndex = cbo.Items.Count - 1 : _Busy = False
            End If
        End Sub

        Public Sub Clear()
            _Busy = True : cbo.Items.Clear() : _Busy = False
            Value = ""
        End Sub

        ''' <summary>Key of the chosen item; a key not (yet) in the list is kept as it is.</summary>
        Public Shadows Property Value As Object
            Get
                Return _Value
            End Get
            Set(value As Object)
                If value Is Nothing Then value = ""
                Dim Index As Integer = -1
                For i As Integer = 0 To cbo.Items.Count - 1
                    If CStr(CType(cbo.Items(i), Item).Key) = CStr(value) Then Index = i : value = CType(cbo.Items(i), Item).Key : Exit For
                Next
                Dim Changed As Boolean = CStr(_Value) <> CStr(value)
                _Value = value
                _Busy = True : cbo.SelectedIndex = Index : _Busy = False
                If Changed Then OnValueChanged()
            End Set
        End Property

        Public Overrides Property IsReadOnly As Boolean
            Get
                Return Not cbo.Enabled
            End Get
            Set(value As Boolean)
                cbo.Enabled = Not value
            End Set
        End Property

        Public Property AccessibleNameComboBox As String
            Get
                Return cbo.AccessibleName
            End Get
            Set(value As String)
                cbo.AccessibleName = value
            End Set
        End Property
        Public Property AccessibleDescriptionComboBox As String
            Get
                Return cbo.AccessibleDescription
            End Get
            Set(value As String)
                cbo.AccessibleDescription = value
            End Set
        End Property
    End Class

    ''' <summary>Path line whose button opens a file or folder dialog.</summary>
    Public Class EingabeFileDialog
        Inherits EingabeDev

        Public Enum eDialogType
            File_OpenDialog
            SaveFileDialog
            FolderBrowser
            FolderBrowserDialog
        End Enum

        ''' <summary>Raised after a path was chosen in the dialog and accepted.</summary>
        Public Event FileDialogFinished()
        ''' <summary>Raised with the new path as Value; Cancel = True rejects it (the old path comes back).</summary>
        Public Event FileValidating(Sender As Object, ByRef Cancel As Boolean)

        Public Property DialogType As eDialogType = eDialogType.File_OpenDialog
        Public Property FileDialog_FileFilter As String = ""
        Public Property FileDialog_FilterIndex As Integer = 1
        Public Property FileDialog_FolderBrowserDescription As String = ""
        Public Property FileDialog_ShowNewFolderButton As Boolean = True

        Private _LastValid As String = ""

        Public Sub New()
            btn.Visible = True
            AddHandler txt.Validating, Sub(s, e) If txt.Modified Then txt.Modified = False : Accept(Value)
        End Sub

        Protected Overrides Sub OnButtonClick()
            Dim Path As String = Nothing
            Select Case DialogType
                Case eDialogType.FolderBrowser, eDialogType.FolderBrowserDialog
                    Using d As New FolderBrowserDialog With {.Description = FileDialog_FolderBrowserDescription, .ShowNewFolderButton = FileDialog_ShowNewFolderButton, .SelectedPath = Value}
                        If d.ShowDialog(FindForm()) = DialogResult.OK Then Path = d.SelectedPath
                    End Using
                Case Else
                    Using d As FileDialog = If(DialogType = eDialogType.SaveFileDialog, CType(New SaveFileDialog With {.OverwritePrompt = False}, FileDialog), New OpenFileDialog)
                        d.Filter = FileDialog_FileFilter
                        d.FilterIndex = FileDialog_FilterIndex
                        d.FileName = Value
                        If d.ShowDialog(FindForm()) = DialogResult.OK Then Path = d.FileName
                    End Using
            End Select
            If Path IsNot Nothing AndAlso Accept(Path) Then RaiseEvent FileDialogFinished()
        End Sub

        Private Function Accept(Path As String) As Boolean
            Dim Cancel As Boolean = False
            MyBase.Value = Path
            RaiseEvent FileValidating(Me, Cancel)
            If Cancel Then MyBase.Value = _LastValid : Return False
            _LastValid = Path
            Return True
        End Function

        Public Shadows Property Value As String
            Get
                Return MyBase.Value
            End Get
            Set(value As String)
                MyBase.Value = value
                If Not txt.Focused Then _LastValid = MyBase.Value
            End Set
        End Property
    End Class

    ''' <summary>Proxy settings page: mode (0 none, 1 system, 2 manual), address, port, user, password.</summary>
    Public Class ProxySettings
        Inherits UserControl

        Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 30, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 11, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly cboModus As New EingabeComboListBox With {.Label = "Proxy-Modus", .LabelWidth = 150, .Dock = DockStyle.Top}
        Private ReadOnly txtAdresse As New EingabeText With {.Label = "Adresse", .LabelWidth = 150, .Dock = DockStyle.Top}
        Private ReadOnly txtPort As New EingabeText With {.Label = "Port", .LabelWidth = 150, .Dock = DockStyle.Top, .AllowedChars = "0123456789", .MaxLength = 5}
        Private ReadOnly txtBenutzer As New EingabeText With {.Label = "Benutzer", .LabelWidth = 150, .Dock = DockStyle.Top}
        Private ReadOnly txtPasswort As New EingabePassword With {.Label = "Kennwort", .LabelWidth = 150, .Dock = DockStyle.Top}

        Public Sub New()
            Padding = New Padding(10)
            For Each c As Control In New Control() {txtPasswort, txtBenutzer, txtPort, txtAdresse, cboModus, lblTitle}
                Controls.Add(c)
            Next
            cboModus.AddItem(0, "Keinen Proxy verwenden")
            cboModus.AddItem(1, "Proxy-Einstellungen des Systems verwenden")
            cboModus.AddItem(2, "Proxy-Einstellungen manuell festlegen")
            AddHandler cboModus.ValueChanged, Sub() EnableFields()
            cboModus.Value = 1
        End Sub

        Private Sub EnableFields()
            For Each c As EingabeDev In New EingabeDev() {txtAdresse, txtPort, txtBenutzer, txtPasswort}
                c.IsReadOnly = (Modus <> 2)
            Next
        End Sub

        Public Property AppTitle As String
            Get
                Return lblTitle.Text
            End Get
            Set(value As String)
                lblTitle.Text = value
            End Set
        End Property

        Public Property Modus As Integer
            Get
                Return If(IsNumeric(cboModus.Value), CInt(cboModus.Value), 0)
            End Get
            Set(value As Integer)
                cboModus.Value = value
            End Set
        End Property

        Public Property Adresse As String
            Get
                Return txtAdresse.Value
            End Get
            Set(value As String)
                txtAdresse.Value = value
            End Set
        End Property

        Public Property Port As String
            Get
                Return txtPort.Value
            End Get
            Set(value As String)
                txtPort.Value = value
            End Set
        End Property

        Public Property Benutzer As String
            Get
                Return txtBenutzer.Value
            End Get
            Set(value As String)
                txtBenutzer.Value = value
            End Set
        End Property

        Public Property Passwort As String
            Get
                Return txtPasswort.Value
            End Get
            Set(value As String)
                txtPasswort.Value = value
            End Set
        End Property

        ''' <summary>The proxy object the page was given (the designer passes none).</summary>
        Public Property Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties
    End Class

    ''' <summary>Form footer in the DevExpress look; AcceptButton is its OK button.</summary>
    Public Class FormFooterDev
        Inherits NORNERIO.Standard.Controls.FormFooter

        Public ReadOnly Property AcceptButton As IButtonControl
            Get
                Return cmdOK
            End Get
        End Property
    End Class
End Namespace

Namespace NORNERIO.Standard.Controls

    ''' <summary>Bottom bar of a dialog: a line, an info label, a progress bar and the buttons Hilfe, Übernehmen, OK, Abbrechen.</summary>
    Public Class FormFooter
        Inherits UserControl

        Public Event OKButtonClick()
        Public Event CancelButtonClick()

        Protected ReadOnly cmdOK As New Button With {.Text = "&OK", .Width = 90, .Dock = DockStyle.Right}
        Private ReadOnly cmdCancel As New Button With {.Text = "&Abbrechen", .Width = 90, .Dock = DockStyle.Right}
        Private ReadOnly cmdApply As New Button With {.Text = "&Übernehmen", .Width = 90, .Dock = DockStyle.Right}
        Private ReadOnly cmdHelp As New Button With {.Text = "&Hilfe", .Width = 90, .Dock = DockStyle.Left}
        Private ReadOnly lblInfo As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly prgBar As New ProgressBar With {.Dock = DockStyle.Left, .Width = 200, .Visible = False}
        Private ReadOnly pnlLine As New Panel With {.Dock = DockStyle.Top, .Height = 1, .BackColor = SystemColors.ControlDarkDark}

        Public Sub New()
            Dim pnl As New Panel With {.Dock = DockStyle.Fill, .Padding = New Padding(6)}
            pnl.Controls.AddRange(New Control() {lblInfo, prgBar, cmdHelp, cmdApply, cmdOK, cmdCancel})
            Controls.Add(pnl) : Controls.Add(pnlLine)
            Height = 38
            AddHandler cmdOK.Click, Sub() RaiseEvent OKButtonClick()
            AddHandler cmdCancel.Click, Sub() RaiseEvent CancelButtonClick()
        End Sub

        Public Property BackgroundColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
        Public Property LineColor As Color
            Get
                Return pnlLine.BackColor
            End Get
            Set(value As Color)
                pnlLine.BackColor = value
            End Set
        End Property
        Public Property LabelText As String
            Get
                Return lblInfo.Text
            End Get
            Set(value As String)
                lblInfo.Text = value
            End Set
        End Property
        Public Property LabelVisible As Boolean
            Get
                Return lblInfo.Visible
            End Get
            Set(value As Boolean)
                lblInfo.Visible = value
            End Set
        End Property

        Public Property OKButtonText As String
            Get
                Return cmdOK.Text
            End Get
            Set(value As String)
                cmdOK.Text = value
            End Set
        End Property
        Public Property OKButtonVisible As Boolean
            Get
                Return cmdOK.Visible
            End Get
            Set(value As Boolean)
                cmdOK.Visible = value
            End Set
        End Property
        Public Property OKButtonEnabled As Boolean
            Get
                Return cmdOK.Enabled
            End Get
            Set(value As Boolean)
                cmdOK.Enabled = value
            End Set
        End Property
        Public Property CancelButtonText As String
            Get
                Return cmdCancel.Text
            End Get
            Set(value As String)
                cmdCancel.Text = value
            End Set
        End Property
        Public Property CancelButtonVisible As Boolean
            Get
                Return cmdCancel.Visible
            End Get
            Set(value As Boolean)
                cmdCancel.Visible = value
            End Set
        End Property
        Public Property CancelButtonEnabled As Boolean
            Get
                Return cmdCancel.Enabled
            End Get
            Set(value As Boolean)
                cmdCancel.Enabled = value
            End Set
        End Property
        Public Property ApplyButtonText As String
            Get
                Return cmdApply.Text
            End Get
            Set(value As String)
                cmdApply.Text = value
            End Set
        End Property
        Public Property ApplyButtonVisible As Boolean
            Get
                Return cmdApply.Visible
            End Get
            Set(value As Boolean)
                cmdApply.Visible = value
            End Set
        End Property
        Public Property ApplyButtonEnabled As Boolean
            Get
                Return cmdApply.Enabled
            End Get
            Set(value As Boolean)
                cmdApply.Enabled = value
            End Set
        End Property
        Public Property HelpButtonText As String
            Get
                Return cmdHelp.Text
            End Get
            Set(value As String)
                cmdHelp.Text = value
            End Set
        End Property
        Public Property HelpButtonVisible As Boolean
            Get
                Return cmdHelp.Visible
            End Get
            Set(value As Boolean)
                cmdHelp.Visible = value
            End Set
        End Property
        Public Property HelpButtonEnabled As Boolean
            Get
                Return cmdHelp.Enabled
            End Get
            Set(value As Boolean)
                cmdHelp.Enabled = value
            End Set
        End Property

        Public Property ProgressVisible As Boolean
            Get
                Return prgBar.Visible
            End Get
            Set(value As Boolean)
                prgBar.Visible = value
            End Set
        End Property
        Public Property ProgressMinimum As Integer
            Get
                Return prgBar.Minimum
            End Get
            Set(value As Integer)
                prgBar.Minimum = value
            End Set
        End Property
        Public Property ProgressMaximum As Integer
            Get
                Return prgBar.Maximum
            End Get
            Set(value As Integer)
                prgBar.Maximum = value
            End Set
        End Property
        Public Property ProgressStep As Integer
            Get
                Return prgBar.Step
            End Get
            Set(value As Integer)
                prgBar.Step = value
            End Set
        End Property
        Public Property ProgressValue As Integer
            Get
                Return prgBar.Value
            End Get
            Set(value As Integer)
                prgBar.Value = value
            End Set
        End Property
    End Class
End Namespace
