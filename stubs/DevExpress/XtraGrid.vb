' Stand-in for the DevExpress grid (XtraGrid), which cannot be had here: the grid control shows its
' DataSource in a WinForms DataGridView through the columns of its view.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Views.Base

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(ByVal prev As Integer, ByVal focused As Integer)
            PrevFocusedRowHandle = prev
            FocusedRowHandle = focused
        End Sub
    End Class

    Public Class RowAllowEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public Property Allow As Boolean = True
        Public Sub New(ByVal rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
    End Class

    Public Class FormatInfo
        Public Property FormatString As String = ""
    End Class

    ''' <summary>A column of the view: the field it shows, its caption, format and editor.</summary>
    Public Class GridColumn
        Inherits Component

        Public Property Name As String = ""
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Width As Integer = 75
        ''' <summary>The view the column is shown in, once the grid has built its columns.</summary>
        Public Property View As GridView
        Private _visible As Boolean = True

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If View IsNot Nothing Then View.RefreshColumns()
            End Set
        End Property
        ''' <summary>
        ''' VisibleIndex only orders the columns built here, so a column with VisibleIndex -1 still
        ''' shows, placed last; in DevExpress a VisibleIndex of -1 hides the column, and Visible is
        ''' kept in step with it.
        ''' </summary>
        Public Property VisibleIndex As Integer = -1
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property DisplayFormat As New FormatInfo
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>The rows and columns of a grid control: builds its columns, keeps the focused row and
    ''' raises FocusedRowChanged, and BeforeLeaveRow (cancellable) when the focus leaves a row.</summary>
    Public Class GridView
        Inherits Component

        Public Event FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
        Public Event BeforeLeaveRow(ByVal sender As Object, ByVal e As RowAllowEventArgs)

        Public ReadOnly Property Columns As New List(Of GridColumn)
        Private _grid As GridControl
        Private _focused As Integer = -1
        Private _enabled As Boolean = True
        Private _built As Boolean
        Private _table As DataTable

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(ByVal value As GridControl)
                _grid = value
                AddHandler value.Table.CurrentCellChanged, AddressOf CurrentCellChanged
                AddHandler value.Table.DataBindingComplete, AddressOf DataBindingComplete
            End Set
        End Property

        ''' <summary>The DataGridView that shows the rows.</summary>
        Protected ReadOnly Property Table As DataGridView
            Get
                Return _grid.Table
            End Get
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                If _grid IsNot Nothing Then Table.ReadOnly = Not value
            End Set
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                ' With no grid or no current cell this stub gives -1, where DevExpress gives
                ' GridControl.InvalidRowHandle, which is Integer.MinValue.
                Return If(_grid Is Nothing OrElse Table.CurrentCell Is Nothing, -1, Table.CurrentCell.RowIndex)
            End Get
            Set(ByVal value As Integer)
                SelectRow(value)
            End Set
        End Property

        ''' <summary>
        ''' This moves the focus to the row by making its first visible cell current; DevExpress's
        ''' SelectRow only selects a row and leaves the focus where it is.
        ''' </summary>
        Public Sub SelectRow(ByVal rowHandle As Integer)
            If _grid Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= Table.Rows.Count Then Return
            For Each col As DataGridViewColumn In Table.Columns
                If col.Visible Then
                    Table.CurrentCell = Table.Rows(rowHandle).Cells(col.Index)
                    Exit For
                End If
            Next
            Table.Rows(rowHandle).Selected = True
        End Sub

        Public Function GetDataRow(ByVal rowHandle As Integer) As DataRow
            If _grid Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= Table.Rows.Count Then Return Nothing
            Dim drv As DataRowView = TryCast(Table.Rows(rowHandle).DataBoundItem, DataRowView)
            Return If(drv Is Nothing, Nothing, drv.Row)
        End Function

        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(FocusedRowHandle)
        End Function

        ''' <summary>Whether the focused row has an edit not yet written to its data row.</summary>
        Public ReadOnly Property IsFocusedRowDirty As Boolean
            Get
                Return _grid IsNot Nothing AndAlso Table.IsCurrentRowDirty
            End Get
        End Property

        ''' <summary>Ends the edit of the focused cell and row, writing it to the data row.</summary>
        Public Sub CloseEditor()
            If _grid Is Nothing Then Return
            If Table.IsCurrentCellDirty Then Table.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Table.EndEdit()
            Dim drv As DataRowView = If(Table.CurrentRow Is Nothing, Nothing, TryCast(Table.CurrentRow.DataBoundItem, DataRowView))
            ' Ending the DataRowView's edit writes the row to its DataTable, which DevExpress's
            ' CloseEditor leaves to UpdateCurrentRow.
            If drv IsNot Nothing Then drv.EndEdit()
        End Sub

        ''' <summary>(Re)creates the grid's columns from Columns, in VisibleIndex order.</summary>
        Public Sub PopulateColumns()
            ' DevExpress's PopulateColumns creates columns from the data source's fields, but this
            ' builds display columns from the GridColumns already in Columns.
            If _grid Is Nothing Then Return
            Table.Columns.Clear()
            Dim ordered As New List(Of GridColumn)(Columns)
            ordered.Sort(Function(a, b) If(a.VisibleIndex < 0, Integer.MaxValue, a.VisibleIndex).CompareTo(If(b.VisibleIndex < 0, Integer.MaxValue, b.VisibleIndex)))
            For Each gc As GridColumn In ordered
                gc.View = Me
                Table.Columns.Add(CreateColumn(gc))
            Next
            _built = True
        End Sub

        Private Function CreateColumn(ByVal gc As GridColumn) As DataGridViewColumn
            Dim c As DataGridViewColumn
            If TypeOf gc.ColumnEdit Is RepositoryItemCheckEdit Then
                Dim ce As RepositoryItemCheckEdit = CType(gc.ColumnEdit, RepositoryItemCheckEdit)
                c = New DataGridViewCheckBoxColumn With {.CellTemplate = New ValueCheckBoxCell With {.ValueChecked = ce.ValueChecked, .ValueUnchecked = ce.ValueUnchecked}}
            ElseIf TypeOf gc.ColumnEdit Is RepositoryItemLookUpEdit Then
                Dim le As RepositoryItemLookUpEdit = CType(gc.ColumnEdit, RepositoryItemLookUpEdit)
                c = New DataGridViewComboBoxColumn With {.DataSource = le.DataSource, .DisplayMember = le.DisplayMember,
                    .ValueMember = le.ValueMember, .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}
            Else
                c = New DataGridViewTextBoxColumn
            End If
            c.Name = gc.Name
            c.DataPropertyName = gc.FieldName
            c.HeaderText = gc.Caption
            c.Width = gc.Width
            ' The format string is applied as it stands; DevExpress uses FormatString only
            ' together with a FormatType, which this stub lacks.
            c.DefaultCellStyle.Format = gc.DisplayFormat.FormatString
            c.Tag = gc
            Return c
        End Function

        ''' <summary>Shows, hides and locks each grid column as its GridColumn says.</summary>
        Public Sub RefreshColumns()
            If _grid Is Nothing Then Return
            If Not _built Then PopulateColumns()
            Dim dt As DataTable = BoundTable()
            For Each c As DataGridViewColumn In Table.Columns
                Dim gc As GridColumn = CType(c.Tag, GridColumn)
                Dim bReadOnlyField As Boolean = dt IsNot Nothing AndAlso dt.Columns.Contains(gc.FieldName) AndAlso dt.Columns(gc.FieldName).ReadOnly
                c.HeaderText = gc.Caption
                c.Visible = gc.Visible
                c.ReadOnly = bReadOnlyField OrElse Not gc.OptionsColumn.AllowEdit
            Next
        End Sub

        ''' <summary>A row change raises BeforeLeaveRow for the row left (Mono's DataGridView raises no
        ''' RowValidating then): when it is not allowed the focus goes back to that row, else FocusedRowChanged.</summary>
        Private Sub CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim now As Integer = FocusedRowHandle
            If now = _focused Then Return
            Dim prev As Integer = _focused
            If prev >= 0 AndAlso sender IsNot Nothing Then
                Dim ra As New RowAllowEventArgs(prev)
                RaiseEvent BeforeLeaveRow(Me, ra)
                If Not ra.Allow Then
                    ' The focus has already moved, so it is put back later from the message loop,
                    ' whereas DevExpress keeps the focus on the row.
                    Table.BeginInvoke(New MethodInvoker(Sub() SelectRow(prev)))
                    Return
                End If
            End If
            _focused = now
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, now))
        End Sub

        ''' <summary>A new list of rows: the focused row is read again, and the table shown is watched so that
        ''' its focused row is left (BeforeLeaveRow) before the table is cleared.</summary>
        Private Sub DataBindingComplete(ByVal sender As Object, ByVal e As EventArgs)
            Dim dt As DataTable = BoundTable()
            If dt IsNot _table Then
                If _table IsNot Nothing Then RemoveHandler _table.TableClearing, AddressOf TableClearing
                _table = dt
                If dt IsNot Nothing Then AddHandler dt.TableClearing, AddressOf TableClearing
            End If
            CurrentCellChanged(Nothing, EventArgs.Empty)
        End Sub

        Private Sub TableClearing(ByVal sender As Object, ByVal e As DataTableClearEventArgs)
            Dim nRow As Integer = FocusedRowHandle
            If nRow < 0 Then Return
            CloseEditor()
            RaiseEvent BeforeLeaveRow(Me, New RowAllowEventArgs(nRow))
        End Sub

        ''' <summary>The DataTable the grid shows, directly or through a BindingSource.</summary>
        Private Function BoundTable() As DataTable
            Dim bs As BindingSource = TryCast(Table.DataSource, BindingSource)
            Return TryCast(If(bs Is Nothing, Table.DataSource, bs.DataSource), DataTable)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>A check cell ticked when its value is ValueChecked; ticking stores ValueChecked, else ValueUnchecked.</summary>
    Public Class ValueCheckBoxCell
        Inherits DataGridViewCheckBoxCell

        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False

        Public Overrides Function Clone() As Object
            Dim c As ValueCheckBoxCell = CType(MyBase.Clone(), ValueCheckBoxCell)
            c.ValueChecked = ValueChecked
            c.ValueUnchecked = ValueUnchecked
            Return c
        End Function

        ''' <summary>Whether the field holds ValueChecked: what the cell shows and edits.</summary>
        Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
            Dim v As Object = MyBase.GetValue(rowIndex)
            Return TypeOf v Is Boolean AndAlso CBool(v) OrElse Object.Equals(v, ValueChecked)
        End Function

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Return TypeOf value Is Boolean AndAlso CBool(value) OrElse Object.Equals(value, ValueChecked)
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Return If(TypeOf formattedValue Is Boolean AndAlso CBool(formattedValue), ValueChecked, ValueUnchecked)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraGrid

    ''' <summary>The grid control: a DataGridView that shows DataSource through MainView's columns and
    ''' raises MouseDoubleClick on a double click of a row.</summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Friend ReadOnly Table As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersWidth = 24,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False,
            .EditMode = DataGridViewEditMode.EditOnEnter}
        Private _view As GridView

        Public Sub New()
            Controls.Add(Table)
            ' X and Y come from the cell's event args, so they are relative to the clicked cell
            ' rather than to the control as in DevExpress, and a double click outside every cell
            ' raises nothing.
            AddHandler Table.CellMouseDoubleClick, Sub(s, e) OnMouseDoubleClick(New MouseEventArgs(e.Button, 2, e.X, e.Y, 0))
            AddHandler Table.CurrentCellDirtyStateChanged, Sub()
                                                               If TypeOf Table.CurrentCell Is DataGridViewCheckBoxCell Then Table.CommitEdit(DataGridViewDataErrorContexts.Commit)
                                                           End Sub
            AddHandler Table.DataError, Sub(s, e) e.ThrowException = False
        End Sub

        Public Property MainView As GridView
            Get
                Return _view
            End Get
            Set(ByVal value As GridView)
                _view = value
                value.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return Table.DataSource
            End Get
            Set(ByVal value As Object)
                If _view IsNot Nothing Then _view.RefreshColumns()
                Table.DataSource = value
                If _view IsNot Nothing Then _view.RefreshColumns()
            End Set
        End Property

        ''' <summary>
        ''' This does nothing, whereas DevExpress defers the grid's setup until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
