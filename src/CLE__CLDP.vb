''' <summary>The parameters a program is called with: the parameter string, the caller's name, the
''' company and a free object (ctlPar1).</summary>
Public Class CLE__CLDP
    Public strParam As String = ""
    Public strNomProg As String = ""
    Public Ditta As String = ""
    Public ctlPar1 As Object = Nothing
End Class

''' <summary>What the account statistics are opened on.</summary>
Public Class CLE__DCST
    Public lConto As Integer = 0
    Public nEscomp As Integer = 0
    Public strData As String = ""
    Public bVisForm As Boolean = False
    Public bControllaFido As Boolean = False
    Public bControllaInsoluti As Boolean = False
    Public bStatPagamenti As Boolean = False
End Class

''' <summary>How a lookup opens: in a grid, on which account type, whether that type is only proposed,
''' and the text it is filtered on.</summary>
Public Class CLE__PATB
    Public bVisGriglia As Boolean = False
    Public strTipo As String = ""
    Public bTipoProposto As Boolean = False
    Public strFiltro As String = ""
End Class

''' <summary>The parameters of a master opened from a lookup.</summary>
Public Class CLE__CZOO
End Class

''' <summary>Controls shared between a program and the one that opened it.</summary>
Public Class CLE__EVNT
End Class
