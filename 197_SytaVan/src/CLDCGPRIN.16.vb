' Builds SQL against tables filtered by company code (codditt), runs it through the inherited
' OpenRecordset and Execute helpers, and hands results back through ByRef DataSet and DataTable
' parameters. The three GetSaldi methods fill a SALDI table with documents for an account and
' their remaining amounts (rx_residuo). Two of them then subtract unsaved allocations already held
' in the caller's DataSet (PRINCPAG or PAGCOMP) and drop rows whose remainder is below the amount
' being settled. The other methods read VAT codes, movusat rows, scaden rows and the latest
' register date, and step back a tabregb counter. Every method wraps a failure in an NTSException
' built by GestError together with the failing SQL.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    Public Overridable Function GetSaldiFattureProfess(ByVal strDitta As String, _
                                                ByVal lConto As Integer, _
                                                ByVal strSegnoImportoIn As String, _
                                                ByRef ds As DataSet, _
                                                ByVal dImporto As Decimal, _
                                                ByVal strDatreg As String, _
                                                   ByVal lNumreg As Integer, ByVal nRigareg As Integer, ByVal bIsCliIn As Boolean, ByVal bIsRegIVA As Boolean, ByVal bIsNotaCred As Boolean) As Boolean
        Dim sql As String = ""
        Dim rRigheFatt() As DataRow = Nothing
        Dim rRighePrin() As DataRow = Nothing
        Dim i As Integer
        Dim j As Integer = 0
        Dim l As Integer

        Try


            ' In the VAT-registration case that is not a credit note, no stored payments are read.
            ' SALDI takes its columns from the query, but its rows are copied from the PRFATT
            ' table the caller already holds in ds, so that table must be present.
            If bIsRegIVA And Not bIsNotaCred Then

                sql = "SELECT rx_datreg, rx_numreg, rx_rigareg, rx_datdoc, rx_alfdoc, rx_numdoc," & _
                " rx_netto, rx_netto as rx_residuo" & _
                " FROM prfatt" & _
                " WHERE codditt = 'x-1'"
                OpenRecordset(sql, , "SALDI", ds)

                ' The filter keeps only invoices of this account whose net amount covers the
                ' amount being settled. CDblSQL formats the decimal for the filter expression.
                rRigheFatt = ds.Tables("PRFATT").Select("rx_conto = " & lConto.ToString & " AND rx_netto >= " & CDblSQL(dImporto.ToString))

                For j = 0 To rRigheFatt.Length - 1
                    ds.Tables("SALDI").Rows.Add(ds.Tables("SALDI").NewRow)
                    With ds.Tables("SALDI").Rows(ds.Tables("SALDI").Rows.Count - 1)
                        .Item("rx_datreg") = rRigheFatt(j)("rx_datreg")
                        .Item("rx_numreg") = rRigheFatt(j)("rx_numreg")
                        .Item("rx_rigareg") = rRigheFatt(j)("rx_rigareg")
                        .Item("rx_datdoc") = rRigheFatt(j)("rx_datdoc")
                        .Item("rx_alfdoc") = rRigheFatt(j)("rx_alfdoc")
                        .Item("rx_numdoc") = rRigheFatt(j)("rx_numdoc")
                        .Item("rx_netto") = rRigheFatt(j)("rx_netto")
                        ' The remainder starts equal to the net amount because no payments are
                        ' taken into account on this path.
                        .Item("rx_residuo") = rRigheFatt(j)("rx_netto")
                    End With
                Next
                ' AcceptChanges leaves the copied rows unchanged rather than added.
                ds.Tables("SALDI").AcceptChanges()

                Return True
            Else
                ' The remainder is the net amount minus the largest rx_nettoinc among the joined
                ' payment rows. Any amount already allocated by this same registration line is
                ' added back, so the line can allocate it again.
                sql = "SELECT rx_conto, rx_datreg, rx_numreg, rx_rigareg," & _
                " rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto, " & _
                 "(rx_netto - max(rx_nettoinc) "

                ' For a credit note, the withholding (largest rx_ritenut) is also added to the
                ' remainder.
                If bIsNotaCred Then
                    sql &= " + max(rx_ritenut) "
                End If

                ' The subquery sums only the princpag rows written by the registration line given
                ' by strDatreg, lNumreg and nRigareg. isnull turns "no such rows" into 0.
                sql &= " + (SELECT isnull(sum(rxp_totincpag), 0) " & _
                " FROM princpag WHERE codditt = " & CStrSQL(strDitta) & _
                " AND rxp_datregr = rx_datreg " & _
                " AND rxp_numregr = rx_numreg " & _
                " AND rxp_rigaregr = rx_rigareg " & _
                " AND rxp_conto = " & lConto.ToString & _
                " AND rxp_datreg = " & CDataSQL(strDatreg) & _
                " AND rxp_numreg = " & lNumreg.ToString & _
                " AND rxp_rigareg = " & nRigareg.ToString & ")) as rx_residuo " & _
                " FROM prfatt LEFT JOIN princpag ON prfatt.codditt = princpag.codditt" & _
                " AND prfatt.rx_rigareg = princpag.rxp_rigaregr" & _
                " AND prfatt.rx_numreg = princpag.rxp_numregr" & _
                " AND prfatt.rx_datreg = princpag.rxp_datregr" & _
                " WHERE rx_conto = " & lConto.ToString & _
                " AND prfatt.codditt = " & CStrSQL(strDitta) & _
                " AND (rx_flchiu = 'N' OR (rxp_datreg = " & CDataSQL(strDatreg) & _
                " AND rxp_numreg = " & lNumreg.ToString & _
                " AND rxp_rigareg = " & nRigareg.ToString & ")) AND "

                ' rx_tipork is chosen from the sign and the client flag: 'D' and client gives '2',
                ' 'D' and not client gives '3', another sign and client gives '1', otherwise '4'.
                If strSegnoImportoIn = "D" Then
                    If bIsCliIn Then
                        sql &= " rx_tipork = '2' "
                    Else
                        sql &= " rx_tipork = '3' "
                    End If
                Else
                    If bIsCliIn Then
                        sql &= " rx_tipork = '1' "
                    Else
                        sql &= " rx_tipork = '4' "
                    End If
                End If

                sql &= "GROUP BY rx_conto, rx_datreg, rx_numreg," & _
                " rx_rigareg, rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto"
                OpenRecordset(sql, , "SALDI", ds)

                '-------------------------
                'NUOVO SALDACONTOP
                'controllo se qualche fattura nel brogliaccio è stata coinvolta in altri saldaconto
                'devo togliere importo già coinvolto
                'se prima un'altra riga faceva saldaconto, ora occorre togliere l'importo
                '-------------------------

                ' lascio il conto x tutte
                ' cmq da corretto, anche x salda a 0 -> rxp_conto, cmq salda solo quelle selezionate
                rRighePrin = ds.Tables("PRINCPAG").Select("rxp_conto = " & lConto.ToString)

                For j = 0 To rRighePrin.Length - 1

                    rRigheFatt = ds.Tables("SALDI").Select("rx_conto = " & lConto.ToString & " AND rx_datdoc = " & CDataSQL(rRighePrin(j)("rxp_datdoc").ToString) & " AND rx_numdoc = " & rRighePrin(j)("rxp_numdoc").ToString & " AND rx_alfdoc = " & CStrSQL(rRighePrin(j)("rxp_alfdoc").ToString))

                    For i = 0 To rRigheFatt.Length - 1
                        ' Example: an invoice with a remainder of 1000 and a draft allocation of
                        ' 300 ends at 700. If a single SALDI row matches several allocations, each
                        ' one is subtracted in turn.
                        rRigheFatt(i)("rx_residuo") = NTSCDec(rRigheFatt(i)("rx_residuo")) - NTSCDec(rRighePrin(j)("rxp_totincpag"))
                    Next i

                Next j


                For l = 0 To ds.Tables("SALDI").Rows.Count - 1

                    ' Example: with dImporto 800, a remainder of 700 is removed. Delete only marks
                    ' a loaded row, so the index l stays aligned with the table, and the
                    ' AcceptChanges that follows drops the marked rows.
                    If NTSCDec(ds.Tables("SALDI").Rows(l)("rx_residuo")) < dImporto Then
                        ds.Tables("SALDI").Rows(l).Delete()
                    End If
                Next

                ds.Tables("SALDI").AcceptChanges()

                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads withholding notes for the given account that have flags rt_flcont = 'N', rt_avvparc =
    ''' 'S' and rt_ricfatt = 'N'. Columns are aliased to the rx_ names so SALDI has the same shape
    ''' as the invoice version. rt_progr is kept as the key. Net amount and remainder both start at
    ''' rt_7totfat, and no payments are subtracted.
    ''' </summary>
    Public Overridable Function GetSaldiNotule(ByVal strDitta As String, _
                                                ByVal lCodPerc As Integer, _
                                                ByRef ds As DataSet) As Boolean
        Dim sql As String = ""

        Try
            sql = "SELECT rt_7datnot as rx_datreg, rt_progr as rx_numreg, rt_rigareg as rx_rigareg," & _
                  " rt_7datnot as rx_datdoc, rt_7alfnot as rx_alfdoc, rt_7numnot as rx_numdoc," & _
                  " rt_7totfat as rx_netto, rt_7totfat as rx_residuo, rt_progr" & _
                  " FROM ritenut" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND rt_conto = " & lCodPerc.ToString & _
                  " AND rt_flcont = 'N'" & _
                  " AND rt_avvparc = 'S'" & _
                  " AND rt_ricfatt = 'N'" & _
                  " ORDER BY rt_7datnot, rt_7alfnot, rt_7numnot, rt_7totfat"

            OpenRecordset(sql, , "SALDI", ds)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Does the same job as GetSaldiFattureProfess, but over ritenut and pagcomp, matched by
    ''' rt_progr. It also returns a second remainder, rx_residuofatt, that is used for credit notes.
    ''' </summary>
    Public Overridable Function GetSaldiFattureRitenute(ByVal strDitta As String, _
                                                    ByVal lCodPerc As Integer, _
                                                    ByVal strSegnoImportoIn As String, _
                                                    ByRef ds As DataSet, _
                                                    ByVal dImporto As Decimal, _
                                                    ByVal strDatreg As String, _
                                                    ByVal lNumreg As Integer, ByVal nRigareg As Integer, ByVal bIsCliIn As Boolean, ByVal bIsRegIVA As Boolean, ByVal bIsNotaCred As Boolean) As Boolean
        Dim sql As String = ""
        Dim rRigheFatt() As DataRow = Nothing
        Dim rRighePag() As DataRow = Nothing
        Dim i As Integer
        Dim j As Integer = 0
        Dim l As Integer

        Try

            ' As in GetSaldiFattureProfess, SALDI takes its columns from the query while its rows
            ' come from the caller's in-memory RITENUT table, filtered by account and by rt_totdoc
            ' >= dImporto.
            If bIsRegIVA And Not bIsNotaCred Then

                sql = "SELECT rt_datreg as rx_datreg, rt_numreg as rx_numreg, rt_rigareg as rx_rigareg," & _
                " rt_datdoc as rx_datdoc, rt_alfdoc as rx_alfdoc, rt_numdoc as rx_numdoc," & _
                " rt_totdoc as rx_netto, rt_totdoc as rx_residuo, rt_progr" & _
                " FROM ritenut" & _
                " WHERE codditt = 'x-1'"
                OpenRecordset(sql, , "SALDI", ds)

                rRigheFatt = ds.Tables("RITENUT").Select("rt_conto = " & lCodPerc.ToString & " AND rt_totdoc >= " & CDblSQL(dImporto.ToString))

                For j = 0 To rRigheFatt.Length - 1
                    ds.Tables("SALDI").Rows.Add(ds.Tables("SALDI").NewRow)
                    With ds.Tables("SALDI").Rows(ds.Tables("SALDI").Rows.Count - 1)
                        .Item("rx_datreg") = rRigheFatt(j)("rt_datreg")
                        .Item("rx_numreg") = rRigheFatt(j)("rt_numreg")
                        .Item("rx_rigareg") = rRigheFatt(j)("rt_rigareg")
                        .Item("rx_datdoc") = rRigheFatt(j)("rt_datdoc")
                        .Item("rx_alfdoc") = rRigheFatt(j)("rt_alfdoc")
                        .Item("rx_numdoc") = rRigheFatt(j)("rt_numdoc")
                        .Item("rx_netto") = rRigheFatt(j)("rt_totdoc")
                        .Item("rx_residuo") = rRigheFatt(j)("rt_totdoc")
                    End With
                Next
                ds.Tables("SALDI").AcceptChanges()

                Return True

            Else

                ' The first SELECT subtracts the pagcomp payments of every other registration (or
                ' keeps rows with no payment at all) from rt_totdoc and from rt_7totfat. Example:
                ' a total of 500 with 200 paid elsewhere gives rx_residuo 300.
                sql = "SELECT rt_progr, rt_datreg as rx_datreg, rt_numreg as rx_numreg, rt_rigareg as rx_rigareg," & _
                " rt_datdoc as rx_datdoc, rt_alfdoc as rx_alfdoc, rt_numdoc as rx_numdoc," & _
                " rt_totdoc as rx_netto, rt_totdoc - isnull(sum(rtp_imppag), 0) as rx_residuo," & _
                " rt_7totfat - isnull(sum(rtp_7totfat), 0) as rx_residuofatt" & _
                " FROM ritenut LEFT JOIN pagcomp ON ritenut.codditt  = pagcomp.codditt" & _
                " AND ritenut.rt_progr = pagcomp.rtp_progr" & _
                " WHERE ritenut.codditt = " & CStrSQL(strDitta) & _
                " AND rt_conto = " & lCodPerc.ToString & _
                " AND (not (rtp_datreg = " & CDataSQL(strDatreg) & _
                " AND rtp_numreg = " & lNumreg.ToString & ")" & _
                " OR rtp_datreg is null) "

                ' Sign filter on rt_7totfat: 'D' with client keeps negative totals, 'D' with not
                ' client keeps positive ones, and any other sign reverses both.
                If strSegnoImportoIn = "D" Then
                    sql &= IIf(bIsCliIn, " AND rt_7totfat < 0 ", " AND rt_7totfat > 0 ").ToString
                Else
                    sql &= IIf(bIsCliIn, " AND rt_7totfat > 0 ", " AND rt_7totfat < 0 ").ToString
                End If

                ' HAVING drops documents already fully paid by other registrations. A document
                ' with no payments yields a null sum and is still kept.
                sql &= "GROUP BY rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc," & _
                " rt_alfdoc, rt_numdoc, rt_totdoc, rt_conto, rt_7totfat" & _
                " HAVING rt_totdoc - sum(rtp_imppag) > 0 OR sum(rtp_imppag) is null "

                ' The second SELECT adds the documents that have a payment in this registration,
                ' with no check on the remainder. Its remainder subtracts only this registration's
                ' payments. UNION also removes duplicate rows between the two result sets.
                sql &= "UNION "

                sql &= "SELECT rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc," & _
                        " rt_alfdoc, rt_numdoc, rt_totdoc, rt_totdoc - isnull(sum(rtp_imppag), 0)," & _
                        " rt_7totfat - isnull(sum(rtp_7totfat), 0)" & _
                        " FROM ritenut INNER JOIN pagcomp ON ritenut.codditt  = pagcomp.codditt" & _
                        " AND ritenut.rt_progr = pagcomp.rtp_progr" & _
                        " WHERE ritenut.codditt = " & CStrSQL(strDitta) & _
                        " AND rt_conto = " & lCodPerc.ToString & _
                        " AND rtp_datreg = " & CDataSQL(strDatreg) & _
                        " AND rtp_numreg = " & lNumreg.ToString
                If strSegnoImportoIn = "D" Then
                    sql &= IIf(bIsCliIn, " AND rt_7totfat < 0 ", " AND rt_7totfat > 0 ").ToString
                Else
                    sql &= IIf(bIsCliIn, " AND rt_7totfat > 0 ", " AND rt_7totfat < 0 ").ToString
                End If

                sql &= "GROUP BY rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc," & _
                " rt_alfdoc, rt_numdoc, rt_totdoc, rt_conto, rt_7totfat "


                OpenRecordset(sql, , "SALDI", ds)


                '-------------------------
                'NUOVO SALDACONTOP
                'controllo se qualche fattura nel brogliaccio è stata coinvolta in altri saldaconto
                'devo togliere importo già coinvolto
                'se prima un'altra riga faceva saldaconto, ora occorre togliere l'importo
                '-------------------------
                rRighePag = ds.Tables("PAGCOMP").Select("rtp_conto = " & lCodPerc.ToString & _
                                                         " AND rtp_datreg = " & CDataSQL(strDatreg) & _
                                                         " AND rtp_numreg = " & lNumreg.ToString & _
                                                         " AND rtp_rigareg <> " & nRigareg.ToString)

                For j = 0 To rRighePag.Length - 1

                    ' SALDI rows are matched by rt_progr, which the query kept as the first
                    ' column.
                    rRigheFatt = ds.Tables("SALDI").Select("rt_progr = " & rRighePag(j)("rtp_progr").ToString)

                    For i = 0 To rRigheFatt.Length - 1
                        rRigheFatt(i)("rx_residuo") = NTSCDec(rRigheFatt(i)("rx_residuo")) - NTSCDec(rRighePag(j)("rtp_imppag"))
                    Next i

                Next j

                For l = 0 To ds.Tables("SALDI").Rows.Count - 1
                    ' A credit note is judged on rx_residuofatt and any other document on
                    ' rx_residuo. The row-marking behaviour of Delete described for the invoice
                    ' version also holds here.
                    If bIsNotaCred Then
                        If NTSCDec(ds.Tables("SALDI").Rows(l)("rx_residuofatt")) < dImporto Then
                            ds.Tables("SALDI").Rows(l).Delete()
                        End If
                    Else
                        If NTSCDec(ds.Tables("SALDI").Rows(l)("rx_residuo")) < dImporto Then
                            ds.Tables("SALDI").Rows(l).Delete()
                        End If
                    End If
                Next

                ds.Tables("SALDI").AcceptChanges()

                Return True

            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns the distinct VAT codes on the VAT movements of one registration that have mi_indetr
    ''' = 0. GROUP BY acts as DISTINCT.
    ''' </summary>
    Public Overridable Function GetCodivaInFattura(ByVal strDitta As String, _
                                                ByVal strDatreg As String, _
                                                ByVal lNumreg As Integer, _
                                                ByRef dttTmp As DataTable) As Boolean
        Dim sql As String = ""

        Try

            sql = "SELECT mi_codiva FROM moviva WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND mi_indetr = 0 " & _
                  " AND mi_datreg = " & CDataSQL(strDatreg) & _
                  " AND mi_numreg = " & lNumreg & _
                  " GROUP BY mi_codiva"

            ' Clear empties the table the caller passed in. The ByRef parameter is then pointed at
            ' the new table returned by OpenRecordset.
            dttTmp.Clear()

            dttTmp = OpenRecordset(sql)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the given movusat code has a type 'V' movement linked to any registration
    ''' line other than this one (strDatreg, lNumreg, nRiga). TOP 1 is enough because only existence
    ''' matters.
    ''' </summary>
    Public Overridable Function IsUsatCedutoInAltraReg(ByVal strDitta As String, _
                                                       ByVal strDatreg As String, _
                                                       ByVal lNumreg As Integer, _
                                                       ByVal nRiga As Integer, _
                                                       ByVal nCodUsat As Integer) _
                                                       As Boolean
        Dim sql As String = ""
        Dim dttMovUsat As New DataTable

        Try

            sql = "SELECT top 1 mu_codusat FROM movusat WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND mu_codusat = " & nCodUsat.ToString & _
                  " AND mu_tipmov = 'V'" & _
                  " AND not (mu_datregr = " & CDataSQL(strDatreg) & _
                  " AND mu_numregr = " & lNumreg.ToString & _
                  " AND mu_rigaregr = " & nRiga.ToString & ")"

            dttMovUsat = OpenRecordset(sql)

            ' The temporary table is cleared on both the found and not-found paths before
            ' returning.
            If dttMovUsat.Rows.Count > 0 Then
                dttMovUsat.Clear()
                Return True
            End If

            dttMovUsat.Clear()
            Return False

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns every movusat column and row for the given code in the company through the ByRef
    ''' parameter, which replaces the caller's reference.
    ''' </summary>
    Public Overridable Function GetMovusat(ByVal strDitta As String, _
                                            ByVal nCodUsat As Integer, _
                                            ByRef dttOut As DataTable) As Boolean
        Dim sql As String = ""
        Dim ex As Exception

        Try

            sql = "SELECT * FROM movusat WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND mu_codusat = " & nCodUsat.ToString

            dttOut = OpenRecordset(sql)

            Return True

        Catch ex
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Decrements the tabregb counter only when its current value equals lNumreg on that date.
    ''' Example: counter 57 and lNumreg 57 gives 56. With lNumreg 55 no row matches and nothing
    ''' changes, and the method still returns True.
    ''' </summary>
    Public Overridable Function AnnullaTabregb(ByVal strDitta As String, _
                                                ByVal strDatreg As String, _
                                                ByVal lNumreg As Integer) As Boolean
        Dim sql As String = ""

        Try

            sql = "UPDATE tabregb" & _
                  " SET tb_regbnum = tb_regbnum - 1 " & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND tb_regbdata = " & CDataSQL(strDatreg) & _
                  " AND tb_regbnum = " & lNumreg.ToString

            Execute(sql)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads every scaden column plus display descriptions for the partite listed in dttIn. With an
    ''' empty dttIn it returns True at once and leaves dttOut untouched.
    ''' </summary>
    Public Overridable Function SaldaScadenzeGetScadenzeSaldate(ByVal strDitta As String, _
                                                                ByRef dttIn As DataTable, _
                                                                ByRef dttOut As DataTable) As Boolean
        Dim sql As String = ""
        Dim dttColNames As New DataTable
        Dim drRow As DataRow
        Dim i As Integer
        Dim strColName As String = ""

        Try

            If dttIn.Rows.Count = 0 Then
                Return True
            End If

            ' The column list comes from the SCADEN structure, so the SELECT and GROUP BY follow
            ' whatever columns the table has.
            GetTableStructure("SCADEN", False, dttColNames)

            For i = 0 To dttColNames.Columns.Count - 1
                ' Each name gets a trailing ", ", which lets the literal 'N' follow in the SELECT
                ' and the first description follow in the GROUP BY.
                strColName &= "scaden." & dttColNames.Columns(i).Caption & ", "
            Next

            sql = "SELECT " & strColName & " 'N' as xx_abbuono, " & _
                  " anagra.an_descr1 as xx_conto, anagracontrop.an_descr1 as xx_controp," & _
                  " tb_despaga as xx_codpaga, " & _
                  " tb_descage as xx_codcage, co_descr1 as xx_commeca," & _
                  " tb_desbanc as xx_codbanc, dd_nomdest as xx_coddest, " & _
                  " 0 as xx_selscad "

            ' The INNER JOINs keep only rows of scaden that have a matching prinot row and an
            ' anagra account. The LEFT JOINs only add descriptions and may leave them null.
            sql &= " FROM (((((((scaden" & _
                  " INNER JOIN prinot ON scaden.codditt = prinot.codditt AND " & _
                  " scaden.sc_conto = prinot.pn_conto AND " & _
                  " scaden.sc_annpar = prinot.pn_annpar AND " & _
                  " scaden.sc_alfpar = prinot.pn_alfpar AND " & _
                  " scaden.sc_numpar = prinot.pn_numpar) " & _
                  " INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " & _
                  " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
                  " LEFT JOIN anagra as anagracontrop ON scaden.codditt = anagracontrop.codditt AND scaden.sc_controp = anagracontrop.an_conto) " & _
                  " LEFT JOIN tabcage ON scaden.codditt = tabcage.codditt AND scaden.sc_codcage = tabcage.tb_codcage) " & _
                  " LEFT JOIN commess ON scaden.codditt = commess.codditt AND scaden.sc_commeca = commess.co_comme) " & _
                  " LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc) " & _
                  " LEFT JOIN destdiv ON scaden.codditt = destdiv.codditt AND scaden.sc_conto = destdiv.dd_conto AND scaden.sc_coddest = destdiv.dd_coddest "


            sql &= " WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND ("

            ' Each input row adds one bracketed condition on account, year, alpha and number,
            ' joined by OR.
            For Each drRow In dttIn.Rows

                sql &= "( sc_conto = " & NTSCInt(drRow.Item("sc_conto")).ToString & _
                       " AND   sc_annpar = " & NTSCInt(drRow.Item("sc_annpar")).ToString & _
                       " AND   sc_alfpar = " & CStrSQL(drRow.Item("sc_alfpar").ToString) & _
                       " AND   sc_numpar = " & NTSCInt(drRow.Item("sc_numpar")).ToString & " ) OR "

            Next

            ' Substring removes the final " OR " (4 characters) before the bracket is closed.
            ' Grouping by every scaden column plus the descriptions folds the duplicates that the
            ' prinot join can produce.
            sql = sql.Substring(0, sql.Length - 4) & ") GROUP BY " & strColName & " anagra.an_descr1," & _
                  " anagracontrop.an_descr1, tb_despaga, " & _
                  " tb_descage, co_descr1," & _
                  " tb_desbanc, dd_nomdest "

            dttOut = OpenRecordset(sql)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        Finally
            ' The structure table is cleared whether or not the query succeeded.
            dttColNames.Clear()
        End Try

    End Function
    ''' <summary>
    ''' Returns the latest tb_udatreg recorded in tabduri for the year and one register (type and
    ''' number), or two registers when strTregiva2 is not blank. If nothing matches, it returns the
    ''' date built from "01/01/1900".
    ''' </summary>
    Public Overridable Function CheckDatregIVA(ByVal strDitta As String, _
                                               ByVal strTregiva1 As String, _
                                               ByVal strTregiva2 As String, _
                                               ByVal nAnno As Integer, _
                                               ByVal nRegiva1 As Integer, _
                                               ByVal nRegiva2 As Integer) As String
        Dim sql As String = ""
        Dim dttIva As New DataTable
        Dim strMaxData As String = IntSetDate("01/01/1900")

        Try

            ' The opening "((" is closed in one of two ways: by the second register's ")" plus the
            ' outer ")", or by a single ")" when only one register is given.
            sql = "SELECT TOP 1 tb_udatreg FROM tabduri " & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND ((tb_anno = " & nAnno & _
                  " AND tb_utipreg = " & CStrSQL(strTregiva1) & " " & _
                  " AND tb_unumreg = " & nRegiva1 & ")"

            If Trim(strTregiva2) <> "" Then
                sql = sql & " OR (tb_anno = " & nAnno & _
                            " AND tb_utipreg = " & CStrSQL(strTregiva2) & " " & _
                            " AND tb_unumreg = " & nRegiva2 & "))"
            Else
                sql = sql + ")"
            End If
            ' Sorting descending with TOP 1 returns the largest date.
            sql = sql + " ORDER BY tb_udatreg DESC "

            dttIva = OpenRecordset(sql)
            If dttIva.Rows.Count > 0 Then
                ' NTSCDate converts the stored value before it is turned into the returned string.
                strMaxData = NTSCDate(dttIva.Rows(0).Item("tb_udatreg")).ToString
            End If
            dttIva.Clear()
            Return strMaxData

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sql, oApp.InfoError))
        End Try

    End Function

End Class
