' Sets up and drives a filter form for a print. On load it reads saved options, fills the combo
' boxes from fixed code/label tables, configures every control, and then applies defaults. On
' first activation it loads the company data. When call parameters are present, it decodes a
' fixed-position parameter string into the filters and may run the grid print at once. On closing
' it releases the table instance ids taken at load and saves the modeless choice. Load must run
' first, because ActivatedFirst, FormClosing and the print handlers use the oClePart values it
' sets; every handler reports exceptions through CLN__STD.GestError instead of letting them
' escape.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms

Partial Public Class FRMCGPART
    Inherits FRM__CHIL

    ''' <summary>
    ''' Handles an entity event only when IsMyThrowRemoteEvent allows it, and hands it to the base
    ''' class first. The event type may hold several '|'-separated parts, and the first 10
    ''' characters of each part are tested in turn.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim strMessErr As String
        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        Else
            MyBase.GestisciEventiEntity(sender, e)
        End If
        Try
            ' Only the whole string is checked for length, not each part. For example,
            ' "ABCDEFGHIJ|XY" passes this test, but Substring(0, 10) on "XY" throws, and the Catch
            ' below reports the exception.
            If e.TipoEvento.Length < 10 Then Exit Sub
            Dim evt() As String = e.TipoEvento.Split("|"c)
            Dim i As Integer
            For i = 0 To evt.Length - 1
                Select Case evt(i).Substring(0, 10)

                End Select
            Next
        Catch ex As Exception
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' Binds each combo to a two-column DataTable. The "cod" column is the stored value
    ''' (ValueMember) and "val" is the shown text (DisplayMember); SelectedValue then picks the
    ''' starting row by its code.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim strMessErr As String
        Try

            Dim dttEscomp As New DataTable
            Dim dttTipocon As New DataTable
            Dim dttTipreg As New DataTable
            Dim dttTipostampa As New DataTable
            Dim dttTipoordinamento As New DataTable
            Dim dttTipoelab As New DataTable

            dttEscomp.Columns.Add("cod", GetType(String))
            dttEscomp.Columns.Add("val", GetType(String))
            dttEscomp.Rows.Add(New Object() {"T", "Tutti"})
            dttEscomp.Rows.Add(New Object() {"C", "Corrente"})
            dttEscomp.Rows.Add(New Object() {"P", "Precedente"})
            dttEscomp.Rows.Add(New Object() {"A", "Altro"})
            ' AcceptChanges marks the added rows as unchanged, so the table starts with no pending
            ' edits.
            dttEscomp.AcceptChanges()
            cbEscomp.DataSource = dttEscomp
            cbEscomp.DisplayMember = "val"
            cbEscomp.ValueMember = "cod"
            ' This default is replaced: FRMCGPART_Load sets cbEscomp to "T" after this method
            ' runs.
            cbEscomp.SelectedValue = "C"


            dttTipocon.Columns.Add("cod", GetType(String))
            dttTipocon.Columns.Add("val", GetType(String))
            dttTipocon.Rows.Add(New Object() {"T", "Tutti"})
            dttTipocon.Rows.Add(New Object() {"C", "Clienti"})
            dttTipocon.Rows.Add(New Object() {"F", "Fornitori"})
            dttTipocon.Rows.Add(New Object() {"S", "Sottoconti"})
            dttTipocon.AcceptChanges()
            cbTipoconto.DataSource = dttTipocon
            cbTipoconto.DisplayMember = "val"
            cbTipoconto.ValueMember = "cod"
            cbTipoconto.SelectedValue = "T"

            dttTipreg.Columns.Add("cod", GetType(String))
            dttTipreg.Columns.Add("val", GetType(String))
            dttTipreg.Rows.Add(New Object() {"N", "Normali"})
            dttTipreg.Rows.Add(New Object() {"S", "Integrative"})
            dttTipreg.Rows.Add(New Object() {"E", "Entrambe"})
            dttTipreg.AcceptChanges()
            cbTipreg.DataSource = dttTipreg
            cbTipreg.DisplayMember = "val"
            cbTipreg.ValueMember = "cod"
            cbTipreg.SelectedValue = "N"

            dttTipostampa.Columns.Add("cod", GetType(String))
            dttTipostampa.Columns.Add("val", GetType(String))
            dttTipostampa.Rows.Add(New Object() {"P", "A partite"})
            dttTipostampa.Rows.Add(New Object() {"A", "Solo partite aperte"})
            dttTipostampa.Rows.Add(New Object() {"C", "Cronologico"})
            dttTipostampa.AcceptChanges()
            cbTipostampa.DataSource = dttTipostampa
            cbTipostampa.DisplayMember = "val"
            cbTipostampa.ValueMember = "cod"
            cbTipostampa.SelectedValue = "C"

            dttTipoordinamento.Columns.Add("cod", GetType(String))
            dttTipoordinamento.Columns.Add("val", GetType(String))
            dttTipoordinamento.Rows.Add(New Object() {"A", "Alfabetico"})
            dttTipoordinamento.Rows.Add(New Object() {"C", "Codice conto"})
            dttTipoordinamento.AcceptChanges()
            cbOrdinamento.DataSource = dttTipoordinamento
            cbOrdinamento.DisplayMember = "val"
            cbOrdinamento.ValueMember = "cod"
            cbOrdinamento.SelectedValue = "C"

            dttTipoelab.Columns.Add("cod", GetType(String))
            dttTipoelab.Columns.Add("val", GetType(String))
            dttTipoelab.Rows.Add(New Object() {"P", "Prova"})
            dttTipoelab.Rows.Add(New Object() {"D", "Definitiva"})
            dttTipoelab.Rows.Add(New Object() {"R", "Rielaborazione"})
            dttTipoelab.AcceptChanges()
            cbTipoelab.DataSource = dttTipoelab
            cbTipoelab.DisplayMember = "val"
            cbTipoelab.ValueMember = "cod"
            cbTipoelab.SelectedValue = "P"

        Catch ex As Exception
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Configures the toolbar and every input control once. The InitControlsBeginEndInit calls with
    ''' False and then True bracket the setup; both sit outside the Try, so the closing call still
    ''' runs when a step inside fails.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim strMessErr As String
        InitControlsBeginEndInit(Me, False)
        Dim iCont As Integer = 0
        Try

            ' Glyph loading has its own empty Catch, so a missing image file does not stop the
            ' rest of the control setup.
            Try
                Me.tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                Me.tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                Me.tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            Me.tlbMain.NTSSetToolTip()

            ' Each caption comes from oApp.Tr, which takes a numeric id and the text given as its
            ' default.
            Me.edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 128230022708733591, "Descrizione"), 0, True)
            Me.edEsaltro.NTSSetParam(oMenu, oApp.Tr(Me, 128230022708889764, "Altro esercizio"), "0")
            Me.edContoda.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022709045937, "Da conto"), 3)
            Me.edContoa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022709202110, "A conto"), 3)
            Me.edDatregini.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709358283, "Dal giorno"), True)
            Me.edDatregfin.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709514456, "Al giorno"), True)
            Me.optDittesel.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709670629, "Seleziona ditte"), "S")
            Me.optDittacorrente.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709826802, "Ditta corrente"), "N")
            Me.ckSaldo.NTSSetParam(oMenu, oApp.Tr(Me, 128230022709982975, "Calcola saldi progressivi"), "S", "N")
            Me.ckConsesprecNoDop.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710139148, "Considera eserc. precedente per le ditte in NON doppio esercizio"), "S", "N")
            Me.ckConsesprec.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710295321, "Considera eserc. precedente per le ditte in doppio esercizio"), "S", "N")
            Me.ckVisFullReg.NTSSetParam(oMenu, oApp.Tr(Me, 130453046350865363, "Visualizza registrazione completa"), "S", "N")
            Me.edDataelab.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710451494, "Data elaborazione"), False)
            Me.ckStampadataelab.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710607667, "Stampa data elaborazione"), "S", "N")
            Me.ckStampaDate.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710763840, "Stampa data di compentenza"), "S", "N")
            Me.ckDescrizioneContropartite.NTSSetParam(oMenu, oApp.Tr(Me, 128230022710920013, "Stampa descrizione contropartite"), "S", "N")
            Me.ckUlterioreDescrizione.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711076186, "Stampa ulteriore descrizione"), "S", "N")

            Me.ckOmettiSaldiaZero.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711232359, "Ometti conti con saldi uguali a zero"), "S", "N")
            Me.ckSoloMovValuta.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711388532, "Considera solo i movimenti nella valuta indicata"), "S", "N")
            Me.ckAncheValGem.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711544705, "Considera solo conti con valuta zero e valuta gemella"), "S", "N")
            Me.ckEscludiMovimentiNoLG.NTSSetParam(oMenu, oApp.Tr(Me, 128230022711700878, "Escludi movimenti no L.G."), "S", "N")

            Me.edAnagena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022711857051, "Da anagraf. generale"), 7)
            Me.edAnagenda.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022712013224, "A anagraf. generale"), 7)
            Me.edPuntoatt.NTSSetParam(oMenu, oApp.Tr(Me, 128230022712169397, "Punto attività"), "0", 4, 0, 9999)
            Me.edAgente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022712325570, "Agente"), 69)
            Me.edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022712481743, "Valuta"), 301)

            ' The four option buttons carry the values "1" to "4", which is how the chosen
            ' grouping is told apart.
            Me.opPerDiConto.NTSSetParam(oMenu, oApp.Tr(Me, 128230022712637916, "Per Ditta/conto"), "1")
            Me.opPerGrConto.NTSSetParam(oMenu, oApp.Tr(Me, 128230022712794089, "Per Gruppo az./conto"), "2")
            Me.opPerDiAnag.NTSSetParam(oMenu, oApp.Tr(Me, 128230022712950262, "Per Ditta/Cod.anagr.gen."), "3")
            Me.opPerGrAnag.NTSSetParam(oMenu, oApp.Tr(Me, 128230022713106435, "Per Gruppo az./Cod.anagr.gen."), "4")

            Me.cbTipreg.NTSSetParam(oApp.Tr(Me, 128230022713262608, "Tipo registrazioni IVA"))
            Me.cbEscomp.NTSSetParam(oApp.Tr(Me, 128230022713418781, "Esercizio di competenza"))
            Me.cbTipoconto.NTSSetParam(oApp.Tr(Me, 128230022713574954, "Tipo conto"))
            Me.cbTipoelab.NTSSetParam(oApp.Tr(Me, 128230022713731127, "Tipo elaborazione"))
            Me.cbTipostampa.NTSSetParam(oApp.Tr(Me, 128230022713887300, "Tipo stampa"))
            Me.cbOrdinamento.NTSSetParam(oApp.Tr(Me, 128230022714043473, "Tipo ordinamento"))

            Me.ckStampaFiltri.NTSSetParam(oMenu, oApp.Tr(Me, 129282366497475011, "Stampa i filtri impostati in maschera in report"), "S", "N")
            Me.ckContiConSaldoPrec.NTSSetParam(oMenu, oApp.Tr(Me, 129707691159229487, "Ometti conti con saldi uguali a zero"), "S", "N")

            'INIZIALIZZAZIONE DEL CONTROLLO DEI FILTRI AVANZATI.
            Me.ceFiltriExt.NTSSetParam(oMenu, oApp.Tr(Me, 130415887234173832, "Filtri Estesi"), "BSCGPART", New CLE__CLDP())
            'aggiunta delle tabelle di anagrafica ai filtri estesi
            Me.ceFiltriExt.AggiungiTabella("ANAGRA")
            ' The tables must be added before InizializzaFiltri, which runs once the list is
            ' complete.
            Me.ceFiltriExt.AggiungiTabella("PRINOT")
            Me.ceFiltriExt.AggiungiTabella("TABCAUC")
            Me.ceFiltriExt.InizializzaFiltri()

            Me.edEsaltro.NTSSetParamZoom("ZOOMTABESCO")

            ' Marks the print-type and year combos as required fields.
            Me.cbTipostampa.NTSSetRichiesto()
            Me.cbEscomp.NTSSetRichiesto()

            ' Runs the "InitControls" script hook last, so a script sees every control already
            ' configured.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub
    Public Overridable Sub FRMCGPART_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMessErr As String
        Try
            Me.tsPart.SelectedTabPageIndex = 0
            Me.edDataelab.Text = DateTime.Now.ToShortDateString
            ' The instance ids obtained here are kept on oClePart and given back in
            ' FRMCGPART_FormClosing with the same table names.
            oClePart.lIITTstpart = oMenu.GetTblInstId("TTSTPART", False)
            oClePart.lIITTprinotx = oMenu.GetTblInstId("TTPRINOTX", False)
            ' Settings read with a "0" default are assigned to Boolean members or properties.
            ' FormClosing stores "-1" or "0" for ChildNoModal, so a saved "-1" reads back as
            ' checked.
            oClePart.bAccorpa = oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "Accorpa", "0", " ", "0")
            oClePart.bRicSaldo99 = oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "RicSaldo99", "0", " ", "0")

            strVis_Note_Conto = oMenu.GetSettingBus("BSCGPART", "OPZIONI", ".", "Vis_Note_Conto", "N", " ", "N")

            'SETTAGGI DI PROGRAMMA-VARIABILI D'AMBIENTE
            Me.ckStampaFiltri.Checked = oMenu.GetSettingBus("BSCGPART", "RECENT", ".", "StampaFiltriInReport", "0", " ", "0")
            Me.ckVisFullReg.Checked = oMenu.GetSettingBus("BSCGPART", "RECENT", ".", "VisFullReg", "0", " ", "0")
            Me.tlbNoModal.Checked = oMenu.GetSettingBus("BSCGPART", "RECENT", ".", "ChildNoModal", "0", " ", "0")

            ' When the Accorpa option is on, the modeless choice is forced off and locked,
            ' whatever value was saved.
            If oClePart.bAccorpa Then
                Me.tlbNoModal.Checked = False
                Me.tlbNoModal.Enabled = False
            End If

            CaricaCombo()
            InitControls()

            ' These values replace the defaults from CaricaCombo ("C" becomes "T") and set
            ' ckConsesprec on.
            Me.ckConsesprec.Checked = True
            Me.cbEscomp.SelectedValue = "T"

            ' Setta tutti i controlli compreso il tab principale
            Me.GctlSetRoules()

        Catch ex As Exception
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once, on the first activation. oClePart.strNomProg works as the flag for "called with
    ''' parameters": it is emptied here and set to "..." only when oCallParams exists.
    ''' </summary>
    Public Overridable Sub FRMCGPART_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim strMessErr As String
        Dim iAnno As Integer
        Try
            'CARICA DATI LEGATI ALLA DITTA ------------------------------------------------
            oClePart.strNomProg = ""

            LeggiDatiDitta()

            If oCallParams Is Nothing = False Then
                oClePart.strNomProg = "..."
                ' strParam is read by 1-based Mid positions: character 1 is the cbEscomp code, 3-6
                ' a year used only when that code is "A", 39-48 and 50-59 the from/to dates, 61-69
                ' and 71-79 the from/to accounts, and 81 the request-filters flag. For example, a
                ' string beginning "A 2023" selects "A" and puts 2023 in edEsaltro.
                Me.cbEscomp.SelectedValue = Mid(oCallParams.strParam, 1, 1)
                If Mid(oCallParams.strParam, 1, 1) = "A" Then
                    iAnno = NTSCInt(Mid(oCallParams.strParam, 3, 4))
                    Me.edEsaltro.Text = iAnno.ToString
                End If
                ' Trim removes the padding around dates that are shorter than their 10-character
                ' slots.
                Me.edDatregini.Text = Trim(Mid(oCallParams.strParam, 39, 10))
                Me.edDatregfin.Text = Trim(Mid(oCallParams.strParam, 50, 10))
                ' NTSCInt turns the 9-character account slot into a number, so leading zeros or
                ' padding are dropped before it is shown.
                Me.edContoda.Text = NTSCInt(Mid(oCallParams.strParam, 61, 9)).ToString
                Me.edContoa.Text = NTSCInt(Mid(oCallParams.strParam, 71, 9)).ToString
                bPartRichiediFiltri = Mid(oCallParams.strParam, 81, 1)
            End If

            'SE PASSATI PARAMETRI DI CHIAMATA 
            'CON RICHIESTA FILTRI=NO-->ESEGUE STAMPA IN GRIGLIA  
            If bPartRichiediFiltri = False And oClePart.strNomProg <> "" Then
                ' Hides the form before printing when parameters were passed and filter entry is
                ' off, so the filter window does not show during the print.
                Me.Visible = False
            End If
            ' Runs the grid print handler directly, as if the toolbar item were clicked, then
            ' shows the form again.
            If bPartRichiediFiltri = False And oClePart.strNomProg <> "" Then
                tlbStampaGriglia_ItemClick(tlbStampaGriglia, Nothing)
                Me.Visible = True
            End If

        Catch ex As Exception
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Gives back both table instance ids taken in FRMCGPART_Load, then saves the modeless checkbox
    ''' as "-1" or "0" for the next load to read.
    ''' </summary>
    Public Overridable Sub FRMCGPART_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            oMenu.ResetTblInstId("TTSTPART", False, oClePart.lIITTstpart)
            oMenu.ResetTblInstId("TTPRINOTX", False, oClePart.lIITTprinotx)

            If Me.tlbNoModal.Checked Then
                oMenu.SaveSettingBus("BSCGPART", "RECENT", ".", "ChildNoModal", "-1", " ", "NS.", "...", "...")
            Else
                oMenu.SaveSettingBus("BSCGPART", "RECENT", ".", "ChildNoModal", "0", " ", "NS.", "...", "...")
            End If
        Catch ex As Exception
            Dim strMessErr As String
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs Stampa with argument 1.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch ex As Exception
            Dim strMessErr As String
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Runs Stampa with argument 0.
    ''' </summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            Dim strMessErr As String
            strMessErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
