' Sets up the form that collects the parameters for the report, then creates and initializes the
' entity object that does the work behind it. Init must run first. It stores the menu, application
' and call parameters and picks the working company. It then builds the controls, loads the entity
' by name through NTSIstanziaDll, subscribes to the entity's remote events and initializes the
' entity with the remoting settings. The read-only properties at the end expose the module values
' held in the _P backing fields.
Imports SytaVan.CLN__STD
Imports System.Math

Partial Public Class FRMCGPART

    Inherits FRM__CHIL

#Region " Dichiarazione componenti grafici"

    ''' <summary>
    ''' Each control is declared WithEvents, so any Handles clause on its events is bound when the
    ''' field is assigned. Handlers attach only once InitializeComponent has created the controls.
    ''' </summary>
    Public WithEvents lbDatregfin As SytaVan.NTSLabel
    Public WithEvents edDatregfin As SytaVan.NTSTextBoxData
    Public WithEvents edContoa As SytaVan.NTSTextBoxNum

    Public WithEvents lbContoa As SytaVan.NTSLabel
    Public WithEvents edContoda As SytaVan.NTSTextBoxNum
    Public WithEvents lbContoda As SytaVan.NTSLabel
    Public WithEvents fmRegistraz As SytaVan.NTSGroupBox
    Public WithEvents cbTipreg As SytaVan.NTSComboBox
    Public WithEvents lbTipiva As SytaVan.NTSLabel
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents edDescr As SytaVan.NTSTextBoxStr
    Public WithEvents cbTipoconto As SytaVan.NTSComboBox
    Public WithEvents lbTipoconto As SytaVan.NTSLabel
    Public WithEvents lbDatregfinNota As SytaVan.NTSLabel
    Public WithEvents lbDatreginiNota As SytaVan.NTSLabel
    Public WithEvents fmStampa As SytaVan.NTSGroupBox
    Public WithEvents lbOrdinamento As SytaVan.NTSLabel
    Public WithEvents ckConsesprecNoDop As SytaVan.NTSCheckBox
    Public WithEvents ckConsesprec As SytaVan.NTSCheckBox
    Public WithEvents cbOrdinamento As SytaVan.NTSComboBox
    Public WithEvents ckSaldo As SytaVan.NTSCheckBox
    Public WithEvents cbTipostampa As SytaVan.NTSComboBox
    Public WithEvents lbTipostampa As SytaVan.NTSLabel
    Public WithEvents cbTipoelab As SytaVan.NTSComboBox
    Public WithEvents lbTipoelab As SytaVan.NTSLabel
    Public WithEvents tsPart As SytaVan.NTSTabControl
    Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
    Public WithEvents pnPag1 As SytaVan.NTSPanel
    Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage
    Public WithEvents pnPag2 As SytaVan.NTSPanel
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
    Public WithEvents edAnagena As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnagen As SytaVan.NTSLabel
    Public WithEvents edAnagenda As SytaVan.NTSTextBoxNum
    Public WithEvents lbPuntoatt As SytaVan.NTSLabel
    Public WithEvents edPuntoatt As SytaVan.NTSTextBoxNum
    Public WithEvents lbPuntoattlabel As SytaVan.NTSLabel
    Public WithEvents lbAgente As SytaVan.NTSLabel
    Public WithEvents edAgente As SytaVan.NTSTextBoxNum
    Public WithEvents lbAgentelabel As SytaVan.NTSLabel
    Public WithEvents lbValuta As SytaVan.NTSLabel
    Public WithEvents edValuta As SytaVan.NTSTextBoxNum
    Public WithEvents lbValutalabel As SytaVan.NTSLabel
    Public WithEvents fmTipoelab As SytaVan.NTSGroupBox
    Public WithEvents opPerGrAnag As SytaVan.NTSRadioButton
    Public WithEvents opPerDiAnag As SytaVan.NTSRadioButton
    Public WithEvents opPerGrConto As SytaVan.NTSRadioButton
    Public WithEvents opPerDiConto As SytaVan.NTSRadioButton
    Public WithEvents ckStampaFiltri As SytaVan.NTSCheckBox
    Public WithEvents fmStampaFiltri As SytaVan.NTSGroupBox
    Public WithEvents ckContiConSaldoPrec As SytaVan.NTSCheckBox
    Public WithEvents tlbNoModal As SytaVan.NTSBarMenuItem
    Public WithEvents NtsTabPage3 As SytaVan.NTSTabPage
    Public WithEvents pnFiltriEstesi As SytaVan.NTSPanel
    Public WithEvents ceFiltriExt As SytaVan.NTSXXFILT
    Public WithEvents ckVisFullReg As SytaVan.NTSCheckBox

#End Region

    ''' <summary>
    ''' Returns False in two cases: when the entity cannot be created, after showing an error box,
    ''' and when the entity's own Init fails, with no message. An empty Ditta means the
    ''' application's current company is used.
    ''' </summary>
    Public Function Init(ByRef Menu As SytaVan.CLE__MENU, ByRef Param As SytaVan.CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean

        Dim l_Ogg As Object
        Dim l_stErr As String
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = "" 'Richiamare per settare tutti i controlli ControlDocument a ""

        InitializeComponent()
        ' This runs after InitializeComponent, so the minimum is the designed size and the user
        ' cannot shrink the form below it. Placed before that call, it would lock in the default
        ' form size.
        Me.MinimumSize = Me.Size

        ' Both values are cleared before the call. Whatever text l_stErr holds afterwards is
        ' appended to the error shown on failure.
        l_stErr = ""
        l_Ogg = Nothing
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCGPART", "BECGPART", l_Ogg, l_stErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128165397524480832, "ERRORE in fase di creazione Entity:" & vbCrLf) & l_stErr)
            Return False
        End If
        ' CType raises InvalidCastException if the created object is not a CLECGPART. Init does
        ' not catch it.
        oClePart = CType(l_Ogg, CLECGPART)
        ' The menu decides whether this entity runs remotely and supplies the server and port. The
        ' same three values are handed to oClePart.Init below.
        bRemoting = Menu.Remoting("BNCGPART", strRemoteServer, strRemotePort)

        ' The handler is attached before oClePart.Init runs. Any RemoteEvent raised during the
        ' entity's initialization therefore already reaches GestisciEventiEntity.
        AddHandler oClePart.RemoteEvent, AddressOf GestisciEventiEntity

        ' NTSScript and the menu's oCleComm are shared with the entity here. The empty string is
        ' passed through as given.
        If Not oClePart.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' These properties are plain read-only wrappers over the matching _P fields. Init assigns none
    ''' of those fields, so the values reflect whatever else in the class has set them.
    ''' </summary>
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
End Class
