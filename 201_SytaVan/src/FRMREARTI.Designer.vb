Imports SytaVan.CLE__STD
Partial Public Class FRMREARTI
    Inherits FRM__CHIL

    Public WithEvents apa_codartas As SytaVan.SOLNONEXGridColumn

    Public WithEvents xx_codartas As SytaVan.SOLNONEXGridColumn

    Public WithEvents apa_tipo As SytaVan.SOLNONEXGridColumn

    Public WithEvents apa_note As SytaVan.SOLNONEXGridColumn

    Public WithEvents xx_tipo As SytaVan.SOLNONEXGridColumn

    Public WithEvents so_scont1 As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_scont2 As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_scont3 As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_scont4 As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_scont5 As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_scont6 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ap_magaz As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_magaz As SytaVan.SOLNONEXGridColumn
    Public WithEvents ap_esist As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_disp As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_dispnetta As SytaVan.SOLNONEXGridColumn
    Public WithEvents ap_prenot As SytaVan.SOLNONEXGridColumn
    Public WithEvents ap_ordin As SytaVan.SOLNONEXGridColumn
    Public WithEvents ap_impeg As SytaVan.SOLNONEXGridColumn
    Public WithEvents pnTopGrid As SytaVan.SOLNONEXPanel
    Public WithEvents pnBottomNoEdit As SytaVan.SOLNONEXPanel
    Public WithEvents pnRight As SytaVan.SOLNONEXPanel

#Region " TouchScreen "

    Public WithEvents cmdC As SytaVan.SOLNONEXButton
    Public WithEvents cmdScn As SytaVan.SOLNONEXButton
    Public WithEvents cmdX As SytaVan.SOLNONEXButton
    Public WithEvents cmdOk As SytaVan.SOLNONEXButton
    Public WithEvents cmd00 As SytaVan.SOLNONEXButton
    Public WithEvents cmd0 As SytaVan.SOLNONEXButton
    Public WithEvents cmdPunto As SytaVan.SOLNONEXButton
    Public WithEvents cmd9 As SytaVan.SOLNONEXButton
    Public WithEvents cmd8 As SytaVan.SOLNONEXButton
    Public WithEvents cmd7 As SytaVan.SOLNONEXButton
    Public WithEvents cmd6 As SytaVan.SOLNONEXButton
    Public WithEvents cmd5 As SytaVan.SOLNONEXButton
    Public WithEvents cmd4 As SytaVan.SOLNONEXButton
    Public WithEvents cmd3 As SytaVan.SOLNONEXButton
    Public WithEvents cmd2 As SytaVan.SOLNONEXButton
    Public WithEvents cmd1 As SytaVan.SOLNONEXButton
    Public WithEvents cmdTastiera As SytaVan.SOLNONEXButton

    Public WithEvents pnImage As SytaVan.SOLNONEXPanel
    Public WithEvents cmdDx As SytaVan.SOLNONEXButton
    Public WithEvents cmdGiu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSx As SytaVan.SOLNONEXButton

#End Region

    Public WithEvents so_unmis As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_daquant As SytaVan.SOLNONEXGridColumn
    Public WithEvents so_aquant As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_proprio As SytaVan.SOLNONEXGridColumn
    Public WithEvents tb_codstab As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_desstab As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_sel As SytaVan.SOLNONEXGridColumn
    Public WithEvents spBottom As SytaVan.SOLNONEXSplitter
    Public WithEvents spTop As SytaVan.SOLNONEXSplitter
    Public WithEvents spMiddle As SytaVan.SOLNONEXSplitter
    Public WithEvents xx_esist As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_dispo As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_disponetta As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_prenot As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_ordin As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_impeg As SytaVan.SOLNONEXGridColumn
    Public WithEvents spTopper As SytaVan.SOLNONEXSplitter
    Public WithEvents grList As SytaVan.SOLNONEXGrid
    Public WithEvents grvList As SytaVan.SOLNONEXGridView
    Public WithEvents lc_tipo As SytaVan.SOLNONEXGridColumn
    Public WithEvents lc_listino As SytaVan.SOLNONEXGridColumn
    Public WithEvents lc_codtpro As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_codtpro As SytaVan.SOLNONEXGridColumn
    Public WithEvents lc_prezzo As SytaVan.SOLNONEXGridColumn
End Class
