' Unit costs for an article and phase are derived from warehouse data: last purchase cost, last
' cost with accessory charges, average cost from an initial balance plus later movements, and the
' stock and load movements used for FIFO pricing. Movement queries join movmag to keymag on
' company, type, year, series, number and row, then to the causale table tabcaum and the warehouse
' table tabmaga. Most methods only build SQL, run it with OpenRecordset against DBTIPO.DBAZI and
' hand the DataSet back through ds, leaving the arithmetic to the caller. LeggiCostoMedioGlobale
' runs its own two reads and computes the cost itself. The company comes from dttPar "strDitta",
' and the average-cost windows start after the date held in "strUlap".
Imports System.Data.Common
Partial Public Class CLDDWGEND
    Inherits CLD__BASE

#Region " CLDDWGEND methods "



    'Valore dell'ultimo acquisto
    Public Overridable Function LeggiUltCos(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                             ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                             ByRef ds As DataSet) As Boolean
        ' Declared outside the Try so the Catch can pass whatever query text was built to
        ' GestError; it stays empty if the failure happens before the assignment.
        Dim strSQL As String = ""

        ' Only causali with tb_ultcos = 'S' count, and warehouses flagged 'C' or 'X' in tb_flclavo
        ' are excluded. The nonzero quantity and value filters keep the division defined. Sorting
        ' by date descending makes TOP 1 the newest movement on or before dtDatMov. On the same
        ' date, rows are ordered by km_tipork ascending, then series, number and row descending.
        ' For example, value 150 and quantity 10 gives a cost of 15.
        Try

            '------------------------------------------------------
            strSQL = "SELECT TOP 1 (mm_valore / mm_quant) As Costo FROM ((movmag INNER JOIN keymag" & _
            " ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
            " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
            " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
            " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale)" & _
            " INNER JOIN tabmaga ON tabmaga.codditt = keymag.codditt" & _
            " AND tabmaga.tb_codmaga = keymag.km_magaz" & _
            " WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
            " AND km_codart = " & CStrSQL(strCodart) & _
            " AND km_fase = " & nFase & " AND tb_ultcos = 'S' AND mm_quant <> 0 AND mm_valore <> 0" & _
            " AND tb_flclavo <> 'C' AND tb_flclavo <> 'X' " & _
            " AND km_aammgg <= " & CDataSQL(dtDatMov) & _
            " ORDER BY km_aammgg DESC, km_tipork, km_anno, km_serie DESC, km_numdoc DESC, km_riga DESC"
            '------------------------------------------------------------------------------


            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG")
            ' True is returned even when no movement qualifies, so callers must check the row
            ' count of the "MOVMAG" table in ds before reading Costo.
            Return True
        Catch ex As Exception
            ' Any failure is rethrown as NTSException, built by GestError with the failing SQL
            ' attached.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    'Valore dell'ultimo acquisto compreso di spese accessori
    Public Overridable Function LeggiUltCosOneriAcc(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                             ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                             ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' Same filters and ordering as LeggiUltCos, but the numerator adds mm_numpac and mm_numpex
        ' to the movement value. For example, value 150, 5 and 5 over quantity 10 gives 16.
        ' Because the filter tests only mm_valore <> 0, a row with zero value but nonzero extra
        ' charges is still skipped.
        Try

            '------------------------------------------------------

            '+ costi accessori
            strSQL = "SELECT TOP 1 ((mm_valore + mm_numpac + mm_numpex) / mm_quant) As Costo FROM ((movmag INNER JOIN keymag" & _
            " ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
            " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
            " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
            " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale)" & _
            " INNER JOIN tabmaga ON tabmaga.codditt = keymag.codditt" & _
            " AND tabmaga.tb_codmaga = keymag.km_magaz" & _
            " WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
            " AND km_codart = " & CStrSQL(strCodart) & _
            " AND km_fase = " & nFase & " AND tb_ultcos = 'S' AND mm_quant <> 0 AND mm_valore <> 0" & _
            " AND tb_flclavo <> 'C' AND tb_flclavo <> 'X' " & _
            " AND km_aammgg <= " & CDataSQL(dtDatMov) & _
            " ORDER BY km_aammgg DESC, km_tipork, km_anno, km_serie DESC, km_numdoc DESC, km_riga DESC"


            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG")
            ' An empty "MOVMAG" table in ds means no qualifying purchase; the caller has to handle
            ' that case.
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    'Commessa N 20110095
    Public Overridable Function LeggiCostoMedioGetArtdef(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                             ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                             ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' The average comes straight from the stored initial value divided by the stored initial
        ' quantity in artdefx. The adx_lgiaini <> 0 filter avoids division by zero, so a zero
        ' quantity yields no row rather than an error.
        Try

            '------------------------------------------------------
            strSQL = "SELECT (adx_lvgiaini / adx_lgiaini) AS Costo FROM artdefx" & _
            " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
            " AND adx_codart = " & CStrSQL(strCodart) & _
            " AND adx_fase = " & nFase & _
            " AND adx_lgiaini <> 0"
            '------------------------------------------------------------------------------
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTDEFX")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Returns one aggregate row with no cost computed: the caller divides Vqtalif by Qtalif. The
    ''' window runs from the day after strUlap through dtDatMov inclusive. Quantities are weighted
    ''' by the causale's tb_valoriz and values, including extra charges, by tb_vvaloriz. With no
    ''' matching movements, SQL SUM gives NULL rather than zero.
    ''' </summary>
    Public Overridable Function LeggiCostoMedioGetMovmag(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                             ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                             ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            '------------------------------------------------------
            strSQL = "SELECT Sum(mm_quant * tb_valoriz) As Qtalif, Sum((mm_valore + mm_numpac + mm_numpex) * tb_vvaloriz) As Vqtalif " & _
             " FROM ((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
             " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
             " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
             " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale)" & _
             " INNER JOIN tabmaga ON tabmaga.codditt = keymag.codditt AND tabmaga.tb_codmaga = keymag.km_magaz" & _
             " WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
             " AND km_codart = " & CStrSQL(strCodart) & _
             " AND km_fase = " & nFase & _
             " AND tb_flclavo <> 'C' AND tb_flclavo <> 'X'" & _
             " AND km_aammgg BETWEEN " & CDataSQL(DateAdd("d", 1, LeggidttPar(dttPar, "strUlap"))) & _
             " AND " & CDataSQL(dtDatMov)
            '------------------------------------------------------------------------------
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function LeggiCostoMedioGetMovmag2(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                         ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                         ByRef ds As DataSet) As Boolean
        'Nuova gestione del costo medio
        Dim strSQL As String = ""

        Try



            ' Differs from LeggiCostoMedioGetMovmag in two ways. The weights are tb_giaini and
            ' tb_vgiaini instead of tb_valoriz and tb_vvaloriz. There is also no upper date bound,
            ' so every movement dated after strUlap is summed and dtDatMov plays no part in the
            ' filter.
            strSQL = "SELECT Sum(mm_quant * tb_giaini) As Qtalif, Sum((mm_valore + mm_numpac + mm_numpex) * tb_vgiaini) As Vqtalif " & _
             " FROM ((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
             " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
             " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
             " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale)" & _
             " INNER JOIN tabmaga ON tabmaga.codditt = keymag.codditt AND tabmaga.tb_codmaga = keymag.km_magaz" & _
             " WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
             " AND km_codart = " & CStrSQL(strCodart) & _
             " AND km_fase = " & nFase & _
             " AND tb_flclavo <> 'C' AND tb_flclavo <> 'X'" & _
             " AND km_aammgg > " & CDataSQL(LeggidttPar(dttPar, "strUlap"))

            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    'Commessa N20110096
    'Valore del costo medio annuo
    Public Overridable Function LeggiCostoMedioGlobale(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtAData As Date, _
                           ByRef dttPar As DataTable, ByRef dCosto As Decimal) As Boolean
        'Nuova gestione del costo medio
        Dim strSQL As String = ""
        ' dsRetVal is reused: it first holds the artdefx read, then it is replaced by the movement
        ' totals.
        Dim dsRetVal As New DataSet, dQtaIni As Decimal, dValIni As Decimal, dQtaITmp As Decimal, dValITmp As Decimal

        Try

            ' All accumulators are reset so that a missing row from either query adds zero. dCosto
            ' stays 0 when there is no usable quantity.
            dCosto = 0
            dQtaITmp = 0
            dValIni = 0
            dValITmp = 0
            dQtaIni = 0
            ' Initial balance: stored initial value and quantity for the article and phase. Rows
            ' with zero initial quantity are filtered out.
            strSQL = "SELECT adx_lvgiaini, adx_lgiaini FROM artdefx" & _
            " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
            " AND adx_codart = " & CStrSQL(strCodart) & _
            " AND adx_fase = " & nFase & _
            " AND adx_lgiaini <> 0"

            dsRetVal = OpenRecordset(strSQL, DBTIPO.DBAZI, "artdefx")
            ' Nested checks let a missing DataSet, table or row simply leave the initial balance
            ' at zero.
            If Not dsRetVal Is Nothing Then
                If Not dsRetVal.Tables("artdefx") Is Nothing Then
                    If dsRetVal.Tables("artdefx").Rows.Count > 0 Then
                        ' The initial value and quantity are rounded to 6 decimals through ArrDbl.
                        ' The movement sums read below are not rounded.
                        dValIni = ArrDbl(NTSCDec(dsRetVal.Tables("artdefx").Rows(0).Item("adx_lvgiaini")), 6)
                        dQtaIni = ArrDbl(NTSCDec(dsRetVal.Tables("artdefx").Rows(0).Item("adx_lgiaini")), 6)
                    End If
                End If
            End If
            ' Same weighted sums as LeggiCostoMedioGetMovmag, covering movements from the day
            ' after strUlap up to dtAData inclusive.
            strSQL = "SELECT Sum(mm_quant * tb_valoriz) As Qtalif, Sum((mm_valore + mm_numpac + mm_numpex) * tb_vvaloriz) As Vqtalif " & _
             " FROM ((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
             " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
             " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
             " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale)" & _
             " INNER JOIN tabmaga ON tabmaga.codditt = keymag.codditt AND tabmaga.tb_codmaga = keymag.km_magaz" & _
             " WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
             " AND km_codart = " & CStrSQL(strCodart) & _
             " AND km_fase = " & nFase & _
             " AND tb_flclavo <> 'C' AND tb_flclavo <> 'X'" & _
             " AND km_aammgg BETWEEN " & CDataSQL(DateAdd("d", 1, LeggidttPar(dttPar, "strUlap"))) & _
             " AND " & CDataSQL(dtAData)


            dsRetVal = OpenRecordset(strSQL, DBTIPO.DBAZI, "movmag")
            If Not dsRetVal Is Nothing Then
                If Not dsRetVal.Tables("movmag") Is Nothing Then
                    If dsRetVal.Tables("movmag").Rows.Count > 0 Then
                        dValITmp = NTSCDec(dsRetVal.Tables("movmag").Rows(0).Item("Vqtalif"))
                        dQtaITmp = NTSCDec(dsRetVal.Tables("movmag").Rows(0).Item("Qtalif"))
                    End If
                End If
            End If
            ' The division only happens when the combined quantity is nonzero. For example, an
            ' initial 10 units worth 100 plus movements of 5 units worth 80 gives (100 + 80) / (10
            ' + 5) = 12.
            If (dQtaIni + dQtaITmp) <> 0 Then
                dCosto = (dValIni + dValITmp) / (dQtaIni + dQtaITmp)
            End If
            ' True is returned whether or not a cost was found, so a zero dCosto may also mean no
            ' quantity.
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function LeggiCostoFifoGetArtdefx(ByVal strCodart As String, ByVal nFase As Integer, ByVal dtDatMov As Date, _
                                             ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                                             ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' The query text matches LeggiCostoMedioGetArtdef: initial value over initial quantity
        ' from artdefx, with rows of zero quantity excluded.
        Try

            '------------------------------------------------------
            '28/02/2013 aggiunto il campo adx_lgiaini
            '           adx_lvgiaini
            strSQL = "SELECT (adx_lvgiaini / adx_lgiaini) AS Costo FROM artdefx" & _
            " WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
            " AND adx_codart = " & CStrSQL(strCodart) & _
            " AND adx_fase = " & nFase & _
            " AND adx_lgiaini <> 0"
            '------------------------------------------------------------------------------
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTDEFX")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function CercaPrezzoFifoMovimScaricoGetArtpro( _
                        ByVal strCodart As String, ByVal nFase As Integer, _
                        ByVal nCodmaga As Integer, _
                        ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                        ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' Sums ap_esist from artpro over the article's warehouses, joined to tabmaga within the
        ' same company so the warehouse type can be filtered.
        Try

            strSQL = "SELECT Sum(artpro.ap_esist) AS somma FROM " & _
                        "tabmaga INNER JOIN ARTPRO ON tabmaga.tb_codmaga = ARTPRO.ap_magaz and tabmaga.codditt = artpro.codditt " & _
                        " WHERE ARTPRO.ap_codart= " & CStrSQL(strCodart) & " AND ARTPRO.ap_fase = " & nFase & _
                        " AND artpro.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                        " " '27/01/2010 tolto codmagaz
            'Condizione sul tipo di magazzino (tabmaga)
            If nCodmaga = -1 Then
                ' A value of -1 keeps only warehouses whose tb_flclavo is blank or 'F'.
                strSQL = strSQL + " AND (tabmaga.tb_flclavo =' ' OR tabmaga.tb_flclavo ='F')"
            ElseIf nCodmaga = -2 Then
                ' A value of -2 keeps only warehouses flagged 'C' or 'X', which are the ones
                ' excluded by the cost queries above.
                strSQL = strSQL + " AND (tabmaga.tb_flclavo ='C' OR tabmaga.tb_flclavo ='X')"

            ElseIf nCodmaga > 0 Then
                ' A positive value restricts the sum to that single warehouse. Zero, or any
                ' negative value other than -1 and -2, adds no condition, so every warehouse is
                ' summed.
                strSQL = strSQL + " and artpro.ap_magaz = " & nCodmaga & ""
            End If

            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTPRO")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function CercaPrezzoFifoMovimScaricoGetMovmag( _
                        ByVal strCodart As String, ByVal nFase As Integer, ByVal dtData As Date, _
                        ByVal nCodmaga As Integer, _
                        ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                        ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' Sums each movement's quantity multiplied by km_carscar, counting only movements strictly
        ' after dtData. Movements on dtData itself are left out. The nCodmaga filters below follow
        ' the same scheme as CercaPrezzoFifoMovimScaricoGetArtpro.
        Try
            strSQL = "SELECT Sum(mm_quant*km_carscar) AS diff " & _
                   " FROM tabmaga INNER JOIN (movmag INNER JOIN keymag ON (movmag.mm_riga = keymag.km_riga)" & _
                   " AND (movmag.mm_tipork = keymag.km_tipork)" & _
                   " AND (movmag.mm_serie = keymag.km_serie)" & _
                   " AND (movmag.mm_anno = keymag.km_anno)" & _
                   " AND (movmag.mm_numdoc = keymag.km_numdoc)" & _
                   " AND (movmag.codditt = keymag.codditt))" & _
                   " ON tabmaga.tb_codmaga = keymag.km_magaz and tabmaga.codditt = keymag.codditt " & _
                   " where km_aammgg > " & CDataSQL(dtData) & " AND keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                   " AND keymag.km_codart = " & CStrSQL(strCodart) & " AND keymag.km_fase = " & nFase & _
                   " " '16/02/2010 cambiato KEYMAG.km_flatti in km_carscar 

            'Condizione sul tipo di magazzino (tabmaga)
            If nCodmaga = -1 Then
                strSQL = strSQL + " AND (tabmaga.tb_flclavo =' ' OR tabmaga.tb_flclavo ='F')"
            ElseIf nCodmaga = -2 Then
                strSQL = strSQL + " AND (tabmaga.tb_flclavo ='C' OR tabmaga.tb_flclavo ='X')"

            ElseIf nCodmaga > 0 Then
                ' Here the single-warehouse filter is applied on keymag.km_magaz, because the
                ' movement rows carry the warehouse.
                strSQL = strSQL + " AND keymag.km_magaz = " & nCodmaga & ""
            End If

            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVMAG")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function CercaPrezzoFifoMovimScaricoGetKeymag( _
                        ByVal strCodart As String, ByVal nFase As Integer, ByVal dtData As Date, _
                        ByVal nCodmaga As Integer, _
                        ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, _
                        ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        ' Lists individual movements rather than a total: only causali with both tb_valoriz and
        ' tb_vvaloriz nonzero, and only rows with km_carscar greater than 0. The warehouse type is
        ' not filtered here.
        Try
            ' mm_quant is returned twice, the second time under the alias xx_qta, so the caller
            ' gets two columns holding the same starting quantity.
            strSQL = " SELECT keymag.km_magaz, keymag.km_carscar, keymag.km_aammgg, movmag.mm_codart, movmag.mm_quant, movmag.mm_quant as xx_qta, "
            'Setta il valore del singolo movimento in valuta di conto
            strSQL = strSQL + " ( movmag.mm_valore  ) as valore, "
            strSQL = strSQL + " movmag.mm_perqta " & _
                               " FROM (movmag INNER JOIN keymag ON (movmag.mm_riga = keymag.km_riga) AND (movmag.mm_tipork = keymag.km_tipork)" & _
                               " AND  (movmag.mm_serie = keymag.km_serie)" & _
                               " AND (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_numdoc = keymag.km_numdoc)" & _
                               " AND (movmag.codditt = keymag.codditt) )  INNER JOIN tabcaum on keymag.km_causale = tabcaum.tb_codcaum " & _
                               " WHERE tabcaum.tb_valoriz <> 0 and tabcaum.tb_vvaloriz <> 0 and keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                               " and keymag.km_codart = " & CStrSQL(strCodart) & " AND keymag.km_fase = " & nFase & " AND keymag.km_carscar > 0 "
            ' The upper date bound is appended only when NTSCStr of dtData gives a non-empty
            ' string. Otherwise movements of every date are returned.
            If Not NTSCStr(dtData) = "" Then
                strSQL = strSQL + " AND km_aammgg <= " & CDataSQL(dtData)
            End If


            ' Newest first: by date descending, then by document number descending within the same
            ' date. Series and row play no part in the order.
            strSQL = strSQL + " ORDER BY keymag.km_aammgg DESC, keymag.km_numdoc DESC "

            ' The result is returned as table "KEYMAG"; an empty table means no movements matched.
            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "KEYMAG")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

#End Region

End Class
