' Stand-in for the Crystal Reports print engine, a report renderer that cannot be had here: it
' evaluates nothing; it records each job it is given (report file, destination, printer, every
' formula, the selection formula) in a text file of the print folder and, for destination 0
' (window), shows that text in a window.
Public Class PrintEngine

    Private Class Job
        Public Report As String
        Public OutputDir As String
        Public Title As String
        Public Destination As Integer
        Public Selection As String = ""
        Public ReadOnly Formulas As New List(Of KeyValuePair(Of String, String))
    End Class

    Private Shared ReadOnly Jobs As New Dictionary(Of Integer, Job)
    Private Shared nNext As Integer = 0

    Public Shared Function OpenJob(ByVal strReport As String, ByVal strOutputDir As String, ByVal strTitle As String, ByVal nDestination As Integer) As Integer
        nNext += 1
        Jobs(nNext) = New Job With {.Report = strReport, .OutputDir = strOutputDir, .Title = strTitle, .Destination = nDestination}
        Return nNext
    End Function

    ''' <summary>The report's own selection formula: none, as no report file is read.</summary>
    Public Shared Function GetSelectionFormula(ByVal nJob As Integer) As String
        Return Jobs(nJob).Selection
    End Function

    Public Shared Function SetFormula(ByVal nJob As Integer, ByVal strName As String, ByVal strText As String) As Integer
        Jobs(nJob).Formulas.Add(New KeyValuePair(Of String, String)(strName, strText))
        Return 1
    End Function

    Public Shared Function SetSelectionFormula(ByVal nJob As Integer, ByVal strText As String) As Integer
        Jobs(nJob).Selection = strText
        Return 1
    End Function

    ''' <summary>Records the job and closes it; the path of the file written.</summary>
    Public Shared Function Start(ByVal nJob As Integer, ByVal strPrinter As String) As String
        Dim j As Job = Jobs(nJob)
        Jobs.Remove(nJob)
        Dim sb As New Text.StringBuilder
        sb.AppendLine("Report: " & j.Report)
        sb.AppendLine("Titolo: " & j.Title)
        sb.AppendLine("Destinazione: " & If(j.Destination = 0, "finestra", "stampante"))
        sb.AppendLine("Stampante: " & strPrinter)
        For Each f As KeyValuePair(Of String, String) In j.Formulas
            sb.AppendLine("Formula " & f.Key & " = " & f.Value)
        Next
        sb.AppendLine("Selezione: " & j.Selection)
        IO.Directory.CreateDirectory(j.OutputDir)
        Dim strFile As String = IO.Path.Combine(j.OutputDir, Now.ToString("yyyyMMdd_HHmmss_fff") & "_" & nJob & ".txt")
        IO.File.WriteAllText(strFile, sb.ToString)
        If j.Destination = 0 Then
            Dim frm As New Form With {.Text = j.Title, .Width = 700, .Height = 500, .Name = "PrintEngineWindow"}
            frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = sb.ToString})
            frm.Show()
        End If
        Return strFile
    End Function
End Class
