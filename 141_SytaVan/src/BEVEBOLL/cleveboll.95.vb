' Adds contract-work checks and CONAI packaging rows to the row-level hooks of the base document
' class. Before a row is deleted, CorpoTestPreCancella runs the base test and then, for a document
' being modified, queries whether the row is already used in other documents; it either blocks or
' asks the user, depending on bRendiBloccantiAlertCLavoro. CorpoAfterDelete removes the rows in
' dttECIMP, dttMOVMATR, dttLAVCENT and dttMOVCONA that hang on the deleted row's ec_riga, and only
' then calls the base. CorpoAfterInsert calls the base, and when the customer and header
' conditions hold it calls ScriviRigheConai, which calls ScriviRigaConai once per CONAI child
' article to add or update a dttMOVCONA row. Every method reads the header row dttET.Rows(0) as
' shared state.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLDClientUtils
Imports SytaVan.CLNServerModule
Imports SytaVan.NTSCalcoli

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returning False cancels the deletion of row nRow of dttEC. The checks run in order and the
    ''' first refusal wins. Any exception goes to GestErr, after which the function returns the
    ''' Boolean default False, so a failure also stops the deletion.
    ''' </summary>
    Public Overrides Function CorpoTestPreCancella(ByVal nRow As Integer) As Boolean
        Dim oRemoteEvent As NTSEventArgs = Nothing
        Dim strRetValue As String = ""
        Dim oDttDocRevMag As New DataTable

        Try
            ' The base test runs first; if it refuses, none of the checks below run and none of
            ' their messages are shown.
            If Not MyBase.CorpoTestPreCancella(nRow) Then
                Return False
            End If

            If dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")" Then 'Versamento nota di prelievo
                ' For these two document types, a row with a nonzero ec_nprquaeva can never be
                ' deleted, whether the document is new or being modified.
                If NTSCDec(dttEC.Rows(nRow).Item("ec_nprquaeva")) <> 0 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128678477954531250, "Impossibile eliminare la riga di Nota di prelievo in quanto possiede quantità evasa diversa da 0.")))
                    Return False
                End If
            End If

            ' For a brand-new document, only the base test and the evaded-quantity check above
            ' apply.
            If Not Me.bNew Then 'Solo per le modifiche!

                'Verifica che il documento/riga che sto cancellando non siano già stati utilizzati in altri documenti di scarico (DDT).
                If Not oCldBoll.CheckCancelDocRiga_movcla(strDittaCorrente, _
                                                            Me.dttET.Rows(0).Item("et_tipork").ToString, _
                                                            NTSCInt(Me.dttET.Rows(0).Item("et_anno")), _
                                                            Me.dttET.Rows(0).Item("et_serie").ToString, _
                                                            NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), _
                                                            NTSCInt(Me.dttEC.Rows(nRow).Item("ec_riga")), _
                                                            oDttDocRevMag) Then 'out
                    ' A False from the query itself aborts the deletion, and this method raises no
                    ' message for it.
                    Return False
                End If
                'Se il test è andato a buon fine
                If oDttDocRevMag.Rows.Count > 0 Then
                    ' Only the first row returned in oDttDocRevMag is used to build the warning.
                    ' Its mc_ columns supply the type, year, series, number and row, placed
                    ' between | characters in the text handed to oApp.Tr.
                    strRetValue = oApp.Tr(Me, 128734886038207839, "Attenzione!" & vbCrLf & vbCrLf & "Questo documento/riga di carico in conto/lavoro ATTIVO è già utilizzato in altri documenti di scarico (primo documento rilevato da MOVCLA: tipo |" & Me.DescrTipork(NTSCStr(oDttDocRevMag.Rows(0).Item("mc_outipo"))) & "|, anno |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mc_ouanno")) & "|, serie '|" & NTSCStr(oDttDocRevMag.Rows(0).Item("mc_ouserie")) & "|', numero |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mc_ounum")) & "|, riga |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mc_ouriga")) & "|).")
                    ' When the flag is True the warning becomes a blocking error. Otherwise a
                    ' MSG_NOYES question is raised, and only a RetValue of exactly "NO" stops the
                    ' deletion; any other answer moves on to the next check.
                    If Me.bRendiBloccantiAlertCLavoro Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886187569839, "Impossibile procedere alla cancellazione.")))
                        Return False
                    Else
                        oRemoteEvent = New NTSEventArgs("MSG_NOYES", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886351907839, "Procedere ugualmente alla cancellazione?"))
                        MyBase.ThrowRemoteEvent(oRemoteEvent)
                        If oRemoteEvent.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If

                'Verifica che il documento/riga che sto cancellando non siano già stati utilizzati in altri documenti di scarico (DDT).
                If Not oCldBoll.CheckCancelDocRiga_movcla2(strDittaCorrente, _
                                                            Me.dttET.Rows(0).Item("et_tipork").ToString, _
                                                            NTSCInt(Me.dttET.Rows(0).Item("et_anno")), _
                                                            Me.dttET.Rows(0).Item("et_serie").ToString, _
                                                            NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), _
                                                            NTSCInt(Me.dttEC.Rows(nRow).Item("ec_riga")), _
                                                            oDttDocRevMag) Then 'out
                    ' The second query reuses the same oDttDocRevMag instance, and its row count
                    ' is read again afterwards. Its warning reads mm_ columns instead of the mc_
                    ' columns used after the first query.
                    Return False
                End If
                'Se il test è andato a buon fine
                If oDttDocRevMag.Rows.Count > 0 Then
                    ' Same pattern as the first warning: the fields come from the first returned
                    ' row only.
                    strRetValue = oApp.Tr(Me, 128734886062699839, "Attenzione!" & vbCrLf & vbCrLf & "Questo documento/riga di carico in conto/lavoro è già utilizzato in altri documenti di scarico (primo documento rilevato: tipo |" & Me.DescrTipork(NTSCStr(oDttDocRevMag.Rows(0).Item("mm_tipork"))) & "|, anno |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_anno")) & "|, serie '|" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_serie")) & "|', numero |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_numdoc")) & "|, riga |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_riga")) & "|).")
                    If Me.bRendiBloccantiAlertCLavoro Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886207381839, "Impossibile procedere alla cancellazione.")))
                        Return False
                    Else
                        oRemoteEvent = New NTSEventArgs("MSG_NOYES", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886370627839, "Procedere ugualmente alla cancellazione?"))
                        MyBase.ThrowRemoteEvent(oRemoteEvent)
                        If oRemoteEvent.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If

                'Solo se si tratta di documento di produzione
                If Me.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    'Verifica che il DoC che sto cancellando non sia già stato evaso in documento di produzione, scarico o carico.
                    If Not oCldBoll.CheckCancelDocRiga_movcla3(strDittaCorrente, _
                                                                Me.dttET.Rows(0).Item("et_tipork").ToString, _
                                                                NTSCInt(Me.dttET.Rows(0).Item("et_anno")), _
                                                                Me.dttET.Rows(0).Item("et_serie").ToString, _
                                                                NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), _
                                                                NTSCInt(Me.dttEC.Rows(nRow).Item("ec_riga")), _
                                                                oDttDocRevMag) Then 'out
                        ' The third query runs only when et_tipork is "T", and its failure also
                        ' aborts silently.
                        Return False
                    End If
                    'Se il test è andato a buon fine
                    If oDttDocRevMag.Rows.Count > 0 Then
                        ' The warning lists the first document found by the third query, using the
                        ' same mm_ columns as the second.
                        strRetValue = oApp.Tr(Me, 128678566341562500, "Attenzione!" & vbCrLf & vbCrLf & "Questo documento/riga di carico (produzione) in conto/lavoro è già utilizzato in altri documenti di scarico (primo documento rilevato: tipo |" & Me.DescrTipork(NTSCStr(oDttDocRevMag.Rows(0).Item("mm_tipork"))) & "|, anno |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_anno")) & "|, serie '|" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_serie")) & "|', numero |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_numdoc")) & "|, riga |" & NTSCStr(oDttDocRevMag.Rows(0).Item("mm_riga")) & "|).")
                        If Me.bRendiBloccantiAlertCLavoro Then
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886227193839, "Impossibile procedere alla cancellazione.")))
                            Return False
                        Else
                            oRemoteEvent = New NTSEventArgs("MSG_NOYES", strRetValue & vbCrLf & vbCrLf & oApp.Tr(Me, 128734886334435839, "Procedere ugualmente alla cancellazione?"))
                            MyBase.ThrowRemoteEvent(oRemoteEvent)
                            If oRemoteEvent.RetValue = "NO" Then
                                Return False
                            End If
                        End If
                    End If

                End If

                ' A nonzero result when lModuliDittaDitt is masked with 134217728, together with
                ' ec_flelab = "S", triggers this question. Unlike the earlier warnings, it is
                ' always a yes/no question and never blocking, whatever
                ' bRendiBloccantiAlertCLavoro holds.
                If (Me.lModuliDittaDitt And 134217728) <> 0 AndAlso NTSCStr(dttEC.Rows(nRow).Item("ec_flelab")) = "S" Then
                    strRetValue = "Attenzione!" & vbCrLf & "Per la riga che si sta cercando di cancellare sono stati effettuati dei collaudi che saranno contestualmente cancellati." & vbCrLf & "Procedere ugualmente alla cancellazione?"
                    oRemoteEvent = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 133168619997743959, strRetValue))
                    MyBase.ThrowRemoteEvent(oRemoteEvent)
                    If oRemoteEvent.RetValue = "NO" Then
                        Return False
                    End If
                End If

            End If

            ' Reaching here means every check passed or the user accepted each warning.
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Finally also runs on every early Return False, so the result table is cleared on
            ' every exit.
            oDttDocRevMag.Clear()
        End Try
    End Function

    'Rutine di cancellazione
    Public Overrides Function CorpoAfterDelete(ByRef dtrDeleted As System.Data.DataRow) As Boolean
        Dim dtrDaCanc() As DataRow = Nothing 'DataRow[]
        Dim dtrDaCanc2() As DataRow = Nothing 'DataRow[]
        Dim nLoop As Integer = 0
        Dim nLoop2 As Integer = 0
        Try
            'Se documento di prod.ne cancello righe 'a carico' di imp.ne
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                'Queste vanno cancellate per prime (x MOVMATR capisco qual'è l'imp.ne a carico del quale attribuire il mov.to mag.)
                dtrDaCanc = dttECIMP.Select("ec_prriga = " & NTSCInt(dtrDeleted.Item("ec_riga")).ToString)
                ' The deleted row's ec_riga is matched against the ec_prriga of dttECIMP rows. For
                ' each match, the MOVMATR rows of type 'U' with that ECIMP row's own number are
                ' deleted while the ECIMP rows still exist. Example: deleted ec_riga 5 with ECIMP
                ' rows 101 and 102 (ec_prriga 5) deletes the 'U' MOVMATR rows whose mma_riga is
                ' 101 or 102.
                For nLoop = 0 To dtrDaCanc.Length - 1
                    dtrDaCanc2 = dttMOVMATR.Select("mma_tipork = 'U' AND mma_riga = " & NTSCInt(dtrDaCanc(nLoop).Item("ec_riga")).ToString)
                    For nLoop2 = 0 To dtrDaCanc2.Length - 1
                        dtrDaCanc2(nLoop2).Delete()
                    Next
                Next
                ' The same filter is run again to get the ECIMP rows themselves, which are deleted
                ' only after their MOVMATR rows.
                dtrDaCanc = dttECIMP.Select("ec_prriga = " & NTSCInt(dtrDeleted.Item("ec_riga")).ToString)
                For nLoop = 0 To dtrDaCanc.Length - 1
                    dtrDaCanc(nLoop).Delete()
                Next
                'Cancello una eventuale lavorazione centro collegata
                dtrDaCanc = dttLAVCENT.Select("lce_riga = " & NTSCInt(dtrDeleted.Item("ec_riga")).ToString)
                ' LAVCENT rows are matched on lce_riga equal to the deleted row's ec_riga.
                For nLoop = 0 To dtrDaCanc.Length - 1
                    dtrDaCanc(nLoop).Delete()
                Next
            End If

            '## aggiornare caricamenti magazzino legati all'object dtrDeleted |
            dtrDaCanc = dttMOVMATR.Select("mma_tipork = '" & NTSCStr(dtrDeleted.Item("ec_tipork")) & "' AND mma_riga = " & NTSCInt(dtrDeleted.Item("ec_riga")).ToString)
            ' These MOVMATR rows match the deleted row's own ec_tipork, quoted in the filter
            ' string, and its ec_riga. This runs for every document type, not only "T".
            For nLoop = 0 To dtrDaCanc.Length - 1
                dtrDaCanc(nLoop).Delete()
            Next

            '## aggiornare righe conai/cambi MOVCONA (legate all'object dtrDeleted)
            dtrDaCanc = dttMOVCONA.Select("mma_riga = " & NTSCInt(dtrDeleted.Item("ec_riga")).ToString)
            ' MOVCONA rows are matched on mma_riga alone.
            For nLoop = 0 To dtrDaCanc.Length - 1
                dtrDaCanc(nLoop).Delete()
            Next
            ' In ADO.NET, AcceptChanges removes the rows just marked Deleted from dttMOVCONA, so
            ' they are no longer tracked as pending deletions. The deletions in the other tables
            ' are left pending.
            dttMOVCONA.AcceptChanges()

            ' The base hook is called only after the dependent rows are gone; if it refuses, those
            ' removals stay in place.
            If Not MyBase.CorpoAfterDelete(dtrDeleted) Then
                Return False
            End If

            If Me.bModPM = True Then
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            ' Exit Function inside Catch returns the default False.
            Exit Function
        End Try
    End Function

    Public Overrides Function CorpoAfterInsert( _
                                        ByVal nRow As Integer _
                                        ) As Boolean
        Try
            ' When bSaltaAfterInsert is True, the method returns success at once and skips both
            ' the base hook and the CONAI handling.
            If bSaltaAfterInsert Then Return True

            'Rutine di inserimento completato con successo
            If Not MyBase.CorpoAfterInsert(nRow) Then
                ' If the base insert hook fails, no CONAI rows are written.
                Return False
            End If

            'Evento relativo alla riga appena inserita (eventuale gestione CONAI).
            'Ora verifico se devo gestire i conai
            If Me.dttEt_conto.Rows.Count > 0 Then
                'Se il cliente è CONAI soggetto ed il conto prevede la sua gestione...
                If Me.bConai AndAlso Not (Me.dttEt_conto.Rows(0).Item("an_gescon").ToString() = "N") _
                             AndAlso (Me.bDocEmesso OrElse Not Me.bDocEmesso AndAlso Me.dttEt_conto.Rows(0).Item("an_tipo").ToString() = "C") _
                             AndAlso Me.dttET.Rows(0).Item("et_tipork").ToString <> "W" AndAlso Me.dttET.Rows(0).Item("et_tipork").ToString <> ")" AndAlso Me.dttET.Rows(0).Item("et_tipork").ToString <> "Z" _
                             AndAlso Me.dttET.Rows(0).Item("et_scorpo").ToString = "N" Then

                    ' Runs only when all of these hold: dttEt_conto has a row, bConai is set,
                    ' an_gescon is not "N", the document is bDocEmesso or the account's an_tipo is
                    ' "C", the type is not W, ) or Z, and et_scorpo is "N". The return value is
                    ' ignored, so a False here does not fail the insert.
                    Me.ScriviRigheConai(Me.dttEC.Rows(nRow))

                End If
            End If

            ' A True result does not mean any CONAI row was written; the conditions above may
            ' simply not have held.
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function


    'Scrive le rerighe CONAI sulla tabella Dati Righe CONAI -ANAI-   | relativamente al documento che si sta trasformando
    Public Overridable Function ScriviRigheConai(ByRef dtrEC As System.Data.DataRow) As Boolean
        ' Holds the CONAI child articles of the row's article as returned by GetArticoFigliconai.
        Dim dttGetFigli As New DataTable 'Bisogna utilizzare una variabile locale perchè la riga corrente appartiene al padre.
        Dim i As Integer = 0
        Try
            ' Only articles whose ar_gescon is "P" produce CONAI rows; any other value returns
            ' True with nothing written. The article's table from GetMemDttArti is expected to
            ' have a first row.
            If Me.GetMemDttArti(dtrEC.Item("ec_codart").ToString).Rows(0)("ar_gescon").ToString <> "P" Then 'Popolamento descrittivo CONAI
                Return True
            End If
            'Carico l'articolo CONAI associato se e solo se il codice articolo della riga contiene un articolo che gestisce il CONAI: articoli con distinta base.
            If Not oCldBoll.GetArticoFigliconai(Me.strDittaCorrente, _
                                            dtrEC.Item("ec_codart").ToString, _
                                            dttGetFigli, _
                                            NTSCInt(dtrEC.Item("ec_fase")), _
                                            NTSCDate(Me.dttET.Rows(0).Item("et_datdoc")).ToShortDateString(), _
                                            NTSCInt(dtrEC.Item("ec_codutcn"))) Then
                ' A failed query for the CONAI children propagates as False.
                Return False
            End If

            'Se non trovo gli articoli CONAI (quelli che compongono l'articolo DB) significa che non gestisco il CONAI!
            If dttGetFigli.Rows.Count = 0 Then
                ' An ec_fase of 0 chooses the message that names only the article; otherwise the
                ' message names the article and phase. Either way the method returns True, so the
                ' insertion still succeeds.
                If NTSCInt(dtrEC.Item("ec_fase")) = 0 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128680368700972454, "Per l'articolo '|" & dtrEC.Item("ec_codart").ToString & "|' non sono stati trovati articoli componenti CONAI, pur possedendo una gestione CONAI di tipo 'Prima cessione'.")))
                Else
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128680368700925669, "Per l'articolo/fase '|" & dtrEC.Item("ec_codart").ToString & "/" & dtrEC.Item("ec_fase").ToString & "|' non sono stati trovati articoli componenti CONAI, pur possedendo una gestione CONAI di tipo 'Prima cessione'.")))
                End If
                Return True 'Salta immediatamente al record successivo.
            End If
            'Spengo il controllo che mi negozia la quantità parzialmente evasa! 
            Me.bInImportConai = True
            'Gestisco tutti gli articoli figli conai.
            For i = 0 To dttGetFigli.Rows.Count - 1
                'Alla necessità posso gestire anche i dati del CONAI nella stessa maniera in cui sono gestiti per gli articoli composti.
                Me.ScriviRigaConai(dttGetFigli.Rows(i), dtrEC)
            Next
            ' The result of each ScriviRigaConai call is not checked, so the loop visits every
            ' child row.
            dttGetFigli.Clear()
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Finally resets bInImportConai on every exit, including the early returns before it
            ' was set and any exception.
            Me.bInImportConai = False
        End Try
    End Function

    ''' <summary>
    ''' Adds or updates one dttMOVCONA row for the CONAI child dtrCona (ak_ columns) under the
    ''' document row dtrPadre (ec_ columns).
    ''' </summary>
    Public Overridable Function ScriviRigaConai(ByRef dtrCona As System.Data.DataRow, ByRef dtrPadre As System.Data.DataRow) As Boolean
        Dim strDescrBloc As String = ""
        Dim decQuant As Decimal = 0
        Dim decPrezUni As Decimal = 0
        Dim decPrezUniEur As Decimal = 0
        Dim dttArti As New DataTable
        Dim dttAcon As New DataTable
        Dim decEscon As Decimal = 0
        Dim dtrTemp() As DataRow = Nothing
        Dim strDescrEsConai As String
        Try
            'Utilizzo l'oggetto condizioni commerciali
            Me.SettaCondCommerciali_IstanziaNTSCondCommerciali()
            Me.oCondCommerciali.bCalcolaPrezzo = True
            'Setto i parametri in input alla funzione
            With Me.oCondCommerciali.Input
                .strDitta = Me.strDittaCorrente
                .strCodart = dtrCona.Item("ak_codfigli").ToString
                .nListino = Me.nConaiListinoContributo
                .strTipoval = "P"
                .bConspromo = True
                .dtDatdoc = NTSCDate(Me.dttET.Rows(0).Item("et_datdoc"))
                .dQuant = decQuant
            End With
            Me.oCleComm.CercaCondCommerciali(Me.oCondCommerciali)
            ' decPrezUni is the price returned by the lookup and is written to mma_prezzo.
            decPrezUni = Me.oCondCommerciali.OutputPrezzo.dPrezzo

            ' When et_valuta is 0, decPrezUniEur stays 0; otherwise it is converted with the
            ' header's currency, date and et_cambio.
            If NTSCInt(Me.dttET.Rows(0).Item("et_valuta")) <> 0 Then
                decPrezUniEur = Me.oCldDocu.ConvImpEur(True, decPrezUni, NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")))
            End If

            'Carico l'articolo CONAI figlio
            oCldBoll.ValCodiceDb(dtrCona.Item("ak_codfigli").ToString, _
                                strDittaCorrente, _
                                "ARTICO", _
                                "S", _
                                "", _
                                dttArti, _
                                "", "", "")
            ' The exemption percentage starts from the customer's an_perescon. The ACON record, a
            ' foreign different destination and a CONAI-produced article can each override it, in
            ' that order.
            decEscon = NTSCDec(dttEt_conto.Rows(0).Item("an_perescon"))

            strDescrEsConai = ""

            dttAcon.Clear()

            ' The ACON lookup runs only when the child's ar_sotgru is greater than 0. Its first
            ' row supplies the percentage and description; if no row is found, the customer's
            ' value is kept.
            If NTSCInt(dttArti.Rows(0).Item("ar_sotgru")) > 0 Then
                oCldBoll.GetAnaCona(strDittaCorrente, _
                                   NTSCInt(dttET.Rows(0).Item("et_conto")), _
                                   NTSCInt(dttArti.Rows(0).Item("ar_sotgru")), _
                                   dttAcon, _
                                   NTSCDate(dttET.Rows(0).Item("et_datdoc")))
                If dttAcon.Rows.Count > 0 Then
                    decEscon = NTSCDec(dttAcon.Rows(0).Item("acn_perescon"))
                    strDescrEsConai = NTSCStr(dttAcon.Rows(0).Item("acn_descresenzione"))
                End If
                dttAcon.Clear()
            End If

            'Verifico se si sta importando in una destinazione diversa estera
            'per settare la %espmb su 100.
            If nNoConaiSuDestDiv1Estere = -1 AndAlso NTSCStr(Me.dttEt_conto.Rows(0).Item("an_gescon")) = "S" _
                        AndAlso NTSCInt(Me.dttET.Rows(0).Item("et_coddest")) <> 0 Then
                ' This applies only when nNoConaiSuDestDiv1Estere is -1, an_gescon is "S" and
                ' et_coddest is nonzero. A True from DestinazioneDiversaEstera then sets 100,
                ' replacing any ACON value.
                If oCldBoll.DestinazioneDiversaEstera(strDittaCorrente, NTSCInt(Me.dttET.Rows(0).Item("et_conto")), NTSCInt(Me.dttET.Rows(0).Item("et_coddest"))) Then
                    decEscon = 100 'Se e solo se non è una consegna interna!
                End If
            End If

            'Scrivo la riga sulle tabella macoll (delle righe conai collegate al documento appena trasformato).
            'Controllo la presenza del figlio conai.
            With dttET.Rows(0)
                ' The key is the header's type, year, series and number plus the parent's ec_riga
                ' and the child's ak_riga; CStrSQL wraps the string values for the filter.
                dtrTemp = dttMOVCONA.Select("mma_tipork = " & _
                                            CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND mma_anno = " & _
                                            NTSCInt(.Item("et_anno")) & " AND mma_serie = " & _
                                            CStrSQL(NTSCStr(.Item("et_serie"))) & " AND mma_numdoc = " & _
                                            NTSCInt(.Item("et_numdoc")) & " AND mma_riga = " & _
                                            NTSCInt(dtrPadre.Item("ec_riga")) & " AND mma_rigaa = " & _
                                            NTSCInt(dtrCona.Item("ak_riga")))
                If dtrTemp.Length > 0 Then
                    ' An existing row gets only its quantity updated, as ak_quant times ec_quant
                    ' rounded by ArrDbl to the decimals NDecSuQtaDaUnMis returns for the child's
                    ' unit. Example: 0.2 × 15 = 3. The price and exemption fields stay as they
                    ' were.
                    dtrTemp(0).Item("mma_quant") = ArrDbl(NTSCDec(dtrCona.Item("ak_quant")) * NTSCDec(dtrPadre.Item("ec_quant")), Me.NDecSuQtaDaUnMis(Me.strDittaCorrente, NTSCStr(dttArti.Rows(0).Item("ar_unmis"))))
                    Me.dttMOVCONA.AcceptChanges()
                    ' This early return skips dttArti.Clear.
                    Return True
                End If
            End With
            ' The new row is added empty and then filled as the last row of dttMOVCONA.
            dttMOVCONA.Rows.Add(dttMOVCONA.NewRow())
            With dttMOVCONA.Rows(dttMOVCONA.Rows.Count - 1)
                .Item("codditt") = Me.strDittaCorrente
                .Item("mma_tipork") = Me.dttET.Rows(0).Item("et_tipork")
                .Item("mma_anno") = Me.dttET.Rows(0).Item("et_anno")
                .Item("mma_serie") = Me.dttET.Rows(0).Item("et_serie")
                .Item("mma_numdoc") = Me.dttET.Rows(0).Item("et_numdoc")
                .Item("mma_riga") = dtrPadre.Item("ec_riga")
                .Item("mma_rigaa") = dtrCona.Item("ak_riga")
                .Item("mma_codart") = dtrCona.Item("ak_codfigli").ToString
                .Item("mma_quant") = ArrDbl(NTSCDec(dtrCona.Item("ak_quant")) * NTSCDec(dtrPadre.Item("ec_quant")), Me.NDecSuQtaDaUnMis(Me.strDittaCorrente, NTSCStr(dttArti.Rows(0).Item("ar_unmis"))))
                .Item("mma_prezzo") = decPrezUni 'Nella maggior parte dei casi il conai sarà senza prezzo. 
                .Item("mma_prezval") = decPrezUniEur
                .Item("mma_perescon") = decEscon
                .Item("mma_note") = System.DBNull.Value
                .Item("mma_perqta") = dttArti.Rows(0).Item("ar_perqta")
                .Item("mma_composiz") = dtrCona.Item("ak_composiz")
                .Item("mma_fase") = dtrCona.Item("ak_fase")
                .Item("xx_codart") = dttArti.Rows(0).Item("ar_descr").ToString
                .Item("xx_unmis") = dttArti.Rows(0).Item("ar_unmis").ToString
                ' mma_descresenzione is set only when the ACON lookup supplied a non-empty
                ' description.
                If (strDescrEsConai.Length <> 0) Then
                    .Item("mma_descresenzione") = strDescrEsConai
                End If

                .Item("mma_conaiprod") = oCldBoll.IsConaiProd(dttET, NTSCStr(dtrCona.Item("ak_codfigli")))

                ' When IsConaiProd yields "S", the exemption is forced to 100, overriding every
                ' value chosen above.
                If NTSCStr(.Item("mma_conaiprod")) = "S" Then .Item("mma_perescon") = 100
            End With
            dttArti.Clear()
            Return True
        Catch ex As Exception
            dttEC.Rows(dttEC.Rows.Count - 1).Delete() 'Se si verificano problemi nellla generazione della riga DDT, cancello anche la riga di documento.
            ' After GestErr, the function returns the default False.
            GestErr(ex, Me)
        Finally
            ' Runs on every exit, so the new or updated MOVCONA row is accepted as unchanged and
            ' dttMOVCONA keeps no pending changes after this method.
            dttMOVCONA.AcceptChanges()
            dtrTemp = Nothing
        End Try
    End Function

End Class
