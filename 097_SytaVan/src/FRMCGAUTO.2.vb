Imports System.Data.OleDB
Imports System.Math

Partial Public Class FRMCGAUTO
    Inherits FRM__CHIL

  ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#Region " Windows Controls"

  ''' <summary>
  ''' WithEvents lets methods bind to these fields with Handles clauses, and assigning a new
  ''' instance to a field moves those handlers onto it. Removing WithEvents makes any Handles clause
  ''' naming the field fail to compile.
  ''' </summary>
  Public WithEvents tlbIntegr As SOLNONEXBarButtonItem
  Public WithEvents tlbCambioDitta As SOLNONEXBarMenuItem
  Public WithEvents tlbDatiDitta As SOLNONEXBarMenuItem

  Public WithEvents pnBottom As SOLNONEXPanel
  Public WithEvents pnTop As SOLNONEXPanel
  Public WithEvents cmdSelectAll As SOLNONEXButton
  ''' <summary>
  ''' The toolbar items are public fields, so code outside this form can reach and change them, not
  ''' only this class.
  ''' </summary>
  Public WithEvents tlbStampaEffetti As SOLNONEXBarMenuItem
  Public WithEvents tlbGenBonif As SOLNONEXBarMenuItem
  Public WithEvents tlbGenMav As SOLNONEXBarMenuItem
  Public WithEvents tlbGenRid As SOLNONEXBarMenuItem
  Public WithEvents cmdGenAbi As SOLNONEXButton
  Public WithEvents lbTotali As SOLNONEXLabel
  Public WithEvents edTotale As SOLNONEXTextBoxNum
  Public WithEvents edTotaleV As SOLNONEXTextBoxNum
  Public WithEvents lbDtdist As SOLNONEXLabel
  Public WithEvents edBanca As SOLNONEXTextBoxNum
  Public WithEvents lbBancalabel As SOLNONEXLabel
  Public WithEvents edOperat As SOLNONEXTextBoxStr
  Public WithEvents lbOperat As SOLNONEXLabel
  Public WithEvents lbBanca As SOLNONEXLabel
  Public WithEvents lbValuta As SOLNONEXLabel
  Public WithEvents edValuta As SOLNONEXTextBoxNum
  Public WithEvents lbValutalabel As SOLNONEXLabel
  Public WithEvents edDtdist As SOLNONEXTextBoxData
  Public WithEvents lbAnnodist As SOLNONEXLabel
  Public WithEvents lbDistinta As SOLNONEXLabel
  Public WithEvents grRighe As SOLNONEXGrid
  Public WithEvents grvRighe As SOLNONEXGridView
  ''' <summary>
  ''' The grid columns are also declared WithEvents, so the same Handles rule applies to them as to
  ''' the controls above.
  ''' </summary>
  Public WithEvents sc_conto As SOLNONEXGridColumn
  Public WithEvents xx_conto As SOLNONEXGridColumn
  Public WithEvents sc_annpar As SOLNONEXGridColumn
  Public WithEvents sc_alfpar As SOLNONEXGridColumn
  Public WithEvents sc_numpar As SOLNONEXGridColumn
  Public WithEvents sc_datsca As SOLNONEXGridColumn
  Public WithEvents sc_impvalda As SOLNONEXGridColumn
  Public WithEvents sc_importoda As SOLNONEXGridColumn
  Public WithEvents sc_codpaga As SOLNONEXGridColumn
  Public WithEvents xx_codpaga As SOLNONEXGridColumn
  Public WithEvents sc_tippaga As SOLNONEXGridColumn
  Public WithEvents sc_descr As SOLNONEXGridColumn
  Public WithEvents sc_dtsaldato As SOLNONEXGridColumn
  Public WithEvents sc_rgsaldato As SOLNONEXGridColumn
  Public WithEvents sc_insolu As SOLNONEXGridColumn
  Public WithEvents sc_abi As SOLNONEXGridColumn
  Public WithEvents sc_cab As SOLNONEXGridColumn
  Public WithEvents sc_banc1 As SOLNONEXGridColumn
  Public WithEvents sc_banc2 As SOLNONEXGridColumn
  Public WithEvents sc_numcc As SOLNONEXGridColumn
  Public WithEvents sc_controp As SOLNONEXGridColumn
  Public WithEvents xx_controp As SOLNONEXGridColumn
  Public WithEvents sc_darave As SOLNONEXGridColumn
  Public WithEvents sc_datreg As SOLNONEXGridColumn
  Public WithEvents sc_numreg As SOLNONEXGridColumn
  Public WithEvents sc_datdoc As SOLNONEXGridColumn
  Public WithEvents sc_alfdoc As SOLNONEXGridColumn
  Public WithEvents sc_numdoc As SOLNONEXGridColumn
  Public WithEvents sc_commeca As SOLNONEXGridColumn
  Public WithEvents xx_commeca As SOLNONEXGridColumn
  Public WithEvents sc_subcommeca As SOLNONEXGridColumn
  Public WithEvents sc_numrata As SOLNONEXGridColumn
  Public WithEvents sc_fldis As SOLNONEXGridColumn
  Public WithEvents sc_flsaldato As SOLNONEXGridColumn
  Public WithEvents sc_codvalu As SOLNONEXGridColumn
  Public WithEvents xx_codvalu As SOLNONEXGridColumn
  Public WithEvents sc_cambio As SOLNONEXGridColumn
  Public WithEvents sc_cauval As SOLNONEXGridColumn
  Public WithEvents sc_tipcvs As SOLNONEXGridColumn
  Public WithEvents sc_cin As SOLNONEXGridColumn


#End Region


End Class
