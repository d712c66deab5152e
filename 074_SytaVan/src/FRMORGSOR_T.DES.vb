' Declares the controls of the FRMORGSOR_T child form, which derives from FRM__CHIL: toolbar
' items, labels, a check box, text boxes, a panel and grid columns. Each one is a Public
' WithEvents field, so other parts of the partial class can attach handlers with Handles clauses,
' and outside code can reach the controls directly. A field holds Nothing until it is assigned.
' Assigning a control to the field is what attaches its Handles-bound handlers.
Imports SytaVan.CLN__STD
Partial Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    'NOTA: Il codice che segue è richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo usando l'editor del codice.

    Public WithEvents tlbCopiaRiga As NTSBarMenuItem
    Public WithEvents tlbIncollaRiga As NTSBarMenuItem
    ''' <summary>
    ''' This is the only NTSBarSubItem here; the other toolbar fields are NTSBarMenuItem, so code
    ''' that handles toolbar items by type must allow for both.
    ''' </summary>
    Public WithEvents tlbSeleziona As NTSBarSubItem
    Public WithEvents tlbSelezDaTerm As NTSBarMenuItem
    Public WithEvents tlbSelezArtAcc As NTSBarMenuItem
    Public WithEvents tlbSelezArtSucc As NTSBarMenuItem
    Public WithEvents tlbImpCollegati As NTSBarMenuItem
    Public WithEvents tlbLavCollegate As NTSBarMenuItem
    Public WithEvents tlbApriDB As NTSBarMenuItem
    Public WithEvents tlbDettQtaDate As NTSBarMenuItem
    Public WithEvents tlbPrecMov As NTSBarMenuItem
    Public WithEvents tlbPrecOrd As NTSBarMenuItem
    Public WithEvents tlbVisDispComm As NTSBarMenuItem
    Public WithEvents tlbVisDispVariante As NTSBarMenuItem
    Public WithEvents tlbGenNumComm As NTSBarMenuItem
    Public WithEvents tlbRicalcolaListini As NTSBarMenuItem
    Public WithEvents tlbSalvaCondPart As NTSBarMenuItem
    Public WithEvents tlbVisDettTCO As NTSBarMenuItem
    Public WithEvents tlbInsRiga As NTSBarMenuItem
    Public WithEvents tlbNavigazDoc As NTSBarMenuItem
    Public WithEvents ckEt_flstam As SytaVan.NTSCheckBox
    Public WithEvents lbEt_controp As SytaVan.NTSLabel
    Public WithEvents lbXx_controp As SytaVan.NTSLabel

    Public WithEvents lbEt_codattp As SytaVan.NTSLabel
    Public WithEvents lbEt_codattpLabel As SytaVan.NTSLabel
    Public WithEvents lbEt_codchiaLabel As SytaVan.NTSLabel
    Public WithEvents lbXx_codcfam As SytaVan.NTSLabel
    ''' <summary>
    ''' The edEt_codcfam field is a string text box, while edEt_contfatt below is a numeric
    ''' NTSTextBoxNum.
    ''' </summary>
    Public WithEvents edEt_codcfam As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_codcfam As SytaVan.NTSLabel
    Public WithEvents lbXx_contfatt As SytaVan.NTSLabel
    Public WithEvents edEt_contfatt As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_contfatt As SytaVan.NTSLabel
    Public WithEvents lbXx_codstag As SytaVan.NTSLabel

    Public WithEvents pnTCO As SytaVan.NTSPanel
    Public WithEvents ec_oqtipo As SytaVan.NTSGridColumn
    Public WithEvents ec_oqriga As SytaVan.NTSGridColumn
    Public WithEvents ec_oqsalcon As SytaVan.NTSGridColumn
    Public WithEvents xxo_codtpro As SytaVan.NTSGridColumn
    Public WithEvents ec_datini As SytaVan.NTSGridColumn
    Public WithEvents ec_datfin As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The seven columns ec_quant01 to ec_quant07 follow one numbered pattern. Renaming any of them
    ''' also requires updating every Handles clause that names it.
    ''' </summary>
    Public WithEvents ec_quant01 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant02 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant03 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant04 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant05 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant06 As SytaVan.NTSGridColumn
    Public WithEvents ec_quant07 As SytaVan.NTSGridColumn


#End Region

End Class
