Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the bulk change of one field of the articles (ARTICO), as the grid dialog FRM__AUT1
''' uses it: the caller names the field (strCampo, its label strDescr) and the articles (strCodartDa
''' ..strCodartA); the form sets strTipo (S text, N number, "" as read) from the field; AutmApri lists
''' the articles with the field's value, the grid takes the new values, ElaboraGriglia writes the ones
''' changed. No data class of its own: the reads and writes go through CLD__BASE, with parameters.
''' </summary>
Public Class CLEMGVAAR
    Inherits CLE__BASN

    ''' <summary>The ARTICO field to change (ar_xxx), its label and its kind (S, N, "" as read).</summary>
    Public strCampo As String = ""
    Public strDescr As String = ""
    Public strTipo As String = ""
    ''' <summary>The articles listed: codes from strCodartDa to strCodartA ("" no bound).</summary>
    Public strCodartDa As String = ""
    Public strCodartA As String = ""

    ''' <summary>
    ''' Lists in ds (table ARTICO: xx_cod, xx_descr, xx_campoold the value now, xx_valorenew the
    ''' new one, at first the same) the articles of company strDitta the caller chose.
    ''' </summary>
    Public Overridable Function AutmApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not CampoValido() Then Return False
            Dim strSQL As String = "SELECT ar_codart AS xx_cod, ar_descr AS xx_descr, " & strCampo & " AS xx_campoold, " & strCampo & " AS xx_valorenew" &
                                   " FROM artico WHERE codditt = @p0"
            If strCodartDa <> "" Then strSQL &= " AND ar_codart >= @p1"
            If strCodartA <> "" Then strSQL &= " AND ar_codart <= @p2"
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar(strSQL & " ORDER BY ar_codart", CLE__APP.DBTIPO.DBAZI, strDitta, strCodartDa, strCodartA)
            dtt.TableName = "ARTICO"
            For Each dc As DataColumn In dtt.Columns
                dc.ReadOnly = False
            Next
            dtt.AcceptChanges()
            If ds Is Nothing Then ds = New DataSet
            If ds.Tables.Contains("ARTICO") Then ds.Tables.Remove("ARTICO")
            ds.Tables.Add(dtt)
            dsShared = ds
            AddHandler dsShared.Tables("ARTICO").ColumnChanged, AddressOf AfterColUpdate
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

    ''' <summary>strCampo must name a field of ARTICO (ar_ followed by letters, digits, _), not the key.</summary>
    Public Overridable Function CampoValido() As Boolean
        If Not Regex.IsMatch(strCampo, "^ar_[A-Za-z0-9_]+$") OrElse strCampo.ToLower = "ar_codart" Then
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
            dsShared.Tables("ARTICO").AcceptChanges()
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
            dsShared.Tables("ARTICO").Select(strFilter)(nRow).RejectChanges()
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

    ''' <summary>The value as the field's kind takes it: a number for N, text for S, as read otherwise.</summary>
    Public Overridable Function ValoreTipo(ByVal oValore As Object) As Object
        Select Case strTipo
            Case "N" : Return NTSCDec(oValore)
            Case "S" : Return NTSCStr(oValore)
            Case Else : Return oValore
        End Select
    End Function

    ''' <summary>Writes the new value into ARTICO for each article of the list whose value changed.</summary>
    Public Overridable Function ElaboraGriglia() As Boolean
        Dim nAgg As Integer = 0
        Try
            If Not CampoValido() Then Return False
            For Each dtr As DataRow In dsShared.Tables("ARTICO").Rows
                If dtr.RowState = DataRowState.Deleted Then Continue For
                If NTSCStr(ValoreTipo(dtr!xx_valorenew)) = NTSCStr(ValoreTipo(dtr!xx_campoold)) Then Continue For
                nAgg += ocldBase.ExecutePar("UPDATE artico SET " & strCampo & " = @p0 WHERE codditt = @p1 AND ar_codart = @p2", CLE__APP.DBTIPO.DBAZI,
                                            ValoreTipo(dtr!xx_valorenew), strDittaCorrente, NTSCStr(dtr!xx_cod))
            Next
            For Each dtr As DataRow In dsShared.Tables("ARTICO").Rows
                If dtr.RowState <> DataRowState.Deleted Then dtr!xx_campoold = dtr!xx_valorenew
            Next
            dsShared.Tables("ARTICO").AcceptChanges()
            bHasChanges = False
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Elaborazione completata: articoli aggiornati |" & nAgg & "|.")))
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
