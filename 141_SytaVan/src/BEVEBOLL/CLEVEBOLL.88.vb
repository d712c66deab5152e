' Validates, updates and splits rows of the FEMOVMAG and MOVMAG tables held in the shared dataset
' dsSharedNufe, and parses document-number strings into series, number and year.
' Nufe_TestPreSalvaRigaFE checks only modified FEMOVMAG rows, and Nufe_AggiornaFtElettr passes
' that same table to oCldBoll. Nufe_SpezzaAnnoSerieNumeroDoc reads a per-account pattern from
' ANAGRA and falls back to the heuristic Nufe_SpezzaAnnoSerieNumeroDoc_New when there is no
' account or no pattern. Nufe_SpezzaRiga divides a MOVMAG row in two and keeps the FEMOVMAG link
' lists in step. Every method routes exceptions to GestErr and then returns False; validation
' messages go out through ThrowRemoteEvent.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Stops at the first modified row whose article requires a phase, lot, location or job that is
    ''' missing. It raises one event naming that row's xx_fecodart and returns False. True means
    ''' every modified row passed.
    ''' </summary>
    Public Overridable Function Nufe_TestPreSalvaRigaFE() As Boolean

        Dim i As Integer
        Dim dr As DataRow
        Dim rwEvent As DataRow()

        Try

            ' An empty filter and sort with DataViewRowState.ModifiedCurrent keep only rows edited
            ' since the last AcceptChanges, so added or unchanged rows are not checked here.
            rwEvent = dsSharedNufe.Tables("FEMOVMAG").Select("", "", DataViewRowState.ModifiedCurrent)

            For i = 0 To rwEvent.Length - 1

                dr = rwEvent(i)

                ' A phase of 0 counts as missing, and no flag switches this check off.
                If NTSCStr(dr("xx_fegesfasi")) = "S" And NTSCInt(dr("xx_fefase")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132163092752871107, "Gestione fasi obbligatoria per questo articolo. (|" & dr("xx_fecodart").ToString & "|): indicare la fase.")))
                    Return False
                End If

                ' Lot and location checks are skipped when the header has et_proforma "S" and
                ' et_tipork "A". Because VB And evaluates both operands, dttET.Rows(0) is read
                ' even when lot checks are disabled, so the header table needs at least one row.
                If Not bDisabilitaCheckLotti And Not (dttET.Rows(0)("et_proforma").ToString = "S" And dttET.Rows(0)("et_tipork").ToString = "A") Then
                    If NTSCStr(dr("xx_fegeslotti")) = "S" And NTSCInt(dr("xx_felotto")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132162981734807508, "Gestione lotti obbligatoria per questo articolo. (|" & dr("xx_fecodart").ToString & "|): indicare il lotto.")))
                        Return False
                    End If
                End If

                ' Location stays mandatory when bit 4 of lModuliSupDittaDitt or bit 32768 of
                ' lModuliExtDittaDitt is set, even if bDisabilitaCheckUbicaz is True.
                If (Not bDisabilitaCheckUbicaz Or (lModuliSupDittaDitt And 4) <> 0 Or (lModuliExtDittaDitt And 32768) <> 0) And Not (dttET.Rows(0)("et_proforma").ToString = "S" And dttET.Rows(0)("et_tipork").ToString = "A") Then
                    If NTSCStr(dr("xx_fegesubic")) = "S" Then
                        ' Location is a string, so a blank or whitespace-only value counts as
                        ' missing.
                        If NTSCStr(dr("xx_feubic")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132162981753790642, "Gestione ubicazioni obbligatoria per questo articolo (|" & dr("xx_fecodart").ToString & "|): indicare l'ubicazione 1.")))
                            Return False
                        End If
                    End If
                End If

                ' The job check ignores the proforma exception above and runs for every header
                ' type.
                If bDisabilitaCheckCommesse = False Then
                    If NTSCStr(dr("xx_fegescomm")) = "S" And NTSCInt(dr("xx_fecomm")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128740036816845000, "Gestione commessa obbligatoria per questo articolo. (|" & dr("xx_fecodart").ToString & "|): indicare la commessa.")))
                        Return False
                    End If
                End If

            Next

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Passes the whole FEMOVMAG table and the current company code to oCldBoll. It returns False
    ''' if that call reports failure or throws.
    ''' </summary>
    Public Overridable Function Nufe_AggiornaFtElettr() As Boolean

        Try

            If oCldBoll.Nufe_AggiornaFtElettr(strDittaCorrente, dsSharedNufe.Tables("FEMOVMAG")) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' An account of 0, or an ANAGRA record without an an_fenumdoc pattern, goes to the heuristic
    ''' parser. An account not found in ANAGRA returns False without any event. Fields absent from
    ''' the pattern leave nNumdoc and strSerie as the caller passed them.
    ''' </summary>
    Public Overridable Function Nufe_SpezzaAnnoSerieNumeroDoc(ByVal strNumeroDoc As String, ByRef strSerie As String, ByRef nNumdoc As Integer, ByRef nAnnodoc As Integer, ByVal nConto As Integer) As Boolean

        Dim DtT As New DataTable
        Dim i As Integer
        Dim strParz() As String = Nothing
        Dim strNumDoc As String = ""
        Dim nPos As Integer = 0
        Dim strToAppend As String = ""

        Try
            Nufe_SpezzaAnnoSerieNumeroDoc = False

            ' The year is cleared first, because the heuristic parser only sets the year while it
            ' is still 0.
            nAnnodoc = 0

            If nConto = 0 Then
                Nufe_SpezzaAnnoSerieNumeroDoc = Nufe_SpezzaAnnoSerieNumeroDoc_New(strNumeroDoc, strSerie, nNumdoc, nAnnodoc)
                Exit Function
            End If

            oCldBoll.ValCodiceDb(NTSCStr(nConto), strDittaCorrente, "ANAGRA", "N", "", DtT, "", "", "")

            If DtT.Rows.Count = 0 Then
                Exit Function
            End If

            If Not DtT.Columns.Contains("an_fenumdoc") OrElse NTSCStr(DtT.Rows(0)("an_fenumdoc")).Trim = "" Then
                Nufe_SpezzaAnnoSerieNumeroDoc = Nufe_SpezzaAnnoSerieNumeroDoc_New(strNumeroDoc, strSerie, nNumdoc, nAnnodoc)
                Exit Function
            End If

            strNumDoc = strNumeroDoc
            ' The pattern is split on "[". Pieces starting with anno, serie or numdoc are fields
            ' read from the front of strNumDoc, and every other piece consumes exactly one
            ' character. Example: pattern "serie[/[numdoc" with "AB/15" gives serie "AB", then
            ' skips "/", then reads numdoc "15" as 15.
            strParz = NTSCStr(DtT.Rows(0)("an_fenumdoc")).Split("[")

            For i = 0 To strParz.Length - 1

                ' A leading "[" produces an empty first piece, which carries no field.
                If strParz(i) = "" Then
                    Continue For
                End If

                If strParz(i).StartsWith("anno") Or strParz(i).StartsWith("serie") Or strParz(i).StartsWith("numdoc") Then

                    If i < strParz.Length - 1 Then
                        ' A width in parentheses, such as "(3)", takes that many characters when
                        ' at least that many remain. Otherwise the field ends just before the
                        ' first occurrence of the next piece's first character.
                        nPos = strParz(i).IndexOf("(")
                        If nPos >= 0 AndAlso Not CLN__STD.NTSCInt((strParz(i).Substring(nPos + 1, strParz(i).IndexOf(")") - nPos - 1))) > strNumDoc.Length Then
                            strToAppend = strNumDoc.Substring(0, CLN__STD.NTSCInt((strParz(i).Substring(nPos + 1, strParz(i).IndexOf(")") - nPos - 1))))
                        Else
                            ' If the next piece's first character does not occur in what remains,
                            ' the number does not fit the pattern: the event is raised and the
                            ' function returns False.
                            If strNumDoc.IndexOf(strParz(i + 1).Substring(0, 1)) = -1 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131919329236705695, "ATTENZIONE: è stato indicato che la formattazione del numero documento è '|" & NTSCStr(DtT.Rows(0)("an_fenumdoc")) & "|'," & vbCrLf & "ma il numero non rispecchia il modello (|" & strNumeroDoc & "|)" & vbCrLf & "Elaborazione interrotta")))
                                Exit Function
                            End If
                            strToAppend = strNumDoc.Substring(0, strNumDoc.IndexOf(strParz(i + 1).Substring(0, 1)))
                        End If
                    Else
                        ' The last piece, if it is a field, takes everything that is left.
                        strToAppend = strNumDoc
                    End If

                    ' The consumed text is removed so the next piece reads from the new front.
                    strNumDoc = strNumDoc.Substring(strToAppend.Length)

                    If strParz(i).StartsWith("anno") Then
                        If Not IsNumeric(strToAppend) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131919333926593915, "ATTENZIONE: è stato indicato che la formattazione del numero documento è '|" & NTSCStr(DtT.Rows(0)("an_fenumdoc")) & "|'," & vbCrLf & "ma l'anno non rispecchia il modello (|" & strNumeroDoc & "|)" & vbCrLf & "Elaborazione interrotta")))
                            Exit Function
                        End If
                        ' Only the last four characters of the year are kept, and no century is
                        ' added, so "24" stays 24.
                        If strToAppend.Length > 4 Then
                            strToAppend = Right(strToAppend, 4)
                        End If
                        nAnnodoc = NTSCInt(strToAppend)
                    ElseIf strParz(i).StartsWith("serie") Then
                        ' An empty series becomes a single space, and a longer one keeps its
                        ' rightmost SerieMaxLen characters.
                        If strToAppend.Length = 0 Then
                            strToAppend = " "
                        ElseIf strToAppend.Length > SerieMaxLen Then
                            strToAppend = Right(strToAppend, SerieMaxLen)
                        End If
                        strSerie = strToAppend
                    ElseIf strParz(i).StartsWith("numdoc") Then
                        ' The number is padded to nine zeros and cut to its last nine characters
                        ' before the numeric check. So "15" becomes "000000015", read as 15, and
                        ' only the lowest nine digits of a longer value survive.
                        strToAppend = strToAppend.Trim.PadLeft(9, "0")
                        strToAppend = strToAppend.Substring(strToAppend.Length - 9)
                        If Not IsNumeric(strToAppend) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131919334229078490, "ATTENZIONE: è stato indicato che la formattazione del numero documento è '|" & NTSCStr(DtT.Rows(0)("an_fenumdoc")) & "|'," & vbCrLf & "ma il numero non rispecchia il modello (|" & strNumeroDoc & "|)" & vbCrLf & "Elaborazione interrotta")))
                            Exit Function
                        End If
                        nNumdoc = NTSCInt(strToAppend)
                    End If

                Else

                    ' At least two characters must remain for a separator piece, so a separator
                    ' can never consume the last character.
                    If strNumDoc.Length < 2 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132273532874465889, "ATTENZIONE: è stato indicato che la formattazione del numero documento è '|" & NTSCStr(DtT.Rows(0)("an_fenumdoc")) & "|'," & vbCrLf & "ma il numero non rispecchia il modello (|" & strNumeroDoc & "|)" & vbCrLf & "Elaborazione interrotta")))
                        Exit Function
                    End If

                    strNumDoc = strNumDoc.Substring(1)

                End If

            Next

            'sostituisco caratteri nocivi
            strSerie = strSerie.Replace("|", "").Replace("'", "")

            ' Removing "|" and "'" can empty the series, so it is reset to the single space that
            ' all three parsers use for no series.
            If strSerie.Length = 0 Then strSerie = " "

            Nufe_SpezzaAnnoSerieNumeroDoc = True

        Catch ex As Exception
            GestErr(ex, Me)

        Finally
            ' The lookup table is released in Finally, so the early Exit Function paths release it
            ' too.
            DtT.Clear()
            DtT.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Parses a number without a year, after removing spaces. It chooses one of three cases by
    ''' where the digits sit. Input with no digit at all overruns the scan below and ends in GestErr
    ''' with False.
    ''' </summary>
    Public Overridable Function Nufe_SpezzaSerieNumeroDoc(ByVal strNumeroDoc As String, ByRef strSerie As String, ByRef nNumdoc As Integer) As Boolean

        Dim i As Integer = 0
        Dim strNumDocTemp As String

        Try
            strNumeroDoc = strNumeroDoc.Replace(" ", "")

            ' For all-digit input, the number is its last nine digits and the series is a single
            ' space.
            If IsNumeric(strNumeroDoc) Then
                'caso numero senza serie
                strNumDocTemp = ""
                strNumDocTemp = strNumeroDoc.PadLeft(9, "0")
                strNumDocTemp = strNumDocTemp.Substring(strNumDocTemp.Length - 9)
                strSerie = " "
                nNumdoc = CLN__STD.NTSCInt(strNumDocTemp)
            Else

                If IsNumeric(strNumeroDoc.Substring(0, 1)) Then
                    'caso di serie numerica
                    i = 1
                    ' The prefix grows until it stops being numeric and then steps back one, so i
                    ' becomes the length of the leading numeric run. For "12AB", i is 2 and the
                    ' number is 12.
                    While IsNumeric(strNumeroDoc.Substring(0, i))
                        i = i + 1
                    End While
                    i = i - 1
                    Dim strNumDocTemp1 = strNumeroDoc.Substring(0, i)
                    strNumDocTemp1 = strNumDocTemp1.PadLeft(9, "0")
                    strNumDocTemp1 = strNumDocTemp1.Substring(strNumDocTemp1.Length - 9)
                    nNumdoc = CLN__STD.NTSCInt(strNumDocTemp1)
                    'la serie sara sicuramente alfabetica
                    If i < strNumeroDoc.Length - 1 Then
                        strSerie = strNumeroDoc.Substring(i + 1)
                    Else
                        strSerie = strNumeroDoc.Substring(i)
                    End If

                    If strSerie = "" Then
                        strSerie = " "
                    End If
                    ' This parser keeps the leftmost SerieMaxLen characters, while the other two
                    ' keep the rightmost.
                    If strSerie.Length > CLN__STD.SerieMaxLen Then
                        strSerie = strSerie.Substring(0, CLN__STD.SerieMaxLen)
                    End If

                    'sostituisco caratteri nocivi
                    strSerie = strSerie.Replace("|", "").Replace("'", "")

                Else
                    i = 0
                    ' i stops at the first digit and steps back one, so the character just before
                    ' the digits is dropped as a separator. "AB/15" gives series "AB" and number
                    ' 15, while "A15" gives series " " and number 15.
                    While Not IsNumeric(strNumeroDoc.Substring(i, 1))
                        i = i + 1
                    End While
                    i = i - 1
                    strSerie = strNumeroDoc.Substring(0, i)
                    If strSerie.Length > CLN__STD.SerieMaxLen Then
                        strSerie = strSerie.Substring(0, CLN__STD.SerieMaxLen)
                    ElseIf strSerie.Length = 0 Then
                        strSerie = " "
                    End If
                    'sostituisco caratteri nocivi
                    strSerie = strSerie.Replace("|", "").Replace("'", "")
                    ' Everything after that separator is the number, padded and cut to its last
                    ' nine digits.
                    Dim strNumDocTemp1 As String = strNumeroDoc.Substring(i + 1)
                    strNumDocTemp1 = strNumDocTemp1.PadLeft(9, "0")
                    strNumDocTemp1 = strNumDocTemp1.Substring(strNumDocTemp1.Length - 9)
                    nNumdoc = CLN__STD.NTSCInt(strNumDocTemp1)
                End If
            End If

            Nufe_SpezzaSerieNumeroDoc = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Year and number are only assigned while they are still 0, and the series only while it is
    ''' "". The caller's incoming values therefore decide which tokens are used.
    ''' </summary>
    Public Overridable Function Nufe_SpezzaAnnoSerieNumeroDoc_New(ByVal strNumeroDoc As String, ByRef strSerie As String, ByRef nNumdoc As Integer, ByRef nAnnodoc As Integer) As Boolean

        Try
            Dim lstParz As New List(Of String)
            Dim strParz() As String

            ' When any of the separators . - _ \ / or space is present, the split pieces are used
            ' as they are. Otherwise the string is broken where digits and non-digits alternate,
            ' so "FT15" becomes "FT" and "15".
            strParz = strNumeroDoc.Split(New Char() {".", "-", "_", "\", "/", " "})
            If strParz.Length = 0 OrElse strParz.Length = 1 Then
                Dim strAppo As String = ""
                For i = 0 To strNumeroDoc.Length - 1
                    If i = 0 Then
                        strAppo = strNumeroDoc(i)
                    Else
                        If (IsNumeric(strNumeroDoc(i)) AndAlso Not IsNumeric(strNumeroDoc(i - 1))) OrElse (Not IsNumeric(strNumeroDoc(i)) AndAlso IsNumeric(strNumeroDoc(i - 1))) Then
                            lstParz.Add(strAppo)
                            strAppo = strNumeroDoc(i)
                        Else
                            strAppo = strAppo & strNumeroDoc(i)
                        End If
                    End If
                    ' The final run is added when the last character is reached.
                    If i = strNumeroDoc.Length - 1 Then
                        lstParz.Add(strAppo)
                    End If
                Next

            Else
                For Each strElem In strParz
                    lstParz.Add(strElem)
                Next
            End If

            For Each strElem In lstParz
                ' With current year Y, the first numeric token equal to Y, Y-1, Y-2000 or Y-2001
                ' becomes the four-digit year. Any other numeric token becomes the number if none
                ' is set yet, after keeping its last nine characters.
                If IsNumeric(strElem) Then
                    If strElem.Length > 9 Then
                        strElem = Right(strElem, 9)
                    End If
                    Dim nAnnodocTmp As Integer = NTSCInt(strElem)
                    If (nAnnodocTmp = Today.Year OrElse nAnnodocTmp = Today.AddYears(-1).Year) AndAlso nAnnodoc = 0 Then
                        nAnnodoc = nAnnodocTmp
                    ElseIf (2000 + nAnnodocTmp = Today.Year OrElse 2000 + nAnnodocTmp = Today.AddYears(-1).Year) AndAlso nAnnodoc = 0 Then
                        nAnnodoc = nAnnodocTmp + 2000
                    Else
                        If nNumdoc = 0 Then
                            nNumdoc = nAnnodocTmp
                        End If
                    End If


                Else
                    ' The first non-numeric token becomes the series, keeping its rightmost
                    ' SerieMaxLen characters. Empty pieces from adjacent separators count as
                    ' non-numeric.
                    If strSerie = "" Then
                        strSerie = strElem
                        If strSerie.Length > SerieMaxLen Then
                            strSerie = Right(strSerie, SerieMaxLen)
                        End If
                    End If
                End If
            Next

            ' If a year was found but no number, the year token is reread as the number and the
            ' year is cleared. A lone token Y-2000 therefore gives number Y-2000 and year 0.
            If Not nAnnodoc = 0 AndAlso nNumdoc = 0 Then
                If lstParz.Contains(NTSCStr(nAnnodoc)) Then
                    nNumdoc = nAnnodoc
                ElseIf lstParz.Contains(NTSCStr(nAnnodoc - 2000)) Then
                    nNumdoc = nAnnodoc - 2000
                End If
                nAnnodoc = 0
            End If

            ' A blank series is normalized to a single space, matching the other parsers.
            If strSerie.Trim = "" Then strSerie = " "
            Nufe_SpezzaAnnoSerieNumeroDoc_New = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The original row keeps dQuantNew and its proportional share of mm_prztot. A copy appended to
    ''' MOVMAG gets the remaining quantity and the rest of the price, so the two prices add up to
    ''' the original total. A zero mm_quant makes the division throw, which ends in GestErr with
    ''' False.
    ''' </summary>
    Public Overridable Function Nufe_SpezzaRiga(ByRef dtrRigaStart As DataRow, dQuantNew As Decimal) As Boolean

        Dim nRigaNew As Integer = 0
        Dim selMov As DataRow() = Nothing
        Dim prztot As Decimal = Decimal.Zero
        Dim prztotNew As Decimal = Decimal.Zero

        Try
            prztot = NTSCDec(dtrRigaStart("mm_prztot"))
            ' Rounded to the decimals returned by oCldBoll.TrovaNdec(0). Example: mm_prztot 100,
            ' mm_quant 3 and dQuantNew 1 at two decimals give 33.33 on the original and 66.67 on
            ' the new row of quantity 2.
            prztotNew = ArrDbl(prztot * dQuantNew / NTSCDec(dtrRigaStart("mm_quant")), oCldBoll.TrovaNdec(0))

            'copio la riga che sto spezzando nelle righe del magazzino
            dsSharedNufe.Tables("MOVMAG").ImportRow(dtrRigaStart)
            'prendo l'ultimo numero di riga
            nRigaNew = CLN__STD.NTSCInt(dsSharedNufe.Tables("MOVMAG").Select("", "mm_riga DESC")(0)("mm_riga")) + 1
            'setto il numero di riga, la quantita' e il prezzo rimanenti
            With dsSharedNufe.Tables("MOVMAG").Rows(dsSharedNufe.Tables("MOVMAG").Rows.Count - 1)
                ' The imported copy is the last row of MOVMAG. Its number is one above the highest
                ' mm_riga present, so it cannot clash with an existing line.
                .Item("mm_riga") = nRigaNew
                .Item("mm_quant") = NTSCDec(dtrRigaStart("mm_quant")) - dQuantNew
                .Item("mm_prztot") = prztot - prztotNew
                ' A value of 0 leaves the copy unlinked. A value of -1 keeps the copied links and
                ' updates FEMOVMAG below. Any other value keeps the links without updating
                ' FEMOVMAG.
                If nSpezzaRigaCopiaCollegamento_FE = 0 Then
                    .Item("xx_idcoll") = ""
                    .Item("backcolor_xx_idcoll") = -1
                End If
                .Item("backcolor_mm_riga") = -1
                .Item("backcolor_mm_prztot") = -1
            End With
            'setto la quantità e il prezzo della riga che sto spezzando
            dtrRigaStart("mm_quant") = dQuantNew
            dtrRigaStart("mm_prztot") = prztotNew

            'collegamento FE
            If nSpezzaRigaCopiaCollegamento_FE = -1 Then
                ' xx_idcoll, copied from the original row, is a ";"-separated list of FEMOVMAG
                ' xx_feriga values. Each linked FEMOVMAG row gets the new row number appended to
                ' its own ";"-separated xx_feidcoll, so it lists both MOVMAG lines.
                Dim strParz() As String = NTSCStr(dsSharedNufe.Tables("MOVMAG").Select("mm_riga = " & nRigaNew)(0)("xx_idcoll")).Split(";")
                For Each strElem In strParz
                    If strElem.Trim = "" Then
                        Continue For
                    End If

                    ' Each entry is placed in the filter unquoted, so it must be numeric for
                    ' Select to parse it.
                    selMov = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga = " & strElem)
                    If selMov.Length > 0 Then
                        selMov(0)("xx_feidcoll") = NTSCStr(selMov(0)("xx_feidcoll")) & If(NTSCStr(selMov(0)("xx_feidcoll")).Trim = "", "", ";") & nRigaNew.ToString
                    End If

                Next
            End If

            ' Marks every MOVMAG row unchanged, so the new row and the edited original no longer
            ' appear as added or modified to row-state queries. Changes to FEMOVMAG stay pending.
            dsSharedNufe.Tables("MOVMAG").AcceptChanges()
            Nufe_SpezzaRiga = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

End Class
