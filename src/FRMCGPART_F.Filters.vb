' Windows form code for a ledger-items print that keeps the filter controls consistent with each
' other and turns them into a report selection formula. DisabilitaControlli enables, clears or
' forces controls from the print type (cbTipostampa), the fiscal-year mode (cbEscomp), the
' processing type (cbTipoelab) and the currency code. Its blocks run in a fixed order, so earlier
' forced values steer later checks. ComponiFormula then reads those same controls, plus CRM
' visibility fields shared with the rest of the class, and joins conditions with And into one
' formula string. Both methods pass exceptions to GestError instead of throwing.
Partial Public Class FRMCGPART_F
	Inherits FRM__CHIL

    'Gestione Controlli 
    Public Overridable Sub DisabilitaControlli()

        Try

            ' With no print type selected the method returns before touching any control, so every
            ' later rule assumes a non-empty type.
            If Me.cbTipostampa.SelectedValue = "" Then
                Exit Sub
            End If

            ' The consolidated-previous-year box is usable only in fiscal-year mode "C"; in any
            ' other mode it is forced off.
            If Me.cbEscomp.SelectedValue = "C" Then
                Call GctlSetVisEnab(Me.ckConsesprec, False)
            Else
                Me.ckConsesprec.Enabled = False
                Me.ckConsesprec.Checked = False
            End If

            'Valuta
            If NTSCInt(Me.edValuta.Text) = 0 Then
                ' Exactly one of the two currency boxes stays usable: "also base-currency
                ' accounts" when no currency code is entered, "only movements in that currency"
                ' when one is. ComponiFormula reads each box only in the matching branch.
                Call GctlSetVisEnab(ckAncheValGem, False)
                Me.ckSoloMovValuta.Enabled = False
                Me.ckSoloMovValuta.Checked = False
            Else
                Me.ckAncheValGem.Enabled = False
                Me.ckAncheValGem.Checked = False
                Call GctlSetVisEnab(Me.ckSoloMovValuta, False)
            End If


            'Tipo stampa cliente/fornitore
            If Me.cbTipostampa.SelectedValue = "C" Then
                Call GctlSetVisEnab(Me.cbEscomp, False)
                Call GctlSetVisEnab(Me.edDatregini, False)
                Call GctlSetVisEnab(ckOmettiSaldiaZero, False)
                Call GctlSetVisEnab(cbTipoelab, False)
                Call GctlSetVisEnab(ckContiConSaldoPrec, False)
                Call GctlSetVisEnab(ckVisFullReg, False)
            Else
                ' For any type other than "C", fiscal-year mode is forced to "T" and processing
                ' type to "P". The later "D" and "A" checks therefore cannot match, and the last
                ' block sets the start date to 01/01/1900. Example: type "A" ends with edEsaltro
                ' hidden, ckSaldo cleared and a 1900 start date.
                Me.cbEscomp.SelectedValue = "T"
                Me.cbEscomp.Enabled = False
                Me.edDatregini.Enabled = False
                Me.edDatregini.Text = ""
                Me.ckOmettiSaldiaZero.Enabled = False
                Me.ckOmettiSaldiaZero.Checked = False
                Me.ckContiConSaldoPrec.Enabled = False
                Me.ckContiConSaldoPrec.Checked = False
                Me.ckConsesprec.Enabled = False
                Me.ckConsesprec.Checked = False
                Me.cbTipoelab.SelectedValue = "P"
                Me.cbTipoelab.Enabled = False

                Me.ckVisFullReg.Enabled = False
                Me.ckVisFullReg.Checked = False

            End If

            'Saldi Prec.
            If Me.cbTipostampa.SelectedValue = "A" Then
                ' The previous-balance box is cleared and locked only for print type "A".
                Me.ckSaldo.Enabled = False
                Me.ckSaldo.Checked = False
            Else
                Call GctlSetVisEnab(Me.ckSaldo, False)
            End If

            'Solo cons
            If Me.cbTipoelab.SelectedValue = "D" Then
                ' Processing type "D" locks the account range to everything, from 0 to all nines.
                ' The start date cleared here is rewritten by the last block when fiscal-year mode
                ' is "T".
                Me.edDatregini.Enabled = False
                Me.edDatregini.Text = ""
                Me.edContoda.Enabled = False
                Me.edContoda.Text = "0"
                Me.edContoa.Enabled = False
                ' Fills the upper account bound with as many 9s as the field's length, so the
                ' range covers every account.
                Me.edContoa.Text = "".PadLeft(edContoa.nMaxLen, "9"c)
                Me.ckOmettiSaldiaZero.Enabled = False
                Me.ckOmettiSaldiaZero.Checked = False
                Me.ckContiConSaldoPrec.Enabled = False
                Me.ckContiConSaldoPrec.Checked = False
            Else
                If Me.cbTipostampa.SelectedValue = "C" Then
                    Call GctlSetVisEnab(Me.edDatregini, False)
                    Call GctlSetVisEnab(ckOmettiSaldiaZero, False)
                    Call GctlSetVisEnab(ckContiConSaldoPrec, False)
                End If
                Call GctlSetVisEnab(Me.edContoda, False)
                Call GctlSetVisEnab(Me.edContoa, False)
            End If


            'Parte singola
            If Me.cbEscomp.SelectedValue = "A" Then
                ' Only mode "A" shows edEsaltro and allows the no-duplicate previous-year option.
                Call GctlSetVisEnab(Me.ckConsesprecNoDop, False)
                Me.edEsaltro.Visible = True
            Else
                Me.ckConsesprecNoDop.Enabled = False
                Me.ckConsesprecNoDop.Checked = False
                Me.edEsaltro.Visible = False
            End If

            ' The date defaults are applied last, so they override earlier clears. Mode "T" gives
            ' an end date of today and a start of 01/01/1900, or 1 January of the current year for
            ' type "C". Other modes blank both dates.
            If Me.cbEscomp.SelectedValue = "T" Then
                If Me.cbTipostampa.SelectedValue <> "C" Then
                    Me.edDatregini.Text = NTSCDate(IntSetDate("01/01/1900")).ToShortDateString
                Else
                    Me.edDatregini.Text = NTSCDate(IntSetDate("01/01/" & Date.Now.Year)).ToShortDateString
                End If
                Me.edDatregfin.Text = Date.Now.ToShortDateString
            Else
                Me.edDatregini.Text = ""
                Me.edDatregfin.Text = ""
            End If

        Catch ex As Exception
            '*** 20107 ***
            Dim strRet As String
            ' Errors are logged and shown through GestError and not rethrown, so a failure can
            ' leave the controls only partly updated.
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the selection formula from the report number, the date strings, the fiscal year, its
    ''' paired year and the double-year flag. On error it returns "".
    ''' </summary>
    Public Overridable Function ComponiFormula( _
                ByVal nSelReport As Integer, ByVal strDatregini As String, ByVal strDatregfin As String, _
                ByVal nEscomp As Integer, ByVal nEscompp As Integer, ByVal strAzdoppes As String) As String

        Dim strDatiwhere As String = ""
        Dim strPartiteA As String = ""
        Dim strPartiteDa As String = ""


        Try


            ' strAggwhereCRM is a class field rebuilt on each call; it stays empty unless CRM is
            ' active and the user is a CRM user.
            strAggwhereCRM = ""

            If bModuloCRM = True And bIsCRMUser = True Then
                strAggwhereCRM = " And ("
                ' Example: strAccvis "P", operator 5 and bAmm True give " And (({anagra.an_tipo} =
                ' 'C' AND {leads.le_coddest} = 0 And {leads.le_opinc} = 5) Or {anagra.an_tipo} <>
                ' 'C')". An access value other than "T", "P" or "C" keeps only the type and
                ' le_coddest test.
                If strAccvis <> "T" Then
                    strAggwhereCRM = strAggwhereCRM & "({anagra.an_tipo} = 'C' AND {leads.le_coddest} = 0"
                    Select Case strAccvis
                        Case "P"
                            strAggwhereCRM = strAggwhereCRM & " And {leads.le_opinc} = " & lCodorgaOperat
                        Case "C"
                            strAggwhereCRM = strAggwhereCRM & " And {leads.le_opinc} In [" & strRegvis & "]"
                    End Select
                    strAggwhereCRM = strAggwhereCRM & ")"
                Else
                    strAggwhereCRM = strAggwhereCRM & "{anagra.an_tipo} = 'C'"
                End If
                If bAmm Then
                    strAggwhereCRM = strAggwhereCRM & " Or {anagra.an_tipo} <> 'C'"
                End If
                strAggwhereCRM = strAggwhereCRM & ")"
            End If


            'Prima Nota
            Select Case nSelReport
                ' Report groups 1/7/13 and 2/8/14 get the same clause: company list, dates up to
                ' the end date only, account range, causals of movement type other than "R" and
                ' "Z", and accounts with an_partite "S".
                Case 1, 7, 13
                    strDatiwhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ] " & _
                                    " And {PRINOT.pn_datreg} <= " & ConvDataRpt(strDatregfin) & _
                                    " And {PRINOT.pn_conto} in " & NTSCInt(edContoda.Text).ToString & " to " & NTSCInt(edContoa.Text).ToString & _
                                    " And {TABCAUC.tb_tipmov} <> 'R' And {TABCAUC.tb_tipmov} <> 'Z' And {anagra.an_partite} = 'S'"
                Case 2, 8, 14
                    strDatiwhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ] " & _
                                    " And {PRINOT.pn_datreg} <= " & ConvDataRpt(strDatregfin) & _
                                    " And {PRINOT.pn_conto} in " & NTSCInt(edContoda.Text).ToString & " to " & NTSCInt(edContoa.Text).ToString & _
                                    " And {TABCAUC.tb_tipmov} <> 'R' And {TABCAUC.tb_tipmov} <> 'Z' And {anagra.an_partite} = 'S'"
                Case 3, 9, 15
                    ' Group 3/9/15 uses both date bounds and has no causal or an_partite test.
                    strDatiwhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ] " & _
                                    " And {PRINOT.pn_datreg} in " & ConvDataRpt(strDatregini) & " To " & ConvDataRpt(strDatregfin) & _
                                    " And {PRINOT.pn_conto} in " & NTSCInt(edContoda.Text).ToString & " to " & NTSCInt(edContoa.Text).ToString

                    ' -9999 means no fiscal-year filter. Example: nEscomp 5 and nEscompp 4 with
                    ' both boxes ticked gives ({PRINOT.pn_escomp} = 5 OR {PRINOT.pn_escomp} = 4 OR
                    ' {PRINOT.pn_escomp}= 4).
                    If nEscomp <> -9999 Then
                        strDatiwhere = strDatiwhere & " And ({PRINOT.pn_escomp} = " & nEscomp.ToString
                        If ckConsesprec.Checked = True And strAzdoppes = "S" Then
                            strDatiwhere = strDatiwhere & " OR {PRINOT.pn_escomp} = " & nEscompp.ToString
                        End If
                        If ckConsesprecNoDop.Checked = True Then
                            strDatiwhere = strDatiwhere & " OR {PRINOT.pn_escomp}= " & (nEscomp - 1).ToString
                        End If
                        strDatiwhere = strDatiwhere & ")"
                    End If

                    ' Rows are tied to the TTSTPART instance id held by oClePart. With bAccorpa,
                    ' PRINOT rows are also tied to a second instance id.
                    strDatiwhere = strDatiwhere & " And {TTSTPART.instid} = " & oClePart.lIITTstpart

                    If oClePart.bAccorpa = True Then
                        strDatiwhere = strDatiwhere & " And {PRINOT.instid} = " & oClePart.lIITTprinotx
                    End If


            End Select

            If Me.edDescr.Text.Trim <> "" Then
                ' Asterisks on both sides make the description test a "contains" match.
                strDatiwhere = strDatiwhere & " AND {PRINOT.pn_descr} LIKE " & CStrSQL("*" & Me.edDescr.Text.Trim & "*")
            End If

            'Tipo conto
            If Me.cbTipoconto.SelectedValue <> "T" Then
                strDatiwhere = strDatiwhere & " And {ANAGRA.an_tipo} = '" & Me.cbTipoconto.SelectedValue & "'"
            End If

            'Tipo registro
            If Me.cbTipreg.SelectedValue <> "E" Then
                strDatiwhere = strDatiwhere & " And {PRINOT.pn_integr} = '" & Me.cbTipreg.SelectedValue & "'"
            End If

            ' Rows that carry a VAT code but have a zero amount are always excluded.
            strDatiwhere = strDatiwhere & " And not ({PRINOT.pn_codiva} <> 0 And {PRINOT.pn_importo} = 0)"


            If NTSCInt(edValuta.Text) <> 0 Then
                If Me.ckSoloMovValuta.Checked = True Then
                    strDatiwhere = strDatiwhere & " And {PRINOT.pn_codvalu} = " & NTSCInt(Me.edValuta.Text).ToString
                Else
                    strDatiwhere = strDatiwhere & " And {ANAGRA.an_valuta} = " & NTSCInt(edValuta.Text).ToString
                End If

            Else
                ' In this branch the entered code is 0, so ticking the box gives
                ' ({ANAGRA.an_valuta} = 0 OR {ANAGRA.an_valuta} = 100), or 99 when the current
                ' currency is "LIT".
                If Me.ckAncheValGem.Checked = True Then
                    strDatiwhere = strDatiwhere & " And ({ANAGRA.an_valuta} = " & NTSCInt(Me.edValuta.Text).ToString
                    If oApp.ValutaCorrente <> "LIT" Then
                        strDatiwhere = strDatiwhere & " OR {ANAGRA.an_valuta} = 100"
                    Else
                        strDatiwhere = strDatiwhere & " OR {ANAGRA.an_valuta} = 99"
                    End If
                    strDatiwhere = strDatiwhere & ")"
                End If
            End If


            'Agente
            If NTSCInt(edAgente.Text) <> 0 Then
                strDatiwhere = strDatiwhere & " And ({Anagra.an_agente}) = " & NTSCInt(edAgente.Text).ToString
            End If


            'SL
            If Me.cbTipostampa.SelectedValue = "C" And _
               Me.ckEscludiMovimentiNoLG.Checked = True Then
                strDatiwhere = strDatiwhere & " And {TABCAUC.tb_stlg} = 'S'"
            End If

            ' The CRM clause goes last, so its " And (...)" restricts every condition built above.
            ComponiFormula = strDatiwhere & strAggwhereCRM


        Catch ex As Exception
            '*** 20107 ***
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""


        End Try


    End Function

End Class
