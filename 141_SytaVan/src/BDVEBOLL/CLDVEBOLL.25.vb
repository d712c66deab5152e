' Reads warehouse document headers, order lines with their technical rows, work phases,
' work-centre movements and serial-number rows by building SQL text and loading each result into a
' DataTable through OpenRecordset. Several readers first hand the call to a custom class through
' CheckInvokeCustomFunction, passing the arguments in an ArrayList and copying ByRef tables back
' from fixed positions. GetMovord and GetMovordY share the columns and joins of
' GetMovord_PrepareCommonSelect, which adds the placeholder columns xxo_tcindtaglf and
' xxo_tctagliaf. GetMovordY_TC fills those placeholders, so its table must come from that common
' select. Errors go to GestErr, and the Boolean functions then return their default False.
Imports System.Reflection

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Loads the header of one document from testmag, or from testprb for types "W" and ")". It
    ''' uses the caller's connection when one is given.
    ''' </summary>
    Public Overridable Function GetTestmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByRef dttOut As DataTable, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim strTabella As String = "testmag"
        Dim vbRetCustom As Object = Nothing
        Dim args As ArrayList
        Try
            ' The list order fixes positions: index 5 is dttOut, so a custom implementation's
            ' table is read back from args(5) before its result is returned.
            args = New ArrayList From {strDitta, strTipork, nAnno, strSerie, lnumdoc, dttOut, dbConn}
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, args, vbRetCustom) Then
                dttOut = args(5)
                Return vbRetCustom
            End If
            'Viene chiamato durante l'Invio preventivo, prima della query leggo la provenienza del movimento
            '(Preventivi, Vendita, RientroProva)
            If strTipork = "W" OrElse strTipork = ")" Then
                ' The same tm_ column names are queried against testprb, so that table must expose
                ' them.
                strTabella = "testprb"
            End If
            ' Text keys pass through CStrSQL, while the Integer keys are concatenated as plain
            ' numbers.
            strSQL = "SELECT * FROM " & strTabella & "  " & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & " AND tm_anno = " & nAnno & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) & " AND tm_numdoc = " & lnumdoc
            ' With no connection, OpenRecordset runs on its default connection; otherwise the read
            ' goes through the connection the caller passed.
            If dbConn Is Nothing Then
                dttOut = Me.OpenRecordset(strSQL)
            Else
                dttOut = Me.OpenRecordset(strSQL, , dbConn)
            End If
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads an order header from testord, matching the document number on td_numord. It has no
    ''' custom hook and no connection parameter.
    ''' </summary>
    Public Overridable Function GetTestord(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM testord " & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_tipork = " & CLN__STD.CStrSQL(strTipo) & " AND td_anno = " & nAnno & " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & " AND td_numord = " & lNumdoc
            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    <Obsolete>
    Public Overridable Function GetMovord(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRiga As Integer, ByRef dttOut As DataTable, ByRef dttOutTc As DataTable) As Boolean
        '16/09/11 aggiunto parametro per attivazione nuova versione di lavorazione
        'friend function, solo editbolle
        Try
            ' Delegates with bModMES False, so this overload never filters on mo_statusopmes.
            Return GetMovord(strDitta, strTipork, nAnno, strSerie, lnumdoc, nRiga, dttOut, dttOutTc, False)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Runs two queries with the same key and status filters: first the order lines with article
    ''' columns into dttOut, then the matching movordtc rows into dttOutTc, so the technical rows
    ''' correspond to the lines read.
    ''' </summary>
    Public Overridable Function GetMovord(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRiga As Integer, ByRef dttOut As DataTable, ByRef dttOutTc As DataTable, ByVal bModMES As Boolean) As Boolean
        '16/09/11 aggiunto parametro per attivazione nuova versione di lavorazione
        'friend function, solo editbolle
        Dim strSQL As String = ""
        Dim vbRetCustom As Object = Nothing
        Dim args As ArrayList
        Try
            ' Indexes 6 and 7 hold dttOut and dttOutTc and are copied back below; changing the
            ' order of this list would shift them.
            args = New ArrayList From {strDitta, strTipork, nAnno, strSerie, lnumdoc, nRiga, dttOut, dttOutTc, bModMES}
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, args, vbRetCustom) Then
                dttOut = args(6)
                dttOutTc = args(7)
                Return vbRetCustom
            End If

            strSQL = GetMovord_PrepareCommonSelect() &
                " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) &
                " AND mo_tipork = " & CLN__STD.CStrSQL(strTipork) &
                " AND mo_anno = " & nAnno &
                " AND mo_serie = " & CLN__STD.CStrSQL(strSerie) &
                " AND mo_numord = " & lnumdoc
            ' nRiga 0 means every line of the order; for example nRiga 3 appends "AND mo_riga =
            ' 3".
            If nRiga <> 0 Then
                strSQL = strSQL & " AND mo_riga = " & nRiga.ToString
            End If

            ' In MES mode only lines whose mo_statusopmes is a single blank are kept.
            If bModMES Then
                strSQL = strSQL & " AND mo_statusopmes = ' ' "
            End If
            ' Lines flagged 'S' in mo_flevas are left out, and sorting on the full key returns the
            ' lines in row order.
            strSQL = strSQL & " AND mo_flevas <> 'S' ORDER BY mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga"

            dttOut = Me.OpenRecordset(strSQL)

            ' movordtc is joined back to movord on the whole six-column key so that the movord
            ' filters (row, MES status, mo_flevas) also restrict the technical rows.
            strSQL = "SELECT movordtc.*  " &
                     "FROM movordtc INNER JOIN movord ON " &
                     "movord.codditt = movordtc.codditt AND " &
                     "movord.mo_tipork = movordtc.mo_tipork  AND " &
                     "movord.mo_anno = movordtc.mo_anno AND " &
                     "movord.mo_serie = movordtc.mo_serie AND " &
                     "movord.mo_numord = movordtc.mo_numord  AND " &
                     "movord.mo_riga = movordtc.mo_riga  " &
                     "WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) &
                     " AND movord.mo_anno = " & nAnno &
                     " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) &
                     " AND movord.mo_numord = " & lnumdoc
            If nRiga <> 0 Then
                strSQL = strSQL & " AND movord.mo_riga = " & nRiga.ToString
            End If

            If bModMES Then
                strSQL = strSQL & " AND movord.mo_statusopmes = ' ' "
            End If
            strSQL = strSQL & " AND movord.mo_flevas <> 'S'"

            ' This query has no ORDER BY, so the database decides the row order of dttOutTc.
            dttOutTc = Me.OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads the second-level lines whose mo_rigaor points at line nRigaOr, sorted by mo_riga, then
    ''' the work phases of that same line with their resource rows.
    ''' </summary>
    Public Overridable Function GetMovordY(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRigaOr As Integer, ByRef dttOut As DataTable, ByRef dttLav As DataTable) As Boolean
        'friend function, solo editbolle
        Dim strSQL As String = ""
        Try
            'lettura movimenti di secondo livello
            strSQL = GetMovord_PrepareCommonSelect() &
                    " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND mo_tipork = " & CLN__STD.CStrSQL(strTipork) &
                    " AND mo_anno = " & nAnno &
                    " AND mo_serie = " & CLN__STD.CStrSQL(strSerie) &
                    " AND mo_numord = " & lnumdoc.ToString &
                    " AND mo_rigaor = " & nRigaOr.ToString &
                    " AND mo_flevas <> 'S' ORDER BY mo_riga"

            dttOut = Me.OpenRecordset(strSQL)

            'lettura lavorazione
            strSQL = "SELECT attivit.*, assris.* " &
                        "FROM (attivit LEFT JOIN assris ON " &
                        "attivit.codditt = assris.codditt AND  " &
                        "attivit.at_fase = assris.as_fase AND " &
                        "attivit.at_riga = assris.as_riga AND  " &
                        "attivit.at_numord = assris.as_numord AND " &
                        "attivit.at_serie = assris.as_serie AND  " &
                        "attivit.at_anno = assris.as_anno AND " &
                        "attivit.at_tipork = assris.as_tipork) " &
                        "WHERE attivit.codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND at_tipork = 'H'" &
                        " AND at_anno = " & nAnno &
                        " AND at_serie = " & CLN__STD.CStrSQL(strSerie) &
                        " AND at_numord = " & lnumdoc.ToString &
                        " AND at_riga = " & nRigaOr.ToString &
                        " ORDER BY at_riga, at_fase"
            ' The phase query fixes at_tipork to 'H' instead of using strTipork and matches
            ' at_riga to nRigaOr. The LEFT JOIN keeps phases that have no assris row, leaving
            ' their as_ columns null.
            dttLav = Me.OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns only the SELECT and FROM part, ending in a space, so callers can append " WHERE
    ''' ...". The INNER JOIN on artico drops lines whose article is not found. tabciva is joined on
    ''' ar_codivaa, with tb_revcharge defaulting to 'N'. The constants 0 and ' ' are placeholder
    ''' columns that GetMovordY_TC overwrites.
    ''' </summary>
    Public Overridable Function GetMovord_PrepareCommonSelect() As String
        '13/01/17 recupero codice IVA di distinta revcharge
        Try
            'tolto tabella artini perchè non necessaria per il calcolo della riga
            '      tolto dal calcolo anche il lotto di rimanenza se c'è
            '16/09/11 Aggiornamento in distinta base di un campo articolo
            Return "SELECT movord.*, ar_gesfasi, " &
                    "ar_codiva, ar_codivarevc, ar_codivaa, ar_codtagl, ISNULL(tb_revcharge, 'N') AS tb_revcharge, " &
                    "0 as xxo_tcindtaglf, ' ' as xxo_tctagliaf  " &
                    "FROM movord INNER JOIN artico ON " &
                    "movord.codditt = artico.codditt AND " &
                    "movord.mo_codart = artico.ar_codart  " &
                    "LEFT JOIN tabciva ON tb_codciva = ar_codivaa "
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the 'G'-type lavcent rows linked to one order line and phase through the lce_or
    ''' columns. Rows with lce_grflevas 'S' are skipped, and the rest are sorted by document, row
    ''' and sub-row.
    ''' </summary>
    Public Overridable Function GetLavcentFromOrd(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lnumdoc As Integer, ByVal nRiga As Integer, ByVal nFase As Integer, ByRef dttOut As DataTable) As Boolean
        'friend function, solo editbolle
        'legge lavcent legati alla singola riga di ordine
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM lavcent" &
                       " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                       " AND lce_ortipo = " & CLN__STD.CStrSQL(strTipork) &
                       " AND lce_oranno = " & nAnno &
                       " AND lce_orserie = " & CLN__STD.CStrSQL(strSerie) &
                       " AND lce_ornum = " & lnumdoc &
                       " AND lce_orriga = " & nRiga &
                       " AND lce_orfase = " & nFase &
                       " AND lce_grflevas <> 'S'" &
                       " AND lce_tipork = 'G'" &
                       " ORDER BY lce_numdoc, lce_riga, lce_rigaa"
            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads the serial rows of one pick-note line. From each row it subtracts the quantity of the
    ''' same serial already taken by other warehouse movements that reference that note line.
    ''' Movements of the document identified by strTipork, nAnno, strSerie and lNumdoc are excluded
    ''' from the subtraction.
    ''' </summary>
    Public Overridable Function GetMovmatrRigaNotaPrel(ByVal strDitta As String, ByVal nNpAnno As Integer, ByVal strNpSerie As String, ByVal lNpnumdoc As Integer, ByVal nNpRiga As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        ' Legge i movimenti tecnici di un movimento di nota di prelievo, al netto di quelli già impegnati
        ' dall'ordine.
        Dim strSQL As String = ""
        Dim strTipo As String = "W"
        Dim dt1 As DataTable

        dt1 = New DataTable

        Try
            ' The note type defaults to "W" and becomes ")" when the current document type is M, L
            ' or T; the same value filters both the note rows and mm_nptipo.
            If strTipork = "M" OrElse strTipork = "L" OrElse strTipork = "T" Then
                strTipo = ")"
            End If

            strSQL = "SELECT * FROM movmatr WHERE " &
                        "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " &
                        "mma_tipork  = " & CLN__STD.CStrSQL(strTipo) & " AND " &
                        "mma_anno = " & nNpAnno.ToString & " AND " &
                        "mma_serie = " & CLN__STD.CStrSQL(strNpSerie) & " AND " &
                        "mma_numdoc = " & lNpnumdoc.ToString & " AND " &
                        "mma_riga = " & nNpRiga.ToString & " " &
                        "ORDER BY mma_rigaa"

            dttOut = Me.OpenRecordset(strSQL)

            ' A note line without serial rows returns True with an empty table.
            If dttOut.Rows.Count = 0 Then
                Return True
            End If

            For Each rPrinc As DataRow In dttOut.Rows
                ' The NOT (...) clause keeps the document being edited out of the subtraction, so
                ' quantities it already holds are not counted against it.
                strSQL = "SELECT movmatr.*  " &
                         "FROM movmatr INNER JOIN movmag ON " &
                         "movmatr.codditt = movmag.codditt  AND " &
                         "movmatr.mma_tipork = movmag.mm_tipork AND " &
                         "movmatr.mma_anno = movmag.mm_anno  AND " &
                         "movmatr.mma_serie = movmag.mm_serie AND " &
                         "movmatr.mma_numdoc = movmag.mm_numdoc  AND " &
                         "movmatr.mma_riga = movmag.mm_riga  " &
                         "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) &
                         " AND mm_nptipo  = " & CLN__STD.CStrSQL(strTipo) &
                         " AND mm_npanno = " & rPrinc("mma_anno").ToString &
                         " AND mm_npserie = " & CLN__STD.CStrSQL(rPrinc("mma_serie")) &
                         " AND mm_npnum = " & rPrinc("mma_numdoc").ToString &
                         " AND mm_npriga = " & rPrinc("mma_riga").ToString &
                         " AND mma_matric  =" & CLN__STD.CStrSQL(rPrinc("mma_matric")) &
                         " AND NOT (mm_tipork = " & CLN__STD.CStrSQL(strTipork) &
                         " AND mm_anno = " & nAnno.ToString &
                         " AND mm_serie = " & CLN__STD.CStrSQL(strSerie) &
                         " AND mm_numdoc = " & lNumdoc.ToString & ") " &
                         " ORDER BY mma_rigaa"

                dt1 = Me.OpenRecordset(strSQL)
                For Each r As DataRow In dt1.Rows
                    ' Worked case: a note row of 10 with other movements of 4 and then 7 goes 10,
                    ' 6, -1; at -1 the row is deleted.
                    rPrinc("mma_quant") = CLN__STD.NTSCDec(rPrinc("mma_quant")) - CLN__STD.NTSCDec(r("mma_quant"))

                    If CLN__STD.NTSCDec(rPrinc("mma_quant")) <= 0 Then
                        rPrinc.Delete()
                        ' Once a row is used up, no further movements are subtracted from it.
                        Exit For
                    End If
                Next

                dt1.Clear()
            Next

            ' Commits the deletions and the reduced mma_quant values, so dttOut comes back with no
            ' pending changes.
            dttOut.AcceptChanges()

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            ' Clears the helper table on both the normal and the error path.
            dt1.Clear()
        End Try
    End Function

    ''' <summary>
    ''' For each line in dttOut, reads its movordtc row. The size index becomes the first nonzero
    ''' column from mo_quant01 to mo_quant24, or the line's own mo_tcindtagl when all are zero. The
    ''' index and the matching size label from TABTAGL go into the placeholder columns. Lines
    ''' without a technical row keep 0 and a blank.
    ''' </summary>
    Public Overridable Function GetMovordY_TC(ByRef dttOut As DataTable) As Boolean
        'friend function, solo editbolle

        Dim strSQL As String = ""
        Dim dtt1 As New DataTable
        Dim indx As Integer
        Dim dttODIndexTC As New DataTable

        Try

            For Each rw As DataRow In dttOut.Rows
                strSQL = " SELECT * FROM movordtc WHERE codditt = " & CLN__STD.CStrSQL(rw("codditt")) &
                  " AND mo_tipork = " & CLN__STD.CStrSQL(rw("mo_tipork")) &
                  " AND mo_anno = " & CLN__STD.NTSCInt(rw("mo_anno")) &
                  " AND mo_serie = " & CLN__STD.CStrSQL(rw("mo_serie")) &
                  " AND mo_numord = " & CLN__STD.NTSCInt(rw("mo_numord")) &
                  " AND mo_riga = " & CLN__STD.NTSCInt(rw("mo_riga"))
                dtt1 = Me.OpenRecordset(strSQL)
                If dtt1.Rows.Count > 0 Then
                    indx = 0

                    ' Worked case: with mo_quant01 and mo_quant02 at zero and mo_quant03 at 5,
                    ' indx is 3; later columns are not examined.
                    If CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant01")) <> 0 Then
                        indx = 1
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant02")) <> 0 Then
                        indx = 2
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant03")) <> 0 Then
                        indx = 3
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant04")) <> 0 Then
                        indx = 4
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant05")) <> 0 Then
                        indx = 5
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant06")) <> 0 Then
                        indx = 6
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant07")) <> 0 Then
                        indx = 7
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant08")) <> 0 Then
                        indx = 8
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant09")) <> 0 Then
                        indx = 9
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant10")) <> 0 Then
                        indx = 10
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant11")) <> 0 Then
                        indx = 11
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant12")) <> 0 Then
                        indx = 12
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant13")) <> 0 Then
                        indx = 13
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant14")) <> 0 Then
                        indx = 14
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant15")) <> 0 Then
                        indx = 15
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant16")) <> 0 Then
                        indx = 16
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant17")) <> 0 Then
                        indx = 17
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant18")) <> 0 Then
                        indx = 18
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant19")) <> 0 Then
                        indx = 19
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant20")) <> 0 Then
                        indx = 20
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant21")) <> 0 Then
                        indx = 21
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant22")) <> 0 Then
                        indx = 22
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant23")) <> 0 Then
                        indx = 23
                    ElseIf CLN__STD.NTSCDec(dtt1.Rows(0)("mo_quant24")) <> 0 Then
                        indx = 24

                    End If
                    ' indx still 0 means all 24 quantities were zero, so the line's stored
                    ' mo_tcindtagl is used instead.
                    rw("xxo_tcindtaglf") = CLN__STD.NTSCInt(IIf(indx = 0, rw("mo_tcindtagl"), indx))

                    ' Looks up the TABTAGL entry for the article's size code into dttODIndexTC;
                    ' its first row supplies the tb_dest columns read next.
                    Call ValCodiceDb(CLN__STD.NTSCInt(rw("ar_codtagl")).ToString, CLN__STD.NTSCStr(rw("codditt")), "TABTAGL", "N", "", dttODIndexTC, "", "", "")

                    ' The index is padded to two digits to name the column: index 3 reads
                    ' tb_dest03. The label is uppercased and trimmed.
                    rw("xxo_tctagliaf") = CLN__STD.NTSCStr(dttODIndexTC.Rows(0)("tb_dest" & rw("xxo_tcindtaglf").ToString.PadLeft(2, "0"c))).ToUpper.Trim

                    ' Accepting the row keeps the computed placeholder values from appearing as
                    ' pending edits in dttOut.
                    rw.AcceptChanges()
                End If
            Next
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

End Class
