' Builds the list of production-advance rows to post (versare) into a temporary table keyed by
' lIITTStq, checking each row before it is inserted. For each AVLAVP row, PreparaRecordVersabili
' checks the work center's warehouse and its account, phases never worked, earlier phases not
' completed and the production order header, all through oCldAvst. A row that fails a check is
' reported through ThrowRemoteEvent and skipped; a row that passes gets the next lMmriga number
' and is inserted. ControllaCoeranzaTraFasi then runs only after the table is filled, rereading it
' and deleting rows whose phase quantities do not chain.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LOGIN
Imports SytaVan.CLS__LOG
Imports SytaVan.CLDDBAVST

Partial Public Class CLEDBAVST
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True only when the loop ends and any phase-coherence check also passes. A row that
    ''' fails a check does not stop the loop; it is reported and left out of the temporary table.
    ''' When bLevi is set, every row is inserted without any check. lMmriga is ByRef, so the row
    ''' counter carries over to the caller and to later calls.
    ''' </summary>
    Public Overridable Function PreparaRecordVersabili(ByRef dsAvanz As DataSet, ByVal lIITTStq As Integer, ByVal strDitta As String, ByRef lMmriga As Integer) As Boolean

        Dim bRet As Boolean = False

        Dim i As Integer
        Dim dsRet As DataSet = Nothing
        Dim dtCentri As New DataTable
        Dim Evento As NTSEventArgs = Nothing
        Dim strMsg As String
        ' Declared outside the loop, so it keeps its last value from one row to the next; it stays
        ' 0 while bNoMsgCongruenzaMagimp is set, because only the warehouse-account check assigns
        ' it.
        Dim lMagCliFor As Integer = Nothing
        Dim lMagErrore As Integer

        Dim err As Exception

        Dim k As Integer

        Try
            bRet = False
            ' Each row names a work center (lce_codcent) and a production order row and phase
            ' (lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase).
            For i = 0 To dsAvanz.Tables("AVLAVP").Rows.Count - 1
                ' When bLevi is set, all the checks below are skipped and the row goes straight to
                ' numbering and insertion.
                If Not bLevi Then
                    'Ricerco il magazzino collegato al centro di lavoro che si intende versare
                    oCldAvst.ValCodiceDb(NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codcent")), strDitta, "TABCENT", "N", , dtCentri)
                    ' Reads the first row that ValCodiceDb put in dtCentri; a tb_magterz of 0
                    ' means no warehouse is linked to the work center.
                    If NTSCInt(dtCentri.Rows(0).Item("tb_magterz")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128858965952079065, _
                                                                      "Nella tabella dei centri di lavoro il magazzino associato al centro numero '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codcent")) & "|' non è stato impostato." & vbCrLf & _
                                                                      "Operazione annullata.")))
                        ' The label sits just before Next, so the jump skips only this row:
                        ' lMmriga is not incremented and nothing is inserted.
                        GoTo ProseguiPreparazione
                    Else
                        lMagErrore = NTSCInt(dtCentri.Rows(0).Item("tb_magterz"))
                        ' When bNoMsgCongruenzaMagimp is set, the warehouse account is neither
                        ' read nor checked, and the later account mismatch on the order is not
                        ' reported either.
                        If Not bNoMsgCongruenzaMagimp Then
                            ' dtCentri is reused here for the warehouse table, so its first row
                            ' now describes the warehouse, not the work center.
                            oCldAvst.ValCodiceDb(NTSCStr(lMagErrore), strDitta, "TABMAGA", "N", , dtCentri)
                            If NTSCInt(dtCentri.Rows(0).Item("tb_magconto")) = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128858966679518925, _
                                                                              "Il conto cliente/fornitore relativo al magazzino n. |" & lMagErrore & "| associato al centro n. |" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codcent")) & "| che si intende versare non è valido." & vbCrLf & _
                                                                              "Operazione annullata.")))
                                GoTo ProseguiPreparazione
                            Else
                                lMagCliFor = NTSCInt(dtCentri.Rows(0).Item("tb_magconto"))
                            End If
                        End If
                    End If

                    'Cerco le attività non svolte per l'ordine di prod.
                    oCldAvst.PreparaRecordVersabiliGetAttivit(strDitta, NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ortipo")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")), _
                                                              NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")), _
                                                              NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")), dsRet)
                    ' Any row in ATTIVIT is an activity of the order row that was never advanced.
                    If dsRet.Tables("ATTIVIT").Rows.Count > 0 Then
                        strMsg = oApp.Tr(Me, 128858973986807139, _
                                         "Per il prodotto '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codart")) & _
                                         "|' legato all'ordine di prod. n° '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")) & _
                                         NTSCStr(IIf(Trim(NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie"))) <> "", "/" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), "")) & _
                                         "|' del: '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")) & "|' riga: '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")) & _
                                         "|'" & vbCrLf & _
                                         "non sono state avanzate tutte le fasi." & vbCrLf & _
                                         "Fasi mancanti: ")
                        'Concateno le fasi delle attività mancanti al messaggio di errore
                        For k = 0 To dsRet.Tables("ATTIVIT").Rows.Count - 1
                            ' Each phase is followed by a comma and two spaces, so the message
                            ' ends with three extra characters.
                            strMsg &= NTSCStr(dsRet.Tables("ATTIVIT").Rows(k).Item("at_fase")) & ",  "
                        Next
                        'Elimino l'ultima ",  "
                        If CBool(Trim(oCldAvst.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "VersaIgnoraFasiMancanti", "0", " ", "0"))) And bCheckQtaFasiFinale Then
                            ' Left(strMsg, Len(strMsg) - 3) removes the trailing comma and two
                            ' spaces; for example "Fasi mancanti: 10,  20,  " becomes "Fasi
                            ' mancanti: 10,  20". This prompt appears only when the
                            ' VersaIgnoraFasiMancanti option is true and bCheckQtaFasiFinale is
                            ' set.
                            Evento = New NTSEventArgs("MSG_NOYES", Left(strMsg, Len(strMsg) - 3) & vbCrLf & vbCrLf & oApp.Tr(Me, 130510137978868492, "Proseguire rimuovendo dall'ordine le fasi MAI lavorate/avanzate?"))
                            ThrowRemoteEvent(Evento)
                            ' The event is raised synchronously and its RetValue is read straight
                            ' back; "NO" skips this row only.
                            If Evento.RetValue = "NO" Then GoTo ProseguiPreparazione
                            ' After the never-worked phases are removed, the row goes on to the
                            ' earlier-phase checks below rather than being skipped.
                            oCldAvst.PreparaRecordVersabiliCancellaFasiNonLavorate(strDitta, NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ortipo")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")), _
                                                                                   NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")), _
                                                                                   NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")))
                        Else
                            ' Without the option or bCheckQtaFasiFinale, missing phases always
                            ' block the row.
                            ThrowRemoteEvent(New NTSEventArgs("", Left(strMsg, Len(strMsg) - 3) & vbCrLf & oApp.Tr(Me, 130510139359755080, "L'attività non può essere versata.")))
                            GoTo ProseguiPreparazione
                        End If
                    End If

                    'Cerco le fasi precedenti non completate (anche successivamente (se non c'è almeno una residua non posso versare (riga + fase successiva)))
                    oCldAvst.PreparaRecordVersabiliGetAvlavp(strDitta, NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ortipo")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")), _
                                                             NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")), _
                                                             NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orfase")), _
                                                             dsRet)
                    ' dsRet is refilled here, so AVLAVP now holds the earlier phases of the same
                    ' order row that are not completed.
                    If dsRet.Tables("AVLAVP").Rows.Count > 0 Then
                        strMsg = oApp.Tr(Me, 128858983788280361, _
                                         "Per il prodotto '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codart")) & _
                                         "|' legato all'attività n° '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")) & _
                                         NTSCStr(IIf(Trim(NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie"))) <> "", "/" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), "")) & _
                                         "|' del: '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")) & "|' riga: '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")) & _
                                         "|' fase: '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orfase")) & _
                                         "|'" & vbCrLf & _
                                         "non sono state 'completate' tutte le fasi precedenti relative (eseguite anche successivamente)." & vbCrLf & _
                                         "L'attività non può essere versata." & vbCrLf & _
                                         "Fasi non completate: ")
                        'Concateno le fasi precedenti non completate degli ordini legati al trasferimento interno al messaggio di errore
                        For k = 0 To dsRet.Tables("AVLAVP").Rows.Count - 1
                            ' The same three-character trailing separator is trimmed before the
                            ' message is raised.
                            strMsg &= NTSCStr(dsRet.Tables("AVLAVP").Rows(k).Item("lce_orfase")) & ",  "
                        Next
                        'Elimino l'ultima ",  "
                        ThrowRemoteEvent(New NTSEventArgs("", Left(strMsg, Len(strMsg) - 3)))
                        GoTo ProseguiPreparazione
                    End If

                    'Cerco dati del testata ordine produzione che si intende versare e verifico anche che il conto cliente/fornitore dell'ordine di produzione corrisponda con il conto dle magazzino associato al centro di lavoro che si intende versare
                    oCldAvst.PreparaRecordVersabiliGetTestord(strDitta, NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), _
                                                              NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")), dsRet)
                    ' A missing order header blocks the row; the td_conto check below needs that
                    ' first header row.
                    If dsRet.Tables("TESTORD").Rows.Count = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130450714785400326, _
                                                                      "Ordine di produzione:" & vbCrLf & " - Anno '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")) & _
                                                                      "|'" & vbCrLf & " - Serie '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")) & _
                                                                      "|'" & vbCrLf & " - Numero '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")) & _
                                                                      "|'" & vbCrLf & "non trovato." & vbCrLf & "Operazione annullata.")))
                        GoTo ProseguiPreparazione
                    End If
                    ' With bNoMsgCongruenzaMagimp set, lMagCliFor is 0 and a mismatch passes
                    ' silently, so the row is still inserted.
                    If NTSCInt(dsRet.Tables("TESTORD").Rows(0).Item("td_conto")) <> lMagCliFor Then
                        If Not bNoMsgCongruenzaMagimp Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128860707689268480, _
                                                                          "Il 'Numero conto' dell'Ordine di produzione." & vbCrLf & " - Anno '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")) & _
                                                                          "|'" & vbCrLf & " - Serie '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")) & _
                                                                          "|'" & vbCrLf & " - Numero '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")) & _
                                                                          "|'" & vbCrLf & "è diverso dal conto cliente/fornitore del magazzino associato al centro '|" & NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codcent")) & _
                                                                          "|' che si intende versare." & vbCrLf & "Operazione annullata.")))
                            GoTo ProseguiPreparazione
                        End If
                    End If
                End If

                ' Numbers are assigned only to rows that are inserted; for example, if lMmriga
                ' comes in as 4 and two rows pass, they get 5 and 6, and the caller gets 6 back.
                lMmriga = lMmriga + 1
                'Genero la riga della tabella temporanea
                oCldAvst.PreparaRecordVersabiliInsertTTStq(strDitta, lIITTStq, lMmriga, NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_codcent")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_progr")), _
                                                           NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_flevas")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orserie")), _
                                                           NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_oranno")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_ornum")), _
                                                           NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orriga")), NTSCStr(dsAvanz.Tables("AVLAVP").Rows(i).Item("lce_orfase")))
