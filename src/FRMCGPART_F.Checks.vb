' Checks the form's inputs before a run, can show the header note of a single chosen account, and
' points account autocomplete at a table that matches the account type. TestPreElabora first
' clears this terminal's earlier work rows, then checks the exercise choice and the account range,
' and copies the trimmed registration dates into its ByRef outputs. It then hands those outputs to
' oClePart.TestPreElabora, which fills the other ByRef values. Any error in the three functions is
' passed to CLN__STD.GestError, and the function then returns False.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE__CZOO

Partial Public Class FRMCGPART_F
    'Dichiarazioni 
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True only when every check passes and, for a definitive run with no end date, the
    ''' user also confirms; it stops at the first failed check.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal strDitta As String, _
                                           ByRef strDatregini As String, ByRef strDatregfin As String, _
                                           ByRef nEscomp As Integer, ByRef strDtulel As String, _
                                           ByRef strAzdoppes As String, ByRef nEscompp As Integer) As Boolean
        Try

            'cancello vecchie elaborazioni legate al terminale
            oMenu.ResetTblInstId("TTSTPART", False, oClePart.lIITTstpart)

            'cancello vecchie elaborazioni legate al terminale
            oMenu.ResetTblInstId("TTPRINOTX", False, oClePart.lIITTprinotx)

            'CONTROLLO CHE PER LE STAMPE DI PROVA NON ABBIANO SCELTO COME ESERCIZIO "TUTTI"

            If cbEscomp.SelectedValue = "T" And cbTipoelab.SelectedValue <> "P" Then
                ' The "T" (all) exercise is accepted only with elaboration type "P"; for example,
                ' "T" with type "D" stops here.
                oApp.MsgBoxErr(oApp.Tr(Me, 130391937087119288, "Solo per le stampe in 'Prova' è possibile scegliere come esercizio 'Tutti'"))
                Return False
            End If

            ' Both codes go through NTSCInt and are compared as integers, so 100 to 50 is refused
            ' while equal codes pass.
            If NTSCInt(edContoda.Text) > NTSCInt(edContoa.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128226756546844871, "Il conto iniziale non può essere superiore a quello finale"))
                Return False
            End If

            ' The dates are set before the business-layer call because that call receives them by
            ' reference and may change them.
            strDatregini = edDatregini.Text.Trim
            strDatregfin = edDatregfin.Text.Trim

            If Not oClePart.TestPreElabora(strDitta, False, 3, nEscomp, strDatregini, strDatregfin, _
                                           strDtulel, strAzdoppes, nEscompp, Me.strFiltrodittegruppo) Then
                ' When oClePart refuses, this form returns without showing a message of its own.
                Return False
            End If

            'avviso l'utente dell'aumento di velocità in caso di registraz. definitiva con data fine non indicata.
            If edDatregfin.Text.Trim = "" And cbTipoelab.SelectedValue = "D" Then
                ' The default answer is No, and answering No cancels the run.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128226755306103326, "ATTENZIONE: è stata chiesta una elaborazione definitiva senza indicare la data di fine elaborazione:" & vbCrLf & _
                                       "Come data fine verrà utilizzata la data fine esercizio." & vbCrLf & _
                                       "Se sono state eseguite registrazioni relative all'esercizio selezionato in data" & vbCrLf & _
                                       "successiva a quella di fine esercizio, queste ultime non verranno considerate." & vbCrLf & _
                                       "Proseguire?")) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            Return True

        Catch Err As Exception

            CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Exit Function here leaves the Boolean result at its default, False.
            Exit Function

        End Try
    End Function
    ''' <summary>
    ''' Shows an account note only when notes are enabled, the range covers one account, the account
    ''' exists, its an_tipo is not "S" and an_note2 is not blank; each of these paths returns True.
    ''' </summary>
    Overridable Function VisualizzaNoteconto() As Boolean

        Dim dtnoteconto As New DataTable
        Try

            If strVis_Note_Conto = "N" Then
                VisualizzaNoteconto = True
                Exit Function
            End If

            ' A range of several accounts has no single note to show.
            If NTSCInt(edContoda.Text) <> NTSCInt(edContoa.Text) Then
                Return True
            End If

            'memorizzo in dtnoteconto la nota di testata del condo richiesto
            oMenu.ValCodiceDb(edContoda.Text, DittaCorrente, "ANAGRA", "N", "", dtnoteconto, "", "", "")

            If dtnoteconto.Rows.Count = 0 Then
                Return True
            End If

            If dtnoteconto.Rows(0).Item("an_tipo").ToString = "S" Then
                Return True
            End If

            If NTSCStr(dtnoteconto.Rows(0).Item("an_note2")).Trim = "" Then
                Return True
            End If

            Me.NTSBigBox(NTSCStr(dtnoteconto.Rows(0).Item("an_note2")).Trim, _
                          oApp.Tr(Me, 128686404046250000, "Note conto |" & edContoda.Text & "|"), 0, True, True, False)

            Return True

        Catch Err As Exception

            ' After logging, the function returns its default, False.
            CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' Runs on both normal and error paths, so the table rows are cleared either way.
            Call dtnoteconto.Clear()

        End Try
    End Function

    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, _
                                      ByVal strDescr As String, _
                                      ByVal IsCrmUser As Boolean, _
                                      ByRef dsOut As System.Data.DataSet) As Boolean

        Try
            ' The table name is replaced only while focus is in one of the two account boxes: "C"
            ' maps to ANAGRA_CLI, "F" to ANAGRA_FOR, "S" to ANAGRA_SOT, and any other value to
            ' ANAGRA.
            If edContoda.ContainsFocus Or edContoa.ContainsFocus Then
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

            ' strTabName is passed ByVal, so the replacement affects only this call to the base.
            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' After logging, the function returns False.
            Exit Function
        End Try

    End Function


End Class
