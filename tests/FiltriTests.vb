''' <summary>The filter forms as they open, their field checks and option rules.</summary>
Public Class FiltriTests
    Inherits ProgramTest

    <Test>
    Public Sub ApreSullaDittaDemoConLeOpzioniSalvate()
        ' The option is saved for company DEMO before the form opens, so ckStampaFiltri comes up
        ' checked from the stored value while the combo values checked below are what the form
        ' opens with.
        oMenu.SaveSettingBusDitt("DEMO", "BSCGPART", "RECENT", ".", "StampaFiltriInReport", "-1")
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        StringAssert.EndsWith("Ditta: DEMO", frm.Text)
        Assert.AreEqual("C", frm.cbTipostampa.SelectedValue)
        Assert.AreEqual("T", frm.cbEscomp.SelectedValue)
        Assert.AreEqual("Prova", frm.cbTipoelab.SelectedItem)
        Assert.IsTrue(frm.ckStampaFiltri.Checked)
        Assert.IsTrue(frm.fmSelditte.Visible)
    End Sub

    <Test>
    Public Sub LaDittaSenzaModuliAnagenECrmNascondeLaSelezioneDitte()
        oApp.Ditta = "DEMO2"
        ' oApp.Ditta is switched first and the form is created on DEMO2; once shown, the company
        ' selection frame, the company-change button and edAnagenda all stay hidden.
        Dim frm As FRMCGPART = CType(oMenu.CreaChild("SytaVan", "FRMCGPART", "DEMO2", Nothing, ""), FRMCGPART)
        frm.Show()
        Attendi()
        Assert.IsFalse(frm.fmSelditte.Visible)
        Assert.IsFalse(frm.tlbCambioDitta.Visible)
        Assert.IsFalse(frm.edAnagenda.Visible)
    End Sub

    <Test>
    Public Sub UnaDittaInesistenteChiudeIlProgramma()
        Dim frm As FRMCGPART = CType(oMenu.CreaChild("SytaVan", "FRMCGPART", "NOPE", Nothing, ""), FRMCGPART)
        frm.Show()
        Attendi()
        ' An unknown company leaves exactly one message and a disposed form; the count assertion
        ' prints every message when it fails.
        StringAssert.StartsWith("La ditta 'NOPE' non esiste", oApp.Messaggi(0))
        Assert.AreEqual(1, oApp.Messaggi.Count, String.Join(" / ", oApp.Messaggi.ToArray))
        Assert.IsTrue(frm.IsDisposed)
    End Sub

    <Test>
    Public Sub ApreIlProgrammaAPaginaUnica()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        StringAssert.EndsWith("Ditta: DEMO", frm.Text)
        Assert.AreEqual("T", frm.cbEscomp.SelectedValue)
        Assert.AreEqual(Now.ToShortDateString, frm.edDataelab.Text)
    End Sub

    <Test>
    Public Sub AgenteNotoMostraLaDescrizioneIgnotoRimetteIlValorePrecedente()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Digita(frm.edAgente, "1")
        Assert.AreEqual("Agente Nord", frm.lbAgente.Text)
        ' Agent 9 is refused: the field goes back to the last accepted code "1" and the message
        ' names the missing agent.
        Digita(frm.edAgente, "9")
        Assert.AreEqual("1", frm.edAgente.Text)
        StringAssert.Contains("Agente 9 inesistente", oApp.Messaggi(0))
    End Sub

    <Test>
    Public Sub LaValutaScambiaLeOpzioniDiValuta()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        ' Currency 200 enables ckSoloMovValuta and disables ckAncheValGem; currency 0 swaps the
        ' two states back.
        Digita(frm.edValuta, "200")
        Assert.AreEqual("Dollaro USA", frm.lbValuta.Text)
        Assert.IsTrue(frm.ckSoloMovValuta.Enabled)
        Assert.IsFalse(frm.ckAncheValGem.Enabled)
        Digita(frm.edValuta, "0")
        Assert.IsFalse(frm.ckSoloMovValuta.Enabled)
        Assert.IsTrue(frm.ckAncheValGem.Enabled)
    End Sub

    <Test>
    Public Sub PuntoAttenzioneEdEsercizioAltroSonoVerificati()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Digita(frm.edPuntoatt, "1")
        Assert.AreEqual("Sollecito inviato", frm.lbPuntoatt.Text)
        ' With cbEscomp "A" the other-year field is checked: 2019 is reset to "0" while 2025 is
        ' kept.
        frm.cbEscomp.SelectedValue = "A"
        Digita(frm.edEsaltro, "2019")
        Assert.AreEqual("0", frm.edEsaltro.Text)
        Digita(frm.edEsaltro, "2025")
        Assert.AreEqual("2025", frm.edEsaltro.Text)
    End Sub

    <Test>
    Public Sub IlContoInizialeVieneCopiatoNelFinale()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' Typing only the starting account fills the ending one with the same code.
        Digita(frm.edContoda, "1001")
        Assert.AreEqual("1001", frm.edContoa.Text)
    End Sub

    <Test>
    Public Sub LeRegoleDelleOpzioniSeguonoTipoStampaEdElaborazione()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' Current year ("C") enables ckConsesprec and empties the start registration date.
        frm.cbEscomp.SelectedValue = "C"
        Assert.IsTrue(frm.ckConsesprec.Enabled)
        Assert.AreEqual("", frm.edDatregini.Text)
        Digita(frm.edContoa, "1001")
        ' Elaboration "D" disables edContoda and replaces the 1001 just typed as ending account
        ' with 999999999.
        frm.cbTipoelab.SelectedValue = "D"
        Assert.IsFalse(frm.edContoda.Enabled)
        Assert.AreEqual("999999999", frm.edContoa.Text)
        ' Print type "P" forces cbEscomp to "T" and locks it, puts elaboration back to "P" and
        ' unchecks ckConsesprec; type "A" then disables ckSaldo.
        frm.cbTipostampa.SelectedValue = "P"
        Assert.AreEqual("T", frm.cbEscomp.SelectedValue)
        Assert.IsFalse(frm.cbEscomp.Enabled)
        Assert.AreEqual("P", frm.cbTipoelab.SelectedValue)
        Assert.IsFalse(frm.ckConsesprec.Checked)
        frm.cbTipostampa.SelectedValue = "A"
        Assert.IsFalse(frm.ckSaldo.Enabled)
    End Sub

    <Test>
    Public Sub LeRegoleDellaPaginaUnicaSeguonoTipoStampaEdElaborazione()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        ' On the single-page form type "A" locks cbEscomp and the start date, which is forced to
        ' the fixed 1900 value, and disables ckSaldo.
        frm.cbTipostampa.SelectedValue = "A"
        Assert.IsFalse(frm.cbEscomp.Enabled)
        Assert.IsFalse(frm.edDatregini.Enabled)
        Assert.AreEqual(New Date(1900, 1, 1).ToShortDateString, frm.edDatregini.Text)
        Assert.IsFalse(frm.ckSaldo.Enabled)
        frm.cbTipostampa.SelectedValue = "C"
        ' Back on "C" with year "A" edEsaltro appears; "D" then resets the account range to 0 and
        ' 999999999 despite the 1001 typed.
        frm.cbEscomp.SelectedValue = "A"
        Assert.IsTrue(frm.edEsaltro.Visible)
        Digita(frm.edContoa, "1001")
        frm.cbTipoelab.SelectedValue = "D"
        Assert.IsFalse(frm.edContoda.Enabled)
        Assert.AreEqual("0", frm.edContoda.Text)
        Assert.AreEqual("999999999", frm.edContoa.Text)
    End Sub

    <Test>
    Public Sub LaSceltaNonModaleVieneRilettaAllaRiapertura()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' After toggling non-modal and leaving, the next opening must find tlbNoModal checked, so
        ' the choice outlives the form; either disposal or hiding counts as closed.
        frm.tlbNoModal.PerformClick()
        frm.tlbEsci.PerformClick()
        Assert.IsTrue(frm.IsDisposed OrElse Not frm.Visible)
        Dim frm2 As FRMCGPART = Apri(Of FRMCGPART)()
        Assert.IsTrue(frm2.tlbNoModal.Checked)
    End Sub

    <Test>
    Public Sub F1MostraLaPaginaDiGuidaDelProgramma()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Dim strTesto As String = ""
        ' The handler is registered before the key press so it is in place when the NTSBigBox form
        ' opens, and it keeps the text of that form's first control.
        QuandoAperta(Of Form)(Sub(f) strTesto = f.Controls(0).Text, "NTSBigBox")
        Seleziona(frm.edDescr)
        ' xdotool sends a real F1 key to the focused edDescr; the 500 ms wait lets the help form
        ' open before its text is checked.
        Process.Start("xdotool", "key F1").WaitForExit()
        Attendi(500)
        StringAssert.StartsWith("VISUALIZZA/STAMPA PARTITARI", strTesto)
    End Sub

    <Test>
    Public Sub GuidaMostraLaPaginaSenzaScrivereNelCampo()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        Seleziona(frm.edDescr)
        Dim strTesto As String = ""
        QuandoAperta(Of Form)(Sub(f) strTesto = f.Controls(0).Text, "NTSBigBox")
        ' The toolbar button shows the single-page help, and edDescr must stay empty yet still
        ' accept the word typed afterwards through xdotool.
        frm.tlbGuida.PerformClick()
        Attendi(500)
        StringAssert.StartsWith("VISUALIZZA/STAMPA PARTITARI (pagina unica)", strTesto)
        Assert.AreEqual("", frm.edDescr.Text)
        Seleziona(frm.edDescr)
        Process.Start("xdotool", "type --delay 50 pappa").WaitForExit()
        Attendi()
        Assert.AreEqual("pappa", frm.edDescr.Text)
    End Sub
End Class
