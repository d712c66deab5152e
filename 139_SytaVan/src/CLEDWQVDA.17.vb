' Edits a shared table of exclusion rows, each holding an operator name, a role and an exclusion
' flag, and writes it back through a data-access object. Cell edits are checked, flagged as
' pending and passed to optional per-column handlers found by reflection. Saving checks added and
' modified rows first, then writes the whole table and clears the pending flag only on success.
' Two helpers fill in a default row for every operator or role that has none yet. Errors are
' either rethrown or raised as a remote event, depending on a shared setting.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection


Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

    ''' <summary>
    ''' When bDelete is True the pre-save check is skipped, so the write goes ahead even if an added
    ''' or modified row still has an empty operator or role.
    ''' </summary>
    Public Overridable Function EsclSalva(ByVal bDelete As Boolean) As Boolean
        Dim bRis As Boolean = False

        Try
            If Not bDelete Then
                If EsclTestPreSalva() = False Then
                    Return False
                End If
            End If
            ' The change flag is cleared only when the write reports success, so after a failed
            ' write EsclRecordIsChanged still returns True.
            bRis = oCldQvda.ScriviTabellaSemplice(strDittaCorrente, "DWESCL", dsEsclShared.Tables("DWESCL"), "", "", "")
            If bRis = True Then
                bEsclHasChanges = False
            End If

            EsclSalva = bRis
            Exit Function
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function
    Public ReadOnly Property EsclRecordIsChanged() As Boolean
        Get
            EsclRecordIsChanged = bEsclHasChanges
        End Get
    End Property
    ''' <summary>
    ''' A failed cell check throws and is routed to the catch block. Otherwise the handler looks for
    ''' a public method named "EsclBeforeColUpdate_" plus the lower-cased column name, so column
    ''' DW_RUOLO calls EsclBeforeColUpdate_dw_ruolo. If no such method exists, nothing else happens.
    ''' </summary>
    Public Overridable Sub EsclBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim MsgErrore As String = ""
        Try
            If Not CLN__STD.CheckCellaShort(e, MsgErrore) Then Throw New NTSException(MsgErrore)
            Dim sNomeMtd As String
            sNomeMtd = "EsclBeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim oMtd As System.Reflection.MethodInfo
            oMtd = Me.GetType().GetMethod(sNomeMtd)
            If Not oMtd Is Nothing Then
                oMtd.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    Public Overridable Sub EsclAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' strEsclPrevCelValue lists upper-case column names, each ending in ";". If this
            ' column is listed, only its entry is removed, for example "DW_RUOLO;DW_OPNOME;"
            ' becomes "DW_OPNOME;". The change is then not flagged and no per-column handler runs.
            If strEsclPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strEsclPrevCelValue = strEsclPrevCelValue.Remove(strEsclPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bEsclHasChanges = True
            ' The event argument joins the table name and column name with "§", for example
            ' "DWESCL§dw_ruolo".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()

            e.Row.EndEdit()

            Dim sNomeMtd As String
            Dim oMtd As System.Reflection.MethodInfo

            ' Same reflection lookup as the before-update handler, with the "EsclAfterColUpdate_"
            ' prefix.
            sNomeMtd = "EsclAfterColUpdate_" & e.Column.ColumnName.ToLower
            oMtd = Me.GetType().GetMethod(sNomeMtd)
            If Not oMtd Is Nothing Then
                oMtd.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only rows in the Added or ModifiedCurrent state are checked, so unchanged and deleted rows
    ''' never block a save. The first failing row stops the loop, and its operator is tested before
    ''' its role. An empty selection returns True.
    ''' </summary>
    Public Overridable Function EsclTestPreSalva() As Boolean
        Dim drs() As DataRow

        Dim i As Integer = 0

        Try
            drs = dsEsclShared.Tables("DWESCL").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For i = 0 To drs.Length - 1
                If CLN__STD.NTSCStr(drs(i)("dw_opnome")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129737849612634033, "Il campo 'operatore' deve contenere o un nome operatore o *")))

                    EsclTestPreSalva = False
                    Exit Function
                End If
                If CLN__STD.NTSCStr(drs(i)("dw_ruolo")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129737849630054074, "Il campo 'ruolo' deve contenere o un nome ruolo o *")))

                    EsclTestPreSalva = False
                    Exit Function
                End If
            Next
            EsclTestPreSalva = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads every operator into a local dataset. For each one with no DWESCL row of the same name,
    ''' under any role, it appends a row with role "*" and flag "S". These rows are in the Added
    ''' state, so the next EsclSalva checks and writes them.
    ''' </summary>
    Public Overridable Function AggiungiOperatMancanti() As Boolean
        Dim ds As New DataSet
        Dim i As Integer

        Try
            oCldQvda.LeggiTabellaSemplice(strDittaCorrente, "OPERAT", ds)
            For i = 0 To ds.Tables("OPERAT").Rows.Count - 1
                ' CStrSQL is applied to the name before it is placed in the Select filter
                ' expression.
                If dsEsclShared.Tables("DWESCL").Select("dw_opnome = " & CLN__STD.CStrSQL(ds.Tables("OPERAT").Rows(i)("opNome"))).Length = 0 Then
                    ' Rows.Add() with no arguments appends an empty row, so the last index in the
                    ' following lines refers to that new row.
                    dsEsclShared.Tables("DWESCL").Rows.Add()
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_opnome") = CLN__STD.NTSCStr(ds.Tables("OPERAT").Rows(i)("opNome"))
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_ruolo") = "*"
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_escludi") = "S"
                End If
            Next
            ' On the non-throwing error path the function is left without an assignment, so it
            ' returns False.
            AggiungiOperatMancanti = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Does the same for roles: each role code that has no DWESCL row, under any operator, gets a
    ''' new row with operator "*" and flag "S".
    ''' </summary>
    Public Overridable Function AggiungiRuoliMancanti() As Boolean
        Dim ds As New DataSet
        Dim i As Integer

        Try
            oCldQvda.LeggiTabellaSemplice(strDittaCorrente, "RUOLI", ds)
            For i = 0 To ds.Tables("RUOLI").Rows.Count - 1
                If dsEsclShared.Tables("DWESCL").Select("dw_ruolo = " & CLN__STD.CStrSQL(ds.Tables("RUOLI").Rows(i)("ru_codruol"))).Length = 0 Then
                    dsEsclShared.Tables("DWESCL").Rows.Add()
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_opnome") = "*"
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_ruolo") = CLN__STD.NTSCStr(ds.Tables("RUOLI").Rows(i)("ru_codruol"))
                    dsEsclShared.Tables("DWESCL").Rows(dsEsclShared.Tables("DWESCL").Rows.Count - 1)("dw_escludi") = "S"
                End If
            Next
            AggiungiRuoliMancanti = True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
