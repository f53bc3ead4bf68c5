' Declares the form's option and filter controls and the Init routine that prepares the form for
' use. Init stores the menu, application and call parameters, chooses the company, builds the
' designer layout, then creates the entity object by name and initialises it. The six read-only
' Moduli properties only return their _P backing fields. Init must run before oClePart is used,
' because it is what creates the entity, attaches its RemoteEvent handler and passes it the
' remoting settings.
Partial Public Class FRMCGPART_F
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Public WithEvents ckSaldo As SytaVan.NTSCheckBox
    Public WithEvents cbTipostampa As SytaVan.NTSComboBox
    Public WithEvents lbTipostampa As SytaVan.NTSLabel
    Public WithEvents cbTipoelab As SytaVan.NTSComboBox
    Public WithEvents lbTipoelab As SytaVan.NTSLabel
    Public WithEvents ckEscludiMovimentiNoLG As SytaVan.NTSCheckBox
    Public WithEvents ckOmettiSaldiaZero As SytaVan.NTSCheckBox
    Public WithEvents ckSoloMovValuta As SytaVan.NTSCheckBox
    Public WithEvents ckAncheValGem As SytaVan.NTSCheckBox
    Public WithEvents fmFiltriex2 As SytaVan.NTSGroupBox
    Public WithEvents fmAltridatistampa As SytaVan.NTSGroupBox
    Public WithEvents edDataelab As SytaVan.NTSTextBoxData
    Public WithEvents ckStampadataelab As SytaVan.NTSCheckBox
    Public WithEvents ckStampaDate As SytaVan.NTSCheckBox
    Public WithEvents ckDescrizioneContropartite As SytaVan.NTSCheckBox
    Public WithEvents ckUlterioreDescrizione As SytaVan.NTSCheckBox
    Public WithEvents fmFiltriex As SytaVan.NTSGroupBox
    Public WithEvents lbAgente As SytaVan.NTSLabel
    Public WithEvents edAgente As SytaVan.NTSTextBoxNum
    Public WithEvents lbAgentelabel As SytaVan.NTSLabel
    Public WithEvents lbValuta As SytaVan.NTSLabel
    Public WithEvents edValuta As SytaVan.NTSTextBoxNum
    Public WithEvents lbValutalabel As SytaVan.NTSLabel
    Public WithEvents ckStampaFiltri As SytaVan.NTSCheckBox
    Public WithEvents ckContiConSaldoPrec As SytaVan.NTSCheckBox
    Public WithEvents ckVisFullReg As SytaVan.NTSCheckBox

#End Region

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the application's current company is used. A non-empty argument
        ' overrides it: Ditta = "02" gives DittaCorrente = "02".
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' The size is read after InitializeComponent, so it is the laid-out size. The form can
        ' then never be shrunk below its designed layout.
        Me.MinimumSize = Me.Size

        '--------------------------------------------------------
        'Contenitori di informazione:
        'AGGIUNGERE PER CIASCUN ARCHIVIO GESTITO DALLA MASCHERA FIGLIO
        Dim MsgErr As String = ""
        Dim Entity As Object = Nothing
        ' The entity object is created by name from the server and net directories and handed back
        ' through Entity. On failure, MsgErr holds the reason, which is shown after a translated
        ' prefix. Init then returns False and no entity is set up.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCGPART", "BECGPART", Entity, MsgErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128165397524480832, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10)) & MsgErr)
            Return False
        Else
            'Carico entity e func btn standard x modificare l'archivio:
            oClePart = CType(Entity, CLECGPART)
            ' The remoting flag and the strRemoteServer and strRemotePort values are passed to
            ' oClePart.Init below, so this call must come first.
            bRemoting = Menu.Remoting("BNCGPART", strRemoteServer, strRemotePort)

            ' The handler is attached before oClePart.Init, so events the entity raises from its
            ' initialisation onward reach GestisciEventiEntity.
            AddHandler oClePart.RemoteEvent, AddressOf GestisciEventiEntity

            ' The entity's own initialisation result becomes the form's result.
            If Not oClePart.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

End Class
