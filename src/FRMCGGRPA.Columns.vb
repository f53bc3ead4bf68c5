' Declares the grid columns, toolbar items, buttons, labels, numeric boxes, check box and memo box
' for the FRMCGGRPA form, which derives from FRM__CHIL; each is held WithEvents so methods of the
' class can handle its events through Handles clauses.
Imports System.Data.SqlClient

Partial Public Class FRMCGGRPA
    Inherits FRM__CHIL


    ''' <summary>
    ''' These fields are Public, so code outside the class can reach each column directly.
    ''' </summary>
    Public WithEvents pn_codvalu As NTSGridColumn
    Public WithEvents pn_dareval As NTSGridColumn
    Public WithEvents pn_avereval As NTSGridColumn
    Public WithEvents pn_dtvaluta As NTSGridColumn
    Public WithEvents pn_datini As NTSGridColumn
    Public WithEvents pn_datfin As NTSGridColumn
    Public WithEvents pn_ultagg As NTSGridColumn
    Public WithEvents pn_opnome As NTSGridColumn
    Public WithEvents pn_spunta As NTSGridColumn
    Public WithEvents pn_chiusecb As NTSGridColumn
    Public WithEvents pn_dtcomplaf As NTSGridColumn
    Public WithEvents pn_dtcomiva As NTSGridColumn
    Public WithEvents pn_cambio As NTSGridColumn

    ''' <summary>
    ''' This second group of columns also holds pn_alfpro among its xx_ entries.
    ''' </summary>
    Public WithEvents xx_conto As NTSGridColumn
    Public WithEvents xx_codvalu As NTSGridColumn
    Public WithEvents xx_controp As NTSGridColumn
    Public WithEvents xx_saldov As NTSGridColumn
    Public WithEvents pn_alfpro As NTSGridColumn

    Public WithEvents xx_saldo As NTSGridColumn

    Public WithEvents tlbNavigazione As NTSBarButtonItem

    Public WithEvents cmdToglispunte As NTSButton
    Public WithEvents cmdCalcspunte As NTSButton
    Public WithEvents cmdStatistiche As NTSButton

    Public WithEvents lbSaldo As NTSLabel
    Public WithEvents edSaldoV As NTSTextBoxNum
    ''' <summary>
    ''' The three NTSTextBoxNum fields carry numeric values, unlike the plain lbSaldo label.
    ''' </summary>
    Public WithEvents edSaldo As NTSTextBoxNum
    Public WithEvents edSaldospunte As NTSTextBoxNum
    Public WithEvents ckVisvaluta As NTSCheckBox

    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbBancapres As NTSBarMenuItem

    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents edRegFull As NTSMemoBox
    Public WithEvents lbDate As NTSLabel
    ''' <summary>
    ''' codditt is a grid column too, declared apart from both column groups above.
    ''' </summary>
    Public WithEvents codditt As NTSGridColumn


End Class
