Partial Class FRMREGTES
    Inherits SytaVan.FRM__CHIL

    Public WithEvents fmPromozioni As NTSGroupBox
    Public WithEvents pnTessere As NTSPanel
    Public WithEvents grLink As NTSGrid
    Public WithEvents grvLink As NTSGridView
    Public WithEvents rel_codrepr As NTSGridColumn
    Public WithEvents xx_desrepr As NTSGridColumn
    Public WithEvents rel_abilitato As NTSGridColumn
    Public WithEvents rel_prior As NTSGridColumn
    Public WithEvents xx_tipopr As NTSGridColumn
    Public WithEvents xx_datini As NTSGridColumn
    Public WithEvents xx_datfin As NTSGridColumn
    Public WithEvents xx_fllun As NTSGridColumn
    Public WithEvents xx_flmar As NTSGridColumn
    Public WithEvents xx_flmer As NTSGridColumn
    Public WithEvents xx_flgio As NTSGridColumn
    Public WithEvents xx_flven As NTSGridColumn
    Public WithEvents xx_flsab As NTSGridColumn
    Public WithEvents xx_fldom As NTSGridColumn
    Public WithEvents xx_valmin As NTSGridColumn
    Public WithEvents xx_qtaric As NTSGridColumn
    Public WithEvents xx_valric As NTSGridColumn
    Public WithEvents xx_ptiacc As NTSGridColumn
    Public WithEvents xx_artomg As NTSGridColumn
    Public WithEvents xx_artqta As NTSGridColumn
    Public WithEvents xx_lsaromg As NTSGridColumn
    Public WithEvents xx_fltutti As NTSGridColumn
    Public WithEvents xx_codart As NTSGridColumn
    Public WithEvents xx_codlsar As NTSGridColumn
    Public WithEvents xx_gruppo As NTSGridColumn
    Public WithEvents xx_sotgru As NTSGridColumn
    Public WithEvents xx_codcfam As NTSGridColumn
    Public WithEvents xx_note As NTSGridColumn
    Public WithEvents xx_orini As NTSGridColumn
    Public WithEvents xx_orfin As NTSGridColumn
    Public WithEvents xx_codrere As NTSGridColumn
    Public WithEvents xx_sconto As NTSGridColumn
    Public WithEvents xx_scontv As NTSGridColumn
    Public WithEvents xx_codlist As NTSGridColumn
    Public WithEvents xx_quantm As NTSGridColumn
    Public WithEvents xx_quantn As NTSGridColumn
    Public WithEvents xx_npromo As NTSGridColumn
    Public WithEvents xx_nprdoc As NTSGridColumn
    Public WithEvents xx_nprclie As NTSGridColumn
    Public WithEvents xx_flnosconti As NTSGridColumn
    Public WithEvents xx_flscontsup As NTSGridColumn
    Public WithEvents xx_codstab As NTSGridColumn
    Public WithEvents xx_scont1 As NTSGridColumn
    Public WithEvents xx_scont2 As NTSGridColumn
    Public WithEvents xx_scont3 As NTSGridColumn
    Public WithEvents xx_scont4 As NTSGridColumn
    Public WithEvents xx_scont5 As NTSGridColumn
    Public WithEvents xx_scont6 As NTSGridColumn
    Public WithEvents xx_valomg As NTSGridColumn
    Public WithEvents cmdCancellaPromo As NTSButton
    Public WithEvents cmdRipristinaPromo As NTSButton
    Public WithEvents cmdSalvaPromo As NTSButton
    Public WithEvents ckMostraTutti As NTSCheckBox
    Public WithEvents cmdCreaTipt As NTSButton
    Public WithEvents cmdDuplica As NTSButton
    Public WithEvents fmCondDiff As NTSGroupBox
    Public WithEvents edRet_destgruppo As NTSTextBoxNum
    Public WithEvents edRet_contogruppo As NTSTextBoxNum
    Public WithEvents lbXx_destgruppo As NTSLabel
    Public WithEvents lbXx_contogruppo As NTSLabel
	Public WithEvents lbDestGruppo As NTSLabel
	Public WithEvents lbContoGruppo As NTSLabel
	Public ReadOnly Property Moduli() As Integer
		Get
			Return Moduli_P
		End Get
	End Property
	Public ReadOnly Property ModuliExt() As Integer
		Get
			Return ModuliExt_P
		End Get
	End Property
	Public ReadOnly Property ModuliSup() As Integer
		Get
			Return ModuliSup_P
		End Get
	End Property
	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			Return ModuliSupExt_P
		End Get
	End Property
	Public ReadOnly Property ModuliPtn() As Integer
		Get
			Return ModuliPtn_P
		End Get
	End Property
	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			Return ModuliPtnExt_P
		End Get
	End Property
	Public WithEvents grGtes As NTSGrid
	Public WithEvents grvGtes As NTSGridView
	Public WithEvents ret_codtes As NTSGridColumn
	Public WithEvents ret_destes As NTSGridColumn
	Public WithEvents ret_barcode As NTSGridColumn
	Public WithEvents ret_intest As NTSGridColumn
	Public WithEvents ret_codrett As NTSGridColumn
	Public WithEvents ret_dtscad As NTSGridColumn
End Class
