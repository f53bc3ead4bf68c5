''' <summary>The grid of the forms.</summary>
Public Class NTSGrid
    Inherits DevExpress.XtraGrid.GridControl
End Class

''' <summary>The rows of a grid: the title of its print, whether rows may be added, deleted or changed,
''' NTSFocusedRowChanged and NTSBeforeRowUpdate (raised before leaving a changed row).</summary>
Public Class NTSGridView
    Inherits DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Raised from the view's own FocusedRowChanged with the same event args, so forms can
    ''' subscribe here; the sender is always this view.
    ''' </summary>
    Public Event NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
    ''' <summary>
    ''' Handlers receive the same RowAllowEventArgs that the grid uses to decide whether the row may
    ''' be left.
    ''' </summary>
    Public Event NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs)

    ''' <summary>
    ''' Used as the caption of the save question and as the first line and window text of the print
    ''' preview.
    ''' </summary>
    Public Property NTSTitle As String = ""
    Public Property NTSAllowInsert As Boolean = True
    Public Property NTSAllowDelete As Boolean = True
    Private bAllowUpdate As Boolean = True

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strTitle As String)
        NTSTitle = strTitle
    End Sub

    Public Property NTSAllowUpdate As Boolean
        Get
            ' A disabled view reports False whatever was set; for example, set True, then Enabled
            ' = False gives False, and enabling the view again gives back True without a new
            ' assignment.
            Return bAllowUpdate AndAlso Enabled
        End Get
        Set(ByVal value As Boolean)
            bAllowUpdate = value
        End Set
    End Property

    Public Function NTSGetCurrentDataRow() As DataRow
        ' Returns Nothing when the focused row has no DataRow behind it.
        Return GetFocusedDataRow()
    End Function

    Private Sub OnFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles Me.FocusedRowChanged
        RaiseEvent NTSFocusedRowChanged(Me, e)
    End Sub

    Private Sub OnBeforeLeaveRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles Me.BeforeLeaveRow
        ' GetDataRow returns Nothing for handles with no DataRow, so the RowState test is guarded.
        Dim dr As DataRow = GetDataRow(e.RowHandle)
        ' IsFocusedRowDirty catches edits the view still holds, while RowState Modified catches
        ' changes already pushed into the DataRow; either one raises the event.
        If IsFocusedRowDirty OrElse (dr IsNot Nothing AndAlso dr.RowState = DataRowState.Modified) Then RaiseEvent NTSBeforeRowUpdate(Me, e)
    End Sub

    ''' <summary>Ends the edit of the current row; Yes when the rows changed (after asking, with
    ''' bAsk: Yes, No or Cancel), No when nothing changed.</summary>
    Public Function NTSSalvaRigaCorrente(ByVal dcSource As BindingSource, ByVal bRecordChanged As Boolean, ByVal bAsk As Boolean) As DialogResult
        ' The cell editor posts its value and EndEdit commits the pending row into the table;
        ' without both steps, a change still being typed would not appear in GetChanges.
        CloseEditor()
        dcSource.EndEdit()
        Dim dt As DataTable = TryCast(dcSource.DataSource, DataTable)
        ' With bRecordChanged False and a table that has no changes, the result is No and no
        ' question is asked; when the source is not a DataTable, only bRecordChanged can report a
        ' change.
        If Not bRecordChanged AndAlso (dt Is Nothing OrElse dt.GetChanges() Is Nothing) Then Return DialogResult.No
        If Not bAsk Then Return DialogResult.Yes
        ' Cancel is returned as it is, so the caller can stop the action that wanted to leave the
        ' row.
        Return MessageBox.Show("Salvare le modifiche?", NTSTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    End Function

    ''' <summary>A preview of the visible columns and rows, with the title, the header and the footer,
    ''' in a window of its own.</summary>
    Public Sub NTSPrintPreview(ByVal strHeader As String, ByVal strFooter As String)
        Dim righe As New List(Of String) From {NTSTitle}
        ' CRLF is turned into LF before splitting, so "A" CRLF "B" gives two lines with no stray
        ' CR.
        righe.AddRange(strHeader.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
        righe.Add("")
        Dim cols As New List(Of DataGridViewColumn)
        For Each c As DataGridViewColumn In Table.Columns
            If c.Visible Then cols.Add(c)
        Next
        ' Only visible columns are printed, ordered by DisplayIndex so the text follows the order
        ' shown on screen rather than the order of creation.
        cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        righe.Add(String.Join(" | ", cols.ConvertAll(Function(c) c.HeaderText).ToArray))
        For Each r As DataGridViewRow In Table.Rows
            Dim row As DataGridViewRow = r
            ' Each row is copied into a local for the lambda; for example, cells "1" and "Rossi"
            ' become the line "1 | Rossi".
            righe.Add(String.Join(" | ", cols.ConvertAll(Function(c) CLN__STD.NTSCStr(row.Cells(c.Index).FormattedValue)).ToArray))
        Next
        righe.Add("")
        righe.Add(strFooter)
        ' Using disposes the preview form once the modal dialog closes, and WordWrap off keeps
        ' each grid row on one line.
        Using frm As New Form With {.Name = "NTSPrintPreview", .Text = NTSTitle, .Width = 900, .Height = 600}
            frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill,
                                               .Font = New Font(FontFamily.GenericMonospace, 8), .Text = String.Join(vbCrLf, righe.ToArray)})
            frm.ShowDialog()
        End Using
    End Sub
End Class

''' <summary>A column of the grid: NTSSetParam* give its caption, format and editor; Enabled whether
''' its cells may be changed.</summary>
Public Class NTSGridColumn
    Inherits DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' 0 unless NTSSetParamNUMTabe sets a table number.
    ''' </summary>
    Public Property NTSTabe As Integer = 0

    Public Property Enabled As Boolean
        Get
            Return OptionsColumn.AllowEdit
        End Get
        Set(ByVal value As Boolean)
            OptionsColumn.AllowEdit = value
            ' Enabled is stored as OptionsColumn.AllowEdit; RefreshColumns redraws the view and is
            ' skipped while the column belongs to no view.
            If View IsNot Nothing Then View.RefreshColumns()
        End Set
    End Property

    Public Sub NTSSetParamNUM(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strFormat As String, ByVal nMaxLen As Integer, Optional ByVal dMin As Decimal = 0, Optional ByVal dMax As Decimal = 999999999)
        Caption = strCaption
        DisplayFormat.FormatString = strFormat
    End Sub

    Public Sub NTSSetParamNUMTabe(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nTabe As Integer)
        ' Code columns get format "0" and length 9 before their table number is stored.
        NTSSetParamNUM(Menu, strCaption, "0", 9)
        NTSTabe = nTabe
    End Sub

    Public Sub NTSSetParamDATA(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal bEmptyOk As Boolean)
        Caption = strCaption
        ' "d" is the short date pattern of the current culture.
        DisplayFormat.FormatString = "d"
    End Sub

    Public Sub NTSSetParamSTR(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLen As Integer, Optional ByVal bEmptyOk As Boolean = True)
        Caption = strCaption
    End Sub

    Public Sub NTSSetParamCHK(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strCheckValue As String, ByVal strUnCheckValue As String)
        Caption = strCaption
        ' The cell holds the given strings, for example "S" and "N", rather than a Boolean.
        ColumnEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit With {.ValueChecked = strCheckValue, .ValueUnchecked = strUnCheckValue}
    End Sub

    Public Sub NTSSetParamCMB(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal dttValues As DataTable, ByVal strDisplay As String, ByVal strValue As String)
        Caption = strCaption
        ' The lookup shows the strDisplay column of dttValues while the cell keeps the strValue
        ' column.
        ColumnEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit With {.DataSource = dttValues, .DisplayMember = strDisplay, .ValueMember = strValue}
    End Sub
End Class
