' For documents of type "T", checks before saving that the analytic accounting ("CA duplice
' contabile") data required by the accounts is present. It first walks the processing rows in
' dttLAVCENT and cross-checks each one against its load row in dttEC and its code in TABCOVE. It
' then verifies the company-level causal for the produced quantity in dttPecx. Last, it walks the
' produced-quantity rows of dttEC against the account from column tb_concova2. Two local tables
' act as one-row caches of ANAGCA accounts, filled through oCldBoll.ValCodiceDb. The first failed
' rule raises a remote event with a translated message and returns False.
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__BASE

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Test"

    ''' <summary>
    ''' Returns True when the document is not of type "T" or every rule passes. Otherwise it returns
    ''' False at the first violation, after ThrowRemoteEvent has delivered the message. The checks
    ''' run in a fixed order: rows are validated in sort order, so the message always names the
    ''' lowest failing row.
    ''' </summary>
    Overridable Function TestPreSalvaTestmag_CheckCa2_Lavorazioni() As Boolean
        Dim tmpCaus As Integer = 0
        Dim dr() As System.Data.DataRow = Nothing
        Dim drEC() As System.Data.DataRow = Nothing
        Dim conto As Integer = 0
        Dim Causale As Integer = 0
        Dim tmpCont As Integer = 0
        Dim ContCo As Integer = 0
        ' Holds the ANAGCA row of the main CA account (tmpCont) in the first loop. After that loop
        ' it is cleared and reused to hold the TABCACA row of the produced-quantity causal.
        Dim dttAnagca As New DataTable
        ' Holds the ANAGCA row of the second account: the "giro" counterpart in the first loop and
        ' the tb_concova2 account in the second loop.
        Dim dttAnagca2 As New DataTable
        ' Message prefix naming the row, causal and accounts. Each later error on the same row
        ' appends its specific missing item to it.
        Dim RigaC As String = ""
        Dim arDR() As System.Data.DataRow = Nothing
        Dim livello2 As Integer = 0
        Dim tipcena As String = ""
        Dim cod_cen As Integer = 0
        Dim cod_comm As Integer = 0
        Dim cod_cfam As String = ""
        Try
            ' Only transfer-type documents are subject to these checks; any other et_tipork passes
            ' immediately.
            If dttET.Rows(0).Item("et_tipork").ToString <> "T" Then
                Return True
            End If

            'Se su testata è previsto che venga registrata la CA plus bisogna verificare che sulle 
            'righe di I/T siano indicati i seguenti elementi 
            '1 - conto 
            '2 - contropartita 
            '3 - data competenza in linea con l'«accetta date» del conto 

            Dim strFiltro As String = "lce_valore <> 0 OR lce_valmo <> 0 OR lce_qtaes <> 0 OR lce_qtascart <> 0"
            ' Only processing rows that carry a non-zero value, labour value, produced quantity or
            ' scrap quantity are checked. Sorting by load row and then by processing row decides
            ' which violation is reported first.
            Dim arDRLav() As System.Data.DataRow = dttLAVCENT.Select(strFiltro, "lce_riga, lce_rigaa")

            For Each dr2 As System.Data.DataRow In arDRLav
                ' Each processing row is tied to its load row through lce_riga = ec_riga. The code
                ' expects at least one match, because drEC(0) is read directly.
                drEC = dttEC.Select("ec_riga = " & dr2.Item("lce_riga").ToString)
                ' For subcontractor documents the counterpart code comes from the load row;
                ' otherwise each processing row carries its own code in the LAVCENT columns.
                If bTerzista Then
                    tmpCaus = NTSCInt(drEC(0).Item("ec_controp"))
                Else
                    'I campi dell'ultima colonna hanno un proprio nome nella tabella LAVCENT
                    tmpCaus = NTSCInt(dr2.Item("lce_controp"))
                End If
                ' Looks up the counterpart code in TABCOVE. The code expects the row to exist,
                ' since dr(0) is read without a count check.
                dr = dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & tmpCaus.ToString)
                'se il codice non è di tipo di tipo CA (T.Co. Tab. causali mag - Nomi colonne A.Gen. - conto da rilevare), salto ugualmente il controllo
                'Xck Flci <> "NNNN" il controllo si può fare perché sul conto è prevista un alimentazione automatica
                If NTSCInt(dr(0).Item("tb_concove")) <> 0 And
                NTSCStr(dr(0).Item("xx_flci")).Trim = "" Then
                    Continue For
                End If
                If NTSCInt(dr(0).Item("tb_concove")) = 0 And
                NTSCInt(dr(0).Item("tb_concova")) = 0 Then
                    Continue For
                End If

                conto = NTSCInt(dr(0).Item("tb_concove"))
                ' The CA causal for processing is read from the load row. Zero means no causal was
                ' configured for that warehouse causal, which stops the save.
                Causale = NTSCInt(drEC(0).Item("xxo_codcacalv"))
                If Causale = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129277368661601563, "ATTENZIONE: il documento contiene delle lavorazioni da rilevare in CA ma nella tabella delle causali di magazzino, per il codice |" & drEC(0).Item("ec_causale").ToString & "| non è indicata la causale di CA da utilizzare per le lavorazioni"))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                ' The CA account follows the same source rule as the counterpart code: the load
                ' row for subcontractors, the LAVCENT row otherwise.
                If bTerzista Then
                    tmpCont = NTSCInt(drEC(0).Item("ec_contocontr"))
                Else
                    'I campi dell'ultima colonna hanno un proprio nome nella tabella LAVCENT
                    tmpCont = NTSCInt(dr2.Item("lce_contocontr"))
                End If
                If tmpCont = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129277364429902344, "ATTENZIONE: il documento contiene delle lavorazioni da rilevare in CA ma nella tabella delle contropartite vendite, per il codice |" & tmpCaus.ToString & "| non è indicata la contropartita di CA da utilizzare"))
                    ThrowRemoteEvent(e2)
                    Return False

                End If

                ' The ANAGCA lookup is repeated only when the table is empty or the cached row
                ' belongs to another account. Consecutive rows on the same account therefore reuse
                ' one read.
                If dttAnagca.Rows.Count = 0 Then
                    oCldBoll.ValCodiceDb(tmpCont.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca, "", "", "")
                Else
                    If NTSCInt(dttAnagca.Rows(0).Item("ac_conto")) <> tmpCont Then
                        oCldBoll.ValCodiceDb(tmpCont.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca, "", "", "")
                    End If
                End If
                ' Selects the same TABCOVE row again to get the "giro" counterpart account, which
                ' must be non-zero.
                ContCo = NTSCInt(dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & tmpCaus.ToString)(0).Item("tb_concovag"))
                If ContCo = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129277426017880859, "ATTENZIONE!" & vbCrLf &
                                                               "Il documento contiene dei costi/ricavi da rilevare in CA ma, nella tabella delle contropartite vendite, per il codice |" & tmpCaus.ToString & "| non è indicata la contropartita di 'giro' da utilizzare." & vbCrLf &
                                                               "Aggiornare la tabella delle contropartite e ricaricare il programma di Gestione Documenti."))
                    ThrowRemoteEvent(e2)
                    Return False
                End If

                ' Same caching rule as above, for the giro account in dttAnagca2.
                If dttAnagca2.Rows.Count = 0 Then
                    oCldBoll.ValCodiceDb(ContCo.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca2, "", "", "")
                Else
                    If NTSCInt(dttAnagca2.Rows(0).Item("ac_conto")) <> ContCo Then
                        oCldBoll.ValCodiceDb(ContCo.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca2, "", "", "")
                    End If
                End If

                ' The prefix is built once per row and combined with the specific missing item in
                ' each following message.
                RigaC = oApp.Tr(Me, 129271270978779297, "ATTENZIONE. Sulla riga di lavorazione |" & dr2.Item("lce_rigaa").ToString & "| collegata alla riga di carico |" & dr2.Item("lce_riga").ToString & "| per lavorazioni interne (oppure sulla riga della quantità prodotta per lavorazioni esterne) è richiesto dalla 'contabilità analitica duplice contabile' (causale |" & Causale.ToString & "|, conto |" & tmpCont.ToString & "|, contropartita |" & ContCo.ToString & "|) l'indicazione")
                ' The competence-date rules apply only when tb_concove is set. The TABCOVE
                ' "richiedi date" flag must then equal ac_accperi on both accounts.
                If NTSCInt(dr(0).Item("tb_concove")) <> 0 Then
                    If NTSCStr(dr(0).Item("xx_accperi")).ToUpper <> dttAnagca.Rows(0).Item("ac_accperi").ToString.ToUpper Or
                    NTSCStr(dr(0).Item("xx_accperi")).ToUpper <> dttAnagca2.Rows(0).Item("ac_accperi").ToString.ToUpper Then
                        'Quello sopra è il campo 'Richiedi date' della personalizzazione per conto
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272899189072265, " del 'RICHIEDI DATE' non è lo stesso sui conti coinvolti (conto CG |" & conto.ToString & "|)."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        ' Both accounts share the same flag here, so the main account's value
                        ' decides the rule. "S" (period) needs start date different from end date.
                        ' "D" has no check. "N" needs the start date equal to the document date.
                        ' Dates are compared as short date strings, so times are ignored: with
                        ' "S", 01/03 to 01/03 fails.
                        Select Case dttAnagca.Rows(0).Item("ac_accperi").ToString.ToUpper
                            Case "S"
                                If NTSCDate(drEC(0).Item("ec_datini")).ToShortDateString = NTSCDate(drEC(0).Item("ec_datfin")).ToShortDateString Then
                                    Dim strMsg As String = ""
                                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272899369873047, " della data inizio competenza DEVE essere DIVERSA dalla data di fine competenza sulla riga di carico (i conti di CA sono gestiti a PERIODO di competenza economica)."))
                                    ThrowRemoteEvent(e2)
                                    Return False
                                End If
                            Case "D"

                            Case "N"
                                If NTSCDate(drEC(0).Item("ec_datini")).ToShortDateString <> NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString Then
                                    Dim strMsg As String = ""
                                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272899354755859, " della data inizio competenza DEVE essere uguale alla data del documento sulla riga di carico (i conti di CA non gestiscono le date di competenza economica)."))
                                    ThrowRemoteEvent(e2)
                                    Return False
                                End If

                        End Select
                    End If
                End If
                ' For subcontractors, centre, job and line/family come from the load row of the
                ' product; otherwise they come from the processing row. Each branch either returns
                ' False or assigns cod_cen, cod_comm and cod_cfam, so these always describe the
                ' current row.
                If bTerzista Then
                    ' A dimension is mandatory if either account flags it "S"; a missing value
                    ' (zero code or blank family) stops the save.
                    If (dttAnagca.Rows(0).Item("ac_richcena").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcena").ToString.ToUpper = "S") And
                NTSCInt(drEC(0).Item("ec_codcena")) = 0 Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 130554421772104307, " del centro di costo/ricavo (da indicare nella riga di carico prodotto)."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_cen = NTSCInt(drEC(0).Item("ec_codcena"))
                    End If
                    If (dttAnagca.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S") And
                NTSCInt(drEC(0).Item("ec_commeca")) = 0 Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 130554421792030174, " della commessa (da indicare nella riga di carico prodotto)."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_comm = NTSCInt(drEC(0).Item("ec_commeca"))
                    End If

                    If (dttAnagca.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S") And
                NTSCStr(drEC(0).Item("ec_codcfam")).Trim = "" Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 130554421811861778, " della linea/famiglia (da indicare nella riga di carico prodotto)."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_cfam = NTSCStr(drEC(0).Item("ec_codcfam")).Trim
                    End If

                Else
                    If (dttAnagca.Rows(0).Item("ac_richcena").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcena").ToString.ToUpper = "S") And
                NTSCInt(dr2.Item("lce_codcena")) = 0 Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272899334677734, " del centro di costo/ricavo ."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_cen = NTSCInt(dr2.Item("lce_codcena"))
                    End If
                    If (dttAnagca.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S") And
                NTSCInt(dr2.Item("lce_commeca")) = 0 Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271271537568359, " della commessa."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_comm = NTSCInt(dr2.Item("lce_commeca"))
                    End If
                    If (dttAnagca.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S") And
                NTSCStr(dr2.Item("lce_codcfam")).Trim = "" Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271271521406250, " della linea/famiglia."))
                        ThrowRemoteEvent(e2)
                        Return False
                    Else
                        cod_cfam = NTSCStr(dr2.Item("lce_codcfam")).Trim
                    End If
                End If

                ' Division is always taken from the load row, whichever document type applies.
                If dttAnagca.Rows(0).Item("ac_richdivi").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richdivi").ToString.ToUpper = "S" Then
                    If NTSCInt(drEC(0).Item("ec_coddivi")) = 0 Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271280809033203, " della divisione (da indicare nella riga di carico prodotto)."))
                        ThrowRemoteEvent(e2)
                        Return False
                    End If
                End If
                ' The CA customer is a header value, so a single missing et_codcli fails on the
                ' first row whose accounts demand it.
                If (dttAnagca.Rows(0).Item("ac_richcli").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richcli").ToString.ToUpper = "S") And
                NTSCInt(dttET.Rows(0).Item("et_codcli")) = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129271271822451172, "ATTENZIONE. la gestione della 'contabilità analitica duplice contabile' richiede l'indicazione del cliente di CA in testata documento (il dato è richiesto dalla contropartita di CA indicata sulla riga |" & dr2.Item("lce_riga").ToString & "|."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                ' The plant requirement is met through the warehouse: its TABMAGA row must have
                ' tb_codstab different from "0". The row must exist for ec_magaz, since index 0 is
                ' read directly.
                If dttAnagca.Rows(0).Item("ac_richstab").ToString.ToUpper = "S" Or
                dttAnagca2.Rows(0).Item("ac_richstab").ToString.ToUpper = "S" Then
                    If dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(drEC(0).Item("ec_magaz")).ToString)(0).Item("tb_codstab").ToString = "0" Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271328593291015, " dello stabilimento/filiale/negozio ma nella tabella dei magazzini, per i magazzini indicati nella riga in analisi, non è riportato tale dato."))
                        ThrowRemoteEvent(e2)
                        Return False

                    End If
                End If

                ' Since And binds tighter than Or, the inner test is true when any other dimension
                ' is both filled and not "N" on at least one account, or when either account does
                ' not mark the article "N". Only then must a filled-in centre be of type "P" or
                ' "*", as returned by GetTipcenaCa2.
                If cod_cen <> 0 And
                (dttAnagca.Rows(0).Item("ac_richcena").ToString.ToUpper <> "N" Or
                dttAnagca2.Rows(0).Item("ac_richcena").ToString.ToUpper <> "N") Then
                    If cod_comm <> 0 And
                    (dttAnagca.Rows(0).Item("ac_richcomm").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richcomm").ToString.ToUpper <> "N") Or
                    cod_cfam.Trim <> "" And
                    (dttAnagca.Rows(0).Item("ac_richcfam").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richcfam").ToString.ToUpper <> "N") Or
                    NTSCInt(drEC(0).Item("ec_coddivi")) <> 0 And
                    (dttAnagca.Rows(0).Item("ac_richdivi").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richdivi").ToString.ToUpper <> "N") Or
                    NTSCInt(dttET.Rows(0).Item("et_codcli")) <> 0 And
                    (dttAnagca.Rows(0).Item("ac_richcli").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richcli").ToString.ToUpper <> "N") Or
                    NTSCInt(dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(drEC(0).Item("ec_magaz")).ToString)(0).Item("tb_codstab")) <> 0 And
                    (dttAnagca.Rows(0).Item("ac_richstab").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richstab").ToString.ToUpper <> "N") Or
                    (dttAnagca.Rows(0).Item("ac_richarti").ToString.ToUpper <> "N" Or
                    dttAnagca2.Rows(0).Item("ac_richarti").ToString.ToUpper <> "N") Then
                        tipcena = oCldBoll.GetTipcenaCa2(strDittaCorrente, cod_cen)
                        If tipcena <> "P" And tipcena <> "*" Then
                            Dim strMsg As String = ""
                            Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129350903763222657, "ATTENZIONE: Riga di lavorazione |" & dr2.Item("lce_rigaa").ToString & "| collegata alla riga di carico |" & dr2.Item("lce_riga").ToString & "| per lavorazioni interne (oppure sulla riga della quantità prodotta per lavorazioni esterne):" & vbCrLf &
                                                               "se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo (e tale dato risulta obbligatorio o facontativo nell'anagrafica del sottoconto di CA|" & dttAnagca.Rows(0).Item("ac_conto").ToString & "| / |" & dttAnagca2.Rows(0).Item("ac_conto").ToString & "|) l'eventuale centro indicato deve essere di tipo 'Principale'"))
                            ThrowRemoteEvent(e2)
                            Return False
                        End If
                    End If
                End If
            Next
            ' The caches are emptied here so that dttAnagca can be reused for the TABCACA row.
            ' This also makes the second loop reload dttAnagca2 instead of trusting an account
            ' from the first loop.
            dttAnagca.Clear()
            dttAnagca2.Clear()
            ' The produced-quantity causal must be set in the company CA settings. Its TABCACA row
            ' must have tb_dval = "N" (moves no value) and tb_dqtapr = "S" (asks for product
            ' quantity). These checks run once per document, and only if no processing row failed.
            If NTSCInt(dttPecx.Rows(0).Item("tb_cauqtapro")) = 0 Then
                Dim strMsg As String = ""
                Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129271310695673828, "ATTENZIONE: il documento di produzione dovrà registrare la 'Contabilità analitica duplice contabile' ma in 'personalizzazione CA per ditta' non è indicata la causale da utilizzare per rilevare la quantità prodotta."))
                ThrowRemoteEvent(e2)
                Return False
            Else
                oCldBoll.ValCodiceDb(NTSCInt(dttPecx.Rows(0).Item("tb_cauqtapro")).ToString, strDittaCorrente, "TABCACA", "N", "", dttAnagca, "", "", "")
                If NTSCStr(dttAnagca.Rows(0).Item("tb_dval")).ToUpper <> "N" Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129271311904072265, "ATTENZIONE: il documento di produzione dovrà registrare la 'Contabilità analitica duplice contabile' e in 'personalizzazione CA per ditta' deve essere indicata una causale da utilizzare per rilevare la quantità prodotta che non movimenta il VALORE."))
                    ThrowRemoteEvent(e2)
                    Return False
                Else
                    If NTSCStr(dttAnagca.Rows(0).Item("tb_dqtapr")).ToUpper <> "S" Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129272852645185547, "ATTENZIONE: il documento di produzione dovrà registrare la 'Contabilità analitica duplice contabile' e in 'personalizzazione CA per ditta' deve essere indicata una causale da utilizzare per rilevare la quantità prodotta che ha spuntato 'Richiesta quantità prodotto'."))
                        ThrowRemoteEvent(e2)
                        Return False
                    End If
                End If
            End If
            dttAnagca.Clear()
            ' The second pass covers load rows with a non-zero existence flag and a non-zero
            ' quantity, ordered by row number. These are the rows whose produced quantity is
            ' recorded in CA.
            arDR = dttEC.Select("xxo_esist <> 0 AND ec_quant <> 0", "ec_riga")
            For livello2 = 0 To arDR.Length - 1
                If NTSCDec(arDR(livello2).Item("xxo_esist")) = 0 Then Continue For
                tmpCaus = NTSCInt(arDR(livello2).Item("ec_controp"))
                tmpCont = 0
                dr = dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & tmpCaus.ToString)
                'se il codice non è di tipo di tipo CA (T.Co. Tab. causali mag - Nomi colonne A.Gen. - conto da rilevare), salto ugualmente il controllo
                'Xck Flci <> "NNNN" il controllo si può fare perché sul conto è prevista un alimentazione automatica
                If NTSCStr(dr(0).Item("xx_flci")).Trim = "" And
                NTSCInt(dr(0).Item("tb_concova2")) = 0 Then
                    Continue For
                End If
                conto = NTSCInt(dr(0).Item("tb_concove"))
                ContCo = NTSCInt(dr(0).Item("tb_concova2"))

                If ContCo = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129271302611542968, "ATTENZIONE: il carico da produzione deve rilevare in CA la quantità prodotta ma nella tabella delle contropartite vendite, per il codice |" & tmpCaus.ToString & "| non è indicata la contropartita '2' da utilizzare"))
                    ThrowRemoteEvent(e2)
                    Return False

                End If

                ' Same reload-on-change cache as in the first loop, now keyed on the tb_concova2
                ' account.
                If dttAnagca2.Rows.Count = 0 Then
                    oCldBoll.ValCodiceDb(ContCo.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca2, "", "", "")
                Else
                    If NTSCInt(dttAnagca2.Rows(0).Item("ac_conto")) <> ContCo Then
                        oCldBoll.ValCodiceDb(ContCo.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagca2, "", "", "")
                    End If
                End If

                RigaC = oApp.Tr(Me, 129271343103164062, "ATTENZIONE. Sulla riga |" & arDR(livello2).Item("ec_riga").ToString & "|, per la rilevazione della quantità prodotta sul conto |" & ContCo.ToString & "|, è richiesto dalla 'contabilità analitica duplice contabile' l'indicazione")
                ' Only the single produced-quantity account is consulted here, with no cross-check
                ' against a second account. The date rules per flag are the same as in the first
                ' loop.
                Select Case dttAnagca2.Rows(0).Item("ac_accperi").ToString.ToUpper
                    Case "S"
                        If NTSCDate(arDR(livello2).Item("ec_datini")).ToShortDateString = NTSCDate(arDR(livello2).Item("ec_datfin")).ToShortDateString Then
                            Dim strMsg As String = ""
                            Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272909602275390, " che la data inizio competenza sia DIVERSA dalla data di fine competenza sulla riga di carico (il conto di CA è gestito a PERIODO di competenza economica)."))
                            ThrowRemoteEvent(e2)
                            Return False
                        End If
                    Case "D"

                    Case "N"
                        If NTSCDate(arDR(livello2).Item("ec_datini")).ToShortDateString <> NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString Then
                            Dim strMsg As String = ""
                            Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129272909585556640, " che la data inizio competenza sia UGUALE alla data del documento sulla riga di carico (il conto di CA non è gestito a data di competenza economica)."))
                            ThrowRemoteEvent(e2)
                            Return False
                        End If
                End Select
                ' Each dimension is mandatory only when this account marks it "S". All values come
                ' from the load row itself, apart from the customer (header) and the plant
                ' (warehouse table).
                If dttAnagca2.Rows(0).Item("ac_richcena").ToString.ToUpper = "S" And
                NTSCInt(arDR(livello2).Item("ec_codcena")) = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271341656464843, " del centro di costo/ricavo."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                If dttAnagca2.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S" And
                NTSCInt(arDR(livello2).Item("ec_commeca")) = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271341640703125, " della commessa."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                If dttAnagca2.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S" And
                NTSCStr(arDR(livello2).Item("ec_codcfam")).Trim = "" Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271341624296875, " della linea/famiglia."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                If dttAnagca2.Rows(0).Item("ac_richdivi").ToString.ToUpper = "S" And
                NTSCInt(arDR(livello2).Item("ec_coddivi")) = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271341685263672, " della divisione."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                If dttAnagca2.Rows(0).Item("ac_richcli").ToString.ToUpper = "S" And
                NTSCInt(dttET.Rows(0).Item("et_codcli")) = 0 Then
                    Dim strMsg As String = ""
                    Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129271341712861328, "ATTENZIONE. la gestione della 'contabilità analitica duplice contabile' richiede l'indicazione del cliente di CA in testata documento (il dato è richiesto dalla contropartita di CA indicata sulla riga |" & arDR(livello2).Item("ec_riga").ToString & "|)."))
                    ThrowRemoteEvent(e2)
                    Return False

                End If
                If dttAnagca2.Rows(0).Item("ac_richstab").ToString.ToUpper = "S" Then
                    If dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(arDR(livello2).Item("ec_magaz")).ToString)(0).Item("tb_codstab").ToString = "0" Then
                        Dim strMsg As String = ""
                        Dim e2 As New NTSEventArgs(strMsg, RigaC & oApp.Tr(Me, 129271341737255859, " dello stabilimento/filiale/negozio ma nella tabella dei magazzini, per i magazzini indicati nella riga in analisi, non è riportato tale dato."))
                        ThrowRemoteEvent(e2)
                        Return False

                    End If
                End If

                ' Mirrors the centre-type rule of the first loop for this one account: a filled-in
                ' centre not marked "N" must be "P" or "*". That applies when any other allowed
                ' dimension is filled or the article is not "N".
                If NTSCInt(arDR(livello2).Item("ec_codcena")) <> 0 And
                dttAnagca2.Rows(0).Item("ac_richcena").ToString.ToUpper <> "N" Then
                    If NTSCInt(arDR(livello2).Item("ec_commeca")) <> 0 And
                    dttAnagca2.Rows(0).Item("ac_richcomm").ToString.ToUpper <> "N" Or NTSCStr(arDR(livello2).Item("ec_codcfam")).Trim <> "" And
                    dttAnagca2.Rows(0).Item("ac_richcfam").ToString.ToUpper <> "N" Or NTSCInt(arDR(livello2).Item("ec_coddivi")) <> 0 And
                    dttAnagca2.Rows(0).Item("ac_richdivi").ToString.ToUpper <> "N" Or NTSCInt(dttET.Rows(0).Item("et_codcli")) <> 0 And
                    dttAnagca2.Rows(0).Item("ac_richcli").ToString.ToUpper <> "N" Or NTSCInt(dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(arDR(livello2).Item("ec_magaz")).ToString)(0).Item("tb_codstab")) <> 0 And
                    dttAnagca2.Rows(0).Item("ac_richstab").ToString.ToUpper <> "N" Or dttAnagca2.Rows(0).Item("ac_richarti").ToString.ToUpper <> "N" Then
                        tipcena = oCldBoll.GetTipcenaCa2(strDittaCorrente, NTSCInt(arDR(livello2).Item("ec_codcena")))
                        If tipcena <> "P" And tipcena <> "*" Then
                            Dim strMsg As String = ""
                            Dim e2 As New NTSEventArgs(strMsg, oApp.Tr(Me, 129351479827119140, "ATTENZIONE (riga |" & arDR(livello2).Item("ec_riga").ToString & "| relativa a quantità prodotta): se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo (e tale dato risulta obbligatorio o facontativo nell'anagrafica del sottoconto di CA|" & dttAnagca2.Rows(0).Item("ac_conto").ToString & "|) l'eventuale centro indicato deve essere di tipo 'Principale'"))
                            ThrowRemoteEvent(e2)
                            Return False
                        End If
                    End If
                End If
            Next
            ' Reached only when every processing row, the produced-quantity causal and every
            ' produced-quantity row have passed.
            Return True
        Catch ex As Exception
            ' After GestErr the function ends without a Return, so any exception makes it yield
            ' False.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, including each early Return False, so no cached account rows
            ' outlive the call.
            dttAnagca.Clear()
            dttAnagca2.Clear()

        End Try
    End Function

#End Region
End Class
