' Replaces the DevExpress grid (DevExpress.XtraGrid, DevExpress.Data, not available here), rebuilt on a Windows Forms DataGridView.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid
    ''' <summary>Shows the rows of its DataSource (a list, or a DataTable) through its MainView in a DataGridView.</summary>
    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize
        Friend ReadOnly DataGrid As New DataGridView
        Private _MainView As BaseView
        Private _DataSource As Object
        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        ''' <summary>
        ''' Stored but never read here; in XtraGrid a menu manager sets the look of the grid's popup
        ''' menus.
        ''' </summary>
        Public Property MenuManager As Object
        Public Sub New()
            With DataGrid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .BackgroundColor = SystemColors.Window
                .BorderStyle = BorderStyle.None
            End With
            Controls.Add(DataGrid)
        End Sub
        Public Property MainView As BaseView
            Get
                Return _MainView
            End Get
            Set(value As BaseView)
                _MainView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property
        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                If _MainView IsNot Nothing Then _MainView.RefreshData()
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private _GridControl As GridControl
        Public Property Name As String
        Public Property GridControl As GridControl
            Get
                Return _GridControl
            End Get
            Set(value As GridControl)
                If _GridControl Is value Then Return
                _GridControl = value
                OnGridControlChanged()
            End Set
        End Property
        Protected Overridable Sub OnGridControlChanged()
        End Sub
        ''' <summary>Reads the rows of the grid's DataSource again and shows them.</summary>
        Public Overridable Sub RefreshData()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Only Auto and Never exist here, while XtraGrid also has Always. Never drops the horizontal
    ''' scroll bar, and Auto leaves both bars to the DataGridView, which shows them only when
    ''' needed.
    ''' </summary>
    Public Enum ScrollVisibility
        Auto
        Never
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        CellFocus
    End Enum

    Public Enum GridMultiSelectMode
        RowSelect
    End Enum

    ''' <summary>Rows of the data source as grid rows. A row handle is the row's position in the grid (after sorting);
    ''' cell values are read from and written to the data item itself.</summary>
    Public Class GridView
        Inherits BaseView
        Private Const InvalidRowHandle As Integer = Integer.MinValue
        Private ReadOnly _Rows As New List(Of Object)
        Private _Source As System.Collections.IList
        Private _Filling As Boolean
        Private _Busy As Boolean
        Private _Pending As Boolean
        Public Event SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
        Public Event RowCellClick(sender As Object, e As RowCellClickEventArgs)
        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        ''' <summary>
        ''' Stored but never read: the DataGridView draws its own focus cue. XtraGrid uses this
        ''' value to choose how the focused cell or row is outlined.
        ''' </summary>
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property HorzScrollVisibility As ScrollVisibility

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub

        Private ReadOnly Property DataGrid As DataGridView
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.DataGrid)
            End Get
        End Property

        Protected Overrides Sub OnGridControlChanged()
            Dim g As DataGridView = DataGrid
            If g Is Nothing Then Return
            AddHandler g.SelectionChanged, AddressOf Grid_SelectionChanged
            AddHandler g.CellMouseClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e.RowIndex, 1))
            AddHandler g.CellMouseDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e.RowIndex, 2))
            AddHandler g.CellValueChanged, Sub(s, e)
                                               If Not _Filling AndAlso e.RowIndex >= 0 Then SetItemValue(_Rows(e.RowIndex), g.Columns(e.ColumnIndex).Name, g.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                                           End Sub
            AddHandler g.Resize, Sub() FitColumns()
            AddHandler g.VisibleChanged, Sub() ApplyOptions()
            AddHandler g.HandleCreated, Sub() ApplyOptions()
        End Sub

        ''' <summary>A selection change by mouse or keyboard can come from the DataGridView in several steps (first
        ''' cleared, then set); it is told once, when the steps are done.</summary>
        Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs)
            If _Filling OrElse _Busy OrElse _Pending Then Return
            If Not DataGrid.IsHandleCreated Then
                RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
                Return
            End If
            _Pending = True
            DataGrid.BeginInvoke(New MethodInvoker(Sub()
                                                       _Pending = False
                                                       RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
                                                   End Sub))
        End Sub

        ''' <summary>Runs a selection change made by code and tells it once if the selected rows differ.</summary>
        Private Sub ChangeSelection(ByVal oAction As Action)
            Dim oBefore As Integer() = GetSelectedRows()
            _Busy = True
            Try
                oAction()
            Finally
                _Busy = False
            End Try
            If Not _Filling AndAlso Not oBefore.SequenceEqual(GetSelectedRows()) Then RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
        End Sub

        Private Shared Function GetItemValue(ByVal oItem As Object, ByVal FieldName As String) As Object
            If TypeOf oItem Is DataRowView Then Return DirectCast(oItem, DataRowView).Row(FieldName)
            Dim oProperty As PropertyDescriptor = TypeDescriptor.GetProperties(oItem).Find(FieldName, True)
            Return If(oProperty Is Nothing, Nothing, oProperty.GetValue(oItem))
        End Function

        Private Shared Sub SetItemValue(ByVal oItem As Object, ByVal FieldName As String, ByVal Value As Object)
            If TypeOf oItem Is DataRowView Then
                DirectCast(oItem, DataRowView).Row(FieldName) = If(Value, DBNull.Value)
            Else
                TypeDescriptor.GetProperties(oItem).Find(FieldName, True).SetValue(oItem, Value)
            End If
        End Sub

        Public Overrides Sub RefreshData()
            Dim g As DataGridView = DataGrid
            If g Is Nothing Then Return
            Dim nFocused As Integer = FocusedRowHandle
            _Filling = True
            Try
                Dim oSource As Object = GridControl.DataSource
                If TypeOf oSource Is IListSource Then oSource = DirectCast(oSource, IListSource).GetList()
                _Source = TryCast(oSource, System.Collections.IList)
                _Rows.Clear()
                If _Source IsNot Nothing Then
                    For Each oItem As Object In _Source
                        _Rows.Add(oItem)
                    Next
                    If Columns.Count = 0 Then
                        For Each oProperty As PropertyDescriptor In ListBindingHelper.GetListItemProperties(_Source)
                            Columns.Add(New GridColumn With {.FieldName = oProperty.Name, .Caption = oProperty.Name})
                        Next
                    End If
                End If
                ' Only the first column with a sort order counts, and only ascending order is
                ' possible. XtraGrid sorts by several columns in turn and can also sort
                ' descending.
                Dim oSortColumn As GridColumn = Columns.FirstOrDefault(Function(c) c.SortOrder <> DevExpress.Data.ColumnSortOrder.None)
                If oSortColumn IsNot Nothing Then
                    Dim oSorted As List(Of Object) = _Rows.OrderBy(Function(o) GetItemValue(o, oSortColumn.FieldName), New ValueComparer).ToList
                    _Rows.Clear()
                    _Rows.AddRange(oSorted)
                End If

                g.Rows.Clear()
                g.Columns.Clear()
                For Each oColumn As GridColumn In Columns
                    Dim oGridColumn As DataGridViewColumn
                    If IsImageColumn(oColumn) Then
                        oGridColumn = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                        oGridColumn.DefaultCellStyle.NullValue = Nothing
                    Else
                        oGridColumn = New DataGridViewTextBoxColumn
                    End If
                    oGridColumn.Name = oColumn.FieldName
                    oGridColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                    g.Columns.Add(oGridColumn)
                Next
                For Each oItem As Object In _Rows
                    g.Rows.Add(Columns.Select(Function(c) GetItemValue(oItem, c.FieldName)).ToArray)
                Next
                ApplyOptions()
                If nFocused >= 0 AndAlso nFocused < g.RowCount Then FocusedRowHandle = nFocused
            Finally
                _Filling = False
            End Try
        End Sub

        Private Function IsImageColumn(ByVal oColumn As GridColumn) As Boolean
            If TypeOf oColumn.ColumnEdit Is DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit Then Return True
            If _Source Is Nothing Then Return False
            Dim oProperty As PropertyDescriptor = ListBindingHelper.GetListItemProperties(_Source).Find(oColumn.FieldName, True)
            Return oProperty IsNot Nothing AndAlso GetType(Image).IsAssignableFrom(oProperty.PropertyType)
        End Function

        ''' <summary>Puts the view's options and the columns' settings on the DataGridView.</summary>
        Friend Sub ApplyOptions()
            Dim g As DataGridView = DataGrid
            If g Is Nothing Then Return
            Dim bFilling As Boolean = _Filling
            _Filling = True
            Dim bHorizontal As Boolean = OptionsView.ShowHorizontalLines <> DevExpress.Utils.DefaultBoolean.False
            Dim bVertical As Boolean = OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False
            g.CellBorderStyle = If(bHorizontal AndAlso bVertical, DataGridViewCellBorderStyle.Single, If(bHorizontal, DataGridViewCellBorderStyle.SingleHorizontal, If(bVertical, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None)))
            g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders
            g.RowHeadersVisible = OptionsView.ShowIndicator
            g.ReadOnly = Not OptionsBehavior.Editable
            g.MultiSelect = OptionsSelection.MultiSelect
            g.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving
            g.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing
            g.AllowUserToResizeRows = OptionsCustomization.AllowRowSizing
            g.ScrollBars = If(HorzScrollVisibility = ScrollVisibility.Never, ScrollBars.Vertical, ScrollBars.Both)
            For Each oColumn As GridColumn In Columns
                ApplyColumn(oColumn)
            Next
            FitColumns()
            _Filling = bFilling
        End Sub

        ''' <summary>With ColumnAutoWidth, shares the grid's width among the columns that are not FixedWidth, in the
        ''' ratio of their Width.</summary>
        Private Sub FitColumns()
            Dim g As DataGridView = DataGrid
            If g Is Nothing OrElse Not OptionsView.ColumnAutoWidth Then Return
            Dim oFlexible As List(Of GridColumn) = Columns.Where(Function(c) c.Visible AndAlso Not c.OptionsColumn.FixedWidth AndAlso GetGridColumn(c) IsNot Nothing).ToList
            Dim nRest As Integer = g.ClientSize.Width - 2 - If(g.RowHeadersVisible, g.RowHeadersWidth, 0) - Columns.Where(Function(c) c.Visible AndAlso c.OptionsColumn.FixedWidth).Sum(Function(c) Math.Max(5, c.Width))
            If g.Controls.OfType(Of VScrollBar).Any(Function(s) s.Visible) Then nRest -= SystemInformation.VerticalScrollBarWidth
            Dim nWeights As Integer = Math.Max(1, oFlexible.Sum(Function(c) Math.Max(1, c.Width)))
            For Each oColumn As GridColumn In oFlexible
                GetGridColumn(oColumn).Width = Math.Max(5, nRest * Math.Max(1, oColumn.Width) \ nWeights)
            Next
        End Sub

        Friend Sub ApplyColumn(ByVal oColumn As GridColumn)
            Dim oGridColumn As DataGridViewColumn = GetGridColumn(oColumn)
            If oGridColumn Is Nothing Then Return
            With oGridColumn
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .HeaderText = oColumn.Caption
                .Visible = oColumn.Visible
                If Not DataGrid.ReadOnly Then .ReadOnly = Not oColumn.OptionsColumn.AllowEdit
                .Width = Math.Max(5, oColumn.Width)
                .Resizable = If(oColumn.OptionsColumn.FixedWidth, DataGridViewTriState.False, DataGridViewTriState.NotSet)
                .DefaultCellStyle.Alignment = If(oColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)
                Dim oTextEdit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit = TryCast(oColumn.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)
                If oTextEdit IsNot Nothing Then .DefaultCellStyle.Padding = oTextEdit.Padding
            End With
            If OptionsView.ColumnAutoWidth Then FitColumns()
        End Sub

        Friend Function GetGridColumn(ByVal oColumn As GridColumn) As DataGridViewColumn
            Dim g As DataGridView = DataGrid
            If g Is Nothing OrElse Not g.Columns.Contains(oColumn.FieldName) Then Return Nothing
            Return g.Columns(oColumn.FieldName)
        End Function

        Private Function IsRow(ByVal RowHandle As Integer) As Boolean
            Return DataGrid IsNot Nothing AndAlso RowHandle >= 0 AndAlso RowHandle < _Rows.Count
        End Function

        Public Function GetRowCellValue(ByVal RowHandle As Integer, ByVal FieldName As String) As Object
            If Not IsRow(RowHandle) Then Return Nothing
            Return GetItemValue(_Rows(RowHandle), FieldName)
        End Function

        Public Sub SetRowCellValue(ByVal RowHandle As Integer, ByVal FieldName As String, ByVal Value As Object)
            If Not IsRow(RowHandle) Then Return
            SetItemValue(_Rows(RowHandle), FieldName, Value)
            _Filling = True
            If DataGrid.Columns.Contains(FieldName) Then DataGrid.Rows(RowHandle).Cells(FieldName).Value = Value
            _Filling = False
        End Sub

        Public Sub DeleteRow(ByVal RowHandle As Integer)
            If Not IsRow(RowHandle) Then Return
            Dim oItem As Object = _Rows(RowHandle)
            If TypeOf oItem Is DataRowView Then DirectCast(oItem, DataRowView).Delete() Else _Source.Remove(oItem)
            _Rows.RemoveAt(RowHandle)
            ChangeSelection(Sub() DataGrid.Rows.RemoveAt(RowHandle))
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                If DataGrid Is Nothing OrElse DataGrid.CurrentCell Is Nothing Then Return InvalidRowHandle
                Return DataGrid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If Not IsRow(value) Then Return
                Dim oColumn As DataGridViewColumn = DataGrid.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.Visible)
                If oColumn IsNot Nothing Then ChangeSelection(Sub() DataGrid.CurrentCell = DataGrid.Rows(value).Cells(oColumn.Index))
            End Set
        End Property

        Public Function GetSelectedRows() As Integer()
            If DataGrid Is Nothing Then Return New Integer() {}
            Return DataGrid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows.Length
            End Get
        End Property

        Public Sub SelectRow(ByVal RowHandle As Integer)
            If IsRow(RowHandle) Then ChangeSelection(Sub() DataGrid.Rows(RowHandle).Selected = True)
        End Sub

        Public Sub ClearSelection()
            If DataGrid IsNot Nothing Then ChangeSelection(AddressOf DataGrid.ClearSelection)
        End Sub

        Public Sub MakeRowVisible(ByVal RowHandle As Integer)
            If IsRow(RowHandle) AndAlso DataGrid.IsHandleCreated AndAlso Not DataGrid.Rows(RowHandle).Displayed Then DataGrid.FirstDisplayedScrollingRowIndex = RowHandle
        End Sub

        ''' <summary>Number of grid rows (all rows are shown: no grouping or filtering).</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return _Rows.Count
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return _Rows.Count
            End Get
        End Property

        ''' <summary>Row handle of the data source's row with this index.</summary>
        Public Function GetRowHandle(ByVal DataSourceIndex As Integer) As Integer
            If _Source Is Nothing OrElse DataSourceIndex < 0 OrElse DataSourceIndex >= _Source.Count Then Return InvalidRowHandle
            Return _Rows.IndexOf(_Source(DataSourceIndex))
        End Function

        Public Function GetVisibleRowHandle(ByVal VisibleIndex As Integer) As Integer
            Return If(VisibleIndex >= 0 AndAlso VisibleIndex < _Rows.Count, VisibleIndex, InvalidRowHandle)
        End Function

        ''' <summary>Orders cell values; empty values come first.</summary>
        Private Class ValueComparer
            Implements IComparer(Of Object)
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim bX As Boolean = x Is Nothing OrElse TypeOf x Is DBNull
                Dim bY As Boolean = y Is Nothing OrElse TypeOf y Is DBNull
                If bX OrElse bY Then Return If(bX, 0, 1) - If(bY, 0, 1)
                If TypeOf x Is String Then Return String.Compare(CStr(x), y.ToString, StringComparison.CurrentCultureIgnoreCase)
                Return System.Collections.Comparer.Default.Compare(x, y)
            End Function
        End Class
    End Class

    Public Class GridOptionsView
        ''' <summary>
        ''' Stored but never read: no group panel is drawn and rows are never grouped. In XtraGrid,
        ''' True, which is also its default there, shows the group panel above the column headers.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowHorizontalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowVerticalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ColumnAutoWidth As Boolean = True
    End Class

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    Public Class GridOptionsSelection
        ''' <summary>
        ''' These three settings are never read. Rows are always selected whole, because the
        ''' DataGridView is set to FullRowSelect. XtraGrid offers cell and check-box selection modes
        ''' as well.
        ''' </summary>
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property MultiSelectMode As GridMultiSelectMode
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowRowSizing As Boolean
    End Class

    ''' <summary>
    ''' Carries only the row and the click count: 1 for a click and 2 for a double click. XtraGrid's
    ''' event args also give the clicked Column and the mouse Button.
    ''' </summary>
    Public Class RowCellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Clicks As Integer
        Public Sub New(ByVal nRowHandle As Integer, ByVal nClicks As Integer)
            RowHandle = nRowHandle
            Clicks = nClicks
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly _View As DevExpress.XtraGrid.Views.Grid.GridView
        Public Sub New(ByVal oView As DevExpress.XtraGrid.Views.Grid.GridView)
            _View = oView
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = _View
            MyBase.InsertItem(index, item)
        End Sub
        ''' <summary>Adds a shown column for the data field.</summary>
        Public Function AddVisible(ByVal FieldName As String, ByVal Caption As String) As GridColumn
            Dim oColumn As New GridColumn With {.FieldName = FieldName, .Caption = Caption}
            Add(oColumn)
            _View.RefreshData()
            Return oColumn
        End Function
        Default Public Overloads ReadOnly Property Item(ByVal FieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) c.FieldName = FieldName)
            End Get
        End Property
    End Class

    ''' <summary>A grid column: which data field it shows and how.</summary>
    Public Class GridColumn
        Friend View As DevExpress.XtraGrid.Views.Grid.GridView
        Private _Caption As String = ""
        Private _Visible As Boolean = True
        Private _Width As Integer = 75
        Private _SortOrder As DevExpress.Data.ColumnSortOrder
        Public Property FieldName As String = ""
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        Public Sub New()
            AddHandler AppearanceCell.Changed, Sub() Changed()
        End Sub
        Private Sub Changed()
            If View IsNot Nothing Then View.ApplyColumn(Me)
        End Sub
        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                Changed()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _Width
            End Get
            Set(value As Integer)
                _Width = value
                Changed()
            End Set
        End Property
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return _SortOrder
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                _SortOrder = value
                If View IsNot Nothing Then View.RefreshData()
            End Set
        End Property
        ''' <summary>Sets the width that fits the caption and all cell texts.</summary>
        Public Sub BestFit()
            If View Is Nothing Then Return
            Dim oGridColumn As DataGridViewColumn = View.GetGridColumn(Me)
            If oGridColumn IsNot Nothing Then Width = oGridColumn.GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        End Sub
    End Class

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property FixedWidth As Boolean
    End Class
End Namespace

Namespace DevExpress.Data
    ''' <summary>
    ''' Carries no data here. XtraGrid's SelectionChangedEventArgs reports the Action and the
    ''' ControllerRow of the change.
    ''' </summary>
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Descending is absent here, unlike XtraGrid's ColumnSortOrder, so a column can only be
    ''' unsorted or sorted ascending.
    ''' </summary>
    Public Enum ColumnSortOrder
        None
        Ascending
    End Enum
End Namespace
