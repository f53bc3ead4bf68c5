' Shows journal rows in a grid, one entry of dttContiElab at a time, and lets the user step
' through those entries and open or save registrations. Init stores the menu, application and
' company, and InitEntity stores the entity and filter values; both must run before Load, which
' reads dttContiElab and oclePart. Load builds the controls, fetches previous balances and rows
' into dsPngr, and shows or hides columns by print type and currency. It then shows the first
' entry through tlbPrimo_ItemClick. The navigation buttons move nRegPos within 0 to Count-1 and
' call AggiornaGriglia; closing the form calls Salva when the type is "C".
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient


Partial Public Class FRMCGGRPA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' A non-empty Ditta overrides the application's company, so the form can work on a different
    ''' company than the logged-in one. GctlTipoDoc is cleared here and set to the print type only
    ''' later, in Load. The function always returns True.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' The designer size becomes the minimum size, so the form cannot be shrunk below its
        ' layout.
        MinimumSize = Size
        Return True

    End Function

    ''' <summary>
    ''' Only copies the caller's values into form fields and subscribes to the entity's events; no
    ''' data is read until Load. Each call adds another RemoteEvent handler, so calling it twice
    ''' makes GestisciEventiEntity run twice per event. Errors go to GestError and the returned
    ''' message is discarded.
    ''' </summary>
    Overridable Sub InitEntity(ByRef clePart As CLECGPART, ByRef dttConti As DataTable, ByVal bCalcSaldo As Boolean, ByVal strTipork As String, ByVal nCodvalu As Integer, ByVal strDtFielab As String, ByVal nEserccomp As Integer, ByVal nEserccompp As Integer)

        Try

            oclePart = clePart

            dttContiElab = dttConti
            strTipoStampa = strTipork
            nValuta = nCodvalu
            bCalcolaSaldoProgr = bCalcSaldo
            strDatFinelab = strDtFielab
            nEscomp = nEserccomp
            nEscompp = nEserccompp


            ' -9999 is a sentinel for the whole period. bEsTutti is only ever set to True in this
            ' code, and Load later replaces nEscomp with the stored value.
            If nEscomp = -9999 Then bEsTutti = True
            AddHandler oclePart.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)

        Catch ex As Exception

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' The body runs between the two InitControlsBeginEndInit calls. The closing call comes after
    ''' the outer Try, so it runs even when control setup throws.
    ''' </summary>
    Overridable Sub InitControls()

        Dim ErrMsg As String
        Dim strFormatDecimal As String = "#,##0.000000000"

        InitControlsBeginEndInit(Me, False)

        Try
            ' The inner Try swallows image failures, such as a missing ChildImageDir file, so the
            ' toolbar and column setup still runs.
            Try
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbNavigazione.GlyphPath = oApp.ChildImageDir & "\navigazione.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception
            End Try
            'inizializzazioni custom
            tlbMain.NTSSetToolTip()

            'Impostazione delle combo
            Dim dttValue As New DataTable

            ' Source for the pn_chiusecb combo: the grid stores the "cod" value and displays the
            ' "val" text.
            dttValue.Columns.Add("cod", GetType(System.String))
            dttValue.Columns.Add("val", GetType(System.String))

            With dttValue.Rows
                .Add("N", "No")
                .Add("S", "Chiuso periodo")
                .Add("Z", "Z")
                .Add("Y", "Y")
                .Add("R", "R")
            End With
            ' Marks the fixed rows as unchanged so the combo source carries no pending additions.
            dttValue.AcceptChanges()

            ' Each control gets a translated caption from oApp.Tr. Amount fields accept roughly
            ' ±9,999,999,999,999 with 20 characters; the FormatImporti and FormatImpVal formats
            ' are set by the application.
            ckVisvaluta.NTSSetParam(oMenu, oApp.Tr(Me, 128233696488689170, "Vis.Importi in Val."), "S", "N")
            edSaldospunte.NTSSetParam(oMenu, oApp.Tr(Me, 128233696488845446, "Saldo spunte"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            edSaldoV.NTSSetParam(oMenu, oApp.Tr(Me, 128233696489626826, "Saldo in valuta"), oApp.FormatImpVal, 20, -9999999999999D, 9999999999999D)
            edSaldo.NTSSetParam(oMenu, oApp.Tr(Me, 128233696489783102, "Saldo"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            edSaldoIniV.NTSSetParam(oMenu, oApp.Tr(Me, 128230022697332962, "Totale dare"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            edSaldoIni.NTSSetParam(oMenu, oApp.Tr(Me, 128230022697489135, "Totale avere"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)

            grvPngr.NTSSetParam(oMenu, oApp.Tr(Me, 128230022697645308, "VISUALIZZAZIONE PARTITARI"))

            ' Numeric columns use format "0" with a maximum length and an allowed range, for
            ' example 0 to 999999999 for nine-digit counters. The NUMTabe variants also take a
            ' table number.
            pn_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022697801481, "Riga"), "0", 9, 0, 999999999)
            pn_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022697957654, "Data registrazione"), False)
            pn_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022698113827, "Caus."), 86)
            pn_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022698270000, "Num. registraz."), "0", 9)
            pn_descauc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022698426173, "Des. Causale"), 40, False)
            pn_dare.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022698582346, "Dare"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            pn_avere.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022698738519, "Avere"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            pn_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022698894692, "Doc. data"), True)
            pn_alfdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022699050865, "Doc. serie"), CLN__STD.SerieMaxLen, False)
            pn_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022699207038, "Doc. num."), "0", 9, 0, 999999999)
            pn_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022699363211, "Part. anno"), "0", 4, 0, 9999)
            pn_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022699519384, "Part. serie"), CLN__STD.SerieMaxLen, False)
            pn_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022699675557, "Part. num."), "0", 9, 0, 999999999)
            pn_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022699831730, "Descrizione"), 255, True)
            pn_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022699987903, "Controp"), 3)
            pn_numpro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022700144076, "Prot."), "0", 9, 0, 999999999)
            pn_codvalu.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022700300249, "Valuta"), 301)
            pn_dareval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022700456422, "Dare val."), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            pn_avereval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022700612595, "Avere val."), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            pn_dtvaluta.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022700768768, "DT. valuta"), True)
            pn_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022700924941, "Dt. in. c.e."), True)
            pn_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022701081114, "Dt. fin c.e."), True)
            pn_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022701237287, "Dt. ins./modif."), True)
            pn_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022701393460, "Operatore"), 20, True)
            pn_spunta.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230022701549633, "Spunta"), "S", "N")
            pn_dtcomplaf.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022701705806, "Dt. plafond"), True)
            pn_dtcomiva.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022701861979, "Dt. comp IVA"), True)
            ' The exchange rate uses the nine-decimal format declared at the top of this method,
            ' capped at 99,999,999.
            pn_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022702018152, "Cambio"), strFormatDecimal, 20, 0, 99999999)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022702642844, "Descr. valuta"), 40)
            xx_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022702799017, "Descr. controp."), 50)
            xx_saldov.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022702955190, "Saldo valuta"), oApp.FormatImpVal, 20, -9999999999999D, 9999999999999D)
            pn_alfpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022703111363, "Alf.prot"), CLN__STD.SerieMaxLen, False)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022703267536, "Descr conto"), 40)
            xx_saldo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022703579882, "Saldo valuta"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            pn_chiusecb.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230022703736055, "Ch. E/C"), dttValue, "val", "cod")
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130927651299790744, "Ditta"), 0)
            edRegFull.NTSSetParam(oMenu, oApp.Tr(Me, 130453053891796753, "Registrazione completa"), 0, True)

            ' Rows can only be edited, never added or removed, so dsPngr keeps the row set
            ' returned by the entity.
            grvPngr.NTSAllowInsert = False
            grvPngr.NTSAllowDelete = False

            'Inizializzazioni eventuali controlli configurati da designer 
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ErrMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Aborts by closing the form when there are no entries or when either entity load returns
    ''' False. Order matters: the controls must exist before visibility is set, and nRegPos must be
    ''' -1 before the final tlbPrimo call.
    ''' </summary>
    Overridable Sub FRMCGGRPA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dttcon As New DataTable
        Dim ErrMsg As String

        Try

            InitControls()

            ' With no entries there is nothing to navigate, and nRegPos would have no valid value.
            If dttContiElab.Rows.Count = 0 Then
                Me.Close()
                Exit Sub
            End If

            edRegFull.Visible = bVisRegFull

            Me.Cursor = Cursors.WaitCursor

            ' Fills dttSaldiPrec with the previous balances for all entries; a False result ends
            ' the form.
            If oclePart.GetSaldoPrecAllRk(dttSaldiPrec) = False Then
                Me.Close()
                Exit Sub
            End If

            ' -1 means no entry is shown yet. tlbPrimo_ItemClick exits when nRegPos is already 0,
            ' so starting at 0 would skip the first AggiornaGriglia.
            nRegPos = -1

            ' Loads the rows into dsPngr for the print type, the entity's filter and the current
            ' company. -1 is passed as the position argument.
            If oclePart.GetRegRkAll(strTipoStampa, -1, oclePart.strWhere, oclePart.lIITTprinotx, DittaCorrente, dsPngr, bNoModal) = False Then
                Me.Close()
                Exit Sub
            End If
            dcPngr.DataSource = dsPngr.Tables("PRINOT")
            ' Accepting at load time means later RowState changes come only from user edits.
            dsPngr.AcceptChanges()
            grPngr.DataSource = dcPngr

            GctlTipoDoc = strTipoStampa

            ' Spunta, value date and period-date columns, plus the spunte balance and its
            ' commands, apply only to type "C". Other types disable or hide them outright.
            If strTipoStampa <> "C" Then
                pn_spunta.Enabled = False
                pn_dtvaluta.Enabled = False
                pn_datini.Enabled = False
                pn_datfin.Enabled = False
                edSaldospunte.Visible = False
                cmdToglispunte.Visible = False
                cmdCalcspunte.Visible = False
                lbSaldop.Visible = False
                edSaldoIni.Visible = False
            Else
                ' In modal mode the four columns go through GctlSetVisEnab. In non-modal mode they
                ' are simply disabled, matching the read-only setup in ActivatedFirst.
                If bNoModal = False Then
                    GctlSetVisEnab(pn_spunta, False)
                    GctlSetVisEnab(pn_dtvaluta, False)
                    GctlSetVisEnab(pn_datini, False)
                    GctlSetVisEnab(pn_datfin, False)
                Else
                    pn_spunta.Enabled = False
                    pn_dtvaluta.Enabled = False
                    pn_datini.Enabled = False
                    pn_datfin.Enabled = False

                End If
                GctlSetVisEnab(edSaldospunte, True)
                GctlSetVisEnab(cmdToglispunte, True)
                GctlSetVisEnab(cmdCalcspunte, True)
                GctlSetVisEnab(lbSaldop, True)
                GctlSetVisEnab(edSaldoIni, True)
            End If

            ' Runs after the type-based settings and before the currency and type-"A" settings
            ' below.
            GctlSetRoules()

            ' Currency 0 hides every foreign-currency column and total. Otherwise they are shown,
            ' and edSaldoIniV appears only for type "C".
            If nValuta = 0 Then
                ckVisvaluta.Checked = False
                pn_codvalu.Visible = False
                xx_codvalu.Visible = False
                pn_cambio.Visible = False
                pn_dareval.Visible = False
                pn_avereval.Visible = False
                xx_saldov.Visible = False
                edSaldoIniV.Visible = False
                edSaldoV.Visible = False
            Else
                ckVisvaluta.Checked = True
                GctlSetVisEnab(ckVisvaluta, True)
                GctlSetVisEnab(pn_codvalu, True)
                GctlSetVisEnab(xx_codvalu, True)
                GctlSetVisEnab(pn_cambio, True)
                GctlSetVisEnab(pn_dareval, True)
                GctlSetVisEnab(pn_avereval, True)
                GctlSetVisEnab(xx_saldov, True)
                If strTipoStampa = "C" Then
                    GctlSetVisEnab(edSaldoIniV, True)
                Else
                    edSaldoIniV.Visible = False
                End If
                GctlSetVisEnab(edSaldoV, True)
            End If

            ' Type "A" hides all debit and credit columns, in both local and foreign currency, and
            ' disables tlbBancapres.
            If strTipoStampa = "A" Then
                pn_dare.Visible = False
                pn_avere.Visible = False
                pn_dareval.Visible = False
                pn_avereval.Visible = False
                tlbBancapres.Enabled = False
            Else
                GctlSetVisEnab(tlbBancapres, False)
            End If

            ' Keeps the caption as it is at load time, before the first entry is displayed.
            strCaption = Text

            'Setto Scomp in caso di stampa dell'intero periodo
            If nEscomp = -9999 Then
                ' For the whole-period sentinel, the value comes from the TABANAZ record of the
                ' current company. Rows(0) needs the lookup to return a row; otherwise the
                ' exception goes to the Catch below.
                oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S",
                                                        "", dttcon, "", "", "")
                ' From here on nEscomp holds a real value, while bEsTutti stays True to remember
                ' the whole-period request.
                nEscomp = NTSCInt(dttcon.Rows(0)("tb_escomp"))
                dttcon.Clear()
            End If

            ' Shows the first entry: nRegPos goes from -1 to 0 and the grid is filled.
            tlbPrimo_ItemClick(tlbPrimo, Nothing)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Restores the cursor before reporting, since the exception may have skipped the reset
            ' above.
            Me.Cursor = Cursors.Default
            ErrMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs once, after Load. In non-modal mode it makes the view read-only by disabling the spunte
    ''' commands, save and the whole grid.
    ''' </summary>
    Overridable Sub FRMCGGRPA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            If bNoModal Then
                cmdToglispunte.Enabled = False
                cmdCalcspunte.Enabled = False
                tlbSalva.Enabled = False
                grvPngr.Enabled = False
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' For type "C", closing saves pending edits through the same Salva as the toolbar. Exceptions
    ''' are swallowed so that closing is never blocked. The binding source and dataset are released
    ''' afterwards.
    ''' </summary>
    Overridable Sub FRMCGGRPA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Chiudo e distruggo la finestra
            If strTipoStampa = "C" Then
                Salva()
            End If
            dcPngr.Dispose()
            dsPngr.Dispose()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns without refreshing when the first entry is already shown, which avoids reloading the
    ''' grid for nothing.
    ''' </summary>
    Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try

            If nRegPos = 0 Then
                Exit Sub
            End If
            nRegPos = 0
            AggiornaGriglia()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at index 0, so nRegPos never goes negative.
    ''' </summary>
    Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try

            If nRegPos = 0 Then
                Exit Sub
            End If
            nRegPos -= 1
            AggiornaGriglia()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the last index. With 3 entries and nRegPos = 2, the click returns and nothing is
    ''' refreshed.
    ''' </summary>
    Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try

            If nRegPos = dttContiElab.Rows.Count - 1 Then
                Exit Sub
            End If
            nRegPos += 1
            AggiornaGriglia()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Jumps straight to index Count-1; for 3 entries that is 2.
    ''' </summary>
    Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try

            If nRegPos = dttContiElab.Rows.Count - 1 Then
                Exit Sub
            End If
            nRegPos = dttContiElab.Rows.Count - 1
            AggiornaGriglia()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the current row in BSCGPRIN, using the company taken from that row rather than the
    ''' form's company.
    ''' </summary>
    Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim nRowCount As Integer = 0
        Dim nPosRow As Integer = 0
        Dim strParam As String

        Try

            ' With no rows there is no current row to read the date and number from.
            If dsPngr.Tables("PRINOT").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128183390894761633, "Nessuna registrazione da aprire"))
                Exit Sub
            End If

            nRowCount = dsPngr.Tables("PRINOT").Rows.Count
            nPosRow = dcPngr.Position
            ' The parameter is "APRI;" plus the short date and the number padded to six digits;
            ' for example, number 42 becomes "000042".
            strParam = "APRI;" & NTSCDate(grvPngr.NTSGetCurrentDataRow()("pn_datreg")).ToShortDateString & ";" & NTSCInt(grvPngr.NTSGetCurrentDataRow()("pn_numreg")).ToString("000000")

            ' The child runs modally unless the form is non-modal, so the refresh below happens
            ' after the child closes.
            oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", "", NTSCStr(grvPngr.NTSGetCurrentDataRow()("codditt")), "", "", Nothing, strParam, Not bNoModal, True)

            If bNoModal = False Then
                AggiornaGriglia()
                ' The position is restored only if the row count is unchanged. If rows were added
                ' or removed, the old index could point to a different registration.
                If dsPngr.Tables("PRINOT").Rows.Count = nRowCount Then
                    dcPngr.Position = nPosRow
                    grvPngr.SelectRow(nPosRow)
                End If

            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Explicit save. It calls the same Salva that FormClosed runs for type "C".
    ''' </summary>
    Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
