' Manages the working copy of the NNRINNOVI table: opening an existing row, starting a new one,
' and undoing edits on a row. Opening and creating both build a fresh DataSet from a clone of the
' shared table's schema and apply database and code defaults. They then swap it into
' dsRinnoviShared, moving the column-change handlers from the old copy to the new one, and fill
' the unbound columns last. bRinnoviHasChanges records whether the copy holds unsaved edits.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN__FUNZSTAMPA
Imports SytaVan.CLNServerServer
Imports SytaVan.CLNBaseStd
Imports SytaVan.CLNQueryStringParser
Imports SytaVan.CLD_CLISERROR
Imports SytaVan.ConstSession

Partial Public Class CLECSGSCO
    Inherits CLE__BASE
#Region "Dichiarazioni"

#End Region

    Public Overridable Function RinnoviApri(ByRef ds As DataSet) As Boolean
        Dim bOk As Boolean = False

        Dim toDelete() As System.Data.DataRow
        Dim dtTmp As New DataTable
        Try

            'Legge il rinnovo dalla dataset shared con un select (filtro) sull'id rinnovo.
            toDelete = dsShared.Tables("NNRINNOVI").Select("nnr_rinnid = " & nIdRin)
            ds = New DataSet
            ds.Tables.Add(dsShared.Tables("NNRINNOVI").Clone)
            ' Takes the first row matching nIdRin; if none matches, the index fails and the error
            ' path below runs.
            ds.Tables("NNRINNOVI").ImportRow(toDelete(0))
            ' Marks the imported row as unchanged, so a later RejectChanges goes back to these
            ' loaded values.
            ds.AcceptChanges()


            oCldGsco.SetTableDefaultValueFromDB("NNRINNOVI", ds)
            RinnoviSetDefaultValue(ds)

            ' Errors from detaching are ignored, so a previous copy that cannot be detached does
            ' not block the open.
            Try
                RemoveHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanging, AddressOf RinnoviBeforeColUpdate
                RemoveHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanged, AddressOf RinnoviAfterColUpdate
            Catch ex As Exception
            End Try

            dsRinnoviShared = ds

            ' Handlers are attached only after defaults are applied, so setting defaults does not
            ' pass through them.
            AddHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanging, AddressOf RinnoviBeforeColUpdate
            AddHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanged, AddressOf RinnoviAfterColUpdate
            bRinnoviHasChanges = False
            RinnoviRiempiColonneUnbound(ds)
            ' On a handled error that is not rethrown, the function returns its default False.
            Return True
        Catch ex As Exception
            'solo al volo, io la lancio!!!
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    Public Overridable Sub RinnoviNuovo(ByRef ds As DataSet)
        Dim bOk As Boolean = False

        Try
            'Crea la dataset da passare agli event handler.
            ds = New DataSet
            ds.Tables.Add(dsShared.Tables("NNRINNOVI").Clone)
            ds.AcceptChanges()

            oCldGsco.SetTableDefaultValueFromDB("NNRINNOVI", ds)
            RinnoviSetDefaultValue(ds)

            Try
                RemoveHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanging, AddressOf RinnoviBeforeColUpdate
                RemoveHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanged, AddressOf RinnoviAfterColUpdate
            Catch ex As Exception
            End Try

            dsRinnoviShared = ds

            AddHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanging, AddressOf RinnoviBeforeColUpdate
            AddHandler dsRinnoviShared.Tables("NNRINNOVI").ColumnChanged, AddressOf RinnoviAfterColUpdate

            ds.Tables("NNRINNOVI").Rows.Clear()
            ' Added after the handlers are attached; a row added without values takes the column
            ' defaults.
            ds.Tables("NNRINNOVI").Rows.Add()

            ' A new row counts as unsaved from the start.
            bRinnoviHasChanges = True

            RinnoviRiempiColonneUnbound(ds)
        Catch ex As Exception
            'solo al volo, io la lancio!!!
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Function RinnoviRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' nRow indexes the rows matching strFilter, not the whole table; any error makes the
            ' function return False.
            dsRinnoviShared.Tables("NNRINNOVI").Select(strFilter)(nRow).RejectChanges()
            bRinnoviHasChanges = False

            Return True
        Catch ex As Exception
        End Try
    End Function
End Class
