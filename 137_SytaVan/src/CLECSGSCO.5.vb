' Derives a record's end date from its start date, a duration count, a period code and a rate
' flag. It also fills account description, address and client/supplier label columns from an
' account lookup, and fills ABI and CAB description columns. The two field methods work on a
' DataColumnChangeEventArgs, where one pending value may replace the stored one. When that
' argument is Nothing they work directly on the passed row. Database reads go through oCldGsco for
' strDittaCorrente, and each method reports exceptions through GestError, either throwing an
' NTSException or raising a remote event and then returning False.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports SytaVan.CLDCSGSCO
Imports SytaVan.CLE__BASE
Imports SytaVan.NTSCostanti


Partial Public Class CLECSGSCO
    Inherits CLE__BASE

#Region " GESTIONE TAG "


#Region " Dichiarazione variabili "


#End Region


#Region " Gestione dei tag "
#End Region




#Region " Alcune function private dell'Economiche "
#End Region


#End Region

#Region " CONTROLLO DEI CAMPI (Vincoli di integrita') "


    'Calcolo Data scadenze
    '=========================================================================================================
    Public Overridable Function CalcolaDataScadenzaFinale(ByVal e As DataColumnChangeEventArgs, ByVal nProposed As Integer, ByRef dtrTmp As DataRow) As Boolean
        '=========================================================================================================
        Dim nDurRatei As Integer
        Dim nMesi As Integer
        Dim dDataIni As Date
        Dim sFatRatei As String
        Dim sDurata As String
        Dim sUM As String

        Dim errmess As String = ""
        Dim intDur As Integer

        Try

            ' When e is given, nProposed picks which input comes from e.ProposedValue, since
            ' during the change the row still holds the old value: 1 is the duration count, 2 the
            ' start date, 3 the period code and 4 the rate flag. Any other number reads all four
            ' from the row.
            If Not (e Is Nothing) Then
                If nProposed = 1 Then
                    nDurRatei = NTSCInt(e.ProposedValue)
                Else
                    nDurRatei = NTSCInt(e.Row("nnc_duranni"))
                End If
                If nProposed = 2 Then
                    dDataIni = NTSCDate(e.ProposedValue)
                Else
                    dDataIni = NTSCDate(e.Row("nnc_datastip"))
                End If
                If nProposed = 3 Then
                    sDurata = NTSCStr(e.ProposedValue)
                Else
                    sDurata = NTSCStr(e.Row("nnc_durata"))
                End If
                If nProposed = 4 Then
                    sFatRatei = NTSCStr(e.ProposedValue)
                Else
                    sFatRatei = NTSCStr(e.Row("nnc_fatratei"))
                End If

            Else
                ' Without an event, all inputs come from dtrTmp, which is also where the result is
                ' written.
                nDurRatei = NTSCInt(dtrTmp("nnc_duranni"))
                dDataIni = NTSCDate(dtrTmp("nnc_datastip"))
                sDurata = NTSCStr(dtrTmp("nnc_durata"))
                sFatRatei = NTSCStr(dtrTmp("nnc_fatratei"))
            End If

            ' With flag "N" the end date is the start date plus the whole duration, minus one day.
            ' Example: code "T" with count 4 gives 12 months, so a start on the 10th of a month
            ' ends on the 9th twelve months later. An unknown code leaves nMesi at 0, so the
            ' result is the day before the start.
            If NTSCStr(sFatRatei) = "N" Then
                ' Code "A" counts in years; every other code counts in months.
                sUM = NTSCStr(IIf(sDurata = "A", "A", "M"))
                If sDurata <> "A" Then
                    SELECT Case sDurata
                        Case "S"
                            nMesi = 6
                        Case "Q"
                            nMesi = 4
                        Case "T"
                            nMesi = 3
                        Case "B"
                            nMesi = 2
                        Case "M"
                            nMesi = 1
                    End Select
                    nMesi = nMesi * nDurRatei
                End If
                If Not (e Is Nothing) Then
                    If sUM = "A" Then

                        e.Row("nnc_datascan") = DateAdd("yyyy", nDurRatei, dDataIni)
                    Else

                        e.Row("nnc_datascan") = DateAdd("m", nMesi, dDataIni)
                    End If

                    ' The day is subtracted after the add so the end date closes the last full
                    ' period instead of opening the next one.
                    e.Row("nnc_datascan") = DateAdd("d", -1, NTSCDate(e.Row("nnc_datascan")))
                Else
                    If sUM = "A" Then

                        dtrTmp("nnc_datascan") = DateAdd("yyyy", nDurRatei, dDataIni)
                    Else

                        dtrTmp("nnc_datascan") = DateAdd("m", nMesi, dDataIni)
                    End If

                    dtrTmp("nnc_datascan") = DateAdd("d", -1, NTSCDate(dtrTmp("nnc_datascan")))
                End If

            Else
                ' With any other flag, periods follow calendar boundaries. First the end of the
                ' calendar period containing the start date is built as a dd/mm/yyyy string, then
                ' it is moved forward by the remaining periods.
                intDur = nDurRatei

                ' Half-years end in June and December, four-month periods in April, August and
                ' December, quarters in March, June, September and December, and two-month periods
                ' in even months. The first two-month period and the monthly case pass the first
                ' day of the month to FineMese instead of a fixed day.
                SELECT Case sDurata
                    Case "A"
                        errmess = IntSetDate("31/12/" & Year(dDataIni))
                    Case "S"

                        nMesi = 6

                        SELECT Case Month(dDataIni)
                            Case 1, 2, 3, 4, 5, 6
                                errmess = IntSetDate("30/06/" & Year(dDataIni))
                            Case Else
                                errmess = IntSetDate("31/12/" & Year(dDataIni))
                        End SELECT

                    Case "Q"

                        nMesi = 4

                        SELECT Case Month(dDataIni)
                            Case 1, 2, 3, 4
                                errmess = IntSetDate("30/04/" & Year(dDataIni))
                            Case 5, 6, 7, 8
                                errmess = IntSetDate("31/08/" & Year(dDataIni))
                            Case Else
                                errmess = IntSetDate("31/12/" & Year(dDataIni))
                        End SELECT

                    Case "T"

                        nMesi = 3

                        SELECT Case Month(dDataIni)
                            Case 1, 2, 3
                                errmess = IntSetDate("31/03/" & Year(dDataIni))
                            Case 4, 5, 6
                                errmess = IntSetDate("30/06/" & Year(dDataIni))
                            Case 7, 8, 9
                                errmess = IntSetDate("30/09/" & Year(dDataIni))
                            Case Else
                                errmess = IntSetDate("31/12/" & Year(dDataIni))
                        End SELECT

                    Case "B"

                        nMesi = 2

                        SELECT Case Month(dDataIni)
                            Case 1, 2
                                errmess = FineMese("01/02/" & Year(dDataIni))
                            Case 3, 4
                                errmess = IntSetDate("30/04/" & Year(dDataIni))
                            Case 5, 6
                                errmess = IntSetDate("30/06/" & Year(dDataIni))
                            Case 7, 8
                                errmess = IntSetDate("31/08/" & Year(dDataIni))
                            Case 9, 10
                                errmess = IntSetDate("31/10/" & Year(dDataIni))
                            Case Else
                                errmess = IntSetDate("31/12/" & Year(dDataIni))
                        End SELECT

                    Case "M"

                        nMesi = 1
                        errmess = FineMese("01/" & Month(dDataIni) & "/" & Year(dDataIni))
                End SELECT


                ' The body runs once in every case, because after one decrement either Exit Do or
                ' the While test ends it. With count n the first period end moves n-1 periods. For
                ' months the shift starts from the following day and one day is then taken back,
                ' so month ends stay month ends. Example: code "T", start in May, count 4 gives
                ' end 30 June, then 1 July, plus 9 months is 1 April of the next year, minus one
                ' day is 31 March.
                Do 'Ciclo che serve per sommare uno dopo l'altro le rate.
                    intDur = intDur - 1

                    SELECT Case sDurata
                        Case "A"
                            errmess = NTSCStr(DateAdd("yyyy", intDur, NTSCDate(errmess)))
                        Case Else
                            errmess = NTSCStr(DateAdd("d", -1, DateAdd("m", nMesi * intDur, DateAdd("d", 1, NTSCDate(errmess)))))
                    End SELECT

                    If intDur <= 0 Then Exit Do
                Loop While intDur <= 0

                ' The end date is stored as the string built above, not as a Date value.
                If Not (e Is Nothing) Then
                    e.Row("nnc_datascan") = errmess
                Else
                    dtrTmp("nnc_datascan") = errmess
                End If
            End If

            Return True

        Catch ex As Exception
            ' On an exception, when no throw is configured, the error is raised as a remote event
            ' and the function returns its default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Function


    '=========================================================================================================
    Public Overridable Function DescrizioneConto(ByVal e As DataColumnChangeEventArgs, ByVal bProposed As Boolean, ByRef dtrTmp As DataRow) As Boolean
        '=========================================================================================================
        Dim dttConto As New DataTable
        Dim sCodConto As String = ""
        Dim sInfo As String = ""
        Dim sTipo As String = ""

        Dim dtrConto As DataRow

        Dim strErr As String = ""

        Dim strTmp As String

        Try
            strTmp = ""

            'Salvo il conto contabile nella variabile sCodConto
            If Not (e Is Nothing) Then
                ' bProposed True takes the account code from the pending change, because during
                ' the event the row still holds the previous code.
                If bProposed Then
                    sCodConto = e.ProposedValue.ToString
                Else
                    sCodConto = NTSCStr(e.Row("nnc_conto"))
                End If
            Else
                sCodConto = NTSCStr(dtrTmp("nnc_conto"))
            End If

            'Carico i dati relativi al conto contabile nella variabile dttConto
            If Not oCldGsco.ValCodiceDb(sCodConto, strDittaCorrente, "ANAGRA", "N", strErr, dttConto, "", "", "") Then
                ' An account not found in ANAGRA blanks the three description columns so no stale
                ' text remains, and the function returns False.
                If Not (e Is Nothing) Then
                    e.Row("xx_desconto1") = ""
                    e.Row("xx_desconto2") = ""
                    e.Row("xx_descr") = ""
                Else
                    dtrTmp("xx_desconto1") = ""
                    dtrTmp("xx_desconto2") = ""
                    dtrTmp("xx_descr") = ""
                End If
                DescrizioneConto = False
                Exit Function
            End If

            ' Only the first row returned by the lookup is used.
            dtrConto = dttConto.Rows(0)

            ' The two name lines are trimmed and joined with a line break only when both are
            ' present.
            If NTSCStr(dtrConto("an_descr1")) <> "" Then strTmp = strTmp & Trim(NTSCStr(dtrConto("an_descr1")))
            If NTSCStr(dtrConto("an_descr2")) <> "" Then
                If strTmp <> "" Then strTmp = strTmp & vbCrLf
                strTmp = strTmp & Trim(NTSCStr(dtrConto("an_descr2")))
            End If

            strTmp = Trim(strTmp)

            If NTSCStr(dtrConto("an_indir")) <> "" Then sInfo = sInfo & Trim(NTSCStr(dtrConto("an_indir")))
            ' A line break follows the street only when the street is not empty and a postcode,
            ' city or province exists, so the address never starts with a blank line.
            If NTSCStr(dtrConto("an_cap")) <> "" Or NTSCStr(dtrConto("an_citta")) <> "" Or NTSCStr(dtrConto("an_prov")) <> "" Then
                If sInfo <> "" Then
                    sInfo = sInfo & vbCrLf
                End If
            End If

            ' Postcode and city each get a trailing space and the province is wrapped in
            ' parentheses; the Trim below removes the space left when the province is empty.
            If NTSCStr(dtrConto("an_cap")) <> "" Then sInfo = sInfo & Trim(NTSCStr(dtrConto("an_cap"))) & " "
            If NTSCStr(dtrConto("an_citta")) <> "" Then sInfo = sInfo & Trim(NTSCStr(dtrConto("an_citta"))) & " "
            If NTSCStr(dtrConto("an_prov")) <> "" Then sInfo = sInfo & "(" & Trim(NTSCStr(dtrConto("an_prov"))) & ")"

            sInfo = Trim(sInfo)

            ' As a side effect of the lookup, the account's an_codling value is stored in
            ' nTabling.
            nTabling = NTSCInt(dtrConto("an_codling"))

            ' Types other than C and F leave sTipo empty, so xx_descr then starts with a space.
            Select Case NTSCStr(dtrConto("an_tipo"))
                Case "C" : sTipo = "Cliente"
                Case "F" : sTipo = "Fornitore"
            End Select

            If Not (e Is Nothing) Then
                e.Row("xx_desconto1") = strTmp
                e.Row("xx_desconto2") = sInfo
                ' xx_descr uses the untrimmed first name line, unlike xx_desconto1.
                e.Row("xx_descr") = sTipo & " " & sCodConto & " - " & NTSCStr(dtrConto("an_descr1"))
            Else
                dtrTmp("xx_desconto1") = strTmp
                dtrTmp("xx_desconto2") = sInfo
                dtrTmp("xx_descr") = sTipo & " " & sCodConto & " - " & NTSCStr(dtrConto("an_descr1"))
            End If

            dtrConto = Nothing
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

