Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP.CLE__APP
Imports SytaVan.CLN__STR
Imports Microsoft.VisualBasic

Partial Public Class CLDEFSPES
    Inherits CLD__BASE
    Public Overridable Function RitornaRigheBLAggregate(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim dttAppoggio As New DataTable
        Dim lProgr As Integer = 0
        Dim strSQL As String = ""
        Dim strARR As String = ""
        Try

            strSQL = "SELECT * FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab
            dttAppoggio = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

            If dttAppoggio.Rows.Count > 0 Then
                strARR = NTSCStr(dttAppoggio.Rows(0).Item("spt_arr"))
            End If
            dttAppoggio.Clear()
            dttAppoggio.Dispose()

            strSQL = ""
            For lProgr = 1 To 2
                strSQL = strSQL & "SELECT sp_quadro, sp_idencf, " & _
                          "MIN(sp_tipoconto) AS sp_tipoconto, " & _
                          "MIN(sp_conto) AS sp_conto, " & _
                          "MIN(sp_pariva) AS sp_pariva, " & _
                          "MIN(sp_codfis) AS sp_codfis, " & _
                          "MIN(sp_cognome) AS sp_cognome, " & _
                          "MIN(sp_nome) AS sp_nome, " & _
                          "MIN(sp_ragsoc) AS sp_ragsoc, " & _
                          "MIN(sp_datanasc) AS sp_datanasc, " & _
                          "MIN(sp_nome) AS sp_nome, " & _
                          "MIN(sp_comuest) AS sp_comuest, " & _
                          "MIN(sp_provest) AS sp_provest, " & _
                          "MIN(sp_statestnasc) AS sp_statestnasc, " & _
                          "MIN(sp_cittest) AS sp_cittest, " & _
                          "MIN(sp_statest) AS sp_statest, " & _
                          "MIN(sp_indirest) AS sp_indirest, " & _
                          "MIN(sp_idiva) AS sp_idiva, " & _
                          "MIN(sp_datdoc) AS sp_datdoc, " & _
                          "MIN(sp_datreg) AS sp_datreg, " & _
                          "MIN(sp_alfdoc) AS sp_alfdoc, " & _
                          "MIN(sp_numdoc) AS sp_numdoc, " & _
                          "MIN(sp_nolleas) AS sp_nolleas, " & _
                          "MIN(sp_ivanonesp) AS sp_ivanonesp, " & _
                          "MIN(sp_revcharge) AS sp_revcharge, " & _
                          "MIN(sp_autfatt) AS sp_autfatt, " & _
                          "SUM(sp_imponibatt) AS sp_imponibatt, " & _
                          "SUM(sp_impostaatt) AS sp_impostaatt, " & _
                          "SUM(sp_ivanonespatt) AS sp_ivanonespatt, " & _
                          "SUM(sp_impserv)AS sp_impserv, " & _
                          "SUM(sp_imponibvaratt) AS sp_imponibvaratt, " & _
                          "SUM(sp_impvaratt) AS sp_impvaratt, " & _
                          "SUM(sp_imponibpass) AS sp_imponibpass, " & _
                          "SUM(sp_impostapass) AS sp_impostapass, " & _
                          "SUM(sp_ivanonesppass) AS sp_ivanonesppass, " & _
                          "SUM(sp_imponibvarpass) AS sp_imponibvarpass, " & _
                          "SUM(sp_impvarpass) AS sp_impvarpass, " & _
                          "MIN(sp_tipopbl) AS sp_tipopbl, " & _
                          "MIN(sp_riepilogativo) AS sp_riepilogativo, " & _
                          "0 AS sp_opattive, " & _
                          "0 AS sp_oppassive, " & _
                          "0 AS sp_opattiveman, " & _
                          "0 AS sp_oppassiveman, " & _
                          "0 AS NumeroOperazioni" & _
                          " FROM sprighe WHERE codditt = " & CStrSQL(strDitta) & _
                          " AND sp_idelab = " & lIdelab & _
                          " AND sp_riepilogativo = " & CStrSQL(IIf(lProgr = 1, "S", "N").ToString) & _
                          " AND sp_quadro = 'BL'" & _
                          " GROUP BY sp_quadro, sp_idencf" & IIf(lProgr = 1, " UNION ", "").ToString
            Next lProgr
            strSQL = strSQL & " ORDER BY sp_quadro, sp_idencf"

            dttTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                Dim dr As DataRow
                For lProgr = 0 To dttTmp.Rows.Count - 1
                    strSQL = "SELECT SUM(sp_opattiveman) AS sp_opattiveman, SUM(sp_oppassiveman) AS sp_oppassiveman FROM sprighe" & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND sp_idelab = " & lIdelab & _
                             " AND sp_quadro = 'BL' AND sp_riepilogativo = " & CStrSQL(NTSCStr(dttTmp.Rows(lProgr).Item("sp_riepilogativo"))) & _
                             " AND (sp_opattiveman <> 0 OR sp_oppassiveman <> 0) AND sp_idencf = " & CStrSQL(NTSCStr(dttTmp.Rows(lProgr).Item("sp_idencf")))
                    dttAppoggio = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
                    If dttAppoggio.Rows.Count > 0 Then
                        dttTmp.Rows(lProgr).Item("sp_opattive") = NTSCInt(dttTmp.Rows(lProgr).Item("sp_opattive")) + NTSCInt(dttAppoggio.Rows(0).Item("sp_opattiveman"))
                        dttTmp.Rows(lProgr).Item("sp_oppassive") = NTSCInt(dttTmp.Rows(lProgr).Item("sp_oppassive")) + NTSCInt(dttAppoggio.Rows(0).Item("sp_oppassiveman"))
                    End If
                    dttAppoggio.Clear()
                    dttAppoggio.Dispose()
                    strSQL = "SELECT COUNT(codditt) AS NumeroOperazioni FROM sprighe" & _
                            " WHERE codditt = " & CStrSQL(strDitta) & " AND sp_idelab = " & lIdelab & _
                            " AND sp_quadro = 'BL' AND sp_riepilogativo = " & CStrSQL(NTSCStr(dttTmp.Rows(lProgr).Item("sp_riepilogativo"))) & _
                            " AND sp_idencf = " & CStrSQL(NTSCStr(dttTmp.Rows(lProgr).Item("sp_idencf")))
                    dttAppoggio = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
                    If dttAppoggio.Rows.Count > 0 Then
                        dttTmp.Rows(lProgr).Item("NumeroOperazioni") = NTSCInt(dttAppoggio.Rows(0).Item("NumeroOperazioni"))
                    End If
                    dttAppoggio.Clear()
                    dttAppoggio.Dispose()

                Next lProgr

                dttTmp.AcceptChanges()

                'Tutti i valori senza segno
                For lProgr = 0 To dttTmp.Rows.Count - 1
                    dr = dttTmp.Rows(lProgr)
                    If NTSCDec(dr.Item("sp_imponibatt")) < 0 Then dr.Item("sp_imponibatt") = NTSCDec(dr.Item("sp_imponibatt")) * (-1)
                    If NTSCDec(dr.Item("sp_impostaatt")) < 0 Then dr.Item("sp_impostaatt") = NTSCDec(dr.Item("sp_impostaatt")) * (-1)
                    If NTSCDec(dr.Item("sp_ivanonespatt")) < 0 Then dr.Item("sp_ivanonespatt") = NTSCDec(dr.Item("sp_ivanonespatt")) * (-1)
                    If NTSCDec(dr.Item("sp_impserv")) < 0 Then dr.Item("sp_impserv") = NTSCDec(dr.Item("sp_impserv")) * (-1)
                    If NTSCDec(dr.Item("sp_imponibvaratt")) < 0 Then dr.Item("sp_imponibvaratt") = NTSCDec(dr.Item("sp_imponibvaratt")) * (-1)
                    If NTSCDec(dr.Item("sp_impvaratt")) < 0 Then dr.Item("sp_impvaratt") = NTSCDec(dr.Item("sp_impvaratt")) * (-1)
                    If NTSCDec(dr.Item("sp_imponibpass")) < 0 Then dr.Item("sp_imponibpass") = NTSCDec(dr.Item("sp_imponibpass")) * (-1)
                    If NTSCDec(dr.Item("sp_impostapass")) < 0 Then dr.Item("sp_impostapass") = NTSCDec(dr.Item("sp_impostapass")) * (-1)
                    If NTSCDec(dr.Item("sp_ivanonesppass")) < 0 Then dr.Item("sp_ivanonesppass") = NTSCDec(dr.Item("sp_ivanonesppass")) * (-1)
                    If NTSCDec(dr.Item("sp_imponibvarpass")) < 0 Then dr.Item("sp_imponibvarpass") = NTSCDec(dr.Item("sp_imponibvarpass")) * (-1)
                    If NTSCDec(dr.Item("sp_impvarpass")) < 0 Then dr.Item("sp_impvarpass") = NTSCDec(dr.Item("sp_impvarpass")) * (-1)
                Next lProgr
                dttTmp.AcceptChanges()

                'Tutti i valori arrotondati o meno
                For lProgr = 0 To dttTmp.Rows.Count - 1
                    dr = dttTmp.Rows(lProgr)

                    If strARR = "S" Then
                        dr.Item("sp_imponibatt") = Math.Truncate(NTSCDec(dr.Item("sp_imponibatt")))
                        dr.Item("sp_impostaatt") = Math.Truncate(NTSCDec(dr.Item("sp_impostaatt")))
                        dr.Item("sp_ivanonespatt") = Math.Truncate(NTSCDec(dr.Item("sp_ivanonespatt")))
                        dr.Item("sp_impserv") = Math.Truncate(NTSCDec(dr.Item("sp_impserv")))
                        dr.Item("sp_imponibvaratt") = Math.Truncate(NTSCDec(dr.Item("sp_imponibvaratt")))
                        dr.Item("sp_impvaratt") = Math.Truncate(NTSCDec(dr.Item("sp_impvaratt")))

                        dr.Item("sp_imponibpass") = Math.Truncate(NTSCDec(dr.Item("sp_imponibpass")))
                        dr.Item("sp_impostapass") = Math.Truncate(NTSCDec(dr.Item("sp_impostapass")))
                        dr.Item("sp_ivanonesppass") = Math.Truncate(NTSCDec(dr.Item("sp_ivanonesppass")))
                        dr.Item("sp_imponibvarpass") = Math.Truncate(NTSCDec(dr.Item("sp_imponibvarpass")))
                        dr.Item("sp_impvarpass") = Math.Truncate(NTSCDec(dr.Item("sp_impvarpass")))

                    Else
                        dr.Item("sp_imponibatt") = ArrDbl(NTSCDec(dr.Item("sp_imponibatt")), 0)
                        dr.Item("sp_impostaatt") = ArrDbl(NTSCDec(dr.Item("sp_impostaatt")), 0)
                        dr.Item("sp_ivanonespatt") = ArrDbl(NTSCDec(dr.Item("sp_ivanonespatt")), 0)
                        dr.Item("sp_impserv") = ArrDbl(NTSCDec(dr.Item("sp_impserv")), 0)
                        dr.Item("sp_imponibvaratt") = ArrDbl(NTSCDec(dr.Item("sp_imponibvaratt")), 0)
                        dr.Item("sp_impvaratt") = ArrDbl(NTSCDec(dr.Item("sp_impvaratt")), 0)

                        dr.Item("sp_imponibpass") = ArrDbl(NTSCDec(dr.Item("sp_imponibpass")), 0)
                        dr.Item("sp_impostapass") = ArrDbl(NTSCDec(dr.Item("sp_impostapass")), 0)
                        dr.Item("sp_ivanonesppass") = ArrDbl(NTSCDec(dr.Item("sp_ivanonesppass")), 0)
                        dr.Item("sp_imponibvarpass") = ArrDbl(NTSCDec(dr.Item("sp_imponibvarpass")), 0)
                        dr.Item("sp_impvarpass") = ArrDbl(NTSCDec(dr.Item("sp_impvarpass")), 0)
                    End If
                Next lProgr
                dttTmp.AcceptChanges()

                Return True

            End If

        Catch Errore As Exception
            Throw New NTSException(GestError(Errore, Me, strSQL, oApp.InfoError, "", False))

        Finally
            dttAppoggio.Clear()
            dttAppoggio.Dispose()
        End Try
    End Function
End Class
