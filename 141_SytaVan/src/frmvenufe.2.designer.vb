Partial Class FRMVENUFE
	Inherits SytaVan.FRM__CHIL

	Public WithEvents tlbSpezzaRiga As SytaVan.NTSBarMenuItem
	Public WithEvents tlbLegenda As SytaVan.NTSBarButtonItem
	Public WithEvents tlbHelp As SytaVan.NTSBarButtonItem
	Public WithEvents tlbStampaVideoFE As SytaVan.NTSBarButtonItem
	Public WithEvents ckStampaVideoFE As SytaVan.NTSCheckBox
    Public WithEvents xx_fescont1 As SytaVan.NTSGridColumn
    Public WithEvents xx_fescont2 As SytaVan.NTSGridColumn
    Public WithEvents xx_fescont3 As SytaVan.NTSGridColumn
    Public WithEvents xx_fescont4 As SytaVan.NTSGridColumn
    Public WithEvents xx_fescont5 As SytaVan.NTSGridColumn
    Public WithEvents xx_fescont6 As SytaVan.NTSGridColumn
    Public WithEvents xx_fenatura As SytaVan.NTSGridColumn
    Public WithEvents tlbMenuRigheOrd As SytaVan.NTSBarMenuItem
    Friend WithEvents ri_arrotond As SytaVan.NTSGridColumn
	Public WithEvents xx_feimporto As SytaVan.NTSGridColumn
	Public WithEvents xx_feimposta As SytaVan.NTSGridColumn
	Public WithEvents xx_feimponib As SytaVan.NTSGridColumn
	Public WithEvents ckConsideraDifferiti As SytaVan.NTSCheckBox
	Friend WithEvents xx_differito As SytaVan.NTSGridColumn
	Public WithEvents xx_fecodcena As SytaVan.NTSGridColumn
	Public WithEvents xx_fedescena As SytaVan.NTSGridColumn
	Public WithEvents xx_fescontv As SytaVan.NTSGridColumn
    Public WithEvents xx_valoreriga As SytaVan.NTSGridColumn
	Public WithEvents xx_valoreres As SytaVan.NTSGridColumn
	Public WithEvents xx_qtaord As SytaVan.NTSGridColumn
    Friend WithEvents xx_przord As SytaVan.NTSGridColumn
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
End Class
