' Declares the controls and state of a child form derived from SytaVan.FRM__CHIL: a toolbar with
' its dock areas and buttons, a group with a button and two radio buttons, and a combo box,
' numeric box, label and date box. It also holds public settings and references that start with
' fixed defaults, and a Dispose override that releases the designer's components container.
Imports SytaVan.CLN__STD

Partial Public Class FRMCGPART    'CGPART00F
    Inherits SytaVan.FRM__CHIL

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls with Handles clauses, and Public
    ''' makes each one reachable from outside the form.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaGriglia As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCambioDitta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDatiDitta As SytaVan.NTSBarMenuItem
    Public WithEvents fmSelditte As SytaVan.NTSGroupBox
    Public WithEvents cmdSelditte As SytaVan.NTSButton
    Public WithEvents optDittesel As SytaVan.NTSRadioButton
    Public WithEvents optDittacorrente As SytaVan.NTSRadioButton
    Public WithEvents lbEscomplabel As SytaVan.NTSLabel
    Public WithEvents cbEscomp As SytaVan.NTSComboBox
    Public WithEvents edEsaltro As SytaVan.NTSTextBoxNum
    Public WithEvents lbDatregini As SytaVan.NTSLabel
    Public WithEvents edDatregini As SytaVan.NTSTextBoxData

    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 1024
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Both object references start as Nothing, so code must assign them before calling through
    ''' them.
    ''' </summary>
    Public oClePart As CLECGPART
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' strDitte starts as an empty list rather than Nothing, so it can be added to or enumerated
    ''' straight away.
    ''' </summary>
    Public strDitte As New List(Of String)
    Public strDitteDaElab As String = ""
    Public bPartRichiediFiltri As Boolean = True
    Public strFiltrodittegruppo As String = ""
    Public strVis_Note_Conto As String = "N"


    ''' <summary>
    ''' bAmm is the only flag here that starts True, and lCodorgaOperat starts at zero.
    ''' </summary>
    Public bModuloCRM As Boolean = False
    Public bIsCRMUser As Boolean = False
    Public bAmm As Boolean = True
    Public strAccvis As String = ""
    Public strAggwhereCRM As String = ""
    Public strRegvis As String = ""
    Public lCodorgaOperat As Integer = 0

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finaliser, and only if
        ' the container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is disposed on every path, whichever branch ran above.
        MyBase.Dispose(disposing)
    End Sub

End Class
