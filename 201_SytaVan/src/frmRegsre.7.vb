' Prepares the form's controls before use. It sets the toolbar button images, loads the
' unit-of-measure and size tables through oCleGsre, and builds four small code/label tables in
' memory. It then gives every column of the grvRighe grid and every standalone editor its caption,
' format, length, range, lookup table or zoom. All of this runs between
' InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me, True). A failure in the
' main block goes to CLN__STD.GestError, while a failure while setting button images is ignored. A
' script hook named "InitControls" runs as the last configuration step.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLI
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLECOM
Imports System.Math
Imports DevExpress.XtraEditors

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Every step reads oApp, oMenu or oCleGsre, so this must run only once those objects are set;
    ''' being Overridable, a derived form can replace it and must then do the whole sequence itself,
    ''' including the begin/end init pair.
    ''' </summary>
    Public Overridable Sub InitControls()

        ' The closing InitControlsBeginEndInit(Me, True) call sits after the outer Try/Catch, not
        ' inside it, so an exception caught below does not stop the form from leaving its init
        ' state.
        InitControlsBeginEndInit(Me, False)

        ' These four tables exist only for this method; each gets a "cod" and a "val" string
        ' column below and is then passed to a combo column of the grid.
        Dim dtStasino As New DataTable
        Dim dtFlkit As New DataTable
        Dim dtOrtipo As New DataTable
        Dim dtflsrp As New DataTable

        Try

            Try

                ' This inner Try has an empty Catch, so if any image path fails to apply, the
                ' remaining assignments after it are skipped. The rest of the method still runs.
                cmdApri.ImagePath = oApp.ChildImageDir & "\open.gif"
                cmdSospendi.ImagePath = oApp.ChildImageDir & "\save.gif"
                cmdRipristina.ImagePath = oApp.ChildImageDir & "\restore.gif"
                cmdCancella.ImagePath = oApp.ChildImageDir & "\delete.gif"
                cmdZoom.ImagePath = oApp.ChildImageDir & "\zoom.gif"
                cmdTestata.ImagePath = oApp.ChildImageDir & "\doc.gif"
                cmdEvadi.ImagePath = oApp.ChildImageDir & "\ordini.gif"
                cmdStrumenti.ImagePath = oApp.ChildImageDir & "\options.gif"
                cmdPremi.ImagePath = oApp.ChildImageDir & "\RETAIL_premi.gif"
                cmdPrecAcquisti.ImagePath = oApp.ChildImageDir & "\RETAIL_calendario.gif"
                cmdAnnulla.ImagePath = oApp.ChildImageDir & "\recdelete.gif"
                cmdDettaglio.ImagePath = oApp.ChildImageDir & "\RETAIL_info.gif"
                cmdSubtotale.ImagePath = oApp.ChildImageDir & "\RETAIL_calcolatrice.gif"
                cmdReso.ImagePath = oApp.ChildImageDir & "\RETAIL_reso.gif"
                cmdDifetto.ImagePath = oApp.ChildImageDir & "\RETAIL_difettoso.gif"
                cmdSx.ImagePath = oApp.ChildImageDir & "\arrow_left.gif"
                cmdSu.ImagePath = oApp.ChildImageDir & "\arrow_up.gif"
                cmdGiu.ImagePath = oApp.ChildImageDir & "\arrow_down.gif"
                cmdDx.ImagePath = oApp.ChildImageDir & "\arrow_right.gif"
                cmdTastiera.ImagePath = oApp.ChildImageDir & "\RETAIL_tastiera.gif"
                cmdTessera.ImagePath = oApp.ChildImageDir & "\RETAIL_tessera.gif"
                cmdEsci.ImagePath = oApp.ChildImageDir & "\exit.gif"
                cmdApriCassetto.ImagePath = oApp.ChildImageDir & "\RETAIL_RegCassa.gif"

            Catch ex As Exception
            End Try

            'Unità di misura
            Me.dttUm = oCleGsre.CaricaUnMis()
            ' AcceptChanges marks every loaded row as unchanged, so the table carries no pending
            ' added or modified rows when it becomes the data source of ec_unmis.
            dttUm.AcceptChanges()

            'Taglie
            Me.dttTaglie = oCleGsre.CaricaTaglie()
            ' Same as for dttUm; dttTaglie is loaded here because ec_tctaglia binds to it further
            ' down, so this load must come first.
            dttTaglie.AcceptChanges()


            'Filtri sui combobox 
            dtStasino.Columns.Add("cod", GetType(System.String))
            ' In each built table "cod" holds the short code kept in the row and "val" the
            ' readable text; the grid calls pass "val" first and "cod" second.
            dtStasino.Columns.Add("val", GetType(System.String))
            dtStasino.Rows.Add(New Object() {"S", "Si"})
            dtStasino.Rows.Add(New Object() {"N", "No"})
            dtStasino.Rows.Add(New Object() {"B", "Solo in bolla"})
            dtStasino.Rows.Add(New Object() {"D", "Solo in fattura"})
            dtStasino.Rows.Add(New Object() {"O", "Omaggi (imponibile)"})
            dtStasino.Rows.Add(New Object() {"M", "Sconto merce"})
            dtStasino.Rows.Add(New Object() {"X", "Sconto merce NC"})
            dtStasino.Rows.Add(New Object() {"P", "Omaggi (imp. + IVA)"})
            ' Calling AcceptChanges after the last Add leaves the hand-built rows in the unchanged
            ' state, the same state as the tables loaded from oCleGsre.
            dtStasino.AcceptChanges()

            'E' riguarda il kit
            dtFlkit.Columns.Add("cod", GetType(System.String))
            dtFlkit.Columns.Add("val", GetType(System.String))
            ' The code for "Nessuno" is a single space, not an empty string, so a row value must
            ' hold exactly one space to match this entry.
            dtFlkit.Rows.Add(New Object() {" ", "Nessuno"})
            dtFlkit.Rows.Add(New Object() {"A", "Analitico"})
            dtFlkit.Rows.Add(New Object() {"S", "Sintetico"})
            dtFlkit.Rows.Add(New Object() {"B", "Comp. analitica"})
            dtFlkit.Rows.Add(New Object() {"T", "Comp. sintetica"})
            dtFlkit.AcceptChanges()

            'E' riferito al tipo ordine
            dtOrtipo.Columns.Add("cod", GetType(System.String))
            dtOrtipo.Columns.Add("val", GetType(System.String))
            dtOrtipo.Rows.Add(New Object() {"R", "Impegno cliente"})
            dtOrtipo.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dtOrtipo.Rows.Add(New Object() {"H", "Ordine di produzione"})
            dtOrtipo.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
            dtOrtipo.Rows.Add(New Object() {"Q", "Preventivo"})
            ' Codes here are not only letters: "#" and "$" are also valid codes and must be stored
            ' exactly as written.
            dtOrtipo.Rows.Add(New Object() {"#", "Impegno di commessa"})
            dtOrtipo.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            dtOrtipo.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})
            dtOrtipo.Rows.Add(New Object() {"Y", "Impegno di produzione"})
            dtOrtipo.AcceptChanges()


            'il nuovo campo contenuto nella riga che stabilisce il tipo:
            'N = Riga normale
            'S = riga contenente uno sconto da promozione 
            'O = riga omaggio da promozione 
            'M = riga omaggio da MxN      
            dtflsrp.Columns.Add("cod", GetType(System.String))
            ' These four codes are the same N, S, O and M listed in the comment above; ec_tiporiga
            ' uses this table as its combo source.
            dtflsrp.Columns.Add("val", GetType(System.String))
            dtflsrp.Rows.Add(New Object() {"N", "Normale"})
            dtflsrp.Rows.Add(New Object() {"S", "Sconto da Promozione"})
            dtflsrp.Rows.Add(New Object() {"O", "Omaggio da Promozione"})
            dtflsrp.Rows.Add(New Object() {"M", "Omaggio da MxN"})
            dtflsrp.AcceptChanges()



            'Griglia righe
            '-------------
            'Set parametri
            '-------------
            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129399957944678750, "Righe"))
            'colonne
            ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178806442821, "Riga"), "0", 9, 0, 999999999)
            ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178842251322, "Barcode"), 255, False)
            ' The lookup is opened with 355 and the length is then raised separately through
            ' nMaxLen to 255, the same length given to the barcode column above.
            ec_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055178873994229, "Cod. Art."), 355, True)
            ec_codart.nMaxLen = 255
            ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178895416782, "Descrizione"), 40, True)
            ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178918715763, "Descr.interna"), 40, True)
            ' The same column name "tb_codumis" is passed for both column arguments, whereas the
            ' built tables pass "val" then "cod".
            ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055178939669209, "U.M."), dttUm, "tb_codumis", "tb_codumis")
            ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178960309917, "Colli"), oCleGsre.FormatQta, 13)
            ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178980950625, "UMP"), 3, False)
            ' Unlike ec_colli, quantity gets an explicit range of plus or minus 9999999999999,
            ' thirteen nines to match the length of 13, so negative quantities are accepted.
            ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529547, "Q.tà"), oCleGsre.FormatQta, 13, -9999999999999D, 9999999999999D)
            ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179024108469, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)
            ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179066484468, "Prezzo"), oApp.FormatPrzUn, 13)
            xxo_prznet.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129859670177832928, "Prezzo netto"), oApp.FormatPrzUn, 13)
            ' All six discount columns accept values from -100 to 100 with length 6, so a negative
            ' percentage passes the range check.
            ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179088376128, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179124340998, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179162025927, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)
            ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179183135742, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)
            ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179222697099, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)
            ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179244119652, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)
            ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179263040301, "Magazzino"), 200)
            ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179329653495, "Provv. 1"), oApp.FormatSconti, 6)
            ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179351701524, "Importo provv. 1"), oApp.FormatImporti, 13)
            ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179373124077, "Provv. 2"), oApp.FormatSconti, 6)
            ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179394077523, "Importo provv. 2"), oApp.FormatImporti, 13)
            ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179418158349, "Controp."), 127)
            ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179460065241, "Cod. IVA"), 110)
            ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055179500095705, "Stampa riga"), dtStasino, "val", "cod")
            ec_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179518703616, "Linea/Fam."), 99, False)
            ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179565301578, "Comm. C.A."), 10)
            ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179611899540, "Sub C."), 11, True)
            ' The lot column's width depends on oCleGsre.bLottoNew: 9 characters when it is False
            ' and 50 otherwise, each case with its own translation key.
            If oCleGsre.bLottoNew = False Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023254558226, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129513869925818712, "Lotto"), 50, True)
            End If
            ec_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179653493694, "Centro C.A."), 97)
            ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179715728556, "Note"), 0, True)
            ec_magaz2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179736525633, "Magaz 2"), 200)
            ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179783279964, "Valore riga"), oApp.FormatImporti, 13)
            ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179804546148, "Conto controp."), 356)
            ec_codclie.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055182579393270, "Cod. cliente"), 356)
            ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179893207371, "Misura 1"), oCleGsre.FormatQta, 13)
            ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179925263016, "Misura 2"), oCleGsre.FormatQta, 13)
            ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179950594794, "Misura 3"), oCleGsre.FormatQta, 13)
            ' This column and the disimp/per-um columns further down use the fixed mask "#,##0.00"
            ' instead of the application formats, so they show two decimals with grouping; for
            ' example 1234.5 displays as 1,234.50 under a culture that uses a comma separator.
            ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179980930380, "Prz/Qta"), "#,##0.00", 13)
            ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180021273582, "Tipo Kit"), dtFlkit, "val", "cod")
            ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180066307854, "Rif. riga kit"), "0", 9, 0, 999999999)
            ec_umprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180096330702, "Prezzi x u.d.m."), 3, False)
            ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180119629683, "Fase"), 2)
            ' ArtiPerFase is given the article column itself; ec_codart is configured a few lines
            ' earlier, so the control it points to is already set up.
            ec_fase.ArtiPerFase = ec_codart
            ec_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180416105307, "Ubicazione"), 18, False)
            ' Check columns store "S" when checked and "N" when not; ec_flevas and ec_salcon
            ' further down use "S" and "C" instead.
            ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180456917616, "Prezzo netto"), "S", "N")
            ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180571848831, "Dt iniz. comp. econ."), False)
            ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180591551325, "Dt fin. comp. econ."), False)
            ec_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180612192033, "Causale"), 87)
            ec_causale2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180663793803, "Causale 2"), 87)
            ec_ortipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180706951647, "Ord. tipo"), dtOrtipo, "val", "cod")
            ' The order year is limited to 0 to 9999 with length 4, and the order number and order
            ' row follow the same nine-digit pattern as ec_riga.
            ec_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180728374200, "Ord. anno"), "0", 4, 0, 9999)
            ' The series length comes from the shared constant CLN__STD.SerieMaxLen rather than a
            ' literal.
            ec_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180754487823, "Ord. serie"), CLN__STD.SerieMaxLen, True)
            ec_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180779663232, "Ord. num"), "0", 9, 0, 999999999)
            ec_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180799052988, "Ord. riga"), "0", 9, 0, 999999999)
            ec_codnomc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180874891953, "Cod. nomenclatura comb."), 10)
            ec_massakg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180893812602, "Massa Kg"), oCleGsre.FormatQta, 15)
            ec_massaum2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180932279376, "Massa Um 2"), oCleGsre.FormatQta, 15)
            ec_valstat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180953701929, "Valore statistico"), oApp.FormatImporti, 15)
            ec_proorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180977313648, "Prov. orig./paese pagam."), 2, True)
            ' The statistical-value percentage allows 0 to 1000, unlike the discounts, which stop
            ' at 100 and allow negatives.
            ec_percvst.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180996077928, "Perc. valore stat."), oApp.FormatSconti, 6, 0, 1000)
            ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129270305457101406, "Divisione CA"), 335)  ' tabella COMMCOLL  
            ec_prelist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170221511411, "Prezzo listino"), oApp.FormatPrzUn, 15)
            ec_scontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170222761411, "Sconto valore"), oApp.FormatSconti, 15)
            ec_scontp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170222917661, "Sconto promozione"), oApp.FormatSconti, 6, -100, 100)
            ec_nmatric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129400170223386411, "Matricola"), 30, False)
            ec_flstat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129400170225105161, "Provv. a valore"), 1, False)
            ec_qtadisimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170227292661, "Qta disimp."), "#,##0.00", 15)
            ec_coldisimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170227448911, "Colli disimp."), "#,##0.00", 15)
            ec_valdisimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170227605161, "Val. disimp."), "#,##0.00", 15)
            ec_qtap.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170230417661, "Qta per um. prz"), "#,##0.00", 15)
            ec_przp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170230573911, "Prz un. per um. prz"), "#,##0.00", 15)
            ec_przpiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170230730161, "Prz un. per um. prz iva"), "#,##0.00", 15)
            ' ec_tctaglia binds to dttTaglie, loaded at the start, using "tb_codtagl" for both
            ' column arguments as ec_unmis does with its column.
            ec_tctaglia.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129400170231198911, "Taglia"), dttTaglie, "tb_codtagl", "tb_codtagl")
            ec_tcindtagl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170231355161, "Indice taglia"), "0", 4, 0, 9999)
            ec_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129400170231667661, "Reparto"), 50, False)
            ec_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129400170231823911, "Nome operatore"), 20, False)
            ' The six promotion columns share the nine-digit range 0 to 999999999; the six "out"
            ' columns below repeat the same range.
            ec_codrepr1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170231980161, "Promozione 1"), "0", 9, 0, 999999999)
            ec_codrepr2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170232136411, "Promozione 2"), "0", 9, 0, 999999999)
            ec_codrepr3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170232292661, "Promozione 3"), "0", 9, 0, 999999999)
            ec_codrepr4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170232448911, "Promozione 4"), "0", 9, 0, 999999999)
            ec_codrepr5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170232605161, "Promozione 5"), "0", 9, 0, 999999999)
            ec_codrepr6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129400170232761411, "Promozione 6"), "0", 9, 0, 999999999)
            ' Description columns with the xxo_ prefix are set with length 0 and True, the same
            ' arguments used for ec_note.
            xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233427327734, "Des. iva"), 0, True)
            xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233427952742, "Des. commes."), 0, True)
            xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233428421498, "Des. famiglia"), 0, True)
            xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233428890254, "Des. maga"), 0, True)
            xxo_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233429202758, "Des. maga 2"), 0, True)
            xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233429827766, "Des. controp."), 0, True)
            xxo_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233433109058, "Des. centro"), 0, True)
            xxo_codclie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233434046570, "Des. cliente"), 0, True)
            xxo_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233436390350, "Des. fase"), 0, True)
            xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129405233437327862, "Des. divisione"), 0, True)
            xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129452853363936610, "Valore ivato"), oApp.FormatImporti, 13)  'Questo campo e' un trucco e mantiene il valore della riga includendo anche l'iva
            xxo_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129745660808540417, "Des. Causale"), 0, True)
            xxo_causale2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129745660748555009, "Des. Causale 2"), 0, True)
            ' The promotion code is limited to four digits, 0 to 9999, while the promotion columns
            ' above allow nine.
            ec_codtpro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750048486118613, "Cod. Promozione"), "0", 4, 0, 9999)
            xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129750048486274792, "Desc. Promozione"), 0, True)
            ec_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129750048486899508, "Evaso Totale"), "S", "C")
            ec_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750048487055687, "Qta evasa"), oApp.FormatQta, 15)
            ec_coleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750048487211866, "Colli evasi"), oApp.FormatQta, 15)
            xxo_art62.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130021140503376252, "Tipologia Articolo 62"), 4, True)


            ec_codrepr1out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658663337757, "Promozione 1 Applicata"), "0", 9, 0, 999999999)
            ec_codrepr2out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658679439014, "Promozione 2 Applicata"), "0", 9, 0, 999999999)
            ec_codrepr3out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658699452985, "Promozione 3 Applicata"), "0", 9, 0, 999999999)
            ec_codrepr4out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658717219813, "Promozione 4 Applicata"), "0", 9, 0, 999999999)
            ec_codrepr5out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658732696988, "Promozione 5 Applicata"), "0", 9, 0, 999999999)
            ec_codrepr6out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130589658745508927, "Promozione 6 Applicata"), "0", 9, 0, 999999999)
            ' ec_tiporiga is the only column bound to dtflsrp, whose codes are N, S, O and M.
            ec_tiporiga.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130589659070356012, "Tipo Riga"), dtflsrp, "val", "cod")

            ' The nine "modified" flags for price, six discounts and two commissions all store "S"
            ' or "N".
            ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
            ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
            ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
            ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
            ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
            ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
            ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
            ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
            ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")


            ec_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130688994588810128, "Saldo Ordine"), "S", "C")
            ' xxo_comanda gets format "0" and length 9 but no explicit range, unlike the other
            ' nine-digit columns.
            xxo_comanda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130794334853267525, "Comanda Evasa"), "0", 9)
            xxo_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130803871221533275, "Prezzo"), oApp.FormatPrzUn, 13)
            xxo_prezzoivato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130803871308190729, "Prezzo Ivato"), oApp.FormatPrzUn, 13)

            ' The markup and margin percentages use the discount format without a range, and the
            ' margin value uses the amount format.
            xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130803985009329892, "% Ricarico"), oApp.FormatSconti, 6)
            xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130803985245713572, "% Margine"), oApp.FormatSconti, 6)
            xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130803984817808276, "Margine valore"), oApp.FormatImporti, 13)

            ' The extra colour columns are added only when CLN__STD.IsBis() returns True; besides
            ' the whole-row colour, they cover the article-62, price, size, discount and
            ' commission columns.
            If CLN__STD.IsBis() Then
                'Aggiungo il parametro backcolor_row
                grvRighe.AddColumnBackColor("backcolor_row")
                grvRighe.AddColumnBackColor("backcolor_xxo_art62")
                grvRighe.AddColumnBackColor("backcolor_ec_prezzo")
                grvRighe.AddColumnBackColor("backcolor_ec_preziva")
                grvRighe.AddColumnBackColor("backcolor_ec_tctaglia")
                grvRighe.AddColumnBackColor("backcolor_ec_scont1")
                grvRighe.AddColumnBackColor("backcolor_ec_scont2")
                grvRighe.AddColumnBackColor("backcolor_ec_scont3")
                grvRighe.AddColumnBackColor("backcolor_ec_scont4")
                grvRighe.AddColumnBackColor("backcolor_ec_scont5")
                grvRighe.AddColumnBackColor("backcolor_ec_scont6")
                grvRighe.AddColumnBackColor("backcolor_ec_scontp")
                grvRighe.AddColumnBackColor("backcolor_ec_scontv")
                grvRighe.AddColumnBackColor("backcolor_ec_provv")
                grvRighe.AddColumnBackColor("backcolor_ec_vprovv")
                grvRighe.AddColumnBackColor("backcolor_ec_provv2")
                grvRighe.AddColumnBackColor("backcolor_ec_vprovv2")
            End If

            'Controlli che non sono griglia
            '------------------------------
            'Pannello Inserimento riga 
            edSconto.NTSSetParam(oMenu, oApp.Tr(Me, 129399957968272500, "Sconto"), oApp.FormatSconti, 6, -100, 100)
            ' ChrW(160) is a non-breaking space, so "Q.tà" and "ordin." are joined by a space that
            ' does not break the caption between the two words.
            edQuant.NTSSetParam(oMenu, oApp.Tr(Me, 129399957968585000, "Q.tà" & ChrW(160) & " ordin."), oCleGsre.FormatQta, 13, -9999999999999D, 9999999999999D)
            edCodart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129399957968897500, "Articolo"), 355, True)
            ' edCodart is cast both to NTSTextBox and to a DevExpress ButtonEdit whose Properties
            ' is a RepositoryItemTextEdit, so the custom length and the editor's own MaxLength are
            ' both 255. If either cast fails, the outer Catch takes over and all later settings,
            ' including the script hook, are skipped.
            CType(edCodart, NTSTextBox).nMaxLen = 255
            CType(CType(edCodart, ButtonEdit).Properties, RepositoryItemTextEdit).MaxLength = 255
            edPrezzo.NTSSetParam(oMenu, oApp.Tr(Me, 129401043623437500, "Prezzo"), oApp.FormatPrzUn, 13, -9999999999999D, 9999999999999D)
            edAbbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129558205437343750, "Abbuono"), oApp.FormatPrzUn, 13, -9999999999999D, 9999999999999D)
            edNoteClie.NTSSetParam(oMenu, oApp.Tr(Me, 129527754249928064, "Note cliente"), 0)
            ' The five stock figures use oApp.FormatQta, while the quantity column of the grid
            ' uses oCleGsre.FormatQta.
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129887145760283924, "Disponibilità netta"), oApp.FormatQta)
            edDisponib.NTSSetParam(oMenu, oApp.Tr(Me, 129887146045444866, "Disponibilità"), oApp.FormatQta)
            edEsistenza.NTSSetParam(oMenu, oApp.Tr(Me, 129887146053097049, "Esistenza"), oApp.FormatQta)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129887146061373900, "Impegnato"), oApp.FormatQta)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129887146068557582, "Ordinato"), oApp.FormatQta)
            ' The account editor follows the same two-step pattern as edCodart: it opens a lookup
            ' with 356, then both length limits are set to 18.
            edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129399957970303750, "Conto"), 356, True)
            CType(edEt_conto, NTSTextBox).nMaxLen = 18
            CType(CType(edEt_conto, ButtonEdit).Properties, RepositoryItemTextEdit).MaxLength = 18
            edEt_ancodfis.NTSSetParam(oMenu, oApp.Tr(Me, 129400746804375000, "Codice fiscale"), 16)
            edEt_anprov.NTSSetParam(oMenu, oApp.Tr(Me, 129400746804531250, "Provincia"), 2)
            edEt_ancitta.NTSSetParam(oMenu, oApp.Tr(Me, 129400746804687500, "Città"), 50)
            ' The postal code is a numeric field with format "0", length 5 and range 0 to 99999.
            edEt_ancap.NTSSetParam(oMenu, oApp.Tr(Me, 129400746804843750, "Cap"), "0", 5, 0, 99999)
            edEt_anindir.NTSSetParam(oMenu, oApp.Tr(Me, 129400746805000000, "Indirizzo"), 70)
            edEt_andescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129400754829843750, "Descrizione 1"), 30)
            edEt_andescr2.NTSSetParam(oMenu, oApp.Tr(Me, 129400754848125000, "Descrizione 2"), 30)
            ' edEt_coddest opens its lookup with 8; the line that follows gives it edEt_conto,
            ' already configured above, as its CliePerDestdiv.
            edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129055176549798273, "Destinazione diversa"), 8)

            CType(edEt_coddest, NTSTextBox).CliePerDestdiv = edEt_conto 'Gestione destinazione diversa 
            CType(edEt_ancitta, NTSTextBox).NTSForzaVisZoom = True 'forza la visualizzazione dello zoom
            CType(edEt_ancap, NTSTextBox).NTSForzaVisZoom = True

            'Pannello Lotti 4.4 
            xxo_lottox.NTSSetParamZoom("ZOOMLOTTI")

            ' The zooms are attached after the columns were configured: ec_nmatric gets
            ' "ZOOMSCHEDEARTMATR" and ec_codnomc gets "ZOOMTARIC".
            ec_nmatric.NTSSetParamZoom("ZOOMSCHEDEARTMATR")
            ec_codnomc.NTSSetParamZoom("ZOOMTARIC")

            ' The grid row height is fixed at 30 for every row of grvRighe.
            grvRighe.RowHeight = 30

            ' The script hook runs after all the settings above and inside the outer Try, so it is
            ' skipped when an earlier step throws, and any error it raises goes to the same
            ' handler.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Any exception from the main block goes to GestError together with the form,
            ' oApp.InfoError and oApp.ErrorLogFile, and is not rethrown from this Catch.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This closes the init state opened at the start; it runs whether the main block ended
        ' normally or through the Catch.
        InitControlsBeginEndInit(Me, True)

    End Sub

End Class
