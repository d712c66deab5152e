' Column-change handlers for a contract row: each BeforeColUpdate_ method receives the
' DataColumnChangeEventArgs for one nnc_ column, checks or normalises the proposed value, and may
' rewrite other columns of the same row. Lookups go through oCldGsco for strDittaCorrente. A
' rejected value is undone by copying the row's current value back into ProposedValue, and a
' translated message is raised as a remote event instead of an exception. In every catch,
' GestError builds the error text, which is thrown as NTSException only when GestErrorCallThrow
' returns True and is otherwise sent as a remote event. nnc_vprovv and nnc_vprovv2 work as a pair,
' with the second looked up under the first.
Imports SytaVan.CLN__STD
Imports System.Math
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Partial Public Class CLECSGSCO
    Inherits CLE__BASE


    Public Overridable Sub BeforeColUpdate_nnc_durata(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            ' The duration check runs before the final-date calculation, and both receive the same
            ' event args so they see the proposed value.
            ControllaDurataTestata(e, Nothing, False)
            CalcolaDataScadenzaFinale(e, 3, Nothing)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_newcontr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim Cursore As DataSet = Nothing

        Try

            ' Fills Cursore with the NNCONTRAS rows matching the proposed ID for the current
            ' company.
            Call oCldGsco.GetNNContas(strDittaCorrente, e.ProposedValue.ToString, Cursore)

            ' An existing ID only raises a message: ProposedValue is left unchanged, so the new
            ' value is still applied.
            If Cursore.Tables("NNCONTRAS").Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433842062332073, "ID nuovo contratto principale.")))
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_ncontrpr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim Cursore As DataSet = Nothing
        Try

            '----------- BLOCCO CHIAMATA IN DUPLICAZIONE
            If bInDuplicazione Then
                Exit Sub
            End If

            ' A value that converts to 0 is replaced with "1", with no check that contract 1
            ' exists.
            If NTSCInt(e.ProposedValue.ToString) = 0 Then
                e.ProposedValue = "1"
                Exit Sub
            End If

            Call oCldGsco.GetNNContas(strDittaCorrente, e.ProposedValue.ToString, Cursore)

            ' Writing the row's current value back into ProposedValue makes the column change a
            ' no-op.
            If Cursore.Tables("NNCONTRAS").Rows.Count = 0 Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433875506333168, "ID contratto principale inesistente.")))
                Exit Sub
            ElseIf Not NTSCStr(Cursore.Tables("NNCONTRAS").Rows.Item(0).Item("nnc_tipocon")) = "P" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433848636323662, "L'ID contratto principale deve appartenere ad un contratto di tipo 'Principale'.")))
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_assbloc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            ' "S" stamps nnc_dtinibl with today's date as a short date string, so its format
            ' follows the current culture. Any other value, including empty, clears the date to
            ' DBNull.
            If e.ProposedValue.ToString = "S" Then
                e.Row.Item("nnc_dtinibl") = Now.ToShortDateString

            Else
                e.Row.Item("nnc_dtinibl") = DBNull.Value
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_provv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_provv2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_vprovv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim Descrizione_prov As String
        Dim Cursore_prov As System.Data.DataTable
        Dim val As String = e.ProposedValue.ToString()

        Descrizione_prov = ""
        Try
            ' Keeps only the text before the first comma, then before the first dot. For example,
            ' "3069,00" becomes "3069" and "5034.5" becomes "5034".
            If InStr(val, ",") > 0 Then val = Mid(val, 1, InStr(val, ",") - 1)
            If InStr(val, ".") > 0 Then val = Mid(val, 1, InStr(val, ".") - 1)

            ' Zero clears the ABI description as well as the dependent CAB code and its
            ' description.
            If NTSCInt(val) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_abi") = ""
                e.Row.Item("nnc_vprovv2") = 0
                e.Row.Item("xx_cab") = ""
                Exit Sub
            End If

            Cursore_prov = Nothing
            ' "ABI" selects the lookup kind. On success, the description left in Descrizione_prov
            ' is shown in xx_abi.
            If Not oCldGsco.ValCodiceDb(val, strDittaCorrente, "ABI", "N", Descrizione_prov, Cursore_prov, "", "", "") Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129436137370625000, "Abi inesistente.")))
                Exit Sub
            Else
                e.Row.Item("xx_abi") = Descrizione_prov
            End If

            ' Compares the untruncated proposed value with the row's current nnc_vprovv. If
            ' current is 3069 and proposed is 3069, the CAB is kept. If proposed is 5034,
            ' nnc_vprovv2 and xx_cab are cleared, since the CAB was chosen under the old ABI.
            If Not NTSCInt(e.ProposedValue) = NTSCInt(e.Row.Item("nnc_vprovv")) Then
                e.Row.Item("nnc_vprovv2") = 0
                e.Row.Item("xx_cab") = ""
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_nnc_vprovv2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim Descrizione_prov As String
        Dim Cursore_prov As System.Data.DataTable
        Dim val As String = e.ProposedValue.ToString()
        Dim ValAbi As String
        ' The CAB is looked up under the ABI already stored on the row, not a pending one.
        ValAbi = NTSCStr(e.Row.Item("nnc_vprovv"))
        Descrizione_prov = ""
        Try


            If InStr(val, ",") > 0 Then val = Mid(val, 1, InStr(val, ",") - 1)
            If InStr(val, ".") > 0 Then val = Mid(val, 1, InStr(val, ".") - 1)

            ' The ABI gets the same comma and dot truncation as the CAB value.
            If InStr(ValAbi, ",") > 0 Then ValAbi = Mid(ValAbi, 1, InStr(ValAbi, ",") - 1)
            If InStr(ValAbi, ".") > 0 Then ValAbi = Mid(ValAbi, 1, InStr(ValAbi, ".") - 1)

            ' Zero clears only the CAB description and leaves the ABI untouched.
            If NTSCInt(val) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_cab") = ""
                Exit Sub
            End If

            Cursore_prov = Nothing
            ' ValAbi is passed so that the CAB must exist for that ABI. On failure, the old CAB
            ' value is restored.
            If Not oCldGsco.ValCodiceDb(val, strDittaCorrente, "CAB", "N", Descrizione_prov, Cursore_prov, ValAbi, "", "") Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129436137342500000, "Cab inesistente per l'abi selezionato.")))
                Exit Sub
            Else
                e.Row.Item("xx_cab") = Descrizione_prov
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

End Class
