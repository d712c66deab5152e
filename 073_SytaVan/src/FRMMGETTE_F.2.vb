' Declares, as one part of the partial FRMMGETTE_F child form, the public WithEvents fields that
' hold its labels, numeric, string and date text boxes, combo boxes, check boxes, radio buttons,
' panels, group boxes and a bar manager. Because the class is partial, these fields merge with the
' members of every other part into one type, so no other part may declare a field with the same
' name. The Imports let the control types be named here without their full namespaces.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MACR
Imports SytaVan.CLDP__BASE
Imports SytaVan.SYSTEM
Imports SytaVan.FRMU__MGETTE
Imports SytaVan.FRMZ__VSTP
Imports System.Math
Imports DevExpress.XtraEditors
Imports SytaVan.NTSCnst

Partial Public Class FRMMGETTE_F
  Inherits FRM__CHIL

#Region "Designer zone do not modify code here"
  ''' <summary>
  ''' Every field here is declared WithEvents, so any Handles clause on one of these names stays
  ''' bound to whatever object the field holds; assigning a new control moves those handlers to it
  ''' and detaches them from the old one.
  ''' </summary>
  Public WithEvents lbDadata As NTSLabel
  ''' <summary>
  ''' Fields typed as NTSLabel or NTSPanel without the SytaVan prefix are resolved by the compiler
  ''' through the enclosing namespace and the Imports list. An added import that exposes another
  ''' type of the same name would make these declarations ambiguous, while the prefixed ones would
  ''' still compile.
  ''' </summary>
  Public WithEvents lbDaclie As NTSLabel

  Public WithEvents lbTipodoc As NTSLabel
  ''' <summary>
  ''' edAriga, edDariga, edAnumero and edDanumero are numeric boxes, while edAserie and edDaserie
  ''' are string boxes. Code that reads these pairs has to treat the first four as NTSTextBoxNum and
  ''' the last two as NTSTextBoxStr.
  ''' </summary>
  Public WithEvents edAriga As SytaVan.NTSTextBoxNum
  Public WithEvents edDariga As SytaVan.NTSTextBoxNum
  Public WithEvents edAnumero As SytaVan.NTSTextBoxNum
  Public WithEvents edDanumero As SytaVan.NTSTextBoxNum
  Public WithEvents edAserie As SytaVan.NTSTextBoxStr
  Public WithEvents edDaserie As SytaVan.NTSTextBoxStr
  Public WithEvents pnArtico As SytaVan.NTSPanel
  Public WithEvents cmdArtico As SytaVan.NTSButton
  Public WithEvents pnFiltri As SytaVan.NTSPanel
  Public WithEvents lbBarcode As SytaVan.NTSLabel
  Public WithEvents lbEtiche As SytaVan.NTSLabel
  Public WithEvents cbBarcode As SytaVan.NTSComboBox
  Public WithEvents edEtiche As SytaVan.NTSTextBoxNum
  Public WithEvents pnLista As NTSPanel
  Public WithEvents lbLista As SytaVan.NTSLabel
  Public WithEvents edLista As SytaVan.NTSTextBoxNum
  Public WithEvents ckNumeti As NTSCheckBox
  Public WithEvents lbDesclista As NTSLabel
  Public WithEvents lbA As SytaVan.NTSLabel
  Public WithEvents lbDa As SytaVan.NTSLabel
  Public WithEvents fmPrezzi As SytaVan.NTSGroupBox
  Public WithEvents edDatamod As SytaVan.NTSTextBoxData
  Public WithEvents edValida As SytaVan.NTSTextBoxData
  Public WithEvents edValuta As SytaVan.NTSTextBoxNum
  Public WithEvents edListino As SytaVan.NTSTextBoxNum
  Public WithEvents lbValida As SytaVan.NTSLabel
  Public WithEvents lbListino As SytaVan.NTSLabel
  Public WithEvents ckPrezzi As SytaVan.NTSCheckBox
  Public WithEvents ckDatamod As SytaVan.NTSCheckBox
  Public WithEvents ckValuta As SytaVan.NTSCheckBox
  Public WithEvents cbTipostp As SytaVan.NTSComboBox
  Public WithEvents lbTipostp As SytaVan.NTSLabel
  Public WithEvents cbSolobar As SytaVan.NTSComboBox
  Public WithEvents ckBarcode As SytaVan.NTSCheckBox
  Public WithEvents ckTermica As SytaVan.NTSCheckBox
  Public WithEvents ckArtbar As SytaVan.NTSCheckBox
  ''' <summary>
  ''' Windows Forms makes opQta and opColli mutually exclusive only when they share the same parent
  ''' container.
  ''' </summary>
  Public WithEvents opQta As SytaVan.NTSRadioButton
  Public WithEvents opColli As SytaVan.NTSRadioButton
  Public WithEvents lbNumeti As SytaVan.NTSLabel
  Public WithEvents fmStampe As SytaVan.NTSGroupBox
  Public WithEvents ckStampe As SytaVan.NTSCheckBox
  Public WithEvents ckMisura As SytaVan.NTSCheckBox
  Public WithEvents edNumMolt As NTSTextBoxNum
  Public WithEvents lbPer As NTSLabel
  Public WithEvents cbOperazione As NTSComboBox
  Public WithEvents NtsLabel2 As NTSLabel
  Public WithEvents lbDescvalu As SytaVan.NTSLabel
  Public WithEvents lbAvviso As SytaVan.NTSLabel
  Public WithEvents lbArtico As SytaVan.NTSLabel
  Public WithEvents edArtico As SytaVan.NTSTextBoxStr
  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager


#End Region

End Class
