''' <summary>The entity of the ledger statements, shared by the filter form and its grid: it checks the
''' filters' codes, selects the journal rows (strWhere, with its values as parameters), fills the
''' temporary tables, reads the statement of an account and saves the ticks; what the user must see it
''' raises as RemoteEvent.</summary>
Public Class CLECGPART

    ''' <summary>
    ''' Raised only through Segnala, with an NTSEventArgs carrying a type and a text; every failed
    ''' check in this class sends the type "ERRORE" before returning False.
    ''' </summary>
    Public Event RemoteEvent As NTSEventHandler

    Public strNomProg As String = ""
    Public strWhere As String = ""
    ''' <summary>
    ''' Instance id that separates this run's TTSTPART rows from other runs': CheckDati deletes and
    ''' inserts, and GetContiElab, GetSaldoPrec, GetSaldoPrecAllRk and ConsolidaStampa read, only
    ''' rows with this instid.
    ''' </summary>
    Public lIITTstpart As Integer = 0
    ''' <summary>
    ''' Instance id of this run's TTPRINOTX rows, which CheckDati writes and GetRegRkAll reads when
    ''' bAccorpa is set.
    ''' </summary>
    Public lIITTprinotx As Integer = 0
    ''' <summary>
    ''' When True, CheckDati copies one merged row per registration, account and partita into
    ''' TTPRINOTX, and GetRegRkAll reads those rows in place of PRINOT.
    ''' </summary>
    Public bAccorpa As Boolean = False
    Public bRicSaldo99 As Boolean = False
    ''' <summary>
    ''' Number of lines ScriviLog has written since the last LogWrite("START").
    ''' </summary>
    Public nCountLog As Integer = 0
    ''' <summary>
    ''' Set by TestPreElabora to the start date of the resolved fiscal year, or to the given start
    ''' date when every year (-9999) is chosen.
    ''' </summary>
    Public strDtIniEser As String = ""

    Private oApp As CLE__APP
    ''' <summary>
    ''' Company used by the code lookups, RicalcolaSaldoSpunte and GetBancaPresentazione; Init takes
    ''' it from the application and LeggiDatiDitta replaces it.
    ''' </summary>
    Private strDittaCorrente As String = ""
    ''' <summary>The values of strWhere's parameters @p0, @p1, ...</summary>
    Private oWhereArgs As New List(Of Object)
    ''' <summary>
    ''' The DataSet last filled by GetRegRkAll, whose PRINOT table RecordIsChanged inspects and
    ''' Salva writes back.
    ''' </summary>
    Private dsRighe As DataSet
    ''' <summary>
    ''' Stays empty until LogWrite("START"), and while it is empty ScriviLog writes nothing.
    ''' </summary>
    Private strLogFile As String = ""

    Public Function Init(ByVal App As CLE__APP, ByVal oScript As Object, ByVal oCleComm As Object, ByVal strOpz As String, ByVal bRemoting As Boolean, ByVal strServer As String, ByVal strPort As String) As Boolean
        ' Must run before any other member, since every query goes through oApp.
        oApp = App
        strDittaCorrente = App.Ditta
        Return True
    End Function

    Private Sub Segnala(ByVal strTipo As String, ByVal strMessaggio As String)
        Dim e As New NTSEventArgs(strTipo, strMessaggio)
        RaiseEvent RemoteEvent(Me, e)
    End Sub

