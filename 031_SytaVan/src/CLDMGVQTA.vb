' Rescales stored unit prices when an article's ar_perqta factor changes, or switches the
' ar_gescomm, ar_geslotti, ar_gestmatr and ar_gesubic flags on the articles of a company that
' match a filter. The short Elabora overload forwards to the full one with a throwaway log. The
' full one first offers the call to a custom override, then translates the filter, opens a
' connection and a transaction, and runs all its updates inside that transaction. In flag mode,
' each candidate article is probed in several tables and skipped, with a log entry, if any
' reference to it is found. GetArtico counts the articles that match the same kind of filter.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLS__LOG
Imports SytaVan.CLDB__BASE

Public Class CLDMGVQTA
    Inherits CLD__BASE

    ''' <summary>
    ''' Convenience overload for callers that don't need the list of skipped articles. Errors are
    ''' wrapped by GestError with no SQL text, because the failing statement is already reported by
    ''' the inner overload.
    ''' </summary>
    Overridable Function Elabora(ByVal strDitta As String _
                    , ByVal strQuery As String _
                    , ByVal bAr_perqta As Boolean, ByVal dAr_perqta As Decimal _
                    , ByVal bAr_gescomm As Boolean, ByVal strAr_gescommIni As String, ByVal strAr_gescommFin As String _
                    , ByVal bAr_geslotti As Boolean, ByVal strAr_geslottiIni As String, ByVal strAr_geslottiFin As String _
                    , ByVal bAr_gestmatr As Boolean, ByVal strAr_gestmatrIni As String, ByVal strAr_gestmatrFin As String _
                    , ByVal bAr_gesubic As Boolean, ByVal strAr_gesubicIni As String, ByVal strAr_gesubicFin As String _
                    ) As Boolean
        Try

            ' The empty string passed for the ByRef log is a temporary, so any skip messages
            ' produced by the full overload are discarded here.
            Elabora = Elabora(strDitta, strQuery, bAr_perqta, dAr_perqta, bAr_gescomm, strAr_gescommIni, strAr_gescommFin, bAr_geslotti, strAr_geslottiIni, strAr_geslottiFin, bAr_gestmatr, strAr_gestmatrIni, strAr_gestmatrFin, bAr_gesubic, strAr_gesubicIni, strAr_gesubicFin, "")

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

        End Try
    End Function
    ''' <summary>
    ''' Returns True once the transaction commits. When bAr_perqta is True, only prices are rescaled
    ''' and every flag argument is ignored. Otherwise each enabled flag filters articles whose
    ''' current value equals its Ini argument and sets them to its Fin argument, and strLog receives
    ''' one block of lines per article left unchanged.
    ''' </summary>
    Overridable Function Elabora(ByVal strDitta As String _
                    , ByVal strQuery As String _
                    , ByVal bAr_perqta As Boolean, ByVal dAr_perqta As Decimal _
                    , ByVal bAr_gescomm As Boolean, ByVal strAr_gescommIni As String, ByVal strAr_gescommFin As String _
                    , ByVal bAr_geslotti As Boolean, ByVal strAr_geslottiIni As String, ByVal strAr_geslottiFin As String _
                    , ByVal bAr_gestmatr As Boolean, ByVal strAr_gestmatrIni As String, ByVal strAr_gestmatrFin As String _
                    , ByVal bAr_gesubic As Boolean, ByVal strAr_gesubicIni As String, ByVal strAr_gesubicFin As String _
                    , ByRef strLog As String) As Boolean

        ' One flag per table probed in flag mode; all are reset at the top of each article
        ' iteration so a hit for one article cannot carry over to the next.
        Dim bMovMagExist As Boolean = False
        Dim bMovProExist As Boolean = False
        Dim bListeExist As Boolean = False
        Dim bProExist As Boolean = False
        Dim bLotPro As Boolean = False
        Dim bNumMat As Boolean = False
        Dim bMovOrdExist As Boolean = False
        Dim i As Integer = 0
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        ' Both tables are created here rather than on first use so the Finally block can clear and
        ' dispose them even when an error occurs before any query runs.
        Dim tbArticoOut As New DataTable
        Dim tbControlli As New DataTable
        Dim dbTrans As DbConnection = Nothing

        Try
            'gestione personalizzata della funzione
            Dim oRet As Object = Nothing
            ' The array order must match the parameter list, because the custom handler receives
            ' it positionally and index 16 is read back as the log.
            Dim oParam As New ArrayList(New Object() {strDitta, strQuery, bAr_perqta, dAr_perqta, _
                                                      bAr_gescomm, strAr_gescommIni, strAr_gescommFin, _
                                                      bAr_geslotti, strAr_geslottiIni, strAr_geslottiFin, _
                                                      bAr_gestmatr, strAr_gestmatrIni, strAr_gestmatrFin, _
                                                      bAr_gesubic, strAr_gesubicIni, strAr_gesubicFin, strLog})
            ' When a custom implementation handles the call, none of the standard logic below
            ' runs, and both the result and the log come from the custom code.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
                strLog = NTSCStr(oParam(16))
                Return CBool(oRet)
            End If

            ' Any text the caller passed in strLog is dropped before the standard processing
            ' starts.
            strLog = ""
            'prepara condizione where per codditta e codart
            TraduciWhere(strQuery, strWhere)

            'apro il db
            dbTrans = ApriDB()

            'inizio transazione
            ApriTrans(dbTrans)

            'Aggiorno dati articolo aggiornando ar_perqta.
            If bAr_perqta Then

                'Aggiornamento Artico Ultimo Fornitore
                strSQL = "UPDATE artprox SET apx_ultcos = ROUND((apx_ultcos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), apx_peucos = ROUND((apx_peucos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), apx_ultpre = ROUND((apx_ultpre / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 ") FROM artprox INNER JOIN artico ON artprox.codditt = artico.codditt AND artprox.apx_codart = artico.ar_codart WHERE artprox.codditt = " & _
                 CStrSQL(strDitta) & strWhere

                ' Each statement runs on dbTrans, so a failure in any later table rolls back the
                ' tables already converted.
                Execute(strSQL, , dbTrans)

                strSQL = "UPDATE artdefx SET adx_ultcos = ROUND((adx_ultcos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), adx_peucos = ROUND((adx_peucos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), adx_ultpre = ROUND((adx_ultpre / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), adx_lultcos = ROUND((adx_lultcos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), adx_lpeucos = ROUND((adx_lpeucos / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), adx_lprezzo = ROUND((adx_lprezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 ") FROM artdefx INNER JOIN artico ON artdefx.codditt = artico.codditt AND artdefx.adx_codart = artico.ar_codart WHERE artdefx.codditt = " & _
                 CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'Aggiornamento dei prezzi su MOVIMENTI DI MAGAZZINO
                strSQL = "UPDATE movmag SET mm_prezzo = ROUND((mm_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_preziva = ROUND((mm_preziva / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_prezvalc = ROUND((mm_prezvalc / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn(1) & _
                   "), mm_prelist = ROUND((mm_prelist / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_costorel = ROUND((mm_costorel / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_perqta = " & CDblSQL(dAr_perqta) & _
                   " FROM  movmag INNER JOIN artico ON movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart" & _
                   " WHERE movmag.codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'Aggiornamento dei prezzi su MOVIMENTI DI MAGAZZINO (PROVVISORI)
                strSQL = "UPDATE movprb SET mm_prezzo = ROUND((mm_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_preziva = ROUND((mm_preziva / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_prezvalc = ROUND((mm_prezvalc / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn(1) & _
                   "), mm_prelist = ROUND((mm_prelist / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_costorel = ROUND((mm_costorel / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mm_perqta = " & CDblSQL(dAr_perqta) & _
                   " FROM movprb INNER JOIN artico ON movprb.codditt = artico.codditt AND movprb.mm_codart = artico.ar_codart" & _
                   " WHERE movprb.codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'aggiornamento prezzi su MOVIMENTI ORDINI
                strSQL = "UPDATE movord SET mo_prezzo = ROUND((mo_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mo_preziva = ROUND((mo_preziva / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mo_prezvalc = ROUND((mo_prezvalc / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn(1) & _
                   "), mo_prelist = ROUND((mo_prelist / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), mo_perqta = " & CDblSQL(dAr_perqta) & _
                   " FROM movord INNER JOIN artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart" & _
                   " WHERE movord.codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'aggiornamento  prezzi su LISTA ORDINI
                strSQL = "UPDATE ordlist SET ol_prezzo = ROUND((ol_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), ol_prezvalc = ROUND((ol_prezvalc / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn(1) & _
                   "), ol_prelist = ROUND((ol_prelist / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                   "), ol_perqta = " & CDblSQL(dAr_perqta) & _
                   " FROM ordlist INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart" & _
                   " WHERE ordlist.codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'Modifica dei prezzi in LISTINI CLIENTE
                'Esegue controllo perchè ci sono clienti senza valuta. 
                strSQL = "UPDATE listini SET lc_prezzo = ROUND((lc_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), lc_perqta = " & CDblSQL(dAr_perqta) & _
                 " FROM listini INNER JOIN artico ON listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart" & _
                 " WHERE listini.codditt = " & CStrSQL(strDitta) & strWhere & " AND lc_codvalu = 0"

                Execute(strSQL, , dbTrans)

                'Aggiornamento Conto Economico
                strSQL = "UPDATE movcona SET mma_prezzo = ROUND((mma_prezzo / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn & _
                 "), mma_prezval = ROUND((mma_prezval / ar_perqta) * " & CDblSQL(dAr_perqta) & ", " & TrovaNdecSuPrzUn(1) & _
                 "), mma_perqta = " & CDblSQL(dAr_perqta) & _
                 " FROM movcona INNER JOIN artico ON movcona.codditt = artico.codditt AND movcona.mma_codart = artico.ar_codart" & _
                 " WHERE movcona.codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)

                'aggiornamento ar_perqta
                strSQL = "UPDATE artico SET ar_perqta = " & CDblSQL(dAr_perqta) & ", ar_ultagg = " & CDataSQL(Date.Now) & _
                    ", ar_oragg = " & CDblSQL(Format(Date.Now, "HHmm")) & " WHERE codditt = " & CStrSQL(strDitta) & strWhere

                Execute(strSQL, , dbTrans)


            Else

                ' Every selected row starts with xx_aggiorna = 1 (to update). For example, with
                ' bAr_geslotti True, Ini "N" and Fin "S", only articles whose ar_geslotti is
                ' currently 'N' are selected here and later set to 'S'. With no flag enabled, the
                ' filter alone decides which articles are selected.
                strSQL = "SELECT DISTINCT ar_codart, ar_gestmatr, 1 AS xx_aggiorna FROM artico " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & strWhere & _
                        IIf(bAr_gescomm, " AND ar_gescomm = " & CStrSQL(strAr_gescommIni), "").ToString & _
                        IIf(bAr_geslotti, " AND ar_geslotti = " & CStrSQL(strAr_geslottiIni), "").ToString & _
                        IIf(bAr_gestmatr, " AND ar_gestmatr = " & CStrSQL(strAr_gestmatrIni), "").ToString & _
                        IIf(bAr_gesubic, " AND ar_gesubic = " & CStrSQL(strAr_gesubicIni), "").ToString
                tbArticoOut = openRecordset(strSQL)

                ' First pass: probes each candidate for existing references and marks the ones
                ' that must not change. No article is written to the database in this pass.
                For i = 0 To tbArticoOut.Rows.Count - 1

                    bMovMagExist = False
                    bMovProExist = False
                    bListeExist = False
                    bProExist = False
                    bLotPro = False
                    bNumMat = False
                    bMovOrdExist = False

                    'verifica su movimenti ordini
                    strSQL = "SELECT TOP 1 mo_codart FROM movord WHERE codditt = " & CStrSQL(strDitta) & " AND mo_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                    tbControlli = openRecordset(strSQL)
                    If tbControlli.Rows.Count > 0 Then bMovOrdExist = True
                    ' The previous result is cleared and disposed before the variable is pointed
                    ' at the next probe's table.
                    tbControlli.Clear()
                    tbControlli.Dispose()

                    'verifica su movimenti di magazzino
                    strSQL = "SELECT TOP 1 mm_codart FROM movmag WHERE codditt = " & CStrSQL(strDitta) & " AND mm_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                    tbControlli = openRecordset(strSQL)
                    If tbControlli.Rows.Count > 0 Then bMovMagExist = True
                    tbControlli.Clear()
                    tbControlli.Dispose()

                    'verifica su lista ordini
                    strSQL = "SELECT TOP 1 ol_codart FROM ordlist WHERE codditt = " & CStrSQL(strDitta) & " AND ol_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                    tbControlli = openRecordset(strSQL)
                    If tbControlli.Rows.Count > 0 Then bListeExist = True
                    tbControlli.Clear()
                    tbControlli.Dispose()

                    'verifica su liste di produzione
                    strSQL = "SELECT TOP 1 lp_codart FROM listprod WHERE codditt = " & CStrSQL(strDitta) & " AND lp_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                    tbControlli = openRecordset(strSQL)
                    If tbControlli.Rows.Count > 0 Then bProExist = True
                    tbControlli.Clear()
                    tbControlli.Dispose()

                    'verifica su progressivi di magazzino
                    If NTSCStr(tbArticoOut.Rows(i).Item("ar_gestmatr")) = "N" Then
                        strSQL = "SELECT TOP 1 ap_codart FROM artpro WHERE codditt = " & CStrSQL(strDitta) & " AND ap_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                        tbControlli = openRecordset(strSQL)
                        If tbControlli.Rows.Count > 0 Then bMovProExist = True
                        tbControlli.Clear()
                        tbControlli.Dispose()
                    End If

                    If NTSCStr(tbArticoOut.Rows(i).Item("ar_gestmatr")) = "N" Then
                        strSQL = "SELECT TOP 1 lp_codart FROM lotcpro WHERE codditt = " & CStrSQL(strDitta) & " AND lp_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                        tbControlli = openRecordset(strSQL)
                        If tbControlli.Rows.Count > 0 Then bLotPro = True
                        tbControlli.Clear()
                        tbControlli.Dispose()

                    End If

                    If NTSCStr(tbArticoOut.Rows(i).Item("ar_gestmatr")) = "S" Then
                        strSQL = "SELECT TOP 1 rl_codart FROM nnmatrics WHERE codditt = " & CStrSQL(strDitta) & " AND rl_codart = " & CStrSQL(NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")))
                        tbControlli = openRecordset(strSQL)
                        If tbControlli.Rows.Count > 0 Then bNumMat = True
                        tbControlli.Clear()
                        tbControlli.Dispose()
                    End If


                    ' A single reference in any probed table is enough to exclude the article. The
                    ' log records every table where a reference was found, not just the first.
                    If bMovOrdExist Or bMovMagExist Or bListeExist Or bProExist Or bMovProExist Or bLotPro Or bNumMat Then

                        ' No line break precedes the first entry, so the log never starts with an
                        ' empty line. Later entries are separated by vbCrLf, followed by one
                        ' indented line per table that was hit, in the same order as the probes.
                        strLog += IIf(Not strLog = "", vbCrLf, "").ToString & _
                            oApp.Tr(Me, 130367842275808646, " . Articolo '|" _
                            & NTSCStr(tbArticoOut.Rows(i).Item("ar_codart")) & "|' non aggiornato perché già utilizzato in:")

                        If bMovOrdExist Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368398567069047, "   --> Ordini/Impegni")
                        End If

                        If bMovMagExist Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368399035719855, "   --> Documenti di magazzino")
                        End If

                        If bListeExist Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368399350312013, "   --> Proposte d'ordine")
                        End If

                        If bProExist Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368399613994013, "   --> Liste di produzione")
                        End If

                        If bMovProExist Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368399861103111, "   --> Progressivi di magazzino (ARTPRO)")
                        End If

                        If bLotPro Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130368400063903867, "   --> Progressivi di magazzino (LOTCPRO)")
                        End If

                        If bNumMat Then
                            strLog &= vbCrLf & oApp.Tr(Me, 130711493734649278, "   --> Anagrafica Matricole")
                        End If

                        ' Setting the marker to 0 excludes the row from the update loop. The
                        ' DataTable is never written back, so AcceptChanges only fixes the
                        ' in-memory value.
                        tbArticoOut.Rows(i).Item("xx_aggiorna") = 0

                        tbArticoOut.AcceptChanges()

                    End If

                Next


                'Aggiorna Articoli
                For i = 0 To tbArticoOut.Rows.Count - 1
                    ' Rows marked during the first pass are skipped, so they get neither flag
                    ' changes nor new timestamps.
                    If NTSCInt(tbArticoOut.Rows(i).Item("xx_aggiorna")) = 0 Then Continue For

                    ' Each enabled flag appends "column = value,". The ar_ultagg assignment is
                    ' always added last, so the trailing comma is never left dangling. If no flag
                    ' is enabled, only the timestamps change.
                    strSQL = "UPDATE artico SET"
                    If bAr_gescomm Then
                        strSQL &= " ar_gescomm = " & CStrSQL(strAr_gescommFin) & ","
                    End If
                    If bAr_geslotti Then
                        strSQL &= " ar_geslotti = " & CStrSQL(strAr_geslottiFin) & ","
                    End If
                    If bAr_gestmatr Then
                        strSQL &= " ar_gestmatr = " & CStrSQL(strAr_gestmatrFin) & ","
                    End If
                    If bAr_gesubic Then
                        strSQL &= " ar_gesubic = " & CStrSQL(strAr_gesubicFin) & ","
                    End If

                    ' Each update targets a single article by exact company and code. The
                    ' translated filter is not reused here because it was already applied in the
                    ' selection query.
                    strSQL &= " ar_ultagg = " & CDataSQL(Date.Now) & ", ar_oragg = " & CDblSQL(Format(Date.Now, "HHmm")) & _
                              " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(tbArticoOut.Rows(i).Item("ar_codart").ToString)

                    Execute(strSQL, , dbTrans)

                Next

            End If

            ' The commit happens only after every update in either branch has succeeded. The
            ' connection is then closed explicitly because it was opened by this method.
            ChiudiTrans()

            dbTrans.Close()

            Elabora = True

        Catch ex As Exception

            ' The rollback runs only while a transaction is still open, so a failure before
            ' ApriTrans or after ChiudiTrans is not rolled back again. strSQL holds the last
            ' statement that was built, so the error report shows the query that failed.
            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            ' Runs on success and failure alike, releasing both the article list and the last
            ' probe table.
            tbArticoOut.Clear()
            tbArticoOut.Dispose()

            tbControlli.Clear()
            tbControlli.Dispose()

        End Try

    End Function
    ''' <summary>
    ''' Fills ds with a single-row table named "ARTICO" whose Records column is the number of
    ''' articles of strDitta that match strQuery. It returns True when the query runs; errors are
    ''' rethrown with the query text.
    ''' </summary>
    Overridable Function GetArtico(ByVal strDitta As String, ByVal strQuery As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The count query is built first because TraduciWhere appends the translated filter to
            ' it directly. In Elabora, by contrast, the filter is collected into an empty string
            ' and attached to each statement separately.
            strSQL = "SELECT Count(ar_codart) As Records FROM artico WHERE codditt = " & CStrSQL(strDitta)

            'traduce wstrCondizione in valori fisici e lo appende a wstrSql
            TraduciWhere(strQuery, strSQL)

            'Apro il recordset.
            ds = openRecordset(strSQL, , "ARTICO")

            GetArtico = True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try
    End Function


End Class
