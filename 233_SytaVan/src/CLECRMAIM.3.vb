Imports SytaVan.CLN__STD
Imports System.Data
Imports System.IO

Partial Public Class CLECRMAIM
	Inherits CLE__WORD

	Public Overridable Function GeneraFile(ByVal strModello As String, ByVal strDtElab As String, ByVal strSendOggetto As String, ByVal bSendRiceviconferma As Boolean, ByRef strSendErrors As String, _
	   ByVal bStawGeneraOpportun As Boolean, _
	   ByVal bStawGeneraCract As Boolean, _
	   ByVal strElseTipocl As String, _
	   ByVal bStawckRuolodest As Boolean, _
	   ByVal bStawckDestconruolo As Boolean, _
	   ByVal strStawOp_Oggetto As String, _
	   ByVal strStawOp_Codart As String, _
	   ByVal lStawOp_Opinc As Integer, _
	   ByVal nStawOp_Codperv As Integer, _
	   ByVal nStawOp_Codtopp As Integer, _
	   ByVal nStawOp_Codcamp As Integer, _
	   ByVal strStawCa_Oggetto As String, _
	   ByVal nStawCa_Codtaco As Integer, _
	   ByVal strStawCa_Dataperv As String, _
	   ByVal dStawCa_Oraprev As Decimal, _
	   ByVal lStawCa_Opincpr As Integer, _
	   ByVal lModuliDittaDitt As Integer, _
	   ByVal lModuliExtDittaDitt As Integer, _
	   ByVal bStawScriviCract As Boolean, _
	   ByVal strStawCodruolo As String, _
	   ByVal stredTb_codmaim As String, _
	   ByVal strcbTb_tipoaz As String, _
	   ByVal strcbTb_usaemfax As String, _
	   ByVal bckTb_modsostm As Boolean, _
	   ByVal stredTb_messacc As String, _
	   ByVal bckTb_stampa As Boolean, _
	   ByVal bckTb_assopppro As Boolean, _
	   ByVal bckTb_assattpro As Boolean, _
	   ByVal stredTb_opnomeinc As String, _
	   ByVal stredTb_capopincpr As String, _
	   ByVal strTestoSempliceHtml As String, _
	   ByVal bModaleOutlook As Boolean, _
	   ByVal strcbTb_tptesto As String, _
	   ByVal lModuliSupDittaDitt As Integer, _
	   ByVal stredTb_opnomitt As String) As Boolean
		' ---------------------------------------------------------------------------------------------------------------
		' Funzione		: Genera lista documenti
		' Ritorno		: Boolean: TRUE = elaborazione eseguita con successo
		'					 			FALSE = errore durante l'elaborazione
		' ---------------------------------------------------------------------------------------------------------------
        Dim dtMail As New DataTable 'datatable nella quale inserire le e-mail
		' lCont and nrowMail are reused as loop counters in several unrelated loops.
		Dim lCont, lPos, I As Integer
        Dim nrowMail As Integer = 0
        lCont = 0
        Dim dtProprieta As New DataTable
        Dim dtsWScrivi As New DataTable
        Dim bStampaAlternativa As Boolean
        Dim strNomeIniziale As String
        Dim strNomeCampo As String
        Dim dsMaimall As DataSet = Nothing
        Dim strPathFileAlle As String = ""
        Dim strNomeStampa As String = ""
        Dim lPosFine As Integer
        Dim y As String = ""
        Dim dtPropEx As New DataTable
        bStampaAlternativa = False
        Dim oReader As StreamReader
        Dim bAddColInMail As Boolean
        Dim strSendTipol As String = ""
        Dim strExt As String = ""
        Dim obj As Object = Nothing
        Dim strErr As String = ""

        Dim strOldUser As String = ""
        Try
            ' Saved so the Finally block can put it back. Everything between here and the send,
            ' including the .htm file read below, uses the name as it is at that moment.
            strOldUser = oApp.User.Nome

            bStawGeneraOpportunMaim = bStawGeneraOpportun 'serve alla fine elaborazione e al generacract
            bStawGeneraCractMaim = bStawGeneraCract 'serve alla fine elaborazione e al generacract 
            lModuliDittaDittMaim = lModuliDittaDitt 'serve alla fine elaborazione e al generacract
            lModuliExtDittaDittMaim = lModuliExtDittaDitt 'serve alla fine elaborazione e al generacract
            lModuliSupDittaDittMaim = lModuliSupDittaDitt
            bStawckRuolodestMaim = bStawckRuolodest 'serve alla fine elaborazione e al generacract
            bStawckDestconruoloMaim = bStawckDestconruolo 'serve alla fine elaborazione e al generacract
            bStawScriviCractMaim = bStawScriviCract 'serve alla fine elaborazione e al generacract

            strDtElabMaim = strDtElab
            strSendTipoMaim = strcbTb_tipoaz 'gestione send

            stredTb_messacc = NTSCStr(stredTb_messacc)

            ' A failed pre-check returns False before any file, query or Word work.
            If TestPreElabora(bckTb_modsostm, strModello) = False Then
                Return False
            End If
            If strcbTb_tptesto = "H" Then 'se e-mail inviata in formato HTML
                'controllo presenza immagini nella stringa messaggio
                Dim nStrPos As Integer = 0
                While True
                    'cerco la posizione della stringa nel messaggio
                    nStrPos = stredTb_messacc.IndexOf("file://", nStrPos)
                    If nStrPos = -1 Then 'non ci sono più immagini
                        Exit While
                    End If
                    Dim nEndStrPos As Integer 'cerco la posizione della fine dell'immagine (ultimo carattere)
                    ' A reference ends at the next double quote, so it must sit inside a
                    ' double-quoted attribute. Without a closing quote the scan stops and the
                    ' remaining references are not checked.
                    nEndStrPos = stredTb_messacc.IndexOf(Chr(34), nStrPos)
                    If nEndStrPos = -1 Then
                        'internal error: file not found. immagine non visualizzata nel messaggio
                        Exit While
                    Else
                        Dim nPathImg As String 'salvo il path completo dell'immagine

                        nPathImg = stredTb_messacc.Substring(nStrPos, nEndStrPos - nStrPos)
                        ' Only %20 is decoded; any other percent escape stays in the path that
                        ' File.Exists checks.
                        nPathImg = nPathImg.Replace("%20", " ")
                        'Controllo la presenza dei : nel path eccetto le due dell'intestazione
                        If nPathImg.IndexOf(":"c) <> nPathImg.LastIndexOf(":"c) Then

                            nPathImg = nPathImg.Replace("file:", "").Trim(New Char() {"/"c})

                        Else
                            nPathImg = nPathImg.Replace("file:", "") 'mi salvo il path dell'immagine senza intestazione e barre
                        End If

                        ' One missing image aborts the whole run before Word is opened or anything
                        ' is generated.
                        If Not System.IO.File.Exists(nPathImg) Then
                            Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130142105226508623, "File |" & nPathImg & "| non trovato. Impossibile continuare con l'elaborazione")))
                            Return False
                        End If
                        ' Moves past the current match so the next IndexOf finds the following
                        ' reference, not the same one.
                        nStrPos = nStrPos + "file://".Length
                    End If
                End While
            End If


            'Apro la query di stampa
            strQuery = GetQueryStampaWord(strCodLSel)
            ' An empty query ends the run with False and no message.
            If strQuery = "" Then
                Return False
            End If

            'Apro cursore con le proprietà del modello
            'questo cursore contiene solo il campo Codiceprop con valore FileContentModel. 
            'inserisco nella proprieta il contenuto delle due tabelle content
            If strModello <> "" Then GetProprietaDot(strModello, dtProprieta)
            'inserisce nel dataset dsMaimall il set di Maimalleg corrispondente a stredTb_codmaim nella ditta strDittaCorrente
            'Estraggo gli allegati associati al manuale indicato nel Tag CodMaim
            oCldMaim.GetMaimall(strDittaCorrente, NTSCInt(stredTb_codmaim), dsMaimall)


            'Gestione dell'Email/Fax al singolo
            If strcbTb_tipoaz = "M" Then
                'inserimento nella proprieta del file allegati che arrivano dal manuale.
                If dtProprieta.Columns.Count = 0 Then
                    dtProprieta = New DataTable
                    dtProprieta.Columns.Add("Codice", GetType(String))
                    dtProprieta.Columns.Add("Valore", GetType(String))
                End If
                'Caricamento degli allegati
                For lCont = 0 To dsMaimall.Tables("MAIMALL").Rows.Count - 1
                    With dsMaimall.Tables("MAIMALL").Rows(lCont)
                        'Arricchisco strPathFileAlle
                        strPathFileAlle = RicostruisciPath(CLN__STD.NTSCStr(.Item("ma_nomf")), CLN__STD.NTSCStr(.Item("ma_folder")))
                        ' One ALLEGATO row per attachment of the manual. These rows go to the send
                        ' together with the model properties.
                        dtProprieta.Rows.Add(New Object() {"ALLEGATO", strPathFileAlle})
                    End With
                Next
                dtProprieta.AcceptChanges()
            End If

            'Nelle due variabili private inizializzo le date inserite come parametro
            dtStswDataElab = NTSCDate(strDtElab)

            'Ricavo dalla query tutti i manuali 
            'La funzione controlla se la data prox che è specificata nella query sia superiore o uguale alla data di elaborazione
            ' --- ricavo l'estensione
            If strModello.Trim <> "" Then strExt = RitornaExt(strModello)

            If Not oCldMaim.GetData(strDittaCorrente, strQuery, strSelectEx, bStawckRuolodest, bStawckDestconruolo, strElseTipocl, bGestAnaExtAnagra, bGestAnaExtLeads, strCodLSel, strStawCodruolo, dtMail) Then
                Return False
            End If

            ' With no recipients, nothing is printed, generated or sent.
            If dtMail.Rows.Count = 0 Then
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128738053017452878, "Nessun documento da stampare")))
                Return False
            End If

            'Tabella prodotta dalla Stampa Word
            If strElseTipocl = "C" Then
                'destinazione : cli - for - com - int - age
                bAddColInMail = False
                strNomeIniziale = "an_conto"
                strNomeCampo = "an_conto"
            Else
                'destinazione : ldis
                bAddColInMail = True
                strNomeIniziale = "le_codlead"
                strNomeCampo = "le_codlead"
            End If
            'Lancio Word e scrivo un documento per ogni riga di dtMaim

            If Trim(strModello) <> "" Then
                If ApreWord() = True Then

                    ' "P" prints: StampaWord writes a single file, strNomeStampa. It is then
                    ' either sent to the printer or reported through a PROCESSSTR event for the
                    ' caller to handle.
                    If strcbTb_tipoaz = "P" Then 'protocollo e stampo su stampante
                        If y.Length > 0 Then
                            strNomeStampa = GetPathModello(strModello) & GetNomeDaFile(strModello) & "_"
                            For lCont = 0 To y.Length - 1
                                strNomeStampa = strNomeStampa & dtPropEx.Rows(nrowMail)(y(lCont)).ToString
                            Next
                            strNomeStampa = strNomeStampa & strExt
                        Else
                            strNomeStampa = GetPathModello(strModello) & GetNomeDaFile(strModello) & strExt
                        End If

                        'Stampo il documento
                        Call StampaWord(dtMail, strModello, strNomeStampa, strNomeIniziale, True, True, False, strNomeCampo, dtsWScrivi)
                        'Chiudo il documento senza salvare
                        Call ChiudeWord()

                        'Stampo il documento
                        If bckTb_stampa = True Then
                            'Stampo il documento
                            StampaSuStampanteWord(strNomeStampa)
                        Else
                            Call ThrowRemoteEvent(New NTSEventArgs("PROCESSSTR", strNomeStampa))
                        End If
                    Else 'elaboro email/fax e prosegiuo con la stampa in word
                        ' For mail and fax, StampaWord gets only the model's folder and fills
                        ' dtsWScrivi with one file per recipient.
                        strNomeStampa = GetPathModello(strModello)


                        Call StampaWord(dtMail, strModello, strNomeStampa, strNomeIniziale, False, True, False, strNomeCampo, dtsWScrivi)

                        ' --- Chiudo il documento senza salvare
                        Call ChiudeWord()

                    End If
                End If
            Else
                'Scorro tutte le mail
                For nrowMail = 0 To dtMail.Rows.Count - 1
                    'stampa senza word
                    StampaWordAfterReadRow(dtMail, nrowMail)
                Next
            End If

            'Gestione delle email
            If strcbTb_tipoaz = "M" And bckTb_modsostm = True Then
                'email al singolo 
                'devo generare l'email al singolo
                bStampaAlternativa = True

                'Gestione del fax da sostituire all'email
            ElseIf strcbTb_tipoaz = "M" And bckTb_modsostm = False Then
                'fax al singolo da generare sostitutivo all'email
                bStampaAlternativa = False
            End If

            'aggiungo alla datarow della data table restituita dalla funzione GetData, che contiene i file che
            'identificano le mail da spedire, i campi opportuni che verranno usati al momento della spedizione
            If bStampaAlternativa = True Then
                'Elaborazione della modalita alternativa
                If Not dtsWScrivi.Columns.Contains("message") Then
                    dtsWScrivi.Columns.Add("message")
                End If
                dtsWScrivi.AcceptChanges()

                For I = 0 To dtsWScrivi.Rows.Count - 1

                    'Inserisco nella colonna message il corpo del messaggio
                    If strcbTb_tptesto <> "H" Then
                        ' For plain-text sends, each row's body is taken from the file that
                        ' StampaWord produced for that recipient.
                        dtsWScrivi.Rows(I).Item("message") = GetTextBodyWord(NTSCStr(dtsWScrivi.Rows(I).Item("File")))
                    ElseIf strcbTb_tptesto = "H" And strcbTb_tipoaz = "M" Then

                        'Non cambiare le due sottostanti istruzioni
                        If Not dtsWScrivi.Columns.Contains("messagehtml") Then
                            dtsWScrivi.Columns.Add("messagehtml")
                        End If
                        'Inserisco nella colonna message il corpo del messaggio
                        dtsWScrivi.Rows(I).Item("message") = GetHtmlBodyWord(NTSCStr(dtsWScrivi.Rows(I).Item("File")))

                        'se cambio l'istruzione sopra posso impostare il join assunto da SendEmail su message con la colonna messagehtml di questa tabella

                        Dim bRipeti As Boolean = True
                        Dim nCont As Integer = 0

                        oReader = Nothing
                        ' The file is retried every 25 ms, at most 1000 times (about 25 seconds).
                        ' bRipeti turns False on the first successful open.
                        While bRipeti And nCont < 1000
                            Try
                                ' The path is built from oApp.User.Nome, so this file depends on
                                ' the user name at this point.
                                oReader = New StreamReader(oApp.Dir & "\" & oApp.User.Nome & ".htm", System.Text.Encoding.Default)
                                bRipeti = False
                            Catch ex As Exception
                                System.Threading.Thread.Sleep(25)
                                nCont = nCont + 1
                            End Try
                        End While

                        'Non cambiare le due sottostanti istruzioni e unica che assegna a Y il testo js oReader
                        If oReader IsNot Nothing Then
                            y = oReader.ReadToEnd
                            'TR FIX - Avendo eliminato i <P> il prodotto ora genera delle src senza il path completo delle immagini (relativo)
                            'Devo quindi sostituire questi valori
                            lPos = 0
                            Do
                                lPos = y.IndexOf("src=" & Chr(34), lPos)
                                If lPos <> -1 Then
                                    ' 5 is the length of src= plus the opening quote, so the
                                    ' prefix goes right after the quote.
                                    lPos = lPos + 5
                                    y = y.Substring(0, lPos) & "file://" & oApp.Dir & "/" & y.Substring(lPos)
                                End If
                            Loop While lPos <> -1

                            'Non cambiare le due sottostanti istruzioni e unica che chiude js oReader
                            oReader.Close()
                            ' message holds the body from GetHtmlBodyWord, while messagehtml holds
                            ' the rewritten .htm text. Both are passed to the send.
                            dtsWScrivi.Rows(I).Item("messagehtml") = y
                        Else
                            Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129060295812300171, "Errore durante la generazione del corpo html dell'e-mail. Nessuna e-mail inviata.")))
                            Return False
                        End If
                    End If


                    ' ermetto la cancellazione dei file temp
                    Try
                        ' The generated file is deleted once its body has been copied into the
                        ' row. A failure is ignored so that one locked file does not stop the
                        ' loop.
                        IO.File.Delete(NTSCStr(dtsWScrivi.Rows(I).Item("File")))
                    Catch ex As Exception
                        'Ignoro l'errore
                    End Try
                Next
                dtsWScrivi.AcceptChanges()
            End If

            'EMAIL_____


            'aggiungo alle righe relative ai file da spedire, sotto forma
            'di mail di ritorno i campi xx_codoppo, che identifica l'opportunita
            'relativa alla riga del file (nel corso della stampa è
            'stata scritta dentro il documento mediante la funzione ScriviOpport()
            'e gli status Crm relative al ruolo x del soggetto relativo
            'al file. In questo caso il parametro bstawsmistatuscrm va
            'intrpretato come sempere==>ck normalmente e l'unico ruolo
            'da prendere in cosiderazione è CRM


            If Not GeneraOpportunCract(bStawGeneraOpportun, bStawGeneraCract, strElseTipocl, bStawckRuolodest, bStawckDestconruolo, strStawOp_Oggetto, strStawOp_Codart, lStawOp_Opinc, nStawOp_Codperv, nStawOp_Codtopp, nStawOp_Codcamp, _
                             strStawCa_Oggetto, nStawCa_Codtaco, strStawCa_Dataperv, dStawCa_Oraprev, lStawCa_Opincpr, lModuliDittaDitt, lModuliExtDittaDitt, dtMail, bckTb_assopppro, bckTb_assattpro, stredTb_opnomeinc, stredTb_capopincpr) Then
                Return False
            End If

            ScriviCract(dtMail, bckTb_assattpro, stredTb_opnomitt)


            'elaboro la datatable dtsWScrivi aggiungendo di colonne che provengongno dalla tabella dtwbMail, restituita dalla GetData
            'esempio aggiunta di xx_codoppo e di xx_codcract; la stessa tabella conterrà la colonna file con i path delle mail da mandare
            'porto l'elaborazione nello spoolator
            dtsWScrivi.Columns.Add("xx_codoppo", GetType(Integer))
            dtsWScrivi.Columns.Add("xx_codcract", GetType(Integer))

            If Not dtsWScrivi.Columns.Contains("Organig") Then
                dtsWScrivi.Columns.Add("Organig", GetType(Integer))
            End If

            dtsWScrivi.AcceptChanges()

            ' If StampaWord produced rows, they are matched to recipients by conto. If it produced
            ' none, one row per recipient is built here, with no file.
            If Not dtsWScrivi.Rows.Count = 0 Then
                For I = 0 To dtMail.Rows.Count - 1
                    If Not strElseTipocl = "L" Then
                        ' The filter is built from NTSCInt, so the value is always an integer
                        ' literal. For leads, conto holds le_codlead.
                        Dim dR() As DataRow = dtsWScrivi.Select("conto = " & NTSCInt(dtMail.Rows(I).Item("an_conto")))
                        'Il doppio ciclo For mi serve per controllare tutte le righe della dataSet = docrtCrmail
                        For nrowMail = 0 To dR.Length - 1
                            dR(nrowMail).Item("xx_codoppo") = NTSCInt(dtMail.Rows(I).Item("xx_codoppo"))
                            dR(nrowMail).Item("xx_codcract") = NTSCInt(dtMail.Rows(I).Item("xx_codcract"))
                            'aggiunto il 22/6/2005 per salvare numero unitaria in csp per poter poi salvare destconruolo da spoolect
                            If NTSCInt(dtMail.Rows(I).Item("lse_ogprogr")) <> 0 Then
                                dR(nrowMail).Item("Organig") = NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))
                            End If
                        Next
                    Else
                        Dim dR() As DataRow = dtsWScrivi.Select("conto = " & NTSCInt(dtMail.Rows(I).Item("le_codlead")))
                        'Il doppio ciclo For mi serve per controllare tutte le righe della dataSet = docrtCrmail
                        For nrowMail = 0 To dR.Length - 1
                            dR(nrowMail).Item("xx_codoppo") = NTSCInt(dtMail.Rows(I).Item("xx_codoppo"))
                            dR(nrowMail).Item("xx_codcract") = NTSCInt(dtMail.Rows(I).Item("xx_codcract"))
                            'aggiunto il 22/6/2005 per salvare numero unitaria in csp per poter poi salvare destconruolo da spoolect
                            If NTSCInt(dtMail.Rows(I).Item("lse_ogprogr")) <> 0 Then
                                dR(nrowMail).Item("Organig") = NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))
                            End If
                        Next
                    End If
                Next
                ' Rows whose xx_codoppo is still null matched no recipient in dtMail and are
                ' dropped, so nothing is sent for them. Matched rows always get an integer,
                ' possibly 0. The loop runs backwards so deleting does not shift rows not yet
                ' visited.
                For I = dtsWScrivi.Rows.Count - 1 To 0 Step -1
                    If dtsWScrivi.Rows(I).Item("xx_codoppo") Is DBNull.Value Then
                        dtsWScrivi.Rows(I).Delete()
                    End If
                Next
                dtsWScrivi.AcceptChanges()
            Else
                ' In this branch the file column stays empty on every added row.
                dtsWScrivi.Columns.Add("conto", GetType(Integer))
                dtsWScrivi.Columns.Add("file", GetType(String))
                For I = 0 To dtMail.Rows.Count - 1
                    If Not strElseTipocl = "L" Then
                        ' One row per conto and organig pair. For example, two dtMail rows with
                        ' conto 10 and lse_ogprogr 0 give a single row.
                        If dtsWScrivi.Select("conto = " & NTSCInt(dtMail.Rows(I).Item("an_conto")) & " AND organig = " & NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))).Length = 0 Then
                            dtsWScrivi.Rows.Add()
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("conto") = NTSCInt(dtMail.Rows(I).Item("an_conto"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("xx_codoppo") = NTSCInt(dtMail.Rows(I).Item("xx_codoppo"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("xx_codcract") = NTSCInt(dtMail.Rows(I).Item("xx_codcract"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("Organig") = NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))
                        End If
                    Else
                        If dtsWScrivi.Select("conto = " & NTSCInt(dtMail.Rows(I).Item("le_codlead")) & " AND organig = " & NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))).Length = 0 Then
                            dtsWScrivi.Rows.Add()
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("conto") = NTSCInt(dtMail.Rows(I).Item("le_codlead"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("xx_codoppo") = NTSCInt(dtMail.Rows(I).Item("xx_codoppo"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("xx_codcract") = NTSCInt(dtMail.Rows(I).Item("xx_codcract"))
                            dtsWScrivi.Rows(dtsWScrivi.Rows.Count - 1).Item("Organig") = NTSCInt(dtMail.Rows(I).Item("lse_ogprogr"))
                        End If
                    End If
                Next
            End If

            '--- Modifico il contenuto della variabile poichè altrimenti la SendObject non funziona correttamente
            Me.oApp.User.Nome = stredTb_opnomitt

            Call ThrowRemoteEvent(New NTSEventArgs("SEND_____: Inizio invio documenti", ""))


            ' By this point opportunities and activities have already gone through
            ' GeneraOpportunCract and ScriviCract. Returning False here does not reverse them.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRMAIM", "BE__SEND", obj, strErr) Then
                If strErr <> "" Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", strErr))
                End If
                Return False
            End If
            oSend = CType(obj, CLE__SEND)
            AddHandler oSend.RemoteEvent, AddressOf GestisciEventiEntity

            oSend.Init(oApp, Nothing, Nothing, "", False, "", "")

            If True Then
                strSendTipol = ""
            End If


            'invio un fax non nascondendo le empi dei destinatari
            If strcbTb_tipoaz = "M" Then
                ' For mail, "S" is passed to the send. For fax, the type comes from
                ' strcbTb_usaemfax. For print it stays empty and no send happens.
                strSendTipol = "S" 'nascondere i destinatari nel csp

            ElseIf strcbTb_tipoaz = "F" Then
                strSendTipol = strcbTb_usaemfax
            End If

            If Not strcbTb_tipoaz = "P" Then

                'Rimuovo dal messaggio dell'e-mail l'header incluso da Word, in quanto presenta 
                'una dichiarazione anche del tipo di charset da attribuire al testo. In particolare
                'nel caso in cui il charset contenuto nella dichiarazione sia diverso da Windows-1252,
                'l'hyperlink inserito non va a buon fine.
                If strcbTb_tptesto = "H" Then
                    ' Only the first meta http-equiv tag is removed. Positions from the lowered
                    ' copy are used on the original, which works because ToLower keeps the length.
                    lPos = stredTb_messacc.ToLower.IndexOf("<meta http-equiv=")
                    If lPos <> -1 Then
                        lPosFine = stredTb_messacc.IndexOf(">", lPos)
                        If lPosFine <> -1 Then
                            stredTb_messacc = stredTb_messacc.Substring(0, lPos) & stredTb_messacc.Substring(lPosFine + 1)
                        End If
                    End If
                End If


                Call oSend.Invia(strDittaCorrente, _
                                 strSendTipol, _
                                 dtsWScrivi, _
                                 strSendOggetto, _
                                 dtProprieta, _
                                 bSendRiceviconferma, _
                                 False, _
                                 bAddColInMail, _
                                 strSendErrors, _
                                 stredTb_messacc, _
                                 strStawCodruolo, _
                                 bStampaAlternativa, False, strTestoSempliceHtml, "BNCRMAIM", bModaleOutlook)
                ' The per-user .htm file and its _file folder are removed only after a mail or fax
                ' send, and under the user name saved at the start.
                If IO.File.Exists(oApp.Dir & "\" & strOldUser & ".htm") Then
                    IO.File.Delete(oApp.Dir & "\" & strOldUser & ".htm")
                End If

                If IO.Directory.Exists(oApp.Dir & "\" & strOldUser & "_file") Then
                    IO.Directory.Delete(oApp.Dir & "\" & strOldUser & "_file", True)
                End If

                RemoveHandler oSend.RemoteEvent, AddressOf GestisciEventiEntity

            End If
            Return True
        Catch ex As Exception
            ' When the error is raised as an event instead of thrown, execution falls through to
            ' End Function and the result is False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        Finally
            ' The user name was replaced with stredTb_opnomitt before sending. It is restored here
            ' on every exit path, including the early returns and the exception path.
            Me.oApp.User.Nome = strOldUser
        End Try
    End Function

End Class
