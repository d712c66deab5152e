' Business logic behind a form that keeps ACCCRM rows (an operator, another operator, and S/N
' visibility and modifiability flags per company), reads agenda data, and keeps mail rules stored
' as numbered user settings. Column edits pass through BeforeColUpdateAccc, which calls a
' per-column validator by name, and TestPreSalva checks the added and modified rows before saving.
' LeggiDatiDitta sets strDittaCorrenteAccc, which SetDefaultValue and TestPreSalva then read.
' ApriRegole loads the rules into dsSharedRegole, and SalvaRegole and ApplicaRegole both work on
' that shared DataSet, so ApriRegole must run first. Every method either rethrows an error as
' NTSException or reports it through ThrowRemoteEvent, as GestErrorCallThrow decides.
Imports SytaVan.CLN__STD
Imports System.Drawing


Partial Public Class CLEXXCMAI
    Inherits CLE__BASE

#Region " Accessorie "

#End Region

#Region " Regole "

#End Region

#Region " Settings "

    ''' <summary>
    ''' Column-change dispatcher: unchanged values are only recorded, a failed CheckCellaShort
    ''' raises an NTSException carrying strColumnEvent, and otherwise the handler named after the
    ''' column runs. For column opcr_opnome the handler is BeforeColUpdateAccc_opcr_opnome.
    ''' GetMethod(String) finds only public methods and matches the name exactly, so a new column
    ''' handler must be public and must use the lower-case column name.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateAccc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strColumnEvent As String = ""

        Try
            ' Both sides are compared as strings. When nothing changed, the upper-cased column
            ' name and a ";" are appended to strPrevCelValue and no validation runs.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) = True Then
                'Esci se nn è variato nulla
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If CLN__STD.CheckCellaShort(e, strColumnEvent) = False Then
                Throw New NTSException(oApp.Tr(Me, 128865897488884789, strColumnEvent))
            End If

            Dim strSuffissoEventRiga As String = "BeforeColUpdateAccc_" & e.Column.ColumnName.ToLower
            Dim meth As System.Reflection.MethodInfo = Me.GetType().GetMethod(strSuffissoEventRiga)
            If Not meth Is Nothing Then
                'Esecuzione funz. sottostante se presente
                meth.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' When CheckOpnome rejects the name, the column is set to " " and the proposed value is taken
    ''' back from the row, so the edit becomes a single blank. TestPreSalva trims that blank to ""
    ''' and blocks the save for added rows.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateAccc_opcr_opnome(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If oCldCmai.CheckOpnome(e.ProposedValue.ToString) = False Then
                e.Row("opcr_opnome") = " "
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128865927769164986, "Nome utente non corretto")))
                Exit Sub
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the opcr_opnome handler. A rejected value leaves opcr_alopnome as " ", so
    ''' TestPreSalva's check for a blank other operator rejects added rows.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateAccc_opcr_alopnome(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If oCldCmai.CheckOpnome(e.ProposedValue.ToString) = False Then
                e.Row("opcr_alopnome") = " "
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128865928383158891, "Altro operatore non corretto")))
                Exit Sub
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks the code against TABANAZ through ValCodiceDb and discards the filled table. Success
    ''' depends only on no exception being raised. The stored company then feeds the codditt default
    ''' and the duplicate check, so this must run before rows are created or saved.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Dim dttTemp As New DataTable
        Try
            oCldCmai.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttTemp, "", "", "")
            strDittaCorrenteAccc = strDitta
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The parameter has the same name as the field, so the company passed in is used, not
    ''' strDittaCorrenteAccc. If the error is reported instead of thrown, the function falls through
    ''' and returns the default False.
    ''' </summary>
    Public Overridable Function SalvaTabella(ByVal strDittaCorrenteAccc As String, ByRef dttTable As DataTable) As Boolean
        Try
            Return oCldCmai.Salva(strDittaCorrenteAccc, dttTable, "", "", "")
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' New rows start with opcr_crmvis "S", which passes TestPreSalva's visibility rule. The
    ''' current user is the default other operator, and codditt takes whatever company
    ''' LeggiDatiDitta last stored.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables("ACCCRM").Columns("codditt").DefaultValue = strDittaCorrenteAccc
            ds.Tables("ACCCRM").Columns("opcr_crmvis").DefaultValue = "S"
            ds.Tables("ACCCRM").Columns("opcr_crmmod").DefaultValue = "N"
            ds.Tables("ACCCRM").Columns("opcr_alopnome").DefaultValue = oApp.User.Nome
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Added rows get every check: both names non-blank, the visibility rule, and
    ''' RecordGiaEsistente on company, operator and other operator. Modified rows get only the
    ''' visibility rule. The first failing row raises its message and returns False, so later rows
    ''' are not examined.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim rowAdd() As DataRow
        Dim Cont As Integer

        Try
            ' The Added row state picks only rows inserted since the last AcceptChanges. Deleted
            ' and unchanged rows are left out.
            rowAdd = dsSharedAccc.Tables("ACCCRM").Select(Nothing, Nothing, DataViewRowState.Added)
            For Cont = 0 To rowAdd.Length - 1
                If CStr(rowAdd(Cont)("opcr_opnome").ToString.Trim) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128865944635236851, "Inserire un Nome Utente valido.")))
                    Return False
                End If

                If CStr(rowAdd(Cont)("opcr_alopnome").ToString.Trim) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128865944898866289, "Inserire un Altro Operatore valido.")))
                    Return False
                End If

                ' And binds tighter than Or, so this rejects every row whose opcr_crmvis is "N"
                ' and whose opcr_crmmod is "N" or "S". For example, vis S with mod N passes, and
                ' vis N with mod S fails.
                If rowAdd(Cont)("opcr_crmvis").ToString = "N" And rowAdd(Cont)("opcr_crmmod").ToString = "N" _
                Or rowAdd(Cont)("opcr_crmvis").ToString = "N" And rowAdd(Cont)("opcr_crmmod").ToString = "S" Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129053678959398055,
                                                                  "Attenzione!" & vbCrLf & _
                                                                  "Impossibile salvare una riga con" & vbCrLf & _
                                                                  " --> 'Abilita visibilità dati' disabilitato" & vbCrLf & _
                                                                  " --> 'Abilita modificabilità dati' disabilitato" & vbCrLf & _
                                                                  "o" & vbCrLf & _
                                                                  " --> 'Abilita visibilità dati' disabilitato" & vbCrLf & _
                                                                  " --> 'Abilita modificabilità dati' abilitato" & vbCrLf & _
                                                                  "Eventualmente cancellare la riga.")))
                    Return False
                End If

                If oCldCmai.RecordGiaEsistente(strDittaCorrenteAccc, NTSCStr(rowAdd(Cont)("opcr_opnome")),
                                               NTSCStr(rowAdd(Cont)("opcr_alopnome"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128865947593699958, "Esistono già dati con queste caratteristiche.")))
                    Return False
                End If
            Next

            ' ModifiedCurrent returns the current version of edited rows, so the flags checked are
            ' the new values.
            rowAdd = dsSharedAccc.Tables("ACCCRM").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            For Cont = 0 To rowAdd.Length - 1
                If rowAdd(Cont)("opcr_crmvis").ToString = "N" And rowAdd(Cont)("opcr_crmmod").ToString = "N" _
                Or rowAdd(Cont)("opcr_crmvis").ToString = "N" And rowAdd(Cont)("opcr_crmmod").ToString = "S" Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129053683972983415,
                                                                  "Attenzione!" & vbCrLf & _
                                                                  "Impossibile salvare una riga con" & vbCrLf & _
                                                                  " --> 'Abilita visibilità dati' disabilitato" & vbCrLf & _
                                                                  " --> 'Abilita modificabilità dati' disabilitato" & vbCrLf & _
                                                                  "o" & vbCrLf & _
                                                                  " --> 'Abilita visibilità dati' disabilitato" & vbCrLf & _
                                                                  " --> 'Abilita modificabilità dati' abilitato" & vbCrLf & _
                                                                  "Eventualmente cancellare la riga.")))
                    Return False
                End If
            Next

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Plain pass-through. If the error is reported rather than thrown, the result is the default
    ''' False.
    ''' </summary>
    Public Overridable Function GetDataAgenda(ByVal strDitta As String, ByVal strDataStart As String, ByVal strDataEnd As String, ByVal strBusUser As String, ByVal bDaeseguire As Boolean, ByVal bEseguito As Boolean, ByVal bAnnullato As Boolean, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldCmai.GetDataAgenda(strDitta, strDataStart, strDataEnd, strBusUser, bDaeseguire, bEseguito, bAnnullato, dttOut)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' A new row is put at index 0 with only "cod" set to the current user, so the user is always
    ''' first in the list. Its other columns stay null.
    ''' </summary>
    Public Overridable Function GetUserAgenda(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Try
            If oCldCmai.GetUserAgenda(strDitta, dttOut) = False Then
                Return False
            End If

            dttOut.Rows.InsertAt(dttOut.NewRow(), 0)
            dttOut.Rows(0).Item("cod") = oApp.User.Nome

            Return True

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Rules are settings named Regola000, Regola001 and onward, read until the first empty value.
    ''' Each value holds five "|"-separated fields: email, condition, condition value, action and
    ''' action value. For example, "a@x|IND|foo|SPO|bar" becomes one row. The first row of the
    ''' address table found by CercaIndirizzo supplies the default email. If that table is empty,
    ''' Rows(0) throws and the error path is taken.
    ''' </summary>
    Public Overridable Function ApriRegole(ByRef dsOut As DataSet, ByRef dttCmb As DataTable) As Boolean
        Dim index As Integer = 0

        Try
            ' The index is padded to three digits: 0 gives "Regola000" and 7 gives "Regola007",
            ' while 1000 would give "Regola1000".
            Dim strRegola As String = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & index.ToString.PadLeft(3, "0"c), "", ".", "")

            oCldCmai.CercaIndirizzo("", oApp.User.Nome, dttCmb)

            ' The tables are cleared first so that a repeated call rebuilds REGOLE instead of
            ' adding a second table with the same name.
            dsOut.Tables.Clear()
            dsOut.Tables.Add("REGOLE")
            With dsOut.Tables("REGOLE")
                .Columns.Add("re_email")
                .Columns.Add("re_cond")
                .Columns.Add("re_valcond")
                .Columns.Add("re_azione")
                .Columns.Add("re_valazione")

                .Columns("re_email").DefaultValue = NTSCStr(dttCmb.Rows(0)("em_email"))
                .Columns("re_cond").DefaultValue = "IND"
                .Columns("re_azione").DefaultValue = "SPO"

                ' A value that does not split into exactly five parts is skipped, but the index
                ' still advances. Only an empty value ends the loop, so any setting after a gap is
                ' never read.
                Do While strRegola <> ""
                    Dim strSplitted() As String = strRegola.Split("|"c)
                    'carico tabella in dataset
                    If strSplitted.Length = 5 Then
                        .Rows.Add()
                        With .Rows(.Rows.Count - 1)
                            .Item("re_email") = strSplitted(0)
                            .Item("re_cond") = strSplitted(1)
                            .Item("re_valcond") = strSplitted(2)
                            .Item("re_azione") = strSplitted(3)
                            .Item("re_valazione") = strSplitted(4)
                        End With
                    End If
                    index += 1

                    strRegola = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & index.ToString.PadLeft(3, "0"c), "", ".", "")
                Loop

                ' dsSharedRegole points at the same DataSet the caller edits, so edits made to
                ' dsOut are what SalvaRegole and ApplicaRegole later see.
                dsSharedRegole = dsOut

                ' Accepting the loaded rows marks them Unchanged, so only user edits carry a row
                ' state afterwards.
                .AcceptChanges()
            End With

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Rows are written back renumbered from Regola000 with no gaps, because deleted rows do not
    ''' advance the index. For example, three rows with the second one deleted are written as
    ''' Regola000 and Regola001. A field containing "|" would split into more than five parts and be
    ''' skipped on the next load.
    ''' </summary>
    Public Overridable Function SalvaRegole() As Boolean
        Dim index As Integer = 0

        Try
            For i As Integer = 0 To dsSharedRegole.Tables("REGOLE").Rows.Count - 1
                With dsSharedRegole.Tables("REGOLE").Rows(i)
                    ' The current values of a deleted row cannot be read, so deleted rows are
                    ' skipped here rather than concatenated.
                    If .RowState = DataRowState.Deleted Then

                    Else
                        Dim strRegola As String = NTSCStr(.Item("re_email")) & "|" & _
                                                  NTSCStr(.Item("re_cond")) & "|" & _
                                                  NTSCStr(.Item("re_valcond")) & "|" & _
                                                  NTSCStr(.Item("re_azione")) & "|" & _
                                                  NTSCStr(.Item("re_valazione"))

                        oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & index.ToString.PadLeft(3, "0"c), _
                                                                strRegola, ".", "NS.", "...", "...")

                        index += 1
                    End If

                End With
            Next

            ' An empty value is written right after the last rule. ApriRegole stops at the first
            ' empty value, so any older settings numbered above it are no longer read.
            oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & index.ToString.PadLeft(3, "0"c), "", ".", "NS.", "...", "...")

            ' AcceptChanges removes the deleted rows from the table and marks the rest Unchanged,
            ' matching what was just written.
            dsSharedRegole.AcceptChanges()

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Each rule in dsSharedRegole fills dtt with matching emails and applies its action to every
    ''' matched row. A False from the search ends the whole method, so later rules do not run. For
    ''' "SPO", re_valazione is parsed into a name, a folder and a server. messageId, folderFrom and
    ''' mailReceivingServer are declared outside the loops, so the folder and server keep earlier
    ''' values when a value does not parse or the action is not "SPO".
    ''' </summary>
    Public Overridable Function ApplicaRegole() As Boolean
        Dim dtt As New DataTable, i, j, k As Integer
        Dim messageId As String = ""
        Dim mailReceivingServer As String = ""
        Dim folderFrom As String = ""

        Dim oldDeli As String = ""

        Try
            For r As Integer = 0 To dsSharedRegole.Tables("REGOLE").Rows.Count - 1
                With dsSharedRegole.Tables("REGOLE").Rows(r)
                    If oCldCmai.CercaEmailDaApplicareRegola(NTSCStr(.Item("re_email")), NTSCStr(.Item("re_cond")), _
                                                            NTSCStr(.Item("re_valcond")), dtt) = False Then
                        Return False
                    End If

                    For i = 0 To dtt.Rows.Count - 1
                        If NTSCStr(.Item("re_azione")) = "SPO" Then
                            messageId = NTSCStr(.Item("re_valazione"))

                            ' The expected shape is "name (label:folder - label:server)". For "Arc
                            ' (Dir:Inbox - Srv:mail1)": "(" is at 4 and ":" at 8, and " - " is at
                            ' 14, so folderFrom = Substring(9, 5) = "Inbox". The scan resumes at
                            ' 17, finds ":" at 20 and ")" at 26, so the server is Substring(21, 5)
                            ' = "mail1".
                            k = messageId.IndexOf("(")

                            If k <> -1 Then
                                k = messageId.IndexOf(":", k)
                                If k <> -1 Then
                                    j = messageId.IndexOf(" - ", k)
                                    If j <> -1 Then
                                        folderFrom = messageId.Substring(k + 1, j - k - 1)
                                        ' The character just before "(" is assumed to be a
                                        ' separator and is dropped, giving "Arc". If "(" is the
                                        ' first character, the length becomes -1, Substring
                                        ' throws, and the error path is taken.
                                        oldDeli = messageId.Substring(0, messageId.IndexOf("(") - 1)

                                        k = j + 3
                                        k = messageId.IndexOf(":", k)
                                        If k <> -1 Then
                                            j = messageId.IndexOf(")", k)
                                            If j <> -1 Then
                                                mailReceivingServer = messageId.Substring(k + 1, j - k - 1)

                                                messageId = oldDeli
                                            End If
                                        End If
                                    Else
                                        ' For the short form "name (label:folder)" there is no
                                        ' server part, so the server comes from em_mailserver of
                                        ' the first matched row, whichever row i is being
                                        ' processed.
                                        j = messageId.IndexOf(")", k)
                                        If j <> -1 Then
                                            folderFrom = messageId.Substring(k + 1, j - k - 1)
                                            mailReceivingServer = NTSCStr(dtt.Rows(0).Item("em_mailserver"))

                                            messageId = messageId.Substring(0, messageId.IndexOf("(") - 1)
                                        End If

                                    End If
                                End If
                            End If

                        End If

                        oCldCmai.ApplicaRegola(NTSCStr(.Item("re_azione")), NTSCStr(.Item("re_valazione")), _
                                               folderFrom, mailReceivingServer, messageId, dtt.Rows(i))
                    Next
                End With
            Next
            Return True

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Fills dttInd and keeps one row per xx_email. Select sees only rows that are not deleted, so
    ''' each earlier copy finds the later ones and deletes itself, and the last copy survives. For
    ''' example, three "a@x" rows find 3, then 2, then 1 match, and only the third is kept. This
    ''' relies on Delete leaving accepted rows in Rows until AcceptChanges. Rows still in the Added
    ''' state would be removed at once and shift the indexes.
    ''' </summary>
    Public Overridable Function TrovaIndirizzi(ByRef dttInd As DataTable) As Boolean
        Dim rowFind() As DataRow
        Dim Cont As Integer

        Try
            If oCldCmai.Trovaindirizzi(dttInd) = False Then Return False
            For Cont = 0 To dttInd.Rows.Count - 1
                rowFind = dttInd.Select("xx_email = " + CStrSQL(dttInd.Rows(Cont).Item("xx_email")))
                If rowFind.Length > 1 Then dttInd.Rows(Cont).Delete()
            Next
            dttInd.AcceptChanges()
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
