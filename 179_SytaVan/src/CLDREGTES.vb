' Reads and writes loyalty cards (refites), card types (tabrett), point promotions (tabrepr) and
' the links between types and promotions (relinkpt), always for one company code passed as
' strDitta. Each method builds an SQL string, runs it on the DBAZI database through the inherited
' OpenRecordset or Execute, and on any error rethrows an NTSException built by GestError with the
' SQL text that failed. Duplica chains MaxTessera, NuovoProgrTabrett and NuovoProgrTabrepr to
' clone a card together with its type and every linked promotion under new codes. SalvaPromozioni
' sends the pending row states of an edited link table to relinkpt in a fixed order: deletions,
' then insertions, then updates. The only shared state is what comes from the base class, such as
' oApp.
Imports SytaVan.CLN__STD

''' <summary>
''' Every public method is Overridable, so a derived class can replace any single query without
''' touching the others.
''' </summary>
Public Class CLDREGTES
    Inherits CLDRECORE

    ''' <summary>
    ''' Shorthand for the full overload with lAgente 0 and bMostraTutti True: all cards of the
    ''' account, for any agent, whatever their validity dates.
    ''' </summary>
    Public Overridable Function ApriTessera(ByVal strDitta As String, ByVal lConto As Integer, ByRef dsOut As DataSet) As Boolean
        Try
            Return ApriTessera(strDitta, lConto, dsOut, 0, True)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Each filter is optional: lConto or lAgente of 0 or less adds no condition on account or
    ''' agent, and bMostraTutti False keeps only cards valid today.
    ''' </summary>
    Public Overridable Function ApriTessera(ByVal strDitta As String, ByVal lConto As Integer, ByRef dsOut As DataSet, ByVal lAgente As Integer, ByVal bMostraTutti As Boolean) As Boolean
        Dim strSQL As String = ""

        Try
            Dim rvArgs As ArrayList
            Dim rvVar As Object = Nothing
            ' The arguments are packed in parameter order, so dsOut sits at index 2 of rvArgs.
            rvArgs = New ArrayList(New Object() {strDitta, lConto, dsOut, lAgente, bMostraTutti})
            ' When a custom function handles the call, its result and the DataSet it left at index
            ' 2 are returned, and the query below never runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, rvArgs, rvVar) Then
                dsOut = rvArgs.Item(2)
                Return rvVar
            End If

            ' The self join refites_1 gives the description of the card named in ret_tescoll; d2
            ' resolves the group destination against ret_contogruppo, apart from the card's own
            ' destination in destdiv. Every joined column gets an xx_ alias.
            strSQL = "SELECT refites.*, tb_desrett AS xx_codrett, refites_1.ret_destes AS xx_tescoll, tb_prepagata AS xx_prepagata, tb_sologpv AS xx_sologpv, " & _
                     "       destdiv.dd_nomdest AS xx_coddest, an_descr1 AS xx_contogruppo, d2.dd_nomdest AS xx_destgruppo " & _
                     " FROM refites  " & _
                     "  LEFT JOIN tabrett ON refites.codditt = tabrett.codditt AND tb_codrett = ret_codrett  " & _
                     "  LEFT JOIN refites AS refites_1 ON refites.codditt = refites_1.codditt AND refites.ret_tescoll = refites_1.ret_codtes  " & _
                     "  LEFT JOIN destdiv ON destdiv.codditt = refites.codditt AND destdiv.dd_conto = refites.ret_conto AND destdiv.dd_coddest = refites.ret_coddest  " & _
                     "  LEFT JOIN anagra ON anagra.codditt = refites.codditt AND an_conto = refites.ret_contogruppo  " & _
                     "  LEFT JOIN destdiv AS d2 ON d2.codditt = refites.codditt AND d2.dd_conto = refites.ret_contogruppo AND d2.dd_coddest = refites.ret_destgruppo " & _
                     " WHERE refites.codditt = " & CStrSQL(strDitta)
            If lConto > 0 Then
                strSQL = strSQL & "   AND refites.ret_conto = " & NTSCInt(lConto)
            End If
            If lAgente > 0 Then
                strSQL = strSQL & "   AND refites.ret_codcage = " & NTSCInt(lAgente)
            End If
            If Not bMostraTutti Then
                ' BETWEEN includes both ends, so a card is still shown on its start day and on its
                ' expiry day.
                strSQL = strSQL & " AND " & CDataSQL(Now) & " BETWEEN refites.ret_dtiniz AND refites.ret_dtscad"
            End If

            ' The rows come back in a DataSet under the table name "REFITES".
            dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "REFITES", Nothing, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The answer is the row count of dttOut: an empty table means no card of this company has code
    ''' lCodice. The return value is True whenever no error is thrown.
    ''' </summary>
    Public Overridable Function VerificaCodiceUsato(ByVal strDitta As String, ByVal lCodice As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT refites.* FROM refites " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND ret_codtes = " & lCodice
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Same check as VerificaCodiceUsato, but on ret_barcode; an empty table means the barcode is
    ''' free in this company.
    ''' </summary>
    Public Overridable Function VerificaBarcodeUsato(ByVal strDitta As String, ByVal strBarcode As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT refites.* FROM refites " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND ret_barcode = " & CStrSQL(strBarcode)
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function VerificaTesseraInUso(ByVal strDitta As String, ByVal lTessera As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' TOP 1 keeps at most one movpunti row, since the caller only needs to know whether
            ' any exists for the card.
            strSQL = "SELECT TOP 1 mp_progr FROM movpunti " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND mp_codtes = " & lTessera
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function MaxTessera(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' MAX over a company with no cards yields a single row holding NULL in MAXTES.
            strSQL = "SELECT MAX(ret_codtes) AS MAXTES FROM refites " & _
                     " WHERE codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Unlike the Verifica methods, this one gives the answer directly: True only when a movgift
    ''' row for the card exists and a refites card with that code exists in the same company.
    ''' </summary>
    Public Overridable Function CheckTesseraInUso(ByVal strDitta As String, ByVal lTessera As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttCheck As DataTable

        Try
            strSQL = "SELECT TOP 1 * FROM movgift " & _
                     " INNER JOIN refites ON movgift.codditt = refites.codditt AND ret_codtes = mg_codtes " & _
                     " WHERE movgift.codditt = " & CStrSQL(strDitta) & " AND mg_codtes = " & lTessera
            dttCheck = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return dttCheck.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function SelTipoTesseraValido(ByVal strDitta As String, ByRef dttTipt As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' Only types with tb_tipo 'C' and an expiry from today onward are returned; a type
            ' expiring today is still listed because of >=.
            strSQL = "SELECT * FROM tabrett " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_dtscad >= " & CDataSQL(Now) & " AND tb_tipo = 'C'"
            dttTipt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CaricaPromoCollegate(ByVal strDitta As String, ByVal lTipoTessera As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            ' With an inner join, links to a promotion that is not in tabrepr are left out. The
            ' table comes as "Tab1" of a DataSet: the entity renames it and sets its defaults there.
            strSQL = "SELECT relinkpt.*, tabrepr.* FROM relinkpt " & _
                     " INNER JOIN tabrepr ON relinkpt.codditt = tabrepr.codditt AND rel_codrepr = tb_codrepr " & _
                     " WHERE relinkpt.codditt = " & CStrSQL(strDitta) & _
                     "   AND rel_codrett = " & lTipoTessera

            ' Only the "Tab1" table is returned; the DataSet around it is not kept.
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "Tab1").Tables("Tab1")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Creates a card type under the next free code and returns that code; for example, with 12 as
    ''' the highest tb_codrett the new type is 13.
    ''' </summary>
    Public Overridable Function GeneraTipoTAutomatico(ByVal strDitta As String, ByVal strDescr As String, ByVal bAgente As Boolean) As Integer
        Dim lNewCodTipoT As Integer
        Dim strSQL As String = ""

        Try
            lNewCodTipoT = NuovoProgrTabrett(strDitta)

            ' tb_tipo 'C' and an expiry far in the future keep the new type in what
            ' SelTipoTesseraValido returns. tb_prepagata is 'N', and tb_sologpv is "A" when
            ' bAgente is True, otherwise "E".
            strSQL = "INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_dtscad, tb_tipo, tb_prepagata, tb_sologpv) " & _
                     " VALUES (" & CStrSQL(strDitta) & ", " & lNewCodTipoT & ", " & CStrSQL(strDescr) & ", " & CDataSQL(New Date(2099, 12, 31)) & ", " & _
                     "         'C', 'N', " & CStrSQL(IIf(bAgente, "A", "E")) & ")"
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return lNewCodTipoT
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Clones card lTessera under a new card code and a new type code, giving the card, its type
    ''' and each linked promotion the validity range dtDataDa to dtDataA.
    ''' </summary>
    Public Overridable Function Duplica(ByVal strDitta As String, ByVal lTessera As Integer, ByVal dtDataDa As Date, _
                                                ByVal dtDataA As Date) As Boolean
        Dim dttTemp As DataTable = Nothing
        Dim rwRelink As DataRow
        Dim strSQL As String = ""
        Dim nMax As Integer
        Dim nNewTess As Integer
        Dim nNewProgr As Integer

        Try
            Call MaxTessera(strDitta, dttTemp)
            ' The new card code is the current company maximum plus one: with MAXTES 57 the copy
            ' gets code 58.
            nMax = NTSCInt(dttTemp.Rows(0).Item("MAXTES")) + 1

            ' The new type code is reserved here, before any insert, so the card copy can
            ' reference it. The tabrett row itself is only inserted in the next step.
            nNewTess = NuovoProgrTabrett(strDitta)

            ' INSERT ... SELECT copies the source row and overrides only the card code, the type,
            ' the expiry, the start date and ret_ultagg, which gets the current date and time. If
            ' lTessera does not exist, zero rows are copied.
            strSQL = "INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_barcode, ret_intest, ret_codrett, ret_conto, " & _
                     "                     ret_dtscad, ret_tescoll, ret_pwd, ret_ultagg, ret_coddest, ret_contogruppo, ret_destgruppo, " & _
                     "                     ret_codcage, ret_dtiniz, ret_note, ret_codcana) " & _
                     " SELECT codditt, " & nMax & ", ret_destes, ret_barcode, ret_intest, " & nNewTess & ", ret_conto, " & _
                     "        " & CDataSQL(dtDataA) & ", ret_tescoll, ret_pwd, " & CDataOraSQL(Now) & ", ret_coddest, ret_contogruppo, ret_destgruppo, " & _
                     "        ret_codcage, " & CDataSQL(dtDataDa) & ", ret_note, ret_codcana " & _
                     " FROM refites " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     "   AND ret_codtes = " & lTessera
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The source card's type is reached through the join on ret_codrett. Description and
            ' flags are copied, and the expiry becomes dtDataA.
            strSQL = "INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_dtscad, tb_tipo, tb_prepagata, tb_sologpv) " & _
                     " SELECT tabrett.codditt, " & nNewTess & ", tb_desrett, " & CDataSQL(dtDataA) & ", tb_tipo, tb_prepagata, tb_sologpv " & _
                     "    FROM tabrett " & _
                     "   INNER JOIN refites ON refites.codditt = tabrett.codditt AND ret_codrett = tb_codrett " & _
                     "  WHERE refites.codditt = " & CStrSQL(strDitta) & _
                     "    AND ret_codtes = " & lTessera
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The links are read through the old card's ret_codrett, so they are the promotions of
            ' the type being copied, not of the new one.
            strSQL = "SELECT relinkpt.* FROM relinkpt " & _
                     "   INNER JOIN refites ON refites.codditt = relinkpt.codditt AND ret_codrett = rel_codrett " & _
                     " WHERE refites.codditt = " & CStrSQL(strDitta) & _
                     "   AND ret_codtes = " & lTessera

            For Each rwRelink In OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows
                ' Each promotion gets a fresh code, and the previous iteration has already
                ' inserted its row, so MAX+1 advances: with 40 as the highest tb_codrepr, the
                ' copies get 41, 42 and so on.
                nNewProgr = NuovoProgrTabrepr(strDitta)

                ' Every promotion column is copied unchanged, except the code and tb_datini and
                ' tb_datfin, which take the new validity range.
                strSQL = "INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_datini, tb_datfin, " & _
                         "                     tb_fllun, tb_flmar, tb_flmer, tb_flgio, tb_flven, tb_flsab, tb_fldom, " & _
                         "                     tb_valmin, tb_qtaric, tb_valric, tb_ptiacc, tb_artomg, tb_artqta, tb_lsaromg, " & _
                         "                     tb_fltutti, tb_codart, tb_codlsar, tb_gruppo, tb_sotgru, tb_codcfam, tb_note, " & _
                         "                     tb_orini, tb_orfin, tb_codrere, tb_sconto, tb_scontv, tb_codlist, tb_quantm, tb_quantn, " & _
                         "                     tb_npromo, tb_nprdoc, tb_nprclie, tb_flnosconti, tb_flscontsup, tb_codstab, " & _
                         "                     tb_scont1, tb_scont2, tb_scont3, tb_scont4, tb_scont5, tb_scont6, tb_valomg) " & _
                         " SELECT codditt, " & nNewProgr & ", tb_desrepr, tb_tipopr, " & CDataSQL(dtDataDa) & ", " & CDataSQL(dtDataA) & ", " & _
                         "        tb_fllun, tb_flmar, tb_flmer, tb_flgio, tb_flven, tb_flsab, tb_fldom, " & _
                         "        tb_valmin, tb_qtaric, tb_valric, tb_ptiacc, tb_artomg, tb_artqta, tb_lsaromg, " & _
                         "        tb_fltutti, tb_codart, tb_codlsar, tb_gruppo, tb_sotgru, tb_codcfam, tb_note, " & _
                         "        tb_orini, tb_orfin, tb_codrere, tb_sconto, tb_scontv, tb_codlist, tb_quantm, tb_quantn, " & _
                         "        tb_npromo, tb_nprdoc, tb_nprclie, tb_flnosconti, tb_flscontsup, tb_codstab, " & _
                         "        tb_scont1, tb_scont2, tb_scont3, tb_scont4, tb_scont5, tb_scont6, tb_valomg " & _
                         "  FROM tabrepr " & _
                         "  WHERE codditt = " & CStrSQL(strDitta) & _
                         "    AND tb_codrepr = " & NTSCInt(rwRelink.Item("rel_codrepr"))
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' The new link ties the new type to the new promotion and carries over the source
                ' link's rel_abilitato, rel_prior and rel_interrompi.
                strSQL = "INSERT INTO relinkpt (codditt, rel_codrett, rel_codrepr, rel_abilitato, rel_prior, rel_interrompi)" & _
                         " VALUES ("
                strSQL = strSQL & CStrSQL(strDitta) & ", " & nNewTess & " , " & nNewProgr & ", " & _
                         CStrSQL(rwRelink.Item("rel_abilitato")) & ", " & NTSCInt(rwRelink.Item("rel_prior")) & ", " & CStrSQL(rwRelink.Item("rel_interrompi"))
                strSQL = strSQL & ")"
                Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function NuovoProgrTabrett(ByVal strDitta As String) As Integer
        Dim strSQL As String = ""
        Dim rstProgr As DataTable

        Try
            ' Calcola il prossimo progressivo tipo tessera disponibile
            strSQL = "SELECT MAX(tb_codrett) + 1 AS PROGR FROM tabrett " & _
                     " WHERE codditt = " & CStrSQL(strDitta)
            rstProgr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return NTSCInt(rstProgr.Rows(0).Item("PROGR"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function NuovoProgrTabrepr(ByVal strDitta As String) As Integer
        Dim strSQL As String = ""
        Dim rstProgr As DataTable

        Try
            ' Calcola il prossimo progressivo promozione punti disponibile
            strSQL = "SELECT MAX(tb_codrepr) + 1 AS PROGR FROM tabrepr " & _
                     " WHERE codditt = " & CStrSQL(strDitta)
            rstProgr = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return NTSCInt(rstProgr.Rows(0).Item("PROGR"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function NumeroUtilizziTipoTessera(ByVal strDitta As String, ByVal lTipoTessera As Integer) As Integer
        Dim strSQL As String = ""
        Dim rstCount As DataTable

        Try
            ' COUNT(*) always returns exactly one row, so Rows(0) below exists and gives 0 when no
            ' card uses the type.
            strSQL = "SELECT COUNT(*) AS xx_count FROM refites " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     "   AND ret_codrett = " & lTipoTessera
            rstCount = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return NTSCInt(rstCount.Rows(0).Item("xx_count"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Applies the row states of dttPromo to relinkpt and returns False only when an activity log
    ''' write fails. AcceptChanges is not called here, so the rows keep their states.
    ''' </summary>
    Public Overridable Function SalvaPromozioni(ByVal strDitta As String, ByVal dttPromo As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' Logging is on only when strLogga ends up as "-1". A reply of a single space falls
            ' back to oApp.ScriviActlogD.
            Dim strLogga As String = GetSettingBus("BSRETIPT", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            Dim rwPromo As DataRow
            If strLogga = " " Then
                If oApp.ScriviActlogD Then strLogga = "-1"
            End If

            Dim strLogData As String
            ' A deleted row only exposes its Original version, so the keys for the DELETE and for
            ' the log are read from DataRowVersion.Original.
            For Each rwPromo In dttPromo.Select(Nothing, Nothing, DataViewRowState.Deleted)
                If rwPromo Is Nothing Then Continue For
                strSQL = "DELETE FROM relinkpt " & _
                         " WHERE rel_codrett = " & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original).ToString) & _
                         " AND rel_codrepr = " & NTSCInt(rwPromo("rel_codrepr", DataRowVersion.Original).ToString) & _
                         " AND codditt = " & CStrSQL(strDitta)
                Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If strLogga = "-1" Then
                    strLogData = CStrSQL(strDitta) & "," & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original).ToString) & "," & NTSCInt(rwPromo("rel_codrepr", DataRowVersion.Original).ToString)
                    ' Returning False here leaves the DELETEs already executed in this loop in
                    ' place.
                    If Not ScriviActLog(strDitta, "BSRETIPT", "tabrett", "tabrett", strLogData, "A", "D", oApp.Tr(Me, 130010963580937500, "Cancellazione del tipo tessera '|" & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original)) & "| dalla promozione |" & NTSCInt(rwPromo("rel_codrepr", DataRowVersion.Original)) & "|"), False) Then Return False
                End If

            Next
            Dim strLogCampi As String
            ' Column list and values come from the rel_ columns of dttPromo through the inherited
            ' query helpers. Insertions are not written to the activity log.
            For Each rwPromo In dttPromo.Select(Nothing, Nothing, DataViewRowState.Added)
                strSQL = "INSERT INTO relinkpt" & GetQueryInsertField(dttPromo, "rel_", "") & " VALUES " & GetQueryInsertValue(dttPromo, rwPromo, "rel_", "")
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next
            For Each rwPromo In dttPromo.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
                ' The WHERE clause uses the Original key values, so a row whose type or promotion
                ' code was edited in the table still finds its old database row.
                strSQL = "UPDATE relinkpt SET " & GetQueryUpdate(dttPromo, rwPromo, "rel_", "") & _
                         " WHERE rel_codrett = " & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original).ToString) & _
                         " AND rel_codrepr = " & NTSCInt(rwPromo("rel_codrepr", DataRowVersion.Original).ToString) & _
                         " AND codditt = " & CStrSQL(strDitta)
                Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If strLogga = "-1" Then
                    ' Unlike the deletion log, this log entry holds only the company and the type
                    ' code, not the promotion code.
                    strLogCampi = CStrSQL(strDitta) & ", " & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original))
                    If Not ScriviActLog(strDitta, "BSRETIPT", "tabrett", "tabrett", strLogCampi, "M", "D", oApp.Tr(Me, 128388105998858000, "Modifica del tipo tessera '|" & NTSCInt(rwPromo("rel_codrett", DataRowVersion.Original)) & "| sulla promozione |" & NTSCInt(rwPromo("rel_codrepr", DataRowVersion.Original)) & "|"), False) Then Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
