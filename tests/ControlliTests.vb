''' <summary>The rules of the controls the jobs rest on.</summary>
Public Class ControlliTests
    Inherits ProgramTest

    <Test>
    Public Sub IlCampoNumericoRifiutaTestiEValoriFuoriLimite()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        frm.tsPart.SelectedTabPageIndex = 1
        ' The accepted "1" becomes OldEditValue, and the rejected inputs are checked against it:
        ' "12345" leaves the text at "1" and "uno" leaves TextInt at 1.
        Digita(frm.edPuntoatt, "1")
        Assert.AreEqual("1", CLN__STD.NTSCStr(frm.edPuntoatt.OldEditValue))
        Digita(frm.edPuntoatt, "12345")
        Assert.AreEqual("1", frm.edPuntoatt.Text)
        Digita(frm.edPuntoatt, "uno")
        Assert.AreEqual(1, frm.edPuntoatt.TextInt)
        ' A month of 31 makes the string an invalid date, so the field ends empty instead of
        ' holding the typed text.
        Digita(frm.edDatregfin, "31/31/2026")
        Assert.AreEqual("", frm.edDatregfin.Text)
    End Sub

    <Test>
    Public Sub SalvaRigaCorrenteDiceSeLaRigaECambiata()
        Dim frm As FRMCGPART = Apri(Of FRMCGPART)()
        InGriglia(frm, Sub(g)
                           ' On an untouched focused row NTSSalvaRigaCorrente answers No; once
                           ' pn_spunta is changed in that row it answers Yes.
                           Assert.AreEqual(DialogResult.No, g.grvPngr.NTSSalvaRigaCorrente(g.dcPngr, False, False))
                           g.grvPngr.NTSGetCurrentDataRow()!pn_spunta = "S"
                           Assert.AreEqual(DialogResult.Yes, g.grvPngr.NTSSalvaRigaCorrente(g.dcPngr, False, False))
                       End Sub)
    End Sub
End Class
