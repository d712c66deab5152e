Imports SytaVan.CLE__STD
Partial Public Class FRMREARTI
    Inherits FRM__CHIL

    Public WithEvents apa_codartas As SytaVan.NTSGridColumn

    Public WithEvents xx_codartas As SytaVan.NTSGridColumn

    Public WithEvents apa_tipo As SytaVan.NTSGridColumn

    Public WithEvents apa_note As SytaVan.NTSGridColumn

    Public WithEvents xx_tipo As SytaVan.NTSGridColumn

    Public WithEvents so_scont1 As SytaVan.NTSGridColumn
    Public WithEvents so_scont2 As SytaVan.NTSGridColumn
    Public WithEvents so_scont3 As SytaVan.NTSGridColumn
    Public WithEvents so_scont4 As SytaVan.NTSGridColumn
    Public WithEvents so_scont5 As SytaVan.NTSGridColumn
    Public WithEvents so_scont6 As SytaVan.NTSGridColumn
    Public WithEvents ap_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents ap_esist As SytaVan.NTSGridColumn
    Public WithEvents xx_disp As SytaVan.NTSGridColumn
    Public WithEvents xx_dispnetta As SytaVan.NTSGridColumn
    Public WithEvents ap_prenot As SytaVan.NTSGridColumn
    Public WithEvents ap_ordin As SytaVan.NTSGridColumn
    Public WithEvents ap_impeg As SytaVan.NTSGridColumn
    Public WithEvents pnTopGrid As SytaVan.NTSPanel
    Public WithEvents pnBottomNoEdit As SytaVan.NTSPanel
    Public WithEvents pnRight As SytaVan.NTSPanel

#Region " TouchScreen "

    Public WithEvents cmdC As SytaVan.NTSButton
    Public WithEvents cmdScn As SytaVan.NTSButton
    Public WithEvents cmdX As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmd00 As SytaVan.NTSButton
    Public WithEvents cmd0 As SytaVan.NTSButton
    Public WithEvents cmdPunto As SytaVan.NTSButton
    Public WithEvents cmd9 As SytaVan.NTSButton
    Public WithEvents cmd8 As SytaVan.NTSButton
    Public WithEvents cmd7 As SytaVan.NTSButton
    Public WithEvents cmd6 As SytaVan.NTSButton
    Public WithEvents cmd5 As SytaVan.NTSButton
    Public WithEvents cmd4 As SytaVan.NTSButton
    Public WithEvents cmd3 As SytaVan.NTSButton
    Public WithEvents cmd2 As SytaVan.NTSButton
    Public WithEvents cmd1 As SytaVan.NTSButton
    Public WithEvents cmdTastiera As SytaVan.NTSButton

    Public WithEvents pnImage As SytaVan.NTSPanel
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton

#End Region

    Public WithEvents so_unmis As SytaVan.NTSGridColumn
    Public WithEvents so_daquant As SytaVan.NTSGridColumn
    Public WithEvents so_aquant As SytaVan.NTSGridColumn
    Public WithEvents xx_proprio As SytaVan.NTSGridColumn
    Public WithEvents tb_codstab As SytaVan.NTSGridColumn
    Public WithEvents xx_desstab As SytaVan.NTSGridColumn
    Public WithEvents xx_sel As SytaVan.NTSGridColumn
    Public WithEvents spBottom As SytaVan.NTSSplitter
    Public WithEvents spTop As SytaVan.NTSSplitter
    Public WithEvents spMiddle As SytaVan.NTSSplitter
    Public WithEvents xx_esist As SytaVan.NTSGridColumn
    Public WithEvents xx_dispo As SytaVan.NTSGridColumn
    Public WithEvents xx_disponetta As SytaVan.NTSGridColumn
    Public WithEvents xx_prenot As SytaVan.NTSGridColumn
    Public WithEvents xx_ordin As SytaVan.NTSGridColumn
    Public WithEvents xx_impeg As SytaVan.NTSGridColumn
    Public WithEvents spTopper As SytaVan.NTSSplitter
    Public WithEvents grList As SytaVan.NTSGrid
    Public WithEvents grvList As SytaVan.NTSGridView
    Public WithEvents lc_tipo As SytaVan.NTSGridColumn
    Public WithEvents lc_listino As SytaVan.NTSGridColumn
    Public WithEvents lc_codtpro As SytaVan.NTSGridColumn
    Public WithEvents xx_codtpro As SytaVan.NTSGridColumn
    Public WithEvents lc_prezzo As SytaVan.NTSGridColumn
End Class
