' Handles the toolbar and field events of a filter form that lists ledger accounts with their
' debit and credit movements, and reloads the company data. The grid button checks the filter
' choices and then calls oClePart in order: LogWrite START, TestPreElabora, CheckDati,
' GetContiElab, an optional pass that drops zero-balance accounts, and LogWrite STOP. It then
' passes oClePart and the resulting account table to a modal FRMCGGRPA grid. The temporary tables
' that oClePart tracks with lIITTstpart and lIITTprinotx are reset in the Finally block, after the
' grid has closed. The field handlers run zooms, validate codes and keep labels and dependent
' checkboxes consistent.
#Region "Imports"
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLE__CZOO
Imports SytaVan.CLE__PATB
#End Region ' Imports

Partial Public Class FRMCGPART_F
    Inherits FRM__CHIL

#Region "Events"

#Region "ToolBar"

    ''' <summary>
    ''' Builds the account grid. Each failed check or failed oClePart call ends the click early, and
    ''' the Finally block still cleans up afterwards, because in VB an Exit Sub inside a Try runs
    ''' its Finally.
    ''' </summary>
    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
        ' strDatini, strDatfin, strDataOk, strEsOrigin and lEsaltro start empty or zero and are
        ' handed to TestPreElabora before the dates are read with CDate.
        Dim strDatini As String = ""
        Dim strDatfin As String = ""
        Dim strDataOk As String = ""
        Dim lEscomp As Integer = 0
        Dim strEsOrigin As String = ""
        Dim lEsaltro As Integer = 0
        Dim tbDitte As New DataTable
        Dim oGRPART As FRMCGGRPA = Nothing
        Dim ds As New DataSet
        ' dSaldo and dAppo are passed to GetSaldoPrec for each account, and dSaldo then
        ' accumulates that account's movements in the zero-balance pass.
        Dim dSaldo As Decimal = 0
        Dim dAppo As Decimal = 0
        Dim dr As DataRow
        Dim ri As DataRow

        Try
            ValidaLastControl()

            '---------------------------------------------------------------
            ' Se codice escomp = C allora deve sempre riconciliare i saldi
            '---------------------------------------------------------------
            Me.ckConsesprec.Checked = False
            ' Both consolidation boxes are cleared on every click, so a previous run's value never
            ' carries over. Only the combination print type "C" with fiscal-year choice "C" sets
            ' ckConsesprec again.
            Me.ckConsesprecNoDop.Checked = False
            If Me.cbTipostampa.SelectedValue = "C" And Me.cbEscomp.SelectedValue = "C" Then Me.ckConsesprec.Checked = True

            ' Alphabetical ordering ("A") is refused for the grid before any log or data work
            ' starts.
            If Me.cbOrdinamento.SelectedValue = "A" Then
                '-----------------------------------------------
                ' Non e' possibile scegliere ordinamento Alfa
                '-----------------------------------------------
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128226750561642281, _
                                           "Non e' possibile visualizzare i dati in griglia in ordine alfabetico"))
                Exit Sub
            End If

            ' A definitive run ("D") is refused on the grid, again before anything is logged or
            ' loaded.
            If Me.cbTipoelab.SelectedValue = "D" Then
                '--------------------------------------------------------------
                ' Non e' possibile scegliere definitiva + visualizzazione su grid
                '--------------------------------------------------------------
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128226751335485685, _
                                           "Non è possibile selezionare un tipo di stampa 'Definitiva' su griglia"))
                Exit Sub
            End If

            ' CODICE ESERCIZIO DA CONSIDERARE PER LA STAMPA
            lEscomp = CLN__STD.NTSCInt(IIf(Me.cbEscomp.SelectedValue = "C", -1, _
                       IIf(Me.cbEscomp.SelectedValue = "P", -2, CLN__STD.NTSCInt(Me.edEsaltro.Text))))
            ' The fiscal-year code comes from cbEscomp: "C" gives -1, "P" gives -2, and any other
            ' value takes the number in edEsaltro, so "X" with edEsaltro "5" gives 5. IIf
            ' evaluates all its arguments, so edEsaltro is converted even when unused. "T" then
            ' overrides the code with -9999.
            If Me.cbEscomp.SelectedValue = "T" Then
                lEscomp = -9999
                ' With every fiscal year selected there is no single year to bound the data, so
                ' both registration dates must be filled in.
                If Me.edDatregini.Text.Trim = "" Or Me.edDatregfin.Text.Trim = "" Then
                    '--------------------------------------------------------------
                    ' Non puo' essere aperta in griglia perche manca il filtro 
                    '  delle date di inizio/fine.
                    '--------------------------------------------------------------
                    oApp.MsgBoxErr(oApp.Tr(Me, 
                                    130392019398242179, 
                                    "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'"))
                    Exit Sub
                End If
            End If

            ' These three flags are fixed here and then read by GetContiElab further down.
            bModuloCRM = False
            bIsCRMUser = False
            bAmm = True

            ' If the START log entry cannot be written, nothing is processed. The matching STOP
            ' entry is written only on the success path.
            If oClePart.LogWrite("START", False) = False Then
                Exit Sub
            End If

            '------------------------------------------------
            ' Puo' essere richiamata anche per la lista note
            '------------------------------------------------
            VisualizzaNoteconto()

            ' TestPreElabora receives the current company and the fiscal-year code. A False result
            ' ends the click without any message from this method.
            If TestPreElabora(DittaCorrente, strDatini, strDatfin, lEscomp, strDataOk, strEsOrigin, lEsaltro) = False Then
                Exit Sub
            End If

            '--------------------------------------------------
            ' caso non consueto : stampa cronologica 
            '   per data registrazione in prima nota
            '-------------------------------------------------------------------
            If Me.cbTipostampa.SelectedValue = "C" And Me.cbTipoelab.SelectedValue = "D" Then
                ' assegna le date data reg. in p.n.
                strDatini = strDataOk
                ' In this branch the start date is replaced by strDataOk, and a reversed range
                ' ends the click silently.
                If CDate(strDatini) > CDate(strDatfin) Then
                    Exit Sub
                End If
            Else
                ' Outside that branch, a reversed date range is reported to the user only for
                ' print type "C". Other print types continue.
                If CDate(strDatini) > CDate(strDatfin) And Me.cbTipostampa.SelectedValue = "C" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, _
                                            128230146115896403, _
                                           "La data iniziale non può essere superiore a quella finale."))
                    Exit Sub
                End If
            End If


            '--------------------------------------------------------------------------
            ' Save dello stato dei filtri ( per ditta)
            '--------------------------------------------------------------------------
            oMenu.SaveSettingBusDitt(Me.DittaCorrente, "BSCGPART", "RECENT", ".", _
                                  "VisFullReg", IIf(Me.ckVisFullReg.Checked, "-1", "0").ToString, _
                              " ", ".N.", ".N.", ".N.")

            ' From here on, every early exit and the Catch block restore the default cursor before
            ' leaving.
            Me.Cursor = Cursors.WaitCursor
            ' CheckDati takes all filter values at once. The multi-company flag is True only when
            ' strDitte holds more than one entry, and the flag passed after 999999999 is True for
            ' every elaboration type except "P".
            If oClePart.CheckDati(Me.DittaCorrente, _
                                  IIf(strDitte.Count > 1, True, False), _
                                  cbTipostampa.SelectedValue, _
                                  CLN__STD.NTSCInt(edContoda.Text), _
                                  CLN__STD.NTSCInt(edContoa.Text), _
                                     ckSoloMovValuta.Checked, _
                                           strDatini, _
                                           strDatfin, _
                                           CLN__STD.NTSCInt(edValuta.Text), _
                                           ckAncheValGem.Checked, _
                                           Me.cbTipoconto.SelectedValue, _
                                           Me.cbTipreg.SelectedValue, _
                                           CLN__STD.NTSCInt(Me.edAgente.Text), _
                                           Me.edDescr.Text, _
                                           lEscomp, _
                                           lEsaltro, _
                                           strEsOrigin, _
                                           Me.ckConsesprec.Checked, _
                                           Me.ckConsesprecNoDop.Checked, _
                                           Me.ckEscludiMovimentiNoLG.Checked, _
                                           Me.strFiltrodittegruppo, _
                                           0, _
                                           999999999, _
                                           IIf(Me.cbTipoelab.SelectedValue <> "P", True, False), 3, 0, Me.ckSaldo.Checked, Me.cbOrdinamento.Text, _
                                           ckUlterioreDescrizione.Checked, ckDescrizioneContropartite.Checked, ckStampaDate.Checked, Me.ckOmettiSaldiaZero.Checked, _
                                           Me.ckContiConSaldoPrec.Checked) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' GetContiElab fills tbDitte with the rows to show. The later code reads their
            ' pn_conto column as the account code.
            If oClePart.GetContiElab(cbTipostampa.SelectedValue, Me.bModuloCRM, Me.bIsCRMUser, Me.strAccvis, Me.bAmm, Me.lCodorgaOperat, Me.strRegvis, tbDitte) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            '-----------------------------------------
            ' Se prevista, deve omettere i saldi a 0
            '-----------------------------------------
            If Me.ckOmettiSaldiaZero.Checked Then
                ' Recomputes each account's balance: the prior balance from GetSaldoPrec plus
                ' pn_dare minus pn_avere over the PRINOT rows that GetRegRkAll loaded into ds. For
                ' example, a prior balance of 100 with movements of 50 debit and 150 credit gives
                ' 0, so that row is removed.
                For Each dr In tbDitte.Rows
                    ' Carica la struttura per ricalcolare il saldo
                    ds.Clear()
                    If oClePart.GetRegRkAll("C", NTSCInt(dr("pn_conto")), oClePart.strWhere, oClePart.lIITTprinotx, Me.DittaCorrente, ds) = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Legge il saldo precedente e vi somma i movimenti
                    If oClePart.GetSaldoPrec(Me.DittaCorrente, NTSCInt(dr("pn_conto")), dSaldo, dAppo) = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    For Each ri In ds.Tables("PRINOT").Rows
                        dSaldo += (NTSCDec(ri("pn_dare")) - NTSCDec(ri("pn_avere")))
                    Next
                    If dSaldo = 0 Then
                        ' Delete only marks an existing row. The AcceptChanges call after the loop
                        ' removes the marked rows, so the count check that follows sees only the
                        ' accounts that remain.
                        dr.Delete()
                    End If
                Next
                tbDitte.AcceptChanges()
            End If

            ' An empty result, whether from GetContiElab or from the zero-balance pass, is
            ' reported as an information message and no grid opens.
            If tbDitte.Rows.Count = 0 Then
                Me.Cursor = Cursors.Default
                oApp.MsgBoxInfo(oApp.Tr(Me, _
                                        128233623120707653, _
                                        "Nessun conto da elaborare/stampare"))
                Exit Sub
            End If

            Me.Cursor = Cursors.Default
            oClePart.LogWrite("STOP", False)
            ' apre il file di log se presenti warning
            If oClePart.nCountLog > 0 Then
                If (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, _
                                                        130112802943477935, _
                                                        "Esistono dei messaggi nel file di log della Visualizzazione/stampa Partitari." + Chr(13) + Chr(10) + _
                                                        "Visualizzare il file?")) = DialogResult.Yes) Then
                    NTSProcessStart("notepad", _
                                    oApp.Dir + "\BSCGPART.log")
                End If
            End If

            ' visualizza solo griglia ( anche caso totale partite)
            oGRPART = CType(NTSNewFormModal("FRMCGGRPA"), FRMCGGRPA)
            ' The grid form is initialised with the menu and company first. Its back reference,
            ' date label and bContiConSaldoPrec are set before InitEntity hands it oClePart, the
            ' account rows and the date and year codes.
            oGRPART.Init(oMenu, Nothing, DittaCorrente, Nothing)

            oGRPART.oFrmPart = Me
            oGRPART.lbDate.Text = oApp.Tr(Me, 130537727982951659, "Es. |" + Me.cbEscomp.Text + _
                                "|,  dal |" + strDatini + _
                                "| al |" + strDatfin + "|")

            oGRPART.bContiConSaldoPrec = Me.ckContiConSaldoPrec.Checked

            oGRPART.InitEntity(oClePart, tbDitte, Me.ckSaldo.Checked, Me.cbTipostampa.SelectedValue, CLN__STD.NTSCInt(edValuta.Text), strDatfin, lEscomp, lEsaltro)

            ' The grid is flagged as modal only when oClePart carries a calling-program name.
            oGRPART.bModale = CBool(IIf(Me.oClePart.strNomProg = "", False, True))
            oGRPART.bVisRegFull = Me.ckVisFullReg.Checked
            ' ShowDialog blocks until the grid is closed, so the cleanup in Finally runs only
            ' after the user is done with the data.
            oGRPART.ShowDialog()

            ' When the form was opened by another program and bPartRichiediFiltri is False, the
            ' filter form closes together with the grid.
            If bPartRichiediFiltri = False And Me.oClePart.strNomProg <> "" Then
                ' Chiude la finestra dei filtri
                Close()
            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every path out of the Try. It disposes the grid, empties the account rows
            ' and resets both temporary tables by the instance ids kept in oClePart.
            If Not oGRPART Is Nothing Then oGRPART.Dispose()
            oGRPART = Nothing
            tbDitte.Clear()
            ' resetta le tabelle temporanee usate per i saldi
            oMenu.ResetTblInstId("TTSTPART", False, oClePart.lIITTstpart)
            oMenu.ResetTblInstId("TTPRINOTX", False, oClePart.lIITTprinotx)
        End Try
    End Sub

    ''' <summary>
    ''' For the two account fields, opens a quick zoom on ZOOMANAGRA that starts from the typed
    ''' text. Every other field falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim c As Control
        Dim oZParams As CLE__PATB
        Try
            c = NTSFindControlForZoom()
            If c Is Nothing Then Exit Sub

            oZParams = New CLE__PATB
            If Me.edContoda.Focused Or Me.edContoa.Focused Then
                ' zoom semplificato
                SetFastZoom(c.Text, oZParams)
                oZParams.bVisGriglia = True
                '--------------------------------------------------------------------
                ' con tipo TUTTI passa tipo S
                '--------------------------------------------------------------------
                oZParams.strTipo = IIf(Me.cbTipoconto.SelectedValue = "T", "S", _
                                       Me.cbTipoconto.SelectedValue).ToString
                oZParams.bTipoProposto = IIf(Me.cbTipoconto.SelectedValue = "T", True, False)

                NTSZOOM.strIn = c.Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oZParams)
                ' The field is rewritten only when the zoom returned a code different from the one
                ' it was given.
                If NTSZOOM.strIn <> c.Text Then
                    c.Text = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Re-runs the company selection and reload in LeggiDatiDitta. Any error goes through
    ''' GestError, like every other handler here.
    ''' </summary>
    Public Overridable Sub tlbCambiaDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            LeggiDatiDitta()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the FRMCGDSDI child form for the current company.
    ''' </summary>
    Public Overridable Sub tlbDatiDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            '----------------------------------------
            ' Chiama BNCGDSDI per leggere la ditta
            '----------------------------------------
            oMenu.RunChild("SytaVan", "FRMCGDSDI", "", DittaCorrente, "", "BNCGDSDI", Nothing, "", True, True)
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is raised by sending an F1 keystroke, so the form's own F1 handling decides what
        ' appears.
        System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Printer setup is delegated to the menu object, which receives this form.
    ''' </summary>
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub
#End Region ' ToolBar

