' Sets up a report-selection child form and starts its printing. On Load it reads business
' settings and table instance ids into oClePart, fills the combo boxes, configures the controls
' and then overrides some defaults. On first activation it can apply a fixed-position parameter
' string passed by a caller and print straight away without user input. On closing it releases the
' table instance ids taken at load. The toolbar handlers pass every print request to Stampa with a
' numeric mode. Each step sends its exceptions to GestError instead of letting them escape the
' event handler.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color

Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports System.Runtime.InteropServices


#End Region

Partial Public Class FRMCGPART_F
    Inherits FRM__CHIL

#Region " Variabili e funzioni generazione "

    ''' <summary>
    ''' Reacts only to remote events this form raised itself, and returns before the base handler if
    ''' not. It then splits TipoEvento on "|" and takes the first ten characters of each segment as
    ''' the event code. For "ABCDEFGHIJ|XY" the overall length check passes, but Substring fails on
    ''' "XY". That exception is caught and logged.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
        Dim oEvento As String
        Dim strListaEventi As String()

        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        End If

        Call MyBase.GestisciEventiEntity(sender, e)

        Try
            ' A string shorter than ten characters cannot hold even one event code, so nothing is
            ' split.
            If e.TipoEvento.Length < 10 Then
                Exit Sub
            End If

            strListaEventi = e.TipoEvento.Split("|"c)
            For i As Integer = 0 To strListaEventi.Length - 1
                oEvento = strListaEventi(i).Substring(0, 10)
            Next

        Catch ex As Exception
            Dim strTmp As String
            ' The text returned by GestError is kept only in a local, so errors here are logged
            ' and otherwise ignored.
            strTmp = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Binds each combo to an in-memory two-column table: "cod" is the value read through
    ''' SelectedValue and "val" is the text shown. Defaults are set only after DataSource and
    ''' ValueMember, because SelectedValue needs both to find the row.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dttEscomp As New DataTable
        Dim dttTipocon As New DataTable
        Dim dttTipreg As New DataTable
        Dim dttTipostampa As New DataTable
        Dim dttTipoordinamento As New DataTable
        Dim dttTipoelab As New DataTable

        Dim strTmp As String
        Try
            dttEscomp.Columns.Add("cod", Type.GetType("System.String"))
            dttEscomp.Columns.Add("val", Type.GetType("System.String"))

            dttEscomp.Rows.Add(New Object() {"T", "Tutti"})
            dttEscomp.Rows.Add(New Object() {"C", "Corrente"})
            dttEscomp.Rows.Add(New Object() {"P", "Precedente"})
            dttEscomp.Rows.Add(New Object() {"A", "Altro"})
            ' Marks the rows as unchanged before binding, so the tables hold no pending additions.
            dttEscomp.AcceptChanges()
            cbEscomp.DataSource = dttEscomp
            cbEscomp.DisplayMember = "val"
            cbEscomp.ValueMember = "cod"
            ' This default does not last: FRMCGPART_Load later sets "T", and a caller's parameter
            ' string can replace it again at first activation.
            cbEscomp.SelectedValue = "C"

            dttTipocon.Columns.Add("cod", Type.GetType("System.String"))
            dttTipocon.Columns.Add("val", Type.GetType("System.String"))
            dttTipocon.Rows.Add(New Object() {"T", "Tutti"})
            dttTipocon.Rows.Add(New Object() {"C", "Clienti"})
            dttTipocon.Rows.Add(New Object() {"F", "Fornitori"})
            dttTipocon.Rows.Add(New Object() {"S", "Sottoconti"})
            dttTipocon.AcceptChanges()
            cbTipoconto.DataSource = dttTipocon
            cbTipoconto.DisplayMember = "val"
            cbTipoconto.ValueMember = "cod"
            cbTipoconto.SelectedValue = "T"

            dttTipreg.Columns.Add("cod", Type.GetType("System.String"))
            dttTipreg.Columns.Add("val", Type.GetType("System.String"))
            dttTipreg.Rows.Add(New Object() {"N", "Normali"})
            dttTipreg.Rows.Add(New Object() {"S", "Integrative"})
            dttTipreg.Rows.Add(New Object() {"E", "Entrambe"})
            dttTipreg.AcceptChanges()
            cbTipreg.DataSource = dttTipreg
            cbTipreg.DisplayMember = "val"
            cbTipreg.ValueMember = "cod"
            cbTipreg.SelectedValue = "N"

            dttTipostampa.Columns.Add("cod", Type.GetType("System.String"))
            dttTipostampa.Columns.Add("val", Type.GetType("System.String"))
            dttTipostampa.Rows.Add(New Object() {"P", "A partite"})
            dttTipostampa.Rows.Add(New Object() {"A", "Solo partite aperte"})
            dttTipostampa.Rows.Add(New Object() {"C", "Cronologico"})
            dttTipostampa.AcceptChanges()
            cbTipostampa.DataSource = dttTipostampa
            cbTipostampa.DisplayMember = "val"
            cbTipostampa.ValueMember = "cod"
            ' Cronologico is the initial report layout; this combo is also marked required in
            ' InitControls.
            cbTipostampa.SelectedValue = "C"

            dttTipoordinamento.Columns.Add("cod", Type.GetType("System.String"))
            dttTipoordinamento.Columns.Add("val", Type.GetType("System.String"))
            dttTipoordinamento.Rows.Add(New Object() {"A", "Alfabetico"})
            dttTipoordinamento.Rows.Add(New Object() {"C", "Codice conto"})
            dttTipoordinamento.AcceptChanges()
            cbOrdinamento.DataSource = dttTipoordinamento
            cbOrdinamento.DisplayMember = "val"
            cbOrdinamento.ValueMember = "cod"
            cbOrdinamento.SelectedValue = "C"

            dttTipoelab.Columns.Add("cod", Type.GetType("System.String"))
            dttTipoelab.Columns.Add("val", Type.GetType("System.String"))
            dttTipoelab.Rows.Add(New Object() {"P", "Prova"})
            dttTipoelab.Rows.Add(New Object() {"D", "Definitiva"})
            dttTipoelab.Rows.Add(New Object() {"R", "Rielaborazione"})
            dttTipoelab.AcceptChanges()
            cbTipoelab.DataSource = dttTipoelab
            cbTipoelab.DisplayMember = "val"
            cbTipoelab.ValueMember = "cod"
            cbTipoelab.SelectedValue = "P"

        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, _
                              oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' All setup runs between InitControlsBeginEndInit(Me, False) and (Me, True). The closing call
    ''' sits outside the Try, so it runs even when configuring a control throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        '---------------------------------------------------------------------------------------
        ' ATTENZIONE!!
        ' LA REGOLA DA SEGUIRE E': il controllo che viene attivato all'avvio della maschera 
        ' deve essere inizializzato dopo.
        ' Se devo inizializzare, all'avvio, il controllo i (vedi esempio), 
        ' inizializzero' il controllo i+1.
        '---------------------------------------------------------------------------------------
        Dim strTmp As String
        Dim i As Integer = 0

        InitControlsBeginEndInit(Me, False)

        Try

            ' Glyph errors are swallowed in their own Try, so a missing image file cannot stop the
            ' control parameters below from being set.
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir + "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir + "\prnscreen.gif"
                tlbStampaGriglia.GlyphPath = oApp.ChildImageDir + "\prngrid.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir + "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 128230022708733591, "Descrizione"), 0, True)
            edEsaltro.NTSSetParam(oMenu, oApp.Tr(Me, 128230022708889764, "Altro esercizio"), "0")
            edContoda.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022709045937, "Da conto"), 3)
            edContoa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022709202110, "A conto"), 3)
            edDatregini.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709358283, "Dal giorno"), True)
            edDatregfin.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709514456, "Al giorno"), True)
            ' Each check box stores "S" when checked and "N" when unchecked. This is the same pair
            ' used by the settings and parameters read elsewhere.
            ckSaldo.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709982975, "Calcola saldi progressivi"), "S", "N")
            ckConsesprecNoDop.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710139148, "Considera eserc. precedente per le ditte in NON doppio esercizio"), "S", "N")
            ckConsesprec.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710295321, "Considera eserc. precedente per le ditte in doppio esercizio"), "S", "N")
            ckVisFullReg.NTSSetParam(oMenu, oApp.Tr(Me, 130453046350865363, "Visualizza registrazione completa"), "S", "N")

            edDataelab.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710451494, "Data elaborazione"), False)
            ckStampadataelab.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710607667, "Stampa data elaborazione"), "S", "N")
            ckStampaDate.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710763840, "Stampa data di compentenza"), "S", "N")
            ckDescrizioneContropartite.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710920013, "Stampa descrizione contropartite"), "S", "N")
            ckUlterioreDescrizione.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711076186, "Stampa ulteriore descrizione"), "S", "N")
            ckOmettiSaldiaZero.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711232359, "Ometti conti con saldi uguali a zero"), "S", "N")
            ckSoloMovValuta.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711388532, "Considera solo i movimenti nella valuta indicata"), "S", "N")
            ckAncheValGem.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711544705, "Considera solo conti con valuta zero e valuta gemella"), "S", "N")
            ckEscludiMovimentiNoLG.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711700878, "Escludi movimenti no L.G."), "S", "N")
            edAgente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022712325570, "Agente"), 69)
            edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022712481743, "Valuta"), 301)

            cbTipreg.NTSSetParam(oApp.Tr(Me, 128230022713262608, "Tipo registrazioni IVA"))
            cbEscomp.NTSSetParam(oApp.Tr(Me, 128230022713418781, "Esercizio di competenza"))
            cbTipoconto.NTSSetParam(oApp.Tr(Me, 128230022713574954, "Tipo conto"))
            cbTipoelab.NTSSetParam(oApp.Tr(Me, 128230022713731127, "Tipo elaborazione"))
            cbTipostampa.NTSSetParam(oApp.Tr(Me, 128230022713887300, "Tipo stampa"))
            cbOrdinamento.NTSSetParam(oApp.Tr(Me, 128230022714043473, "Tipo ordinamento"))

            ckStampaFiltri.NTSSetParam(oMenu, oApp.Tr(Me, 129282366497475011, "Stampa i filtri impostati in maschera in report"), "S", "N")
            ckContiConSaldoPrec.NTSSetParam(oMenu, oApp.Tr(Me, 129707691159229487, "Ometti conti con saldi uguali a zero"), "S", "N")

            ' Attaches the ZOOMTABESCO lookup to the other-exercise field, which is used when
            ' cbEscomp is "A".
            edEsaltro.NTSSetParamZoom("ZOOMTABESCO")

            ' Only these two combos are flagged as required; every other filter may be left at its
            ' default.
            cbTipostampa.NTSSetRichiesto()
            cbEscomp.NTSSetRichiesto()

            ' The script hook runs after all built-in settings, so nothing in this method
            ' overwrites what it changes.
            NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, _
                              oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Order matters here. Settings are read first, then CaricaCombo binds the combos and sets
    ''' their defaults, then InitControls configures the controls. Only after that are ckConsesprec
    ''' and cbEscomp overridden, since CaricaCombo would reset cbEscomp to "C". If any step throws,
    ''' every later step is skipped, including filling the combos.
    ''' </summary>
    Public Overridable Sub FRMCGPART_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTmp As String

        Try
            edDataelab.Text = DateTime.Now.ToShortDateString()

            ' These instance ids stay in oClePart for the whole life of the form and are handed
            ' back in FRMCGPART_FormClosing.
            oClePart.lIITTstpart = oMenu.GetTblInstId("TTSTPART")
            oClePart.lIITTprinotx = oMenu.GetTblInstId("TTPRINOTX")
            ' CBool turns the default "0" into False and "1" into True. A non-numeric value other
            ' than True/False throws, and the rest of Load is abandoned.
            oClePart.bAccorpa = CBool(oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "Accorpa", "0"))
            oClePart.bRicSaldo99 = CBool(oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "RicSaldo99", "0"))
            ' Kept as raw text with default "N", unlike the two Boolean options above.
            strVis_Note_Conto = oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "Vis_Note_Conto", "N")
            ckStampaFiltri.Checked = CBool(oMenu.GetSettingBus("BSCGPART", "RECENT", ".", "StampaFiltriInReport", "0"))
            ckVisFullReg.Checked = CBool(oMenu.GetSettingBus("BSCGPART", "RECENT", ".", "VisFullReg", "0"))

            CaricaCombo()
            InitControls()
            ckConsesprec.Checked = True
            cbEscomp.SelectedValue = "T"
            GctlSetRoules()

        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, _
                                 oApp.ErrorLogFile)

        End Try
    End Sub

    ''' <summary>
    ''' Clears strNomProg, then sets it to "..." only when a caller supplied oCallParams. That
    ''' non-empty value is what later selects automatic printing.
    ''' </summary>
    Public Overridable Sub FRMCGPART_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim strTmp As String

        Try

            oClePart.strNomProg = ""

            LeggiDatiDitta()

            If Not oCallParams Is Nothing Then

                oClePart.strNomProg = "..."

                ' strParam is read at fixed 1-based positions: 1 exercise code, 3-6 other
                ' exercise, 39-48 start date, 50-59 end date, 61-69 and 71-79 account range, 81
                ' filter-request flag.
                cbEscomp.SelectedValue = Mid(oCallParams.strParam, 1, 1)
                If Mid(oCallParams.strParam, 1, 1) = "A" Then
                    ' Only for code "A" is the other exercise taken. It goes through NTSCInt and
                    ' back to text, so "0012" would become "12".
                    edEsaltro.Text = NTSCInt(Mid(oCallParams.strParam, 3, 4)).ToString
                End If
                edDatregini.Text = Trim(Mid(oCallParams.strParam, 39, 10))
                edDatregfin.Text = Trim(Mid(oCallParams.strParam, 50, 10))
                ' Account bounds are converted the same way, dropping leading zeros or padding
                ' from the nine-character slots.
                edContoda.Text = NTSCInt(Mid(oCallParams.strParam, 61, 9)).ToString
                edContoa.Text = NTSCInt(Mid(oCallParams.strParam, 71, 9)).ToString
                ' The flag character must be convertible by CBool, for example "0" or "1".
                ' Otherwise an exception ends the method before the print checks below.
                bPartRichiediFiltri = CBool(Mid(oCallParams.strParam, 81, 1))

            End If

            ' The form is hidden only when a caller passed parameters and did not ask for filters
            ' to be shown. With the flag set, the form stays open for the user to edit the
            ' filters.
            If Not bPartRichiediFiltri And Not oClePart.strNomProg = "" Then
                Me.Visible = False
            End If

            If Not bPartRichiediFiltri And Not oClePart.strNomProg = "" Then
                ' Starts the grid print directly with no click arguments, using the filters just
                ' written into the controls.
                tlbStampaGriglia_ItemClick(tlbStampaGriglia, Nothing)
                '--- Riacendo la Visibility per provocare l'evento Shown 
                '--- necessario per l'applicazione delle Regole
                Me.Visible = True
            End If

        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, _
                                 oApp.ErrorLogFile)

        End Try
    End Sub

    ''' <summary>
    ''' Releases the two table instance ids by the values taken in FRMCGPART_Load. If Load failed
    ''' before assigning them, whatever oClePart holds is passed instead.
    ''' </summary>
    Public Overridable Sub FRMCGPART_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strTmp As String

        Try
            oMenu.ResetTblInstId("TTSTPART", , oClePart.lIITTstpart)
            oMenu.ResetTblInstId("TTPRINOTX", , oClePart.lIITTprinotx)

        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, _
                                 oApp.ErrorLogFile)

        End Try
    End Sub

#End Region 'Variabili e funzioni generazione
#Region " Variabili e funzioni dipendenti dalla maschera "

    '-- Frm__Stand > menù > toolbar standard e personalizzata  

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        ' The print button calls Stampa with mode 1, and the screen-print button below uses mode
        ' 0. Any error is logged so it never leaves the click handler.
        Dim strTmp As String
        Try
            Stampa(1)
        Catch ex As Exception
            strTmp = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim strTmp As String
        Try
            '---- VERIFICA INSERIMENTO DEI CAMPI OBBLIGATORI E STAMPA
            Stampa(0)
        Catch ex As Exception
            ' Failures in Stampa(0), including the required-field check noted above, are routed to
            ' GestError like every other handler.
            strTmp = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


#End Region

End Class
