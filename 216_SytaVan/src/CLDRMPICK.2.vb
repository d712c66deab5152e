' Builds and runs read-only SQL queries that report stock for a picking row and suggest where to
' take it from. The four TrovaEsist methods read article, phase, size, lot and job from a DataRow
' with mp_ columns. They return, through the ByRef table, the columns xx_maga and xx_quant, plus
' xx_ubicaz for the location-level queries. TrovaCarichiUbicazione reads those same xx_ columns
' from a location result to list past loads, and UbicazioneConsigliata picks one stocked location.
' Every method returns True on success and wraps any failure in NTSException together with the SQL
' text built so far.
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class CLDRMPICK
    Inherits CLD__BASE

#Region " Metodi "

    ''' <summary>
    ''' Returns on-hand stock per warehouse for the row's article and phase, leaving out warehouses
    ''' whose stock is zero. Rows without a size read the generic table, and sized rows read the
    ''' per-size table.
    ''' </summary>
    Public Overridable Function TrovaEsistArt(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim lIndex As Integer
        Dim strPref As String
        Dim strTable As String
        Dim strSuff As String
        Dim dttTagAna As New DataTable

        Try

            ' With a blank size, the plain column ap_esist of artpro is used. Otherwise the size
            ' decides which numbered column of artprotc holds the quantity.
            If NTSCStr(dtrRow("mp_tctaglia")).Trim() = "" Then
                strPref = "ap_"
                strTable = "artpro"
                strSuff = ""
            Else
                ' Loads the size-scheme record named by mp_tcindtagl. Only its first row is read
                ' below.
                ValCodiceDb(CLN__STD.NTSCStr(dtrRow("mp_tcindtagl")), strDitta, "TABTAGL", "N", "", dttTagAna)
                strPref = "apt_"
                strTable = "artprotc"
                strSuff = ""
                ' Finds the position of the row's size among the 24 tb_destNN columns. For
                ' example, a size equal to tb_dest05 gives suffix 05 and the column apt_esist05.
                ' If nothing matches, the suffix stays empty and plain apt_esist is queried.
                For lIndex = 1 To 24
                    If NTSCStr(dttTagAna.Rows(0)("tb_dest" & lIndex.ToString("00"))) = NTSCStr(dtrRow("mp_tctaglia")) Then
                        strSuff = lIndex.ToString("00")
                        Exit For
                    End If
                Next lIndex
            End If

            ' Output columns are aliased to xx_maga and xx_quant, so callers read the same names
            ' whichever table was chosen.
            strSQL = "SELECT " & strPref & "magaz AS xx_maga, " & strPref & "esist" & strSuff & " as xx_quant FROM " & strTable & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND " & strPref & "codart = " & CStrSQL(dtrRow("mp_codart")) _
                    & " AND " & strPref & "fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase")) _
                    & " AND " & strPref & "esist" & strSuff & " <> 0 "

            dttOut = OpenRecordset(strSQL)

            TrovaEsistArt = True

        Catch ex As Exception

            ' strSQL holds whatever text was built before the failure, so the error report shows
            ' the query as far as it got.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns, per warehouse, quantities of the article, phase and size held by open documents.
    ''' These are picked quantities on documents whose tm_vistato is not S, plus movprb lines of
    ''' documents whose tm_vistato is S.
    ''' </summary>
    Public Overridable Function TrovaEsistArtInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The first branch sums mp_quantriscr of movpic rows, taking the warehouse from the
            ' linked movprb line. It keeps only rows whose testprb header has tm_vistato not S and
            ' tm_flevas N, and whose testpic row has type P or G. Because these WHERE tests touch
            ' the joined tables, rows without a matching header are dropped despite the LEFT
            ' JOINs.
            strSQL = "SELECT mm_magaz AS xx_maga, sum(mp_quantriscr) AS xx_quant FROM movpic " & _
                     " LEFT JOIN testpic ON tp_idpick = mp_idpick AND mp_rigapick = tp_rigapick AND testpic.codditt = movpic.codditt " & _
                     " LEFT JOIN tabpick ON tb_codpick = mp_idpick AND tabpick.codditt = movpic.codditt " & _
                     " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie " & _
                     " AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt  " & _
                     " LEFT JOIN movprb ON mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno AND mp_mxserie = mm_serie " & _
                     "                   AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga AND movprb.codditt = movpic.codditt " & _
                     " WHERE movpic.codditt = " & CStrSQL(strDitta) _
                     & " AND mp_codart = " & CStrSQL(dtrRow("mp_codart")) _
                     & " AND mp_fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase")) _
                     & " AND mp_tctaglia = " & CStrSQL(dtrRow("mp_tctaglia")) _
                     & " AND tm_vistato <> 'S' " _
                     & " AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') " _
                     & " AND tm_flevas = 'N' " _
                     & " GROUP BY mm_magaz HAVING sum(mp_quantriscr) <> 0 "

            ' The second branch sums mm_quant of movprb lines marked mm_nprflevas C whose header
            ' has tm_vistato S and tm_flevas N. UNION ALL keeps both branches, so one warehouse
            ' can appear in two rows and the caller has to add them up.
            strSQL = strSQL & " UNION ALL SELECT mm_magaz AS xx_maga, sum(mm_quant) AS xx_quant FROM movprb " & _
                     " LEFT JOIN testprb ON tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie " & _
                     " AND tm_numdoc = mm_numdoc AND testprb.codditt = movprb.codditt  " & _
                     " WHERE movprb.codditt = " & CStrSQL(strDitta) _
                     & " AND mm_codart = " & CStrSQL(dtrRow("mp_codart")) _
                     & " AND mm_fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase")) _
                     & " AND mm_tctaglia = " & CStrSQL(dtrRow("mp_tctaglia")) _
                     & " AND mm_nprflevas = 'C' " _
                     & " AND tm_vistato = 'S' " _
                     & " AND tm_flevas = 'N' " _
                     & " GROUP BY mm_magaz HAVING sum(mm_quant) <> 0 "

            dttOut = OpenRecordset(strSQL)

            TrovaEsistArtInCorso = True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns on-hand stock per warehouse and location, limited to locations registered in anaubic
    ''' for the same company and warehouse. Phase, lot and job filters are applied only when they
    ''' are set.
    ''' </summary>
    Public Overridable Function TrovaEsistUbic(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim lIndex As Integer
        Dim strPref As String
        Dim strTable As String
        Dim strSuff As String
        Dim dttTagAna As New DataTable, dttArt As New DataTable

        Try

            ' A blank size uses lp_ columns of lotcpro. Otherwise lotcprotc is queried with apt_
            ' columns and the numbered esist column chosen below.
            If NTSCStr(dtrRow("mp_tctaglia")).Trim() = "" Then
                strPref = "lp_"
                strTable = "lotcpro"
                strSuff = ""
            Else
                ValCodiceDb(CLN__STD.NTSCStr(dtrRow("mp_tcindtagl")), strDitta, "TABTAGL", "N", "", dttTagAna)
                strPref = "apt_"
                strTable = "lotcprotc"
                strSuff = ""
                ' Same size-to-suffix search as in TrovaEsistArt: for example, tb_dest12 matching
                ' gives apt_esist12.
                For lIndex = 1 To 24
                    If NTSCStr(dttTagAna.Rows(0)("tb_dest" & lIndex.ToString("00"))) = NTSCStr(dtrRow("mp_tctaglia")) Then
                        strSuff = lIndex.ToString("00")
                        Exit For
                    End If
                Next lIndex
            End If

            ' The article record decides below whether the job filter applies.
            ValCodiceDb(CLN__STD.NTSCStr(dtrRow("mp_codart")), strDitta, "ARTICO", "S", "", dttArt)

            strSQL = "SELECT " & strPref & "magaz AS xx_maga, " & _
                     strPref & "ubicaz AS xx_ubicaz, sum(" & _
                     strPref & "esist" & strSuff & ") AS xx_quant FROM " & _
                     strTable & " INNER JOIN anaubic ON " & strTable & ".codditt = anaubic.codditt AND " & _
                     strPref & "ubicaz = au_ubicaz AND " & _
                     strPref & "magaz = au_magaz WHERE " & _
                     strTable & ".codditt = " & CStrSQL(strDitta) & " AND " & _
                     strPref & "codart = " & CStrSQL(dtrRow("mp_codart"))

            ' Phase and lot filter only when positive. Zero leaves the query spanning all phases
            ' or all lots.
            If NTSCInt(dtrRow("mp_fase")) > 0 Then
                strSQL &= " AND " & strPref & "fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase"))
            End If

            If NTSCInt(dtrRow("mp_lotto")) > 0 Then
                strSQL &= " AND " & strPref & "lotto = " & CLN__STD.NTSCInt(dtrRow("mp_lotto"))
            End If

            ' The job filter is added only for articles whose ar_gescomm is S. For other articles,
            ' stock of every job is summed together.
            If NTSCStr(dttArt.Rows(0)("ar_gescomm")) = "S" Then
                strSQL &= " AND " & strPref & "commeca = " & CLN__STD.NTSCInt(dtrRow("mp_commeca"))
            End If

            ' Sums all lots and jobs left by the filters into one row per warehouse and location.
            ' HAVING drops pairs whose total is exactly zero, so negative totals are still
            ' returned.
            strSQL &= " GROUP BY " & strPref & "magaz, " & strPref & "ubicaz HAVING SUM(" & strPref & "esist" & strSuff & ") <> 0 "

            dttOut = OpenRecordset(strSQL)

            TrovaEsistUbic = True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Location-level counterpart of TrovaEsistArtInCorso, returning quantities held by open
    ''' documents per warehouse and location. It uses the same optional phase, lot and job filters
    ''' as TrovaEsistUbic.
    ''' </summary>
    Public Overridable Function TrovaEsistUbicInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim dttArt As DataTable = New DataTable

        Try

            ValCodiceDb(CLN__STD.NTSCStr(dtrRow("mp_codart")), strDitta, "ARTICO", "S", "", dttArt)

            ' The first branch takes the location from the picking line (mp_ubicaz) but the
            ' warehouse from the linked movprb line.
            strSQL = "SELECT mm_magaz AS xx_maga, mp_ubicaz AS xx_ubicaz, sum(mp_quantriscr) AS xx_quant " & _
                     " FROM movpic  " & _
                     " LEFT JOIN testpic ON tp_idpick = mp_idpick AND mp_rigapick = tp_rigapick AND testpic.codditt = movpic.codditt  " & _
                     " LEFT JOIN tabpick ON tb_codpick = mp_idpick AND tabpick.codditt = movpic.codditt  " & _
                     " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie " & _
                     "                   AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt  " & _
                     " LEFT JOIN movprb ON mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno AND mp_mxserie = mm_serie " & _
                     "                   AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga AND movprb.codditt = movpic.codditt " & _
                     " WHERE movpic.codditt = " & CStrSQL(strDitta) & " AND mp_codart = " & CStrSQL(dtrRow("mp_codart"))

            If NTSCInt(dtrRow("mp_fase")) > 0 Then
                strSQL &= " AND mp_fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase"))
            End If

            If NTSCInt(dtrRow("mp_lotto")) > 0 Then
                strSQL &= " AND mp_lotto = " & CLN__STD.NTSCInt(dtrRow("mp_lotto"))
            End If

            If NTSCStr(dttArt.Rows(0)("ar_gescomm")) = "S" Then
                strSQL &= " AND mp_commeca = " & CLN__STD.NTSCInt(dtrRow("mp_commeca"))
            End If

            ' Unlike TrovaEsistArtInCorso, a blank size adds no filter here, so all sizes are
            ' summed together.
            If NTSCStr(dtrRow("mp_tctaglia")).Trim <> "" Then
                strSQL &= " AND mp_tctaglia = " & CStrSQL(dtrRow("mp_tctaglia"))
            End If

            ' These are the same document-state tests as the first branch of TrovaEsistArtInCorso.
            ' They come after every optional filter because GROUP BY closes this branch.
            strSQL &= "   AND tm_vistato <> 'S' " & _
                      "   AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') " & _
                      "   AND tm_flevas = 'N'  " & _
                      " GROUP BY mm_magaz, mp_ubicaz HAVING sum(mp_quantriscr) <> 0 "

            ' The second branch repeats the filters on movprb's own mm_ columns, so both branches
            ' select the same article, phase, lot, job and size.
            strSQL = strSQL & " UNION ALL SELECT mm_magaz AS xx_maga, mm_ubicaz AS xx_ubicaz, sum(mm_quant) AS xx_quant FROM movprb " & _
                     " LEFT JOIN testprb ON tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie " & _
                     " AND tm_numdoc = mm_numdoc AND testprb.codditt = movprb.codditt  " & _
                     " WHERE movprb.codditt = " & CStrSQL(strDitta) _
                     & " AND mm_codart = " & CStrSQL(dtrRow("mp_codart"))

            If NTSCInt(dtrRow("mp_fase")) > 0 Then
                strSQL &= " AND mm_fase = " & CLN__STD.NTSCInt(dtrRow("mp_fase"))
            End If

            If NTSCInt(dtrRow("mp_lotto")) > 0 Then
                strSQL &= " AND mm_lotto = " & CLN__STD.NTSCInt(dtrRow("mp_lotto"))
            End If

            If NTSCStr(dttArt.Rows(0)("ar_gescomm")) = "S" Then
                strSQL &= " AND mm_commeca = " & CLN__STD.NTSCInt(dtrRow("mp_commeca"))
            End If

            If NTSCStr(dtrRow("mp_tctaglia")).Trim <> "" Then
                strSQL &= " AND mm_tctaglia = " & CStrSQL(dtrRow("mp_tctaglia"))
            End If

            ' Because of UNION ALL, one warehouse and location pair can come back twice, once per
            ' branch.
            strSQL &= " AND mm_nprflevas = 'C' " & _
                      " AND tm_vistato = 'S' " & _
                      " AND tm_flevas = 'N' " & _
                      " GROUP BY mm_magaz, mm_ubicaz HAVING sum(mm_quant) <> 0 "

            dttOut = OpenRecordset(strSQL)

            TrovaEsistUbicInCorso = True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Lists load movements (km_carscar = 1) of an article into warehouse lMaga, restricted to the
    ''' locations in dttUbic, with the newest document date first.
    ''' </summary>
    Public Overridable Function TrovaCarichiUbicazione(ByVal strDitta As String, ByVal strArt As String, ByVal lMaga As Integer, ByVal dttUbic As DataTable, _
                                                       ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The IN list opens with a fixed dash literal, so it holds at least one item even when
            ' no location of dttUbic qualifies.
            strSQL = "SELECT mm_ubicaz, mm_quant, tm_datdoc FROM movmag INNER JOIN testmag ON movmag.codditt = testmag.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno " & _
                     "                   AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc " & _
                     " INNER JOIN keymag ON keymag.codditt = movmag.codditt AND km_tipork = mm_tipork AND km_serie = mm_serie " & _
                     "                  AND km_numdoc = mm_numdoc AND km_riga = mm_riga AND km_anno = mm_anno " & _
                     " WHERE movmag.codditt = " & CStrSQL(strDitta) _
                     & "   AND mm_codart = " & CStrSQL(strArt) _
                     & "   AND mm_magaz = " & lMaga _
                     & "   AND km_carscar = 1 " & _
                     "   AND mm_ubicaz IN ('-----------------------------',"
            ' A location is kept only if its xx_quant is positive, its code is not blank and its
            ' xx_maga equals lMaga. Each kept location is appended followed by a comma.
            For lIndex As Integer = 0 To dttUbic.Rows.Count - 1
                If NTSCDec(dttUbic.Rows(lIndex)("xx_quant")) > 0 And NTSCStr(dttUbic.Rows(lIndex)("xx_ubicaz")).Trim <> "" And NTSCInt(dttUbic.Rows(lIndex)("xx_maga")) = lMaga Then
                    strSQL &= CStrSQL(dttUbic.Rows(lIndex)("xx_ubicaz")) & ","
                End If
            Next
            ' Drops the final comma, which follows either the dash literal or the last appended
            ' location.
            strSQL = strSQL.Remove(strSQL.Length - 1, 1)
            ' Descending date order lets a caller take the most recent load into these locations
            ' first.
            strSQL &= ") ORDER BY tm_datdoc DESC"

            dttOut = OpenRecordset(strSQL)

            TrovaCarichiUbicazione = True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns at most one location of warehouse lMaga that holds positive total stock of the
    ''' article for the given phase, lot and job in lotcpro.
    ''' </summary>
    Public Overridable Function UbicazioneConsigliata(ByVal strDitta As String, ByVal lMaga As Integer, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' A value of -1 in lFase, lLotto or lComm becomes 0; for example, lLotto -1 queries
            ' lp_lotto = 0. Locations equal to a single space are skipped. TOP 1 without ORDER BY
            ' leaves the choice among several qualifying locations to the database.
            strSQL = "SELECT TOP 1 lp_ubicaz FROM lotcpro " &
                     "WHERE codditt = " & CStrSQL(strDitta) &
                     " AND lp_codart = " & CStrSQL(dtrRow.Item("strArt")) &
                     " AND lp_fase = " & CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(dtrRow.Item("lFase")) = -1, 0, dtrRow.Item("lFase"))) &
                     " AND lp_lotto = " & CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(dtrRow.Item("lLotto")) = -1, 0, dtrRow.Item("lLotto"))) &
                     " AND lp_commeca = " & CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(dtrRow.Item("lComm")) = -1, 0, dtrRow.Item("lComm"))) &
                     " AND lp_magaz = " & lMaga &
                     " AND lp_ubicaz <> " & CStrSQL(" ") &
                     " GROUP BY lp_magaz, lp_ubicaz HAVING SUM(lp_esist) > 0 "

            dttOut = OpenRecordset(strSQL)

            UbicazioneConsigliata = True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

#End Region

End Class
