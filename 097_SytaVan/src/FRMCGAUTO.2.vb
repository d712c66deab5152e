' Declares, as public WithEvents fields, the toolbar items, panels, buttons, labels, typed input
' boxes and grid that make up this form's visible surface. Because they are WithEvents, methods
' elsewhere in the class can bind to their events with Handles clauses. Each field is Nothing
' until an instance is assigned, so handler and setup code can only use them after creation.
Imports System.Data.OleDB
Imports System.Math

Partial Public Class FRMCGAUTO
    Inherits FRM__CHIL

  ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#Region " Windows Controls"

  ''' <summary>
  ''' Assigning a new object to any WithEvents field unhooks the Handles-bound handlers from the old
  ''' object and hooks them to the new one. Public access lets code outside the class do that too.
  ''' </summary>
  Public WithEvents tlbIntegr As NTSBarButtonItem
  Public WithEvents tlbCambioDitta As NTSBarMenuItem
  Public WithEvents tlbDatiDitta As NTSBarMenuItem

  ''' <summary>
  ''' The two panels come before the controls they may hold, but this file does not set up that
  ''' nesting.
  ''' </summary>
  Public WithEvents pnBottom As NTSPanel
  Public WithEvents pnTop As NTSPanel
  Public WithEvents cmdSelectAll As NTSButton
  Public WithEvents tlbStampaEffetti As NTSBarMenuItem
  Public WithEvents tlbGenBonif As NTSBarMenuItem
  Public WithEvents tlbGenMav As NTSBarMenuItem
  Public WithEvents tlbGenRid As NTSBarMenuItem
  Public WithEvents cmdGenAbi As NTSButton
  Public WithEvents lbTotali As NTSLabel
  ''' <summary>
  ''' Two numeric boxes are declared under the single totals label, so each total-related value has
  ''' its own field.
  ''' </summary>
  Public WithEvents edTotale As NTSTextBoxNum
  Public WithEvents edTotaleV As NTSTextBoxNum
  Public WithEvents lbDtdist As NTSLabel
  Public WithEvents edBanca As NTSTextBoxNum
  Public WithEvents lbBancalabel As NTSLabel
  Public WithEvents edOperat As NTSTextBoxStr
  Public WithEvents lbOperat As NTSLabel
  Public WithEvents lbBanca As NTSLabel
  Public WithEvents lbValuta As NTSLabel
  Public WithEvents edValuta As NTSTextBoxNum
  Public WithEvents lbValutalabel As NTSLabel
  Public WithEvents edDtdist As NTSTextBoxData
  Public WithEvents lbAnnodist As NTSLabel
  Public WithEvents lbDistinta As NTSLabel
  ''' <summary>
  ''' The grid and its view are separate fields, so column and row handlers attach to grvRighe
  ''' rather than grRighe.
  ''' </summary>
  Public WithEvents grRighe As NTSGrid
  Public WithEvents grvRighe As NTSGridView
  Public WithEvents sc_conto As NTSGridColumn
  ''' <summary>
  ''' Each xx_ column directly follows the sc_ column with the same suffix: conto, codpaga, controp,
  ''' commeca and codvalu.
  ''' </summary>
  Public WithEvents xx_conto As NTSGridColumn
  Public WithEvents sc_annpar As NTSGridColumn
  Public WithEvents sc_alfpar As NTSGridColumn
  Public WithEvents sc_numpar As NTSGridColumn
  Public WithEvents sc_datsca As NTSGridColumn
  Public WithEvents sc_impvalda As NTSGridColumn
  Public WithEvents sc_importoda As NTSGridColumn
  Public WithEvents sc_codpaga As NTSGridColumn
  Public WithEvents xx_codpaga As NTSGridColumn
  Public WithEvents sc_tippaga As NTSGridColumn
  Public WithEvents sc_descr As NTSGridColumn
  Public WithEvents sc_dtsaldato As NTSGridColumn
  Public WithEvents sc_rgsaldato As NTSGridColumn
  Public WithEvents sc_insolu As NTSGridColumn
  Public WithEvents sc_abi As NTSGridColumn
  Public WithEvents sc_cab As NTSGridColumn
  Public WithEvents sc_banc1 As NTSGridColumn
  Public WithEvents sc_banc2 As NTSGridColumn
  Public WithEvents sc_numcc As NTSGridColumn
  Public WithEvents sc_controp As NTSGridColumn
  Public WithEvents xx_controp As NTSGridColumn
  Public WithEvents sc_darave As NTSGridColumn
  Public WithEvents sc_datreg As NTSGridColumn
  Public WithEvents sc_numreg As NTSGridColumn
  Public WithEvents sc_datdoc As NTSGridColumn
  Public WithEvents sc_alfdoc As NTSGridColumn
  Public WithEvents sc_numdoc As NTSGridColumn
  Public WithEvents sc_commeca As NTSGridColumn
  Public WithEvents xx_commeca As NTSGridColumn
  Public WithEvents sc_subcommeca As NTSGridColumn
  Public WithEvents sc_numrata As NTSGridColumn
  Public WithEvents sc_fldis As NTSGridColumn
  Public WithEvents sc_flsaldato As NTSGridColumn
  Public WithEvents sc_codvalu As NTSGridColumn
  Public WithEvents xx_codvalu As NTSGridColumn
  Public WithEvents sc_cambio As NTSGridColumn
  Public WithEvents sc_cauval As NTSGridColumn
  Public WithEvents sc_tipcvs As NTSGridColumn
  Public WithEvents sc_cin As NTSGridColumn


#End Region


End Class
