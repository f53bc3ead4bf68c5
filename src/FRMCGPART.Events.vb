' Event handlers for the ledger-account filter form: toolbar commands, account and company
' lookups, combo and option changes, and validation of the agent and currency fields. The main
' path is the grid-view button. It checks the filter choices, asks oClePart to verify the data and
' return the list of accounts in dsKey, optionally drops accounts whose balance nets to zero, and
' then opens FRMCGGRPA with a copy of that list. oClePart is shared by all of these calls: later
' calls read its strWhere, lIITTprinotx, lIITTstpart, strNomProg and nCountLog after CheckDati and
' GetContiElab have run. Most handlers pass any exception to GestError instead of letting it
' escape.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CZOO
Imports SytaVan.CLE__PATB
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__EVNT

Partial Public Class FRMCGPART
    Inherits FRM__CHIL

#Region " Codice del programmatore "

    ''' <summary>
    ''' Builds the on-screen ledger grid from the current filters. The order is fixed: validation,
    ''' log start, TestPreElabora, CheckDati, GetContiElab, optional zero-balance pruning, log stop,
    ''' then the grid form. Each early exit puts the cursor back itself, because the Finally block
    ''' does not.
    ''' </summary>
    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
        Dim strDatInizioElab As String = ""
        Dim strDatFineElab As String = ""
        Dim strDatRegElab As String = ""
        Dim nEscCoinvolti As Integer = 0
        Dim strArcAreap As String = ""
        Dim nCifreLivAna As Integer = 0
        Dim dsKey As System.Data.DataTable = New System.Data.DataTable
        Dim frmCGGRPA As FRMCGGRPA = Nothing
        Dim ds As System.Data.DataSet = New System.Data.DataSet
        Dim nSalCons As Decimal = 0
        Dim nSalTmp As Decimal = 0
        Dim strErr As String
        Try
            ' Called before any filter field is read below.
            ValidaLastControl()
            ' Both previous-year consolidation flags are reset on every run. The first is turned
            ' back on only when both print type and exercise are "C".
            ckConsesprec.Checked = False
            ckConsesprecNoDop.Checked = False

            If cbTipostampa.SelectedValue = "C" And cbEscomp.SelectedValue = "C" Then
                ckConsesprec.Checked = True
            End If

            'Controlli
            '*********************
            If cbOrdinamento.SelectedValue = "A" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128226750561642281, "Non e' possibile visualizzare i dati in griglia in ordine alfabetico"))
                Exit Sub
            End If
            If Not optDittacorrente.Checked Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128226750930359241, "Stampa su griglia non possibile se selezione multipla sulle ditte"))
                Exit Sub
            End If
            If cbTipoelab.SelectedValue = "D" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128226751335485685, "Non è possibile selezionare un tipo di stampa 'Definitiva' su griglia"))
                Exit Sub
            End If

            'Scrittura nel log
            '*********************
            nEscCoinvolti = NTSCInt(IIf(cbEscomp.SelectedValue = "C", -1, IIf(cbEscomp.SelectedValue = "P", -2, NTSCInt(edEsaltro.Text))))
            If cbEscomp.SelectedValue = "T" Then
                nEscCoinvolti = -9999
                ' With exercise "T" there is no single exercise to supply the dates, so both
                ' registration dates must be filled in.
                If edDatregini.Text.Trim = "" Or edDatregfin.Text.Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130392019153539428, "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'"))
                    Exit Sub
                End If
                If Not optDittacorrente.Checked Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130391955843335339, "Con selezionato come esercizio 'Tutti' è possibile operare solo sulla ditta 'Corrente'"))
                    Exit Sub
                End If
            End If
            ' These flags are passed to GetContiElab. The CRM module flag is passed only when
            ' grouping by opPerDiConto; otherwise False is passed in its place.
            bModuloCRM = False
            bIsCRMUser = False
            bAmm = True

            ' If the START entry cannot be written the run is abandoned. The matching STOP is
            ' written only once the account list is ready, so early exits skip it.
            If Not oClePart.LogWrite("START") Then Exit Sub

            Call VisualizzaNoteconto()

            ' The dates and values used below come from this call, since they are still empty or
            ' zero before it. A False result aborts the run.
            If Not TestPreElabora(DittaCorrente, strDatInizioElab, strDatFineElab, nEscCoinvolti, strDatRegElab, strArcAreap, nCifreLivAna) Then Exit Sub

            ' For print type "C" with a definitive elaboration, the start date becomes the
            ' registration date, and an inverted range exits without a message. In every other
            ' case an inverted range is reported, but only for print type "C".
            If cbTipostampa.SelectedValue = "C" And cbTipoelab.SelectedValue = "D" Then
                strDatInizioElab = strDatRegElab
                If CDate(strDatInizioElab) > CDate(strDatFineElab) Then Exit Sub
            Else
                If CDate(strDatInizioElab) > CDate(strDatFineElab) And cbTipostampa.SelectedValue = "C" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128230146115896403, "La data iniziale non può essere superiore a quella finale."))
                    Exit Sub
                End If
            End If

            ' Stores the full-registration view choice as "-1" or "0" under BSCGPART/RECENT for
            ' the current company, before any elaboration.
            oMenu.SaveSettingBusDitt(DittaCorrente, "BSCGPART", "RECENT", ".", "VisFullReg", IIf(ckVisFullReg.Checked, "-1", "0").ToString, " ", ".N.", ".N.", ".N.")
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' CheckDati receives every filter value. The multi-company flag is True when strDitte
            ' has more than one entry. The grouping is coded 1 to 4 in the order account group,
            ' entity group, opPerDiConto, other. The definitive flag is True for any elaboration
            ' type except "P".
            If Not oClePart.CheckDati(DittaCorrente, _
                 IIf(strDitte.Count > 1, True, False), cbTipostampa.SelectedValue, _
                 NTSCInt(edContoda.Text), NTSCInt(edContoa.Text), ckSoloMovValuta.Checked, _
                 strDatInizioElab, strDatFineElab, NTSCInt(edValuta.Text), ckAncheValGem.Checked, _
                 cbTipoconto.SelectedValue, cbTipreg.SelectedValue, NTSCInt(edAgente.Text), _
                 edDescr.Text, nEscCoinvolti, nCifreLivAna, strArcAreap, ckConsesprec.Checked, _
                 ckConsesprecNoDop.Checked, _
                 ckEscludiMovimentiNoLG.Checked, strFiltrodittegruppo, NTSCInt(edAnagenda.Text), NTSCInt(edAnagena.Text), _
                 IIf(cbTipoelab.SelectedValue <> "P", True, False), _
                 NTSCInt(IIf(opPerGrConto.Checked, 1, IIf(opPerGrAnag.Checked, 2, IIf(opPerDiConto.Checked, 3, 4)))), _
                 NTSCInt(edPuntoatt.Text), ckSaldo.Checked, cbOrdinamento.Text, _
                 ckUlterioreDescrizione.Checked, ckDescrizioneContropartite.Checked, ckStampaDate.Checked, ckOmettiSaldiaZero.Checked, ckContiConSaldoPrec.Checked) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            ' Fills dsKey with the accounts to process, using the visibility settings and the SQL
            ' built from the extra filters in ceFiltriExt.
            If Not oClePart.GetContiElab(cbTipostampa.SelectedValue, IIf(opPerDiConto.Checked, bModuloCRM, False), bIsCRMUser, strAccvis, bAmm, _
                                         lCodorgaOperat, strRegvis, dsKey, ceFiltriExt.GeneraQuerySQL) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            ' Zero-balance pruning. For each account, the movements are reloaded into ds, and the
            ' pn_dare minus pn_avere of every PRINOT row is added to nSalTmp as it stands after
            ' GetSaldoPrec. For example, 100 plus a debit of 50 minus a credit of 150 gives 0, so
            ' the account row is deleted.
            If ckOmettiSaldiaZero.Checked Then
                For Each rwKey As System.Data.DataRow In dsKey.Rows
                    ' Empties the previous account's rows so that PRINOT holds only the movements
                    ' of this account.
                    ds.Clear()
                    If Not oClePart.GetRegRkAll("C", NTSCInt(rwKey("pn_conto")), oClePart.strWhere, oClePart.lIITTprinotx, DittaCorrente, ds) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                    If Not oClePart.GetSaldoPrec(DittaCorrente, NTSCInt(rwKey("pn_conto")), nSalTmp, nSalCons) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    Else
                        For Each rwPrinot As System.Data.DataRow In ds.Tables("PRINOT").Rows
                            nSalTmp += NTSCDec(rwPrinot("pn_dare")) - NTSCDec(rwPrinot("pn_avere"))
                        Next


                        If nSalTmp = 0 Then
                            ' Delete only marks the row. The rows are physically removed by
                            ' AcceptChanges after the loop, so the For Each over dsKey.Rows is not
                            ' disturbed.
                            rwKey.Delete()
                        End If
                    End If
                Next
                dsKey.AcceptChanges()
            End If

            ' Covers both an empty result from GetContiElab and a list that pruning has emptied.
            If dsKey.Rows.Count = 0 Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                oApp.MsgBoxInfo(oApp.Tr(Me, 128233623120707653, "Nessun conto da elaborare/stampare"))
                Exit Sub
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default

            oClePart.LogWrite("STOP")
            ' When the log gained entries during this run, the user may open BSCGPART.log from the
            ' application folder in Notepad.
            If oClePart.nCountLog > 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130112802943477935, _
                            "Esistono dei messaggi nel file di log della Visualizzazione/stampa Partitari." & vbCrLf & _
                            "Visualizzare il file?")) = Windows.Forms.DialogResult.Yes Then
                    NTSProcessStart("notepad", oApp.Dir & "\" & "BSCGPART.log")
                End If
            End If

            frmCGGRPA = NTSNewFormModal("FRMCGGRPA")
            frmCGGRPA.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmCGGRPA.oFrmPart = Me
            ' The translated header text uses |…| markers around the exercise and the date range.
            frmCGGRPA.lbDate.Text = oApp.Tr(Me, 130537727982951659, "Es. |" & cbEscomp.Text & "|,  dal |" & strDatInizioElab & "| al |" & strDatFineElab & "|")
            ' The toolbar's non-modal choice applies only when strNomProg is empty. Otherwise the
            ' grid is always shown modally and bModale is set.
            If oClePart.strNomProg = "" Then
                frmCGGRPA.bNoModal = tlbNoModal.Checked
            Else
                frmCGGRPA.bNoModal = False
            End If
            frmCGGRPA.bContiConSaldoPrec = ckContiConSaldoPrec.Checked
            ' A copy of dsKey is passed because dsKey itself is cleared in the Finally block,
            ' which also runs when the grid is shown non-modally.
            frmCGGRPA.InitEntity(oClePart, dsKey.Copy, ckSaldo.Checked, cbTipostampa.SelectedValue, _
                                 NTSCInt(edValuta.Text), strDatFineElab, nEscCoinvolti, nCifreLivAna)
            frmCGGRPA.bModale = IIf(oClePart.strNomProg = "", False, True)
            frmCGGRPA.bVisRegFull = ckVisFullReg.Checked
            If frmCGGRPA.bNoModal Then
                frmCGGRPA.Show()
            Else
                frmCGGRPA.ShowDialog()
            End If

            ' When strNomProg is set and bPartRichiediFiltri is False, this filter form closes
            ' once the grid has been shown.
            If Not bPartRichiediFiltri And (oClePart.strNomProg <> "") Then
                '***** Non e' un partitario monoconto gia' aperto
                Me.Close()
            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            ' Only a grid form shown modally is disposed here. A non-modal one is still open and
            ' must not be disposed.
            If Not (frmCGGRPA Is Nothing) Then
                If Not (frmCGGRPA.bNoModal) Then
                    frmCGGRPA.Dispose()
                    frmCGGRPA = Nothing
                End If
            End If

            ' Runs on every exit, including early ones. It clears the account list and resets the
            ' TTSTPART and TTPRINOTX instance ids held by oClePart.
            dsKey.Clear()
            oMenu.ResetTblInstId("TTSTPART", False, oClePart.lIITTstpart)
            oMenu.ResetTblInstId("TTPRINOTX", False, oClePart.lIITTprinotx)
        End Try
    End Sub

    ''' <summary>
    ''' F-key lookup for the focused control. The account range fields get the account lookup, the
    ''' extra-filter grid gets its own lookup, and everything else gets the standard lookup.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlFound As System.Windows.Forms.Control
        Dim strErr As String

        Try

            ctlFound = NTSFindControlForZoom()
            If ctlFound Is Nothing Then Exit Sub

            Dim oPassParamFasc As CLE__PATB = New CLE__PATB
            If edContoda.Focused Or edContoa.Focused Then

                Call SetFastZoom(ctlFound.Text, oPassParamFasc)

                oPassParamFasc.bVisGriglia = True
                ' A type filter of "T" is sent as "S" with bTipoProposto set. Any other type is
                ' passed through unchanged with bTipoProposto cleared.
                oPassParamFasc.strTipo = IIf(cbTipoconto.SelectedValue = "T", "S", cbTipoconto.SelectedValue).ToString
                oPassParamFasc.bTipoProposto = IIf(cbTipoconto.SelectedValue = "T", True, False)

                NTSZOOM.strIn = ctlFound.Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPassParamFasc)
                ' The field is written back only when the lookup returned a different code, so an
                ' unchanged selection does not touch the text.
                If NTSZOOM.strIn <> ctlFound.Text Then
                    ctlFound.Text = NTSZOOM.strIn
                End If

            ElseIf ceFiltriExt.grFilt.Focused Then
                ceFiltriExt.Zoom()
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCambiaDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            LeggiDatiDitta()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbDatiDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiDitta.ItemClick
        Dim strErr As String

        Try
            Call oMenu.RunChild("SytaVan", "FRMCGDSDI", "", DittaCorrente, "", "BNCGDSDI", _
                                  Nothing, "", True, True)

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates F1 so that help is handled exactly as if the key had been pressed.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Opens the account maintenance form for the from/to account fields. On "OPEN" the account's
    ''' own type is read through ValCodiceConto and the form opens read-only. Otherwise the type
    ''' comes from the combo and editing is allowed.
    ''' </summary>
    Public Overridable Sub edConto_NTSZoomGest(ByVal sender As System.Object, ByRef e As SytaVan.NTSEventArgs) Handles edContoa.NTSZoomGest, edContoda.NTSZoomGest

        Dim oPassParamFasc As CLE__CZOO = New CLE__CZOO
        Dim bEdit As Boolean = True

        Dim ctlVal As New System.Windows.Forms.Control
        Dim strTipo As String
        Try

            ValidaLastControl()
            ' Marks the event as handled so the default lookup handling does not also run.
            e.ZoomHandled = True
            strTipo = cbTipoconto.SelectedValue
            If e.TipoEvento = "OPEN" Then

                Dim dtb As System.Data.DataTable = New System.Data.DataTable
                If oClePart.ValCodiceConto(CType(sender, SytaVan.NTSTextBoxNum).Text, dtb) Then
                    If dtb.Rows.Count > 0 Then
                        strTipo = dtb.Rows(0)("an_tipo").ToString
                    End If
                End If

                bEdit = False
            End If


            'chiamata zoom con il controllo associato allo zoommato

            ctlVal.Text = CType(sender, SytaVan.NTSTextBoxNum).Text
            ' Only "C", "F" and "S" map to a maintenance form. Any other type, such as "T" from
            ' the combo, falls back to "C" with code "0" and opens read-only.
            If strTipo <> "C" And strTipo <> "F" And strTipo <> "S" Then
                strTipo = "C"
                ctlVal.Text = "0"
                bEdit = False
            End If
            Select Case strTipo
                Case "C"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAC", DittaCorrente, bEdit, Nothing)
                Case "F"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAF", DittaCorrente, bEdit, Nothing)
                Case "S"
                    NTSZOOM.OpenChildGest(ctlVal, "ZOOMANAGRAS", DittaCorrente, bEdit, Nothing)

            End Select
            ' Focus goes back to the field that raised the event.
            CType(sender, SytaVan.NTSTextBoxNum).Focus()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub optDittesel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDittesel.CheckedChanged
        Try
            ' A multi-company selection disables the grid button, which matches the grid handler's
            ' requirement of the current company only.
            If optDittesel.Checked Then
                Call GctlSetVisEnab(cmdSelditte, False)
                tlbStampaGriglia.Enabled = False
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub optDittacorrente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDittacorrente.CheckedChanged

        Try
            ' With the current company selected, the company selection button is disabled.
            If optDittacorrente.Checked Then
                cmdSelditte.Enabled = False
                Call GctlSetVisEnab(tlbStampaGriglia, False)

            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSelditte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelditte.Click

        Dim oPassParamFasc As CLE__PATB = New CLE__PATB

        Try
            ' Opens the company lookup with empty input. The trimmed result becomes the list of
            ' companies to process.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMFXDI", DittaCorrente, oPassParamFasc)
            strDitteDaElab = NTSZOOM.strIn.Trim

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The three combos all go through DisabilitaControlli, so the enabled state of controls
    ''' follows exercise, print type and elaboration type.
    ''' </summary>
    Public Overridable Sub cbEscomp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEscomp.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipostampa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipostampa.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipoelab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipoelab.SelectedIndexChanged
        Try
            DisabilitaControlli()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAgente_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edAgente.Validated
        Dim strret As String = ""
        Try
            ' A rejected agent code restores the previous value. An accepted one shows the
            ' description returned by oClePart.
            If Not oClePart.edAgente_Validated(NTSCInt(edAgente.Text), strret) Then
                edAgente.Text = NTSCStr(edAgente.OldEditValue)
            Else
                lbAgente.Text = strret
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edValuta_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edValuta.Validated

        Dim strret As String = ""
        Dim strErr As String
        Try
            ' A rejected currency code restores the previous value. The checks below therefore use
            ' the restored code.
            If Not oClePart.edValuta_Validated(NTSCInt(edValuta.Text), strret) Then
                edValuta.Text = NTSCStr(edValuta.OldEditValue)
            Else
                lbValuta.Text = strret
            End If

            ' Currency 0 disables and clears ckSoloMovValuta and passes ckAncheValGem to
            ' GctlSetVisEnab. Any other currency does the reverse.
            If NTSCInt(edValuta.Text) = 0 Then
                Call GctlSetVisEnab(ckAncheValGem, False)

                ckSoloMovValuta.Enabled = False
                ckSoloMovValuta.Checked = False
            Else
                ckAncheValGem.Enabled = False
                ckAncheValGem.Checked = False
                Call GctlSetVisEnab(ckSoloMovValuta, False)
            End If
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

End Class
