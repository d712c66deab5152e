' Reverses the contract-billing effects of a document tied to a contract renewal, for use when
' that document is deleted. The document's line amounts are summed, then the renewal's billed
' amount and last-billed period end date are wound back. The contract's last-update user and time
' are refreshed, and the billing-plan rows are detached from the document. For monthly plans with
' an annual fee, the per-line billed amounts are then rebuilt from the bracket amounts. Each exit
' that skips the work returns True; an exception is passed to GestErr and returns False.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region "Interface"


#Region "Manutenzione del fatturato dei contratti"
    ''' <summary>
    ''' Reads only row 0 of the TESTA table and all rows of the CORPO table in ds. strState is not
    ''' read here.
    ''' </summary>
    Public Overridable Function DeleteDocCustomerServiceContratti(ByVal strState As String, ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean
        Dim Sql As String = ""
        Dim TbTmp As New DataTable
        Dim d_ImportoScalare As Decimal = 0
        Dim s_DataFinePeriod As String = ""
        Dim n_MesiFattMese As Integer = 0
        Dim b_AggiornodtFinePeriodo As Boolean = False
        Dim d_PercFatturata As Decimal = 0
        Dim TbDateFatt As New DataTable
        Dim n_Anni As Integer = 0
        Dim d_Riapp As Decimal = 0
        Dim d_TotScaglie As Decimal = 0
        Dim TbScaglie As New DataTable
        Dim TbNoFatt As New DataTable

        Try
            ' A negative document number means there is no stored document to reverse, so the
            ' method reports success without touching any table.
            If NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")) < 0 Then Return True

            'se non è collegato a un contratto 
            If Not (NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr").ToString) <> 0 And
                NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid").ToString) <> 0 And
                NTSCInt(ds.Tables("TESTA").Rows(0)("et_codchia")) = 0) Then Return True

            ' Only the latest renewal of the contract may be adjusted. If any document exists for
            ' a renewal with a higher id, the method leaves everything unchanged and returns True.
            Sql = "SELECT tm_rinnid FROM testmag " &
                       " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) &
                       " AND tm_codchia = 0 AND tm_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr")) &
                       " AND tm_rinnid > " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid"))
            TbTmp = OpenRecordset(Sql, , dbConn)
            If TbTmp.Rows.Count > 0 Then Return True
            TbTmp.Clear()

            ' When et_scorpo is "S", the VAT-inclusive amount ec_preziva is summed; otherwise the
            ' net ec_valore is summed. In both loops, rows whose ec_prserie is "COP" are left out
            ' of the total.
            If NTSCStr(ds.Tables("TESTA").Rows(0)("et_scorpo")) = "S" Then
                For Each w_rowTemp As DataRow In ds.Tables("CORPO").Rows
                    If Not w_rowTemp("ec_prserie").Equals(DBNull.Value) AndAlso
                    NTSCStr(w_rowTemp("ec_prserie")).Trim.ToUpper = "COP" Then
                        'se è la riga della corapposizione considero solo gli omaggi sotto
                    Else
                        d_ImportoScalare += NTSCDec(w_rowTemp("ec_preziva"))
                    End If
                Next
            Else
                For Each w_rowTemp As DataRow In ds.Tables("CORPO").Rows
                    If Not w_rowTemp("ec_prserie").Equals(DBNull.Value) AndAlso
                    NTSCStr(w_rowTemp("ec_prserie")).Trim.ToUpper = "COP" Then
                        'se è la riga della corapposizione considero solo gli omaggi sotto
                    Else
                        d_ImportoScalare += NTSCDec(w_rowTemp("ec_valore"))
                    End If
                Next
            End If


            ' Loads the renewal's billed amount, billing flags, start date, last-billed end date
            ' and period code, joined with the contract's accrual flag.
            Sql = "SELECT nnr_canonefat, nnc_fatratei, nnr_tpdetcan, nnr_datadec, nnr_dtfcultf," &
                " nnr_periodfc, nnr_attpianofattrinn FROM nncontras INNER JOIN nnrinnovi" &
                " ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " &
                " WHERE nncontras.codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) &
                " AND nnc_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr")) &
                " AND nnr_rinnid = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid"))
            TbTmp = OpenRecordset(Sql, , dbConn)
            ' A missing renewal, a blank last-billed date or a zero billed amount ends the method
            ' with True. The zero check also guarantees that the division on the next lines never
            ' divides by zero.
            If TbTmp.Rows.Count = 0 Then Return True
            If NTSCStr(TbTmp.Rows(0)("nnr_dtfcultf")).Trim = "" Then Return True
            If NTSCDec(TbTmp.Rows(0)("nnr_canonefat")) = 0 Then Return True

            'finito il periodo provo a cercare l'importo scalare da riaccreditare
            'solo in questi due casi

            If (NTSCStr(TbTmp.Rows(0)("nnr_attpianofattrinn")) = "S" AndAlso NTSCStr(TbTmp.Rows(0)("nnr_tpdetcan")) <> "M") OrElse
            (NTSCStr(TbTmp.Rows(0)("nnr_attpianofattrinn")) = "N" AndAlso NTSCStr(TbTmp.Rows(0)("nnr_tpdetcan")) <> "S") Then
                ' The per-line reduction in nnmovctra applies only in these two flag combinations.
                ' d_PercFatturata is the fraction of the billed amount that is removed: for
                ' example, 300 over a billed 1200 gives 0.25.
                b_AggiornodtFinePeriodo = True
                d_PercFatturata = d_ImportoScalare / NTSCDec(TbTmp.Rows(0)("nnr_canonefat"))
            End If

            'calcolo la data fine periodo che era presente prima della manutenzione del fatturato
            If NTSCStr(TbTmp.Rows(0)("nnc_fatratei")) = "S" Then
                ' With accrual billing, the new end date is the previous boundary in the period's
                ' calendar grid. For example, with code "U", a last end in month 12 of year Y
                ' gives 30/06 of Y. Any other month gives 31/12 of year Y-1.
                Select Case NTSCStr(TbTmp.Rows(0)("nnr_periodfc"))
                    Case "U"
                        Select Case Month(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")))
                            Case 12
                                s_DataFinePeriod = IntSetDate("30/06/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case Else
                                s_DataFinePeriod = IntSetDate("31/12/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))) - 1)
                        End Select

                    Case "R"
                        Select Case Month(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")))
                            Case 12
                                s_DataFinePeriod = IntSetDate("31/08/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 8
                                s_DataFinePeriod = IntSetDate("30/04/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case Else
                                s_DataFinePeriod = IntSetDate("31/12/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))) - 1)
                        End Select

                    Case "T"
                        Select Case Month(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")))
                            Case 12
                                s_DataFinePeriod = IntSetDate("30/09/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 9
                                s_DataFinePeriod = IntSetDate("30/06/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 6
                                s_DataFinePeriod = IntSetDate("31/03/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case Else
                                s_DataFinePeriod = IntSetDate("31/12/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))) - 1)
                        End Select

                    Case "B"
                        Select Case Month(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")))
                            Case 12
                                s_DataFinePeriod = IntSetDate("31/10/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 10
                                s_DataFinePeriod = IntSetDate("31/08/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 8
                                s_DataFinePeriod = IntSetDate("30/06/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            Case 6
                                s_DataFinePeriod = IntSetDate("30/04/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                            ' Starts from 28/02 and lets FineMese move it to the month end, so
                            ' that leap years end on the 29th.
                            Case 4
                                s_DataFinePeriod = IntSetDate("28/02/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))))
                                s_DataFinePeriod = FineMese(s_DataFinePeriod)
                            Case Else
                                s_DataFinePeriod = IntSetDate("31/12/" & Year(NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf"))) - 1)
                        End Select

                    Case "M"
                        ' Monthly accrual goes back one month from the last-billed date and then
                        ' moves to the end of that month.
                        s_DataFinePeriod = NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")).AddMonths(-1).ToShortDateString
                        s_DataFinePeriod = FineMese(NTSCStr(s_DataFinePeriod))

                End Select

            Else
                ' Maps each period code to months per invoice. n_MesiFattMese is assigned here but
                ' is not read later in this method.
                Select Case NTSCStr(TbTmp.Rows(0)("nnr_periodfc"))
                    Case "A" : n_MesiFattMese = 12
                    Case "U" : n_MesiFattMese = 6
                    Case "R" : n_MesiFattMese = 4
                    Case "T" : n_MesiFattMese = 3
                    Case "B" : n_MesiFattMese = 2
                    Case "M" : n_MesiFattMese = 1
                End Select

                ' This query takes the date of the newest document for the same contract renewal.
                Sql = "SELECT MAX(tm_datdoc) as tm_datdoc FROM TESTMAG" &
                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) &
                " AND tm_codchia = 0 AND tm_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr")) &
                " AND tm_rinnid = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid"))
                TbDateFatt = OpenRecordset(Sql)

                ' If the deleted document is older than the newest one, the last-billed date stays
                ' as it is. Otherwise it goes back exactly one month, with no month-end
                ' adjustment.
                If NTSCDate(ds.Tables("TESTA").Rows(0)("et_datdoc")) < NTSCDate(TbDateFatt.Rows(0)("tm_datdoc")) Then
                    s_DataFinePeriod = NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")).ToShortDateString
                Else
                    s_DataFinePeriod = NTSCDate(TbTmp.Rows(0)("nnr_dtfcultf")).AddMonths(-1).ToShortDateString
                End If
            End If

            'alla data di decorrenza meno uno perché posso annullare un contratto
            'il giorno successivo alla decorrenza, nella prossima data di fatturazione
            If NTSCDate(s_DataFinePeriod) < NTSCDate(TbTmp.Rows(0)("nnr_datadec")).AddDays(-1) Then
                s_DataFinePeriod = NTSCDate(TbTmp.Rows(0)("nnr_datadec")).AddDays(-1).ToShortDateString
            End If

            ' Code "X" stores an empty end date in the renewal.
            If NTSCStr(TbTmp.Rows(0)("nnr_periodfc")) = "X" Then
                s_DataFinePeriod = ""
            End If

            TbTmp.Clear()

            ' Reduces every nnmovctra line of the renewal by the same fraction. A fraction of 1 or
            ' more also sets their nnr_fatturato to 'N'. The second update rounds the results to
            ' the number of decimals returned by TrovaNdecSuPrzUn(0).
            If b_AggiornodtFinePeriodo Then
                Sql = "UPDATE nnmovctra SET "
                If d_PercFatturata >= 1 Then Sql &= " nnr_fatturato = 'N', "
                Sql &= " nnr_canonefat = nnr_canonefat - (nnr_canonefat * " & CDblSQL(d_PercFatturata) & ") " &
                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) &
                " AND nnr_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr").ToString).ToString &
                " AND nnr_rinnid = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid").ToString).ToString
                Execute(Sql, , dbConn)

                'correggo ulteriori errori di arrotondamento
                Sql = "UPDATE nnmovctra SET nnr_canonefat = round(nnr_canonefat, " & Me.TrovaNdecSuPrzUn(0) & ") " &
                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) &
                " AND nnr_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr").ToString).ToString &
                " AND nnr_rinnid = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid").ToString).ToString
                Execute(Sql, , dbConn)
            End If

            ' The renewal itself is reduced by the absolute summed amount, not by the fraction. It
            ' also gets the recomputed end date, and it is marked 'N' when the fraction reaches 1.
            Sql = "UPDATE nnrinnovi SET "
            If d_PercFatturata >= 1 Then Sql &= " nnr_fatturato = 'N', "
            Sql &= " nnr_dtfcultf = " & CDataSQL(s_DataFinePeriod) & ", " &
                " nnr_canonefat = nnr_canonefat - " & CDblSQL(d_ImportoScalare) & " " &
                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) &
                " AND nnr_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr").ToString).ToString &
                " AND nnr_rinnid = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_rinnid").ToString).ToString
            Execute(Sql, , dbConn)

            ' Stamps the contract header with the current time and the current user's name.
            Sql = "UPDATE nncontras SET nnc_ultagg = " & CDataOraSQL(Now) & ", " &
            "nnc_opnome = " & CStrSQL(oApp.User.Nome) &
            " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) &
            " AND nnc_numcontr = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numcontr").ToString)
            Execute(Sql, , dbConn)

            With ds.Tables("TESTA").Rows(0)
                ' Clears the document reference only on the billing-plan rows whose type, year,
                ' series and number match the document. This frees those rows to be billed again.
                Sql = "UPDATE nnrinnovift SET nnf_tipork = ' ', nnf_anno = 0, nnf_serie = ' ', nnf_numdoc = 0" &
                    " WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
                    " AND nnf_numcontr = " & NTSCInt(.Item("et_numcontr")) &
                    " AND nnf_rinnid = " & NTSCInt(.Item("et_rinnid")) &
                    " AND nnf_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) &
                    " AND nnf_anno = " & NTSCInt(.Item("et_anno")) &
                    " AND nnf_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) &
                    " AND nnf_numdoc = " & NTSCInt(.Item("et_numdoc"))
                Execute(Sql, , dbConn)
            End With

            'se il contratto è stato rinnovato almeno una volta e ad oggi non ho fatturato 
            'il periodo del rinnovo devo aggiornare tutte quelle fatture post-rinnovo
            'Ancora una volta ipotizzo che sia possibile manutentionare il fatturato 
            'solo se esiste un solo rinnovo fatto in contemporanea a qualla fattura che sto 
            'eliminando
            With ds.Tables("TESTA").Rows(0)
                ' The bracket rebuild below runs only for renewals with nnr_attpianofattrinn 'S',
                ' nnr_tpdetcan 'M' and an annual fee greater than zero.
                Sql = "SELECT * FROM NNRINNOVI" &
                    " WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
                    " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) &
                    " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid")) &
                    " AND nnr_attpianofattrinn = 'S' AND nnr_tpdetcan = 'M' AND nnr_canoneac > 0"
                TbTmp = OpenRecordset(Sql, , dbConn)
            End With

            If TbTmp.Rows.Count > 0 Then
                With TbTmp.Rows(0)
                    'scaglioni
                    Sql = "SELECT * FROM NNRINNOVIFT" &
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) &
                        " AND nnf_numcontr = " & NTSCStr(.Item("nnr_numcontr")) &
                        " AND nnf_rinnid = " & NTSCStr(.Item("nnr_rinnid")) &
                        " AND nnf_impsca > 0 AND nnf_anno > 0"
                    TbScaglie = OpenRecordset(Sql, , dbConn)

                    'dettagli fatture
                    Sql = "SELECT * FROM nnmovctra" &
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) &
                        " AND nnr_numcontr = " & NTSCStr(.Item("nnr_numcontr")) &
                        " AND nnr_rinnid = " & NTSCStr(.Item("nnr_rinnid")) &
                        " AND nnr_fatturato = 'S'"
                    TbNoFatt = OpenRecordset(Sql, , dbConn)
                End With

                For n_Anni = 0 To TbNoFatt.Rows.Count - 1
                    With TbNoFatt.Rows(n_Anni)
                        ' Each line's share is its fee as a percentage of the annual fee, rounded
                        ' to TrovaNdec(0) decimals. For example, 100 over 1200 gives 8.33 with two
                        ' decimals. Each bracket amount is multiplied by that share and rounded,
                        ' and the rounded results are summed. That sum replaces the line's
                        ' nnr_canonefat.
                        d_TotScaglie = ArrDbl((NTSCDec(TbNoFatt.Rows(n_Anni)("nnr_canone")) / NTSCDec(TbTmp.Rows(0)("nnr_canoneac"))) * 100, Me.TrovaNdec(0))
                        d_ImportoScalare = 0
                        For Each w_RowFT As DataRow In TbScaglie.Rows
                            d_ImportoScalare += ArrDbl(NTSCDec(w_RowFT("nnf_impsca")) * (d_TotScaglie / 100), Me.TrovaNdec(0))
                        Next

                        Sql = "UPDATE nnmovctra SET nnr_canonefat = " & CDblSQL(d_ImportoScalare) &
                            " WHERE codditt = " & CStrSQL(.Item("codditt")) &
                            " AND nnr_numcontr = " & NTSCStr(.Item("nnr_numcontr")) &
                            " AND nnr_rinnid = " & NTSCStr(.Item("nnr_rinnid")) &
                            " AND nnr_riga = " & NTSCStr(.Item("nnr_riga"))
                        Execute(Sql, , dbConn)
                    End With
                Next

                With TbTmp.Rows(0)
                    If NTSCStr(.Item("nnr_attpianofattrinn")) = "S" AndAlso
                    NTSCStr(.Item("nnr_tpdetcan")) = "M" Then
                        ' Lines whose rebuilt billed amount is zero are marked as not billed.
                        Sql = "UPDATE nnmovctra SET nnr_fatturato = 'N'" &
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) &
                        " AND nnr_numcontr = " & NTSCStr(.Item("nnr_numcontr")) &
                        " AND nnr_rinnid = " & NTSCStr(.Item("nnr_rinnid")) &
                        " AND nnr_canonefat = 0"
                        Execute(Sql, , dbConn)
                    End If

                End With
            End If

            Return True
        Catch excp As Exception
            ' Any failure in a query or update is passed to GestErr and returned as False. Updates
            ' already run on dbConn are not undone here.
            GestErr(excp, Me, "")
            Return False
        Finally
            ' Clears and disposes the working tables on every exit path, including the early
            ' returns.
            TbTmp.Clear()
            TbTmp.Dispose()
            TbScaglie.Clear()
            TbScaglie.Dispose()
            TbNoFatt.Clear()
            TbNoFatt.Dispose()
        End Try
    End Function
#End Region

#End Region
End Class
