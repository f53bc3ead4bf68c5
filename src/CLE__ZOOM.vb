''' <summary>The lookups of a form (NTSZOOM): a window listing the rows of a table where the user
''' picks a code, left in strIn (unchanged on cancel); and the master of an account.</summary>
Public Class CLE__ZOOM

    Public strIn As String = ""
    Private ReadOnly oForm As FRM__CHIL

    Public Sub New(ByVal frm As FRM__CHIL)
        oForm = frm
    End Sub

    ''' <summary>The zoom of a table number (DESIGN: 3 ANAGRA, 7 ANAGEN, 69 TABCAGE, 86 TABCAUC, 301 TABVALU).</summary>
    Public Shared Function ZoomDiTabella(ByVal nTabe As Integer) As String
        Select Case nTabe
            Case 3 : Return "ZOOMANAGRA"
            Case 7 : Return "ZOOMANAGEN"
            Case 69 : Return "ZOOMTABCAGE"
            Case 86 : Return "ZOOMTABCAUC"
            Case 301 : Return "ZOOMTABVALU"
        End Select
        Return ""
    End Function

    ''' <summary>The rows a zoom lists: code first, then description; @p0 is the company.</summary>
    Private Shared Function QueryDi(ByVal strZoom As String) As String
        Select Case strZoom.ToUpper
            Case "ZOOMANAGRA" : Return "SELECT an_conto AS codice, an_descr1 AS descrizione, an_tipo AS tipo FROM anagra WHERE codditt = @p0 ORDER BY an_conto"
            Case "ZOOMFXDI" : Return "SELECT codditt AS codice, tb_azrags AS descrizione FROM tabanaz ORDER BY codditt"
            Case "ZOOMTABESCO" : Return "SELECT tb_codesco AS codice, tb_desesco AS descrizione FROM tabesco WHERE codditt = @p0 ORDER BY tb_codesco"
            Case "ZOOMANAGEN" : Return "SELECT an_codanag AS codice, an_descr1 AS descrizione FROM anagen ORDER BY an_codanag"
            Case "ZOOMTABCAGE" : Return "SELECT tb_codcage AS codice, tb_descage AS descrizione FROM tabcage WHERE codditt = @p0 ORDER BY tb_codcage"
            Case "ZOOMTABCAUC" : Return "SELECT tb_codcauc AS codice, tb_descauc AS descrizione FROM tabcauc WHERE codditt = @p0 ORDER BY tb_codcauc"
            Case "ZOOMTABVALU" : Return "SELECT tb_codvalu AS codice, tb_desvalu AS descrizione FROM tabvalu ORDER BY tb_codvalu"
        End Select
        Return ""
    End Function

    ''' <summary>Opens the lookup; the code chosen (a comma list for ZOOMFXDI) goes to strIn.</summary>
    Public Sub ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByVal oPar As CLE__PATB)
        Dim strSql As String = QueryDi(strZoom)
        If strSql = "" Then Return
        Dim dtt As DataTable = oForm.oApp.OpenQuery(strSql, strDitta)
        Using frm As New FRM__ZOOM(dtt, strZoom.ToUpper = "ZOOMFXDI", oPar, strIn)
            frm.Text = "Zoom " & strZoom
            If frm.ShowDialog() = DialogResult.OK Then strIn = frm.strScelta
        End Using
    End Sub

    ''' <summary>Opens the account master (ZOOMANAGRAC / F / S) on the account in ctl.Text.</summary>
    Public Sub OpenChildGest(ByVal ctl As Control, ByVal strZoom As String, ByVal strDitta As String, ByVal bEdit As Boolean, ByVal oPar As Object)
        oForm.oMenu.RunChild("BSANAGRA", "CLSANAGRA", "Anagrafica conti", strDitta, "", "", Nothing,
                             "APRI;" & ctl.Text & ";" & Right(strZoom, 1) & ";" & If(bEdit, "E", "V"), True, True)
    End Sub
End Class

''' <summary>The lookup window: the rows (read-only), a filter on the description, OK and Cancel
''' (Escape); it opens on the row of the current code; with bMulti a tick column chooses several rows.</summary>
Public Class FRM__ZOOM
    Inherits Form

    Public ReadOnly grZoom As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Public ReadOnly edFiltro As New TextBox With {.Dock = DockStyle.Top}
    Public ReadOnly cbTipo As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly cmdOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
    Public ReadOnly cmdAnnulla As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}
    Public strScelta As String = ""
    Private ReadOnly dv As DataView
    Private ReadOnly bMulti As Boolean
    Private ReadOnly strCorrente As String

    Public Sub New(ByVal dtt As DataTable, ByVal bMultiSel As Boolean, ByVal oPar As CLE__PATB, ByVal strIn As String)
        bMulti = bMultiSel
        strCorrente = strIn.Trim
        Width = 500 : Height = 400
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = cmdOk
        CancelButton = cmdAnnulla
        For Each c As DataColumn In dtt.Columns
            c.ReadOnly = True
        Next
        If bMulti Then
            dtt.Columns.Add("scelta", GetType(Boolean)).SetOrdinal(0)
            Dim codici As New List(Of String)(strIn.Split(","c))
            For Each dr As DataRow In dtt.Rows
                dr!scelta = codici.Contains(dr!codice.ToString.Trim)
            Next
        End If
        dv = New DataView(dtt)
        grZoom.DataSource = dv
        Controls.Add(grZoom)
        Controls.Add(edFiltro)
        If dtt.Columns.Contains("tipo") AndAlso oPar IsNot Nothing AndAlso oPar.strTipo <> "" Then
            cbTipo.Items.AddRange(New Object() {"C", "F", "S"})
            cbTipo.SelectedItem = oPar.strTipo
            cbTipo.Enabled = oPar.bTipoProposto
            AddHandler cbTipo.SelectedIndexChanged, Sub() Filtra()
            Controls.Add(cbTipo)
        End If
        Controls.Add(cmdOk)
        Controls.Add(cmdAnnulla)
        edFiltro.Text = If(oPar Is Nothing, "", oPar.strFiltro)
        AddHandler edFiltro.TextChanged, Sub() Filtra()
        AddHandler grZoom.CellDoubleClick, Sub()
                                               DialogResult = DialogResult.OK
                                           End Sub
        Filtra()
    End Sub

    ''' <summary>Once the list has its rows, the row of the current code is the one in focus.</summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        For Each r As DataGridViewRow In grZoom.Rows
            If CLN__STD.NTSCStr(CType(r.DataBoundItem, DataRowView)!codice).Trim = strCorrente Then r.Selected = True : grZoom.CurrentCell = r.Cells(0)
        Next
    End Sub

    Private Sub Filtra()
        Dim f As String = "descrizione LIKE '%" & edFiltro.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") & "%'"
        If cbTipo.SelectedItem IsNot Nothing Then f &= " AND tipo = '" & cbTipo.SelectedItem.ToString & "'"
        dv.RowFilter = f
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If DialogResult <> DialogResult.OK Then Return
        grZoom.EndEdit()
        If bMulti Then
            Dim l As New List(Of String)
            For Each drv As DataRowView In dv.Table.DefaultView
                If CBool(drv!scelta) Then l.Add(drv!codice.ToString.Trim)
            Next
            strScelta = String.Join(",", l.ToArray)
        ElseIf grZoom.CurrentRow IsNot Nothing Then
            strScelta = CLN__STD.NTSCStr(CType(grZoom.CurrentRow.DataBoundItem, DataRowView)!codice).Trim
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub
End Class
