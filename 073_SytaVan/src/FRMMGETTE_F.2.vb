Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MACR
Imports SytaVan.CLDP__BASE
Imports SytaVan.SYSTEM
Imports SytaVan.FRMU__MGETTE
Imports SytaVan.FRMZ__VSTP
Imports System.Math
Imports DevExpress.XtraEditors
Imports SytaVan.SOLNONEXCnst

Partial Public Class FRMMGETTE_F
  Inherits FRM__CHIL

#Region "Designer zone do not modify code here"
  ''' <summary>
  ''' Every field here is declared WithEvents, so any Handles clause on one of these names stays
  ''' bound to whatever object the field holds; assigning a new control moves those handlers to it
  ''' and detaches them from the old one.
  ''' </summary>
  Public WithEvents lbDadata As SOLNONEXLabel
  Public WithEvents lbDaclie As SOLNONEXLabel

  Public WithEvents lbTipodoc As SOLNONEXLabel
  Public WithEvents edAriga As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents edDariga As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents edAnumero As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents edDanumero As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents edAserie As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents edDaserie As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents pnArtico As SytaVan.SOLNONEXPanel
  Public WithEvents cmdArtico As SytaVan.SOLNONEXButton
  Public WithEvents pnFiltri As SytaVan.SOLNONEXPanel
  Public WithEvents lbBarcode As SytaVan.SOLNONEXLabel
  Public WithEvents lbEtiche As SytaVan.SOLNONEXLabel
  Public WithEvents cbBarcode As SytaVan.SOLNONEXComboBox
  Public WithEvents edEtiche As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents pnLista As SOLNONEXPanel
  Public WithEvents lbLista As SytaVan.SOLNONEXLabel
  Public WithEvents edLista As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents ckNumeti As SOLNONEXCheckBox
  Public WithEvents lbDesclista As SOLNONEXLabel
  Public WithEvents lbA As SytaVan.SOLNONEXLabel
  Public WithEvents lbDa As SytaVan.SOLNONEXLabel
  Public WithEvents fmPrezzi As SytaVan.SOLNONEXGroupBox
  Public WithEvents edDatamod As SytaVan.SOLNONEXTextBoxData
  Public WithEvents edValida As SytaVan.SOLNONEXTextBoxData
  Public WithEvents edValuta As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents edListino As SytaVan.SOLNONEXTextBoxNum
  Public WithEvents lbValida As SytaVan.SOLNONEXLabel
  Public WithEvents lbListino As SytaVan.SOLNONEXLabel
  Public WithEvents ckPrezzi As SytaVan.SOLNONEXCheckBox
  Public WithEvents ckDatamod As SytaVan.SOLNONEXCheckBox
  Public WithEvents ckValuta As SytaVan.SOLNONEXCheckBox
  Public WithEvents cbTipostp As SytaVan.SOLNONEXComboBox
  Public WithEvents lbTipostp As SytaVan.SOLNONEXLabel
  Public WithEvents cbSolobar As SytaVan.SOLNONEXComboBox
  Public WithEvents ckBarcode As SytaVan.SOLNONEXCheckBox
  Public WithEvents ckTermica As SytaVan.SOLNONEXCheckBox
  Public WithEvents ckArtbar As SytaVan.SOLNONEXCheckBox
  ''' <summary>
  ''' Windows Forms makes opQta and opColli mutually exclusive only when they share the same parent
  ''' container.
  ''' </summary>
  Public WithEvents opQta As SytaVan.SOLNONEXRadioButton
  Public WithEvents opColli As SytaVan.SOLNONEXRadioButton
  Public WithEvents lbNumeti As SytaVan.SOLNONEXLabel
  Public WithEvents fmStampe As SytaVan.SOLNONEXGroupBox
  Public WithEvents ckStampe As SytaVan.SOLNONEXCheckBox
  Public WithEvents ckMisura As SytaVan.SOLNONEXCheckBox
  Public WithEvents edNumMolt As SOLNONEXTextBoxNum
  Public WithEvents lbPer As SOLNONEXLabel
  Public WithEvents cbOperazione As SOLNONEXComboBox
  Public WithEvents SolnonexLabel2 As SOLNONEXLabel
  Public WithEvents lbDescvalu As SytaVan.SOLNONEXLabel
  Public WithEvents lbAvviso As SytaVan.SOLNONEXLabel
  Public WithEvents lbArtico As SytaVan.SOLNONEXLabel
  Public WithEvents edArtico As SytaVan.SOLNONEXTextBoxStr
  Public WithEvents SolnonexBarManager1 As SytaVan.SOLNONEXBarManager


#End Region

End Class
