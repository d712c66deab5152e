' Read-only lookups and a few updates on documents and related records for one class. Each method
' builds SQL text by joining its arguments into the string, runs it through the inherited
' OpenRecordset or Execute, and turns the result into a value, a table or a DataSet. The methods
' do not call each other and share no fields, so they can be called in any order. Every method
' catches exceptions, hands them to GestErr and then returns a fallback. That fallback is an
' explicit value or the default of the return type.
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns the state description in upper case for the document row dtrT. It first tries the
    ''' destination given by et_coddest, then the main account et_conto. It returns "(stato senza
    ''' descrizione)" when neither has a non-blank description, and an empty string on exception.
    ''' </summary>
    Public Overridable Function RitornaDescrizioneStatoDaAnagra(ByVal dtrT As DataRow) As String

        Dim sSQL As String = ""
        Dim Tabella As DataTable = New DataTable


        Try

            ' A destination code of 0 or less skips straight to the account lookup. A destination
            ' whose state has no usable description also falls through to the account lookup.
            If NTSCInt(dtrT("et_coddest")) > 0 Then

                'CONTROLLO SE c'è lo stato per destinazione
                sSQL = "SELECT tb_desstat" &
                       " FROM destdiv" &
                       " INNER JOIN tabstat ON UPPER(destdiv.dd_stato) = UPPER(tabstat.tb_codstat)" &
                       " WHERE codditt = " & CStrSQL(NTSCStr(dtrT("codditt"))) &
                         " AND dd_conto = " & NTSCInt(dtrT("et_conto")) &
                         " AND dd_coddest = " & NTSCInt(dtrT("et_coddest")) &
                         " AND tb_desstat IS NOT NULL" &
                         " AND LTRIM(RTRIM(tb_desstat)) <> ''"


                ' The join compares UPPER on both sides, so state codes match whatever their case.
                ' Rows with a NULL or blank-only description are excluded, so any row returned
                ' carries real text.
                Tabella = OpenRecordset(sSQL)

                If Tabella.Rows.Count > 0 Then

                    ' Only the first row is used; the value is upper-cased before returning.
                    Return NTSCStr(Tabella.Rows(0)("tb_desstat")).ToUpper

                End If

            End If


            'ALTRIMENTI CONTROLLO SE C'è LO STATO DEL CONTO PRINCIPALE 
            sSQL = "SELECT tb_desstat" &
                   " FROM anagra" &
                   " INNER JOIN tabstat ON UPPER(anagra.an_stato) = UPPER(tabstat.tb_codstat)" &
                   " WHERE codditt = " & CStrSQL(NTSCStr(dtrT("codditt"))) &
                     " AND an_conto = " & NTSCInt(dtrT("et_conto")) &
                     " AND tb_desstat IS NOT NULL" &
                     " AND LTRIM(RTRIM(tb_desstat)) <> ''"
            ' Runs only when the destination step returned nothing. Tabella is reassigned here, so
            ' the Finally block clears this second table.
            Tabella = OpenRecordset(sSQL)

            If Tabella.Rows.Count > 0 Then

                Return NTSCStr(Tabella.Rows(0)("tb_desstat")).ToUpper

            End If

            ' Reached when both lookups return no rows. The text differs from the empty string
            ' used for errors, so callers can tell the two cases apart.
            Return "(stato senza descrizione)"

        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        Finally

            ' Finally runs after every Return above as well, so the last table assigned is always
            ' cleared and disposed.
            Tabella.Clear()
            Tabella.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns True when the document key (company, type, year, series, number) appears with a
    ''' non-zero group id in movspezz or movnest. When neither query finds a row, the function ends
    ''' without Return and yields the Boolean default False. It also yields False after an
    ''' exception.
    ''' </summary>
    Public Overridable Function IsDocDaNesting(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean

        Dim sSQL As String = ""
        Try

            Dim dttMov As New DataTable
            Dim nGruppo As Integer = 0

            ' TOP 1 is enough because only the existence of a row matters.
            sSQL = " SELECT TOP 1 codditt" &
                    " FROM movspezz " &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND mz_ortipo = " & CStrSQL(strTipo) &
                    " AND mz_oranno = " & lAnno &
                    " AND mz_orserie = " & CStrSQL(strSerie) &
                    " AND mz_ornum = " & lNumdoc &
                    " AND mz_idgruppo <> 0"


            dttMov = OpenRecordset(sSQL)
            ' Returns early, so the movnest query runs only when movspezz has no grouped row.
            If dttMov.Rows.Count > 0 Then Return True

            'adesso key -> mn_
            sSQL = " SELECT TOP 1 codditt" &
                    " FROM movnest " &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND mn_doctipo = " & CStrSQL(strTipo) &
                    " AND mn_docanno = " & lAnno &
                    " AND mn_docserie = " & CStrSQL(strSerie) &
                    " AND mn_docnum = " & lNumdoc &
                    " AND mn_idgruppo <> 0"


            dttMov = OpenRecordset(sSQL)
            If dttMov.Rows.Count > 0 Then Return True

        Catch ex As Exception

            GestErr(ex, Me)

        End Try


    End Function
    ''' <summary>
    ''' Loads the attachments of one document into ds as table ALLOLE, with description columns
    ''' prefixed xx_. It then loads their child rows from allolet as table ALLOLET. ds is ByRef and
    ''' is replaced by what OpenRecordset returns. The result is True on success and False on
    ''' exception.
    ''' </summary>
    Public Overridable Function ApriDataSetAllole(ByVal strDitta As String, ByVal strTipoDoc As String,
                                                  ByVal nAnno As Integer, ByVal strSerie As String,
                                                  ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = ""
        Try

            If Not ds Is Nothing Then
                ' Drops tables left by an earlier call so the reload does not clash with existing
                ' names. Tables(name) gives Nothing for a missing table, and the Nothing check
                ' comes before Contains.
                If Not ds.Tables("ALLOLE") Is Nothing AndAlso ds.Tables.Contains("ALLOLE") Then ds.Tables.Remove("ALLOLE")
                If Not ds.Tables("ALLOLET") Is Nothing AndAlso ds.Tables.Contains("ALLOLET") Then ds.Tables.Remove("ALLOLET")
            End If

            ' Every join is a LEFT JOIN, so each attachment row is kept even when its referenced
            ' record is missing; the xx_ column is then NULL. The leads join keeps only rows with
            ' le_codleaddest = 0.
            sSQL = "SELECT allole.*," &
                    " allole.ao_nomedoc AS xx_nomedoc," &
                    " anagra.an_descr1 AS xx_descr1," &
                    " artico.ar_descr AS xx_descr," &
                    " tabcovg.tb_descovg AS xx_descovg," &
                    " commess.co_descr1 AS xx_descr1_commess," &
                    " leads.le_descr1 AS xx_descr1_lead," &
                    " opportun.op_oggetto AS xx_oggetto," &
                    " tabaocl.tb_desaocl AS xx_codaocl," &
                    " nnchiam.op_oggetto AS xx_oggetto_nnchiam," &
                    " analotti.alo_lottox as xx_lottox," &
                    " testoff.td_oggetto as xx_oggetto_off" &
                    " FROM allole" &
                    " LEFT JOIN anagra ON allole.codditt = anagra.codditt AND allole.ao_codice = anagra.an_conto" &
                    " LEFT JOIN artico ON allole.codditt = artico.codditt AND allole.ao_strcod = artico.ar_codart" &
                    " LEFT JOIN commess ON allole.codditt = commess.codditt AND allole.ao_commeca = commess.co_comme" &
                    " LEFT JOIN tabcovg ON allole.ao_controp = tabcovg.tb_codcovg" &
                    " LEFT JOIN leads ON allole.codditt = leads.codditt AND allole.ao_codlead = leads.le_codlead AND leads.le_codleaddest = 0" &
                    " LEFT JOIN opportun ON allole.codditt = opportun.codditt AND allole.ao_codoppo = opportun.op_codoppo" &
                    " LEFT JOIN nnchiam ON allole.codditt = nnchiam.codditt AND allole.ao_codchia = nnchiam.op_codchia" &
                    " LEFT JOIN analotti ON allole.codditt = analotti.codditt AND allole.ao_lotto = analotti.alo_lotto AND allole.ao_strcod = analotti.alo_codart" &
                    " LEFT JOIN testoff ON allole.codditt = testoff.codditt AND allole.ao_tipo = testoff.td_tipork AND allole.ao_annodoc = testoff.td_anno AND allole.ao_seriedoc = testoff.td_serie AND allole.ao_numdoc = testoff.td_numord AND allole.ao_rigadoc = testoff.td_vers" &
                    " LEFT JOIN tabaocl ON allole.codditt = tabaocl.codditt AND allole.ao_codaocl = tabaocl.tb_codaocl" &
                    " WHERE allole.codditt = " & CStrSQL(strDitta) &
                    " AND ao_tipodoc = " & CStrSQL(strTipoDoc) &
                    " AND ao_annodoc = " & nAnno &
                    " AND ao_seriedoc = " & CStrSQL(strSerie) &
                    " AND ao_numdoc = " & lNumdoc

            ds = OpenRecordset(sSQL, , "ALLOLE", ds)
            ' ao_ole is read by allole.* but removed from the in-memory table straight after
            ' loading.
            ds.Tables("ALLOLE").Columns.Remove("ao_ole")

            If ds.Tables("ALLOLE").Rows.Count > 0 Then
                ' Builds an IN list from every ao_progress. Example: values 5 and 9 give "IN (5,
                ' 9, ". Remove then cuts the trailing ", " and ")" closes the list, giving "IN (5,
                ' 9)".
                sSQL = "SELECT * FROM allolet WHERE codditt = " & CStrSQL(strDitta) & " AND al_codole IN ("
                For Each dtrCurr As DataRow In ds.Tables("ALLOLE").Rows
                    sSQL += NTSCInt(dtrCurr("ao_progress")) & ", "
                Next
                sSQL = sSQL.Remove(sSQL.Length - 2, 2)
                sSQL &= ")"
            Else
                ' With no attachments, TOP 0 still creates ALLOLET with its columns but no rows.
                ' It also avoids an empty "IN ()".
                sSQL = "SELECT TOP 0 * FROM allolet "
            End If

            ds = OpenRecordset(sSQL, , "ALLOLET", ds)

            Return True

        Catch ex As Exception

            GestErr(ex, Me)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Returns ipr_conto from the first impreven row with status 'A' whose imprevmov rows carry
    ''' ivm_commeca = nCommeca. With no row, or after an exception, the function ends without Return
    ''' and yields 0.
    ''' </summary>
    Public Overridable Function ContoProgettoDaCommeca(ByVal nCommeca As Integer) As Integer

        Dim nRet As Integer
        Dim sSQL As String = ""
        Dim dtb As New DataTable
        Try

            nRet = 0

            sSQL = " SELECT ipr_conto " &
                   " FROM impreven " &
                   " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " &
                   " WHERE ipr_status = 'A' AND ivm_commeca = " & nCommeca
            dtb = OpenRecordset(sSQL)

            If dtb.Rows.Count > 0 Then
                nRet = NTSCInt(dtb.Rows(0)("ipr_conto"))
                Return nRet
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' True when payment code nCodpaga exists in tabpaga with tb_tippaga = 4. It is False otherwise
    ''' and on exception.
    ''' </summary>
    Public Overridable Function PagamentoInContanti(ByVal nCodpaga As Integer) As Boolean

        Dim sSQL As String = ""
        Try

            sSQL = "SELECT tb_codpaga FROM tabpaga WHERE tb_codpaga = " & nCodpaga & " AND tb_tippaga = 4"
            If OpenRecordset(sSQL).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Fills dttOut with the FETESTMAG rows matching the company, et_conto and et_datpar from
    ''' dtrET, and the number tm_numdocex from dtrETC. String.Format fills {0} to {3}. et_conto goes
    ''' in unformatted, the date through CDataSQL and the strings through CStrSQL.
    ''' </summary>
    Public Overridable Function GetFEDaDocRic(ByVal strDitta As String, ByVal dtrET As DataRow, ByVal dtrETC As DataRow,
                                              ByRef dttOut As DataTable) As Boolean

        Try
            Dim strSql As String = "SELECT FETESTMAG.*" &
                                   " FROM FETESTMAG" &
                                   " where codditt = {0} and tm_conto = {1}
                               and tm_datadoc = {2} and tm_numerodoc = {3}"
            strSql = String.Format(strSql, CStrSQL(strDitta), dtrET("et_conto"), CDataSQL(dtrET("et_datpar")), CStrSQL(dtrETC("tm_numdocex")))
            ' Returns True after the query. After an exception dttOut keeps its previous value and
            ' the Boolean default False is returned.
            dttOut = OpenRecordset(strSql)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try



    End Function
    ''' <summary>
    ''' Fills dttOut with every avlavp row tied to one order line (type, year, series, number, row)
    ''' whose lce_stato is not 'V'.
    ''' </summary>
    Public Overridable Function SelezionaDatiLavorazAperte(ByVal strDitta As String, ByRef dttOut As DataTable, ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNum As Integer, ByVal nRiga As Integer) As Boolean

        Dim sSQL As String = ""
        Try

            'cerca in avlavp(concordemente a quanto fatto da mag132sv nella sub sv_avlavp_pv()) nel caso di doc derivato da bolle etc.
            sSQL = "SELECT * FROM avlavp " &
                   "WHERE avlavp.codditt = " & CStrSQL(strDitta) &
                   "   AND lce_ortipo = " & CStrSQL(strTipo) &
                   "   AND lce_oranno = " & NTSCInt(nAnno) &
                   "   AND lce_orserie = " & CStrSQL(strSerie) &
                   "   AND lce_ornum = " & NTSCInt(nNum) &
                   "   AND lce_orriga = " & NTSCInt(nRiga) &
                   "   AND lce_stato <> 'V'"

            dttOut = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False

        End Try


    End Function
    ''' <summary>
    ''' Follows testprb headers to their movprb lines, then to the testord orders those lines point
    ''' to through mm_or*. It returns each order's key and td_speacc. An order linked from several
    ''' lines appears once per line.
    ''' </summary>
    Public Overridable Function SpeseOrdiniCollegati(ByVal strDittaCorrente As String, ByVal strWhere As String, ByRef dttTemp As DataTable) As Boolean

        Dim sSQL As String = ""

        Try

            ' strWhere is supplied by the caller and placed inside parentheses. An OR inside it
            ' therefore cannot bypass the company filter.
            sSQL = "SELECT td_anno, td_numord, td_serie, td_tipork, td_speacc FROM testprb
                INNER JOIN movprb ON testprb.codditt = movprb.codditt AND tm_anno = mm_anno AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc AND tm_tipork = mm_tipork
                INNER JOIN testord ON movprb.codditt = testord.codditt AND td_anno = mm_oranno AND td_serie = mm_orserie AND td_numord = mm_ornum
                 AND td_tipork = mm_ortipo
                WHERE testprb.codditt = " & CStrSQL(strDittaCorrente) & " AND ( " & strWhere & " )"

            ' Returns True when the query succeeds; after an exception the Boolean default False
            ' is returned.
            dttTemp = OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Returns an_tipo for the account, or "" when the account has no row. After an exception it
    ''' returns Nothing, not "".
    ''' </summary>
    Public Overridable Function GetTipoConto(ByVal strDitta As String, ByVal nConto As Integer) As String

        Dim strTipo As String = ""

        Try
            Dim dtt As DataTable = OpenRecordset("select an_tipo from anagra where codditt = " & CStrSQL(strDitta) & " and an_conto = " & nConto)
            If dtt.Rows.Count > 0 Then strTipo = NTSCStr(dtt.Rows(0)("an_tipo"))
            Return strTipo

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Marks one document line with mm_statusmes = 'SC' and mm_magorig = 0. The line is identified
    ''' by the ec_ fields of dtrTmp. The result is True after Execute and False on exception.
    ''' </summary>
    Public Overridable Function UpdateDocumentiMes(ByVal dtrTmp As DataRow, ByVal strDittaCorrente As String, ByVal strTipo As String) As Boolean

        Dim strSQL As String = ""

        Try

            Select Case strTipo

                'CASO DI DOCUMENTI PROVENIENTI DA COMM.

                Case "OU", "IN"
                    ' Types "OU" and "IN" update movprb instead of movmag.
                    strSQL = " UPDATE movprb SET mm_statusmes = 'SC', mm_magorig = 0" &
                                " WHERE codditt = " & CStrSQL(strDittaCorrente) &
                                " AND mm_tipork = " & CStrSQL(dtrTmp("ec_tipork")) &
                                " AND mm_anno = " & NTSCInt(dtrTmp("ec_anno")) &
                                " And mm_serie = " & CStrSQL(dtrTmp("ec_serie")) &
                                " And mm_numdoc = " & NTSCInt(dtrTmp("ec_numdoc")) &
                                " And mm_riga = " & NTSCInt(dtrTmp("ec_riga"))

                ' Every other type, including an empty string, updates movmag.
                Case Else
                    strSQL = " UPDATE movmag SET mm_statusmes = 'SC', mm_magorig = 0" &
                                " WHERE codditt = " & CStrSQL(strDittaCorrente) &
                                " AND mm_tipork = " & CStrSQL(dtrTmp("ec_tipork")) &
                                " AND mm_anno = " & NTSCInt(dtrTmp("ec_anno")) &
                                " And mm_serie = " & CStrSQL(dtrTmp("ec_serie")) &
                                " And mm_numdoc = " & NTSCInt(dtrTmp("ec_numdoc")) &
                                " And mm_riga = " & NTSCInt(dtrTmp("ec_riga"))
            End Select

            Execute(strSQL)

            Return True

        Catch ex As Exception

            GestErr(ex, Me)

        End Try


    End Function

    ''' <summary>
    ''' Returns the lot text xxo_lottox for the movmag line given by the mc_in fields of dtrMovcla.
    ''' The LEFT JOIN returns the line with a NULL lot when no analotti row matches. When the movmag
    ''' line itself is missing, the table is empty. After an exception it returns Nothing.
    ''' </summary>
    Public Overridable Function GetLottoContoLavoro(ByVal strDitta As String, ByVal dtrMovcla As DataRow) As DataTable

        Try

            Dim sSQL As String = "SELECT analotti.alo_lottox as xxo_lottox" &
                                 " FROM movmag" &
                                 " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto" &
                                 " WHERE movmag.codditt=" & CStrSQL(strDitta) &
                                 " AND mm_tipork = " & CStrSQL(dtrMovcla("mc_intipo")) &
                                 " AND mm_anno = " & NTSCStr(dtrMovcla("mc_inanno")) &
                                 " AND mm_serie = " & CStrSQL(dtrMovcla("mc_inserie")) &
                                 " AND mm_numdoc = " & NTSCStr(dtrMovcla("mc_innum")) &
                                 " AND mm_riga = " & NTSCStr(dtrMovcla("mc_inriga"))

            Return OpenRecordset(sSQL)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' True when the company has at least one testmag row; TOP 1 limits the read to a single row.
    ''' After an exception the result is False.
    ''' </summary>
    Public Overridable Function GetRecordTestmag(ByVal strDitta As String) As Boolean

        Dim dtb As DataTable = Nothing
        Try
            Dim sSQL As String = "SELECT top 1 tm_tipork FROM testmag " &
                                 " WHERE codditt = " & CStrSQL(strDitta)

            dtb = OpenRecordset(sSQL)
            Return dtb.Rows.Count > 0

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
