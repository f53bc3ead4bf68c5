' Declares the controls of a child form derived from FRM__CHIL, its module flag fields and its
' public state fields. The controls are a toolbar with buttons and a submenu, labels, combo boxes,
' numeric, date and text boxes, group boxes and check boxes. Declaring them WithEvents lets
' handlers in any part of this partial class bind to their events with Handles clauses. Dispose
' releases the component container before running the base cleanup.
Imports SytaVan.CLN__STD

Partial Public Class FRMCGPART_F
    Inherits FRM__CHIL

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are Public WithEvents, assigning a new instance moves any Handles
    ''' bindings to that instance.
    ''' </summary>
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbUltimo As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents tlbStampaGriglia As NTSBarButtonItem
    Public WithEvents lbEscomplabel As NTSLabel
    Public WithEvents cbEscomp As NTSComboBox
    Public WithEvents edEsaltro As NTSTextBoxNum
    Public WithEvents lbDatregini As NTSLabel
    ''' <summary>
    ''' The start and end date boxes are paired, each with its own label and a separate note label.
    ''' </summary>
    Public WithEvents edDatregini As NTSTextBoxData
    Public WithEvents lbDatregfin As NTSLabel
    Public WithEvents edDatregfin As NTSTextBoxData
    Public WithEvents edContoa As NTSTextBoxNum
    Public WithEvents lbContoa As NTSLabel
    Public WithEvents edContoda As NTSTextBoxNum
    Public WithEvents lbContoda As NTSLabel
    Public WithEvents fmRegistraz As NTSGroupBox
    Public WithEvents cbTipreg As NTSComboBox
    Public WithEvents lbTipiva As NTSLabel
    Public WithEvents lbDescr As NTSLabel
    Public WithEvents edDescr As NTSTextBoxStr
    Public WithEvents cbTipoconto As NTSComboBox
    Public WithEvents lbTipoconto As NTSLabel
    Public WithEvents lbDatregfinNota As NTSLabel
    Public WithEvents lbDatreginiNota As NTSLabel
    Public WithEvents fmStampa As NTSGroupBox
    Public WithEvents lbOrdinamento As NTSLabel
    Public WithEvents ckConsesprecNoDop As NTSCheckBox
    Public WithEvents ckConsesprec As NTSCheckBox
    Public WithEvents cbOrdinamento As NTSComboBox

#Region "Private fields"

    ''' <summary>
    ''' These are set once per instance; only Moduli_P and ModuliExt_P start non-zero.
    ''' </summary>
    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 1024
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
#End Region

#Region "Public fields"
    Public oClePart As CLECGPART
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' The list is created at construction and the strings start as "", so reading or concatenating
    ''' them does not meet Nothing.
    ''' </summary>
    Public strDitte As New List(Of String)
    Public strDitteDaElab As String = ""
    ''' <summary>
    ''' Starts True and stays so unless other code sets it.
    ''' </summary>
    Public bPartRichiediFiltri As Boolean = True
    Public strFiltrodittegruppo As String = "" 'Filtro di selezione gruppo aziendale 
    Public strVis_Note_Conto As String = "N"
    Public bModuloCRM As Boolean = False
    Public bIsCRMUser As Boolean = False
    Public bAmm As Boolean = True
    Public strAccvis As String = ""
    Public strAggwhereCRM As String = ""
    Public strRegvis As String = ""

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Public lCodorgaOperat As Integer = 0

#End Region

    ''' <summary>
    ''' The constructor body is empty, and DebuggerNonUserCode makes the debugger step over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True; the Nothing check covers a form
        ' that never created one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in every case, so inherited cleanup is not skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
