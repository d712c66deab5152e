' Checks each edit to an xx2_ column of a row before it is accepted, and keeps the matching xxa_
' column in step with the code's lookup result. Each BeforeColUpdate_xx2_* handler treats zero or
' blank as "no code" and clears the xxa_ partner. Otherwise it calls oCldPria.ValCodiceDb against
' a table for strDittaCorrente and writes strChiave into the xxa_ column. A failed lookup raises a
' remote event, puts the current column value back into ProposedValue and returns False.
' Subcommessa and WBS lookups are scoped by xx2_commeca, and fase by xx2_codart, so those columns
' must be set first.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLD__BASE
Imports SytaVan.CLDCXPRIA

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    '-----------------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_conto( _
        ByVal sender As Object, _
        ByVal e As DataColumnChangeEventArgs _
        ) As Boolean

        ' strChiave carries the lookup result that is stored in xxa_conto, and TbTmp is passed so
        ' the account row can be read from Rows(0) once the code is valid.
        Dim strChiave As String = ""
        Dim TbTmp As New DataTable()
        Try
            ' Zero, or anything NTSCInt turns into zero, means no account: the description is
            ' blanked and the value is accepted without a lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_conto") = ""
                Return True
            Else
                ' The account is looked up in ANAGCA with "N", the flag every handler here passes
                ' when the code has gone through NTSCInt; text codes pass "S".
                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGCA", "N", strChiave, TbTmp) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228723850595703, "Conto AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    ' Writing the row's current xx2_conto back into ProposedValue keeps the old
                    ' account in the cell, and the False return tells the caller the edit was
                    ' rejected.
                    e.ProposedValue = e.Row("xx2_conto").ToString
                    Return False
                Else
                    ' MemTabcaca gets the row before any xxa_ column below is overwritten.
                    MemTabcaca(e.Row)
                    e.Row("xxa_conto") = strChiave

                    ' The rest of this branch copies settings of the chosen account into the row;
                    ' it reads Rows(0) and so depends on the lookup having filled TbTmp when it
                    ' returned True.
                    e.Row("xxa_accperi") = NTSCStr(TbTmp.Rows(0).Item("ac_accperi"))

                    ' Each ac_rich* flag passes through ConvertiRichiesto before it is stored, so
                    ' the xxa_rich* columns hold its converted form, not the raw table value.
                    e.Row("xxa_richcena") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richcena")))

                    e.Row("xxa_richcomm") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richcomm")))

                    e.Row("xxa_richcfam") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richcfam")))

                    e.Row("xxa_richdivi") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richdivi")))

                    e.Row("xxa_richstab") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richstab")))

                    e.Row("xxa_richarti") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richarti")))

                    e.Row("xxa_richcli") = ConvertiRichiesto(NTSCStr(TbTmp.Rows(0).Item("ac_richcli")))

                    ' An empty unit of measure is stored as a single space, the same blank value
                    ' the text-code handlers use.
                    e.Row("xx2_unmis") = IIf(NTSCStr(TbTmp.Rows(0).Item("ac_unmis")) = "", " ", NTSCStr(TbTmp.Rows(0).Item("ac_unmis"))).ToString

                    Return True
                End If
            End If

        Catch ex As System.Exception

            ' When GestErrorCallThrow is true the error is rethrown as NTSException; otherwise it
            ' is only reported, and the function ends without a Return and so yields False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally
            ' TbTmp is cleared on every exit path, including the early Return statements.
            TbTmp.Clear()
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_codcfam( _
       ByVal sender As Object, _
       ByVal e As DataColumnChangeEventArgs _
       ) As Boolean

        Dim strChiave As String = ""
        Try
            ' An empty entry is turned into a single space, the column's blank value, so both
            ' forms reach the "no family" branch below.
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If
            If e.ProposedValue.ToString = " " Then
                e.Row("xxa_codcfam") = ""
                Return True
            End If
            ' The code is uppercased before the lookup, and the uppercased text is what ends up in
            ' the column.
            e.ProposedValue = e.ProposedValue.ToString.ToUpper

            ' Family codes are text, so the TABCFAM lookup passes "S" and the value is used as it
            ' stands rather than through NTSCInt.
            If Not oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCFAM", "S", strChiave, Nothing) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228190440205078, "Codice linea/famiglia AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                e.ProposedValue = e.Row("xx2_codcfam").ToString
                Return False
            Else
                e.Row("xxa_codcfam") = strChiave
                Return True
            End If

        Catch ex As System.Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function


    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_commeca( _
         ByVal sender As Object, _
         ByVal e As DataColumnChangeEventArgs _
         ) As Boolean

        Dim strChiave As String = ""

        Try
            ' Unlike the other numeric handlers, a zero commessa does not return at once: it
            ' clears xxa_commeca and then falls through to the resets below.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_commeca") = ""
            Else
                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "COMMESS", "N", strChiave, Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129830371999179547, "Codice commessa AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    ' On rejection the method returns before the resets, so the subcommessa, WBS
                    ' and PM fields keep the values that belong to the old commessa.
                    e.ProposedValue = e.Row("xx2_commeca").ToString
                    Return False
                End If
                e.Row("xxa_commeca") = strChiave
            End If

            'SBIANCA SUBCOMMESSA e I RIFERIMENTI A MA DI PM
            e.Row("xx2_subcommeca") = " "
            ' The WBS id and the PM quantities, values and times are reset on every accepted
            ' change, including the change to zero, because they belong to the previous commessa;
            ' pa2_pmsalcon goes back to "C".
            e.Row("xx2_idwbs") = 0
            e.Row("xxa_pmqtares") = 0
            e.Row("xxa_pmqtarim") = 0
            e.Row("pa2_pmsalcon") = "C"
            e.Row("xxa_pmvalres") = 0
            e.Row("xxa_pmvalrim") = 0
            e.Row("xxa_pmqtadisda") = 0
            e.Row("xxa_pmvaldisda") = 0
            e.Row("xxa_pmtemprim") = 0

            ' This reads the commessa already stored in the row, not e.ProposedValue, so the
            ' warning depends on the row's stored commessa. It is shown only in PM mode, where the
            ' WBS column holds a task id.
            If NTSCInt(e.Row("xx2_commeca")) <> 0 And bModPM Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130026255657527393, "Attenzione ! cambiando n. commessa vengono eliminati riferimenti al task-id della commessa !! ")))
            End If

            Return True

        Catch ex As System.Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function


    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_subcommeca( _
       ByVal sender As Object, _
       ByVal e As DataColumnChangeEventArgs _
       ) As Boolean

        Dim strChiave As String = ""
        Try

            ' An empty entry becomes a single space and is accepted without a
            ' lookup.
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = " "
                ' The WBS id depends on the subcommessa, so clearing the subcommessa also zeroes
                ' xx2_idwbs.
                e.Row("xx2_idwbs") = 0
                Return True

            ElseIf NTSCStr(e.ProposedValue) = " " Then
                e.Row("xx2_idwbs") = 0
                Return True
            Else
                ' The subcommessa is looked up in SUBCOMM for the commessa already stored in the
                ' row, so a subcommessa valid under another commessa is rejected.
                If Not oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "SUBCOMM", "S", strChiave, _
                                            Nothing, e.Row("xx2_commeca").ToString) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129830371924571415, "Codice subcommessa '|" & e.ProposedValue.ToString & "|' non corretto per la commessa indicata in AVERE")))
                    e.ProposedValue = e.Row("xx2_subcommeca").ToString
                    Return False
                End If
                ' A valid new subcommessa also zeroes the WBS id, so a task chosen under the old
                ' subcommessa does not stay on the row.
                e.Row("xx2_idwbs") = 0
                Return True

            End If


        Catch ex As System.Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_idwbs( _
        ByVal sender As Object, _
        ByVal e As DataColumnChangeEventArgs _
        ) As Boolean

        Dim strChiave As String = ""
        Try
            ' Outside PM mode the WBS id is a code checked in COMWBS, scoped by both the row's
            ' commessa and its subcommessa; zero just clears xxa_idwbs.
            If Not bModPM Then
                If NTSCInt(e.ProposedValue) = 0 Then
                    e.Row("xxa_idwbs") = ""
                Else
                    If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "COMWBS", "N", strChiave, Nothing, e.Row("xx2_commeca").ToString, e.Row("xx2_subcommeca").ToString) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129830371876991326, "Codice ID WBS/Task '|" & e.ProposedValue.ToString & "|' non corretto per la commessa e subcommessa indicata in AVERE")))
                        e.ProposedValue = e.Row("xx2_idwbs").ToString
                        Return False
                    End If
                    e.Row("xxa_idwbs") = strChiave
                End If

            Else
                ' In PM mode the check is left to BeforecolUpdate_CheckTaskId, called with False,
                ' and its result is returned as is; this method does not write xxa_idwbs in that
                ' case.
                Return BeforecolUpdate_CheckTaskId(sender, e, False)
            End If

            Return True


        Catch ex As System.Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try


    End Function


    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_coddivi( _
       ByVal sender As Object, _
       ByVal e As DataColumnChangeEventArgs _
       ) As Boolean

        Dim strChiave As String = ""
        Try
            ' Division codes follow the same pattern: zero clears xxa_coddivi, and any other value
            ' is looked up in TABDIVI.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_coddivi") = ""
                Return True
            Else
                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABDIVI", "N", strChiave, Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228198015380859, "Codice divisione AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    e.ProposedValue = e.Row("xx2_coddivi").ToString
                    Return False
                Else
                    e.Row("xxa_coddivi") = strChiave
                    Return True
                End If
            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_codstab( _
      ByVal sender As Object, _
      ByVal e As DataColumnChangeEventArgs _
      ) As Boolean

        Dim strChiave As String = ""
        Try
            ' Plant codes work like divisions, with the lookup made in TABSTAB.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_codstab") = ""
                Return True
            Else

                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABSTAB", "N", strChiave, Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228198685976562, "Codice stabilimento AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    e.ProposedValue = e.Row("xx2_codstab").ToString
                    Return False
                Else
                    e.Row("xxa_codstab") = strChiave
                    Return True
                End If
            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_codart( _
      ByVal sender As Object, _
      ByVal e As DataColumnChangeEventArgs _
      ) As Boolean

        Dim strChiave As String = ""
        Try
            ' Article codes follow the family rule: empty becomes a single space, which clears
            ' xxa_codart, and other values are uppercased before the ARTICO lookup.
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If
            If e.ProposedValue.ToString = " " Then
                e.Row("xxa_codart") = ""
                Return True
            End If
            e.ProposedValue = e.ProposedValue.ToString.ToUpper

            If Not oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", strChiave, Nothing) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228204300498046, "Codice articolo AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                e.ProposedValue = e.Row("xx2_codart").ToString
                Return False
            Else
                e.Row("xxa_codart") = strChiave
                Return True
            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_fase( _
       ByVal sender As Object, _
       ByVal e As DataColumnChangeEventArgs _
       ) As Boolean

        Dim strChiave As String = ""
        Try

            ' Fase needs an article. With no article set, zero clears xxa_fase and any other value
            ' is rejected and forced to 0. For example, article blank and fase 5 gives a message
            ' and 0; article set and fase 0 still goes on to the ARTFASI lookup.
            If NTSCInt(e.ProposedValue) = 0 And NTSCStr(e.Row("xx2_codart")).Trim = "" Then
                e.Row("xxa_fase") = ""
                Return True
            ElseIf NTSCStr(e.Row("xx2_codart")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228712545634765, "Prima di impostare la fase articolo AVERE indicare il codice articolo")))
                e.ProposedValue = 0
                Return False
            End If

            ' The fase is checked in ARTFASI for the row's article, so a fase number is valid only
            ' for the article already stored in xx2_codart.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ARTFASI", "N", strChiave, Nothing, NTSCStr(e.Row("xx2_codart"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228713085869140, "Codice fase articolo AVERE '|" & e.ProposedValue.ToString & "|' non corretto per l'articolo indicato")))
                e.ProposedValue = e.Row("xx2_fase").ToString
                Return False
            Else
                e.Row("xxa_fase") = strChiave
                Return True
            End If


        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


    ''' <summary>
    ''' Checks the client/supplier code in ANAGRACF using the same zero-clears, lookup-then-describe
    ''' pattern as the other numeric columns.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_xx2_codcli( _
     ByVal sender As Object, _
     ByVal e As DataColumnChangeEventArgs _
     ) As Boolean

        Dim strChiave As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_codcli") = ""
                Return True
            Else

                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRACF", "N", strChiave, Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228730607578125, "Codice cliente/fornitore AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    ' A rejected code is replaced by the row's current xx2_codcli, so the previous
                    ' client/supplier stays in place.
                    e.ProposedValue = e.Row("xx2_codcli").ToString
                    Return False
                Else
                    e.Row("xxa_codcli") = strChiave
                    Return True
                End If
            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_contocg( _
       ByVal sender As Object, _
       ByVal e As DataColumnChangeEventArgs _
       ) As Boolean

        Dim strChiave As String = ""
        Try
            ' The CG link sub-account follows the same pattern: zero clears xxa_contocg, and any
            ' other value must exist in ANAGRAS.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_contocg") = ""
                Return True
            Else

                If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRAS", "N", strChiave, Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228766544462890, "Codice sottoconto di collegamento CG AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                    ' A rejected sub-account is replaced by the row's current xx2_contocg before
                    ' returning False.
                    e.ProposedValue = e.Row("xx2_contocg").ToString
                    Return False
                Else
                    e.Row("xxa_contocg") = strChiave
                    Return True
                End If
            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


End Class