#Region "Campi da video"

    ''' <summary>
    ''' Zoom for both account fields. The account type decides which ZOOMANAGRA variant opens: on an
    ''' OPEN event it comes from the account record's an_tipo, otherwise from cbTipoconto. ctlVal is
    ''' a new Control used only to carry the code into OpenChildGest.
    ''' </summary>
    Public Overridable Sub edConto_NTSZoomGest(ByVal sender As System.Object, ByRef e As NTSEventArgs) Handles edContoa.NTSZoomGest, edContoda.NTSZoomGest
        Dim zParams As New CLE__CZOO()
        Dim bOpen As Boolean = True
        Dim ctlVal As New Control
        Dim strTipo As String
        Dim tb As DataTable
        Try
            ValidaLastControl()

            ' Marking the event as handled here applies to every path, including the Catch.
            e.ZoomHandled = True

            strTipo = Me.cbTipoconto.SelectedValue

            If e.TipoEvento = "OPEN" Then
                tb = New DataTable
                If Me.oClePart.ValCodiceConto(DirectCast(sender, NTSTextBoxNum).Text, tb) Then
                    If tb.Rows.Count > 0 Then
                        strTipo = tb.Rows(0)("an_tipo").ToString
                    End If
                End If
                ' On OPEN the zoom is not shown as a search list. The type is the one read from
                ' the record, when a record was found.
                bOpen = False
            End If

            ctlVal.Text = DirectCast(sender, NTSTextBoxNum).Text
            ' Any type other than C, F or S falls back to "C" with code "0" and no list. For
            ' example, cbTipoconto "T" outside an OPEN event opens ZOOMANAGRAC on 0.
            If strTipo <> "C" And strTipo <> "F" And strTipo <> "S" Then
                strTipo = "C"
                ctlVal.Text = "0"
                bOpen = False
            End If
            Select Case strTipo
                Case "C"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAC", Me.DittaCorrente, bOpen, Nothing)
                Case "F"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAF", Me.DittaCorrente, bOpen, Nothing)
                Case "S"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAS", Me.DittaCorrente, bOpen, Nothing)
            End Select

            ' Focus goes back to the field that raised the zoom.
            DirectCast(sender, NTSTextBoxNum).Focus()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' All three combo boxes share DisabilitaControlli, so a change to any of them reapplies the
    ''' same enable rules.
    ''' </summary>
    Public Overridable Sub cbEscomp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEscomp.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbTipostampa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipostampa.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbTipoelab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipoelab.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A code that oClePart rejects is restored to the field's previous value. An accepted code
    ''' shows the description that oClePart returned in lbAgente.
    ''' </summary>
    Public Overridable Sub edAgente_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edAgente.Validated
        Dim strAgente As String = ""

        Try
            If Not Me.oClePart.edAgente_Validated(CLN__STD.NTSCInt(edAgente.Text), strAgente) Then
                Me.edAgente.Text = CLN__STD.NTSCStr(Me.edAgente.OldEditValue)
            Else
                Me.lbAgente.Text = strAgente
            End If
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' strAgente receives the currency description here, and a rejected code is restored to the
    ''' previous value.
    ''' </summary>
    Public Overridable Sub edValuta_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edValuta.Validated
        Dim strAgente As String = ""

        Try
            If Not Me.oClePart.edValuta_Validated(CLN__STD.NTSCInt(edValuta.Text), strAgente) Then
                Me.edValuta.Text = CLN__STD.NTSCStr(Me.edValuta.OldEditValue)
            Else
                Me.lbValuta.Text = strAgente
            End If
            ' The two currency checkboxes exclude each other. With currency 0, ckSoloMovValuta is
            ' disabled and unchecked; with any other currency, ckAncheValGem is disabled and
            ' unchecked. The other box is passed to GctlSetVisEnab with False in each case.
            If CLN__STD.NTSCInt(edValuta.Text) = 0 Then
                Me.GctlSetVisEnab(Me.ckAncheValGem, False)
                Me.ckSoloMovValuta.Enabled = False
                Me.ckSoloMovValuta.Checked = False
            Else
                Me.ckAncheValGem.Enabled = False
                Me.ckAncheValGem.Checked = False
                Me.GctlSetVisEnab(Me.ckSoloMovValuta, False)
            End If
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A fiscal year that oClePart rejects is put back to the field's previous value.
    ''' </summary>
    Public Overridable Sub edEsaltro_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEsaltro.Validated
        Try
            If Not Me.oClePart.edEsaltro_Validated(CLN__STD.NTSCInt(edEsaltro.Text)) Then
                Me.edEsaltro.Text = CLN__STD.NTSCStr(Me.edEsaltro.OldEditValue)
            End If
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A non-zero start account is copied into the end account, so the range defaults to that
    ''' single account. Zero leaves the end account as it was.
    ''' </summary>
    Public Overridable Sub edContoda_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edContoda.Validated
        Try
            ' fa in modo che il secondo conto sia uguale al primo ( se inserito).
            If Not CLN__STD.NTSCInt(Me.edContoda.Text) = 0 Then
                Me.edContoa.Text = Me.edContoda.Text
            End If
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region ' Campi da video

