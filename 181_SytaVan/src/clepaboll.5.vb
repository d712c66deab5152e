' Validates and prepares a document held in dsShared as a header table ("TESTA", used through
' dttET) and a body table ("CORPO", used through dttEC). Code lookups and existence checks go
' through oCldBoll, and every method reports failure the same way: when GestErrorCallThrow is true
' it rethrows as NTSException, otherwise it raises a remote event and returns False or Nothing.
' NuovoDocumento and NuovoDocDaImportExport both call ResetVar first, so per-document flags such
' as bNew, bProgrCambiato and strTiporkfat start clean before the new header is built or an
' existing one is loaded. GetMemDttVpar keeps one TABVPAR row cached in dttVpar between calls.
Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports System.Math

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

    ''' <summary>
    ''' Validates a code typed into a column from a column-change event. An empty code (0 for
    ''' numeric type "N", blank text otherwise) is accepted and clears the linked description
    ''' column. Any other code is looked up in strTabella, and when found its description fills
    ''' strDescr. For example, with strTipoCod "N" and a proposed value of 0, no lookup is made and
    ''' True is returned.
    ''' </summary>
    Public Overridable Function ValCodice(ByRef e As System.Data.DataColumnChangeEventArgs, ByVal strTabella As String, ByVal strDescr As String, ByVal strErrorMessage As String, Optional ByVal strTipoCod As String = "N", Optional ByRef dttTmp As Data.DataTable = Nothing) As Boolean
        Dim bReturn As Boolean = False

        Dim strDescription As String = ""
        Try
            If strTipoCod = "N" Then
                If NTSCInt(e.ProposedValue) = 0 Then
                    If strDescr <> "" Then e.Row.Item(strDescr) = ""
                    ValCodice = True
                    Exit Function
                End If

            Else
                If e.ProposedValue.ToString.Trim = "" Then
                    If strDescr <> "" Then e.Row.Item(strDescr) = ""
                    ValCodice = True
                    Exit Function
                End If

            End If

            ' strDescription is the text written to the description column on success, and dttTmp
            ' is passed on so the caller can get the lookup row.
            bReturn = oCldBoll.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, strTabella, strTipoCod, strDescription, dttTmp, "", "", "")

            If bReturn = False Then
                ' Putting the row's current value back into ProposedValue cancels the edit without
                ' raising an exception, so the column keeps its old code.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", strErrorMessage))
                ValCodice = False
                Exit Function
            Else
                If strDescr <> "" Then e.Row.Item(strDescr) = strDescription
                ValCodice = True
            End If

        Catch ex As Exception
            ' Same error pattern as every method here: either rethrow for the caller to handle, or
            ' notify the client and return False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ValCodice = False
            End If

        End Try

    End Function


    ''' <summary>
    ''' Clears the per-document flags, counters and strings so a new or reloaded document does not
    ''' inherit state from the previous one. It returns True on success. If the error is only
    ''' reported and not rethrown, it returns the default False.
    ''' </summary>
    Public Overridable Function ResetVar() As Boolean
        Try
            bModifCastScad = False
            bNew = False
            lCrighe = 0
            bProgrCambiato = False
            bNuovoDaImportExport = False
            bInInsertArticoDaZoom = False
            bInDuplicadoc = False
            bInIncollaRiga = False
            bSaltaAfterInsert = False
            bDocNonModificabile = False
            bAccontiVerificati = False
            lProgF24 = 0
            strTipoNota = ""
            strTiporkfat = ""
            strParamCallF24 = ""
            dBaseRit = 0
            dBaseCascom = 0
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
    ''' Checks that the header has the fields a document needs before work goes on. Customer
    ''' account, Bolla/fattura type and withholding code must all be nonzero, because the Or fails
    ''' as soon as any one of them is 0. The type code must then exist in TABTPBF.
    ''' </summary>
    Public Overridable Function OkTestata() As Boolean
        Dim dttTipoBf As New DataTable
        Try
            'Se Conto, Tipobf o CodRitroffacc non sono stati valorizzati non mi obstro ad andare a Ricaricare il valori dal doc
            'da importare perchè non ho ancora piazzato il documento da cui ricaricare i dati
            If (NTSCInt(dttET.Rows(0).Item("et_conto")) = 0) Or
                (NTSCInt(dttET.Rows(0).Item("et_tipobf")) = 0) Or
                (NTSCInt(dttET.Rows(0).Item("et_codrtac")) = 0) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222117187500, "Impostare prima il conto cliente, il tipo Bolla/fattura e il codice assogettamento ritenuta d'acconto")))
                Return False
            End If

            ' controllo che il tipo Bolla/Fattura sia valido
            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", "", dttTipoBf, "", "", "")

            If dttTipoBf.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666588735937500, "Il codice Tipo Bolla/Fattura inserito non è valido.")))
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit path, including the early Return statements, so the temporary
            ' lookup table is always emptied.
            dttTipoBf.Clear()

        End Try
        ' Reached only when an exception was reported and not rethrown. The function's default
        ' False is then returned.
        Return OkTestata
    End Function

    ''' <summary>
    ''' Returns the TABVPAR row for strCodvpar, reusing the cached dttVpar when it already holds
    ''' that code. It reloads when the cache is Nothing, empty, or holds a different code. For
    ''' example, a cached "ab" serves a request for "AB", while a request for "CD" clears and
    ''' reloads.
    ''' </summary>
    Public Overridable Function GetMemDttVpar(ByVal strCodvpar As String) As DataTable
        Dim TmpStr As String = ""
        Try

            If dttVpar Is Nothing Then
                oCldBoll.ValCodiceDb(strCodvpar, strDittaCorrente, "TABVPAR", "S", TmpStr, dttVpar, "", "", "")
                Return dttVpar
            End If

            If dttVpar.Rows.Count = 0 Then
                oCldBoll.ValCodiceDb(strCodvpar, strDittaCorrente, "TABVPAR", "S", TmpStr, dttVpar, "", "", "")
                Return dttVpar
            End If

            ' The comparison is case-insensitive because both sides are upper-cased.
            If Not dttVpar.Rows(0).Item("tb_codvpar").ToString.ToUpper = strCodvpar.ToUpper Then
                ' Clearing before the reload stops the old code's row from staying in the table
                ' next to the new one, since the reuse check reads only row 0.
                dttVpar.Clear()
                oCldBoll.ValCodiceDb(strCodvpar, strDittaCorrente, "TABVPAR", "S", TmpStr, dttVpar, "", "", "")
                Return dttVpar
            End If

            Return dttVpar

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies header values onto every body row. A zero or empty argument means "leave that column
    ''' as it is", so a caller can change only the VAT code by passing just nCodese. Note that
    ''' nCodese is written into ec_codiva.
    ''' </summary>
    Public Overridable Sub CambioDatiTestataInGriglia(ByVal nCodese As Integer, Optional ByVal nControp As Integer = 0, Optional ByVal lCommeca As Integer = 0, Optional ByVal strSubcommeca As String = "")
        Dim IndiceGrid As Integer = 0

        Try

            If dttEC.Rows.Count = 0 Then Exit Sub

            For IndiceGrid = 0 To dttEC.Rows.Count - 1
                If nCodese <> 0 Then dttEC.Rows(IndiceGrid).Item("ec_codiva") = nCodese
                If nControp <> 0 Then dttEC.Rows(IndiceGrid).Item("ec_controp") = nControp
                If lCommeca <> 0 Then dttEC.Rows(IndiceGrid).Item("ec_commeca") = lCommeca
                If strSubcommeca <> "" Then dttEC.Rows(IndiceGrid).Item("ec_subcommeca") = strSubcommeca
            Next IndiceGrid
            ' AcceptChanges marks the edited rows Unchanged, so these bulk edits no longer appear
            ' in the rows' RowState as pending changes.
            dttEC.AcceptChanges()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the document key (type, number, series, year) in header row 0 and in every body row
    ''' of ds. Empty or zero arguments keep the existing value, so each key part can be changed on
    ''' its own.
    ''' </summary>
    Public Overridable Function CambiaNumdoc(ByRef ds As DataSet, ByVal strNewTipork As String, ByVal lNewProgr As Integer, Optional ByVal strNewSerie As String = "", Optional ByVal nNewAnno As Integer = 0, Optional ByVal bTestNumdoc As Boolean = False) As Boolean
        Dim IndiceGrid As Integer = 0
        Dim dttTemp As New DataTable
        Try


            ' With nothing to change there is nothing to check or write, so the call succeeds at
            ' once.
            If strNewTipork = "" And lNewProgr = 0 And strNewSerie = "" And nNewAnno = 0 Then
                Return True
            End If

            ' The optional duplicate check uses the arguments exactly as passed. An omitted series
            ' or year is therefore checked as "" or 0, not as the header's current value.
            If bTestNumdoc = True Then
                If oCldBoll.EsisteDoc(strDittaCorrente, strNewTipork, nNewAnno, strNewSerie, lNewProgr, dttTemp) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886676141839, "Esiste già un documento di tipo |'" & DescrTipork(dttTemp.Rows(0).Item("tm_tipork").ToString) + "'| con le stesse caratteristiche di quello che si desidera creare.")))
                    Return False
                End If
            End If

            If strNewTipork <> "" Then
                ds.Tables("TESTA").Rows(0).Item("et_tipork") = strNewTipork
            End If
            If lNewProgr <> 0 Then
                ds.Tables("TESTA").Rows(0).Item("et_numdoc") = lNewProgr
            End If
            If strNewSerie <> "" Then
                ' IndiceGrid is still 0 here because the loop has not started, so series and year
                ' are also written to header row 0.
                ds.Tables("TESTA").Rows(IndiceGrid).Item("et_serie") = strNewSerie
            End If
            If nNewAnno <> 0 Then
                ds.Tables("TESTA").Rows(IndiceGrid).Item("et_anno") = nNewAnno
            End If

            ' Body rows get the same key parts as the header, which keeps the header/body link
            ' consistent.
            For IndiceGrid = 0 To ds.Tables("CORPO").Rows.Count - 1

                If strNewTipork <> "" Then
                    ds.Tables("CORPO").Rows(IndiceGrid).Item("ec_tipork") = strNewTipork
                End If
                If lNewProgr <> 0 Then
                    ds.Tables("CORPO").Rows(IndiceGrid).Item("ec_numdoc") = lNewProgr
                End If
                If strNewSerie <> "" Then
                    ds.Tables("CORPO").Rows(IndiceGrid).Item("ec_serie") = strNewSerie
                End If
                If nNewAnno <> 0 Then
                    ds.Tables("CORPO").Rows(IndiceGrid).Item("ec_anno") = nNewAnno
                End If

            Next IndiceGrid
            ' Success path. When an exception is reported and not rethrown, the function returns
            ' the default False.
            CambiaNumdoc = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Optimistic concurrency check for saving (any strState) or deleting (strState "D"). For a
    ''' document that already exists, the header's et_ultagg must equal the timestamp now stored for
    ''' the same company, type, year, series and number. If another session saved in between, the
    ''' values differ and False is returned. New documents (bNew) skip the check.
    ''' </summary>
    Public Overridable Function CheckTimeStamp(ByVal strState As String) As Boolean

        Dim aKey As DataRow()
        Dim dttTemp As New DataTable

        aKey = Nothing
        Dim strFiltro As String = ""
        Try
            If Not bNew Then
                If NTSCDate(dttET.Rows(0).Item("et_ultagg")) <> oCldBoll.GetTimeStamp(strDittaCorrente,
                                                                                        NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                                                        NTSCInt(dttET.Rows(0).Item("et_anno")),
                                                                                        NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                                                        NTSCInt(dttET.Rows(0).Item("et_numdoc"))) Then
                    ' Only the message depends on strState: "D" gives the delete wording, every
                    ' other value gives the save wording.
                    If strState = "D" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523808025230000, "Il documento che si cerca di eliminare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523810613114000, "Il documento che si cerca di salvare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                    End If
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
        Finally
            dttTemp.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Starts a new document. It rejects a key that already exists, resets state, empties the body
    ''' and LINKPAR tables, and leaves exactly one header row holding the key, today's date and the
    ''' configured defaults. bProgrCambiato then records whether the requested number differs from
    ''' the next number LegNuma gives.
    ''' </summary>
    Public Overridable Function NuovoDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Dim IndiceGrid As Integer = 0
        Dim dttdati As New DataTable
        Dim strFlgnl As String = "N"
        Try

            ' strTiporkfat keeps the type as requested, including "6", before the mapping below
            ' changes strTipoDoc.
            strTiporkfat = strTipoDoc

            ' Type "6" is stored as type "1" with et_ftacc set to "S", so both the existence check
            ' and the header use "1".
            If strTipoDoc = "6" Then '(F.ACC.)
                strTipoDoc = "1"
                strFlgnl = "S"
            End If

            If oCldBoll.EsisteDoc(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, dttdati) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099375000, "Esiste già un documento di tipo |'" & DescrTipork(dttdati.Rows(0).Item("tm_tipork").ToString) + "'| con le stesse caratteristiche di quello che si desidera creare.")))
                Return False
            End If

            'Toglieva i parametri di testa che erano selezionati nella griglia delle operazioni per
            'il corpo documento, che devono essere sbiancati perchè riguardavano la testata
            'precedente

            LeggiRegistroDoc(strTipoDoc)

            ' ResetVar blanks strTiporkfat, so the requested type is saved around the call and
            ' restored afterwards.
            Dim strTiporkfatRichiesto As String = strTiporkfat
            ResetVar()
            strTiporkfat = strTiporkfatRichiesto

            bNew = True

            '*** on new document delete all
            dttEC.Clear()
            ' The body and LINKPAR tables are emptied and committed, so none of the previous
            ' document's rows count as pending deletions when the new one is saved.
            dsShared.Tables("CORPO").Clear()
            dsShared.Tables("CORPO").AcceptChanges()

            ' l'aggiunta delle righe di LINKPAR va qua per velocità (!)
            dsShared.Tables("LINKPAR").Clear()
            dsShared.Tables("LINKPAR").AcceptChanges()

            ' The new row is built from the TESTA table's schema. The header date is set to today
            ' and may be replaced further down.
            dttET.Rows.Add(dsShared.Tables("TESTA").NewRow)
            dttET.Rows(dttET.Rows.Count - 1).Item("codditt") = strDittaCorrente
            dttET.Rows(dttET.Rows.Count - 1).Item("et_tipork") = strTipoDoc
            dttET.Rows(dttET.Rows.Count - 1).Item("et_ftacc") = strFlgnl
            dttET.Rows(dttET.Rows.Count - 1).Item("et_anno") = nAnno
            dttET.Rows(dttET.Rows.Count - 1).Item("et_serie") = strSerie
            dttET.Rows(dttET.Rows.Count - 1).Item("et_numdoc") = lNumdoc
            dttET.Rows(dttET.Rows.Count - 1).Item("et_datdoc") = NTSCDate(Date.Now.ToShortDateString)

            ' Committing here makes the new key values the row's original values before any older
            ' header rows are removed.
            dsShared.Tables("TESTA").AcceptChanges()

            ' 20060901 - la seguente istruzione su dttart.rows.count era >, ma se avevo mappato
            ' la dtgCorpo su dttart anche se nel for next saltava per indice, records
            ' informativi >1, l'aggiornamento dava errore di foreign key
            ' allora lo metto a >, cos questo controllo lo sato
            If dttET.Rows.Count > 1 Then
                For IndiceGrid = 0 To dttET.Rows.Count - 2
                    dttET.Rows(0).Delete()
                Next IndiceGrid
                dsShared.Tables("TESTA").AcceptChanges()
            End If

            ' Header defaults come from class fields: price list, Bolla/fattura type, withholding
            ' code and percentage, and the contribution and general-expenses settings. The causale
            ' is read from the "CausaleRicorrente" setting, with "0" used when it is missing.
            dttET.Rows(0).Item("et_listino") = nPeveListin
            dttET.Rows(0).Item("et_tipobf") = nPeveTipobf
            dttET.Rows(0).Item("et_codcaus") = NTSCInt(oCldBoll.GetSettingBus("BSPABOLL", "RECENT", ".", "CausaleRicorrente", "0", "", "0"))
            dttET.Rows(0).Item("et_codrtac") = nCodrtac
            dttET.Rows(0).Item("et_perrite") = dPerrite

            dttET.Rows(0).Item("et_percomp") = dPercomp
            dttET.Rows(0).Item("et_flcascom") = strAppcomm

            ' The fixed contribution amount is written only when the contribution flag is "S". The
            ' general-expenses percentage follows the same rule below.
            If strAppcomm = "S" Then
                dttET.Rows(0).Item("et_cascom") = dCascom
            End If

            dttET.Rows(0).Item("et_flspegen") = strAppspegen
            If strAppspegen = "S" Then
                dttET.Rows(0).Item("et_perspegen") = dSpegen
            End If


            ' When the previous document date is to be proposed again, it replaces today's date
            ' for both the document date and the payment date.
            If bRiproponiDataDoc Then
                dttET.Rows(0).Item("et_datdoc") = dtDataNewDoc
                dttET.Rows(0).Item("et_datapag") = dtDataNewDoc
            End If

            dsShared.Tables("TESTA").AcceptChanges()
            ' dttET and dttEC are pointed back at the shared tables, so later code works on the
            ' same objects that dsShared saves.
            dttET = dsShared.Tables("TESTA")
            dttEC = dsShared.Tables("CORPO")
            bHasChangesET = True
            If Trim(strNoteNuoviDocumenti) <> "" Then
                dttET.Rows(0).Item("et_note") = strNoteNuoviDocumenti
            End If

            ' The accounting year is taken from et_datdoc after any override, so a date carried
            ' over by bRiproponiDataDoc decides the year.
            dttET.Rows(0).Item("et_annoc") = Year(NTSCDate(dttET.Rows(0).Item("et_datdoc")))

            ' Default customer for new documents, skipped for type "2". A selector of 0 uses
            ' lContoNewDoc, and 1 uses lConclpriv, each only when greater than 0. Any other
            ' selector value is itself treated as an account code: if it is found in ANAGRA it
            ' becomes the account, otherwise lContoNewDoc is used when positive.
            If bContoNuoviDoc = True And strTipoDoc <> "2" Then ' diverso da conto esterno
                If nContoNuoviDocQuale = 0 Then 'conto cliente
                    'in var lContoNewDoc ho cliente fissato nella gestione front-end dei nuovi doc 
                    'oppure 0 se chiamo da Import Export e cmq mi devo prendere quello in testata
                    'questo perch, su import export, non posso fare la
                    ' dttet.rows(0).item("et_conto") = lContoNewDoc ( che resettava anche sul nuovo)
                    If lContoNewDoc > 0 Then
                        dttET.Rows(0).Item("et_conto") = lContoNewDoc
                    End If
                ElseIf nContoNuoviDocQuale = 1 Then 'conto cliente privato
                    If lConclpriv > 0 Then
                        dttET.Rows(0).Item("et_conto") = lConclpriv
                    End If
                Else
                    'in questo caso potrebbe essere un cliente privato
                    If Not oCldBoll.ValCodiceDb(nContoNuoviDocQuale.ToString, strDittaCorrente, "ANAGRA", "N", "", Nothing, "", "", "") Then  ' non è un cliente
                        If lContoNewDoc > 0 Then dttET.Rows(0).Item("et_conto") = lContoNewDoc
                    Else
                        dttET.Rows(0).Item("et_conto") = nContoNuoviDocQuale
                    End If
                End If
            End If

            ' bProgrCambiato is True when the document number differs from what LegNuma returns
            ' for the header's type, series and year.
            If Not NTSCInt(dttET.Rows(0).Item("et_numdoc")) = LegNuma(dttET.Rows(0).Item("et_tipork").ToString, dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_anno"))) Then
                bProgrCambiato = True
            Else
                bProgrCambiato = False
            End If

            NuovoDocumento = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a new document for import/export from an existing one. It resets state, loads the
    ''' source through ApriDoc into dsOldDoc and checks the header with OkTestata. It then marks the
    ''' document as new and from import/export, compares the source number with the number LegNuma
    ''' gives for the matching numbering key, and can recalculate every body row.
    ''' </summary>
    Public Overridable Function NuovoDocDaImportExport(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bRicalcolaValoriRiga As Boolean) As Boolean
        Dim dsOldDoc As New DataSet
        Dim IndiceGrid As Integer = 0
        Dim lNewNumdoc As Integer = 0
        Dim strNewTipoDoc As String = ""
        Try

            ' parte inserita similmente al nuovodocumento
            ResetVar()

            If Not ApriDoc(strDitta, False, strTipoDoc, nAnno, strSerie, lNumdoc, dsOldDoc) Then
                Return False
            End If

            ' Without a source header row there is nothing to copy, so the call fails without a
            ' message.
            If dsOldDoc.Tables("TESTA").Rows.Count = 0 Then Return False

            ' OkTestata reads dttET, not dsOldDoc, so it checks whatever header the class
            ' currently holds after ApriDoc.
            If OkTestata() = False Then
                Return False
            End If

            bNew = True
            bHasChangesET = True

            bNuovoDaImportExport = True
            bProgrCambiato = False

            strNewTipoDoc = strTipoDoc
            ' determino il nuovo numero doc
            Select Case strTipoDoc
                Case "1", "2", "4", "6"
                    strNewTipoDoc = "P1"
                Case "3"
                    strNewTipoDoc = "P2"
                Case "5"
                    strNewTipoDoc = "P3"
            End Select

            lNewNumdoc = LegNuma(strNewTipoDoc, strSerie, nAnno)

            ' bProgrCambiato was set False just above, so it becomes True only when the source
            ' number differs from LegNuma's value.
            If Not lNewNumdoc = NTSCInt(dsOldDoc.Tables("TESTA").Rows(0).Item("et_numdoc")) Then
                bProgrCambiato = True
            End If

            '*** 20040908 - rifacciamo i calcoli sulle righe se in import/export si sia stata richiesta l'opzione di riclcolo
            If bRicalcolaValoriRiga Then

                ' SettaValoriRiga is applied to each body row in dttEC in order, and only when the
                ' caller asked for recalculation.
                For IndiceGrid = 0 To dttEC.Rows.Count - 1
                    SettaValoriRiga(dttEC.Rows(IndiceGrid))
                Next

            End If

            ' Commits every table in dsShared, so the rebuilt document starts with no pending row
            ' changes.
            dsShared.AcceptChanges()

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
