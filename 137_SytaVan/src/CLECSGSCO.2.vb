' Validates and fills in dependent columns on a contract record as single columns change, with
' each handler receiving the row-change arguments before the new value is stored. Every code
' handler follows the same path: a zero value clears the matching xx_ description column, and any
' other value is looked up through oCldGsco. On a failed lookup the proposed value is reset to the
' column's current content, so the edit is dropped, and a message goes out through
' ThrowRemoteEvent. Date-related columns hand off to CalcolaDataScadenzaFinale, passing a
' different mode number for each triggering column. Exceptions are either rethrown as NTSException
' or reported as a remote event, depending on GestErrorCallThrow.
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class CLECSGSCO
    Inherits CLE__BASE

#Region "Controlli Tabella Contratti"

    ''' <summary>
    ''' Turns a contract type into defaults on the row. The table's duration, rate, detail type and
    ''' customer/supplier values are copied, and then, when bNew is set, the article, VAT,
    ''' counterpart, cost-accounting account and centre linked to the type are copied as well.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_codnntc(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim dsTabNntc As DataSet
        Dim dttCodNntc As New DataTable
        Dim Rs As DataRow
        Dim strDescr As String = ""

        Try
            ' Zero means the type is being cleared, so the proposed value is normalised to 0 and
            ' its description emptied with no lookup.
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento del tipo contratto
                e.ProposedValue = 0
                e.Row("xx_codnntc") = ""
                Exit Sub
            End If
            ' ValCodiceDb returns the description through strDescr and the matching table row
            ' through dttCodNntc, and both are used below.
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABNNTC", "N", strDescr, dttCodNntc, "", "", "") Then
                ' Writing back the current column value makes the change a no-op, so the row keeps
                ' its previous contract type.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433556620606226, "Tipo contratto inesistente")))
                Exit Sub
            Else
                e.Row("xx_codnntc") = strDescr
                ' Rows(0) is read without a row count check, which relies on ValCodiceDb having
                ' filled dttCodNntc whenever it returns True.
                e.Row("nnc_durata") = CLN__STD.NTSCStr(dttCodNntc.Rows(0)("tb_durata"))
                e.Row("nnc_fatratei") = CLN__STD.NTSCStr(dttCodNntc.Rows(0)("tb_fatratei"))
                e.Row("nnc_tpdetcan") = CLN__STD.NTSCStr(dttCodNntc.Rows(0)("tb_tpdetcan"))
                e.Row("nnc_clifor") = dttCodNntc.Rows(0)("tb_clifor")
                'parte canoni
                If CLN__STD.NTSCStr(dttCodNntc.Rows(0)("tb_gescontat")) = "S" Then e.Row("nnc_tpdetcan") = "A"
                ' The end date is only computed when empty, so an existing nnc_datascan is left as
                ' it is when the type changes.
                If CLN__STD.NTSCStr(e.Row("nnc_datascan")) = "" Then
                    Call CalcolaDataScadenzaFinale(e, 0, Nothing)
                End If
                If bNew Then
                    ' dsTabNntc is populated by ValidaCodnntc; the checks below expect it to hold
                    ' a "TABNNTC" table with joined article, VAT, counterpart, account and centre
                    ' description columns.
                    oCldGsco.ValidaCodnntc(strDittaCorrente, CLN__STD.NTSCStr(e.ProposedValue), dsTabNntc)
                    If dsTabNntc.Tables("TABNNTC").Rows.Count > 0 Then
                        Rs = dsTabNntc.Tables("TABNNTC").Rows(0)
                        ' Each default is copied only when the source code is not empty, so values
                        ' already on the row survive a type that leaves them blank.
                        If CLN__STD.NTSCStr(Rs("tb_cartcanas")) <> "" Then
                            e.Row("nnc_cartcanas") = CLN__STD.NTSCStr(Rs("tb_cartcanas"))
                            e.Row("xx_cartcanas") = CLN__STD.NTSCStr(Rs("ar_descr"))
                        End If
                        If CLN__STD.NTSCStr(Rs("ar_codiva")) <> "" Then
                            e.Row("nnc_codiva") = CLN__STD.NTSCStr(Rs("ar_codiva"))
                            e.Row("xx_codiva") = CLN__STD.NTSCStr(Rs("tb_desciva"))
                        End If
                        If CLN__STD.NTSCStr(Rs("ar_controp")) <> "" Then
                            e.Row("nnc_controp") = CLN__STD.NTSCStr(Rs("ar_controp"))
                            e.Row("xx_controp") = CLN__STD.NTSCStr(Rs("tb_descove"))
                        End If
                        If CLN__STD.NTSCStr(Rs("tb_concova")) <> "" Then
                            e.Row("nnc_contocontr") = CLN__STD.NTSCStr(Rs("tb_concova"))
                            e.Row("xx_contocontr") = CLN__STD.NTSCStr(Rs("ac_descr1"))
                        End If
                        If CLN__STD.NTSCStr(Rs("ar_numecr")) <> "" Then
                            e.Row("nnc_codcena") = CLN__STD.NTSCStr(Rs("ar_numecr"))
                            e.Row("xx_codcena") = CLN__STD.NTSCStr(Rs("tb_descena"))
                        End If
                        Rs = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ' GestErrorCallThrow selects between propagating the error to the caller and only
            ' notifying it as a remote event.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the fee article, normalised to upper case, and takes its VAT code and counterpart. The
    ''' cost-accounting account comes from the counterpart table, or is reset to 0 when no row is
    ''' found there.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_cartcanas(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim dttCodCanone As DataTable
        Dim Rx As DataRow
        Dim dttContropCa As DataTable
        Dim strOldDescr As String = ""

        Try
            ' An empty article only clears the description, and the proposed empty value is kept
            ' as given.
            If CLN__STD.NTSCStr(e.ProposedValue) = "" Then
                'Azzeramento dell'articolo canone
                e.Row("xx_cartcanas") = ""
            Else
                ' Upper-casing happens before validation, so for example "abc" is both checked and
                ' stored as "ABC".
                e.ProposedValue = UCase(e.ProposedValue.ToString)
                dttCodCanone = New DataTable
                ' ControllaArticoloCanone has already shown its own message on failure, so here
                ' only the old value is restored.
                If ControllaArticoloCanone(e.ProposedValue.ToString, dttCodCanone) = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                Else
                    Rx = dttCodCanone.Rows(0)
                    e.Row("xx_cartcanas") = Rx("ar_descr")
                    e.Row("nnc_codiva") = Rx("ar_codiva")
                    e.Row("nnc_controp") = Rx("ar_controp")
                    dttContropCa = New DataTable
                    ' The counterpart just copied from the article is looked up in TABCOVE so that
                    ' its linked account tb_concova can fill nnc_contocontr.
                    If oCldGsco.ValCodiceDb(CLN__STD.NTSCStr(Rx("ar_controp")), strDittaCorrente, "TABCOVE", "S", strOldDescr, dttContropCa, "", "", "") _
                        AndAlso dttContropCa IsNot Nothing AndAlso dttContropCa.Rows.Count > 0 Then
                        e.Row("nnc_contocontr") = CLN__STD.NTSCStr(dttContropCa.Rows(0)("tb_concova"))
                    Else
                        ' With no counterpart row the account and its description are both reset,
                        ' so no account from an earlier article is left behind.
                        e.Row("nnc_contocontr") = 0
                        e.Row("xx_contocontr") = ""
                    End If
                    Rx = Nothing
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the article exists and has every extra management flag turned off.
    ''' Any other path, including a caught exception that is not rethrown, leaves the default False.
    ''' </summary>
    Overridable Function ControllaArticoloCanone(ByVal strCodArtCano As String, ByRef dttCodArtCano As DataTable) As Boolean
        Dim Rx As DataRow
        Dim strOldDescr As String = ""
        Dim strMess As String

        Try
            ' dttCodArtCano is ByRef, so on success the caller reads the article row from the same
            ' table.
            If oCldGsco.ValCodiceDb(strCodArtCano, strDittaCorrente, "ARTICO", "S", strOldDescr, dttCodArtCano, "", "", "") _
                AndAlso dttCodArtCano IsNot Nothing AndAlso dttCodArtCano.Rows.Count > 0 Then
                strMess = ""
                Rx = dttCodArtCano.Rows(0)
                'Controlli di congruita sullo stato dell'articolo canone
                If CLN__STD.NTSCStr(Rx("ar_geslotti")) <> "N" Then strMess = oApp.Tr(Me, 128556843301152230, "- lotti") & vbNewLine
                If CLN__STD.NTSCStr(Rx("ar_gestmatr")) <> "N" Then strMess = strMess & oApp.Tr(Me, 128556843301152231, "- matricole") & vbNewLine
                If CLN__STD.NTSCStr(Rx("ar_gesubic")) <> "N" Then strMess = strMess & oApp.Tr(Me, 128556843301152232, "- ubicazioni") & vbNewLine
                If CLN__STD.NTSCStr(Rx("ar_gesfasi")) <> "N" Then strMess = strMess & oApp.Tr(Me, 128556843301152233, "- fasi") & vbNewLine
                ' Sizes and colours are judged by a non-"0" code and not by an "N" flag like the
                ' others.
                If CLN__STD.NTSCStr(Rx("ar_codtagl")) <> "0" Then strMess = strMess & oApp.Tr(Me, 128556843301152234, "- taglie e colori") & vbNewLine
                If strMess <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128556843301152235, "L'articolo |" & strCodArtCano & "| selezionato ha le seguenti gestioni attive:|" & vbCrLf & vbCrLf _
                        & strMess & vbCrLf & "|e non può essere indicato nel campo articolo canone." & vbCrLf & "L'unica gestione eventualmente permessa è quella a commessa.")))
                Else
                    ' The early exit skips Rx = Nothing, so that reset only runs on the rejection
                    ' path.
                    ControllaArticoloCanone = True
                    Exit Function
                End If
                Rx = Nothing
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128556843301152236, "L'articolo |" & strCodArtCano & "| indicato nel campo articolo canone è inesistente.")))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


