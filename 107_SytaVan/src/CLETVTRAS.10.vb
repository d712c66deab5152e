' Writes sections of the PocketPC terminal transmission file: open customer items, agent tables
' and warehouse stock movements. Each routine fetches one DataSet through oCldTras, turns each row
' into one pipe-delimited line, and writes it to the shared writer lw1. The caller passes lRk and
' lCount ByRef and reads them back afterwards. They receive the total row count and the running
' count, which also drive the progress events raised every 50 rows. The stock routine closes lw1
' when it finds nothing to export, so no later section can be written after that.
Imports SytaVan.CLN__STD

Partial Public Class CLETVTRAS
    Inherits CLE__BASN

#Region "Dichiarazione eventi/delegates per NTSCustomInitDialog"

#End Region

#Region "Dichiarazione variabili"

    'Oggetti utilizzati

#End Region

#Region "Funzioni"



#Region "Funzioni X PELVILIA"
    'Public NOTA: la trasmissione effettuata dai TerminaliPocketPC è effettuata tramite due files distinti:
    '             una contenente le TABELLE da aggiornare, l'altro contenente - appunto - i DOCUMENT da acquisire.
    '             I due files sono assieme elaborati al momento dell'acquisizione file tramite TERMINALE STACCATO


#Region "Trasmissione solo tabelle da terminali staccati PocketPC e successiva ricezione"


    'Trasmissione Terminali "staccati" PocketPC - Thread per estrarre i clienti con partite aperte
    Public Overridable Function ScriviSezione(ByRef bExpPartite As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, _
                                         ByRef lMast As Integer, ByRef bExpTuttiClienti As Boolean, ByRef nAgente As Integer, ByRef nVettore As Integer, _
                                         ByRef strPart As String, ByRef strdtDatelab As String) As Boolean

        ' bErr ends up True only when the fetched table has rows. The Finally block uses it to
        ' decide whether to clear and dispose the DataSet.
        Dim bErr As Boolean = False
        Dim p As String = ""
        Dim objPart As DataSet = Nothing

        Try

            'PARTITE APERTE
            If bExpPartite = True Then
                'elenco le partite aperte (dovute...)
                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427525752274, "Rilevazione partite aperte clienti in corso..."), ""))
                ' The counters are reset before the fetch, so the caller sees zeros if the load
                ' fails.
                lRk = 0 : lCount = 0
                oCldTras.CaricaTerminalePocketPCGetScaden(strDittaCorrente, lMast, bExpTuttiClienti, nAgente, nVettore, objPart)
                ' lRk holds the total row count, which the progress message shows as "n of lRk".
                If objPart.Tables("SCADEN").Rows.Count > 0 Then bErr = True : lRk = objPart.Tables("SCADEN").Rows.Count
                Dim nRow As Integer
                Dim row As DataRow
                For nRow = 0 To objPart.Tables("SCADEN").Rows.Count - 1
                    row = objPart.Tables("SCADEN").Rows(nRow)
                    lCount = lCount + 1
                    ' lCount Mod 50 = 1 fires on rows 1, 51, 101 and so on, so a progress event is
                    ' raised every 50 rows and not on every row.
                    If lCount Mod 50 = 1 Then ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427560597139, "Rilevazione partite aperte clienti in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))

                    ' Each open item becomes one line that starts with the "partite" section name
                    ' and the insert flag I.
                    p = "partite|I|00|"                 'primo campo: tipo partita (00=standard) + codice azione
                    ' Subtracting Int(conto/10000)*10000 keeps only the last four digits of the
                    ' account. For example, 11012345 becomes 2345, which is written as "02345".
                    p = p & Format(NTSCInt(NTSCInt(row.Item("sc_conto")) - Int(NTSCInt(row.Item("sc_conto")) / 10000) * 10000), "00000") 'codice cliente
                    p = p & "|P"

                    'PER CONTRASSEGNO
                    strPart = Right(New String("0", 2) & NTSCStr(row.Item("sc_annpar")), 2)     'ultime 2 cifre anno partita
                    strPart = strPart & NTSCStr(row.Item("sc_alfpar"))                          'alfanumerico partita
                    strPart = strPart & Right(New String("0", 6) & NTSCStr(row.Item("sc_numpar")), 6) 'numero partita
                    strPart = strPart & Right(New String("0", 2) & row.Item("sc_numrata"), 2)   'numero rata
                    strPart = strPart & NTSCStr(row.Item("sc_integr"))                          'Contatore integrazione partita
                    p = p & "|" & Left(strPart, 12)

                    ' Items with no document date fall back to strdtDatelab. Either date is
                    ' written as dd/mm/yy, with each part left-padded to two digits and the year
                    ' reduced to its last two digits.
                    If NTSCStr(row.Item("sc_datdoc")) = "" Then
                        p = p & "|" & Right(New String("0", 2) & Day(NTSCDate(strdtDatelab)), 2) & "/" & _
                                      Right(New String("0", 2) & Month(NTSCDate(strdtDatelab)), 2) & "/" & _
                                      Right(New String("0", 2) & Year(NTSCDate(strdtDatelab)), 2)
                   Else
                        p = p & "|" & Right(New String("0", 2) & Day(NTSCDate(row.Item("sc_datdoc"))), 2) & "/" & _
                                      Right(New String("0", 2) & Month(NTSCDate(row.Item("sc_datdoc"))), 2) & "/" & _
                                      Right(New String("0", 2) & Year(NTSCDate(row.Item("sc_datdoc"))), 2)
                   End If

                    ' Amounts use the 00000000.000 pattern: eight integer digits and three
                    ' decimals, with "." as the format's decimal placeholder.
                    p = p & "|" & Format(row.Item("sc_importo"), New String("0", 8) & "." & New String("0", 3))
                    p = p & "|" & Format(row.Item("sc_impval"), New String("0", 8) & "." & New String("0", 3))
                    ' The due date closes the line with a trailing pipe.
                    p = p & "|" & Right(New String("0", 2) & Day(NTSCDate(row.Item("sc_datsca"))), 2) & "/" & _
                                  Right(New String("0", 2) & Month(NTSCDate(row.Item("sc_datsca"))), 2) & "/" & _
                                  Right(New String("0", 2) & Year(NTSCDate(row.Item("sc_datsca"))), 2) & "|"


                    lw1.WriteLine(p)
                    row = Nothing
                Next
            End If

            Return True

        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing as NTSException and reporting the
            ' error through a remote event. In the second case, Exit Function returns the default
            ' False.
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Exit Function
        Finally
            ' The Finally block runs on success, on failure and on early return. It only releases
            ' the DataSet that bErr marked.
            If bErr = True Then objPart.Clear() : objPart.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Exports the agent/table catalogue as "tabelle" lines when bExpTab is set. The counters and
    ''' the cleanup follow the same pattern as the open-items section.
    ''' </summary>
    Public Overridable Function ScriviSezioneTABELLE(ByRef bExpTab As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, _
                                         ByRef nMagaz As Integer, ByRef bPVCE As Boolean) As Boolean

        Dim bErr As Boolean = False
        Dim p As String = ""
        Dim objTabVett As DataSet = Nothing

        Try

            If bExpTab = True Then
                'elenco le TABELLE (dovute...)
                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427588410529, "Rilevazione tabelle agenti in corso..."), ""))
                lRk = 0 : lCount = 0
                ' nMagaz and bPVCE are passed straight to the loader, which returns the TABCAGE
                ' table.
                oCldTras.CaricaTerminalePocketPCGetTabcage(strDittaCorrente, nMagaz, bPVCE, objTabVett)
                If objTabVett.Tables("TABCAGE").Rows.Count > 0 Then bErr = True : lRk = objTabVett.Tables("TABCAGE").Rows.Count
                Dim nRow As Integer
                Dim row As DataRow
                For nRow = 0 To objTabVett.Tables("TABCAGE").Rows.Count - 1
                    row = objTabVett.Tables("TABCAGE").Rows(nRow)
                    lCount = lCount + 1
                    If lCount Mod 50 = 1 Then ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896430548817759, "Rilevazione tabella pagamenti in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))

                    'Catalogo TABELLE prodotto Sintesi
                    p = "tabelle|I"
                    ' Each line has the form tabelle|I|type|code|description|.
                    p = p & "|" & NTSCStr(row.Item("TipoTab"))
                    ' The code is zero-padded to three digits. For example, 7 becomes "007".
                    p = p & "|" & Format(row.Item("Codice"), New String("0", 3))
                    ' The description is padded with spaces and then cut, so it always takes
                    ' exactly 30 characters whatever its original length.
                    p = p & "|" & Left(NTSCStr(row.Item("Descra")) & New String(" ", 30), 30) & "|"

                    lw1.WriteLine(p)
                    row = Nothing
                Next
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Exit Function
        Finally
            If bErr = True Then objTabVett.Clear() : objTabVett.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Exports positive stock per article and lot as "cermov" load movements. The vehicle, loading
    ''' reason, delivery-note number and date come from the caller. strCodart, dEsist and strLotto
    ''' are working ByRef values, and they hold the last row written when the method returns.
    ''' </summary>
    Public Overridable Function ScriviSezioneCERMOV(ByRef bExpGiac As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, _
                                        ByRef nMagaz As Integer, ByRef strCodart As String, ByRef dEsist As Decimal, ByRef nVettore As Integer, _
                                        ByRef nCauCar As Integer, ByRef strdtDatBol As String, ByRef lNumBol As Integer, ByRef strLotto As String) As Boolean

        Dim bErr As Boolean = False
        Dim p As String = ""
        Dim objLotCpro As DataSet = Nothing

        Try

            'GIACENZE
            If bExpGiac = True Then
                'elenco le GIACENZE LOTCPRO (dovute...)
                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427677788389, "Rilevazione giacenze di magazzino in corso..."), ""))
                lRk = 0 : lCount = 0
                ' The movements come from the LOTCPRO table for the warehouse nMagaz.
                oCldTras.CaricaTerminalePocketPCGetLotcpro(strDittaCorrente, nMagaz, objLotCpro)
                If objLotCpro.Tables("LOTCPRO").Rows.Count > 0 Then
                    bErr = True : lRk = objLotCpro.Tables("LOTCPRO").Rows.Count
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890969539828687, "Nessun articolo in giacenza sul magazzino indicato. Impossibile proseguire.")))
                    ' With no stock rows, the writer is flushed and closed and False is returned.
                    ' bErr is still False, so the Finally block disposes nothing.
                    lw1.Flush() : lw1.Close() : Return False
                End If
                Dim nRow As Integer
                Dim row As DataRow
                For nRow = 0 To objLotCpro.Tables("LOTCPRO").Rows.Count - 1
                    row = objLotCpro.Tables("LOTCPRO").Rows(nRow)

                    'L'estrazione giacenze lotti /MTM prevede un vincolo sulla lunghezza dell'articolo e del lotto
                    'se gli estremi sono superiori a 16 caratteri per l'articolo e 20 caratteri il lotto devono essere scartati.

                    'controlli di consistenza lunghezze codice articolo e codice lotto
                    If NTSCStr(row.Item("lp_codart")).Length > 16 Then
                        'scarto il record
                    Else
                        ' Articles longer than 16 characters are dropped silently. Lot codes
                        ' longer than 20 characters are dropped with a message.
                        If NTSCStr(row.Item("alo_lottox")).Length > 20 Then
                            'segnalo, lascio il messaggio sessione attiva anche in situazioni applicazione distribuita
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129676547496191406, "Il codice lotto '|" & NTSCStr(row.Item("alo_lottox")) & "|' collegato all'articolo '|" & UCase(NTSCStr(row.Item("ar_codart"))) & "| eccede i 20 caratteri massimi. Il lotto verrà scartato.")))
                        Else
                            'articolo
                            strCodart = NTSCStr(row.Item("lp_codart")) & New String(" ", 16)
                            '-giacenza
                            dEsist = NTSCDec(row.Item("lp_esist"))

                            'gestione casi limite per evitare segnalazioni in fase di inserimento
                            If Convert.ToDouble(dEsist) > 99999999.999 Then
                                ' Stock is capped at 99999999.999, the largest value the
                                ' eight-plus-three format can hold, and is then passed to ArrDbl
                                ' with three decimals.
                                dEsist = NTSCDec(99999999.999)
                            End If
                            dEsist = ArrDbl(dEsist, 3)

                            ' Only rows with positive stock are counted and written. lCount
                            ' therefore counts written lines rather than rows read, so progress
                            ' can stay below lRk.
                            If dEsist > 0 Then
                                lCount = lCount + 1
                                If lCount Mod 50 = 1 Then ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427709039389, "Rilevazione giacenze di magazzino in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))

                                'TRACCIATO cermov
                                p = "cermov" & "|" & "I"
                                ' The vehicle number is written twice, in two consecutive
                                ' three-digit fields.
                                p = p & "|" & Format(nVettore, New String("0", 3))
                                p = p & "|" & Format(nVettore, New String("0", 3))
                                ' strCodart was padded with 16 spaces, so the three slices of 2, 7
                                ' and 7 characters always exist. For example, "AB1234567XYZ"
                                ' splits into "AB", "1234567" and "XYZ    ".
                                p = p & "|" & Left(strCodart, 2) & "|" & Mid(strCodart, 3, 7) & "|" & Mid(strCodart, 10, 7)
                                p = p & "|" & Format(nCauCar, New String("0", 3))
                                ' The year is taken as its last two digits and re-padded. For
                                ' example, 2005 gives "05" and then 5, which is formatted back to
                                ' "05".
                                p = p & "|" & Format(Day(NTSCDate(strdtDatBol)), New String("0", 2)) & "/" & Format(Month(NTSCDate(strdtDatBol)), New String("0", 2)) & "/" & Format(NTSCInt(Right(NTSCStr(Year(NTSCDate(strdtDatBol))), 2)), New String("0", 2))
                                ' The running written-line count serves as the eight-digit
                                ' sequence number of the movement.
                                p = p & "|" & Format(lCount, New String("0", 8))
                                p = p & "|" & Format(dEsist, New String("0", 8) & "." & New String("0", 3))
                                ' These fields are always written as fixed zero fillers: a zero
                                ' quantity with a literal comma, then two and five zero digits.
                                p = p & "|" & New String("0", 8) & "," & New String("0", 3) & "|" & New String("0", 2) & "|" & New String("0", 5)
                                p = p & "|" & Format(lNumBol, New String("0", 8))
                                p = p & "|" & Format(Day(NTSCDate(strdtDatBol)), New String("0", 2)) & "/" & Format(Month(NTSCDate(strdtDatBol)), New String("0", 2)) & "/" & Format(NTSCInt(Right(NTSCStr(Year(NTSCDate(strdtDatBol))), 2)), New String("0", 2))
                                p = p & "|" & New String(" ", 1)
                                ' When bLottoAlfaSePresente is set, a non-blank alo_codalf is used
                                ' as the lot, otherwise alo_lottox cut to 20 characters. When it
                                ' is not set, the numeric lp_lotto is used, or a single space when
                                ' it is 0.
                                If bLottoAlfaSePresente = True Then
                                    If NTSCStr(row.Item("alo_codalf")).Trim() <> "" Then
                                        strLotto = NTSCStr(row.Item("alo_codalf"))
                                    Else
                                        strLotto = NTSCStr(row.Item("alo_lottox")).PadRight(20).Substring(0, 20)
                                    End If
                                Else : strLotto = NTSCStr(IIf(NTSCInt(row.Item("lp_lotto")) = 0, " ", row.Item("lp_lotto")))
                                End If
                                ' The lot field is padded or cut to exactly 20 characters and ends
                                ' the line.
                                p = p & "|" & Left((strLotto) & New String(" ", 20), 20) & "|"

                                lw1.WriteLine(p)
                            Else
                                'scarto il record, giacenza zero
                            End If
                        End If
                    End If
                    row = Nothing
                Next
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Exit Function
        Finally
            If bErr = True Then objLotCpro.Clear() : objLotCpro.Dispose()
        End Try

    End Function


#End Region

#End Region    'funzioni X PELVILIA

#End Region

End Class
