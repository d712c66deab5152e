' Sets up the controls of an order form: the document header editors, the header totals editors
' and the columns of the row grid. Each control gets a translated caption and, depending on its
' kind, a display format, a maximum length, a numeric range, a pair of stored check values or a
' lookup table number. InitControls brackets all of this between InitControlsBeginEndInit(Me,
' False) and InitControlsBeginEndInit(Me, True). The closing call sits after the outer Try, so it
' still runs when a step throws. Four small code/description tables built here, plus the units of
' measure read through oCleGsor.CaricaUnMis into the form-level dttUm, feed the grid's combo
' columns. After the built-in setup, NTSScriptExec runs the "InitControls" script hook over the
' same controls.
Imports System
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms


Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL


#Region "Init "
    ''' <summary>
    ''' Overridable, so a derived form can extend the setup. An override that does not call this
    ''' base version leaves the captions, formats, ranges and lookups below unset.
    ''' </summary>
    Public Overridable Sub InitControls()
        ' Catch variable for the inner glyph block. Any exception raised while setting toolbar
        ' image paths is caught there and ignored, so the rest of the setup still runs.
        Dim x As Exception
        ' Receives the text returned by CLN__STD.GestError in the outer handler.
        Dim sErrore As String
        Dim i As Integer

        ' Opens the begin/end-init bracket on the form. The matching call with True comes after
        ' the outer Try/Catch, so the outer handler absorbs a failure and the bracket still gets
        ' closed.
        InitControlsBeginEndInit(Me, False)

        i = 0

        ' Code/description table for the row print-mode combo (ec_stasino). It exists only as that
        ' combo's data source.
        Dim dttEcXL As New DataTable
        ' Code/description table for the row kit-type combo (ec_flkit).
        Dim dttKit As New DataTable
        ' Code/description table for the combo holding the type of the linked order (ec_oatipo).
        Dim dttTipoOrdAp As New DataTable
        ' Code/description table for the task status combo (ec_pmsalcon).
        Dim dttStatOrd As New DataTable


        'Testa  d'ordine
        Try
            ' The inner Try covers only the glyph assignments. A failure there must not skip the
            ' captions, formats and grid setup that follow.
            Try
                ' The wait cursor is reset to Default both at the end of the outer Try and in its
                ' Catch, so the form is never left busy after a failure.
                Me.Cursor = Cursors.WaitCursor


                'vecchio menu 
                Me.tlbNuovo.GlyphPath = Me.oApp.ChildImageDir + "\new.gif"
                ' Each glyph path is ChildImageDir joined to a fixed file name with a backslash.
                ' For example, a ChildImageDir of "Img" gives "Img\open.gif".
                Me.tlbApri.GlyphPath = Me.oApp.ChildImageDir + "\open.gif"
                Me.tlbSalva.GlyphPath = Me.oApp.ChildImageDir + "\save.gif"
                Me.tlbCancella.GlyphPath = Me.oApp.ChildImageDir + "\delete.gif"
                Me.tlbRipristina.GlyphPath = Me.oApp.ChildImageDir + "\restore.gif"
                Me.tlbZoom.GlyphPath = Me.oApp.ChildImageDir + "\zoom.gif"

                ' Navigation and record-level buttons use the same ChildImageDir plus "\file.gif"
                ' pattern.
                Me.tlbApriDocPrec.GlyphPath = Me.oApp.ChildImageDir + "\moveprevious.gif"
                Me.tlbApriDocSucc.GlyphPath = Me.oApp.ChildImageDir + "\movenext.gif"
                Me.tlbRecordCancella.GlyphPath = Me.oApp.ChildImageDir + "\recdelete.gif"
                Me.tlbRecordRipristina.GlyphPath = Me.oApp.ChildImageDir + "\recrestore.gif"
                Me.tlbStrumenti.GlyphPath = Me.oApp.ChildImageDir + "\options.gif"
                ' Print, preview, Word and PDF buttons follow the same path rule.
                Me.tlbStampa.GlyphPath = Me.oApp.ChildImageDir + "\print.gif"
                Me.tlbStampaVideo.GlyphPath = Me.oApp.ChildImageDir + "\prnscreen.gif"
                Me.tlbStampaWord.GlyphPath = Me.oApp.ChildImageDir + "\word.gif"
                Me.tlbStampaPdf.GlyphPath = Me.oApp.ChildImageDir + "\pdf.gif"
                Me.tlbStampa.GlyphPath = Me.oApp.ChildImageDir + "\print.gif"
                Me.tlbStampaVideo.GlyphPath = Me.oApp.ChildImageDir + "\prnscreen.gif"
                ' Help and exit buttons close the toolbar glyph list.
                Me.tlbGuida.GlyphPath = Me.oApp.ChildImageDir + "\help.gif"
                Me.tlbEsci.GlyphPath = Me.oApp.ChildImageDir + "\exit.gif"

            Catch x
            End Try


            'Toolbar
            Me.tlbMain.NTSSetToolTip()

            ' Right-clicking the row grid opens the tlbMnuRecord menu.
            Me.grvRighe.NTSMenuContext = Me.tlbMnuRecord

            'ORDINE 
            Me.cbEt_blocco.NTSSetParam(oApp.Tr(Me, 128230023230507584, "Blocco cliente"))
            ' Header combos take only a translated caption here. Each oApp.Tr call pairs a numeric
            ' key with the default text shown when no translation is found under that key.
            Me.cbEt_acuradi.NTSSetParam(oApp.Tr(Me, 128230023230663757, "Tipo trasporto"))
            Me.cbTipoDoc.NTSSetParam(oApp.Tr(Me, 128230023230819930, "Tipo documento"))
            ' The exchange rate shows nine decimals in a field of 20 characters and accepts values
            ' from 0 to 99999999.
            Me.edEt_cambio.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023230976103, "Cambio"), "#,##0.000000000", 20, 0, 99999999)
            ' NTSSetParamTabe binds the editor to a lookup through the table number passed as its
            ' last argument. The same numbers recur on the grid columns below.
            Me.edEt_valuta.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023231132276, "Codice valuta"), 301)
            ' The header discounts use the application's discount format and accept -100 to 100,
            ' so negative percentages are allowed.
            Me.edEt_scont2.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023231288449, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            Me.edEt_scont1.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023231444622, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            Me.edEt_scopag.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023231600795, "Sconto pagamento"), oApp.FormatSconti, 6, -100, 100)
            Me.edEt_codpaga.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023231756968, "Pagamento"), 215)
            Me.edEt_listino.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023231913141, "Numero listino"), 193)
            Me.edEt_codbanc.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023232694006, "Codice Ns. Banca"), 62)
            ' Plain text editors take the caption and a maximum length, here 50 characters.
            Me.edEt_banc2.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023232850179, "Descrizione Filiale"), 50)
            Me.edEt_banc1.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023233006352, "Descrizione Banca"), 50)
            Me.edEt_cab.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023233162525, "Codice CAB"), 49)
            Me.edEt_abi.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023233318698, "Codice ABI"), 48)
            Me.edEt_vettor.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023233474871, "Codice vettore/spedizioniere"), 304)
            Me.edEt_magaz2.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023233787217, "Magazzino 2"), 200)

            ' Header check boxes store one of the two codes given, "S" or "N". Several row
            ' completion flags further down use the pair "S"/"C" instead.
            Me.ckEt_flevas.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023234411909, "Flag Evaso"), "S", "N")
            Me.ckEt_flboll.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023234880428, "Flag Addebito spese per bolli"), "S", "N")
            Me.ckEt_flspinc.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023235036601, "Flag Addebito spese di incasso"), "S", "N")
            Me.ckEt_scorpo.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023235192774, "Flag Scorporo"), "S", "N")

            ' The reference text is capped at 50 characters.
            Me.edEt_riferim.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023235348947, "Riferimenti"), 50, True)
            ' Date editor for the general delivery date.
            Me.edEt_datcons.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023235505120, "Data generale di consegna"), False)

            ' The exemption, warehouse, agent and bill type editors are all lookups through
            ' NTSSetParamTabe.
            Me.edEt_codese.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023235661293, "Esenzione IVA"), 110)

            Me.edEt_magaz.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023235817466, "Magazzino"), 200)

            Me.edEt_codagen.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023235973639, "Agente"), 69)
            Me.edEt_tipobf.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128230023236129812, "Tipo bolla/fattura"), 283)

            'OFFERTA VALORI 
            Me.edSconto.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128230023236285985, "Sconto effettivo"), oApp.FormatSconti, 10, -999999999, 9999999999)

            ' Unit cost and list price use the application's unit-price format, with no length or
            ' range given.
            Me.edUltCost.NTSSetParam(oMenu, oApp.Tr(Me, 129048470726242161, "Ultimo costo"), oApp.FormatPrzUn)
            Me.edPreList.NTSSetParam(oMenu, oApp.Tr(Me, 129048470909059341, "Prezzo di listino"), oApp.FormatPrzUn)

            ' FormatQtaEsistCorpo is run here, before the header total editors get their formats.
            Me.FormatQtaEsistCorpo()
            ' Commission totals and every header amount below share length 13 and the range
            ' -9999999999 to 99999999999.
            Me.edEt_totprov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471445166815, "Totale provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_impprov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471466417359, "Imponibile provvigioni"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_pesonetto.NTSSetParam(oMenu, oApp.Tr(Me, 129048471621421327, "Peso netto"), oApp.FormatQta)
            Me.edEt_peso.NTSSetParam(oMenu, oApp.Tr(Me, 129048471648609523, "Peso lordo"), oApp.FormatQta)
            ' The package count shows integers with a group separator; for example, 1234 becomes
            ' "1,234" under a culture that groups with commas.
            Me.edEt_totcoll.NTSSetParam(oMenu, oApp.Tr(Me, 129048471689079309, "Totale colli"), "#,##0")
            Me.edEt_porto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471737205541, "Porto"), 225, True)
            Me.edEt_vettor2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471766737547, "Vettore 2"), 304)
            Me.edEt_coddest2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471799394633, "Destinazione diversa 2"), 8)
            ' Ties the second destination editor to the account editor, the same pairing made for
            ' edEt_coddest further down.
            edEt_coddest2.CliePerDestdiv = edEt_conto
            Me.edEt_codaspe.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471829707909, "Codice aspetto esteriore dei beni"), 59)
            Me.edEt_aspetto.NTSSetParam(oMenu, oApp.Tr(Me, 129048471865958837, "Aspetto esteriore dei beni"), 30)
            Me.edEt_caustra.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048471890021953, "Causale del trasporto"), 87)
            ' Each total comes as a pair: the "v" editor holds the currency amount with
            ' FormatImpVal, and its partner holds the amount in FormatImporti.
            Me.edTotalev.NTSSetParam(oMenu, oApp.Tr(Me, 129048471913616307, "Totale in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129048471937366915, "Totale"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edResiduov.NTSSetParam(oMenu, oApp.Tr(Me, 129048471987211941, "Residuo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edResiduo.NTSSetParam(oMenu, oApp.Tr(Me, 129048472011275057, "Residuo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_abbuonov.NTSSetParam(oMenu, oApp.Tr(Me, 129048472036900713, "Abbuono in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_abbuono.NTSSetParam(oMenu, oApp.Tr(Me, 129048472062526369, "Abbuono"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_pagatov.NTSSetParam(oMenu, oApp.Tr(Me, 129048472122684159, "Incassato in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_pagato.NTSSetParam(oMenu, oApp.Tr(Me, 129048472148622323, "Incassato"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472184091981, "Omaggi in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_totomag.NTSSetParam(oMenu, oApp.Tr(Me, 129048472203936239, "Omaggi"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_totdocv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472231593197, "Totale documento in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_totdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472252531233, "Totale documento"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edTotIvav.NTSSetParam(oMenu, oApp.Tr(Me, 129048472282375747, "Totale IVA in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edTotIva.NTSSetParam(oMenu, oApp.Tr(Me, 129048472307688895, "Totale IVA"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edTotImponibv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472358471445, "Totale imponibile in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edTotImponib.NTSSetParam(oMenu, oApp.Tr(Me, 129048472382534561, "Totale imponibile"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edTotSpesev.NTSSetParam(oMenu, oApp.Tr(Me, 129048472408160217, "Totale spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edTotSpese.NTSSetParam(oMenu, oApp.Tr(Me, 129048472430348285, "Totale spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_totmercev.NTSSetParam(oMenu, oApp.Tr(Me, 129048472458786513, "Totale netto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_totmerce.NTSSetParam(oMenu, oApp.Tr(Me, 129048472481755851, "Totale netto"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_bolliv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472522538145, "Bolli in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 129048472545351229, "Bolli"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472568320567, "Spese di incasso in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472591133651, "Spese di incasso"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_speimbv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472615196767, "Spese di imballo in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_speimb.NTSSetParam(oMenu, oApp.Tr(Me, 129048472642384963, "Spese di imballo"), oApp.FormatImporti, 13, -9999999999, 99999999999)
            Me.edEt_speaccv.NTSSetParam(oMenu, oApp.Tr(Me, 129048472682854749, "Spese di trasporto in valuta"), oApp.FormatImpVal, 13, -9999999999, 99999999999)
            Me.edEt_speacc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472712386755, "Spese di trasporto"), oApp.FormatImporti, 13, -9999999999, 99999999999)

            ' The note editor and the grid description columns pass 0 as their length.
            Me.edEt_note.NTSSetParam(oMenu, oApp.Tr(Me, 129048472758169177, "Note"), 0)
            Me.edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), 8)

            ' Ties the destination lookup to the account editor, as was done earlier for
            ' edEt_coddest2.
            Me.edEt_coddest.CliePerDestdiv = Me.edEt_conto
            ' Allineo la lunghezza con il conto per permettere il caricamento in AddNew senza controllo dei campi correlati
            Me.edEt_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472823483349, "Codice cliente/fornitore"), 3)
            ' Set after NTSSetParamTabe, so the 11-character limit replaces whatever length that
            ' call applied. Both the framework limit (nMaxLen) and the DevExpress editor limit
            ' (Properties.MaxLength) get the same value.
            Me.edEt_conto.nMaxLen = 11
            Me.edEt_conto.Properties.MaxLength = 11

            ' The year shows without separators in four characters and accepts only 1900 to 2099.
            Me.edAnnoDoc.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129048472846765195, "Anno documento"), "0", 4, 1900, 2099)
            ' The series length comes from CLN__STD.SerieMaxLen, which the linked-order and offer
            ' series columns also use, so all three series fields accept the same length.
            Me.edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472887078727, "Serie documento"), CLN__STD.SerieMaxLen, False)

            ' The document number allows up to nine digits, from 0 to 999999999.
            Me.edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472926767243, "Numero documento"), "0", 9, 0, 999999999)
            Me.edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472952392899, "Data documento"), False)
            ' Date editor for the date the first payment runs from.
            Me.edEt_datapag.NTSSetParam(oMenu, oApp.Tr(Me, 129048472975049729, "Data decorrenza primo pagamento"), False)
            ' The printed flag stores "S" or "N", like the other header check boxes.
            Me.ckEt_flstam.NTSSetParam(oMenu, oApp.Tr(Me, 129048473004894243, "Stampato"), "S", "N")
            Me.edEt_controp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048473040988917, "Codice contropartita"), 127)

            ' The CUP and CIG codes are each limited to 15 characters.
            Me.edEt_cup.NTSSetParam(oMenu, oApp.Tr(Me, 130471173732093137, "Codice CUP"), 15, True)
            Me.edEt_cig.NTSSetParam(oMenu, oApp.Tr(Me, 130471174249952302, "Codice CIG"), 15, True)

            ' The order reference accepts up to 100 characters.
            Me.edEt_riferimpa.NTSSetParam(oMenu, oApp.Tr(Me, 130471174273813753, "Riferimento ordine"), 100, True)


            'Cached dei links
            'link stampato
            dttEcXL.Columns.Add("cod", GetType(String))
            ' Each lookup table has a "cod" column holding the stored code and a "val" column
            ' holding the text. The combo receives both column names, so a row stored as "B" reads
            ' "Solo in bolla".
            dttEcXL.Columns.Add("val", GetType(String))
            dttEcXL.Rows.Add(New Object() {"S", "Si"})
            dttEcXL.Rows.Add(New Object() {"N", "No"})
            dttEcXL.Rows.Add(New Object() {"B", "Solo in bolla"})
            dttEcXL.Rows.Add(New Object() {"D", "Solo in fattura"})
            dttEcXL.Rows.Add(New Object() {"O", "Omaggi (imponibile)"})
            dttEcXL.Rows.Add(New Object() {"M", "Sconto merce"})
            dttEcXL.Rows.Add(New Object() {"X", "Sconto merce NC"})
            dttEcXL.Rows.Add(New Object() {"P", "Omaggi (imp. + IVA)"})
            ' AcceptChanges marks the added rows as Unchanged, so the table carries no pending
            ' additions once it is bound.
            dttEcXL.AcceptChanges()

            'link kit offerta (drst_ec_flkit)
            dttKit.Columns.Add("cod", GetType(String))
            dttKit.Columns.Add("val", GetType(String))
            ' "No kit" is coded as a single space rather than an empty string, so a row whose kit
            ' field holds " " shows "Nessuno".
            dttKit.Rows.Add(New Object() {" ", "Nessuno"})
            dttKit.Rows.Add(New Object() {"A", "Analitico"}) 'kit normale analizzato
            dttKit.Rows.Add(New Object() {"S", "Sintetico"}) 'kit normale non analizzato
            dttKit.Rows.Add(New Object() {"B", "Comp. analitica"}) 'kit composto analizzato
            dttKit.Rows.Add(New Object() {"T", "Comp. sintetica"}) 'kit composto  non analizzato
            dttKit.AcceptChanges()

            ''link tipo ordine fornitore
            dttTipoOrdAp.Columns.Add("cod", GetType(String))
            dttTipoOrdAp.Columns.Add("val", GetType(String))
            ' The four codes, including "$", are the values a row's linked-order type can hold,
            ' each paired with its text.
            dttTipoOrdAp.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dttTipoOrdAp.Rows.Add(New Object() {"R", "Impegno cliente"})
            dttTipoOrdAp.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            dttTipoOrdAp.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})
            ' Marks the linked-order type rows as Unchanged before binding.
            dttTipoOrdAp.AcceptChanges()
            'link saldato piano di produzione
            dttStatOrd.Columns.Add("cod", GetType(String))
            ' Status codes shown by the task status combo.
            dttStatOrd.Columns.Add("val", GetType(String))
            dttStatOrd.Rows.Add(New Object() {"S", "Saldato"})
            dttStatOrd.Rows.Add(New Object() {"C", "Aperto"})
            dttStatOrd.Rows.Add(New Object() {"Q", "Q"})
            dttStatOrd.Rows.Add(New Object() {"V", "B"})
            ' Marks the task status rows as Unchanged before binding.
            dttStatOrd.AcceptChanges()


            'link unita' di misura
            dttUm = Me.oCleGsor.CaricaUnMis()
            ' Marks the loaded unit rows as Unchanged before binding.
            dttUm.AcceptChanges()

            'Zoom
            Me.grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129048474485557147, "Griglia righe ordine"))

            'cabiato nella 2.9.2
            Me.xx_sel.NTSSetParamCHK(Me.oMenu, oApp.Tr(Me, 129248603853818813, "Sel."), "S", "N")

            ' From here the row grid columns are configured with typed variants: NUM, STR, CHK,
            ' CMB and DATA, plus their Tabe forms for lookups.
            Me.ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474518995503, "Riga"), "0", 9, 0, 999999999)


            ' The barcode column accepts up to 255 characters.
            Me.ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474544621159, "Barcode"), 255, False)
            ' Set after NTSSetParamSTRTabe, so the 255-character limit replaces the length that
            ' call applied to the article code column.
            Me.ec_codart.NTSSetParamSTRTabe(Me.oMenu, oApp.Tr(Me, 129048474573059387, "Cod. Art."), 1, False)
            Me.ec_codart.nMaxLen = 255

            Me.ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474606341489, "Descrizione"), 40, True)
            Me.ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474633998447, "Descr.interna"), 40, True)


            ' For units, tb_codumis is passed for both column names, so the combo shows the same
            ' code it stores.
            Me.ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048474657592801, "U.M."), dttUm, "tb_codumis", "tb_codumis")

            ' Package quantities (ordered, reserved, shipped) use the application's quantity
            ' format with length 13.
            Me.ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474681343409, "QTA UM"), oApp.FormatQta, 13)
            Me.ec_colpre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474706969065, "Colli pren."), oApp.FormatQta, 13)
            Me.ec_coleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474733688499, "Colli evasi"), oApp.FormatQta, 13)
            Me.ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048474762595489, "UMP"), 3, False)

            ' ChrW(160) is a non-breaking space, so "Q.tà" and the following word stay together in
            ' the column header. The same applies to the other quantity captions.
            Me.ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474798221401, "Q.tà" & ChrW(160) & " ordin."), oApp.FormatQta, 13)
            Me.xxo_qtadaass.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474827753407, "Q.tà" & ChrW(160) & " da assegnare"), oApp.FormatQta, 13)
            ' The "to assign" completion flag stores "S" or "C".
            Me.xxo_flevasass.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474857441667, "Ass. totale"), "S", "C")

            Me.ec_quapre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474905567899, "Q.tà" & ChrW(160) & " pren."), oApp.FormatQta, 13)
            Me.ec_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474926193427, "Q.tà" & ChrW(160) & " evasa"), oApp.FormatQta, 13)
            ' The reserved and shipped completion flags also store "S" or "C", unlike the "S"/"N"
            ' confirmed and released flags.
            Me.ec_flevapre.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474942912605, "Pr. totale"), "S", "C")

            Me.ec_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048474966194451, "Evas. totale"), "S", "C")

            ' The three price columns (VAT-inclusive, currency, base) each use their own price
            ' format. Later they share one zoom.
            Me.ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048474996038965, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)
            Me.ec_prezvalc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475017758271, "Prezzo valuta"), oApp.FormatPrzUnVal, 13)
            Me.ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475038383799, "Prezzo"), oApp.FormatPrzUn, 13)
            ' The six row discounts accept -100 to 100 like the header discounts.
            Me.ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475065571995, "Sconto 1"), oApp.FormatSconti, 6, -100, 100)
            Me.ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475116354545, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            Me.ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475147449091, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)
            Me.ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475169637159, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)
            Me.ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475196356593, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)
            Me.ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475222294757, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)

            ' A numeric lookup column. The xxo_magaz column next to it holds the warehouse
            ' description, and this pairing repeats for contra account, VAT code, family, job and
            ' centre.
            Me.ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048475741058037, "Magazzino"), 200)
            Me.xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048475766683693, "Descr. magazzino"), 0, True)

            ' Date column for the row delivery date.
            Me.ec_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129048475795278175, "Data cons."), False)

            ' Confirmed, released, open and commission flags store "S" or "N".
            Me.ec_confermato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475836841739, "Confermato"), "S", "N")
            Me.ec_rilasciato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475869811333, "Rilasciato"), "S", "N")
            Me.ec_aperto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475904655975, "Aperto"), "S", "N")
            Me.ec_ricimp.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048475924500233, "Provv. a val."), "S", "N")

            ' Commission percentages use the discount format and have no range limit, unlike the
            ' discount columns.
            Me.ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475949032111, "Provv. 1"), oApp.FormatSconti, 6)
            Me.ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475972626465, "Importo provv. 1"), oApp.FormatImporti, 13)

            Me.ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475995595803, "Provv. 2"), oApp.FormatSconti, 6)
            Me.ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048476022002729, "Importo provv. 2"), oApp.FormatImporti, 13)

            ' Numeric lookup for the row contra account, with its description column next to it.
            Me.ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476067160135, "Controp."), 127)
            Me.xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476112473795, "Descr. controp."), 0, True)

            ' Numeric lookup for the row VAT code, with its description column next to it.
            Me.ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476141693293, "Cod. IVA"), 110)
            Me.xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476271227859, "Descr. IVA"), 0, True)

            ' The print-mode column is bound to dttEcXL, so it can only hold one of that table's
            ' eight codes.
            Me.ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048476327166791, "Stampa riga"), dttEcXL, "val", "cod")

            ' Text lookup for the line/family code, with its description column next to it.
            Me.ec_codcfam.NTSSetParamSTRTabe(Me.oMenu, oApp.Tr(Me, 129048476362167687, "Linea/Fam."), 99, True)
            Me.xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476385449533, "Descr. linea/fam"), 0, True)

            ' Numeric lookup for the cost-accounting job, with its description column next to it.
            Me.ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476411543951, "Comm. C.A."), 10)
            Me.xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476443263513, "Descr. commessa"), 0, True)

            ' Text lookup for the sub-job code.
            Me.ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129048476471701741, "Sub C."), 11, True)

            ' The lot column length depends on oCleGsor.bLottoNew: 9 characters when it is False,
            ' 50 when it is True.
            If oCleGsor.bLottoNew = False Then
                Me.xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385091325766703, "Lotto"), 9, True)
            Else
                Me.xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385093466079203, "Lotto"), 50, True)
            End If

            ' Numeric lookup for the cost-accounting centre, with its description column next to
            ' it.
            Me.ec_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476536547151, "Centro C.A."), 97)
            Me.xxo_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476565766649, "Descr. centro"), 0, True)

            ' Row notes pass 0 as their length, like the description columns.
            Me.ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476613736627, "Note"), 0, True)

            ' Second warehouse lookup, with its description column next to it.
            Me.ec_magaz2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476638581013, "Magaz 2"), 200)
            Me.xxo_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476660612827, "Descr. magaz. 2"), 0, True)

            ' Value still to be shipped, in the amounts format.
            Me.ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048476688113531, "Valore da evadere"), oApp.FormatImporti, 13)

            ' Numeric lookup for the contra account code, with its description column next to it.
            Me.ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048476711864139, "Conto controp."), 3)
            Me.xxo_contocon.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048476756084021, "Descr. conto controp."), 0, True)
            ' Date column for the original delivery date.
            Me.ec_datconsor.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129048476781709677, "Dt. consegna originaria"), False)

            ' Customer column as a numeric lookup with a description column next to it, the same
            ' pattern as the contra-account column above.
            Me.ec_codclie.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048482309194927, "Cod. cliente"), 3)
            Me.xxo_codclie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482360758747, "Descr. cliente"), 0, True)

            ' The three measures use the quantity format with length 13.
            Me.ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482393884595, "Misura 1"), oApp.FormatQta, 13)
            Me.ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482422947839, "Misura 2"), oApp.FormatQta, 13)
            Me.ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482445135907, "Misura 3"), oApp.FormatQta, 13)

            Me.xxo_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482476542961, "Cod.Art.cli/forn"), 0, True)
            ' Price per quantity and total row value use a fixed two-decimal format rather than
            ' the application's format settings.
            Me.ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482506074967, "Prz/Qta"), "#,##0.00", 13)
            Me.ec_valoremm.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482525606717, "Valore riga totale"), "#,##0.00", 13)

            ' Kit type is limited to the five codes in dttKit.
            Me.ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048482547638531, "Tipo Kit"), dttKit, "val", "cod")
            ' Kit row reference and the linked-order year, number and row are plain integer
            ' columns. The year allows 0 to 9999; the number and row allow up to 999999999.
            Me.ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482580295617, "Rif. riga kit"), "0", 9, 0, 999999999)
            Me.ec_oatipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129048482608733845, "Tipo ordine ap."), dttTipoOrdAp, "val", "cod")
            Me.ec_oaanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482637328327, "Anno ordine ap."), "0", 4, 0, 9999)
            Me.ec_oaserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482671547953, "Serie ordine ap."), CLN__STD.SerieMaxLen, True)
            Me.ec_oanum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482691860973, "Numero ordine ap."), "0", 9, 0, 999999999)
            Me.ec_oariga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482734830823, "Riga ordine ap."), "0", 9, 0, 999999999)

            ' Quantities and values released from the linked order use the quantity and amounts
            ' formats.
            Me.ec_oaqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482769362957, "Qta disimp. ord. ap."), oApp.FormatQta, 13)
            Me.ec_oacoldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482802801313, "Colli disimp. ord. ap."), oApp.FormatQta, 13)
            Me.ec_oavaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048482830302017, "Valore disimp. ord. ap."), oApp.FormatImporti, 13)

            ' The linked-order closing flag stores "S" or "C".
            Me.ec_oasalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129048482851708815, "Saldo ordine ap."), "S", "C")

            ' Price unit of measure, limited to 3 characters.
            Me.ec_umprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048482877021963, "Prezzi x u.d.m."), 3, False)
            Me.ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048482896866221, "Fase"), 2)
            ' Ties the phase lookup to the article column, just as the destination editors are
            ' tied to the account editor.
            Me.ec_fase.ArtiPerFase = Me.ec_codart

            ' Text column holding the phase description.
            Me.xxo_fase.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 129048477308441911, "Descr. fase"), 0, True)

            ' Numeric lookup for the processing code, with its description column next to it.
            Me.ec_codlavo.NTSSetParamNUMTabe(Me.oMenu, oApp.Tr(Me, 129048477364380843, "Codice lavoraz."), 190)
            Me.xxo_codlavo.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 129048477400788025, "Descr. lavoraz."), 0, True)


            ' The task id accepts up to nine digits. Its description and its residual, remaining
            ' and released amounts occupy the columns that follow.
            Me.ec_pmtaskid.NTSSetParamNUM(Me.oMenu, oApp.Tr(Me, 129048477430320031, "Id Task"), "0", 9, 0, 999999999)
            Me.xxo_pmtaskid.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 129048477459852037, "Descr. Task"), 0, True)
            Me.xxo_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477480790073, "Qta res.Task"), oApp.FormatQta, 13)
            Me.xxo_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477509228301, "Qta riman. Task"), oApp.FormatQta, 13)
            Me.xxo_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477538604053, "Val. res. Task"), oApp.FormatImporti, 13)
            Me.xxo_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477600793145, "Val. rim. Task"), oApp.FormatImporti, 13)
            ' Task status is limited to the four codes in dttStatOrd.
            Me.ec_pmsalcon.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 129048477649075631, "Sal. Task"), dttStatOrd, "val", "cod")
            Me.xxo_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477673451255, "Qta dis. Task"), oApp.FormatQta, 13)
            Me.xxo_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048477697983133, "Val. dis. Task"), oApp.FormatImporti, 13)
            ' Debit/credit indicator, one character.
            Me.xxo_darave.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 129048477728921425, "Dare-Avere"), 1, True)
            'ubicazione dei prodotti (drst_ec_ubicaz)
            Me.ec_ubicaz.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 129048477763609813, "Ubicazione"), 18, False)
            ' Integer column limited to 0 to 9999, captioned ".".
            Me.xxo_codtagl.NTSSetParamNUM(Me.oMenu, oApp.Tr(Me, 129048477788297945, "."), "0", 4, 0, 9999)

            '20/07/2007 Possibilit? di avere articoli nell'ordine con differenti listini praticati
            Me.ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128776134198790000, "Prezzo netto"), "S", "N")
            Me.ec_oqtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134212674000, "Tipo offerta"), 1, True)
            ' The offer year has no range limit, unlike the linked-order year, which accepts 0 to
            ' 9999.
            Me.ec_oqanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134225934000, "Anno offerta"), "0", 4)
            Me.ec_oqserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134238570000, "Serie offerta"), CLN__STD.SerieMaxLen, True)
            Me.ec_oqnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134251986000, "Num. offerta"), "0", 9, 0, 999999999)
            Me.ec_oqvers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134263998000, "Vers. offerta"), "0", 9, 0, 999999999)
            Me.ec_oqriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128776134270550000, "Riga offerta"), "0", 9, 0, 999999999)
            ' The offer-row completion flag stores "S" or "C".
            Me.ec_oqsalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128776134279442000, "Riga off. evasa"), "S", "C")
            ' Numeric lookup for the promotion code, with its description column next to it.
            Me.ec_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128776134287242000, "Cod. promoz."), 288)
            Me.xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128776134295354000, "Descr. promoz."), 0, True)
            ' Start and end dates of the economic accrual period.
            Me.ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128776134303622000, "Dt iniz. comp. econ."), False)
            Me.ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128776134313606000, "Dt fin. comp. econ."), False)
            ' Numeric lookup for the cost-accounting division, with its description column next to
            ' it.
            Me.ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130385094818110453, "Divisione CA"), 335)
            Me.xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130385096439516703, "Descr. Divisione CA"), 0, True)

            ' Read-only text column for the alternative article code.
            Me.xxo_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130002093223803441, "Cod. Art. alternativo"), 0, True)

            ' One "S"/"N" flag per price, discount and commission field, marking whether that
            ' value was changed.
            Me.ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
            Me.ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
            Me.ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
            Me.ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
            Me.ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
            Me.ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
            Me.ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
            Me.ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
            Me.ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")

            ' The VAT-inclusive row value allows length 15, wider than the 13 used by the other
            ' amount columns.
            Me.xxo_valoreiva.NTSSetParamNUM(Me.oMenu, oApp.Tr(Me, 130795171558587211, "Valore ivato"), oApp.FormatImporti, 15)

            'SMAU-135
            Me.xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804053979149389, "% Ricarico"), oApp.FormatSconti, 6)
            Me.xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804053998517197, "% Margine"), oApp.FormatSconti, 6)
            Me.xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804054021028369, "Margine valore"), oApp.FormatImporti, 13)


            'Imposta la nuova SP, come SP predefinita per lo zoom lotti
            Me.xxo_lottox.NTSSetParamZoom("ZOOMANALOTTI")


            'Imposta la nuova SP, come SP predefinita per lo zoom prezzi
            Me.ec_prezzo.NTSSetParamZoom("ZOOMPREZZO")
            ' All three price columns open the same "ZOOMPREZZO" zoom, so the price lookup is the
            ' same whichever price the user edits.
            Me.ec_prezvalc.NTSSetParamZoom("ZOOMPREZZO")
            Me.ec_preziva.NTSSetParamZoom("ZOOMPREZZO")

            'Imposta la SP ZOOMPMTASK, come SP predefinita per lo zoom task
            Me.ec_pmtaskid.NTSSetParamZoom("ZOOMPMTASK")

            'ubicazione dei prodotti SMAU-175
            Me.ec_ubicaz.NTSSetParamZoom("ZOOMUBICAZ")


            'NON deve fare zoom su zero
            Me.edNumDoc.NTSForzaVisZoom = True


            ' The three price columns that share the price zoom get the same NTSForzaVisZoom
            ' setting as edNumDoc.
            Me.ec_preziva.NTSForzaVisZoom = True
            Me.ec_prezvalc.NTSForzaVisZoom = True
            Me.ec_prezzo.NTSForzaVisZoom = True


            ' These grid columns, and the warehouse column just after, are marked as required.
            Me.ec_codart.NTSSetRichiesto()
            Me.ec_quant.NTSSetRichiesto()
            Me.ec_prezzo.NTSSetRichiesto()
            Me.ec_codiva.NTSSetRichiesto()
            Me.ec_controp.NTSSetRichiesto()

            'Per errore su analisi IVA 
            Me.ec_magaz.NTSSetRichiesto()

            ' Backcolor delle celle di "tabella - griglia" di tipo  readonly
            ' E' possible leggere la proprieta' BackColor dalla colonna e assegnare il valore alla cella
            ' Deve essere definita una espressione, in cui sia specificato il nome "csValoreHtml: es '#ff0000' 
            ' "csValoreHtml" segnala al framework che su quella cella si applicano un HtmlBackColor
            ' e la prima parte dell'espressione "#ff0000" verra' utilizzata come RGB html

            'ATTENZIONE il colore della cella e' valido solo se la cella non contiene il valore tot ie riporta il  backcolor della griglia        
            Me.grvRighe.AddColumnBackColor("backcolor_row")
            ' Each registered column name is "backcolor_" plus the grid column it colours, for
            ' example "backcolor_ec_prezzo" for ec_prezzo. "backcolor_row" is registered first and
            ' applies to the whole row.
            Me.grvRighe.AddColumnBackColor("backcolor_ec_prezzo")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_preziva")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_prezvalc")

            ' One colour column is registered for each discount and each commission field.
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont1")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont2")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont3")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont4")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont5")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_scont6")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_provv")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_vprovv")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_provv2")
            Me.grvRighe.AddColumnBackColor("backcolor_ec_vprovv2")

            ' The script hook runs after all the built-in settings, so anything it changes takes
            ' precedence over the values set above.
            Me.NTSScriptExec("InitControls", Me, Nothing)

            ' Reached only when every step succeeded; the Catch path resets the cursor on its own.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Resets the cursor before reporting, so the message is not shown under a wait cursor.
            Me.Cursor = Cursors.Default
            ' The error is handed to CLN__STD.GestError together with the application's error
            ' settings and log file, and execution continues to the closing bracket call.
            sErrore = CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

        ' Closes the begin/end-init bracket opened at the start, on both the success and the
        ' failure paths.
        InitControlsBeginEndInit(Me, True)

    End Sub
#End Region

End Class
