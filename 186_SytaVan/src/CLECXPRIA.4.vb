' Checks edits to the columns of a CA/CG link table row before the new value is committed. Each
' BeforeColUpdate_ handler reads the proposed value from DataColumnChangeEventArgs. A zero or
' blank code clears its companion text column. Any other code is looked up with
' oCldPria.ValCodiceDb for strDittaCorrente, and on success the text it returns in errStr is
' stored. If the lookup fails, the handler raises a remote event, puts back the row's current
' value and returns False. Several DARE handlers then call MemTabcaca and, when the dttCaca flags
' allow it, copy the accepted code into the matching AVERE (xx2_) column.
Imports System
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

#Region "    Tabella di collegamento CA/CG"

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_coddivi
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_coddivi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        ' swTrovato is never set, and dttPk is only passed by reference to ValCodiceDb.
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' A zero code means no division, so the text column is cleared and the value is
            ' accepted without a database lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_coddivi") = ""
                Return True
            End If

            ' The code is passed to the lookup as the string form of its integer, for the current
            ' company and table TABDIVI. When the lookup succeeds, errStr holds the text that is
            ' written to xx_coddivi.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABDIVI", "N", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228197669550781, "Codice divisione DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' On rejection the proposed value is reset to the value already in the row, so the
                ' column keeps its old code. For example, with 3 stored and 99 typed but not
                ' found, the column stays 3 and the handler returns False.
                e.ProposedValue = e.Row("pa2_coddivi").ToString
                Return False
            Else
                e.Row("xx_coddivi") = errStr
            End If

            'verifico se ho delle divisione aziende - CONTO AVERE
            If NTSCInt(e.Row("xx2_coddivi")) = 0 Then
                ' MemTabcaca fills dttCaca for this row. The Rows.Count test skips the copy when
                ' no configuration row is found.
                MemTabcaca(e.Row)
                If dttCaca.Rows.Count > 0 Then
                    ' The DARE division is copied to the AVERE side only when it is still zero and
                    ' all of these hold: tb_adivi is "S", xxa_richdivi is neither "NO" (any case)
                    ' nor exactly "N", and xx2_conto is nonzero. For example, with xx2_coddivi 0,
                    ' tb_adivi "S", xxa_richdivi "" and xx2_conto 1050, a proposed 5 also becomes
                    ' xx2_coddivi 5.
                    If NTSCStr(dttCaca.Rows(0).Item("tb_adivi")) = "S" And NTSCStr(e.Row("xxa_richdivi")).ToUpper <> "NO" Then
                        If NTSCInt(e.Row("xx2_conto")) <> 0 And NTSCStr(e.Row("xxa_richdivi")) <> "N" Then
                            e.Row("xx2_coddivi") = NTSCInt(e.ProposedValue)
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' GestErrorCallThrow decides how a failure is reported: either wrapped in a thrown
            ' NTSException, or sent through a remote event with the handler returning False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_codstab
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_codstab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' A zero plant code is accepted at once and clears xx_codstab.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codstab") = ""
                Return True
            End If

            ' The plant code is checked against TABSTAB in the same way as the division check, and
            ' on success errStr fills xx_codstab.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABSTAB", "N", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228198485859375, "Codice stabilimento DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' The column keeps the code that was there before this edit.
                e.ProposedValue = e.Row("pa2_codstab").ToString
                Return False
            Else
                e.Row("xx_codstab") = errStr
            End If

            'verifico se ho divisioni stabilimento - CONTO AVERE
            If NTSCInt(e.Row("xx2_codstab")) = 0 Then
                ' The AVERE plant is filled only while xx2_codstab is zero, using the tb_astab and
                ' xxa_richstab flags and requiring a nonzero xx2_conto.
                MemTabcaca(e.Row)
                If dttCaca.Rows.Count > 0 Then
                    If NTSCStr(dttCaca.Rows(0).Item("tb_astab")) = "S" And NTSCStr(e.Row("xxa_richstab")).ToUpper <> "NO" Then
                        If NTSCInt(e.Row("xx2_conto")) <> 0 And NTSCStr(e.Row("xxa_richstab")) <> "N" Then
                            e.Row("xx2_codstab") = NTSCInt(e.ProposedValue)
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_codart
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try
            ' An empty article is turned into a single space, so a cleared article is stored as "
            ' " and not as "".
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If
            ' The single space means no article: xx_codart is cleared and nothing is looked up.
            If e.ProposedValue.ToString = " " Then
                e.Row("xx_codart") = ""
                Return True
            End If
            ' The code is upper-cased before the lookup, so both the stored value and the copied
            ' AVERE value are upper case.
            e.ProposedValue = e.ProposedValue.ToString.ToUpper

            ' Unlike the numeric codes, the article is passed as text with the "S" argument to the
            ' ARTICO lookup.
            If Not oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228186721533203, "Codice articolo DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' The previous article code is put back into the proposed value.
                e.ProposedValue = e.Row("pa2_codart").ToString
                Return False
            Else
                e.Row("xx_codart") = errStr
            End If

            'Codice         AVERE  --> 
            If NTSCStr(e.Row("xx2_codart")).Trim = "" Then
                MemTabcaca(e.Row)
                If dttCaca.Rows.Count > 0 Then
                    ' The copy uses the tb_acodart and xxa_richarti flags together with a nonzero
                    ' xx2_conto.
                    If NTSCStr(dttCaca.Rows(0).Item("tb_acodart")) = "S" And NTSCStr(e.Row("xxa_richarti")).ToUpper <> "NO" Then
                        If NTSCInt(e.Row("xx2_conto")) <> 0 And NTSCStr(e.Row("xxa_richarti")) <> "N" Then
                            e.Row("xx2_codart") = NTSCStr(e.ProposedValue)
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_fase
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_fase(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' A zero phase is accepted without a check only when there is no DARE article. The
            ' stored " " trims to "", so it counts as no article.
            If NTSCInt(e.ProposedValue) = 0 And NTSCStr(e.Row("pa2_codart")).Trim = "" Then
                e.Row("xx_fase") = ""
                Return True
            End If

            ' A phase cannot be set before an article. The proposed value is forced to 0, not back
            ' to the old phase.
            If NTSCStr(e.Row("pa2_codart")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228720338388672, "Prima di impostare la fase articolo DARE indicare il codice articolo")))
                e.ProposedValue = 0
                Return False
            End If

            ' The DARE article is passed as an extra lookup argument, so the phase is checked for
            ' that article. A zero phase with an article present still goes through this lookup.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ARTFASI", "N", errStr, dttPk, NTSCStr(e.Row("pa2_codart")), "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228720471503906, "Codice fase articolo DARE '|" & e.ProposedValue.ToString & "|' non corretto per l'articolo indicato")))
                ' On a failed lookup the phase already in the row is put back.
                e.ProposedValue = e.Row("pa2_fase").ToString
                Return False
            Else
                e.Row("xx_fase") = errStr
            End If

            'Codice         AVERE  --> 
            If NTSCStr(e.Row("pa2_codart")).Trim = NTSCStr(e.Row("xx2_codart")).Trim Then
                MemTabcaca(e.Row)
                If dttCaca.Rows.Count > 0 Then
                    If NTSCStr(dttCaca.Rows(0).Item("tb_acodart")) = "S" And NTSCStr(e.Row("xxa_richarti")).ToUpper <> "NO" Then
                        If NTSCInt(e.Row("xx2_conto")) <> 0 And NTSCStr(e.Row("xxa_richarti")) <> "N" Then
                            e.Row("xx2_fase") = NTSCInt(e.ProposedValue)
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_codcli
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_codcli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' A zero customer/supplier code clears xx_codcli and is accepted.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codcli") = ""
                Return True
            End If

            ' The customer/supplier code is checked against ANAGRACF for the current company.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRACF", "N", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228204070185546, "Codice cliente/fornitore DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' The column keeps its previous customer/supplier code.
                e.ProposedValue = e.Row("pa2_codcli").ToString
                Return False
            Else
                e.Row("xx_codcli") = errStr
            End If

            'verifico se ho dei clienti  - CONTO AVERE
            If NTSCInt(e.Row("xx2_codcli")) = 0 Then
                MemTabcaca(e.Row)
                If dttCaca.Rows.Count > 0 Then
                    If NTSCStr(dttCaca.Rows(0).Item("tb_acodcli")) = "S" And NTSCStr(e.Row("xxa_richcli")).ToUpper <> "NO" Then
                        If NTSCInt(e.Row("xx2_conto")) <> 0 And NTSCStr(e.Row("xxa_richcli")) <> "N" Then
                            e.Row("xx2_codcli") = NTSCInt(e.ProposedValue)
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_contocg
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_contocg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' A zero sub-account clears xx_contocg and is accepted.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_contocg") = ""
                Return True
            End If

            ' The sub-account is checked against ANAGRAS. Nothing is copied to the AVERE side for
            ' this column.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRAS", "N", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228766259023437, "Codice sottoconto di collegamento CG DARE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' The column keeps its previous sub-account.
                e.ProposedValue = e.Row("pa2_contocg").ToString
                Return False
            Else
                e.Row("xx_contocg") = errStr
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : pa2_alfdoc
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_pa2_alfdoc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = ""

        Try

            ' TestSerieMaxLen returns the series, changed if it needs adjusting. The value is
            ' replaced only when it differs, and the handler accepts the edit either way.
            errStr = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If errStr <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = errStr
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Before col update : Verifica campo  : xx2_codcena
    '------------------------------------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_xx2_codcena(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim errStr As String = "", swTrovato As Boolean
        Dim dttPk As DataTable 'DataTable che rappresenta la chiave da cercare

        Try

            ' This handler checks an AVERE column itself, so its text goes to xxa_codcena. A zero
            ' center clears that text.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxa_codcena") = ""
                Return True
            End If

            ' The center code is checked against TABCENA. Nothing is copied to any other column
            ' afterwards.
            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABCENA", "N", errStr, dttPk, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228190093496093, "Codice centro AVERE '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' On rejection the center already in xx2_codcena is kept.
                e.ProposedValue = e.Row("xx2_codcena").ToString
                Return False
            Else
                e.Row("xxa_codcena") = errStr
            End If

            Return True

        Catch ex As Exception
            ' Errors are reported in the same two ways as in the other handlers.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

#End Region

#Region " End Tabella di collegamento CA/CG"

#End Region

End Class
