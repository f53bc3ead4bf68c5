''' <summary>"Stampa su griglia" and the grid of the statements.</summary>
Public Class GrigliaTests
    Inherits ProgramTest

    ''' <summary>The table the grid shows its rows in.</summary>
    Private Shared Function Tabella(ByVal g As FRMCGGRPA) As DataGridView
        ' GetField looks up the non-public instance field "Table" declared on GridControl, and the
        ' value read from g.grPngr is cast to DataGridView; if the field is absent GetField
        ' returns Nothing and GetValue throws, and a value of another type makes CType throw
        ' InvalidCastException.
        Return CType(GetType(DevExpress.XtraGrid.GridControl).GetField("Table", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(g.grPngr), DataGridView)
    End Function

    ''' <summary>Clicks the cell of the grid, as the user does.</summary>
    Private Shared Sub Clic(ByVal g As FRMCGGRPA, ByVal strColonna As String, ByVal nRiga As Integer)
        Dim dgv As DataGridView = Tabella(g)
        ' With cutOverflow False the rectangle covers the whole cell in the DataGridView's client
        ' coordinates; for a row not on screen it is empty, so the click would land at the grid's
        ' origin.
        Dim r As Drawing.Rectangle = dgv.GetCellDisplayRectangle(dgv.Columns(strColonna).Index, nRiga, False)
        ' Integer division aims at the cell centre: a cell at X=100 with Width 81 is clicked at
        ' x=140.
        ClicSu(dgv, New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
    End Sub

    Private Function Valore(ByVal strSql As String, ByVal ParamArray args() As Object) As Object
        ' The arguments go as they are to oApp.ExecuteScalar and the result comes back as Object,
        ' so the assertions compare boxed database values such as Long counts or dates.
        Return oApp.ExecuteScalar(strSql, args)
    End Function

    <Test>
    Public Sub LeVerificheDeiFiltriNonApronoLaGriglia()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' Each click is set up to fail one check, and the lines after it undo that cause before
        ' setting up the next, so the six messages arrive in this order and no grid opens.
        frm.cbOrdinamento.SelectedValue = "A"
        frm.tlbStampaGriglia.PerformClick()
        ' Definitive elaboration with the current year raises the second message.
        frm.cbOrdinamento.SelectedValue = "C"
        frm.cbEscomp.SelectedValue = "C"
        frm.cbTipoelab.SelectedValue = "D"
        frm.tlbStampaGriglia.PerformClick()
        frm.cbTipoelab.SelectedValue = "P"
        frm.cbEscomp.SelectedValue = "T"
        ' Restoring "P" and "T" and then clearing the start date trips the rule that "T" needs
        ' both dates.
        frm.edDatregini.Text = ""
        frm.tlbStampaGriglia.PerformClick()
        ' A start date one month after the end date.
        frm.edDatregini.Text = New Date(2026, 6, 1).ToShortDateString
        frm.edDatregfin.Text = New Date(2026, 5, 1).ToShortDateString
        frm.tlbStampaGriglia.PerformClick()
        frm.edDatregfin.Text = Now.ToShortDateString
        ' Starting account 2000 above ending account 1000.
        frm.edContoda.Text = "2000"
        frm.edContoa.Text = "1000"
        frm.tlbStampaGriglia.PerformClick()
        frm.edContoda.Text = "0"
        frm.edContoa.Text = "999999999"
        ' With a valid range, a description matching no account leaves nothing to process.
        frm.edDescr.Text = "nessuna descrizione"
        frm.tlbStampaGriglia.PerformClick()
        Assert.AreEqual(New String() {"Non e' possibile visualizzare i dati in griglia in ordine alfabetico",
                                      "Non è possibile selezionare un tipo di stampa 'Definitiva' su griglia",
                                      "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'",
                                      "La data iniziale non può essere superiore a quella finale.",
                                      "Il conto iniziale non può essere superiore a quello finale",
                                      "Nessun conto da elaborare/stampare"}, oApp.Messaggi.ToArray)
    End Sub

    <Test>
    Public Sub LeVerificheDellaPaginaUnicaNonApronoLaGriglia()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        frm.cbOrdinamento.SelectedValue = "A"
        frm.tlbStampaGriglia.PerformClick()
        frm.cbOrdinamento.SelectedValue = "C"
        ' The single-page form checks the ordering first, then the missing end date under its
        ' default "T".
        frm.edDatregfin.Text = ""
        frm.tlbStampaGriglia.PerformClick()
        Assert.AreEqual(New String() {"Non e' possibile visualizzare i dati in griglia in ordine alfabetico",
                                      "Le date di inizio/fine elaborazione sono obbligatorie quando si seleziona come esercizio 'Tutti'"}, oApp.Messaggi.ToArray)
    End Sub

    <Test>
    Public Sub OmettiContiASaldoZeroSaltaIlPrimoConto()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' In current-year mode with zero-balance accounts left out only seven accounts remain, and
        ' the first shown is 1002.
        frm.cbEscomp.SelectedValue = "C"
        frm.ckOmettiSaldiaZero.Checked = True
        InGriglia(frm, Sub(g)
                           Assert.AreEqual("Conto 1 / 7", g.lbContocount.Text)
                           StringAssert.Contains("1002 - Cliente Beta USA", g.lbConto.Text)
                       End Sub)
    End Sub

    <Test>
    Public Sub LaGrigliaCronologicaMostraIlPrimoContoConISaldi()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           ' The default run has eight accounts with 1001 first, three movements,
                           ' opening balance 1220 and closing balance 0.
                           Assert.AreEqual("Conto 1 / 8", g.lbContocount.Text)
                           StringAssert.Contains("1001 - Cliente Alfa", g.lbConto.Text)
                           Assert.AreEqual(3, g.dsPngr.Tables("PRINOT").Rows.Count)
                           Assert.AreEqual(1220D, CLN__STD.NTSCDec(g.edSaldoIni.Text))
                           Assert.AreEqual(0D, CLN__STD.NTSCDec(g.edSaldo.Text))
                           ' xx_saldo on registration 1 is 1830, that is 610 above the opening
                           ' 1220; the window title ends with the account shown.
                           Assert.AreEqual(1830D, g.dsPngr.Tables("PRINOT").Select("pn_numreg = 1")(0)!xx_saldo)
                           StringAssert.EndsWith("1001 - Cliente Alfa", g.Text)
                       End Sub)
    End Sub

    <Test>
    Public Sub APartiteIlSaldoStaSullUltimaRigaDiOgniPartita()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbTipostampa.SelectedValue = "P"
        InGriglia(frm, Sub(g)
                           Dim t As DataTable = g.dsPngr.Tables("PRINOT")
                           ' By partite the grid holds four rows and hides the opening balance,
                           ' and the 2025 partita's row for registration 1 carries xx_saldo 0.
                           Assert.AreEqual(4, t.Rows.Count)
                           Assert.IsFalse(g.edSaldoIni.Visible)
                           Assert.AreEqual(0D, CLN__STD.NTSCDec(g.edSaldo.Text))
                           Assert.AreEqual(0D, t.Select("pn_numreg = 1 AND pn_annpar = 2025")(0)!xx_saldo)
                           ' The last account here is 2001 with balance -800, while the
                           ' chronological run ends on 3004, so this mode shows fewer accounts.
                           g.tlbUltimo.PerformClick()
                           StringAssert.Contains("2001 - Fornitore Gamma", g.lbConto.Text)
                           Assert.AreEqual(-800D, CLN__STD.NTSCDec(g.edSaldo.Text))
                       End Sub)
    End Sub

    <Test>
    Public Sub SoloPartiteAperteSaltaIContiSenzaPartiteAperte()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbTipostampa.SelectedValue = "A"
        InGriglia(frm, Sub(g)
                           ' Print type "A" starts on 1002 with two rows and balance 500, hides
                           ' pn_dare and disables tlbBancapres.
                           StringAssert.Contains("1002 - Cliente Beta USA", g.lbConto.Text)
                           Assert.AreEqual(2, g.dsPngr.Tables("PRINOT").Rows.Count)
                           Assert.AreEqual(500D, CLN__STD.NTSCDec(g.edSaldo.Text))
                           Assert.IsFalse(g.pn_dare.Visible)
                           Assert.IsFalse(g.tlbBancapres.Enabled)
                       End Sub)
    End Sub

    <Test>
    Public Sub InValutaMostraImportiESaldiInValuta()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Digita(frm.edValuta, "200")
        InGriglia(frm, Sub(g)
                           ' Currency 200 leaves one account with the currency view on and a
                           ' currency balance of 550; unchecking ckVisvaluta hides both the
                           ' currency column and that balance.
                           Assert.AreEqual("Conto 1 / 1", g.lbContocount.Text)
                           Assert.IsTrue(g.ckVisvaluta.Checked)
                           Assert.IsTrue(g.pn_dareval.Visible)
                           Assert.AreEqual(550D, CLN__STD.NTSCDec(g.edSaldoV.Text))
                           g.ckVisvaluta.Checked = False
                           Assert.IsFalse(g.pn_dareval.Visible)
                           Assert.IsFalse(g.edSaldoV.Visible)
                       End Sub)
    End Sub

    <Test>
    Public Sub SiScorronoIContiAvantiEIndietro()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           ' Navigation keeps "Conto n / 8" in step: next gives 2, last gives 8
                           ' (3004), previous 7 and first 1.
                           g.tlbSuccessivo.PerformClick()
                           Assert.AreEqual("Conto 2 / 8", g.lbContocount.Text)
                           g.tlbUltimo.PerformClick()
                           Assert.AreEqual("Conto 8 / 8", g.lbContocount.Text)
                           StringAssert.Contains("3004 - Cassa", g.lbConto.Text)
                           g.tlbPrecedente.PerformClick()
                           Assert.AreEqual("Conto 7 / 8", g.lbContocount.Text)
                           g.tlbPrimo.PerformClick()
                           Assert.AreEqual("Conto 1 / 8", g.lbContocount.Text)
                       End Sub)
    End Sub

    <Test>
    Public Sub LeSpunteSalvateTolteECalcolate()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        InGriglia(frm, Sub(g)
                           ' The click ticks row 0, tlbSalva writes 'S' to the 2026 prinot row of
                           ' registration 1 for account 1001, and the ticked total then reads
                           ' -610.
                           Clic(g, "pn_spunta", 0)
                           g.tlbSalva.PerformClick()
                           Assert.AreEqual("S", Valore("SELECT pn_spunta FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2026"))
                           g.cmdCalcspunte.PerformClick()
                           Assert.AreEqual(-610D, CLN__STD.NTSCDec(g.edSaldospunte.Text))
                           ' Removing ticks clears every 'S' of account 1001 in 2026 and zeroes
                           ' the ticked total.
                           g.cmdToglispunte.PerformClick()
                           Assert.AreEqual(0L, Valore("SELECT count(*) FROM prinot WHERE codditt = 'DEMO' AND pn_conto = 1001 AND pn_escomp = 2026 AND pn_spunta = 'S'"))
                           Assert.AreEqual(0D, CLN__STD.NTSCDec(g.edSaldospunte.Text))
                       End Sub)
        ' The 2025 row of the same registration keeps its 'S', so removing ticks stays within the
        ' year shown.
        Assert.AreEqual("S", Valore("SELECT pn_spunta FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2025"))
    End Sub

    <Test>
    Public Sub LaSpuntaSiSalvaLasciandoLaRiga()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        InGriglia(frm, Sub(g)
                           Clic(g, "pn_spunta", 0)
                           ' Clicking a cell of row 1 leaves row 0, and that alone writes the
                           ' pending tick to prinot.
                           Clic(g, "pn_numreg", 1)
                           Assert.AreEqual("S", Valore("SELECT pn_spunta FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2026"))
                       End Sub)
    End Sub

    <Test>
    Public Sub UnaSpuntaInSospesoSiSalvaPrimaCheLaGrigliaSiRicarichi()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        InGriglia(frm, Sub(g)
                           Clic(g, "pn_spunta", 0)
                           ' The empty handler lets the form opened by tlbApri go by without
                           ' action; the pending tick must already be saved when the grid reloads,
                           ' which then shows three rows with row 0 still ticked.
                           QuandoAperta(Of BSCGPRIN.CLSCGPRIN)(Sub(p)
                                                              End Sub)
                           g.tlbApri.PerformClick()
                           Assert.AreEqual("S", Valore("SELECT pn_spunta FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2026"))
                           Assert.AreEqual(3, Tabella(g).Rows.Count)
                           Assert.AreEqual("S", g.grvPngr.GetDataRow(0)!pn_spunta)
                       End Sub)
    End Sub

    <Test>
    Public Sub LaDataValutaSiSalvaAllaChiusura()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' The value date is changed in the dataset only; after InGriglia returns, prinot holds it,
        ' with pn_opnome set to the current user's name.
        InGriglia(frm, Sub(g) g.dsPngr.Tables("PRINOT").Rows(0)!pn_dtvaluta = New Date(2026, 1, 31))
        Assert.AreEqual(New Date(2026, 1, 31), Valore("SELECT pn_dtvaluta FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2026"))
        Assert.AreEqual(oApp.User.Nome, Valore("SELECT pn_opnome FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 1 AND pn_conto = 1001 AND pn_escomp = 2026"))
    End Sub

    <Test>
    Public Sub CalcolaSpunteDallaPaginaUnicaUsaLeSueOpzioni()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        InGriglia(frm, Sub(g)
                           ' From the single-page form the ticked total is -1220, and the run
                           ' leaves exactly one message in all.
                           g.cmdCalcspunte.PerformClick()
                           Assert.AreEqual(-1220D, CLN__STD.NTSCDec(g.edSaldospunte.Text))
                       End Sub)
        Assert.AreEqual(1, oApp.Messaggi.Count, String.Join(" / ", oApp.Messaggi.ToArray))
    End Sub

    <Test>
    Public Sub BancaDiPresentazioneDellEffettoEmesso()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           ' Row 2 has been presented to bank 1 and row 0 not yet; an earlier
                           ' message holds index 0, so the two answers sit at indexes 1 and 2.
                           g.grvPngr.FocusedRowHandle = 2
                           g.tlbBancapres.PerformClick()
                           g.grvPngr.FocusedRowHandle = 0
                           g.tlbBancapres.PerformClick()
                       End Sub)
        StringAssert.Contains("Codice banca: 1", oApp.Messaggi(1))
        StringAssert.Contains("Banca Intesa - Filiale centro", oApp.Messaggi(1))
        StringAssert.Contains("non è stato ancora presentato", oApp.Messaggi(2))
    End Sub

    <Test>
    Public Sub LaRegistrazioneCompletaAccantoAllaGriglia()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' ckVisFullReg makes edRegFull visible beside the grid, with text containing the customer
        ' name and "(3002)".
        frm.ckVisFullReg.Checked = True
        InGriglia(frm, Sub(g)
                           Assert.IsTrue(g.edRegFull.Visible)
                           StringAssert.Contains("Cliente Alfa", g.edRegFull.Text)
                           StringAssert.Contains("(3002)", g.edRegFull.Text)
                       End Sub)
    End Sub

    <Test>
    Public Sub StampaVideoDellaGrigliaConContoESaldi()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Dim righe As New List(Of String)
        InGriglia(frm, Sub(g)
                           ' The preview's first control text is split on CrLf; entries 0 to 2 are
                           ' title, account and opening balance, and a "Saldo spunte" entry
                           ' follows somewhere.
                           QuandoAperta(Of Form)(Sub(p) righe.AddRange(p.Controls(0).Text.Split(New String() {vbCrLf}, StringSplitOptions.None)), "NTSPrintPreview")
                           g.tlbStampaVideo.PerformClick()
                       End Sub)
        Assert.AreEqual("VISUALIZZAZIONE PARTITARI", righe(0))
        StringAssert.Contains("1001 - Cliente Alfa", righe(1))
        StringAssert.StartsWith("Saldo iniziale: 1220", righe(2))
        Assert.IsTrue(righe.Exists(Function(r) r.StartsWith("Saldo spunte")))
    End Sub

    <Test>
    Public Sub LeAnomalieSonoScritteNelLogEChiesteAllUtente()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' With nothing done inside the grid, opening it alone puts the log message first; the log
        ' names account 1003, registration 6 and causale 99 missing from TABCAUC.
        InGriglia(frm, Sub(g)
                       End Sub)
        StringAssert.StartsWith("Esistono dei messaggi nel file di log", oApp.Messaggi(0))
        Dim strLog As String = IO.File.ReadAllText(IO.Path.Combine(oApp.Dir, "BSCGPART.log"))
        StringAssert.Contains("Conto 1003: registrazione 6", strLog)
        StringAssert.Contains("causale 99 non presente in TABCAUC", strLog)
    End Sub

    <Test>
    Public Sub LaGrigliaNonModaleESolaLettura()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tlbNoModal.PerformClick()
        ' The queued No answers the first question asked; the grid is then found through
        ' Application.OpenForms and must be read-only while the filter form stays visible and
        ' enabled.
        oApp.Risposte.Enqueue(DialogResult.No)
        frm.tlbStampaGriglia.PerformClick()
        Dim g As FRMCGGRPA = Application.OpenForms.OfType(Of FRMCGGRPA)().First()
        Attendi()
        Assert.IsTrue(g.bNoModal)
        Assert.IsFalse(g.tlbSalva.Enabled)
        Assert.IsFalse(g.grvPngr.NTSAllowUpdate)
        Assert.IsTrue(frm.Visible)
        Assert.IsTrue(frm.cbTipostampa.Enabled)
    End Sub

    <Test>
    Public Sub AccorpaUnisceLeRigheDelContoNellaStessaRegistrazione()
        ' With Accorpa stored as -1 the non-modal button is disabled, and account 3003 shows a
        ' single merged row with dare 850.
        oMenu.SaveSettingBus("BSCGPART", "OPZIONI", ".", "Accorpa", "-1")
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Assert.IsFalse(frm.tlbNoModal.Enabled)
        frm.edContoda.Text = "3003"
        frm.edContoa.Text = "3003"
        InGriglia(frm, Sub(g)
                           Dim t As DataTable = g.dsPngr.Tables("PRINOT")
                           Assert.AreEqual(1, t.Rows.Count)
                           Assert.AreEqual(850D, t.Rows(0)!pn_dare)
                       End Sub)
    End Sub

    <Test>
    Public Sub IContiConSoloSaldoInizialeSiVedonoSeRichiesti()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        ' ckContiConSaldoPrec raises the count to nine; the last account, 3005, has no movements
        ' and only its balance of -500.
        frm.ckContiConSaldoPrec.Checked = True
        InGriglia(frm, Sub(g)
                           Assert.AreEqual("Conto 1 / 9", g.lbContocount.Text)
                           g.tlbUltimo.PerformClick()
                           StringAssert.Contains("3005 - Fondo rischi", g.lbConto.Text)
                           Assert.AreEqual(0, g.dsPngr.Tables("PRINOT").Rows.Count)
                           Assert.AreEqual(-500D, CLN__STD.NTSCDec(g.edSaldo.Text))
                       End Sub)
    End Sub
End Class
