''' <summary>The other programs the forms open by name (stand-ins that show what they were opened
''' with) and the call from another program with a parameter string.</summary>
Public Class AltriProgrammiTests
    Inherits ProgramTest

    ''' <summary>What the next stand-in program that opens shows.</summary>
    Private Function Mostrato(ByVal azione As Action) As String
        Dim strDati As String = Nothing
        ' The handler is registered before the action runs so that the window the action opens is
        ' caught; it keeps the window title, then txtDati, which ProgrammaSostituto.Init fills
        ' with the Ditta and Parametri lines plus any lines from Altri.
        QuandoAperta(Of ProgrammaSostituto)(Sub(p) strDati = p.Text & vbCrLf & p.txtDati.Text)
        azione()
        Attendi()
        Assert.IsNotNull(strDati, "nessun programma aperto: " & String.Join(" / ", oApp.Messaggi.ToArray))
        Return strDati
    End Function

    <Test>
    Public Sub ApriMostraLaRegistrazioneERicaricaLaGriglia()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           Dim strDati As String = Mostrato(Sub() g.tlbApri.PerformClick())
                           StringAssert.StartsWith("Prima nota", strDati)
                           StringAssert.Contains("Ditta: DEMO", strDati)
                           StringAssert.Contains("Parametri: APRI;" & New Date(2026, 1, 15).ToShortDateString & ";000001", strDati)
                           Assert.AreEqual(3, g.dsPngr.Tables("PRINOT").Rows.Count)
                       End Sub)
    End Sub

    <Test>
    Public Sub IlDoppioClicSullaRigaApreLaRegistrazione()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           g.Activate()
                           Attendi(200)
                           ' A real double click sent through xdotool goes through the
                           ' DataGridView's CellMouseDoubleClick, which is how the grid stub
                           ' raises MouseDoubleClick; the row under this point is expected to be
                           ' entry 000002 of 10 February 2026.
                           Dim p As Drawing.Point = g.grPngr.PointToScreen(New Drawing.Point(120, 60))
                           Dim strDati As String = Mostrato(Sub() Process.Start("xdotool", "mousemove " & p.X & " " & p.Y & " click --repeat 2 --delay 80 1").WaitForExit())
                           StringAssert.Contains("Parametri: APRI;" & New Date(2026, 2, 10).ToShortDateString & ";000002", strDati)
                       End Sub)
    End Sub

    <Test>
    Public Sub NavigazioneConDataNumeroRigaEPartita()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           Dim strDati As String = Mostrato(Sub() g.tlbNavigazione.PerformClick())
                           StringAssert.StartsWith("Navigazione Documentale", strDati)
                           ' PadLeft(10) widens the short date to ten characters, so the
                           ' expectation holds whatever the length of the current culture's date
                           ' pattern.
                           StringAssert.Contains(New Date(2026, 1, 15).ToShortDateString.PadLeft(10) & ";000000001;0001;2026;A;000000005;0000;5", strDati)
                       End Sub)
    End Sub

    <Test>
    Public Sub StatisticheDelContoEsercizioEData()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.cbEscomp.SelectedValue = "C"
        InGriglia(frm, Sub(g)
                           Dim strDati As String = Mostrato(Sub() g.cmdStatistiche.PerformClick())
                           ' These lines come from FRMCGDCST.Altri, which reads lConto, nEscomp
                           ' and strData from the parameter's ctlPar1; with cbEscomp set to C, the
                           ' expected year is 2026 and the expected date is 31 December.
                           StringAssert.Contains("Conto: 1001", strDati)
                           StringAssert.Contains("Esercizio: 2026", strDati)
                           StringAssert.Contains("Data: " & New Date(2026, 12, 31).ToShortDateString, strDati)
                       End Sub)
    End Sub

    <Test>
    Public Sub DatiSinteticiDittaConCtrlF7()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        ' edDescr takes the focus first, so the ctrl+F7 keystroke that xdotool sends reaches this
        ' form.
        Seleziona(frm.edDescr)
        Dim strDati As String = Mostrato(Sub() Process.Start("xdotool", "key ctrl+F7").WaitForExit())
        StringAssert.StartsWith("Dati sintetici ditta", strDati)
        StringAssert.Contains("Ditta: DEMO", strDati)
    End Sub

    <Test>
    Public Sub IlBottoneDelContoApreLAnagraficaDelSuoTipo()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        Digita(frm.edContoda, "2001")
        Dim strDati As String = Mostrato(Sub() frm.edContoda.PerformButtonClick(frm.edContoda.Properties.Buttons(0)))
        StringAssert.StartsWith("Anagrafica conti", strDati)
        StringAssert.Contains("Parametri: APRI;2001;F;V", strDati)
    End Sub

    <Test>
    Public Sub LaChiamataConParametriRiempieIFiltri()
        ' The string is positional: "A 2025" is six characters, so 32 spaces bring the start date
        ' to offset 38, the end date to 49 and the nine-digit account fields to 60 and 70, with
        ' the last character at 80; the accounts arrive zero-padded and are expected without the
        ' zeros, so 000001001 becomes 1001.
        Dim strParam As String = "A 2025" & Space(32) & "01/02/2025" & " " & "31/10/2025" & " " & "000001001 000002001 1"
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)(strParam)
        Assert.AreEqual("A", frm.cbEscomp.SelectedValue)
        Assert.AreEqual("2025", frm.edEsaltro.Text)
        Assert.AreEqual("01/02/2025", frm.edDatregini.Text)
        Assert.AreEqual("1001", frm.edContoda.Text)
        Assert.AreEqual("2001", frm.edContoa.Text)
        Assert.IsTrue(frm.Visible)
    End Sub

    <Test>
    Public Sub LaChiamataSenzaRichiestaFiltriApreSubitoLaGriglia()
        ' "C" plus 59 spaces makes 60 characters, so both account fields, each 1002, sit at the
        ' same offsets as in the previous test, and the last character is 0 instead of 1.
        Dim strParam As String = "C" & Space(59) & "000001002 000001002 0"
        Dim strConto As String = ""
        ' The handler is registered before the form is created, so the grid window is caught even
        ' if it opens during Show.
        QuandoAperta(Of FRMCGGRPA)(Sub(g) strConto = g.lbConto.Text)
        Dim frm As FRMCGPART = CType(oMenu.CreaChild("SytaVan", "FRMCGPART", "DEMO", New CLE__CLDP With {.strParam = strParam, .strNomProg = "BSCGPART"}, ""), FRMCGPART)
        frm.Show()
        Attendi(800)
        StringAssert.Contains("1002 - Cliente Beta USA", strConto)
        ' The filter form is expected to have closed itself once the grid opened, with no message
        ' raised.
        Assert.IsTrue(frm.IsDisposed)
        Assert.IsEmpty(oApp.Messaggi)
    End Sub
End Class
