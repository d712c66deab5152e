' Handles picking lines kept in memory in the MOVPIC table of dsShared, for the current company
' strDittaCorrente. Three methods read or write the description and number of a UdC by passing the
' call straight to oCldPick, while the other three change MOVPIC rows. VerificoQtaCorretta records
' a checked quantity on one row, moves the row to the package strPacco and then calls SalvaMov.
' VerificaLottoInGriglia and VerificaMatricolaInGriglia take one row of scan data and search
' MOVPIC in ever looser passes for a line to take the scanned lot or serial number, and they split
' a line with Spezza when no existing line fits. Each method reports an exception either by
' throwing NTSException or by raising a remote event, as GestErrorCallThrow decides, and in the
' second case it returns False.
Imports SytaVan.CLN__STD

Partial Public Class CLERMPICK
    Inherits CLE__BASE
    '-------------------------------------------------------------

    '-----------------------------------------------------------------------------
    Public Overridable Function AggiornaDescrUdC(strPacco As String, _
                                                 strDescr As String _
                                                 ) As Boolean
        '-----------------------------------------------------------------------------
        Try
            ' The current company is added to the call, and a failure reported by oCldPick becomes
            ' False for the caller.
            If Not oCldPick.AggiornaDescrUdC(strDittaCorrente, strPacco, strDescr) Then Return False

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is true the error is wrapped and thrown again. Otherwise it
            ' goes out as a remote event and the function runs off its end, which returns the
            ' Boolean default False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function AggiornaNumeroUdC(strPacco As String, _
                                                  lNum As Integer _
                                                  ) As Boolean
        '-----------------------------------------------------------------------------
        Try

            ' lNum is passed unchanged. No range check is made here, so any limit on it is left to
            ' oCldPick.
            If Not oCldPick.AggiornaNumeroUdC(strDittaCorrente, strPacco, lNum) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function CaricaDescrNumeroUdC(strPacco As String, _
                                                     ByRef dttOut As DataTable _
                                                     ) As Boolean
        '-----------------------------------------------------------------------------
        Try
            ' dttOut is filled through ByRef by oCldPick, so the caller reads the result from its
            ' own variable and not from the return value.
            If Not oCldPick.CaricaDescrNumeroUdC(strDittaCorrente, strPacco, dttOut) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function VerificoQtaCorretta(strPacco As String, strQta As String, ByRef dtrRow As DataRow) As Boolean
        '-----------------------------------------------------------------------------
        Try
            'L'utente deve scegliere la quantità nel totale di quella possibile ma nel movpic devo 
            'spezzare in modo da non sconvolgere l'ordine di soddisfacimento delle righe di movdoc
            dtrRow("mp_quantriscr") = strQta
            ' mp_colliriscr is mp_colli scaled by the share of mp_quant that strQta covers. For
            ' example, mp_quant 10, mp_colli 5 and strQta 4 give 4 * 5 / 10 = 2.
            dtrRow("mp_colliriscr") = (NTSCDec(strQta) * NTSCDec(dtrRow("mp_colli"))) / NTSCDec(dtrRow("mp_quant"))
            ' lNumRigaPall is read back after the MaxRigaPall call and becomes the row's position
            ' on the new package.
            Dim lNumRigaPall As Integer
            Dim lNumRigaPallPrec As Integer
            Dim strPaccoPrec As String
            ' Only a row that moves to a different package gets a new position, so a row already
            ' on strPacco keeps its mp_rigapall.
            If NTSCStr(dtrRow("mp_idpall")) <> strPacco Then
                ' The old package and position are saved before they are overwritten, because
                ' CorreggiIdPallet needs both the old pair and the new pair.
                lNumRigaPallPrec = NTSCInt(dtrRow("mp_rigapall"))
                strPaccoPrec = NTSCStr(dtrRow("mp_idpall"))
                dtrRow("mp_idpall") = strPacco
                ' MaxRigaPall reads the package id back from the row, so mp_idpall must be set
                ' before this call.
                If Not MaxRigaPall(NTSCStr(dtrRow("mp_idpall")), lNumRigaPall) Then Return False
                dtrRow("mp_rigapall") = lNumRigaPall
                ' CorreggiIdPallet takes the new package and position first and the previous pair
                ' after them.
                If Not CorreggiIdPallet(NTSCStr(dtrRow("mp_idpall")), NTSCInt(dtrRow("mp_rigapall")), strPaccoPrec, lNumRigaPallPrec) Then Return False
            End If

            ' SalvaMov runs in both branches, so the quantity fields set above reach it even when
            ' the package did not change.
            If Not SalvaMov() Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function VerificaLottoInGriglia(ByRef dttDati As DataTable, lLottoTmp As Integer) As Boolean
        '-----------------------------------------------------------------------------
        Try
            Dim dtrMovPick() As DataRow
            Dim dtrNew As DataRow
            ' Only the first row of dttDati is read. It holds the scan keys strArt, lFase, lComm,
            ' lLotto, strTagl and dQta, and a negative number or an empty strTagl means that key
            ' is left out of the filter.
            dtrNew = dttDati.Rows(0)

            'CASO A)
            dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                          "xx_status <> 'V'" & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lLotto")) >= 0, " AND mp_lotto = " & NTSCInt(dtrNew("lLotto")), "")) & _
                                                         NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) _
                                                         , "mp_rigapick, mp_riga")


            ' Case A above looks for a line that already has the scanned lot, sorted by
            ' mp_rigapick and then mp_riga. If such a line exists, nothing is changed and the
            ' method returns True.
            If dtrMovPick.Length = 0 Then
                'CASO B)
                dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                              "xx_status <> 'V'" & _
                                                             NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                             NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                             NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) & _
                                                             " AND mp_lotto = 0" _
                                                             , "mp_rigapick, mp_riga")

                ' Case B takes lines with no lot yet (mp_lotto = 0) that share the other keys. The
                ' first line in picking order gets lLottoTmp, which is not the lLotto used in case
                ' A.
                If dtrMovPick.Length > 0 Then
                    Dim dttLotto As New DataTable
                    ' The ANALOTTI lookup fills dttLotto. Rows(0) is read with no check, so a lot
                    ' number that is not found there ends in the catch handler.
                    oCldPick.ValCodiceDb(lLottoTmp.ToString, strDittaCorrente, "ANALOTTI", "N", "", dttLotto, NTSCStr(dtrMovPick(0)("mp_codart")), "", "")
                    dtrMovPick(0)("mp_lotto") = lLottoTmp
                    ' mp_codalflot is copied from alo_lottox of the lookup, so both lot columns of
                    ' the line agree.
                    dtrMovPick(0)("mp_codalflot") = NTSCStr(dttLotto.Rows(0)("alo_lottox"))
                Else
                    'Qui propongo il lotto tramite giacenza a magazzino puntuale nella quantità.
                    'Gli utenti non vogliono questo ciclo per rispettare all'orine di spedizione
                    'delle righe, istanziono un lotto con giacneza senza verificare la capienza
                    'Questo ciclo viene bypassato se non vengono scalate le giacnze alla generazione dei cammion.
                    'spezzo la riga senza discuterne.
                    If bCambioAutoLotto Then
                        ' Any non-voided line with enough residual quantity qualifies here, whatever its lot,
                        ' since it receives the scanned lot afterwards.
                        dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                                      "xx_status <> 'V' AND " & _
                                                                      "mp_quant - mp_quantriscr >= " & CDblSQL(NTSCDec(dttDati.Rows(0)("dQta"))) & _
                                                                      NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                                      NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                                      NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) _
                                                                      , "mp_rigapick, mp_riga")

                        ' A line qualifies whatever its current lot, as long as enough quantity
                        ' remains. For example, mp_quant 10, mp_quantriscr 6 and dQta 3 leave 4 >=
                        ' 3.
                        If dtrMovPick.Length > 0 Then
                            Dim dttLotto As New DataTable
                            ' When bResocontoPrimaRiscontro is off, the line is split by dQta and
                            ' the lot is written on the last MOVPIC row, which the code treats as
                            ' the piece Spezza just made. When it is on, the whole first line gets
                            ' the lot in place.
                            If Not bResocontoPrimaRiscontro Then
                                Spezza(dtrMovPick(0), NTSCDec(dttDati.Rows(0)("dQta")), strWhereGlob, strPaccoGlob, dsShared)
                                dsShared.Tables("MOVPIC").Rows(dsShared.Tables("MOVPIC").Rows.Count - 1)("mp_lotto") = lLottoTmp
                                oCldPick.ValCodiceDb(lLottoTmp.ToString, strDittaCorrente, "ANALOTTI", "N", "", dttLotto, NTSCStr(dsShared.Tables("MOVPIC").Rows(dsShared.Tables("MOVPIC").Rows.Count - 1)("mp_codart")), "", "")


                                'Carico il lotto in modo che sia presente quando istanziamo la riga creata con lo split
                                dsShared.Tables("MOVPIC").Rows(dsShared.Tables("MOVPIC").Rows.Count - 1)("mp_codalflot") = NTSCStr(dttLotto.Rows(0)("alo_lottox"))
                            Else
                                oCldPick.ValCodiceDb(lLottoTmp.ToString, strDittaCorrente, "ANALOTTI", "N", "", dttLotto, NTSCStr(dtrMovPick(0)("mp_codart")), "", "")
                                dtrMovPick(0)("mp_lotto") = lLottoTmp
                                dtrMovPick(0)("mp_codalflot") = NTSCStr(dttLotto.Rows(0)("alo_lottox"))
                            End If
                        End If
                    End If
                End If
            End If
            dtrNew = Nothing
            ' dtrMovPick holds the result of the last search that ran, so False means that no pass
            ' found or prepared a line. This includes case B finding nothing while
            ' bCambioAutoLotto is off.
            If dtrMovPick.Length = 0 Then Return False

            Return True
        Catch ex As Exception
            ' As in the other methods, False can also mean that an exception was reported as a
            ' remote event.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function VerificaMatricolaInGriglia(dttDati As DataTable) As Boolean
        '-----------------------------------------------------------------------------
        Try
            Dim dtrMovPick() As DataRow
            Dim dtrNew As DataRow
            ' The scan keys are the same as for lots, plus strMatr. Here lLotto, when not
            ' negative, filters the lot in every pass.
            dtrNew = dttDati.Rows(0)

            'CASO A)
            dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                          "xx_status <> 'V'" & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                         NTSCStr(IIf(NTSCInt(dtrNew("lLotto")) >= 0, " AND mp_lotto = " & NTSCInt(dtrNew("lLotto")), "")) & _
                                                         NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) & _
                                                         NTSCStr(IIf(NTSCStr(dtrNew("strMatr")) <> "", " AND mp_matric = " & CStrSQL(NTSCStr(dtrNew("strMatr"))), "")) _
                                                         , "mp_rigapick, mp_riga")


            ' A non-empty case A result means a line already has this serial number, and then
            ' nothing is changed.
            If dtrMovPick.Length = 0 Then
                'CASO B)
                dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                              "xx_status <> 'V'" & _
                                                             NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                             NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                             NTSCStr(IIf(NTSCInt(dtrNew("lLotto")) >= 0, " AND mp_lotto = " & NTSCInt(dtrNew("lLotto")), "")) & _
                                                             NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) & _
                                                             " AND (mp_matric = ' ' OR mp_matric = '' OR mp_matric IS NULL)" _
                                                             , "mp_rigapick, mp_riga") 'Io cerco questa riga prima di andare a spezzare

                ' Case B prefers a line with no serial number yet and treats a single space, an
                ' empty string and NULL alike. It writes strMatr on that line without splitting
                ' it.
                If dtrMovPick.Length > 0 Then
                    dtrMovPick(0)("mp_matric") = dtrNew("strMatr")
                Else

                    'CASO C)
                    dtrMovPick = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrNew("strArt"))) & " AND " & _
                                                                  "xx_status <> 'V'" & _
                                                                 NTSCStr(IIf(NTSCInt(dtrNew("lFase")) >= 0, " AND mp_fase = " & NTSCInt(dtrNew("lFase")), "")) & _
                                                                 NTSCStr(IIf(NTSCInt(dtrNew("lComm")) >= 0, " AND mp_commeca = " & NTSCInt(dtrNew("lComm")), "")) & _
                                                                 NTSCStr(IIf(NTSCInt(dtrNew("lLotto")) >= 0, " AND mp_lotto = " & NTSCInt(dtrNew("lLotto")), "")) & _
                                                                 NTSCStr(IIf(NTSCStr(dtrNew("strTagl")) <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrNew("strTagl"))), "")) _
                                                                 , "mp_rigapick, mp_riga") 'Io cerco questa riga prima di andare a spezzare

                    ' Case C drops the serial number filter, so the first matching line is taken
                    ' even if it already has another serial number, and dQta is split off it to
                    ' carry strMatr.
                    If dtrMovPick.Length > 0 Then
                        'SPEZZO LA RIGA TROVATA E ASSEGNO LA MATRICOLA COME RICHIESTO
                        Spezza(dtrMovPick(0), NTSCDec(dttDati.Rows(0)("dQta")), strWhereGlob, strPaccoGlob, dsShared)
                        ' As in the lot method, the last row of MOVPIC is taken to be the new
                        ' piece that Spezza made.
                        dsShared.Tables("MOVPIC").Rows(dsShared.Tables("MOVPIC").Rows.Count - 1)("mp_matric") = dtrNew("strMatr")
                    End If

                End If
            End If
            dtrNew = Nothing

            ' True is returned whatever case ran, including when case C finds no line, so only an
            ' exception leads to False.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
End Class
