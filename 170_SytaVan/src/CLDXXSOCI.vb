' Builds SQL text for the social module and runs it through the inherited OpenRecordset and
' Execute helpers, returning DataTables, or DataSets whose tables are added one by one under fixed
' names the caller reads back. A relation is a pair of surelaz rows, one per direction, found by
' the two operator names and the sur_attiva flag. Contact lists, list memberships and company
' exclusions hang off a relation's sur_relid, so CancellaUser only switches a relation off and
' AddRelaz can later revive it under the same ids. Posts live in supostt, and their child tables
' are keyed by the post id. Writes that must land together open a connection with ApriDB and call
' ApriTrans, then ChiudiTrans, or AnnullaTrans in the catch, and new ids for relations, posts,
' comments and attachments come from MAX plus one read on that same connection.
Imports System.Data.Common

''' <summary>
''' Data access for the social module: relations between operators and contact lists, posts with
''' attachments, comments, reactions and notification settings, internal messages, and order and
''' offer lookups. Queries run against the company database unless CLE__APP.DBTIPO.DBAZI is passed,
''' which is used for operator and connection data.
''' </summary>
Public Class CLDXXSOCI
    Inherits CLD__BASE


    '----------------------------------------------------
    Public Overridable Function GetListe(ByRef dttOut As DataTable) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' The user's own lists are returned together with every list not marked private,
            ' whoever owns it.
            strSQL = "SELECT tabsuli.* FROM tabsuli " & _
                    " WHERE tb_coperat = " & CStrSQL(oApp.User.Nome) & _
                    "    OR tb_listapriv = 'N'"

            ' dttOut is replaced by the table OpenRecordset returns, so whatever the caller passed
            ' in is dropped. The method either returns True or throws, and never returns False.
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            ' The last SQL text built is handed to GestError with the exception, and the
            ' NTSException built from its result is what the caller receives. Most methods below
            ' end the same way.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CancellaUser(ByVal strUser As String) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        ' dttRelaz is reassigned on each pass, so the second pass never sees the rows the first
        ' pass found.
        Dim dttRelaz As New DataTable
        Dim strSQL As String = ""

        Try

            ' Both passes and all their statements run on this one connection, so the removed
            ' memberships and the deactivated direction rows are written together or, through
            ' AnnullaTrans in the catch, undone together.
            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            Dim nCiclo As Integer
            ' Pass 0 handles the current user → strUser row and pass 1 the reverse row. Only the
            ' first row found in each direction is processed.
            For nCiclo = 0 To 1 '<- Due cicli per cancellare sempre le relazioni in entrambi i sensi
                If nCiclo = 0 Then
                    strSQL = "SELECT sur_relid FROM surelaz " & _
                             " WHERE sur_opnome2 = " & CStrSQL(strUser) &
                             " AND sur_opnome = " & CStrSQL(oApp.User.Nome) &
                             " AND sur_attiva = 'S'"
                    dttRelaz = OpenRecordset(strSQL, , cnDB)
                Else
                    strSQL = "SELECT sur_relid FROM surelaz " & _
                             " WHERE sur_opnome2 = " & CStrSQL(oApp.User.Nome) &
                             " AND sur_opnome = " & CStrSQL(strUser) &
                             " AND sur_attiva = 'S'"
                    dttRelaz = OpenRecordset(strSQL, , cnDB)
                End If


                ' When a direction has no active row, for example because it was already switched
                ' off, that pass does nothing. Calling this for a user with no relation therefore
                ' still returns True.
                If dttRelaz.Rows.Count > 0 Then
                    ' The activity log is written once, for the current user's side of the
                    ' relation.
                    If nCiclo = 0 Then
                        ' The log entry is written before the delete and the update. Its WHERE
                        ' text names the sur_relid of the current user's own direction row.
                        ScriviActLog("", "BSXXSOCI", "SURELAZ", "SURELAZ",
                                    " WHERE sur_relid = " & NTSCInt(dttRelaz.Rows(0).Item("sur_relid")),
                                    "A", "D", oApp.Tr(Me, 130016806560490561, _
                                                                        "L'utente |" & oApp.User.Nome & "| ha disattivato la " & _
                                                                        "relazione con |" & strUser & "|"))
                    End If
                    ' List memberships of the row are removed. The row itself is only deactivated,
                    ' not deleted, so CheckRelaz can still find its id and AddRelaz can revive it.
                    strSQL = "DELETE FROM suliste " & _
                                " WHERE sul_relid = " & NTSCInt(dttRelaz.Rows(0).Item("sur_relid"))
                    Execute(strSQL, , cnDB)


                    'Relaz
                    strSQL = "UPDATE surelaz SET sur_attiva = 'N'" & _
                            " WHERE sur_relid = " & NTSCInt(dttRelaz.Rows(0).Item("sur_relid"))
                    Execute(strSQL, , cnDB)

                End If
            Next

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            ' IsInTrans is tested because the exception may come from ApriDB or ApriTrans, before
            ' any transaction was opened, and then there is nothing to undo.
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function CancellaDaLista(ByVal lLista As Integer, ByVal strUser As String) As Boolean
        '----------------------------------------------------
        Dim dttRelaz As New DataTable
        Dim strSQL As String = ""

        Try

            ' Only the current user's own direction row is looked up, because list memberships are
            ' read through the owner's side. GetListaData also joins on sur_opnome equal to the
            ' current user.
            strSQL = "SELECT sur_relid FROM surelaz " & _
                     " WHERE sur_opnome2 = " & CStrSQL(strUser) &
                     " AND sur_opnome = " & CStrSQL(oApp.User.Nome) &
                     " AND sur_attiva = 'S'"
            dttRelaz = OpenRecordset(strSQL)

            ' The contact is taken out of this one list only, and the relation stays active.
            If dttRelaz.Rows.Count > 0 Then
                'Relaz
                strSQL = "DELETE FROM suliste " & _
                            " WHERE sul_relid = " & NTSCInt(dttRelaz.Rows(0).Item("sur_relid")) & _
                            " AND sul_codsuli = " & lLista
                ' Both sul_relid and sul_codsuli are matched, so memberships of the same relation
                ' in other lists stay. When lLista does not hold the relation, nothing is deleted
                ' and True is still returned.
                Execute(strSQL)
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function EscludiDitta(ByVal strUser As String, ByVal strDitta As String) As Boolean
        '----------------------------------------------------
        Dim dttRelaz As New DataTable
        Dim strSQL As String = ""

        Try

            ' The exclusion is tied to the current user's direction row toward strUser, found here
            ' by both names and the active flag.
            strSQL = "SELECT sur_relid FROM surelaz " & _
                     " WHERE sur_opnome2 = " & CStrSQL(strUser) &
                     " AND sur_opnome = " & CStrSQL(oApp.User.Nome) &
                     " AND sur_attiva = 'S'"
            dttRelaz = OpenRecordset(strSQL)

            ' A row here hides the posts of strDitta that reach the user through this relation.
            ' The visibility query in GetNumPostVisibiliPerOggetto checks it.
            If dttRelaz.Rows.Count > 0 Then
                'Relaz
                strSQL = "INSERT INTO surelaznoditta (sur_relid, codditt) " & _
                                           " VALUES (" & NTSCInt(dttRelaz.Rows(0).Item("sur_relid")) & _
                                                   ", " & CStrSQL(strDitta) & ")"
                ' No lookup for an existing pair comes before the insert. Whether a second insert
                ' for the same relation and company fails depends on the table's keys. The delete
                ' in IncludiDitta matches on both columns, so it removes every row for the pair.
                Execute(strSQL)
            End If

            ' When strUser has no active relation with the current user, nothing is inserted and
            ' True is still returned.
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function IncludiDitta(ByVal strUser As String, ByVal strDitta As String) As Boolean
        '----------------------------------------------------
        Dim dttRelaz As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sur_relid FROM surelaz " & _
                     " WHERE sur_opnome2 = " & CStrSQL(strUser) &
                     " AND sur_opnome = " & CStrSQL(oApp.User.Nome) &
                     " AND sur_attiva = 'S'"
            dttRelaz = OpenRecordset(strSQL)

            ' This removes the exclusion, so posts of strDitta reach the user again.
            If dttRelaz.Rows.Count > 0 Then
                'Relaz
                strSQL = "DELETE FROM surelaznoditta " & _
                            " WHERE sur_relid = " & NTSCInt(dttRelaz.Rows(0).Item("sur_relid")) & _
                            " AND codditt = " & CStrSQL(strDitta)
                ' When no exclusion exists for the pair, the delete affects no rows and the method
                ' still returns True.
                Execute(strSQL)
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetUserData(ByVal strDitta As String _
                                            , ByVal strUser As String _
                                            , ByRef dsOut As DataSet) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Organig
            strSQL = "SELECT organig.* FROM organig " & _
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " AND og_coperat  = " & CStrSQL(strUser)
            ' The return value of this call becomes dsOut and replaces whatever the caller passed.
            ' The later calls pass dsOut in without reassigning it, so their tables are added to
            ' it under the names given.
            dsOut = OpenRecordset(strSQL, , "ORGANIG", Nothing)

            ' When the user has no org-chart entry in strDitta, any entry of theirs is used. TOP 1
            ' has no ORDER BY, so which company is chosen is not fixed.
            If dsOut.Tables("ORGANIG").Rows.Count = 0 Then
                strSQL = "SELECT TOP 1 organig.* FROM organig " & _
                     " WHERE og_coperat  = " & CStrSQL(strUser)
                dsOut = OpenRecordset(strSQL, , "ORGANIG", Nothing)
                ' False can be returned after dsOut has already been partly filled.
                If dsOut.Tables("ORGANIG").Rows.Count = 0 Then Return False
            End If

            'Operat
            strSQL = "SELECT operat.* FROM operat " & _
                     " WHERE opNome = " & CStrSQL(strUser)
            ' OPERAT is the only table in this method loaded with the DBAZI argument. ORGANIG,
            ' TABANAZ, ANAGRA and the social tables come from the company database.
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT", dsOut)
            ' A missing operator returns False with ORGANIG and OPERAT already in dsOut, so a
            ' caller that ignores the result would find an empty OPERAT table.
            If dsOut.Tables("OPERAT").Rows.Count = 0 Then Return False

            'Tabanaz (Regione azienda)
            strSQL = "SELECT tabanaz.* FROM tabanaz WHERE codditt = " & CStrSQL(dsOut.Tables("ORGANIG").Rows(0).Item("codditt"))
            OpenRecordset(strSQL, , "TABANAZ", dsOut)

            'Cliente associato
            If NTSCInt(dsOut.Tables("ORGANIG").Rows(0).Item("og_conto")) > 0 Then

                'Anagra
                strSQL = "SELECT anagra.* FROM anagra " & _
                     " WHERE codditt = " & CStrSQL(dsOut.Tables("ORGANIG").Rows(0).Item("codditt")) & _
                     " AND an_conto = " & NTSCInt(dsOut.Tables("ORGANIG").Rows(0).Item("og_conto"))
                OpenRecordset(strSQL, , "ANAGRA", dsOut)

            End If

            'Relazione con l'utente loggato
            strSQL = "SELECT surelaz.* FROM surelaz " & _
                     " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND sur_opnome2 = " & CStrSQL(strUser) & _
                     " AND sur_attiva = 'S'"
            OpenRecordset(strSQL, , "SURELAZ", dsOut)

            ' With no active relation, TABSULI and SURELAZNODITTA are not added to dsOut at all,
            ' rather than added empty.
            If dsOut.Tables("SURELAZ").Rows.Count > 0 Then

                'Listematch
                strSQL = "SELECT tabsuli.* FROM tabsuli " & _
                         " INNER JOIN suliste ON tb_codsuli = sul_codsuli " & _
                         " WHERE sul_relid = " & NTSCInt(dsOut.Tables("SURELAZ").Rows(0).Item("sur_relid"))
                OpenRecordset(strSQL, , "TABSULI", dsOut)

                'Ditte escluse
                strSQL = "SELECT surelaznoditta.* FROM surelaznoditta " & _
                         " WHERE sur_relid = " & NTSCInt(dsOut.Tables("SURELAZ").Rows(0).Item("sur_relid"))

                OpenRecordset(strSQL, , "SURELAZNODITTA", dsOut)

            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetListaData(ByVal lCodSuli As Integer, ByRef dsOut As DataSet) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Select tabsuli
            strSQL = "SELECT tabsuli.* FROM tabsuli " & _
                     " WHERE tb_codsuli = " & lCodSuli
            dsOut = OpenRecordset(strSQL, , "TABSULI", Nothing)

            'Select suliste
            strSQL = "SELECT surelaz.* FROM suliste " & _
                     " INNER JOIN surelaz ON sul_relid = sur_relid " & _
                     " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND sul_codsuli = " & lCodSuli & _
                     " AND sur_attiva = 'S'"
            OpenRecordset(strSQL, , "SURELAZ", dsOut)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetNoListaData(ByRef dsOut As DataSet) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try


            'Select listematch inesistente
            strSQL = "SELECT tabsuli.* FROM tabsuli " & _
                     " WHERE tb_codsuli = -1"
            dsOut = OpenRecordset(strSQL, , "TABSULI", Nothing)

            'Select relazioni senza lista
            strSQL = "SELECT surelaz.* FROM surelaz " & _
                     " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND sur_relid NOT IN (SELECT sul_relid FROM suliste " & _
                                            "                       INNER JOIN tabsuli ON tb_codsuli = sul_codsuli " & _
                                            "                       WHERE tb_coperat = " & CStrSQL(oApp.User.Nome) & ")" & _
                     " AND sur_attiva = 'S'"
            OpenRecordset(strSQL, , "SURELAZ", dsOut)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function AddUserInLista(ByVal lLista As Integer, ByVal lRelaz As Integer) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Select suliste
            strSQL = "SELECT * FROM suliste " & _
                     " WHERE sul_relid = " & lRelaz & _
                     " AND sul_codsuli = " & lLista
            ' Adding an existing member does nothing and still reports success.
            If OpenRecordset(strSQL).Rows.Count > 0 Then Return True

            'Insert suliste
            strSQL = "INSERT INTO suliste (sul_relid, sul_codsuli)" & _
                     " VALUES (" & lRelaz & _
                               ", " & lLista & ")"
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CheckRelaz(ByVal strUser As String, ByRef lRelaz As Integer) As Boolean
        '----------------------------------------------------
        Dim dttOut As DataTable
        Dim strSQL As String = ""

        Try


            'Select relazione con l'utente
            strSQL = "SELECT sur_relid, sur_attiva FROM surelaz " & _
                     " WHERE sur_opnome2 = " & CStrSQL(strUser) & _
                     " AND sur_opnome = " & CStrSQL(oApp.User.Nome)
            dttOut = OpenRecordset(strSQL)
            ' Only the current user's direction row is looked up. The partner row in the other
            ' direction is not checked here.
            If dttOut.Rows.Count = 0 Then Return False

            ' lRelaz is set before the active check. An inactive relation therefore returns False
            ' and still hands back its id, which AddRelaz uses to reactivate it instead of
            ' inserting a new pair. When no row exists at all, lRelaz keeps the caller's value.
            lRelaz = NTSCInt(dttOut.Rows(0).Item("sur_relid"))

            ' Only the exact value "N" counts as inactive. Any other value, such as "S", returns
            ' True.
            If NTSCStr(dttOut.Rows(0).Item("sur_attiva")) = "N" Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function AddRelaz(ByVal strUser As String, ByRef lRelaz As Integer) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        Try
            ' The MAX read and both inserts share this connection, so the two direction rows are
            ' written together or, through AnnullaTrans in the catch, not at all.
            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            ' A non-zero lRelaz means a relation row already exists, as reported by CheckRelaz.
            ' Both direction rows are then switched back on and keep their ids, so the list
            ' memberships and company exclusions tied to them stay valid.
            If lRelaz = 0 Then

                'Controllo ultimo codice relazione
                strSQL = "SELECT MAX(sur_relid) AS sur_relid FROM surelaz"
                dttOut = OpenRecordset(strSQL, , cnDB)

                If dttOut.Rows.Count = 0 Then
                    lRelaz = 1
                Else
                    lRelaz = NTSCInt(dttOut.Rows(0).Item("sur_relid")) + 1
                End If

                ' Each relation is stored as two rows, one for each direction, with consecutive
                ' ids. For example, if MAX(sur_relid) is 10, then 11 is current user → strUser and
                ' 12 is strUser → current user. lRelaz returns 11, and the next new relation
                ' starts at 13.
                strSQL = "INSERT INTO surelaz (sur_relid, sur_opnome, sur_opnome2) " & _
                        " VALUES (" & lRelaz & _
                                   ", " & CStrSQL(oApp.User.Nome) & _
                                   ", " & CStrSQL(strUser) & ")"
                Execute(strSQL, , cnDB)
                strSQL = "INSERT INTO surelaz (sur_relid, sur_opnome, sur_opnome2) " & _
                      " VALUES (" & (lRelaz + 1) & _
                                 ", " & CStrSQL(strUser) & _
                                 ", " & CStrSQL(oApp.User.Nome) & ")"
                Execute(strSQL, , cnDB)

            Else
                'Reimposto attiva a S
                strSQL = "UPDATE surelaz SET sur_attiva = 'S' " & _
                         " WHERE sur_opnome IN (" & CStrSQL(oApp.User.Nome) & ", " & CStrSQL(strUser) & ")" & _
                         " AND sur_opnome2 IN (" & CStrSQL(oApp.User.Nome) & ", " & CStrSQL(strUser) & ")"
                Execute(strSQL, , cnDB)

            End If

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function AttivaRelaz(ByVal strUser As String) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Reimposto attiva a S
            strSQL = "UPDATE surelaz SET sur_attiva = 'S' " & _
                     " WHERE sur_opnome2 IN (" & CStrSQL(strUser) & ", " & CStrSQL(oApp.User.Nome) & ")" & _
                     " AND sur_opnome IN (" & CStrSQL(strUser) & ", " & CStrSQL(oApp.User.Nome) & ")"


            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function SalvaLista(ByVal lLista As Integer, _
                                            ByVal strNomeLista As String) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' Only the description changes. An unknown lLista updates no row and still returns
            ' True.
            strSQL = "UPDATE tabsuli SET tb_dessuli = " & CStrSQL(strNomeLista) & _
                   " WHERE tb_codsuli = " & lLista
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function CancellaLista(ByVal lLista As Integer) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing

        Dim strSQL As String = ""

        Try
            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            ' Memberships are removed before the list, in one transaction, so a failure leaves
            ' both in place.
            strSQL = "DELETE FROM suliste " & _
                     "WHERE sul_codsuli = " & lLista
            ' Both deletes go through cnDB, the connection on which ApriTrans was called, so they
            ' share its fate in ChiudiTrans or AnnullaTrans.
            Execute(strSQL, , cnDB)

            strSQL = "DELETE FROM tabsuli " & _
                     "WHERE tb_codsuli = " & lLista
            Execute(strSQL, , cnDB)

            ChiudiTrans()
            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function SalvaTopic(ByRef dsTopic As DataSet) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttOut As New DataTable
        Dim lRiga As Integer
        Dim lPostId As Integer
        Dim strSQL As String = ""

        Try

            ' The dataset must contain SUPOSTT with the post in row 0, plus SUPOSTD, SUPOSTAL,
            ' SUPOSTAR and SUPOSTC, even if they are empty. SUPOSTN is optional.
            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            '--------------------------------------------------
            'Numerazione Tabelle

            'PostId
            strSQL = "SELECT MAX(spt_postid) AS spt_postid FROM supostt"
            ' The new post id is read on the transaction's connection, after ApriTrans. The same
            ' value is then written into the post and into every child row below.
            dttOut = OpenRecordset(strSQL, , cnDB)
            If dttOut.Rows.Count = 0 Then
                lPostId = 1
            Else
                lPostId = NTSCInt(dttOut.Rows(0).Item("spt_postid")) + 1
            End If

            'Riassegnamento PostId a tutte le tabelle
            'Post
            dsTopic.Tables("SUPOSTT").Rows(0).Item("spt_postid") = lPostId

            'Allegati
            For lRiga = 0 To dsTopic.Tables("SUPOSTD").Rows.Count - 1
                ' Every child row is renumbered to the new post, whatever value it held in the
                ' post id column before, so the caller can build the rows with any value there.
                dsTopic.Tables("SUPOSTD").Rows(lRiga).Item("spd_postid") = lPostId
            Next

            'Listematch Aziende
            For lRiga = 0 To dsTopic.Tables("SUPOSTAL").Rows.Count - 1
                dsTopic.Tables("SUPOSTAL").Rows(lRiga).Item("spa_postid") = lPostId
            Next

            'Listematch Utenti
            For lRiga = 0 To dsTopic.Tables("SUPOSTAR").Rows.Count - 1
                dsTopic.Tables("SUPOSTAR").Rows(lRiga).Item("spar_postid") = lPostId
            Next

            'Commenti
            For lRiga = 0 To dsTopic.Tables("SUPOSTC").Rows.Count - 1
                ' The supostc rows carry their post id in a column named spd_postid. CancellaPost
                ' and GetNotizieData use the same column name for that table.
                dsTopic.Tables("SUPOSTC").Rows(lRiga).Item("spd_postid") = lPostId
            Next

            '--------------------------------------------------
            'Update tabelle
            strSQL = "INSERT INTO supostt " & _
                     GetQueryInsertField(dsTopic.Tables("SUPOSTT"), "spt_") & _
                     " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTT"), dsTopic.Tables("SUPOSTT").Rows(0), "spt_")
            Execute(strSQL, , cnDB)


            '--------------------------------------------------
            'Allegati
            For lRiga = 0 To dsTopic.Tables("SUPOSTD").Rows.Count - 1
                strSQL = "INSERT INTO supostd " & _
                        GetQueryInsertField(dsTopic.Tables("SUPOSTD"), "spd_") & _
                        " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTD"), dsTopic.Tables("SUPOSTD").Rows(lRiga), "spd_")
                Execute(strSQL, , cnDB)
            Next

            '--------------------------------------------------
            'ListeMatch
            For lRiga = 0 To dsTopic.Tables("SUPOSTAL").Rows.Count - 1
                ' SUPOSTAL targets contact lists by code, and SUPOSTAR targets single relations.
                ' GetNotizieData and SocialUtentiInPost combine both when working out who receives
                ' the post.
                strSQL = "INSERT INTO supostal " & _
                        GetQueryInsertField(dsTopic.Tables("SUPOSTAL"), "spa_") & _
                        " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTAL"), dsTopic.Tables("SUPOSTAL").Rows(lRiga), "spa_")
                Execute(strSQL, , cnDB)
            Next

            For lRiga = 0 To dsTopic.Tables("SUPOSTAR").Rows.Count - 1
                strSQL = "INSERT INTO supostar " & _
                        GetQueryInsertField(dsTopic.Tables("SUPOSTAR"), "spar_") & _
                        " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTAR"), dsTopic.Tables("SUPOSTAR").Rows(lRiga), "spar_")
                Execute(strSQL, , cnDB)
            Next


            '-------------------------------------------------
            'Commenti
            For lRiga = 0 To dsTopic.Tables("SUPOSTC").Rows.Count - 1
                strSQL = "INSERT INTO supostc " & _
                        GetQueryInsertField(dsTopic.Tables("SUPOSTC"), "spd_") & _
                        " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTC"), dsTopic.Tables("SUPOSTC").Rows(lRiga), "spd_")
                Execute(strSQL, , cnDB)
            Next

            '-------------------------------------------------

            'CONFIG. POST
            If dsTopic.Tables.Contains("SUPOSTN") Then

                ' sn_postid is set only inside the condition, so a skipped all-"P" row keeps
                ' whatever post id the caller gave it.
                For lRiga = 0 To dsTopic.Tables("SUPOSTN").Rows.Count - 1
                    ' A settings row is stored only when at least one of the three notify flags
                    ' differs from "P". A post with no row reads back as "P" in
                    ' SocialCheckNotifyPost, so all-"P" rows would add nothing.
                    If NTSCStr(dsTopic.Tables("SUPOSTN").Rows(lRiga).Item("sn_notifycomm")) <> "P" _
                        Or NTSCStr(dsTopic.Tables("SUPOSTN").Rows(lRiga).Item("sn_notifymod")) <> "P" _
                        Or NTSCStr(dsTopic.Tables("SUPOSTN").Rows(lRiga).Item("sn_notifylike")) <> "P" Then
                        dsTopic.Tables("SUPOSTN").Rows(lRiga).Item("sn_postid") = lPostId

                        strSQL = "INSERT INTO supostn " & _
                                GetQueryInsertField(dsTopic.Tables("SUPOSTN"), "sn_") & _
                                " VALUES " & GetQueryInsertValue(dsTopic.Tables("SUPOSTN"), dsTopic.Tables("SUPOSTN").Rows(lRiga), "sn_")
                        Execute(strSQL, , cnDB)

                    End If
                Next


            End If
            'FINE CONFIG. POST

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetOperatConto(ByVal strDitta As String,
                                               ByVal lConto As Integer,
                                               ByVal strRuolo As String,
                                                ByRef dttOut As DataTable) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Select operatori abilitati del cliente
            strSQL = "SELECT og_coperat FROM organig " & _
                     " INNER JOIN surelaz ON og_coperat = sur_opnome2 " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND og_conto = " & lConto & _
                     " AND sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND ISNULL(og_coperat, '') <> '' " & _
                     " AND sur_attiva = 'S' "
            ' strRuolo narrows the result to one org-chart role. When it is empty, every role of
            ' the account is returned.
            If strRuolo <> "" Then strSQL &= " AND og_codruaz = " & CStrSQL(strRuolo)

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetUtentiRelaz(ByVal strUser As String, _
                                   ByRef dttOut As DataTable) As Boolean
        '----------------------------------------------------
        Dim dttOperat As New DataTable
        Dim strSQL As String = ""

        Try

            'Select Members
            strSQL = "SELECT sur_opnome2, '' as xx_descr FROM surelaz " & _
                    " WHERE sur_opnome = " & CStrSQL(strUser) & _
                    " AND sur_attiva = 'S'"

            dttOut = OpenRecordset(strSQL)

            For i As Integer = 0 To dttOut.Rows.Count - 1
                ' ValCodiceDb is called once for each related user. When dttOperat has no row
                ' afterwards, that user's description keeps its empty value.
                ValCodiceDb(NTSCStr(dttOut.Rows(i).Item("sur_opnome2")),
                            "", "OPERAT", "S", "", dttOperat)
                If dttOperat.Rows.Count > 0 Then
                    ' The surname and first name are joined by a space and then trimmed. For
                    ' example, "A" and "B" give "A B", and with opDescont2 empty the result is
                    ' just "A".
                    dttOut.Rows(i).Item("xx_descr") = (NTSCStr(dttOperat.Rows(0).Item("opDescont")) & " " & _
                                 NTSCStr(dttOperat.Rows(0).Item("opDescont2"))).Trim
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetUserDaLista(ByVal lLista As Integer, _
                                   ByRef dttUser As DataTable) As Boolean
        '----------------------------------------------------

        Dim strSQL As String = ""

        Try
            ' Only relations that are still active are listed, whatever user owns them.
            strSQL = "SELECT sur_opnome2 FROM suliste " & _
                    " INNER JOIN surelaz ON sul_relid = sur_relid " & _
                    " WHERE sul_codsuli = " & lLista & _
                    " AND sur_attiva = 'S'"

            ' sur_opnome2 is the far side of each relation, so the result lists the users inside
            ' the list, not the list's owner.
            dttUser = OpenRecordset(strSQL)


            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function SalvaCommento(ByRef dsCommento As DataSet) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttCommento As New DataTable
        Dim lRiga As Integer
        Dim strSQL As String = ""

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            '--------------------------------------------------
            'Lettura dati commento
            strSQL = "SELECT MAX(spc_riga) AS spc_riga FROM supostco " & _
                     " WHERE spc_postid = " & NTSCInt(dsCommento.Tables("SUPOSTCO").Rows(0).Item("spc_postid"))
            dttCommento = OpenRecordset(strSQL, , cnDB)
            If dttCommento.Rows.Count = 0 Then
                lRiga = 1
            Else
                lRiga = NTSCInt(dttCommento.Rows(0).Item("spc_riga")) + 1
            End If


            ' spc_riga is written into the caller's row, so after the call it holds the number
            ' assigned. LikeIt and GetCommento later address the comment by this post and row
            ' pair.
            dsCommento.Tables("SUPOSTCO").Rows(0).Item("spc_riga") = lRiga

            '--------------------------------------------------
            'Update tabelle
            strSQL = "INSERT INTO supostco " & _
                     GetQueryInsertField(dsCommento.Tables("SUPOSTCO"), "spc_") & _
                     " VALUES " & GetQueryInsertValue(dsCommento.Tables("SUPOSTCO"), dsCommento.Tables("SUPOSTCO").Rows(0), "spc_")
            Execute(strSQL, , cnDB)

            'Aggiorno la data dell'ultimo commento nel post
            strSQL = "UPDATE supostt SET spt_ultagg = " & CDataOraSQL(Now) & _
                       " WHERE spt_postid = " & NTSCInt(dsCommento.Tables("SUPOSTCO").Rows(0).Item("spc_postid"))
            Execute(strSQL, , cnDB)

            ChiudiTrans()
            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '-----------------------------------------------
    Public Overridable Function GetTestmag(ByVal strDitta As String _
                                , ByVal strTipo As String _
                                , ByVal lAnno As Integer _
                                , ByVal strSerie As String _
                                , ByVal lNum As Integer _
                                , ByRef dttOut As DataTable) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""
        Try

            ' Documents are matched by company, type, year, series and number. An empty result
            ' still returns True, so the caller has to check the row count.
            strSQL = "SELECT testmag.* FROM testmag " &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND tm_tipork = " & CStrSQL(strTipo) &
                    " AND tm_anno = " & lAnno &
                    " AND tm_serie = " & CStrSQL(strSerie) &
                    " AND tm_numdoc = " & lNum
            ' Type "W" is read from testprb. Replace swaps every "testmag" in the text, so the
            ' select list moves to the other table too.
            If strTipo = "W" Then strSQL = strSQL.Replace("testmag", "testprb")
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------
    Public Overridable Function GetTestord(ByVal strDitta As String, _
                                ByVal strTipo As String, _
                                ByVal lAnno As Integer, _
                                ByVal strSerie As String, _
                                ByVal lNum As Integer, _
                                ByRef dttOut As DataTable) As Boolean
        '----------------------------------------
        Dim strSQL As String = ""

        Try

            ' The key is the same as in GetTestmag, but on testord, where the number column is
            ' td_numord and there is no "W" redirection.
            strSQL = "SELECT testord.* FROM testord " &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND td_tipork = " & CStrSQL(strTipo) &
                    " AND td_anno = " & lAnno &
                    " AND td_serie = " & CStrSQL(strSerie) &
                    " AND td_numord = " & lNum
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------
    Public Overridable Function GetTestoff(ByVal strDitta As String, _
                                ByVal strTipo As String, _
                                ByVal lAnno As Integer, _
                                ByVal strSerie As String, _
                                ByVal lNum As Integer, _
                                ByVal lVers As Integer, _
                                ByRef dttOut As DataTable) As Boolean
        '----------------------------------------
        Dim strSQL As String = ""

        Try

            ' The version is part of the filter, so each version of an offer number is fetched as
            ' its own row.
            strSQL = "SELECT testoff.* FROM testoff " &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND td_tipork = " & CStrSQL(strTipo) &
                    " AND td_anno = " & lAnno &
                    " AND td_serie = " & CStrSQL(strSerie) &
                    " AND td_numord = " & lNum &
                    " AND td_vers = " & lVers
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetWss(ByVal strDitta As String, _
                           ByVal lWss As Integer, _
                           ByRef dttOut As DataTable) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            'Interventi
            strSQL = "SELECT * FROM ssques " & _
                      " WHERE codditt = " & CStrSQL(strDitta) & _
                      " AND qs_progr = " & lWss
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function VerificaClienteLead(ByVal strDitta As String, _
                                        ByVal lConto As Integer) As Integer
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            Dim dttOut As DataTable
            strSQL = "SELECT le_codlead FROM leads " & _
                      " WHERE codditt = " & CStrSQL(strDitta) & _
                      "   AND le_conto = " & lConto & _
                      " ORDER BY le_coddest"
            dttOut = OpenRecordset(strSQL)

            ' The first lead by destination code is returned.
            If dttOut.Rows.Count > 0 Then Return NTSCInt(dttOut.Rows(0).Item("le_codlead"))

        Catch ex As Exception
            ' Errors are logged and not raised, so 0 means either that no lead was found or that
            ' the lookup failed.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This line is reached after an empty result or after a logged error, because the catch
        ' does not return a value itself.
        Return 0

    End Function
    '----------------------------
    Public Overridable Function GetNotizieData(ByVal lPostID As Integer, ByRef dsOut As DataSet) As Boolean
        '----------------------------
        Dim dttOperat As New DataTable
        Dim strSQL As String = ""
        Dim iRow As Integer


        Try

            'SUPOSTT
            strSQL = "SELECT supostt.* FROM supostt " & _
                     " WHERE spt_postid = " & lPostID
            ' A fresh dataset starts with SUPOSTT. The queries below add SUPOSTAL, SUPOSTAR, USER,
            ' SUPOSTD, SUPOSTC, SUPOSTCO and SUPOSTLK to it.
            dsOut = OpenRecordset(strSQL, , "SUPOSTT", Nothing)

            'SUPOSTAL
            strSQL = "SELECT supostal.* FROM supostal " & _
                     " WHERE spa_postid = " & lPostID
            ' SUPOSTAL and SUPOSTAR come back unfiltered, so the caller sees every list and
            ' relation the post targets, including inactive relations. Only USER below applies the
            ' active flag.
            OpenRecordset(strSQL, , "SUPOSTAL", dsOut)


            'SUPOSTAR
            strSQL = "SELECT supostar.* FROM supostar " & _
                     " WHERE spar_postid = " & lPostID
            OpenRecordset(strSQL, , "SUPOSTAR", dsOut)

            ' USER lists the relations the post reaches through contact lists or direct
            ' recipients. UNION removes any relation reached both ways.
            strSQL = "SELECT surelaz.* FROM supostal " & _
                       " INNER JOIN suliste ON spa_codsuli = sul_codsuli " & _
                       " INNER JOIN surelaz ON sul_relid = sur_relid " & _
                       " WHERE spa_postid = " & lPostID & _
                       "   AND sur_attiva = 'S' " & _
                       " UNION " & _
                       "SELECT surelaz.* FROM supostar " & _
                       " INNER JOIN surelaz ON spar_relid = sur_relid " & _
                       " WHERE spar_postid = " & lPostID & _
                       "   AND sur_attiva = 'S' "

            OpenRecordset(strSQL, , "USER", dsOut)


            'SUPOSTD - Filtrato
            strSQL = "SELECT supostd.* FROM supostd " & _
                     " WHERE spd_postid = " & lPostID
            ' Users whose social type is not "I" see only attachments of type 'F' and 'W', and no
            ' comments marked reserved. The newest attachment row comes first.
            If oApp.User.SocialUser <> "I" Then strSQL &= " AND spd_tipo IN ('F', 'W')"
            strSQL &= " ORDER BY spd_riga DESC"
            OpenRecordset(strSQL, , "SUPOSTD", dsOut)


            'SUPOSTC 
            strSQL = "SELECT supostc.* FROM supostc " & _
                     " WHERE spd_postid = " & lPostID
            ' SUPOSTC is not filtered by the user's social type, unlike attachments and comments.
            OpenRecordset(strSQL, , "SUPOSTC", dsOut)

            'SUPOSTCO - Filtrato
            strSQL = "SELECT supostco.* FROM supostco " & _
                     " WHERE spc_postid = " & lPostID
            ' Only rows whose spc_riservato is exactly "N" pass, so comments with any other flag
            ' value are hidden from users whose type is not "I".
            If oApp.User.SocialUser <> "I" Then strSQL &= " AND spc_riservato = 'N'"
            OpenRecordset(strSQL, , "SUPOSTCO", dsOut)


            'SUPOSTLK - Campi Descrizioni
            strSQL = "SELECT supostlk.*, '' AS xx_descr FROM supostlk " & _
                     " WHERE spk_postid = " & lPostID & _
                     " AND spk_riga = 0"
            OpenRecordset(strSQL, , "SUPOSTLK", dsOut)

            ' Each reaction row gets its author's display name, built in the same way
            ' GetUtentiRelaz builds xx_descr.
            For iRow = 0 To dsOut.Tables("SUPOSTLK").Rows.Count - 1
                ValCodiceDb(NTSCStr(dsOut.Tables("SUPOSTLK").Rows(iRow).Item("spk_opnome")),
                            "", "OPERAT", "S", "", dttOperat)
                If dttOperat.Rows.Count > 0 Then
                    dsOut.Tables("SUPOSTLK").Rows(iRow).Item("xx_descr") = (NTSCStr(dttOperat.Rows(0).Item("opDescont")) & " " & _
                                 NTSCStr(dttOperat.Rows(0).Item("opDescont2"))).Trim
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '----------------------------------------------------
    Public Overridable Function AggiornaPost(ByVal dttPost As DataTable) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' Only row 0 is written, keyed by its own spt_postid.
            strSQL = "UPDATE supostt SET " & _
                        GetQueryUpdate(dttPost, dttPost.Rows(0), "spt_") & _
                        " WHERE spt_postid = " & NTSCInt(dttPost.Rows(0).Item("spt_postid"))
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function AggiungiFileAPost(ByVal lPostId As Integer, _
                                          ByVal dtrFile As DataRow) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttFiles As DataTable
        Dim strSQL As String = ""

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            'Ultimo codice allegato
            strSQL = "SELECT ISNULL(MAX(spd_riga), 0) + 1 AS spd_riga FROM supostd " & _
                     " WHERE spd_postid = " & lPostId
            dttFiles = OpenRecordset(strSQL, , cnDB)


            ' The caller's row is modified in place with the post id and new row number before the
            ' insert.
            dtrFile.Item("spd_postid") = lPostId
            dtrFile.Item("spd_riga") = dttFiles.Rows(0).Item("spd_riga")

            ' The column list comes from dtrFile.Table, so the row has to belong to a table laid
            ' out for supostd with the spd_ prefix.
            strSQL = "INSERT INTO supostd " & _
                    GetQueryInsertField(dtrFile.Table, "spd_") & _
                    " VALUES " & GetQueryInsertValue(dtrFile.Table, dtrFile, "spd_")
            Execute(strSQL, , cnDB)

            ' GETDATE() stamps the post with the database server's clock, while the comment
            ' routines use Now from the client machine.
            strSQL = "UPDATE supostt SET spt_ultagg = GETDATE() " & _
                     " WHERE spt_postid = " & lPostId
            Execute(strSQL, , cnDB)

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CancellaFile(ByVal lPostId As Integer, _
                                 ByVal lRiga As Integer, _
                                 ByRef dttDeleteFile As DataTable) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttFiles As DataTable
        Dim strSQL As String = ""
        Dim strTr As String

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            ' The row is read before it is deleted, so that its field values can go into the
            ' activity log and its path is still known for the file check.
            strSQL = "SELECT supostd.* FROM supostd " & _
                     " WHERE spd_postid = " & lPostId & _
                     " AND spd_riga = " & lRiga
            dttFiles = OpenRecordset(strSQL, , cnDB)


            'ACTLOG
            If dttFiles.Rows.Count > 0 Then
                strTr = oApp.Tr(Me, 130016795598928061, "L'utente |" & oApp.User.Nome & "| ha cancellato l'allegato:")
                ' Each column of the row is appended as "caption = value" on a new line. For a row
                ' with spd_postid 5 and spd_riga 2, the text gains the lines "spd_postid = 5" and
                ' "spd_riga = 2".
                For frow As Integer = 0 To dttFiles.Columns.Count - 1
                    strTr &= vbCrLf & dttFiles.Columns(frow).Caption & " = " & NTSCStr(dttFiles.Rows(0).Item(dttFiles.Columns(frow).Caption))
                Next

                ' The activity log is written before the delete runs.
                ScriviActLog("", "BSXXSOCI", "SUPOSTD", "SUPOSTD",
                            "WHERE spd_postid = " & lPostId & " AND spd_riga = " & lRiga,
                            "A", "D", strTr)


            End If

            ' When the row is missing, the delete still runs and affects nothing, and there is no
            ' log entry and no file check.
            strSQL = "DELETE FROM supostd " & _
                     " WHERE spd_postid = " & lPostId & _
                     " AND spd_riga = " & lRiga
            Execute(strSQL, , cnDB)

            'Cancella file orfani
            If dttFiles.Rows.Count > 0 AndAlso NTSCStr(dttFiles.Rows(0).Item("spd_tipo")) = "F" Then
                strSQL = "SELECT supostd.* FROM supostd " & _
                                 " WHERE spd_path LIKE " & CStrSQL(dttFiles.Rows(0).Item("spd_path")) & _
                                 " AND spd_idfile = " & CStrSQL(dttFiles.Rows(0).Item("spd_idfile"))
                If OpenRecordset(strSQL, , cnDB).Rows.Count = 0 Then dttDeleteFile = dttFiles
            End If


            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '-------------------------------------------------------
    Public Overridable Function GetUserTipoSocial(ByVal strUser As String) As String
        '-------------------------------------------------------
        Dim dttTipoUser As DataTable
        Dim strSQL As String = ""

        dttTipoUser = New DataTable

        Try

            strSQL = "SELECT opSuTipoUser FROM operat " & _
                        " WHERE opNome = " & CStrSQL(strUser)
            ' opSuTipoUser is read from DBAZI. UserIsSocial applies its "N" rule to the same
            ' column.
            dttTipoUser = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            ' An unknown operator is treated as type "N", not social.
            If dttTipoUser.Rows.Count = 0 Then Return "N"

            Return NTSCStr(dttTipoUser.Rows(0).Item("opSuTipoUser"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function AggiungiUserAPost(ByVal lPostId As Integer, ByVal lRelaz As Integer) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' A direct recipient is added by relation id, and GetNotizieData and
            ' SocialUtentiInPost follow spar_relid to surelaz to find the user. Unlike
            ' AddUserInLista, there is no lookup for an existing pair first.
            strSQL = "INSERT INTO supostar (spar_postid, spar_relid) " & _
                     " VALUES (" & lPostId & _
                               ", " & lRelaz & ")"
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function SalvaConfigNotifichePost(ByRef dttTopic As DataTable) As Boolean
        '----------------------------------------------------
        Dim lRiga As Integer = 0
        Dim strSQL As String = ""

        Try

            If dttTopic.Rows.Count > 0 Then

                ' Every setting of the post is replaced. The post id is taken from the first row,
                ' so all rows are expected to belong to that post. An empty table deletes nothing.
                strSQL = "DELETE FROM supostn WHERE sn_postid = " & NTSCInt(dttTopic.Rows(0).Item("sn_postid"))
                ' The delete and the inserts each run on their own, outside a transaction. A
                ' failure in a later insert leaves the post with only the rows inserted so far.
                Execute(strSQL)

                For lRiga = 0 To dttTopic.Rows.Count - 1
                    ' The same rule as when a post is first saved applies: all-"P" rows are not
                    ' stored because a missing row already reads as "P".
                    If NTSCStr(dttTopic.Rows(lRiga).Item("sn_notifycomm")) <> "P" _
                        Or NTSCStr(dttTopic.Rows(lRiga).Item("sn_notifymod")) <> "P" _
                        Or NTSCStr(dttTopic.Rows(lRiga).Item("sn_notifylike")) <> "P" Then

                        ' Unlike SalvaTopic, sn_postid is not reassigned here, so each row is
                        ' inserted with the post id it already holds.
                        strSQL = "INSERT INTO supostn " & _
                                GetQueryInsertField(dttTopic, "sn_") & _
                                " VALUES " & GetQueryInsertValue(dttTopic, dttTopic.Rows(lRiga), "sn_")
                        Execute(strSQL)

                    End If
                Next

            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetNotificheTopic(ByVal lPostId As Integer, ByRef dsOut As DataSet) As Boolean
        '----------------------------------------------------
        Dim dttOperat As DataTable
        Dim strSQL As String = ""
        Dim iRow As Integer

        dttOperat = New DataTable

        Try

            ' The table is dropped first so that it is rebuilt from this query alone.
            If dsOut.Tables.Contains("SUPOSTN") Then dsOut.Tables.Remove("SUPOSTN")

            ' xx_descont is an empty literal column that is filled below with each operator's
            ' display name.
            strSQL = "SELECT supostn.*, '' AS xx_descont FROM supostn " & _
                     " WHERE sn_postid = " & lPostId
            OpenRecordset(strSQL, , "SUPOSTN", dsOut)

            ' The rows are only the explicit settings stored for the post. Users with no row are
            ' not listed, although SocialCheckNotifyPost reports them as "P".
            For iRow = 0 To dsOut.Tables("SUPOSTN").Rows.Count - 1
                ValCodiceDb(NTSCStr(dsOut.Tables("SUPOSTN").Rows(iRow).Item("sn_coperat")),
                            "", "OPERAT", "S", "", dttOperat)
                If dttOperat.Rows.Count > 0 Then
                    dsOut.Tables("SUPOSTN").Rows(iRow).Item("xx_descont") = (NTSCStr(dttOperat.Rows(0).Item("opDescont")) & " " & _
                                 NTSCStr(dttOperat.Rows(0).Item("opDescont2"))).Trim
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CancellaPost(ByVal lIdPost As Integer, _
                                            ByRef dttFileDeleted As DataTable) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttPost As DataTable
        Dim strTr As String
        Dim strSQL As String = ""

        dttPost = New DataTable

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            ' The post row is read only to build the activity-log text. When the post is missing,
            ' the log is skipped but the deletes below still run and affect nothing.
            strSQL = "SELECT supostt.* FROM  supostt " & _
                     " WHERE spt_postid = " & lIdPost
            dttPost = OpenRecordset(strSQL, , cnDB)

            'ACTLOG
            If dttPost.Rows.Count > 0 Then
                strTr = oApp.Tr(Me, 130016804278146811, "L'utente |" & oApp.User.Nome & "| ha cancellato il post:")
                For frow As Integer = 0 To dttPost.Columns.Count - 1
                    strTr &= vbCrLf & dttPost.Columns(frow).Caption & " = " & NTSCStr(dttPost.Rows(0).Item(dttPost.Columns(frow).Caption))
                Next

                ScriviActLog("", "BSXXSOCI", "SUPOSTT", "SUPOSTT",
                            "WHERE spt_postid = " & lIdPost,
                            "A", "D", strTr)
            End If

            'Commenti
            strSQL = "DELETE FROM supostco " & _
                     " WHERE spc_postid = " & lIdPost
            ' Children are removed first and the post row last: comments, reactions, list and
            ' direct targets, supostc, attachments and settings. They all run on cnDB, so a
            ' failure undoes the whole removal.
            Execute(strSQL, , cnDB)

            'Like
            strSQL = "DELETE FROM supostlk " & _
                     " WHERE spk_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            'Listematch
            strSQL = "DELETE FROM supostal " & _
                     " WHERE spa_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            strSQL = "DELETE FROM supostar " & _
                     " WHERE spar_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            strSQL = "DELETE FROM supostc " & _
                     " WHERE spd_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            'Allegati: file da cancellare
            strSQL = "SELECT * FROM supostd " & _
                     " WHERE spd_postid = " & lIdPost & _
                     " AND spd_tipo = 'F'"
            ' The file attachments are read before supostd is cleared, because after the delete
            ' their paths would no longer be known. dttFileDeleted receives every type "F"
            ' attachment of the post.
            dttFileDeleted = OpenRecordset(strSQL, , cnDB)

            strSQL = "DELETE FROM supostd " & _
                     " WHERE spd_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            'Notifiche
            strSQL = "DELETE FROM supostn " & _
                     " WHERE sn_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            'Post
            strSQL = "DELETE FROM supostt " & _
                     " WHERE spt_postid = " & lIdPost
            Execute(strSQL, , cnDB)

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function GetCommento(ByVal lPostId As Integer, _
                                           ByVal lRiga As Integer, _
                                           ByRef dsComm As DataSet) As Boolean
        '----------------------------------------------------
        Dim dttOperat As DataTable
        Dim strSQL As String = ""
        Dim iRow As Integer

        dttOperat = New DataTable

        Try

            'SUPOSTCO
            strSQL = "SELECT supostco.* FROM supostco " & _
                     " WHERE spc_postid = " & lPostId & _
                     " AND spc_riga = " & lRiga
            ' A fresh dataset replaces dsComm, and SUPOSTLK is added to it. The comment is read
            ' without the spc_riservato filter that GetNotizieData applies.
            dsComm = OpenRecordset(strSQL, , "SUPOSTCO", Nothing)

            'SUPOSTLK - Campi Descrizioni
            strSQL = "SELECT supostlk.*, '' AS xx_descr FROM supostlk " & _
                     " WHERE spk_postid = " & lPostId & _
                     " AND spk_riga = " & lRiga
            OpenRecordset(strSQL, , "SUPOSTLK", dsComm)

            For iRow = 0 To dsComm.Tables("SUPOSTLK").Rows.Count - 1
                ValCodiceDb(NTSCStr(dsComm.Tables("SUPOSTLK").Rows(iRow).Item("spk_opnome")),
                            "", "OPERAT", "S", "", dttOperat)
                If dttOperat.Rows.Count > 0 Then
                    dsComm.Tables("SUPOSTLK").Rows(iRow).Item("xx_descr") = (NTSCStr(dttOperat.Rows(0).Item("opDescont")) & " " & _
                                 NTSCStr(dttOperat.Rows(0).Item("opDescont2"))).Trim
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function LikeIt(ByVal lPostId As Integer, _
                                      ByVal lRiga As Integer, _
                                      ByRef strVal As String) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttLike As DataTable
        Dim strSQL As String = ""

        dttLike = New DataTable

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            ' spk_riga 0 holds reactions to the post itself, and a comment row number holds
            ' reactions to that comment. GetNotizieData and GetCommento read them this way.
            strSQL = "SELECT supostlk.* FROM supostlk " & _
                     " WHERE spk_postid = " & lPostId & _
                     " AND spk_riga = " & lRiga & _
                     " AND spk_opnome = " & CStrSQL(oApp.User.Nome)
            ' The existing reaction is read before the delete, so its old value can still be
            ' compared with strVal.
            dttLike = OpenRecordset(strSQL, , cnDB)

            strSQL = "DELETE FROM supostlk " & _
                     " WHERE spk_postid = " & lPostId & _
                     " AND spk_riga = " & lRiga & _
                     " AND spk_opnome = " & CStrSQL(oApp.User.Nome)
            ' The user's reaction is deleted every time, and together with the insert below this
            ' makes the call a toggle. With no reaction and strVal "X", a row "X" is added.
            ' Calling again with "X" removes it and clears strVal. Calling with "Y" replaces it.
            Execute(strSQL, , cnDB)

            'Nuovo valore o valore diverso dal precedente
            If dttLike.Rows.Count = 0 Or (dttLike.Rows.Count > 0 AndAlso NTSCStr(dttLike.Rows(0).Item("spk_valore")) <> strVal) Then
                ' The vbTab characters in the column list act as plain whitespace in SQL. The
                ' reaction time is taken from the client's Now.
                strSQL = "INSERT INTO supostlk (spk_postid, spk_riga," & vbTab & "spk_opnome," & vbTab & "spk_valore," & vbTab & "spk_dtorlikeit)" & _
                         " VALUES (" & lPostId & _
                                   ", " & lRiga & _
                                   ", " & CStrSQL(oApp.User.Nome) & _
                                   ", " & CStrSQL(strVal) & _
                                   ", " & CDataOraSQL(Now) & ")"
                Execute(strSQL, , cnDB)
            Else
                ' strVal is ByRef, so the empty value tells the caller that the reaction was
                ' removed rather than set.
                strVal = ""
            End If

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CancellaCommento(ByVal lIdPost As Integer, ByVal lRiga As Integer) As Boolean
        '----------------------------------------------------
        Dim cnDB As DbConnection = Nothing
        Dim dttCommento As DataTable
        Dim strTr As String = ""
        Dim strSQL As String = ""

        Try

            cnDB = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cnDB)

            strSQL = "SELECT * FROM supostco " & _
                     " WHERE spc_postid = " & lIdPost & _
                     " AND spc_riga = " & lRiga
            ' The comment is read first so that every one of its columns can be logged, the same
            ' way CancellaPost logs a post.
            dttCommento = OpenRecordset(strSQL, , cnDB)

            'ACTLOG
            If dttCommento.Rows.Count > 0 Then
                strTr = oApp.Tr(Me, 130016804309865561, "L'utente |" & oApp.User.Nome & "| ha cancellato il post:")
                For frow As Integer = 0 To dttCommento.Columns.Count - 1
                    strTr &= vbCrLf & dttCommento.Columns(frow).Caption & " = " & NTSCStr(dttCommento.Rows(0).Item(dttCommento.Columns(frow).Caption))
                Next

                ScriviActLog("", "BSXXSOCI", "SUPOSTCO", "SUPOSTCO",
                            "WHERE spc_postid = " & lIdPost & " AND spc_riga = " & lRiga,
                            "A", "D", strTr)
            End If

            strSQL = "DELETE FROM supostco " & _
                     " WHERE spc_postid = " & lIdPost & _
                     " AND spc_riga = " & lRiga
            Execute(strSQL, , cnDB)

            ' Reactions are matched by the same post and row number, so only reactions to this
            ' comment go. Reactions on row 0, which belong to the post, and those on other
            ' comments stay.
            strSQL = "DELETE FROM supostlk " & _
                     " WHERE spk_postid = " & lIdPost & _
                     " AND spk_riga = " & lRiga
            Execute(strSQL, , cnDB)

            'Aggiorno la data di ultimo aggiornamento del post
            strSQL = "UPDATE supostt SET spt_ultagg = " & CDataOraSQL(Now) & _
                     " WHERE spt_postid = " & lIdPost
            ' Removing a comment moves the post's last-update time as well, using the client's
            ' clock, just as SalvaCommento does when a comment is added.
            Execute(strSQL, , cnDB)

            ChiudiTrans()

            cnDB.Close()

            Return True

        Catch ex As Exception

            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))

        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function ZoomSeor(ByVal strTipork As String, _
                                        ByVal nAnno As Integer, _
                                        ByVal strSerie As String, _
                                        ByVal lContoDa As Integer, _
                                        ByVal lContoA As Integer, _
                                        ByVal strDataDa As String, _
                                        ByVal strDataA As String, _
                                        ByVal strDatConsDa As String, _
                                        ByVal strDatConsA As String, _
                                        ByVal strEvaso As String, _
                                        ByVal strRiferim As String, _
                                        ByVal strDitta As String, _
                                        ByVal strBlocco As String, _
                                        ByVal strSospeso As String, _
                                        ByVal bModuloCRM As Boolean, _
                                        ByVal bIsCRMUser As Boolean, _
                                        ByVal nCodcageAccdito As Integer) As DataSet
        '----------------------------------------------------
        Dim dsOut As New DataSet
        ' lIITtsubqcrm stays 0 unless a TTSUBQCRM instance is reserved. The Finally block relies
        ' on that 0 to know there is nothing to release.
        Dim lIITtsubqcrm As Integer = 0
        Dim strSQL As String = ""

        Try

            'Restrizioni CRM
            If bModuloCRM And bIsCRMUser Then
                ' The company setting is checked only when both flags are set. When the setting is
                ' off, bModuloCRM is cleared, so the later join and filters for CRM are skipped
                ' too.
                If CBool(GetSettingBusDitt(strDitta, "Bsorgsor", "Opzioni", ".", "Zoom_ordini_applica_restrizioni_CRM", "0", " ", "0")) Then
                    ' A temp-table instance is reserved for this query. The Finally block always
                    ' releases it, including on early return or exception.
                    lIITtsubqcrm = GetTblInstId("TTSUBQCRM", False)
                    ' A False result makes the zoom return Nothing instead of a dataset, so
                    ' callers must be ready for Nothing.
                    If Not RiempiTmpTable(strDitta, lIITtsubqcrm) Then Return Nothing
                Else
                    bModuloCRM = False
                End If
            End If

            ' The select adds display columns for the account, destination, job order, document
            ' type and three warehouses. Only anagra is inner-joined, so an order whose account is
            ' missing from anagra is not listed.
            strSQL = "SELECT testord.*, an_descr1 as xx_conto, dd_nomdest as xx_destin, td_commeca, co_descr1 as xx_commeca, " & _
                     " tb_destpbf AS xx_tipobf, tabmaga.tb_desmaga AS xx_magaz, tabmaga1.tb_desmaga AS xx_magaz2, tabmaga2.tb_desmaga AS xx_magimp " & _
                     " FROM (((testord INNER JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto)" & _
                     " LEFT JOIN destdiv ON testord.codditt = destdiv.codditt AND testord.td_conto = destdiv.dd_conto AND testord.td_coddest = destdiv.dd_coddest)" & _
                     " LEFT JOIN commess ON testord.codditt = commess.codditt AND testord.td_commeca = commess.co_comme" & _
                     " LEFT JOIN tabtpbf ON testord.codditt = tabtpbf.codditt AND td_tipobf = tb_codtpbf" & _
                     " LEFT JOIN tabmaga ON testord.codditt = tabmaga.codditt AND td_magaz = tabmaga.tb_codmaga" & _
                     " LEFT JOIN tabmaga AS tabmaga1 ON testord.codditt = tabmaga1.codditt AND td_magaz2 = tabmaga1.tb_codmaga" & _
                     " LEFT JOIN tabmaga AS tabmaga2 ON testord.codditt = tabmaga2.codditt AND td_magimp = tabmaga2.tb_codmaga) "
            ' TTSUBQCRM is joined only in CRM mode, on company, account and destination, which are
            ' the columns RiempiTmpTable fills.
            If bModuloCRM And bIsCRMUser Then strSQL &= " LEFT JOIN TTSUBQCRM ON TTSUBQCRM.codditt = testord.codditt " & _
                                                         " AND TTSUBQCRM.sc_conto = testord.td_conto " & _
                                                         " AND TTSUBQCRM.sc_coddest = testord.td_coddest "

            ' Every search is bound to one order type, one year and one company. The optional
            ' filters below are appended with AND.
            strSQL = strSQL & "WHERE td_tipork = " & CStrSQL(strTipork) & _
                     " AND td_anno = " & nAnno & _
                     " AND testord.codditt = " & CStrSQL(strDitta)

            If strSerie <> "" Then strSQL = strSQL & " AND td_serie = " & CStrSQL(strSerie)

            ' The defaults 0 and 999999999 mean no account filter. The range is added only when
            ' either bound is changed.
            If lContoDa <> 0 Or lContoA <> 999999999 Then
                ' For example, the bounds 100 and 999999999 add td_conto BETWEEN 100 AND
                ' 999999999, because one bound differs from its default.
                strSQL = strSQL & " AND td_conto BETWEEN " & lContoDa.ToString & " AND " & lContoA.ToString
            End If

            ' The dates 01/01/1900 and 31/12/2099 mean no filter. Changing either bound applies
            ' both.
            If NTSCDate(strDataDa) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDataA) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND td_datord BETWEEN " & CDataSQL(strDataDa) & " AND " & CDataSQL(strDataA)
            End If

            If NTSCDate(strDatConsDa) <> NTSCDate(IntSetDate("01/01/1900")) Or NTSCDate(strDatConsA) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND td_datcons BETWEEN " & CDataSQL(strDatConsDa) & " AND " & CDataSQL(strDatConsA)
            End If

            ' When strEvaso is given, td_flevas must match it exactly.
            If strEvaso <> "" Then strSQL = strSQL & " AND td_flevas = " & CStrSQL(strEvaso)

            If strRiferim <> "" Then
                ' '*' works as a wildcard, and the text is wrapped in '%'. The doubled '%' is then
                ' collapsed. For example, "ab*c" becomes "%ab%c%", and "*ab" becomes "%%ab%" and
                ' then "%ab%".
                strRiferim = "%" & strRiferim.Replace("*", "%") & "%"
                strSQL = strSQL & " AND td_riferim like " & CStrSQL(strRiferim.Replace("%%", "%"))
            End If

            ' "*" means any value of the flag.
            If strBlocco <> "*" Then strSQL = strSQL & " AND td_blocco = " & CStrSQL(strBlocco)

            If strSospeso <> "*" Then strSQL = strSQL & " AND td_sospeso = " & CStrSQL(strSospeso)

            If bModuloCRM And bIsCRMUser Then
                ' A non-zero agent code keeps only orders where that agent is first or second
                ' agent.
                If nCodcageAccdito <> 0 Then
                    strSQL = strSQL & " AND (td_codagen = " & nCodcageAccdito & " OR td_codagen2 = " & nCodcageAccdito & ")"
                End If
                ' The instid condition sits in WHERE, so the LEFT JOIN keeps only orders whose
                ' account and destination are in the user's temp set. It works like an inner join.
                strSQL = strSQL & " AND TTSUBQCRM.instid = " & lIITtsubqcrm
            End If

            ' Both this zoom and ZoomSeof name their result table SEOR.
            dsOut = OpenRecordset(strSQL, , "SEOR", Nothing)

            Return dsOut

        Catch ex As Exception
            ' GestError is not given strSQL here, so the text of the failing query is not part of
            ' the report.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        Finally
            If lIITtsubqcrm <> 0 Then ResetTblInstId("TTSUBQCRM", False, lIITtsubqcrm)
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function RitornaCodcageAccdito(ByVal strDitta As String) As Integer
        '----------------------------------------------------
        Dim dttAccdito As DataTable
        Dim strSQL As String = ""

        dttAccdito = New DataTable

        Try
            strSQL = "SELECT opdi_codcage FROM accdito WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND opdi_opnome = " & CStrSQL(oApp.User.Nome)
            ' When several accdito rows match, only the first one read is used.
            dttAccdito = OpenRecordset(strSQL)

            ' A user with no accdito row in the company gets agent 0, which means no agent filter
            ' in the zooms.
            If dttAccdito.Rows.Count = 0 Then Return 0

            Return NTSCInt(dttAccdito.Rows(0).Item("opdi_codcage"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        Finally
            ' The table is cleared and disposed in Finally, after the value to return has already
            ' been read from it.
            dttAccdito.Clear()
            dttAccdito.Dispose()
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal lIITtsubqcrm As Integer) As Boolean
        '----------------------------------------------------
        Dim dttAccdito As DataTable
        Dim strSQL As String = ""

        dttAccdito = New DataTable

        Try
            ' The instance is emptied first, so rows left from an earlier use of the same id are
            ' not mixed in.
            ResetTblInstId("TTSUBQCRM", False, lIITtsubqcrm)

            strSQL = "SELECT * FROM accdito WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND opdi_opnome = " & CStrSQL(oApp.User.Nome)
            ' accdito is read only to find out whether the current user is flagged as
            ' administrator for the company.
            dttAccdito = OpenRecordset(strSQL)

            ' Visible leads are inserted with their account and destination, so both the order
            ' zoom (account + destination) and the offer zoom (lead) can join on this table.
            strSQL = "INSERT INTO TTSUBQCRM (codditt, instid, sc_conto, sc_coddest, sc_codlead) SELECT " & _
                     CStrSQL(strDitta) & ", " & lIITtsubqcrm & _
                     ", le_conto, le_coddest, le_codlead FROM leads WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND le_codlead IN " & SubQueryFiltroLeadVis(strDitta)

            'Utente amministratore: anche tutti i clienti e le loro destinazioni
            If dttAccdito.Rows.Count > 0 AndAlso NTSCStr(dttAccdito.Rows(0).Item("opdi_amm")).ToUpper = "S" Then
                ' Administrators also get every account of type "F" with destination 0 and lead 0,
                ' plus one row for each destination of such accounts. Order rows then match
                ' whether or not they carry a destination. UNION drops rows the lead branch
                ' already produced.
                strSQL = strSQL & " UNION select " & CStrSQL(strDitta) & ", " & lIITtsubqcrm & _
                         ", an_conto, 0, 0 " & _
                         " FROM anagra " & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND an_tipo = 'F'"
                strSQL = strSQL & " UNION select " & CStrSQL(strDitta) & ", " & lIITtsubqcrm & _
                         ", an_conto, dd_coddest, 0 " & _
                         " FROM anagra INNER JOIN destdiv ON anagra.codditt = destdiv.codditt AND  anagra.an_conto = destdiv.dd_conto " & _
                         " WHERE anagra.codditt = " & CStrSQL(strDitta) & _
                         " AND an_tipo = 'F'"
            End If

            ' The INSERT with its SELECT and UNION branches is one statement, so the instance is
            ' filled in a single call.
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        Finally
            dttAccdito.Clear()
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function VerificaDocumentoEsiste(ByVal strDitta As String, _
                                                       ByVal strTipo As String, _
                                                       ByVal lAnno As Integer, _
                                                       ByVal strSerie As String, _
                                                       ByVal lNum As Integer, _
                                                       ByVal lVers As Integer) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try

            ' The listed type codes are orders in testord, "!" is an offer in testoff and also
            ' needs the version, and every other code is looked up in testmag.
            Select Case strTipo
                Case "R", "O", "H", "X", "Q", "#", "V", "$"
                    'Ordini
                    strSQL = "SELECT codditt FROM testord " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             "   AND td_tipork = " & CStrSQL(strTipo) & _
                             "   AND td_anno = " & lAnno & _
                             "   AND td_serie = " & CStrSQL(strSerie) & _
                             "   AND td_numord = " & lNum
                Case "!"
                    'Offerte
                    strSQL = "SELECT codditt FROM testoff " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             "   AND td_tipork = " & CStrSQL(strTipo) & _
                             "   AND td_anno = " & lAnno & _
                             "   AND td_serie = " & CStrSQL(strSerie) & _
                             "   AND td_numord = " & lNum & _
                             "   AND td_vers = " & lVers
                Case Else
                    'Documenti di magazzino
                    strSQL = "SELECT codditt FROM testmag " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             "   AND tm_tipork = " & CStrSQL(strTipo) & _
                             "   AND tm_anno = " & lAnno & _
                             "   AND tm_serie = " & CStrSQL(strSerie) & _
                             "   AND tm_numdoc = " & lNum
            End Select

            ' Only existence is tested, and the row count decides the result. lVers is used only
            ' for type "!" and is ignored for orders and warehouse documents.
            Return OpenRecordset(strSQL).Rows.Count > 0

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function ZoomSeof(ByVal nAnno As Integer, _
                                        ByVal strSerie As String, _
                                        ByVal lLeadDa As Integer, _
                                        ByVal lLeadA As Integer, _
                                        ByVal strDataDa As String, _
                                        ByVal strDataA As String, _
                                        ByVal strDatConsDa As String, _
                                        ByVal strDatConsA As String, _
                                        ByVal strOggetto As String, _
                                        ByVal strDitta As String, _
                                        ByVal bModuloCRM As Boolean, _
                                        ByVal bIsCRMUser As Boolean, _
                                        ByVal nCodcageAccdito As Integer) As DataSet
        '----------------------------------------------------
        Dim dsOut As New DataSet
        Dim lIITtsubqcrm As Integer = 0
        Dim strSQL As String = ""

        Try

            'Restrizioni CRM
            If bModuloCRM And bIsCRMUser Then
                If CBool(GetSettingBusDitt(strDitta, "Bscrgsof", "Opzioni", ".", "Zoom_offerte_applica_restrizioni_CRM", "0", " ", "0")) Then
                    ' The fill is the same as in ZoomSeor, but it is governed by the offers
                    ' setting under Bscrgsof.
                    lIITtsubqcrm = GetTblInstId("TTSUBQCRM", False)
                    If Not RiempiTmpTable(strDitta, lIITtsubqcrm) Then Return Nothing
                Else
                    bModuloCRM = False
                End If
            End If

            ' The inner join on leads lists only offers whose lead exists in leads.
            strSQL = "SELECT testoff.*, leads.le_descr1 as xx_codlead, tabtpbf.tb_destpbf as xx_tipobf" & _
                     " FROM ((testoff INNER JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead)" & _
                     " LEFT JOIN tabtpbf ON testoff.codditt = tabtpbf.codditt AND testoff.td_tipobf = tabtpbf.tb_codtpbf)"
            ' Offers are matched to the temp set by lead only, while orders are matched by account
            ' and destination.
            If bModuloCRM And bIsCRMUser Then strSQL &= " LEFT JOIN TTSUBQCRM ON TTSUBQCRM.codditt = testoff.codditt " & _
                                                         " AND TTSUBQCRM.sc_codlead = testoff.td_codlead "

            ' td_tipork is fixed to "!", so this zoom never returns orders, even though it reads
            ' td_ columns just like ZoomSeor.
            strSQL = strSQL & " WHERE td_tipork = '!' AND td_anno = " & nAnno & _
                     " AND testoff.codditt = " & CStrSQL(strDitta)

            If strSerie <> "" Then strSQL = strSQL & " AND td_serie = " & CStrSQL(strSerie)

            ' As in ZoomSeor, the bounds 0 and 999999999 mean an open lead range.
            If lLeadDa <> 0 Or lLeadA <> 999999999 Then
                strSQL = strSQL & " AND td_codlead BETWEEN " & lLeadDa.ToString & " AND " & lLeadA.ToString
            End If

            ' Here the open start date is 01/01 of nAnno, not 1900. A start date of 1 January of
            ' the search year applies no date filter.
            If NTSCDate(strDataDa) <> NTSCDate(IntSetDate("01/01/" & nAnno)) Or NTSCDate(strDataA) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND td_datord BETWEEN " & CDataSQL(strDataDa) & " AND " & CDataSQL(strDataA)
            End If

            If NTSCDate(strDatConsDa) <> NTSCDate(IntSetDate("01/01/" & nAnno)) Or NTSCDate(strDatConsA) <> NTSCDate(IntSetDate("31/12/2099")) Then
                strSQL = strSQL & " AND td_datcons BETWEEN " & CDataSQL(strDatConsDa) & " AND " & CDataSQL(strDatConsA)
            End If

            If strOggetto <> "" Then
                strOggetto = "%" & strOggetto.Replace("*", "%") & "%"
                ' Wildcards work as in the reference filter of ZoomSeor. For example, "a*b"
                ' becomes "%a%b%".
                strSQL = strSQL & " AND td_oggetto like " & CStrSQL(strOggetto.Replace("%%", "%"))
            End If

            If bModuloCRM And bIsCRMUser Then
                If nCodcageAccdito <> 0 Then
                    strSQL = strSQL & " AND (td_codagen = " & nCodcageAccdito & " OR td_codagen2 = " & nCodcageAccdito & ")"
                End If
                ' As in ZoomSeor, the instid condition in WHERE drops offers whose lead has no row
                ' in the user's instance.
                strSQL = strSQL & " AND TTSUBQCRM.instid = " & lIITtsubqcrm
            End If

            dsOut = OpenRecordset(strSQL, , "SEOR", Nothing)

            Return dsOut

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        Finally
            If lIITtsubqcrm <> 0 Then ResetTblInstId("TTSUBQCRM", False, lIITtsubqcrm)
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CaricaOrganig(ByVal strDitta As String, _
                                             ByVal bInterno As Boolean, _
                                             ByVal lConto As Integer, _
                                             ByRef dttOrganig As DataTable) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' The role description comes from tabruaz through a LEFT JOIN on the role code alone,
            ' so rows without a matching role still appear, with a null xx_codruaz.
            strSQL = "SELECT organig.*, 'N' AS xx_sel, tb_desruaz AS xx_codruaz FROM organig " & _
                     " LEFT JOIN tabruaz ON og_codruaz = tb_codruaz " & _
                     " WHERE codditt = " & CStrSQL(strDitta)
            ' Internal staff are org-chart rows tied to neither an account nor a lead. xx_sel
            ' starts at 'N' for each row.
            If bInterno Then
                strSQL &= " AND og_conto = 0 AND og_codlead = 0"
            Else
                strSQL = strSQL & " AND og_conto = " & lConto
            End If
            ' Rows are sorted by og_descont, then og_descont2, the two name parts that
            ' CreaUtenteSocial also uses to build user names.
            strSQL &= " ORDER BY og_descont, og_descont2"

            dttOrganig = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function UserIsSocial(ByVal strUser As String) As Boolean
        '----------------------------------------------------
        Dim dttOperat As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM operat " & _
                     " WHERE opNome = " & CStrSQL(strUser)
            dttOperat = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            ' An unknown operator is not social. GetUserTipoSocial reports such a user as "N",
            ' which gives the same answer.
            If dttOperat.Rows.Count = 0 Then Return False

            ' Any type other than "N" counts as a social user.
            Return NTSCStr(dttOperat.Rows(0).Item("opSuTipoUser")) <> "N"

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function OrgaSalva(ByVal dttOrga As DataTable) As Boolean
        '----------------------------------------------------
        Dim dtrOrga() As DataRow
        Dim i As Integer
        Dim strSQL As String = ""

        Try

            'Nuove righe
            dtrOrga = dttOrga.Select("", "", DataViewRowState.Added)
            For i = 0 To dtrOrga.Length - 1
                strSQL = "INSERT INTO organig " & GetQueryInsertField(dttOrga, "og_") & _
                         " VALUES " & GetQueryInsertValue(dttOrga, dtrOrga(i), "og_")
                Execute(strSQL)
            Next

            'Righe modificate
            dtrOrga = dttOrga.Select("", "", DataViewRowState.ModifiedCurrent)
            For i = 0 To dtrOrga.Length - 1
                ' Modified and deleted rows are found by their Original codditt and og_progr, so a
                ' row whose key was edited still updates the record it was loaded from.
                strSQL = "UPDATE organig SET " & GetQueryUpdate(dttOrga, dtrOrga(i), "og_") & _
                         " WHERE codditt = " & CStrSQL(dtrOrga(i).Item("codditt", DataRowVersion.Original)) & _
                         " AND og_progr = " & NTSCInt(dtrOrga(i).Item("og_progr", DataRowVersion.Original))
                Execute(strSQL)
            Next

            'Righe cancellate
            dtrOrga = dttOrga.Select("", "", DataViewRowState.Deleted)
            For i = 0 To dtrOrga.Length - 1
                ' Deleted rows expose only Original values, which is why the key is read with
                ' DataRowVersion.Original here.
                strSQL = "DELETE FROM ORGANIG " & _
                         " WHERE codditt = " & CStrSQL(dtrOrga(i).Item("codditt", DataRowVersion.Original)) & _
                         " AND og_progr = " & NTSCInt(dtrOrga(i).Item("og_progr", DataRowVersion.Original))
                Execute(strSQL)
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function AttivaUtenteSocial(ByVal strUser As String, _
                                                  ByVal strCognome As String, _
                                                  ByVal strNome As String, _
                                                  ByVal strEmail As String, _
                                                  ByVal strTipo As String) As Boolean
        '----------------------------------------------------
        Dim strSQL As String = ""

        Try
            ' The social type is overwritten whatever it held before. The three updates that
            ' follow each touch only one column.
            strSQL = "UPDATE operat SET opSuTipoUser = " & CStrSQL(strTipo) & _
                     " WHERE opNome = " & CStrSQL(strUser)
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            'Dati anagrafici solo se non ancora impostati
            strSQL = "UPDATE operat SET opDescont = " & CStrSQL(strCognome) & _
                     " WHERE opNome = " & CStrSQL(strUser) & _
                     " AND ISNULL(opDescont, '') = ''"
            ' ISNULL(..., '') = '' treats null and empty alike, so an existing non-empty surname
            ' is never replaced.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            strSQL = "UPDATE operat SET opDescont2 = " & CStrSQL(strNome) & _
                     " WHERE opNome = " & CStrSQL(strUser) & _
                     " AND ISNULL(opDescont2, '') = ''"
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            strSQL = "UPDATE operat SET opSumail = " & CStrSQL(strEmail) & _
                     " WHERE opNome = " & CStrSQL(strUser) & _
                     " AND ISNULL(opSumail, '') = ''"
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------------
    Public Overridable Function CreaUtenteSocial(ByVal dtrRow As DataRow, ByVal strTipo As String) As Boolean
        '----------------------------------------------------
        Dim dttOperat As DataTable = Nothing
        Dim nCont As Integer = 0
        Dim strUtente As String = ""
        Dim strSQL As String = ""
        Dim strRuolo As String

        Try

            With dtrRow

                'Ricerca di un nome utente libero
                Do While True
                    ' The user name is og_descont2, a dot, then og_descont, with spaces removed
                    ' and a counter added from the second try onward. For example, "A B" and "C"
                    ' give "AB.C", and if that is taken, "AB.C1".
                    strUtente = NTSCStr(.Item("og_descont2")) & "." & NTSCStr(.Item("og_descont")) & NTSCStr(IIf(nCont > 0, nCont.ToString, ""))
                    ' Spaces are removed after the counter is appended, so the counter digits are
                    ' never affected.
                    strUtente = strUtente.Replace(" ", "")
                    ' The name is capped at 20 characters and the counter is kept at the end. For
                    ' example, with a 22-character name and counter 3, the first 19 characters are
                    ' kept and "3" is added.
                    If strUtente.Length > 20 Then strUtente = strUtente.Substring(0, 20 - NTSCStr(IIf(nCont > 0, nCont.ToString, "")).Length) & NTSCStr(IIf(nCont > 0, nCont.ToString, ""))

                    strSQL = "SELECT OpNome FROM operat " & _
                             " WHERE OpNome = " & CStrSQL(strUtente)
                    dttOperat = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                    If dttOperat.Rows.Count = 0 Then Exit Do

                    nCont += 1
                Loop

                'Ruolo
                strSQL = "SELECT * FROM RUOLI WHERE ru_gruppo = 1"
                dttOperat = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
                If dttOperat.Rows.Count > 0 Then
                    strRuolo = NTSCStr(dttOperat.Rows(0).Item("ru_codruol"))
                Else
                    strRuolo = "SOCIAL"
                End If

                ' The new operator is marked opNetOnly "S" and gets og_email as its social mail.
                ' Surname and first name are copied from the org-chart row as entered, spaces
                ' included.
                strSQL = "INSERT INTO operat (opNome, opGruppo, OpRuolo, opDescont, opDescont2, opNetOnly, opSuMail, opSuTipoUser) " & _
                         " VALUES (" & CStrSQL(strUtente) & _
                         ", 1, " & CStrSQL(strRuolo) & _
                         ", " & CStrSQL(.Item("og_descont")) & _
                         ", " & CStrSQL(.Item("og_descont2")) & _
                         ", 'S', " & CStrSQL(.Item("og_email")) & _
                         ", " & CStrSQL(strTipo) & ")"
                ' The operator is created in DBAZI and the link in the company database, in two
                ' separate statements. If the second fails, the operator stays without a link.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

                ' The org-chart row is linked to the new operator so that GetUserData can find the
                ' user from the company.
                strSQL = "UPDATE organig SET og_coperat = " & CStrSQL(strUtente) & _
                         " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                         " AND og_progr = " & NTSCInt(.Item("og_progr"))
                Execute(strSQL)

            End With

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '------------------------------------------------------
    Public Overridable Function GetMessaggio(ByVal lMsg As Integer, ByRef dsMsg As DataSet) As Boolean
        '------------------------------------------------------
        Dim strSQL As String = ""

        Try

            'ULTMSG - Per recuperare il testo
            strSQL = "SELECT em_testomsg AS msg, em_dtorsent AS datamsg FROM emails " & _
                    " WHERE em_tipo = 'S' " & _
                    " AND em_ogprogr = " & lMsg & _
                    " AND em_dtorsent = (SELECT MAX(em_dtorsent) FROM emails AS e2 " & _
                                          "                    WHERE e2.em_tipo = emails.em_tipo " & _
                                          "                    AND e2.em_ogprogr = emails.em_ogprogr) "
            dsMsg = OpenRecordset(strSQL, , "ULTMSG", Nothing)

            'USER
            strSQL = "SELECT emd_opdest AS nome, emd_riga FROM emaildes " & _
                     " INNER JOIN emails ON em_id = emd_id " & _
                     " WHERE em_tipo = 'S' " & _
                     " AND em_ogprogr = " & lMsg & _
                     " AND em_id = (SELECT MIN(em_id) FROM emails AS e2 " & _
                                   "                    WHERE e2.em_tipo = emails.em_tipo " & _
                                   "                    AND e2.em_ogprogr = emails.em_ogprogr) "
            OpenRecordset(strSQL, , "USER", dsMsg)


            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '------------------------------------------------------
    Public Overridable Function CancellaMessaggio(ByVal lMsg As Integer) As Boolean
        '------------------------------------------------------
        Dim strSQL As String = ""

        Try

            'Destinatari del primo messaggio
            strSQL = "DELETE emaildes FROM emaildes " & _
                    " INNER JOIN emails ON em_id = emd_id " & _
                    " WHERE em_tipo = 'S' " & _
                    "   AND em_ogprogr = " & lMsg & _
                    "   AND em_id = (SELECT MIN(em_id) FROM emails AS e2 " & _
                                 "                 WHERE e2.em_tipo = emails.em_tipo " & _
                                   "                   AND e2.em_ogprogr = emails.em_ogprogr) "
            Execute(strSQL)

            ' The message removed is the latest one by em_dtorsent, which matches ULTMSG in
            ' GetMessaggio. When a conversation holds a single message, both statements hit that
            ' same message, removing it and its recipients.
            strSQL = "DELETE FROM emails " & _
                    " WHERE em_tipo = 'S' " & _
                    "   AND em_ogprogr = " & lMsg & _
                    "   AND em_dtorsent = (SELECT MAX(em_dtorsent) FROM emails AS e2 " & _
                                           "                       WHERE e2.em_tipo = emails.em_tipo " & _
                                              "                         AND e2.em_ogprogr = emails.em_ogprogr) "
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '-----------------------------------------------------
    Public Overridable Function GetPermessiUser(ByVal strUser As String, _
                                    ByVal lPost As Integer, _
                                    ByRef dttOut As DataTable) As Boolean
        '-----------------------------------------------------
        Dim strSQL As String = ""

        Try

            ' lPost 0 returns the settings of the current user's relation to strUser. Otherwise it
            ' returns strUser's settings for that post.
            If lPost = 0 Then

                ' In relation mode the active flag is not tested, so the settings of an inactive
                ' relation are returned as well.
                strSQL = "SELECT surelaz.* FROM surelaz " & _
                        " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                        " AND sur_opnome2 = " & CStrSQL(strUser)
                dttOut = OpenRecordset(strSQL)

            Else

                ' In post mode the result is empty when strUser has no explicit settings, because
                ' SalvaTopic and SalvaConfigNotifichePost store no all-"P" rows.
                strSQL = "SELECT supostn.* FROM supostn " & _
                         " WHERE sn_coperat = " & CStrSQL(strUser) & _
                         " AND sn_postid = " & lPost
                dttOut = OpenRecordset(strSQL)


            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try


    End Function

    '-----------------------------------------
    Public Overridable Function SalvaNotificheUser(ByVal dttIn As DataTable) As Boolean
        '-----------------------------------------
        Dim strSQL As String = ""

        Try
            ' Only row 0 is saved, keyed by the pair of user names and not by sur_relid.
            strSQL = "UPDATE surelaz SET " & _
                        GetQueryUpdate(dttIn, dttIn.Rows(0), "sur_") & _
                     " WHERE sur_opnome = " & CStrSQL(dttIn.Rows(0).Item("sur_opnome")) & _
                     " AND sur_opnome2 = " & CStrSQL(dttIn.Rows(0).Item("sur_opnome2"))
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try


    End Function

    '---------------------------------------------
    Public Overridable Function SocialCheckNotifyPost(ByVal lIdPost As Integer, ByVal strUser As String, ByVal strCampo As String) As String
        '---------------------------------------------
        Dim dttPost As DataTable
        Dim strSQL As String = ""

        Try
            ' "notifyfile" has no column of its own and reads the notifymod setting.
            If strCampo = "notifyfile" Then strCampo = "notifymod"

            ' strCampo becomes part of the column name after "sn_", so it must name an existing
            ' column.
            strSQL = "SELECT sn_" & strCampo & " FROM supostn " & _
                    " WHERE sn_coperat = " & CStrSQL(strUser) & _
                    " AND sn_postid = " & lIdPost
            dttPost = OpenRecordset(strSQL)
            ' No row means "P" for this post.
            If dttPost.Rows.Count = 0 Then Return "P"

            ' "P" comes back both when there is no row and when the stored value is "P", and the
            ' caller cannot tell the two apart.
            Return NTSCStr(dttPost.Rows(0).Item("sn_" & strCampo))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '-----------------------------------------------
    Public Overridable Function SocialCheckNotifyRelaz(ByVal strInvia As String, ByVal strRiceve As String, ByVal strCampo As String) As String
        '-----------------------------------------------
        Dim dttRelaz As DataTable
        Dim strSQL As String = ""

        Try

            ' strCampo becomes part of the column name after "sur_". A missing relation gives "P".
            strSQL = "SELECT sur_" & strCampo & " FROM surelaz " & _
                    " WHERE sur_opnome = " & CStrSQL(strInvia) & _
                    " AND sur_opnome2 = " & CStrSQL(strRiceve)
            dttRelaz = OpenRecordset(strSQL)
            If dttRelaz.Rows.Count = 0 Then Return "P"

            Return NTSCStr(dttRelaz.Rows(0).Item("sur_" & strCampo))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '------------------------------------------------
    Public Overridable Function SocialCheckNotifyDefault(ByVal strUser As String, ByVal strCampo As String) As String
        '------------------------------------------------
        Dim dttDef As DataTable
        Dim strSQL As String = ""

        Try
            ' The default settings table uses the spt_ prefix. A user with no defaults gets "P".
            strSQL = "SELECT spt_" & strCampo & " FROM sudefault " & _
                    " WHERE spt_coperat = " & CStrSQL(strUser)
            dttDef = OpenRecordset(strSQL)

            If dttDef.Rows.Count = 0 Then
                Return "P"
            End If

            Return NTSCStr(dttDef.Rows(0).Item("spt_" & strCampo))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '-----------------------------------------------
    Public Overridable Function SocialGetPostNotify(ByVal lIdPost As Integer, ByRef dsOut As DataSet) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT supostt.* FROM supostt " & _
                    " WHERE spt_postid = " & lIdPost
            dsOut = OpenRecordset(strSQL, , "SUPOSTT", Nothing)

            ' Only file attachments of type "F" are loaded for the notification.
            strSQL = "SELECT supostd.* FROM supostd " & _
                     " WHERE spd_postid = " & lIdPost & _
                     " AND spd_tipo IN ('F')"
            OpenRecordset(strSQL, , "SUPOSTD", dsOut)

            ' OPERAT holds the current user, not the post's author.
            strSQL = "SELECT operat.* FROM operat " & _
                     " WHERE opNome = " & CStrSQL(oApp.User.Nome)
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT", dsOut)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '-----------------------------------------------
    Public Overridable Function SocialGetCommentoNotify(ByVal lIdPost As Integer, ByVal lRiga As Integer, ByRef dsOut As DataSet) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT supostco.* FROM supostco " & _
                    " WHERE spc_postid = " & lIdPost & _
                    " AND spc_riga = " & lRiga
            dsOut = OpenRecordset(strSQL, , "SUPOSTCO", Nothing)

            ' Row 0 is read directly, so the comment and the post must both exist. OPERAT holds
            ' the comment author and OPERAT_2 holds the post author.
            strSQL = "SELECT operat.* FROM operat " & _
                     " WHERE opNome = " & CStrSQL(dsOut.Tables("SUPOSTCO").Rows(0).Item("spc_opnome"))
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT", dsOut)

            strSQL = "SELECT supostt.* FROM supostt " & _
                    " WHERE spt_postid = " & lIdPost
            OpenRecordset(strSQL, , "SUPOSTT", dsOut)

            strSQL = "SELECT operat.* FROM operat " & _
                     " WHERE opNome = " & CStrSQL(dsOut.Tables("SUPOSTT").Rows(0).Item("spt_opnome"))
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT_2", dsOut)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '-----------------------------------------------
    Public Overridable Function SocialGetMessaggioNotify(ByVal lMessaggio As Integer, ByRef dsOut As DataSet) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try
            ' Here the message is looked up by em_id, while GetMessaggio and
            ' SocialUtentiInMessaggio work by the conversation number em_ogprogr.
            strSQL = "SELECT emails.* FROM emails " & _
                    " WHERE em_id = " & lMessaggio
            dsOut = OpenRecordset(strSQL, , "EMAILS", Nothing)

            ' The message with id lMessaggio must exist, because its sender is read from row 0.
            strSQL = "SELECT operat.* FROM operat " & _
                     " WHERE opNome = " & CStrSQL(dsOut.Tables("EMAILS").Rows(0).Item("em_opmitt"))
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "OPERAT", dsOut)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


    '-----------------------------------------------
    Public Overridable Function SocialUtentiInPost(ByVal lPostId As Integer, ByRef dttOut As DataTable) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT sur_opnome2 FROM supostal " & _
                       " INNER JOIN suliste ON spa_codsuli = sul_codsuli " & _
                       " INNER JOIN surelaz ON sul_relid = sur_relid " & _
                       " WHERE spa_postid = " & lPostId & _
                       "   AND sur_attiva = 'S' " & _
                       " UNION " & _
                       "SELECT sur_opnome2 FROM supostar " & _
                       " INNER JOIN surelaz ON spar_relid = sur_relid " & _
                       " WHERE spar_postid = " & lPostId & _
                       "   AND sur_attiva = 'S' " & _
                       " UNION " & _
                       "SELECT spt_opnome AS sur_opnome2 FROM supostt " & _
                       " WHERE spt_postid = " & lPostId

            ' The author is always in the result. UNION removes the author if they are also a
            ' recipient, so more than one row means at least one other user.
            dttOut = OpenRecordset(strSQL)
            If dttOut.Rows.Count > 1 Then Return True


            'Se non ci sono utenti cerco un ruolo social ma non in lista
            strSQL = "SELECT sur_opnome2 FROM surelaz " & _
                    " INNER JOIN supostt ON sur_opnome = spt_opnome " & _
                    " AND spt_postid = " & lPostId & _
                    " AND sur_attiva = 'S'" & _
                    " UNION " & _
                    "SELECT spt_opnome AS sur_opnome2 FROM supostt " & _
                    " WHERE spt_postid = " & lPostId

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '-----------------------------------------------
    Public Overridable Function SocialUtentiInMessaggio(ByVal lMessaggio As Integer, ByRef dttOut As DataTable) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try

            ' Recipients are matched on company as well as message id, and filtered by the
            ' conversation number stored on the recipient row.
            strSQL = "SELECT emd_opdest FROM emaildes " & _
                    " INNER JOIN emails ON emaildes.codditt = emails.codditt" & _
                                      " AND emd_id = em_id " & _
                    " WHERE emd_ogprogr = " & lMessaggio & _
                    " AND em_tipo = 'S'"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '---------------------------------------------------
    Public Overridable Function SocialGetEmailUser(ByVal strUser As String) As String
        '---------------------------------------------------
        Dim dttOperat As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT opSumail FROM operat " & _
                    " WHERE opNome = " & CStrSQL(strUser)
            dttOperat = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            ' An unknown operator gives an empty address rather than an error.
            If dttOperat.Rows.Count = 0 Then Return ""

            Return NTSCStr(dttOperat.Rows(0).Item("opSumail"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '---------------------------------------
    Public Overridable Function CheckUserOnline(ByVal strOperat As String) As Boolean
        '---------------------------------------
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM conness " & _
                    " WHERE cn_opnome = " & CStrSQL(strOperat)
            ' Any connection row for the operator counts as online.
            If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI).Rows.Count > 0 Then Return True

            Return False

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '---------------------------------------------
    Public Overridable Function GetNumPostVisibiliPerOggetto(ByVal dtrDati As DataRow, ByRef lNumPost As Integer, Optional ByRef dttOut As DataTable = Nothing) As Boolean
        '---------------------------------------------
        Dim dttPost As DataTable
        Dim strSQL As String = ""

        dttPost = New DataTable

        Try
            ' The four UNION branches select the posts the current user can see: posts they wrote
            ' themselves; posts sent directly to one of their active relations; posts sent through
            ' a contact list that holds one of their active relations; and posts with no
            ' recipients at all whose author the user follows actively. Each of the last three
            ' branches drops a post when the relation has a surelaznoditta row for the post's
            ' company. UNION also removes posts reached by more than one branch.
            strSQL = "SELECT TMP.spt_postid FROM ( " &
                     "  SELECT spt_postid, spt_ultagg FROM supostt " &
                     "  WHERE spt_opnome = " & CStrSQL(oApp.User.Nome) &
                     "  UNION SELECT spt_postid, spt_ultagg FROM supostt " &
                     "  WHERE spt_opnome <> " & CStrSQL(oApp.User.Nome) & " AND " &
                     "  (SELECT COUNT(*) FROM supostar " &
                     "  	  INNER JOIN surelaz ON sur_relid = spar_relid " &
                     "      WHERE spar_postid = spt_postid " &
                     "  	    AND sur_opnome2 = " & CStrSQL(oApp.User.Nome) & _
                     "        AND sur_attiva = 'S' " &
                     "  	    AND (SELECT COUNT(*) FROM surelaznoditta " &
                     "      WHERE(surelaznoditta.codditt = supostt.codditt) " &
                     "  		  AND surelaznoditta.sur_relid = surelaz.sur_relid) = 0) > 0 " &
                     "  UNION SELECT spt_postid, spt_ultagg FROM supostt " &
                     "  WHERE spt_opnome <> " & CStrSQL(oApp.User.Nome) & " AND " &
                     "  (SELECT COUNT(*) FROM supostal " &
                     " 	    INNER JOIN suliste ON sul_codsuli = spa_codsuli	" &
                     "  	  INNER JOIN surelaz ON sur_relid = sul_relid " &
                     "      WHERE spa_postid = spt_postid " &
                     "        AND sur_attiva = 'S' " &
                     "        AND sur_opnome2 = " & CStrSQL(oApp.User.Nome) & _
                     "  	    AND (SELECT COUNT(*) FROM surelaznoditta " &
                     "      WHERE(surelaznoditta.codditt = supostt.codditt) " &
                     "  		  AND surelaznoditta.sur_relid = surelaz.sur_relid) = 0) > 0 " &
                     "  UNION SELECT spt_postid, spt_ultagg FROM supostt " &
                     "  WHERE spt_opnome IN (SELECT sur_opnome2 FROM surelaz WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & " AND sur_attiva = 'S') " & _
                     "  AND (SELECT COUNT(*) FROM supostar " &
                     "	     WHERE spar_postid = spt_postid) = 0 " &
                     "  AND (SELECT COUNT(*) FROM supostal " &
                     "	     WHERE spa_postid = spt_postid) = 0 " &
                     "  AND (SELECT COUNT(*) FROM surelaznoditta " &
                     "	    INNER JOIN surelaz ON surelaznoditta.sur_relid = surelaz.sur_relid	" &
                     "        WHERE(surelaznoditta.codditt = supostt.codditt) " &
                     "  	    AND surelaz.sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                     "  	    AND surelaz.sur_opnome2 = spt_opnome" &
                     "        AND sur_attiva = 'S') = 0 " &
                     ") AS TMP " &
                     " INNER JOIN supostd ON TMP.spt_postid = spd_postid " &
                     " WHERE codditt = " & CStrSQL(dtrDati.Item("codditt"))
            ' Only the attachment rows that point at the same object are counted: an account for
            ' 'C', an article for 'A', a document key for 'D' and 'O', a key plus version for 'G',
            ' or spd_int1 for 'L', 'K' and 'Y'. Any other type gets no extra filter, so every
            ' attachment row of the company matches.
            Select Case NTSCStr(dtrDati.Item("spd_tipo"))
                Case "C"
                    ' For example, a row with spd_tipo "C" and spd_conto 1200 keeps only the type
                    ' "C" attachment rows for account 1200 in the same company.
                    strSQL &= " AND spd_tipo = 'C' AND spd_conto = " & NTSCInt(dtrDati.Item("spd_conto"))
                Case "A"
                    strSQL &= " AND spd_tipo = 'A' AND spd_codart = " & CStrSQL(dtrDati.Item("spd_codart"))
                Case "D"
                    strSQL &= " AND spd_tipo = 'D' AND spd_tipork = " & CStrSQL(dtrDati.Item("spd_tipork")) & _
                                                    " AND spd_anno = " & NTSCInt(dtrDati.Item("spd_anno")) & _
                                                    " AND spd_serie = " & CStrSQL(dtrDati.Item("spd_serie")) & _
                                                    " AND spd_numdoc = " & NTSCInt(dtrDati.Item("spd_numdoc"))
                Case "O"
                    ' "D" and "O" use the same four-part document key and differ only in the type
                    ' letter matched.
                    strSQL &= " AND spd_tipo = 'O' AND spd_tipork = " & CStrSQL(dtrDati.Item("spd_tipork")) & _
                                                    " AND spd_anno = " & NTSCInt(dtrDati.Item("spd_anno")) & _
                                                    " AND spd_serie = " & CStrSQL(dtrDati.Item("spd_serie")) & _
                                                    " AND spd_numdoc = " & NTSCInt(dtrDati.Item("spd_numdoc"))
                Case "G"
                    ' "G" adds spd_vers, so attachments to different versions of the same document
                    ' are counted apart.
                    strSQL &= " AND spd_tipo = 'G' AND spd_tipork = " & CStrSQL(dtrDati.Item("spd_tipork")) & _
                                                    " AND spd_anno = " & NTSCInt(dtrDati.Item("spd_anno")) & _
                                                    " AND spd_serie = " & CStrSQL(dtrDati.Item("spd_serie")) & _
                                                    " AND spd_numdoc = " & NTSCInt(dtrDati.Item("spd_numdoc")) & _
                                                    " AND spd_vers = " & NTSCInt(dtrDati.Item("spd_vers"))
                Case "L", "K", "Y"
                    ' For these three types, the type letter from dtrDati is reused in the filter,
                    ' and spd_int1 carries the object's number.
                    strSQL &= " AND spd_tipo = " & CStrSQL(NTSCStr(dtrDati.Item("spd_tipo"))) & _
                              " AND spd_int1 = " & NTSCInt(dtrDati.Item("spd_int1"))
            End Select

            ' dtrDati is passed ByVal, so this clears only the local reference. The caller's row
            ' is untouched.
            dtrDati = Nothing

            ' The outer select keeps only TMP.spt_postid, so dttOut has that single column.
            ' spt_ultagg is carried through the inner branches but is not returned.
            dttPost = OpenRecordset(strSQL)
            ' The result is joined to supostd without DISTINCT, so lNumPost counts attachment
            ' rows. A visible post linked twice to the same object adds 2.
            lNumPost = dttPost.Rows.Count
            ' The posts themselves (spt_postid, a row an attachment), for the list of the posts box (571 NTSXXCOLL).
            dttOut = dttPost
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '-----------------------------------------------
    Public Overridable Function ListaUtentiSocial(ByRef dttOut As DataTable) As Boolean
        '-----------------------------------------------
        Dim strSQL As String = ""

        Try

            ' Every operator whose type is not "N" is listed, with xx_sel starting at "N" and the
            ' type returned as xx_interno. CancellaDatiUtenti reads the user name back from
            ' xx_user.
            strSQL = "SELECT 'N' AS xx_sel, OpNome AS xx_user, " & _
                     "OpDescont AS xx_cognome, " & _
                     "OpDescont2 AS xx_nome, " & _
                     "OpSutipouser AS xx_interno " & _
                     " FROM Operat " & _
                     " WHERE OpSutipouser <> 'N'"

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------
    Public Overridable Function CancellaDatiUtenti(ByVal dtrUsers As DataRow(), _
                                        ByVal bRelazioni As Boolean, _
                                        ByVal bPost As Boolean, _
                                        ByVal bCommenti As Boolean, _
                                        ByVal bMessaggi As Boolean) As Boolean
        '----------------------------------------------
        Dim strSQL As String = ""

        ' strSQL stays empty in this method, so this catch reports no SQL text. The methods it
        ' calls throw their own NTSException, which this catch wraps again.
        Try

            ' For each user, the selected deletions always run in this order: relations, posts,
            ' comments, messages. An exception stops the loop, and users already processed stay
            ' deleted.
            For Each dtrRow As DataRow In dtrUsers

                'Cancellazione Relazioni
                If bRelazioni Then CancellaRelazioniUtente(NTSCStr(dtrRow.Item("xx_user")))

                'Post
                If bPost Then CancellaPostUtente(NTSCStr(dtrRow.Item("xx_user")))

                'Commenti
                If bCommenti Then CancellaCommentiUtente(NTSCStr(dtrRow.Item("xx_user")))

                'Messaggi
                If bMessaggi Then CancellaMessaggiUtente(NTSCStr(dtrRow.Item("xx_user")))

            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------
    Public Overridable Function CancellaRelazioniUtente(ByVal strUser As String) As Boolean
        '----------------------------------------------
        Dim strSQL As String = ""

        Try

            'Relazioni in entrambi i sensi
            strSQL = "DELETE FROM surelaz " & _
                     " WHERE " & CStrSQL(strUser) & " IN (sur_opnome, sur_opnome2)"
            Execute(strSQL)

            'Liste dell'utente
            strSQL = "DELETE suliste FROM suliste " & _
                     " INNER JOIN tabsuli ON tb_codsuli = sul_codsuli " & _
                     " WHERE tb_coperat = " & CStrSQL(strUser)
            Execute(strSQL)

            ' The lists are deleted after their memberships, so no suliste row of theirs is left
            ' pointing at a deleted tabsuli code.
            strSQL = "DELETE tabsuli FROM tabsuli " & _
                     " WHERE tb_coperat = " & CStrSQL(strUser)
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------
    Public Overridable Function CancellaPostUtente(ByVal strUser As String) As Boolean
        '----------------------------------------------
        Dim strSQL As String = ""
        Dim dttPost As DataTable
        Dim dtrPost As DataRow

        Try

            strSQL = "SELECT spt_postid FROM supostt " & _
                     " WHERE spt_opnome = " & CStrSQL(strUser)
            ' Only posts the user wrote are removed, and comments by other users on those posts go
            ' with them. Comments the user left on other posts are handled by
            ' CancellaCommentiUtente.
            dttPost = OpenRecordset(strSQL)

            For Each dtrPost In dttPost.Rows

                ' Child rows are removed before the post row. Each statement runs on its own, so
                ' an error stops midway with earlier posts already gone.
                strSQL = "DELETE FROM supostal " & _
                         " WHERE spa_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostar " & _
                         " WHERE spar_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostc " & _
                         " WHERE spd_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostco " & _
                         " WHERE spc_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostd " & _
                         " WHERE spd_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostlk " & _
                         " WHERE spk_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostn " & _
                         " WHERE sn_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

                strSQL = "DELETE FROM supostt " & _
                         " WHERE spt_postid = " & NTSCInt(dtrPost.Item("spt_postid"))
                Execute(strSQL)

            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------
    Public Overridable Function CancellaCommentiUtente(ByVal strUser As String) As Boolean
        '----------------------------------------------
        Dim strSQL As String = ""

        Try

            'Like dei commenti
            strSQL = "DELETE supostlk FROM supostlk " & _
                     " INNER JOIN supostco ON spk_postid = spc_postid AND" & vbTab & "spk_riga = spc_riga " & _
                     " WHERE spc_opnome = " & CStrSQL(strUser)
            Execute(strSQL)

            strSQL = "DELETE FROM supostco " & _
                     " WHERE spc_opnome = " & CStrSQL(strUser)
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function

    '----------------------------------------------
    Public Overridable Function CancellaMessaggiUtente(ByVal strUser As String) As Boolean
        '----------------------------------------------
        Dim strSQL As String = ""
        Dim dttMsg As DataTable
        Dim dtrMsg As DataRow

        Try

            'Conversazioni in cui l'utente e' il primo destinatario
            strSQL = "SELECT em_ogprogr FROM emaildes " & _
                     " INNER JOIN emails ON em_id = emd_id " & _
                     " WHERE em_tipo = 'S' " & _
                     "   AND em_ogprogr <> 0 " & _
                     "   AND emd_riga = 1 " & _
                     "   AND emd_opdest = " & CStrSQL(strUser) & _
                     "   AND em_id = (SELECT MIN(em_id) FROM emails AS e2 " & _
                     "                    WHERE e2.em_tipo = emails.em_tipo " & _
                     "                    AND e2.em_ogprogr = emails.em_ogprogr) "
            dttMsg = OpenRecordset(strSQL)

            For Each dtrMsg In dttMsg.Rows
                CancellaMessaggio(NTSCInt(dtrMsg.Item("em_ogprogr")))
            Next

            'Messaggi inviati
            strSQL = "DELETE FROM emails " & _
                     " WHERE em_tipo = 'S' " & _
                     "   AND em_opmitt = " & CStrSQL(strUser)
            Execute(strSQL)

            'Messaggi ricevuti
            strSQL = "DELETE emaildes FROM emaildes " & _
                     " INNER JOIN emails ON em_id = emd_id " & _
                     " WHERE em_tipo = 'S' " & _
                     "   AND em_ogprogr <> 0 " & _
                     "   AND emd_opdest = " & CStrSQL(strUser)
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
        End Try

    End Function


End Class