#End Region


#Region "Controlli Tabella Pattern Dettaglio Contratti"
    ''' <summary>
    ''' Job code: zero clears the description, otherwise the code must exist in COMMESS and its
    ''' description is shown.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_commeca(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim strOldDescr As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento del codice commessa
                e.ProposedValue = 0
                e.Row("xx_commeca") = ""
                Exit Sub
            End If
            ' Passing Nothing as the table argument means only the description is wanted from the
            ' lookup.
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strOldDescr, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433591519882618, "Commmessa inesistente")))
            Else
                e.Row("xx_commeca") = strOldDescr
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cost centre: same zero, lookup, restore pattern against TABCENA, writing the found
    ''' description to xx_codcena.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_codcena(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim strOldDescr As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento del codice centro
                e.ProposedValue = 0
                e.Row("xx_codcena") = ""
                Exit Sub
            End If
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCENA", "N", strOldDescr, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433593909961306, "Centro inesistente")))
            Else
                e.Row("xx_codcena") = strOldDescr
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' VAT code: checked against TABCIVA; an unknown code keeps the previous value and reports it.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_codiva(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim strOldDescr As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento del codice iva
                e.ProposedValue = 0
                e.Row("xx_codiva") = ""
                Exit Sub
            End If
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCIVA", "N", strOldDescr, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128557467865369227, "Codice iva inesistente")))
            Else
                e.Row("xx_codiva") = strOldDescr
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sales counterpart: checked against TABCOVE. Unlike the fee-article handler, this one does
    ''' not touch nnc_contocontr.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_controp(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim strOldDescr As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento della contropartita
                e.ProposedValue = 0
                e.Row("xx_controp") = ""
                Exit Sub
            End If
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCOVE", "N", strOldDescr, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433598810202013, "Contropartita inesistente")))
            Else
                e.Row("xx_controp") = strOldDescr
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cost-accounting account: checked against ANAGCA, and the description comes from the same
    ''' lookup.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_contocontr(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim strOldDescr As String = ""

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento del conto CA
                e.ProposedValue = 0
                e.Row("xx_contocontr") = ""
                Exit Sub
            End If
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGCA", "N", strOldDescr, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433600190512321, "Conto CA inesistente")))
            Else
                e.Row("xx_contocontr") = strOldDescr
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Usual operator: valid only when GetOrganig returns at least one ORGANIG row for this company
    ''' and code.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_opabit(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Dim dsGetOrganig As DataSet = Nothing

        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                'Azzeramento codice Operaio
                e.ProposedValue = 0
                e.Row("xx_opabit") = ""
                Exit Sub
            End If
            oCldGsco.GetOrganig(strDittaCorrente, e.ProposedValue.ToString, dsGetOrganig)
            If dsGetOrganig.Tables("ORGANIG").Rows.Count = 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129433608063100843, "Attenzione!" & vbCrLf & _
                                                                                      "L'operatore abituale non fa parte dell'organizzazione corrente oppure non è stato associato un codice operaio nell'organizzazione del conto.")))
            Else
                ' The two description parts are joined by a space and trimmed, so "ABC" with an
                ' empty second part gives "ABC" with no trailing blank.
                e.Row("xx_opabit") = Trim(CLN__STD.NTSCStr(dsGetOrganig.Tables("ORGANIG").Rows(0)("og_descont")) & " " & CLN__STD.NTSCStr(dsGetOrganig.Tables("ORGANIG").Rows(0)("og_descont2")))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Duration in years: zero is replaced by "1" and the end date is not recalculated; any other
    ''' value triggers recalculation with mode 1.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_duranni(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCInt(e.ProposedValue.ToString) = 0 Then
                e.ProposedValue = "1"
            Else
                CalcolaDataScadenzaFinale(e, 1, Nothing)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the stipulation date recalculates the end date with mode 2, passing the same event
    ''' arguments so the proposed date is available.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_datastip(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            CalcolaDataScadenzaFinale(e, 2, Nothing)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the rate flag recalculates the end date with mode 4.
    ''' </summary>
    Overridable Sub BeforeColUpdate_nnc_fatratei(ByVal sender As System.Object, ByVal e As DataColumnChangeEventArgs)
        Try
            CalcolaDataScadenzaFinale(e, 4, Nothing)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
#End Region


End Class
