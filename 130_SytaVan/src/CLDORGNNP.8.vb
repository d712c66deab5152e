Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDCONFI
Imports SytaVan.CLDAZI
Imports SytaVan.CLE__APP
Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns False and changes nothing when lLotto is 0, when the item is not lot-managed, or
    ''' when a single lot-linked row already covers its quantity. Otherwise it rewrites the
    ''' TTMOPERNP rows of the line and returns True. dtrT may be changed in place.
    ''' </summary>
    Public Overridable Function AggiornaQtaLottoSuTTMOPERNP(ByVal strDitta As String, _
                                                            ByVal lIITTMoPernp As Integer, _
                                                            ByVal lLotto As Integer, _
                                                            ByVal dtrT As DataRow, _
                                                            ByRef ds As DataSet) As Boolean

        Const strFUNZIONE As String = "AggiornaQtaLottoSuTTMOPERNP"

        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim numRighe As Integer = 0
        Dim numQta As Decimal = 0
        'Questa variabile serve per recupare nell'ultimo else la giusta quantità (in base al lotto) della riga
        Dim numQtaSav As Decimal = 0


        Try

            If lLotto = 0 Then Return False

            ' UPPER makes the lot-managed flag match whether it is stored as 's' or 'S'.
            strSQL = "SELECT ar_geslotti FROM artico WHERE " & "codditt = " & CStrSQL(strDitta) & " AND " & "ar_codart = " & CStrSQL(NTSCStr(dtrT("mn_codart"))) & " AND UPPER(ar_geslotti) = 'S'"
            With OpenRecordset(strSQL)
                If .Rows.Count = 0 Then
                    Return False
                End If
            End With

            With dtrT
                ' The count comes from the in-memory dataset, not the database, so the DELETE,
                ' UPDATE and INSERT statements below do not change it.
                numRighe = ds.Tables("TTMOPERNP").Select("mn_tipork = " & CStrSQL(NTSCStr(.Item("mn_tipork"))) & " AND mn_anno = " & NTSCInt(.Item("mn_anno")) & " AND mn_serie = " & CStrSQL(NTSCStr(.Item("mn_serie"))) & " AND mn_numord = " & NTSCInt(.Item("mn_numord")) & " AND mn_riga = " & NTSCInt(.Item("mn_riga")) & " AND mn_tcindtagl = " & NTSCInt(.Item("mn_tcindtagl")), "").Length
                ' This selects every temporary row of this order line in this instance; mn_rigaa
                ' tells the rows of the line apart.
                strWHERE = " codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMoPernp & " AND mn_tipork = " & CStrSQL(NTSCStr(.Item("mn_tipork"))) & " AND mn_anno = " & NTSCInt(.Item("mn_anno")) & " AND mn_serie = " & CStrSQL(NTSCStr(.Item("mn_serie"))) & " AND mn_numord = " & NTSCInt(.Item("mn_numord")) & " AND mn_riga = " & NTSCInt(.Item("mn_riga")) & " AND mn_tcindtagl = " & NTSCInt(.Item("mn_tcindtagl"))
            End With

            'Questo è il caso in cui il lotto non risponde alla quantità movimentata
            If NTSCDec(dtrT("mn_mmquant")) <= 0 And NTSCInt(dtrT("mn_lotto")) > 0 Then

                'Calcola la quantità totale presente sulla riga con il lotto in esame
                numQta = RitornaQuantitaTTMOPERNP(strWHERE, lLotto)

                'Cancella le righe del lotto relativo al materiale
                'NON TOCCARE LE RIGHE VECCHIE CHE NON SONO PIU VALIDE
                If numRighe > 0 Then
                    ' Only rows with no lot are removed; rows already linked to a lot are kept.
                    strSQL = "DELETE TTMOPERNP WHERE " _
                           & strWHERE _
                           & " AND mn_rigaa <> " & NTSCInt(dtrT("mn_rigaa")) _
                           & " AND mn_lotto = 0"
                    Execute(strSQL)
                End If

                ' When numQta is zero or less, mn_quant is left as it is and only the processed
                ' fields and the lot are reset.
                strSQL = "UPDATE TTMOPERNP SET mn_mmquant = 0," _
                       & IIf(numQta > 0, " mn_quant = " & CDblSQL(numQta) & ",", "").ToString() _
                       & " mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = 0, mn_mmflevas = 'C', mn_lotto = 0" _
                       & " WHERE " & strWHERE _
                       & " AND mn_rigaa = " & NTSCInt(dtrT("mn_rigaa"))
                Execute(strSQL)

                Return True


            End If

            'Sequenza di questi 4 if...else è complementare.
            'Sono state ricopiate le varie sezioni da PastaONP e modificate in base alle necessità.

            'Questo è il caso in cui il merce può essere unica e la riga e senza
            'lotto. Quindi aggreghiamo la quantità che avevamo sulla riga principale con quella
            'che aveva una precedente lavorazione e le linkiamo entrambe al medesimo lotto
            If NTSCDec(dtrT("mn_mmquant")) >= NTSCDec(dtrT("mn_quant")) And numRighe = 1 Then

                ' This block does not return on success, so execution falls into the final
                ' section, which rewrites the same row again with mn_quant from dtrT and
                ' mn_mmflevas 'S'.
                If NTSCInt(dtrT("mn_lotto")) > 0 Then
                    Return False
                End If

                strSQL = "UPDATE TTMOPERNP SET mn_mmquant = mn_quant, mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = mn_quant, mn_mmflevas = 'C', mn_lotto = " & lLotto & _
                                 " WHERE " & strWHERE & _
                                 " AND mn_rigaa = " & NTSCInt(dtrT("mn_rigaa"))
                Execute(strSQL)

            End If


            'Questo è il caso in cui il merce può essere unica e la riga è senza lotto e ci sono più righe collegate.
            'Quindi aggreghiamo la quantità che avevamo sulla riga principale con quella che aveva una precedente
            'ì    lavorazione e le linkiamo entrambe al medesimo lotto
            If NTSCDec(dtrT("mn_mmquant")) >= NTSCDec(dtrT("mn_quant")) And NTSCInt(dtrT("mn_lotto")) > 0 And numRighe > 1 Then

                ' This is the lot total, compared with the processed quantity to choose between
                ' merging all rows into the current row and splitting the surplus off.
                numQta = RitornaQuantitaTTMOPERNP(strWHERE, lLotto)

                ' Processed quantity covers the whole lot, so the current row takes the full total
                ' and the other rows with no lot are deleted.
                If NTSCDec(dtrT("mn_mmquant")) >= numQta Then

                    strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(numQta) & ", mn_mmquant = " & CDblSQL(numQta) & _
                             ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " & CDblSQL(numQta) & _
                             ", mn_mmflevas = 'S', mn_lotto = " & lLotto & _
                             " WHERE " & strWHERE & _
                             " AND mn_rigaa = " & NTSCInt(dtrT("mn_rigaa"))
                    Execute(strSQL)

                    'Cancella le righe del lotto relativo al materiale e non legate al lotto
                    'NON TOCCARE LE RIGHE VECCHIE CHE NON SONO PIU VALIDE
                    strSQL = "DELETE TTMOPERNP WHERE " _
                           & strWHERE _
                           & " AND mn_rigaa <> " & NTSCInt(dtrT("mn_rigaa")) _
                           & " AND mn_lotto = 0"
                    Execute(strSQL)

                Else

                    If NTSCDec(dtrT("mn_mmquant")) >= NTSCDec(dtrT("mn_quant")) Then

                        strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(dtrT("mn_mmquant"))) & _
                                 ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " & CDblSQL(NTSCDec(dtrT("mn_mmquant"))) & _
                                 ", mn_mmflevas = 'S', mn_lotto = " & lLotto & _
                                 " WHERE " & strWHERE & _
                                 " AND mn_rigaa = " & NTSCInt(dtrT("mn_rigaa"))
                        Execute(strSQL)

                        'Tenendo conto che il controllo all'inizio imponeva che se c'era un lotto la q.tà fosse
                        'già impostata al valore che è sulla riga in lavorazione, qua la quantità è già impostata
                        'al valore necessario.

                        strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(numQta - NTSCDec(dtrT("mn_mmquant"))) & _
                                 ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " & CDblSQL(numQta - NTSCDec(dtrT("mn_mmquant"))) & _
                                 ", mn_mmflevas = 'C', mn_lotto = 0 WHERE " & strWHERE & _
                                 " AND mn_rigaa <> " & NTSCInt(dtrT("mn_rigaa")) & _
                                 " AND mn_lotto = 0"
                        Execute(strSQL)

                    End If
                End If
                Return True

            End If

            With CType(dtrT, DataRow)
                If NTSCInt(dtrT("mn_lotto")) = 0 Then         'se la riga in lavorazione non è legata a un lotto
                    If numRighe = 1 Then
                        If NTSCDec(.Item("mn_mmquant")) < NTSCDec(.Item("mn_quant")) Then      'ha lavorato meno del necessario

                            'quando ha la stessa quantità di quella della .Item devo sapere se in etichettatura devo stamparla
                            'oppure no

                            strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                     & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " _
                                     & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                     & ", mn_mmflevas = 'C', mn_lotto = " & lLotto & " WHERE " & strWHERE _
                                     & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))

                            Execute(strSQL)

                            'si crea una nuova riga doppione con la quantita che manca
                            'oltre alla quantità mm,    eventuale (e presente)  lotto
                            .Item("mn_rigaa") = RitornaRigaaTTMOPERNP(strWHERE)
                            .Item("mn_lotto") = 0
                            ' This must run before mn_mmquant is zeroed below, because the
                            ' remainder uses both values; with mn_quant 10 and mn_mmquant 6 the
                            ' current row keeps 6 with the lot and the new row gets 4 with no lot.
                            .Item("mn_quant") = NTSCDec(dtrT("mn_quant")) - NTSCDec(dtrT("mn_mmquant"))
                            .Item("mn_colli") = -1
                            .Item("mn_mmcolli") = 0
                            .Item("mn_mmcoldisimp") = 0
                            .Item("mn_mmquant") = 0
                            .Item("mn_mmqtadisimp") = 0
                            .Item("mn_mmflevas") = "C"
                            .AcceptChanges()

                            ' The column list and the values are both built from the mn_ columns
                            ' of the dataset table, so the inserted row mirrors dtrT as rewritten
                            ' above.
                            strSQL = "INSERT INTO TTMOPERNP " _
                                    & GetQueryInsertField(ds.Tables("TTMOPERNP"), "mn_", "") _
                                    & " VALUES " _
                                    & GetQueryInsertValue(ds.Tables("TTMOPERNP"), dtrT, "mn_", "")
                            Execute(strSQL)


                        Else    'ha lavorato tutto il necessario

                            'quando ha la stessa quantità di quella della .Item devo sapere se in etichettatura devo stamparla
                            'oppure no

                            strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(.Item("mn_quant"))) _
                                     & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " _
                                     & CDblSQL(NTSCDec(.Item("mn_quant"))) _
                                     & ", mn_mmflevas = 'S', mn_lotto = " & lLotto & " WHERE " & strWHERE _
                                     & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))

                            Execute(strSQL)

                        End If
                    Else
                        ' This saves the processed quantity before it may be clipped below; this
                        ' saved value, not the row field, is what gets added to the lot rows.
                        numQtaSav = NTSCDec(.Item("mn_mmquant"))
                        ' Partial work keeps the row with only the missing quantity; otherwise
                        ' (nothing processed, or all of it) the row is deleted.
                        If NTSCDec(.Item("mn_mmquant")) < NTSCDec(.Item("mn_quant")) And NTSCDec(.Item("mn_mmquant")) > 0 Then
                            'ha lavorato meno del necessario e ha una precedente lavorazione
                            strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(.Item("mn_quant")) - NTSCDec(.Item("mn_mmquant"))) & ", mn_colli = -1" _
                                     & ", mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmquant = 0, mn_mmqtadisimp = 0, mn_mmflevas = 'C'" _
                                     & " WHERE " & strWHERE _
                                     & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))
                            Execute(strSQL)

                        Else
                            strSQL = "DELETE TTMOPERNP WHERE " & strWHERE _
                                     & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))
                            Execute(strSQL)
                        End If

                        'Verifica se ha lavorato meno o uguale del necessario, poichè se in precedenza
                        'veniva lavorata tutta la merce che serviva per il lotto, ora invece, viene utilizzata
                        'questa merce per completare un'altra riga, e quindi non è più in grado di
                        'soddisfare la riga già legata al lotto.
                        If NTSCDec(.Item("mn_mmquant")) > NTSCDec(.Item("mn_quant")) Then

                            'Così viene utilizzato tutto il mm disponibile per completare la riga senza lotto
                            numQtaSav = NTSCDec(.Item("mn_quant"))
                            .Item("mn_mmquant") = NTSCDec(.Item("mn_quant"))
                            .AcceptChanges()

                        End If

                        ' This only clears the in-memory row; numQtaSav keeps the amount, so the
                        ' UPDATE below still adds it to the rows already linked to the lot.
                        If NTSCDec(.Item("mn_mmquant")) = NTSCDec(.Item("mn_quant")) Then
                            'Il rispettivo else è già implicito in ciò che è stato saltato dalla condizione sopra
                            'Viene utilizzato tutto il mm disponibile per completare la riga senza lotto
                            .Item("mn_mmquant") = 0
                            .AcceptChanges()
                        End If

                        ' This moves the processed quantity onto the other rows of this lot. With
                        ' mn_quant 10 and mn_mmquant 6, the current row drops to 4 unprocessed and
                        ' the lot rows gain 6; with mn_mmquant 12 the amount is clipped to 10 and
                        ' the current row is deleted.
                        strSQL = "UPDATE TTMOPERNP SET mn_quant = mn_quant + " & CDblSQL(numQtaSav) _
                                  & ", mn_mmquant = mn_mmquant + " & CDblSQL(numQtaSav) _
                                  & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = mn_mmqtadisimp + " & CDblSQL(numQtaSav) _
                                  & ", mn_mmflevas = 'C'" _
                                  & " WHERE " & strWHERE _
                                  & " AND mn_rigaa <> " & NTSCInt(.Item("mn_rigaa")) _
                                  & " AND mn_lotto = " & lLotto

                        Execute(strSQL)

                        'mettiamo a true i flag delle quantità,colli ecc. su tt le doppioni  che non hanno lotto e
                        'hanno ancora mn_mmquant a zero ovvero che sono diventate non valide
                        'e mettiamo lotto significa che sono tutte diventate buone lavorando le precedenti
                        'i colli li recuperiamo prima e li mettiamo sulla numero una e quindi non hanno piu ragione
                        'di essere in oiginmask.
                        strSQL = "UPDATE TTMOPERNP SET mn_mmquant = mn_quant, mn_colli = -1, mn_mmcolli = 0" _
                                  & ", mn_mmcoldisimp = 0, mn_mmqtadisimp = mn_quant, mn_mmflevas = 'C'" _
                                  & " WHERE " & strWHERE _
                                  & " AND mn_rigaa <> " & NTSCInt(.Item("mn_rigaa")) _
                                  & " AND mn_lotto = " & lLotto _
                                  & " AND mn_mmquant > mn_quant"
                        Execute(strSQL)
                    End If

                Else    'la riga in lavorazione è legata a un lotto

                    ' This is reached only with mn_mmquant above zero and below mn_quant, because
                    ' zero or less with a lot was handled by the first branch and equal-or-greater
                    ' with one row returned False, so the split remainder is always positive.
                    If numRighe = 1 Then

                        strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " _
                                 & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_mmflevas = 'C', mn_lotto = " & lLotto & " WHERE " & strWHERE _
                                 & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))

                        Execute(strSQL)

                        .Item("mn_rigaa") = RitornaRigaaTTMOPERNP(strWHERE)
                        .Item("mn_lotto") = 0
                        .Item("mn_quant") = NTSCDec(dtrT("mn_quant")) - NTSCDec(dtrT("mn_mmquant"))
                        .Item("mn_colli") = -1
                        .Item("mn_mmcolli") = 0
                        .Item("mn_mmcoldisimp") = 0
                        .Item("mn_mmquant") = 0
                        .Item("mn_mmqtadisimp") = 0
                        .Item("mn_mmflevas") = "C"
                        .AcceptChanges()

                        strSQL = "INSERT INTO TTMOPERNP " _
                                & GetQueryInsertField(ds.Tables("TTMOPERNP"), "mn_", "") _
                                & " VALUES " _
                                & GetQueryInsertValue(ds.Tables("TTMOPERNP"), dtrT, "mn_", "")
                        Execute(strSQL)

                    Else

                        'solamente per i casi sotto
                        numQta = RitornaQuantitaTTMOPERNP(strWHERE, lLotto)

                        strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " _
                                 & CDblSQL(NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_mmflevas = 'C', mn_lotto = " & lLotto & " WHERE " & strWHERE _
                                 & " AND mn_rigaa = " & NTSCInt(.Item("mn_rigaa"))

                        Execute(strSQL)

                        'NON TOCCARE LE RIGHE VECCHIE CHE NON SONO PIU VALIDE
                        strSQL = "UPDATE TTMOPERNP SET mn_quant = " & CDblSQL(numQta - NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_colli = -1, mn_mmcolli = 0, mn_mmcoldisimp = 0, mn_mmqtadisimp = " _
                                 & CDblSQL(numQta - NTSCDec(.Item("mn_mmquant"))) _
                                 & ", mn_mmflevas = 'C', mn_lotto = 0" _
                                 & " WHERE " & strWHERE _
                                 & " AND mn_rigaa <> " & NTSCInt(.Item("mn_rigaa")) _
                                 & " AND mn_lotto = 0"
                        Execute(strSQL)
                    End If
                End If
            End With

            Return True

        Catch ex As Exception
            ' Any failure is rethrown as NTSException carrying the last SQL text built.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try


    End Function


    ''' <summary>
    ''' Fills dttOut with the instance's rows whose mn_colli is negative and returns True only if
    ''' there is at least one; every UPDATE and INSERT above sets mn_colli to -1, so those rows are
    ''' included.
    ''' </summary>
    Public Overridable Function RitornaColliNegativiTTMOPERNP(ByVal strDitta As String, _
                                                              ByVal lIITTMoPernp As Integer, _
                                                              ByRef dttOut As DataTable) As Boolean

        Const strFUNZIONE As String = "RitornaColliNegativiTTMOPERNP"

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND instid = " & lIITTMoPernp & " AND mn_colli < 0"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
