' Validates the form's selections before a print run, shows a single account's notes, and points
' autocomplete for the account fields at a lookup matching the chosen account type. TestPreElabora
' empties two temporary tables, checks the form's ranges and choices, hands the dates and grouping
' choice to oClePart.TestPreElabora, and then asks for confirmation or shows a warning. All three
' methods send any exception to GestError. After that they fall out of the Try, so the Boolean
' functions return False.
Imports SytaVan.CLN__STD


Partial Public Class FRMCGPART
    Inherits FRM__CHIL


#Region "TestPreElabora"

    ''' <summary>
    ''' Returns True only when every check passes and the user does not decline. The ByRef values
    ''' are handed on to oClePart.TestPreElabora together with the company-group filter.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal strDitta As String, _
                                   ByRef strDatregini As String, _
                                   ByRef strDatregfin As String, _
                                   ByRef nEscomp As Integer, _
                                   ByRef strDtulel As String, _
                                   ByRef strAzdoppes As String, _
                                   ByRef nEscompp As Integer) As Boolean

        Try

            'Pulizia tabella temporanea di stampa
            oMenu.ResetTblInstId("TTSTPART", False, oClePart.lIITTstpart)

            'Pulizia tabella di appoggio note di fine pagina per partitario
            oMenu.ResetTblInstId("TTPRINOTX", False, oClePart.lIITTprinotx)

            ' Choosing all exercises ("T") is accepted only with processing type "P". For example,
            ' "T" with "D" is rejected.
            If cbEscomp.SelectedValue = "T" And cbTipoelab.SelectedValue <> "P" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130391937087119288, "Solo per le stampe in 'Prova' è possibile scegliere come esercizio 'Tutti'"))
                Return False
            End If

            ' Codes are compared as integers, so a from-account of 500 with a to-account of 300
            ' stops the run.
            If CLN__STD.NTSCInt(edContoda.Text) > CLN__STD.NTSCInt(edContoa.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128226756546844871, "Il conto iniziale non può essere superiore a quello finale"))
                Return False
            End If

            If CLN__STD.NTSCInt(edAnagenda.Text) > CLN__STD.NTSCInt(edAnagena.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128226756328101871, "Il cod. anagr. generale iniziale non può essere superiore a quello finale"))
                Return False
            End If

            '_______________________________________________________________________________
            'DATE CALCOLATE DALL'ESRCIZIO SELEZIONATO
            '_______________________________________________________________________________

            strDatregini = edDatregini.Text.Trim()
            ' Both dates are trimmed and then passed on for the data-side check.
            strDatregfin = edDatregfin.Text.Trim()

            '___________________________________________________________________________
            'Prepopolamento e controllo su tabella temporanea
            If Not oClePart.TestPreElabora(strDitta, _
                                           optDittesel.Checked, _
                                           CLN__STD.NTSCInt(IIf(opPerGrConto.Checked = True, 1, IIf(opPerGrAnag.Checked = True, 2, IIf(opPerDiConto.Checked = True, 3, 4)))), _
                                           nEscomp, strDatregini, strDatregfin, strDtulel, strAzdoppes, nEscompp, strFiltrodittegruppo) Then
                ' The grouping code passed above is 1, 2, 3 or 4, chosen by the first checked
                ' option button in that order.
                Return False
            End If

            ' A definitive run ("D") with a blank end date needs explicit confirmation, and the
            ' dialog defaults to No.
            If edDatregfin.Text.Trim() = "" And cbTipoelab.SelectedValue = "D" Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128226755306103326, "ATTENZIONE: è stata chiesta una elaborazione definitiva senza indicare la data di fine elaborazione:" + ControlChars.CrLf + _
                          "Come data fine verrà utilizzata la data fine esercizio." + ControlChars.CrLf + _
                          "Se sono state eseguite registrazioni relative all'esercizio selezionato in data" + ControlChars.CrLf + _
                          "successiva a quella di fine esercizio, queste ultime non verranno considerate." + ControlChars.CrLf + _
                          "Proseguire?")) = DialogResult.No Then
                    Return False
                End If
            End If

            ' Group options only trigger a warning and never block the run.
            If opPerGrConto.Checked = True Or opPerGrAnag.Checked = True Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128226754520190976, " Attenzione ! Un partitario di gruppo può essere corretto solo se : " + ControlChars.CrLf + _
             " - le ditte del gruppo hanno stessi codici esercizi e stesse date di fine esercizio per ciascun codice esercizio " + ControlChars.CrLf + _
             " - le ditte hanno lo stesso codice  piano dei conti  nell'anagrafica ditta " + ControlChars.CrLf + _
              " - le ditte del gruppo hanno lo stesso status esercizio e stessi identificativi esercizio corrente ed esercizio precedente "))
            End If

            Return True

        Catch ex As Exception
            ' Execution continues past the Try after this, so the function returns False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try

    End Function
#End Region


#Region "Gestione Note Contabili"
    ''' <summary>
    ''' Returns True on every path without an exception, whether or not notes were shown.
    ''' </summary>
    Public Overridable Function VisualizzaNoteconto() As Boolean
        Dim dtrRecord As New DataTable
        Try
            If strVis_Note_Conto = "N" Then
                Return True                                                         'Non ci sono note conti da visualizzare
            End If
            ' Notes are shown only when the from and to fields give the same account number.
            If CLN__STD.NTSCInt(edContoda.Text) <> CLN__STD.NTSCInt(edContoa.Text) Then
                Return True                                                         'Non ci sono note conti da visualizzare
            End If
            ' Fills dtrRecord with the current company's record for the from-account code.
            oMenu.ValCodiceDb(edContoda.Text, DittaCorrente, "ANAGRA", "N", "", dtrRecord, "", "", "")
            If dtrRecord.Rows.Count = 0 Then
                Return True                                                         'Non ci sono note conti da visualizzare
            End If
            ' Records with an_tipo "S" never show notes.
            If dtrRecord.Rows(0)("an_tipo").ToString = "S" Then
                Return True                                                         'Non ci sono note conti da visualizzare
            End If
            If NTSCStr(dtrRecord.Rows(0)("an_note2")).Trim = "" Then
                Return True                                                         'Non ci sono note conti da visualizzare
            End If
            ' Shows the trimmed an_note2 text in a box titled with the account code.
            NTSBigBox(NTSCStr(dtrRecord.Rows(0)("an_note2")).Trim, oApp.Tr(Me, 128686404046250000, "Note conto |" & edContoda.Text & "|"), 0, True, True, False)
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on the early returns too and empties the rows that the lookup filled.
            dtrRecord.Clear()
        End Try
    End Function


#End Region

#Region " Gestione Autocompletamento"

    ''' <summary>
    ''' Changes only the table name and leaves the actual lookup to the base implementation.
    ''' </summary>
    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
        Try

            ' When neither account field has focus, the caller's table name passes through
            ' unchanged.
            If edContoda.ContainsFocus Or edContoa.ContainsFocus Then
                ' "C", "F" and "S" select the matching restricted lookup, and any other value
                ' falls back to the full ANAGRA table.
                Select Case cbTipoconto.SelectedValue
                    Case "C"
                        strTabName = "ANAGRA_CLI"
                    Case "F"
                        strTabName = "ANAGRA_FOR"
                    Case "S"
                        strTabName = "ANAGRA_SOT"
                    Case Else
                        strTabName = "ANAGRA"
                End Select
            End If

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


#End Region


End Class
