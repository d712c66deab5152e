' Loads, saves and looks up data for a record in table cract and its linked rows in table
' cractopp. GetData fills one DataSet with a CRACTOPP table first and then a CRACT table. SaveData
' expects that same DataSet back and writes CRACT, then rewrites CRACTOPP, inside one transaction.
' Every method builds its SQL by string concatenation and, on any exception, rethrows an
' NTSException built by GestError from the error and the last SQL text. The lookup methods each
' run one query on DBPRC and give back an empty table or zero when nothing matches.
Imports System.Data.Common

Public Class CLDCRCRAC
    Inherits CLD__BASE

#Region " Metodi "

    ''' <summary>
    ''' Carica una offerta e le sue articolazioni
    ''' </summary>
    ''' <param name="strDitta">Codice ditta</param>
    ''' <param name="lCodcract">Chiave dell'offerta</param>
    ''' <param name="dsOut">Offerta e sue articolazioni</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetData(ByVal strDitta As String, ByVal lCodcract As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim bHasTuteLeDitte As Boolean = False

        Try
            ' The xxo_ columns are constant placeholders (0.0, 0.0, empty string), so each
            ' CRACTOPP row carries these fields even though cractopp does not store them.
            strSQL = "SELECT cractopp.*, 0.0 as xxo_oraes, 0.0 as xxo_tempes, '' AS xxo_nomeoperatore " & _
                " FROM cractopp " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND cap_codcrac = " & lCodcract.ToString
            dsOut = OpenRecordset(strSQL, DBTIPO.DBPRC, "CRACTOPP")

            ' If any linked row has cap_opcrmincpr equal to the current user's name, the
            ' visibility test in the CRACT query below is widened.
            If dsOut.Tables("CRACTOPP").Select("cap_opcrmincpr = " & CStrSQL(oApp.User.Nome)).Length > 0 Then
                bHasTuteLeDitte = True
            End If

            '--- cract
            strSQL = "SELECT TOP 1 cract.*, leads.le_descr1 as xx_codlead, " & _
                "opportun.op_oggetto as xx_codoppo, tabtaco.tb_destaco as xx_codtaco, " & _
                "0.0 as xx_oraprev, 0.0 as xx_temppr, 0.0 as xx_oraes, " & _
                " tb_descamp as xx_codcamp, " & _
                "ISNULL(og_descont, '') + ' ' + ISNULL(og_descont2, '') AS xx_organig " & _
                " FROM " & _
                "cract " & _
                "  LEFT JOIN leads ON cract.codditt = leads.codditt AND cract.ca_codlead = leads.le_codlead " & _
                "  INNER JOIN tabtaco ON cract.codditt = tabtaco.codditt AND cract.ca_codtaco = tabtaco.tb_codtaco " & _
                "  LEFT JOIN opportun ON cract.codditt = opportun.codditt AND cract.ca_codoppo = opportun.op_codoppo " & _
                "  LEFT JOIN acccrm ON cract.codditt = acccrm.codditt AND cract.ca_opnomeinc = acccrm.opcr_alopnome " & _
                "  LEFT JOIN tabcamp ON cract.codditt = tabcamp.codditt AND cract.ca_codcamp = tabcamp.tb_codcamp " & _
                "  LEFT JOIN organig ON cract.codditt = organig.codditt AND cract.ca_organig = organig.og_progr " & _
                " WHERE cract.codditt = " & CStrSQL(strDitta) & _
                "   AND cract.ca_codcrac = " & lCodcract.ToString & _
                "   AND ((acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                "     AND acccrm.opcr_crmvis = 'S') " & _
                "      OR cract.ca_opnome = " & CStrSQL(oApp.User.Nome)

            If bHasTuteLeDitte Then
                ' Appending OR 1 = 1 inside the parenthesis makes the visibility condition true,
                ' so only the company and key filters remain.
                strSQL = strSQL & " OR 1 = 1"
            End If


            strSQL = strSQL & ")"

            ' The CRACT table is added to the dataset already returned by the first query, not to
            ' a new one.
            OpenRecordset(strSQL, DBTIPO.DBPRC, "CRACT", dsOut)

            GetData = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Salva un'offerta, compresi i legami con altri documenti
    ''' </summary>
    ''' <param name="strDitta">Ditta</param>
    ''' <param name="ds">Dataset contenente l'offerta</param>
    ''' <param name="lCodcract">Chiave del contratto</param>
    ''' <param name="bDelete">True = offerta cancellata</param>
    ''' <param name="strActLog">FLAG/NOME evento da aggiungere sul file di log</param>
    ''' <param name="strActLogProg">CHIAVE dell'oggetto legato all'evento</param>
    ''' <param name="strActLogNomOggLog">NOME oggetto legato all'evento</param>
    ''' <param name="strActLogDesLog">DESCRIZIONE oggetto legato all'evento</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function SaveData(ByVal strDitta As String, ByRef ds As DataSet, ByVal lCodcract As Integer, ByVal bDelete As Boolean, _
                                  ByVal strActLog As String, ByVal strActLogProg As String, _
                                  ByVal strActLogNomOggLog As String, ByVal strActLogDesLog As String) As Boolean
        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim bInTrans As Boolean = False
        Try
            dbConn = ApriDB(DBTIPO.DBPRC)
            ' Both the DELETE and the writes through ScriviTabellaSemplice get dbConn, so they
            ' commit or roll back together.
            ApriTrans(dbConn)

            '--- Preparo i comandi SQL e li elimino
            strSQL = "DELETE FROM cractopp" & _
                " WHERE codditt = " & CStrSQL(strDitta) & " AND cap_codcrac = " & lCodcract.ToString
            Execute(strSQL, DBTIPO.DBPRC, dbConn)

            If bDelete Then
                ' Only row 0 is marked deleted, which matches the single row GetData loads.
                ' ScriviTabellaSemplice then receives that row in the Deleted state.
                ds.Tables("CRACT").Rows(0).Delete()
            End If

            '--- cract
            If Not ScriviTabellaSemplice(strDitta, "CRACT", ds.Tables("CRACT"), strActLogProg, strActLogNomOggLog, strActLogDesLog, dbConn) Then
                AnnullaTrans()
                dbConn.Close()
                Return False
            End If

            If Not bDelete Then
                '--- Alla tabella cractopp viene associato lo stato per indicare al metodo ScriviTabella se deve inserire o aggiornare la riga
                ds.Tables("CRACTOPP").AcceptChanges()
                For Each dr As DataRow In ds.Tables("CRACTOPP").Rows
                    dr.SetAdded()
                Next
                If Not ScriviTabellaSemplice(strDitta, "CRACTOPP", ds.Tables("CRACTOPP"), "", "", "", dbConn) Then
                    AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If
            End If

            ' The commit comes before ds.AcceptChanges, so the row states are cleared only after
            ' the database writes are committed.
            ChiudiTrans()
            dbConn.Close()
            ds.AcceptChanges()
            Return True

        Catch ex As Exception
            ' The rollback and close run only when a transaction or open connection exists, so the
            ' original error is rethrown rather than a cleanup error.
            If IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Restituisce l'e-mail di un operatore
    ''' </summary>
    ''' <param name="strDitta">Ditta</param>
    ''' <param name="strOperat">Operatore</param>
    ''' <param name="dttOut">Datatable contenente la e-mail</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function TrovaEmailDaOperat(ByVal strDitta As String, ByVal strOperat As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT og_email FROM organig " & _
                " WHERE og_coperat = " & CStrSQL(strOperat)
            ' An empty strDitta drops the company filter, so rows from several companies can come
            ' back.
            If strDitta <> "" Then
                strSQL = strSQL & " AND codditt = " & CStrSQL(strDitta)
            End If
            ' The result is returned through dttOut and may have no rows. The function returns
            ' True whenever the query runs.
            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)

            TrovaEmailDaOperat = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Restituisce l'attivita' di default per le e-mail
    ''' </summary>
    ''' <param name="strDitta">Ditta</param>
    ''' <param name="dttOut">Datatable contenente l'attivita'</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function TrovaDefaultEmail(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' No uniqueness is enforced on tb_defE = 'S', so the caller may get zero, one or
            ' several codes.
            strSQL = "SELECT tb_codtaco FROM tabtaco " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND tb_defE = " & CStrSQL("S")
            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)

            TrovaDefaultEmail = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Data una offerta, individua e restituisce l'offerta
    ''' </summary>
    ''' <param name="ntsOfferta">Oggetto offerta contenente i filtri</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function RitornaOfferta(ByVal ntsOfferta As NTSOff) As DataTable
        Dim strSQL As String = ""
        Try
            ' The whole WHERE clause comes from ntsOfferta.GeneraWhere, and every column of
            ' testoff is returned.
            strSQL = "SELECT *" & _
                       " FROM testoff " & _
                       " WHERE " & ntsOfferta.GeneraWhere

            RitornaOfferta = OpenRecordset(strSQL, DBTIPO.DBPRC)


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Restituisce l'attivita' di default per le attivita' note
    ''' </summary>
    ''' <param name="strDitta">Ditta</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function RitornaAttivitaNotaDefault(ByVal strDitta As String) As Integer
        Dim strSQL As String = ""
        Dim dttOut As DataTable
        ' The result is 0 when no tabtaco row is of type 'N' with tb_defN = 'S'.
        RitornaAttivitaNotaDefault = 0
        Try
            strSQL = "SELECT tb_codtaco FROM tabtaco " & _
                       " WHERE codditt = " & CStrSQL(strDitta) & _
                       "   AND tb_tipolc = 'N' " & _
                       "   AND tb_defN = 'S'"

            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)

            If dttOut.Rows.Count > 0 Then
                ' With several matches the first row is used. The query has no ORDER BY, so which
                ' one comes first is not fixed by the SQL.
                RitornaAttivitaNotaDefault = NTSCInt(dttOut.Rows(0).Item("tb_codtaco"))
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Restituisce la chiave della campagna legata all'opportunità
    ''' </summary>
    ''' <param name="strDitta">Ditta</param>
    ''' <param name="lCodoppo">Chiave dell'opportunità</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function RitornaCampagnaDaOpportun(ByVal strDitta As String, ByVal lCodoppo As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Try
            ' A key of 0 returns 0 without querying the database. The Finally block still runs on
            ' this early return.
            If lCodoppo = 0 Then
                Return (0)
            End If
            strSQL = "SELECT op_codcamp FROM opportun WHERE codditt = " & CStrSQL(strDitta) & _
                " AND op_codoppo = " & lCodoppo & " AND op_codcamp <> 0"
            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)
            If dttOut.Rows.Count > 0 Then
                Return (NTSCInt(dttOut.Rows(0).Item("op_codcamp")))
            Else
                Return (0)
            End If


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Finally runs after each Return and after an exception, clearing and disposing
            ' whichever table dttOut refers to at that point.
            dttOut.Clear()
            dttOut.Dispose()
        End Try
    End Function

#End Region

End Class
