' Produces the ledger reports for one or more companies, chosen as either the current company or a
' comma-separated list. The form's fields are turned into a report type, a report file and a
' report folder. Each company then goes through the same chain: its checks and data preparation
' run through oClePart, a selection formula is built, ReportPEInit opens the report jobs, and
' every job gets its formula values before it is sent to nDestin. State shared across the loop
' includes strDitte, the log counters and fields on oClePart, and the oMenu printer flags. The
' first company asks for a printer and later companies reuse it. The log is opened once before the
' loop and closed for each company after its data check.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMCGPART
    Inherits FRM__CHIL

  ' ******************************************************************************
  ' Stampe ***************************************************************
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim nIdx As Integer = 0
    Dim nDitte As Integer = 0
    Dim i As Integer
    Dim nEsercizio As Integer = 0
    ' Holds the result of ReportPEInit, read as a two-dimensional array: row 0 gives the numeric
    ' job handle passed to every PESetFormula call, and row 2 gives the formula text given to
    ' CrpeResolveFormula.
    Dim x As Object
    Dim sFiltSele As String = ""
    Dim sDataInizio As String = ""
    Dim sDataInizioContoPrec As String = ""
    Dim sDataFine As String = ""
    Dim nLeggiAB As Integer = 0
    Dim sLeggiDataStampa As String = ""
    Dim nTipoStamp As Integer = 0
    Dim sReport As String = ""
    Dim sPathReport As String = ""
    Dim sOpzione As String = ""
    Dim tbReader As System.Data.DataTable
    ' Declared here because the Catch clause below binds to this local rather than declaring its
    ' own variable.
    Dim ex As Exception
    Dim sErrore As String

    Try
      ValidaLastControl()

      ' Both consolidation flags are cleared on every run. Only print type C combined with
      ' exercise C turns ckConsesprec back on. ckConsesprecNoDop always stays False, so CheckDati
      ' and ConsolidaStampa receive False for it.
      ckConsesprec.Checked = False
      ckConsesprecNoDop.Checked = False
      If cbTipostampa.SelectedValue = "C" And cbEscomp.SelectedValue = "C" Then
        ckConsesprec.Checked = True
      End If

      ' Both checkbox states are saved as "-1" or "0" before any validation, so they persist even
      ' when the run stops on the checks that follow.
      oMenu.SaveSettingBusDitt(DittaCorrente, "BSCGPART", "RECENT", ".", "StampaFiltriInReport", IIf(ckStampaFiltri.Checked, "-1", "0").ToString, " ", ".N.", ".N.", ".N.")
      oMenu.SaveSettingBusDitt(DittaCorrente, "BSCGPART", "RECENT", ".", "VisFullReg", IIf(ckVisFullReg.Checked, "-1", "0").ToString, " ", ".N.", ".N.", ".N.")

      ' leggo le ditte da elaborare
      strDitte.Clear()
      ' strDitte is rebuilt on each call: it holds either the current company alone or the entries
      ' of strDitteDaElab. An empty list stops the run with a message.
      If optDittacorrente.Checked Then
        strDitte.Add(DittaCorrente)
      Else
        If strDitteDaElab = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128178342219840264, "Selezionare le ditte da elaborare o impostare l'elaborazione sulla ditta corrente"))
          Exit Sub
        End If
        ' Entries are trimmed and blanks are dropped, so "01, ,02" yields the two codes 01 and 02.
        Dim arrDitte() As String = strDitteDaElab.Split(CType(",", Char))
        For i = 0 To arrDitte.Length - 1
          If arrDitte(i).Trim <> "" Then
            strDitte.Add(arrDitte(i).Trim)
          End If
        Next
      End If

      ' Exercise code: C maps to -1, P to -2, and anything else to the number typed in edEsaltro
      ' (for example 5 maps to 5). T then overrides the value with -9999. IIf evaluates every
      ' branch, so edEsaltro is always converted.
      nEsercizio = NTSCInt(IIf(cbEscomp.SelectedValue = "C", -1, IIf(cbEscomp.SelectedValue = "P", -2, NTSCInt(edEsaltro.Text))))
      If cbEscomp.SelectedValue = "T" Then nEsercizio = -9999
      ' A failed form-level check ends the run here, before the log is started.
      If Not TestPreElabora("", sDataInizio, sDataFine, nEsercizio, sDataInizioContoPrec, sLeggiDataStampa, nLeggiAB) Then Exit Sub

      ' The log opened here is closed with STOP once a company's data check succeeds. Its message
      ' count is read right after that.
      If Not oClePart.LogWrite("START", False) Then Exit Sub
      VisualizzaNoteconto()

      ' Calcolo la stampa
      If opPerDiAnag.Checked Or opPerGrAnag.Checked Then
        If cbTipostampa.SelectedValue = "P" Then nTipoStamp = 13
        If cbTipostampa.SelectedValue = "A" Then nTipoStamp = 14
        If cbTipostampa.SelectedValue = "C" Then nTipoStamp = 15
      Else
        If cbTipostampa.SelectedValue = "P" Then nTipoStamp = 1
        If cbTipostampa.SelectedValue = "A" Then nTipoStamp = 2
        If cbTipostampa.SelectedValue = "C" Then nTipoStamp = 3
      End If
      ' Example: nTipoStamp 2 gives BSCGPAR2.RPT, read from Reports2 when edValuta is 0 and from
      ' Reports5 (2+3) otherwise. CType on empty or non-numeric text throws, and that exception
      ' ends up in the Catch below.
      sReport = "BSCGPAR" & NTSCStr(nTipoStamp) & ".RPT"
      If CType(edValuta.Text, Integer) = 0 Then
        sPathReport = "Reports" & NTSCStr(nTipoStamp)
      Else
        sPathReport = "Reports" & NTSCStr(nTipoStamp + 3)
      End If

      ' This option swaps in BSCGPAR7.RPT from Reports7 or Reports8. nTipoStamp is left unchanged,
      ' so the formula choices below still follow the 1-3 or 13-15 value.
      If ckContiConSaldoPrec.Checked Then
        If CType(edValuta.Text, Integer) = 0 Then
          sPathReport = "Reports7"
        Else
          sPathReport = "Reports8"
        End If
        sReport = "BSCGPAR7.RPT"
      End If
      ' **************************************************

      Cursor = Cursors.WaitCursor
      ' Only the first report asks for a printer. These flags are switched after each report and
      ' for later companies, and Finally restores them.
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False

      For nDitte = 0 To strDitte.Count - 1
        ' A company that CanExecuteDitt rejects is skipped without stopping the others.
        If Not CanExecuteDitt(strDitte(nDitte).ToString, False) Then Continue For

        ' These three flags are reset before each company is processed.
        bModuloCRM = False
        bIsCRMUser = False
        bAmm = True

        ' From the second company on, the loop waits five seconds and reuses the last printer
        ' instead of prompting again.
        If nDitte > 0 Then
          System.Threading.Thread.Sleep(5000)
          oMenu.ReportSetprinter = False
          oMenu.ReportUseLastPrinter = True
        End If

        ' Imposto le date di selezione eventualmente impostate
        sDataInizio = edDatregini.Text.Trim
        sDataFine = edDatregfin.Text.Trim
        nEsercizio = NTSCInt(IIf(cbEscomp.SelectedValue = "C", -1, IIf(cbEscomp.SelectedValue = "P", -2, NTSCInt(edEsaltro.Text))))
        ' With exercise T, both dates are required and only current-company mode is allowed.
        ' Either failure exits the whole method, not just this company.
        If cbEscomp.SelectedValue = "T" Then
          nEsercizio = -9999
          If sDataInizio.Trim = "" Or sDataFine.Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 130392019176765316, "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'"))
            Exit Sub
          End If
          If Not optDittacorrente.Checked Then
            oApp.MsgBoxErr(oApp.Tr(Me, 130391956190942462, "Con selezionato come esercizio 'Tutti' è possibile operare solo sulla ditta 'Corrente'"))
            Exit Sub
          End If
        End If

        ' Mode code: per-account grouping gives 1, per-anagraphic grouping 2, per-account detail
        ' 3, and anything else 4. The same expression is passed to CheckDati. A company that fails
        ' this check is skipped.
        If Not oClePart.TestPreElabora(strDitte(nDitte).ToString, False, NTSCInt(IIf(opPerGrConto.Checked, 1, IIf(opPerGrAnag.Checked, 2, IIf(opPerDiConto.Checked, 3, 4)))), nEsercizio, sDataInizio, sDataFine, sDataInizioContoPrec, sLeggiDataStampa, nLeggiAB, strFiltrodittegruppo) Then Continue For
        ' For print type C with processing type D, the start date becomes the previous-account
        ' date. The company is skipped when that date falls after the end date. CDate throws on
        ' text that is not a date.
        If cbTipostampa.SelectedValue = "C" And cbTipoelab.SelectedValue = "D" Then
          sDataInizio = sDataInizioContoPrec
          ' Controllo che la data iniziale sia minore della data finale
          If CDate(sDataInizio) > CDate(sDataFine) Then Continue For
        End If

        Cursor = Cursors.WaitCursor

        ' Prepares the data for the company using every filter on the form. The second argument is
        ' True only when several companies are processed. On failure, a multi-company run moves on
        ' to the next company and a single-company run stops.
        If Not oClePart.CheckDati(strDitte(nDitte).ToString, IIf(strDitte.Count > 1, True, False) _
                                  , cbTipostampa.SelectedValue _
                                  , NTSCInt(edContoda.Text) _
                                  , NTSCInt(edContoa.Text) _
                                  , ckSoloMovValuta.Checked _
                                  , sDataInizio, sDataFine _
                                  , NTSCInt(edValuta.Text) _
                                  , ckAncheValGem.Checked _
                                  , cbTipoconto.SelectedValue _
                                  , cbTipreg.SelectedValue _
                                  , NTSCInt(edAgente.Text) _
                                  , edDescr.Text _
                                  , nEsercizio, nLeggiAB, sLeggiDataStampa _
                                  , ckConsesprec.Checked _
                                  , ckConsesprecNoDop.Checked _
                                  , ckEscludiMovimentiNoLG.Checked _
                                  , strFiltrodittegruppo _
                                  , NTSCInt(edAnagenda.Text) _
                                  , NTSCInt(edAnagena.Text) _
                                  , IIf(cbTipoelab.SelectedValue <> "P", True, False) _
                                  , NTSCInt(IIf(opPerGrConto.Checked, 1, IIf(opPerGrAnag.Checked, 2, IIf(opPerDiConto.Checked, 3, 4)))) _
                                  , NTSCInt(edPuntoatt.Text) _
                                  , ckSaldo.Checked _
                                  , cbOrdinamento.Text _
                                  , ckUlterioreDescrizione.Checked _
                                  , ckDescrizioneContropartite.Checked _
                                  , ckStampaDate.Checked _
                                  , ckOmettiSaldiaZero.Checked _
                                  , ckContiConSaldoPrec.Checked _
                                  ) Then
          Cursor = Cursors.Default
          If strDitte.Count > 1 Then
            Continue For
          End If
          Exit Sub
        End If

        Cursor = Cursors.Default
        ' After preparation the log is closed. When it holds messages, the user may open
        ' BSCGPART.log from oApp.Dir in Notepad. In a multi-company run, this prompt can appear
        ' once for each company.
        oClePart.LogWrite("STOP", False)
        If oClePart.nCountLog > 0 Then
          If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130112802921689989, "Esistono dei messaggi nel file di log della Visualizzazione/stampa Partitari." & vbNewLine & "Visualizzare il file?")) = Windows.Forms.DialogResult.Yes Then
            NTSProcessStart("notepad", oApp.Dir + "\BSCGPART.log")
          End If
        End If

        ' creo la formula
        sFiltSele = ComponiFormula(nTipoStamp, IIf(ckContiConSaldoPrec.Checked, oClePart.strDtIniEser, sDataInizio).ToString, sDataFine, nEsercizio, nLeggiAB, sLeggiDataStampa)

        ' A Nothing result ends the whole run. Finally still resets the cursor and the printer
        ' flags.
        x = oMenu.ReportPEInit(strDitte(nDitte).ToString, Me, "BSCGPART", sPathReport, " ", 0, nDestin, sReport, False, "VISUALIZZA/STAMPA PARTITARI", False)
        If x Is Nothing Then Cursor = Cursors.Default : Exit Sub

        ' Columns 1 through UBound(x, 2) are processed and column 0 is never read. Each column is
        ' one report job that gets the full set of formulas and is then printed.
        For i = 1 To UBound(x, 2)
          ' Effettuo il calcolo solo per il report standard dei partitari clienti/fornitori
          Select Case nTipoStamp
            Case 3, 6, 9, 12 ' Partitario clienti/fornitori
              nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CALCOLASALDO", IIf(ckSaldo.Checked, "'S'", "'N'").ToString)
          End Select
          Select Case nTipoStamp
            ' VISREGFULL follows ckVisFullReg and is set only for report types 3, 6, 15 and 18.
            Case 3, 6, 15, 18 ' Partitario standard
              nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "VISREGFULL", IIf(ckVisFullReg.Checked, "'S'", "'N'").ToString)
          End Select

          ' Only types 3 and 9 receive the real start date, which may be the previous-account date
          ' set earlier. Every other type receives the fixed 01/01/1900 value from IntSetDate.
          If nTipoStamp <> 3 And nTipoStamp <> 9 Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATINI", "'" & IntSetDate("01/01/1900") & "'")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATINI", "'" & sDataInizio & "'")
          End If
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATFIN", "'" & sDataFine & "'")
          ' When filters are printed, OMETTISEZIONEFILTRI is 'N' and each filter gets its own
          ' formula. Otherwise it is 'S' and none of the filter formulas below are set.
          If ckStampaFiltri.Checked Then
            ' Assegno i filtri passati al report
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OMETTISEZIONEFILTRI", ConvStrRpt("N"))
            sOpzione = ""
            ' Exercises C and P show the combo text. Any other choice, T included, shows the
            ' number typed in edEsaltro.
            Select Case cbEscomp.SelectedValue
              Case "C", "P" : sOpzione = cbEscomp.SelectedItem.ToString
              Case Else : sOpzione = edEsaltro.Text
            End Select
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBESCOMP", ConvStrRpt(sOpzione))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBTIPOCONTO", ConvStrRpt(cbTipoconto.SelectedItem.ToString))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDCONTODA", ConvStrRpt(edContoda.Text))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDCONTOA", ConvStrRpt(edContoa.Text))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBTIPREG", ConvStrRpt(cbTipreg.SelectedItem.ToString))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDDESCR", ConvStrRpt(edDescr.Text))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBTIPOSTAMPA", ConvStrRpt(cbTipostampa.SelectedItem.ToString))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBORDINAMENTO", ConvStrRpt(cbOrdinamento.SelectedItem.ToString))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CBTIPOELAB", ConvStrRpt(cbTipoelab.SelectedItem.ToString))
            sOpzione = ""
            ' The code and its label are joined: code 3 with label X gives "3 - X", and code 3
            ' with an empty label gives "3". The agent and branch formulas below follow the same
            ' pattern.
            sOpzione = edValuta.Text & IIf(lbValuta.Text.Trim <> "", " - " & lbValuta.Text.Trim, "").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDVALUTA", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = edAgente.Text & IIf(lbAgente.Text.Trim <> "", " - " & lbAgente.Text.Trim, "").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDAGENTE", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = edPuntoatt.Text & IIf(lbPuntoatt.Text.Trim <> "", " - " & lbPuntoatt.Text.Trim, "").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDPUNTO", ConvStrRpt(sOpzione))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDANAGENDA", ConvStrRpt(edAnagenda.Text))
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "EDANAGENA", ConvStrRpt(edAnagena.Text))
            sOpzione = ""
            sOpzione = IIf(ckConsesprec.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKCONSESPREC", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckConsesprecNoDop.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKCONSESPRECNODOP", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckSaldo.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKSALDO", ConvStrRpt(sOpzione))
            sOpzione = ""
            ' When several tests match, the last checked option wins. The & is removed because
            ' Windows Forms uses it to mark the access key in the option text.
            If opPerDiConto.Checked Then sOpzione = opPerDiConto.Text.Replace("&", "")
            If opPerGrConto.Checked Then sOpzione = opPerGrConto.Text.Replace("&", "")
            If opPerDiAnag.Checked Then sOpzione = opPerDiAnag.Text.Replace("&", "")
            If opPerGrAnag.Checked Then sOpzione = opPerGrAnag.Text.Replace("&", "")
            ' The grouping modes look up TABANAZ for the current company and then TABGRUA using
            ' its tb_azcodgrua. Both lookups share tbReader, so CODDITT receives tb_desgrua from
            ' the second lookup. Both lookups use DittaCorrente, not the company being processed
            ' in the loop.
            If opPerGrConto.Checked OrElse opPerGrAnag.Checked Then
              tbReader = New System.Data.DataTable
              oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", tbReader, "", "", "")
              If tbReader.Rows.Count > 0 Then oMenu.ValCodiceDb(NTSCStr(tbReader.Rows(0)("tb_azcodgrua")), DittaCorrente, "TABGRUA", "S", "", tbReader, "", "", "")
              If tbReader.Rows.Count > 0 Then oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CODDITT", ConvStrRpt(NTSCStr(tbReader.Rows(0)("tb_desgrua"))))
            End If
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OPELABORAZIONE", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckEscludiMovimentiNoLG.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKESCLUDIMOVIMENTINOLG", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckAncheValGem.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKANCHEVALGEM", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckSoloMovValuta.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKSOLOMOVVALUTA", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckOmettiSaldiaZero.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKOMETTISALDIAZERO", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckContiConSaldoPrec.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKCONTISALDOPREC", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckUlterioreDescrizione.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKULTERIOREDESCRIZIONE", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckDescrizioneContropartite.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKDESCRIZIONECONTROPARTITE", ConvStrRpt(sOpzione))
            sOpzione = ""
            sOpzione = IIf(ckStampaDate.Checked, "Sì", "No").ToString
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CKSTAMPADATE", ConvStrRpt(sOpzione))
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OMETTISEZIONEFILTRI", ConvStrRpt("S"))
          End If
          sOpzione = ""
          ' STAMPADATA and DATA both follow ckStampadataelab. DATA holds "Data stampa: " plus the
          ' date text, or an empty string.
          sOpzione = IIf(ckStampadataelab.Checked, "S", "N").ToString
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "STAMPADATA", ConvStrRpt(sOpzione))
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATADISTAMPA", ConvStrRpt(edDataelab.Text))
          ' Only a non-zero currency sets the currency description and RICSALDO99, which is 1 or 0
          ' from the bRicSaldo99 value as oClePart leaves it.
          If NTSCInt(edValuta.Text) > 0 Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DESVALU", "'" & ConvStrRpt(lbValuta.Text) & "'")
            If oClePart.bRicSaldo99 Then
              nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "RICSALDO99", "1")
            Else
              nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "RICSALDO99", "0")
            End If
          End If
          ' Agent code and description are sent only when a positive agent code is entered.
          If NTSCInt(edAgente.Text) > 0 Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "CODCAGE", "'" & edAgente.Text & "'")
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DESCAGE", "'" & ConvStrRpt(lbAgente.Text) & "'")
          End If
          If Not ckStampadataelab.Checked Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATA", "''")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DATA", "'Data stampa: " & edDataelab.Text & "'")
          End If
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "ULTERIOREDESCRIZIONE", "'" & IIf(ckUlterioreDescrizione.Checked, "S", "N").ToString & "'")
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "DESCRIZIONECONTROPARTITA", "'" & IIf(ckDescrizioneContropartite.Checked, "S", "N").ToString & "'")
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "STAMPADATE", "'" & IIf(ckStampaDate.Checked, "S", "N").ToString & "'")
          ' OMETTISALDIAZERO is passed as the number 1 or 0, while the other yes/no switches in
          ' this block are quoted 'S' or 'N' strings.
          If ckOmettiSaldiaZero.Checked Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OMETTISALDIAZERO", "1")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OMETTISALDIAZERO", "0")
          End If
          ' Processing type P marks the report as PROVA 'S'. The same type makes CheckDati receive
          ' False and prevents consolidation below.
          If cbTipoelab.SelectedValue = "P" Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "PROVA", "'S'")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "PROVA", "'N'")
          End If
          ' ORDINAMENTO becomes 'D' only when the sort combo is enabled and set to A. In every
          ' other case it is 'C'.
          If cbOrdinamento.Enabled And cbOrdinamento.SelectedValue = "A" Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "ORDINAMENTO", "'D'")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "ORDINAMENTO", "'C'")
          End If
          If NTSCInt(edValuta.Text) = 0 Then
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "INVALUTA", "'N'")
          Else
            nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "INVALUTA", "'S'")
          End If
          nIdx = oMenu.PESetFormula(NTSCInt(CType(x, Array).GetValue(0, i)), "OPERAT", ConvStrRpt(oApp.User.Nome))

          ' The job's own formula text from row 2 and sFiltSele are combined by CrpeResolveFormula
          ' into the selection formula, and the job is then run to nDestin. After the first job,
          ' even jobs of the same company reuse the last printer.
          nIdx = oMenu.PESetSelectionFormula(NTSCInt(CType(x, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(x, Array).GetValue(2, i)), sFiltSele))
          nIdx = oMenu.ReportPEVai(NTSCInt(CType(x, Array).GetValue(0, i)))
          oMenu.ReportSetprinter = False
          oMenu.ReportUseLastPrinter = True
        Next i

        ' aggiorno la tabella di consolidamento
        If cbTipostampa.SelectedValue = "C" And cbTipoelab.SelectedValue.ToString <> "P" Then
          oClePart.ConsolidaStampa(strDitte(nDitte).ToString, NTSCInt(edContoda.Text), NTSCInt(edContoa.Text), sDataInizio, sDataFine, NTSCInt(edValuta.Text), ckSoloMovValuta.Checked, ckAncheValGem.Checked, nEsercizio, nLeggiAB, sLeggiDataStampa, ckConsesprec.Checked, ckConsesprecNoDop.Checked, NTSCInt(edAgente.Text), cbTipreg.SelectedValue)
        End If
      Next

      Cursor = Cursors.Default
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False

      ' The completion message is shown only when more than one company was processed.
      If strDitte.Count > 1 Then oApp.MsgBoxInfo(oApp.Tr(Me, 127939835583750000, "Elaborazione completata"))

    Catch ex
      ' GestError handles the exception. The Finally block then restores the cursor and printer
      ' flags, as it also does on every Exit Sub inside the Try.
      Cursor = Cursors.Default
      sErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Cursor = Cursors.Default
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False
    End Try
  End Sub

End Class