#End Region


#Region " GETCOLUMNS "


    Public Overridable Function GetTabpecs(ByRef ds As DataSet) As Boolean
        Try

            ' Fills ds through oCldGsco for the current company. The result is True whenever the
            ' call completes without an exception.
            Call oCldGsco.GetTabpecs(strDittaCorrente, ds)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region


#Region "Setcolumns"
#End Region


    ' ========================================================================================
    ' Riempimento delle colonne unbound del datatable in base ai valori precedentemente letti
    ' ========================================================================================
    Public Overridable Function RiempiColonneUnbound(ByRef ds As DataSet) As Boolean

        Dim sDescr As String = ""
        Dim strAppAbi As String = ""
        Dim strAppCab As String = ""
        Try


            ' Requires NNCONTRAS to have at least one row, and only row 0 is used; an empty table
            ' raises an exception handled below. The ABI code is nnc_vprovv after integer
            ' conversion.
            strAppAbi = NTSCStr(NTSCInt(ds.Tables("NNCONTRAS").Rows(0)("nnc_vprovv")))

            ' The text is cut at the first comma or dot, keeping only the part before it.
            If InStr(strAppAbi, ",") > 0 Then
                strAppAbi = Mid(strAppAbi, 1, InStr(strAppAbi, ",") - 1)
            End If
            If InStr(strAppAbi, ".") > 0 Then
                strAppAbi = Mid(strAppAbi, 1, InStr(strAppAbi, ".") - 1)
            End If

            'CAB
            strAppCab = NTSCStr(NTSCInt(ds.Tables("NNCONTRAS").Rows(0)("nnc_vprovv2")))
            If InStr(strAppCab, ",") > 0 Then
                strAppCab = Mid(strAppCab, 1, InStr(strAppCab, ",") - 1)
            End If
            If InStr(strAppCab, ".") > 0 Then
                strAppCab = Mid(strAppCab, 1, InStr(strAppCab, ".") - 1)
            End If


            ' sDescr is shared by both lookups. Each column is written only when its own lookup
            ' succeeds; otherwise it keeps its previous value.
            If oCldGsco.ValCodiceDb(strAppAbi, strDittaCorrente, "ABI", "N", sDescr, Nothing, "", "", "") Then
                ds.Tables("NNCONTRAS").Rows(0)("xx_abi") = sDescr
            End If

            ' The ABI code is passed along, so the CAB is looked up together with it.
            If oCldGsco.ValCodiceDb(strAppCab, strDittaCorrente, "CAB", "N", sDescr, Nothing, strAppAbi, "", "") Then
                ds.Tables("NNCONTRAS").Rows(0)("xx_cab") = sDescr
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Function

End Class
