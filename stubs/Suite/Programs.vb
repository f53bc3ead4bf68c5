' Stand-ins for the programs of the larger suite that the ledger statements open by name and that are
' not part of this program: each is a small window showing what it was opened with.
Public MustInherit Class ProgrammaSostituto
    Inherits Form

    Public ReadOnly txtDati As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}

    Protected Sub New(ByVal strTitolo As String)
        Text = strTitolo
        Width = 420
        Height = 260
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(txtDati)
    End Sub

    ''' <summary>The lines the window shows beside the company and the parameter string.</summary>
    Protected Overridable Function Altri(ByVal oParam As Object) As String
        Return ""
    End Function

    ''' <summary>Called by the menu as for a real program: menu, call parameters, company.</summary>
    Public Function Init(ByVal oMenu As Object, ByVal oParam As Object, Optional ByVal strDitta As String = "", Optional ByVal oShared As Object = Nothing) As Boolean
        Dim strParam As String = If(oParam Is Nothing, "", CStr(oParam.strParam))
        txtDati.Text = "Ditta: " & strDitta & vbCrLf & "Parametri: " & strParam & vbCrLf & Altri(oParam)
        Return True
    End Function
End Class

Namespace BSCGPRIN
    ''' <summary>Stands in for the journal entry program (opened with APRI;date;number).</summary>
    Public Class CLSCGPRIN
        Inherits ProgrammaSostituto
        Public Sub New()
            MyBase.New("Prima nota")
        End Sub
    End Class
End Namespace

Namespace BS__FLDO
    ''' <summary>Stands in for the document navigation.</summary>
    Public Class CLS__FLDO
        Inherits ProgrammaSostituto
        Public Sub New()
            MyBase.New("Navigazione documentale")
        End Sub
    End Class
End Namespace

Namespace BSANAGRA
    ''' <summary>Stands in for the account masters (customers, suppliers, sub-accounts).</summary>
    Public Class CLSANAGRA
        Inherits ProgrammaSostituto
        Public Sub New()
            MyBase.New("Anagrafica conti")
        End Sub
    End Class
End Namespace

Namespace SytaVan
    ''' <summary>Stands in for the account statistics, opened with a CLE__DCST in ctlPar1.</summary>
    Public Class FRMCGDCST
        Inherits ProgrammaSostituto
        Public Sub New()
            MyBase.New("Statistiche conto")
        End Sub

        Protected Overrides Function Altri(ByVal oParam As Object) As String
            Dim d As Object = oParam.ctlPar1
            Return "Conto: " & CStr(d.lConto) & vbCrLf & "Esercizio: " & CStr(d.nEscomp) & vbCrLf & "Data: " & CStr(d.strData)
        End Function
    End Class

    ''' <summary>Stands in for the company summary.</summary>
    Public Class FRMCGDSDI
        Inherits ProgrammaSostituto
        Public Sub New()
            MyBase.New("Dati sintetici ditta")
        End Sub
    End Class
End Namespace
