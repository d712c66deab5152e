Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD
Imports SytaVan.CLS_Lnk
Imports DevExpress.Utils
Imports DevExpress.Skins
Imports SytaVan.CLS_ME_CampiAributi
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports SytaVan.CLS_SchedaPadre
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLS__MAIN

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Public WithEvents ec_npqtadis As NTSGridColumn
    Public WithEvents ec_npcoldis As NTSGridColumn
    Public WithEvents ec_npvaldis As NTSGridColumn
    Public WithEvents ec_npsalcon As NTSGridColumn
    Public WithEvents ec_nprcoleva As NTSGridColumn
    Public WithEvents ec_nprquaeva As NTSGridColumn
    Public WithEvents ec_nprflevas As NTSGridColumn
    Public WithEvents ec_nprvalore As NTSGridColumn

    Public WithEvents xxo_vallordo As NTSGridColumn

    Public WithEvents ec_actipo As NTSGridColumn
    Public WithEvents ec_acanno As NTSGridColumn
    Public WithEvents ec_acserie As NTSGridColumn
    Public WithEvents ec_acnum As NTSGridColumn

    Public WithEvents ec_cctipo As NTSGridColumn
    Public WithEvents ec_ccanno As NTSGridColumn
    Public WithEvents ec_ccserie As NTSGridColumn
    Public WithEvents ec_ccnum As NTSGridColumn
    Public WithEvents ec_ccriga As NTSGridColumn

    Public WithEvents xxo_prznet As NTSGridColumn
    Public WithEvents xxo_valrigaic As NTSGridColumn

    Public WithEvents ec_flcom As NTSGridColumn
    Public WithEvents ec_flelab As NTSGridColumn
    Public WithEvents ec_valorev As NTSGridColumn
    Public WithEvents tlbStampaEtichetteSovrac As NTSBarMenuItem
    Public WithEvents edEt_codport As NTSTextBoxStr
    Public WithEvents tlbDatiPrivato As NTSBarMenuItem
    Public WithEvents cmdCastelletti As NTSButton

    Public WithEvents tlbSelezAcconti As NTSBarMenuItem
    Public WithEvents tlbDetMatricole As NTSBarMenuItem

    Public WithEvents tlbBolleCtoLav As NTSBarMenuItem
    Public WithEvents tlbCarichiProdAperti As NTSBarMenuItem
    Public WithEvents tlbRicFiscDaRiem As NTSBarMenuItem
    Public WithEvents tlbDaDettConai As NTSBarMenuItem
    Public WithEvents tlbScaricaMagaz As NTSBarMenuItem
    Public WithEvents tlbIntegraRighe As NTSBarMenuItem

    Public WithEvents tlbRegCassa As NTSBarMenuItem
    Public WithEvents tlbImportaPVR As NTSBarMenuItem
    Public WithEvents tlbRettificaTotdoc As NTSBarMenuItem

    Public WithEvents tlbDettConai As NTSBarMenuItem
    Public WithEvents tlbRigheOrdBarcode As NTSBarMenuItem

    Public WithEvents lbOrdinImpegn As SytaVan.NTSLabel
    Public WithEvents edOrdinato As SytaVan.NTSTextBoxNum
    Public WithEvents edImpegnato As SytaVan.NTSTextBoxNum
    Public WithEvents tlbApriDocCollegati As NTSBarSubItem
    Public WithEvents tlbApriOrdineCollegato As NTSBarMenuItem
    Public WithEvents tlbApriCarProdCollegato As NTSBarMenuItem
    Public WithEvents tlbApriNotaCollegata As NTSBarMenuItem
    Public WithEvents tlbApriBollaCtoLavcollegata As NTSBarMenuItem
    Public WithEvents tlbVisualDettaglioEvasione As NTSBarMenuItem
    Public WithEvents tlbApriConfiguratore As NTSBarMenuItem
    Public WithEvents flPiede As SytaVan.NTSFlowLayoutPanel
    Public WithEvents tlbSiub As SytaVan.NTSBarButtonItem
End Class
