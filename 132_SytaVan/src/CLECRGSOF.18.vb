' Handlers react after a column of the offer header row (dttET.Rows(0)) changes, and
' CheckTimeStamp guards save and delete against concurrent edits. Columns ending in "v" hold
' amounts in the document's currency, and their handlers convert the value into the matching base
' column through oCldGsof.ConvImpValuta. Some base-amount columns trigger CalcolaTotali instead.
' The et_datpromo and et_orpromo handlers share the bNoCambioDataContratto flag, which suppresses
' one reload of customer contracts. Most errors go through GestError and are then either rethrown
' or raised as a remote event, depending on GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__APP

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ''' <summary>
    ''' Recalculates the document totals once et_flboll changes, and returns True when that
    ''' succeeds.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_flboll(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            CalcolaTotali()
            Return True

        Catch ex As Exception
            ' If GestErrorCallThrow is true, the error is rethrown wrapped in NTSException.
            ' Otherwise it is sent as a remote event and the function returns its default value,
            ' False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_abbuono(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            CalcolaTotali()
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Fills et_speinc from et_speincv using the header's currency code, document date and exchange
    ''' rate. When et_valuta is 0 nothing is written, so et_speinc keeps whatever value it already
    ''' holds.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_speincv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
                dttET.Rows(0).Item("et_speinc") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speincv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same conversion pattern as et_speincv: et_bolliv is converted into et_bolli only when
    ''' et_valuta is non-zero.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_bolliv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
                dttET.Rows(0).Item("et_bolli") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_bolliv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same conversion pattern: et_totomagv is converted into et_totomag when a currency is set on
    ''' the header.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_totomagv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
                dttET.Rows(0).Item("et_totomag") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_totomagv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same conversion pattern: et_abbuonov is converted into et_abbuono, which has its own handler
    ''' above that recalculates totals.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_abbuonov(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
                dttET.Rows(0).Item("et_abbuono") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_abbuonov")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_speimb(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            CalcolaTotali()
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Converts et_speimbv into et_speimb. That target column has its own handler just above, which
    ''' calls CalcolaTotali.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_speimbv(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
                dttET.Rows(0).Item("et_speimb") = oCldGsof.ConvImpValuta(strDittaCorrente, True, NTSCDec(dttET.Rows(0).Item("et_speimbv")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Reloads the customer's contracts unless bNoCambioDataContratto is set. Errors are only
    ''' logged to oApp.ErrorLogFile, never rethrown. No Return statement is reached, so the function
    ''' returns False.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_datpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If Not bNoCambioDataContratto Then _
                CaricaContrattiCliente()

        Catch ex As System.Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The flag is cleared on every exit, including after an error. Setting it before
            ' writing this column therefore skips exactly one reload.
            bNoCambioDataContratto = False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the et_datpromo handler. Because both clear the same flag, one set flag is used up
    ''' by whichever of the two columns changes first.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_orpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If Not bNoCambioDataContratto Then _
                CaricaContrattiCliente()

        Catch ex As System.Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bNoCambioDataContratto = False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the read-only text in xx_coddest, which describes the destination code just
    ''' entered.
    ''' </summary>
    Public Overridable Function AfterColUpdate_TESTA_et_coddest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strDescrSoggetto As String = ""
        Dim dttTesQuery As New DataTable
        Try
            Try

                ' Sets the "no destination" text first, so it remains when the account or the
                ' proposed code is 0, or when the lookup fails.
                e.Row.Item("xx_coddest") = oApp.Tr(Me, 130759974852522410, "Nessuna destinazione associata a questo LEAD")

                If NTSCInt(e.Row.Item("et_conto")) <> 0 And NTSCInt(e.ProposedValue) <> 0 Then
                    ' ValCodiceDb checks the code against DESTDIV for the header's account and, on
                    ' success, fills dttTesQuery with the matching row. On failure, Exit Try
                    ' leaves the inner block and the outer Finally still runs.
                    If Not oCldGsof.ValCodiceDb(NTSCInt(e.Row.Item("et_coddest")).ToString, strDittaCorrente, "DESTDIV", "N", "", dttTesQuery, NTSCStr(e.Row.Item("et_conto")), "", "") Then
                        e.Row.Item("xx_coddest") = oApp.Tr(Me, 130759974959250250, "Nessuna destinazione associata a questo LEAD")
                        Exit Try
                    End If
                    With dttTesQuery.Rows(0)
                        ' Empty address or locality parts are omitted together with their
                        ' separator. For example, name "A", address "" and locality "B" give "A -
                        ' B".
                        strDescrSoggetto = NTSCStr(.Item("dd_nomdest")).Trim & IIf(NTSCStr(.Item("dd_inddest")).Trim <> "", " - " & NTSCStr(.Item("dd_inddest")).Trim, "").ToString & IIf(NTSCStr(.Item("dd_locdest")).Trim <> "", " - " & NTSCStr(.Item("dd_locdest")).Trim, "").ToString
                    End With
                    e.Row.Item("xx_coddest") = oApp.Tr(Me, 130759975132488010, "Destinazione |'" & NTSCStr(e.ProposedValue) & "' - " & strDescrSoggetto & "|")
                End If

            Catch ex As System.Exception
                If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Finally

            End Try

        Finally
            ' Runs on every path, including Exit Try and a rethrown error, so the query table is
            ' always released.
            dttTesQuery.Clear()
            dttTesQuery.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Compares the header's et_ultagg with the timestamp currently stored for the same offer.
    ''' Returns False and sends a message when they differ, so the caller can stop the save or
    ''' delete.
    ''' </summary>
    Public Overridable Function CheckTimeStamp(ByVal strState As String) As Boolean

        Try

            ' The stored row is found by type, year, series, number and version. Any mismatch
            ' means another user or session changed the offer after it was loaded.
            If NTSCDate(dttET.Rows(0).Item("et_ultagg")) <> oCldGsof.GetTimeStampTestoff(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc")), NTSCInt(dttET.Rows(0).Item("et_vers"))) Then
                ' The strState value "D" selects the delete message, and every other state selects
                ' the save message.
                If strState = "D" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523808025230000, "L'offerta che si cerca di eliminare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523810613114000, "L'offerta che si cerca di salvare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
