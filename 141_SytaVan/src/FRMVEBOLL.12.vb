' Prepares the FRMVEBOLL document-line grid grvRighe and the size grid grvTco before they are
' used. InitControls_Corpo first builds small lookup DataTables in local variables and binds them
' to combo columns. It then gives each column editor its caption translated through oApp.Tr, its
' display format, its length and, for many numeric columns, a value range. The unit-of-measure
' list comes from oCleBoll.CaricaUnMis and is kept in the dttUm field, which other members of the
' partial class can reach. Two settings depend on run-time state: oCleBoll.bLottoNew sets the lot
' column length, and one bit of oMenu.ModuliSupDittaDitt for DittaCorrente picks the
' counter-account lookup table. The method then adds zoom names, required columns,
' background-colour columns and the multiselection column, and any exception goes to GestErr with
' the remaining steps left undone.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overridable, so a derived form can replace the whole setup. An override that never calls
    ''' MyBase.InitControls_Corpo must configure every column below itself, or those editors keep
    ''' their defaults. The lookup tables are local variables, so after this method returns they can
    ''' be reached only through whatever the combo columns keep of them.
    ''' </summary>
    Public Overridable Sub InitControls_Corpo()
        ' Each lookup table below gets the same two string columns: cod for the code and val for
        ' the caption text. Every combo bound later passes the names "val" and "cod" as its column
        ' pair, so renaming a column in one table breaks the combo that uses it.
        Dim dttStasino As New DataTable
        Dim dttKit As New DataTable
        Dim dttOrtipo As New DataTable
        Dim dttStatusArt As New DataTable
        Dim dttTipord As New DataTable
        Dim dttTiporiga As New DataTable
        Dim dttTipoDoc As New DataTable
        Dim dttStatusMF As New DataTable     'IN 14/10/2022

        Try
            ' The row context menu is attached before any column setup. If a later step throws and
            ' the Catch skips the rest, the menu is still in place.
            grvRighe.NTSMenuContext = tlbMnuRecord

            'Configuro i contenuti delle colonne da avere come combo:

            'SCONTO MERCE:
            dttStasino.Columns.Add("cod", GetType(String))
            ' Print-mode choices for the ec_stasino combo: eight single-letter codes, each
            ' distinct. For example, a line whose stored code is B appears as "Solo in bolla", and
            ' one with P appears as "Omaggi (imp. + IVA)". A duplicate code would map one stored
            ' value to two captions.
            dttStasino.Columns.Add("val", GetType(String))
            dttStasino.Rows.Add(New Object() {"S", "Si"})                    'IN 21/11/2023
            dttStasino.Rows.Add(New Object() {"N", "No"})                    'IN 21/11/2023
            dttStasino.Rows.Add(New Object() {"B", "Solo in bolla"})         'IN 21/11/2023
            dttStasino.Rows.Add(New Object() {"D", "Solo in fattura"})       'IN 21/11/2023
            dttStasino.Rows.Add(New Object() {"O", "Omaggi (imponibile)"})   'IN 29/05/2018
            dttStasino.Rows.Add(New Object() {"M", "Sconto merce"})          'IN 12/04/2018
            dttStasino.Rows.Add(New Object() {"X", "Sconto merce NC"})       'IN 12/04/2018
            dttStasino.Rows.Add(New Object() {"P", "Omaggi (imp. + IVA)"})   'IN 31/01/2018
            ' AcceptChanges marks every added row as Unchanged, so the table reaches the combo
            ' with no pending Added rows. The kit, status, order-type, line-type, document-type
            ' and MF-status tables are committed the same way.
            dttStasino.AcceptChanges()

            'TIPO KIT
            dttKit.Columns.Add("cod", GetType(String))
            ' Kit-type choices for ec_flkit. The "Nessuno" entry uses a single space as its code,
            ' not an empty string, so a line whose kit code is one blank matches that entry. The
            ' other four codes are single letters.
            dttKit.Columns.Add("val", GetType(String))
            dttKit.Rows.Add(New Object() {" ", "Nessuno"})
            dttKit.Rows.Add(New Object() {"A", "Analitico"})
            dttKit.Rows.Add(New Object() {"S", "Sintetico"})
            dttKit.Rows.Add(New Object() {"B", "Comp. analitica"})           'IN 03/02/2023
            dttKit.Rows.Add(New Object() {"T", "Comp. sintetica"})           'IN 03/02/2023
            dttKit.AcceptChanges()

            'RIFERIMENTO ORDINE
            dttOrtipo.Columns.Add("cod", GetType(String))
            ' Order-reference types. This one table backs two combos, ec_ortipo and ec_ipcltipo
            ' further down, so an entry added here appears in both lists.
            dttOrtipo.Columns.Add("val", GetType(String))
            ' The nine codes are single characters, two of them symbols (# and $) rather than
            ' letters, and none repeats.
            dttOrtipo.Rows.Add(New Object() {"R", "Impegno cliente"})
            dttOrtipo.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dttOrtipo.Rows.Add(New Object() {"H", "Ordine di produzione"})           'IN 03/02/2023
            dttOrtipo.Rows.Add(New Object() {"X", "Impegno Trasferimento"})          'IN 21/01/2024
            dttOrtipo.Rows.Add(New Object() {"Q", "Preventivo"})                     'IN 21/01/2024
            dttOrtipo.Rows.Add(New Object() {"#", "Impegno di commessa"})            'IN 06/06/2024
            dttOrtipo.Rows.Add(New Object() {"V", "Impegno cliente aperto"})         'IN 17/05/2024
            dttOrtipo.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})        'IN 17/05/2024
            dttOrtipo.Rows.Add(New Object() {"Y", "Impegno di produzione"})          'IN 17/05/2024

            'STATUS ART.
            dttStatusArt.Columns.Add("cod", GetType(String))
            ' Status choices for the task combo ec_pmsalcon. The caption is not always the code: a
            ' stored V is shown as "B", while Q is shown as "Q".
            dttStatusArt.Columns.Add("val", GetType(String))
            dttStatusArt.Rows.Add(New Object() {"S", "Saldato"})
            dttStatusArt.Rows.Add(New Object() {"C", "Aperto"})
            dttStatusArt.Rows.Add(New Object() {"Q", "Q"})                   'IN 25/02/2022
            dttStatusArt.Rows.Add(New Object() {"V", "B"})                   'IN 25/02/2022
            dttStatusArt.AcceptChanges()

            'TIPO ORD.:
            dttTipord.Columns.Add("cod", GetType(String))
            ' Note-type choices for ec_nptipo. The first entry has neither code nor text, which
            ' gives the combo a blank choice besides W and ")". These same two codes also appear
            ' in dttTipoDoc below.
            dttTipord.Columns.Add("val", GetType(String))
            dttTipord.Rows.Add(New Object() {"", ""})
            dttTipord.Rows.Add(New Object() {"W", "Nota di Prelievo"})
            dttTipord.Rows.Add(New Object() {")", "Nota di Arrivo"})
            dttTipord.AcceptChanges()

            'TIPO RIGA
            dttTiporiga.Columns.Add("cod", GetType(String))
            ' Line-type choices for ec_tiporiga: N for an ordinary line and three codes for lines
            ' generated by promotions (discount, gift, and MxN gift).
            dttTiporiga.Columns.Add("val", GetType(String))
            dttTiporiga.Rows.Add(New Object() {"N", "Normale"})
            dttTiporiga.Rows.Add(New Object() {"S", "Sconto da Promozione"})
            dttTiporiga.Rows.Add(New Object() {"O", "Omaggio da Promozione"})
            dttTiporiga.Rows.Add(New Object() {"M", "Omaggio da MxN"})
            dttTiporiga.AcceptChanges()

            'TIPO DOCUMENTO C/LAV.:
            dttTipoDoc.Columns.Add("cod", GetType(String))
            ' Document types for the c/lav reference combo ec_cltipo: fifteen single-character
            ' codes, each distinct, including ")" next to the letters.
            dttTipoDoc.Columns.Add("val", GetType(String))
            dttTipoDoc.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
            dttTipoDoc.Rows.Add(New Object() {"B", "DDT emesso"})
            dttTipoDoc.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
            dttTipoDoc.Rows.Add(New Object() {"E", "Nota di Addeb. emessa"})
            dttTipoDoc.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
            dttTipoDoc.Rows.Add(New Object() {"I", "Riemissione Ric.Fiscali"})
            dttTipoDoc.Rows.Add(New Object() {"J", "Nota Accr. ricevuta"})
            dttTipoDoc.Rows.Add(New Object() {"L", "Fattura Imm. ricevuta"})
            dttTipoDoc.Rows.Add(New Object() {"M", "DDT ricevuto"})
            dttTipoDoc.Rows.Add(New Object() {"N", "Nota Accr. emessa"})
            dttTipoDoc.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})
            dttTipoDoc.Rows.Add(New Object() {"T", "Carico da produzione"})
            dttTipoDoc.Rows.Add(New Object() {"W", "Nota di prelievo"})
            dttTipoDoc.Rows.Add(New Object() {")", "Nota di Arrivo"})
            dttTipoDoc.Rows.Add(New Object() {"Z", "Bolla di mov. interna"})
            dttTipoDoc.AcceptChanges()

            'STATUS MF:
            dttStatusMF.Columns.Add("cod", GetType(String))
            ' Status values for ec_statusmes. The first code is a single space ("Non inviato"),
            ' and the other four are two-letter codes.
            dttStatusMF.Columns.Add("val", GetType(String))
            dttStatusMF.Rows.Add(New Object() {" ", "Non inviato"})
            dttStatusMF.Rows.Add(New Object() {"SC", "Scheduled"})
            dttStatusMF.Rows.Add(New Object() {"WI", "In process"})
            dttStatusMF.Rows.Add(New Object() {"CO", "Completed"})
            dttStatusMF.Rows.Add(New Object() {"IM", "Imported"})
            dttStatusMF.AcceptChanges()

            ' dttUm is a class field rather than a local variable, so the unit list that
            ' oCleBoll.CaricaUnMis loads stays available to the rest of the form. It must be
            ' filled before ec_unmis is bound to it a few lines below.
            dttUm = oCleBoll.CaricaUnMis()
            dttUm.AcceptChanges()

            ' Numeric columns take a format, a length and, where given, a minimum and a maximum.
            ' Here the length is 9 and the range is 0 to 999999999, the largest nine-digit value.
            ' The same pattern recurs below for every number and row field of the reference
            ' groups.
            ec_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178806442821, "Riga"), "0", 9, 0, 999999999)
            ' Barcode column as free text of up to 255 characters, the same limit set on the
            ' article code below.
            ec_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178842251322, "Barcode"), 255, False)

            ' The article code is bound to lookup table 1, and its maximum length is then set
            ' directly to 255 through nMaxLen, after the setup call.
            ec_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055178873994229, "Cod. Art."), 1, False)
            ec_codart.nMaxLen = 255

            ' NTSSmartArt is switched off only for the customer/supplier article column. The setup
            ' of ec_codart above does not touch that property.
            ec_codarfo.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132272731191341529, "Articolo cli./forn."), 391, True)
            ec_codarfo.NTSSmartArt = False                                       'IN 27/04/2024

            xxo_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130002093223803441, "Cod. Art. alternativo"), 0, True)

            ' The description length comes from DesartMaxLen rather than a literal, so it changes
            ' with that member. The internal description next to it is fixed at 40 characters.
            ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178895416782, "Descrizione"), DesartMaxLen, True)
            ec_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178918715763, "Descr.interna"), 40, True)

            ' Both column arguments name tb_codumis, so the unit combo takes the value it stores
            ' and the text it shows from the same column of dttUm.
            ec_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055178939669209, "U.M."), dttUm, "tb_codumis", "tb_codumis")
            ' Quantity-like columns share oApp.FormatQta, prices share FormatPrzUn, and amounts
            ' share FormatImporti. Their decimal places therefore come from application settings,
            ' not from this method.
            ec_colli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055178960309917, "Colli"), oApp.FormatQta, 13)

            ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055178980950625, "UMP"), 3, False)

            ' ChrW(160) is a non-breaking space, so "Q.tà" and "ordin." stay together when the
            ' caption wraps. ec_qtaorig further down joins its caption the same way.
            ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529547, "Q.tà" & ChrW(160) & " ordin."), oApp.FormatQta, 13)
            ec_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179024108469, "Prezzo IVA inc."), oApp.FormatPrzUn, 13)

            ' Only the foreign-currency price uses FormatPrzUnVal. The plain price and the
            ' VAT-inclusive price both use FormatPrzUn, and all three later share the ZOOMPREZZO
            ' zoom and a forced zoom button.
            ec_prezvalc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179045061915, "Prezzo valuta"), oApp.FormatPrzUnVal, 13)
            ec_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179066484468, "Prezzo"), oApp.FormatPrzUn, 13)
            ' The six discount columns share a format, a length of 6 and a symmetric range of -100
            ' to 100. A value of -5 passes just as 5 does, while 120 or -120 falls outside.
            ' ec_scontp further down uses the same bounds.
            ec_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179088376128, "Sconto 1"), oApp.FormatSconti, 6, -100, 100) 'IN 06/03/2025: sconti negativi
            ec_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179124340998, "Sconto 2"), oApp.FormatSconti, 6, -100, 100)
            ec_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179162025927, "Sconto 3"), oApp.FormatSconti, 6, -100, 100)
            ec_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179183135742, "Sconto 4"), oApp.FormatSconti, 6, -100, 100)
            ec_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179222697099, "Sconto 5"), oApp.FormatSconti, 6, -100, 100)
            ec_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179244119652, "Sconto 6"), oApp.FormatSconti, 6, -100, 100)

            ' Warehouse code on lookup table 200. ec_magaz2 uses the same table, and each code
            ' column has an xxo_ companion column for its description.
            ec_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179263040301, "Magazzino"), 200)

            xxo_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179284150116, "Descr. magazzino"), 0, True)

            ' Five agent-code columns share lookup table 69. Each is followed by a description
            ' column xxo_desagen..xxo_desagen5.
            ec_codagen.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130995032399719844, "Cod. Agente 1"), 69)
            ec_codagen2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130995032399749871, "Cod. Agente 2"), 69)
            ec_codagen3.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130995032401482121, "Cod. Agente 3"), 69)
            ec_codagen4.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130995032401502135, "Cod. Agente 4"), 69)
            ec_codagen5.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130995032401522149, "Cod. Agente 5"), 69)
            xxo_desagen.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130995032401462107, "Des. Agente 1"), 0, True)
            xxo_desagen2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130995032401472116, "Des. Agente 2"), 0, True)
            xxo_desagen3.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130995032401492130, "Des. Agente 3"), 0, True)
            xxo_desagen4.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130995032401512140, "Des. Agente 4"), 0, True)
            xxo_desagen5.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130995032401532154, "Des. Agente 5"), 0, True)

            ' Per-agent flags that store S or N. They sit with the percentage columns
            ' ec_provv..ec_provv5 and the amount columns ec_vprovv..ec_vprovv5 set up next, which
            ' also get paired background colours at the end of the method.
            ec_flprov1val.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131050166330751990, "Provv. 1 Valore/Perc."), "S", "N")
            ec_flprov2val.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131050166330761994, "Provv. 2 Valore/Perc."), "S", "N")
            ec_flprov3val.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131050166330772002, "Provv. 3 Valore/Perc."), "S", "N")
            ec_flprov4val.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131050166330782007, "Provv. 4 Valore/Perc."), "S", "N")
            ec_flprov5val.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131050166330792015, "Provv. 5 Valore/Perc."), "S", "N")

            ' Commission percentages reuse the discount format and length 6 but pass no range
            ' bounds, unlike the discount columns above.
            ec_provv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475949032111, "Provv. 1"), oApp.FormatSconti, 6)
            ec_provv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475995595803, "Provv. 2"), oApp.FormatSconti, 6)
            ec_provv3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937199456865, "Provv. 3"), oApp.FormatSconti, 6)
            ec_provv4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937853057415, "Provv. 4"), oApp.FormatSconti, 6)
            ec_provv5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937931686035, "Provv. 5"), oApp.FormatSconti, 6)

            ' Commission amounts use the amount format with length 13, the same as the row value
            ' ec_valore.
            ec_vprovv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048475972626465, "Importo provv. 1"), oApp.FormatImporti, 13)
            ec_vprovv2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048476022002729, "Importo provv. 2"), oApp.FormatImporti, 13)
            ec_vprovv3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937258161212, "Importo provv. 3"), oApp.FormatImporti, 13)
            ec_vprovv4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937889921747, "Importo provv. 4"), oApp.FormatImporti, 13)
            ec_vprovv5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937971211505, "Importo provv. 5"), oApp.FormatImporti, 13)

            ' Cost-calculation date followed by the computed cost, which is formatted as a unit
            ' price.
            ec_costoreldt.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132152548434727242, "Data calcolo costo"), False)
            ec_costorel.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132152548462643251, "Costo calcolato"), oApp.FormatPrzUn, 13)

            ' Counter-entry code on table 127 and, just below, VAT code on table 110. Both are
            ' marked required near the end of the method.
            ec_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179418158349, "Controp."), 127)
            xxo_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179438642688, "Descr. controp."), 0, True)

            ec_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179460065241, "Cod. IVA"), 110)
            xxo_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179479924104, "Descr. IVA"), 0, True)

            ' The print-mode combo is bound to dttStasino built at the top. A stored code such as
            ' D is shown as "Solo in fattura".
            ec_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055179500095705, "Stampa riga"), dttStasino, "val", "cod")

            ' Line/family code is a text column on lookup table 99, with its description beside
            ' it.
            ec_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179518703616, "Linea/Fam."), 99, False)
            xxo_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179540908014, "Descr. linea/fam"), 0, True)

            ' Commessa code is numeric on table 10, while the sub-commessa below is text on table
            ' 11.
            ec_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179565301578, "Comm. C.A."), 10)
            xxo_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179594386212, "Descr. commessa"), 0, True)

            ec_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055179611899540, "Sub C."), 11, True)
            ' CommPerSotc links each sub-commessa column to its own commessa column.
            ' ec_subcommeca2 is linked to ec_commeca2 the same way, so the pairs must stay
            ' matched.
            ec_subcommeca.CommPerSotc = ec_commeca
            xxo_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133918544726123075, "Descr. Sub C."), 0, True)

            ec_commeca2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130862840001944912, "Comm. C.A. 2"), 10)                  'IN 07/08/2024
            xxo_commeca2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130862840025784406, "Descr. commessa 2"), 0, True)

            ' Progressive-row reference with length 13 and no range bounds. NTSForzaVisZoom forces
            ' its lookup button to show.
            ec_ivmid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130879937971212100, "Rif. riga prog."), "0", 13)              'IN 21/11/2024
            ec_ivmid.NTSForzaVisZoom = True                                                                      'IN 17/03/2025

            ec_subcommeca2.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130862840047065562, "Sub C. 2"), 11, True)            'IN 07/08/2024
            ec_subcommeca2.CommPerSotc = ec_commeca2
            xxo_subcommeca2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133918544808332051, "Descr. Sub C. 2"), 0, True)

            ' Second location, 18 characters like ec_ubicaz. Both later get the ZOOMUBICAZ zoom.
            ec_ubicaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130863627630419891, "Ubicazione 2"), 18, False)

            ' The lot column length depends on oCleBoll.bLottoNew: 9 characters when it is False
            ' and 50 otherwise. Each branch passes its own translation id for the same "Lotto"
            ' caption.
            If oCleBoll.bLottoNew = False Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303562700771, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420303853483882, "Lotto"), 50, True)
            End If

            ' Cost-centre code on table 97, followed by its description.
            ec_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179653493694, "Centro C.A."), 97)
            xxo_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179691960468, "Descr. centro"), 0, True)

            ec_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179715728556, "Note"), 0, True)

            ' Second warehouse uses the same table 200 as ec_magaz but, unlike it, is not marked
            ' required later.
            ec_magaz2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179736525633, "Magaz 2"), 200)
            xxo_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179760293721, "Descr. magaz. 2"), 0, True)

            ' Row value uses the amount format with length 13.
            ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179783279964, "Valore riga"), oApp.FormatImporti, 13)

            ' The counter-account lookup table depends on one bit: if the value that
            ' oMenu.ModuliSupDittaDitt returns for DittaCorrente, And 128, is non-zero, table 327
            ' is used, otherwise table 12. For example, 130 (128 + 2) keeps the bit and selects
            ' 327, while 127 clears it and selects 12.
            If oMenu.ModuliSupDittaDitt(DittaCorrente) And 128 Then
                ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179804546142, "Conto controp."), 327)
            Else
                ec_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055179804546148, "Conto controp."), 12)
            End If

            xxo_contocon.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179825812332, "Descr. conto controp."), 0, True)

            ' Customer code on table 3, with its description.
            ec_codclie.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055182579393270, "Cod. cliente"), 3)
            xxo_codclie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179847703992, "Descr. cliente"), 0, True)

            ' Three measure columns, all in quantity format with length 13.
            ec_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179893207371, "Misura 1"), oApp.FormatQta, 13)
            ec_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179925263016, "Misura 2"), oApp.FormatQta, 13)
            ec_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179950594794, "Misura 3"), oApp.FormatQta, 13)

            ' Text column of up to 50 characters for the customer/supplier article, kept
            ' separately from the table-bound ec_codarfo above.
            xxo_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055182749912206, "Cod.Art.cli/forn (OLD)"), 50, True)

            ' Price per quantity uses a literal two-decimal pattern instead of an oApp format, so
            ' it ignores the application's price settings.
            ec_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179980930380, "Prz/Qta"), "#,##0.00", 13)

            ec_flkit.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180021273582, "Tipo Kit"), dttKit, "val", "cod")
            ' Kit-row reference, 9 digits from 0 to 999999999, with the kit-type combo above bound
            ' to dttKit.
            ec_ktriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180066307854, "Rif. riga kit"), "0", 9, 0, 999999999)

            ec_umprz.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180096330702, "Prezzi x u.d.m."), "S", "N")

            ' Phase code on table 2. ArtiPerFase then links this column to ec_codart, which was
            ' configured earlier in the method.
            ec_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180119629683, "Fase"), 2)
            ec_fase.ArtiPerFase = ec_codart

            xxo_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180142146819, "Descr. fase"), 0, True)

            ' Task id, then its description and the remaining, residual and released quantity and
            ' value columns. Task balance status uses the dttStatusArt combo.
            ec_pmtaskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180173889726, "Id Task"), "0", 9, 0, 999999999)
            xxo_pmtaskid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180192966744, "Descr. Task"), 0, True)

            xxo_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180222207747, "Qta res.Task"), oApp.FormatQta, 13)
            xxo_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180245037621, "Qta riman. Task"), oApp.FormatQta, 13)
            xxo_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180264896484, "Val. res. Task"), oApp.FormatImporti, 13)
            xxo_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180285068085, "Val. rim. Task"), oApp.FormatImporti, 13)
            ec_pmsalcon.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180308367066, "Sal. Task"), dttStatusArt, "val", "cod")
            xxo_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180341360925, "Qta dis. Task"), oApp.FormatQta, 13)
            xxo_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180367474548, "Val. dis. Task"), oApp.FormatImporti, 13)
            ' Debit/credit marker, one character.
            xxo_darave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180394995492, "Dare-Avere"), 1, True)
            ec_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180416105307, "Ubicazione"), 18, False)
            ' Size code, 4 digits from 0 to 9999. Its caption text is a single dot.
            xxo_codtagl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180437058753, "."), "0", 4, 0, 9999)

            ec_flprznet.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180456917616, "Prezzo netto listino"), "S", "N")

            ' Promotion code on table 288, with its description.
            ec_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180527127297, "Cod. promoz."), 288)
            xxo_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180551520861, "Descr. promoz."), 0, True)

            ' Start and end dates of economic competence. Both pass False as the third argument.
            ec_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180571848831, "Dt iniz. comp. econ."), False)
            ec_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129055180591551325, "Dt fin. comp. econ."), False)

            ' Both reason columns use table 87, but only ec_causale is marked required later.
            ec_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180612192033, "Causale"), 87)
            xxo_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180643934940, "Descr. causale"), 0)
            ec_causale2.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129055180663793803, "Causale 2"), 87)                      'IN 24/10/2018
            xxo_causale2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180684747249, "Descr. causale 2"), 0)                   'IN 24/10/2018

            ' Order reference group: type from the dttOrtipo combo, year of 4 digits from 0 to
            ' 9999, series of length SerieMaxLen, and number and row of 9 digits. The impegno
            ' (pr), c/lav (cl), note (np), advance (ac), production load (cc) and c/vis (cv)
            ' groups below use the same limits.
            ec_ortipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055180706951647, "Ord. tipo"), dttOrtipo, "val", "cod")

            ec_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180728374200, "Ord. anno"), "0", 4, 0, 9999)
            ec_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180754487823, "Ord. serie"), SerieMaxLen, True)
            ec_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180779663232, "Ord. num"), "0", 9, 0, 999999999)
            ec_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180799052988, "Ord. riga"), "0", 9, 0, 999999999)

            ' The order-balance flag stores S or C rather than S or N. ec_npsalcon, ec_nprflevas
            ' and ec_inarflevas use the same S/C pair.
            ec_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055180832515954, "Saldo ordine"), "S", "C")

            ' Proforma order number, 9 digits from 0 to 999999999.
            ec_commen.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180850029282, "Num ordine (fat. proforma)"), "0", 9, 0, 999999999) 'IN 29/05/2018

            ' Combined nomenclature code, 10 characters. Its ZOOMTARIC zoom is attached near the
            ' end.
            ec_codnomc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180874891953, "Cod. nomenclatura comb."), 10)

            ' Mass columns have a width of 15, wider than the 13 used for ordinary quantities.
            ec_massakg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180893812602, "Massa Kg"), oApp.FormatQta, 15)
            ec_massaum2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180932279376, "Massa Um 2"), oApp.FormatQta, 15)

            ec_valstat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180953701929, "Valore statistico"), oApp.FormatImporti, 15)

            ' Origin province, two characters. Its zoom is set right here, while most other zooms
            ' are attached in a block near the end.
            ec_proorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180977313648, "Prov. orig./paese pagam."), 2, True)
            ec_proorig.NTSSetParamZoom("ZOOMTABPROV")

            ' The statistical-value percentage ranges from 0 to 1000. A value of 150 is therefore
            ' accepted, but -1 is not.
            ec_percvst.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055180996077928, "Perc. valore stat."), oApp.FormatSconti, 6, 0, 1000)

            ' Impegno type is a one-character text field, not a combo, unlike the order type
            ' above.
            ec_prtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181017813219, "Imp. tipo"), 1, True)

            ec_pranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181058156421, "Imp anno"), "0", 4, 0, 9999)
            ec_prserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181081611771, "Imp. serie"), SerieMaxLen, True)
            ec_prnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181103347062, "Imp. num"), "0", 9, 0, 999999999)
            ec_prriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181124300508, "Imp. riga"), "0", 9, 0, 999999999)

            ' c/lav type combo on dttTipoDoc, so a stored B is shown as "DDT emesso".
            ec_cltipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055181146035799, "C/lav. tipo"), dttTipoDoc, "val", "cod")

            ec_clanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181164956448, "C/lav. anno"), "0", 4, 0, 9999)
            ec_clserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181206550602, "C/lav. serie"), SerieMaxLen, True)
            ec_clnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181229536845, "C/lav. num."), "0", 9, 0, 999999999)
            ec_clriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181250959398, "C/lav. riga"), "0", 9, 0, 999999999)

            ' Note type combo on dttTipord, so a stored W is shown as "Nota di Prelievo" and the
            ' blank entry is offered too.
            ec_nptipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055181298651943, "N.pr. tipo"), dttTipord, "val", "cod")

            ec_npanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181322420031, "N.pr. anno"), "0", 4, 0, 9999)
            ec_npserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181341340680, "N.pr. serie"), SerieMaxLen, True)
            ec_npnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181367141565, "N.pr. num"), "0", 9, 0, 999999999)
            ec_npriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181389658701, "N.pr. riga"), "0", 9, 0, 999999999)

            ' Released quantity, packages and value for the note, each with width 15.
            ec_npqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181420771022, "N.pr. qta disimp."), oApp.FormatQta, 15)              'IN 28/05/2018
            ec_npcoldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181447497638, "N.pr. colli disimp."), oApp.FormatQta, 15)            'IN 28/05/2018
            ec_npvaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181471567222, "N.pr. val. disimp."), oApp.FormatImporti, 15)         'IN 28/05/2018

            ec_npsalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181499075318, "Saldo nota"), "S", "C")                               'IN 26/04/2018

            ' Fulfilled packages, quantity and value for the note, with the S/C fulfilled flag
            ' between them.
            ec_nprcoleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181520018982, "N.Pr.Colli evasi"), oApp.FormatQta, 15)              'IN 19/07/2018
            ec_nprquaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181552372254, "N.Pr.Q.tà evasa"), oApp.FormatQta, 15)               'IN 19/07/2018
            ec_nprflevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181573784806, "Evaso"), "S", "C")                                   'IN 04/06/2018
            ec_nprvalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181595509950, "Valore nota prel."), oApp.FormatImporti, 15)         'IN 24/01/2019
            ' Gross row value, in amount format.
            xxo_vallordo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181615359542, "Valore riga lordo"), oApp.FormatImporti, 15)

            ' Advance reference. The advance VAT code is a plain 4-digit number from 0 to 9999
            ' rather than a lookup column like ec_codiva.
            ec_actipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181637866166, "Acconto tipo"), 1, True)

            ec_acanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181662717230, "Acconto anno"), "0", 4, 0, 9999)
            ec_acserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181690537918, "Acconto serie"), SerieMaxLen, True)
            ec_acnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181713513430, "Acconto num"), "0", 9, 0, 999999999)
            ec_accodiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131994656438510691, "Acconto cod.iva"), "0", 4, 0, 9999)

            ' Production-load reference with type, year, series, number and row.
            ec_cctipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181742897078, "Car.prod. tipo"), 1, True)

            ec_ccanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181763215558, "Car.prod. anno"), "0", 4, 0, 9999)
            ec_ccserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055181780251822, "Car.prod. serie"), SerieMaxLen, True)
            ec_ccnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181806353254, "Car.prod. num"), "0", 9, 0, 999999999)
            ec_ccriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181825421366, "Car.prod. riga"), "0", 9, 0, 999999999)

            ' VAT-inclusive row value.
            xxo_valrigaic.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181857462046, "Val. riga Iva comp."), oApp.FormatImporti, 15)

            ' Two S/N check flags, one for "to be checked" and one for "checked".
            ec_flcom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181883563478, "Da controllare"), "S", "N")
            ec_flelab.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129055181902631590, "Controllato"), "S", "N")

            ec_valorev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055181930764870, "Valore in val."), oApp.FormatImporti, 15)

            ' Division code on table 335, with its description.
            ec_coddivi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130420304123329359, "Divisione CA"), 335)
            xxo_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129270307473302578, "Descr. Divisione CA"), 0, True)

            ' c/vis reference, with a one-character type and the usual year, series, number and
            ' row limits.
            ec_cvtipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685711201172, "C/vis. tipo"), 1, True)

            ec_cvanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685697763672, "C/vis. anno"), "0", 4, 0, 9999)
            ec_cvserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129605685683515625, "C/vis. serie"), SerieMaxLen, True)
            ec_cvnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685667841797, "C/vis. num."), "0", 9, 0, 999999999)
            ec_cvriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129605685639355469, "C/vis. riga"), "0", 9, 0, 999999999)

            ' Modified flags for the price, the six discounts and the five agent commissions, all
            ' storing S or N.
            ec_flprzmod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273805954, "Prezzo modificato"), "S", "N")
            ec_flsc1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975273962207, "Sconto 1 modificato"), "S", "N")
            ec_flsc2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274118457, "Sconto 2 modificato"), "S", "N")
            ec_flsc3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274274710, "Sconto 3 modificato"), "S", "N")
            ec_flsc4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274430968, "Sconto 4 modificato"), "S", "N")
            ec_flsc5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274587217, "Sconto 5 modificato"), "S", "N")
            ec_flsc6mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274743479, "Sconto 6 modificato"), "S", "N")
            ec_flprov1mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975274899728, "Provvigione agente 1 modificata"), "S", "N")
            ec_flprov2mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130594975275055973, "Provvigione agente 2 modificata"), "S", "N")

            'provvigione 3,4,5 ag (doc.commerciali)
            ec_flprov3mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130880945272934425, "Provvigione agente 3 modificata"), "S", "N")
            ec_flprov4mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130880945642375525, "Provvigione agente 4 modificata"), "S", "N")
            ec_flprov5mod.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130880945691885457, "Provvigione agente 5 modificata"), "S", "N")

            ' Promotion discount, with the same -100 to 100 range as the six line discounts.
            ec_scontp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130610418959579025, "Sconto Promozione"), oApp.FormatSconti, 6, -100, 100) 'IN 06/03/2025: sconti negativi

            ' Deferred values: one percentage-value column and one value-split column for the
            ' discount and for each of agents 1 to 5, all in amount format with width 15.
            ec_scpercdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130644261186214732, "Valore sconto % Differito"), oApp.FormatImporti, 15)
            ec_scvaldiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130644261168746503, "Ripartizione sconto a valore Differito"), oApp.FormatImporti, 15)

            ec_prov1percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875178981222, "Valore provv. % Differita (agente 1)"), oApp.FormatImporti, 15)
            ec_prov1valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875215603149, "Ripartizione provv. a valore Differita (agente 1)"), oApp.FormatImporti, 15)

            ec_prov2percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875199441112, "Valore provv. % Differita (agente 2)"), oApp.FormatImporti, 15)
            ec_prov2valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130716875236850401, "Ripartizione provv. a valore Differita (agente 2)"), oApp.FormatImporti, 15)

            ec_prov3percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130880968328055775, "Valore provv. % Differita (agente 3)"), oApp.FormatImporti, 15)
            ec_prov3valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130880968387552330, "Ripartizione provv. a valore Differita (agente 3)"), oApp.FormatImporti, 15)

            ec_prov4percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130881601366669437, "Valore provv. % Differita (agente 4)"), oApp.FormatImporti, 15)
            ec_prov4valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130881599944193542, "Ripartizione provv. a valore Differita (agente 4)"), oApp.FormatImporti, 15)

            ec_prov5percdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130881600398506891, "Valore provv. % Differita (agente 5)"), oApp.FormatImporti, 15)
            ec_prov5valdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130881600447625960, "Ripartizione provv. a valore Differita (agente 5"), oApp.FormatImporti, 15)

            ' Bill-of-materials data: drawing revision (12 characters), bill code (50), bill
            ' version on table 370, cycle (50, with a forced zoom button) and cycle version on
            ' table 371.
            ec_revdis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930256237920289, "Revisione Disegno"), 12, True)
            ec_disbas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930256238076518, "Distinta Base"), 50, True)

            ec_disbasvers.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130930256238232776, "Vers. D.B."), 370, False)

            ec_ciclo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930256238389022, "Ciclo"), 50, True)
            ec_ciclo.NTSForzaVisZoom = True

            ec_ciclovers.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130930256238545280, "Vers. Ciclo"), 371, False)

            ' Six promotion input codes followed by six applied-promotion output codes. Each is a
            ' 9-digit number from 0 to 999999999.
            ec_codrepr1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590192967, "Codice promozione 1"), "0", 9, 0, 999999999)
            ec_codrepr2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590349273, "Codice promozione 2"), "0", 9, 0, 999999999)
            ec_codrepr3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590505576, "Codice promozione 3"), "0", 9, 0, 999999999)
            ec_codrepr4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590661882, "Codice promozione 4"), "0", 9, 0, 999999999)
            ec_codrepr5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590818184, "Codice promozione 5"), "0", 9, 0, 999999999)
            ec_codrepr6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592590974491, "Codice promozione 6"), "0", 9, 0, 999999999)
            ec_codrepr1out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591130793, "1° promozione applicata"), "0", 9, 0, 999999999)
            ec_codrepr2out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591287100, "2° promozione applicata"), "0", 9, 0, 999999999)
            ec_codrepr3out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591443402, "3° promozione applicata"), "0", 9, 0, 999999999)
            ec_codrepr4out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591599708, "4° promozione applicata"), "0", 9, 0, 999999999)
            ec_codrepr5out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591756011, "5° promozione applicata"), "0", 9, 0, 999999999)
            ec_codrepr6out.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130597592591912317, "6° promozione applicata"), "0", 9, 0, 999999999)

            ' Line-type combo on dttTiporiga, so a stored M is shown as "Omaggio da MxN".
            ec_tiporiga.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130597592592068620, "Tipo riga"), dttTiporiga, "val", "cod")

            ' VAT-inclusive value and net price, each with width 15 and its own format.
            xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130795171558587211, "Valore ivato"), oApp.FormatImporti, 15)
            xxo_prznet.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131007777049600135, "Prezzo netto"), oApp.FormatPrzUn, 15)

            ' The selection check column stores S or N. Its Name is assigned to the grid as the
            ' multiselection column at the end of the method.
            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129248603853818813, "Sel."), "S", "N")

            ' Markup and margin percentages reuse the discount format. The margin value uses the
            ' amount format.
            xxo_percricarico.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804010780708623, "% Ricarico"), oApp.FormatSconti, 6)
            xxo_percmargine.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011016258064, "% Margine"), oApp.FormatSconti, 6)
            xxo_marginevalore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130804011166848848, "Margine valore"), oApp.FormatImporti, 13)

            xxo_valorelav.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131105471577818905, "Valore lavorazione"), oApp.FormatImporti, 13)

            ' S/N flag for sending the line to the warehouse automatically.
            ec_mgainvia.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131662930900819993, "Invia al mag. auto."), "S", "N")

            ' Bill explosion date, with False as the third argument like most date columns here.
            ec_dtvaldb.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131781274343613440, "Data esplosione DB"), False)

            xxo_art62.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131799183883493062, "Tipologia Art. 62"), 0, True)

            'IN 27/06/2019
            ec_scontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131849250943577602, "Sconto a valore"), oApp.FormatImporti, 15)
            ' Three text columns that describe how the price, the discounts and the commissions
            ' were calculated.
            ec_descalcprz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132273757863661364, "Descrizione calcolo prezzo"), 0, True)
            ec_descalcscn.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132273758140195060, "Descrizione calcolo sconti"), 0, True)
            ec_descalcprv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132273758159475679, "Descrizione calcolo provvigioni"), 0, True)

            ' Contract code, 9 digits, with a 255-character description. Its ZOOMTABAPPA zoom is
            ' attached near the end.
            ec_codappa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132366810043602490, "Codice Appalto/Contratto"), "0", 9, 0, 999999999)       'IN 15/12/2021
            xx_desappa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132366870155170489, "Descrizione Appalto/Contratto"), 255, True)              'IN 15/12/2021

            ' The production-impegno group reuses dttOrtipo for its type. Its year, number and row
            ' calls pass no range bounds, and the series call passes no fourth argument, unlike
            ' the ec_oranno group.
            ec_ipcltipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132430831211677670, "Tipo Impegno produzione"), dttOrtipo, "val", "cod")     'IN 03/02/2023
            ec_ipclanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132430832442691158, "Anno Impegno Produzione"), "0", 4)                      'IN 03/02/2023
            ec_ipclserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132430832651877209, "Serie Impegno Produzione"), SerieMaxLen)               'IN 03/02/2023
            ec_ipclnum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132430832822224611, "Numero Impegno Produzione"), "0", 9)                     'IN 03/02/2023
            ec_ipclriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132430833023179812, "Riga Impegno Produzione"), "0", 9)                      'IN 03/02/2023

            ' OSS/IOSS rate with length 6 in amount format, taxable base with width 15 whose
            ' caption ends with a vbTab character, and a two-character origin country.
            ec_aliqoss.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132707424358848908, "Aliq OSS/IOSS"), oApp.FormatImporti, 6)                  'IN 16/07/2021
            ec_imponiboss.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132707424374062577, "Impon. OSS/IOSS" & vbTab), oApp.FormatImporti, 15)    'IN 16/07/2021
            ec_iosspaeorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132707424387958488, "Paese or.OSS/IOSS"), 2, True)                        'IN 16/07/2021
            ec_paeorigv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132932114045468505, "Paese Origine Vendite"), 2, True)                       'IN 02/06/2022

            ' Supplier lot and sub-lot, 50 characters each, matching the longer lot length.
            ec_lottof.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930256238076618, "Lotto fornitore"), 50, True)
            ec_sublottof.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930256238076718, "Sottolotto fornitore"), 50, True)

            ' MF status combo on dttStatusMF. Its cell background column, backcolor_ec_statusmes,
            ' is registered at the end.
            ec_statusmes.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129058476327146891, "Status riscontro"), dttStatusMF, "val", "cod")         'IN 14/10/2022

            ' Processing date. Unlike the other date columns, which pass only False, it passes
            ' True, "X" and explicit lower and upper bounds that CLN__STD.NTSCDate builds from
            ' day/month/year text.
            ec_elabmes.NTSSetParamDATA(oMenu, oApp.Tr(Me, 133252669574659932, "Data Elaborazione MF "), True, "X", CLN__STD.NTSCDate("01/01/1900 00:00:00"), CLN__STD.NTSCDate("31/12/2099 00:00:00"))       'IN 14/10/2022
            ' Communication error text of up to 500 characters.
            ec_errormes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133252669603939988, "Err. Comunicazione MF"), 500, True)                     'IN 14/10/2022

            ec_trattato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131662930900819903, "Trattato"), "S", "N")                                   'IN 26/10/2022

            ' Origin quantity, formatted like the ordered quantity.
            ec_qtaorig.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002629647, "Q.tà" & ChrW(160) & " origine"), oApp.FormatQta, 13)

            'MODULO CESPITI:
            ec_codcesp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 133153302865258502, "Codice cespite"), 309)
            ' Asset columns: asset code on table 309 with a 255-character description, and
            ' movement reason on table 72 with a 40-character description.
            xx_codcesp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133153303863342325, "Descrizione cespite"), 255, True)
            ec_codcamc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 133153303159820589, "Causale mov. cespite"), 72)
            xx_codcamc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133153304290703087, "Descrizione causale mov. cespite"), 40, True)

            ' Arrival-note counterparts of the note fields: released quantity, packages and value,
            ' then fulfilled packages and quantity and the S/C fulfilled flag.
            ec_inarqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133190432598865605, "N. arr. qta disimp."), oApp.FormatQta, 15)
            ec_inarcoldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133190432617131682, "N. arr. colli disimp."), oApp.FormatQta, 15)
            ec_inarvaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133190439791900424, "N. arr. val. disimp."), oApp.FormatImporti, 15)

            ec_inarcoleva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133190440022252860, "N. arr. colli evasi"), oApp.FormatQta, 15)
            ec_inarquaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133190440181729388, "N. arr. qta evasa"), oApp.FormatQta, 15)
            ec_inarflevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 133190440388585142, "N. arr. evasa"), "S", "C")

            edTextTEMP.NTSSetParam(oMenu, oApp.Tr(Me, 131753583530027438, ""), 0, True)                                               'IN 01/04/2019

            xxo_conaicodimb.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133314029985019061, "Codice imballaggio CONAI"), 0, True)                'IN 06/05/2024
            ' Use-type code on table 432, placed between the packaging-code column and the
            ' use-type description.
            ec_codutcn.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 133346802265666516, "Tipo utilizzo CONAI"), 432)
            xxo_codutcn.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133346802295287415, "Descrizione tipo utilizzo CONAI"), 0, True)            'IN 06/05/2024

            ec_ydeacd.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133772774631870321, "N° contratto Ydea"), "0", 0)                             'IN 15/04/2025

            'GRIGLIA PROGRESSIVI DI TAGLIA E COLORE:
            grvTco.NTSSetParam(oMenu, oApp.Tr(Me, 129055182866821614, "Griglia dettaglio taglie"))
            ' Twenty-four size-quantity columns with literal captions that do not go through
            ' oApp.Tr. The range is -99999 to 99999, so -3 is accepted and 100000 is rejected.
            ec_quant01.NTSSetParamNUM(oMenu, "Quantità 1^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant02.NTSSetParamNUM(oMenu, "Quantità 2^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant03.NTSSetParamNUM(oMenu, "Quantità 3^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant04.NTSSetParamNUM(oMenu, "Quantità 4^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant05.NTSSetParamNUM(oMenu, "Quantità 5^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant06.NTSSetParamNUM(oMenu, "Quantità 6^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant07.NTSSetParamNUM(oMenu, "Quantità 7^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant08.NTSSetParamNUM(oMenu, "Quantità 8^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant09.NTSSetParamNUM(oMenu, "Quantità 9^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant10.NTSSetParamNUM(oMenu, "Quantità 10^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant11.NTSSetParamNUM(oMenu, "Quantità 11^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant12.NTSSetParamNUM(oMenu, "Quantità 12^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant13.NTSSetParamNUM(oMenu, "Quantità 13^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant14.NTSSetParamNUM(oMenu, "Quantità 14^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant15.NTSSetParamNUM(oMenu, "Quantità 15^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant16.NTSSetParamNUM(oMenu, "Quantità 16^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant17.NTSSetParamNUM(oMenu, "Quantità 17^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant18.NTSSetParamNUM(oMenu, "Quantità 18^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant19.NTSSetParamNUM(oMenu, "Quantità 19^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant20.NTSSetParamNUM(oMenu, "Quantità 20^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant21.NTSSetParamNUM(oMenu, "Quantità 21^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant22.NTSSetParamNUM(oMenu, "Quantità 22^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant23.NTSSetParamNUM(oMenu, "Quantità 23^ taglia", "#,##0", 6, -99999, 99999)
            ec_quant24.NTSSetParamNUM(oMenu, "Quantità 24^ taglia", "#,##0", 6, -99999, 99999)
            ' Once its columns are set, grvTco forbids delete, update and insert and is disabled,
            ' so the user cannot add, change or remove size rows through it.
            grvTco.NTSAllowDelete = False
            grvTco.NTSAllowUpdate = False
            grvTco.NTSAllowInsert = False
            grvTco.Enabled = False

            ' Zooms are attached after every column is configured. The three price columns share
            ' ZOOMPREZZO, and both location columns share ZOOMUBICAZ.
            xxo_lottox.NTSSetParamZoom("ZOOMANALOTTI")

            ec_prezzo.NTSSetParamZoom("ZOOMPREZZO")                                  'IN 29/09/2017
            ec_prezvalc.NTSSetParamZoom("ZOOMPREZZO")                                'IN 29/09/2017
            ec_preziva.NTSSetParamZoom("ZOOMPREZZO")                                 'IN 29/09/2017

            ec_pmtaskid.NTSSetParamZoom("ZOOMPMTASK")                                'IN 19/01/2022

            ec_ubicaz.NTSSetParamZoom("ZOOMUBICAZ")                                  'IN 11/04/2018
            ec_ubicaz2.NTSSetParamZoom("ZOOMUBICAZ")                                 'IN 27/11/2024

            ec_codnomc.NTSSetParamZoom("ZOOMTARIC")                                  'IN 11/04/2018
            ec_codappa.NTSSetParamZoom("ZOOMTABAPPA")                                'IN 15/12/2021

            ' NTSForzaVisZoom forces the zoom button to show on the three price columns, the sales
            ' origin country and the two edTm_ fields.
            ec_preziva.NTSForzaVisZoom = True                                        'IN 06/06/2023
            ec_prezvalc.NTSForzaVisZoom = True                                       'IN 06/06/2023
            ec_prezzo.NTSForzaVisZoom = True                                         'IN 06/06/2023

            ec_paeorigv.NTSForzaVisZoom = True                                       'IN 07/06/2022
            edTm_dinumero.NTSForzaVisZoom = True                                     'IN 17/07/2023
            edTm_di2numero.NTSForzaVisZoom = True                                    'IN 17/07/2023

            ' Seven columns are marked required: article, quantity, price, VAT code,
            ' counter-entry, reason and warehouse. Their second counterparts (ec_causale2,
            ' ec_magaz2) are not.
            ec_codart.NTSSetRichiesto()
            ec_quant.NTSSetRichiesto()                                               'IN 06/04/2018
            ec_prezzo.NTSSetRichiesto()                                              'IN 06/04/2018

            ec_codiva.NTSSetRichiesto()
            ec_controp.NTSSetRichiesto()                                             'IN 02/07/2015
            ec_causale.NTSSetRichiesto()                                             'IN 06/04/2018
            ec_magaz.NTSSetRichiesto()                                               'IN 06/04/2018

            ' Background-colour columns: backcolor_row for the whole row, and backcolor_ followed
            ' by a column name for a single cell, such as backcolor_ec_prezzo for ec_prezzo.
            grvRighe.AddColumnBackColor("backcolor_row")
            grvRighe.AddColumnBackColor("backcolor_ec_prezzo")
            grvRighe.AddColumnBackColor("backcolor_ec_preziva")
            grvRighe.AddColumnBackColor("backcolor_ec_prezvalc")

            ' One colour column for each of the six percentage discounts and one for the value
            ' discount ec_scontv.
            grvRighe.AddColumnBackColor("backcolor_ec_scont1")
            grvRighe.AddColumnBackColor("backcolor_ec_scont2")
            grvRighe.AddColumnBackColor("backcolor_ec_scont3")
            grvRighe.AddColumnBackColor("backcolor_ec_scont4")
            grvRighe.AddColumnBackColor("backcolor_ec_scont5")
            grvRighe.AddColumnBackColor("backcolor_ec_scont6")
            grvRighe.AddColumnBackColor("backcolor_ec_scontv")

            ' Commission colours come in pairs, percentage and amount, for each of the five
            ' agents.
            grvRighe.AddColumnBackColor("backcolor_ec_provv")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv")

            grvRighe.AddColumnBackColor("backcolor_ec_provv2")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv2")
            grvRighe.AddColumnBackColor("backcolor_ec_provv3")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv3")
            grvRighe.AddColumnBackColor("backcolor_ec_provv4")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv4")
            grvRighe.AddColumnBackColor("backcolor_ec_provv5")
            grvRighe.AddColumnBackColor("backcolor_ec_vprovv5")

            ' The VAT code and its description column each get their own colour column.
            grvRighe.AddColumnBackColor("backcolor_ec_codiva")
            grvRighe.AddColumnBackColor("backcolor_xxo_codiva")
            grvRighe.AddColumnBackColor("backcolor_ec_statusmes")                    'IN 14/10/2022

            'Impostazione colonna per multiselezione
            grvRighe.NTSColonnaMultiselezione = xx_sel.Name

            ' The layout control gets its caption here, at the end of the setup.
            liLayout.NTSSetParam(oApp.Tr(Me, 131043431862388672, "Layout di griglie"))

        Catch Err As Exception
            ' Any exception during setup is passed to GestErr with this form. Every statement
            ' after the failing one is skipped, so the columns further down the list stay
            ' unconfigured.
            GestErr(Err, Me, "")
        End Try
    End Sub

End Class
