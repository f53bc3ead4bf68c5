''' <summary>The menu the programs run under: settings, temporary-table instances, code lookups,
''' the company change, the other programs it starts and the reports it prints.</summary>
Public Class CLE__MENU

    ''' <summary>Module bits: general registry (ModuliExt) and CRM (ModuliSup).</summary>
    Public Const MODULO_ANAGEN As Integer = 4096
    Public Const MODULO_CRM As Integer = 512

    Public App As CLE__APP
    Public oCleComm As Object = Nothing
    Public ReportSetprinter As Boolean = True
    Public ReportUseLastPrinter As Boolean = False
    ''' <summary>The printer chosen with ReportImposta ("" the default one) and the one last used.</summary>
    Public strStampante As String = ""
    Private strUltimaStampante As String = ""
    ''' <summary>The destination of the reports last opened (1 printer, 0 window).</summary>
    Private nDestinazione As Integer = 1

    Public Sub New(ByVal oApp As CLE__APP)
        App = oApp
    End Sub

#Region "Settings"
    ''' <summary>A setting: the current company's, else the global one, else the default.</summary>
    Public Function GetSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strChiave As String, ByVal strNome As String, ByVal strDefault As String, Optional ByVal strRiservato As String = " ", Optional ByVal strDefault2 As String = "") As String
        Dim o As Object = App.ExecuteScalar("SELECT valore FROM settings WHERE programma = @p0 AND sezione = @p1 AND chiave = @p2 AND nome = @p3 AND codditt IN (@p4, '') ORDER BY codditt DESC LIMIT 1",
                                            strProg, strSez, strChiave, strNome, App.Ditta)
        Return If(o Is Nothing OrElse IsDBNull(o), strDefault, o.ToString)
    End Function

    ''' <summary>Every setting (nome as name, valore as value) of a section for a company, the
    ''' company's own ones taking the place of the global ones.</summary>
    Public Function GetSettingsBus(ByVal strProg As String, ByVal strSez As String, ByVal strDitta As String) As DataTable
        Return App.OpenQuery("SELECT DISTINCT ON (nome) nome AS name, valore AS value FROM settings WHERE programma = @p0 AND sezione = @p1 AND codditt IN (@p2, '') ORDER BY nome, codditt DESC",
                             strProg, strSez, strDitta)
    End Function

    Public Sub SaveSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strChiave As String, ByVal strNome As String, ByVal strValore As String, Optional ByVal strRiservato As String = " ", Optional ByVal strOpz1 As String = "", Optional ByVal strOpz2 As String = "", Optional ByVal strOpz3 As String = "")
        SaveSettingBusDitt("", strProg, strSez, strChiave, strNome, strValore)
    End Sub

    Public Sub SaveSettingBusDitt(ByVal strDitta As String, ByVal strProg As String, ByVal strSez As String, ByVal strChiave As String, ByVal strNome As String, ByVal strValore As String, Optional ByVal strRiservato As String = " ", Optional ByVal strOpz1 As String = "", Optional ByVal strOpz2 As String = "", Optional ByVal strOpz3 As String = "")
        App.Execute("INSERT INTO settings (codditt, programma, sezione, chiave, nome, valore) VALUES (@p0, @p1, @p2, @p3, @p4, @p5) " &
                    "ON CONFLICT (codditt, programma, sezione, chiave, nome) DO UPDATE SET valore = EXCLUDED.valore",
                    strDitta, strProg, strSez, strChiave, strNome, strValore)
    End Sub
#End Region

#Region "Temporary tables"
    ''' <summary>A new instance id for the rows of a temporary table.</summary>
    Public Function GetTblInstId(ByVal strTabella As String, Optional ByVal bPerDitta As Boolean = False) As Integer
        Return CLN__STD.NTSCInt(App.ExecuteScalar("SELECT nextval('instid_seq')"))
    End Function

    ''' <summary>Deletes the rows of that instance of the temporary table.</summary>
    Public Sub ResetTblInstId(ByVal strTabella As String, Optional ByVal bPerDitta As Boolean = False, Optional ByVal lInstId As Integer = 0)
        Select Case strTabella.ToUpper
            Case "TTSTPART", "TTPRINOTX"
                App.Execute("DELETE FROM " & strTabella.ToLower & " WHERE instid = @p0", lInstId)
        End Select
    End Sub
