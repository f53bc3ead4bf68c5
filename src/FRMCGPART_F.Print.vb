' Prints account ledgers through the report engine, using the options on this form. Stampa saves
' two option flags and runs a first TestPreElabora check. It starts the oClePart log and picks the
' report file and report set from the print type and currency. For each entry in strDitte it
' rebuilds the dates and branch code, prepares the data with oClePart.CheckDati, opens the report
' jobs, pushes every formula value into each job and runs it, then may call ConsolidaStampa. The
' oMenu printer flags and the cursor are shared state that the Finally block always puts back to
' their defaults.
Imports SytaVan.CLN__STD

Partial Public Class FRMCGPART_F
  Inherits FRM__CHIL

  ''' <summary>
  ''' nDestin is passed unchanged to ReportPEInit as the output destination of every report job
  ''' opened here.
  ''' </summary>
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim i As Integer = 0
    Dim nRet As Integer = 0, reportname As String = ""
    Dim ReportView As Object, nFor As Integer = 0
    Dim strFormula As String = ""
    Dim strReports As String = ""
    Dim nFiliale As Integer = 0
    Dim strDatRegInizio As String = ""
    Dim strDatRegfin As String = ""
    Dim strDatIniEser As String = ""
    Dim strFiltroExtra As String = ""
    Dim nTipo As Integer = 0

    Try
      ValidaLastControl()

      ' Both flags are reset on every run, so they reflect only the current combobox choices.
      ' ckConsesprecNoDop is never set to True in this method, so it stays False for the whole
      ' run.
      ckConsesprec.Checked = False
      ckConsesprecNoDop.Checked = False

      If cbTipostampa.SelectedValue = "C" And cbEscomp.SelectedValue = "C" Then
        ckConsesprec.Checked = True
      End If
      ' The two checkbox states are stored as "-1" or "0" under BSCGPART/RECENT for the current
      ' company.
      oMenu.SaveSettingBusDitt(DittaCorrente, "BSCGPART", "RECENT", ".", "StampaFiltriInReport", IIf(ckStampaFiltri.Checked, "-1", "0").ToString, " ", ".N.", ".N.", ".N.")
      oMenu.SaveSettingBusDitt(DittaCorrente, "BSCGPART", "RECENT", ".", "VisFullReg", IIf(ckVisFullReg.Checked, "-1", "0").ToString, " ", ".N.", ".N.", ".N.")
      ' The list is rebuilt with only the current company, so the loop below makes one pass here.
      ' The loop code still handles several entries.
      strDitte.Clear()
      strDitte.Add(DittaCorrente)
      ' Branch code from cbEscomp: "C" gives -1, "P" gives -2, and any other value takes the
      ' number typed in edEsaltro. "T" is then overridden to -9999.
      nFiliale = SytaVan.CLN__STD.NTSCInt(IIf(cbEscomp.SelectedValue = "C", -1, IIf(cbEscomp.SelectedValue = "P", -2, SytaVan.CLN__STD.NTSCInt(edEsaltro.Text))))
      If cbEscomp.SelectedValue = "T" Then
        nFiliale = -9999
      End If

      ' The dates, branch, start-of-year date, extra filter and type returned here feed the checks
      ' that follow. A failure ends the run, and Finally restores the cursor and printer flags.
      If Not TestPreElabora("", strDatRegInizio, strDatRegfin, nFiliale, strDatIniEser, strFiltroExtra, nTipo) Then
        Exit Try
      End If

      ' The log is opened before any processing. It is closed with "STOP" after CheckDati, and its
      ' message count decides whether the log file is offered to the user.
      If Not oClePart.LogWrite("START", False) Then
        Exit Try
      End If
      VisualizzaNoteconto()

      ' nFor is 1, 2 or 3 for print types "P", "A" and "C", and stays 0 for any other value. It
      ' selects the report file and report set, and controls how DATINI and CALCOLASALDO are set
      ' below.
      If cbTipostampa.SelectedValue = "P" Then
        nFor = 1
      End If
      If cbTipostampa.SelectedValue = "A" Then
        nFor = 2
      End If
      If cbTipostampa.SelectedValue = "C" Then
        nFor = 3
      End If

      reportname = "BSCGPAR" + SytaVan.CLN__STD.NTSCStr(nFor) + ".RPT"

      ' With no currency the report set is Reports1 to Reports3, and with a currency it shifts by
      ' three. For example, type "A" with currency 5 gives nFor 2, BSCGPAR2.RPT and Reports5.
      If CInt(edValuta.Text) = 0 Then
        strReports = "Reports" + SytaVan.CLN__STD.NTSCStr(nFor)
      Else
        strReports = "Reports" + SytaVan.CLN__STD.NTSCStr(nFor + 3)
      End If
      ' Accounts with a previous balance override both names with BSCGPAR7.RPT and Reports7 or
      ' Reports8, but nFor keeps its value for the formula logic.
      If ckContiConSaldoPrec.Checked Then
        If CInt(edValuta.Text) = 0 Then
          strReports = "Reports7"
        Else
          strReports = "Reports8"
        End If
        reportname = "BSCGPAR7.RPT"
      End If
      Cursor = Cursors.WaitCursor
      ' Only the first report job allows printer selection. After each job runs, and from the
      ' second entry on, the flags switch to reusing the last printer.
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False


      For i = 0 To strDitte.Count - 1

        If Not CanExecuteDitt(strDitte(i).ToString, False) Then
          Continue For
        End If

        bModuloCRM = False
        bIsCRMUser = False
        bAmm = True

        If i > 0 Then
          ' From the second entry on, the loop waits five seconds before starting the next entry.
          System.Threading.Thread.Sleep(5000)
          oMenu.ReportSetprinter = False
          oMenu.ReportUseLastPrinter = True

        End If
        ' Dates and branch are re-read from the form for every entry because the block below can
        ' overwrite strDatRegInizio with the start-of-year date.
        strDatRegInizio = edDatregini.Text.Trim
        strDatRegfin = edDatregfin.Text.Trim
        nFiliale = SytaVan.CLN__STD.NTSCInt(IIf(cbEscomp.SelectedValue = "C", -1, IIf(cbEscomp.SelectedValue = "P", -2, SytaVan.CLN__STD.NTSCInt(edEsaltro.Text))))
        If cbEscomp.SelectedValue = "T" Then
          nFiliale = -9999
          ' With "T" the date range is mandatory. A missing date aborts the whole run, not just
          ' this entry.
          If strDatRegInizio.Trim = "" Or strDatRegfin.Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 130391943120356483, "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'"))
            Exit Try
          End If
        End If
        ' An entry that fails this check is skipped without stopping the remaining entries.
        If Not oClePart.TestPreElabora(strDitte(i).ToString, False, 3, nFiliale, strDatRegInizio, strDatRegfin, strDatIniEser, strFiltroExtra, nTipo, strFiltroDitteGruppo) Then
          Continue For
        End If
        ' For print type "C" with elaboration "D", the range starts at the start-of-year date
        ' returned above. If that date falls after the end date, this entry has nothing to print
        ' and is skipped.
        If cbTipostampa.SelectedValue = "C" And cbTipoelab.SelectedValue = "D" Then
          strDatRegInizio = strDatIniEser
          If CDate(strDatRegInizio) > CDate(strDatRegfin) Then
            Continue For
          End If
        End If
        Cursor = Cursors.WaitCursor

        ' CheckDati prepares the data for the report. The multi-entry flag is True only when
        ' strDitte holds more than one entry. The account range 0 to 999999999 and the flag that
        ' is True unless elaboration is "P" are passed as fixed arguments.
        If Not oClePart.CheckDati(strDitte(i).ToString, IIf(strDitte.Count > 1, True, False), cbTipostampa.SelectedValue, SytaVan.CLN__STD.NTSCInt(edContoda.Text), SytaVan.CLN__STD.NTSCInt(edContoa.Text), ckSoloMovValuta.Checked, strDatRegInizio, strDatRegfin, SytaVan.CLN__STD.NTSCInt(edValuta.Text), ckAncheValGem.Checked, cbTipoconto.SelectedValue, cbTipreg.SelectedValue, SytaVan.CLN__STD.NTSCInt(edAgente.Text), edDescr.Text, nFiliale, nTipo, strFiltroExtra, ckConsesprec.Checked, ckConsesprecNoDop.Checked, ckEscludiMovimentiNoLG.Checked, strFiltroDitteGruppo, 0, 999999999, IIf(cbTipoelab.SelectedValue <> "P", True, False), 3, 0, ckSaldo.Checked, cbOrdinamento.Text, ckUlterioreDescrizione.Checked, ckDescrizioneContropartite.Checked, ckStampaDate.Checked, ckOmettiSaldiaZero.Checked, ckContiConSaldoPrec.Checked) Then
          Cursor = Cursors.Default
          ' With several entries a failed check skips only this entry. With a single entry the
          ' whole run ends.
          If strDitte.Count > 1 Then
            Continue For
          Else
            Exit Try
          End If
        End If
        Cursor = Cursors.Default
        oClePart.LogWrite("STOP", False)
        ' If the log recorded any messages, the user can open BSCGPART.log from the application
        ' directory in Notepad.
        If oClePart.nCountLog > 0 Then
          If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130112802921689989, "Esistono dei messaggi nel file di log della Visualizzazione/stampa Partitari." & vbCrLf & "Visualizzare il file?")) = DialogResult.Yes Then
            NTSProcessStart("notepad", oApp.Dir & "\BSCGPART.log")
          End If
        End If
        ' The selection formula starts from the start-of-year date kept by oClePart when
        ' ckContiConSaldoPrec is checked. Otherwise it starts from the range start used for this
        ' entry.
        strFormula = ComponiFormula(nFor, IIf(ckContiConSaldoPrec.Checked, oClePart.strDtIniEser, strDatRegInizio).ToString, strDatRegfin, nFiliale, nTipo, strFiltroExtra)

        ' ReportPEInit returns a two-dimensional array of report jobs, or Nothing, which aborts
        ' the run.
        ReportView = oMenu.ReportPEInit(strDitte(i).ToString, Me, "BSCGPART", strReports, " ", 0, nDestin, reportname, False, "VISUALIZZA/STAMPA PARTITARI", False)

        If ReportView Is Nothing Then
          Cursor = Cursors.Default
          Exit Try
        End If


        ' Columns from 1 onward each describe one job. Row 0 holds the job handle passed to every
        ' PESetFormula call. Row 2 holds the value given to CrpeResolveFormula for the selection
        ' formula.
        For x As Integer = 1 To UBound(ReportView, 2)

          ' nFor can only be 0 to 3 here, so CALCOLASALDO is set only for print type "C", from the
          ' ckSaldo checkbox.
          Select Case nFor
            Case 3, 6, 9, 12
              nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CALCOLASALDO", IIf(ckSaldo.Checked, "'S'", "'N'").ToString)
          End Select
          ' Only print type "C" passes the real start date to DATINI. Every other type gets a
          ' fixed 01/01/1900 converted by IntSetDate.
          If nFor <> 3 And nFor <> 9 Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATINI", "'" + CLN__STD.IntSetDate("01/01/1900") + "'")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATINI", "'" + strDatRegInizio + "'")
          End If
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATFIN", "'" + strDatRegfin + "'")
          ' With filters printed, OMETTISEZIONEFILTRI is "N" and every form option is sent as
          ' readable text. Without them only "S" is sent and the filter formulas below are not
          ' set.
          If ckStampaFiltri.Checked Then

            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OMETTISEZIONEFILTRI", CLN__STD.ConvStrRpt(("N")))
            Dim cDescCombo As String = ""
            Dim strCb As String = cbEscomp.SelectedValue
            Dim nDescCombo As Integer
            ' For "C" and "P" the report shows the combo item text. Any other choice, including
            ' "T", shows the raw edEsaltro text.
            Select Case strCb
              Case "C", "P"
                nDescCombo = 1
              Case Else
                nDescCombo = 0
            End Select
            If nDescCombo <> 0 Then
              cDescCombo = cbEscomp.SelectedItem.ToString
            Else
              cDescCombo = edEsaltro.Text
            End If
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBESCOMP", CLN__STD.ConvStrRpt(cDescCombo))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBTIPOCONTO", CLN__STD.ConvStrRpt(cbTipoconto.SelectedItem.ToString))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDCONTODA", CLN__STD.ConvStrRpt(edContoda.Text))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDCONTOA", CLN__STD.ConvStrRpt(edContoa.Text))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBTIPREG", CLN__STD.ConvStrRpt(cbTipreg.SelectedItem.ToString))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDDESCR", CLN__STD.ConvStrRpt(edDescr.Text))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBTIPOSTAMPA", CLN__STD.ConvStrRpt(cbTipostampa.SelectedItem.ToString))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBORDINAMENTO", CLN__STD.ConvStrRpt(cbOrdinamento.SelectedItem.ToString))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CBTIPOELAB", CLN__STD.ConvStrRpt(cbTipoelab.SelectedItem.ToString))

            Dim cVal As String = ""
            cVal = edValuta.Text + IIf(Not lbValuta.Text.Trim = "", " - " & lbValuta.Text.Trim, "").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDVALUTA", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = edAgente.Text + IIf(Not lbAgente.Text.Trim = "", " - " & lbAgente.Text.Trim, "").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDAGENTE", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDPUNTO", CLN__STD.ConvStrRpt(cVal))
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDANAGENDA", CLN__STD.ConvStrRpt("0"))
            ' PadLeft on an empty string yields "999999999", the upper bound shown for the agenda
            ' range.
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "EDANAGENA", CLN__STD.ConvStrRpt("".PadLeft(9, "9"c)))
            cVal = ""
            cVal = IIf(ckConsesprec.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKCONSESPREC", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckConsesprecNoDop.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKCONSESPRECNODOP", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckSaldo.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKSALDO", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = "Per Ditta/conto"
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OPELABORAZIONE", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckEscludiMovimentiNoLG.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKESCLUDIMOVIMENTINOLG", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckAncheValGem.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKANCHEVALGEM", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckSoloMovValuta.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKSOLOMOVVALUTA", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckOmettiSaldiaZero.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKOMETTISALDIAZERO", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckContiConSaldoPrec.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKCONTISALDOPREC", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckUlterioreDescrizione.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKULTERIOREDESCRIZIONE", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckDescrizioneContropartite.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKDESCRIZIONECONTROPARTITE", CLN__STD.ConvStrRpt(cVal))
            cVal = ""
            cVal = IIf(ckStampaDate.Checked, "Sì", "No").ToString
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CKSTAMPADATE", CLN__STD.ConvStrRpt(cVal))


          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OMETTISEZIONEFILTRI", CLN__STD.ConvStrRpt(("S")))
          End If
          Dim cValore As String = ""
          cValore = IIf(ckStampadataelab.Checked, "S", "N").ToString
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "STAMPADATA", CLN__STD.ConvStrRpt(cValore))
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATADISTAMPA", CLN__STD.ConvStrRpt(edDataelab.Text))
          ' Currency description and RICSALDO99 are sent only when a currency code above zero is
          ' entered.
          If CLN__STD.NTSCInt(edValuta.Text) > 0 Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DESVALU", "'" + CLN__STD.ConvStrRpt(lbValuta.Text) + "'")
            If oClePart.bRicSaldo99 Then
              nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "RICSALDO99", "1")
            Else
              nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "RICSALDO99", "0")
            End If
          End If

          ' Agent code and description are sent only when an agent code above zero is entered.
          If CLN__STD.NTSCInt(edAgente.Text) > 0 Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "CODCAGE", "'" + edAgente.Text + "'")
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DESCAGE", "'" + CLN__STD.ConvStrRpt(lbAgente.Text) + "'")
          End If
          ' DATA carries the print-date caption only when the print-date checkbox is on, and an
          ' empty string otherwise.
          If Not ckStampadataelab.Checked Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATA", "''")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DATA", "'Data stampa: " + edDataelab.Text + "'")
          End If
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "ULTERIOREDESCRIZIONE", "'" + IIf(ckUlterioreDescrizione.Checked, "S", "N").ToString + "'")
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "DESCRIZIONECONTROPARTITA", "'" + IIf(ckDescrizioneContropartite.Checked, "S", "N").ToString + "'")
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "STAMPADATE", "'" + IIf(ckStampaDate.Checked, "S", "N").ToString + "'")
          If ckOmettiSaldiaZero.Checked Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OMETTISALDIAZERO", "1")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OMETTISALDIAZERO", "0")
          End If
          If cbTipoelab.SelectedValue = "P" Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "PROVA", "'S'")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "PROVA", "'N'")
          End If
          ' ORDINAMENTO is 'D' only when the ordering combo is enabled and set to "A". In every
          ' other case it is 'C'.
          If cbOrdinamento.Enabled And cbOrdinamento.SelectedValue = "A" Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "ORDINAMENTO", "'D'")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "ORDINAMENTO", "'C'")
          End If
          If CLN__STD.NTSCInt(edValuta.Text) = 0 Then
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "INVALUTA", "'N'")
          Else
            nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "INVALUTA", "'S'")
          End If
          nRet = oMenu.PESetFormula(NTSCInt(ReportView.GetValue(0, x)), "OPERAT", SytaVan.CLN__STD.ConvStrRpt(oApp.User.Nome))

          'FORMULE OBBLIGATORIE
          nRet = oMenu.PESetSelectionFormula(NTSCInt(ReportView.GetValue(0, x)), CrpeResolveFormula(Me, CStr(ReportView.GetValue(2, x)), strFormula))

          ' ReportPEVai runs this job to the destination given at init, then the printer flags
          ' switch to reusing the last printer.
          nRet = oMenu.ReportPEVai(NTSCInt(ReportView.GetValue(0, x)))

          oMenu.ReportSetprinter = False
          oMenu.ReportUseLastPrinter = True
        Next
        ' Consolidation follows only print type "C". It is skipped when elaboration is "P", the
        ' same value that sends PROVA as 'S'. It uses the dates and branch computed for this
        ' entry.
        If cbTipostampa.SelectedValue = "C" And cbTipoelab.SelectedValue.ToString <> "P" Then
          oClePart.ConsolidaStampa(strDitte(i).ToString, SytaVan.CLN__STD.NTSCInt(edContoda.Text), SytaVan.CLN__STD.NTSCInt(edContoa.Text), strDatRegInizio, strDatRegfin, SytaVan.CLN__STD.NTSCInt(edValuta.Text), ckSoloMovValuta.Checked, ckAncheValGem.Checked, nFiliale, nTipo, strFiltroExtra, ckConsesprec.Checked, ckConsesprecNoDop.Checked, SytaVan.CLN__STD.NTSCInt(edAgente.Text), cbTipreg.SelectedValue)
        End If

      Next
      Cursor = Cursors.Default
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False
      ' The completion message appears only when more than one entry was processed.
      If strDitte.Count > 1 Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 127939835583750000, "Elaborazione completata"))
      End If
    Catch ex As Exception
      Cursor = Cursors.Default

      ' GestError handles any exception, and the cursor is reset before it runs.
      Dim nResErr As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally
      ' Finally runs after every Exit Try and after any error, so the cursor and printer flags
      ' never stay in their report-time state.
      Cursor = Cursors.Default
      oMenu.ReportSetprinter = True
      oMenu.ReportUseLastPrinter = False
    End Try
  End Sub


End Class
