''' <summary>Shared helpers of the programs: tolerant conversions, error handling, the entity's
''' creation by name, report and SQL literals.</summary>
Public Module CLN__STD

    Public Const SerieMaxLen As Integer = 3

    Public Function NTSCInt(ByVal o As Object) As Integer
        Return CInt(Math.Truncate(NTSCDec(o)))
    End Function

    Public Function NTSCDec(ByVal o As Object) As Decimal
        If o Is Nothing OrElse IsDBNull(o) Then Return 0
        If TypeOf o Is Boolean Then Return If(CBool(o), -1, 0)
        Dim d As Decimal
        If Decimal.TryParse(o.ToString.Trim, Globalization.NumberStyles.Number, Nothing, d) Then Return d
        Return 0
    End Function

    Public Function NTSCStr(ByVal o As Object) As String
        If o Is Nothing OrElse IsDBNull(o) Then Return ""
        Return o.ToString
    End Function

    Public Function NTSCDate(ByVal o As Object) As Date
        If o Is Nothing OrElse IsDBNull(o) Then Return New Date(1900, 1, 1)
        If TypeOf o Is Date Then Return CDate(o)
        Dim d As Date
        If Date.TryParse(o.ToString.Trim, d) Then Return d
        Return New Date(1900, 1, 1)
    End Function

    ''' <summary>Appends the error to the error log, shows it when asked and returns its text.</summary>
    Public Function GestError(ByVal ex As Object, ByVal oForm As Object, Optional ByVal strAdd As String = "", Optional ByVal InfoError As String = "", Optional ByVal strLogFile As String = "", Optional ByVal bShow As Boolean = True) As String
        Dim exc As Exception = TryCast(ex, Exception)
        If exc Is Nothing AndAlso TypeOf ex Is ErrObject Then exc = CType(ex, ErrObject).GetException
        Dim strErr As String = If(exc Is Nothing, NTSCStr(ex), exc.Message)
        If strAdd <> "" Then strErr &= vbCrLf & strAdd
        Dim strForm As String = If(TypeOf oForm Is Form, CType(oForm, Form).Name, "")
        Try
            If strLogFile <> "" Then IO.File.AppendAllText(strLogFile, Now.ToString & " " & strForm & " " & strErr & vbCrLf & If(exc Is Nothing, "", exc.StackTrace) & vbCrLf)
        Catch
        End Try
        If bShow Then
            If TypeOf oForm Is FRM__CHIL AndAlso CType(oForm, FRM__CHIL).oApp IsNot Nothing Then
                CType(oForm, FRM__CHIL).oApp.MsgBoxErr(strErr)
            Else
                MessageBox.Show(strErr, strForm, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Return strErr
    End Function

    ''' <summary>Creates the entity of a program by name: "BECGPART" gives SytaVan.CLECGPART.</summary>
    Public Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strNomeDllNet As String, ByVal strNomeDllBus As String, ByRef oObj As Object, ByRef strErr As String, Optional ByVal bRemoting As Boolean = False, Optional ByVal strServer As String = "", Optional ByVal strPort As String = "") As Boolean
        Dim t As Type = GetType(FRM__CHIL).Assembly.GetType("SytaVan.CLE" & Mid(strNomeDllBus, 3))
        If t Is Nothing Then
            strErr = "Classe CLE" & Mid(strNomeDllBus, 3) & " non trovata"
            Return False
        End If
        oObj = Activator.CreateInstance(t)
        Return True
    End Function

    ''' <summary>A report string literal.</summary>
    Public Function ConvStrRpt(ByVal strText As String) As String
        Return """" & NTSCStr(strText).Replace("""", """""") & """"
    End Function

    ''' <summary>A report date literal, Date(yyyy,mm,dd).</summary>
    Public Function ConvDataRpt(ByVal strDate As String) As String
        Dim d As Date = NTSCDate(strDate)
        Return "Date(" & d.Year & "," & d.Month.ToString("00") & "," & d.Day.ToString("00") & ")"
    End Function

    ''' <summary>A SQL string literal.</summary>
    Public Function CStrSQL(ByVal strText As String) As String
        Return "'" & NTSCStr(strText).Replace("'", "''") & "'"
    End Function

    ''' <summary>A date written dd/MM/yyyy, in the short date format of the current culture.</summary>
    Public Function IntSetDate(ByVal strDate As String) As String
        Return Date.ParseExact(strDate, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture).ToShortDateString
    End Function

    ''' <summary>Starts a program; False when it cannot be started here.</summary>
    Public Function NTSProcessStart(ByVal strProgram As String, ByVal strArgs As String) As Boolean
        Try
            Process.Start(strProgram, strArgs)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The report's own selection formula and the program's filter joined with And.</summary>
    Public Function CrpeResolveFormula(ByVal oForm As Object, ByVal strReportFormula As String, ByVal strFilter As String) As String
        If NTSCStr(strReportFormula).Trim = "" Then Return strFilter
        If NTSCStr(strFilter).Trim = "" Then Return strReportFormula
        Return "(" & strReportFormula & ") And (" & strFilter & ")"
    End Function
End Module
