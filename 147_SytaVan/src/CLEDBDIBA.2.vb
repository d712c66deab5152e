' Saves, deletes and restores the DISTBAS record held in dsShared, and opens the MOVDIS rows of a
' tree node into dsMovdisShared. Salva checks pending rows with TestPreSalva, deletes or writes
' through oCldDiba, then updates ARTICO with the code taken from the selected node key.
' BeforeColUpdate and AfterColUpdate share strPrevCelValue: a column set to the value it already
' has is noted by the first and skipped once by the second, so only real edits set bHasChanges and
' reach the per-column hooks. MovdisApri replaces dsMovdisShared, attaches its change handlers and
' sets dMovdisMaxRiga from the highest stored row number.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

#Region " Status DISTBAS "

    ''' <summary>
    ''' Returns True only when the DISTBAS write commits; on success bHasChanges is cleared, and on
    ''' any error the message is raised or sent as a remote event and the result is False.
    ''' </summary>
    Overridable Function Salva(ByVal bDelete As Boolean, ByVal strSelNodeKey As String, _
                        ByVal strCoddb1 As String) _
                        As Boolean

        Dim bSalva As Boolean = True
        Dim bCommitta As Boolean = False
        Dim strCoddb As String = ""
        Dim strCoddbO As String = ""

        Try

            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            Else
                If bDelete = True Then
                    ' Reads the key of the first DISTBAS row as it was loaded, not as edited, so a
                    ' key changed in the grid before deleting is detected.
                    strCoddbO = NTSCStr(dsShared.Tables("DISTBAS").Rows(0).Item("db_coddb", DataRowVersion.Original))
                    oCldDiba.DeleteTab(strDittaCorrente, strCoddb1)
                    ' When the loaded key differs from the code being deleted, pending edits are
                    ' discarded and the write is skipped through STD, so bCommitta stays False and
                    ' the result is False even though rows were deleted.
                    If strCoddbO <> strCoddb1 Then
                        dsShared.Tables("DISTBAS").RejectChanges()
                        oCldDiba.DeleteDistbas(strDittaCorrente, strCoddb1)
                        GoTo STD
                    Else
                        oCldDiba.DeleteDistbas(strDittaCorrente, strCoddb1)
                    End If
                End If
            End If

            ' A strActLog of "-1" selects the overload that also passes the log program, object
            ' name and description.
            If strActLog <> "-1" Then

                bCommitta = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "DISTBAS", dsShared.Tables("DISTBAS"))

            Else

                bCommitta = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "DISTBAS", _
                                    dsShared.Tables("DISTBAS"), strActLogProg, strActLogNomOggLog, _
                                    strActLogDesLog)

            End If