#Region "Codes"
    ''' <summary>
    ''' On success the company becomes the one later code lookups and balances use; on an unknown
    ''' company strDittaCorrente is left as it was.
    ''' </summary>
    Public Function LeggiDatiDitta(ByVal strDitta As String, ByRef dtt As DataTable) As Boolean
        dtt = oApp.OpenQuery("SELECT * FROM tabanaz WHERE codditt = @p0", strDitta)
        If dtt.Rows.Count = 0 Then
            Segnala("ERRORE", "Ditta '" & strDitta & "' inesistente")
            Return False
        End If
        strDittaCorrente = strDitta
        Return True
    End Function

    ''' <summary>Looks a code up (0 is always valid); False with a message when it is unknown.</summary>
    Private Function ValCodice(ByVal nCodice As Integer, ByVal strSql As String, ByVal strCosa As String, ByRef strDescr As String, ByRef dtt As DataTable) As Boolean
        ' The outputs are reset first, so a caller gets an empty description and table both for
        ' code 0 and for an unknown code.
        strDescr = ""
        dtt = New DataTable
        ' 0 means no filter, as in CheckDati, where a zero agent, currency or point of attention
        ' adds no condition.
        If nCodice = 0 Then Return True
        ' The company is always passed as @p0 and the code as @p1, so each query text must name
        ' the code @p1.
        dtt = oApp.OpenQuery(strSql, strDittaCorrente, nCodice)
        If dtt.Rows.Count = 0 Then
            Segnala("ERRORE", strCosa & " " & nCodice & " inesistente")
            Return False
        End If
        ' The description is the first column of the first row, which is why the account query
        ' lists an_descr1 before *.
        strDescr = CLN__STD.NTSCStr(dtt.Rows(0)(0))
        Return True
    End Function

    Public Function ValCodiceConto(ByVal strConto As String, ByRef dtt As DataTable) As Boolean
        ' The text is turned into a number before the lookup; the description is thrown away and
        ' the caller gets the account's anagra row through dtt.
        Return ValCodice(CLN__STD.NTSCInt(strConto), "SELECT an_descr1, * FROM anagra WHERE codditt = @p0 AND an_conto = @p1", "Conto", "", dtt)
    End Function

    Public Function edAgente_Validated(ByVal nAgente As Integer, ByRef strDescr As String) As Boolean
        Return ValCodice(nAgente, "SELECT tb_descage FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1", "Agente", strDescr, Nothing)
    End Function

    Public Function edValuta_Validated(ByVal nValuta As Integer, ByRef strDescr As String) As Boolean
        Return ValCodice(nValuta, "SELECT tb_desvalu FROM tabvalu WHERE tb_codvalu = @p1", "Valuta", strDescr, Nothing)
    End Function

    Public Function edPuntoatt_Validated(ByVal nPunto As Integer, ByRef strDescr As String, ByVal strEscomp As String, ByVal nEsaltro As Integer) As Boolean
        Return ValCodice(nPunto, "SELECT tb_desstsa FROM tabstsa WHERE codditt = @p0 AND tb_codstsa = @p1", "Punto di attenzione", strDescr, Nothing)
    End Function

    Public Function edEsaltro_Validated(ByVal nEsercizio As Integer) As Boolean
        Return ValCodice(nEsercizio, "SELECT tb_desesco FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", "Esercizio", "", Nothing)
    End Function
#End Region

#Region "Elaboration"
    ''' <summary>Resolves the fiscal year (-1 current, -2 previous, -9999 all), fills empty dates with
    ''' its start and end, and gives the day after the last consolidated print, the double-year flag,
    ''' the previous year and the quoted list of the companies to print.</summary>
    Public Function TestPreElabora(ByVal strDitta As String, ByVal bSelDitte As Boolean, ByVal nTipoElab As Integer, ByRef nEscomp As Integer, ByRef strDatini As String, ByRef strDatfin As String, ByRef strDtulel As String, ByRef strAzdoppes As String, ByRef nEscompp As Integer, ByRef strFiltroDitteGruppo As String) As Boolean
        If strDitta = "" Then strDitta = strDittaCorrente
        Dim dttDitta As DataTable = oApp.OpenQuery("SELECT * FROM tabanaz WHERE codditt = @p0", strDitta)
        If dttDitta.Rows.Count = 0 Then
            Segnala("ERRORE", "Ditta '" & strDitta & "' inesistente")
            Return False
        End If
        Dim drDitta As DataRow = dttDitta.Rows(0)
        strAzdoppes = CLN__STD.NTSCStr(drDitta!tb_azdoppes)
        Dim dttEsco As DataTable = oApp.OpenQuery("SELECT * FROM tabesco WHERE codditt = @p0 ORDER BY tb_codesco", strDitta)
        Dim nCorrente As Integer = CInt(drDitta!tb_escomp)
        ' -1 becomes the company's current year (tb_escomp) and -2 the year before it; any other
        ' value, -9999 included, is kept as given.
        Select Case nEscomp
            Case -1 : nEscomp = nCorrente
            ' Example: with years 2, 5 and 7 and current year 7, -2 resolves to 5.
            Case -2 : nEscomp = EsercizioPrecedente(dttEsco, nCorrente)
        End Select
        ' With every year chosen there is no year row to read, so the dates are not filled and the
        ' previous year is also -9999.
        If nEscomp = -9999 Then
            nEscompp = -9999
            strDtIniEser = strDatini
        Else
            ' Filters the already-read years in memory rather than querying again.
            Dim dr() As DataRow = dttEsco.Select("tb_codesco = " & nEscomp)
            If dr.Length = 0 Then
                Segnala("ERRORE", "Esercizio " & nEscomp & " inesistente per la ditta " & strDitta)
                Return False
            End If
            nEscompp = EsercizioPrecedente(dttEsco, nEscomp)
            strDtIniEser = CDate(dr(0)!tb_dtiniesco).ToShortDateString
            If strDatini = "" Then strDatini = strDtIniEser
            If strDatfin = "" Then strDatfin = CDate(dr(0)!tb_dtfinesco).ToShortDateString
        End If
        ' max() over no rows gives one NULL, which ExecuteScalar returns as DBNull; with -9999
        ' this normally happens, so strDtulel falls back to strDtIniEser.
        Dim oUltima As Object = oApp.ExecuteScalar("SELECT max(pc_dtulel) FROM partcons WHERE codditt = @p0 AND pc_escomp = @p1", strDitta, nEscomp)
        ' Example: if the last consolidated print ended on 31/03, strDtulel becomes 01/04, in the
        ' short date format of the current culture.
        strDtulel = If(oUltima Is Nothing OrElse IsDBNull(oUltima), strDtIniEser, CDate(oUltima).AddDays(1).ToShortDateString)
        Dim ditte As New List(Of String)
        ' Processing types 1 and 2 widen the list to every company sharing the group code;
        ' otherwise, or when the company has no group, only the company itself is listed.
        If (nTipoElab = 1 OrElse nTipoElab = 2) AndAlso Not IsDBNull(drDitta!tb_azcodgrua) Then
            For Each dr As DataRow In oApp.OpenQuery("SELECT codditt FROM tabanaz WHERE tb_azcodgrua = @p0 ORDER BY codditt", drDitta!tb_azcodgrua).Rows
                ' Each code is quoted for SQL; CheckDati trims the quotes and spaces off again
                ' before binding the codes as a parameter.
                ditte.Add(CLN__STD.CStrSQL(dr!codditt.ToString))
            Next
        Else
            ditte.Add(CLN__STD.CStrSQL(strDitta))
        End If
        ' Example: companies A and B give 'A','B'.
        strFiltroDitteGruppo = String.Join(",", ditte.ToArray)
        Return True
    End Function

    ''' <summary>
    ''' Starts from nEscomp - 1 as the default when no lower year code exists; since rows arrive
    ''' ordered by tb_codesco, the last lower code seen is the greatest one. Example: codes 3, 4, 6
    ''' and nEscomp 6 give 4, while nEscomp 3 gives 2.
    ''' </summary>
    Private Shared Function EsercizioPrecedente(ByVal dttEsco As DataTable, ByVal nEscomp As Integer) As Integer
        Dim n As Integer = nEscomp - 1
        For Each dr As DataRow In dttEsco.Rows
            If CInt(dr!tb_codesco) < nEscomp Then n = CInt(dr!tb_codesco)
        Next
        Return n
    End Function

    ''' <summary>Adds a condition to the selection, its values becoming parameters.</summary>
    Private Sub Aggiungi(ByVal sb As Text.StringBuilder, ByVal strCondizione As String, ByVal ParamArray valori() As Object)
        ' Each value replaces the first remaining "?" with @pN, where N is the current count of
        ' oWhereArgs, so placeholder numbers always match list positions. Example: with one value
        ' already stored, "BETWEEN ? AND ?" becomes "BETWEEN @p1 AND @p2". There must be at least
        ' as many "?" as values, or IndexOf gives -1 and Substring throws.
        For Each v As Object In valori
            Dim n As Integer = strCondizione.IndexOf("?")
            strCondizione = strCondizione.Substring(0, n) & "@p" & oWhereArgs.Count & strCondizione.Substring(n + 1)
            oWhereArgs.Add(v)
        Next
        ' Conditions are only ever ANDed onto the starting "1 = 1".
        sb.Append(" AND ").Append(strCondizione)
    End Sub

    ''' <summary>The journal rows joined to their account and causal, with the selection's parameters
    ''' followed by the extra values.</summary>
    Private Function Righe(ByVal strSelect As String, ByVal strCondizione As String, ByVal strCoda As String, ByVal ParamArray extra() As Object) As DataTable
        Return RigheDi("prinot", strSelect, strCondizione, strCoda, extra)
    End Function

    ''' <summary>The same from another table of journal rows (TTPRINOTX), read as prinot.</summary>
    Private Function RigheDi(ByVal strTabella As String, ByVal strSelect As String, ByVal strCondizione As String, ByVal strCoda As String, ByVal extra() As Object) As DataTable
        ' A copy is used so the extra values never enter oWhereArgs and strWhere stays consistent
        ' with it.
        Dim args As New List(Of Object)(oWhereArgs)
        Dim n As Integer = args.Count
        ' Renames @x0, @x1, ... to the numbers after the selection's own parameters. Example: with
        ' 5 selection values, @x0 becomes @p5 and @x1 @p6. Extras are bound even when the text
        ' does not name them.
        For i As Integer = 0 To extra.Length - 1
            strCondizione = strCondizione.Replace("@x" & i, "@p" & (n + i))
            strCoda = strCoda.Replace("@x" & i, "@p" & (n + i))
            args.Add(extra(i))
        Next
        ' The table is always aliased prinot and joined to anagra and tabcauc, so strWhere, which
        ' names those tables, works on TTPRINOTX too; the joins are LEFT, so rows with an unknown
        ' account or causal are kept with NULLs.
        Return oApp.OpenQuery("SELECT " & strSelect & " FROM " & strTabella & " prinot LEFT JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto " &
                              "LEFT JOIN tabcauc ON tabcauc.codditt = prinot.codditt AND tabcauc.tb_codcauc = prinot.pn_causale WHERE " & strCondizione & " " & strCoda, args.ToArray)
    End Function

    ''' <summary>Builds strWhere from the filters, fills TTSTPART with the accounts and their opening
    ''' balances (and TTPRINOTX with merged rows when bAccorpa) and logs each anomaly found.</summary>
    Public Function CheckDati(ByVal strDitta As String, ByVal bSelDitte As Boolean, ByVal strTipo As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal bSoloMovValuta As Boolean,
                              ByVal strDatini As String, ByVal strDatfin As String, ByVal nValuta As Integer, ByVal bAncheValGem As Boolean, ByVal strTipoConto As String, ByVal strTipReg As String,
                              ByVal nAgente As Integer, ByVal strDescr As String, ByVal nEscomp As Integer, ByVal nEscompp As Integer, ByVal strAzdoppes As String, ByVal bConsesprec As Boolean,
                              ByVal bConsesprecNoDop As Boolean, ByVal bEscludiNoLG As Boolean, ByVal strFiltroDitteGruppo As String, ByVal lAnagenDa As Integer, ByVal lAnagenA As Integer,
                              ByVal bNonProva As Boolean, ByVal nRaggruppamento As Integer, ByVal nPuntoAtt As Integer, ByVal bSaldo As Boolean, ByVal strOrdinamento As String,
                              ByVal bUlterioreDescr As Boolean, ByVal bDescrControp As Boolean, ByVal bStampaDate As Boolean, ByVal bOmettiSaldiZero As Boolean, ByVal bContiConSaldoPrec As Boolean) As Boolean
        ' Restarts the parameter list, so the strWhere of any earlier call is fully replaced.
        oWhereArgs = New List(Of Object)
        Dim sb As New Text.StringBuilder("1 = 1")
        Dim ditte As New List(Of String)
        ' Turns the quoted list from TestPreElabora back into bare codes; empty pieces are
        ' skipped.
        For Each s As String In strFiltroDitteGruppo.Split(","c)
            If s.Trim(" "c, "'"c) <> "" Then ditte.Add(s.Trim(" "c, "'"c))
        Next
        If ditte.Count = 0 Then ditte.Add(strDitta)
        ' CObj keeps the array as one value instead of letting ParamArray spread it, so it binds
        ' to the single placeholder used by ANY.
        Aggiungi(sb, "prinot.codditt = ANY(?)", CObj(ditte.ToArray))
        Aggiungi(sb, "prinot.pn_conto BETWEEN ? AND ?", lContoDa, lContoA)
        ' A year filter applies only to type C with a specific year; the other types, and -9999,
        ' see rows of every year.
        If nEscomp <> -9999 AndAlso strTipo = "C" Then
            Dim esercizi As New List(Of Integer) From {nEscomp}
            If bConsesprec AndAlso strAzdoppes = "S" Then esercizi.Add(nEscompp)
            ' The year before is added by arithmetic, not looked up in the year table. Example:
            ' nEscomp 7, nEscompp 5 with double year "S" and both flags gives {7, 5, 6}.
            If bConsesprecNoDop Then esercizi.Add(nEscomp - 1)
            Aggiungi(sb, "prinot.pn_escomp = ANY(?)", CObj(esercizi.ToArray))
        End If
        ' Outside type C, rows whose causal is of movement type R or Z are left out (a missing
        ' causal counts as ' ' and stays), and only accounts kept by partita (an_partite = 'S')
        ' are selected.
        If strTipo <> "C" Then sb.Append(" AND coalesce(tabcauc.tb_tipmov, ' ') NOT IN ('R', 'Z') AND anagra.an_partite = 'S'")
        ' Case-insensitive match of the text anywhere in the row description.
        If strDescr.Trim <> "" Then Aggiungi(sb, "prinot.pn_descr ILIKE ?", "%" & strDescr.Trim & "%")
        If strTipoConto <> "T" Then Aggiungi(sb, "anagra.an_tipo = ?", strTipoConto)
        If strTipReg <> "E" Then Aggiungi(sb, "prinot.pn_integr = ?", strTipReg)
        ' The range 0 to 999999999 is treated as no filter.
        If lAnagenDa <> 0 OrElse lAnagenA <> 999999999 Then Aggiungi(sb, "anagra.an_codanag BETWEEN ? AND ?", lAnagenDa, lAnagenA)
        If nValuta <> 0 Then
            ' With a currency chosen, the row's own currency is tested when bSoloMovValuta is set,
            ' otherwise the account's currency.
            If bSoloMovValuta Then Aggiungi(sb, "prinot.pn_codvalu = ?", nValuta) Else Aggiungi(sb, "anagra.an_valuta = ?", nValuta)
        ElseIf bAncheValGem Then
            ' Without a chosen currency, bAncheValGem limits to accounts in currency 0 or in 100
            ' or 99, picked by whether the application's current currency is "LIT".
            Aggiungi(sb, "anagra.an_valuta IN (0, ?)", If(oApp.ValutaCorrente <> "LIT", 100, 99))
        End If
        If nAgente <> 0 Then Aggiungi(sb, "anagra.an_agente = ?", nAgente)
        If nPuntoAtt <> 0 Then Aggiungi(sb, "prinot.pn_codstsa = ?", nPuntoAtt)
        ' A row without a causal counts as printed on the ledger ('S').
        If bEscludiNoLG Then sb.Append(" AND coalesce(tabcauc.tb_stlg, 'S') = 'S'")
        ' The selection without dates and its number of values are kept so opening balances can
        ' reuse every filter with a different date cut.
        Dim strSenzaDate As String = sb.ToString
        Dim nArgsSenzaDate As Integer = oWhereArgs.Count
        ' Type C takes the period between the two dates; other types take everything up to the end
        ' date, so earlier open items still appear.
        If strTipo = "C" Then
            Aggiungi(sb, "prinot.pn_datreg BETWEEN ? AND ?", CLN__STD.NTSCDate(strDatini), CLN__STD.NTSCDate(strDatfin))
        Else
            Aggiungi(sb, "prinot.pn_datreg <= ?", CLN__STD.NTSCDate(strDatfin))
        End If
        strWhere = sb.ToString
        ' Anomalies of the rows selected
        For Each dr As DataRow In Righe("prinot.pn_conto, prinot.pn_datreg, prinot.pn_numreg, anagra.an_partite, prinot.pn_numpar, tabcauc.tb_codcauc, prinot.pn_causale", strWhere, "ORDER BY 1, 2, 3").Rows
            If IsDBNull(dr!tb_codcauc) Then ScriviLog("Conto " & dr!pn_conto.ToString & ": registrazione " & dr!pn_numreg.ToString & " del " & CDate(dr!pn_datreg).ToShortDateString & " con causale " & dr!pn_causale.ToString & " non presente in TABCAUC")
            If CLN__STD.NTSCStr(dr!an_partite) = "S" AndAlso CInt(dr!pn_numpar) = 0 Then ScriviLog("Conto " & dr!pn_conto.ToString & ": registrazione " & dr!pn_numreg.ToString & " del " & CDate(dr!pn_datreg).ToShortDateString & " senza partita su conto gestito a partite")
        Next
        ' Accounts with rows in the selection, with their opening balance (type C: before the start date)
        oApp.Execute("DELETE FROM ttstpart WHERE instid = @p0", lIITTstpart)
        ' Keyed by "company|account"; each value holds the opening balance in the company's
        ' currency and in the foreign currency.
        Dim saldi As New Dictionary(Of String, Decimal())
        ' Every account that has rows in the selection starts with zero balances.
        For Each dr As DataRow In Righe("DISTINCT prinot.codditt, prinot.pn_conto", strWhere, "").Rows
            saldi(dr!codditt.ToString & "|" & dr!pn_conto.ToString) = New Decimal() {0, 0}
        Next
        If strTipo = "C" Then
            Dim args As New List(Of Object)(oWhereArgs)
            ' The date-free text names only its first nArgsSenzaDate values, so the list is cut to
            ' them and @x0 becomes the next number. Example: company list, account range and years
            ' give 4 values, so the start date binds as @p4. The full list is restored afterwards
            ' so strWhere matches it again.
            oWhereArgs = oWhereArgs.GetRange(0, nArgsSenzaDate)
            ' The opening balance is debits minus credits of the rows dated before the start date,
            ' per company and account.
            For Each dr As DataRow In Righe("prinot.codditt, prinot.pn_conto, sum(CASE WHEN pn_darave = 'D' THEN pn_importo ELSE -pn_importo END) AS saldo, sum(CASE WHEN pn_darave = 'D' THEN pn_impval ELSE -pn_impval END) AS saldov",
                                            strSenzaDate & " AND prinot.pn_datreg < @x0", "GROUP BY 1, 2", CLN__STD.NTSCDate(strDatini)).Rows
                Dim strKey As String = dr!codditt.ToString & "|" & dr!pn_conto.ToString
                ' An account with an earlier balance but no rows in the period is added only when
                ' bContiConSaldoPrec is set. Example: balance 500 and no period rows gives a row
                ' with tt_saldop 500 only with that flag.
                If saldi.ContainsKey(strKey) OrElse bContiConSaldoPrec Then saldi(strKey) = New Decimal() {CDec(dr!saldo), CDec(dr!saldov)}
            Next
            oWhereArgs = args
        End If
        For Each kv As KeyValuePair(Of String, Decimal()) In saldi
            ' The key is split back into company and account, the account converted to an integer.
            oApp.Execute("INSERT INTO ttstpart (instid, codditt, tt_conto, tt_saldop, tt_saldopval) VALUES (@p0, @p1, @p2, @p3, @p4)",
                         lIITTstpart, kv.Key.Split("|"c)(0), CInt(kv.Key.Split("|"c)(1)), kv.Value(0), kv.Value(1))
        Next
        If bAccorpa Then
            oApp.Execute("DELETE FROM ttprinotx WHERE instid = @p0", lIITTprinotx)
            Dim args As New List(Of Object)(oWhereArgs) From {lIITTprinotx}
            ' The instance id is appended as the last value and named @pN with N =
            ' oWhereArgs.Count; the insert has no column list, so TTPRINOTX must have PRINOT's
            ' columns followed by the instance id. DISTINCT ON keeps one row per company, date,
            ' number, account and partita.
            oApp.Execute("INSERT INTO ttprinotx SELECT DISTINCT ON (prinot.codditt, prinot.pn_datreg, prinot.pn_numreg, prinot.pn_conto, prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar) prinot.*, @p" & oWhereArgs.Count &
                         " FROM prinot LEFT JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto LEFT JOIN tabcauc ON tabcauc.codditt = prinot.codditt AND tabcauc.tb_codcauc = prinot.pn_causale WHERE " & strWhere, args.ToArray)
            ' The kept row's amount and sign become the net of every PRINOT row with the same
            ' seven keys, not only the selected ones. Example: D 100 and A 30 give 70 D; a net of
            ' -20 gives 20 A.
            oApp.Execute("UPDATE ttprinotx t SET pn_importo = abs(s.saldo), pn_darave = CASE WHEN s.saldo >= 0 THEN 'D' ELSE 'A' END FROM (SELECT codditt, pn_datreg, pn_numreg, pn_conto, pn_annpar, pn_alfpar, pn_numpar, " &
                         "sum(CASE WHEN pn_darave = 'D' THEN pn_importo ELSE -pn_importo END) AS saldo FROM prinot GROUP BY 1, 2, 3, 4, 5, 6, 7) s WHERE t.instid = @p0 AND s.codditt = t.codditt AND s.pn_datreg = t.pn_datreg " &
                         "AND s.pn_numreg = t.pn_numreg AND s.pn_conto = t.pn_conto AND s.pn_annpar = t.pn_annpar AND s.pn_alfpar = t.pn_alfpar AND s.pn_numpar = t.pn_numpar", lIITTprinotx)
        End If
        Return True
    End Function

    ''' <summary>One row (pn_conto) per account of TTSTPART, by code, narrowed by the extended filter.</summary>
    Public Function GetContiElab(ByVal strTipo As String, ByVal bModuloCRM As Boolean, ByVal bIsCRMUser As Boolean, ByVal strAccvis As String, ByVal bAmm As Boolean, ByVal lCodorgaOperat As Integer, ByVal strRegvis As String, ByRef dtt As DataTable, Optional ByVal strFiltroExt As String = "") As Boolean
        Dim strExt As String = ""
        ' The extended filter is raw SQL, evaluated against PRINOT rows of the same company and
        ' account with anagra and tabcauc joined; an account stays only if at least one row
        ' matches.
        If strFiltroExt.Trim <> "" Then strExt = " AND EXISTS (SELECT 1 FROM prinot LEFT JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto " &
            "LEFT JOIN tabcauc ON tabcauc.codditt = prinot.codditt AND tabcauc.tb_codcauc = prinot.pn_causale WHERE prinot.codditt = t.codditt AND prinot.pn_conto = t.tt_conto AND (" & strFiltroExt & "))"
        ' The account is renamed pn_conto so callers read it under the same name as the grid rows.
        dtt = oApp.OpenQuery("SELECT t.tt_conto AS pn_conto FROM ttstpart t WHERE t.instid = @p0" & strExt & " ORDER BY t.tt_conto", lIITTstpart)
        Return True
    End Function

    ''' <summary>(Re)fills table PRINOT of ds with the account's rows (-1: every account); type A only
    ''' the rows of open partite, with each partita's balance on its last row. Only the tick and the
    ''' three dates can be changed.</summary>
    Public Function GetRegRkAll(ByVal strTipo As String, ByVal lConto As Integer, ByVal strWhereSel As String, ByVal lInstid As Integer, ByVal strDitta As String, ByRef ds As DataSet, Optional ByVal bNoModal As Boolean = False) As Boolean
        ' Debits and credits are split into separate columns by pn_darave; xx_saldo and xx_saldov
        ' start at zero and only type A fills them below.
        Dim strSel As String = "prinot.*, CASE WHEN pn_darave = 'D' THEN pn_importo ELSE 0 END AS pn_dare, CASE WHEN pn_darave = 'A' THEN pn_importo ELSE 0 END AS pn_avere, " &
            "CASE WHEN pn_darave = 'D' THEN pn_impval ELSE 0 END AS pn_dareval, CASE WHEN pn_darave = 'A' THEN pn_impval ELSE 0 END AS pn_avereval, anagra.an_descr1 AS xx_conto, " &
            "(SELECT c.an_descr1 FROM anagra c WHERE c.codditt = prinot.codditt AND c.an_conto = prinot.pn_controp) AS xx_controp, " &
            "(SELECT v.tb_desvalu FROM tabvalu v WHERE v.tb_codvalu = prinot.pn_codvalu) AS xx_codvalu, tabcauc.tb_descauc AS pn_descauc, " &
            "CAST(0 AS numeric(18,2)) AS xx_saldo, CAST(0 AS numeric(18,2)) AS xx_saldov"
        ' The rows shown are cleared before they are read again: the grid leaves (and saves) its edited row first.
        If ds IsNot Nothing AndAlso ds.Tables.Contains("PRINOT") Then ds.Tables("PRINOT").Clear()
        ' -1 adds no account condition, though lConto is still bound as an unused @x0; strWhereSel
        ' must be numbered like strWhere, since its values come from oWhereArgs.
        Dim strCond As String = strWhereSel & If(lConto = -1, "", " AND prinot.pn_conto = @x0")
        ' TTPRINOTX holds several runs, so its rows are restricted to this run's instance id
        ' (@x1).
        If bAccorpa Then strCond &= " AND prinot.instid = @x1"
        Dim dtt As DataTable = RigheDi(If(bAccorpa, "ttprinotx", "prinot"), strSel, strCond, "ORDER BY prinot.pn_conto, prinot.pn_datreg, prinot.pn_numreg, prinot.pn_riga", New Object() {lConto, lIITTprinotx})
        If strTipo = "A" Then
            Dim partite As New Dictionary(Of String, Decimal())
            For Each dr As DataRow In dtt.Rows
                Dim k As String = ChiavePartita(dr)
                If Not partite.ContainsKey(k) Then partite(k) = New Decimal() {0, 0}
                ' Each partita's net in both currencies, over all its rows read for the account.
                partite(k)(0) += CDec(dr!pn_dare) - CDec(dr!pn_avere)
                partite(k)(1) += CDec(dr!pn_dareval) - CDec(dr!pn_avereval)
            Next
            ' Walking backwards lets RemoveAt drop rows without skipping any, and the first row
            ' met for a partita is its last in the sort order.
            For i As Integer = dtt.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = dtt.Rows(i)
                Dim k As String = ChiavePartita(dr)
                ' A partita netting to zero is closed, so all its rows are dropped.
                If partite(k)(0) = 0 Then
                    dtt.Rows.RemoveAt(i)
                ElseIf partite(k)(0) <> Decimal.MinValue Then
                    dr!xx_saldo = partite(k)(0)
                    dr!xx_saldov = partite(k)(1)
                    partite(k)(0) = Decimal.MinValue
                End If
            Next
        End If
        For Each c As DataColumn In dtt.Columns
            ' Only the tick, the value date, the two other dates and the xx_saldo columns stay
            ' editable in the grid.
            c.ReadOnly = Not (c.ColumnName = "pn_spunta" OrElse c.ColumnName = "pn_dtvaluta" OrElse c.ColumnName = "pn_datini" OrElse c.ColumnName = "pn_datfin" OrElse c.ColumnName.StartsWith("xx_saldo"))
        Next
        ' Accepting here keeps the computed balances and removed rows from being seen as edits by
        ' RecordIsChanged and Salva.
        dtt.AcceptChanges()
        If ds Is Nothing Then ds = New DataSet
        If ds.Tables.Contains("PRINOT") Then
            Dim t As DataTable = ds.Tables("PRINOT")
            ' An existing table is refilled in place rather than replaced; if it has no columns
            ' yet, Merge brings both the schema and the rows.
            If t.Columns.Count = 0 Then t.Merge(dtt) Else t.Load(dtt.CreateDataReader)
            For Each c As DataColumn In t.Columns
                ' Every column of the shown table must also exist in the fresh one, or the lookup
                ' by name gives Nothing and this line fails.
                c.ReadOnly = dtt.Columns(c.ColumnName).ReadOnly
            Next
            ' The loaded rows start unchanged, so only later grid edits count.
            t.AcceptChanges()
        Else
            dtt.TableName = "PRINOT"
            ds.Tables.Add(dtt)
        End If
        ' Remembered so RecordIsChanged and Salva work on the table the grid shows.
        dsRighe = ds
        Return True
    End Function

    Private Shared Function ChiavePartita(ByVal dr As DataRow) As String
        ' A partita is identified by account, year, letter and number; the company is not part of
        ' the key.
        Return dr!pn_conto.ToString & "|" & dr!pn_annpar.ToString & "|" & dr!pn_alfpar.ToString & "|" & dr!pn_numpar.ToString
    End Function

    Public Function GetSaldoPrec(ByVal strDitta As String, ByVal lConto As Integer, ByRef dSaldo As Decimal, ByRef dSaldoVal As Decimal) As Boolean
        Dim dtt As DataTable = oApp.OpenQuery("SELECT tt_saldop, tt_saldopval FROM ttstpart WHERE instid = @p0 AND codditt = @p1 AND tt_conto = @p2", lIITTstpart, strDitta, lConto)
        ' An account with no row in TTSTPART gets zero for both balances.
        dSaldo = If(dtt.Rows.Count = 0, 0D, CDec(dtt.Rows(0)!tt_saldop))
        dSaldoVal = If(dtt.Rows.Count = 0, 0D, CDec(dtt.Rows(0)!tt_saldopval))
        Return True
    End Function

    Public Function GetSaldoPrecAllRk(ByRef dtt As DataTable) As Boolean
        dtt = oApp.OpenQuery("SELECT tt_conto, tt_saldop, tt_saldopval FROM ttstpart WHERE instid = @p0", lIITTstpart)
        Return True
    End Function
#End Region

#Region "Ticks"
    ''' <summary>Whether the rows read last have edits not yet saved.</summary>
    Public ReadOnly Property RecordIsChanged As Boolean
        Get
            ' Only modified rows count; rows added or deleted in the table do not.
            Return dsRighe IsNot Nothing AndAlso dsRighe.Tables.Contains("PRINOT") AndAlso dsRighe.Tables("PRINOT").GetChanges(DataRowState.Modified) IsNot Nothing
        End Get
    End Property

    ''' <summary>Writes the ticks and the three dates of the changed rows back to PRINOT, with operator and time.</summary>
    Public Function Salva() As Boolean
        ' With nothing changed, no database command is sent.
        If Not RecordIsChanged Then Return True
        Dim t As DataTable = dsRighe.Tables("PRINOT")
        ' Only rows changed since the last AcceptChanges, with their current values.
        For Each dr As DataRow In t.Select("", "", DataViewRowState.ModifiedCurrent)
            ' Each row is found by company, registration date, number and line, and only the
            ' editable columns are written, stamped with the current time and the operator's name.
            oApp.Execute("UPDATE prinot SET pn_spunta = @p0, pn_dtvaluta = @p1, pn_datini = @p2, pn_datfin = @p3, pn_ultagg = now(), pn_opnome = @p4 " &
                         "WHERE codditt = @p5 AND pn_datreg = @p6 AND pn_numreg = @p7 AND pn_riga = @p8",
                         dr!pn_spunta, dr!pn_dtvaluta, dr!pn_datini, dr!pn_datfin, oApp.User.Nome, dr!codditt, dr!pn_datreg, dr!pn_numreg, dr!pn_riga)
        Next
        ' Accepting marks the rows saved, so a second call sends nothing and RecordIsChanged turns
        ' False.
        t.AcceptChanges()
        Return True
    End Function

    ''' <summary>The balance of the ticked rows of the account up to the date in those fiscal years:
    ''' dSaldo of the rows not closed, dSaldoClosed of the closed ones when the statement module is off.</summary>
    Public Function RicalcolaSaldoSpunte(ByVal bModuloEC As Boolean, ByVal lConto As Integer, ByVal strDatfin As String, ByVal strTipReg As String, ByVal nEscomp As Integer, ByVal nEscompp As Integer,
                                         ByVal bConsesprec As Boolean, ByVal bConsesprecNoDop As Boolean, ByRef dSaldoClosed As Decimal, ByRef dSaldo As Decimal) As Boolean
        Dim esercizi As New List(Of Integer) From {nEscomp}
        ' Here the previous year is added whenever bConsesprec is set, with no test of the
        ' double-year flag.
        If bConsesprec Then esercizi.Add(nEscompp)
        If bConsesprecNoDop Then esercizi.Add(nEscomp - 1)
        ' Groups the ticked rows by whether pn_chiusecb is 'N'; register "E" means every register
        ' and year -9999 every year.
        Dim dtt As DataTable = oApp.OpenQuery("SELECT pn_chiusecb = 'N' AS aperta, coalesce(sum(CASE WHEN pn_darave = 'D' THEN pn_importo ELSE -pn_importo END), 0) AS saldo FROM prinot " &
                                              "WHERE codditt = @p0 AND pn_conto = @p1 AND pn_spunta = 'S' AND pn_datreg <= @p2 AND (@p3 = 'E' OR pn_integr = @p3) AND (@p4 = -9999 OR pn_escomp = ANY(@p5)) GROUP BY 1",
                                              strDittaCorrente, lConto, CLN__STD.NTSCDate(strDatfin), CLN__STD.NTSCStr(strTipReg), nEscomp, esercizi.ToArray)
        ' With no ticked rows both results stay 0.
        dSaldo = 0
        dSaldoClosed = 0
        For Each dr As DataRow In dtt.Rows
            ' Example: ticked open rows netting 120 and closed rows netting 80 give dSaldo 120 and
            ' dSaldoClosed 80, or 0 when bModuloEC is set.
            If CBool(dr!aperta) Then dSaldo = CDec(dr!saldo) Else If Not bModuloEC Then dSaldoClosed = CDec(dr!saldo)
        Next
        Return True
    End Function
#End Region

#Region "Registrations"
    ''' <summary>For a customer's bill-issuing registration, the bank the bill was presented to; bOk
    ''' False when it is not such a registration or the bill was not presented.</summary>
    Public Function GetBancaPresentazione(ByVal lConto As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef bOk As Boolean, ByRef dtt As DataTable) As Boolean
        ' Requires a bill for the account and registration, a customer account, a causal that
        ' issues bills and the bill's bank; the bank's ledger account description is empty when
        ' that account is unknown. LIMIT 1 keeps a single bank.
        dtt = oApp.OpenQuery("SELECT b.tb_conbanc, coalesce(ab.an_descr1, '') AS an_descr1, b.tb_codbanc, b.tb_desbanc FROM effetti e " &
                             "JOIN anagra a ON a.codditt = e.codditt AND a.an_conto = e.ef_conto AND a.an_tipo = 'C' " &
                             "JOIN prinot p ON p.codditt = e.codditt AND p.pn_datreg = e.ef_datreg AND p.pn_numreg = e.ef_numreg AND p.pn_conto = e.ef_conto " &
                             "JOIN tabcauc c ON c.codditt = p.codditt AND c.tb_codcauc = p.pn_causale AND c.tb_emeff = 'S' " &
                             "JOIN tabbanc b ON b.codditt = e.codditt AND b.tb_codbanc = e.ef_codbanc " &
                             "LEFT JOIN anagra ab ON ab.codditt = b.codditt AND ab.an_conto = b.tb_conbanc " &
                             "WHERE e.codditt = @p0 AND e.ef_conto = @p1 AND e.ef_datreg = @p2 AND e.ef_numreg = @p3 LIMIT 1",
                             strDittaCorrente, lConto, CLN__STD.NTSCDate(strDatreg), lNumreg)
        ' The function itself always returns True; only bOk reports whether a bank was found.
        bOk = dtt.Rows.Count > 0
        Return True
    End Function

    ''' <summary>Every row of the registration: account, its description, amount and sign.</summary>
    Public Function GetRegControp(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strOpz As String, ByRef dtt As DataTable) As Boolean
        ' Rows are in line order; an account missing from anagra gets an empty description.
        dtt = oApp.OpenQuery("SELECT p.pn_conto, coalesce(a.an_descr1, '') AS xx_conto, p.pn_importo, p.pn_darave FROM prinot p LEFT JOIN anagra a ON a.codditt = p.codditt AND a.an_conto = p.pn_conto " &
                             "WHERE p.codditt = @p0 AND p.pn_datreg = @p1 AND p.pn_numreg = @p2 ORDER BY p.pn_riga", strDitta, CLN__STD.NTSCDate(strDatreg), lNumreg)
        Return True
    End Function

    ''' <summary>Records the end date as the last consolidated print of each account printed.</summary>
    Public Function ConsolidaStampa(ByVal strDitta As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDatini As String, ByVal strDatfin As String, ByVal nValuta As Integer,
                                    ByVal bSoloMovValuta As Boolean, ByVal bAncheValGem As Boolean, ByVal nEscomp As Integer, ByVal nEscompp As Integer, ByVal strAzdoppes As String,
                                    ByVal bConsesprec As Boolean, ByVal bConsesprecNoDop As Boolean, ByVal nAgente As Integer, ByVal strTipReg As String) As Boolean
        ' Inserts or updates one row per account of this run's TTSTPART for the given company and
        ' year, set to the end date; ON CONFLICT needs a unique key on company, account and year.
        ' TestPreElabora later reads the greatest such date plus one day as strDtulel.
        oApp.Execute("INSERT INTO partcons (codditt, pc_conto, pc_escomp, pc_dtulel) SELECT codditt, tt_conto, @p1, @p2 FROM ttstpart WHERE instid = @p0 AND codditt = @p3 " &
                     "ON CONFLICT (codditt, pc_conto, pc_escomp) DO UPDATE SET pc_dtulel = EXCLUDED.pc_dtulel", lIITTstpart, nEscomp, CLN__STD.NTSCDate(strDatfin), strDitta)
        Return True
    End Function
#End Region

#Region "Log"
    ''' <summary>BSCGPART.log in the program folder: START opens it for the run (anew unless appending)
    ''' and zeroes nCountLog; STOP ends a company's part, the log staying open for the next company.</summary>
    Public Function LogWrite(ByVal strAzione As String, Optional ByVal bAppend As Boolean = False) As Boolean
        ' Only "START" acts: it sets the path and zeroes the count; any other action leaves the
        ' file and the counter as they are.
        If strAzione = "START" Then
            strLogFile = IO.Path.Combine(oApp.Dir, "BSCGPART.log")
            ' Without bAppend the file is emptied, or created if it is missing.
            If Not bAppend Then IO.File.WriteAllText(strLogFile, "")
            nCountLog = 0
        End If
        Return True
    End Function

    Private Sub ScriviLog(ByVal strRiga As String)
        If strLogFile = "" Then Return
        ' Each line opens, appends to and closes the file, and is counted in nCountLog.
        IO.File.AppendAllText(strLogFile, strRiga & Environment.NewLine)
        nCountLog += 1
    End Sub
#End Region
End Class
