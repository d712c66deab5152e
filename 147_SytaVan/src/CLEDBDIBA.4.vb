' Manages the MOVDIS rows of a bill of materials, keyed by md_coddb and md_riga, for the current
' company. It covers the delete hook, saving, reverting, column defaults, initialising new rows
' and validating edits column by column. Column-change events go through MovdisBeforeColUpdate and
' MovdisAfterColUpdate, which call a public method named after the column by reflection when one
' exists. The two handlers share strPrevCelValue: the before handler marks columns whose value did
' not change, and the after handler consumes the mark and skips its work. bMovdisHasChanges is set
' by the after handler and cleared by a successful save or a revert.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__APP

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    Public Overridable Function MovdisBeforeDelete(ByVal dtrTmp As DataRow) As Boolean
        Try
            ' Delegates to the two-argument overload with no table, so both entry points share the
            ' custom-function check and the data-layer call.
            Return MovdisBeforeDelete(dtrTmp, Nothing)
        Catch ex As Exception
            ' Error pattern used throughout: GestErrorCallThrow decides whether the formatted
            ' error is thrown as NTSException or sent as a remote event. In the second case
            ' execution falls off the end of the function, so a Boolean function returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function MovdisBeforeDelete(ByVal dtrTmp As DataRow, ByVal dttTmp As DataTable) As Boolean
        Try
            ' The arguments are packed in the order of the parameters, so a custom implementation
            ' receives them as they were passed here.
            Dim args As New ArrayList(New Object() {dtrTmp, dttTmp})
            Dim retObj As Object = Nothing

            ' When CheckInvokeCustomFunction returns True, its retObj becomes the result and the
            ' standard data-layer call below is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, args, retObj) Then
                Return retObj
            End If

            ' Returns True whenever the data-layer call completes without an exception.
            oCldDiba.MovdisBeforeDelete(strDittaCorrente, dsShared, dtrTmp, dttTmp)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function MovdisSalva(ByVal bDelete As Boolean) As Boolean
        Dim bRes As Boolean = False
        Try
            ' The pre-save test runs only when not deleting, so a save after a deletion is written
            ' without being validated.
            If Not bDelete Then If Not MovdisTestPreSalva() Then Return False

            ' When MovdisstrActLog is exactly "-1", the overload that also passes the three log
            ' values is used; any other value does a plain write of the table.
            If MovdisstrActLog <> "-1" Then
                bRes = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "MOVDIS", dsMovdisShared.Tables("MOVDIS"))
            Else
                bRes = oCldDiba.ScriviTabellaSemplice( _
                        strDittaCorrente, _
                        "MOVDIS", _
                        dsMovdisShared.Tables("MOVDIS"), _
                        MovdisstrActLogProg, _
                        MovdisstrActLogNomOggLog, _
                        MovdisstrActLogDesLog _
                )
            End If

            ' The change flag is cleared only after a successful write, so a failed save still
            ' reports pending changes.
            If bRes Then bMovdisHasChanges = False

            Return bRes

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function MovdisRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' nRow indexes the rows returned by Select(strFilter), not the table itself, so the
            ' caller must pass the same filter it used to locate the row. An index out of range
            ' ends in the catch block.
            dsMovdisShared.Tables("MOVDIS").Select(strFilter)(nRow).RejectChanges()
            bMovdisHasChanges = False
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Sub MovdisSetDefaultValue(ByRef ds As DataSet)
        Dim strMaga As String = ""
        Dim strDescMaga As String = ""

        Try
            ' Defaults apply to rows created after this call, and the company code is pre-filled
            ' on each new row.
            ds.Tables("MOVDIS").Columns("codditt").DefaultValue = strDittaCorrente

            strMaga = "Predefinito"
            ' The warehouse description is looked up only for a positive warehouse code. For 0, or
            ' a code not found in TABMAGA, the label stays "Predefinito".
            If nMagazzino > 0 Then
                If oCldDiba.ValCodiceDb(NTSCStr(nMagazzino), strDittaCorrente, "TABMAGA", "N", strDescMaga, Nothing) Then
                    strMaga = strDescMaga
                End If
            End If

            ds.Tables("MOVDIS").Columns("md_dtinval").DefaultValue = dInizioValMateriali
            ds.Tables("MOVDIS").Columns("md_codmaga").DefaultValue = NTSCStr(nMagazzino)
            ds.Tables("MOVDIS").Columns("xx_codmaga").DefaultValue = strMaga
            ' -1 paired with "Fornitore" matches the convention in
            ' MovdisBeforeColUpdate_md_codmaga, where -1 is accepted without a TABMAGA lookup.
            ds.Tables("MOVDIS").Columns("md_ultmaga").DefaultValue = -1
            ds.Tables("MOVDIS").Columns("xx_ultmaga").DefaultValue = "Fornitore"
            ' Both filter columns default to underscores as long as CodartMaxLen; for example, a
            ' length of 5 gives "_____".
            ds.Tables("MOVDIS").Columns("md_filtart").DefaultValue = "".PadLeft(CodartMaxLen, "_"c)
            ds.Tables("MOVDIS").Columns("md_filtart2").DefaultValue = "".PadLeft(CodartMaxLen, "_"c)
            ds.Tables("MOVDIS").Columns("md_perpian").DefaultValue = 0
            ds.Tables("MOVDIS").Columns("md_perpian2").DefaultValue = 0

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisOnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dsTemp As DataSet = Nothing
        Dim strDescArtFase As String = ""
        Dim dt As New DataTable

        Try
            'Calcolo l'ultimo numero di riga inserito se il coddb è diverso da null
            If Len(strDibaCoddb) > 0 Then
                oCldDiba.GetMaxMovdis(strDittaCorrente, strDibaCoddb, dsTemp)

                If dsTemp.Tables("MOVDIS").Rows.Count > 0 Then
                    dMovdisMaxRiga = NTSCDec(dsTemp.Tables("MOVDIS").Rows(0).Item("xx_maxriga"))

                    ' When the integer conversion of the maximum is below it, the maximum is a
                    ' fraction and is replaced by that integer plus the increment. For example, if
                    ' 12.5 converts to 12 with an increment of 10, the maximum becomes 22 and the
                    ' new row gets 32.
                    If NTSCInt(dMovdisMaxRiga) < dMovdisMaxRiga Then
                        dMovdisMaxRiga = NTSCInt(dMovdisMaxRiga) + nIncrementaContatoreRiga
                    End If
                Else
                    dMovdisMaxRiga = 0
                End If
            Else
                dMovdisMaxRiga = 0
            End If

            ' The row is always tied to the current bill code, even when this runs from an edit of
            ' an existing row with a blank code.
            e.Row("md_coddb") = strDibaCoddb

            ' When md_riga is the column being edited, it is left alone so the user's value is
            ' kept. Otherwise a number is assigned only while md_riga is still 0.
            If e.Column.ColumnName <> "md_riga" Then
                If NTSCDec(e.Row("md_riga")) = 0 Then e.Row("md_riga") = dMovdisMaxRiga + nIncrementaContatoreRiga
            End If

            ' The bill code is looked up as an article. When it is not found, the starting phase
            ' is 0. When it is found with ar_gesfasi "S", ar_ultfase becomes the starting phase,
            ' and its description is read from ARTFASI, keyed also by the bill code, only when it
            ' is non-zero. With any other ar_gesfasi, md_faseiniz is left unchanged.
            If Not oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dt) Then
                e.Row("md_faseiniz") = 0
            Else
                If NTSCStr(dt.Rows(0).Item("ar_gesfasi")) = "S" Then
                    e.Row("md_faseiniz") = NTSCInt(dt.Rows(0).Item("ar_ultfase"))
                    If NTSCInt(dt.Rows(0).Item("ar_ultfase")) <> 0 Then
                        If oCldDiba.ValCodiceDb(NTSCStr(dt.Rows(0).Item("ar_ultfase")), strDittaCorrente, "ARTFASI", "N", strDescArtFase, Nothing, strDibaCoddb) Then
                            e.Row("xx_faseiniz") = strDescArtFase
                        End If
                    End If
                End If
            End If

            ' A client filter that converts to 0 stores 0. Otherwise the filter string itself is
            ' stored; the same applies to the job filter below.
            If NTSCInt(stredFilCodClientiForm) = 0 Then
                e.Row("md_coclie") = 0
            Else
                e.Row("md_coclie") = stredFilCodClientiForm
            End If

            If NTSCInt(stredFilCommForm) = 0 Then
                e.Row("md_commeca") = 0
            Else
                e.Row("md_commeca") = stredFilCommForm
            End If

            ' Each initialised row is stamped with the current time and the logged-in user's name.
            e.Row("md_ultagg") = Now()
            e.Row("md_opnome") = oApp.User.Nome

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsgErr As String = ""
        Dim methMeth As System.Reflection.MethodInfo
        Dim strMethName As String

        Try
            ' An unchanged value adds the upper-case column name plus ";" to strPrevCelValue, for
            ' example "MD_RIGA;". No validation runs, and the after handler later skips that
            ' column once.
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A row whose md_coddb is a single space is treated as not yet initialised and filled
            ' by MovdisOnAddNewRow. This is skipped when md_coddb is itself the edited column.
            If e.Column.ColumnName <> "md_coddb" Then
                If NTSCStr(e.Row("md_coddb")) = " " Then
                    MovdisOnAddNewRow(sender, e)
                End If
            End If

            ' A failed CheckCellaShort is turned into an exception, so its message follows the
            ' error pattern of the catch block.
            If CheckCellaShort(e, strMsgErr) = False Then Throw New NTSException(strMsgErr)

            ' Dispatch is by name: editing md_codfigli calls MovdisBeforeColUpdate_md_codfigli.
            ' GetMethod without binding flags finds only public methods, and a missing method
            ' means no extra check. Handlers reject a value by setting e.ProposedValue back to the
            ' current cell value.
            strMethName = "MovdisBeforeColUpdate_" & e.Column.ColumnName.ToLower
            methMeth = Me.GetType.GetMethod(strMethName)

            If Not methMeth Is Nothing Then methMeth.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim methMeth As System.Reflection.MethodInfo
        Dim strMethName As String

        Try
            ' A marked column is removed from the list and processing stops. For example, with
            ' "MD_RIGA;MD_CODMAGA;" and column md_riga, 8 characters are removed at index 0,
            ' leaving "MD_CODMAGA;".
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bMovdisHasChanges = True

            ' Tells the listener which cell changed, as the table name and column name joined by
            ' "§", under the code "GRIAGG".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Same name-based dispatch as the before handler, so a column can have a post-change
            ' method such as MovdisAfterColUpdate_<column>.
            strMethName = "MovdisAfterColUpdate_" & e.Column.ColumnName.ToLower
            methMeth = Me.GetType.GetMethod(strMethName)

            If Not methMeth Is Nothing Then methMeth.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisBeforeColUpdate_md_riga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dr() As DataRow = Nothing
        Dim strMsgerr As String = ""

        Try
            ' The duplicate check runs only when the table holds more than one row. Unchanged
            ' values never reach this method, so the edited row cannot match itself.
            If dsMovdisShared.Tables("MOVDIS").Rows.Count > 1 Then
                dr = dsMovdisShared.Tables("MOVDIS").Select( _
                        "codditt = " & CStrSQL(strDittaCorrente) & " AND " & _
                        "md_coddb = " & CStrSQL(strDibaCoddb) & " AND " & _
                        "md_riga = " & CDblSQL(e.ProposedValue.ToString) _
                )

                ' A row with the same company, bill code and row number means a duplicate: the
                ' value is reverted and a message is raised instead of an exception.
                If dr.Length > 0 Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129464679159959264, "Numero di Riga già esistente.")))

                    Exit Sub
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))

        End Try
    End Sub

    Public Overridable Sub MovdisBeforeColUpdate_md_codfigli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsgTemp As String = ""
        Dim dt As New DataTable
        Dim dsDuplicati As DataSet = Nothing
        Dim strDescr As String = ""
        Dim strArtRoot As String = ""
        Dim oNTSMsgArg As NTSEventArgs = Nothing

        Try
            ' A blank child code is accepted as empty, and its description is cleared without any
            ' lookup.
            If Trim(NTSCStr(e.ProposedValue)) = "" Then
                e.ProposedValue = ""
                e.Row("xx_codfigli") = ""
                Exit Sub
            End If

            ' dt receives the article row, and the description, alternate code, internal
            ' description and unit written later are all read from it.
            If oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTICO", "S", strMsgTemp, dt) = False Then
                e.ProposedValue = e.Row(e.Column.ColumnName)

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162576134559, "Codice articolo inesistente")))

                Exit Sub
            End If

            ' For a variant article (ar_gesvar "S" with a root code, a first variant code and a
            ' non-zero size code), the code is replaced by the root article. dt is then reloaded
            ' with the root, so later fields come from the root.
            If NTSCStr(dt.Rows(0).Item("ar_gesvar")) = "S" _
                    And NTSCStr(dt.Rows(0).Item("ar_codroot")).Trim() <> "" _
                    And NTSCStr(dt.Rows(0).Item("ar_codvar1")).Trim() <> "" _
                    And NTSCInt(dt.Rows(0).Item("ar_codtagl")) <> 0 Then

                strArtRoot = NTSCStr(dt.Rows(0).Item("ar_codroot"))

                If oCldDiba.ValCodiceDb(strArtRoot, strDittaCorrente, "ARTICO", "S", strMsgTemp, dt) = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162576134560, "Codice articolo inesistente")))

                    Exit Sub
                End If

                e.ProposedValue = UCase(Trim(strArtRoot))
            End If

            ' When enabled, GetRecDuplicati reports whether the article is already valid in this
            ' bill. If its "totale" is above 0, the user is asked to confirm through a MSG_YESNO
            ' event, and any reply other than "YES" reverts the value.
            If bControllaMaterialeEsistente Then
                oCldDiba.GetRecDuplicati(strDittaCorrente, strDibaCoddb, e.ProposedValue.ToString, dsDuplicati)

                If dsDuplicati.Tables("MOVDIS").Rows.Count > 0 Then
                    If NTSCInt(dsDuplicati.Tables("MOVDIS").Rows(0).Item("totale")) > 0 Then
                        'l'articolo inserito è già presente nella distinta base 
                        'e nella medesima data selezionata risulta valido
                        'Procedere solo se ... confermi di voler proseguire
                        oNTSMsgArg = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128968086336337740, "Articolo '|" & _
                                                         Me.stredCodFi & _
                                                         "|' già presente (riga n° |" & _
                                                         CStr(NTSCDec(dsDuplicati.Tables("MOVDIS").Rows(0).Item("RIGA"))) & _
                                                         "|) e valido in Distinta Base." & vbCrLf & "Proseguire comunque?"))

                        ThrowRemoteEvent(oNTSMsgArg)

                        If oNTSMsgArg.RetValue <> "YES" Then
                            e.ProposedValue = e.Row(e.Column.ColumnName)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Codes are stored in upper case, and a trailing space is removed.
            e.ProposedValue = UCase(e.ProposedValue.ToString)

            If Microsoft.VisualBasic.Right(e.ProposedValue.ToString(), 1) = " " Then e.ProposedValue = RTrim(e.ProposedValue.ToString)

            e.Row("xx_codfigli") = dt.Rows(0).Item("ar_descr")
            e.Row("xx_codalt") = dt.Rows(0).Item("ar_codalt")
            e.Row("xx_desint") = NTSCStr(dt.Rows(0).Item("ar_desint"))
            ' The job is taken from nFiltroCommessa, and its description is filled only when
            ' COMMESS recognises it; otherwise it stays empty.
            e.Row("md_commeca") = nFiltroCommessa
            e.Row("xx_commeca") = ""

            If oCldDiba.ValCodiceDb(nFiltroCommessa.ToString, strDittaCorrente, "COMMESS", "N", strMsgTemp, Nothing) Then
                e.Row("xx_commeca") = strMsgTemp
            End If

            ' An article without a main unit of measure is rejected, except for the codes "D" and
            ' "M", which bypass this check.
            If Trim(NTSCStr(dt.Rows(0).Item("ar_unmis"))) = "" _
                    And Not (e.ProposedValue.ToString = "D" Or e.ProposedValue.ToString = "M") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786411373231302, "L'articolo inserito non ha l'unità di misura principale. Inserirla prima utilizzare l'articolo.")))

                Exit Sub
            End If

            ' The row's main unit is copied from the article, or from the root article for
            ' variants.
            e.Row("md_ump") = NTSCStr(dt.Rows(0).Item("ar_unmis"))

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisBeforeColUpdate_md_codmaga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim nCodMagaTemp As Integer
        Try
            ' Positive codes must exist in TABMAGA and take its description. 0 means "Predefinito"
            ' and -1 means "Fornitore"; any other negative code is silently reverted.
            nCodMagaTemp = NTSCInt(e.ProposedValue)
            If nCodMagaTemp > 0 Then
                If oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABMAGA", "N", strDescr, Nothing) = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786425234492858, "Codice magazzino inesistente")))
                    Exit Sub
                Else
                    e.Row("xx_codmaga") = strDescr
                End If
            ElseIf nCodMagaTemp = 0 Then
                e.Row("xx_codmaga") = "Predefinito"
            ElseIf nCodMagaTemp = -1 Then
                e.Row("xx_codmaga") = "Fornitore"
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

End Class