STD:

            If Not bDelete Then
                ' Takes the first name part of the node key, upper-cased, dropping a leading "!":
                ' for example "!ab12" gives "AB12" and "x1" gives "X1".
                strCoddb = NTSCStr(IIf(Left(UCase(EstraiDaNome(strSelNodeKey, 1)), 1) = "!", Mid(UCase(EstraiDaNome(strSelNodeKey, 1)), 2), UCase(EstraiDaNome(strSelNodeKey, 1))))
                oCldDiba.UpdateArtico(strDittaCorrente, strGesvar, strCodroot, strCoddb)
            End If

            If bCommitta Then
                bHasChanges = False
            End If

            Return bCommitta

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns True when the Select succeeds, whether or not any added or modified DISTBAS rows
    ''' exist; only an error gives False.
    ''' </summary>
    Overridable Function TestPreSalva() As Boolean

        Dim i As Integer = 0
        Dim rows() As DataRow

        Try

            rows = dsShared.Tables("DISTBAS").Select(Nothing, Nothing, _
                DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            If rows.Length = 0 Then
                Return True
            End If

            For i = 0 To rows.Length - 1

            Next i

            Return True
        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

            Return False
        End Try

    End Function

    Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try

            ' nRow indexes the rows matching strFilter, not the table's rows; any error, including
            ' an index out of range, raises the error message and returns False.
            dsShared.Tables("DISTBAS").Select(strFilter)(nRow).RejectChanges()
            ' Clears the flag for the whole record, even if other rows still hold edits.
            bHasChanges = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try
    End Function
#End Region

#Region " BeforeColUpdate / AfterColUpdate "

    Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            Dim oMethod As MethodInfo

            ' Comparing as strings means an unchanged value is only recorded, so AfterColUpdate
            ' skips that column once and neither validation nor the hook runs.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            Else
                If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                    Throw New NTSException(strErrore)
                End If
            End If

            Const strBefore As String = "BeforeColUpdate_"
            Dim funzioneInCorso As String = strBefore & e.Column.ColumnName.ToLower

            ' Type.GetMethod finds only a public method whose name matches exactly, so a hook must
            ' be named like BeforeColUpdate_db_coddb, with the column in lower case.
            oMethod = Me.GetType.GetMethod(funzioneInCorso)

            If Not oMethod Is Nothing Then
                oMethod.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Sub

    Overridable Sub AfterColUpdate(ByVal sender As Object, _
                        ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Removes the first occurrence of the marker: with "DB_CODDB;DB_DESCR;" and column
            ' db_coddb, 9 characters are removed, leaving "DB_DESCR;".
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ' GRIAGG carries the table and column names joined by "§".
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("GRIAGG", [e].Column.Table.TableName & "§" & [e].Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim oMethod As MethodInfo

            Const strAfter As String = "AfterColUpdate_"
            Dim funzioneInCorso As String = strAfter & [e].Column.ColumnName.ToLower

            ' Same lookup rule as in BeforeColUpdate, using the AfterColUpdate_ prefix.
            oMethod = Me.GetType.GetMethod(funzioneInCorso)

            If Not oMethod Is Nothing Then
                oMethod.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Sub

    ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property

#End Region

#Region " Gestione MOVDIS "

    ''' <summary>
    ''' Delegates to the full overload, passing "R" as strOrd.
    ''' </summary>
    Overridable Function MovdisApri(ByVal strSelNodekey As String, _
                                    ByRef stredFilCodArtPad As String, _
                                    ByVal stredDb_coddb As String, _
                                    ByVal stredFilDataValid As String, _
                                    ByVal stredFilLotto As String, _
                                    ByVal stredFilCodClienti As String, _
                                    ByVal stredFilComm As String, _
                                    ByRef ds As DataSet) As Boolean
        Try
            Return MovdisApri(strSelNodekey, stredFilCodArtPad, stredDb_coddb, stredFilDataValid, _
                                            stredFilLotto, stredFilCodClienti, stredFilComm, "R", ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Function

    ''' <summary>
    ''' Builds the padded article code and level from the node key or the filters, loads MOVDIS into
    ''' ds, prepares it and makes it the shared MOVDIS set; returns True on success and False after
    ''' any error.
    ''' </summary>
    Overridable Function MovdisApri(ByVal strSelNodekey As String, _
                                    ByRef stredFilCodArtPad As String, _
                                    ByVal stredDb_coddb As String, _
                                    ByVal stredFilDataValid As String, _
                                    ByVal stredFilLotto As String, _
                                    ByVal stredFilCodClienti As String, _
                                    ByVal stredFilComm As String, _
                                    ByVal strOrd As String, _
                                    ByRef ds As DataSet) As Boolean
        Dim dsFiglio As DataSet = Nothing
        Try
            Dim TextCOD As String, TextLIV As String, stredFilCodArtPadRif As String

            stredFilCodArtPadRif = stredFilCodArtPad

            ' The level is the third name part of the first key segment.
            TextLIV = EstraiDaNome(EstraiDaKey(strSelNodekey, 0, True), 3)

            If Len(EstraiDaKey(strSelNodekey, 1, True)) = 0 Then   'NODO RADICE o DISTINTE PER ARTICOLI
                If Len(stredFilCodArtPad) > 0 Then
                    ' Codes are padded with spaces and cut to CodartMaxLen, then upper-cased: with
                    ' a CodartMaxLen of 5, "ab" gives "AB   " and "abcdefg" gives "ABCDE".
                    TextCOD = UCase(Left(stredFilCodArtPad & "".PadLeft(CodartMaxLen, " "c), CodartMaxLen))
                Else
                    TextCOD = UCase(Left(stredDb_coddb & "".PadLeft(CodartMaxLen, " "c), CodartMaxLen))
                End If
            Else
                TextCOD = UCase(Left(EstraiDaNome(EstraiDaKey(strSelNodekey, 0, True), 3) & "".PadLeft(CodartMaxLen, " "c), CodartMaxLen))
            End If

            If Left(TextCOD, 1) = "!" Then      'Gestione di codici < del nodo radice
                ' Mid from position 2 drops the marker, and the appended space keeps it
                ' CodartMaxLen long.
                TextCOD = Mid(TextCOD, 2) + " "
            End If

            ' strGesvar is kept in shared state and later used by Salva when updating ARTICO.
            strGesvar = TrovaGesvar(TextLIV)

            oCldDiba.MovdisApri(strDittaCorrente, TextLIV, stredFilCodArtPad, _
                                stredFilDataValid, strGesvar, bUsaFiltroPadre, strTipoOpz, TextCOD, _
                                stredFilLotto, stredFilCodClienti, bUsaFiltroCommessa, stredFilComm, TrovaCoddb(TextLIV), stredFilCodArtPadRif, strOrd, ds)

            ' Defaults come first from the database, then from MovdisSetDefaultValue, and unbound
            ' columns are filled last.
            Me.oCldDiba.SetTableDefaultValueFromDB("MOVDIS", ds)

            MovdisSetDefaultValue(ds)
            MovdisRiempiColonneUnbound(ds)

            dsMovdisShared = ds

            ' The handlers are attached to the MOVDIS table of the new dataset, so edits made from
            ' here on run the MOVDIS column hooks.
            AddHandler dsMovdisShared.Tables("MOVDIS").ColumnChanging, AddressOf MovdisBeforeColUpdate
            AddHandler dsMovdisShared.Tables("MOVDIS").ColumnChanged, AddressOf MovdisAfterColUpdate

            ' Accepting changes here keeps the defaults and unbound values filled above from
            ' counting as pending edits.
            dsMovdisShared.Tables("MOVDIS").AcceptChanges()
            bMovdisHasChanges = False

            If Len(stredDb_coddb) > 0 Then

                ' Reads the highest stored row number for this code; with no code or no rows the
                ' counter starts at 0.
                oCldDiba.GetMaxMovdis(strDittaCorrente, stredDb_coddb, dsFiglio)

                If dsFiglio.Tables("MOVDIS").Rows.Count > 0 Then
                    dMovdisMaxRiga = NTSCDec(dsFiglio.Tables("MOVDIS").Rows(0).Item("xx_maxriga"))
                    ' A fractional maximum is raised to the next whole number: 12.3, whose integer
                    ' form 12 is smaller, becomes 13, while 12 stays 12.
                    If NTSCInt(dMovdisMaxRiga) < dMovdisMaxRiga Then
                        dMovdisMaxRiga = NTSCInt(dMovdisMaxRiga) + 1
                    End If
                Else
                    dMovdisMaxRiga = 0
                End If
            Else
                dMovdisMaxRiga = 0
            End If

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(ex, Me, , oApp.InfoError))
            End If

            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Function

#End Region

#Region " Gestione azione LOG "
#End Region

#Region " Gestione Filtro Padri "

#End Region

End Class
