' Writes the article and price-list sections of a pipe-delimited text export, one line per
' database row, through the shared writer lw1. Each method loads its rows through oCldTras for
' strDittaCorrente and reports progress as "PROGRCARI:" remote events. Both methods return their
' row totals and counters through the ByRef lRk and lCount. The article writer also gets prices
' and discounts through oCleComm, and it closes lw1 itself on every early abort. On success lw1 is
' left open so that further sections can be written after these.
Imports SytaVan.CLN__STD

Partial Public Class CLETVTRAS
	Inherits CLE__BASN
#Region " Metodi "

    ''' <summary>
    ''' Writes one "cerana" line per article when bExpArti is True. It returns False on an abort or
    ''' on a handled error, and True otherwise. strCodart is left holding the padded code of the
    ''' last article written.
    ''' </summary>
    Public Overridable Function ScriviSezioneCERANA(ByRef bExpArti As Boolean, _
                                                    ByRef lRk As Integer, _
                                                    ByRef lCount As Integer, _
                                                    ByRef strCodart As String, _
                                                    ByRef bExpScontiClaArt As Boolean) As Boolean
        ' Set only once at least one article is loaded, so the Finally block clears and disposes
        ' oDs and oDt only in that case.
        Dim bChiudi As Boolean = False
        Dim oDs As DataSet
        Dim oDt As New DataTable
        Dim oNtsEvent As NTSEventArgs
        Dim lListino As Integer = 0
        Dim dPrezzo As Decimal = CDec(0)
        Dim sSconto1 As Decimal = CDec(0)
        Dim sSconto2 As Decimal = CDec(0)
        Dim sSconto3 As Decimal = CDec(0)
        Dim sSconto4 As Decimal = CDec(0)
        Dim strS1 As String = ""
        Dim strS2 As String = ""
        Dim strS3 As String = ""
        Dim strS4 As String = ""
        Dim strRecord As String = ""
        Dim strApp As String = ""

        oDs = Nothing
        oNtsEvent = Nothing

        Try
            If bExpArti = True Then 'Esporta dati articoli

                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427009485754, "Rilevazione articoli in corso..."), ""))

                ' Both counters are reset here, so the caller reads this section's totals rather
                ' than a previous section's.
                lRk = 0
                lCount = 0

                oCldTras.CaricaTerminalePocketPCGetArtico(strDittaCorrente, oDs)

                If oDs.Tables("ARTICO").Rows.Count > 0 Then
                    bChiudi = True
                    lRk = oDs.Tables("ARTICO").Rows.Count
                Else
                    ' With no articles the writer is flushed and closed before returning False, so
                    ' the caller must not write to lw1 after this result.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890967969672437, "Nessun articolo rilevato in anagrafica. Impossibile proseguire.")))
                    lw1.Flush()
                    lw1.Close()
                    Return False
                End If

                ' The price list number comes from record "1" of TABPEVE. If that lookup fails,
                ' lListino stays 0 and no price lookup is made for any article.
                If oCldTras.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", , oDt) = True Then
                    lListino = NTSCInt(oDt.Rows(0).Item("tb_vlistin")) 'listino
                End If

                Dim lCount2 As Integer
                For lCount2 = 0 To oDs.Tables("ARTICO").Rows.Count - 1
                    Dim oRow As DataRow = oDs.Tables("ARTICO").Rows(lCount2)
                    ' lCount counts every row, including rows skipped below, so the progress
                    ' figures follow rows read rather than lines written.
                    lCount = lCount + 1

                    ' Progress is reported on rows 1, 51, 101 and so on, to limit event traffic.
                    If lCount Mod 50 = 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427040267989, "Rilevazione articoli in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                    End If

                    ' Codes longer than 16 characters do not fit the 2+7+7 split below. OK skips
                    ' only this article, while CANC closes lw1 and aborts the whole export.
                    If Len(oRow.Item("ar_codart")) > 16 Then
                        oNtsEvent = New NTSEventArgs("MSG_OKCANC", oApp.Tr(Me, 128891000139693150, "Il codice articolo '|" & UCase(NTSCStr(oRow.Item("ar_codart"))) & "| eccede i 16 caratteri massimi. L'articolo verrà scartato."))
                        ThrowRemoteEvent(oNtsEvent)
                        If oNtsEvent.RetValue = "CANC" Then
                            lw1.Flush()
                            lw1.Close()
                            Return False
                        Else
                            Continue For
                        End If
                    End If

                    ' Sixteen spaces are appended so that the Mid slices below always have
                    ' characters to take. For example, "AB123" gives the parts "AB", "123    " and
                    ' seven spaces.
                    strCodart = NTSCStr(oRow.Item("ar_codart")) & "".PadLeft(16)

                    ' A VAT code above 999 cannot fit its three-character field, so it stops the
                    ' whole export after closing lw1.
                    If NTSCInt(oRow.Item("ar_codiva")) > 999 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890968369828687, oApp.Tr(Me, 128896427076050384, "Il codice iva per l'articolo |" & UCase(NTSCStr(oRow.Item("ar_codart"))) & "| non può essere oltre il valore 999. Impossibile proseguire."))))
                        lw1.Flush()
                        lw1.Close()
                        Return False
                    End If

                    dPrezzo = 0
                    ' The price is the output of the commercial-conditions search for this
                    ' article's unit, phase and the current date. Without a price list it stays 0
                    ' and a zero price field is written.
                    If lListino <> 0 Then
                        Dim pParams As NTSCondCommerciali
                        pParams = IstanziaNTSCondCommerciali()
                        pParams.bCalcolaPrezzo = True
                        With pParams
                            .Input.strDitta = strDittaCorrente
                            .Input.strCodart = NTSCStr(oDs.Tables("ARTICO").Rows(lCount2).Item("ar_codart"))
                            .Input.nListino = lListino
                            .Input.strUnmis = NTSCStr(oDs.Tables("ARTICO").Rows(lCount2).Item("ar_unmis")) 'unmis
                            .Input.nFase = NTSCInt(oDs.Tables("ARTICO").Rows(lCount2).Item("ar_ultfase")) 'fase
                            .Input.strTipoval = "P"
                            .Input.dtDatdoc = Now
                        End With

                        CType(oCleComm, CLELBMENU).CercaCondCommerciali(pParams)
                        dPrezzo = pParams.OutputPrezzo.dPrezzo
                    End If

                    ' The padded code is written as three fields of 2, 7 and 7 characters.
                    strRecord = "cerana" & "|" & _
                                "I" & "|" & _
                                Left(strCodart, 2) & "|" & _
                                Mid(strCodart, 3, 7) & "|" & _
                                Mid(strCodart, 3 + 7, 7)
                    ' Appending the padding and then taking Left gives exactly 30 characters,
                    ' padding short text and cutting long text.
                    strRecord = strRecord & "|" & _
                                Left(NTSCStr(oRow.Item("ar_descr")) & "".PadLeft(30), 30)
                    strRecord = strRecord & "|" & _
                                Left(NTSCStr(oRow.Item("ar_desint")) & "".PadLeft(30), 30)
                    strRecord = strRecord & "|" & _
                                Left(NTSCStr(oRow.Item("ar_unmis")) & "".PadLeft(2), 2)

                    ' These are fixed placeholders: two blanks followed by three zero amounts in
                    ' the 8+3 digit format used for every amount field.
                    strRecord = strRecord & "|" & _
                                "".PadLeft(2) & "|" & _
                                "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|" & _
                                "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|" & _
                                "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c)

                    If dPrezzo > 0 Then
                        ' The price is scaled to thousandths, truncated and zero-padded to 11
                        ' digits, then split 8+3. For example, 12.3456 becomes 12345, then
                        ' "00000012345", then "00000012,345".
                        strApp = NTSCStr(Decimal.Truncate(dPrezzo * 1000)).PadLeft(11, "0"c)
                        strRecord = strRecord & "|" & _
                                    Left(strApp, 8) & "," & Mid(strApp, 9, 3)
                    Else
                        strRecord = strRecord & "|" & _
                                    "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c)
                    End If

                    ' VAT code 0 is written as three blanks, and any other code is left-aligned in
                    ' three characters.
                    strRecord = strRecord & "|" & _
                                NTSCStr(IIf(NTSCInt(oRow.Item("ar_codiva")) = 0, "   ", Left(NTSCStr(oRow.Item("ar_codiva")) & "".PadLeft(3), 3)))

                    ' The discount class is exported only on request. Otherwise, or when it is 0,
                    ' the field is three blanks.
                    If bExpScontiClaArt = True Then
                        strRecord = strRecord & "|" & _
                                    NTSCStr(IIf(NTSCInt(oRow.Item("ar_clascon")) = 0, "".PadLeft(3), Left(NTSCStr(oRow.Item("ar_clascon")) & "".PadLeft(3), 3)))
                    Else
                        strRecord = strRecord & "|" & _
                                    "".PadLeft(3)
                    End If

                    ' This group ends with a separator, so the discount fields below are appended
                    ' without a leading "|".
                    strRecord = strRecord & "|" & _
                                "".PadLeft(3) & "|" & _
                                "".PadLeft(8) & "|" & _
                                "".PadLeft(8) & "|"

                    ' The four generic discounts for the article are looked up as of today and
                    ' written in the same 8+3 format. When the option is off, four zero amounts
                    ' are written instead.
                    If bEsportaScontiGenerici = True Then
                        sSconto1 = 0
                        sSconto2 = 0
                        sSconto3 = 0
                        sSconto4 = 0
                        CType(oCleComm, CLELBMENU).CercaSconti(strDittaCorrente, NTSCStr(oRow.Item("ar_codart")), 0, 0, 0, "E", False, 0, NTSCDate(Now.ToShortDateString), 1, sSconto1, sSconto2, sSconto3, sSconto4, CDec(0), CDec(0), 0, "N", 1, 0, 9999999999D, "", " ")
                        strS1 = NTSCStr(sSconto1)
                        strS2 = NTSCStr(sSconto2)
                        strS3 = NTSCStr(sSconto3)
                        strS4 = NTSCStr(sSconto4)
                        ' Zero or blank values become "0,0", and whole numbers get ",0" appended.
                        ' This way every value has a separator for the split below.
                        If strS1 = "0" Or strS1.Trim = "" Then strS1 = "0,0"
                        If strS2 = "0" Or strS2.Trim = "" Then strS2 = "0,0"
                        If strS3 = "0" Or strS3.Trim = "" Then strS3 = "0,0"
                        If strS4 = "0" Or strS4.Trim = "" Then strS4 = "0,0"
                        If InStr(strS1, ",") = 0 And InStr(strS1, ".") = 0 Then strS1 = strS1 & ",0"
                        If InStr(strS2, ",") = 0 And InStr(strS2, ".") = 0 Then strS2 = strS2 & ",0"
                        If InStr(strS3, ",") = 0 And InStr(strS3, ".") = 0 Then strS3 = strS3 & ",0"
                        If InStr(strS4, ",") = 0 And InStr(strS4, ".") = 0 Then strS4 = strS4 & ",0"
                        ' A "." separator is turned into ",". The integer part is right-aligned in
                        ' eight zeros, and the decimals are padded or cut to three digits. For
                        ' example, 12.5 becomes "00000012,500".
                        strRecord = strRecord & _
                                    Right("".PadLeft(8, "0"c) & Mid(NTSCStr(strS1).Replace(".", ","), 1, InStr(1, NTSCStr(strS1).Replace(".", ","), ",") - 1), 8) & "," & _
                                    Left(Mid(NTSCStr(strS1).Replace(".", ","), InStr(1, NTSCStr(strS1).Replace(".", ","), ",") + 1) & "".PadLeft(3, "0"c), 3) & "|" & _
                                    Right("".PadLeft(8, "0"c) & Mid(NTSCStr(strS2).Replace(".", ","), 1, InStr(1, NTSCStr(strS2).Replace(".", ","), ",") - 1), 8) & "," & _
                                    Left(Mid(NTSCStr(strS2).Replace(".", ","), InStr(1, NTSCStr(strS2).Replace(".", ","), ",") + 1) & "".PadLeft(3, "0"c), 3) & "|" & _
                                    Right("".PadLeft(8, "0"c) & Mid(NTSCStr(strS3).Replace(".", ","), 1, InStr(1, NTSCStr(strS3).Replace(".", ","), ",") - 1), 8) & "," & _
                                    Left(Mid(NTSCStr(strS3).Replace(".", ","), InStr(1, NTSCStr(strS3).Replace(".", ","), ",") + 1) & "".PadLeft(3, "0"c), 3) & "|" & _
                                    Right("".PadLeft(8, "0"c) & Mid(NTSCStr(strS4).Replace(".", ","), 1, InStr(1, NTSCStr(strS4).Replace(".", ","), ",") - 1), 8) & "," & _
                                    Left(Mid(NTSCStr(strS4).Replace(".", ","), InStr(1, NTSCStr(strS4).Replace(".", ","), ",") + 1) & "".PadLeft(3, "0"c), 3)
                    Else
                        strRecord = strRecord & _
                                    "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|" & _
                                    "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|" & _
                                    "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|" & _
                                    "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c)
                    End If

                    ' These fixed flags surround two row-driven ones. The lot flag is S or N, and
                    ' the type flag is S or a blank.
                    strRecord = strRecord & _
                                "|" & "S" & _
                                "|"

                    strRecord = strRecord & NTSCStr(IIf(NTSCStr(oRow.Item("ar_geslotti")) = "S", "S", "N")) & "|"

                    strRecord = strRecord & "S" & _
                                "|"

                    strRecord = strRecord & " " & _
                                "|"

                    strRecord = strRecord & NTSCStr(IIf(NTSCStr(oRow.Item("ar_tipo")).ToUpper = "S", "S", " ")) & _
                                "|"

                    lw1.WriteLine(strRecord)
                Next lCount2
            End If

            ' True is also returned when bExpArti is False, in which case nothing is written and
            ' the counters are left untouched.
            Return True

        Catch Ex As Exception
            ' When the error handler does not rethrow, the error is raised as an event and the
            ' function ends without a Return, so it yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError, , False))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError, , False)))
        Finally
            If bChiudi = True Then
                oDs.Clear()
                oDs.Dispose()
                oDt.Clear()
                oDt.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes one "listname" line per price-list row when bExpList is True. It returns False only
    ''' after a handled error.
    ''' </summary>
    Public Overridable Function ScriviSezioneLISTNAME(ByRef bExpList As Boolean, ByRef lRk As Integer, ByRef lCount As Integer) As Boolean
        Dim bChiudi As Boolean = False
        Dim strRecord As String = ""
        Dim oDs As DataSet = Nothing

        Try

            If bExpList = True Then
                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427112145289, "Rilevazione listini in corso..."), ""))
                lRk = 0
                lCount = 0

                oCldTras.CaricaTerminalePocketPCGetTablist(strDittaCorrente, oDs)

                ' With an empty table the loop does not run, lRk stays 0 and the method still
                ' returns True, writing no lines.
                If oDs.Tables("TABLIST").Rows.Count > 0 Then
                    bChiudi = True
                    lRk = oDs.Tables("TABLIST").Rows.Count
                End If

                For Each oRow As DataRow In oDs.Tables("TABLIST").Rows
                    lCount = lCount + 1

                    ' Progress is reported on rows 1, 51, 101 and so on, as in the article
                    ' section.
                    If lCount Mod 50 = 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427146521389, "Rilevazione listini in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                    End If

                    strRecord = "listname" & "|" & _
                                "I" & "|" & _
                                "V"
                    ' The "00" format pads the list code to at least two digits, so 5 becomes
                    ' "05".
                    strRecord = strRecord & "|" & _
                                Format(oRow.Item("tb_codlist"), "".PadLeft(2, "0"c))
                    strRecord = strRecord & "|" & _
                                Left(NTSCStr(oRow.Item("tb_deslist")) & "".PadLeft(30), 30)
                    ' The line ends with two blanks, a zero amount in the 8+3 format and a closing
                    ' separator.
                    strRecord = strRecord & "|" & _
                                "".PadLeft(2) & "|" & _
                                "".PadLeft(8, "0"c) & "," & "".PadLeft(3, "0"c) & "|"

                    lw1.WriteLine(strRecord)
                Next
            End If

            Return True

        Catch Ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError, , False))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError, , False)))

        Finally

            ' The DataSet is disposed only when rows were loaded, mirroring the article section.
            If bChiudi = True Then
                oDs.Clear()
                oDs.Dispose()
            End If
        End Try

    End Function
#End Region
End Class