' The jump target for every skipped row; control falls through to Next.
ProseguiPreparazione:
            Next
            ' The coherence check runs when the TestaQtaTraFasi option is non-zero or when
            ' bCheckQtaFasiFinale is set. It works on the rows already written to the temporary
            ' table.
            If NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "Opzioni", ".", "TestaQtaTraFasi", "0", " ", "0")) Or bCheckQtaFasiFinale Then
                If Not Me.ControllaCoeranzaTraFasi(lIITTStq, strDitta) Then
                    bRet = False
                    GoTo FineFunction
                End If
            End If
            ' Reached only if the loop ends and the coherence check passed or was not needed.
            bRet = True
        Catch err
            ' GestErrorCallThrow decides whether the error is rethrown as an NTSException or only
            ' reported as an event; in the second case the result stays False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, , oApp.InfoError, , False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(err, Me, , oApp.InfoError, , False)))
            GoTo FineFunction
        End Try
FineFunction:
        ' The result is set only here, on both the success path and the failure path.
        PreparaRecordVersabili = bRet
    End Function

    ''' <summary>
    ''' For each row in the temporary table, checks that every phase of its production order row has
    ''' enough quantity left over from the following phase. Rows that fail are deleted from the
    ''' table and listed in a single message. Returns True only if at least one row is still in the
    ''' table afterwards.
    ''' </summary>
    Public Overridable Function ControllaCoeranzaTraFasi(ByVal lIITTStq As Integer, ByVal strDitta As String) As Boolean

        Dim bRet As Boolean = False
        Dim err As Exception
        Dim dsAvlavp As DataSet = Nothing
        Dim dsTTStq As DataSet = Nothing
        Dim j As Integer
        Dim k As Integer
        Dim dblMagVerQta As Decimal 'Quant. (buona) versata del mag. di lav. della riga che si intende versare
        Dim dblFaseResQta As Decimal 'Quant. (buona) da lavorare nella fase successiva
        Dim strMessaggioRiter As String = ""

        Try
            bRet = False
            ' Reads the rows that PreparaRecordVersabili inserted for this lIITTStq.
            oCldAvst.ControllaCoeranzaTraFasiGetTTStq(strDitta, lIITTStq, dsTTStq)
            For j = 0 To dsTTStq.Tables("TTSTQ").Rows.Count - 1
                oCldAvst.ControllaCoeranzaTraFasiGetAvlavp(strDitta, NTSCInt(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_oranno")), _
                                                           NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_orserie")), NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_ornum")), _
                                                           NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_orriga")), dsAvlavp)
                ' With a single phase there is no earlier phase to compare, so the row is kept
                ' unchanged.
                If dsAvlavp.Tables("AVLAVP").Rows.Count = 1 Then
                    'Se c'è una sola fase la fasi precedenti non si cercano neanche e prosegue con la successiva chiamata
                Else    'Solo se ci sono più fasi controlla le coerenze
                    ' The comparison starts from the last phase returned and moves toward the
                    ' first phase, one pair at a time.
                    dblMagVerQta = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(dsAvlavp.Tables("AVLAVP").Rows.Count - 1).Item("QTAES"))
                    'Devo scorrere dalla penultima perchè parte dalla penultima fase...
                    dblFaseResQta = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(dsAvlavp.Tables("AVLAVP").Rows.Count - 1).Item("QTAESDAV"))
                    ' Compares each phase k with the phase after it. For example, if the last
                    ' phase has QTAESDAV 5 and the one before has QTAES 8, then 5 < 8 and the row
                    ' fails.
                    For k = dsAvlavp.Tables("AVLAVP").Rows.Count - 2 To 0 Step -1
                        If dblFaseResQta < NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(k).Item("QTAES")) Then
                            ' The delete uses lce_progr, so if several phase pairs fail for the
                            ' same row, the delete is repeated and each failing pair adds its own
                            ' message line.
                            oCldAvst.ControllaCoeranzaTraFasiDeleteTTStq(strDitta, lIITTStq, NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_progr")))    'Non deve essere più versato...
                            strMessaggioRiter &= oApp.Tr(Me, 128940173885384867, _
                                                         "Anno |" & NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_oranno")) & _
                                                         "| Serie |" & NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_orserie")) & _
                                                         "| Numero |" & NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_ornum")) & _
                                                         "| Riga |" & NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_orriga")) & _
                                                         "| (Progr. da versare |" & NTSCStr(dsTTStq.Tables("TTSTQ").Rows(j).Item("lce_progr")) & _
                                                         "|) Qta eseguita fase |" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(k + 1).Item("lce_orfase")) & _
                                                         "|: |" & dblFaseResQta.ToString(oApp.FormatQta) & _
                                                         "|| Qta fase |" & NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(k).Item("lce_orfase")) & _
                                                         "| richiesta: |" & NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(k).Item("QTAES")).ToString(oApp.FormatQta) & _
                                                         vbCrLf)
                        End If
                        ' Moves the window down by one, so the next pass compares phase k's
                        ' QTAESDAV with the QTAES of phase k - 1.
                        dblMagVerQta = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(k).Item("QTAES"))
                        dblFaseResQta = NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(k).Item("QTAESDAV"))
                    Next
                End If
            Next
            ' The header is added only when at least one row was discarded.
            If strMessaggioRiter <> "" Then strMessaggioRiter = oApp.Tr(Me, 128940174236487605, "ATTENZIONE: le seguenti lavorazioni sono state scartate in quanto nelle fasi precedenti la " & vbCrLf & "quantità buona versata non è sufficiente per coprire la quantità buona eseguita nella fase successiva:") & vbCrLf & strMessaggioRiter
            ' Rereads the table, which now returns a count (NREC) of the rows left after the
            ' deletions.
            Me.oCldAvst.ControllaCoeranzaTraFasiSelectTTStq(strDitta, lIITTStq, dsTTStq)
            If NTSCInt(dsTTStq.Tables("TTSTQ").Rows(0).Item("NREC")) = 0 Then
                ' If no rows remain, this line is appended, so the message is never empty on this
                ' path.
                strMessaggioRiter = strMessaggioRiter & vbCrLf & oApp.Tr(Me, 128940174641341719, "NON sono presenti lavorazioni da versare.")
            Else
                ' Rows remain, so any discard list is shown only as a warning and the method goes
                ' on to return True.
                If strMessaggioRiter <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMessaggioRiter))
                GoTo Prosegui
            End If
            'Le lavorazioni interessate sono state deleteate. Non posso proseguire con la conferma!
            If strMessaggioRiter <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMessaggioRiter))
            ' Every row was discarded; the message has been shown and the method returns False,
            ' which stops the caller.
            GoTo FineFunction
        Catch err
            ' Same error handling as the caller: either rethrow or raise the error as an event,
            ' and the result stays False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, , oApp.InfoError, , False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(err, Me, , oApp.InfoError, , False)))
            GoTo FineFunction
        End Try
Prosegui:
        ' Reached only from the jump taken when rows remain in the table.
        bRet = True
FineFunction:
        ' The result is set only here; every exit except Prosegui leaves it False.
        ControllaCoeranzaTraFasi = bRet
    End Function

End Class
