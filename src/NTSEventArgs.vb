''' <summary>What an entity or a control reports to its form: the kind of event and its message.</summary>
Public Class NTSEventArgs
    Inherits EventArgs

    Public TipoEvento As String = ""
    Public Message As String = ""
    Public ZoomHandled As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal strTipoEvento As String, ByVal strMessage As String)
        TipoEvento = strTipoEvento
        Message = strMessage
    End Sub
End Class

Public Delegate Sub NTSEventHandler(ByVal sender As Object, ByRef e As NTSEventArgs)
