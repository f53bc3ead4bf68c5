' Drives the filter panel of a selection form: it checks typed codes, enables and fills controls
' to match the chosen options, and turns the selections into a report selection formula. The
' Validated handlers pass each value to oClePart and put back OldEditValue when it is refused.
' LeggiDatiDitta picks the company through oMenu, adapts the form to the modules available, loads
' company data and applies defaults. DisabilitaControlli keeps the controls consistent with
' cbTipostampa, cbEscomp, cbTipoelab and edValuta. ComponiFormula reads those controls, the
' strAggwhereCRM field and instance ids held by oClePart, so oClePart must be loaded before it is
' called. Every method hands exceptions to GestError instead of letting them propagate.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

Partial Public Class FRMCGPART
    Inherits FRM__CHIL

#Region " Methods "

  ''' <summary>
  ''' oClePart checks the code against the competence choice in cbEscomp and the year in edEsaltro;
  ''' a refused code is put back to its previous value, and an accepted one shows in lbPuntoatt the
  ''' text that oClePart placed in strRet.
  ''' </summary>
  Public Overridable Sub edPuntoatt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPuntoatt.Validated
        Dim strRet As String = ""

        Try
            If Not oClePart.edPuntoatt_Validated(NTSCInt(edPuntoatt.Text), strRet, cbEscomp.SelectedValue, NTSCInt(edEsaltro.Text)) Then
                edPuntoatt.Text = NTSCStr(edPuntoatt.OldEditValue)
            Else
                lbPuntoatt.Text = strRet
            End If
        Catch ex As Exception
      ' The exception is reported through GestError and not rethrown, so the field keeps whatever
      ' text it had when the failure happened.
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub 'edPuntoatt_Validated

  ''' <summary>
  ''' Same pattern as the punto attenzione handler, but there is no description to show: a value
  ''' refused by oClePart is put back to OldEditValue.
  ''' </summary>
  Public Overridable Sub edEsaltro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEsaltro.Validated
        Try
            If Not oClePart.edEsaltro_Validated(NTSCInt(edEsaltro.Text)) Then
                edEsaltro.Text = NTSCStr(edEsaltro.OldEditValue)
            End If
        Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub 'edEsaltro_Validated

  ''' <summary>
  ''' Esegue il check del controllo testuale del conto fine relativo al range definito
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Public Overridable Sub edContoda_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edContoda.Validated
        Try
            ' Only a non-zero start account is copied, so typing 1200 narrows the range to the
            ' single account 1200, while typing 0 leaves the end account as it was.
            If NTSCInt(edContoda.Text) <> 0 Then 'Se è diverso da 0
                edContoa.Text = edContoda.Text
            End If
        Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

  ''' <summary>
  ''' Steps run in a fixed order: choose the company, adapt the controls to the modules, load
  ''' company data, set the caption, then apply defaults; any failure to get a company or its data
  ''' closes the form before the later steps run.
  ''' </summary>
  Public Overridable Sub LeggiDatiDitta()
        Dim bAnagenseSi As Boolean = False
        Dim bCRMseSi As Boolean = False
        Dim datpar As New DateTime

        Try
            ' Without call parameters the program name passed to CambioDitta is empty; otherwise
            ' the caller's strNomProg is passed on.
            If oCallParams Is Nothing Then
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNCGPART", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bAnagenseSi, bCRMseSi)
            Else
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNCGPART", oCallParams.strNomProg, Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bAnagenseSi, bCRMseSi)
            End If

            ' An empty company code means no company was chosen, so the form closes and nothing
            ' below runs.
            If DittaCorrente = "" Then
                Me.Close()
                Exit Sub
            End If

            ' The company selection frame and the change-company button are offered only when both
            ' flags are true; if either is missing, the choice is fixed to the current company.
            If Not bAnagenseSi Or Not bCRMseSi Then 'Non sono presenti i moduli CRM e Anagena
                optDittacorrente.Checked = True

                fmSelditte.Visible = False

                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
            Else 'Sono presenti i moduli
                GctlSetVisEnab(fmSelditte, True)

                GctlSetVisEnab(tlbCambioDitta, True)
            End If

            'Leggo sul database alcuni dati direttamente dalla ditta
            If Not oClePart.LeggiDatiDitta(DittaCorrente, New DataTable) Then
                ' The DataTable passed to the business layer is created on the spot and not kept,
                ' so only the success flag is used here.
                Me.Close()
                Exit Sub
            End If

            'Titolo della maschera + Codice Ditta
            Text = oMenu.SetCaptionDitt(DittaCorrente, Text)

            'Se è presente il gruppo jnt_anagenaltro
            If Not bAnagenseSi Then
                ' Only the anagen flag drives these controls, whatever the CRM flag is.
                lbAnagen.Visible = False

                edAnagenda.Visible = False
                edAnagena.Visible = False

                opPerDiAnag.Visible = False
                opPerGrAnag.Visible = False
            Else
                GctlSetVisEnab(lbAnagen, True)

                GctlSetVisEnab(edAnagenda, True)
                GctlSetVisEnab(edAnagena, True)

                GctlSetVisEnab(opPerDiAnag, True)
                GctlSetVisEnab(opPerGrAnag, True)
            End If

            'Visualizzo i dati di default sulla maschera
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub 'LeggiDatiDitta

  ''' <summary>
  ''' Later checks read values that earlier blocks may overwrite: for any print type other than C,
  ''' cbEscomp is forced to T and cbTipoelab to P. For type A, ckSaldo is then cleared, the account
  ''' fields go through GctlSetVisEnab, edEsaltro is hidden and the dates become 01/01/1900 to
  ''' today.
  ''' </summary>
  Public Overridable Sub DisabilitaControlli()
    Try
      ' With no print type selected, no control is touched.
      If cbTipostampa.SelectedValue = "" Then
        Exit Sub 'Esco subito
      End If

      If cbEscomp.SelectedValue = "C" Then
        GctlSetVisEnab(ckConsesprec, False)
      Else
        ckConsesprec.Enabled = False
        ckConsesprec.Checked = False
      End If

      ' ckAncheValGem is offered only when no currency is entered and ckSoloMovValuta only when
      ' one is; the other option is switched off and cleared.
      If NTSCInt(edValuta.Text) = 0 Then
        GctlSetVisEnab(ckAncheValGem, False)

        ckSoloMovValuta.Enabled = False
        ckSoloMovValuta.Checked = False
      Else
        ckAncheValGem.Enabled = False
        ckAncheValGem.Checked = False

        GctlSetVisEnab(ckSoloMovValuta, False)
      End If

      If cbTipostampa.SelectedValue = "C" Then
        GctlSetVisEnab(cbEscomp, False)
        GctlSetVisEnab(edDatregini, False)
        GctlSetVisEnab(edPuntoatt, False)
        GctlSetVisEnab(ckOmettiSaldiaZero, False)
        GctlSetVisEnab(cbTipoelab, False)
        GctlSetVisEnab(ckContiConSaldoPrec, False)
        GctlSetVisEnab(ckVisFullReg, False)
      Else
        'Queste condizioni verranno resettate solo quando la stampa non sarà di tipo criterio (C)
        'Nel caso di modifica delle selezioni verranno disabilitate le checkbox/campi relative a queste opzioni
        cbEscomp.SelectedValue = "T"
        cbEscomp.Enabled = False

        edDatregini.Enabled = False
        edDatregini.Text = ""

        edPuntoatt.Enabled = False
        edPuntoatt.Text = "0"

        ckOmettiSaldiaZero.Enabled = False
        ckOmettiSaldiaZero.Checked = False

        ckContiConSaldoPrec.Enabled = False
        ckContiConSaldoPrec.Checked = False

        ckConsesprec.Enabled = False
        ckConsesprec.Checked = False

        ' Because cbTipoelab is forced to P here, the D branch below is reached only for print
        ' type C.
        cbTipoelab.SelectedValue = "P"
        cbTipoelab.Enabled = False

        ckVisFullReg.Enabled = False
        ckVisFullReg.Checked = False

      End If

      If cbTipostampa.SelectedValue = "A" Then
        ckSaldo.Enabled = False
        ckSaldo.Checked = False
      Else
        GctlSetVisEnab(ckSaldo, False)
      End If

      ' Analysis type D clears the dates and balance options and spans every account, from 0 up to
      ' the all-nines end value.
      If cbTipoelab.SelectedValue = "D" Then
        edDatregini.Enabled = False
        edDatregini.Text = ""

        edContoda.Enabled = False
        edContoda.Text = "0"

        edContoa.Enabled = False
        ' The end account is filled with as many 9s as the field's length, so the range covers
        ' every account.
        edContoa.Text = "".PadLeft(edContoa.nMaxLen, "9"c)

        ckOmettiSaldiaZero.Enabled = False
        ckOmettiSaldiaZero.Checked = False

        ckContiConSaldoPrec.Enabled = False
        ckContiConSaldoPrec.Checked = False
      Else
        ' Outside type D, the criterion print type gets its date and balance options back, and the
        ' account range is always offered.
        If cbTipostampa.SelectedValue = "C" Then
          GctlSetVisEnab(edDatregini, False)
          GctlSetVisEnab(ckOmettiSaldiaZero, False)
          GctlSetVisEnab(ckContiConSaldoPrec, False)
        End If

        GctlSetVisEnab(edContoda, False)
        GctlSetVisEnab(edContoa, False)
      End If

      If cbEscomp.SelectedValue = "A" Then   'Se è stata scelta la definitiva abilito la checkbox che visualizza dal datini reg in poi
        GctlSetVisEnab(ckConsesprecNoDop, False)
        edEsaltro.Visible = True
      Else
        ckConsesprecNoDop.Enabled = False
        ckConsesprecNoDop.Checked = False
        edEsaltro.Visible = False  'Se non è l'opzione definitiva nasconde il campo da integrare
      End If

      ' With selection T the start date is 01/01/1900 for non-criterion prints and the first of
      ' January of the current year for type C, the end date is today, and any other selection
      ' blanks both dates.
      If cbEscomp.SelectedValue = "T" Then
        If cbTipostampa.SelectedValue <> "C" Then
          edDatregini.Text = CLN__STD.NTSCDate(IntSetDate("01/01/1900")).ToShortDateString
        Else
          edDatregini.Text = CLN__STD.NTSCDate(IntSetDate("01/01/" & CType(DateTime.Now.Year, String))).ToShortDateString
        End If

        edDatregfin.Text = DateTime.Now.ToShortDateString
      Else
        edDatregini.Text = ""
        edDatregfin.Text = ""
      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' The result joins three parts: the clause for the chosen report, the CRM clause kept in
  ''' strAggwhereCRM and the clause from ceFiltriExt. The competence years arrive as arguments,
  ''' while the accounts, dates of movement and extra filters are read from the controls.
  ''' </summary>
  Public Overridable Function ComponiFormula(ByVal nSelReport As Integer, ByVal strDatregini As String, ByVal strDatregfin As String, ByVal nEscomp As Integer, ByVal nEscompp As Integer, ByVal strAzdoppes As String) As String
    Dim strFormula As String
    Dim strAggWhere As String = ""
    Dim strAggwhereaziende  As String = ""
    Dim strAggPn_evaluta As String = ""

    Try
            ' The field is reset on every call so a CRM clause from an earlier call cannot leak;
            ' it is refilled only for per-account selection by a CRM user with the module.
            strAggwhereCRM = ""

            If opPerDiConto.Checked Then
                If bModuloCRM And bIsCRMUser Then
                    strAggwhereCRM = " And ("

                    ' Example: strAccvis P with lCodorgaOperat 5 and bAmm false yields " And
                    ' (({anagra.an_tipo} = 'C' AND {leads.le_coddest} = 0 And {leads.le_opinc} =
                    ' 5))".
                    If strAccvis <> "T" Then
                        strAggwhereCRM = strAggwhereCRM & "({anagra.an_tipo} = 'C' AND {leads.le_coddest} = 0"

                        Select Case strAccvis
                            Case "P"
                                strAggwhereCRM = strAggwhereCRM & " And {leads.le_opinc} = " & lCodorgaOperat
                            Case "C"
                                ' strRegvis is inserted as it stands inside the brackets; values
                                ' of strAccvis other than P, C and T keep only the type and
                                ' destination test.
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
            End If

            ' Reports 1, 7, 13 and 2, 8, 14 get the same clause: movements up to the end date
            ' within the account range, causals of type R and Z left out, accounts with an_partite
            ' S. Reports 3, 9, 15 use a date range and add year and instance filters.
            Select Case nSelReport
                Case 1, 7, 13
                    strAggWhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ]  And {PRINOT.pn_datreg} <= " & CLN__STD.ConvDataRpt(strDatregfin) & " And {PRINOT.pn_conto} in "
                    ' Account numbers pass through NTSCInt, so the range always holds plain
                    ' integers.
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoda.Text), String) & " to "
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoa.Text), String) & " And {TABCAUC.tb_tipmov} <> 'R' And {TABCAUC.tb_tipmov} <> 'Z' And {anagra.an_partite} = 'S'"
                Case 2, 8, 14
                    strAggWhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ]  And {PRINOT.pn_datreg} <= " & CLN__STD.ConvDataRpt(strDatregfin) & " And {PRINOT.pn_conto} in "
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoda.Text), String) & " to "
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoa.Text), String) & " And {TABCAUC.tb_tipmov} <> 'R' And {TABCAUC.tb_tipmov} <> 'Z' And {anagra.an_partite} = 'S'"
                Case 3, 9, 15
                    strAggWhere = "{PRINOT.codditt} in [" & strFiltrodittegruppo & " ]  And {PRINOT.pn_datreg} in " & CLN__STD.ConvDataRpt(strDatregini)
                    strAggWhere = strAggWhere & " To " & CLN__STD.ConvDataRpt(strDatregfin) & " And {PRINOT.pn_conto} in "
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoda.Text), String) & " to "
                    strAggWhere = strAggWhere & CType(NTSCInt(edContoa.Text), String)
                    'As per WEBTICKET 20468
                    If nEscomp <> -9999 Then
                        strAggWhere &= " And ({PRINOT.pn_escomp} = " & nEscomp.ToString
                        If ckConsesprec.Checked And strAzdoppes = "S" Then
                            strAggWhere &= " OR {PRINOT.pn_escomp} = " & nEscompp.ToString
                        End If
                        If ckConsesprecNoDop.Checked Then   'WEBTICKET 20468 TAG-ACCA
                            strAggWhere &= " OR {PRINOT.pn_escomp}= " & (nEscomp - 1).ToString
                        End If
                        strAggWhere &= ")"
                    End If

                    'AS PER W:WEBTICKET 29236 TAG-ACCA
                    strAggWhere += " And {TTSTPART.instid} = " & oClePart.lIITTstpart
                    If oClePart.bAccorpa Then
                        strAggWhere += " And {PRINOT.instid} = " & oClePart.lIITTprinotx
                    End If

            End Select

            ' The trimmed description is wrapped in * wildcards and quoted by CStrSQL, so it
            ' matches any description containing the text.
            If CStr(edDescr.Text).Trim <> "" Then
                strAggWhere = strAggWhere & " AND {PRINOT.pn_descr} LIKE " & CStrSQL("*" & CStr(edDescr.Text).Trim & "*")
            End If

            'tipoanag()
            If CStr(cbTipoconto.SelectedValue) <> "T" Then
                ' T means every account type; any other code is compared as a quoted literal.
                strAggWhere = strAggWhere & " And {ANAGRA.an_tipo} = '" & CType(cbTipoconto.SelectedValue, String) & "'"
            End If
            'tipo registrazione
            If CStr(cbTipreg.SelectedValue) <> "E" Then
                ' E means every registration type, so no pn_integr filter is added.
                strAggWhere = strAggWhere & " And {PRINOT.pn_integr} = '" & CType(cbTipreg.SelectedValue, String) & "'"
            End If

            'aggiunte per filtri aggiuntivi non previsti per questa specifica formula
            'anagena
            'filtro anagrafe
            If NTSCInt(edAnagenda.Text) <> 0 Or NTSCInt(edAnagena.Text) <> NTSCInt("".PadLeft(edAnagena.nMaxLen, "9"c)) Then
                'attento al filtro su anagena
                strAggWhere = strAggWhere & " And {ANAGRA.an_codanag} IN " & CType(NTSCInt(edAnagenda.Text), String) & " TO " & CType(NTSCInt(edAnagena.Text), String)
            End If
            'filtro valuta
            If NTSCInt(edValuta.Text) <> 0 Then
                ' With a currency entered, the check box chooses between movements in that
                ' currency and accounts held in it.
                If ckSoloMovValuta.Checked Then
                    strAggWhere = strAggWhere & " And {PRINOT.pn_codvalu} = " & CType(NTSCInt(edValuta.Text), String)
                Else 'anche conti valuta gest
                    strAggWhere = strAggWhere & " And {ANAGRA.an_valuta} = " & CType(NTSCInt(edValuta.Text), String)
                End If
            Else
                ' This branch runs only when edValuta is 0, so the clause reads an_valuta = 0 plus
                ' 100 or 99 depending on whether ValutaCorrente is LIT; for example " And
                ' ({ANAGRA.an_valuta} = 0 OR {ANAGRA.an_valuta} = 100)".
                If ckAncheValGem.Checked Then
                    strAggWhere = strAggWhere & " And ({ANAGRA.an_valuta} = " & CType(NTSCInt(edValuta.Text), String)
                    If oApp.ValutaCorrente <> "LIT" Then
                        strAggWhere = strAggWhere & " OR {ANAGRA.an_valuta} = 100"
                    Else
                        strAggWhere = strAggWhere & " OR {ANAGRA.an_valuta} = 99"
                    End If
                    strAggWhere = strAggWhere & ")"
                End If
            End If
            'filtro agente
            If NTSCInt(edAgente.Text) <> 0 Then
                strAggWhere = strAggWhere & " And ({Anagra.an_agente}) = " & CType(NTSCInt(edAgente.Text), String)
            End If
            'filtro punto attenzione
            If NTSCInt(edPuntoatt.Text) <> 0 Then
                ' A zero punto attenzione adds no filter.
                strAggWhere = strAggWhere & " And ({PRINOT.pn_codstsa}) = " & CType(NTSCInt(edPuntoatt.Text), String)
            End If
            'anagena per ditta o per gruppo
            If opPerDiAnag.Checked Or opPerGrAnag.Checked Then
                'attento al filtro su anagena
                strAggWhere = strAggWhere & " And {ANAGRA.an_codanag} in " & CType(NTSCInt(edAnagenda.Text), String) & " to " & CType(NTSCInt(edAnagena.Text), String)
            End If
            ' When ticked, only movements whose causal has tb_stlg S are kept.
            If ckEscludiMovimentiNoLG.Checked Then
                strAggWhere = strAggWhere & " And {TABCAUC.tb_stlg} = 'S'"
            End If

            ' An empty external filter adds nothing; otherwise it is joined with AND.
            Dim strWhere As String = ceFiltriExt.GeneraQueryReport

            If Not strWhere = "" Then
                strWhere = " AND " & strWhere
            End If

            ' The base clause comes first and the CRM and external clauses follow, each carrying
            ' its own leading connective.
            strFormula = strAggWhere & strAggwhereCRM & strWhere

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' After an error an empty formula is returned, the same as the other selection
            ' functions.
            strFormula = "" 'PER ALLINEARSI AL RIUTRNO DELLE ALTRE FUNZIONi di SELEZIONI
    End Try
        Return strFormula

  End Function 'ComponiFormula

#End Region

End Class
