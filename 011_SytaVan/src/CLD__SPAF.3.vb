' Builds the FROM clause of a predefined query chosen by a numeric code, and builds a fixed-width
' marker string for named summary fields. GetQueryPredefinita picks a hard-coded join string from
' pf_codquery in the settings row. For code 19 it instead reads the form's field rows from PARSTCA
' and appends only the joins those fields need. A second pass over the same code then adds an
' anaext join for the account queries or swaps placeholder characters for table names.
' MarcatoreCampoSomma maps a summary field name to a letter and encodes a requested size into a
' string whose length equals that size.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP.DIZIONARI

Partial Public Class CLD__SPAF
	Inherits CLD__BASE


    ''' <summary>
    ''' Writes the FROM text into strQuery through ByRef. The text starts with a table name, with no
    ''' SELECT and no WHERE. Returns True for a recognised pf_codquery and False otherwise, leaving
    ''' strQuery empty. Any exception is rethrown wrapped in an NTSException, so failures never come
    ''' back as False.
    ''' </summary>
    Public Overridable Function GetQueryPredefinita(ByRef dtrParstaf As DataRow, ByRef dtrFiltri As DataRow, ByRef bGestAnaext As Boolean, ByRef strQuery As String) As Boolean
        ' Holds the SQL text of the PARSTCA read; only case 19 fills it.
        Dim dtbCampi As String = ""
        ' Created before the Try so the Finally block can clear and dispose it on every path,
        ' including codes that never run a query.
        Dim dtMyDatar2 As DataTable = New DataTable
        Try
            ' Reset first so that an unknown code returns an empty string rather than whatever
            ' text the caller passed in.
            strQuery = ""
            ' The same code is dispatched again after this block for post-processing, so a new
            ' query code may need entries in both Select statements.
            Select Case NTSCInt(dtrParstaf("pf_codquery"))
                Case 1 '##### QUERY CLIENTI
                    ' Account query: anagra is joined to itself as anagra_1 on the counterpart
                    ' account an_controp, and tabcage is joined twice, the alias covering
                    ' an_agente2. tabciva, tabpaga, tabvalu, tabstat, tabmast and tabling are
                    ' matched on their code alone, without codditt.
                    strQuery = "anagra LEFT JOIN anagra AS anagra_1 ON anagra.codditt = anagra_1.codditt AND anagra.an_controp = anagra_1.an_conto " & _
                            "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone " & _
                            "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate " & _
                            "LEFT JOIN tabciva ON anagra.an_codese = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga " & _
                            "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage " & _
                            "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu " & _
                            "LEFT JOIN tabport ON anagra.codditt = tabport.codditt AND anagra.an_porto = tabport.tb_codport " & _
                            "LEFT JOIN tabvett ON anagra.codditt = tabvett.codditt AND anagra.an_vett = tabvett.tb_codvett " & _
                            "LEFT JOIN destdiv ON anagra.codditt = destdiv.codditt AND anagra.an_conto = destdiv.dd_conto AND anagra.an_destin = destdiv.dd_coddest " & _
                            "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                            "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt AND anagra.an_agente2 = tabcage_1.tb_codcage " & _
                            "LEFT JOIN tabmast ON anagra.an_codmast = tabmast.tb_codmast and anagra.an_codpcon = tabmast.tb_codpcon " & _
                            "LEFT JOIN tabling ON anagra.an_codling = tabling.tb_codling " & _
                            "LEFT JOIN tabbanc ON anagra.codditt = tabbanc.codditt AND anagra.an_codbanc = tabbanc.tb_codbanc"

                ' Same joins as case 1 plus prinot on the account. If prinot holds several rows
                ' for one account, that account's anagra row is repeated once per matching prinot
                ' row.
                Case 2 '##### QUERY FATTURATO IMPORTATO
                    strQuery = "anagra LEFT JOIN anagra AS anagra_1 ON anagra.codditt = anagra_1.codditt AND anagra.an_controp = anagra_1.an_conto " & _
                            "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone " & _
                            "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate " & _
                            "LEFT JOIN tabciva ON anagra.an_codese = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga " & _
                            "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage " & _
                            "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu " & _
                            "LEFT JOIN tabport ON anagra.codditt = tabport.codditt AND anagra.an_porto = tabport.tb_codport " & _
                            "LEFT JOIN tabvett ON anagra.codditt = tabvett.codditt AND anagra.an_vett = tabvett.tb_codvett " & _
                            "LEFT JOIN destdiv ON anagra.codditt = destdiv.codditt AND anagra.an_conto = destdiv.dd_conto AND anagra.an_destin = destdiv.dd_coddest " & _
                            "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                            "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt AND anagra.an_agente2 = tabcage_1.tb_codcage " & _
                            "LEFT JOIN tabmast ON anagra.an_codmast = tabmast.tb_codmast and anagra.an_codpcon = tabmast.tb_codpcon " & _
                            "LEFT JOIN tabling ON anagra.an_codling = tabling.tb_codling " & _
                            "LEFT JOIN tabbanc ON anagra.codditt = tabbanc.codditt AND anagra.an_codbanc = tabbanc.tb_codbanc " & _
                            "LEFT JOIN prinot ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto"

                ' Same tables and aliases as case 1, and only the order of the destdiv conditions
                ' and the spacing differ, so the joined rows match case 1. Nothing in this text
                ' separates one kind of account from another.
                Case 3 '##### QUERY FORNITORI
                    strQuery = "anagra LEFT JOIN anagra AS anagra_1 ON anagra.codditt = anagra_1.codditt AND anagra.an_controp = anagra_1.an_conto " & _
                            "LEFT JOIN tabzone ON anagra.codditt = tabzone.codditt AND anagra.an_zona = tabzone.tb_codzone " & _
                            "LEFT JOIN tabcate ON anagra.codditt = tabcate.codditt AND anagra.an_categ = tabcate.tb_codcate " & _
                            "LEFT JOIN tabciva ON anagra.an_codese = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpaga ON anagra.an_codpag = tabpaga.tb_codpaga " & _
                            "LEFT JOIN tabcage ON anagra.codditt = tabcage.codditt AND anagra.an_agente = tabcage.tb_codcage " & _
                            "LEFT JOIN tabvalu ON anagra.an_valuta = tabvalu.tb_codvalu " & _
                            "LEFT JOIN tabport ON anagra.codditt = tabport.codditt AND anagra.an_porto = tabport.tb_codport " & _
                            "LEFT JOIN tabvett ON anagra.codditt = tabvett.codditt AND anagra.an_vett = tabvett.tb_codvett " & _
                            "LEFT JOIN destdiv ON anagra.codditt = destdiv.codditt AND anagra.an_destin = destdiv.dd_coddest AND anagra.an_conto = destdiv.dd_conto " & _
                            "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                            "LEFT JOIN tabcage AS tabcage_1 ON anagra.codditt = tabcage_1.codditt AND anagra.an_agente2 = tabcage_1.tb_codcage " & _
                            "LEFT JOIN tabmast ON anagra.an_codmast = tabmast.tb_codmast AND anagra.an_codpcon = tabmast.tb_codpcon " & _
                            "LEFT JOIN tabling ON anagra.an_codling = tabling.tb_codling " & _
                            "LEFT JOIN tabbanc ON anagra.codditt = tabbanc.codditt  AND anagra.an_codbanc = tabbanc.tb_codbanc"

                ' Article query: tabcove is joined three times under separate aliases for
                ' ar_controa, ar_controp and ar_contros. anagra is joined twice for ar_forn and
                ' ar_forn2, and artico is joined to itself for ar_sostit and ar_sostituito.
                ' artfasi matches on the article code only, so an article with several phases
                ' repeats once per phase.
                Case 11 'QUERY ARTICOLO
                    strQuery = "artico LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " & _
                            "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove " & _
                            "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " & _
                            "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " & _
                            "LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt  AND artico.ar_forn2 = anagra_1.an_conto " & _
                            "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " & _
                            "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt  AND artico.ar_sotgru = tabsgme.tb_codsgme " & _
                            "LEFT JOIN artico AS artico_1 ON artico.codditt = artico_1.codditt AND artico.ar_sostit = artico_1.ar_codart " & _
                            "LEFT JOIN artico AS artico_2 ON artico.codditt= artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart " & _
                            "LEFT JOIN tabtpro ON artico.codditt = tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro " & _
                            "LEFT JOIN tabtipa ON artico.codditt = tabtipa.codditt AND artico.ar_codtipa = tabtipa.tb_codtipa " & _
                            "LEFT JOIN artfasi ON artico.codditt = artfasi.codditt AND artico.ar_codart = artfasi.af_codart"

                ' Like case 11 without tabtipa, plus the chain artprox, artfasi, artpro and
                ' tabmaga. artfasi and artpro are keyed on article and phase taken from artprox,
                ' and tabmaga on artpro's ap_magaz. When an article has no artprox row, every
                ' later table in the chain comes back null.
                Case 12 'QUERY PROTOTIPI CON MAGAZZINO
                    strQuery = "artico LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " & _
                            "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove " & _
                            "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " & _
                            "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " & _
                            "LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt AND artico.ar_forn2 = anagra_1.an_conto " & _
                            "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " & _
                            "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND  artico.ar_sotgru = tabsgme.tb_codsgme " & _
                            "LEFT JOIN artico AS artico_1 ON artico.codditt = artico_1.codditt AND  artico.ar_sostit = artico_1.ar_codart " & _
                            "LEFT JOIN artico AS artico_2 ON artico.codditt = artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart " & _
                            "LEFT JOIN tabtpro ON artico.codditt= tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro " & _
                            "LEFT JOIN artprox ON artico.codditt = artprox.codditt AND artico.ar_codart = artprox.apx_codart " & _
                            "LEFT JOIN artfasi ON artprox.codditt = artfasi.codditt AND artprox.apx_codart = artfasi.af_codart AND artprox.apx_fase = artfasi.af_fase " & _
                            "LEFT JOIN artpro ON artprox.codditt = artpro.codditt AND artprox.apx_fase = artpro.ap_fase AND artprox.apx_codart = artpro.ap_codart " & _
                            "LEFT JOIN tabmaga ON artpro.ap_magaz = tabmaga.tb_codmaga AND artpro.codditt = tabmaga.codditt"

                ' Like case 12 with tabtipa added, but the chain stops at artfasi: there is no
                ' artpro or tabmaga.
                Case 13 'QUERY PROTOTIPI
                    strQuery = "artico LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " & _
                            "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove " & _
                            "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " & _
                            "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " & _
                            "LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt AND artico.ar_forn2 = anagra_1.an_conto " & _
                            "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " & _
                            "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme " & _
                            "LEFT JOIN artico AS artico_1 ON artico.codditt = artico_1.codditt AND artico.ar_sostit = artico_1.ar_codart " & _
                            "LEFT JOIN artico AS artico_2 ON artico.codditt = artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart " & _
                            "LEFT JOIN tabtpro ON artico.codditt = tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro " & _
                            "LEFT JOIN tabtipa ON artico.codditt = tabtipa.codditt AND artico.ar_codtipa = tabtipa.tb_codtipa " & _
                            "LEFT JOIN artprox ON artico.codditt = artprox.codditt AND artico.ar_codart = artprox.apx_codart " & _
                            "LEFT JOIN artfasi ON artprox.codditt = artfasi.codditt AND artprox.apx_codart = artfasi.af_codart AND artprox.apx_fase = artfasi.af_fase"
                ' Same chain as case 12 with TTARTPROX and TTARTPRO in place of artprox and
                ' artpro, and again without tabtipa. Here tabmaga is joined before artfasi, the
                ' reverse of case 12.
                Case 14 'QUERY PROTOTIPI Con TTARTPROX/TTARTPRO
                    strQuery = "artico LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " & _
                            "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove " & _
                            "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " & _
                            "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " & _
                            "LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt AND artico.ar_forn2 = anagra_1.an_conto " & _
                            "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " & _
                            "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme " & _
                            "LEFT JOIN artico AS artico_1 ON artico.codditt = artico_1.codditt AND artico.ar_sostit = artico_1.ar_codart " & _
                            "LEFT JOIN artico AS artico_2 ON artico.codditt = artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart " & _
                            "LEFT JOIN tabtpro ON artico.codditt = tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro " & _
                            "LEFT JOIN TTARTPROX ON artico.codditt = TTARTPROX.codditt AND artico.ar_codart = TTARTPROX.apx_codart " & _
                            "LEFT JOIN TTARTPRO ON TTARTPROX.codditt = TTARTPRO.codditt AND TTARTPROX.apx_codart = TTARTPRO.ap_codart AND TTARTPROX.apx_fase = TTARTPRO.ap_fase " & _
                            "LEFT JOIN tabmaga ON TTARTPRO.codditt = tabmaga.codditt AND TTARTPRO.ap_magaz = tabmaga.tb_codmaga " & _
                             "LEFT JOIN artfasi ON TTARTPROX.codditt = artfasi.codditt AND TTARTPROX.apx_codart = artfasi.af_codart AND TTARTPROX.apx_fase = artfasi.af_fase"
                ' Like case 13 with TTARTPROX in place of artprox; no artpro-type table or tabmaga
                ' is joined.
                Case 15 'QUERY PROTOTIPI Con TTARTPROX
                    strQuery = "artico LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva " & _
                            "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon " & _
                            "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove " & _
                            "LEFT JOIN tabcove AS tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove " & _
                            "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam " & _
                            "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto " & _
                            "LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt AND artico.ar_forn2 = anagra_1.an_conto " & _
                            "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer " & _
                            "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme " & _
                            "LEFT JOIN artico AS artico_1 ON artico.codditt = artico_1.codditt AND artico.ar_sostit = artico_1.ar_codart " & _
                            "LEFT JOIN artico AS artico_2 ON artico.codditt = artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart " & _
                            "LEFT JOIN tabtpro ON artico.codditt = tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro " & _
                            "LEFT JOIN tabtipa ON artico.codditt = tabtipa.codditt AND artico.ar_codtipa = tabtipa.tb_codtipa " & _
                            "LEFT JOIN TTARTPROX ON artico.codditt = TTARTPROX.codditt AND artico.ar_codart = TTARTPROX.apx_codart " & _
                            "LEFT JOIN artfasi ON TTARTPROX.codditt = artfasi.codditt AND TTARTPROX.apx_codart = artfasi.af_codart " & _
                            "AND TTARTPROX.apx_fase = artfasi.af_fase"

                ' Price-list query: artico, listini on the article and artfasi on the price row's
                ' article and phase. Every other join is added below only when the form actually
                ' shows a field that needs it.
                Case 19 '##### QUERY ARTICOLI PER LISTINI
                    strQuery = "artico LEFT JOIN listini ON artico.codditt = listini.codditt AND artico.ar_codart = listini.lc_codart " & _
                             "LEFT JOIN artfasi ON listini.codditt = artfasi.codditt AND listini.lc_codart = artfasi.af_codart " & _
                             "AND listini.lc_fase = artfasi.af_fase"

                    ' Reads every field row of the form named by pf_codform. Ordering by pfc_riga
                    ' makes the extra joins appear in the form's row order. The code goes through
                    ' NTSCInt before concatenation, so it is inserted as a number.
                    dtbCampi = "SELECT * FROM PARSTCA WHERE pfc_codform = " & NTSCInt(dtrParstaf("pf_codform")) & " " & _
                               "ORDER BY pfc_codform, pfc_riga"
                    ' Reads from the database selected by CLE__APP.DBTIPO.DBAZI.
                    dtMyDatar2 = OpenRecordset(dtbCampi, CLE__APP.DBTIPO.DBAZI, Nothing)
                    ' Each recognised field name appends one join. Nothing removes duplicates, so
                    ' two rows naming the same field append the same join twice under the same
                    ' alias.
                    For i As Integer = 0 To dtMyDatar2.Rows.Count - 1
                        ' Lower-cased so the match ignores case. Field names not listed, such as
                        ' plain artico or listini columns already covered by the base text, add
                        ' nothing.
                        Select Case NTSCStr(dtMyDatar2.Rows(i).Item("pfc_nomcampo")).ToLower
                            Case "anagra.an_descr1"
                                strQuery &= " LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto"
                            Case "anagra_1.an_descr1"
                                strQuery &= " LEFT JOIN anagra As anagra_1 ON artico.codditt = anagra_1.codditt AND artico.ar_forn2 = anagra_1.an_conto"
                            Case "artico_1.ar_descr"
                                strQuery &= " LEFT JOIN artico As artico_1 ON artico.codditt = artico_1.codditt AND artico.ar_sostit = artico_1.ar_codart"
                            Case "artico_2.ar_descr"
                                strQuery &= " LEFT JOIN artico As artico_2 ON artico.codditt = artico_2.codditt AND artico.ar_sostituito = artico_2.ar_codart"
                            Case "tabcfam.tb_descfam"
                                strQuery &= " LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam"
                            Case "tabciva.tb_desciva"
                                strQuery &= " LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva"
                            Case "tabcove.tb_descove"
                                strQuery &= " LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controa = tabcove.tb_codcove"
                            Case "tabcove_1.tb_descove"
                                strQuery &= " LEFT JOIN tabcove As tabcove_1 ON artico.codditt = tabcove_1.codditt AND artico.ar_controp = tabcove_1.tb_codcove"
                            Case "tabcove_2.tb_descove"
                                strQuery &= " LEFT JOIN tabcove As tabcove_2 ON artico.codditt = tabcove_2.codditt AND artico.ar_contros = tabcove_2.tb_codcove"
                            Case "tabgmer.tb_desgmer"
                                strQuery &= " LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer"
                            Case "tabpdon.tb_despdon"
                                strQuery &= " LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon"
                            Case "tabsgme.tb_dessgme"
                                strQuery &= " LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme"
                            Case "tabtipa.tb_destipa"
                                strQuery &= " LEFT JOIN tabtipa ON artico.codditt = tabtipa.codditt AND artico.ar_codtipa = tabtipa.tb_codtipa"
                            Case "tabtpro.tb_destpro"
                                strQuery &= " LEFT JOIN tabtpro ON artico.codditt = tabtpro.codditt AND artico.ar_tipprom = tabtpro.tb_codtpro"
                            ' These two joins hang off the price row's account lc_conto, and
                            ' destdiv also off lc_coddest, whereas every other join here hangs off
                            ' artico.
                            Case "anagra_2.an_descr1"
                                strQuery &= " LEFT JOIN anagra As anagra_2 ON listini.codditt = anagra_2.codditt AND listini.lc_conto = anagra_2.an_conto"
                            Case "destdiv.dd_nomdest"
                                strQuery &= " LEFT JOIN destdiv ON listini.codditt = destdiv.codditt AND listini.lc_conto = destdiv.dd_conto AND listini.lc_coddest = destdiv.dd_coddest"
                        End Select
                    Next
                    ' The Finally block calls these same two methods on this table again.
                    dtMyDatar2.Clear()
                    dtMyDatar2.Dispose()

                ' An unknown code returns False at once; the Finally block still runs, and the
                ' post-processing below is skipped.
                Case Else
                    Return False
            End Select

            '##### GESTIONE ANAGRAFICHE AGGIUNTIVE
            Select Case NTSCInt(dtrParstaf("pf_codquery"))
                ' For the account queries, anaext is joined only when bGestAnaext is True and
                ' pf_1tipo is not blank after trimming; for example, "  " counts as blank and adds
                ' nothing. VB's And does not short-circuit, so dtrFiltri("pf_1tipo") is read even
                ' when bGestAnaext is False, and the row must carry that column. Because the join
                ' is INNER, accounts with no anaext row drop out of the result.
                Case 1, 2, 3 '##### ANAGRAFICA E IMPORTATI AGGIUNGE ANTEPRIMA ####
                    If bGestAnaext And Not NTSCStr(dtrFiltri("pf_1tipo")).Trim = "" Then
                        strQuery &= " INNER JOIN anaext ON anagra.codditt = anaext.codditt AND anagra.an_conto = anaext.ax_conto"
                    End If
                ' Each Replace swaps every occurrence of its character in the text. Neither
                ' inserted name contains # or $, so the order of the two calls does not change the
                ' result.
                Case 14 '##### SE QUERY PROTOTIPI SOSTITUISE TABELLE
                    strQuery = strQuery.Replace("#", "TTARTPRO")
                    strQuery = strQuery.Replace("$", "TTARTPROX")
                Case 15 '##### SE QUERY PROTOTIPI SOSTITUISE TABELLE
                    strQuery = strQuery.Replace("#", "TTARTPROX")
            End Select

            ' Reached for every code handled above, including 11, 12, 13 and 19, which get no
            ' post-processing.
            Return True

        Catch ex As Exception
            ' GestError builds the error passed to NTSException. The Finally block below runs
            ' before the exception leaves the method.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Runs on every path: the normal return, the False return for unknown codes, and
            ' exceptions.
            dtMyDatar2.Clear()
            dtMyDatar2.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns "=0", then a letter for the field, then the size as two digits, then "=" padding of
    ''' nSize-5. The result is therefore exactly nSize characters long whenever nSize is 5 or more.
    ''' Example: "#dsaldocontabile" with nSize 10 gives "=0L" + "10" + "=====" = "=0L10=====".
    ''' Unknown names and any error both return "".
    ''' </summary>
    Public Overridable Function MarcatoreCampoSomma(ByVal strNomeCampo As String, ByVal nSize As Integer) As String
        Dim strWhere As String = "=0"

        Try

            ' Matching ignores case, and the leading # is part of each expected name, so a name
            ' without it returns "".
            Select Case strNomeCampo.ToLower
                Case "#dbolledafatt" : strWhere &= "A"
                Case "#dfattnoncont" : strWhere &= "B"
                Case "#dfatttotale" : strWhere &= "C"
                Case "#dimpinsol12mesi" : strWhere &= "D"
                Case "#dimpinsolinessere" : strWhere &= "E"
                Case "#dordinidaevad" : strWhere &= "F"
                Case "#drbrischio" : strWhere &= "G"
                Case "#drdindistinta" : strWhere &= "H"
                Case "#drdscadute" : strWhere &= "I"
                Case "#drischioprimo" : strWhere &= "J"
                Case "#drischiototale" : strWhere &= "K"
                Case "#dsaldocontabile" : strWhere &= "L"
                Case "#dsforamento" : strWhere &= "M"
                Case "#lninsol12mesi" : strWhere &= "N"
                Case "#lninsolinessere" : strWhere &= "O"
                ' Returns before the size is used, so an unknown name never checks nSize.
                Case Else : Return ""
            End Select
            ' Right keeps the last two digits: nSize 7 gives "07", and nSize 120 gives "20",
            ' although the padding still makes the total 120. When nSize is below 5, PadLeft
            ' receives a negative width and throws, so the Catch returns "".
            strWhere &= Right("00" & NTSCStr(nSize), 2) & "".PadLeft(nSize - 5, "="c)

            Return strWhere

        Catch ex As Exception
            ' GestError logs the error to oApp.ErrorLogFile, and its returned text is not used
            ' further. The caller gets "", the same as for an unknown field name, so it cannot
            ' tell the two cases apart.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function

End Class
