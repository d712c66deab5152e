' Validates and commits single rows of a document body held in dttEC, reading the header from the
' first row of dttET, all inside the shared dataset dsShared. RecordSalva is the entry point: for
' an added or modified row it runs CorpoTestPreSalva and then the matching before-hook, calls
' AcceptChanges on the whole dataset, and then runs the matching after-hook. For a deletion it
' runs CorpoAfterDelete, which removes the linked LINKPAR rows, and then accepts changes.
' Validation failures are not thrown. Each is reported through ThrowRemoteEvent as a message, and
' most also send a SETFOCUS event naming the grid column. The public flags, such as bInDuplicadoc
' and bInUnload, are set from outside and change how the checks and saves behave.
Partial Public Class CLEPABOLL
Inherits CLE__BASN


    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 128
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    '***** DICHIARAZIONI ESTERNALIZZATE
    '***** PARTE PUBLIC

    Public oCldBoll As CLDPABOLL
    Public oCleWord As CLE__WORD = Nothing

    ' Variabili globali di uso pubblico
    Public dsShared As DataSet
    ''' <summary>
    ''' Header table: the code here reads only its first row (et_tipork, et_dittcli), so it must
    ''' hold at least one row before any body row is saved, checked or deleted.
    ''' </summary>
    Public dttET As DataTable
    ''' <summary>
    ''' Body table addressed by row index in RecordSalva; the ec_ columns read by CorpoTestPreSalva
    ''' and CorpoAfterDelete must exist in it.
    ''' </summary>
    Public dttEC As DataTable

    ' Variabili globali di appoggio 
    Public bNew As Boolean = False ' Flag Inserimento/Modifica
    Public strVisMemList1 As String = ""
    Public strAutoNumProt As String = ""

    Public strVisNoteConto As String = ""
    Public strVisNoteContoApertura As String = ""
    Public bReprintDoc As Boolean = False
    Public bApriAnagraficaPrivata As Boolean = False
    Public nArrotonda5Cent As Integer = 0
    Public strNoteNuoviDocumenti As String = ""
    Public bRiportaNote2CF As Boolean = False
    Public bRiportaNote1CF As Boolean = False
    Public bRiproponiDataDoc As Boolean = False
    Public nRicalcPrezziNota As Integer = 0
    Public nRicalcScontiNota As Integer = 0
    Public nVisMemNumList As Integer = 0
    Public bLeggiOpzioniDoc As Boolean = False
    Public bProteggiDocContab As Boolean = False
    Public bForzaLetturaScontiQta As Boolean = False
    Public bForzaLetturaPrezziQta As Boolean = False
    Public bDisabilitaMsgPrezzoZero As Boolean = False
    Public bDisabilitaMsgQuantZero As Boolean = False
    Public nCO2_ArrQuant As Integer = 0
    Public bContoNuoviDoc As Boolean = False
    Public nContoNuoviDocQuale As Integer = 0
    Public bChiediDestInTestata As Boolean = False
    Public bIncassoTotalePagContanti As Boolean = False
    Public bDeterminaBolliSuOperazEsenti As Boolean = False
    Public bPMSoloTaskRilasciatiMG As Boolean = False
    Public nOrdrig As Integer = 0
    Public dPercEnasarcoSTD As Decimal = 0
    Public dPercEnasarcoDOC As Decimal = 0
    Public nPeveListin As Integer = 0
    Public lPeveContro As Integer = 0
    Public nPeveIva15 As Integer = 0
    Public nPeveIvaInc As Integer
    Public strPeveIvaInc3Fine As String
    Public nPeveIvaInc2 As Integer
    Public strPeveIvaInc2Fine As String
    Public nPeveIvaInc3 As Integer
    Public nCodivacascomSTD As Integer = 0
    Public nCodivaspegenSTD As Integer = 0
    Public strDesspegen As String = ""
    Public strDescascom As String = ""
    Public strTestospegen As String = ""
    Public strTestocascom As String = ""
    Public nPeveTipobf As Integer = 0
    Public lConclpriv As Integer = 0
    Public strAppcomm As String = ""
    Public strCodvpar As String = ""
    Public dCascom As Decimal = 0
    Public strCodvparsg As String = ""
    Public strCodvparsa As String = ""
    Public strAppspegen As String = ""
    Public dSpegen As Decimal = 0
    Public nCodrtacp As Integer = 0
    Public nCodrtac As Integer = 0
    Public strDescodrtac As String = ""
    Public dtUlap As Date = Nothing
    Public dtInizEser As Date = Nothing
    Public dtDataDoc As Date = Nothing
    Public dPerrite As Decimal = 0
    Public dPercomp As Decimal = 0
    Public bModPM As Boolean = False
    Public bModLEX As Boolean = False
    Public dtDataNewDoc As Date = Nothing
    Public lContoNewDoc As Integer = 0
    ''' <summary>
    ''' RecordSalva sets this to True when a deletion is saved or when the row being saved is not
    ''' Unchanged; it never sets it back to False.
    ''' </summary>
    Public bHasChangesET As Boolean = False
    Public lAgControp As Integer
    Public nClscan As Integer
    Public nTabling As Integer
    Public bModifCastScad As Boolean = False
    Public lCrighe As Integer = 0
    Public bProgrCambiato As Boolean = False
    Public bNuovoDaImportExport As Boolean = False
    ''' <summary>
    ''' While any of these three flags is True, VisMsg returns False, so CorpoTestPreSalva lets rows
    ''' through without the IVA code and counter-account checks.
    ''' </summary>
    Public bInInsertArticoDaZoom As Boolean = False
    Public bInDuplicadoc As Boolean = False
    Public bInIncollaRiga As Boolean = False
    ''' <summary>
    ''' When True, CorpoAfterInsert returns at once; with its current body both paths give the same
    ''' result.
    ''' </summary>
    Public bSaltaAfterInsert As Boolean = False
    Public bDocNonModificabile As Boolean = False
    Public bAccontiVerificati As Boolean = False
    Public lContoCF As Integer = 0
    Public lProgF24 As Integer = 0
    Public strTipoNota As String = ""
    Public strLastTiporkRegistroDoc As String = ""
    ''' <summary>
    ''' While True, RecordSalva returns False before touching any row, so nothing is validated or
    ''' committed.
    ''' </summary>
    Public bInUnload As Boolean = False
    Public dttEt_conto As New DataTable
    Public strTiporkfat As String = ""

    '***** PARTE PRIVATE

    Private Const bsPABOLLmodifCastScad As Integer = 1 ^ 0

    '--- METODI
    Public bNonValidare As Boolean = False
    Public bEndEditET As Boolean = True
    Public bEndEditEC As Boolean = True
    Public bInValidazCodart As Boolean = False
    Public bInOnAddNewRow As Boolean = False
    Public dttVpar As New DataTable
    Public strOldArt As String
    Public nIncremContatoreRiga As Integer = 1
    Public strMsgCambioDatiTestata As String = "Il cambio della data o del Cliente con righe inserite nel corpo del documento, può comportare incongruenze nei prezzi e nelle attività collegate"

    Public strParamCallF24 As String = ""

    Public dBaseCascom As Decimal = 0
    Public dBaseRit As Decimal = 0

    ''' <summary>
    ''' Returns False while a row is inserted from the zoom, a document is duplicated or a row is
    ''' pasted, and True otherwise. CorpoTestPreSalva uses it to skip, not fail, the IVA and
    ''' counter-account checks in those modes. On an exception the error is either rethrown as
    ''' NTSException or raised as a remote event, in which case the function returns the default
    ''' False.
    ''' </summary>
    Public Overridable Function VisMsg() As Boolean
        Try
            If bInInsertArticoDaZoom Then
                Return False
            ElseIf bInDuplicadoc Then
                Return False
            ElseIf bInIncollaRiga Then
                Return False
            End If
            Return True
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rejects pending edits on the nRow-th row among the CORPO rows matching strFilter, restoring
    ''' its last accepted values. Any exception, including an index beyond the filtered rows, is
    ''' swallowed and the function returns False.
    ''' </summary>
    Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            Me.dsShared.Tables("CORPO").Select(strFilter)(nRow).RejectChanges()
            Return True
        Catch Ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Saves or deletes one body row and reports success. dtrDeleted is read only when bDelete is
    ''' True. A False result means the row was not committed, and for a failed check it stays
    ''' pending with its RowState intact.
    ''' </summary>
    Public Overridable Function RecordSalva(ByVal nRow As Integer, ByVal bDelete As Boolean, ByRef dtrDeleted As DataRow) As Boolean

        Dim Row() As DataRow = Nothing
        Dim i As Integer = 0

        Try

            If bInUnload Then Return False
            ' A negative index means no row is selected, which counts as success with nothing
            ' done.
            If nRow < 0 Then Return True

            ' An index equal to Count is accepted only for deletions. For example, with 5 rows,
            ' nRow 5 passes for a delete but returns False for a save, and nRow 6 always returns
            ' False.
            If nRow > dttEC.Rows.Count OrElse (nRow = dttEC.Rows.Count AndAlso Not bDelete) Then
                Return False
            End If

            If bDelete Then
                bHasChangesET = True
            Else
                If dttEC.Rows(nRow).RowState <> DataRowState.Unchanged Then
                    bHasChangesET = True
                End If
            End If

            If nRow > dttEC.Rows.Count Then
                Return True
            End If

            If Not bDelete Then
                If nRow >= 0 Then

                    ' i records which after-hook to run, because the AcceptChanges below resets
                    ' RowState to Unchanged and the state cannot be read afterwards.
                    If dttEC.Rows(nRow).RowState = DataRowState.Added Then
                        i = 1

                        If Not CorpoTestPreSalva(dttEC, nRow) Then
                            Return False
                        End If

                        If Not CorpoBeforeInsert(nRow) Then
                            Return False
                        End If

                    End If

                    ' An Added row is still Added after the checks above, since CorpoTestPreSalva
                    ' only writes ec_ultagg to it. So this block runs only for rows that were
                    ' Unchanged before editing, and i stays 1 for new rows.
                    If dttEC.Rows(nRow).RowState = DataRowState.Modified Then
                        i = 2

                        If Not CorpoTestPreSalva(dttEC, nRow) Then
                            Return False
                        End If

                        If Not CorpoBeforeUpdate(nRow) Then
                            Return False
                        End If

                    End If

                    ' Commits every pending change in the whole dataset, not only this row, so
                    ' header edits and other tables' changes are accepted here too.
                    dsShared.AcceptChanges()

                    If i = 1 Then Call CorpoAfterInsert(nRow)

                    If i = 2 Then Call CorpoAfterUpdate(nRow)

                End If

            Else
                ' The delete path skips the pre-save checks. LINKPAR rows linked to the removed
                ' row are marked deleted first, and the AcceptChanges that follows removes them
                ' from their table.
                If Not CorpoAfterDelete(dtrDeleted) Then
                    Return False
                End If
                dsShared.AcceptChanges()
            End If

            Return True

        Catch Ex As Exception

            ' Errors either propagate as NTSException or are raised as a remote event; in the
            ' latter case the function falls through and returns False, like a failed check.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Overridable hook run after validation and before AcceptChanges for new rows; returning False
    ''' aborts the save with the row still pending.
    ''' </summary>
    Public Overridable Function CorpoBeforeInsert(ByVal nRow As Integer) As Boolean

        Try

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Overridable hook run after validation and before AcceptChanges for modified rows; returning
    ''' False aborts the save with the row still Modified.
    ''' </summary>
    Public Overridable Function CorpoBeforeUpdate(ByVal nRow As Integer) As Boolean

        Try

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs after AcceptChanges, so the row is already committed and RecordSalva ignores the
    ''' returned value.
    ''' </summary>
    Public Overridable Function CorpoAfterInsert(ByVal nRow As Integer) As Boolean

        Dim dt As New Date

        Try

            If bSaltaAfterInsert Then Return True
            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs after AcceptChanges for modified rows; RecordSalva ignores the returned value.
    ''' </summary>
    Public Overridable Function CorpoAfterUpdate(ByVal nRow As Integer) As Boolean

        Try

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Marks as deleted every LINKPAR row tied to the removed body row by its ec_riga number,
    ''' picking the link column from the header's document type. Returning False stops RecordSalva
    ''' before it accepts changes.
    ''' </summary>
    Public Overridable Function CorpoAfterDelete(ByRef dtrDeleted As DataRow) As Boolean

        '-- Appoggio su rigaapp
        Dim Row() As DataRow = Nothing
        Dim strTrs As String = "ma_rigaf"

        Try

            ' Header type "3" links through ma_rigaap instead of ma_rigaf. For example, for
            ' ec_riga 7 on a type-3 document the filter becomes "ma_rigaap = 7", and on any other
            ' type "ma_rigaf = 7".
            If CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")) = "3" Then
                strTrs = "ma_rigaap"
            End If

            Row = Me.dsShared.Tables("LINKPAR").Select(strTrs & " = " & CLN__STD.NTSCInt(dtrDeleted("ec_riga")).ToString)

            For i As Integer = 0 To Row.Length - 1
                Row(i).Delete()
            Next

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks one body row in a fixed order and stops at the first failure, reporting it through
    ''' remote events. Only a row that passes every check gets ec_ultagg stamped with the current
    ''' time. dttCorpo is passed ByRef, but only its row nRow is read and written.
    ''' </summary>
    Public Overridable Function CorpoTestPreSalva(ByRef dttCorpo As DataTable, ByVal nRow As Integer) As Boolean

        Dim Dtr As DataRow
        Dim strTestaTipoinp As String
        Dim strTestaStaSino As String

        Try

            Dtr = dttCorpo.Rows(nRow)

            ' The parcel item code is required on every row, whatever VisMsg returns; a blank or
            ' whitespace-only value fails.
            If Dtr("ec_codvpar").ToString.Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222089687500, "La voce di parcellazione è un campo obbligatorio: indicarlo prima di salvare la riga")))
                ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grrighe.ec_codvpar"))
                Return False
            End If

            ' The IVA code and the sales counter-account are required only for rows carrying a
            ' non-zero price or value. A row with both at zero passes with them empty.
            If (CLN__STD.NTSCInt(Dtr("ec_codiva")) = 0) And _
                (CLN__STD.NTSCDec(Dtr("ec_prezzo")) <> 0 Or CLN__STD.NTSCDec(Dtr("ec_valore")) <> 0) Then
                If VisMsg() Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090000000, "Il codice IVA è un campo obbligatorio: indicarlo prima di salvare la riga (voce di parcellazione |" & Dtr("ec_codvpar").ToString & "|)")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grrighe.ec_codiva"))
                    Return False
                End If
            End If

            If (CLN__STD.NTSCInt(Dtr("ec_controp")) = 0) And _
                (CLN__STD.NTSCDec(Dtr("ec_prezzo")) <> 0 Or CLN__STD.NTSCDec(Dtr("ec_valore")) <> 0) Then
                If VisMsg() Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090156250, "Il codice Contropartita vendite è un campo obbligatorio: indicarlo prima di salvare la riga (voce di parcellazione |" & Dtr("ec_codvpar").ToString & "|)")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grrighe.ec_controp"))
                    Return False
                End If
            End If

            ' The cost counter-account is also required, but only when the header's et_dittcli is
            ' not blank and the row has a price or value.
            If (CLN__STD.NTSCInt(Dtr("ec_contropac")) = 0) And (CLN__STD.NTSCStr(dttET.Rows(0)("et_dittcli")).Trim <> "") And _
                (CLN__STD.NTSCDec(Dtr("ec_prezzo")) <> 0 Or CLN__STD.NTSCDec(Dtr("ec_valore")) <> 0) Then
                If VisMsg() Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129691055901512763, "Il codice Contropartita costo è un campo obbligatorio quando indicata la ditta nel piede del documento: indicarlo prima di salvare la riga (voce di parcellazione |" & Dtr("ec_codvpar").ToString & "|)")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grrighe.ec_contropac"))
                    Return False
                End If
            End If

            strTestaStaSino = Dtr("ec_stasino").ToString
            Select Case strTestaStaSino
                Case "N", "B", "D"
                    ' Rejects only when quantity, price and value are all non-zero, so one zero
                    ' field is enough to pass. For example, quant 2, price 0 and value 10 passes,
                    ' while 2, 5 and 10 fails. A "D" row on a header of type "B" is exempt.
                    If Not (CLN__STD.NTSCDec(Dtr("ec_quant")) = 0 Or CLN__STD.NTSCDec(Dtr("ec_prezzo")) = 0 Or CLN__STD.NTSCDec(Dtr("ec_valore")) = 0) Then
                        If Not (dttET.Rows(0)("et_tipork").ToString = "B" And Dtr("ec_stasino").ToString = "D") Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090312500, "Una riga da non stampare deve contenere prezzo, quantità e valore pari a 0.")))
                            ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grrighe.ec_quant"))
                            Return False
                        End If
                    End If

                ' Rows with these print codes must carry no discount in any of the three discount
                ' fields; this failure sends no SETFOCUS.
                Case "O", "M", "P"
                    If CLN__STD.NTSCDec(Dtr("ec_scont1")) <> 0 Or CLN__STD.NTSCDec(Dtr("ec_scont2")) <> 0 Or CLN__STD.NTSCDec(Dtr("ec_scont3")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090468750, "Una riga di omaggi/sconto merce deve contenere sconti pari a 0. (voce di parcellazione |" & Dtr("ec_codvpar").ToString & "|)")))
                        Return False
                    End If
            End Select

            ' The input type decides which fields must be non-zero: V needs the value, Q the
            ' quantity, P quantity and price, and X quantity and value. Any other code adds no
            ' check, and none of these failures sends SETFOCUS.
            strTestaTipoinp = CLN__STD.NTSCStr(Dtr("ec_tipoinp"))
            Select Case strTestaTipoinp
                Case "V"
                    If CLN__STD.NTSCDec(Dtr("ec_valore")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129691059060866316, "La voce parcellazione indicata prevede un'inputazione di tipo 'Valore'" & vbCrLf & _
                                        "pertanto il valore indicato non può essere a zero.")))
                        Return False
                    End If

                Case "Q"
                    If CLN__STD.NTSCDec(Dtr("ec_quant")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129691059077878350, "La voce parcellazione indicata prevede un'inputazione di tipo 'Quantità'" & vbCrLf & _
                                        "pertanto la quantità indicata non può essere a zero.")))
                        Return False
                    End If

                Case "P"
                    If CLN__STD.NTSCDec(Dtr("ec_quant")) = 0 Or CLN__STD.NTSCDec(Dtr("ec_prezzo")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129691059092274384, "La voce parcellazione indicata prevede un'inputazione di tipo 'Prezzo e quantità'" & vbCrLf & _
                                        "pertanto sia la quantità che il prezzo indicati non possono essere a zero.")))
                        Return False
                    End If

                Case "X"
                    If CLN__STD.NTSCDec(Dtr("ec_quant")) = 0 Or CLN__STD.NTSCDec(Dtr("ec_valore")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129691058742057751, "La voce parcellazione indicata prevede un'inputazione di tipo 'Quantità e valore'" & vbCrLf & _
                                        "pertanto sia la quantità che il valore indicati non possono essere a zero.")))
                        Return False
                    End If

            End Select

            ' Stamped only after every check passes; on an Added row this write keeps the state
            ' Added, which RecordSalva relies on to run the insert hooks.
            Dtr("ec_ultagg") = Date.Now()
            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function


End Class