#End Region ' Events

#Region "Functions"

    ''' <summary>
    ''' Selects the company through CambioDitta, loads its data through oClePart and reapplies the
    ''' field defaults. An empty company or a failed load closes the form.
    ''' </summary>
    Public Overridable Sub LeggiDatiDitta()
        Dim bFromFiltro As Boolean = False
        Dim bRicalcolaCodiceInteressato As Boolean = False
        Dim dtScad As Date = Nothing

        Try

            ' The two CambioDitta calls differ only in the program name: empty when there are no
            ' call parameters, otherwise the caller's strNomProg.
            If oCallParams Is Nothing Then
                'BP
                DittaCorrente = oMenu.CambioDitta(Me.oCallParams, Me.DittaCorrente, "BNCGPART", "", Me.Moduli, Me.ModuliExt, Me.ModuliSup, _
                                                  Me.ModuliSupExt, Me.ModuliPtn, Me.ModuliPtnExt, bFromFiltro, bRicalcolaCodiceInteressato)
            Else
                'EP
                DittaCorrente = oMenu.CambioDitta(Me.oCallParams, Me.DittaCorrente, "BNCGPART", Me.oCallParams.strNomProg, Me.Moduli, Me.ModuliExt, Me.ModuliSup, _
                                                  Me.ModuliSupExt, Me.ModuliPtn, Me.ModuliPtnExt, bFromFiltro, bRicalcolaCodiceInteressato)
            End If

            ' An empty company code ends the form, since nothing after this line can run without a
            ' company.
            If DittaCorrente = "" Then
                Me.Close()
                Exit Sub
            End If
            '------------------------------------------------------
            ' Legge i dati della DITTA
            '------------------------------------------------------
            Dim tbDitta As New DataTable
            ' A failed read of the company data also closes the form, before the caption or the
            ' defaults change.
            If Not oClePart.LeggiDatiDitta(Me.DittaCorrente, tbDitta) Then
                Me.Close()
                Exit Sub
            End If
            ' The caption is rebuilt for the newly chosen company, and then the field defaults are
            ' reapplied with False.
            Me.Text = oMenu.SetCaptionDitt(Me.DittaCorrente, Me.Text)
            '-------------------------------------
            ' ricarica i default sui campi
            '-------------------------------------
            Me.GctlApplicaDefaultValue(False)
        Catch exc As Exception
            Dim strError As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region ' Functions
End Class
