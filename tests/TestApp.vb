
<Assembly: Apartment(ApartmentState.STA)>

''' <summary>The application as the start creates it, with its messages recorded and answered from
''' a queue (Yes when empty) instead of shown.</summary>
Public Class TestApp
    Inherits CLE__APP

    Public ReadOnly Messaggi As New List(Of String)
    Public ReadOnly Risposte As New Queue(Of DialogResult)

    Private Function Registra(ByVal strText As String) As DialogResult
        Messaggi.Add(strText)
        Return If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.Yes)
    End Function

    Public Overrides Function MsgBoxErr(ByVal strText As String) As DialogResult
        Return Registra(strText)
    End Function

    Public Overrides Function MsgBoxInfo(ByVal strText As String) As DialogResult
        Return Registra(strText)
    End Function

    Public Overrides Function MsgBoxInfoYesNo_DefYes(ByVal strText As String) As DialogResult
        Return Registra(strText)
    End Function

    Public Overrides Function MsgBoxInfoYesNo_DefNo(ByVal strText As String) As DialogResult
        Return Registra(strText)
    End Function
End Class

''' <summary>Fresh demo database, program start and the modal windows a test answers.</summary>
Public MustInherit Class ProgramTest

    Protected oApp As TestApp
    Protected oMenu As CLE__MENU

    <SetUp>
    Public Sub CaricaDatabase()
        ErroreInFinestra = Nothing
        Dim strDir As String = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "db")
        oApp = New TestApp
        oApp.Execute("DROP SCHEMA public CASCADE; CREATE SCHEMA public;")
        oApp.Execute(IO.File.ReadAllText(IO.Path.Combine(strDir, "schema.sql")))
        oApp.Execute(IO.File.ReadAllText(IO.Path.Combine(strDir, "demo.sql")))
        oMenu = New CLE__MENU(oApp)
    End Sub

    <TearDown>
    Public Sub ChiudiFinestre()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
        oApp.Conn.Close()
    End Sub

    ''' <summary>Opens a program as the start does and waits for its first activation.</summary>
    Protected Function Apri(Of T As Form)(Optional ByVal strParam As String = "") As T
        Dim oParam As CLE__CLDP = If(strParam = "", Nothing, New CLE__CLDP With {.strParam = strParam, .strNomProg = "BSCGPART"})
        Dim frm As T = CType(oMenu.CreaChild("SytaVan", GetType(T).Name, "DEMO", oParam, ""), T)
        frm.Show()
        frm.Activate()
        Attendi()
        Return frm
    End Function

    Protected Shared Sub Attendi(Optional ByVal nMs As Integer = 300)
        Dim t As Date = Now.AddMilliseconds(nMs)
        While Now < t
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>The failure of the last check run in a window opened by the program.</summary>
    Protected Shared ErroreInFinestra As Exception

    ''' <summary>Runs azione once on the next window of type T that opens (a modal one included), then
    ''' closes it until it is gone: under Mono a Close is ignored while another modal window is the
    ''' active one, as it still is when the check runs before the window manager activates this one.</summary>
    Protected Shared Sub QuandoAperta(Of T As Form)(ByVal azione As Action(Of T), Optional ByVal strNome As String = "")
        Dim frm As Form = Nothing
        Dim bFatto As Boolean = False
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 If bFatto Then
                                     If frm.IsDisposed OrElse Not frm.Visible Then tmr.Dispose() Else frm.Close()
                                     Return
                                 End If
                                 If frm IsNot Nothing Then Return
                                 frm = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f Is T AndAlso f.Visible AndAlso (strNome = "" OrElse f.Name = strNome))
                                 ' Run from the message queue, not inside the timer's tick, so that the
                                 ' windows the check opens get timers of their own.
                                 If frm IsNot Nothing Then frm.BeginInvoke(New MethodInvoker(Sub()
                                                                                                Try
                                                                                                    azione(CType(frm, T))
                                                                                                Catch ex As Exception
                                                                                                    ErroreInFinestra = ex
                                                                                                Finally
                                                                                                    bFatto = True
                                                                                                    If Not frm.IsDisposed AndAlso frm.Visible Then frm.Close()
                                                                                                End Try
                                                                                            End Sub))
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>In the next lookup that opens: the codes it lists, then picks strCodice (Nothing: cancel).</summary>
    Protected Function Scegli(ByVal strCodice As String, ByVal azione As Action) As List(Of String)
        Dim codici As New List(Of String)
        QuandoAperta(Of FRM__ZOOM)(Sub(z)
                                       For Each r As DataGridViewRow In z.grZoom.Rows
                                           codici.Add(r.Cells("codice").Value.ToString)
                                           If r.Cells("codice").Value.ToString = strCodice Then z.grZoom.CurrentCell = r.Cells("codice")
                                       Next
                                       z.DialogResult = If(strCodice Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                   End Sub)
        azione()
        Attendi()
        Return codici
    End Function

    ''' <summary>Opens the grid from the filter form and runs verifica on it before it closes.</summary>
    Protected Sub InGriglia(ByVal frm As Object, ByVal verifica As Action(Of FRMCGGRPA))
        Dim bAperta As Boolean = False
        oApp.Risposte.Enqueue(DialogResult.No)
        QuandoAperta(Of FRMCGGRPA)(Sub(g)
                                       bAperta = True
                                       verifica(g)
                                   End Sub)
        frm.tlbStampaGriglia.PerformClick()
        Attendi()
        If ErroreInFinestra IsNot Nothing Then Throw ErroreInFinestra
        Assert.IsTrue(bAperta, "griglia non aperta: " & String.Join(" / ", oApp.Messaggi.ToArray))
    End Sub

    ''' <summary>Clicks a point of a control (its centre when none is given) with the mouse, as the user does.</summary>
    Protected Shared Sub ClicSu(ByVal c As Control, Optional ByVal p As Drawing.Point? = Nothing)
        c.FindForm.Activate()
        Attendi(200)
        Dim s As Drawing.Point = c.PointToScreen(If(p, New Drawing.Point(c.Width \ 2, c.Height \ 2)))
        Process.Start("xdotool", "mousemove " & s.X & " " & s.Y & " click 1").WaitForExit()
        Attendi(300)
    End Sub

    ''' <summary>Puts the focus on a control of the active form, as a click does.</summary>
    Protected Shared Sub Seleziona(ByVal c As Control)
        c.FindForm.Activate()
        Attendi(100)
        c.Focus()
        Attendi(100)
    End Sub

    ''' <summary>Types a value in a field and leaves it, as the user does.</summary>
    Protected Shared Sub Digita(ByVal ed As DevExpress.XtraEditors.BaseEdit, ByVal strText As String)
        ed.Focus()
        Application.DoEvents()
        ed.Text = strText
        ed.DoValidate()
    End Sub
End Class
