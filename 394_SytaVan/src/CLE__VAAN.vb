Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the bulk change of one field of the customer/supplier accounts (ANAGRA), as the grid
''' dialog FRM__AUTM uses it: the caller names the field (strCampo, its label strDescr) and the
''' accounts (strTipoConto, lContoDa..lContoA); AutmApri lists them with the field's value, the
''' grid takes the new values, ElaboraGriglia writes the ones changed. No data class of its own:
''' the reads and writes go through CLD__BASE, with parameters.
''' </summary>
Public Class CLE__VAAN
    Inherits CLE__BASN

    ''' <summary>The ANAGRA field to change (an_xxx) and its label.</summary>
    Public strCampo As String = ""
    Public strDescr As String = ""
    ''' <summary>The accounts listed: of type strTipoConto (C, F; "" any) from lContoDa to lContoA.</summary>
    Public strTipoConto As String = ""
    Public lContoDa As Integer = 0
    Public lContoA As Integer = 999999999

    ''' <summary>
    ''' Lists in ds (table ANAGRA: xx_cod, xx_descr, xx_campoold the value now, xx_valorenew the
    ''' new one, at first the same) the accounts of company strDitta the caller chose.
    ''' </summary>
    Public Overridable Function AutmApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not CampoValido() Then Return False
            Dim strSQL As String = "SELECT an_conto AS xx_cod, an_descr1 AS xx_descr, " & strCampo & " AS xx_campoold, " & strCampo & " AS xx_valorenew" &
                                   " FROM anagra WHERE codditt = @p0 AND an_conto >= @p1 AND an_conto <= @p2"
            If strTipoConto.Trim <> "" Then strSQL &= " AND an_tipo = @p3"
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar(strSQL & " ORDER BY an_conto", CLE__APP.DBTIPO.DBAZI, strDitta, lContoDa, lContoA, strTipoConto.Trim)
            dtt.TableName = "ANAGRA"
            For Each dc As DataColumn In dtt.Columns
                dc.ReadOnly = False
            Next
            dtt.AcceptChanges()
            If ds Is Nothing Then ds = New DataSet
            If ds.Tables.Contains("ANAGRA") Then ds.Tables.Remove("ANAGRA")
            ds.Tables.Add(dtt)
            dsShared = ds
            AddHandler dsShared.Tables("ANAGRA").ColumnChanged, AddressOf AfterColUpdate
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>strCampo must name a field of ANAGRA (an_ followed by letters, digits, _), not the key.</summary>
    Public Overridable Function CampoValido() As Boolean
        If Not Regex.IsMatch(strCampo, "^an_[A-Za-z0-9_]+$") OrElse strCampo.ToLower = "an_conto" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Campo da modificare |" & strCampo & "| non valido.")))
            Return False
        End If
        Return True
    End Function

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        If e.Column.ColumnName.ToLower = "xx_valorenew" Then bHasChanges = True
    End Sub

    ''' <summary>The grid row edited is settled (kept for ElaboraGriglia); a row deleted leaves the list.</summary>
    Public Overridable Function AutmSalva(ByVal bDelete As Boolean) As Boolean
        Try
            dsShared.Tables("ANAGRA").AcceptChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>The edits of row nRow (among those strFilter shows) are undone.</summary>
    Public Overridable Function AutmRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("ANAGRA").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public ReadOnly Property AutmRecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property

    ''' <summary>Writes the new value into ANAGRA for each account of the list whose value changed.</summary>
    Public Overridable Function ElaboraGriglia() As Boolean
        Dim nAgg As Integer = 0
        Try
            If Not CampoValido() Then Return False
            For Each dtr As DataRow In dsShared.Tables("ANAGRA").Rows
                If dtr.RowState = DataRowState.Deleted Then Continue For
                If NTSCStr(dtr!xx_valorenew) = NTSCStr(dtr!xx_campoold) Then Continue For
                nAgg += ocldBase.ExecutePar("UPDATE anagra SET " & strCampo & " = @p0 WHERE codditt = @p1 AND an_conto = @p2", CLE__APP.DBTIPO.DBAZI,
                                            dtr!xx_valorenew, strDittaCorrente, NTSCInt(dtr!xx_cod))
            Next
            For Each dtr As DataRow In dsShared.Tables("ANAGRA").Rows
                If dtr.RowState <> DataRowState.Deleted Then dtr!xx_campoold = dtr!xx_valorenew
            Next
            dsShared.Tables("ANAGRA").AcceptChanges()
            bHasChanges = False
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Elaborazione completata: anagrafiche aggiornate |" & nAgg & "|.")))
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
End Class
