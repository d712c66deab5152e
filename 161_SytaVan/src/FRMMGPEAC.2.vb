' Declares the controls of a form that inherits FRM__CHIL: a toolbar button with its dock areas, a
' tab control with four pages and panels, and many numeric text boxes, labels, a group box and a
' check box. Each field is declared WithEvents, so handlers in other parts of this partial class
' can attach through Handles clauses, and swapping a field's instance moves those handlers with
' it. The fields are Public, so code outside the class can read and change the same instances.
Imports System.Data.OleDb
Imports SytaVan.CFG__STD
Imports SytaVan.FRM__CHIL
Imports SytaVan.CFG__CHIL
Imports SytaVan.STDStringheMsg
Imports SytaVan.CLN__STD
Imports SytaVan.STDDataManipulation
Partial Public Class FRMMGPEAC
  Inherits FRM__CHIL

#Region " Variabili e tipi per la gestione della mappa "
  ''' <summary>
  ''' Held WithEvents so a Handles clause elsewhere in the class can react to this toolbar button.
  ''' </summary>
  Public WithEvents tlbEsci As NTSBarButtonItem
  ''' <summary>
  ''' The bottom and top dock areas are declared as fields that the form's own code can reach.
  ''' </summary>
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl

#End Region

#Region " Variabili e tipi per la gestione della mappa "
  ''' <summary>
  ''' A tab control whose four pages follow, each declared as its own field.
  ''' </summary>
  Public WithEvents tabPeac As SytaVan.NTSTabControl
  Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
  Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage
  Public WithEvents NtsTabPage3 As SytaVan.NTSTabPage
  Public WithEvents NtsTabPage4 As SytaVan.NTSTabPage
  ''' <summary>
  ''' Four panels declared as fields, two here and two after the first block of entries.
  ''' </summary>
  Public WithEvents pnPeac1 As SytaVan.NTSPanel
  Public WithEvents pnPeac2 As SytaVan.NTSPanel
  ''' <summary>
  ''' Most entries are a label, a numeric text box and a second label that share one suffix, such as
  ''' atipobf here.
  ''' </summary>
  Public WithEvents lbXx_atipobf As SytaVan.NTSLabel
  Public WithEvents edTb_atipobf As SytaVan.NTSTextBoxNum
  Public WithEvents lbTb_atipobf As SytaVan.NTSLabel
  Public WithEvents lbXx_acontro As NTSLabel
  Public WithEvents edTb_acontro As NTSTextBoxNum
  Public WithEvents lbTb_acontro As NTSLabel
  Public WithEvents lbXx_amagazz As NTSLabel
  Public WithEvents edTb_amagazz As NTSTextBoxNum
  Public WithEvents lbTb_amagazz As NTSLabel
  Public WithEvents lbXx_acaumag As NTSLabel
  Public WithEvents edTb_acaumag As NTSTextBoxNum
  Public WithEvents lbTb_acaumag As NTSLabel
  Public WithEvents lbXx_ccdaconv As NTSLabel
  Public WithEvents edTb_ccdaconv As NTSTextBoxNum
  Public WithEvents lbTb_ccdaconv As NTSLabel
  Public WithEvents lbXx_ccdfconv As NTSLabel
  Public WithEvents edTb_ccdfconv As NTSTextBoxNum
  Public WithEvents lbTb_ccdfconv As NTSLabel
  ''' <summary>
  ''' These two entries come as a numeric box and one label, with no matching lbXx_ field.
  ''' </summary>
  Public WithEvents edTb_alistin As NTSTextBoxNum
  Public WithEvents lbTb_alistin As SytaVan.NTSLabel
  Public WithEvents edTb_listcstd As SytaVan.NTSTextBoxNum
  Public WithEvents lbTb_listcstd As SytaVan.NTSLabel
  Public WithEvents pnPeac3 As SytaVan.NTSPanel
  Public WithEvents pnPeac4 As SytaVan.NTSPanel
  ''' <summary>
  ''' A group box and a check box are declared next to each other.
  ''' </summary>
  Public WithEvents fmScorporo As SytaVan.NTSGroupBox
  Public WithEvents ckTb_ascorpo As SytaVan.NTSCheckBox
  ''' <summary>
  ''' From here the label, numeric box and label triples resume, each keyed by its own suffix.
  ''' </summary>
  Public WithEvents lbXx_caurcnacee As NTSLabel
  Public WithEvents edTb_caurcnacee As NTSTextBoxNum
  Public WithEvents lbTb_caurcnacee As NTSLabel
  Public WithEvents lbXx_caurcftcee As NTSLabel
  Public WithEvents edTb_caurcftcee As NTSTextBoxNum
  Public WithEvents lbTb_caurcftcee As NTSLabel
  Public WithEvents lbXx_causcapro As NTSLabel
  Public WithEvents edTb_causcapro As NTSTextBoxNum
  Public WithEvents lbTb_causcapro As NTSLabel
  Public WithEvents lbXx_aiva15 As NTSLabel
  Public WithEvents edTb_aiva15 As NTSTextBoxNum
  Public WithEvents lbTb_aiva15 As NTSLabel
  Public WithEvents lbXx_aivainc As NTSLabel
  Public WithEvents edTb_aivainc As NTSTextBoxNum
  Public WithEvents lbTb_aivainc As NTSLabel
  Public WithEvents lbXx_caustomac As NTSLabel
  Public WithEvents edTb_caustomac As NTSTextBoxNum
  Public WithEvents lbTb_caustomac As NTSLabel
  Public WithEvents lbXx_caupag As NTSLabel
  Public WithEvents edTb_caupag As NTSTextBoxNum
  Public WithEvents lbTb_caupag As NTSLabel
  Public WithEvents lbXx_caurcna As NTSLabel
  Public WithEvents edTb_caurcna As NTSTextBoxNum
  Public WithEvents lbTb_caurcna As NTSLabel
  Public WithEvents lbXx_caurcft As NTSLabel
  Public WithEvents edTb_caurcft As NTSTextBoxNum
  Public WithEvents lbTb_caurcft As NTSLabel
  ''' <summary>
  ''' Only the lbTb_ label is declared for this suffix.
  ''' </summary>
  Public WithEvents lbTb_aconabat As NTSLabel
  Public WithEvents lbXx_acontimba As NTSLabel
  Public WithEvents edTb_acontimba As NTSTextBoxNum
  Public WithEvents lbTb_acontimba As NTSLabel
  Public WithEvents lbXx_aconriac As NTSLabel
  Public WithEvents edTb_aconriac As NTSTextBoxNum
  Public WithEvents lbTb_aconriac As NTSLabel
  Public WithEvents lbXx_aconriin As NTSLabel
  Public WithEvents edTb_aconriin As NTSTextBoxNum
  Public WithEvents lbTb_aconriin As NTSLabel
  Public WithEvents lbXx_aconribo As NTSLabel
  Public WithEvents edTb_aconribo As NTSTextBoxNum
  Public WithEvents lbTb_aconribo As NTSLabel
  Public WithEvents lbXx_aconomag As NTSLabel
  Public WithEvents edTb_aconomag As NTSTextBoxNum
  Public WithEvents lbTb_aconomag As NTSLabel
  ''' <summary>
  ''' The last entry declares a label and a numeric box, with no lbTb_ field after them.
  ''' </summary>
  Public WithEvents lbXx_aconabpa As NTSLabel
  Public WithEvents edTb_aconabpa As NTSTextBoxNum

#End Region

End Class
