' Adds or subtracts the open quantities of one document's lines to the running totals held in
' artprotc, artproxtc and lotcprotc. Each line carries 24 numbered slots (01 to 24).
' AggArtproTC_AggDaMovord handles order lines, which feed apt_ordinNN and apt_impegNN. When
' movordtc has mo_qtadis columns, it also moves the totals of the orders those lines point to, in
' the opposite direction. AggArtproTC_AggDaMovprb handles apt_prenotNN from keyprb, movprb and
' movmagtc. Both build one SET clause from the non-zero slots only, run it on the caller's
' connection, and use bStorna to flip the sign.
Option Strict Off
Option Explicit On

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE


    ''' <summary>
    ''' Reads the lines of the document identified by company, type, year, series and number whose
    ''' movord.mo_flevas is 'C'. It posts each line's per-slot amounts to the article, article-total
    ''' and lot tables, then runs the optional second pass on mo_qtadis. It returns True when every
    ''' statement has run; any failure is rethrown as NTSException rather than returned as False.
    ''' </summary>
    Public Overridable Function AggArtproTC_AggDaMovord(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bStorna As Boolean, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim Rec As New DataTable
        Dim nMese As Integer = 0
        ' Holds the operator spliced between the column and the amount in the first pass, so the
        ' same SET text serves both posting and reversal.
        Dim strSegno As String
        Dim strStringa As String

        Dim _
        Rec2 As New DataTable

        strSegno = " + "
        strStringa = ""

        Try
            ' With bStorna True the first pass subtracts, which undoes an earlier call made with
            ' False on the same unchanged rows.
            If bStorna = True Then strSegno = " - "

            ' Each slot's open quantity is quantity minus its evaded counterpart, multiplied by
            ' ko_ordin for the Ordin column and by ko_impeg for the Impeg column. For example,
            ' quant03 = 10, quaeva03 = 4 and ko_ordin = 1 give Ordin03 = 6. The article,
            ' warehouse, lot, phase and location keys come from keyord.
            strSQL = "SELECT ko_codart, ko_magaz, ko_commecap, ko_lottop, ko_fase, ko_ubicaz, " & _
            "(mo_quant01 - mo_quaeva01) * ko_ordin As Ordin01, (mo_quant02 - mo_quaeva02) * ko_ordin As Ordin02, " & _
            "(mo_quant03 - mo_quaeva03) * ko_ordin As Ordin03, (mo_quant04 - mo_quaeva04) * ko_ordin As Ordin04, " & _
            "(mo_quant05 - mo_quaeva05) * ko_ordin As Ordin05, (mo_quant06 - mo_quaeva06) * ko_ordin As Ordin06, " & _
            "(mo_quant07 - mo_quaeva07) * ko_ordin As Ordin07, (mo_quant08 - mo_quaeva08) * ko_ordin As Ordin08, " & _
            "(mo_quant09 - mo_quaeva09) * ko_ordin As Ordin09, (mo_quant10 - mo_quaeva10) * ko_ordin As Ordin10, " & _
            "(mo_quant11 - mo_quaeva11) * ko_ordin As Ordin11, (mo_quant12 - mo_quaeva12) * ko_ordin As Ordin12, " & _
            "(mo_quant13 - mo_quaeva13) * ko_ordin As Ordin13, (mo_quant14 - mo_quaeva14) * ko_ordin As Ordin14, " & _
            "(mo_quant15 - mo_quaeva15) * ko_ordin As Ordin15, (mo_quant16 - mo_quaeva16) * ko_ordin As Ordin16, " & _
            "(mo_quant17 - mo_quaeva17) * ko_ordin As Ordin17, (mo_quant18 - mo_quaeva18) * ko_ordin As Ordin18, " & _
            "(mo_quant19 - mo_quaeva19) * ko_ordin As Ordin19, (mo_quant20 - mo_quaeva20) * ko_ordin As Ordin20, " & _
            "(mo_quant21 - mo_quaeva21) * ko_ordin As Ordin21, (mo_quant22 - mo_quaeva22) * ko_ordin As Ordin22, " & _
            "(mo_quant23 - mo_quaeva23) * ko_ordin As Ordin23, (mo_quant24 - mo_quaeva24) * ko_ordin As Ordin24, " & _
            "(mo_quant01 - mo_quaeva01) * ko_impeg As Impeg01, (mo_quant02 - mo_quaeva02) * ko_impeg As Impeg02, " & _
            "(mo_quant03 - mo_quaeva03) * ko_impeg As Impeg03, (mo_quant04 - mo_quaeva04) * ko_impeg As Impeg04, " & _
            "(mo_quant05 - mo_quaeva05) * ko_impeg As Impeg05, (mo_quant06 - mo_quaeva06) * ko_impeg As Impeg06, " & _
            "(mo_quant07 - mo_quaeva07) * ko_impeg As Impeg07, (mo_quant08 - mo_quaeva08) * ko_impeg As Impeg08, " & _
            "(mo_quant09 - mo_quaeva09) * ko_impeg As Impeg09, (mo_quant10 - mo_quaeva10) * ko_impeg As Impeg10, " & _
            "(mo_quant11 - mo_quaeva11) * ko_impeg As Impeg11, (mo_quant12 - mo_quaeva12) * ko_impeg As Impeg12, " & _
            "(mo_quant13 - mo_quaeva13) * ko_impeg As Impeg13, (mo_quant14 - mo_quaeva14) * ko_impeg As Impeg14, " & _
            "(mo_quant15 - mo_quaeva15) * ko_impeg As Impeg15, (mo_quant16 - mo_quaeva16) * ko_impeg As Impeg16, " & _
            "(mo_quant17 - mo_quaeva17) * ko_impeg As Impeg17, (mo_quant18 - mo_quaeva18) * ko_impeg As Impeg18, " & _
            "(mo_quant19 - mo_quaeva19) * ko_impeg As Impeg19, (mo_quant20 - mo_quaeva20) * ko_impeg As Impeg20, " & _
            "(mo_quant21 - mo_quaeva21) * ko_impeg As Impeg21, (mo_quant22 - mo_quaeva22) * ko_impeg As Impeg22, " & _
            "(mo_quant23 - mo_quaeva23) * ko_impeg As Impeg23, (mo_quant24 - mo_quaeva24) * ko_impeg As Impeg24 " & _
            "FROM (keyord INNER JOIN movordtc ON keyord.codditt = movordtc.codditt " & _
            "AND keyord.ko_tipork = movordtc.mo_tipork AND keyord.ko_anno = movordtc.mo_anno " & _
            "AND keyord.ko_serie = movordtc.mo_serie AND keyord.ko_numord = movordtc.mo_numord " & _
            "AND keyord.ko_riga = movordtc.mo_riga) INNER JOIN movord ON movord.codditt = movordtc.codditt " & _
            "AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno " & _
            "AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord " & _
            "AND movord.mo_riga = movordtc.mo_riga " & _
            "WHERE keyord.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND keyord.ko_tipork = " & CLN__STD.CStrSQL(strTipork) & " " & _
            "AND keyord.ko_anno = " & nAnno & " AND keyord.ko_serie = " & CLN__STD.CStrSQL(strSerie) & " " & _
            "AND keyord.ko_numord = " & lNumdoc & " AND movord.mo_flevas = 'C'"
            ' One DataRow per matching line; an empty result leaves the loop without touching any
            ' table.
            Rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

            For Each R As DataRow In Rec.Rows

                ' The clause is rebuilt for every line, so each line gets its own set of UPDATE
                ' statements.
                strStringa = ""
                ' Right("0" & nMese, 2) pads the slot number: 3 gives "03" and 12 gives "012",
                ' then "12". This matches the two-digit suffixes of the aliases and the apt_
                ' columns.
                For nMese = 1 To 24
                    ' Slots whose value is zero are left out of the SET clause, so those columns
                    ' are not rewritten.
                    If CLN__STD.NTSCDec(R("Ordin" & Right("0" & nMese, 2)).ToString) <> CDec(0) Then
                        ' With slot 3 at 6 and no reversal, this appends " apt_ordin03 =
                        ' convert(decimal(17, 3), apt_ordin03 + 6), " with the amount formatted by
                        ' CDblSQL. The convert keeps the result in the column's decimal(17, 3)
                        ' shape.
                        strStringa = strStringa & " apt_ordin" & Right("0" & nMese, 2) & " = convert(decimal(17, 3), apt_ordin" & Right("0" & nMese, 2) & strSegno & CLN__STD.CDblSQL(R("Ordin" & Right("0" & nMese, 2)).ToString) & "), "
                    End If
                Next nMese

                ' The Impeg terms are appended to the same string, so one UPDATE per table changes
                ' both the ordin and impeg columns of the line.
                For nMese = 1 To 24
                    If CLN__STD.NTSCDec(R("Impeg" & Right("0" & nMese, 2)).ToString) <> CDec(0) Then
                        strStringa = strStringa & " apt_impeg" & Right("0" & nMese, 2) & " = convert(decimal(17, 3), apt_impeg" & Right("0" & nMese, 2) & strSegno & CLN__STD.CDblSQL(R("Impeg" & Right("0" & nMese, 2)).ToString) & "), "
                    End If
                Next nMese

                ' Every appended term ends in "), ", so dropping the last two characters removes
                ' only the trailing comma and space and leaves valid SQL.
                If strStringa.Trim <> "" Then strStringa = strStringa.Substring(0, strStringa.Length - 2)

                ' When all 48 values are zero the string stays empty and no UPDATE is sent for
                ' that line.
                If strStringa.Trim <> "" Then
                    ' This filters artprotc by company, article, warehouse and phase. Warehouse
                    ' and phase go into the SQL unquoted, while the article code is quoted through
                    ' CStrSQL.
                    strSQL = "UPDATE artprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_magaz = " & R("ko_magaz").ToString() & " AND apt_fase = " & R("ko_fase").ToString()
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                    ' artproxtc is matched without the warehouse, so the same amounts also
                    ' accumulate into one row per article and phase across warehouses.
                    strSQL = "UPDATE artproxtc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_fase = " & R("ko_fase").ToString()
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                    ' lotcprotc is the most detailed level and adds order-cap, lot and location to
                    ' the key. If no row matches any of the three filters, that UPDATE changes
                    ' nothing and raises no error.
                    strSQL = "UPDATE lotcprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_magaz = " & R("ko_magaz").ToString() & " AND apt_commeca = " & R("ko_commecap").ToString() & " AND apt_lotto = " & R("ko_lottop").ToString() & " AND apt_fase = " & R("ko_fase").ToString() & " AND apt_ubicaz = " & CLN__STD.CStrSQL(R("ko_ubicaz"))
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                End If
            Next

            ' Empties the table before Rec is reused for the second query.
            Rec.Clear()

            ' Aggiorna l'ordinato tramite le quantita dicharate, solo se il campo esiste in Movordtc (i documenti rmi, rmc, ecc hanno movordtc ma non mo_qtadis*
            Rec2 = OpenRecordset("SELECT TOP 1 * FROM MOVORDTC", CLE__APP.DBTIPO.DBAZI, dbConn)
            ' The second pass runs only when the column is present, so tables without the
            ' mo_qtadis slots are skipped rather than making the query fail.
            If Rec2.Columns.Contains("mo_qtadis01") Then
                ' This joins movord on its mo_oa* fields to the keyord of the order line each row
                ' refers to. The article and warehouse keys and the ko_ordin/ko_impeg factors
                ' therefore belong to the referenced order. The quantities are this document's
                ' mo_qtadisNN, and there is no mo_flevas filter here.
                strSQL = " SELECT ko_codart, ko_magaz, ko_fase, ko_commecap, ko_lottop, ko_ubicaz,  " & _
                    "(mo_qtadis01 * ko_ordin) As Ordin01, (mo_qtadis02 * ko_ordin) As Ordin02, " & _
                    "(mo_qtadis03 * ko_ordin) As Ordin03, (mo_qtadis04 * ko_ordin) As Ordin04, " & _
                    "(mo_qtadis05 * ko_ordin) As Ordin05, (mo_qtadis06 * ko_ordin) As Ordin06, " & _
                    "(mo_qtadis07 * ko_ordin) As Ordin07, (mo_qtadis08 * ko_ordin) As Ordin08, " & _
                    "(mo_qtadis09 * ko_ordin) As Ordin09, (mo_qtadis10 * ko_ordin) As Ordin10, " & _
                    "(mo_qtadis11 * ko_ordin) As Ordin11, (mo_qtadis12 * ko_ordin) As Ordin12, " & _
                    "(mo_qtadis13 * ko_ordin) As Ordin13, (mo_qtadis14 * ko_ordin) As Ordin14, " & _
                    "(mo_qtadis15 * ko_ordin) As Ordin15, (mo_qtadis16 * ko_ordin) As Ordin16, " & _
                    "(mo_qtadis17 * ko_ordin) As Ordin17, (mo_qtadis18 * ko_ordin) As Ordin18, " & _
                    "(mo_qtadis19 * ko_ordin) As Ordin19, (mo_qtadis20 * ko_ordin) As Ordin20, " & _
                    "(mo_qtadis21 * ko_ordin) As Ordin21, (mo_qtadis22 * ko_ordin) As Ordin22, " & _
                    "(mo_qtadis23 * ko_ordin) As Ordin23, (mo_qtadis24 * ko_ordin) As Ordin24, " & _
                    "(mo_qtadis01 * ko_impeg) As Impeg01, (mo_qtadis02 * ko_impeg) As Impeg02, " & _
                    "(mo_qtadis03 * ko_impeg) As Impeg03, (mo_qtadis04 * ko_impeg) As Impeg04, " & _
                    "(mo_qtadis05 * ko_impeg) As Impeg05, (mo_qtadis06 * ko_impeg) As Impeg06, " & _
                    "(mo_qtadis07 * ko_impeg) As Impeg07, (mo_qtadis08 * ko_impeg) As Impeg08, " & _
                    "(mo_qtadis09 * ko_impeg) As Impeg09, (mo_qtadis10 * ko_impeg) As Impeg10, " & _
                    "(mo_qtadis11 * ko_impeg) As Impeg11, (mo_qtadis12 * ko_impeg) As Impeg12, " & _
                    "(mo_qtadis13 * ko_impeg) As Impeg13, (mo_qtadis14 * ko_impeg) As Impeg14, " & _
                    "(mo_qtadis15 * ko_impeg) As Impeg15, (mo_qtadis16 * ko_impeg) As Impeg16, " & _
                    "(mo_qtadis17 * ko_impeg) As Impeg17, (mo_qtadis18 * ko_impeg) As Impeg18, " & _
                    "(mo_qtadis19 * ko_impeg) As Impeg19, (mo_qtadis20 * ko_impeg) As Impeg20, " & _
                    "(mo_qtadis21 * ko_impeg) As Impeg21, (mo_qtadis22 * ko_impeg) As Impeg22, " & _
                    "(mo_qtadis23 * ko_impeg) As Impeg23, (mo_qtadis24 * ko_impeg) As Impeg24 " & _
                    "FROM (movord INNER JOIN keyord ON movord.codditt = keyord.codditt " & _
                    "AND movord.mo_oatipo = keyord.ko_tipork AND movord.mo_oaanno = keyord.ko_anno " & _
                    "AND movord.mo_oaserie = keyord.ko_serie AND movord.mo_oanum = keyord.ko_numord " & _
                    "AND movord.mo_oariga = keyord.ko_riga) INNER JOIN movordtc ON movord.codditt = movordtc.codditt " & _
                    "AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno " & _
                    "AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord " & _
                    "AND movord.mo_riga = movordtc.mo_riga " & _
                    "WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                    "AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) & " " & _
                    "AND movord.mo_anno = " & nAnno & " " & _
                    "AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & " " & _
                    "AND movord.mo_numord = " & lNumdoc

                ' The WHERE clause selects by the movord fields of the current document; lines
                ' without a matching referenced keyord row are dropped by the inner join.
                Rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                ' This pass uses the same clause-building steps as the first pass, but with the
                ' sign reversed.
                For Each R As DataRow In Rec.Rows   '2

                    strStringa = ""
                    For nMese = 1 To 24
                        If CLN__STD.NTSCDec(R("Ordin" & Right("0" & nMese, 2)).ToString) <> CDec(0) Then
                            ' The sign is the opposite of strSegno: without reversal the
                            ' referenced order's totals go down. For example, qtadis05 = 2 with
                            ' ko_ordin = 1 yields apt_ordin05 - 2, and with bStorna True it yields
                            ' apt_ordin05 + 2.
                            strStringa = strStringa & " apt_ordin" & Right("0" & nMese, 2) & " = convert(decimal(17, 3), apt_ordin" & Right("0" & nMese, 2) & IIf(bStorna = True, " + ", " - ").ToString & CLN__STD.CDblSQL(R("Ordin" & Right("0" & nMese, 2)).ToString) & "), "
                        End If
                    Next nMese

                    For nMese = 1 To 24
                        If CLN__STD.NTSCDec(R("Impeg" & Right("0" & nMese, 2)).ToString) <> CDec(0) Then
                            strStringa = strStringa & " apt_impeg" & Right("0" & nMese, 2) & " = convert(decimal(17, 3), apt_impeg" & Right("0" & nMese, 2) & IIf(bStorna = True, " + ", " - ").ToString & CLN__STD.CDblSQL(R("Impeg" & Right("0" & nMese, 2)).ToString) & "), "
                        End If
                    Next nMese

                    ' This removes the trailing ", " in the same way as the first pass; an empty
                    ' clause is left untouched.
                    If strStringa.Trim <> "" Then strStringa = strStringa.Substring(0, strStringa.Length - 2)

                    If strStringa.Trim <> "" Then
                        ' These three updates mirror the first pass, but every key value comes
                        ' from the referenced order's keyord row.
                        strSQL = "UPDATE artprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_magaz = " & R("ko_magaz").ToString() & " AND apt_fase = " & R("ko_fase").ToString()
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                        strSQL = "UPDATE artproxtc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_fase = " & R("ko_fase").ToString()
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                        strSQL = "UPDATE lotcprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("ko_codart")) & " AND apt_magaz = " & R("ko_magaz").ToString() & " AND apt_commeca = " & R("ko_commecap").ToString() & " AND apt_lotto = " & R("ko_lottop").ToString() & " AND apt_fase = " & R("ko_fase").ToString() & " AND apt_ubicaz = " & CLN__STD.CStrSQL(R("ko_ubicaz"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    End If
                Next    '2
                ' Rec is emptied only inside this branch, because it is refilled only when the
                ' column exists.
                Rec.Clear()
            End If

            ' This is reached only when every query and update has run without an exception.
            Return True

        Catch ex As Exception

            ' Rec starts as a new DataTable, so it can be cleared even when the failure happens
            ' before the first query returns.
            Rec.Clear()
            ' strSQL still holds the last statement built, so GestError receives the text that was
            ' running when the error occurred.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' This works like the order variant but reads reservation lines: keyprb joined to movprb and
    ''' movmagtc, limited to rows whose mm_nprflevas is 'C'. Only the apt_prenotNN columns change,
    ''' and there is no second pass for referenced documents.
    ''' </summary>
    Public Overridable Function AggArtproTC_AggDaMovprb(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bStorna As Boolean, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim Rec As New DataTable
        Dim nMese As Integer = 0
        Dim strSegno As String
        Dim strStringa As String

        strSegno = " + "
        strStringa = ""

        Try
            ' bStorna True turns each term into a subtraction, which reverses an earlier posting
            ' made from the same rows.
            If bStorna = True Then strSegno = " - "

            ' Each Prenot slot is quantity minus its mm_nprquae counterpart, multiplied by
            ' km_carscar. For example, quant01 = 8, nprquae01 = 3 and km_carscar = 1 give Prenot01
            ' = 5. keyprb.* supplies the km_ key columns read below.
            strSQL = "SELECT keyprb.*, " & _
                     "((mm_quant01 - mm_nprquae01) * km_carscar) As Prenot01, ((mm_quant02 - mm_nprquae02) * km_carscar) As Prenot02, " & _
                     "((mm_quant03 - mm_nprquae03) * km_carscar) As Prenot03, ((mm_quant04 - mm_nprquae04) * km_carscar) As Prenot04, " & _
                     "((mm_quant05 - mm_nprquae05) * km_carscar) As Prenot05, ((mm_quant06 - mm_nprquae06) * km_carscar) As Prenot06, " & _
                     "((mm_quant07 - mm_nprquae07) * km_carscar) As Prenot07, ((mm_quant08 - mm_nprquae08) * km_carscar) As Prenot08, " & _
                     "((mm_quant09 - mm_nprquae09) * km_carscar) As Prenot09, ((mm_quant10 - mm_nprquae10) * km_carscar) As Prenot10, " & _
                     "((mm_quant11 - mm_nprquae11) * km_carscar) As Prenot11, ((mm_quant12 - mm_nprquae12) * km_carscar) As Prenot12, " & _
                     "((mm_quant13 - mm_nprquae13) * km_carscar) As Prenot13, ((mm_quant14 - mm_nprquae14) * km_carscar) As Prenot14, " & _
                     "((mm_quant15 - mm_nprquae15) * km_carscar) As Prenot15, ((mm_quant16 - mm_nprquae16) * km_carscar) As Prenot16, " & _
                     "((mm_quant17 - mm_nprquae17) * km_carscar) As Prenot17, ((mm_quant18 - mm_nprquae18) * km_carscar) As Prenot18, " & _
                     "((mm_quant19 - mm_nprquae19) * km_carscar) As Prenot19, ((mm_quant20 - mm_nprquae20) * km_carscar) As Prenot20, " & _
                     "((mm_quant21 - mm_nprquae21) * km_carscar) As Prenot21, ((mm_quant22 - mm_nprquae22) * km_carscar) As Prenot22, " & _
                     "((mm_quant23 - mm_nprquae23) * km_carscar) As Prenot23, ((mm_quant24 - mm_nprquae24) * km_carscar) As Prenot24 " & _
                     "FROM (movprb " & _
                     "INNER JOIN keyprb " & _
                     "ON movprb.codditt = keyprb.codditt " & _
                     "AND movprb.mm_tipork = keyprb.km_tipork " & _
                     "AND movprb.mm_anno = keyprb.km_anno " & _
                     "AND movprb.mm_serie = keyprb.km_serie " & _
                     "AND movprb.mm_numdoc = keyprb.km_numdoc " & _
                     "AND movprb.mm_riga = keyprb.km_riga) " & _
                     "INNER JOIN movmagtc " & _
                     "ON movprb.codditt = movmagtc.codditt " & _
                     "AND movprb.mm_tipork = movmagtc.mm_tipork " & _
                     "AND movprb.mm_anno = movmagtc.mm_anno " & _
                     "AND movprb.mm_serie = movmagtc.mm_serie " & _
                     "AND movprb.mm_numdoc = movmagtc.mm_numdoc " & _
                     "AND movprb.mm_riga = movmagtc.mm_riga " & _
                     "WHERE keyprb.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                     "AND keyprb.km_tipork = " & CLN__STD.CStrSQL(strTipork) & " " & _
                     "AND keyprb.km_anno = " & nAnno & " " & _
                     "AND keyprb.km_serie = " & CLN__STD.CStrSQL(strSerie) & " " & _
                     "AND keyprb.km_numdoc = " & lNumdoc & " " & _
                     "AND movprb.mm_nprflevas = 'C'"

            ' One row per reservation line; if nothing matches, the function returns True without
            ' any update.
            Rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

            For Each R As DataRow In Rec.Rows

                strStringa = ""
                For nMese = 1 To 24
                    ' Zero slots are skipped, so only columns that actually change appear in the
                    ' SET clause.
                    If CLN__STD.NTSCDec(R("Prenot" & Right("0" & nMese, 2)).ToString) <> CDec(0) Then
                        ' Prenot01 = 5 without reversal appends " apt_prenot01 =
                        ' convert(decimal(17, 3), apt_prenot01 + 5), " with the amount formatted
                        ' by CDblSQL.
                        strStringa = strStringa & " apt_prenot" & Right("0" & nMese, 2) & " = convert(decimal(17, 3), apt_prenot" & Right("0" & nMese, 2) & strSegno & CLN__STD.CDblSQL(R("Prenot" & Right("0" & nMese, 2)).ToString) & "), "
                    End If
                Next nMese

                ' This strips the final ", " left by the last term; when no slot was non-zero the
                ' string stays empty and the block below is skipped.
                If strStringa.Trim <> "" Then strStringa = strStringa.Substring(0, strStringa.Length - 2)

                If strStringa.Trim <> "" Then
                    ' This uses the same three-table pattern as the order method, but the keys
                    ' come from the km_ columns: artprotc by warehouse and phase, and artproxtc
                    ' across warehouses.
                    strSQL = "UPDATE artprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("km_codart")) & " AND apt_magaz = " & R("km_magaz").ToString() & " AND apt_fase = " & R("km_fase").ToString()
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                    strSQL = "UPDATE artproxtc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("km_codart")) & " AND apt_fase = " & R("km_fase").ToString()
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                    ' The lot-level row is matched on order-cap, lot, phase and location as well
                    ' as article and warehouse. Location and article are quoted and the other
                    ' values are inserted as numbers.
                    strSQL = "UPDATE lotcprotc SET " & strStringa & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apt_codart = " & CLN__STD.CStrSQL(R("km_codart")) & " AND apt_magaz = " & R("km_magaz").ToString() & " AND apt_commeca = " & R("km_commecap").ToString() & " AND apt_lotto = " & R("km_lottop").ToString() & " AND apt_fase = " & R("km_fase").ToString() & " AND apt_ubicaz = " & CLN__STD.CStrSQL(R("km_ubicaz"))
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                End If
            Next

            Rec.Clear()

            ' True is the only value returned; failures always leave through the Catch as an
            ' exception.
            Return True

        Catch ex As Exception

            ' Rec is cleared and the error is rethrown together with the last SQL text, as in the
            ' order method.
            Rec.Clear()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
