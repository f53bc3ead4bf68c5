''' <summary>The extended filters: rows of table.field, operator and value over the tables added with
''' AggiungiTabella; GeneraQuerySQL and GeneraQueryReport give the same condition in SQL and in report
''' syntax.</summary>
Public Class NTSXXFILT
    Inherits UserControl

    Public oParent As Object = Nothing
    Public strNomeCampo As String = ""
    ''' <summary>
    ''' AllowUserToAddRows keeps an empty row at the bottom for typing a new filter; Filtri skips it
    ''' through IsNewRow, so it never reaches the generated conditions.
    ''' </summary>
    Public ReadOnly grFilt As New NTSXXFILTGrid With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True}
    Private oMenu As CLE__MENU
    ''' <summary>
    ''' Table names are kept upper-cased, so every field key and every entry of the field column
    ''' reads TABLE.column, for example ORDERS.total.
    ''' </summary>
    Private ReadOnly tabelle As New List(Of String)
    ''' <summary>The type of each table.field: "N" number, "D" date, "S" text.</summary>
    Private ReadOnly tipi As New Dictionary(Of String, String)
    ''' <summary>
    ''' Its items are the keys of tipi, added by InizializzaFiltri; a row whose field is not one of
    ''' those keys is dropped by Filtri.
    ''' </summary>
    Private ReadOnly colCampo As New DataGridViewComboBoxColumn With {.Name = "campo", .HeaderText = "Campo", .Width = 220}
    Private ReadOnly colOperatore As New DataGridViewComboBoxColumn With {.Name = "operatore", .HeaderText = "Operatore", .Width = 90}
    Private ReadOnly colValore As New DataGridViewTextBoxColumn With {.Name = "valore", .HeaderText = "Valore", .Width = 200}
    ''' <summary>
    ''' Every operator except contiene is copied as written into both the SQL and the report
    ''' condition; contiene is turned into a substring match.
    ''' </summary>
    Private Shared ReadOnly operatori() As String = {"=", "<>", ">", ">=", "<", "<=", "contiene"}

    Public Sub New()
        colOperatore.Items.AddRange(operatori)
        grFilt.Columns.AddRange(New DataGridViewColumn() {colCampo, colOperatore, colValore})
        Controls.Add(grFilt)
    End Sub

    ''' <summary>
    ''' Reports focus while it is anywhere inside the control, such as in the editing box of a grid
    ''' cell, not only on the control itself.
    ''' </summary>
    Public Overrides ReadOnly Property Focused As Boolean
        Get
            Return ContainsFocus
        End Get
    End Property

    ''' <summary>
    ''' Must run before InizializzaFiltri and Zoom, both of which query through oMenu.App; of the
    ''' arguments, only the menu and the caption are kept.
    ''' </summary>
    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strProg As String, ByVal oPar As CLE__CLDP)
        oMenu = Menu
        Text = strCaption
    End Sub

    Public Sub AggiungiTabella(ByVal strTabella As String)
        tabelle.Add(strTabella.ToUpper)
    End Sub

    ''' <summary>Reads the fields of the tables added, which the rows can filter on.</summary>
    Public Sub InizializzaFiltri()
        ' Needs NTSSetParam first. The table is looked up lower-cased in information_schema; data
        ' types starting with date or timestamp count as D, integer and numeric as N, and any
        ' other type, such as bigint, as S. Calling it again adds each field to the list a second
        ' time, while tipi only overwrites its entry.
        For Each t As String In tabelle
            For Each dr As DataRow In oMenu.App.OpenQuery("SELECT column_name, data_type FROM information_schema.columns WHERE table_name = @p0 ORDER BY ordinal_position", t.ToLower).Rows
                Dim strTipo As String = dr!data_type.ToString
                Dim strCampo As String = t & "." & dr!column_name.ToString
                tipi(strCampo) = If(strTipo.StartsWith("date") OrElse strTipo.StartsWith("timestamp"), "D", If(strTipo = "integer" OrElse strTipo = "numeric", "N", "S"))
                colCampo.Items.Add(strCampo)
            Next
        Next
    End Sub

    ''' <summary>The complete rows: field, operator and value.</summary>
    Private Function Filtri() As List(Of String())
        Dim l As New List(Of String())
        ' Commits the cell being edited, so a value still being typed is read.
        grFilt.EndEdit()
        For Each r As DataGridViewRow In grFilt.Rows
            Dim strCampo As String = CLN__STD.NTSCStr(r.Cells(0).Value)
            Dim strOp As String = CLN__STD.NTSCStr(r.Cells(1).Value)
            ' Drops the new row, a row with no known field and a row with no operator; an empty
            ' value is kept, and is compared as an empty value.
            If r.IsNewRow OrElse Not tipi.ContainsKey(strCampo) OrElse strOp = "" Then Continue For
            l.Add(New String() {strCampo, strOp, CLN__STD.NTSCStr(r.Cells(2).Value)})
        Next
        Return l
    End Function

    ''' <summary>The condition in SQL (table.field op literal), the rows joined with AND.</summary>
    Public Function GeneraQuerySQL() As String
        Dim parti As New List(Of String)
        For Each f As String() In Filtri()
            Dim strValore As String
            Select Case tipi(f(0))
                ' Written in invariant culture, so the decimal separator is always a dot, whatever
                ' the current culture.
                Case "N" : strValore = CLN__STD.NTSCDec(f(2)).ToString(Globalization.CultureInfo.InvariantCulture)
                Case "D" : strValore = "DATE " & CLN__STD.CStrSQL(CLN__STD.NTSCDate(f(2)).ToString("yyyy-MM-dd"))
                Case Else : strValore = CLN__STD.CStrSQL(f(2))
            End Select
            ' Matches case-insensitively anywhere in the text of the column, using the raw value
            ' rather than strValore: ORDERS.note contiene abc gives CAST(orders.note AS text)
            ' ILIKE with the quoted %abc%.
            If f(1) = "contiene" Then
                parti.Add("CAST(" & f(0).ToLower & " AS text) ILIKE " & CLN__STD.CStrSQL("%" & f(2) & "%"))
            Else
                ' ORDERS.total, >= and 100 give orders.total >= 100.
                parti.Add(f(0).ToLower & " " & f(1) & " " & strValore)
            End If
        Next
        ' Gives an empty string when no row is complete.
        Return String.Join(" AND ", parti.ToArray)
    End Function

    ''' <summary>The same condition in report syntax ({TABLE.field} op literal).</summary>
    Public Function GeneraQueryReport() As String
        Dim parti As New List(Of String)
        For Each f As String() In Filtri()
            ' Keeps the upper-case table name, for example {ORDERS.total}.
            Dim strCampo As String = "{" & f(0) & "}"
            Dim strValore As String
            Select Case tipi(f(0))
                Case "N" : strValore = CLN__STD.NTSCDec(f(2)).ToString(Globalization.CultureInfo.InvariantCulture)
                Case "D" : strValore = CLN__STD.ConvDataRpt(f(2))
                Case Else : strValore = CLN__STD.ConvStrRpt(f(2))
            End Select
            If f(1) = "contiene" Then
                ' Uses * wildcards on the field turned to text, the report counterpart of the
                ' ILIKE in GeneraQuerySQL.
                parti.Add("ToText(" & strCampo & ") LIKE " & CLN__STD.ConvStrRpt("*" & f(2) & "*"))
            Else
                parti.Add(strCampo & " " & f(1) & " " & strValore)
            End If
        Next
        ' Same parts in the same order as GeneraQuerySQL, since both read Filtri.
        Return String.Join(" AND ", parti.ToArray)
    End Function

    ''' <summary>F5 on a value: the values of the row's field, to pick one.</summary>
    Public Sub Zoom()
        If grFilt.CurrentRow Is Nothing Then Return
        Dim strCampo As String = CLN__STD.NTSCStr(grFilt.CurrentRow.Cells(0).Value)
        If Not tipi.ContainsKey(strCampo) Then Return
        ' Gives the lower-cased table at index 0 and the column at index 1.
        Dim p() As String = strCampo.ToLower.Split("."c)
        Dim frmPadre As FRM__CHIL = TryCast(FindForm(), FRM__CHIL)
        ' Lists the distinct values of the column as text, used both as code and as description,
        ' limited to the company of the parent FRM__CHIL, or to oMenu.App.Ditta when the control
        ' is not in one.
        Dim dtt As DataTable = oMenu.App.OpenQuery("SELECT DISTINCT CAST(" & p(1) & " AS text) AS codice, CAST(" & p(1) & " AS text) AS descrizione FROM " & p(0) & " WHERE codditt = @p0 ORDER BY 1",
                                                   If(frmPadre Is Nothing, oMenu.App.Ditta, frmPadre.DittaCorrente))
        Using frm As New FRM__ZOOM(dtt, False, Nothing, CLN__STD.NTSCStr(grFilt.CurrentRow.Cells(2).Value))
            frm.Text = "Zoom " & strCampo
            ' The choice goes into the value cell only when the zoom is closed with OK.
            If frm.ShowDialog() = DialogResult.OK Then grFilt.CurrentRow.Cells(2).Value = frm.strScelta
        End Using
    End Sub
End Class

''' <summary>The rows of the extended filters: focused also while a cell is being edited.</summary>
Public Class NTSXXFILTGrid
    Inherits DataGridView

    ''' <summary>
    ''' Reports focus while a cell editor, which is a child control, holds the focus.
    ''' </summary>
    Public Overrides ReadOnly Property Focused As Boolean
        Get
            Return ContainsFocus
        End Get
    End Property
End Class
