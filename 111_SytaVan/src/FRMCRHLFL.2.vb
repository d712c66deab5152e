' Declares part of a partial form class that inherits FRM__CHIL: the tab pages, panels, labels,
' entry boxes, combo boxes and the one button that make up its filter sections. Judged by the
' inline headings and name prefixes, the sections are a dashboard filter and filters for leads,
' opportunities, activities and offers. Every field is Public and WithEvents, so handlers in the
' class can bind to these controls with Handles clauses, and code outside the class can reach the
' controls directly. Nothing here creates, places or initializes the controls.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLI
Imports SytaVan.CPR__STD

Partial Public Class FRMCRHLFL
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' As WithEvents fields, assigning a new control to one of these moves any Handles-bound
    ''' handlers from the old instance to the new one. Setting a field to Nothing leaves those
    ''' handlers unbound.
    ''' </summary>
    Public WithEvents NtsTabPage3 As NTSTabPage
    Public WithEvents NtsTabPage4 As NTSTabPage

    Public WithEvents NtsTabPage5 As NTSTabPage

    ''' <summary>
    ''' The panel numbers run 2 to 4 and the tab page numbers run 3 to 5.
    ''' </summary>
    Public WithEvents pnFiltri2 As NTSPanel
    Public WithEvents pnFiltri3 As NTSPanel

    Public WithEvents pnFiltri4 As NTSPanel

    'Filtro Cruscotto    
    Public WithEvents lbOffLead As NTSLabel
    ''' <summary>
    ''' These three NTSTextBoxNum fields are the numeric inputs of this group. Each one shares its
    ''' name suffix with the NTSLabel declared just before it.
    ''' </summary>
    Public WithEvents edOffLead As NTSTextBoxNum
    Public WithEvents lbOffOpportun As NTSLabel
    Public WithEvents edOffOpportun As NTSTextBoxNum
    Public WithEvents lbCractLead As NTSLabel
    Public WithEvents edCractLead As NTSTextBoxNum


    'Filtro lead (Ex CLE_LEADLE)
    Public WithEvents lbSiglaric As NTSLabel
    Public WithEvents lbRagsoc As NTSLabel
    Public WithEvents lbInteressati As NTSLabel
    ''' <summary>
    ''' The lead filters use NTSComboBox fields for their choice-type criteria and NTSTextBoxStr
    ''' fields for free text.
    ''' </summary>
    Public WithEvents cbLeadInteressati As NTSComboBox
    Public WithEvents lbContattati As NTSLabel
    Public WithEvents cbLeadContattati As NTSComboBox
    Public WithEvents lbStatus As NTSLabel
    Public WithEvents cbLeadStatus As NTSComboBox
    Public WithEvents edLeadCitta As NTSTextBoxStr
    Public WithEvents edLeadSiglaric As NTSTextBoxStr
    Public WithEvents edLeadRagsoc As NTSTextBoxStr
    Public WithEvents cbLeadPrivacy As NTSComboBox
    Public WithEvents lbPrivacy As NTSLabel
    Public WithEvents lbCitta As NTSLabel
    Public WithEvents edLeadProv As NTSTextBoxStr
    Public WithEvents lbProv As NTSLabel

    'Filtro opportunita (EX CRM_OPPODA)
    Public WithEvents edOppDataA As NTSTextBoxData
    Public WithEvents edOppDataDa As NTSTextBoxData
    Public WithEvents lbOppDataDa As NTSLabel
    Public WithEvents edOppOggetto As NTSTextBoxStr
    Public WithEvents edOppArticolo As NTSTextBoxStr
    Public WithEvents lbOppOggetto As NTSLabel
    Public WithEvents lbArticolo As NTSLabel
    Public WithEvents lbOppDataA As NTSLabel

    'Filtro Sezione attivita (EX CRM_CLEACT)
    Public WithEvents lbCractDtesecA As NTSLabel
    Public WithEvents edCractDtesecA As NTSTextBoxData
    Public WithEvents edCractDtesecDa As NTSTextBoxData
    Public WithEvents lbCractDtesecDa As NTSLabel
    Public WithEvents edCractTipatt As NTSTextBoxNum
    Public WithEvents lbCractDtprevA As NTSLabel
    Public WithEvents edCractDtprevA As NTSTextBoxData
    Public WithEvents edCractDtprevDa As NTSTextBoxData
    Public WithEvents lbCractDtprevDa As NTSLabel
    Public WithEvents edCractOggetto As NTSTextBoxStr
    Public WithEvents lbCractOggetto As NTSLabel
    Public WithEvents lbCractTipatt As NTSLabel
    Public WithEvents lbCractStatus As NTSLabel
    Public WithEvents cbCractStatus As NTSComboBox

    'Filtro Offerte
    Public WithEvents lbOffDtscadA As NTSLabel
    Public WithEvents edOffDtscadA As NTSTextBoxData
    Public WithEvents edOffDtscadDa As NTSTextBoxData
    Public WithEvents lbOffDtscadDa As NTSLabel
    Public WithEvents lbOffDtoffA As NTSLabel
    Public WithEvents edOffDtoffA As NTSTextBoxData
    Public WithEvents edOffDtoffDa As NTSTextBoxData
    Public WithEvents lbOffDtoffDa As NTSLabel
    Public WithEvents edOffOggetto As NTSTextBoxStr
    Public WithEvents lbOffOggetto As NTSLabel
    Public WithEvents lbOffRifiutato As NTSLabel
    Public WithEvents lbOffAnnullato As NTSLabel
    Public WithEvents lbOffChiuso As NTSLabel
    Public WithEvents lbOffRilasciato As NTSLabel
    Public WithEvents lbOffConfermato As NTSLabel
    Public WithEvents lbOffEvaso As NTSLabel
    ''' <summary>
    ''' Each of these six combo boxes has a label above it with the same suffix after the lbOff or
    ''' cbOff prefix.
    ''' </summary>
    Public WithEvents cbOffChiuso As NTSComboBox
    Public WithEvents cbOffRifiutato As NTSComboBox
    Public WithEvents cbOffAnnullato As NTSComboBox
    Public WithEvents cbOffRilasciato As NTSComboBox
    Public WithEvents cbOffConfermato As NTSComboBox
    Public WithEvents cbOffEvaso As NTSComboBox
    ''' <summary>
    ''' This is the only NTSButton among these fields.
    ''' </summary>
    Public WithEvents cmdAzzeraFiltri As NTSButton

    ''' <summary>
    ''' These later fields follow the activity, lead and opportunity name prefixes, but they sit
    ''' outside the headed blocks above.
    ''' </summary>
    Public WithEvents cbCractPartecipa As NTSComboBox
    Public WithEvents lbCractPartecipa As NTSLabel
    Public WithEvents lbLeadOpnome As NTSLabel
    Public WithEvents edLeadOpnome As NTSTextBoxStr
    Public WithEvents edLeadContatto As NTSTextBoxStr
    Public WithEvents lbContatto As NTSLabel
    Public WithEvents edLeadInlavoraz As NTSTextBoxStr
    Public WithEvents lbLe_inlavoraz As NTSLabel
    Public WithEvents lbOppDataAcreaz As NTSLabel
    Public WithEvents edOppDataAcreaz As NTSTextBoxData


End Class
