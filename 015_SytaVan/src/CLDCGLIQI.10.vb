' Data-access methods that build SQL text and run it through the inherited Execute and
' OpenRecordset against three work tables, TTINCSOSP, TTLIQUSAT and TTPROVENT, each scoped by a
' company code (codditt) and an instance number (instid). TTLIQUSAT gets 'G' rows per VAT code
' from movusat through InsertIntoTTLIQUSATQ3, single adjustment rows from Q4 and Q5, and 'A' and
' 'F' rows from Q1 and Q2. GetDATIFromTTLIQUSATQ2 reads the per-code 'G' sales rows that
' UpdateTTLIQUSATQ1 can then complete. TTPROVENT is cleared, inserted per VAT code, completed from
' TABPRIV and read back grouped, and every method rethrows failures as NTSException carrying the
' SQL text.
Partial Public Class CLDCGLIQI
    Inherits CLD__BASE


    ''' <summary>
    ''' Writes one TTINCSOSP row. The registration date, number and line come from dtrP. The ti_*or
    ''' columns, document number, series, date and protocol, account, VAT code, pn_causale, register
    ''' and pn_darave come from dtrT. ti_imposta is dtrT's impiva scaled by the share that dtrP's
    ''' pn_importo has of dtrY's totdoc net of dTotRitenut. Returns True once the statement has run;
    ''' a failure surfaces as an exception, never as False.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ6(ByVal strDitta As String, _
                                                      ByVal lIITTIncsosp As Integer, _
                                                      ByVal lProgTtincsosp As Integer, _
                                                      ByVal dImponib As Decimal, _
                                                      ByVal dTotRitenut As Decimal, _
                                                      ByVal dtrP As DataRow, _
                                                      ByVal dtrT As DataRow, _
                                                      ByVal dtrY As DataRow) As Boolean

        ' strSQL is declared before the Try so the Catch can hand the statement text to GestError;
        ' it is still empty if the failure happens while the text is being built, for example in a
        ' row-field conversion.
        Dim strSQL As String = ""

        Try

            ' Worked ti_imposta: impiva 220, pn_importo 500, totdoc 1220 and dTotRitenut 0 give
            ' 220 * 500 / 1220 ≈ 90.16 before ArrDbl rounds it to TrovaNdec(0) decimal places;
            ' with dTotRitenut 200 the divisor becomes 1020 and the value ≈ 107.84. A totdoc equal
            ' to dTotRitenut leaves a zero divisor. The column list and value list must stay in
            ' the same order, since values are placed by position.
            strSQL = "INSERT INTO TTINCSOSP " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", ti_progr" & _
                           ", ti_datreg" & _
                           ", ti_numreg" & _
                           ", ti_riga" & _
                           ", ti_datregor" & _
                            ", ti_numregor" & _
                              ", ti_rigaor" & _
                           ", ti_numdoc" & _
                           ", ti_alfdoc" & _
                           ", ti_datdoc" & _
                           ", ti_numprot" & _
                           ", ti_conto" & _
                           ", ti_codiva" & _
                           ", ti_causale" & _
                           ", ti_imponib" & _
                           ", ti_imposta" & _
                              ", ti_tregiva" & _
                              ", ti_nregiva" & _
                              ", ti_darave" & _
                       ") VALUES (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITTIncsosp & _
                           ", " & lProgTtincsosp & _
                           ", " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(dtrP("pn_datreg"))) & _
                           ", " & CLN__STD.NTSCInt(dtrP("pn_numreg")) & _
                           ", " & CLN__STD.NTSCInt(dtrP("pn_riga")) & _
                           ", " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(dtrT("pn_datreg"))) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_numreg")) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_riga")) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_numdoc")) & _
                           ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("pn_alfdoc"))) & _
                           ", " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(dtrT("pn_datdoc"))) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_numpro")) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_contocf")) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_codiva")) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_causale")) & _
                           ", " & CLN__STD.CDblSQL(dImponib) & _
                           ", " & CLN__STD.CDblSQL(CLN__STD.ArrDbl((CLN__STD.NTSCDec(dtrT("impiva")) * (CLN__STD.NTSCDec(dtrP("pn_importo")) / (CLN__STD.NTSCDec(dtrY("totdoc")) - dTotRitenut))), TrovaNdec(0))) & _
                           ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("pn_tregiva"))) & _
                           ", " & CLN__STD.NTSCInt(dtrT("pn_nregiva")) & _
                           ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("pn_darave"))) & _
                       ")"

                ' The value returned by Execute is not inspected; True below only means no
                ' exception was raised.
                Execute(strSQL)

            Return True

        Catch ex As Exception

            ' GestError receives the exception, this instance, the SQL text and the application
            ' error info, and its result is wrapped in NTSException; every method below ends the
            ' same way, so callers only ever see that exception type.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function


    ''' <summary>
    ''' Totals lu_totvend and lu_totacq into VEND and ACQ. Because InsertIntoTTLIQUSATQ4 and Q5 put
    ''' their amounts in lu_totacq, the credit and margin rows they add are part of ACQ. As an
    ''' aggregate without GROUP BY, the query yields one row even when nothing matches, and in that
    ''' case VEND and ACQ are NULL.
    ''' </summary>
    Public Overridable Function GetDATIFromTTLIQUSATQ1(ByVal strDitta As String, _
                                                      ByVal lIITtliqusat As Integer, _
                                                      ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' lu_tipo = 'G' limits the sums to the rows written here by InsertIntoTTLIQUSATQ3, Q4
            ' and Q5; the 'A' and 'F' rows from InsertIntoTTLIQUSATQ1 and Q2 are not counted.
            strSQL = "SELECT SUM(lu_totvend) AS VEND, SUM(lu_totacq) as ACQ " & _
                         "FROM ttliqusat WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND instid = " & lIITtliqusat & _
                         " AND lu_tipo = 'G'"

            ' dttTmp is ByRef so the caller receives the table; the Boolean only reports whether
            ' it has rows.
            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))


        End Try

    End Function

    ''' <summary>
    ''' Loads the complete 'G' rows of the instance that carry sales (lu_totvend &lt;&gt; 0),
    ''' excluding lu_codiva -9999, the code InsertIntoTTLIQUSATQ5 writes. The row from
    ''' InsertIntoTTLIQUSATQ4 holds zero sales, so the lu_totvend test drops it. Returns False with
    ''' an empty table in dttTmp when nothing matches. SELECT * supplies every key column that
    ''' UpdateTTLIQUSATQ1 reads from its row.
    ''' </summary>
    Public Overridable Function GetDATIFromTTLIQUSATQ2(ByVal strDitta As String, _
                                                      ByVal lIITtliqusat As Integer, _
                                                      ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The 'G' literal is split across two string pieces; joined, they read lu_tipo = 'G'
            ' AND lu_totvend <> 0.
            strSQL = "SELECT * " & _
              "FROM ttliqusat WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
              " AND lu_tipo = 'G" & _
              "' AND lu_totvend <> 0 " & _
              "AND instid = " & lIITtliqusat & _
              " AND lu_codiva <> -9999" ' volutamente codice negativo

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))


        End Try

    End Function


    ''' <summary>
    ''' Inserts one 'A' row for the instance, activity and year with the given VAT code, description
    ''' and rate, both the sales and purchase totals, and the margin, taxable amount and VAT already
    ''' computed by the caller. lu_percforf and lu_percaliq are stored as zero.
    ''' </summary>
    Public Overridable Function InsertIntoTTLIQUSATQ1(ByVal strDitta As String, _
                                                     ByVal lIITtliqusat As Integer, _
                                                     ByVal nLcodatti As Integer, _
                                                      ByVal nAnno As Integer, _
                                                     ByVal nCodivaOld As Integer, _
                                                     ByVal strDesivaOld As String, _
                                                     ByVal dAliqOld As Decimal, _
                                                     ByVal dTotvend As Decimal, _
                                                     ByVal dtotacq As Decimal, _
                                                     ByVal dMargine As Decimal, _
                                                     ByVal dImponib As Decimal, _
                                                     ByVal dImposta As Decimal) As Boolean
        Dim strSQL As String = ""

        Try


            ' Fifteen column names are matched by fifteen values in order; the two literal 0
            ' values sit between lu_totacq and lu_margine and feed the two percentage columns.
            strSQL = "INSERT INTO ttliqusat " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", lu_codatti" & _
                           ", lu_anno" & _
                           ", lu_tipo" & _
                           ", lu_codiva" & _
                           ", lu_desciva" & _
                           ", lu_aliq" & _
                           ", lu_totvend" & _
                           ", lu_totacq" & _
                           ", lu_percforf" & _
                           ", lu_percaliq" & _
                           ", lu_margine" & _
                           ", lu_imponib" & _
                           ", lu_iva" & _
                       ") VALUES (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITtliqusat & _
                           ", " & nLcodatti & _
                           ", " & nAnno & _
                           ", 'A'" & _
                           ", " & nCodivaOld & _
                           ", " & CLN__STD.CStrSQL(strDesivaOld) & _
                           ", " & CLN__STD.CDblSQL(dAliqOld) & _
                           ", " & CLN__STD.CDblSQL(dTotvend) & _
                           ", " & CLN__STD.CDblSQL(dtotacq) & _
                           ", 0" & _
                           ", 0" & _
                           ", " & CLN__STD.CDblSQL(dMargine) & _
                           ", " & CLN__STD.CDblSQL(dImponib) & _
                           ", " & CLN__STD.CDblSQL(dImposta) & _
                       ")"

            Execute(strSQL)

            Return True


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Inserts one 'F' row. Unlike InsertIntoTTLIQUSATQ1, it records a single total: dTot goes into
    ''' lu_totvend and lu_totacq is zero. dPercforf fills lu_percforf while lu_percaliq stays zero.
    ''' </summary>
    Public Overridable Function InsertIntoTTLIQUSATQ2(ByVal strDitta As String, _
                                                  ByVal lIITtliqusat As Integer, _
                                                  ByVal nLcodatti As Integer, _
                                                      ByVal nAnno As Integer, _
                                                 ByVal nCodiva As Integer, _
                                                 ByVal strDesciva As String, _
                                                 ByVal dAliq As Decimal, _
                                                 ByVal dTot As Decimal, _
                                                  ByVal dPercforf As Decimal, _
                                              ByVal dMargine As Decimal, _
                                              ByVal dImponib As Decimal, _
                                              ByVal dImposta As Decimal) As Boolean
        Dim strSQL As String = ""
        Try


            ' The value order mirrors InsertIntoTTLIQUSATQ1 except for the 'F' type and the
            ' position of dPercforf, which replaces the first of that method's two zeros.
            strSQL = "INSERT INTO ttliqusat " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", lu_codatti" & _
                           ", lu_anno" & _
                           ", lu_tipo" & _
                           ", lu_codiva" & _
                           ", lu_desciva" & _
                           ", lu_aliq" & _
                           ", lu_totvend" & _
                           ", lu_totacq" & _
                           ", lu_percforf" & _
                           ", lu_percaliq" & _
                           ", lu_margine" & _
                           ", lu_imponib" & _
                           ", lu_iva" & _
                       ") VALUES (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITtliqusat & _
                           ", " & nLcodatti & _
                           ", " & nAnno & _
                           ", 'F'" & _
                           ", " & nCodiva & _
                           ", " & CLN__STD.CStrSQL(strDesciva) & _
                           ", " & CLN__STD.CDblSQL(dAliq) & _
                           ", " & CLN__STD.CDblSQL(dTot) & _
                           ", 0" & _
                           ", " & CLN__STD.CDblSQL(dPercforf) & _
                           ", 0" & _
                           ", " & CLN__STD.CDblSQL(dMargine) & _
                           ", " & CLN__STD.CDblSQL(dImponib) & _
                           ", " & CLN__STD.CDblSQL(dImposta) & _
                       ")"

            Execute(strSQL)

            Return True


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Builds the 'G' rows with one INSERT ... SELECT. It takes movusat movements of the company,
    ''' joined to tabusat entries of type 'G' and to tabciva for description and rate, and dated
    ''' between stredDatregini and stredDatregfin inclusive. These are grouped by VAT code, rate and
    ''' description, so each combination becomes one row. Margin, taxable amount, VAT and both
    ''' percentages start at zero.
    ''' </summary>
    Public Overridable Function InsertIntoTTLIQUSATQ3(ByVal strDitta As String, _
                                        ByVal lIITtliqusat As Integer, _
                                        ByVal nLcodatti As Integer, _
                                        ByVal nAnno As Integer, _
                                        ByVal stredDatregini As String, _
                                        ByVal stredDatregfin As String) As Integer
        Dim strSQL As String = ""

        Try


            ' Sales = Σ mu_importo * mu_segno over 'V' movements; purchases = Σ mu_importo *
            ' mu_segno over every other type, negated for 'D'. Example on one code, all with segno
            ' 1: a 'V' of 100, another non-'V', non-'D' of 60 and a 'D' of 10 give lu_totvend 100
            ' and lu_totacq 60 - 10 = 50. Sales count only when tb_aliq is above zero; other types
            ' count at any rate.
            strSQL = "INSERT INTO ttliqusat " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", lu_codatti" & _
                           ", lu_anno" & _
                           ", lu_tipo" & _
                           ", lu_codiva" & _
                           ", lu_desciva" & _
                           ", lu_aliq" & _
                           ", lu_totvend" & _
                           ", lu_totacq" & _
                           ", lu_percforf" & _
                           ", lu_percaliq" & _
                           ", lu_margine" & _
                           ", lu_imponib" & _
                           ", lu_iva" & _
                       ") " & _
                       "SELECT " & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITtliqusat & _
                           ", " & nLcodatti & _
                           ", " & nAnno & _
                           ", 'G'" & _
                           ", mu_codiva" & _
                           ", tb_desciva" & _
                           ", tb_aliq" & _
                           ", SUM(CASE WHEN mu_tipmov = 'V' THEN mu_importo ELSE 0 END * mu_segno)" & _
                           ", SUM(CASE WHEN mu_tipmov <> 'V' THEN mu_importo ELSE 0 END * mu_segno * CASE WHEN mu_tipmov = 'D' THEN -1 ELSE 1 END)" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0 " & _
                       "FROM (tabusat INNER JOIN movusat ON tabusat.codditt = movusat.codditt AND" & _
                       " tabusat.tb_codusat = movusat.mu_codusat) INNER JOIN tabciva ON movusat.mu_codiva = tabciva.tb_codciva" & _
                       " WHERE tabusat.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND tb_tipo = 'G'" & _
                       " AND ((tb_aliq > 0 AND mu_tipmov = 'V') OR (mu_tipmov <> 'V'))" & _
                       " AND mu_datreg BETWEEN " & CLN__STD.CDataSQL(stredDatregini) & _
                       " AND " & CLN__STD.CDataSQL(stredDatregfin) & _
                       " GROUP BY mu_codiva, tb_aliq, tb_desciva"

            ' The result of Execute is passed back as is; when no movement falls in the range, the
            ' SELECT yields no rows and nothing is inserted.
            Return Execute(strSQL)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Returns month-by-month sales and purchase totals for the calendar year nAnno, using the same
    ''' joins, filters and signed sums as InsertIntoTTLIQUSATQ3 but without VAT-code grouping;
    ''' xx_mese is the month number from 1 to 12. Months without qualifying movements have no row,
    ''' so dttOut may hold fewer than twelve rows or none, and True is returned regardless.
    ''' </summary>
    Public Overridable Function BenuUsatiGlobaleRicalcolaVendacqAnno(ByVal strDitta As String, _
                                                                     ByVal nLcodatti As Integer, _
                                                                     ByVal nAnno As Integer, _
                                                                     ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try


            ' The year bounds are built as day/month/year text from "01/01/" and "31/12/" followed
            ' by nAnno, passed through IntSetDate and then CDataSQL, so BETWEEN covers the whole
            ' year inclusive of both ends.
            strSQL = "SELECT month(mu_datreg) as xx_mese, " & _
                    " SUM(CASE WHEN mu_tipmov = 'V' THEN mu_importo ELSE 0 END * mu_segno) as xx_vend," & _
                    " SUM(CASE WHEN mu_tipmov <> 'V' THEN mu_importo ELSE 0 END * mu_segno * CASE WHEN mu_tipmov = 'D' THEN -1 ELSE 1 END) as " & _
                    "xx_acq " & _
                    " FROM (tabusat INNER JOIN movusat ON tabusat.codditt = movusat.codditt AND" & _
                    " tabusat.tb_codusat = movusat.mu_codusat) INNER JOIN tabciva ON movusat.mu_codiva = tabciva.tb_codciva" & _
                    " WHERE tabusat.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND tb_tipo = 'G'" & _
                    " AND ((tb_aliq > 0 AND mu_tipmov = 'V') OR (mu_tipmov <> 'V'))" & _
                    " AND mu_datreg BETWEEN " & CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/01/" & nAnno.ToString)) & _
                    " AND " & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/" & nAnno.ToString)) & _
                    " GROUP BY  month(mu_datreg)"

            dttOut = OpenRecordset(strSQL)

            Return True


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Adds a single 'G' row with lu_codiva 0 and a fixed description, carrying dCreprec in
    ''' lu_totacq and zero in every other amount. It raises the ACQ total read by
    ''' GetDATIFromTTLIQUSATQ1, while GetDATIFromTTLIQUSATQ2 skips it because its lu_totvend is
    ''' zero.
    ''' </summary>
    Public Overridable Function InsertIntoTTLIQUSATQ4(ByVal strDitta As String, _
                                                    ByVal lIITtliqusat As Integer, _
                                                     ByVal nLcodatti As Integer, _
                                                      ByVal nAnno As Integer, _
                                                 ByVal dCreprec As Decimal) As Integer
        Dim strSQL As String = ""

        Try


            ' dCreprec is the tenth value, matching lu_totacq, and the ninth value, lu_totvend, is
            ' the literal 0; swapping them would make GetDATIFromTTLIQUSATQ2 pick this row up.
            strSQL = "INSERT INTO ttliqusat " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", lu_codatti" & _
                           ", lu_anno" & _
                           ", lu_tipo" & _
                           ", lu_codiva" & _
                           ", lu_desciva" & _
                           ", lu_aliq" & _
                           ", lu_totvend" & _
                           ", lu_totacq" & _
                           ", lu_percforf" & _
                           ", lu_percaliq" & _
                           ", lu_margine" & _
                           ", lu_imponib" & _
                           ", lu_iva" & _
                       ") " & _
                       "VALUES" & _
                       " (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITtliqusat & _
                           ", " & nLcodatti & _
                           ", " & nAnno & _
                           ", 'G'" & _
                           ", " & "0" & _
                           ", " & "'CREDITO PERIODO PREC'" & _
                          ", " & "0" & _
                           ", " & "0" & _
                           ", " & CLN__STD.CDblSQL(dCreprec) & _
                           ", " & "0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0)"

            Return Execute(strSQL)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Same shape as InsertIntoTTLIQUSATQ4, but it uses lu_codiva -9999 and puts dMargine in
    ''' lu_totacq. GetDATIFromTTLIQUSATQ1 includes dMargine in ACQ, while GetDATIFromTTLIQUSATQ2
    ''' filters this code out by its literal value. Changing the code here means changing that
    ''' filter too.
    ''' </summary>
    Public Overridable Function InsertIntoTTLIQUSATQ5(ByVal strDitta As String, _
                                                  ByVal lIITtliqusat As Integer, _
                                                   ByVal nLcodatti As Integer, _
                                                      ByVal nAnno As Integer, _
                                               ByVal dMargine As Decimal) As Integer
        Dim strSQL As String = ""

        Try


            strSQL = "INSERT INTO ttliqusat " & _
                       "(" & _
                           "codditt" & _
                           ", instid" & _
                           ", lu_codatti" & _
                           ", lu_anno" & _
                           ", lu_tipo" & _
                           ", lu_codiva" & _
                           ", lu_desciva" & _
                           ", lu_aliq" & _
                           ", lu_totvend" & _
                           ", lu_totacq" & _
                           ", lu_percforf" & _
                           ", lu_percaliq" & _
                           ", lu_margine" & _
                           ", lu_imponib" & _
                           ", lu_iva" & _
                       ") " & _
                       "VALUES" & _
                       " (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITtliqusat & _
                           ", " & nLcodatti & _
                           ", " & nAnno & _
                           ", 'G'" & _
                           ", " & "-9999" & _
                           ", " & "'MARG X IVA VERS ANNO'" & _
                          ", " & "0" & _
                           ", " & "0" & _
                           ", " & CLN__STD.CDblSQL(dMargine) & _
                           ", " & "0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0)"
            Return Execute(strSQL)

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Stores the computed percentage, margin, taxable amount and VAT on the TTLIQUSAT rows that
    ''' match all seven key values of dtrTmp: company, instance, activity, year, type, VAT code and
    ''' lu_percforf. dtrTmp must carry those columns, as the rows from GetDATIFromTTLIQUSATQ2 do.
    ''' Every row sharing all seven values is updated, and a row whose keys changed since it was
    ''' read is not found.
    ''' </summary>
    Public Overridable Function UpdateTTLIQUSATQ1(ByVal dPerc As Decimal, _
                                                  ByVal dMargine As Decimal, _
                                                  ByVal dImponib As Decimal, _
                                                  ByVal dImposta As Decimal, _
                                                  ByVal dtrTmp As DataRow) As Integer
        Dim strSQL As String = ""

        Try

            ' For 'G' rows written by InsertIntoTTLIQUSATQ3 the last condition reads lu_percforf =
            ' 0, since that method stores zero there.
            strSQL = "UPDATE TTLIQUSAT" & _
                     " SET lu_percaliq = " & CLN__STD.CDblSQL(dPerc) & _
                     ", lu_margine = " & CLN__STD.CDblSQL(dMargine) & _
                     ", lu_imponib = " & CLN__STD.CDblSQL(dImponib) & _
                     ", lu_iva = " & CLN__STD.CDblSQL(dImposta) & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(dtrTmp("codditt")) & _
                     " AND instid = " & CLN__STD.NTSCInt(dtrTmp("instid")) & _
                     " AND lu_codatti = " & CLN__STD.NTSCInt(dtrTmp("lu_codatti")) & _
                     " AND lu_anno = " & CLN__STD.NTSCInt(dtrTmp("lu_anno")) & _
                     " AND lu_tipo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrTmp("lu_tipo"))) & _
                     " AND lu_codiva = " & CLN__STD.NTSCInt(dtrTmp("lu_codiva")) & _
                     " AND lu_percforf = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("lu_percforf")))
            Return Execute(strSQL)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Removes every TTPROVENT row of the company and instance, leaving other instances untouched.
    ''' Deleting nothing is not an error: True is returned whenever the statement runs.
    ''' </summary>
    Public Overridable Function DeleteTTPROVENTQ1(ByVal strDitta As String, _
                                    ByVal lIITTProvent As Integer) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "DELETE TTPROVENT" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & lIITTProvent
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Loads the TTPROVENT rows of the instance whose tt_nregcor equals nNregiva, the register
    ''' number that InsertIntoTTPROVENTQ1 copies from tb_unumreg. Returns False with an empty table
    ''' when none exist.
    ''' </summary>
    Public Overridable Function GetDATIFromTTPROVENTQ1(ByVal strDitta As String, _
                                            ByVal lIITTProvent As Integer, _
                                            ByVal nNregiva As Integer, _
                                            ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * " & _
              "FROM ttprovent WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
              " AND instid = " & lIITTProvent & _
              " AND tt_nregcor = " & nNregiva

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))


        End Try

    End Function

    ''' <summary>
    ''' Sums tt_imponper and tt_imposper into sommaimpon and sommaimpos per register, VAT code,
    ''' description and rate. Because description and rate are grouping keys, the same code
    ''' appearing with two descriptions or rates yields two rows.
    ''' </summary>
    Public Overridable Function GetDATIFromTTPROVENTQ2(ByVal strDitta As String, _
                                        ByVal lIITTProvent As Integer, _
                                        ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sum(tt_imponper) as sommaimpon, sum(tt_imposper) as sommaimpos, tt_nregcor, tt_codiva, tt_desiva, tt_aliq " & _
                     "FROM TTPROVENT WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND instid = " & lIITTProvent & _
                    " GROUP BY tt_nregcor, tt_codiva, tt_desiva, tt_aliq"

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))


        End Try

    End Function

    ''' <summary>
    ''' Inserts one TTPROVENT row. The register number comes from dtrTmp1's tb_unumreg, the
    ''' description from dtrTmp's tb_desciva, and tt_monteacq is dtrTmp's IMPONIB plus dIva; for
    ''' example, IMPONIB 1000 and dIva 220 store 1220. The last five columns, tt_imponpro through
    ''' tt_coeff, start at zero, and UpdateTTPROVENTQ1 later fills tt_imponpro and tt_impospro.
    ''' </summary>
    Public Overridable Function InsertIntoTTPROVENTQ1(ByVal strDitta As String, _
                                          ByVal lIITTProvent As Integer, _
                                          ByVal nLcodatti As Integer, _
                                          ByVal nCodIVA As Integer, _
                                          ByVal dAliq As Decimal, _
                                          ByVal dIva As Decimal, _
                                          ByVal dtrTmp As DataRow, _
                                          ByVal dtrTmp1 As DataRow) As Integer

        Dim strSQL As String = ""

        Try

            strSQL = "INSERT INTO TTPROVENT" & _
                     " (codditt" & _
                     ", instid" & _
                     ", tt_nregcor" & _
                     ", tt_codiva" & _
                     ", tt_desiva" & _
                     ", tt_aliq" & _
                     ", tt_monteacq" & _
                     ", tt_totmacq" & _
                     ", tt_imponpro" & _
                     ", tt_impospro" & _
                     ", tt_imponper" & _
                     ", tt_imposper" & _
                     ", tt_coeff" & _
                     ") VALUES (" & _
                           CLN__STD.CStrSQL(strDitta) & _
                           ", " & lIITTProvent & _
                           ", " & CLN__STD.NTSCInt(dtrTmp1("tb_unumreg")) & _
                           ", " & nCodIVA & _
                           ", " & CLN__STD.CStrSQL(dtrTmp("tb_desciva")) & _
                           ", " & CLN__STD.CDblSQL(dAliq) & _
                           ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp("IMPONIB")) + dIva) & _
                           ", " & nLcodatti & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ", 0" & _
                           ")"

            Return Execute(strSQL)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

    ''' <summary>
    ''' Copies tb_imponib and tb_imposta from TABPRIV into tt_imponpro and tt_impospro with an
    ''' UPDATE ... FROM join. Rows are matched on company, register number (tb_numereg) and VAT code
    ''' (tb_pcodiva), limited to TABPRIV rows of type 'C' for year nAnno. TTPROVENT rows without a
    ''' match keep the zero written at insert. If several TABPRIV rows match one TTPROVENT row,
    ''' which one supplies the values is not defined.
    ''' </summary>
    Public Overridable Function UpdateTTPROVENTQ1(ByVal strDitta As String, _
                                            ByVal lIITTProvent As Integer, _
                                            ByVal nAnno As Integer) As Integer

        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE TTPROVENT " & _
                     "SET tt_imponpro = tb_imponib, " & _
                     "tt_impospro = tb_imposta " & _
                     "FROM TABPRIV " & _
                     "WHERE TTPROVENT.codditt = TABPRIV.codditt " & _
                     "AND TTPROVENT.tt_nregcor = TABPRIV.tb_numereg " & _
                     "AND TTPROVENT.tt_codiva = TABPRIV.tb_pcodiva " & _
                     "AND instid = " & lIITTProvent & _
                     " AND tb_tiporeg = 'C' " & _
                     "AND TTPROVENT.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND TABPRIV.tb_anno = " & nAnno

            Return Execute(strSQL)

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, , False))

        End Try

    End Function

End Class
