' Compares data rows field by field and works out what an order row still needs. RigheUguali and
' RigheUgualiNoMatr compare rows with mp_/mm_ columns, and StessaRiga compares rows with ec_
' columns on the article, phase and order key. ValutaEvaso finds the same ec_ key in an old and a
' new grid, then combines those rows with the quantity from oCldRicm.QuantOrdine. EsisteRigaTCO
' looks for ec_ rows that match an mp_ row, and CercaMaga forwards to a wider overload. Most
' methods send errors through GestError, so callers must handle both outcomes: an NTSException, or
' a remote event followed by a default False.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Math
Partial Public Class CLERMRICM
    Inherits CLE__BASE
#Region " Metodi "
    ''' <summary>
    ''' Returns True only when neither row is deleted and every listed column is equal after NTSC
    ''' conversion. The checks stop at the first column that differs. Strings are compared exactly,
    ''' except mp_tctaglia, so case and spacing in the other text columns count.
    ''' </summary>
    Public Overridable Function RigheUguali(ByVal dtrA As DataRow, ByVal dtrB As DataRow) As Boolean
        'Confronta i dati esplosi
        Try
            ' This check must come first, because reading the current values of a Deleted DataRow
            ' throws. A deleted row on either side makes the rows unequal. Plain Or evaluates both
            ' sides, which is harmless here since reading RowState does not throw.
            If dtrA.RowState = DataRowState.Deleted Or dtrB.RowState = DataRowState.Deleted Then
                Return False
            End If

            If NTSCStr(dtrA("mp_codart")) <> NTSCStr(dtrB("mp_codart")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_unmis")) <> NTSCStr(dtrB("mp_unmis")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_lotto")) <> NTSCInt(dtrB("mp_lotto")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_note")) <> NTSCStr(dtrB("mp_note")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_fase")) <> NTSCInt(dtrB("mp_fase")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_commeca")) <> NTSCInt(dtrB("mp_commeca")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_codalflot")) <> NTSCStr(dtrB("mp_codalflot")) Then
                Return False
            End If
            If NTSCDate(dtrA("mp_datscadlot")) <> NTSCDate(dtrB("mp_datscadlot")) Then
                Return False
            End If
            ' Both sides are trimmed, so "M " and "M" count as the same value, while mp_note and
            ' the other strings are not trimmed.
            If NTSCStr(dtrA("mp_tctaglia")).Trim <> NTSCStr(dtrB("mp_tctaglia")).Trim Then
                Return False
            End If
            If NTSCInt(dtrA("mp_tcindtagl")) <> NTSCInt(dtrB("mp_tcindtagl")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_matric")) <> NTSCStr(dtrB("mp_matric")) Then
                Return False
            End If
            ' The mm_ order key parts are compared as strings here, while StessaRiga compares the
            ' ec_ equivalents of year, number and line as integers.
            If NTSCStr(dtrA("mm_oranno")) <> NTSCStr(dtrB("mm_oranno")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_orserie")) <> NTSCStr(dtrB("mm_orserie")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_ortipo")) <> NTSCStr(dtrB("mm_ortipo")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_ornum")) <> NTSCStr(dtrB("mm_ornum")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_orriga")) <> NTSCStr(dtrB("mm_orriga")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_ubicaz")) <> NTSCStr(dtrB("mp_ubicaz")) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is False, the error is raised as a remote event and
            ' execution falls off the end of the function, so the caller receives False as if the
            ' rows simply differed.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same comparison as RigheUguali except that mp_matric is not checked. Two rows that differ
    ''' only in that column count as equal here and as different in RigheUguali.
    ''' </summary>
    Public Overridable Function RigheUgualiNoMatr(ByVal dtrA As DataRow, ByVal dtrB As DataRow) As Boolean
        'Confronta i dati esplosi
        Try
            If dtrA.RowState = DataRowState.Deleted Or dtrB.RowState = DataRowState.Deleted Then
                Return False
            End If

            If NTSCStr(dtrA("mp_codart")) <> NTSCStr(dtrB("mp_codart")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_unmis")) <> NTSCStr(dtrB("mp_unmis")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_lotto")) <> NTSCInt(dtrB("mp_lotto")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_note")) <> NTSCStr(dtrB("mp_note")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_fase")) <> NTSCInt(dtrB("mp_fase")) Then
                Return False
            End If
            If NTSCInt(dtrA("mp_commeca")) <> NTSCInt(dtrB("mp_commeca")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_codalflot")) <> NTSCStr(dtrB("mp_codalflot")) Then
                Return False
            End If
            If NTSCDate(dtrA("mp_datscadlot")) <> NTSCDate(dtrB("mp_datscadlot")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_tctaglia")).Trim <> NTSCStr(dtrB("mp_tctaglia")).Trim Then
                Return False
            End If
            If NTSCInt(dtrA("mp_tcindtagl")) <> NTSCInt(dtrB("mp_tcindtagl")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_oranno")) <> NTSCStr(dtrB("mm_oranno")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_orserie")) <> NTSCStr(dtrB("mm_orserie")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_ortipo")) <> NTSCStr(dtrB("mm_ortipo")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_ornum")) <> NTSCStr(dtrB("mm_ornum")) Then
                Return False
            End If
            If NTSCStr(dtrA("mm_orriga")) <> NTSCStr(dtrB("mm_orriga")) Then
                Return False
            End If
            If NTSCStr(dtrA("mp_ubicaz")) <> NTSCStr(dtrB("mp_ubicaz")) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Matches two ec_ rows on article, phase and the full order key (type, year, series, number,
    ''' line). There is no deleted-row check, so a deleted row makes the field access throw and the
    ''' result comes from the error handler.
    ''' </summary>
    Public Overridable Function StessaRiga(ByVal dtrA As DataRow, ByVal dtrB As DataRow) As Boolean
        'Confronta i dati esplosi
        Try
            If NTSCStr(dtrA("ec_codart")) <> NTSCStr(dtrB("ec_codart")) Then
                Return False
            End If
            If NTSCInt(dtrA("ec_fase")) <> NTSCInt(dtrB("ec_fase")) Then
                Return False
            End If
            If NTSCStr(dtrA("ec_ortipo")) <> NTSCStr(dtrB("ec_ortipo")) Then
                Return False
            End If
            If NTSCInt(dtrA("ec_oranno")) <> NTSCInt(dtrB("ec_oranno")) Then
                Return False
            End If
            If NTSCStr(dtrA("ec_orserie")) <> NTSCStr(dtrB("ec_orserie")) Then
                Return False
            End If
            If NTSCInt(dtrA("ec_ornum")) <> NTSCInt(dtrB("ec_ornum")) Then
                Return False
            End If
            If NTSCInt(dtrA("ec_orriga")) <> NTSCInt(dtrB("ec_orriga")) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sets strSalcon to "C" or "S" and dQtaDesimp to the smaller of the new grid quantity and
    ''' (xx_quares + old grid quantity). It needs at least one match for dtrWho's key in both
    ''' dttOldGr and dttGr, and a row in dttTmp after QuantOrdine. Otherwise the (0) indexing throws
    ''' and the error handler decides the outcome.
    ''' </summary>
    Public Overridable Function ValutaEvaso(ByVal dtrRow As DataRow, ByVal dttOldGr As DataTable, ByVal dttGr As DataTable, ByRef strSalcon As String, ByRef dQtaDesimp As Decimal) As Boolean
        Dim dtrTmpNew() As DataRow
        Dim dtrTmpOld() As DataRow
        Dim dttTmp As New DataTable
        Dim dtrWho As DataRow
        Try
            dtrWho = dtrRow
            ' strSalcon is set before any lookup, so every return path, including the False one,
            ' leaves it at least at "C".
            strSalcon = "C"

            ' The same filter is run against the old and the new grid. String values go through
            ' CStrSQL, and integers are concatenated directly into the Select expression.
            dtrTmpOld = dttOldGr.Select("ec_codart = " & CStrSQL(NTSCStr(dtrWho("ec_codart"))) & " AND ec_fase = " & NTSCInt(dtrWho("ec_fase")) & " AND ec_oranno = " & NTSCInt(dtrWho("ec_oranno")) & " AND ec_ortipo = " & CStrSQL(NTSCStr(dtrWho("ec_ortipo"))) & " AND ec_ornum = " & NTSCInt(dtrWho("ec_ornum")) & " AND ec_orserie = " & CStrSQL(NTSCStr(dtrWho("ec_orserie"))) & " AND ec_orriga = " & NTSCInt(dtrWho("ec_orriga")))
            dtrTmpNew = dttGr.Select("ec_codart = " & CStrSQL(NTSCStr(dtrWho("ec_codart"))) & " AND ec_fase = " & NTSCInt(dtrWho("ec_fase")) & " AND ec_oranno = " & NTSCInt(dtrWho("ec_oranno")) & " AND ec_ortipo = " & CStrSQL(NTSCStr(dtrWho("ec_ortipo"))) & " AND ec_ornum = " & NTSCInt(dtrWho("ec_ornum")) & " AND ec_orserie = " & CStrSQL(NTSCStr(dtrWho("ec_orserie"))) & " AND ec_orriga = " & NTSCInt(dtrWho("ec_orriga")))
            'Modifica riga in evasione (Opz)
            If Not oCldRicm.QuantOrdine(strDittaCorrente, dtrRow, dttTmp) Then
                ' On failure, dQtaDesimp is left as the caller passed it, and strSalcon stays "C".
                Return False
            Else
                'Non confeziono(Opz):qta di disimpegno > qta del confezionamento
                If NTSCDec(dtrTmpOld(0)("xx_qtadisimp")) > NTSCDec(dtrTmpOld(0)("xx_quant")) Then strSalcon = "S"
                'Non confeziono(Opz): qta ordinata>= qta 'disponibile' + qta del confenzionamento
                If NTSCDec(dtrTmpNew(0)("xx_quant")) >= NTSCDec(dttTmp.Rows(0)("xx_quares")) + NTSCDec(dtrTmpOld(0)("xx_quant")) Then strSalcon = "S"
                'Calcolo la qta evasa (sulla riga dell'ordine) determinandola dall'importo del confezionamento
                'la qta degli impegni potrebbe essere >= 
                If NTSCDec(dtrTmpNew(0)("xx_quant")) >= NTSCDec(dttTmp.Rows(0)("xx_quares")) + NTSCDec(dtrTmpOld(0)("xx_quant")) Then
                    ' Example: old xx_quant 10 and xx_quares 5 give a limit of 15. A new xx_quant
                    ' of 20 reaches that limit, so strSalcon becomes "S" and dQtaDesimp is 15.
                    dQtaDesimp = NTSCDec(dttTmp.Rows(0)("xx_quares")) + NTSCDec(dtrTmpOld(0)("xx_quant"))
                Else
                    ' Continuing the example, a new xx_quant of 12 is below 15, so dQtaDesimp is
                    ' 12. strSalcon is then "S" only if the old row's xx_qtadisimp exceeds its
                    ' xx_quant.
                    dQtaDesimp = NTSCDec(dtrTmpNew(0)("xx_quant"))
                End If

            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Looks in dttIn for ec_ rows whose article, unit, lot, phase, commeca and location equal
    ''' dtrWho's mp_ values. It returns True with dtrOut holding the matches. A deleted dtrWho or an
    ''' empty table returns False before dtrOut is assigned, so the caller's array is left as it
    ''' was.
    ''' </summary>
    Public Overridable Function EsisteRigaTCO(ByVal dtrWho As DataRow, ByVal dttIn As DataTable, ByRef dtrOut() As DataRow) As Boolean
        Dim dtrTmp As DataRow
        Try
            'Controllo se nell'ordine esiste una riga uguale
            If dtrWho.RowState = DataRowState.Deleted Or dttIn.Rows.Count = 0 Then
                Return False
            End If

            ' Here CStrSQL receives the raw column values without NTSCStr, unlike the filters in
            ' ValutaEvaso.
            dtrTmp = dtrWho
            'dovrebbero uscire max due righe: la stessa e quella con qta a zero
            dtrOut = dttIn.Select("ec_codart = " & CStrSQL(dtrTmp("mp_codart")) & " AND ec_unmis = " & CStrSQL(dtrTmp("mp_unmis")) & " AND ec_lotto = " & NTSCInt(dtrTmp("mp_lotto")) & " AND ec_fase = " & NTSCInt(dtrTmp("mp_fase")) & " AND ec_commeca = " & NTSCInt(dtrTmp("mp_commeca")) & " AND ec_ubicaz = " & CStrSQL(dtrTmp("mp_ubicaz")))

            ' Only the local alias is cleared. dtrOut still references the selected rows, which
            ' stay attached to dttIn.
            dtrTmp = Nothing

            'Controllo la presenza 
            If dtrOut.Length = 0 Then Return False

            ' Any number of matches, including more than the two the comment above expects, gives
            ' True. Callers must inspect dtrOut themselves.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls the seven-argument overload with "" as the third argument and passes the ByRef
    ''' parameters straight through, so their updated values reach the caller. Unlike the other
    ''' methods, an error here is only logged through GestError and not rethrown. The function then
    ''' returns False.
    ''' </summary>
    Public Overridable Function CercaMaga(ByVal strUdC As String, ByRef lLotto As Integer, ByRef strMatri As String, ByRef dttFase As DataTable, ByRef lFase As Integer, ByRef bUbic As Boolean) As Boolean
        Dim strErr As String
        Try
            Return CercaMaga(strUdC, lLotto, "", strMatri, dttFase, lFase, bUbic)
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region
End Class
