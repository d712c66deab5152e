' Records the collections on professional-fee invoices within a prima nota posting, running every
' statement on the connection passed in. For a VAT posting whose first row is not movement type 8,
' it first writes the PRFATT invoice rows into prfatt with nothing collected. It then groups
' PRINCPAG by referenced invoice row and adds each group's total to rx_nettoinc. Finally it
' inserts each PRINCPAG row into princpag, recomputing amounts when a row completes an
' already-closed invoice, and passes most rows on to AggiornaRegProfess_StornoContiSospesi.
' dttLastPrin is reused: first for the grouped totals, then per row for the invoice read back by
' ProfessGetFattura, and it is cleared between uses.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports BusinessLogic__Base.EudoDataTypes
Imports BusinessLogic__Base.SupportToModule
Imports BusinessLogic__Base.PositioningObjects
Imports BusinessLogic__Base.DatabaseObjects
Imports BusinessLogic__Base.EnvironmentEngine
Imports System.Net.Mail
Imports BusinessLogic.SupportToModule.ReportManager
Imports BusinessLogic__Base.SupportToCollections
Imports BusinessLogic__Base.NotifyEngine
Imports BE__FRWK.CLE__RELAZIONI
Imports BE__FRWK.CLE__APP

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    '-------------------------------------------------------------------------------------------------------------------
    Public Overridable Function AggiornaRegProfess(ByVal strDitta As String, ByRef ds As DataSet, ByVal bRegistrazIva As Boolean, _
                                                   ByRef dttTprin As DataTable, ByVal strDatreg As String, _
                                                   ByVal lNumreg As Integer, ByVal strDescauc As String, _
                                                   ByVal nCodCcos As Integer, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strQuery As String = ""
        Dim strQueryIns As String = ""
        Dim strQueryVal As String = ""
        Dim i As Integer = 0
        Dim drgPrin() As DataRow = Nothing
        Dim clegroup As New CLEGROUPBY
        Dim dttLastPrin As New DataTable
        Dim bProsegui As Boolean = False
        ' Outcome for each PRINCPAG row. -1 means the row belongs to the registration being saved
        ' and no collection is recorded yet. 0 means the row is inserted with its own values. 1
        ' means its amounts are recomputed as the remainder of a closed invoice. Only 0 and 1 go
        ' on to AggiornaRegProfess_StornoContiSospesi.
        Dim bInserisci As Integer = 0
        ' Filled by ProfessGetTotaleIncassato with the collected totals (tot, imp, COMP, NONSOG,
        ' IVA, RIT) for one invoice row, and cleared after each use.
        Dim tbControllo As New DataTable
        ' Totals already collected on the invoice row. They are subtracted from the invoice
        ' amounts to get what the current row still has to cover.
        Dim decTot As Decimal = 0
        Dim decImp As Decimal = 0
        Dim decComp As Decimal = 0
        Dim decIva As Decimal = 0
        Dim decNonsog As Decimal = 0
        Dim decRit As Decimal = 0
        '-----------------------------------
        Try
            If bRegistrazIva Then
                ' Assumes dttTprin holds a row with pn_riga = 1, since row 0 of the result is read
                ' without a check.
                drgPrin = dttTprin.Select("pn_riga = 1")
                If NTSCInt(drgPrin(0).Item("pn_movcron")) <> 8 Then
                    'Se non è una reg di storno inserisce la registrazione primanota di riferimento
                    '---------------------------------------------------------------
                    strQueryIns = "INSERT INTO prfatt " & Me.GetQueryInsertField(ds.Tables("PRFATT"), "rx_", "")
                    For i = 0 To ds.Tables("PRFATT").Rows.Count - 1
                        ' New invoices start open with nothing collected, so the UPDATE loop below
                        ' builds rx_nettoinc purely from PRINCPAG. The values are set on the
                        ' DataSet rows themselves before GetQueryInsertValue reads them, so both
                        ' the insert and the caller's DataSet carry them.
                        ds.Tables("PRFATT").Rows(i).Item("rx_nettoinc") = 0
                        ds.Tables("PRFATT").Rows(i).Item("rx_flchiu") = "N"
                        strQueryVal = Me.GetQueryInsertValue(ds.Tables("PRFATT"), ds.Tables("PRFATT").Rows(i), "rx_", "")
                        strQuery = strQueryIns & " VALUES " & strQueryVal
                        Me.Execute(strQuery, DBTIPO.DBAZI, dbConn)
                    Next i
                    '---------------------------------------------------------------
                End If
            End If

            'Aggiorna i raggruppamenti dei pagamenti
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            clegroup.NTSGroupBy(ds.Tables("PRINCPAG"), dttLastPrin, _
                                "rxp_datregr, rxp_numregr, rxp_rigaregr, sum(rxp_totincpag) as TOT", "", _
                                "rxp_datregr, rxp_numregr, rxp_rigaregr")

            ' dttLastPrin now holds one row per referenced invoice row (rxp_datregr, rxp_numregr,
            ' rxp_rigaregr), with TOT as the sum of rxp_totincpag. Example: payments of 300.00 and
            ' 200.00 on the same invoice row give one group with TOT 500.00 and a single UPDATE.
            For i = 0 To dttLastPrin.Rows.Count - 1
                Dim dr As DataRow = dttLastPrin.Rows(i)
                ' The CASE re-adds the amount rather than reading rx_nettoinc, because in an SQL
                ' UPDATE the right-hand side sees the pre-update value. Each group adds its signed
                ' sum, so a grouped sum of -250.00 lowers rx_nettoinc by
                ' 250.00. The invoice is flagged 'S' once the rounded total reaches rx_netto.
                strQuery = "UPDATE prfatt SET " & _
                           "rx_nettoinc = round(rx_nettoinc + " & CDblSQL(NTSCDec(dr("tot")).ToString) & _
                           ", 2), " & _
                           " rx_flchiu = CASE WHEN round(rx_nettoinc + " & CDblSQL(NTSCDec(dr("tot")).ToString) & _
                           ", 2) >= rx_netto THEN 'S' ELSE 'N' END " & _
                           " WHERE rx_datreg = " & CDataSQL(NTSCDate(dr("rxp_datregr"))) & _
                           " AND rx_numreg = " & dr("rxp_numregr").ToString & _
                           " AND rx_rigareg = " & dr("rxp_rigaregr").ToString & _
                           " AND codditt = " & CStrSQL(strDitta)
                dr = Nothing
                Me.Execute(strQuery, DBTIPO.DBAZI, dbConn)
            Next i
            'Svuota i nettinparz
            dttLastPrin.Clear()

            'AGGIORNAMENTO PRINCPAG
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Preaparo la query per la tabella delle partite inserite in primanota su prinotcg
            strQueryIns = "INSERT INTO princpag " & Me.GetQueryInsertField(ds.Tables("PRINCPAG"), "rxp_", "")

            'Ciclo sulle registrazini di PRINCPAG e inserisco solo le registrazioni con importo interamente coperto.
            'Si può essere sicuri che ci è stato un collegamento. Posso inserire tranquillamente.
            'L'importo associato ad ogni riga di PRINCPAG è necessariamente lo stesso collegato nella tabella PRFATT.
            'l'ordinamento serve a distinguere le partite che risultano già usate in testa all'elenco
            drgPrin = ds.Tables("PRINCPAG").Select("", "rxp_datreg, rxp_numreg, rxp_rigareg")
            For i = 0 To drgPrin.Length - 1
                ' Reads the invoice back after the UPDATEs, so rx_flchiu already reflects this
                ' posting's collections. The lookup passes only the referenced date and number,
                ' and only row 0 of the result is used.
                ProfessGetFattura(strDitta, NTSCDate(drgPrin(i).Item("rxp_datregr")).ToShortDateString, NTSCInt(drgPrin(i).Item("rxp_numregr")), dttLastPrin, dbConn)
                bProsegui = False
                ' No invoice was found, or the invoice is still open, so the row is inserted
                ' exactly as it stands in PRINCPAG.
                If dttLastPrin.Rows.Count = 0 Then
                    bProsegui = True
                Else
                    If dttLastPrin.Rows(0).Item("rx_flchiu").ToString <> "S" Then
                        bProsegui = True
                    End If
                End If
                If bProsegui Then
                    'Non esiste un collegamento primanota partite oppure non è totalmente coperta la partita collegata
                    bInserisci = 0
                    strQueryVal = Me.GetQueryInsertValue(ds.Tables("PRINCPAG"), drgPrin(i), "rxp_", "")
                Else
                    'Se la somma delle partite collegate risulta coperta dalla registrazione corrente allora è ok
                    ProfessGetTotaleIncassato(strDitta, NTSCDate(drgPrin(i).Item("rxp_datregr")).ToShortDateString, _
                                              NTSCInt(drgPrin(i).Item("rxp_numregr")), NTSCInt(drgPrin(i).Item("rxp_rigaregr")), _
                                              tbControllo, dbConn)

                    ' The invoice is closed. An empty total, together with a reference to the
                    ' registration being saved (strDatreg, lNumreg), means the invoice belongs to
                    ' this posting and nothing was collected before, so the row goes in unchanged
                    ' and is marked -1.
                    If tbControllo.Rows.Count = 0 And NTSCDate(drgPrin(i).Item("rxp_datregr")) = NTSCDate(strDatreg) And NTSCInt(drgPrin(i).Item("rxp_numregr")) = lNumreg Then
                        bInserisci = -1
                        strQueryVal = Me.GetQueryInsertValue(ds.Tables("PRINCPAG"), drgPrin(i), "rxp_", "")
                    Else
                        ' A zero tot resets all six accumulators, so the invoice is treated as
                        ' having nothing collected yet.
                        If NTSCInt(tbControllo.Rows(0).Item("tot")) = 0 Then
                            decTot = 0
                            decImp = 0
                            decComp = 0
                            decNonsog = 0
                            decIva = 0
                            decRit = 0
                        Else
                            decTot = NTSCDec(tbControllo.Rows(0).Item("tot"))
                            decImp = NTSCDec(tbControllo.Rows(0).Item("imp"))
                            decComp = NTSCDec(tbControllo.Rows(0).Item("COMP"))
                            decNonsog = NTSCDec(tbControllo.Rows(0).Item("NONSOG"))
                            decIva = NTSCDec(tbControllo.Rows(0).Item("IVA"))
                            decRit = NTSCDec(tbControllo.Rows(0).Item("RIT"))
                        End If
                        ' Exact equality means this row completes the invoice. Example: rx_netto
                        ' 1000.00 with decTot 600.00 and rxp_totincpag 400.00 sums to 1000.00, so
                        ' the row is rebuilt with totincpag 1000.00 - 600.00 = 400.00. Document
                        ' amount, compensi, non-soggetto, IVA and ritenuta are rebuilt the same
                        ' way, each as the invoice value minus what was already collected. Any
                        ' other sum keeps the row's own values.
                        If decTot + NTSCDec(drgPrin(i).Item("rxp_totincpag")) = NTSCDec(dttLastPrin.Rows(0).Item("rx_netto")) Then
                            ' strQueryIns is replaced here by an explicit 27-column list and keeps
                            ' it for the rest of the loop. The VALUES tuple below must give its
                            ' values in exactly this order.
                            bInserisci = 1
                            'Registrazione vecchia, non di storno, obbligatoriamente si avrà solo una partita sulla prima nota
                            strQueryIns = "INSERT INTO princpag (codditt, rxp_datreg, rxp_numreg, rxp_rigareg, rxp_dtincp, " & _
                                          "rxp_datregr, rxp_numregr, rxp_rigaregr, rxp_conto, rxp_tipork, rxp_alfdoc, rxp_numdoc, rxp_datdoc, " & _
                                          "rxp_totincpag, rxp_impdoc, rxp_compens, rxp_nonsogg, rxp_iva, rxp_ritenut, rxp_perrite, rxp_percomp, " & _
                                          "rxp_7annoc, rxp_progrreg, rxp_concasban, rxp_desconcb, rxp_impcterzi, rxp_impcasban) "
                            ' Text goes through CStrSQL, dates through CDataSQL and amounts
                            ' through CDblSQL. Numeric keys and codes are concatenated as their
                            ' ToString text.
                            strQueryVal = " (" & CStrSQL(strDitta) & _
                                          ", " & CDataSQL(drgPrin(i).Item("rxp_datreg").ToString) & _
                                          ", " & drgPrin(i).Item("rxp_numreg").ToString & _
                                          ", " & drgPrin(i).Item("rxp_rigareg").ToString & _
                                          ", " & CDataSQL(drgPrin(i).Item("rxp_dtincp").ToString) & _
                                          ", " & CDataSQL(drgPrin(i).Item("rxp_datregr").ToString) & _
                                          ", " & drgPrin(i).Item("rxp_numregr").ToString & _
                                          ", " & drgPrin(i).Item("rxp_rigaregr").ToString & _
                                          ", " & drgPrin(i).Item("rxp_conto").ToString & _
                                          ", " & CStrSQL(drgPrin(i).Item("rxp_tipork").ToString) & _
                                          ", " & CStrSQL(drgPrin(i).Item("rxp_alfdoc").ToString) & _
                                          ", " & drgPrin(i).Item("rxp_numdoc").ToString & _
                                          ", " & CDataSQL(drgPrin(i).Item("rxp_datdoc").ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_netto")) - decTot).ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_totdoc")) - decImp).ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_compens")) - decComp).ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_nonsogg")) - decNonsog).ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_iva")) - decIva).ToString) & _
                                          ", " & CDblSQL((NTSCDec(dttLastPrin.Rows(0).Item("rx_ritenut")) - decRit).ToString) & _
                                          ", " & CDblSQL(drgPrin(i).Item("rxp_perrite").ToString) & _
                                          ", " & CDblSQL(drgPrin(i).Item("rxp_percomp").ToString) & _
                                          ", " & drgPrin(i).Item("rxp_7annoc").ToString & _
                                          ", " & drgPrin(i).Item("rxp_progrreg").ToString & _
                                          ", " & drgPrin(i).Item("rxp_concasban").ToString & _
                                          ", " & CStrSQL(drgPrin(i).Item("rxp_desconcb").ToString) & _
                                          ", " & CDblSQL(drgPrin(i).Item("rxp_impcterzi").ToString) & _
                                          ", " & CDblSQL(drgPrin(i).Item("rxp_impcasban").ToString) & _
                                          ") "
                        Else
                            bInserisci = 0
                            strQueryVal = Me.GetQueryInsertValue(ds.Tables("PRINCPAG"), drgPrin(i), "rxp_", "")
                        End If
                    End If
                    ' Cleared so that the next closed invoice reads only its own totals.
                    tbControllo.Clear()
                End If

                ' One INSERT per PRINCPAG row, whichever branch built the values.
                strQuery = strQueryIns & " VALUES " & strQueryVal
                Me.Execute(strQuery, DBTIPO.DBAZI, dbConn)
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If dttLastPrin.Rows.Count > 0 And bInserisci > -1 Then
                    'AGGIORNAMENTO PARTITE NON APERTE IN PRIMANOTA
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If NTSCStr(drgPrin(i).Item("rxp_tipork")) = "2" Or NTSCStr(drgPrin(i).Item("rxp_tipork")) = "4" Then
                        'Prime nota come PN o Chiusure di partite come PG
                    Else
                        ' Reached only when an invoice was found, bInserisci is 0 or 1, and
                        ' rxp_tipork is neither 2 nor 4. The first PRINOT row with pn_riga > 0
                        ' supplies pn_escomp, pn_descr and pn_integr, so PRINOT must contain at
                        ' least one such row.
                        If Not AggiornaRegProfess_StornoContiSospesi(strDitta, _
                                                                     drgPrin(i), _
                                                                     strDatreg, _
                                                                     lNumreg, _
                                                                     bInserisci, _
                                                                     NTSCInt(ds.Tables("PRINOT").Select("pn_riga > 0")(0).Item("pn_escomp")), _
                                                                     NTSCStr(ds.Tables("PRINOT").Select("pn_riga > 0")(0).Item("pn_descr")).ToString, _
                                                                     strDescauc, _
                                                                     ds.Tables("PRINOT").Select("pn_riga > 0")(0).Item("pn_integr").ToString, _
                                                                     nCodCcos, _
                                                                     dbConn) Then
                            ' A failed storno stops processing of the remaining rows and reports
                            ' False to the caller.
                            dttLastPrin.Clear()
                            Return False
                        End If
                    End If
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                End If
                ' Emptied so that the next row's invoice lookup does not see this row's invoice.
                dttLastPrin.Clear()
            Next i
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Return True
        Catch ex As Exception
            ' strQuery holds the last statement built, so the error report carries the SQL that
            ' was running or about to run.
            Throw New NTSException(GestError(ex, Me, strQuery, oApp.InfoError, "", False))
        End Try
    End Function

End Class
