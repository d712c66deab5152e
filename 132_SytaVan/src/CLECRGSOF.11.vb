' Partial entity class that sets up and validates an offer document, whose header row lives in
' dttET (table TESTA of dsShared) and whose body rows live in dttEC (table CORPO). InitExt runs
' the setup in order: it reads the module flags, creates the word entity and forwards its events,
' reads the settings and registry, then loads the VAT (TABCIVA) and TABMSOS tables into cached
' DataSets. GetTabcivaRow and GetTabmsosRow read those caches first and go to the database only on
' a miss. NuovoOfferta checks that the document does not exist yet and then builds a blank header
' through NuovoOffertaSTD, while events coming from CLELBMENU recalculate totals or the values of
' one body row.
Imports SytaVan.CLN__STD

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    'Dichiarazione del DataSet principale che viene utilizzato in modo 'shared' tra le 
    'varie maschere interessate alla documentazione esistente

    'Dichiarazione delle variabili che rappresentano le tabelle principali

    ' Utilizzato per specificare una tipobf che cambia (ad es.
    ' SubOrdine/Ordine) quando si apre una determinata maschera, richiamando la
    ' variabile all'interno dei CRUD di dump; in questo modo, quando la tipobf è
    ' popolata, il record caricato rispetterà il filtro specificato.


    ' Possibilità di bypassare l'utilizzo della cerca prezzo impostato
    ' per registro o su setup. Questa opzione può essere utilizzata quando a causa della
    ' personalizzazione non è possibile utilizzare il nuovo meccanismo.


    Public Overridable Sub VerificaCompatibilitaCCC()
        Try
            ' This method only warns and never blocks. The price check and the discount check are
            ' independent, so a single call can raise both warnings when the CCC module is on and
            ' either the local flag or the matching CLELBMENU flag asks for the old lookup.
            If bModCCC Then
                ' oCleComm must hold a CLELBMENU. If it holds another type, CType throws and the
                ' catch below reports the error.
                If bUsaVecchiaSettaPrezzo OrElse CType(oCleComm, CLELBMENU).bUsaVecchiaCercaPrezzo Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130790025310351021, "Attezione! Il modulo Contatti e Condizioni Commerciali è attivo, ma a causa di una personalizzazione sulla ricerca del prezzo o dell'opzione di registro 'OPZIONI\UsaVecchiaCercaPrezzo' alcune promozioni potrebbero non essere applicate correttamente.")))
                End If
                If bUsaVecchiaSettaSconti OrElse CType(oCleComm, CLELBMENU).bUsaVecchiaCercaSconti Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130790027251953808, "Attezione! Il modulo Contatti e Condizioni Commerciali è attivo, ma a causa di una personalizzazione sulla ricerca degli sconti o dell'opzione di registro 'OPZIONI\UsaVecchiaCercaSconti' alcune promozioni potrebbero non essere applicate correttamente.")))
                End If
            End If

        Catch ex As Exception
            ' Every method here handles errors the same way. GestErrorCallThrow chooses between
            ' rethrowing as NTSException and raising a remote event. In the second case execution
            ' carries on after the Try, so functions return their default value (False or
            ' Nothing).
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Function InitExt() As Boolean
        Try
            ' Reads the module bitmasks for the current company into fields. Later checks read
            ' these fields and do not query again.
            lModuliDittaDitt = ModuliDittaDitt(strDittaCorrente)
            lModuliExtDittaDitt = ModuliExtDittaDitt(strDittaCorrente)
            lModuliSupDittaDitt = ModuliSupDittaDitt(strDittaCorrente)
            lModuliSupExtDittaDitt = ModuliSupExtDittaDitt(strDittaCorrente)
            lModuliPtnDittaDitt = ModuliPtnDittaDitt(strDittaCorrente)
            lModuliPtnExtDittaDitt = ModuliPtnExtDittaDitt(strDittaCorrente)

            bModCP2 = False
            ' The Integer is converted to Boolean, so only bit 0 matters. For example, 5 (binary
            ' 101) And 1 gives 1, so bModCP2 is True, while 4 And 1 gives 0, so it stays False.
            If (lModuliExtDittaDitt And 1) Then
                bModCP2 = True
            End If
            Dim nPos As Integer
            Dim lerr As String = ""
            Dim oTmp As Object = Nothing

            ' Creates the word entity dynamically. On failure the error text lerr is wrapped in
            ' pipes and thrown, then handled by the catch below.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRGSOF", "BE__WORD", oTmp, lerr, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & lerr & "|"))
            End If
            oCleWord = CType(oTmp, CLE__WORD)
            ' The handler is attached before Init, so events raised during Init are already
            ' forwarded through GestisciEventiEntityWord.
            AddHandler oCleWord.RemoteEvent, AddressOf GestisciEventiEntityWord

            ' If Init fails, InitExt returns False before any settings, registry values or cached
            ' tables are loaded.
            If Not oCleWord.Init(oApp, oScript, False, "", "") Then
                Return False
            End If

            LeggePevePeac()

            ' The defaults are "0" and "20", so with no setting CBool("0") gives False and the GIF
            ' height is 20.
            bGestionePrezzi = CBool(oCldGsof.GetSettingBus("OPZIONI", ".", ".", "AbilitaPrezzoUM", "0", " ", "0"))
            nAltezzaGif = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "AltezzaGif", "20", " ", "20"))

            ' Legge il path da: X:\NTSDNET\REPORT\DATI\ nella variabile strPathImages X:\NTSDNET\REPORT\DATI\Images\
            nPos = 0
            ' The loop leaves nPos on the last backslash in RptDir. For "X:\NTSDNET\REPORT\DATI\"
            ' nPos is 23, so the whole string is kept and the path becomes
            ' "X:\NTSDNET\REPORT\DATI\Images\". For "X:\R\DATI" the last segment is dropped,
            ' giving "X:\R\Images\". With no backslash at all, nPos stays 0 and the path is just
            ' "Images\".
            Do While InStr(nPos + 1, oApp.RptDir, "\") > 0
                nPos = InStr(nPos + 1, oApp.RptDir, "\")
            Loop
            strPathImages = Left(oApp.RptDir, nPos) & "Images\"
            ' Unlike the settings above, this one is read per company.
            nControllaConcorrenzaOggetti = NTSCInt(oCldGsof.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "ControllaConcorrenzaOggetti", "0", " ", "0"))
            LeggeRegistro()
            ' Fills dttAccconf with the blocks for the current company, using "!" as the second
            ' argument.
            CType(oCleComm, CLELBMENU).AccconfGetBlocchi(strDittaCorrente, "!", dttAccconf)

            ' The cached tables are loaded last. If loading fails, InitExt returns False.
            If Not CaricaTabelleCache() Then
                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates a new promotions object on every call. If an error is reported without being thrown,
    ''' the function falls through to Return Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Overridable Function IstanziaNTSPromozioni() As NTSPromozioni
        Try
            Dim strErr As String = ""
            Dim obj As Object = Nothing
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRGSOF", "BN__STD.NTSPromozioni", obj, strErr, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 130606969877018039, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            Return DirectCast(obj, NTSPromozioni)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Dispatches events from CLELBMENU. For the row events, e.Message carries the index of the
    ''' body row in dttEC.
    ''' </summary>
    Public Overridable Sub Belbmenu_GestisciEventiEntity(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case "CalcolaTotali"
                    CalcolaTotali()
                ' This case is matched with an empty body, so the event is absorbed instead of
                ' being forwarded by Case Else.
                Case "bNoSalvaRiga"

                Case "SettaValoriRiga" 'Metto i valori delle righe.
                    ' An index in e.Message that is outside dttEC raises an exception, which the
                    ' catch below handles.
                    SettaValoriRiga(dttEC.Rows(NTSCInt(e.Message)))
                Case "SettaPrezzoSconti"
                    Dim dttAnagra As New DataTable
                    Dim rowCORPO As DataRow = dttEC.Rows(NTSCInt(e.Message))
                    ' Looks up the row's article code in ANAGRA. If the article is not found, the
                    ' row is left unchanged.
                    oCldGsof.ValCodiceDb(NTSCStr(rowCORPO("ec_codart")), strDittaCorrente, "ANAGRA", "S", "", dttAnagra, "", "", "")
                    If dttAnagra.Rows.Count > 0 Then
                        ' bInValidazCodart is True only while the commercial conditions are
                        ' applied from the article's ar_clascon and nClscan. The row values are
                        ' then refreshed.
                        bInValidazCodart = True

                        SettaCondCommerciali(True, True, rowCORPO, NTSCInt(dttAnagra.Rows(0)("ar_clascon")), nClscan)

                        bInValidazCodart = False
                        SettaValoriRiga(rowCORPO)
                    End If
                Case Else
                    ' Events this method does not handle are passed on unchanged.
                    ThrowRemoteEvent(e)
            End Select
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    Public Overridable Sub RemoveHandlerEntity()
        Try
            ' Detaches Belbmenu_GestisciEventiEntity from the CLELBMENU events.
            RemoveHandler CType(oCleComm, CLELBMENU).RemoteEvent, AddressOf Belbmenu_GestisciEventiEntity
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    Public Overridable Sub GestisciEventiEntityWord(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Try
            ' Events from the word entity are passed straight through. Because e is ByRef, the
            ' same object is handed on.
            ThrowRemoteEvent(e)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    Public Overridable Function CaricaTabelleCache() As Boolean
        Try
            ' Reloads both cached DataSets. If the first load fails, the method returns at once
            ' and TABMSOS is not reloaded.
            If Not oCldGsof.LeggiTabellaSemplice(strDittaCorrente, "TABCIVA", dsTabciva) Then

                Return False
            End If
            If Not oCldGsof.LeggiTabellaSemplice(strDittaCorrente, "TABMSOS", dsTabmsos) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Looks in the in-memory TABCIVA cache first. On a miss it queries the database, and if the
    ''' code exists there it reloads the caches so the next call finds it in memory; it then returns
    ''' the database row, not the cached one. If the code is found nowhere, the result stays Nothing
    ''' as set below.
    ''' </summary>
    Public Overridable Function GetTabcivaRow(ByVal nCodCiva As Integer) As DataRow
        Dim dttDest As DataTable
        Dim RowTabCiva As DataRow
        Dim RowTabcivaTmp() As DataRow = Nothing
        GetTabcivaRow = Nothing
        dttDest = New DataTable
        Try

            ' The filter is built from the integer, so code 22 gives "tb_codciva = 22". Only the
            ' first match is used.
            RowTabcivaTmp = dsTabciva.Tables("TABCIVA").Select("tb_codciva = " & nCodCiva.ToString)
            If RowTabcivaTmp.Length > 0 Then
                RowTabCiva = RowTabcivaTmp(0)
                Return RowTabCiva
            Else
                'Se non lo trovo provo prima col cercarlo dal DB.
                oCldGsof.ValCodiceDb(nCodCiva.ToString, strDittaCorrente, "TABCIVA", "N", "", dttDest, "", "", "")
                If dttDest.Rows.Count > 0 Then
                    'Se lo trovo allora ricarico le tabelle cache.
                    CaricaTabelleCache()
                    'ed alla fine lo ritorno...
                    RowTabCiva = dttDest.Rows(0)
                    Return RowTabCiva
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function GetAnagraRow(ByVal nAnagra As Integer) As DataRow
        Dim dttAnagra As DataTable
        Dim RowAnagra As DataRow
        GetAnagraRow = Nothing
        dttAnagra = New DataTable
        Try

            ' Unlike the VAT and TABMSOS lookups, ANAGRA is not cached and is queried on every
            ' call. If nothing is found, the result is Nothing.
            oCldGsof.ValCodiceDb(nAnagra.ToString, strDittaCorrente, "ANAGRA", "N", "", dttAnagra, "", "", "")
            If dttAnagra.Rows.Count > 0 Then
                RowAnagra = dttAnagra.Rows(0)
                Return RowAnagra
            Else
                RowAnagra = Nothing
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function



    ''' <summary>
    ''' Works the same way as GetTabcivaRow, but on the TABMSOS cache, filtering on tb_codmsos.
    ''' </summary>
    Public Overridable Function GetTabmsosRow(ByVal nTabmsos As Integer) As DataRow
        Dim dttDest As DataTable
        Dim RowTabmsos As DataRow
        Dim RowTabmsosTmp() As DataRow = Nothing
        Dim oDS As DataSet = Nothing
        GetTabmsosRow = Nothing
        dttDest = New DataTable

        Try
            RowTabmsosTmp = dsTabmsos.Tables("TABMSOS").Select("tb_codmsos = " & nTabmsos.ToString)
            If RowTabmsosTmp.Length > 0 Then
                RowTabmsos = RowTabmsosTmp(0)
                Return RowTabmsos
            Else
                'Se non lo trovo provo prima col cercarlo dal DB.
                oCldGsof.ValCodiceDb(nTabmsos.ToString, strDittaCorrente, "TABMSOS", "N", "", dttDest, "", "", "")
                If dttDest.Rows.Count > 0 Then
                    'Se lo trovo allora ricarico le tabelle cache.
                    CaricaTabelleCache()
                    'ed alla fine lo ritorno...
                    RowTabmsos = dttDest.Rows(0)
                    Return RowTabmsos
                End If
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Clears the state of the document currently loaded. NuovoOffertaSTD calls this before it
    ''' builds the new header.
    ''' </summary>
    Public Overridable Function ResetVar() As Boolean
        Try
            bNew = False
            lCrighe = 0
            bProgrCambiato = False
            bInIncollaRiga = False
            bDocumentLockNoSave = False
            nCodtpbfOpen = 0

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates the first header row. A missing operator or date for a released document, or a
    ''' missing date for a confirmed one, is reported and rejected. For new documents, a
    ''' CheckExpireDate result of True also rejects.
    ''' </summary>
    Public Overridable Function OkTestata() As Boolean
        Try

            ' The operator is trimmed, so an operator made only of spaces counts as missing. For
            ' example, et_rilasciato "S" with a blank et_oprila fails even when et_datrila is
            ' filled.
            If NTSCStr(dttET.Rows(0)("et_rilasciato")) = "S" And (Trim(NTSCStr(dttET.Rows(0)("et_oprila"))) = "" Or NTSCStr(dttET.Rows(0)("et_datrila")) = "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128925761633169182, "Indicare il nome operatore e la data di rilascio altrimenti deselezionare la scelta.")))
                Return False
            End If

            If NTSCStr(dttET.Rows(0)("et_confermato")) = "S" And NTSCStr(dttET.Rows(0)("et_datconf")) = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128937634954878382, "Indicare la data di conferma altrimenti deselezionare la scelta.")))
                Return False
            End If

            If bNew Then
                If CheckExpireDate(NTSCStr(dttET.Rows(0)("et_datdoc"))) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function NuovoOfferta(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRevisione As Integer) As Boolean
        Dim i As Integer = 0

        Try

            ' Refuses to create a document whose company, type, year, series, number and revision
            ' match an existing one.
            If oCldGsof.EsisteOfferta(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128763308224680000, "Esiste già un offerta con le stesse caratteristiche di quello che si desidera creare.")))
                Return False
            End If

            ' The Boolean result of NuovoOffertaSTD is not checked here.
            NuovoOffertaSTD(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione)

            ' Flags a number that differs from the one LegNuma returns for the series and year.
            ' For example, number 20 against 15 gives True, and 15 against 15 gives False.
            bProgrCambiato = (NTSCInt(dttET.Rows(0)("et_numdoc")) <> LegNuma("!", dttET.Rows(0)("et_serie").ToString, NTSCInt(dttET.Rows(0)("et_anno"))))

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    'Funzione che serve per inizializzare l'entity a documento vuoto
    Public Overridable Function NuovoOffertaSTD(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRevisione As Integer) As Boolean
        Dim i As Integer = 0

        Try
            ResetVar()

            bNew = True

            ' Body rows are cleared and accepted, so CORPO starts with no pending changes.
            dttEC.Clear()
            dsShared.Tables("CORPO").Clear()
            dsShared.Tables("CORPO").AcceptChanges()

            ' The row is created by TESTA's NewRow, so this only works when dttET is that same
            ' table, because adding a row that belongs to another table throws.
            dttET.Rows.Add(dsShared.Tables("TESTA").NewRow)
            dttET.Rows(dttET.Rows.Count - 1)("codditt") = strDittaCorrente
            dttET.Rows(dttET.Rows.Count - 1)("et_tipork") = strTipoDoc
            dttET.Rows(dttET.Rows.Count - 1)("et_anno") = nAnno
            dttET.Rows(dttET.Rows.Count - 1)("et_serie") = strSerie
            dttET.Rows(dttET.Rows.Count - 1)("et_numdoc") = lNumdoc
            dttET.Rows(dttET.Rows.Count - 1)("et_vers") = lRevisione
            dttET.Rows(dttET.Rows.Count - 1)("et_tipobf") = nPeveTipobf

            'Queste sono le impostazioni per una nuova offerta.
            dttET.Rows(dttET.Rows.Count - 1)("et_ultagg") = Now

            ' The new row becomes Unchanged, and so do any older rows.
            dsShared.Tables("TESTA").AcceptChanges()

            ' Keeps only the row just appended. The older rows were accepted first, so Delete only
            ' marks them and the indexes stay stable during the loop. For example, with 3 old rows
            ' and 1 new one, indexes 0 to 2 are deleted and AcceptChanges leaves a single row at
            ' index 0.
            If dttET.Rows.Count > 1 Then
                For i = 0 To dttET.Rows.Count - 2
                    dttET.Rows(i).Delete()
                Next
                dsShared.Tables("TESTA").AcceptChanges()
            End If

            dsShared.Tables("TESTA").AcceptChanges()

            ' The fields are rebound to the shared tables, so later code works on dsShared
            ' directly.
            dttET = dsShared.Tables("TESTA")
            dttEC = dsShared.Tables("CORPO")

            If bModCCC Then
                ' Stores the current time as hours.minutes. For example, 14:35 gives (1400 + 35) /
                ' 100 = 14.35, and 9:05 gives 9.05.
                dttET.Rows(0)("et_orpromo") = ((Now.Hour * 100) + Now.Minute) / 100
            End If

            ' The unbound columns are added after the header has been rebuilt.
            AggiungiColonneUnbound(dsShared)

            ' Marks the header as changed, because the blank document has not been saved yet.
            bHasChangesET = True

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