#End Region

#Region "Companies and codes"
    ''' <summary>Looks a code up in TABANAZ, ANAGRA or TABGRUA: its row in dtt and its description.</summary>
    Public Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strDescr As String, ByRef dtt As DataTable, Optional ByVal strOpz1 As String = "", Optional ByVal strOpz2 As String = "", Optional ByVal strOpz3 As String = "") As Boolean
        Dim dttRis As DataTable
        Select Case strTabella.ToUpper
            Case "TABANAZ"
                dttRis = App.OpenQuery("SELECT * FROM tabanaz WHERE codditt = @p0", strCodice)
                If dttRis.Rows.Count > 0 Then strDescr = CLN__STD.NTSCStr(dttRis.Rows(0)!tb_azrags)
            Case "ANAGRA"
                dttRis = App.OpenQuery("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1", strDitta, CLN__STD.NTSCInt(strCodice))
                If dttRis.Rows.Count > 0 Then strDescr = CLN__STD.NTSCStr(dttRis.Rows(0)!an_descr1)
            Case "TABGRUA"
                dttRis = App.OpenQuery("SELECT * FROM tabgrua WHERE tb_codgrua = @p0", strCodice)
                If dttRis.Rows.Count > 0 Then strDescr = CLN__STD.NTSCStr(dttRis.Rows(0)!tb_desgrua)
            Case Else
                Return False
        End Select
        If dtt IsNot Nothing Then
            dtt.Clear()
            dtt.Merge(dttRis)
        End If
        Return dttRis.Rows.Count > 0
    End Function

    Private Function ModuloDitta(ByVal strDitta As String, ByVal strCampo As String) As Integer
        Return CLN__STD.NTSCInt(App.ExecuteScalar("SELECT " & strCampo & " FROM tabanaz WHERE codditt = @p0", strDitta))
    End Function

    Public Function ModuliDittaDitt(ByVal strDitta As String) As Integer
        Return ModuloDitta(strDitta, "tb_moduli")
    End Function

    Public Function ModuliSupDittaDitt(ByVal strDitta As String) As Integer
        Return ModuloDitta(strDitta, "tb_modulisup")
    End Function

    ''' <summary>Whether the company exists and has every module bit the program asks for.</summary>
    Public Function DittaHaModuli(ByVal strDitta As String, ByVal nModuli As Integer, ByVal nModuliExt As Integer, ByVal nModuliSup As Integer, ByVal nModuliSupExt As Integer, ByVal nModuliPtn As Integer, ByVal nModuliPtnExt As Integer) As Boolean
        Dim dtt As DataTable = App.OpenQuery("SELECT * FROM tabanaz WHERE codditt = @p0", strDitta)
        If dtt.Rows.Count = 0 Then Return False
        Dim dr As DataRow = dtt.Rows(0)
        Return (CInt(dr!tb_moduli) And nModuli) = nModuli AndAlso (CInt(dr!tb_moduliext) And nModuliExt) = nModuliExt AndAlso
               (CInt(dr!tb_modulisup) And nModuliSup) = nModuliSup AndAlso (CInt(dr!tb_modulisupext) And nModuliSupExt) = nModuliSupExt AndAlso
               (CInt(dr!tb_moduliptn) And nModuliPtn) = nModuliPtn AndAlso (CInt(dr!tb_moduliptnext) And nModuliPtnExt) = nModuliPtnExt
    End Function

    ''' <summary>The company the form works on ("" closes it): at the form's first activation the
    ''' given one, checked; later a chooser of the companies. Also whether it has the general
    ''' registry and CRM modules.</summary>
    Public Function CambioDitta(ByVal oParam As CLE__CLDP, ByVal strDitta As String, ByVal strProg As String, ByVal strChiamante As String, ByVal nModuli As Integer, ByVal nModuliExt As Integer, ByVal nModuliSup As Integer, ByVal nModuliSupExt As Integer, ByVal nModuliPtn As Integer, ByVal nModuliPtnExt As Integer, ByRef bAnagenseSi As Boolean, ByRef bCRMseSi As Boolean) As String
        Dim bPrimaAttivazione As Boolean = False
        For Each f As Form In Application.OpenForms
            If TypeOf f Is FRM__CHIL AndAlso CType(f, FRM__CHIL).bInActivatedFirst Then bPrimaAttivazione = True
        Next
        Dim strNuova As String = strDitta
        If Not bPrimaAttivazione Then
            strNuova = ScegliDitta(strDitta)
        End If
        If Not DittaHaModuli(strNuova, nModuli, nModuliExt, nModuliSup, nModuliSupExt, nModuliPtn, nModuliPtnExt) Then
            App.MsgBoxErr("La ditta '" & strNuova & "' non esiste o non ha i moduli del programma " & strProg)
            If bPrimaAttivazione Then Return ""
            strNuova = strDitta
        End If
        bAnagenseSi = (ModuloDitta(strNuova, "tb_moduliext") And MODULO_ANAGEN) <> 0
        bCRMseSi = (ModuloDitta(strNuova, "tb_modulisup") And MODULO_CRM) <> 0
        Return strNuova
    End Function

    ''' <summary>The company chooser, the current one preselected; the current one on cancel.</summary>
    Private Function ScegliDitta(ByVal strDitta As String) As String
        Dim dtt As DataTable = App.OpenQuery("SELECT codditt AS codice, tb_azrags AS descrizione FROM tabanaz ORDER BY codditt")
        Using frm As New FRM__ZOOM(dtt, False, Nothing, strDitta)
            frm.Text = "Cambia ditta"
            If frm.ShowDialog() = DialogResult.OK AndAlso frm.strScelta <> "" Then Return frm.strScelta
        End Using
        Return strDitta
    End Function

    ''' <summary>The caption with the company shown once, at its end.</summary>
    Public Function SetCaptionDitt(ByVal strDitta As String, ByVal strCaption As String) As String
        Dim n As Integer = strCaption.IndexOf(" - Ditta: ")
        If n >= 0 Then strCaption = strCaption.Substring(0, n)
        Return strCaption & " - Ditta: " & strDitta
    End Function

    ''' <summary>False: the entity runs in this process.</summary>
    Public Function Remoting(ByVal strProg As String, ByRef strServer As String, ByRef strPort As String) As Boolean
        strServer = ""
        strPort = ""
        Return False
    End Function
