Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Campi del designer "
    Public WithEvents lbDescTotimpon As SytaVan.NTSLabel
    Public WithEvents lbDescTotiva As SytaVan.NTSLabel
    Public WithEvents lbXx_totiva As SytaVan.NTSLabel
    Public WithEvents lbXx_totimpon As SytaVan.NTSLabel
    Public WithEvents lbNotAvailable As SytaVan.NTSLabel
    Public WithEvents xxo_causale As SytaVan.NTSGridColumn
    Public WithEvents xxo_causale2 As SytaVan.NTSGridColumn
    Public WithEvents ec_flevas As SytaVan.NTSGridColumn
    Public WithEvents ec_quaeva As SytaVan.NTSGridColumn
    Public WithEvents ec_coleva As SytaVan.NTSGridColumn
    Public WithEvents cmdTessera As SytaVan.NTSButton
    Public WithEvents cmdGuida As SytaVan.NTSButton
    Public WithEvents lbCalcResi As SytaVan.NTSLabel
    Public WithEvents lbCalcQta As SytaVan.NTSLabel
    Public WithEvents lbXx_calcqtatot As SytaVan.NTSLabel
    Public WithEvents lbXx_calcresitot As SytaVan.NTSLabel
    Public WithEvents xxo_prznet As SytaVan.NTSGridColumn
    Public WithEvents pnProgressivi As SytaVan.NTSPanel
    Public WithEvents lbImpegnato As SytaVan.NTSLabel
    Public WithEvents lbOrdinato As SytaVan.NTSLabel
    Public WithEvents lbDisponib As SytaVan.NTSLabel
    Public WithEvents lbDispNetta As SytaVan.NTSLabel
    Public WithEvents lbEsistenza As SytaVan.NTSLabel
    Public WithEvents edEsistenza As SytaVan.NTSTextBoxNum
    Public WithEvents edImpegnato As SytaVan.NTSTextBoxNum
    Public WithEvents edOrdinato As SytaVan.NTSTextBoxNum
    Public WithEvents edDisponib As SytaVan.NTSTextBoxNum
    Public WithEvents edDispNetta As SytaVan.NTSTextBoxNum
    Public WithEvents edInfoPromo As SytaVan.NTSMemoBox
    Public WithEvents pnInserimentoDatiFill As SytaVan.NTSPanel
    Public WithEvents cmdAttivaArticolo As SytaVan.NTSButton
    Public WithEvents pnInserimentoDatiLeft As SytaVan.NTSPanel
    Public WithEvents cmdAttivaGiftCard As SytaVan.NTSButton
    Public WithEvents pnInserimentoDati As SytaVan.NTSPanel
    Public WithEvents pnInserimentoDatiRight As SytaVan.NTSPanel
    Public WithEvents pnPulsantiTastierino As SytaVan.NTSPanel
    Public WithEvents pnDettaglioPromo As SytaVan.NTSPanel
    Public WithEvents xxo_art62 As SytaVan.NTSGridColumn
    Public WithEvents cmdTotale As SytaVan.NTSButton
#End Region

End Class
