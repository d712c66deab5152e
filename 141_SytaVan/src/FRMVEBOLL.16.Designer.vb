Partial Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponentPart2()
    CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage1.SuspendLayout()
    Me.flBoll.SuspendLayout()
    CType(Me.fmDatiTesta1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDatiTesta1.SuspendLayout()
    CType(Me.edEt_contodest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmStato, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmStato.SuspendLayout()
    CType(Me.edEt_prioritario.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckXx_flmovsalini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_dtprevarr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_arrivata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_proevasa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_proforma.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmMagazzino, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmMagazzino.SuspendLayout()
    CType(Me.edEt_lotteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_magimp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_causale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_causcap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmDatiTesta2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDatiTesta2.SuspendLayout()
    CType(Me.edEt_scopagaf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmRiferimcg, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmRiferimcg.SuspendLayout()
    CType(Me.edEt_contfatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codivaspeinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmCa, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmCa.SuspendLayout()
    CType(Me.edEt_codcli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_coddivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_subcommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmPa, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmPa.SuspendLayout()
    CType(Me.edEt_datordpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codappa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmBanca.SuspendLayout()
    CType(Me.ckEt_autpag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage3.SuspendLayout()
    Me.flPiede.SuspendLayout()
    CType(Me.fmPiede1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmPiede1.SuspendLayout()
    CType(Me.pnTotExtra, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTotExtra.SuspendLayout()
    CType(Me.ckEt_enasman.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flscdb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTotEUR, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTotEUR.SuspendLayout()
    CType(Me.edEt_altriprev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_ritenut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotImponib.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_resto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edResiduo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotSpese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_pagato2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTotValuta, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTotValuta.SuspendLayout()
    CType(Me.edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotalev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edResiduov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotIvav.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTotCaption, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTotCaption.SuspendLayout()
    CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmPiede2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmPiede2.SuspendLayout()
    CType(Me.edEt_totColliPicking.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_przstp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_tipoprzstp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmProvvigioni.SuspendLayout()
    CType(Me.edEt_totprov5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmProvvigioni2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmProvvigioni2.SuspendLayout()
    CType(Me.ckEt_flprov2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_impprov2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totprov7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codagen9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmTco, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmTco.SuspendLayout()
    CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmPartita, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmPartita.SuspendLayout()
    CType(Me.edTm_numdocex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmAltro, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmAltro.SuspendLayout()
    CType(Me.edEt_ydeanumdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_tsnocomun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmRitenute, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmRitenute.SuspendLayout()
    CType(Me.edEt_cdp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_basecdp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_percdp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_compens.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_baserit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_perenas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_percomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_perrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_annoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codrtac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmOSS, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmOSS.SuspendLayout()
    CType(Me.edEt_aliqest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmIcy, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmIcy.SuspendLayout()
    CType(Me.edXx_iytipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_iycodditt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_iystato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_iyanno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_iyserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_iynumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage4.SuspendLayout()
    Me.flVarie.SuspendLayout()
    CType(Me.pnVarie1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnVarie1.SuspendLayout()
    CType(Me.ckEt_flusaacc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flelvuo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_fleleff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckXx_przbol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_vistato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_rinnid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_idpick.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codattc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_numcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmDocAcconto, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDocAcconto.SuspendLayout()
    CType(Me.edEt_accodiva4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totaccevav4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totacceva4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_salacceva4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_accodiva3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totaccevav3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totacceva3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_salacceva3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_accodiva2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totaccevav2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totacceva2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_salacceva2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_accodiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totaccevav.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totacceva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_salacceva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmFatturato, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmFatturato.SuspendLayout()
    CType(Me.edEt_datfat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_annfat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_alffat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_numfat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flfatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmContabilizzato, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmContabilizzato.SuspendLayout()
    CType(Me.edEt_alfpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_nregiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_numprot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_datregef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_numregef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_flcont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmDocRiemesso, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDocRiemesso.SuspendLayout()
    CType(Me.edEt_totriemrfv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_totriemrf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckEt_salriemrf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmInizioTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmInizioTrasporto.SuspendLayout()
    CType(Me.cbEt_statussped.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codviag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_oriniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_dtiniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmDichiarazioni, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDichiarazioni.SuspendLayout()
    CType(Me.edTm_di2importo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_di2anno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_di2numero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_diimporto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_dianno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_dinumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnVarie3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnVarie3.SuspendLayout()
    CType(Me.cbEt_intrarettif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbEt_intra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_meserif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codntra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_trimrif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_annorif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_paepag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codrsta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codmodi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_coderog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_codport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmGPV, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmGPV.SuspendLayout()
    CType(Me.edTm_azzsco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_regcasmatr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codrepc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_numsco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_orasco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_orpromoGPV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_progchiu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codstab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtesGPV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datpromoGPV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckTm_scostp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmRifFattProforma, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmRifFattProforma.SuspendLayout()
    CType(Me.cbEt_protipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_proanno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_proserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_pronum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmScontrino, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmScontrino.SuspendLayout()
    CType(Me.edTm_orascoX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datscoX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_azzscoX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_regcasmatrX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_numscoX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage5.SuspendLayout()
    CType(Me.pnNote, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnNote.SuspendLayout()
    CType(Me.fmNote, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmNote.SuspendLayout()
    CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmNoteFattura, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmNoteFattura.SuspendLayout()
    CType(Me.edTestoNotFat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnNoteFattura, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnNoteFattura.SuspendLayout()
    CType(Me.fmNoteConsegna, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmNoteConsegna.SuspendLayout()
    CType(Me.edTestoNotCons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnNoteConsegna, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnNoteConsegna.SuspendLayout()
    Me.tpContratti.SuspendLayout()
    Me.flContratti.SuspendLayout()
    CType(Me.fmContratti, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmContratti.SuspendLayout()
    CType(Me.pnContrattiCmd, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnContrattiCmd.SuspendLayout()
    CType(Me.edTm_datpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_orpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codtes6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmPromozioni, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmPromozioni.SuspendLayout()
    CType(Me.grPromo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvPromo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnPromoPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnPromoPulsanti.SuspendLayout()
    CType(Me.pnTestataTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTestataTop.SuspendLayout()
    CType(Me.fmDocTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDocTop.SuspendLayout()
    CType(Me.edTextTEMP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmTestataTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmTestataTop.SuspendLayout()
    CType(Me.pnWing, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnWing.SuspendLayout()
    CType(Me.pnWingTop, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnWingBottom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnWingBottom.SuspendLayout()
    CType(Me.fmCorpoLayout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmCorpoLayout.SuspendLayout()
    CType(Me.liLayout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'NtsLabel6
    '
    Me.NtsLabel6.BackColor = System.Drawing.Color.Transparent
    Me.NtsLabel6.Location = New System.Drawing.Point(4, 72)
    Me.NtsLabel6.Name = "NtsLabel6"
    Me.NtsLabel6.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Drop
    Me.NtsLabel6.Size = New System.Drawing.Size(68, 20)
    Me.NtsLabel6.Text = "Articolo"
    Me.NtsLabel6.UseMnemonic = False
    '
    'edArticolo
    '
    Me.edArticolo.Location = New System.Drawing.Point(76, 72)
    Me.edArticolo.Name = "edArticolo"
    Me.edArticolo.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edArticolo.Properties.Appearance.Options.UseBackColor = True
    Me.edArticolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edArticolo.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edArticolo.Properties.AutoHeight = False
    Me.edArticolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edArticolo.Properties.MaxLength = 65536
    Me.edArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edArticolo.Size = New System.Drawing.Size(84, 20)
    '
    'lbDesArtico
    '
    Me.lbDesArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesArtico.AutoEllipsis = True
    Me.lbDesArtico.BackColor = System.Drawing.Color.Transparent
    Me.lbDesArtico.Location = New System.Drawing.Point(164, 72)
    Me.lbDesArtico.Name = "lbDesArtico"
    Me.lbDesArtico.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Inset
    Me.lbDesArtico.Size = New System.Drawing.Size(508, 20)
    Me.lbDesArtico.UseMnemonic = False
    '
    'lbDesConto
    '
    Me.lbDesConto.AutoEllipsis = True
    Me.lbDesConto.BackColor = System.Drawing.Color.Transparent
    Me.lbDesConto.Location = New System.Drawing.Point(164, 48)
    Me.lbDesConto.Name = "lbDesConto"
    Me.lbDesConto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Inset
    Me.lbDesConto.Size = New System.Drawing.Size(132, 20)
    Me.lbDesConto.UseMnemonic = False
    '
    'cmdDesAll
    '
    Me.cmdDesAll.Appearance.Options.UseTextOptions = True
    Me.cmdDesAll.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdDesAll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
    Me.cmdDesAll.Location = New System.Drawing.Point(136, 120)
    Me.cmdDesAll.Name = "cmdDesAll"
    Me.cmdDesAll.Size = New System.Drawing.Size(120, 26)
    Me.cmdDesAll.Text = "Deseleziona tutto"
    Me.cmdDesAll.Visible = False
    '
    'lbDesTipoBf
    '
    Me.lbDesTipoBf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbDesTipoBf.AutoEllipsis = True
    Me.lbDesTipoBf.BackColor = System.Drawing.Color.Transparent
    Me.lbDesTipoBf.Location = New System.Drawing.Point(484, 24)
    Me.lbDesTipoBf.Name = "lbDesTipoBf"
    Me.lbDesTipoBf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Inset
    Me.lbDesTipoBf.Size = New System.Drawing.Size(188, 20)
    Me.lbDesTipoBf.UseMnemonic = False
    '
    'cmdSelAll
    '
    Me.cmdSelAll.Appearance.Options.UseTextOptions = True
    Me.cmdSelAll.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdSelAll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
    Me.cmdSelAll.Location = New System.Drawing.Point(4, 120)
    Me.cmdSelAll.Name = "cmdSelAll"
    Me.cmdSelAll.Size = New System.Drawing.Size(120, 26)
    Me.cmdSelAll.Text = "Seleziona tutto"
    Me.cmdSelAll.Visible = False
    '
    'edNumpar
    '
    Me.edNumpar.EditValue = "0"
    Me.edNumpar.Location = New System.Drawing.Point(400, 48)
    Me.edNumpar.Name = "edNumpar"
    Me.edNumpar.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edNumpar.Properties.Appearance.Options.UseBackColor = True
    Me.edNumpar.Properties.Appearance.Options.UseTextOptions = True
    Me.edNumpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edNumpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edNumpar.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edNumpar.Properties.AutoHeight = False
    Me.edNumpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edNumpar.Properties.MaxLength = 65536
    Me.edNumpar.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edNumpar.Size = New System.Drawing.Size(80, 20)
    '
    'lbDaconto
    '
    Me.lbDaconto.BackColor = System.Drawing.Color.Transparent
    Me.lbDaconto.Location = New System.Drawing.Point(4, 48)
    Me.lbDaconto.Name = "lbDaconto"
    Me.lbDaconto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Drop
    Me.lbDaconto.Size = New System.Drawing.Size(68, 20)
    Me.lbDaconto.Text = "Conto"
    Me.lbDaconto.UseMnemonic = False
    '
    'edDataDa
    '
    Me.edDataDa.EditValue = "01/01/1900"
    Me.edDataDa.Location = New System.Drawing.Point(76, 24)
    Me.edDataDa.Name = "edDataDa"
    Me.edDataDa.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edDataDa.Properties.Appearance.Options.UseBackColor = True
    Me.edDataDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edDataDa.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edDataDa.Properties.AutoHeight = False
    Me.edDataDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edDataDa.Properties.MaxLength = 65536
    Me.edDataDa.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edDataDa.Size = New System.Drawing.Size(84, 20)
    '
    'lbNumpar
    '
    Me.lbNumpar.BackColor = System.Drawing.Color.Transparent
    Me.lbNumpar.Location = New System.Drawing.Point(304, 48)
    Me.lbNumpar.Name = "lbNumpar"
    Me.lbNumpar.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Drop
    Me.lbNumpar.Size = New System.Drawing.Size(92, 20)
    Me.lbNumpar.Text = "Partita"
    Me.lbNumpar.UseMnemonic = False
    '
    'cbTipoDoc
    '
    Me.cbTipoDoc.Location = New System.Drawing.Point(4, 24)
    Me.cbTipoDoc.Name = "cbTipoDoc"
    Me.cbTipoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbTipoDoc.Properties.Appearance.Options.UseBackColor = True
    Me.cbTipoDoc.Properties.AutoHeight = False
    Me.cbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbTipoDoc.Properties.DropDownRows = 30
    Me.cbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
    Me.cbTipoDoc.Size = New System.Drawing.Size(224, 20)
    '
    'edSerieDoc
    '
    Me.edSerieDoc.EditValue = " "
    Me.edSerieDoc.Location = New System.Drawing.Point(64, 48)
    Me.edSerieDoc.Name = "edSerieDoc"
    Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = True
    Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edSerieDoc.Properties.AutoHeight = False
    Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edSerieDoc.Properties.MaxLength = 65536
    Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edSerieDoc.Size = New System.Drawing.Size(48, 20)
    '
    'edDataA
    '
    Me.edDataA.Location = New System.Drawing.Point(164, 24)
    Me.edDataA.Name = "edDataA"
    Me.edDataA.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edDataA.Properties.Appearance.Options.UseBackColor = True
    Me.edDataA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edDataA.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edDataA.Properties.AutoHeight = False
    Me.edDataA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edDataA.Properties.MaxLength = 65536
    Me.edDataA.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edDataA.Size = New System.Drawing.Size(84, 20)
    '
    'edConto
    '
    Me.edConto.EditValue = "0"
    Me.edConto.Location = New System.Drawing.Point(76, 48)
    Me.edConto.Name = "edConto"
    Me.edConto.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edConto.Properties.Appearance.Options.UseBackColor = True
    Me.edConto.Properties.Appearance.Options.UseTextOptions = True
    Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
  End Sub

End Class
