' Replaces the vendor's own NORNERIO dialogs (not available here): input, list search, login, connection string, date picker, log window, progress; plain Windows Forms.
Namespace NORNERIO.Standard.Components.Forms

    Friend Module DialogHelper
        ''' <summary>Sets up a fixed dialog with an OK/Abbrechen bar at the bottom; returns the OK button.</summary>
        Friend Function SetupDialog(f As Form, Width As Integer, Height As Integer) As Button
            f.StartPosition = FormStartPosition.CenterParent
            f.MinimizeBox = False : f.MaximizeBox = False : f.ShowInTaskbar = False
            f.Size = New Size(Width, Height)
            f.Padding = New Padding(10)
            Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 34, .Padding = New Padding(0, 6, 0, 0)}
            Dim cmdCancel As New Button With {.Text = "&Abbrechen", .Width = 90, .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
            Dim cmdOK As New Button With {.Text = "&OK", .Width = 90, .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
            pnl.Controls.Add(cmdOK) : pnl.Controls.Add(New Panel With {.Width = 6, .Dock = DockStyle.Right}) : pnl.Controls.Add(cmdCancel)
            f.Controls.Add(pnl)
            f.AcceptButton = cmdOK : f.CancelButton = cmdCancel
            ' Docked first (before any Fill control), so the bar keeps the bottom strip.
            AddHandler f.Load, Sub() pnl.SendToBack()
            Return cmdOK
        End Function

        Friend Function HeaderLabel() As Label
            Return New Label With {.Dock = DockStyle.Top, .Height = 30, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 11, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        End Function

        ''' <summary>Adds a caption + editor line (Dock Top) to the parent.</summary>
        Friend Function AddLine(Parent As Control, Caption As String, Editor As Control) As Control
            Dim pnl As New Panel With {.Dock = DockStyle.Top, .Height = 27, .Padding = New Padding(0, 3, 0, 3)}
            Editor.Dock = DockStyle.Fill
            pnl.Controls.Add(Editor)
            pnl.Controls.Add(New Label With {.Text = Caption, .Width = 130, .Dock = DockStyle.Left, .TextAlign = ContentAlignment.MiddleLeft})
            Parent.Controls.Add(pnl)
            pnl.BringToFront()
            Return Editor
        End Function
    End Module

    ''' <summary>Input dialog whose constructor takes title, caption and start value.</summary>
    Public Class frmInputExt
        Inherits DevEx.frmInput

        Public Sub New(Title As String, Caption As String, Value As String)
            Me.Title = Title
            Me.Caption = Caption
            Me.Value = Value
        End Sub

        Public Property IsShowHeader As Boolean
            Get
                Return lblHeader.Visible
            End Get
            Set(value As Boolean)
                lblHeader.Visible = value
            End Set
        End Property

        Public Property IsMultiLine As Boolean
            Get
                Return InputType = eInputType.TextBoxMemo
            End Get
            Set(value As Boolean)
                InputType = If(value, eInputType.TextBoxMemo, eInputType.Text)
            End Set
        End Property
    End Class

    ''' <summary>Searchable table: the user picks one or more rows; their index column values are returned.</summary>
    Public Class frmListSearch
        Inherits Form

        Public Property Datatable As DataTable
        Public Property IndexColumn As String = ""
        Public Property SortedColumn As String = ""
        Public Property ShowIndexColumn As Boolean = True
        Public Property VisibleColumns As New List(Of String)
        Public Property ExcludeSearchColumns As New List(Of String)
        Public Property IsUseAlternatingRowColor As Boolean

        Private ReadOnly lblHeader As Label = HeaderLabel()
        Private ReadOnly txtSearch As New TextBox
        Private ReadOnly grd As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoGenerateColumns = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .MultiSelect = False}
        Private _View As DataView
        Private ReadOnly _Selected As New List(Of DataRowView)

        Public Sub New()
            Dim cmdOK As Button = SetupDialog(Me, 560, 480)
            AddLine(Me, "Suche", txtSearch)
            Controls.Add(grd) : grd.BringToFront()
            Controls.Add(lblHeader)
            AddHandler txtSearch.TextChanged, Sub() ApplyFilter()
            AddHandler cmdOK.Click, Sub() TakeSelection()
            AddHandler grd.CellDoubleClick, Sub(s, e)
                                                 If e.RowIndex < 0 Then Return
                                                 TakeSelection()
                                                 DialogResult = DialogResult.OK
                                             End Sub
        End Sub

        Public Property HeaderTitle As String
            Get
                Return lblHeader.Text
            End Get
            Set(value As String)
                lblHeader.Text = value
            End Set
        End Property

        Public Property MultiSelect As Boolean
            Get
                Return grd.MultiSelect
            End Get
            Set(value As Boolean)
                grd.MultiSelect = value
            End Set
        End Property

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            grd.Columns.Clear()
            If Datatable Is Nothing Then Return
            Dim Shown As New List(Of String)
            If ShowIndexColumn AndAlso Datatable.Columns.Contains(IndexColumn) Then Shown.Add(IndexColumn)
            For Each dc As DataColumn In Datatable.Columns
                If (VisibleColumns.Count = 0 OrElse VisibleColumns.Contains(dc.ColumnName)) AndAlso dc.ColumnName <> IndexColumn Then Shown.Add(dc.ColumnName)
            Next
            For Each Col As String In Shown
                grd.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = Col, .HeaderText = Col, .Name = Col})
            Next
            If IsUseAlternatingRowColor Then grd.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            _View = New DataView(Datatable)
            If Datatable.Columns.Contains(SortedColumn) Then _View.Sort = "[" & SortedColumn & "]"
            grd.DataSource = _View
            txtSearch.Focus()
        End Sub

        ''' <summary>Keeps the rows whose searchable columns (shown, not excluded) contain the search text.</summary>
        Private Sub ApplyFilter()
            If _View Is Nothing Then Return
            Dim s As String = txtSearch.Text.Trim
            If s = "" Then _View.RowFilter = "" : Return
            Dim Esc As New System.Text.StringBuilder
            For Each ch As Char In s
                Esc.Append(If(ch = "*"c OrElse ch = "%"c OrElse ch = "["c OrElse ch = "]"c, "[" & ch & "]", If(ch = "'"c, "''", ch.ToString)))
            Next
            Dim Parts As New List(Of String)
            For Each c As DataGridViewColumn In grd.Columns
                If Not ExcludeSearchColumns.Contains(c.DataPropertyName) Then Parts.Add("CONVERT([" & c.DataPropertyName & "], 'System.String') LIKE '%" & Esc.ToString & "%'")
            Next
            _View.RowFilter = If(Parts.Count = 0, "", String.Join(" OR ", Parts))
        End Sub

        Private Sub TakeSelection()
            _Selected.Clear()
            Dim Rows As New List(Of DataGridViewRow)
            For Each r As DataGridViewRow In grd.SelectedRows
                Rows.Add(r)
            Next
            If Rows.Count = 0 AndAlso grd.CurrentRow IsNot Nothing Then Rows.Add(grd.CurrentRow)
            For Each r As DataGridViewRow In Rows.OrderBy(Function(x) x.Index)
                _Selected.Add(CType(r.DataBoundItem, DataRowView))
            Next
        End Sub

        ''' <summary>Value of the given column (default: the index column) in the first chosen row; Nothing if none.</summary>
        Public ReadOnly Property SelectedValue(Optional Column As String = "") As Object
            Get
                If _Selected.Count = 0 Then Return Nothing
                Return _Selected(0)(If(Column = "", IndexColumn, Column))
            End Get
        End Property

        ''' <summary>Index column values of all chosen rows.</summary>
        Public ReadOnly Property SelectedValues As List(Of Object)
            Get
                Return _Selected.Select(Function(r) r(IndexColumn)).ToList
            End Get
        End Property
    End Class

    ''' <summary>Small calendar dialog; Datum is the chosen day.</summary>
    Public Class frmDatePicker
        Inherits Form

        Private ReadOnly cal As New MonthCalendar With {.MaxSelectionCount = 1}

        Public Sub New()
            SetupDialog(Me, 10, 10)
            StartPosition = FormStartPosition.Manual
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            Text = "Datum auswählen"
            ' Mono's calendar cells are Font.Height high and it draws no day name or number whose line is taller (as with DejaVu Sans):
            ' the calendar takes the next pixel size whose lines fit, before the dialog is sized from it.
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Dim Pixels As Single = cal.Font.SizeInPoints * g.DpiY / 72
                Do While g.MeasureString("0", cal.Font, PointF.Empty, StringFormat.GenericTypographic).Height > cal.Font.Height AndAlso Pixels < 40
                    Pixels = CSng(Math.Floor(Pixels) + 1)
                    cal.Font = New Font(cal.Font.FontFamily, Pixels, GraphicsUnit.Pixel)
                Loop
            End Using
            cal.Dock = DockStyle.Top
            Controls.Add(cal)
            ClientSize = New Size(cal.Size.Width + 20, cal.Size.Height + 60)
            AddHandler cal.DateSelected, Sub() DialogResult = DialogResult.OK
        End Sub

        Public Property Datum As Date
            Get
                Return cal.SelectionStart.Date
            End Get
            Set(value As Date)
                cal.SetDate(value)
            End Set
        End Property
    End Class

    ''' <summary>Log window: a heading and one line per AddLog.</summary>
    Public Class frmShowLogsSimple
        Inherits Form

        Private ReadOnly lblHeader As Label = HeaderLabel()
        Private ReadOnly lst As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False, .HorizontalScrollbar = True}

        Public Sub New()
            Padding = New Padding(6)
            Controls.Add(lst) : Controls.Add(lblHeader)
            StartPosition = FormStartPosition.CenterParent
        End Sub

        Public Property Heading As String
            Get
                Return lblHeader.Text
            End Get
            Set(value As String)
                lblHeader.Text = value
                Text = value
            End Set
        End Property

        Public Property IsCaptionVisible As Boolean
            Get
                Return lblHeader.Visible
            End Get
            Set(value As Boolean)
                lblHeader.Visible = value
            End Set
        End Property

        Public Sub AddLog(LogText As String)
            lst.Items.Add(LogText)
            lst.TopIndex = Math.Max(0, lst.Items.Count - 1)
        End Sub
    End Class

    ''' <summary>Progress window with info text and an optional Abbrechen button (sets IsCancelClicked).</summary>
    Public Class frmProgress
        Inherits Form

        Private ReadOnly lblInfo As New Label With {.Dock = DockStyle.Top, .Height = 36, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly prg As New ProgressBar With {.Dock = DockStyle.Top, .Height = 22}
        Private ReadOnly cmdCancel As New Button With {.Text = "&Abbrechen", .Width = 90, .Dock = DockStyle.Right, .Visible = False}

        Public Property IsCancelClicked As Boolean

        Public Sub New(IsMarquee As Boolean)
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False : ShowInTaskbar = False
            Size = New Size(420, 150)
            Padding = New Padding(10)
            Text = "Bitte warten..."
            If IsMarquee Then prg.Style = ProgressBarStyle.Marquee
            Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
            pnl.Controls.Add(cmdCancel)
            Controls.Add(pnl) : Controls.Add(prg) : Controls.Add(lblInfo)
            AddHandler cmdCancel.Click, Sub() IsCancelClicked = True
        End Sub

        Public Property InfoText As String
            Get
                Return lblInfo.Text
            End Get
            Set(value As String)
                lblInfo.Text = value
            End Set
        End Property
        Public Property AllowCancel As Boolean
            Get
                Return cmdCancel.Visible
            End Get
            Set(value As Boolean)
                cmdCancel.Visible = value
            End Set
        End Property
        Public Property MinValue As Integer
            Get
                Return prg.Minimum
            End Get
            Set(value As Integer)
                prg.Minimum = value
            End Set
        End Property
        Public Property MaxValue As Integer
            Get
                Return prg.Maximum
            End Get
            Set(value As Integer)
                prg.Maximum = value
            End Set
        End Property
        Public Property Increment As Integer
            Get
                Return prg.Step
            End Get
            Set(value As Integer)
                prg.Step = value
            End Set
        End Property
        Public Property Value As Integer
            Get
                Return prg.Value
            End Get
            Set(value As Integer)
                prg.Value = Math.Max(prg.Minimum, Math.Min(prg.Maximum, value))
            End Set
        End Property

        Public Sub PerformStep()
            prg.PerformStep()
            Refresh()
        End Sub

        ''' <summary>Shows the window (not modal) centred over the window with the given handle.</summary>
        Public Sub ShowAsChild(ParentHandle As IntPtr)
            Dim Owner As Control = Control.FromHandle(ParentHandle)
            If Owner IsNot Nothing Then
                Dim r As Rectangle = Owner.RectangleToScreen(Owner.ClientRectangle)
                StartPosition = FormStartPosition.Manual
                Location = New Point(r.Left + (r.Width - Width) \ 2, r.Top + (r.Height - Height) \ 2)
                Show(Owner.FindForm())
            Else
                StartPosition = FormStartPosition.CenterScreen
                Show()
            End If
            Refresh()
        End Sub
        Public Sub ShowAsChild(ParentHandle As Integer)
            ShowAsChild(New IntPtr(ParentHandle))
        End Sub

        Public Sub CloseProgress()
            Close()
        End Sub
    End Class
End Namespace

Namespace NORNERIO.Standard.Components.Forms.DevEx

    ''' <summary>Input dialog: heading, caption and one editor (text line, memo or list of (key, text)).</summary>
    Public Class frmInput
        Inherits Form

        Public Enum eInputType
            Text
            tString
            InpText
            TextBoxMemo
            Combo
        End Enum

        Protected ReadOnly lblHeader As Label = HeaderLabel()
        Private ReadOnly lblCaption As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly txt As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly cbo As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .Visible = False}
        Private ReadOnly _Keys As New List(Of Object)
        Private _InputType As eInputType = eInputType.Text

        Public Sub New()
            SetupDialog(Me, 440, 180)
            Controls.Add(txt) : Controls.Add(cbo) : Controls.Add(lblCaption) : Controls.Add(lblHeader)
        End Sub

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Public Property HeaderText As String
            Get
                Return lblHeader.Text
            End Get
            Set(value As String)
                lblHeader.Text = value
            End Set
        End Property
        Public Property Caption As String
            Get
                Return lblCaption.Text
            End Get
            Set(value As String)
                lblCaption.Text = value
            End Set
        End Property
        Public Property IsShowCaption As Boolean
            Get
                Return lblCaption.Visible
            End Get
            Set(value As Boolean)
                lblCaption.Visible = value
            End Set
        End Property

        Public Property InputType As eInputType
            Get
                Return _InputType
            End Get
            Set(value As eInputType)
                _InputType = value
                cbo.Visible = (value = eInputType.Combo)
                txt.Visible = Not cbo.Visible
                txt.Multiline = (value = eInputType.TextBoxMemo)
                txt.AcceptsReturn = txt.Multiline
                txt.ScrollBars = If(txt.Multiline, ScrollBars.Vertical, ScrollBars.None)
                txt.Dock = If(txt.Multiline, DockStyle.Fill, DockStyle.Top)
            End Set
        End Property

        Public Sub ClearItems()
            cbo.Items.Clear() : _Keys.Clear()
        End Sub
        Public Sub AddItem(Key As Object, Text As String)
            _Keys.Add(Key) : cbo.Items.Add(Text)
        End Sub

        ''' <summary>The entered text, or for Combo the key of the chosen item.</summary>
        Public Property Value As String
            Get
                If InputType <> eInputType.Combo Then Return txt.Text
                Return If(cbo.SelectedIndex < 0, "", CStr(_Keys(cbo.SelectedIndex)))
            End Get
            Set(value As String)
                txt.Text = value
                cbo.SelectedIndex = _Keys.FindIndex(Function(k) CStr(k) = value)
            End Set
        End Property

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            If txt.Visible Then txt.Focus() Else cbo.Focus()
        End Sub
    End Class

    Public Class frmListSearch
        Inherits NORNERIO.Standard.Components.Forms.frmListSearch
    End Class

    ''' <summary>Sign-in dialog: user name and password.</summary>
    Public Class frmLogin
        Inherits Form

        Private ReadOnly lblHeader As Label = HeaderLabel()
        Private ReadOnly txtUser As New TextBox
        Private ReadOnly txtPass As New TextBox With {.UseSystemPasswordChar = True}

        Public Sub New()
            SetupDialog(Me, 420, 170)
            Controls.Add(lblHeader)
            AddLine(Me, "Benutzername", txtUser)
            AddLine(Me, "Kennwort", txtPass)
        End Sub

        Public Property HeaderText As String
            Get
                Return lblHeader.Text
            End Get
            Set(value As String)
                lblHeader.Text = value
            End Set
        End Property
        Public Property Username As String
            Get
                Return txtUser.Text
            End Get
            Set(value As String)
                txtUser.Text = value
            End Set
        End Property
        Public Property Kennwort As String
            Get
                Return txtPass.Text
            End Get
            Set(value As String)
                txtPass.Text = value
            End Set
        End Property
    End Class

    ''' <summary>Connection properties (PostgreSQL or SQL Server) giving an OLE DB connection string.</summary>
    Public Class frmConnectionString
        Inherits Form

        Private ReadOnly cboProvider As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly txtServer As New TextBox With {.Text = "localhost"}
        Private ReadOnly txtDatabase As New TextBox
        Private ReadOnly chkIntegrated As New CheckBox With {.Text = "Windows-Authentifizierung verwenden"}
        Private ReadOnly txtUser As New TextBox
        Private ReadOnly txtPass As New TextBox With {.UseSystemPasswordChar = True}

        Public Sub New()
            SetupDialog(Me, 440, 280)
            Text = "Datenbankverbindung"
            Dim lblHeader As Label = HeaderLabel()
            lblHeader.Text = "Verbindungseigenschaften"
            Controls.Add(lblHeader)
            cboProvider.Items.AddRange(New Object() {"PostgreSQL", "Microsoft SQL Server"})
            cboProvider.SelectedIndex = 0
            AddLine(Me, "Datenbanksystem", cboProvider)
            AddLine(Me, "Server", txtServer)
            AddLine(Me, "Datenbank", txtDatabase)
            AddLine(Me, "", chkIntegrated)
            AddLine(Me, "Benutzername", txtUser)
            AddLine(Me, "Kennwort", txtPass)
            AddHandler cboProvider.SelectedIndexChanged, Sub() EnableFields()
            AddHandler chkIntegrated.CheckedChanged, Sub() EnableFields()
            EnableFields()
        End Sub

        Private Sub EnableFields()
            chkIntegrated.Enabled = (cboProvider.SelectedIndex = 1)
            txtUser.Enabled = Not (chkIntegrated.Enabled AndAlso chkIntegrated.Checked)
            txtPass.Enabled = txtUser.Enabled
        End Sub

        ''' <summary>The OLE DB connection string of the entered properties; "" without server or database.</summary>
        Public ReadOnly Property ConnectionString As String
            Get
                If txtServer.Text.Trim = "" OrElse txtDatabase.Text.Trim = "" Then Return ""
                Dim s As String = "Provider=" & If(cboProvider.SelectedIndex = 1, "SQLOLEDB", "PostgreSQL") &
                    ";Data Source=" & txtServer.Text.Trim & ";Initial Catalog=" & txtDatabase.Text.Trim
                If chkIntegrated.Enabled AndAlso chkIntegrated.Checked Then Return s & ";Integrated Security=SSPI"
                Return s & ";User ID=" & txtUser.Text.Trim & ";Password=" & txtPass.Text
            End Get
        End Property
    End Class
End Namespace
