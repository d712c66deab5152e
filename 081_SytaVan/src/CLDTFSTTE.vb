' Builds date-bucketing SQL and fills the ttsttfte work table for one company and instance id.
' QueryDate returns a SQL CASE expression that maps a date column onto the upper boundary of the
' period it falls in, from a list of 13 boundary dates that it generates when the caller passes
' none and hands back ByRef. RiempiTTSTTFTE resets the work table for the given instance id, then
' inserts rows from tabbanc joined to anagra plus fixed placeholder rows, each tagged with a
' tt_tiposaldo letter. The shorter overloads only forward to longer ones with a default last
' argument. Every method rethrows failures as NTSException built by CLN__STD.GestError.
Option Strict Off
Option Explicit On

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE
    '-------------------------------------------------------------------
    Public Overridable Function QueryDate(ByRef arPeriodi As ArrayList, ByVal strFieldName As String, ByVal dtDtini As Date, ByVal strDtMinima As String, ByVal nGGragg As Integer) As String
        Try
            ' Forwards with bVeicolati False, so the first bucket takes dates up to and including
            ' arPeriodi(0).
            Return QueryDate(arPeriodi, strFieldName, dtDtini, strDtMinima, nGGragg, False)
        Catch Err As Exception
            ' Wraps any failure from the longer overload so callers receive only NTSException.
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    '-------------------------------------------------------------------

    Public Overridable Function QueryDate(ByRef arPeriodi As ArrayList, ByVal strFieldName As String, ByVal dtDtini As Date, ByVal strDtMinima As String, ByVal nGGragg As Integer, ByVal bVeicolati As Boolean) As String
        '
        ' Controlla il tipo di query da creare per il campo data
        ' Parametri:
        ' srtFieldName: Nome del campo data da considerare
        ' dtDtini: Data da cui far iniziare il CASE-WHEN 
        ' strDtMinima: valore da utilizzare per tutte le date in periodo precedente a dtDtini
        ' nGGragg: Periodo di ragguppamento espresso in giorni
        ' bVeicolati integer a 2 stati se uguale a true il periodo successivo alla data di inizio è (è del tipo <= anziche <)
        '---
        Dim strReturn As String = ""
        ' Multiplier for nGGragg while the default boundary list is built.
        Dim nMult As Integer = 0
        '
        Try
            ' Customisation hook: the arguments are packed in declaration order so a custom
            ' implementation can read and replace them by position.
            Dim oOut As Object = Nothing
            Dim vArgs() As Object = Nothing
            vArgs = New Object() {arPeriodi, strFieldName, dtDtini, _
                                    strDtMinima, nGGragg, bVeicolati}
            Dim ar As New ArrayList(vArgs)
            ' When the custom function handles the call, its result is returned directly and
            ' arPeriodi is copied back from position 0, since the custom code may have built or
            ' replaced the list.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ar, oOut) Then
                arPeriodi = CType(ar(0), ArrayList)
                strReturn = CLN__STD.NTSCStr(oOut)
                Return strReturn
            End If

            '*
            '*
            '----------------- Costruzione della QUERY -----------------------------------------------------
            '*
            '*
            ' With no list given, boundaries are generated as dtDtini plus multiples of nGGragg
            ' days. The list is ByRef, so the caller gets back the same boundaries used in the
            ' SQL.
            If arPeriodi Is Nothing Then
                arPeriodi = New ArrayList
                ' 0 To 12 yields 13 boundaries, indexes 0 to 12, which is exactly what the CASE
                ' below reads. A caller-supplied list with fewer than 13 entries makes the
                ' indexing fail, and the Catch rethrows that failure.
                For nMult = 0 To 12
                    ' For example, dtDtini 1 Jan with nGGragg 7 gives 1 Jan, 8 Jan, 15 Jan and so
                    ' on. Values are stored as short date strings in the current culture and
                    ' converted by CDataSQL when the SQL is built.
                    arPeriodi.Add(dtDtini.AddDays(nGGragg * nMult).ToShortDateString)
                Next
            End If

            ' With no minimum given, dates in the first bucket map to the first boundary itself.
            ' In that case both branches below produce the same result, so bVeicolati only changes
            ' the output when strDtMinima is supplied.
            If strDtMinima = "" Then
                strDtMinima = arPeriodi(0).ToString ' la prima data imposta per il ragguppamneto
            End If

            ' The CASE has one or two leading WHENs, eleven range WHENs and an ELSE, and it is
            ' returned as a bare expression for the caller to embed in a SELECT or GROUP BY.
            strReturn = " CASE " & vbNewLine
            ' bVeicolati splits the first bucket. Dates strictly before arPeriodi(0) get
            ' strDtMinima, and a date equal to arPeriodi(0) gets arPeriodi(0). Without it, every
            ' date up to and including arPeriodi(0) gets strDtMinima.
            If bVeicolati Then
                strReturn &= " WHEN " & strFieldName & " < " & CLN__STD.CDataSQL(arPeriodi(0).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(strDtMinima) & " as datetime)" & vbNewLine _
                    & " WHEN " & strFieldName & " = " & CLN__STD.CDataSQL(arPeriodi(0).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(0).ToString) & " as datetime)" & vbNewLine
            Else
                strReturn &= " WHEN " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(0).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(strDtMinima) & " as datetime)" & vbNewLine
            End If
            ' Each range is open below and closed above, (p(i-1), p(i)], and maps to p(i). Example
            ' with weekly boundaries 1 Jan, 8 Jan, 15 Jan: 5 Jan and 8 Jan both become 8 Jan, and
            ' 9 Jan becomes 15 Jan. Anything after arPeriodi(11), however late, falls to the ELSE
            ' and becomes arPeriodi(12). A NULL column value matches no WHEN and also ends up
            ' there.
            strReturn &= " WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(0).ToString) _
                & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(1).ToString) _
                & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(1).ToString) & " as datetime)" & vbNewLine _
                    & " WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(1).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(2).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(2).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(2).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(3).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(3).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(3).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(4).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(4).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(4).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(5).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(5).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(5).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(6).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(6).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(6).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(7).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(7).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(7).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(8).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(8).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(8).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(9).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(9).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(9).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(10).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(10).ToString) & " as datetime)" & vbNewLine _
                    & "  WHEN " & strFieldName & " > " & CLN__STD.CDataSQL(arPeriodi(10).ToString) _
                    & " AND " & strFieldName & " <= " & CLN__STD.CDataSQL(arPeriodi(11).ToString) _
                    & " THEN cast(" & CLN__STD.CDataSQL(arPeriodi(11).ToString) & " as datetime)" & vbNewLine _
                    & "  ELSE cast(" & CLN__STD.CDataSQL(arPeriodi(12).ToString) & " as datetime)" & vbNewLine _
             & " END "

        Catch Err As Exception
            ' Wraps failures, including index errors from a short arPeriodi, as NTSException.
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
        '
        Return strReturn
        '
    End Function
    '--------------------------------------------------------------
    '
    Public Overridable Function RiempiTTSTTFTE(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal nCodvalu As Integer) As Boolean
        '
        Dim strSQL As String = ""
        ' Receives the row count of the first insert.
        Dim nRec As Integer = 0
        '
            Try

                ' Runs before any insert, because every statement below writes rows tagged with
                ' the same instid, lIIttsttfte.
                ResetTblInstId("TTSTTFTE", False, lIIttsttfte)

                ' Conti attivi
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo, tt_fido) " _
                            & "SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, tb_abi, tb_cab, tb_codbanc, 'A', tb_fido FROM tabbanc " _
                            & "INNER JOIN anagra ON tabbanc.codditt = anagra.codditt AND tabbanc.tb_conbanc = anagra.an_conto " _
                            & "WHERE tabbanc.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codbanc BETWEEN " & nBancaDa.ToString & " AND " & nBancaA.ToString & " AND tb_abi <> 0 AND tb_cab <> 0"
                ' -1 means no currency filter. Any other value restricts the rows to bank records
                ' whose linked anagra account has that an_valuta.
                If nCodvalu <> -1 Then strSQL &= " AND an_valuta = " & nCodvalu.ToString
                ' Type 'A' rows are not grouped, so each matching tabbanc record (code in range,
                ' ABI and CAB both nonzero) gives its own row, keeping tb_codbanc and tb_fido. Two
                ' records sharing one ABI/CAB pair give two 'A' rows.
                nRec = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Conti passivi
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) " _
                            & "SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, tb_abi, tb_cab, 0, 'B' FROM tabbanc " _
                            & "INNER JOIN anagra ON tabbanc.codditt = anagra.codditt AND tabbanc.tb_conbanc = anagra.an_conto " _
                            & "WHERE tabbanc.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codbanc BETWEEN " & nBancaDa.ToString & " AND " & nBancaA.ToString & " AND tb_abi <> 0 AND tb_cab <> 0"
                ' Same optional currency filter as for the 'A' rows, so all three sourced groups
                ' cover the same bank records.
                If nCodvalu <> -1 Then strSQL &= " AND an_valuta = " & nCodvalu.ToString
                ' Grouping collapses records that share an ABI/CAB pair into one row with
                ' tt_codbanc 0. In the example above, the two records produce a single 'B' row.
                strSQL &= " GROUP BY tb_abi, tb_cab"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Cambiali Insolute
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) " _
                            & "SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, tb_abi, tb_cab, 0, 'C' FROM tabbanc " _
                            & "INNER JOIN anagra ON tabbanc.codditt = anagra.codditt AND tabbanc.tb_conbanc = anagra.an_conto " _
                            & "WHERE tabbanc.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codbanc BETWEEN " & nBancaDa.ToString & " AND " & nBancaA.ToString & " AND tb_abi <> 0 AND tb_cab <> 0"
                If nCodvalu <> -1 Then strSQL &= " AND an_valuta = " & nCodvalu.ToString
                ' Same grouping as for 'B', so each ABI/CAB pair gets exactly one 'C' row.
                strSQL &= " GROUP BY tb_abi, tb_cab"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Livello non definito
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, 999999, 999999, 0, 'D')"
                ' The 'D', 'E' and 'F' rows are fixed single rows with ABI and CAB set to 999999
                ' and tt_tipork 0. They are inserted on every call, even when no bank record
                ' matches.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Anticipi al netto dell' insoluto
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, 999999, 999999, 0, 'E')"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Disponibilità al lordo delle nostre e ni.ra. da cartolarizzazioni asset-backed
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 0, 999999, 999999, 0, 'F')"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Totale Impeg/Vinc
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 1, 0, 0, 0, 'I')"
                ' The 'I', 'P', 'V' and 'Z' rows use tt_tipork 1 with zero ABI, CAB and bank code,
                ' which keeps them apart from the tt_tipork 0 rows above.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                '14 Riserva pagamenti
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 1, 0, 0, 0, 'P')"
                ' Inserted after 'I' and before 'V' and 'Z', following the same fixed pattern.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                '30 Riserva vincolata
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 1, 0, 0, 0, 'V')"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Riserva finale
                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_abi, tt_cab, tt_codbanc, tt_tiposaldo) VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", 1, 0, 0, 0, 'Z')"
                ' Last fixed row. The method only reaches True after every insert has run, and any
                ' failure throws instead of returning False.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                '
                Return True
                '
            Catch Err As Exception
                ' strSQL holds the last statement assigned, so the error report shows the
                ' statement that was being run when the failure occurred.
                Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError, "", False))
            End Try

    End Function
    '
    Public Overridable Function RiempiTTSTTFTE_GetImportiPrinot(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nGGragg As Integer, ByVal dPercinso As Decimal, ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, ByVal bRating4 As Boolean, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByVal strCausaliCGAnticipiDaPortafoglioaCC As String, ByVal bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, ByVal strTiposaldo As String) As Boolean
        '
        Try
            ' Forwards every argument plus a trailing Nothing to the longer overload. dttDrilld is
            ' passed ByRef, so whatever table that overload assigns reaches this method's caller.
            Return RiempiTTSTTFTE_GetImportiPrinot(strDitta, lIIttsttfte, nBancaDa, nBancaA, _
                                                    strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, _
                                                    bRating1, bRating2, bRating3, bRating4, strIntegr, _
                                                    nCodvalu, strCausaliCGAnticipiDaPortafoglioaCC, bPerDrillDown, dttDrilld, strTiposaldo, Nothing)
        Catch Err As Exception
            ' Wraps failures from the longer overload as NTSException, like the other forwarding
            ' overloads.
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    '
End Class