#End Region

#Region "Reports"
    ''' <summary>Opens the reports of a section (settings strProg / strSezione, by default the one
    ''' file given) for destination nDestin (1 printer, 0 window): for each report j = 1..n,
    ''' (0, j) the print-job handle, (1, j) the file, (2, j) the report's own selection formula.</summary>
    Public Function ReportPEInit(ByVal strDitta As String, ByVal frm As Object, ByVal strProg As String, ByVal strSezione As String, ByVal strRis As String, ByVal nOpz As Integer, ByVal nDestin As Integer, ByVal strReport As String, ByVal bOpz As Boolean, ByVal strTitolo As String, ByVal bOpz2 As Boolean) As Object
        Dim reports As New List(Of String)
        For Each dr As DataRow In GetSettingsBus(strProg, strSezione, strDitta).Rows
            reports.Add(CLN__STD.NTSCStr(dr!value))
        Next
        If reports.Count = 0 Then reports.Add(strReport)
        nDestinazione = nDestin
        Dim x(2, reports.Count) As Object
        For j As Integer = 1 To reports.Count
            Dim h As Integer = PrintEngine.OpenJob(IO.Path.Combine(IO.Path.Combine(App.Dir, "Rpt"), reports(j - 1)), App.PrintDir, strTitolo & " - Ditta: " & strDitta, nDestin)
            x(0, j) = h
            x(1, j) = reports(j - 1)
            x(2, j) = PrintEngine.GetSelectionFormula(h)
        Next
        Return x
    End Function

    Public Function PESetFormula(ByVal nJob As Integer, ByVal strNome As String, ByVal strTesto As String) As Integer
        Return PrintEngine.SetFormula(nJob, strNome, strTesto)
    End Function

    Public Function PESetSelectionFormula(ByVal nJob As Integer, ByVal strTesto As String) As Integer
        Return PrintEngine.SetSelectionFormula(nJob, strTesto)
    End Function

    ''' <summary>Runs the job on the printer chosen with ReportImposta, or on the last one used when
    ''' ReportUseLastPrinter; with ReportSetprinter a job for the printer first asks which one, that
    ''' printer proposed (kept on cancel). 1 when done.</summary>
    Public Function ReportPEVai(ByVal nJob As Integer) As Integer
        Dim strPrinter As String = If(ReportUseLastPrinter AndAlso strUltimaStampante <> "", strUltimaStampante, strStampante)
        If strPrinter = "" Then strPrinter = New Drawing.Printing.PrinterSettings().PrinterName
        If ReportSetprinter AndAlso nDestinazione = 1 Then
            Dim strScelta As String = ScegliStampante(strPrinter)
            If strScelta <> "" Then strPrinter = strScelta
        End If
        strUltimaStampante = strPrinter
        Return If(PrintEngine.Start(nJob, strPrinter) <> "", 1, 0)
    End Function

    ''' <summary>"Imposta stampante": the printer the next prints use; the choice stays on cancel.</summary>
    Public Sub ReportImposta(ByVal frm As Object)
        Dim strScelta As String = ScegliStampante(If(strStampante <> "", strStampante, New Drawing.Printing.PrinterSettings().PrinterName))
        If strScelta <> "" Then strStampante = strScelta
    End Sub

    ''' <summary>A chooser of the installed printers, strProposta preselected; "" on cancel.</summary>
    Private Function ScegliStampante(ByVal strProposta As String) As String
        Dim dtt As New DataTable
        dtt.Columns.Add("codice", GetType(String))
        dtt.Columns.Add("descrizione", GetType(String))
        Dim strPredefinita As String = New Drawing.Printing.PrinterSettings().PrinterName
        For Each strNome As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            dtt.Rows.Add(strNome, If(strNome = strPredefinita, "predefinita", ""))
        Next
        Using f As New FRM__ZOOM(dtt, False, Nothing, strProposta)
            f.Text = "Imposta stampante"
            If f.ShowDialog() = DialogResult.OK Then Return f.strScelta
        End Using
        Return ""
    End Function
