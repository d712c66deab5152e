Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.DXErrorProvider

Imports SytaVan.CLN__STD
Partial Class FRM__PAGA
    Inherits SytaVan.FRM__CHIL

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbDesLingua As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCalcolaScadenze As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem


    Public WithEvents edTb_giorni_6 As SytaVan.NTSTextBoxNum

    Public WithEvents edTb_giorni_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_4 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_2 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_giorni_1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbUno As SytaVan.NTSLabel
    Public WithEvents lbSei As SytaVan.NTSLabel
    Public WithEvents lbCinque As SytaVan.NTSLabel
    Public WithEvents lbQuattro As SytaVan.NTSLabel
    Public WithEvents lbTre As SytaVan.NTSLabel
    Public WithEvents lbDue As SytaVan.NTSLabel
    Public WithEvents edTb_quota_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_2 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_1 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_6 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_quota_4 As SytaVan.NTSTextBoxNum
    Public WithEvents cbTb_base_1 As SytaVan.NTSComboBox
    Public WithEvents lbTb_decpaga As SytaVan.NTSLabel
    Public WithEvents lbTb_tippaga As SytaVan.NTSLabel
    Public WithEvents lbTb_tipincecr As SytaVan.NTSLabel
    Public WithEvents lbTb_prirata As SytaVan.NTSLabel
    Public WithEvents lbRata As SytaVan.NTSLabel
    Public WithEvents lbTipo As SytaVan.NTSLabel
    Public WithEvents lbQuota As SytaVan.NTSLabel
    Public WithEvents cbTb_tipp_6 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_5 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_4 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_3 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_2 As SytaVan.NTSComboBox
    Public WithEvents cbTb_tipp_1 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_6 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_5 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_4 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_3 As SytaVan.NTSComboBox
    Public WithEvents cbTb_base_2 As SytaVan.NTSComboBox
    Public WithEvents lbDescrPart As SytaVan.NTSLabel
    Public WithEvents edTb_desp_6 As SytaVan.NTSTextBoxStr
    Public WithEvents lbGG As SytaVan.NTSLabel


End Class
