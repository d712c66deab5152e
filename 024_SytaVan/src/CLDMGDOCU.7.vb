' Read-only lookups and one deletion against the company database, written as SQL text filtered by
' the company code and run through the inherited OpenRecordset and Execute helpers on the DBAZI
' database type. Most methods follow the same path: build the statement, fetch a DataTable or
' DataSet, and reduce it to a Boolean, a number or a ByRef output. On any exception they rethrow
' an NTSException built by GestError with the statement text attached, so callers see the SQL that
' failed. Several methods clear their temporary tables in Finally blocks, while tables passed back
' ByRef belong to the caller. The list deletion is the only write: it opens its own connection and
' transaction so its two deletes succeed or fail together.
Imports System.Data.Common

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE

    ''' <summary>
    ''' Builds a WHERE fragment without the WHERE keyword for tm_ header rows, to be appended by the
    ''' caller. strDitta is not part of the fragment, so any company filter has to come from the
    ''' caller's own query.
    ''' </summary>
    Public Overridable Function GetWhereHltm(strDitta As String, strTipork As String, nValuta As Integer, lConto As Integer, strScorpo As String) As String
        Dim sSQL As String = ""
        Try
            ' Rows whose tm_flevas is 'S' are always excluded, whatever the other arguments are.
            sSQL = " tm_tipork = " & CStrSQL(strTipork) &
                   " AND tm_valuta = " & nValuta.ToString() &
                   " AND tm_flevas <> 'S' AND tm_scorpo = " & CStrSQL(strScorpo)
            ' An lConto of 0 means any account. For example, lConto 1001 appends " AND tm_conto =
            ' 1001".
            If lConto <> 0 Then
                sSQL += " AND tm_conto = " & lConto.ToString()
            End If
            Return sSQL
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ' HLBC Righe in dataview per solo consultazione
    Public Overridable Function HlbcGetData(ByVal strDitta As String, ByVal strQuery As String, ByRef dsOut As DataSet) As Boolean
        ' strQuery is appended verbatim after the company filter, so it must be a complete boolean
        ' condition over testord, movord or tabmaga columns. The result is a DataSet whose table
        ' is named SELDOC.
        Dim Sql As String = ""
        Try
            ' The xx_ columns are header values copied onto each row or constants. xx_qtares is
            ' the quantity still open: 10 ordered with 4 evaded gives 6. xx_quadaeva 0.0,
            ' xx_flevasdaeva 'C', xx_status 'N' and xx_prefer 0 start every row with the same
            ' values for the caller to change. The header and row join on all five key columns.
            ' The LEFT JOIN keeps rows whose warehouse has no tabmaga entry, leaving xx_magaz
            ' null.
            Sql = "SELECT mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, td_conto as xx_conto, " &
                  " mo_codart, mo_fase, mo_descr, mo_magaz, tb_desmaga as xx_magaz, td_datord as xx_datord, mo_datcons, " &
                  " mo_quant, mo_quapre, mo_quaeva, td_codpaga as xx_codpaga, td_alfpar as xx_alfpar, " &
                  " td_coddest as xx_coddest, td_riferim as xx_riferim, mo_note, " &
                  " mo_prezzo, mo_scont1, mo_scont2, mo_scont3, mo_valore, (mo_quant - mo_quaeva) As xx_qtares, " &
                  " 0.0 as xx_quadaeva, 'C' as xx_flevasdaeva, 'N' as xx_status, " &
                  " mo_commeca, mo_subcommeca, mo_scont4, mo_scont5, mo_scont6, 0 as xx_prefer " &
                  " FROM (testord INNER JOIN movord ON (testord.codditt = movord.codditt) AND " &
                  " (testord.td_numord = movord.mo_numord) AND (testord.td_serie = movord.mo_serie) AND " &
                  " (testord.td_anno = movord.mo_anno) AND (testord.td_tipork = movord.mo_tipork)) LEFT JOIN tabmaga ON movord.codditt = tabmaga.codditt AND movord.mo_magaz = tabmaga.tb_codmaga " &
                  " WHERE testord.codditt = " & CStrSQL(strDitta) & " AND " & strQuery
            dsOut = OpenRecordset(Sql, CLE__APP.DBTIPO.DBAZI, "SELDOC", Nothing, Nothing)
            ' Returns True whenever the query runs, including when it finds no rows, so callers
            ' must check the row count in dsOut.
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, Sql, oApp.InfoError, "", False))
        End Try
    End Function

    ' Torna Note e estensioni differenziati da Conto, codice destinazione e provenienza pre documento
    Public Overridable Function RitornaNoteEstensioni(ByVal strDitta As String,
                                                      ByVal lConto As Integer,
                                                      ByVal lCoddest As Integer,
                                                      ByVal lCodlead As Integer,
                                                      ByVal strTipork As String,
                                                      ByVal nRiportaNoteDaAnaext As Integer,
                                                      ByRef strNoteOut As String) As Boolean
        ' Reads one notes or extension field from the anaext row that matches account,
        ' destination, lead and document type exactly. A 0 passed for any key only matches rows
        ' stored with 0.
        Dim strSQL As String = ""
        Dim strCampoNote As String = ""
        Dim dttNote As New DataTable
        Try
            strNoteOut = ""
            ' Values 1 to 10 choose ax_descr1 to ax_descr10, 11 to 13 choose ax_desext1 to
            ' ax_desext3, and 14 chooses ax_memo1. Any other value, including 0 or a negative
            ' number, falls to ax_memo2. For example, 12 reads ax_desext2.
            Select Case nRiportaNoteDaAnaext
                Case 1 ' Note 1
                    strCampoNote = "ax_descr1"
                Case 2 ' Note 2
                    strCampoNote = "ax_descr2"
                Case 3 ' Note 3
                    strCampoNote = "ax_descr3"
                Case 4 ' Note 4
                    strCampoNote = "ax_descr4"
                Case 5 ' Note 5
                    strCampoNote = "ax_descr5"
                Case 6 ' Note 6
                    strCampoNote = "ax_descr6"
                Case 7 ' Note 7
                    strCampoNote = "ax_descr7"
                Case 8 ' Note 8
                    strCampoNote = "ax_descr8"
                Case 9 ' Note 9
                    strCampoNote = "ax_descr9"
                Case 10 ' Note 10
                    strCampoNote = "ax_descr10"
                Case 11 ' Estensione 1
                    strCampoNote = "ax_desext1"
                Case 12 ' Estensione 2
                    strCampoNote = "ax_desext2"
                Case 13 ' Estensione 3
                    strCampoNote = "ax_desext3"
                Case 14 ' Memo1
                    strCampoNote = "ax_memo1"
                Case Else ' Memo2
                    strCampoNote = "ax_memo2"
            End Select
            strSQL = "SELECT " & strCampoNote & " As Note FROM anaext WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND ax_conto = " & lConto & _
                     " AND ax_coddest = " & lCoddest & _
                     " AND ax_codlead = " & lCodlead & _
                     " AND ax_tipork = " & CStrSQL(strTipork)
            dttNote = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' With no matching row the method returns False and strNoteOut stays empty, because it
            ' was reset at the start. A row whose field is null still returns True, with an empty
            ' string from DBNull.ToString.
            If dttNote.Rows.Count = 0 Then Return False
            strNoteOut = dttNote.Rows(0)("Note").ToString
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on every exit, including the early Return False and the exception path.
            dttNote.Clear()
            dttNote.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Resolves an article code from a lot value in alo_lottox. It succeeds only when exactly one
    ''' analotti row carries that value.
    ''' </summary>
    Public Overridable Function RitornaArticoloLotto(ByVal strDitta As String, ByVal strIn As String, ByRef strCodart As String) As Boolean
        Dim strSQL As String = ""
        Dim dttAnalot As New DataTable
        Try
            strCodart = ""
            ' A blank or all-space lot returns False without querying, and strCodart is left
            ' empty.
            If strIn.Trim = "" Then Return False
            ' Two rows are enough to tell a unique lot from an ambiguous one, so the query stops
            ' at TOP 2.
            strSQL = "SELECT TOP 2 alo_codart FROM analotti WHERE codditt = " & CStrSQL(strDitta) & " AND alo_lottox = " & CStrSQL(strIn) &
                     " ORDER BY codditt, alo_codart, alo_lotto"
            dttAnalot = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' Zero rows, or two because several analotti rows share this alo_lottox, both give
            ' False with strCodart left empty.
            If dttAnalot.Rows.Count <> 1 Then Return False
            strCodart = NTSCStr(dttAnalot.Rows(0)("alo_codart"))
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        Finally
            dttAnalot.Clear()
            dttAnalot.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' True when the account has at least one destdiv row.
    ''' </summary>
    Public Overridable Function IsContoWithDestdiv(strDitta As String, lConto As Integer) As Boolean
        Dim SQL As String = ""
        Dim dttMes As New DataTable
        Try
            ' The default is False. When no row is found, execution falls past End Try and the
            ' function returns this value.
            IsContoWithDestdiv = False
            SQL = "SELECT top 1 dd_conto FROM destdiv WHERE codditt = " & CStrSQL(strDitta) & " AND dd_conto = " & lConto.ToString
            dttMes = Me.OpenRecordset(SQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttMes.Rows.Count > 0 Then
                Return True
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, SQL, oApp.InfoError, "", False))
        Finally
            dttMes.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Loads every listsar column for the given list code into dttOut. The result is True even when
    ''' the list has no rows.
    ''' </summary>
    Public Overridable Function SelezionaRigheLista(strDitta As String, lLista As Integer, ByRef dttOut As DataTable) As Boolean
        Dim SQLStr As String = ""
        Try
            SQLStr = "SELECT listsar.* FROM listsar WHERE " &
                     "codditt = " & CStrSQL(strDitta) &
                     " AND lsa_codlsar = " & lLista
            dttOut = Me.OpenRecordset(SQLStr, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, SQLStr, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Loads only lists with status 'C'. Each optional filter is skipped when its argument is 0 or
    ''' blank. A description "abc" becomes a substring match on "%abc%", and the operator filter
    ''' works the same way.
    ''' </summary>
    Public Overridable Function CaricaListe(strDitta As String, lMaga As Integer, strDescr As String, strOperat As String, ByRef dttOut As DataTable) As Boolean
        Dim Sql As String = ""
        Try
            Sql = "SELECT tablsar.* FROM tablsar " &
                  " WHERE tb_status = 'C' " &
                  " AND codditt = " & CStrSQL(strDitta)
            If lMaga <> 0 Then Sql &= " AND tb_codmagap = " & lMaga
            If strDescr.Trim <> "" Then
                Sql &= " AND tb_deslsar LIKE " & CStrSQL("%" & strDescr & "%")
            End If
            If strOperat.Trim <> "" Then
                Sql &= " AND tb_opnomest LIKE " & CStrSQL("%" & strOperat & "%")
            End If

            dttOut = Me.OpenRecordset(Sql, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, Sql, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Finds tabrepr promotions whose tb_codlsar or tb_lsaromg points at the list. The Boolean is
    ''' always True on success, so callers decide from dttOut.Rows.Count.
    ''' </summary>
    Public Overridable Function CheckInPromozione(strDitta As String, lLista As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT tb_codrepr, tb_desrepr FROM tabrepr " &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   " AND (tb_codlsar = " & lLista & "  " &
                   " OR tb_lsaromg = " & lLista & ")"
            dttOut = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Deletes a list's rows and then its header inside one transaction. Deleting a list that does
    ''' not exist affects nothing and still returns True.
    ''' </summary>
    Public Overridable Function CancellaLista(strDitta As String, lLista As Integer) As Boolean
        Dim sSQL As String = ""
        Dim cnn As DbConnection = Nothing
        Try
            cnn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ' Both deletes use the same connection, so they commit or roll back together.
            ApriTrans(cnn)
            sSQL = "DELETE FROM listsar " &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   " AND lsa_codlsar = " & lLista
            Execute(sSQL, CLE__APP.DBTIPO.DBAZI, cnn)

            sSQL = "DELETE FROM tablsar " &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   " AND tb_codlsar = " & lLista
            Execute(sSQL, CLE__APP.DBTIPO.DBAZI, cnn)

            ' ChiudiTrans takes no connection, so it acts on the transaction opened by ApriTrans.
            ' It must come before cnn.Close.
            Call ChiudiTrans()
            cnn.Close()
            Return True
        Catch Err As Exception
            ' The IsInTrans check avoids a rollback when the failure came before ApriTrans. cnn is
            ' still Nothing if ApriDB itself threw.
            If Me.IsInTrans Then Call Me.AnnullaTrans()
            If cnn IsNot Nothing Then cnn.Close()
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ' Controlla l'esistenza dell'abbinamento commessa sottocommessa
    Public Overridable Function CheckSubcomm(ByVal strDitta As String, ByVal lCommeca As Integer, _
                                             ByVal strSubcomm As String) As Boolean
        ' True when the commessa and sottocommessa pair exists in subcomm.
        Dim sSQL As String = ""
        Dim dttSubcomm As New DataTable
        Try
            sSQL = "SELECT sco_commeca FROM subcomm WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND sco_commeca = " & lCommeca & _
                   " AND sco_subcommeca = " & CStrSQL(strSubcomm)
            dttSubcomm = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttSubcomm.Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dttSubcomm.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns the tsk_uidpadre of the task, or 0 when the task is not found. A task stored with a
    ''' parent of 0 is therefore indistinguishable from a missing task.
    ''' </summary>
    Public Overridable Function GetTaskPadre(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskId As Integer) As Integer
        Dim sSQL As String = ""
        Dim dttTasks As New DataTable
        Dim lTaskIdPadre As Integer = 0
        Try
            sSQL = " SELECT tsk_uidpadre FROM tasks " & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " And tsk_commeca = " & lCommeca & _
                   " And tsk_taskid = " & lTaskId
            dttTasks = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTasks.Rows.Count > 0 Then
                lTaskIdPadre = NTSCInt(dttTasks.Rows(0)("tsk_uidpadre"))
                Return lTaskIdPadre
            Else
                Return 0
            End If

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dttTasks.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Existence check: True only when a task matches all four keys, company, commessa, task id and
    ''' parent id.
    ''' </summary>
    Public Overridable Function GetTaskFromTaskIdETaskIdPadre(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskId As Integer, ByVal lTaskIdPadre As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dttTask As New DataTable
        Try
            sSQL = " SELECT * FROM tasks " &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   " and tsk_commeca = " & lCommeca &
                   " and tsk_taskid = " & lTaskId &
                   " and tsk_uidpadre = " & lTaskIdPadre
            dttTask = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTask.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dttTask.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Loads the ttproesec rows for one instid, task and document line, keyed by type, year,
    ''' series, number and row. It always returns True on success, so the caller must inspect
    ''' dttOut.
    ''' </summary>
    Public Overridable Function CheckTaskVebollttproesec(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                                         ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer,
                                                         ByVal lCommeca As Integer, ByVal lTaskid As Integer, ByVal lttProeseb As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT * FROM ttproesec WHERE codditt = " & CStrSQL(strDitta) &
                   " AND instid = " & lttProeseb &
                   " AND pes_commeca = " & lCommeca &
                   " AND pes_taskid = " & lTaskid &
                   " AND pes_mmtipork = " & CStrSQL(strTipork) &
                   " AND pes_mmanno = " & nAnno &
                   " AND pes_mmserie = " & CStrSQL(strSerie) &
                   " AND pes_mmnum = " & lNumdoc &
                   " AND pes_mmriga = " & lRiga
            dttOut = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CheckEsercizioInCa2(strDitta As String, strDatdoc As String) As Boolean
        Dim sSQL As String = ""
        Dim dttEser As New DataTable
        ' This initial value is always overwritten by one of the Return statements below.
        CheckEsercizioInCa2 = True
        Try
            ' Both ends are inclusive, so a document dated on the first or last day of the year
            ' still matches. The result is True only when the year containing the date has
            ' tb_gestcadp set to 'S'.
            sSQL = "SELECT tb_gestcadp FROM tabesco " &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   " AND tb_dtineser <= " & CDataSQL(strDatdoc) &
                   " AND tb_dtfieser >= " & CDataSQL(strDatdoc) &
                   " AND tb_gestcadp = 'S'"
            dttEser = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttEser.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Selezione della singola esistenza fase finale ripassata in output 
    ''' in modo che possa essere anche stampata per effettuare i controlli
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="strCodart"></param>
    ''' <param name="nFase"></param>
    ''' <param name="dttOut"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ChekEsistenzaFinale(strDitta As String, strCodart As String, nFase As Integer, nMagaz As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' The phase and warehouse conditions sit in the LEFT JOIN's ON clause, not in WHERE.
            ' An existing article therefore always returns one row, and ISNULL turns a missing
            ' artpro match into zero quantities and ap_magaz 0. An unknown article returns no
            ' rows.
            sSQL = "SELECT ISNULL(ap_esist, 0) AS ap_esist, ISNULL(ap_prenot, 0) AS ap_prenot, ar_gescomm, ar_stainv, ISNULL(ap_magaz, 0) AS ap_magaz, ISNULL(ap_impeg, 0) AS ap_impeg, ISNULL(ap_ordin, 0) AS ap_ordin" &
                   " FROM artico LEFT JOIN artpro ON artpro.codditt = artico.codditt AND  artpro.ap_codart = artico.ar_codart" &
                   "                              AND ap_fase = " & nFase.ToString &
                   "                             AND ap_magaz = " & nMagaz.ToString &
                   " WHERE artico.codditt = " & CStrSQL(strDitta) &
                   " AND ar_codart = " & CStrSQL(strCodart)
            dttOut = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function ChekEsistenzaFinaleTC(strDitta As String, strCodart As String, nFase As Integer, nMagaz As Integer, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            ' Same shape as ChekEsistenzaFinale but on artprotc and with no ISNULL. When there is
            ' no match, every artprotc column comes back null, not 0.
            sSQL = "SELECT artprotc.*, ar_gescomm, ar_stainv " &
                   " FROM artico LEFT JOIN artprotc ON artprotc.codditt = artico.codditt AND " &
                   " artprotc.apt_codart = artico.ar_codart" &
                   "                                     AND apt_fase = " & nFase.ToString &
                   "                                    AND apt_magaz = " & nMagaz.ToString &
                   " WHERE artico.codditt = " & CStrSQL(strDitta) &
                   " AND ar_codart = " & CStrSQL(strCodart)
            dttOut = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ' Torna il Tipo BF da trktpbf senza conto collegata a ditta /tiporkey/Serie
    Public Overridable Function ProponiTipoBFdaTRKTPBF(ByVal strDitta As String, ByVal strTipork As String, ByVal strSerie As String) As Integer
        ' Returns the document type code from a generic trktpbf row (tkt_conto 0) whose code
        ' exists in tabtpbf. The result is 0 when there is none. With several matching rows and no
        ' ORDER BY, the database decides which one comes first.
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Try
            ProponiTipoBFdaTRKTPBF = 0
            sSQL = "SELECT tkt_tipobf FROM trktpbf INNER JOIN tabtpbf ON trktpbf.codditt = tabtpbf.codditt AND trktpbf.tkt_tipobf = tabtpbf.tb_codtpbf" &
                   " WHERE trktpbf.codditt = " & CStrSQL(strDitta) &
                   " AND tkt_tipork = " & CStrSQL(strTipork) &
                   " AND tkt_serie = " & CStrSQL(strSerie) &
                   " AND tkt_conto = 0 AND tkt_tipobf <> 0"

            dtt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                Return NTSCInt(dtt.Rows(0)("tkt_tipobf"))
            Else
                Return 0
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()
            dtt.Dispose()
        End Try
    End Function

    ' Controlla esistenza solo di serie in TRKTPBF
    Public Overridable Function CheckSoloSerieInTRKTPBF(ByVal strDitta As String, ByVal strTipork As String, ByVal strSerie As String) As Boolean
        ' Runs the same query as ProponiTipoBFdaTRKTPBF but reports only whether a qualifying row
        ' exists.
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Try
            sSQL = "SELECT tkt_tipobf FROM trktpbf INNER JOIN tabtpbf ON trktpbf.codditt = tabtpbf.codditt AND trktpbf.tkt_tipobf = tabtpbf.tb_codtpbf" &
                   " WHERE trktpbf.codditt = " & CStrSQL(strDitta) &
                   " AND tkt_tipork = " & CStrSQL(strTipork) &
                   " AND tkt_serie = " & CStrSQL(strSerie) &
                   " AND tkt_conto = 0 AND tkt_tipobf <> 0"

            dtt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ' Selezione del prezzo dell'articolo indicato per il calcolo del ricarico marginale
    Public Overridable Function RitornaPrezzoPerCalcoloRic_Marg(strDitta As String, strCodart As String, nCodlavo As Integer,
                                                                lConto As Integer, nListino As Integer, nCodvalu As Integer,
                                                                nCodtpro As Integer, strDatagg As String, dDaquant As Decimal, nFase As Integer, strUnmis As String) As Decimal
        ' The price source depends on nListino. Values above 0 read the price list, 0 reads
        ' apx_ultcos and -1 reads apx_peucos. Anything below -1 computes a unit cost from artprox,
        ' so -2 and -3 behave the same. Every path returns 0 when no row or only a null price is
        ' found.
        Dim sSQL As String = ""
        Dim dtt As New DataTable
        Try
            RitornaPrezzoPerCalcoloRic_Marg = 0
            If nListino > 0 Then
                ' The date must fall between lc_datagg and lc_datscad, and the quantity between
                ' lc_daquant and lc_aquant, both inclusive. For example, a quantity of 5 matches a
                ' 1–10 band but not 11–50. The ordering puts the latest validity start first, then
                ' the lowest from-quantity, and TOP 1 keeps that row. The date goes through
                ' NTSCDate and ToShortDateString first, so any time part is dropped.
                sSQL = "SELECT TOP 1 lc_prezzo AS prezzo FROM listini WHERE codditt = " & CStrSQL(strDitta) &
                       " AND lc_codart = " & CStrSQL(strCodart) &
                       " AND lc_codlavo = " & nCodlavo &
                       " AND lc_conto = " & lConto &
                       " AND lc_listino = " & nListino &
                       " AND lc_codvalu = " & nCodvalu &
                       " AND lc_codtpro = " & nCodtpro &
                       " AND " & CDataSQL(NTSCDate(strDatagg).ToShortDateString) & " BETWEEN lc_datagg AND lc_datscad AND " &
                       CDblSQL(dDaquant) & " BETWEEN lc_daquant AND lc_aquant AND lc_fase = " & nFase &
                       " AND lc_unmis = " & CStrSQL(strUnmis) & " ORDER BY lc_datagg DESC, lc_daquant"
            ElseIf nListino >= -1 Then
                sSQL = "SELECT " & IIf(nListino = 0, "apx_ultcos", "apx_peucos").ToString & " AS prezzo" &
                       " FROM artprox WHERE codditt = " & CStrSQL(strDitta) &
                       " AND apx_codart = " & CStrSQL(strCodart) &
                       " AND apx_fase = " & nFase
            Else
                ' listino -3 prezzo di ultimo costo x qta
                sSQL = "SELECT CASE WHEN apx_qtalif <> 0 THEN apx_vqtalif / apx_qtalif ELSE" &
                       "          CASE WHEN apx_giaini <> 0 THEN apx_vgiaini / apx_giaini ELSE 0 END" &
                       "        END * ar_perqta AS prezzo " &
                       " FROM artprox " &
                       " INNER JOIN artico ON artico.codditt = artprox.codditt AND apx_codart = ar_codart " &
                       " WHERE artprox.codditt = " & CStrSQL(strDitta) &
                       " AND apx_codart = " & CStrSQL(strCodart) &
                       " AND apx_fase = " & nFase
            End If
            dtt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtt.Rows.Count > 0 Then
                ' A null price, for example a null column in artprox, falls through to the 0
                ' returned below.
                If Not dtt.Rows(0)("prezzo").Equals(DBNull.Value) Then
                    Return NTSCDec(dtt.Rows(0)("prezzo"))
                End If
            End If
            Return 0D
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            dtt.Clear()
            dtt.Dispose()
        End Try
    End Function

End Class
