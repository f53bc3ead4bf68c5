' Event handlers for a form that browses the accounting entries of a list of accounts, one account
' at a time. AggiornaGriglia loads the entries of the account at nRegPos in dttContiElab into the
' PRINOT table of dsPngr through oclePart.GetRegRkAll. It then computes the opening, running and
' final balances and binds the grid. At the end it calls the focused-row handler, which lists the
' counterpart lines of the selected entry. The toolbar and button handlers read the current row or
' PRINOT to start child programs through oMenu.RunChild, or they clear ticks and recompute the
' tick balance. Every handler sends its exceptions to GestError.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__DCST
Imports SytaVan.CLE__MENU

Partial Public Class FRMCGGRPA
    Inherits FRM__CHIL

#Region " Disegno Automatico Toolbar "

    ''' <summary>
    ''' Opens the "BS__FLDO" document navigator for the focused row. The guard only checks that
    ''' PRINOT has rows; the values themselves come from the row returned by NTSGetCurrentDataRow.
    ''' </summary>
    Public Overridable Sub tlbNavigazione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazione.ItemClick
        Dim sArg As String = ""
        Try
            If dsPngr.Tables("PRINOT").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128233598108622631, "Selezionare prima una riga nella griglia"))
                Return
            End If
            Dim nNumReg As Integer
            Dim nRiga As Integer
            Dim nAnno As Integer
            Dim nNumPar As Integer
            Dim dDatReg As Date
            ' Fixed leading fields of the semicolon-separated argument; the row-specific fields
            ' are appended after them in a fixed order.
            sArg = "APRI; ;" & _
                   "0000; ;" & _
                   "000000000;" & _
                   "000000000;"
            dDatReg = NTSCDate(grvPngr.NTSGetCurrentDataRow().Item("pn_datreg"))
            ' The short date is padded with leading spaces to a width of 10; a date string that is
            ' already 10 characters or longer is left unchanged.
            sArg &= dDatReg.ToShortDateString.PadLeft(10)
            sArg &= ";"
            nNumReg = NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_numreg"))
            ' Numeric fields are zero-padded to fixed widths: for example, registration 125
            ' becomes "000000125" and row 3 becomes "0003".
            sArg &= (nNumReg.ToString.PadLeft(9, "0"c))
            sArg &= ";"
            nRiga = NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_riga"))
            sArg &= nRiga.ToString.PadLeft(4, "0"c)
            sArg &= ";"
            nAnno = NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_annpar"))
            sArg &= nAnno.ToString.PadLeft(4, "0"c)
            sArg &= ";"
            sArg &= NTSCStr(grvPngr.NTSGetCurrentDataRow().Item("pn_alfpar")).ToString
            sArg &= ";"
            nNumPar = NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_numpar"))
            sArg &= (nNumPar.ToString.PadLeft(9, "0"c))
            sArg &= ";0000;5"
            ' The child runs modally unless bNoModal is set.
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128233597953154876, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, sArg, Not bNoModal, True)
        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the bank at which the effect of the focused entry was presented. It does nothing when
    ''' strTipoStampa is "A" or no row is focused.
    ''' </summary>
    Public Overridable Sub tlbBancapres_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBancapres.ItemClick
        Dim bOkBanca As Boolean = False
        Dim dttBancapres As New DataTable
        Dim sMsgBancapres As String = ""

        Try
            'Solo se presentazione del portafoglio
            If (strTipoStampa = "A") Or (grvPngr.NTSGetCurrentDataRow Is Nothing) Then
                Exit Sub
            End If

            sMsgBancapres = oApp.Tr(Me, 128441697454091080, "Attenzione!" & vbCrLf & _
                                                       "L'effetto non è stato ancora presentato." & vbCrLf & _
                                                       "Visualizzazione dati banca non possibile." & vbCrLf & _
                                                       "(Funzione abilitata solo su 'clienti' su registrazioni di 'emissione effetti')")
            ' The lookup takes the account, the registration date as a short date string and the
            ' registration number. A False return and a False bOkBanca both lead to the same "not
            ' presented" message.
            If Not oclePart.GetBancaPresentazione(NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_conto")), NTSCDate(grvPngr.NTSGetCurrentDataRow().Item("pn_datreg")).ToShortDateString, NTSCInt(grvPngr.NTSGetCurrentDataRow().Item("pn_numreg")), bOkBanca, dttBancapres) Then
                oApp.MsgBoxInfo(sMsgBancapres)
                Exit Sub
            End If

            If Not bOkBanca Then
                oApp.MsgBoxInfo(sMsgBancapres)
                Exit Sub
            End If

            ' Only row 0 of dttBancapres is read. As in the file's other Tr calls, each value sits
            ' between "|" marks.
            sMsgBancapres = oApp.Tr(Me, 128441706833583080, "Banca di presentazione:" & vbCrLf & _
                                                            "Conto: |" & dttBancapres.Rows(0).Item("tb_conbanc").ToString & _
                                                            "|" & vbCrLf & _
                                                            "Descrizione: |" & dttBancapres.Rows(0).Item("an_descr1").ToString & _
                                                            "|" & vbCrLf & _
                                                            "Codice banca: |" & dttBancapres.Rows(0).Item("tb_codbanc").ToString & _
                                                            "|" & vbCrLf & _
                                                            "Descrizione banca: |" & dttBancapres.Rows(0).Item("tb_desbanc").ToString & _
                                                            "|")
            oApp.MsgBoxInfo(sMsgBancapres)

        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Clears the lookup table on every exit path, including the early Exit Sub paths and
            ' exceptions.
            dttBancapres.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the print-preview header from what the form currently shows. The title starts with
    ''' the account label. It adds a line for the opening balance and one for the final balance only
    ''' when their editors are visible. When ckVisvaluta is checked and the currency editor is
    ''' visible, the currency value is appended after three spaces on the same line. The tick
    ''' balance goes as a separate argument and stays empty when its editor is hidden.
    ''' </summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim cTitoloSaldo As String = ""
        Dim cSaldospunte As String = ""
        Try
            'Conto e saldo
            cTitoloSaldo = lbConto.Text
            If edSaldoIni.Visible Then
                cTitoloSaldo &= vbCrLf & lbSaldop.Text & ": " & edSaldoIni.Text
                If ckVisvaluta.Checked Then
                    If edSaldoIniV.Visible Then
                        cTitoloSaldo &= "".PadLeft(3) & "val.: " & edSaldoIniV.Text
                    End If
                End If
            End If
            If edSaldo.Visible Then
                cTitoloSaldo &= vbCrLf & lbSaldo.Text & ": " & edSaldo.Text
                If ckVisvaluta.Checked Then
                    If edSaldoV.Visible Then
                        cTitoloSaldo &= "".PadLeft(3) & "val.: " & edSaldoV.Text
                    End If
                End If
            End If
            'Saldo spunte
            If edSaldospunte.Visible Then
                cSaldospunte = "Saldo spunte: " & edSaldospunte.Text
            End If

            grvPngr.NTSPrintPreview(cTitoloSaldo, cSaldospunte)

        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates the F1 key so the form's normal help handling opens help.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Shows or hides the currency columns and the currency balance editors together. Showing goes
    ''' through GctlSetVisEnab, while hiding sets Visible directly. Both branches list the same
    ''' eight controls, so a control added to one branch must be added to the other too.
    ''' </summary>
    Public Overridable Sub ckVisvaluta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckVisvaluta.CheckedChanged
        Try
            If ckVisvaluta.Checked Then
                GctlSetVisEnab(pn_codvalu, True)
                GctlSetVisEnab(xx_codvalu, True)
                GctlSetVisEnab(pn_cambio, True)
                GctlSetVisEnab(pn_dareval, True)
                GctlSetVisEnab(pn_avereval, True)
                GctlSetVisEnab(xx_saldov, True)
                GctlSetVisEnab(edSaldoIniV, True)
                GctlSetVisEnab(edSaldoV, True)
            Else
                pn_codvalu.Visible = False
                xx_codvalu.Visible = False
                pn_cambio.Visible = False
                pn_dareval.Visible = False
                pn_avereval.Visible = False
                xx_saldov.Visible = False
                edSaldoIniV.Visible = False
                edSaldoV.Visible = False
            End If
        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMCGDCST with a CLE__DCST parameter block wrapped in CLE__CLDP. The account comes
    ''' from the first row of PRINOT, not from the focused row. Credit-limit and unpaid checks are
    ''' switched on and payment statistics are switched off.
    ''' </summary>
    Public Overridable Sub cmdStatistiche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStatistiche.Click
        Dim par As New CLE__CLDP
        Dim pardcst As New CLE__DCST
        Try
            If dsPngr.Tables("PRINOT").Rows.Count = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129707716311771692, "Posizionarsi prima su una riga di griglia"))
                Exit Sub
            End If
            With pardcst
                .lConto = NTSCInt(dsPngr.Tables("PRINOT").Rows(0).Item("pn_conto"))
                .nEscomp = nEscomp
                ' The statistics use strDatFinelab and nEscomp, the same date and year that the
                ' tick recalculation uses.
                .strData = strDatFinelab
                .bVisForm = True
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = False
            End With
            par.ctlPar1 = pardcst
            par.Ditta = DittaCorrente
            par.strNomProg = "BNCGPART"
            oMenu.RunChild("SytaVan", _
                           "FRMCGDCST", _
                           "", _
                           DittaCorrente, _
                           "", _
                           "BNCGDCST", _
                           par, _
                           "", _
                           True, _
                           True)
        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the tick on every row that is ticked and has pn_chiusecb = 'N'. Rows with any other
    ''' pn_chiusecb keep their tick.
    ''' </summary>
    Public Overridable Sub cmdToglispunte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdToglispunte.Click
        Dim nRow As Integer = 0
        Dim drRowDSOBJ() As DataRow = Nothing
        Try
            drRowDSOBJ = dsPngr.Tables("PRINOT").Select("pn_spunta <> 'N' AND pn_chiusecb = 'N'")
            ' Salva runs once for each changed row. When no row matches, nothing is saved, but the
            ' tick balance is still recalculated below.
            For nRow = 0 To drRowDSOBJ.Length - 1
                'Azzero la spunta
                drRowDSOBJ(nRow).Item("pn_spunta") = "N"
                'Salvo
                Call Salva()
            Next
            'Ricalcolo il saldo spunte
            cmdCalcspunte_Click(cmdCalcspunte, Nothing)
        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the tick balance for the account of the first PRINOT row.
    ''' </summary>
    Public Overridable Sub cmdCalcspunte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalcspunte.Click
        Dim bCancnc As Boolean = False
        Dim dSaldo As Decimal = 0
        Dim dSaldospunteNoching As Decimal = 0
        Try
            ' When bEsTutti is set, previous years are always included; otherwise the choice comes
            ' from the ckConsesprec checkbox on oFrmPart.
            If bEsTutti Then
                bCancnc = True
            Else
                bCancnc = oFrmPart.ckConsesprec.Checked
            End If
            ' Reset before the empty check, so an empty table shows a tick balance of "0".
            edSaldospunte.Text = "0"
            If dsPngr.Tables("PRINOT").Rows.Count = 0 Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Saves first because the recalculation receives only the account and filter values,
            ' not the grid rows, so ticks edited in the grid must be stored before it runs.
            Call Salva()
            ' The first argument is True when either module flag bit is set in the company's
            ' module masks. The result arrives in two ByRef values.
            oclePart.RicalcolaSaldoSpunte(((oMenu.ModuliDittaDitt(DittaCorrente) And 8388608) <> 0 Or (oMenu.ModuliSupDittaDitt(DittaCorrente) And 2048) <> 0), _
                                          NTSCInt(dsPngr.Tables("PRINOT").Rows(0).Item("pn_conto")), _
                                          strDatFinelab, _
                                          oFrmPart.cbTipreg.SelectedValue, _
                                          nEscomp, nEscompp, _
                                          bCancnc, _
                                          oFrmPart.ckConsesprecNoDop.Checked, _
                                          dSaldospunteNoching, _
                                          dSaldo)
            ' The shown tick balance is the sum of the two outputs: for example, dSaldo 100 and
            ' dSaldospunteNoching 20 display "120".
            edSaldospunte.Text = (dSaldo + dSaldospunteNoching).ToString
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Restores the cursor on failure, because the normal restore line is skipped.
            Me.Cursor = Cursors.Default
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads and displays the account at nRegPos. On a load failure it closes the form. Otherwise
    ''' it fills PRINOT, the balance editors, the account label, the counter and the window title.
    ''' </summary>
    Public Overridable Sub AggiornaGriglia()
        Dim sDesconto As String = ""
        Dim nRow As Integer = 0
        Dim dSaldoprec As Decimal = 0
        Dim dSaldoprecval As Decimal = 0
        Dim dSaldoini As Decimal = 0
        Dim dSaldoinival As Decimal = 0
        Dim dSaldo As Decimal = 0
        Dim dSaldoval As Decimal = 0
        Dim drRowDSO() As DataRow = Nothing
        Try
            ' Repeats the load while the current account has no rows and no opening balance,
            ' unless bContiConSaldoPrec asks to keep such accounts. When the loop stops on an
            ' empty account, that account is shown with its opening balance.
            Do
                Me.Cursor = Cursors.WaitCursor
                lbConto.Text = ""
                edSaldoIniV.Text = "0"
                edSaldoIni.Text = "0"
                edSaldoV.Text = "0"
                edSaldo.Text = "0"
                edSaldospunte.Text = "0"
                If Not oclePart.GetRegRkAll(strTipoStampa, _
                                            NTSCInt(dttContiElab.Rows(nRegPos).Item("pn_conto")), _
                                            oclePart.strWhere, _
                                            oclePart.lIITTprinotx, _
                                            DittaCorrente, _
                                            dsPngr, _
                                            bNoModal) Then
                    Me.Cursor = Cursors.Default
                    Me.Close()
                    Return
                End If
                dSaldoini = 0
                dSaldoinival = 0
                ' In mode "A" no opening balance is read, so all balances start at 0.
                If strTipoStampa <> "A" Then
                    'Saldo progressivo
                    drRowDSO = dttSaldiPrec.Select("tt_conto = " & _
                                                   NTSCInt(dttContiElab.Rows(nRegPos).Item("pn_conto")).ToString)
                    ' An account missing from dttSaldiPrec gets an opening balance of 0.
                    If drRowDSO.Length > 0 Then
                        dSaldoini = NTSCDec(drRowDSO(0).Item("tt_saldop"))
                        dSaldoinival = NTSCDec(drRowDSO(0).Item("tt_saldopval"))
                    End If
                    edSaldoIni.Text = dSaldoini.ToString
                    edSaldoIniV.Text = dSaldoinival.ToString
                    'Saldo progressivo per legame con registrazioni non pagate
                    dSaldo = dSaldoini
                    dSaldoval = dSaldoinival
                    dSaldoprec = dSaldoini
                    dSaldoprecval = dSaldoinival
                End If
                ' The condition needs more than one account in the list, so the last remaining
                ' account is shown even when it is empty.
                If dsPngr.Tables("PRINOT").Rows.Count = 0 And dSaldoini = 0 And dttContiElab.Rows.Count > 1 Then
                    If Not bContiConSaldoPrec Then
                        dsPngr.Tables("PRINOT").Clear()
                        ' Deleting the row moves the next account into position nRegPos, and the
                        ' loop reloads from there. Example: with 3 accounts and nRegPos 2, the
                        ' count drops to 2 and nRegPos is clamped to 1.
                        dttContiElab.Rows(nRegPos).Delete()
                        dttContiElab.AcceptChanges()
                        If nRegPos > dttContiElab.Rows.Count - 1 Then
                            nRegPos = dttContiElab.Rows.Count - 1
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            ' The counter is 1-based: position 0 of 4 displays as "Conto 1 / 4".
            lbContocount.Text = oApp.Tr(Me, 128233651150029058, _
                                        "Conto |" & _
                                        (nRegPos + 1).ToString & _
                                        "| / |" & _
                                        dttContiElab.Rows.Count.ToString & _
                                        "|")
            'Collegamento alla griglia
            dcPngr.DataSource = dsPngr.Tables("PRINOT")
            If dsPngr.Tables("PRINOT").Rows.Count > 0 Then
                grvPngr.FocusedRowHandle = 0
                'Conto
                lbConto.Text = oApp.Tr(Me, _
                                       128183380030433663, _
                                       "Conto:     ") & _
                                       dsPngr.Tables("PRINOT").Rows(0).Item("pn_conto").ToString & _
                                       " - " & _
                                       dsPngr.Tables("PRINOT").Rows(0).Item("xx_conto").ToString
                ' Mode "C" sorts by date and number. Other modes sort by the partita fields first,
                ' so the rows of one partita are adjacent for the group-break test below.
                If strTipoStampa = "C" Then
                    drRowDSO = dsPngr.Tables("PRINOT").Select("", "pn_datreg ASC, pn_numreg ASC")
                Else
                    drRowDSO = dsPngr.Tables("PRINOT").Select("", "pn_annpar ASC, pn_alfpar ASC, pn_numpar ASC, pn_datreg ASC, pn_numreg ASC")
                End If
                ' In mode "C" every row gets the running balance. In other modes the running
                ' balance is written only on the last row of each group, where account, year,
                ' number or alpha code changes, and it then restarts from 0; the other rows get 0.
                ' Example: opening 0, partita X with dare 100 and avere 40, then partita Y with
                ' dare 50, gives 0, 60 and 50, and a final balance of 110.
                If strTipoStampa <> "A" Then
                    For nRow = 0 To drRowDSO.Length - 1
                        dSaldoval = dSaldoval + (NTSCDec(drRowDSO(nRow).Item("pn_dareval")) - NTSCDec(drRowDSO(nRow).Item("pn_avereval")))
                        dSaldo = dSaldo + (NTSCDec(drRowDSO(nRow).Item("pn_dare")) - NTSCDec(drRowDSO(nRow).Item("pn_avere")))
                        dSaldoprecval = dSaldoprecval + (NTSCDec(drRowDSO(nRow).Item("pn_dareval")) - NTSCDec(drRowDSO(nRow).Item("pn_avereval")))
                        dSaldoprec = dSaldoprec + (NTSCDec(drRowDSO(nRow).Item("pn_dare")) - NTSCDec(drRowDSO(nRow).Item("pn_avere")))
                        ' When bCalcolaSaldoProgr is off, the totals are still computed but
                        ' xx_saldo and xx_saldov are left as loaded.
                        If bCalcolaSaldoProgr Then
                            If strTipoStampa = "C" Then
                                drRowDSO(nRow).Item("xx_saldo") = dSaldoprec
                                drRowDSO(nRow).Item("xx_saldov") = dSaldoprecval
                            Else
                                If nRow = drRowDSO.Length - 1 Then
                                    drRowDSO(nRow).Item("xx_saldo") = dSaldoprec
                                    drRowDSO(nRow).Item("xx_saldov") = dSaldoprecval
                                Else
                                    If NTSCInt(drRowDSO(nRow).Item("pn_conto")) <> NTSCInt(drRowDSO(nRow + 1).Item("pn_conto")) Or _
                                       NTSCInt(drRowDSO(nRow).Item("pn_annpar")) <> NTSCInt(drRowDSO(nRow + 1).Item("pn_annpar")) Or _
                                       NTSCInt(drRowDSO(nRow).Item("pn_numpar")) <> NTSCInt(drRowDSO(nRow + 1).Item("pn_numpar")) Or _
                                       drRowDSO(nRow).Item("pn_alfpar").ToString <> drRowDSO(nRow + 1).Item("pn_alfpar").ToString Then
                                        drRowDSO(nRow).Item("xx_saldo") = dSaldoprec
                                        drRowDSO(nRow).Item("xx_saldov") = dSaldoprecval
                                        dSaldoprec = 0
                                        dSaldoprecval = 0
                                    Else
                                        drRowDSO(nRow).Item("xx_saldo") = 0
                                        drRowDSO(nRow).Item("xx_saldov") = 0
                                    End If
                                End If
                                drRowDSO(nRow).AcceptChanges()
                            End If
                        End If
                    Next
                Else
                    ' In mode "A" the loaded rows already carry xx_saldo and xx_saldov, and the
                    ' totals are their sums.
                    For nRow = 0 To drRowDSO.Length - 1
                        dSaldo = dSaldo + NTSCDec(drRowDSO(nRow).Item("xx_saldo"))
                        dSaldoval = dSaldoval + NTSCDec(drRowDSO(nRow).Item("xx_saldov"))
                        dSaldoprec = dSaldoprec + NTSCDec(drRowDSO(nRow).Item("xx_saldo"))
                        dSaldoprecval = dSaldoprecval + NTSCDec(drRowDSO(nRow).Item("xx_saldov"))
                    Next
                End If
                'Totali di tutte le registrazioni con/senza saldo progressivo
                edSaldoV.Text = dSaldoval.ToString
                edSaldo.Text = dSaldo.ToString
            Else
                ' With no rows, the account description is looked up in ANAGRA, and both final
                ' balances equal the opening balances.
                oMenu.ValCodiceDb(NTSCInt(dttContiElab.Rows(nRegPos).Item("pn_conto")).ToString, DittaCorrente, "ANAGRA", "N", sDesconto, Nothing, "", "", "")
                'Conto
                lbConto.Text = oApp.Tr(Me, _
                                       129707714662132787, _
                                       "Conto:     ") & _
                                       NTSCInt(dttContiElab.Rows(nRegPos).Item("pn_conto")).ToString & _
                                       " - " & _
                                       sDesconto.ToString
                edSaldoV.Text = dSaldoinival.ToString
                edSaldo.Text = dSaldoini.ToString
            End If
            ' Marks the computed xx_saldo and xx_saldov values as unchanged, so they do not remain
            ' as pending row changes.
            dsPngr.Tables("PRINOT").AcceptChanges()
            Me.Text = strCaption & " - " & lbConto.Text
            Me.Cursor = Cursors.Default
            ' Called directly so that edRegFull matches the newly loaded data. When there is no
            ' row, it is simply cleared.
            grvPngr_NTSFocusedRowChanged(grvPngr, Nothing)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills edRegFull with every line of the focused registration, but only when bVisRegFull is
    ''' set.
    ''' </summary>
    Public Overridable Sub grvPngr_NTSFocusedRowChanged(ByVal sender As Object, _
                                                        ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvPngr.NTSFocusedRowChanged
        Dim dttAzz As New DataTable
        Dim sMsg As String = ""
        Dim drRowPrinot As DataRow
        Try
            'Visualizzazione full della registrazione
            edRegFull.Text = ""
            If Not bVisRegFull Then
                Exit Sub
            End If
            If grvPngr.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            With grvPngr.NTSGetCurrentDataRow
                ' The lines are read by company, registration date as a string and registration
                ' number. A False return leaves edRegFull empty.
                If Not oclePart.GetRegControp(NTSCStr(.Item("codditt")), _
                                              NTSCStr(.Item("pn_datreg")), _
                                              NTSCInt(.Item("pn_numreg")), _
                                              "", _
                                              dttAzz) Then Exit Sub
            End With
            If dttAzz.Rows.Count = 0 Then Exit Sub
            For Each drRowPrinot In dttAzz.Rows
                ' Credit ("A") amounts are negated in this local copy so they print with a sign:
                ' for example, an avere of 250 shows as -250 followed by "A".
                If NTSCStr(drRowPrinot.Item("pn_darave")) = "A" Then drRowPrinot.Item("pn_importo") = NTSCDec(drRowPrinot.Item("pn_importo")) * -1
                ' The description is padded and then cut to exactly 20 characters, and the amount
                ' is formatted with oApp.FormatImporti and right-aligned in 15 characters, so the
                ' columns line up.
                sMsg &= vbCrLf & NTSCStr(drRowPrinot.Item("xx_conto")).PadRight(20).Substring(0, 20) & _
                        NTSCDec(drRowPrinot.Item("pn_importo")).ToString(oApp.FormatImporti).PadLeft(15) & " " & _
                        NTSCStr(drRowPrinot.Item("pn_darave")) & vbCrLf & _
                        "(" & NTSCStr(drRowPrinot.Item("pn_conto")) & ")" & vbCrLf & _
                        "_____________________________________"
            Next
            edRegFull.Text = sMsg
            ' Keeps the current font family and sets the size to 8.
            edRegFull.Font = New System.Drawing.Font(edRegFull.Font.Name, 8)

        Catch ex As Exception
            Dim sSql As String
            sSql = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Clears the counterpart table on every exit path.
            dttAzz.Clear()
        End Try
    End Sub


End Class
