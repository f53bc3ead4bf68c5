''' <summary>Lookups, autocompletion, the company change, the rules of the form and the extended filters.</summary>
Public Class RicercheTests
    Inherits ProgramTest

    <Test>
    Public Sub ZoomSulContoProponeISottocontiEScriveIlCodiceScelto()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Seleziona(frm.edContoda)
        ' Scegli returns the codes the zoom lists, here 3001 to 3005, and picks 3004 into
        ' edContoda.
        Dim codici As List(Of String) = Scegli("3004", Sub() frm.tlbZoom.PerformClick())
        Assert.AreEqual(New String() {"3001", "3002", "3003", "3004", "3005"}, codici.ToArray)
        Assert.AreEqual("3004", frm.edContoda.Text)
        ' A zoom closed with no choice leaves the previous value.
        Scegli(Nothing, Sub() frm.tlbZoom.PerformClick())
        Assert.AreEqual("3004", frm.edContoda.Text)
        ' Account type "F" narrows the zoom on edContoa to the single code 2001.
        frm.cbTipoconto.SelectedValue = "F"
        Seleziona(frm.edContoa)
        Assert.AreEqual(New String() {"2001"}, Scegli("2001", Sub() frm.tlbZoom.PerformClick()).ToArray)
    End Sub

    <Test>
    Public Sub ZoomStandardSullAgenteNeMostraLaDescrizione()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tsPart.SelectedTabPageIndex = 1
        Seleziona(frm.edAgente)
        ' The agent zoom on page 1 writes code 2 and fills its description.
        Scegli("2", Sub() frm.tlbZoom.PerformClick())
        Assert.AreEqual("2", frm.edAgente.Text)
        Assert.AreEqual("Agente Sud", frm.lbAgente.Text)
    End Sub

    <Test>
    Public Sub LaRicercaSiApreSulValoreCorrente()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tsPart.SelectedTabPageIndex = 1
        Digita(frm.edValuta, "200")
        Seleziona(frm.edValuta)
        ' The zoom opens on the current value 200 and is confirmed at once with OK, which leaves
        ' that value in place.
        QuandoAperta(Of FRM__ZOOM)(Sub(z)
                                       Attendi()
                                       z.cmdOk.PerformClick()
                                   End Sub)
        frm.tlbZoom.PerformClick()
        Attendi()
        Assert.AreEqual("200", frm.edValuta.Text)
    End Sub

    <Test>
    Public Sub IlBottoneDiUnCampoSenzaGestoreApreLaSuaRicerca()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tsPart.SelectedTabPageIndex = 1
        ' The field's own button opens the currency lookup, listing 100 and 200.
        Dim codici As List(Of String) = Scegli("200", Sub() frm.edValuta.PerformButtonClick(frm.edValuta.Properties.Buttons(0)))
        Assert.AreEqual(New String() {"100", "200"}, codici.ToArray)
        Assert.AreEqual("200", frm.edValuta.Text)
    End Sub

    <Test>
    Public Sub LaDescrizioneDigitataProponeIContiDelTipoScelto()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbTipoconto.SelectedValue = "C"
        ' edContoda gets focus before its text is set; the suggestions are then the three type-"C"
        ' accounts matching "Cliente", and picking the second writes 1002 into both account
        ' fields.
        frm.edContoda.Focus()
        frm.edContoda.Text = "Cliente"
        Dim voci As New List(Of String)
        For Each v As ToolStripItem In frm.edContoda.NTSAutocompletamento.Items
            voci.Add(v.Text)
        Next
        Assert.AreEqual(New String() {"1001 - Cliente Alfa", "1002 - Cliente Beta USA", "1003 - Cliente Delta"}, voci.ToArray)
        frm.edContoda.NTSAutocompletamento.Items(1).PerformClick()
        Assert.AreEqual("1002", frm.edContoda.Text)
        Assert.AreEqual("1002", frm.edContoa.Text)
    End Sub

    <Test>
    Public Sub CambiaDittaRicaricaDatiETitolo()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' The change-company zoom lists DEMO and DEMO2; after the switch the title, DittaCorrente
        ' and the hidden company controls match a form opened on DEMO2.
        Dim ditte As List(Of String) = Scegli("DEMO2", Sub() frm.tlbCambioDitta.PerformClick())
        Assert.AreEqual(New String() {"DEMO", "DEMO2"}, ditte.ToArray)
        Assert.AreEqual("DEMO2", frm.DittaCorrente)
        StringAssert.EndsWith("Ditta: DEMO2", frm.Text)
        Assert.IsFalse(frm.fmSelditte.Visible)
        Assert.IsFalse(frm.tlbCambioDitta.Visible)
    End Sub

    <Test>
    Public Sub LaSelezioneMultiplaEscludeLaGriglia()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' Choosing several companies unchecks the current-company option and disables grid print;
        ' going back re-enables grid print and disables cmdSelditte.
        ClicSu(frm.optDittesel)
        Assert.IsFalse(frm.optDittacorrente.Checked)
        Assert.IsFalse(frm.tlbStampaGriglia.Enabled)
        frm.optDittacorrente.Checked = True
        Assert.IsTrue(frm.tlbStampaGriglia.Enabled)
        Assert.IsFalse(frm.cmdSelditte.Enabled)
    End Sub

    <Test>
    Public Sub LeRegoleEIValoriPredefinitiDellaMaschera()
        ' Rule "H" stored for company DEMO hides ckContiConSaldoPrec, rule "L" stored for all
        ' companies disables edContoda, and the DEFAULT entry fills edDescr; both rules still hold
        ' after cbTipoelab changes.
        oMenu.SaveSettingBusDitt("DEMO", "FRMCGPART", "REGOLE", ".", "ckContiConSaldoPrec", "H")
        oMenu.SaveSettingBus("FRMCGPART", "REGOLE", ".", "edContoda", "L")
        oMenu.SaveSettingBus("FRMCGPART", "DEFAULT", ".", "edDescr", "Fattura")
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Assert.IsFalse(frm.ckContiConSaldoPrec.Visible)
        Assert.IsFalse(frm.edContoda.Enabled)
        Assert.AreEqual("Fattura", frm.edDescr.Text)
        frm.cbTipoelab.SelectedValue = "R"
        Assert.IsFalse(frm.ckContiConSaldoPrec.Visible)
        Assert.IsFalse(frm.edContoda.Enabled)
    End Sub

    <Test>
    Public Sub IFiltriEstesiRestringonoGrigliaEStampa()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tsPart.SelectedTabPageIndex = 2
        ' The two filter rows join with AND in GeneraQuerySQL, string values quoted and numbers
        ' bare, and cut the grid to two accounts.
        Dim r As Integer = frm.ceFiltriExt.grFilt.Rows.Add("ANAGRA.an_tipo", "=", "C")
        frm.ceFiltriExt.grFilt.Rows.Add("PRINOT.pn_importo", ">", "700")
        Assert.AreEqual("anagra.an_tipo = 'C' AND prinot.pn_importo > 700", frm.ceFiltriExt.GeneraQuerySQL)
        InGriglia(frm, Sub(g) Assert.AreEqual("Conto 1 / 2", g.lbContocount.Text))
        oApp.Risposte.Enqueue(DialogResult.No)
        Scegli("", Sub() frm.tlbStampa.PerformClick())
        ' The file in PrintDir with the greatest name holds the print job, whose last line ends
        ' with the same filters in report field syntax with double quotes.
        StringAssert.EndsWith(" AND {ANAGRA.an_tipo} = ""C"" AND {PRINOT.pn_importo} > 700", IO.File.ReadAllLines(IO.Directory.GetFiles(oApp.PrintDir).Max()).Last)
        ' With the value cell of the first filter row current, the zoom offers "F" among its
        ' choices and writes "S" back into that cell.
        frm.ceFiltriExt.grFilt.CurrentCell = frm.ceFiltriExt.grFilt.Rows(r).Cells(2)
        Seleziona(frm.ceFiltriExt.grFilt)
        Assert.Contains("F", Scegli("S", Sub() frm.tlbZoom.PerformClick()))
        Assert.AreEqual("S", frm.ceFiltriExt.grFilt.Rows(r).Cells(2).Value)
    End Sub
End Class
