' Declares public WithEvents fields on the form class FRMORGSOR_T, which derives from FRM__CHIL:
' grid columns, one label, and toolbar menu and button items. No field is assigned here, so each
' stays Nothing until other code in the class sets it. Because the fields are WithEvents, a
' handler with a Handles clause on one of them attaches to whatever object is assigned and follows
' it on each reassignment.
Imports BenericoStd.BaseClass
Imports System
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports BenericoStd
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls


Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

	''' <summary>
	''' These columns are Public, so code outside the form can read or replace them. Replacing one
	''' moves its Handles-bound handlers to the new column.
	''' </summary>
	Public WithEvents ec_contocontr As NTSGridColumn
	Public WithEvents xxo_contocon As NTSGridColumn
	Public WithEvents ec_datconsor As NTSGridColumn
	Public WithEvents ec_codclie As NTSGridColumn
	Public WithEvents xxo_codclie As NTSGridColumn
	Public WithEvents ec_misura1 As NTSGridColumn
	Public WithEvents ec_misura2 As NTSGridColumn
	Public WithEvents ec_misura3 As NTSGridColumn
	Public WithEvents xxo_codarfo As NTSGridColumn
	Public WithEvents ec_perqta As NTSGridColumn
	Public WithEvents ec_valoremm As NTSGridColumn
	Public WithEvents ec_flkit As NTSGridColumn
	Public WithEvents ec_ktriga As NTSGridColumn

	''' <summary>
	''' These nine ec_oa columns are declared as a contiguous block with the same type and modifiers
	''' as the columns above.
	''' </summary>
	Public WithEvents ec_oatipo As NTSGridColumn
	Public WithEvents ec_oaanno As NTSGridColumn
	Public WithEvents ec_oaserie As NTSGridColumn
	Public WithEvents ec_oanum As NTSGridColumn
	Public WithEvents ec_oariga As NTSGridColumn
	Public WithEvents ec_oaqtadis As NTSGridColumn
	Public WithEvents ec_oacoldis As NTSGridColumn
	Public WithEvents ec_oavaldis As NTSGridColumn
	Public WithEvents ec_oasalcon As NTSGridColumn

	Public WithEvents ec_umprz As NTSGridColumn
	''' <summary>
	''' One WithEvents statement here declares two separate NTSGridColumn fields.
	''' </summary>
	Public WithEvents ec_fase As NTSGridColumn, xxo_fase As NTSGridColumn
	Public WithEvents ec_codlavo As NTSGridColumn, xxo_codlavo As NTSGridColumn
	Public WithEvents ec_pmtaskid As NTSGridColumn, xxo_pmtaskid As NTSGridColumn
	Public WithEvents xxo_pmqtares As NTSGridColumn
	Public WithEvents xxo_pmqtarim As NTSGridColumn
	Public WithEvents xxo_pmvalres As NTSGridColumn
	Public WithEvents xxo_pmvalrim As NTSGridColumn
	Public WithEvents ec_pmsalcon As NTSGridColumn
	Public WithEvents xxo_pmqtadisda As NTSGridColumn
	Public WithEvents xxo_pmvaldisda As NTSGridColumn
	Public WithEvents xxo_darave As NTSGridColumn
	Public WithEvents ec_ubicaz As NTSGridColumn, xxo_codtagl As NTSGridColumn
	''' <summary>
	''' This is the only label field in this part of the class.
	''' </summary>
	Public WithEvents lbEt_acuradi As NTSLabel

	Public WithEvents tlbSelezLottoUbicaz As NTSBarMenuItem
	''' <summary>
	''' This field and the next two are typed NTSBarButtonItem, unlike the NTSBarMenuItem fields
	''' around them.
	''' </summary>
	Public WithEvents tlbDettaglioTCO As NTSBarButtonItem
	Public WithEvents tlbSelOFA As NTSBarButtonItem
	Public WithEvents tlbSelOfferta As NTSBarButtonItem

	Public WithEvents tlbApriConfiguratore As NTSBarMenuItem
	Public WithEvents tlbModifNumOrd As NTSBarMenuItem
	Public WithEvents tlbApriChiamata As NTSBarMenuItem
	Public WithEvents tlbOggettiAssociati As NTSBarMenuItem
	Public WithEvents tlbNavigazMrp As NTSBarMenuItem
	Public WithEvents tlbRicalcolaColliQta As NTSBarMenuItem
	Public WithEvents tlbImpostaFileTerm As NTSBarMenuItem
	Public WithEvents tlbRicaricaGreg As NTSBarMenuItem

	Public WithEvents tlbPersVend As NTSBarMenuItem
	Public WithEvents tlbPersAcq As NTSBarMenuItem
	Public WithEvents tlbNumerazioni As NTSBarMenuItem


	''' <summary>
	''' These are the last toolbar items in the region, and none is initialised here.
	''' </summary>
	Public WithEvents tlbTabBolli As NTSBarMenuItem
	Public WithEvents tlbZoomBanche As NTSBarMenuItem
	Public WithEvents tlbZoomRigheOff As NTSBarMenuItem

#End Region

End Class
