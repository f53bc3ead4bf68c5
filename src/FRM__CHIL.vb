''' <summary>The base of every child form: the application, menu and company it works on, the
''' ActivatedFirst event, the rules and default values of its controls, its lookups and the help page
''' that F1 shows.</summary>
Public Class FRM__CHIL
    Inherits Form

    Public Event ActivatedFirst(ByVal sender As Object, ByVal e As EventArgs)

    Public oApp As CLE__APP
    Public oMenu As CLE__MENU
    Public DittaCorrente As String = ""
    Public GctlTipoDoc As String = ""
    Public bRemoting As Boolean = False
    Public strRemoteServer As String = ""
    Public strRemotePort As String = ""
    Public NTSScript As Object = Nothing
    Public NTSZOOM As CLE__ZOOM
    Public frmPopup As New DevExpress.XtraEditors.PanelControl
    Public frmAuto As New DevExpress.XtraEditors.PanelControl
    Public dttSmartArt As New DataTable
    ''' <summary>True while the ActivatedFirst handlers run.</summary>
    Public bInActivatedFirst As Boolean = False
    Private bActivatedDone As Boolean = False
    Private bChiudiDopo As Boolean = False

    Public Sub New()
        NTSZOOM = New CLE__ZOOM(Me)
        KeyPreview = True
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        PrimaAttivazione()
    End Sub

    ''' <summary>Shown counts as the first activation where no window manager activates the form.</summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        PrimaAttivazione()
    End Sub

    Private Sub PrimaAttivazione()
        If bActivatedDone Then Return
        bActivatedDone = True
        bInActivatedFirst = True
        Try
            RaiseEvent ActivatedFirst(Me, EventArgs.Empty)
        Finally
            bInActivatedFirst = False
        End Try
        If bChiudiDopo Then Close()
    End Sub

    ''' <summary>A close asked for while the ActivatedFirst handlers run waits until they have returned.</summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If bInActivatedFirst Then
            bChiudiDopo = True
            e.Cancel = True
            Return
        End If
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>F1: the help page of the form, src/Help/(form name).txt.</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode <> Keys.F1 OrElse e.Handled OrElse oApp Is Nothing Then Return
        e.Handled = True
        MostraGuida()
    End Sub

    Private Sub MostraGuida()
        Dim strFile As String = IO.Path.Combine(IO.Path.Combine(oApp.Dir, "Help"), Name & ".txt")
        NTSBigBox(If(IO.File.Exists(strFile), IO.File.ReadAllText(strFile), "Guida non disponibile per " & Name), "Guida - " & Text, 0, True, True, False)
    End Sub

    Private nTastoRilasciato As Integer = -1

    ''' <summary>Under Mono, SendKeys sends {F1} (the "Guida" button) as the key whose keysym has F1's code,
    ''' the letter p, and delivers its character after the key is released, which typing never does:
    ''' that character is taken as the F1 it stands for.</summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
        Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101, WM_CHAR As Integer = &H102
        Select Case m.Msg
            Case WM_KEYDOWN
                nTastoRilasciato = -1
            Case WM_KEYUP
                nTastoRilasciato = m.WParam.ToInt32
            Case WM_CHAR
                If m.WParam.ToInt32 = Keys.F1 AndAlso nTastoRilasciato = Keys.P AndAlso oApp IsNot Nothing Then
                    nTastoRilasciato = -1
                    MostraGuida()
                    Return True
                End If
        End Select
        Return MyBase.ProcessKeyPreview(m)
    End Function

    ''' <summary>Shows what the entity reports: its message, as an error when TipoEvento says so;
    ''' nothing once the form is to close.</summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If bChiudiDopo OrElse Not IsMyThrowRemoteEvent() OrElse e.Message = "" Then Return
        If e.TipoEvento.StartsWith("ERR") Then
            oApp.MsgBoxErr(e.Message)
        Else
            oApp.MsgBoxInfo(e.Message)
        End If
    End Sub

    ''' <summary>Whether this form made the call that raised the entity's event: the active child
    ''' form, or, with none active, the last one opened.</summary>
    Public Function IsMyThrowRemoteEvent() As Boolean
        Dim frm As FRM__CHIL = TryCast(Form.ActiveForm, FRM__CHIL)
        If frm Is Nothing Then
            For Each f As Form In Application.OpenForms
                If TypeOf f Is FRM__CHIL AndAlso f.Visible Then frm = CType(f, FRM__CHIL)
            Next
        End If
        Return frm Is Nothing OrElse frm Is Me
    End Function

    ''' <summary>The accounts (or rows of another table) whose description contains the text;
    ''' ANAGRA_CLI, ANAGRA_FOR and ANAGRA_SOT are ANAGRA of types C, F and S.</summary>
    Public Overridable Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
        Dim strTipo As String = ""
        Select Case strTabName.ToUpper
            Case "ANAGRA_CLI" : strTipo = "C"
            Case "ANAGRA_FOR" : strTipo = "F"
            Case "ANAGRA_SOT" : strTipo = "S"
            Case "ANAGRA"
            Case Else : Return False
        End Select
        dsOut = New DataSet
        Dim dtt As DataTable = oApp.OpenQuery("SELECT an_conto, an_descr1 FROM anagra WHERE codditt = @p0 AND an_descr1 ILIKE @p1 AND (@p2 = '' OR an_tipo = @p2) ORDER BY an_descr1",
                                              DittaCorrente, "%" & strDescr & "%", strTipo)
        dtt.TableName = "ANAGRA"
        dsOut.Tables.Add(dtt)
        Return True
    End Function

    ''' <summary>The rule stored for a control of this form: "H" hidden, "L" locked, "" none.</summary>
    Private Function Regola(ByVal strNome As String) As String
        If oMenu Is Nothing Then Return ""
        Return oMenu.GetSettingBus(Name, "REGOLE", ".", strNome, "").ToUpper
    End Function

    Private Shared Function NomeDi(ByVal ctl As Object) As String
        Return CLN__STD.NTSCStr(CallByName(ctl, "Name", CallType.Get))
    End Function

    ''' <summary>Shows and enables the control, unless a rule of the form hides or locks it.</summary>
    Public Sub GctlSetVisEnab(ByVal ctl As Object, ByVal bVis As Boolean)
        Dim strRegola As String = Regola(NomeDi(ctl))
        ctl.Visible = (strRegola <> "H")
        ctl.Enabled = (strRegola <> "H" AndAlso strRegola <> "L")
    End Sub

    ''' <summary>Applies the rules stored for the form: hides ("H") or locks ("L") the controls named.</summary>
    Public Sub GctlSetRoules()
        If oMenu Is Nothing Then Return
        For Each dr As DataRow In oMenu.GetSettingsBus(Name, "REGOLE", DittaCorrente).Rows
            Dim ctl As Object = TrovaMembro(CLN__STD.NTSCStr(dr!name))
            If ctl Is Nothing Then Continue For
            Select Case CLN__STD.NTSCStr(dr!value).ToUpper
                Case "H" : ctl.Visible = False
                Case "L" : ctl.Enabled = False
            End Select
        Next
    End Sub

    ''' <summary>Fills the controls with the default values stored for the form ("DEFAULT"): always
    ''' with bForce, else only those still empty or unchecked.</summary>
    Public Sub GctlApplicaDefaultValue(ByVal bForce As Boolean)
        If oMenu Is Nothing Then Return
        For Each dr As DataRow In oMenu.GetSettingsBus(Name, "DEFAULT", DittaCorrente).Rows
            Dim ctl As Object = TrovaMembro(CLN__STD.NTSCStr(dr!name))
            Dim strVal As String = CLN__STD.NTSCStr(dr!value)
            If TypeOf ctl Is NTSComboBox Then
                CType(ctl, NTSComboBox).SelectedValue = strVal
            ElseIf TypeOf ctl Is DevExpress.XtraEditors.CheckEdit Then
                Dim ck As DevExpress.XtraEditors.CheckEdit = CType(ctl, DevExpress.XtraEditors.CheckEdit)
                If bForce OrElse Not ck.Checked Then ck.Checked = (strVal = "S" OrElse strVal = "-1")
            ElseIf TypeOf ctl Is Control Then
                Dim c As Control = CType(ctl, Control)
                If bForce OrElse c.Text.Trim = "" OrElse c.Text.Trim = "0" Then c.Text = strVal
            End If
        Next
    End Sub

    ''' <summary>The control, bar item or grid column of the form with that name.</summary>
    Private Function TrovaMembro(ByVal strNome As String) As Object
        Try
            Return CallByName(Me, strNome, CallType.Get)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function TuttiIControlli(ByVal parent As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each c As Control In parent.Controls
            l.Add(c)
            l.AddRange(TuttiIControlli(c))
        Next
        Return l
    End Function

    ''' <summary>False, with a message, when a control marked with NTSSetRichiesto is empty.</summary>
    Public Function GctlControllaOutNotEqual() As Boolean
        For Each c As Control In TuttiIControlli(Me)
            Dim cb As NTSComboBox = TryCast(c, NTSComboBox)
            If cb IsNot Nothing AndAlso cb.NTSRichiesto AndAlso CLN__STD.NTSCStr(cb.SelectedValue) = "" Then
                oApp.MsgBoxErr("Il campo '" & cb.NTSCaption & "' è obbligatorio")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>The innermost control that has the focus.</summary>
    Private Function ControlloAttivo() As Control
        Dim c As Control = ActiveControl
        While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing AndAlso Not TypeOf c Is DevExpress.XtraEditors.BaseEdit
            c = CType(c, ContainerControl).ActiveControl
        End While
        Return c
    End Function

    ''' <summary>Validates the field being edited, so that its Validated handler runs.</summary>
    Public Sub ValidaLastControl()
        Dim c As Control = ControlloAttivo()
        While c IsNot Nothing AndAlso Not TypeOf c Is DevExpress.XtraEditors.BaseEdit
            c = c.Parent
        End While
        If c IsNot Nothing Then CType(c, DevExpress.XtraEditors.BaseEdit).DoValidate()
    End Sub

    Public Sub InitControlsBeginEndInit(ByVal frm As Form, ByVal bEnd As Boolean)
        If bEnd Then frm.ResumeLayout(True) Else frm.SuspendLayout()
    End Sub

    ''' <summary>The customisation hook: runs the method of the configured script, nothing without one.</summary>
    Public Function NTSScriptExec(ByVal strMetodo As String, ByVal frm As Object, Optional ByVal oArgs As Object = Nothing) As Object
        If NTSScript Is Nothing Then Return Nothing
        Return CallByName(NTSScript, strMetodo, CallType.Method, frm, oArgs)
    End Function

    ''' <summary>The field the lookup (F5) is for: the focused text field, or the focused control.</summary>
    Public Function NTSFindControlForZoom() As Control
        Dim c As Control = ControlloAttivo()
        Dim p As Control = c
        While p IsNot Nothing AndAlso Not TypeOf p Is NTSTextBox
            p = p.Parent
        End While
        Return If(p, c)
    End Function

    ''' <summary>A typed description (not a code) filters the lookup that opens.</summary>
    Public Sub SetFastZoom(ByVal strText As String, ByRef oPar As CLE__PATB)
        If strText.Trim <> "" AndAlso Not IsNumeric(strText) Then oPar.strFiltro = strText.Trim
    End Sub

    ''' <summary>The standard lookup of the focused field: its named zoom or its table's.</summary>
    Public Sub NTSCallStandardZoom()
        Dim ed As NTSTextBox = TryCast(NTSFindControlForZoom(), NTSTextBox)
        If ed Is Nothing Then Return
        Dim strZoom As String = If(ed.NTSZoom <> "", ed.NTSZoom, CLE__ZOOM.ZoomDiTabella(ed.NTSTabe))
        If strZoom = "" Then Return
        NTSZOOM.strIn = ed.Text
        NTSZOOM.ZoomStrIn(strZoom, DittaCorrente, New CLE__PATB)
        If NTSZOOM.strIn <> ed.Text Then
            ed.Text = NTSZOOM.strIn
            ed.DoValidate()
        End If
    End Sub

    ''' <summary>A new instance of the form class of that name.</summary>
    Public Function NTSNewFormModal(ByVal strNome As String) As Form
        Return CType(Activator.CreateInstance(GetType(FRM__CHIL).Assembly.GetType("SytaVan." & strNome)), Form)
    End Function

    ''' <summary>Starts a program; a file it cannot open is shown in a text window instead.</summary>
    Public Sub NTSProcessStart(ByVal strProgram As String, ByVal strArgs As String)
        If Not CLN__STD.NTSProcessStart(strProgram, strArgs) AndAlso IO.File.Exists(strArgs) Then
            NTSBigBox(IO.File.ReadAllText(strArgs), strArgs, 0, True, True, False)
        End If
    End Sub

    ''' <summary>A window with a long text, closed by the user.</summary>
    Public Sub NTSBigBox(ByVal strText As String, ByVal strTitle As String, ByVal nTipo As Integer, ByVal bReadOnly As Boolean, ByVal bModal As Boolean, ByVal bWrap As Boolean)
        Dim frm As New Form With {.Text = strTitle, .Width = 600, .Height = 400, .StartPosition = FormStartPosition.CenterParent, .Name = "NTSBigBox"}
        frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = bReadOnly, .ScrollBars = ScrollBars.Both, .WordWrap = bWrap,
                                           .Dock = DockStyle.Fill, .Text = strText.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)})
        If bModal Then
            frm.ShowDialog(Me)
            frm.Dispose()
        Else
            frm.Show(Me)
        End If
    End Sub

    ''' <summary>Whether the company exists and has the modules of this program.</summary>
    Public Function CanExecuteDitt(ByVal strDitta As String, ByVal bMsg As Boolean) As Boolean
        Dim me2 As Object = Me
        Dim bOk As Boolean = oMenu.DittaHaModuli(strDitta, me2.Moduli, me2.ModuliExt, me2.ModuliSup, me2.ModuliSupExt, me2.ModuliPtn, me2.ModuliPtnExt)
        If Not bOk AndAlso bMsg Then oApp.MsgBoxErr("La ditta " & strDitta & " non esiste o non ha i moduli del programma")
        Return bOk
    End Function
End Class
