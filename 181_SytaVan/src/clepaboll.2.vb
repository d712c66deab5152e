' Manages the body rows of a document and the column-by-column validation of those rows. New rows
' take their key, VAT, accounting and date defaults from the first row of the header table dttET.
' BeforeColUpdate_CORPO is the single entry point for column changes: it skips unchanged values,
' makes sure the row has been initialised and then uses reflection to call the matching
' BeforeColUpdate_CORPO_<column> method. The flags bNonValidare and bInOnAddNewRow are shared
' state; they let the defaulting code write into the row without triggering the per-column checks.
Imports SytaVan.CLN__STD
Imports System.Data.OleDb
Imports System.Math

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

    ''' <summary>
    ''' A negative row index rejects the delete; any other index is accepted. If an error is raised
    ''' as a remote event instead of thrown, the function ends without a Return and so yields False.
    ''' </summary>
    Public Overridable Function CorpoTestPreCancella(ByVal nRow As Integer) As Boolean
        Try
            If nRow < 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills a new body row from the header row, so dttET must already hold a row. It gets the next
    ''' row number from the shared counter lCrighe. For example, with a counter of 20 and an
    ''' increment of 10, the row becomes ec_riga 30 and the counter stays at 30.
    ''' </summary>
    Public Overridable Sub CorpoOnAddNewRow(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim myRows() As DataRow = Nothing
        Dim filterString As String = ""
        Try
            bInOnAddNewRow = True
            lCrighe = lCrighe + nIncremContatoreRiga
            e.Row("ec_riga") = lCrighe
            ' While bNonValidare is True, BeforeColUpdate_CORPO returns at once, so any change
            ' handling raised by the key and VAT assignments is skipped.
            bNonValidare = True
            e.Row("codditt") = strDittaCorrente
            e.Row("ec_tipork") = dttET.Rows(0)("et_tipork")
            e.Row("ec_anno") = dttET.Rows(0)("et_anno")
            e.Row("ec_serie") = dttET.Rows(0)("et_serie")
            e.Row("ec_numdoc") = dttET.Rows(0)("et_numdoc")
            e.Row("ec_codiva") = dttET.Rows(0)("et_codese")
            e.Row("xxo_codiva") = dttET.Rows(0)("xx_codese")
            ' The assignments after this point run with validation back on. bInOnAddNewRow remains
            ' True, which makes the commessa and subcommessa checks return at once.
            bNonValidare = False
            e.Row("ec_controp") = dttET.Rows(0)("et_controp")
            e.Row("ec_codcena") = dttET.Rows(0)("et_codcena")
            e.Row("xxo_codcena") = dttET.Rows(0)("xx_codcena")
            e.Row("ec_commeca") = dttET.Rows(0)("et_commeca")
            e.Row("xxo_commeca") = dttET.Rows(0)("xx_commeca")
            e.Row("ec_subcommeca") = dttET.Rows(0)("et_subcommeca")
            ' Both the start date and the end date of the row are set to the document date.
            e.Row("ec_datini") = NTSCDate(dttET.Rows(0)("et_datdoc"))
            e.Row("ec_datfin") = NTSCDate(dttET.Rows(0)("et_datdoc"))
            e.Row("ec_actipo") = " "
            e.Row("ec_ultagg") = Now
        Catch ex As Exception
            ' Clearing the flag here and again in Finally makes sure a failed initialisation
            ' cannot leave validation switched off for later edits.
            bNonValidare = False
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        Finally
            bInOnAddNewRow = False
            bNonValidare = False
        End Try
    End Sub

    ''' <summary>
    ''' Every column change passes through here before the value is stored. A per-column method
    ''' rejects a value by setting e.ProposedValue back to the current value; its Boolean result is
    ''' not read here.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrorMessage As String = ""
        Dim myMethodInfo As System.Reflection.MethodInfo
        Dim strMethod As String
        Try
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub
            ' An unchanged value is not validated. Only the column is recorded in strPrevCelValue,
            ' as its upper-case name followed by a semicolon, for example "EC_CODIVA;".
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"  'x tenere traccia dell'ultima colonna editata
                Exit Sub
            End If

            ' A row whose ec_riga is still "0" has not been initialised yet. Its defaults are
            ' written before the first edit on any other column is validated.
            If e.Column.ColumnName <> "ec_riga" Then
                If e.Row("ec_riga").ToString = "0" Then
                    CorpoOnAddNewRow(sender, e)
                End If
            End If

            ' The generic cell check runs before any column-specific rule. If it fails, the error
            ' is thrown and goes to the normal error handling.
            If Not CheckCellaShort(e, strErrorMessage) Then
                Throw New NTSException(oApp.Tr(Me, 128740036239935000, strErrorMessage))
            End If

            ' The method name is built from the lower-case column name. For example, a change to
            ' column "ec_codvpar" calls BeforeColUpdate_CORPO_ec_codvpar. Columns that have no
            ' public method with that exact name get no further check.
            strMethod = "BeforeColUpdate_CORPO_" & e.Column.ColumnName.ToLower
            myMethodInfo = Me.GetType.GetMethod(strMethod)
            If Not myMethodInfo Is Nothing Then
                myMethodInfo.Invoke(Me, New Object() {sender, e})
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the proposed code and then applies the document-type rules. Every rejection
    ''' restores the current value, shows a message and returns False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_CORPO_ec_codvpar(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If e.ProposedValue.ToString <> e.ProposedValue.ToString.ToUpper Then
                e.ProposedValue = e.ProposedValue.ToString.ToUpper
            End If

            ' Trailing spaces are removed only from a non-blank value. For example, "ab  " becomes
            ' "AB" after the upper-case step; a value made only of spaces is left unchanged.
            If e.ProposedValue.ToString.Trim <> "" Then
                If NTSCStr(e.ProposedValue).Substring(NTSCStr(e.ProposedValue).Length - 1) = " " Then
                    e.ProposedValue = NTSCStr(e.ProposedValue).TrimEnd
                End If
            End If

            ' The previous code is saved in strOldArt before the lookup replaces the contents of
            ' dttVpar.
            strOldArt = NTSCStr(e.Row("ec_codvpar"))
            dttVpar.Clear()
            ' An unknown code gives zero rows. When a row is found, the checks below read the
            ' first row of dttVpar.
            If GetMemDttVpar(e.ProposedValue.ToString).Rows.Count = 0 Then
                e.ProposedValue = e.Row("ec_codvpar")
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092812500, "Indicare un codice voce parcellazione valido.")))
                Return False
            End If
            With dttVpar.Rows(0)
                ' Row types K, S and T are refused on every document.
                If NTSCStr(.Item("tb_tiporiga")) = "K" Or NTSCStr(.Item("tb_tiporiga")) = "S" Or NTSCStr(.Item("tb_tiporiga")) = "T" Then
                    e.ProposedValue = e.Row("ec_codvpar")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690446972555357, "Non possono essere inserite voci di parcella di tipo 'Cassa commercialisti, 'Spese generali' o 'Spese anticipate dal cliente'")))
                    Return False
                End If
                ' When et_ftacc is "S", only voices with row type C and document type A are
                ' allowed.
                If NTSCStr(dttET.Rows(0)("et_ftacc")) = "S" And Not (NTSCStr(.Item("tb_tiporiga")) = "C" And NTSCStr(.Item("tb_tipdoc")) = "A") Then
                    e.ProposedValue = e.Row("ec_codvpar")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690447104551593, "Nei documenti di tipo ACCONTO possono essere inserite solo voci di parcella di tipo riga COMPENSO e tipo documento ACCONTO")))
                    Return False
                End If
                ' When et_ftacc is "N", voices with document type A are refused.
                If NTSCStr(dttET.Rows(0)("et_ftacc")) = "N" And NTSCStr(.Item("tb_tipdoc")) = "A" Then
                    e.ProposedValue = e.Row("ec_codvpar")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690447240347835, "Le voci di parcella con tipo documento ACCONTO possono essere utilizzate solo su Fatture di acconto")))
                    Return False
                End If
                ' Document kinds "2" and "4" accept only voices with document type N.
                If (dttET.Rows(0)("et_tipork").ToString = "2" Or dttET.Rows(0)("et_tipork").ToString = "4") _
                   And NTSCStr(.Item("tb_tipdoc")) <> "N" Then
                    e.ProposedValue = e.Row("ec_codvpar")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690447364400057, "Nei documenti di tipo 'Nota di accredito' possono essere inserite solo voci di parcella con tipo documento NOTA DI ACCREDITO")))
                    Return False
                End If
                ' Any other kind with et_ftacc "N" needs document type F. For example, kind "2"
                ' with type N passes every rule, while kind "1" with type N fails here. If
                ' et_ftacc is neither "S" nor "N", this rule does not apply.
                If (dttET.Rows(0)("et_tipork").ToString <> "2" And dttET.Rows(0)("et_tipork").ToString <> "4") _
                    And NTSCStr(.Item("tb_tipdoc")) <> "F" _
                    And NTSCStr(dttET.Rows(0)("et_ftacc")) = "N" _
                    Then
                    e.ProposedValue = e.Row("ec_codvpar")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690447498748297, "Nei documenti diversi da 'Nota di accredito' o 'Fattura di acconto' possono essere inserite solo voci di parcella con tipo documento FATTURA")))
                    Return False
                End If

            End With
            Return True
        Catch ex As Exception
            ' On an unexpected error the current code is also put back, so a half-checked value is
            ' not stored.
            e.ProposedValue = e.Row("ec_codvpar")
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codiva(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' The proposed value goes into the message as an integer. Rejection and the
            ' description column xxo_codiva are handled by ValCodice.
            If Not ValCodice(e, "TABCIVA", "xxo_codiva", oApp.Tr(Me, 127989790294843750, "Codice IVA |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N") Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_controp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim nContoContr As Integer = 0
        Dim strDescrContoContr As String = ""
        Dim strMsg As String = ""
        Try
            ' A zero contropartita clears its description and the linked analytic account. The
            ' value is then accepted without a lookup.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxo_controp") = ""
                e.Row("ec_contocontr") = 0
                Return True
            End If
            ' On success strMsg receives the description, which is written to xxo_controp on the
            ' next line.
            If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCOVG", "N", strMsg) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129997956638693042, "Attenzione!" & vbCrLf & "Codice contropartita vendite |" & NTSCInt(e.ProposedValue).ToString & "| non corretta.")))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Return False
            End If

            e.Row("xxo_controp") = strMsg
            ' The contropartita may supply a linked analytic account with its description. If it
            ' does not, both are reset, so a stale account from an earlier code is not kept.
            If oCldBoll.ValCodiceTABCOVE(strDittaCorrente, NTSCInt(e.ProposedValue), nContoContr, strDescrContoContr) Then
                e.Row("ec_contocontr") = nContoContr
                e.Row("xxo_contocontr") = strDescrContoContr
            Else
                e.Row("ec_contocontr") = 0
                e.Row("xxo_contocontr") = ""
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_contocontr(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strMsg As String = ""
        Try
            ' Zero means no account: the description is cleared and the value is accepted.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxo_contocontr") = ""
                Return True
            End If

            ' The lookup key is built from the integer value, so "007" is looked up as "7".
            If Not oCldBoll.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGCA", "N", strMsg) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690417200703046, "Sottoconto di CA inesistente")))
                Return False
            End If

            e.Row("xxo_contocontr") = strMsg
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_commeca(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttTemp As New DataTable
        Try
            ' Skipped while a new row is being filled from the header.
            If bInOnAddNewRow Then Return True
            ' The result of ValCodice does not change the outcome: the function returns True
            ' unless an exception occurs.
            If ValCodice(e, "COMMESS", "xxo_commeca", oApp.Tr(Me, 127989790849531250, "Codice commessa |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttTemp) Then
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_subcommeca(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttTemp As New DataTable
        Try
            If bInOnAddNewRow Then Return True

            ' An empty subcommessa is stored as a single space instead of an empty string.
            If NTSCStr(e.ProposedValue) = "" Then e.ProposedValue = " "
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codcena(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' Zero means no cost centre, so only the description is cleared.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxo_codcena") = ""
                Return True
            End If
            ' The lookup result is not used for the return value, which stays True.
            ValCodice(e, "CENA", "xxo_codcena", oApp.Tr(Me, 129690418374729120, "Codice centro CA '|" & e.ProposedValue.ToString & "|' non corretto"), "N")
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codcfam(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' An empty family is stored as a single space, and no lookup is done for it.
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
                Return True
            End If
            ValCodice(e, "CFAM", "xxo_codcfam", oApp.Tr(Me, 127989790731875000, "Codice famiglia '|" & e.ProposedValue.ToString & "|' non corretto"), "S")
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_unmis(ByVal Sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' An empty unit of measure is stored as a single space, the same rule used for
            ' subcommessa and family.
            If e.ProposedValue.ToString = "" Then e.ProposedValue = " "
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

End Class 'CLEPABOLL
