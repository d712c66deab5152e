Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the cost spreading into price lists (CLEMGRIPC, 224): the articles to spread
''' over, their quantities (stock movements, budget, open orders, loads with value) and the price
''' list conditions (listini) of a work code (lc_codlavo) that the spread closes and writes anew.
''' A condition is identified by company, article, work code, account, destination, currency,
''' type, list number and unit; lc_datagg is the date it runs from, lc_datscad the last day it holds.
''' </summary>
Public Class CLDMGRIPC
    Inherits CLD__BASE

    Private Const FILTRO_LISTINO As String = " WHERE codditt = @p0 AND lc_codart = @p1 AND lc_codlavo = @p2 AND lc_conto = @p3 AND lc_coddest = @p4" & _
                                             " AND lc_codvalu = @p5 AND lc_tipo = @p6 AND lc_listino = @p7 AND lc_unmis = @p8"

    Private Function Chiave(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                            ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strUnmis As String) As List(Of Object)
        Return New List(Of Object)(New Object() {strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis})
    End Function

    Private Function Valori(ByVal lst As List(Of Object), ByVal ParamArray altri() As Object) As Object()
        lst.AddRange(altri)
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' The articles of strDitta to spread over (ar_codart, ar_unmis, ar_conver, ar_catlifo, the
    ''' weight): those with ar_inesaur strInesaur, of phase lFase when it isn't 0, and matching
    ''' strWhereArtico (a condition on artico). False when there are none.
    ''' </summary>
    Public Overridable Function SelezionaArticoli(ByVal strDitta As String, ByVal lFase As Integer, ByVal strInesaur As String, ByVal strWhereArtico As String, ByRef dttOut As DataTable) As Boolean
        Try
            Dim strSQL As String = "SELECT ar_codart, ar_unmis, ar_conver, ar_catlifo FROM artico WHERE codditt = @p0 AND " & IsNull("ar_inesaur", "'N'") & " = @p1"
            If lFase <> 0 Then strSQL &= " AND ar_ultfase = @p2"
            If strWhereArtico.Trim <> "" Then strSQL &= " AND (" & strWhereArtico & ")"
            dttOut = OpenRecordsetPar(strSQL & " ORDER BY ar_codart", CLE__APP.DBTIPO.DBAZI, strDitta, strInesaur, lFase)
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    Private Function IsNull(ByVal strCol As String, ByVal strDefault As String) As String
        Return "ISNULL(" & strCol & ", " & strDefault & ")"
    End Function

    ''' <summary>
    ''' The stock movements of strCodart with document date from strDaData to strAData, in the
    ''' article's unit (mm_quant), of warehouse strMagaz when given: nSegno -1 the stock they make
    ''' (each by its reason's tb_esist), 1 the loads only (tb_esist 1). False with no movements.
    ''' </summary>
    Public Overridable Function DeterminaQuantita(ByVal strDitta As String, ByVal nSegno As Integer, ByVal strDaData As String, ByVal strAData As String, ByVal strMagaz As String, _
                                                  ByVal strCodart As String, ByVal strUnmis As String, ByVal dConver As Decimal, ByVal bSariaf As Boolean, ByRef dQuantita As Decimal) As Boolean
        Try
            Dim strSQL As String = "SELECT COUNT(*) AS righe, SUM(mm_quant * tb_esist) AS quant FROM movmag" & _
                " INNER JOIN testmag ON testmag.codditt = movmag.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc" & _
                " INNER JOIN tabcaum ON tb_codcaum = mm_causale AND tabcaum.codditt = movmag.codditt" & _
                " WHERE movmag.codditt = @p0 AND mm_codart = @p1 AND tm_datdoc >= @p2 AND tm_datdoc <= @p3"
            If nSegno = 1 Then strSQL &= " AND tb_esist = 1" Else strSQL &= " AND tb_esist <> 0"
            If strMagaz.Trim <> "" Then strSQL &= " AND mm_magaz = @p4"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, NTSCDate(strDaData), NTSCDate(strAData), NTSCInt(strMagaz))
            dQuantita = NTSCDec(dtt.Rows(0)!quant)
            Return NTSCInt(dtt.Rows(0)!righe) > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The quantity and the value (mm_valore) loaded (tb_esist 1) of strCodart with document date from strDaData to strAData.</summary>
    Public Overridable Function DeterminaQtaValoreCarico(ByVal strDitta As String, ByVal strDaData As String, ByVal strAData As String, ByVal strCodart As String, _
                                                         ByRef dQuantita As Decimal, ByRef dValore As Decimal) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT SUM(mm_quant) AS quant, SUM(mm_valore) AS valore FROM movmag" & _
                " INNER JOIN testmag ON testmag.codditt = movmag.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc" & _
                " INNER JOIN tabcaum ON tb_codcaum = mm_causale AND tabcaum.codditt = movmag.codditt" & _
                " WHERE movmag.codditt = @p0 AND mm_codart = @p1 AND tm_datdoc >= @p2 AND tm_datdoc <= @p3 AND tb_esist = 1", _
                CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, NTSCDate(strDaData), NTSCDate(strAData))
            dQuantita = NTSCDec(dtt.Rows(0)!quant)
            dValore = NTSCDec(dtt.Rows(0)!valore)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The budget rows (cabudget, bu_tipork strTipork) of strCodart for the months from strDaData to strAData.</summary>
    Private Function RigheBudget(ByVal strDitta As String, ByVal strTipork As String, ByVal strCodart As String, ByVal dtDa As Date, ByVal dtA As Date) As DataTable
        Return OpenRecordsetPar("SELECT bu_anno, bu_mese, bu_qta FROM cabudget WHERE codditt = @p0 AND bu_tipork = @p1 AND bu_codart = @p2" & _
                                " AND bu_anno * 100 + bu_mese >= @p3 AND bu_anno * 100 + bu_mese <= @p4", CLE__APP.DBTIPO.DBAZI, _
                                strDitta, strTipork, strCodart, dtDa.Year * 100 + dtDa.Month, dtA.Year * 100 + dtA.Month)
    End Function

    ''' <summary>The budget quantity (bu_qta) of strCodart over the whole months from strDaData to strAData. False with no budget.</summary>
    Public Overridable Function QuantitaABudget(ByVal strDitta As String, ByVal strTipork As String, ByVal strCodart As String, ByVal strDaData As String, ByVal strAData As String, _
                                                ByVal strUnmis As String, ByVal dConver As Decimal, ByVal bSariaf As Boolean, ByRef dQuantita As Decimal) As Boolean
        Try
            Dim dtt As DataTable = RigheBudget(strDitta, strTipork, strCodart, NTSCDate(strDaData), NTSCDate(strAData))
            dQuantita = 0
            For Each dtr As DataRow In dtt.Rows
                dQuantita += NTSCDec(dtr!bu_qta)
            Next
            Return dtt.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The budget quantity of strCodart that falls from strDaData to strAData: each month's
    ''' quantity by the share of its days inside the period.
    ''' </summary>
    Public Overridable Function QuantitaABudgetAvanzamento(ByVal strDitta As String, ByVal strTipork As String, ByVal strCodart As String, ByVal strDaData As String, ByVal strAData As String, _
                                                           ByVal strUnmis As String, ByVal dConver As Decimal, ByVal bSariaf As Boolean, ByRef dQuantita As Decimal) As Boolean
        Try
            Dim dtDa As Date = NTSCDate(strDaData).Date
            Dim dtA As Date = NTSCDate(strAData).Date
            Dim dtt As DataTable = RigheBudget(strDitta, strTipork, strCodart, dtDa, dtA)
            dQuantita = 0
            For Each dtr As DataRow In dtt.Rows
                Dim dtInizio As New Date(NTSCInt(dtr!bu_anno), NTSCInt(dtr!bu_mese), 1)
                Dim dtFine As Date = dtInizio.AddMonths(1).AddDays(-1)
                Dim nGiorni As Integer = CInt((If(dtA < dtFine, dtA, dtFine) - If(dtDa > dtInizio, dtDa, dtInizio)).TotalDays) + 1
                If nGiorni > 0 Then dQuantita += NTSCDec(dtr!bu_qta) * nGiorni / dtFine.Day
            Next
            Return dtt.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The quantity still to fulfil (mo_quant less mo_quaeva) of the order rows of type strTipork
    ''' of strCodart, not flagged mo_flevas strFlevas, with delivery date from strDaData to strAData.
    ''' </summary>
    Public Overridable Function ICInevasi(ByVal strDitta As String, ByVal strTipork As String, ByVal strCodart As String, ByVal strFlevas As String, ByVal strDaData As String, ByVal strAData As String, _
                                          ByVal strUnmis As String, ByVal dConver As Decimal, ByVal bSariaf As Boolean, ByRef dQuantita As Decimal) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT SUM(mo_quant - " & IsNull("mo_quaeva", "0") & ") AS quant FROM movord" & _
                " WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_codart = @p2 AND " & IsNull("mo_flevas", "' '") & " <> @p3 AND mo_datcons >= @p4 AND mo_datcons <= @p5", _
                CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, strCodart, strFlevas, NTSCDate(strDaData), NTSCDate(strAData))
            dQuantita = NTSCDec(dtt.Rows(0)!quant)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The condition of the list valid on strData whose quantity band holds dDaQuant to dAQuant (Nothing when none).</summary>
    Public Overridable Function SelezionaListinoValido(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                       ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strData As String, _
                                                       ByVal dDaQuant As Decimal, ByVal dAQuant As Decimal, ByVal strUnmis As String) As DataTable
        Try
            Return OpenRecordsetPar("SELECT * FROM listini" & FILTRO_LISTINO & " AND lc_datagg <= @p9 AND lc_datscad >= @p9 AND lc_daquant <= @p10 AND lc_aquant >= @p11 ORDER BY lc_datagg DESC", _
                                    CLE__APP.DBTIPO.DBAZI, Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), NTSCDate(strData), dDaQuant, dAQuant))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>True when the list already has a condition from strData (an earlier run of the same date) whose band holds dDaQuant to dAQuant.</summary>
    Public Overridable Function SelezionaListinoAggiornato(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                           ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strData As String, _
                                                           ByVal dDaQuant As Decimal, ByVal dAQuant As Decimal, ByVal strUnmis As String) As Boolean
        Try
            Return OpenRecordsetPar("SELECT lc_prezzo FROM listini" & FILTRO_LISTINO & " AND lc_datagg = @p9 AND lc_daquant <= @p10 AND lc_aquant >= @p11", _
                                    CLE__APP.DBTIPO.DBAZI, Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), NTSCDate(strData), dDaQuant, dAQuant)).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Deletes the condition from strData of the list whose band starts at or holds dDaQuant.</summary>
    Public Overridable Function CancellaListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strData As String, _
                                                ByVal dDaQuant As Decimal, ByVal strUnmis As String) As Boolean
        Try
            ExecutePar("DELETE FROM listini" & FILTRO_LISTINO & " AND lc_datagg = @p9 AND lc_daquant <= @p10 AND lc_aquant >= @p10", _
                       CLE__APP.DBTIPO.DBAZI, Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), NTSCDate(strData), dDaQuant))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Closes the day before strData the earlier conditions of the list still valid on strData whose band holds dDaQuant.</summary>
    Public Overridable Function AggiornaListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strData As String, _
                                                ByVal dDaQuant As Decimal, ByVal strUnmis As String) As Boolean
        Try
            Dim dtData As Date = NTSCDate(strData).Date
            ExecutePar("UPDATE listini SET lc_datscad = @p11, lc_ultagg = @p12" & FILTRO_LISTINO & " AND lc_datagg < @p9 AND lc_datscad >= @p9 AND lc_daquant <= @p10 AND lc_aquant >= @p10", _
                       CLE__APP.DBTIPO.DBAZI, Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), dtData, dDaQuant, dtData.AddDays(-1), Now))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The price of the condition the list had before strData (the one the run closes) whose band holds
    ''' dDaQuant, in dPrezzo; False when there is none.
    ''' </summary>
    Public Overridable Function SelezionaListinoNonAggiornato(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                              ByVal nCodvalu As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal strData As String, ByVal dtScad As Date, _
                                                              ByVal dDaQuant As Decimal, ByVal dAQuant As Decimal, ByVal strUnmis As String, ByRef dPrezzo As Decimal) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT lc_prezzo FROM listini" & FILTRO_LISTINO & " AND lc_datagg < @p9 AND lc_daquant <= @p10 AND lc_aquant >= @p11 AND lc_datscad <= @p12" & _
                                                    " ORDER BY lc_datagg DESC", CLE__APP.DBTIPO.DBAZI, _
                                                    Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), NTSCDate(strData), dDaQuant, dDaQuant, dtScad))
            If dtt.Rows.Count = 0 Then Return False
            dPrezzo = NTSCDec(dtt.Rows(0)!lc_prezzo)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Inserts a condition of the list from strData to dtScad, band dDaQuant to dAQuant, at dPrezzo per dPerqta units.</summary>
    Public Overridable Function InserisciListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodlavo As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                 ByVal nCodvalu As Integer, ByVal nListino As Integer, ByVal strData As String, ByVal strTipo As String, ByVal dPrezzo As Decimal, _
                                                 ByVal dtScad As Date, ByVal dDaQuant As Decimal, ByVal dAQuant As Decimal, ByVal dPerqta As Decimal, ByVal strUnmis As String, _
                                                 ByVal strNote As String, ByVal strNetto As String, ByVal nFase As Integer, ByVal strUltagg As String, ByVal strCodcas As String) As Boolean
        Try
            ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_codlavo, lc_conto, lc_coddest, lc_codvalu, lc_tipo, lc_listino, lc_unmis, lc_datagg, lc_prezzo, lc_datscad," & _
                       " lc_daquant, lc_aquant, lc_perqta, lc_note, lc_netto, lc_fase, lc_ultagg, lc_codcas)" & _
                       " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19)", CLE__APP.DBTIPO.DBAZI, _
                       Valori(Chiave(strDitta, strCodart, nCodlavo, lConto, lCoddest, nCodvalu, strTipo, nListino, strUnmis), NTSCDate(strData).Date, dPrezzo, dtScad, _
                              dDaQuant, dAQuant, dPerqta, strNote, strNetto, nFase, NTSCDate(strUltagg), strCodcas))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
