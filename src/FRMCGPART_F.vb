Imports SytaVan.CLN__STD

Partial Public Class FRMCGPART_F
    Inherits FRM__CHIL

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents SolnonexBarManager1 As SOLNONEXBarManager
    Public WithEvents tlbMain As SOLNONEXBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbZoom As SOLNONEXBarButtonItem
    Public WithEvents tlbStampa As SOLNONEXBarButtonItem
    Public WithEvents tlbStampaVideo As SOLNONEXBarButtonItem
    Public WithEvents tlbGuida As SOLNONEXBarButtonItem
    Public WithEvents tlbEsci As SOLNONEXBarButtonItem
    Public WithEvents tlbUltimo As SOLNONEXBarButtonItem
    Public WithEvents tlbStrumenti As SOLNONEXBarSubItem
    Public WithEvents tlbImpostaStampante As SOLNONEXBarButtonItem
    Public WithEvents tlbStampaGriglia As SOLNONEXBarButtonItem
    Public WithEvents lbEscomplabel As SOLNONEXLabel
    Public WithEvents cbEscomp As SOLNONEXComboBox
    Public WithEvents edEsaltro As SOLNONEXTextBoxNum
    Public WithEvents lbDatregini As SOLNONEXLabel
    Public WithEvents edDatregini As SOLNONEXTextBoxData
    Public WithEvents lbDatregfin As SOLNONEXLabel
    Public WithEvents edDatregfin As SOLNONEXTextBoxData
    Public WithEvents edContoa As SOLNONEXTextBoxNum
    Public WithEvents lbContoa As SOLNONEXLabel
    Public WithEvents edContoda As SOLNONEXTextBoxNum
    Public WithEvents lbContoda As SOLNONEXLabel
    Public WithEvents fmRegistraz As SOLNONEXGroupBox
    Public WithEvents cbTipreg As SOLNONEXComboBox
    Public WithEvents lbTipiva As SOLNONEXLabel
    Public WithEvents lbDescr As SOLNONEXLabel
    Public WithEvents edDescr As SOLNONEXTextBoxStr
    Public WithEvents cbTipoconto As SOLNONEXComboBox
    Public WithEvents lbTipoconto As SOLNONEXLabel
    Public WithEvents lbDatregfinNota As SOLNONEXLabel
    Public WithEvents lbDatreginiNota As SOLNONEXLabel
    Public WithEvents fmStampa As SOLNONEXGroupBox
    Public WithEvents lbOrdinamento As SOLNONEXLabel
    Public WithEvents ckConsesprecNoDop As SOLNONEXCheckBox
    Public WithEvents ckConsesprec As SOLNONEXCheckBox
    Public WithEvents cbOrdinamento As SOLNONEXComboBox

#Region "Private Const"

    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 1024
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
#End Region

#Region "Public Const"
    ''' <summary>
    ''' Both start as Nothing until assigned.
    ''' </summary>
    Public oClePart As CLECGPART
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Created along with the form, so entries can be added without a Nothing check; the string
    ''' fields below start empty rather than Nothing.
    ''' </summary>
    Public strDitte As New List(Of String)
    Public strDitteDaElab As String = ""
    Public bPartRichiediFiltri As Boolean = True
    Public strFiltrodittegruppo As String = "" 'Filtro di selezione gruppo aziendale 
    Public strVis_Note_Conto As String = "N"
    Public bModuloCRM As Boolean = False
    Public bIsCRMUser As Boolean = False
    Public bAmm As Boolean = True
    Public strAccvis As String = ""
    Public strAggwhereCRM As String = ""
    Public strRegvis As String = ""

    Public lCodorgaOperat As Integer = 0

#End Region

    ''' <summary>
    ''' The debugger steps over this constructor instead of stopping in it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is created only when the form holds components that need a container, so it
        ' can be Nothing here; disposing is False when called from the finalizer, where managed
        ' objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs on every path, including when components is Nothing or
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
