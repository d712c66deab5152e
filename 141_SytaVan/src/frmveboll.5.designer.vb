Imports NS = SytaVan
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.FormsAddOn
Imports DevExpress.XtraBars
Partial Class FRMVEBOLL
 Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

 Public WithEvents tlbRicalcolaListini As NTSBarMenuItem
 Public WithEvents tlbSalvaCondPart As NTSBarMenuItem
 Public WithEvents tlbVisDettTCO As NTSBarMenuItem
 Public WithEvents tlbInsRiga As NTSBarMenuItem
 Public WithEvents tlbNavigazDoc As NTSBarMenuItem
 Public WithEvents edEt_controp As NTSTextBoxNum
 Public WithEvents lbEt_controp As NTSLabel
 Public WithEvents lbXx_controp As NTSLabel
 Public WithEvents lbXx_codcfam As NTSLabel
 Public WithEvents edEt_codcfam As NTSTextBoxStr
 Public WithEvents lbEt_codcfam As NTSLabel
 Public WithEvents lbXx_contfatt As NTSLabel
 Public WithEvents edEt_contfatt As NTSTextBoxNum
 Public WithEvents lbEt_contfatt As NTSLabel
 Public WithEvents lbXx_codstag As NTSLabel
 Public WithEvents pnTCO As NTSPanel
 Public WithEvents ec_flprznet As NTSGridColumn
 Public WithEvents ec_codtpro As NTSGridColumn
 Public WithEvents xxo_codtpro As NTSGridColumn
 Public WithEvents ec_datini As NTSGridColumn
 Public WithEvents ec_datfin As NTSGridColumn
 Public WithEvents grTco As NTSGrid
 Public WithEvents ec_quant01 As NTSGridColumn
 Public WithEvents ec_quant02 As NTSGridColumn
 Public WithEvents ec_quant03 As NTSGridColumn
 Public WithEvents ec_quant04 As NTSGridColumn
 Public WithEvents ec_quant05 As NTSGridColumn
 Public WithEvents ec_quant06 As NTSGridColumn
 Public WithEvents ec_quant07 As NTSGridColumn
 Public WithEvents ec_quant08 As NTSGridColumn
 Public WithEvents ec_quant09 As NTSGridColumn
 Public WithEvents ec_quant10 As NTSGridColumn
 Public WithEvents ec_quant11 As NTSGridColumn
 Public WithEvents ec_quant12 As NTSGridColumn
 Public WithEvents ec_quant13 As NTSGridColumn
 Public WithEvents ec_quant14 As NTSGridColumn
 Public WithEvents ec_quant15 As NTSGridColumn
 Public WithEvents ec_quant16 As NTSGridColumn
 Public WithEvents ec_quant17 As NTSGridColumn
 Public WithEvents ec_quant18 As NTSGridColumn
 Public WithEvents ec_quant19 As NTSGridColumn
 Public WithEvents ec_quant20 As NTSGridColumn
 Public WithEvents ec_quant21 As NTSGridColumn
 Public WithEvents ec_quant22 As NTSGridColumn
 Public WithEvents ec_quant23 As NTSGridColumn
 Public WithEvents ec_quant24 As NTSGridColumn
 Public WithEvents grvTco As NTSGridView
 Public WithEvents TabPage4 As NTSTabPage
 Public WithEvents lbXx_causale As NTSLabel
 Public WithEvents edEt_causale As NTSTextBoxNum
 Public WithEvents lbEt_causale As NTSLabel
 Public WithEvents lbXx_causcap As NTSLabel
 Public WithEvents edEt_causcap As NTSTextBoxNum
 Public WithEvents lbEt_causcap As NTSLabel
 Public WithEvents edEt_idpick As NTSTextBoxNum
 Public WithEvents cbEt_vistato As NTSComboBox
 Public WithEvents lbEt_idpick As NTSLabel
 Public WithEvents lbEt_vistato As NTSLabel
 Public WithEvents cmdUltSpese As NTSButton
 Public WithEvents cmdModifScad As NTSButton
 Public WithEvents ckEt_salriemrf As NTSCheckBox
 Public WithEvents ckEt_salacceva As NTSCheckBox
 Public WithEvents ckXx_przbol As NTSCheckBox
 Public WithEvents fmInizioTrasporto As NTSGroupBox
 Public WithEvents edEt_oriniz As NTSTextBoxNum
 Public WithEvents edEt_dtiniz As NTSTextBoxData
 Public WithEvents lbEt_oriniz As NTSLabel
 Public WithEvents lbEt_dtiniz As NTSLabel
 Public WithEvents pnVarie1 As NTSGroupBox
 Public WithEvents fmDocRiemesso As NTSGroupBox
 Public WithEvents fmDocAcconto As NTSGroupBox
 Public WithEvents lbEt_totriemrfv As NTSLabel
#End Region

End Class
