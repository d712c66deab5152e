' Keeps the totals and the body rows of a document in step: totals come from the header table
' dttET and the body table dttEC, and body rows are saved one at a time. CalcolaTotali fills a
' CLELBMENU.Parametri from the single header row and class settings, then calls
' CalcolaTotaliFase2, which passes the work to CalcolaDoc on oCleComm and copies the totals back
' into the header row. RecordSalva runs the pre-save checks and the before and after hooks for one
' body row, committing dsShared in between. Every overridable method follows the same error
' pattern: it either throws an NTSException or raises a remote event and returns False.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Partial Public Class CLECRGSOF
    Inherits CLE__BASN
	
#Region "Variabili Interne"
	' 63461 aggiunta dichiarazione dsShared
	
	' ***** Nome dataTables

#End Region

#Region "Gestione griglia Corpo con nuovo modello"


    ''' <summary>
    ''' Returns True without touching oTestata when there is no header table. A custom override can
    ''' take over the whole calculation. Otherwise oTestata is replaced by a fresh instance, so
    ''' callers get empty totals when the header has no rows.
    ''' </summary>
    Public Overridable Function CalcolaTotali(ByRef oTestata As CLELBMENU.OutTestata) As Boolean
        Dim strMsg As String = ""
        Dim oclPar As New CLELBMENU.Parametri
        Dim lAlq As Integer = 0
        Dim dttETC As DataTable = Nothing
        Try

            If dttET Is Nothing Then
                CalcolaTotali = True
                Exit Function
            End If

            Dim oTmpRet As Object = Nothing
            Dim oTmpArguments As New ArrayList(New Object() {oTestata})
            ' When a custom function handles the call, its possibly replaced argument is copied
            ' back into the ByRef oTestata and its result becomes the return value.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, oTmpArguments, oTmpRet) Then
                oTestata = oTmpArguments(0)
                CalcolaTotali = CBool(oTmpRet)
                Exit Function
            End If

            oTestata = New CLELBMENU.OutTestata

            If dttET.Rows.Count = 0 Then
                CalcolaTotali = True
                Exit Function
            End If

            ' Commits every pending change in the body table before the calculation, so all rows
            ' are Unchanged and rows marked deleted are removed and not counted.
            dttEC.AcceptChanges()

            ' Calcola i totali: imponibili, imposte, etc.

            Dim oCorpo(dttEC.Rows.Count) As CLELBMENU.OutCorpo ' Redim di max n. Righe documento

            ' Only row 0 of dttET is read, since the header table holds one row per document.
            With oclPar
                .strNomProg = "BSCRGSOF"
                .bNew = Me.bNew
                .bDocEmesso = True

                ' Flag Bolli e Colli
                .bCalcolaBolli = CBool(IIf(dttET.Rows(0)("et_flboll").ToString = "S", True, False))
                .bCalcolaColli = False

                ' Flag Pesi
                .bCalcolaColliPesiSuDocAperti = False
                .bCalcolaPesoLordo = bCalcolaPesoLordo
                .bCalcolaPesoNetto = bCalcolaPesoNetto
                .bCalcPesi = True

                .bNonCalcolaProvvig = False
                .bSbloccaIva = False
                .strCalcolaSpeseTrasp = ""
                .bUsaVettore1perCalcoloSpeseTrasp = False

                ' Gestione scomposizione acconti
                .nGestScostAcconti = 0      ' Gestione standard
                .dImpoScostAcconti = 0

                ' Altri parametri
                .nCodese = CLN__STD.NTSCInt(dttET.Rows(0)("et_codese"))

                .nPeacIva15 = nPeacIva15

                ' Picks the purchase inclusion rate from the document date. It checks the Inc3 end
                ' date first, then the Inc2 end date, and the first one the date is earlier than
                ' wins. For example, a date after both end dates falls through to the current
                ' nPeacIvainc.
                If CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) < CLN__STD.NTSCDate(strPeacIvaInc3Fine) Then
                    .nPeacIvainc = nPeacIvaInc3
                ElseIf CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) < CLN__STD.NTSCDate(strPeacIvaInc2Fine) Then
                    .nPeacIvainc = nPeacIvaInc2
                Else
                    .nPeacIvainc = nPeacIvainc
                End If

                .nPeveIva15 = nPeveIva15

                ' Same date-based choice for the sales rate, using the Peve thresholds.
                If CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) < CLN__STD.NTSCDate(strPeveIvaInc3Fine) Then
                    .nPeveIvaInc = nPeveIvaInc3
                ElseIf CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) < CLN__STD.NTSCDate(strPeveIvaInc2Fine) Then
                    .nPeveIvaInc = nPeveIvaInc2
                Else
                    .nPeveIvaInc = nPeveIvaInc
                End If

                .bDeterminaBolliSuOperazEsenti = bDeterminaBolliSuOperazEsenti

                ' ---- Aggiunte per Alim 
                .bIncassoTotalePagContanti = False

                ' ----
            End With

            ' Suppresses validation while CalcolaTotaliFase2 and the loop below write computed
            ' values into the header row. The Finally block clears it again on every exit path.
            bNonValidare = True


            ' The event text is "AggTotali.:" followed by eleven values joined with "§". In order
            ' they are: expenses, imponibile, tax (each paired with its v field), then totdoc
            ' minus totomag, rimanenza (each with its v pair), and finally total quantity.
            If CalcolaTotaliFase2(dttET, dttETC, oclPar, oTestata, oCorpo) Then  'dominio
                ThrowRemoteEvent(New NTSEventArgs("AggTotali.:" & oTestata.dTotSpese.ToString & "§" & oTestata.dTotSpesev.ToString & "§" & oTestata.dTotImpon.ToString & "§" & oTestata.dTotImponv.ToString & "§" & oTestata.dTotIva.ToString & "§" & oTestata.dTotIvav.ToString & "§" & (oTestata.dTotdoc - oTestata.dTotomag).ToString & "§" & (oTestata.dTotdocv - oTestata.dTotomagv).ToString & "§" & oTestata.dRimanenza.ToString & "§" & oTestata.dRimanenzav.ToString & "§" & oTestata.dTotquant.ToString, ""))

                ' Copies the eight rate slots from the zero-based result arrays into the one-based
                ' header columns. For example, lAlq = 3 writes et_codiva_3 from nCodiva(2). Each
                ' column is assigned only when its decimal value differs from the computed one.
                For lAlq = 1 To 8
                    If CLN__STD.NTSCDec(dttET.Rows(0)("et_codiva_" & lAlq.ToString)) <> CLN__STD.NTSCDec(oTestata.nCodiva(lAlq - 1)) Then
                        dttET.Rows(0)("et_codiva_" & lAlq.ToString) = oTestata.nCodiva(lAlq - 1)
                    End If
                    If CLN__STD.NTSCDec(dttET.Rows(0)("et_imponib_" & lAlq.ToString)) <> CLN__STD.NTSCDec(oTestata.dImponib(lAlq - 1)) Then
                        dttET.Rows(0)("et_imponib_" & lAlq.ToString) = oTestata.dImponib(lAlq - 1)
                    End If
                    If CLN__STD.NTSCDec(dttET.Rows(0)("et_imposta_" & lAlq.ToString)) <> CLN__STD.NTSCDec(oTestata.dImposta(lAlq - 1)) Then
                        dttET.Rows(0)("et_imposta_" & lAlq.ToString) = oTestata.dImposta(lAlq - 1)
                    End If
                    If CLN__STD.NTSCDec(dttET.Rows(0)("et_imponibv_" & lAlq.ToString)) <> CLN__STD.NTSCDec(oTestata.dImponibv(lAlq - 1)) Then
                        dttET.Rows(0)("et_imponibv_" & lAlq.ToString) = oTestata.dImponibv(lAlq - 1)
                    End If
                    If CLN__STD.NTSCDec(dttET.Rows(0)("et_impostav_" & lAlq.ToString)) <> CLN__STD.NTSCDec(oTestata.dImpostav(lAlq - 1)) Then
                        dttET.Rows(0)("et_impostav_" & lAlq.ToString) = oTestata.dImpostav(lAlq - 1)
                    End If
                Next

                bNonValidare = False
            End If
            Return True
            ' -------------------------------------------------------
        Catch ex As Exception
            bNonValidare = False

            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        Finally
            bNonValidare = False
        End Try
    End Function

    ''' <summary>
    ''' CalcolaDoc gets the header row, the body table dttEC of this class (not a parameter), the
    ''' parameters and the output structures, and reports problems through strMsg.
    ''' </summary>
    Public Overridable Function CalcolaTotaliFase2(ByRef dttET As DataTable, _
                                                    ByRef dttETC As DataTable, _
                                                    ByRef oclPar As CLELBMENU.Parametri, _
                                                    ByRef oTestata As CLELBMENU.OutTestata, _
                                                    ByRef oCorpo() As CLELBMENU.OutCorpo) As Boolean
        Dim strMsg As String = ""
        Dim bOk As Boolean = False

        Try
            bOk = DirectCast(oCleComm, CLELBMENU).CalcolaDoc(strDittaCorrente, oclPar, dttET.Rows(0), dttETC, dttEC, oTestata, oCorpo, strMsg)

            ' Any message is raised as a remote event even when the calculation succeeded.
            If strMsg <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg)) 'dominio
            End If

            ' Header columns are overwritten only on success, so a failed calculation leaves the
            ' previous totals in the row.
            If bOk Then
                ' Aggiorna i totali della testata
                With dttET.Rows(0)
                    .Item("et_speinc") = oTestata.dSpeinc
                    .Item("et_speincv") = oTestata.dSpeincv
                    .Item("et_speacc") = oTestata.dSpeacc
                    .Item("et_speaccv") = oTestata.dSpeaccv
                    .Item("et_bolli") = oTestata.dBolli
                    .Item("et_bolliv") = oTestata.dBolliv
                    .Item("et_totlordo") = oTestata.dTotlordo
                    .Item("et_totlordov") = oTestata.dTotlordov
                    .Item("et_totmerce") = oTestata.dTotMerce
                    .Item("et_totmercev") = oTestata.dTotmercev
                    .Item("et_totomag") = oTestata.dTotomag
                    .Item("et_totomagv") = oTestata.dTotomagv
                    .Item("et_totdoc") = oTestata.dTotdoc
                    .Item("et_totdocv") = oTestata.dTotdocv
                    .Item("et_abbuono") = oTestata.dAbbuono
                    .Item("et_abbuonov") = oTestata.dAbbuonov
                End With
            End If
            Return bOk

        Catch ex As Exception
            bNonValidare = False

            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function


    ''' <summary>
    ''' nRow indexes dttEC. bDelete means dtrDeleted has already been taken out of the table and
    ''' only its after-delete handling and commit remain. Returns True for a negative index and
    ''' False while the object is unloading.
    ''' </summary>
    Public Overridable Function RecordSalva(ByVal nRow As Integer, ByVal bDelete As Boolean, ByRef dtrDeleted As DataRow) As Boolean
        Dim nTipoOp As Integer

        Dim cdcArray() As DataRow = Nothing
        Try
            ' Se e' in fase di chiusura riesce a uscire subito senza controlli

            If bInUnload Then RecordSalva = False : Exit Function
            ' Controlla se l'indice del record e' accettabile per il dataTable corrente

            If nRow < 0 Then Return True

            ' nRow equal to the row count is allowed only for a delete, because the deleted row no
            ' longer occupies that index. For example, with 5 rows, nRow = 5 passes only when
            ' bDelete is True.
            If nRow > dttEC.Rows.Count OrElse (nRow = dttEC.Rows.Count AndAlso Not bDelete) Then Return False

            ' Se la riga del corpo documento viene modificata
            If bDelete Then
                ' Impostazione dello stato delle righe modificate a modificato
                bHasChangesET = True
            Else
                ' Marks the header as changed when the row has pending edits; a delete always
                ' marks it.
                If dttEC.Rows(nRow).RowState <> DataRowState.Unchanged Then
                    ' Impostazione dello stato delle righe modificate a modificato
                    bHasChangesET = True
                End If
            End If
            ' Verica se la riga dell'indice passato e' presente nel dataTable di riferimento.
            If nRow > dttEC.Rows.Count Then RecordSalva = True : Exit Function

            ' Aggiunge o modifica in base allo stato della riga, evitando di scrivere una riga inesistente in dtEC
            Dim nDaProcessare As Integer
            ' OrElse keeps dttEC.Rows(nRow) from being read when bDelete is True, which matters
            ' when nRow equals the row count.
            If bDelete OrElse dttEC.Rows(nRow).RowState = DataRowState.Deleted Then nDaProcessare = 0 Else nDaProcessare = 1

            ' Colouring is skipped for deleted rows. The state is captured first so that, if the
            ' row was Unchanged, the values written by ColoraCelle are committed and the row does
            ' not become Modified.
            If nDaProcessare Then

                ' Colora le celle della riga.

                Dim TmpRowState As DataRowState = dttEC.Rows(nRow).RowState
                ColoraCelle(dttEC.Rows(nRow))
                If TmpRowState = DataRowState.Unchanged Then
                    dttEC.Rows(nRow).AcceptChanges()
                End If

            End If


            If Not bDelete Then   ' bDelete è diverso dalla cancellazione delle righe.. 
                If nRow >= 0 Then
                    ' Se lo stato della riga di documento è Aggiunta o Modifica viene richiamata la funzione "corpoBeforeInsert" o "corpoBeforeUpdate".

                    If dttEC.Rows(nRow).RowState = DataRowState.Added Then
                        ' Added and Modified are mutually exclusive here, so at most one of the
                        ' two blocks runs. nTipoOp stays 0 for an Unchanged row, and then no after
                        ' hook runs.
                        nTipoOp = 1
                        ' A failed pre-save test or before hook returns False before anything is
                        ' committed.
                        If Not CorpoTestPreSalva(dttEC, nRow) Then RecordSalva = False : Exit Function
                        If Not CorpoBeforeInsert(nRow) Then RecordSalva = False : Exit Function
                    End If

                    If dttEC.Rows(nRow).RowState = DataRowState.Modified Then
                        nTipoOp = 2
                        If Not CorpoTestPreSalva(dttEC, nRow) Then RecordSalva = False : Exit Function
                        If Not CorpoBeforeUpdate(nRow) Then RecordSalva = False : Exit Function
                    End If


                    ' Commits the whole shared dataset, which resets every RowState to Unchanged.
                    ' That is why the operation type was saved in nTipoOp beforehand for choosing
                    ' the after hook. The results of CorpoAfterInsert and CorpoAfterUpdate are
                    ' ignored.
                    dsShared.AcceptChanges()

                    If nTipoOp = 1 Then

                        CorpoAfterInsert(nRow)

                    End If

                    If nTipoOp = 2 Then

                        CorpoAfterUpdate(nRow)

                    End If
                End If
            Else
                ' Per la cancellazione

                If Not CorpoAfterDelete(dtrDeleted) Then RecordSalva = False : Exit Function

                dsShared.AcceptChanges()
            End If

            RecordSalva = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function

    ''' <summary>
    ''' Override point for checks before a body row is inserted; the base version always allows the
    ''' insert.
    ''' </summary>
    Public Overridable Function CorpoBeforeInsert(ByVal nRow As Integer) As Boolean
        Try

            CorpoBeforeInsert = True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs after the row has been committed. Rows whose ec_flkit is "A" or "S" have their kit rows
    ''' written by ScriviRigheKit.
    ''' </summary>
    Public Overridable Function CorpoAfterInsert(ByVal nRow As Integer) As Boolean
        'inizializzo la variabile che contiene l'ultima data che sarà utilizzata nella funzione
        Dim dUltimaData As Date = Nothing
        Try
            Dim dtrEC As DataRow

            dtrEC = dttEC.Rows(nRow)

            If dtrEC("ec_flkit").ToString = "A" Or dtrEC("ec_flkit").ToString = "S" Then

                ScriviRigheKit(dtrEC)

            End If


            CorpoAfterInsert = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function

    ''' <summary>
    ''' Override point for work after a row is deleted; the base version always succeeds, and its
    ''' result decides whether RecordSalva commits.
    ''' </summary>
    Public Overridable Function CorpoAfterDelete(ByRef dtrDeleted As System.Data.DataRow) As Boolean

        Try


            CorpoAfterDelete = True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function

    ' Controlli prima dell'aggiornamento del dataTable corpo
    Public Overridable Function CorpoCheckRiga(ByVal lTipo As Integer, ByRef dtrEC As DataRow) As Boolean
        ' The kit type read from ec_flkit is passed on to the below-cost test.
        Dim strTipoKit As String = " "   ' Riporta 'A','S','K' o ' '
        Dim nRigaKit As Integer = 0
        Dim dQuId As Decimal = 0

        Try

            strTipoKit = dtrEC("ec_flkit").ToString

            ' A check type of 1 skips the below-cost test entirely, so the row is accepted.
            If lTipo <> 1 Then


                ' The test gets the row's article, phase, quantity, price and six line discounts,
                ' plus the header date, currency, the two header discounts and et_scopag. A False
                ' result rejects the row.
                If Not TestSottoCosto(dtrEC("ec_codart").ToString, CLN__STD.NTSCInt(dtrEC("ec_fase")), CLN__STD.NTSCDec(dtrEC("ec_quant")), CLN__STD.NTSCDec(dtrEC("ec_prezzo")), CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")), CLN__STD.NTSCInt(dttET.Rows(0)("et_valuta")), CLN__STD.NTSCDec(dtrEC("ec_scont1")), CLN__STD.NTSCDec(dtrEC("ec_scont2")), CLN__STD.NTSCDec(dtrEC("ec_scont3")), CLN__STD.NTSCDec(dtrEC("ec_scont4")), CLN__STD.NTSCDec(dtrEC("ec_scont5")), CLN__STD.NTSCDec(dtrEC("ec_scont6")), CLN__STD.NTSCDec(dttET.Rows(0)("et_scont1")), CLN__STD.NTSCDec(dttET.Rows(0)("et_scont2")), CLN__STD.NTSCDec(dttET.Rows(0)("et_scopag")), strTipoKit, CLN__STD.NTSCInt(dtrEC("ec_riga")), dtrEC) Then
                    CorpoCheckRiga = False
                    Exit Function
                End If

            End If

            CorpoCheckRiga = True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow Then 'se chiamata da codice esegue una throw
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError)) 'dominio
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError))) 'dominio
            End If
        End Try
    End Function

#End Region

End Class
