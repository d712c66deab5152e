' Builds SQL text from document rows or keys, runs it on the company database through the
' inherited OpenRecordset, and hands the result back as the Boolean return or through a ByRef
' DataTable or integer. Two queries read an order line together with the signed sum of warehouse
' movements linked to it in one warehouse. The others test a document header's warehouses and type
' flag, fetch the plant of its warehouse, look for closed job codes, or list earlier-numbered
' self-invoice headers. The methods share no state; on an exception each passes it to GestErr and
' then returns the default False, leaving ByRef outputs as they were.
Option Strict Off
Option Explicit On

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

	''' <summary>
	''' The order line is located through the row's ec_ipcl* fields. xx_qtaass sums mm_quant *
	''' km_carscar over B and M movements in warehouse nMagaz that point to that line, leaving out
	''' the movement keyed by the row's own ec_ fields so the current line is not counted. For
	''' example, other movements of 5 with factor 1 and 3 with factor -1 give 2, and ISNULL turns
	''' "no movements" into 0.
	''' </summary>
	Public Overridable Function IPCL_QtaAssegnata(ByVal strDitta As String, ByVal dtrEc As DataRow, ByRef dttOut As DataTable, ByVal nMagaz As Integer) As Boolean
		'***
		'*** Funzione che ritorna la quantita' da evadere che sara' riaggiornata l'evaso se ci fosse una bolla collegata
		'*** al documento.
		'***
		Dim strSQL As String = ""

		Try
			With dtrEc
				' The exclusion joins the five key parts with OR, so a movement is dropped only
				' when every part equals the current row's key.
				strSQL = " SELECT movord.mo_quant, movord.mo_quaeva, " _
					   & "ISNULL((SELECT SUM(mm_quant * km_carscar) " _
					   & "FROM MOVMAG " _
					   & " INNER JOIN KEYMAG ON movmag.codditt = keymag.codditt and km_tipork = mm_tipork and km_anno = mm_anno " _
					   & " and km_serie = mm_serie and km_numdoc = mm_numdoc and km_riga = mm_riga " _
					   & " WHERE movmag.codditt = movord.codditt and mm_ipcltipo = mo_tipork and mm_ipclanno = mo_anno " _
					   & " and mm_ipclserie = mo_serie and mm_ipclnum = mo_numord and mm_ipclriga = mo_riga " _
					   & " and km_magaz = " & nMagaz & " and km_tipork IN ('B', 'M') " _
					   & " and (mm_tipork <> " & CLN__STD.CStrSQL(.Item("ec_tipork")) & " or mm_anno <> " & CLN__STD.NTSCInt(.Item("ec_anno")) & " or mm_serie <> " & CLN__STD.CStrSQL(.Item("ec_serie")) & " or mm_numdoc <> " & CLN__STD.NTSCInt(.Item("ec_numdoc")) & " or mm_riga <> " & CLN__STD.NTSCInt(.Item("ec_riga")) & ") " _
					   & " GROUP BY movmag.codditt, mm_ipcltipo, mm_ipclanno, mm_ipclserie, mm_ipclnum, mm_ipclriga), 0) AS xx_qtaass " _
					   & " FROM MOVORD " _
					   & " where movord.codditt = " & CLN__STD.CStrSQL(strDitta) & " and mo_tipork = " & CLN__STD.CStrSQL(.Item("ec_ipcltipo")) _
					   & " and mo_anno = " & CLN__STD.NTSCInt(.Item("ec_ipclanno")) & " and mo_serie = " & CLN__STD.CStrSQL(.Item("ec_ipclserie")) _
					   & " and mo_numord = " & CLN__STD.NTSCInt(.Item("ec_ipclnum")) & " and mo_riga = " & CLN__STD.NTSCInt(.Item("ec_ipclriga"))
			End With

			' dttOut is empty when no order line matches, yet the method still returns True, so
			' callers must check the row count.
			dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			Return True

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me, "")

		End Try

	End Function

	''' <summary>
	''' Unlike IPCL_QtaAssegnata, the order is found through the ec_or* fields and no movement is
	''' excluded. The current row's own movement is therefore included in xx_qtaass if it is already
	''' stored.
	''' </summary>
	Public Overridable Function IPCL_ControllaQtaEvasaAssegnata(ByVal strDitta As String, ByVal nMagaz As Integer, ByVal dtrEc As DataRow, ByRef dttOut As DataTable) As Boolean
		'***
		'*** Funzione che ritorna la quantita' evasa e assegnata sul
		'*** documento di firma IPCL
		'***
		Dim strSQL As String = ""

		Try
			With dtrEc
				strSQL = " SELECT movord.mo_quaeva, " _
					   & "ISNULL((SELECT SUM(mm_quant * km_carscar) " _
					   & "FROM MOVMAG " _
					   & " INNER JOIN KEYMAG ON movmag.codditt = keymag.codditt and km_tipork = mm_tipork and km_anno = mm_anno " _
					   & " and km_serie = mm_serie and km_numdoc = mm_numdoc and km_riga = mm_riga " _
					   & " WHERE movmag.codditt = movord.codditt and mm_ipcltipo = mo_tipork and mm_ipclanno = mo_anno " _
					   & " and mm_ipclserie = mo_serie and mm_ipclnum = mo_numord and mm_ipclriga = mo_riga " _
					   & " and km_magaz = " & nMagaz & " and keymag.km_tipork IN " _
					   & "  ('B', 'M') " _
					   & " GROUP BY movmag.codditt, mm_ipcltipo, mm_ipclanno, mm_ipclserie, mm_ipclnum, mm_ipclriga), 0) AS xx_qtaass " _
					   & " FROM MOVORD " _
					   & " where movord.codditt = " & CLN__STD.CStrSQL(strDitta) & " and mo_tipork = " & CLN__STD.CStrSQL(.Item("ec_ortipo")) _
					   & " and mo_anno = " & CLN__STD.NTSCInt(.Item("ec_oranno")) & " and mo_serie = " & CLN__STD.CStrSQL(.Item("ec_orserie")) _
					   & " and mo_numord = " & CLN__STD.NTSCInt(.Item("ec_ornum")) & " and mo_riga = " & CLN__STD.NTSCInt(.Item("ec_orriga"))
			End With

			dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			Return True

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me, "")

		End Try

	End Function

    ''' <summary>
    ''' True only when the header exists, both tm_magaz and tm_magaz2 are non-zero, and the joined
    ''' document type has tb_flresocl set to S or F.
    ''' </summary>
    Public Overridable Function CheckApriTrasfXBOL(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumdoc As Integer) As Boolean

        Dim dttOut As DataTable
        Dim strSQL As String = ""
        Dim bRitorno As Boolean = False

        Try
            strSQL = "SELECT 1 as Esiste  FROM testmag WITH(NOLOCK) " _
                   & " INNER JOIN tabtpbf WITH(NOLOCK) ON (testmag.codditt = tabtpbf.codditt AND " _
                   & "                                     testmag.tm_tipobf = tabtpbf.tb_codtpbf) " _
                   & " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) _
                   & " AND tm_anno = " & nAnno _
                   & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) _
                   & " AND tm_numdoc = " & nNumdoc _
                   & " AND tm_magaz <> 0 " _
                   & " AND (tm_magaz2 <> 0 AND tabtpbf.tb_flresocl IN ('S', 'F')) "

            ' Types W and ")" live in testprb. Replace swaps every occurrence of "testmag",
            ' including the table prefixes in the join and WHERE clauses, while the tm_ column
            ' names stay valid in the other table.
            If CLN__STD.NTSCStr(strTipork) = "W" OrElse CLN__STD.NTSCStr(strTipork) = ")" Then
                strSQL = strSQL.Replace("testmag", "testprb")
            End If

            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttOut.Rows.Count > 0 Then
                bRitorno = True
            End If

            Return bRitorno

        Catch ex As Exception

            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Function

    Public Overridable Function CheckApriStabXBOL(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumdoc As Integer, ByRef nCodStabBol As Integer) As Boolean

        Dim dttOut As DataTable
        Dim strSQL As String = ""

        Try
            ' Reset first so that a missing header or warehouse leaves 0, while the method still
            ' returns True.
            nCodStabBol = 0
            strSQL = "SELECT tabmaga.tb_codstab as tb_codstab " _
                   & " FROM testmag WITH(NOLOCK) " _
                   & " INNER JOIN tabmaga WITH(NOLOCK) ON (testmag.codditt = tabmaga.codditt AND " _
                   & "                                     testmag.tm_magaz = tabmaga.tb_codmaga) " _
                   & " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) _
                   & " AND tm_anno = " & nAnno _
                   & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) _
                   & " AND tm_numdoc = " & nNumdoc

            If CLN__STD.NTSCStr(strTipork) = "W" OrElse CLN__STD.NTSCStr(strTipork) = ")" Then
                strSQL = strSQL.Replace("testmag", "testprb")
            End If

            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttOut.Rows.Count > 0 Then
                ' Only the first row is read; the join on tm_magaz gives the plant of the header's
                ' main warehouse.
                nCodStabBol = CLN__STD.NTSCInt(dttOut.Rows(0).Item("tb_codstab"))
            End If

            Return True

        Catch ex As Exception

            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Function

    ''' <summary>
    ''' True when any ec_commeca value in the rows names a job marked closed (co_chiusa = 'S').
    ''' </summary>
    Public Overridable Function EsistonoCommesseChiuse(ByVal dttEC As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Leaving early on an empty table also avoids building an empty IN () list, which the
            ' database would reject.
            If dttEC.Rows.Count = 0 Then Return False

            ' Only the first row's codditt is used, so every row is checked against that company.
            strSQL = "SELECT codditt FROM commess WHERE codditt = " & CLN__STD.CStrSQL(dttEC.Rows(0).Item("codditt")) _
                   & " AND co_chiusa = 'S' " _
                   & " AND co_comme IN ("
            For Each dtrEC1 As DataRow In dttEC.Rows
                strSQL &= CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrEC1.Item("ec_commeca"))) & ","
            Next
            ' Strips the trailing comma left by the loop; for example, "'A','B'," becomes
            ' "'A','B')". Duplicate codes are harmless in IN.
            strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")"

            Return Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0

        Catch ex As Exception

            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Function

    ''' <summary>
    ''' Lists '+' headers with the listed TD codes in the same year and series as dtrTesta whose
    ''' number is lower but whose date is later than et_datdoc. The query orders them with the most
    ''' recent date first.
    ''' </summary>
    Public Overridable Function EsisteAutofatturaStessaNumerazione(ByVal strDitta As String, ByVal dtrTesta As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = String.Format("select fetestmag.* from fetestmag where codditt = {0} and tm_tipork = '+' and tm_anno = {1} " & vbCrLf &
                 "                 and tm_serie = {2} and tm_tipodoc IN ('TD16', 'TD17', 'TD18', 'TD19', 'TD20','TD28', 'TD29') " & vbCrLf &
                 "                 and tm_numdoc < {3} and tm_datadoc > {4} order by tm_datadoc DESC, tm_numerodoc DESC ", CLN__STD.CStrSQL(strDitta), CLN__STD.NTSCInt(dtrTesta("et_anno")), CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrTesta("et_serie"))), CLN__STD.NTSCInt(dtrTesta("et_numdoc")), CLN__STD.CDataSQL(dtrTesta("et_datdoc")))

            dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' Returns True whether or not rows were found; the caller decides from dttOut's row
            ' count.
            Return True

        Catch ex As Exception

            CLN__STD.GestErr(ex, Me, "")

        End Try
    End Function

End Class
