' Loads a terminal export file line by line and dispatches each record by its prefix: document
' headers, document rows and collection lines. Document rows are enriched with a customer key
' found by rescanning the same file for matching "anacli" records, whose details are cached in
' dttAnacli. Collection lines are written to a timestamped report file. ScaricaElaboraOrdini and
' ScaricaElaboraDocumenti then read back the TTMOPERNP rows tagged with lIITTMoPernp and generate
' one order or document per row. SvuotaTmpTable resets GEFADI and TTMOPERNP by their instance ids.
Imports SytaVan.CLN__STD

Partial Public Class CLETVTRAS
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True once every line of strPath has been handled. It returns False, with f1 closed,
    ''' as soon as TrattaTestataPocketPC or TrattaRigaPocketPC rejects a line. Counters, the report
    ''' file name and the open writer f2 go back to the caller through the ByRef parameters.
    ''' </summary>
    Public Overridable Function ScaricaScriviTeatate(ByRef nVettore As Integer, ByRef strTmpVett As String, _
                 ByRef strIncassi As String, ByRef f1 As System.IO.StreamReader, _
                 ByRef f2 As System.IO.StreamWriter, _
                 ByRef lCurrDoc As Integer, ByRef lCurrRow As Integer, ByRef lCountDoc As Integer, _
                 ByRef lCountIncassi As Integer, ByRef nAgente As Integer, _
                 ByRef nMagaz As Integer, ByRef nAnno As Integer,
                 ByRef strSerie As String, ByRef bCorrisp As Boolean, _
                 ByRef bDerogaData As Boolean, ByRef strdtDatDocNew As String, _
                 ByRef lCoddest As Integer, _
                 ByRef bImpOr As Boolean, ByRef nAnnoOR As Integer, ByRef strSerieOR As String) As Boolean

        ' Second reader over the same file. It is used only to look up the "anacli" record for a
        ' row, so f1 keeps its position.
        Dim f3 As System.IO.StreamReader

        Dim strx As String = ""
        Dim strLetto As String = ""
        Dim strVettAnagCli As String = ""
        Dim strVettColoday As String = ""

        Dim strDescrAnaCli As String = ""

        Dim drRowAnacli As DataRow

        Try
            ' Any error from clearing or disposing the previous table is ignored. The same
            ' dttAnacli object is still used afterwards.
            Try
                dttAnacli.Clear()
                dttAnacli.Dispose()
            Catch ex As Exception
            End Try

            ' The columns are added only when missing, so calling this method more than once on
            ' the same table does not fail with a duplicate column.
            If Not dttAnacli.Columns.Contains("xx_conto") Then
                dttAnacli.Columns.Add("xx_conto", GetType(System.Int32))
            End If
            If Not dttAnacli.Columns.Contains("xx_descr") Then
                dttAnacli.Columns.Add("xx_descr", GetType(System.String))
            End If

            LogStart("BNTVTRAS", NTSCStr(nVettore) & " - " & strTmpVett)

            ' Each time component goes through a two-digit format, so month 5 becomes "05" and the
            ' stamp always has 14 digits. Two runs for the same carrier within one second would
            ' produce the same name.
            strIncassi = "Incassi_" & nVettore & "_" _
                                & Year(Now) _
                                & Format(Month(Now), "".PadLeft(2, "0")) _
                                & Format(Day(Now), "".PadLeft(2, "0")) _
                                & Format(Hour(Now), "".PadLeft(2, "0")) _
                                & Format(Minute(Now), "".PadLeft(2, "0")) _
                                & Format(Second(Now), "".PadLeft(2, "0")) & ".txt"

            ' The path is relative, so the report is created in the process working directory, and
            ' any existing file with that name is overwritten.
            f2 = New System.IO.StreamWriter(strIncassi)
            f2.WriteLine("-------------------------------------------------------------------------------------------------------------", True)
            f2.WriteLine("| Cliente | Numero | Riga | Data inc. |  Partita   | Data part. |  Importo   | Tipo |  Imp. val. | Assegno  |", True)
            f2.WriteLine("-------------------------------------------------------------------------------------------------------------", True)

            ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427799042269, "Lettura file in corso..."), ""))

            ' The counters are reset here because the caller reads them back by reference after
            ' the loop.
            lCurrDoc = 0
            lCurrRow = 0
            lCountDoc = 0
            lCountIncassi = 0

            f1 = New System.IO.StreamReader(strPath)

            Do While Not f1.EndOfStream

                strLetto = f1.ReadLine()
                ' Conto le testate di documento...
                If LCase(Left(strLetto, 8)) = "vnboltes" Then
                    ' lCurrDoc counts every header seen and feeds the progress text. lCountDoc
                    ' grows only after TrattaTestataPocketPC succeeds.
                    lCurrDoc += 1
                    ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427819511674, "Rilevazione testata documento |" & lCurrDoc & "| in corso..."), ""))

                    If Not TrattaTestataPocketPC(nAgente, nVettore, nMagaz, nAnno, strSerie, bCorrisp, _
                                                 strLetto, bDerogaData, strdtDatDocNew, lCoddest, _
                                                 bImpOr, nAnnoOR, strSerieOR) Then
                        f1.Close()
                        Return False
                    End If
                    lCountDoc += 1
                End If

                If LCase(Left(strLetto, 8)) = "vnbolcor" Then

                    ' "0" stands for no customer and is what reaches TrattaRigaPocketPC unless a
                    ' matching "anacli" record is found.
                    strVettAnagCli = "0"
                    strVettColoday = ""

                    ' A lookup is done only when columns 16-17 read 99. The key joins those two
                    ' characters with columns 19-23, so "99" and "00123" give "9900123".
                    If NTSCInt(Mid(strLetto, 16, 2)) = 99 Then

                        strVettColoday = Mid(strLetto, 16, 2) & Mid(strLetto, 19, 5)

                        ' The whole file is read again from the start for each such row, so the
                        ' cost grows with the number of rows times the file length.
                        f3 = New System.IO.StreamReader(strPath)
                        While Not f3.EndOfStream

                            strx = f3.ReadLine

                            If Left(strx, 6).ToLower = "anacli" Then

                                ' The "anacli" key uses the same layout: columns 10-11 followed by
                                ' columns 13-17.
                                strVettAnagCli = Mid(strx, 10, 2) & Mid(strx, 13, 5)

                                ' Details are stored only the first time a key is seen. A repeated
                                ' key stops the scan without storing the details again.
                                If strVettColoday = strVettAnagCli AndAlso dttAnacli.Select("xx_conto = " & NTSCInt(strVettAnagCli)).Length > 0 Then Exit While
                                ' Plain And evaluates both sides, so the Select also runs for keys
                                ' that do not match.
                                If strVettColoday = strVettAnagCli And dttAnacli.Select("xx_conto = " & NTSCInt(strVettAnagCli)).Length = 0 Then

                                    ' The new row is added empty and then fetched back by its last
                                    ' index so its fields can be set.
                                    dttAnacli.Rows.Add(dttAnacli.NewRow())
                                    drRowAnacli = dttAnacli.Rows(dttAnacli.Rows.Count - 1)

                                    drRowAnacli.Item("xx_conto") = NTSCInt(strVettAnagCli)

                                    strDescrAnaCli = ""

                                    ' Descrizione cliente...
                                    If Mid(strx, 19, 40).Trim <> "" Then
                                        ' Each fixed-width field that is not blank becomes a
                                        ' labelled line ending in CrLf. Blank fields are left out
                                        ' completely.
                                        strDescrAnaCli += "Ragione sociale: " & Mid(strx, 19, 40).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 60, 40).Trim <> "" Then
                                        strDescrAnaCli += "Indirizzo: " & Mid(strx, 60, 40).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 101, 5).Trim <> "" Then
                                        strDescrAnaCli += "C.A.P.: " & Mid(strx, 101, 5).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 107, 30).Trim <> "" Then
                                        strDescrAnaCli += "Città: " & Mid(strx, 107, 30).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 138, 2).Trim <> "" Then
                                        strDescrAnaCli += "Provincia: " & Mid(strx, 138, 2).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 141, 2).Trim <> "" Then
                                        strDescrAnaCli += "Codice iso: " & Mid(strx, 141, 2).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 144, 16).Trim <> "" Then
                                        strDescrAnaCli += "Partita Iva: " & Mid(strx, 144, 16).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 161, 16).Trim <> "" Then
                                        strDescrAnaCli += "Codice Fiscale: " & Mid(strx, 161, 16).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 321, 20).Trim <> "" Then
                                        strDescrAnaCli += "Telefono: " & Mid(strx, 321, 20).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 363, 20).Trim <> "" Then
                                        strDescrAnaCli += "Fax: " & Mid(strx, 363, 20).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 384, 5).Trim <> "" Then
                                        strDescrAnaCli += "ABI: " & Mid(strx, 384, 5).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 390, 5).Trim <> "" Then
                                        strDescrAnaCli += "CAB: " & Mid(strx, 390, 5).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 396, 11).Trim <> "" Then
                                        strDescrAnaCli += "C/C: " & Mid(strx, 396, 11).Trim & vbCrLf
                                    End If
                                    If Mid(strx, 408, 5).Trim <> "" Then
                                        strDescrAnaCli += "Banca riferimento: " & Mid(strx, 408, 5).Trim & vbCrLf
                                    End If

                                    ' Trim drops the trailing CrLf left by the last field.
                                    drRowAnacli.Item("xx_descr") = strDescrAnaCli.Trim

                                    drRowAnacli = Nothing
                                    ' Commits the new row so the Select on later rows finds this
                                    ' key and skips rebuilding it.
                                    dttAnacli.AcceptChanges()

                                    Exit While

                                End If

                            End If

                        End While
                        f3.Close()

                        ' After the scan, strVettAnagCli holds the key of the last "anacli" line
                        ' read, which may be a different customer. Both checks fall back to "0"
                        ' unless it equals the row key. For example, a last read key of 9900200
                        ' against row key 9900123 gives 0.
                        If Not IsNumeric(strVettAnagCli) Then
                            strVettAnagCli = "0"
                        Else
                            If strVettColoday <> strVettAnagCli Then strVettAnagCli = "0"
                        End If

                    End If

                    lCurrRow += 1
                    ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427859981719, "Rilevazione riga documento |" & lCurrRow & "| in corso..."), ""))

                    ' Reset before every row, so a destination from an earlier row is never
                    ' carried into this call.
                    lCoddest = 0
                    ' The customer key is passed as an integer: "9900123" becomes 9900123, and "0"
                    ' becomes 0.
                    If Not TrattaRigaPocketPC(nAgente, nVettore, nMagaz, nAnno, strSerie, bCorrisp, _
                                              strLetto, _
                                              lCurrRow, lCoddest, _
                                              bImpOr, nAnnoOR, strSerieOR, NTSCInt(strVettAnagCli)) Then
                        f1.Close()
                        Return False
                    End If

                End If

                ' Collection lines are not validated here. They are counted and handed to
                ' TrattaRigaIncassi together with the open report writer.
                If LCase(Left(strLetto, 7)) = "incassi" Then

                    lCountIncassi += 1
                    TrattaRigaIncassi(nAgente, nVettore, strLetto, f2)

                End If

            Loop

            ' Only f1 is closed. f2 stays open and is returned to the caller.
            f1.Close()

            Return True

        Catch ex As Exception

            ' GestErrorCallThrow chooses between rethrowing and raising an error event. In the
            ' event case the function ends without a Return, so it yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Generates one order for each TTMOPERNP row of this instance. lDocOK counts the successes.
    ''' The result is True even when some GeneraOrd calls fail.
    ''' </summary>
    Public Overridable Function ScaricaElaboraOrdini(ByRef lDocOK As Integer, ByRef lCountDoc As Integer, ByRef nVettore As Integer) As Boolean

        Dim dtsTTmopernp As DataSet = Nothing

        Try

            ' Fills dtsTTmopernp with the rows tagged by the current company and lIITTMoPernp.
            oCldTras.ScaricaDaTerminalePocketPCGetTTmopernp(strDittaCorrente, lIITTMoPernp, dtsTTmopernp)

            For i As Integer = 0 To dtsTTmopernp.Tables("TTMOPERNP").Rows.Count - 1

                Dim rRow As DataRow = dtsTTmopernp.Tables("TTMOPERNP").Rows(i)

                ' The progress number is lDocOK + 1. Because lDocOK counts only successes, the
                ' number stays the same after a failed row.
                ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896430663040164, "Generazione documento/ordine |" & lDocOK + 1 & "| di |" & lCountDoc & "| in corso..."), ""))

                ' The key fields are read from the row and converted. A False result is only left
                ' out of the count and does not stop the loop.
                If GeneraOrd(NTSCStr(rRow!mn_tipork), NTSCInt(rRow!mn_anno), NTSCStr(rRow!mn_serie), NTSCInt(rRow!Numdoc), NTSCInt(rRow!CodCaum), nVettore) Then
                    lDocOK += 1
                End If

                rRow = Nothing

            Next

            Return True


        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally

            ' The Finally block releases the dataset on both success and error. The null check
            ' covers a failure before the fetch assigned it.
            If dtsTTmopernp IsNot Nothing Then
                dtsTTmopernp.Clear()
                dtsTTmopernp.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Same flow as ScaricaElaboraOrdini, but the rows come from a fetch that also takes bCorrisp,
    ''' and each row goes to GeneraDoc.
    ''' </summary>
    Public Overridable Function ScaricaElaboraDocumenti(ByRef bCorrisp As Boolean, ByRef lCountDoc As Integer, ByRef lDocOK As Integer, ByRef nVettore As Integer) As Boolean

        Dim dtsTTmopernp As DataSet = Nothing

        Try

            ' lCountDoc is passed by reference to the fetch, so the total shown in the progress
            ' text is whatever value it holds after this call.
            oCldTras.ScaricaDaTerminalePocketPCGetTTmopernp2(strDittaCorrente, _
                                                             lIITTMoPernp, _
                                                             bCorrisp, _
                                                             lCountDoc, _
                                                             dtsTTmopernp)

            For i As Integer = 0 To dtsTTmopernp.Tables("TTMOPERNP").Rows.Count - 1

                Dim rRow As DataRow = dtsTTmopernp.Tables("TTMOPERNP").Rows(i)

                ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427957641094, "Generazione documento/ordine |" & lDocOK + 1 & "| di |" & lCountDoc & "| in corso..."), ""))

                ' As with orders, a failed document only leaves lDocOK unchanged and the loop goes
                ' on to the next row.
                If GeneraDoc(NTSCStr(rRow!mn_tipork), NTSCInt(rRow!mn_anno), NTSCStr(rRow!mn_serie), NTSCInt(rRow!Numdoc), NTSCInt(rRow!CodCaum), nVettore) Then
                    lDocOK += 1
                End If

                rRow = Nothing

            Next

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally

            If dtsTTmopernp IsNot Nothing Then
                dtsTTmopernp.Clear()
                dtsTTmopernp.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Calls ResetTblInstId for both working tables, using the instance ids held in lIIGefadi and
    ''' lIITTMoPernp.
    ''' </summary>
    Public Overridable Sub SvuotaTmpTable()

        Try

            ' GEFADI is reset first, then TTMOPERNP. If the first call fails, the second is not
            ' attempted.
            oCldTras.ResetTblInstId("GEFADI", False, lIIGefadi)
            oCldTras.ResetTblInstId("TTMOPERNP", False, lIITTMoPernp)

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

End Class
