''' <summary>
''' Builds a table of field-description rows for a set of database tables, and turns filter rows
''' into a condition string for a query. CaricaCampiTabelle reads the field list from campi joined
''' to tabelle. When the table list mentions artico, it also appends rows for the extra article
''' fields that the company's tabaext row defines, using AggiungiRighe, and then re-sorts the
''' result. GeneraQuerySQL walks the filter rows and hands each value to ConvertiValoreSQL, which
''' picks a formatting helper from the field type code. AggiungiRighe shares an ordinal counter with
''' its caller through a ByRef parameter, so appended rows number on from the highest stored
''' position.
''' </summary>
Public Class CLDXXFILT
    Inherits CLD__BASE

    Public Overridable Function CaricaCampiTabelle(ByVal strDitta As String, ByVal arTabelle As ArrayList, ByRef dttOut As DataTable) As Boolean

        Dim blnTabAext As Boolean = False
        Dim nJ As Integer = 0
        Dim nMaxOrdinalPosition As Integer = 0
        Dim strNomeTab As String
        Dim strSQLTab As String = ""
        Dim strTmp As String = ""
        Dim strDescrTabella As String = ""
        Dim dtb As New DataTable

        Try

            ' Builds a comma-separated list for the IN clause, passing each name through CStrSQL,
            ' so two tables give "x,y," before the trailing comma is cut.
            For Each strNomeTab In arTabelle
                strTmp = strTmp & CStrSQL(strNomeTab) & ","
            Next

            ' With an empty table list the IN clause gets a single empty-string value instead of
            ' nothing, which keeps the statement well formed.
            If strTmp.Length > 0 Then
                strTmp = strTmp.Remove(strTmp.Length - 1)
            Else
                strTmp = "''"
            End If

            ' Carica Campi della Tabella Principale
            strSQLTab = "SELECT campi.*, tabelle.cb_destab FROM campi " & _
                        " INNER JOIN tabelle ON campi.cb_nomtab = tabelle.cb_nomtab " & _
                        " WHERE campi.cb_nomtab IN (" & strTmp & ") " & _
                        "   AND cb_tipocampo <> 11 "
            ' Rows with a null or empty cb_desgrid are always kept; beyond that, FRIENDLY chooses
            ' whether the 'F' or the 'B' marker is also accepted.
            If CLN__STD.FRIENDLY = True Then
                strSQLTab = strSQLTab & " AND (cb_desgrid IS NULL OR cb_desgrid IN ('F', ''))"
            Else
                strSQLTab = strSQLTab & " AND (cb_desgrid IS NULL OR cb_desgrid IN ('B', ''))"
            End If

            strSQLTab = strSQLTab & " ORDER BY campi.cb_nomtab, cb_ordinalposition "

            dttOut = OpenRecordset(strSQLTab, CLE__APP.DBTIPO.DBAZI)

            ' Cerca il numero massimo di codice roga per l'Artico
            If InStr(strTmp.ToLower, "artico") > 0 Then

                ' The highest stored position for artico becomes the base; every appended field is
                ' numbered after it, so stored 40 gives 41, 42 and so on.
                strSQLTab = "SELECT MAX(cb_ordinalposition) AS Num FROM campi WHERE LOWER(cb_nomtab) = 'artico'"

                dtb = OpenRecordset(strSQLTab, CLE__APP.DBTIPO.DBAZI)

                If dtb.Rows.Count > 0 Then nMaxOrdinalPosition = NTSCInt(dtb.Rows(0).Item("Num"))

                dtb.Clear()
                dtb.Dispose()
                ' Only the first tabaext row for the company with tb_tipork 'A' is read; each
                ' non-blank label column in it adds one field row.
                strSQLTab = "SELECT * FROM tabaext WHERE codditt = " & CStrSQL(strDitta) & " AND tb_tipork = 'A'"
                dtb = OpenRecordset(strSQLTab, CLE__APP.DBTIPO.DBAZI)
                If dtb.Rows.Count > 0 Then

                    strDescrTabella = "Anagrafica Articoli"

                    blnTabAext = True
                    nJ = 1
                    ' Each group below scans numbered label columns (tb_tipo1..3, tb_descr1..10,
                    ' and so on) and maps label n to the field ar_x<group>n. The calls pass
                    ' type/size pairs of 10/30 for text, 12/0 for memo, 8/8 for dates, 7/8 for
                    ' numbers and 10/1 for checks and combos.
                    Do While nJ <= 3
                        If NTSCStr(dtb.Rows(0).Item("tb_tipo" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(10, 30, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_tipo" & nJ.ToString)), "ar_xtipo" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 10
                        If NTSCStr(dtb.Rows(0).Item("tb_descr" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(10, 30, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_descr" & nJ.ToString)), "ar_xdescr" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 3
                        If NTSCStr(dtb.Rows(0).Item("tb_desext" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(10, 30, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_desext" & nJ.ToString)), "ar_xdesext" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 2
                        If NTSCStr(dtb.Rows(0).Item("tb_memo" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(12, 0, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_memo" & nJ.ToString)), "ar_xmemo" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 5
                        If NTSCStr(dtb.Rows(0).Item("tb_data" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(8, 8, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_data" & nJ.ToString)), "ar_xdata" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 10
                        If NTSCStr(dtb.Rows(0).Item("tb_num" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(7, 8, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_num" & nJ.ToString)), "ar_xnum" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 10
                        If NTSCStr(dtb.Rows(0).Item("tb_check" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(10, 1, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_check" & nJ.ToString)), "ar_xcheck" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                    nJ = 1
                    Do While nJ <= 3
                        If NTSCStr(dtb.Rows(0).Item("tb_combo" & nJ.ToString)).Trim <> "" Then
                            AggiungiRighe(10, 1, nMaxOrdinalPosition, "artico", NTSCStr(dtb.Rows(0).Item("tb_combo" & nJ.ToString)), "ar_xcombo" & nJ.ToString, "N", "N", strDescrTabella, dttOut)
                        End If
                        nJ = nJ + 1
                    Loop

                End If
                ' Runs whenever artico matched, even when no tabaext row was found and nothing was
                ' appended.
                dttOut.AcceptChanges()
            End If

            ' The appended rows sit at the end of dttOut, after any tables that sort later than
            ' artico. Copying, selecting all rows by table and position, clearing and re-importing
            ' restores the order by cb_nomtab, then cb_ordinalposition.
            If blnTabAext Then

                Dim dtrCampi() As DataRow

                dtb = dttOut.Copy

                dtrCampi = dtb.Select("", "cb_nomtab, cb_ordinalposition")

                dttOut.Clear()

                For nJ = 0 To dtrCampi.Length - 1
                    dttOut.ImportRow(dtrCampi(nJ))
                Next

                dttOut.AcceptChanges()

            End If

            Return True
        Catch Err As Exception
            ' Errors are wrapped with the last SQL text built, which points to the query that was
            ' running.
            Throw New NTSException(GestError(Err, Me, strSQLTab, oApp.InfoError))
        Finally
            ' dtb may hold the initial empty table, the tabaext result or the sorted copy;
            ' whichever is current is the one released here.
            dtb.Clear()
            dtb.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Produces one condition per filter row that has a non-empty xx_valore, joined by AND. For
    ''' example, two rows "a = 1" and "b LIKE x" give "a = 1 AND b LIKE x ".
    ''' </summary>
    Public Overridable Function GeneraQuerySQL(ByVal dtrFiltri() As DataRow) As String

        Dim strOut As String = ""
        Dim drwFiltri As DataRow
        Dim strValX As String

        Try

            For Each drwFiltri In dtrFiltri
                If NTSCStr(drwFiltri.Item("xx_valore")) = "" Then
                Else
                    strOut = strOut & NTSCStr(drwFiltri.Item("xx_nome"))
                    ' An xx_tipo outside these cases adds only the field name to the output before
                    ' the joining AND.
                    Select Case NTSCStr(drwFiltri.Item("xx_tipo"))
                        Case "=", "<>", "<", "<=", ">", ">="
                            strOut = strOut & " " & NTSCStr(drwFiltri.Item("xx_tipo")) & " " & ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valore")), NTSCInt(drwFiltri.Item("xx_tipocampo")))
                        Case "IN", "NOT IN"
                            strOut = strOut & " " & NTSCStr(drwFiltri.Item("xx_tipo")) & " ("
                            ' IN values are separated by semicolons and trimmed, so "1; 2" on a
                            ' numeric field becomes "IN (1,2)" after the last comma is removed.
                            For Each strValX In NTSCStr(drwFiltri.Item("xx_valore")).Split(";"c)
                                strOut = strOut & ConvertiValoreSQL(strValX.Trim, NTSCInt(drwFiltri.Item("xx_tipocampo"))) & ","
                            Next
                            strOut = strOut.Remove(strOut.Length - 1)
                            strOut = strOut & ")"
                        ' BET and NOT BET take their lower bound from xx_valore and their upper
                        ' bound from xx_valorea.
                        Case "BET"
                            strOut = strOut & " BETWEEN " & ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valore")), NTSCInt(drwFiltri.Item("xx_tipocampo"))) & " AND " & _
                                     ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valorea")), NTSCInt(drwFiltri.Item("xx_tipocampo")))
                        Case "NOT BET"
                            strOut = strOut & " NOT BETWEEN " & ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valore")), NTSCInt(drwFiltri.Item("xx_tipocampo"))) & " AND " & _
                                     ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valorea")), NTSCInt(drwFiltri.Item("xx_tipocampo")))
                        ' START adds a wildcard only after the value, giving a prefix match; LIKE
                        ' puts wildcards on both sides.
                        Case "START"
                            strOut = strOut & " LIKE " & ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valore")) & "%", NTSCInt(drwFiltri.Item("xx_tipocampo")))
                        Case "NOT START"
                            strOut = strOut & " NOT LIKE " & ConvertiValoreSQL(NTSCStr(drwFiltri.Item("xx_valore")) & "%", NTSCInt(drwFiltri.Item("xx_tipocampo")))
                        Case "LIKE", "NOT LIKE"
                            strOut = strOut & " " & NTSCStr(drwFiltri.Item("xx_tipo")) & " " & ConvertiValoreSQL("%" & NTSCStr(drwFiltri.Item("xx_valore")) & "%", NTSCInt(drwFiltri.Item("xx_tipocampo")))
                    End Select
                    strOut = strOut & " AND "
                End If
            Next

            ' Removing 4 characters from a trailing " AND " leaves a single trailing space, as in
            ' the example above.
            If strOut.Length > 0 Then strOut = strOut.Remove(strOut.Length - 4)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strOut, oApp.InfoError))
        End Try

        Return strOut

    End Function

    ''' <summary>
    ''' Type codes 3 to 7 go through CDblSQL, 8 goes through CDataSQL, and every other code,
    ''' including 10 and 12, goes through CStrSQL.
    ''' </summary>
    Public Overridable Function ConvertiValoreSQL(ByVal strValore As String, ByVal lTipo As Integer) As String

        Dim strOut As String = ""

        Try

            Select Case lTipo
                Case 3, 4
                    Return CDblSQL(strValore).ToString
                Case 5, 6, 7
                    Return CDblSQL(strValore).ToString
                Case 8
                    Return CDataSQL(strValore).ToString
                Case 10, 12
                    Return CStrSQL(strValore)
                Case Else
                    Return CStrSQL(strValore)
            End Select

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strOut, oApp.InfoError))
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Appends one field row and advances the caller's ordinal counter through the ByRef parameter.
    ''' It always returns True or throws an NTSException.
    ''' </summary>
    Public Overridable Function AggiungiRighe(ByVal nTipoCampo As Integer, _
                                              ByVal nSize As Integer, _
                                              ByRef nOrdinalPosition As Integer, _
                                              ByVal strNomTab As String, _
                                              ByVal strDescrCampo As String, _
                                              ByVal strNomCampo As String, _
                                              ByVal strPk As String, _
                                              ByVal strPers As String, _
                                              ByVal strNomProgramma As String, _
                                              ByRef dttOut As DataTable) As Boolean
        Try

            ' The counter is incremented before use, so a base of 40 gives this row position 41
            ' and leaves 41 in the caller for the next call.
            nOrdinalPosition = nOrdinalPosition + 1
            dttOut.Rows.Add(dttOut.NewRow)

            With dttOut.Rows(dttOut.Rows.Count - 1)
                .Item("cb_tipocampo") = nTipoCampo
                .Item("cb_size") = nSize
                ' Every added row gets a cb_required of -1, whatever field it describes.
                .Item("cb_required") = -1
                .Item("cb_ordinalposition") = nOrdinalPosition
                ' Names are prefixed with the table, so label Colore on artico becomes "artico -
                ' Colore" and field ar_xtipo1 becomes "artico.ar_xtipo1".
                .Item("cb_descampo") = strNomTab & " - " & strDescrCampo
                .Item("cb_desgrid") = ""
                .Item("cb_nomcampo") = strNomTab & "." & strNomCampo
                .Item("cb_nomtab") = strNomTab
                .Item("cb_pk") = strPk
                .Item("cb_pers") = strPers
                .Item("cb_destab") = strNomTab & " - " & strNomProgramma
            End With

            ' Accepting changes straight away means the added rows do not show as pending
            ' additions in dttOut.
            dttOut.AcceptChanges()

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try

    End Function


End Class
