' Builds SQL text for the order header table testord and the tables keyed to it, runs it, and
' either returns rows or removes an order. SelezionaOrdini and SelezionaPreventivi fill a DataSet
' table named TESTORD. The other methods take such a DataSet plus a row index, read that row
' through Tables("TESTORD").Rows(i), and use its td_anno, td_serie and td_numord as the order key.
' Each method returns True when it finishes; on any failure it throws NTSException built from the
' exception and the last SQL text composed.
Imports System.Data.Common
''' <summary>
''' All SQL is assembled as text: string literals go through CLN__STD.CStrSQL, dates through
''' CDataSQL, DataRow values through NTSCInt, and Integer parameters are concatenated directly.
''' </summary>
Public Class CLDORCAOR
    Inherits CLD__BASE

    ' Se bFat = TRUE ciclo sulle righe dei documenti contabili legati alle righe delle bolle
    ' Se bFat = FALSE ciclo direttamente sulle righe delle bolle
    Public Overridable Function SelezionaOrdini(ByVal strDitta As String, ByVal bFat As Boolean, _
                                                ByVal strWhere As String, ByVal strSerie As String, _
                                                ByVal strDatord As String, ByVal ldanumord As Integer, _
                                                ByVal lAnumord As Integer, ByVal lanno As Integer, _
                                                ByRef ds As DataSet) As Boolean
        ' Returns in ds the orders of strDitta whose td_flevas is "S" and whose td_datord is not
        ' later than strDatord, narrowed by strWhere and by the optional series, number range and
        ' year. strSQLMain is declared before Try so the Catch can report whatever text was built
        ' when the failure happened.
        Dim strSQLMain As String = ""

        Try
            ' With bFat, testord is inner joined to the movmag lines that point back to it through
            ' mm_ortipo, mm_oranno, mm_orserie and mm_ornum, plus their testmag header and tabtpbf
            ' record. There is no DISTINCT, so an order is returned once per matching movement
            ' line, and an order with no such line is left out.
            If bFat = True Then
                strSQLMain = "SELECT testord.* FROM testord " & _
                             "INNER JOIN ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_numdoc = movmag.mm_numdoc)" & _
                             " INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf)" & _
                             " ON testord.codditt = movmag.codditt AND testord.td_numord = movmag.mm_ornum AND testord.td_serie = movmag.mm_orserie AND testord.td_anno = movmag.mm_oranno AND testord.td_tipork = movmag.mm_ortipo WHERE testord.codditt = " & CLN__STD.CStrSQL(strDitta)

                ' valuta anche le righe di DDT collegate con doc non fatturabili
                strSQLMain = strSQLMain & " AND ((testmag.tm_flfatt = " & CLN__STD.CStrSQL("S") & _
                             " AND tabtpbf.tb_flresocl <> " & _
                             CLN__STD.CStrSQL("N") & ") OR " & _
                             "(testmag.tm_flfatt <> " & CLN__STD.CStrSQL("S") & _
                             " AND tabtpbf.tb_flresocl = " & _
                             CLN__STD.CStrSQL("N") & ")) AND testord.td_flevas = " & CLN__STD.CStrSQL("S") & _
                             " AND testord.td_datord <= " & _
                             CLN__STD.CDataSQL(strDatord) & _
                             " AND " & strWhere
            Else
                ' Without bFat, the same td_flevas, date and strWhere conditions apply to testord
                ' alone, so no movement line is required for an order to be returned.
                strSQLMain = "SELECT * FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
                strSQLMain = strSQLMain & " AND testord.td_flevas = " & CLN__STD.CStrSQL("S") & _
                             " AND testord.td_datord <= " & CLN__STD.CDataSQL(strDatord) & _
                             " AND " & strWhere

            End If


            ' An empty strSerie means any series.
            If strSerie <> "" Then
                strSQLMain = strSQLMain & " AND td_serie = " & CLN__STD.CStrSQL(strSerie)
            End If

            ' The pair 0 and 999999999 means no range. The filter is added as soon as either bound
            ' differs. For example, 0 and 500 give "td_numord BETWEEN 0 AND 500", and 10 and
            ' 999999999 give "BETWEEN 10 AND 999999999".
            If ldanumord <> 0 Or lAnumord <> 999999999 Then
                strSQLMain = strSQLMain & " AND td_numord BETWEEN " & ldanumord & " AND " & lAnumord
            End If

            ' A year of 0 means any year.
            If lanno <> 0 Then
                strSQLMain = strSQLMain & " AND td_anno = " & lanno
            End If

            ' The caller's ds is replaced. Its table is named TESTORD, the name the other methods
            ' look up.
            ds = OpenRecordset(strSQLMain, , "TESTORD")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns in ds the testord rows of type "Q" for strDitta dated up to strDatord, with optional
    ''' series, number range and year. Unlike SelezionaOrdini, it has no td_flevas condition and no
    ''' caller-supplied WHERE text.
    ''' </summary>
    Public Overridable Function SelezionaPreventivi(ByVal strDitta As String, ByVal strDatord As String, _
                                                    ByVal strSerie As String, ByVal lDanumord As Integer, _
                                                    ByVal lAnumord As Integer, ByVal lanno As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        Dim strSQLMain As String = ""

        Try
            strSQLMain = "SELECT * FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND testord.td_datord <= " & CLN__STD.CDataSQL(strDatord)
            strSQLMain = strSQLMain & " AND td_tipork = " & CLN__STD.CStrSQL("Q")


            If strSerie <> "" Then
                strSQLMain = strSQLMain & " AND td_serie = " & CLN__STD.CStrSQL(strSerie)
            End If

            ' The range is added only when the lower bound is positive or the upper bound is below
            ' 999999999. So 0 or a negative lower bound together with 999999999 adds nothing,
            ' while 5 and 999999999 give "BETWEEN 5 AND 999999999".
            If lDanumord > 0 Or lAnumord < 999999999 Then
                strSQLMain = strSQLMain & " AND td_numord BETWEEN " & lDanumord & " AND " & lAnumord
            End If

            ' A year of 0 means any year.
            If lanno <> 0 Then
                strSQLMain = strSQLMain & " AND td_anno = " & lanno
            End If

            ds = OpenRecordset(strSQLMain, , "TESTORD")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function

    ' Per selezionare il movimento che mi ha generato la riga
    Public Overridable Function SelezionaDatiPrev(ByVal strDitta As String, ByVal strTipoRk As String, _
                                                  ByVal dsTmp As DataSet, ByVal i As Integer, ByRef ds As DataSet) As Boolean
        ' Finds the warehouse documents whose movement lines reference order row i of dsTmp and
        ' returns only their tm_tipork in a TESTMAG table. The type in the key comes from
        ' strTipoRk, not from the row's td_tipork, while year, series and number come from the
        ' row. An empty table means no such document exists.
        Dim strSQLMain As String = ""

        Try
            Dim myRow As System.Data.DataRow
            ' An index outside the table raises here and reaches the caller as NTSException with
            ' an empty SQL text.
            myRow = dsTmp.Tables("TESTORD").Rows(i)

            strSQLMain = "SELECT tm_tipork FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork " & _
                         " AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_numdoc = movmag.mm_numdoc)" & _
                         " INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf) WHERE tabtpbf.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Both flags are negated here: tm_flfatt must differ from "S" and tb_flresocl from
            ' "N". SelezionaOrdini's join accepts neither of its two cases in this combination.
            strSQLMain = strSQLMain & " AND tm_flfatt <> " & CLN__STD.CStrSQL("S") & " AND tabtpbf.tb_flresocl <> " & _
                         CLN__STD.CStrSQL("N") & " AND mm_oranno = " & CLN__STD.NTSCInt(myRow("td_anno"))
            strSQLMain = strSQLMain & " AND mm_ortipo = " & CLN__STD.CStrSQL(strTipoRk)
            strSQLMain = strSQLMain & " AND mm_orserie = " & CLN__STD.CStrSQL(myRow("td_serie"))
            strSQLMain = strSQLMain & " AND mm_ornum = " & CLN__STD.NTSCInt(myRow("td_numord"))

            myRow = Nothing

            ' One row comes back per matching movement line, so a document with several lines
            ' repeats its tm_tipork.
            ds = OpenRecordset(strSQLMain, , "TESTMAG")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function

    ' Per selezionare i dati della commessa generata
    Public Overridable Function SelezionaDatiHY(ByVal strDitta As String, ByVal dsTmp As DataSet, ByVal i As Integer, ByRef ds As DataSet) As Boolean
        ' Fetches into ds the testord rows of type "H" that share year, series and number with row
        ' i of dsTmp. Only the type differs from the source row. An empty TESTORD table means no
        ' matching order exists.
        Dim strSQLMain As String = ""

        Try
            Dim myRow As System.Data.DataRow
            myRow = dsTmp.Tables("TESTORD").Rows(i)

            strSQLMain = "SELECT * FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            strSQLMain = strSQLMain & " AND td_tipork = " & CLN__STD.CStrSQL("H") & _
                         " AND td_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                         " AND td_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                         " AND td_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))
            myRow = Nothing

            ds = OpenRecordset(strSQLMain, , "TESTORD")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Removes order row i of dsTest inside one transaction. Movement, movprb and lavcent rows that
    ''' reference the order are detached rather than deleted, and the order's own dependent rows and
    ''' header are deleted. Every WHERE uses strTipoRk as the type, with year, series and number
    ''' taken from the row.
    ''' </summary>
    Public Overridable Function ElabNoPreventivo(ByVal strDitta As String, ByRef dsTest As DataSet, _
                                            ByVal i As Integer, ByVal strTipoRk As String, ByVal bModuloTCO As Boolean) As Boolean

        Dim strSQLMain As String = ""
        Dim dbc As System.Data.Common.DbConnection = Nothing

        Try
            ' ApriTrans must follow ApriDB and come before the first Execute. Every Execute passes
            ' dbc so all statements run on that connection.
            dbc = ApriDB()
            ApriTrans(dbc)

            Dim myRow As System.Data.DataRow
            myRow = dsTest.Tables("TESTORD").Rows(i)

            ' Movement lines that reference this order stay in place. Their order type and series
            ' become a blank, and their year, number and line become 0. mm_qtadisimp,
            ' mm_coldisimp, mm_valdisimp and mm_valdisimpv are zeroed, and mm_salcon becomes "C".
            strSQLMain = "UPDATE movmag SET mm_ortipo = " & CLN__STD.CStrSQL(" ") & _
                        ", mm_oranno = 0, mm_orserie = " & CLN__STD.CStrSQL(" ") & ", mm_ornum = 0, mm_orriga = 0" & _
                        ", mm_qtadisimp = 0, mm_coldisimp = 0, mm_valdisimp = 0, mm_salcon = " & CLN__STD.CStrSQL("C") & _
                        ", mm_valdisimpv = 0" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mm_ortipo = " & CLN__STD.CStrSQL(strTipoRk) & _
                        " AND mm_oranno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                        " AND mm_orserie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                        " AND mm_ornum = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' A second pass covers "A" lines that carry the order number in mm_commen with
            ' mm_ornum already 0. The first update could not match these, and any line it did
            ' touch now has a blank mm_ortipo, so it is not matched again. mm_commen is reset to 0
            ' as well.
            strSQLMain = "UPDATE movmag SET mm_ortipo = " & CLN__STD.CStrSQL(" ") & _
                        ", mm_oranno = 0, mm_orserie = " & CLN__STD.CStrSQL(" ") & _
                        ", mm_commen = 0, mm_orriga = 0" & _
                        ", mm_qtadisimp = 0, mm_coldisimp = 0, mm_valdisimp = 0, mm_salcon = " & CLN__STD.CStrSQL("C") & _
                        ", mm_valdisimpv = 0" & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mm_tipork = " & CLN__STD.CStrSQL("A") & _
                        " AND mm_ortipo = " & CLN__STD.CStrSQL(strTipoRk) & _
                        " AND mm_oranno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                        " AND mm_orserie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                        " AND mm_ornum = 0 " & _
                        " AND mm_commen = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' Same detachment for movprb, which uses the same column names as movmag.
            strSQLMain = "UPDATE movprb SET mm_ortipo = " & CLN__STD.CStrSQL(" ") & _
                            ", mm_oranno = 0, mm_orserie = " & CLN__STD.CStrSQL(" ") & _
                            ", mm_ornum = 0, mm_orriga = 0, mm_qtadisimp = 0, mm_coldisimp = 0" & _
                            ", mm_valdisimp = 0, mm_salcon = " & CLN__STD.CStrSQL("C") & ", mm_valdisimpv = 0" & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mm_ortipo = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND mm_oranno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mm_orserie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mm_ornum = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' Rows of assris and attivit keyed by the order's type, year, series and number are
            ' deleted outright, not detached.
            strSQLMain = "DELETE FROM assris WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND as_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND as_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND as_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND as_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM attivit WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND at_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND at_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND at_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND at_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' lavcent rows are kept; only their order reference is cleared, including lce_orriga
            ' and lce_orfase.
            strSQLMain = "UPDATE lavcent SET lce_ortipo = " & CLN__STD.CStrSQL(" ") & _
                            ", lce_oranno = 0, lce_orserie = " & CLN__STD.CStrSQL(" ") & _
                            ", lce_ornum = 0, lce_orriga = 0, lce_orfase = 0 WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND lce_ortipo = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND lce_oranno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND lce_orserie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND lce_ornum = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' From here on each statement deletes rows keyed to the order. reincpag and movords
            ' hold the order number in mmp_numdoc and mos_numdoc rather than in a numord column.
            strSQLMain = "DELETE FROM reincpag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mmp_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND mmp_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mmp_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mmp_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM keyord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND ko_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND ko_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND ko_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND ko_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM movords WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mos_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND mos_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mos_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mos_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' movordtc is touched only when bModuloTCO is True; otherwise any such rows stay.
            If bModuloTCO = True Then
                strSQLMain = "DELETE FROM movordtc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND mo_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                                " AND mo_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                                " AND mo_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                                " AND mo_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

                Execute(strSQLMain, , dbc)
            End If

            ' Detail rows in movord and testords are deleted before the header.
            strSQLMain = "DELETE FROM movord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mo_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND mo_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mo_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mo_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM testords WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND tds_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND tds_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND tds_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND tds_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' The testord header goes last, after every table keyed by the same type, year, series
            ' and number has been handled.
            strSQLMain = "DELETE FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND td_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                            " AND td_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND td_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND td_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            myRow = Nothing

            ' Reached only when every statement ran without raising. dsTest itself is not changed,
            ' so its row i still holds the values of the deleted order.
            ChiudiTrans()
            dbc.Close()

            Return True

        Catch ex As Exception
            ' The SQL passed to GestError is the statement being built or run when the error
            ' occurred, which identifies the failing step.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function


    ''' <summary>
    ''' Deletes order row i of dsTest and its dependent rows in one transaction, like
    ''' ElabNoPreventivo. Here the type in every WHERE is the row's own td_tipork, and no movmag,
    ''' movprb or lavcent rows are detached. assris and attivit are not deleted either.
    ''' </summary>
    Public Overridable Function ElabPreventivo(ByVal strDitta As String, ByRef dsTest As DataSet, _
                                                ByVal i As Integer, ByVal strTipoRk As String, ByVal bModuloTCO As Boolean) As Boolean

        Dim strSQLMain As String = ""
        Dim dbc As System.Data.Common.DbConnection = Nothing

        Try
            dbc = ApriDB()
            ApriTrans(dbc)

            Dim myRow As System.Data.DataRow
            myRow = dsTest.Tables("TESTORD").Rows(i)

            ' Deletion starts with reincpag and moves through the detail tables toward the header.
            strSQLMain = "DELETE FROM reincpag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mmp_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND mmp_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mmp_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mmp_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM keyord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND ko_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND ko_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND ko_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND ko_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM movords WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mos_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND mos_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mos_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mos_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' movordtc is deleted only when bModuloTCO is True.
            If bModuloTCO = True Then
                strSQLMain = "DELETE FROM movordtc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND mo_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                                " AND mo_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                                " AND mo_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                                " AND mo_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

                Execute(strSQLMain, , dbc)
            End If

            strSQLMain = "DELETE FROM movord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mo_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND mo_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND mo_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND mo_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))
            Execute(strSQLMain, , dbc)

            strSQLMain = "DELETE FROM testords WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND tds_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND tds_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND tds_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND tds_numdoc = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            ' The header row is deleted last, after every table keyed to the order.
            strSQLMain = "DELETE FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND td_tipork = " & CLN__STD.CStrSQL(myRow("td_tipork")) & _
                            " AND td_anno = " & CLN__STD.NTSCInt(myRow("td_anno")) & _
                            " AND td_serie = " & CLN__STD.CStrSQL(myRow("td_serie")) & _
                            " AND td_numord = " & CLN__STD.NTSCInt(myRow("td_numord"))

            Execute(strSQLMain, , dbc)

            myRow = Nothing

            ' Reached only after all deletes succeeded. The connection is closed after
            ' ChiudiTrans.
            ChiudiTrans()
            dbc.Close()

            Return True

        Catch ex As Exception
            ' The message carries the last SQL text built, so it names the delete that failed.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQLMain, oApp.InfoError))

        End Try

    End Function

End Class