#End Region

#Region "Child programs"
    ''' <summary>Creates dll.class (ProgId or full name) and calls its Init(menu, param, company),
    ''' with strParam in the parameters; Nothing when it cannot.</summary>
    Public Function CreaChild(ByVal strDll As String, ByVal strClass As String, ByVal strDitta As String, ByVal oParam As CLE__CLDP, ByVal strParam As String) As Object
        For Each a As Reflection.AssemblyName In Reflection.Assembly.GetExecutingAssembly.GetReferencedAssemblies
            Reflection.Assembly.Load(a)
        Next
        Dim o As Object = CreateObject(strDll & "." & strClass)
        If oParam Is Nothing AndAlso strParam <> "" Then oParam = New CLE__CLDP
        If strParam <> "" Then oParam.strParam = strParam
        If oParam IsNot Nothing AndAlso oParam.Ditta = "" Then oParam.Ditta = strDitta
        Dim oMe As CLE__MENU = Me
        If Not o.Init(oMe, oParam, strDitta, Nothing) Then Return Nothing
        Return o
    End Function

    ''' <summary>Runs another program, modal or not; False when it cannot be opened.</summary>
    Public Function RunChild(ByVal strDll As String, ByVal strClass As String, ByVal strTitle As String, ByVal strDitta As String, ByVal strOpz As String, ByVal strEntity As String, ByVal oParam As CLE__CLDP, ByVal strParam As String, ByVal bModal As Boolean, ByVal bShow As Boolean) As Boolean
        Dim frm As Form
        Try
            frm = TryCast(CreaChild(strDll, strClass, strDitta, oParam, strParam), Form)
        Catch ex As Exception
            App.MsgBoxErr("Impossibile aprire il programma " & strDll & "." & strClass & ": " & ex.Message)
            Return False
        End Try
        If frm Is Nothing Then Return False
        If strTitle <> "" Then frm.Text = strTitle
        If Not bShow Then Return True
        If bModal Then
            frm.ShowDialog()
            frm.Dispose()
        Else
            frm.Show()
        End If
        Return True
    End Function
#End Region

End Class
