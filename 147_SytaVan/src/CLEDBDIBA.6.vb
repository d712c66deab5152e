' Validates edits to the md_ columns of a component row before they are stored, fills derived
' columns of the same row, and supplies text descriptions for the related codes. Each handler gets
' a DataColumnChangeEventArgs and either accepts e.ProposedValue, or writes the row's current
' value back into it and reports a translated message through ThrowRemoteEvent. Codes are checked
' with oCldDiba.ValCodiceDb against ARTICO, ARTFASI or CONFPROC for the company in
' strDittaCorrente, and quantities are converted with oCleComm.ConvQuantUMP. The measure and phase
' handlers expect md_codfigli to be filled first, and every handler passes its exceptions to the
' same GestErrorCallThrow/GestError pair.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDDBDIBA
Imports SytaVan.CLDOOFFE

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    ''' <summary>
    ''' Recomputes md_quantump from the row's quantity, md_misura1 and md_misura2 and the proposed
    ''' third measure, so the converted quantity follows every edit of md_misura3.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_misura3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean, deQuantUMP As Decimal

        Dim sTsql As String = "", sMsg As String = ""

        Try
            ' While the column is changing, e.Row still holds the old value, so copying it into
            ' ProposedValue cancels the edit without raising an error. The whole file uses this
            ' idiom to reject a value.
            If Trim(NTSCStr(e.Row("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786490667608645, "Indicare il Codice Articolo prima di inserire Misura 3.")))
                Return
            End If

            ' UCase makes the comparison case-insensitive: "d", "D", "m" and "M" skip the
            ' conversion, and md_quantump is left as it is.
            If UCase(NTSCStr(e.Row("md_codfigli"))) <> "D" And _
               UCase(NTSCStr(e.Row("md_codfigli"))) <> "M" Then
                ' The proposed value is passed here because it is not in the row yet, while the
                ' other inputs are read from the row. deQuantUMP, bOk and sMsg are read only after
                ' the call returns.
                If oCleComm.ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row("md_codfigli")), _
                                         NTSCStr(e.Row("md_unmis")), _
                                         NTSCDec(e.Row("md_quant")), NTSCDec(e.Row("md_misura1")), _
                                         NTSCDec(e.Row("md_misura2")), NTSCDec(e.ProposedValue), _
                                         deQuantUMP, bOk, sMsg, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                    ' md_quantump is overwritten only when the call returns True and also sets
                    ' bOk. If it returns True with bOk False, the old value stays.
                    If bOk Then
                        e.Row("md_quantump") = deQuantUMP
                    End If
                Else
                    ' If the call returns False but bOk is still True, md_quantump is reset to 0
                    ' rather than left at the old value. sMsg is not shown to the user in either
                    ' case.
                    If bOk Then e.Row("md_quantump") = 0
                End If

            End If

        Catch ex As Exception

            ' GestErrorCallThrow decides whether the error is rethrown as an NTSException
            ' or only reported to the user. In the second case the handler returns normally
            ' and the proposed value stands.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ' GestError runs again here to build the text for the remote event, so the user gets
            ' the same formatted error that the throw path would carry.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub


    ''' <summary>
    ''' Accepts a phase for the component only when the article exists and manages phases. The phase
    ''' description is then copied into xx_fasefigli for display.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_fasefigli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean
        Dim sTsql As String = "", sMsg As String = ""
        Dim dtbFasi As New DataTable

        Try
            If Trim(NTSCStr(e.Row("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786650258313092, "Inserire il codice articolo componente prima di selezionare la fase.")))
                Return
            End If
            ' The article row is loaded into dtbFasi. If the article is not found, the handler
            ' accepts the phase value without checking it and leaves xx_fasefigli untouched.
            If oCldDiba.ValCodiceDb(NTSCStr(e.Row("md_codfigli")), _
                                    strDittaCorrente, "ARTICO", _
                                    "S", "", dtbFasi, "", "", "") Then
                ' For an article whose ar_gesfasi is not "S", any phase number is accepted and no
                ' description is set.
                If NTSCStr(dtbFasi.Rows(0)("ar_gesfasi")) = "S" Then
                    ' On a phase-managed article a zero phase is rejected with no message: the old
                    ' value is restored and the user is not told.
                    If NTSCInt(e.ProposedValue) = 0 Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Return
                    Else
                        If NTSCInt(e.ProposedValue) <> 0 Then
                            ' The phase is looked up for this specific article, passed as
                            ' md_codfigli, and the description comes back through sTsql.
                            If oCldDiba.ValCodiceDb(NTSCStr(e.ProposedValue), _
                                                              strDittaCorrente, "ARTFASI", "N", _
                                                              sTsql, Nothing, NTSCStr(e.Row("md_codfigli")), "", "") Then
                                e.Row("xx_fasefigli") = sTsql

                            Else
                                ' An unknown phase is still accepted. Only the description column
                                ' gets this fixed marker, so the row shows that the phase was not
                                ' found.
                                e.Row("xx_fasefigli") = "xxxxxxxxxx"
                            End If
                        Else
                            e.Row("xx_fasefigli") = ""
                        End If
                    End If
                End If
            End If


        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub


    ''' <summary>
    ''' The first article filter must have exactly CodartMaxLen characters. Shorter values are
    ''' rejected, not padded.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_filtart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            ' Len on the boxed value counts characters, so a value one character short of
            ' CodartMaxLen is rejected in the same way as a longer one.
            If Len(e.ProposedValue) <> CLN__STD.CodartMaxLen Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786509889320721, "Filtri sempre di |" & CodartMaxLen.ToString & "| caratteri !!!")))
                Return
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same exact-length rule as md_filtart to the second filter column. The message is
    ''' built with string concatenation of the integer instead of ToString, which gives the same
    ''' text.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_filtart2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If Len(e.ProposedValue) <> CLN__STD.CodartMaxLen Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786510910069829, "Filtri sempre di |" & CodartMaxLen & "| caratteri !!!")))
                Return
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub

    ''' <summary>
    ''' Zero clears the code. A non-zero code must exist in CONFPROC with pr_context "5". Its
    ''' pr_descr then fills xx_formqta.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_formqta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            ' Anything NTSCInt turns into 0 is stored as a clean 0, and the description is emptied
            ' along with it, so the code and its text never disagree.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_formqta") = ""
            Else
                ' The lookup gets the code as text. A missing code is rejected before its context
                ' is checked, so the two cases show different messages.
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786519413760002, "Cod. Form./Funz. per coeff. di consumo inesistente.")))
                    Return
                Else
                    ' The code exists but belongs to another context. For example, a code whose
                    ' pr_context is "6" is rejected here even though md_formmis1 accepts it.
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "5" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786520697041030, "Cod. Form./Funz. per coeff. di consumo non valido.")))
                        Return
                    Else
                        ' Writing xx_formqta raises a change event on that column of the same row,
                        ' after the md_formqta value has already been judged valid.
                        e.Row("xx_formqta") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same zero, exists and context checks as md_formqta, but requires pr_context "6" and
    ''' fills xx_formmis1.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_formmis1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_formmis1") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786524081827570, "Cod. Form./Funz. per misura 1 inesistente.")))
                    Return
                Else
                    ' Only the context value differs from the other formula handlers. A code with
                    ' pr_context "5", "7" or "8" is refused here.
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "6" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786524109799721, "Cod. Form./Funz. per misura 1 non valido.")))
                        Return
                    Else
                        e.Row("xx_formmis1") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub
    ''' <summary>
    ''' The second-measure code follows the same pattern, with pr_context "7" and the description in
    ''' xx_formmis2.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_formmis2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_formmis2") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162731111087, "Cod. Form./Funz. per misura 2 inesistente.")))
                    Return
                Else
                    ' A context mismatch restores the old code, so xx_formmis2 keeps the
                    ' description of that old code.
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "7" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162868781383, "Cod. Form./Funz. per misura 2 non valido.")))
                        Return
                    Else
                        e.Row("xx_formmis2") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub
    ''' <summary>
    ''' The third-measure code follows the same pattern, with pr_context "8" and the description in
    ''' xx_formmis3.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_formmis3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_formmis3") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788162767750407, "Cod. Form./Funz. per misura 3 inesistente.")))
                    Return
                Else
                    ' The rejected value is replaced by the row's current one, so a valid earlier
                    ' code survives an invalid edit.
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "8" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786525024129640, "Cod. Form./Funz. per misura 3 non valido.")))
                        Return
                    Else
                        e.Row("xx_formmis3") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub

    ''' <summary>
    ''' The component pick-up function code needs pr_context "9" and also a pr_tipo other than "E".
    ''' Its description goes into xx_fvallegame.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_fvallegame(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_fvallegame") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786528057467199, "Cod. Funz. prelievo componente inesistente.")))
                    Return
                Else
                    ' Either condition alone rejects the code. A pr_context "9" entry with pr_tipo
                    ' "E" fails, and so does any pr_tipo with a context other than "9".
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "9" Or _
                       NTSCStr(dtbFormProc.Rows(0)("pr_tipo")) = "E" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786528079501128, "Cod. Funz. prelievo componente non valido.")))
                        Return
                    Else
                        e.Row("xx_fvallegame") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub


    ''' <summary>
    ''' The instance code follows the same zero, exists and context pattern. Here the context must
    ''' be the letter "B", and the description goes into xx_fistanza.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_fistanza(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbFormProc As New DataTable
        Dim bOk As Boolean
        Dim sTsql As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_fistanza") = ""
            Else
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, _
                                            strDittaCorrente, "CONFPROC", _
                                            "N", sTsql, dtbFormProc, "", "", "") Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786528869753461, "Cod. Form./Funz. istanza oggetto inesistente.")))
                    Return
                Else
                    ' pr_context is compared as a string, so a lowercase "b" does not match and
                    ' the code is rejected.
                    If NTSCStr(dtbFormProc.Rows(0)("pr_context")) <> "B" Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786528982110872, "Cod. Form./Funz. istanza oggetto non valido.")))
                        Return
                    Else
                        e.Row("xx_fistanza") = NTSCStr(dtbFormProc.Rows(0)("pr_descr"))
                    End If
                End If
            End If

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Sub

End Class
