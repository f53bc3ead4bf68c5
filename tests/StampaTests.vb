''' <summary>"Stampa" and "Stampa video": the jobs the report engine records, the consolidation of
''' definitive prints, several companies and groups, the account note, the printer.</summary>
Public Class StampaTests
    Inherits ProgramTest

    ''' <summary>The text of every job recorded by the report engine since the test began.</summary>
    Private Function Stampe() As List(Of String)
        Dim l As New List(Of String)
        If IO.Directory.Exists(oApp.PrintDir) Then
            Dim files As String() = IO.Directory.GetFiles(oApp.PrintDir)
            ' Sorting by file name sets the job order, so jobs(0) and jobs(1) rely on names
            ' sorting in creation order; with no directory the list is empty.
            Array.Sort(files)
            For Each f As String In files
                l.Add(IO.File.ReadAllText(f))
            Next
        End If
        Return l
    End Function

    ''' <summary>"Stampa", the printer the first report asks for confirmed as proposed.</summary>
    Private Sub Stampa(ByVal frm As Object)
        ' frm is typed Object, so tlbStampa is bound late and one helper serves both FRMCGPART and
        ' FRMCGPART_F.
        Scegli("", Sub() frm.tlbStampa.PerformClick())
    End Sub

    <SetUp>
    Public Sub SvuotaStampe()
        ' Running before each test, the deletion leaves PrintDir holding only the jobs that test
        ' produces.
        If IO.Directory.Exists(oApp.PrintDir) Then IO.Directory.Delete(oApp.PrintDir, True)
    End Sub

    <Test>
    Public Sub StampaCronologicaConIFiltriNelReport()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        frm.ckStampaFiltri.Checked = True
        ' The queued No answers the question the run asks; the log message is checked at the end.
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        Dim job As String = Stampe().Single
        ' The chronological print uses BSCGPAR3.RPT from the Rpt folder, keeps the filters
        ' section, limits dates to 2026 and years to 2026 or 2025, and as a trial run leaves
        ' partcons empty.
        StringAssert.Contains("Report: " & IO.Path.Combine(IO.Path.Combine(oApp.Dir, "Rpt"), "BSCGPAR3.RPT"), job)
        StringAssert.Contains("Destinazione: stampante", job)
        StringAssert.Contains("Formula CALCOLASALDO = 'S'", job)
        StringAssert.Contains("Formula DATINI = '" & New Date(2026, 1, 1).ToShortDateString & "'", job)
        StringAssert.Contains("Formula OMETTISEZIONEFILTRI = ""N""", job)
        StringAssert.Contains("Formula CBESCOMP = ""Corrente""", job)
        StringAssert.Contains("Formula CBTIPOSTAMPA = ""Cronologico""", job)
        StringAssert.Contains("Selezione: {PRINOT.codditt} in ['DEMO' ]  And {PRINOT.pn_datreg} in Date(2026,01,01) To Date(2026,12,31)", job)
        StringAssert.Contains("{PRINOT.pn_escomp} = 2026 OR {PRINOT.pn_escomp} = 2025)", job)
        StringAssert.StartsWith("Esistono dei messaggi nel file di log", oApp.Messaggi(0))
        Assert.AreEqual(0L, oApp.ExecuteScalar("SELECT count(*) FROM partcons"))
    End Sub

    <Test>
    Public Sub StampaVideoAPartiteInValutaSenzaFiltri()
        Dim frm As FRMCGPART_F = Apri(Of FRMCGPART_F)()
        frm.cbTipostampa.SelectedValue = "P"
        Digita(frm.edValuta, "200")
        oApp.Risposte.Enqueue(DialogResult.No)
        frm.tlbStampaVideo.PerformClick()
        Attendi()
        Dim job As String = Stampe().Single
        ' By partite the job uses BSCGPAR1.RPT shown in a window, omits the filters section and
        ' CBESCOMP, and selects dates up to the current year and currency 200.
        StringAssert.Contains("BSCGPAR1.RPT", job)
        StringAssert.Contains("Destinazione: finestra", job)
        StringAssert.Contains("Formula OMETTISEZIONEFILTRI = ""S""", job)
        StringAssert.DoesNotContain("CBESCOMP", job)
        StringAssert.Contains("{PRINOT.pn_datreg} <= Date(" & Now.Year & ",", job)
        StringAssert.Contains("{ANAGRA.an_valuta} = 200", job)
    End Sub

    <Test>
    Public Sub LaStampaDefinitivaConsolidaELaSuccessivaRipartePoi()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        frm.cbTipoelab.SelectedValue = "D"
        frm.edDatregfin.Text = New Date(2026, 6, 30).ToShortDateString
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        ' A definitive print records its end date as pc_dtulel for account 1001 in 2026.
        Assert.AreEqual(New Date(2026, 6, 30), oApp.ExecuteScalar("SELECT pc_dtulel FROM partcons WHERE codditt = 'DEMO' AND pc_conto = 1001 AND pc_escomp = 2026"))
        frm.edDatregfin.Text = New Date(2026, 12, 31).ToShortDateString
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        Dim jobs As List(Of String) = Stampe()
        Assert.AreEqual(2, jobs.Count)
        ' The second definitive print starts its DATINI on the day after the recorded pc_dtulel,
        ' with PROVA 'N'.
        StringAssert.Contains("Formula DATINI = '" & New Date(2026, 1, 1).ToShortDateString & "'", jobs(0))
        StringAssert.Contains("Formula DATINI = '" & New Date(2026, 7, 1).ToShortDateString & "'", jobs(1))
        StringAssert.Contains("Formula PROVA = 'N'", jobs(1))
    End Sub

    <Test>
    Public Sub SelezioneMultiplaStampaOgniDittaScelta()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.optDittesel.Checked = True
        Assert.IsTrue(frm.cmdSelditte.Enabled)
        QuandoAperta(Of FRM__ZOOM)(Sub(z)
                                       For Each r As DataGridViewRow In z.grZoom.Rows
                                           r.Cells("scelta").Value = True
                                       Next
                                       ' The handler ticks every row of the company zoom and
                                       ' confirms, giving strDitteDaElab "DEMO,DEMO2".
                                       z.DialogResult = DialogResult.OK
                                   End Sub)
        frm.cmdSelditte.PerformClick()
        Assert.AreEqual("DEMO,DEMO2", frm.strDitteDaElab)
        frm.cbEscomp.SelectedValue = "C"
        ' Causale 99 on a DEMO2 row adds a log entry, and the three queued No answers cover the
        ' questions the two-company run asks.
        oApp.Execute("UPDATE prinot SET pn_causale = 99 WHERE codditt = 'DEMO2' AND pn_numreg = 1 AND pn_riga = 2")
        oApp.Risposte.Enqueue(DialogResult.No)
        oApp.Risposte.Enqueue(DialogResult.No)
        oApp.Risposte.Enqueue(DialogResult.No)
        Scegli("Ufficio", Sub() frm.tlbStampa.PerformClick())
        Dim jobs As List(Of String) = Stampe()
        Assert.AreEqual(2, jobs.Count, String.Join(" / ", oApp.Messaggi.ToArray))
        StringAssert.Contains("Ditta: DEMO2", jobs(1))
        StringAssert.Contains("{PRINOT.codditt} in ['DEMO2' ]", jobs(1))
        ' There is one job per company, the second for DEMO2, all sent to printer Ufficio; the log
        ' names account 3002 and the run ends with "Elaborazione completata".
        Assert.IsTrue(jobs.TrueForAll(Function(j) j.Contains("Stampante: Ufficio")))
        StringAssert.Contains("Conto 3002: registrazione 1 del " & New Date(2026, 1, 20).ToShortDateString & " con causale 99", IO.File.ReadAllText(IO.Path.Combine(oApp.Dir, "BSCGPART.log")))
        Assert.AreEqual("Elaborazione completata", oApp.Messaggi.Last)
    End Sub

    <Test>
    Public Sub IlRaggruppamentoPerGruppoStampaTutteLeDitteDelGruppo()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        frm.ckStampaFiltri.Checked = True
        frm.opPerGrConto.Checked = True
        ' OK acknowledges the group message and No the log question; a single job covers DEMO and
        ' DEMO2 under the group name.
        oApp.Risposte.Enqueue(DialogResult.OK)
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        StringAssert.Contains("Un partitario di gruppo", oApp.Messaggi(0))
        Dim job As String = Stampe().Single
        StringAssert.Contains("{PRINOT.codditt} in ['DEMO','DEMO2' ]", job)
        StringAssert.Contains("Formula CODDITT = ""Gruppo Demo""", job)
        StringAssert.Contains("Formula OPELABORAZIONE = ""Per Gruppo az./conto""", job)
    End Sub

    <Test>
    Public Sub LaNotaDelContoSiVedePrimaDellaStampaDiUnSoloConto()
        ' With Vis_Note_Conto "S" and a single account, the NTSBigBox note titled with the account
        ' appears before printing; the selection covers 1001 to 1001 because the typed account is
        ' copied to the end field.
        oMenu.SaveSettingBus("BSCGPART", "OPZIONI", ".", "Vis_Note_Conto", "S")
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Digita(frm.edContoda, "1001")
        Dim strNota As String = ""
        QuandoAperta(Of Form)(Sub(f) strNota = f.Text & ": " & f.Controls(0).Text, "NTSBigBox")
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        Assert.AreEqual("Note conto 1001: Cliente con fido ridotto: chiedere anticipo.", strNota)
        StringAssert.Contains("{PRINOT.pn_conto} in 1001 to 1001", Stampe().Single)
    End Sub

    <Test>
    Public Sub LaStampanteImpostataELaProssimaUsata()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' The printer chosen through tlbImpostaStampante is used by the next print.
        Scegli("Ufficio", Sub() frm.tlbImpostaStampante.PerformClick())
        oApp.Risposte.Enqueue(DialogResult.No)
        Stampa(frm)
        StringAssert.Contains("Stampante: Ufficio", Stampe().Single)
    End Sub
End Class
