' Checks a document's footer amounts before it is saved, when analytic accounting is active. The
' method looks at each footer amount in turn: transport, collection and packing costs, free goods,
' allowances, two payments, a generic customer/supplier account, and stamps. For each non-zero
' amount it finds the company counter-entry code and then the analytic accounts linked to it. It
' checks that those accounts exist, agree with each other, and have every analytic dimension they
' require filled in on the document header. The first failed check sends a message through
' ThrowRemoteEvent and returns False. It returns True only if every amount passes.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports SytaVan.CLV__LIC
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Reads the header from Me.dttET row 0, the counter-entry lookup from dsTabcove, and the
    ''' warehouses from dsTabmaga. Each branch reads row 0 of the tables it loads without checking
    ''' the row count. An exception from that is handled by the Catch, and the method then returns
    ''' False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckCa2_SpesePiede() As Boolean

        ' Filled once before the loop with code "1" from TABPEVE. It supplies the tb_contr*
        ' columns used when bDocEmesso is True.
        Dim dttCont As New DataTable
        ' Filled once from TABPEAC with code "1". It supplies the tb_acontr* columns used when
        ' bDocEmesso is False.
        Dim dttContAC As New DataTable
        ' Holds two kinds of row. In cases 5 and 8 it gets TABPAGA rows, and in the causal lookup
        ' it gets the TABTPBF row. That is why it is cleared straight after the TABTPBF read.
        Dim dttPaga As New DataTable
        Dim dttAnagcaCont As New DataTable
        Dim dttAnagcaContgiro As New DataTable
        Dim intJ As Integer = 0
        Dim strMess As String = ""
        Dim decValue As Decimal = 0
        Dim intCaConcLin As Integer = 0
        ' -1 means the causal has not been loaded yet. It is read at most once for each call, at
        ' the first amount that actually needs analytic posting.
        Dim intCausBoll As Integer = 0
        Dim intCaConcLinCpart As Integer = 0
        Dim intCaConcLinGir As Integer = 0
        Dim intCaCausLin As Integer = 0
        Dim strTipCena As String = ""


        Try

            oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", dttCont, "", "", "")

            oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", "", dttContAC, "", "", "")

            intCausBoll = -1
            intJ = 0
            ' Each pass of the loop handles one footer amount by index. The Select below sets
            ' strMess (text reused in every error), decValue (the amount) and intCaConcLin (the
            ' counter-entry code after CoveAggControp).
            While intJ <= 9

                Select Case intJ

                    Case 0
                        strMess = oApp.Tr(Me, 129270495053027343, "sono indicate delle spese di trasporto")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_speacc"))
                        If Me.bDocEmesso = True Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrriac")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrriac")))
                        End If
                    Case 1
                        strMess = oApp.Tr(Me, 129270495075419922, "sono indicate delle spese di incasso")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_speinc"))
                        If Me.bDocEmesso = True Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrriin")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrriin")))
                        End If
                    Case 2
                        strMess = oApp.Tr(Me, 129270469335175781, "sono indicate delle spese di imballo")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_speimb"))
                        If Me.bDocEmesso = True Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrimba")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrimba")))
                        End If
                    Case 3
                        strMess = oApp.Tr(Me, 129276530325173125, "sono presenti degli omaggi")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_totomag"))
                        If Me.bDocEmesso = True Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contromag")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontromag")))
                        End If
                    Case 4
                        strMess = oApp.Tr(Me, 129277439002314453, "sono presenti degli abbuoni")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_abbuono"))
                        ' The sign of the allowance picks the column, and the sales and purchase
                        ' sides are mirrored. For example, et_abbuono = 5 on an issued document
                        ' reads tb_contrabat. At -5 it reads tb_contrabpa. On the other side, 5
                        ' reads tb_acontrabpa.
                        If decValue > 0 Then
                            If Me.bDocEmesso = True Then
                                intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrabat")))
                            Else
                                intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrabpa")))
                            End If
                        Else
                            If Me.bDocEmesso = True Then
                                intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrabpa")))
                            Else
                                intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrabat")))
                            End If
                        End If
                    Case 5
                        strMess = oApp.Tr(Me, 129276530294372344, "è indicato un incasso/pagamento")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_pagato"))
                        intCaConcLin = 0
                        ' The payment code on the header picks a TABPAGA row, and its tb_concassp
                        ' is used first. If no row is found, or the code maps to 0, the generic
                        ' cash column of the sales or purchase table is used instead. For example,
                        ' et_codpaga 3 whose row has tb_concassp 0 falls back to tb_contrcas.
                        oCldBoll.ValCodiceDb(NTSCInt((Me.dttET.Rows(0).Item("et_codpaga"))).ToString, strDittaCorrente, "TABPAGA", "N", "", dttPaga, "", "", "")
                        If dttPaga.Rows.Count > 0 Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttPaga.Rows(0).Item("tb_concassp")))
                        End If
                        If intCaConcLin = 0 Then
                            If Me.bDocEmesso = True Then
                                intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrcas")))
                            Else
                                intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrcas")))
                            End If
                        End If
                    Case 6
                        strMess = oApp.Tr(Me, 129276531971471953, "è indicato un conto cliente/fornitore generico")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_totdoc"))
                        ' Header type "F" takes the supplier default from dttPecx, and any other
                        ' type takes the customer default.
                        If Me.dttET.Rows(0).Item("xx_tipo").ToString <> "F" Then
                            intCaConcLin = CoveAggControp(NTSCInt(Me.dttPecx.Rows(0).Item("tb_contrclistd")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(Me.dttPecx.Rows(0).Item("tb_contrfornstd")))
                        End If
                        ' Unlike most amounts, a missing generic account here skips the amount
                        ' quietly. The "no counter-entry" error below is not raised.
                        If intCaConcLin = 0 Then GoTo PassaOltre
                    Case 7
                        strMess = oApp.Tr(Me, 129277439230312500, "sono presenti dei bolli")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_bolli"))
                        If Me.bDocEmesso = True Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrribo")))
                        Else
                            intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrribo")))
                        End If
                        ' A zero stamps code also skips quietly instead of raising the missing
                        ' counter-entry error.
                        If intCaConcLin = 0 Then GoTo PassaOltre
                    Case 8
                        strMess = oApp.Tr(Me, 129717926942540762, "è indicato un incasso/pagamento")
                        decValue = NTSCDec(Me.dttET.Rows(0).Item("et_pagato2"))
                        intCaConcLin = 0
                        ' Same lookup and cash fallback as case 5, applied to the second payment
                        ' fields et_pagato2 and et_codpaga2.
                        oCldBoll.ValCodiceDb(NTSCInt((Me.dttET.Rows(0).Item("et_codpaga2"))).ToString, strDittaCorrente, "TABPAGA", "N", "", dttPaga, "", "", "")
                        If dttPaga.Rows.Count > 0 Then
                            intCaConcLin = CoveAggControp(NTSCInt(dttPaga.Rows(0).Item("tb_concassp")))
                        End If
                        If intCaConcLin = 0 Then
                            If Me.bDocEmesso = True Then
                                intCaConcLin = CoveAggControp(NTSCInt(dttCont.Rows(0).Item("tb_contrcas")))
                            Else
                                intCaConcLin = CoveAggControp(NTSCInt(dttContAC.Rows(0).Item("tb_acontrcas")))
                            End If
                        End If
                End Select

                ' A zero amount needs no analytic posting, so nothing more is checked for it, not
                ' even whether a counter-entry exists.
                If decValue = 0 Then GoTo PassaOltre
                ' Reaching here with code 0 means the amount is non-zero but no counter-entry is
                ' set. For example, a transport cost of 10 with tb_contrriac at 0 stops the save
                ' here.
                If intCaConcLin = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277385105439453, "Nel documento |" & strMess & "| ma in personalizzazione acquisti e/o vendite non è indicata la contropartita ditta da utilizzare (con la CA attivata per questa spesa non è possibile utilizzare direttamente il sottoconto)")))
                    Return False
                End If

                ' DataTable.Select filters the in-memory TABCOVE table on the code. An empty
                ' result means the code is set up but missing from the counter-entry table.
                Dim dttrCova() As DataRow = dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & intCaConcLin.ToString)
                If dttrCova.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129278035547041015, "Nel documento |" & strMess & "| ma in personalizzazione acquisti e/o vendite è indicata una contropartita (|" & intCaConcLin.ToString & "|) non presente nella tabella delle 'Contropartite ditta'")))
                    Return False
                End If
                ' A blank xx_flci, or a row with neither tb_concove nor tb_concova, means this
                ' counter-entry is not posted in analytic accounting. All later checks are skipped
                ' for that amount.
                If NTSCStr(dttrCova(0).Item("xx_flci")).Trim = "" Then GoTo PassaOltre
                If NTSCInt(dttrCova(0).Item("tb_concove")) = 0 And NTSCInt(dttrCova(0).Item("tb_concova")) = 0 Then GoTo PassaOltre

                intCaCausLin = NTSCInt(dttrCova(0).Item("tb_concove"))
                ' The TABTPBF row for the header's et_tipobf supplies the analytic causal. Because
                ' intCausBoll is no longer -1 afterwards, later amounts reuse it without another
                ' read.
                If intCausBoll = -1 Then
                    oCldBoll.ValCodiceDb(NTSCInt(Me.dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", "", dttPaga, "", "", "")
                    intCausBoll = NTSCInt(dttPaga.Rows(0).Item("tb_codcacadd"))
                    dttPaga.Clear()
                    If intCausBoll = 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129276581815524688, "ATTENZIONE: il documento contiene delle spese di piede da rilevare in CA ma nell'anagrafica del tipo bolla/fattura non è stata indicata la causale di CA da utilizzare")))
                        Return False
                    End If
                End If

                ' tb_concova is the analytic account for the amount. It must be non-zero and must
                ' exist in ANAGCA, whose row is then used for every dimension check.
                intCaConcLinCpart = NTSCInt(dttrCova(0).Item("tb_concova"))
                If intCaConcLinCpart = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277401522333984, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica ma in 'Contropartite ditta', per il codice |" & intCaConcLin.ToString & "|, non è stato indicato il conto CA da utilizzare")))
                    Return False
                End If

                oCldBoll.ValCodiceDb(intCaConcLinCpart.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagcaCont, "", "", "")
                If dttAnagcaCont Is Nothing OrElse dttAnagcaCont.Rows.Count = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132689057614276591, "ATTENZIONE. Il conto |" & NTSCStr(intCaConcLinCpart) & "| collegato alla contropartita |" & NTSCStr(intCaConcLin) & "| non esiste nel Piano dei Conti di Contabilità Analitica.")))
                    Return False
                End If

                ' For indexes 3 to 6, the second account is the same account: the same table
                ' object is assigned, so the paired checks compare the account with itself. The
                ' other indexes need a separate account, tb_concovag, which must be non-zero and
                ' found in ANAGCA.
                Select Case intJ
                    Case 3, 4, 5, 6
                        intCaConcLinGir = intCaConcLinCpart
                        dttAnagcaContgiro = dttAnagcaCont
                    Case Else
                        intCaConcLinGir = NTSCInt(dttrCova(0).Item("tb_concovag"))
                        If intCaConcLinGir = 0 Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277401589609375, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica ma in 'Contropartite ditta', per il codice |" & intCaConcLin.ToString & "|, non è stato indicato il conto di 'giro' da utilizzare")))
                            Return False
                        End If

                        oCldBoll.ValCodiceDb(intCaConcLinGir.ToString, strDittaCorrente, "ANAGCA", "N", "", dttAnagcaContgiro, "", "", "")
                        If dttAnagcaContgiro Is Nothing OrElse dttAnagcaContgiro.Rows.Count = 0 Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132689059393320644, "ATTENZIONE. Il conto |" & NTSCStr(intCaConcLinGir) & "| non esiste nel Piano dei Conti di Contabilità Analitica.")))
                            Return False
                        End If

                End Select
                ' The two accounts must have the same ac_accperi setting, compared without regard
                ' to case.
                If dttAnagcaCont.Rows(0).Item("ac_accperi").ToString.ToUpper <> dttAnagcaContgiro.Rows(0).Item("ac_accperi").ToString.ToUpper Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129273902500107421, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) ma sui conti il campo 'Richiedi date' non hanno la stessa impostazione, oppure sono settati a 'Periodo competenza economica'")))
                    Return False
                End If

                ' Each dimension check has the same pattern. The dimension is required if either
                ' account marks it "S", and the save fails if the header field is empty. For
                ' example, the main account at "S", the second at "N" and et_codcena 0 returns
                ' False here.
                If (dttAnagcaCont.Rows(0).Item("ac_richcena").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richcena").ToString.ToUpper = "S") And NTSCInt(Me.dttET.Rows(0).Item("et_codcena")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270466593515625, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione del centro di costo/ricavo, ma nella testata del documento non è stato indicato nessun centro di CA.")))
                    Return False
                End If
                If (dttAnagcaCont.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richcomm").ToString.ToUpper = "S") And NTSCInt(Me.dttET.Rows(0).Item("et_commeca")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270467749023437, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione della commessa, ma nella testata del documento non è stata indicata nessuna commessa di CA.")))
                    Return False
                End If

                ' The family code is text, so empty means blank after Trim rather than zero.
                If (dttAnagcaCont.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richcfam").ToString.ToUpper = "S") And NTSCStr(Me.dttET.Rows(0).Item("et_codcfam")).Trim = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270478624580078, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione della linea/famiglia, ma nella testata del documento non è stata indicata nessuna linea/famiglia di CA.")))
                    Return False
                End If

                If (dttAnagcaCont.Rows(0).Item("ac_richdivi").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richdivi").ToString.ToUpper = "S") And NTSCInt(Me.dttET.Rows(0).Item("et_coddivi")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270478593066406, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione della divisione, ma nella testata del documento non è stata indicata nessuna divisione di CA.")))
                    Return False
                End If

                If (dttAnagcaCont.Rows(0).Item("ac_richcli").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richcli").ToString.ToUpper = "S") And NTSCInt(Me.dttET.Rows(0).Item("et_codcli")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270478578027343, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione del cliente, ma nella testata del documento non è stato indicato nessun cliente di CA.")))
                    Return False
                End If

                ' The branch is read through the header's main warehouse. First the warehouse must
                ' be set, and then its TABMAGA row must have a tb_codstab other than "0". If no
                ' TABMAGA row matches, Select(...)(0) throws, and the Catch returns False.
                If dttAnagcaCont.Rows(0).Item("ac_richstab").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richstab").ToString.ToUpper = "S" Then
                    If NTSCInt(Me.dttET.Rows(0).Item("et_magaz")) = 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270495146621093, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione dello stabilimento/filiale/negozio, ma nella testata del documento non è stato indicato il magazzino principale / magazzino di carico da cui prelevare tale informazione.")))
                        Return False
                    Else
                        If dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(Me.dttET.Rows(0).Item("et_magaz")).ToString())(0).Item("tb_codstab").ToString() = "0" Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270477078359375, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione dello stabilimento/filiale/negozio, ma nella testata del documento, sul magazzino principale (|" & Me.dttET.Rows(0).Item("et_magaz").ToString & "|) non è stato indicato nessuno stabilimento/filiale/negozio di CA.")))
                            Return False
                        End If
                    End If
                End If

                ' Footer amounts have no article. So if either account marks the article dimension
                ' "S", the check always fails, whatever the header holds.
                If dttAnagcaCont.Rows(0).Item("ac_richarti").ToString.ToUpper = "S" Or dttAnagcaContgiro.Rows(0).Item("ac_richarti").ToString.ToUpper = "S" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270478559462890, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica (conto |" & intCaConcLinCpart & "|, contropartita |" & intCaConcLinGir.ToString & "|) è richiesta l'indicazione dell'articolo, ma negli importi di piede non è possibile utilizzare conti che richiedono tale informazione.")))
                    Return False
                End If

                ' Applies only when a centre is given and at least one account allows it (its flag
                ' is not "N"). If any other dimension is also given and allowed, the centre's type
                ' must be "P" or "*".
                If NTSCInt(Me.dttET.Rows(0).Item("et_codcena")) <> 0 And (dttAnagcaCont.Rows(0).Item("ac_richcena").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richcena").ToString.ToUpper <> "N") Then
                    ' And/Or do not short-circuit. The TABMAGA lookup for et_magaz follows an
                    ' AndAlso, so it runs only when the branch is not "N" on at least one
                    ' account.
                    If NTSCInt(Me.dttET.Rows(0).Item("et_commeca")) <> 0 And (dttAnagcaCont.Rows(0).Item("ac_richcomm").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richcomm").ToString.ToUpper <> "N") Or
                        NTSCStr(Me.dttET.Rows(0).Item("et_codcfam")).Trim <> "" And (dttAnagcaCont.Rows(0).Item("ac_richcfam").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richcfam").ToString.ToUpper <> "N") Or
                        NTSCInt(Me.dttET.Rows(0).Item("et_coddivi")) <> 0 And (dttAnagcaCont.Rows(0).Item("ac_richdivi").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richdivi").ToString.ToUpper <> "N") Or
                        (dttAnagcaCont.Rows(0).Item("ac_richstab").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richstab").ToString.ToUpper <> "N") AndAlso NTSCInt(dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(Me.dttET.Rows(0).Item("et_magaz")).ToString())(0).Item("tb_codstab")) <> 0 Or
                       NTSCInt(Me.dttET.Rows(0).Item("et_codcli")) <> 0 And (dttAnagcaCont.Rows(0).Item("ac_richcli").ToString.ToUpper <> "N" Or dttAnagcaContgiro.Rows(0).Item("ac_richcli").ToString.ToUpper <> "N") Then

                        ' GetTipcenaCa2 looks up the type of the header's centre for the current
                        ' company. Any result other than "P" or "*" returns False.
                        strTipCena = oCldBoll.GetTipcenaCa2(strDittaCorrente, NTSCInt(Me.dttET.Rows(0).Item("et_codcena")))
                        If strTipCena <> "P" And strTipCena <> "*" Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129351482687187500, "ATTENZIONE. Nel documento |" & strMess & "| da rilevare in contabilità analitica: se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo (e tale dato risulta obbligatorio o facontativo nell'anagrafica del sottoconto di CA |" & dttAnagcaCont.Rows(0).Item("ac_conto").ToString & "| / |" & dttAnagcaContgiro.Rows(0).Item("ac_conto").ToString & "|) l'eventuale centro indicato deve essere di tipo 'Principale'")))
                            Return False
                        End If
                    End If
                End If

' Every skipped amount jumps here, so the index moves on and the next amount is checked. VB labels
' are not case-sensitive, so GoTo PassaOltre reaches this label.
Passaoltre:
                intJ += 1
            End While

            ' Reached only after the loop finishes with no failed check.
            Return True

        Catch ex As Exception
            ' GestErr reports the exception. Control then runs the Finally and falls through to
            ' the final Return False.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, including the early Return False paths and errors. It clears the
            ' local tables so their rows are not kept after the call.
            dttPaga.Clear()
            dttCont.Clear()
            dttContAC.Clear()
            dttAnagcaCont.Clear()
            dttAnagcaContgiro.Clear()
        End Try
        ' Reached only after an exception has been handled, because every other path returns
        ' inside the Try.
        Return False
    End Function

End Class
