' Declares the designer half of a child form derived from SytaVan.FRM__CHIL: a Dispose override, a
' toolbar with eight button items and its four dock controls, a top panel with three labels and
' two numeric boxes, and a grid panel holding a grid, its view and sixteen columns. Public fields
' after the controls hold state that other code can set or read, such as a DataSet and
' BindingSource created with the form and option flags with defaults.
#Region " Imports "
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms

#End Region

Partial Public Class FRMCGGRPA
  Inherits SytaVan.FRM__CHIL

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer container only on an explicit Dispose call and only if it exists,
        ' while the base Dispose runs in every case.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer
  ''' <summary>
  ''' The controls are declared WithEvents, so handlers elsewhere in the partial class can attach to
  ''' them with Handles clauses.
  ''' </summary>
  Public WithEvents NtsBarManager1 As NTSBarManager

  Public WithEvents tlbMain As SytaVan.NTSBar
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
  Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
  Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
  Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
  Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
  Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
  Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
  Public WithEvents pnGrid As SytaVan.NTSPanel
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents lbSaldop As SytaVan.NTSLabel
  Public WithEvents lbConto As SytaVan.NTSLabel
  Public WithEvents lbContocount As SytaVan.NTSLabel
  Public WithEvents edSaldoIniV As SytaVan.NTSTextBoxNum
  Public WithEvents edSaldoIni As SytaVan.NTSTextBoxNum
  Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
  Public WithEvents grPngr As SytaVan.NTSGrid
  Public WithEvents grvPngr As SytaVan.NTSGridView
  Public WithEvents pn_riga As SytaVan.NTSGridColumn
  Public WithEvents pn_datreg As SytaVan.NTSGridColumn
  Public WithEvents pn_causale As SytaVan.NTSGridColumn
  Public WithEvents pn_numreg As SytaVan.NTSGridColumn
  Public WithEvents pn_descauc As SytaVan.NTSGridColumn
  Public WithEvents pn_dare As SytaVan.NTSGridColumn
  Public WithEvents pn_avere As SytaVan.NTSGridColumn
  Public WithEvents pn_datdoc As SytaVan.NTSGridColumn
  Public WithEvents pn_alfdoc As SytaVan.NTSGridColumn
  Public WithEvents pn_numdoc As SytaVan.NTSGridColumn
  Public WithEvents pn_annpar As SytaVan.NTSGridColumn
  Public WithEvents pn_alfpar As SytaVan.NTSGridColumn
  Public WithEvents pn_numpar As SytaVan.NTSGridColumn
  Public WithEvents pn_descr As SytaVan.NTSGridColumn
  Public WithEvents pn_controp As SytaVan.NTSGridColumn
  Public WithEvents pn_numpro As SytaVan.NTSGridColumn

  Public oclePart As CLECGPART
  
  Public oCallParams As CLE__CLDP
  
  Public dttContiElab As DataTable
  
  ''' <summary>
  ''' Created when the form is, so the DataSet and BindingSource exist before any code fills or
  ''' binds them.
  ''' </summary>
  Public dsPngr As New DataSet
  Public dcPngr As New BindingSource
  
  ''' <summary>
  ''' Starts at -1 rather than 0, so a real index of 0 can be told apart from the initial value.
  ''' </summary>
  Public nRegPos As Integer = -1
  Public bModale As Boolean = False
  
  Public strTipoStampa As String = "C"
  Public nValuta As Integer = 0
  
  Public bCalcolaSaldoProgr As Boolean = True
  Public strDatFinelab As String = ""
  
  Public nEscomp As Integer = 0
  Public nEscompp As Integer = 0
  ''' <summary>
  ''' Typed as Object, so members used on it bind late, which Option Strict Off allows.
  ''' </summary>
  Public oFrmPart As Object = Nothing
  
  Public strCaption As String = ""
  
  Public bContiConSaldoPrec As Boolean = False
  
  Public bNoModal As Boolean = False
  
  ''' <summary>
  ''' Also created up front, so code can read this table before anything assigns it.
  ''' </summary>
  Public dttSaldiPrec As New DataTable
  
  Public bVisRegFull As Boolean = False
  Public bEsTutti As Boolean = False
  
End Class
