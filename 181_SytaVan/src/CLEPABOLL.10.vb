' Handlers that run before a column of the document header row takes its proposed value, keeping
' dependent header fields and the body rows in dttEC in step with it. Most validate the new code
' through ValCodice. When the body has rows, they ask a yes/no question by raising an "MSG_YESNO"
' event through ThrowRemoteEvent and read the answer back from RetValue. A YES copies the value
' into every body row, either directly or through CambioDatiTestataInGriglia, where the argument
' position picks the field: IVA code, contropartita, commessa, then subcommessa. When
' bInDuplicadoc is set, the codese and controp handlers skip the question and act as if YES had
' been answered. On any exception the error is rethrown as NTSException when GestErrorCallThrow
' returns True, and otherwise sent as a message event.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports SytaVan.CKL__BASN
Imports SytaVan.CLN__STD
Imports SytaVan.CKG__BENUM

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

    '-----------------------------------------------------------------------------
    '------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_TESTA_et_codese(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim ea As NTSEventArgs
        Try
            ' A zero IVA code with body rows present resets each row's ec_codiva from its own
            ' ec_codvpar. When GetMemDttVpar returns rows for that code, the value is tb_pcodiva
            ' from the first row of dttVpar; otherwise it is 0.
            If NTSCInt(e.ProposedValue) = 0 And dttEC.Rows.Count > 0 Then
                ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128740035682583000, "Modificare il Codice IVA su tutte le righe di questo documento?"))
                ' While bInDuplicadoc is set, no question is raised and the answer is forced to
                ' YES, so the rows change without user input.
                If bInDuplicadoc Then
                    ea.RetValue = "YES"
                Else
                    Me.ThrowRemoteEvent(ea)
                End If
                If ea.RetValue = "YES" Then
                    For i As Integer = 0 To dttEC.Rows.Count - 1
                        If Me.GetMemDttVpar(NTSCStr(dttEC.Rows(i).Item("ec_codvpar"))).Rows.Count > 0 Then
                            dttEC.Rows(i).Item("ec_codiva") = NTSCInt(dttVpar.Rows(0).Item("tb_pcodiva"))
                        Else
                            dttEC.Rows(i).Item("ec_codiva") = 0
                        End If
                    Next i
                End If
            End If

            ' The nonzero case is handled only after ValCodice accepts the code. For example, a
            ' proposed 22 with three body rows skips the block above, passes validation, asks
            ' once, and on YES calls CambioDatiTestataInGriglia(22). A proposed 0 fails the > 0
            ' test, so the user is never asked twice.
            If ValCodice(e, "CIVA", "xx_codese", oApp.Tr(Me, 127792255204062500, "Codice IVA |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N") Then
                If NTSCInt(e.ProposedValue) > 0 And dttEC.Rows.Count > 0 Then
                    ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791955669687500, "Modificare il Codice IVA su tutte le righe di questo documento?"))
                    If bInDuplicadoc Then
                        ea.RetValue = "YES"
                    Else
                        Me.ThrowRemoteEvent(ea)
                    End If
                    If ea.RetValue = "YES" Then
                        Me.CambioDatiTestataInGriglia(NTSCInt(e.ProposedValue))
                    End If
                End If
            End If
            ' True is returned whether or not ValCodice accepted the code. The result only tells
            ' that no exception occurred.
            BeforeColUpdate_TESTA_et_codese = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    '------------------------------------------------------------
    ' Controlli immissione cambiamento dati testata
    '------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_TESTA_et_controp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim ea As NTSEventArgs
        Dim verificaAAgen As DataRow() = Nothing

        Try
            ' Same reset as for the IVA code, applied to ec_controp. Each row's value is taken
            ' from the vpar lookup of that row's own ec_codvpar.
            If NTSCInt(e.ProposedValue) = 0 And dttEC.Rows.Count > 0 Then
                ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128740035754257000, "Modificare il Codice contropartita vendite/acquisti su tutte le righe di questo documento?"))
                If bInDuplicadoc Then
                    ea.RetValue = "YES"
                Else
                    Me.ThrowRemoteEvent(ea)
                End If
                If ea.RetValue = "YES" Then
                    For i As Integer = 0 To dttEC.Rows.Count - 1
                        If Me.GetMemDttVpar(NTSCStr(dttEC.Rows(i).Item("ec_codvpar"))).Rows.Count > 0 Then
                            ' The row value is the vpar contropartita plus lAgControp. For
                            ' example, tb_pcontrop 400 with lAgControp 10 stores 410.
                            dttEC.Rows(i).Item("ec_controp") = NTSCInt(dttVpar.Rows(0).Item("tb_pcontrop")) + lAgControp
                        Else
                            dttEC.Rows(i).Item("ec_controp") = 0
                        End If
                    Next i
                End If
            End If

            ' Validation against "COVG" must succeed before a nonzero contropartita is pushed to
            ' the body rows.
            If ValCodice(e, "COVG", "xx_controp", oApp.Tr(Me, 128517054671070000, "Codice CONTROPARTITA |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N") Then
                If NTSCInt(e.ProposedValue) > 0 And dttEC.Rows.Count > 0 Then
                    ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128740035773445000, "Modificare il Codice contropartita vendite/acquisti su tutte le righe di questo documento?"))
                    ' As in the zero case above, the prompt is skipped and treated as YES when
                    ' bInDuplicadoc is set.
                    If bInDuplicadoc Then
                        ea.RetValue = "YES"
                    Else
                        Me.ThrowRemoteEvent(ea)
                    End If
                    If ea.RetValue = "YES" Then
                        ' The leading 0 leaves the IVA slot unused, so the contropartita lands in
                        ' the second argument position.
                        Me.CambioDatiTestataInGriglia(0, NTSCInt(e.ProposedValue))
                    End If
                End If
            End If
            BeforeColUpdate_TESTA_et_controp = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_TESTA_et_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim verificaAPAGA As New DataTable
        Dim strTmp As String = ""

        Try
            ' The PAGA record found by ValCodice is read back from verificaAPAGA. When the code is
            ' not found, that table stays empty and the else branch runs.
            Me.ValCodice(e, "PAGA", "xx_codpaga", oApp.Tr(Me, 127792254824687500, "Codice pagamento |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", verificaAPAGA)

            If verificaAPAGA.Rows.Count > 0 Then

                ' Payment records whose tb_decpaga is 4 enable the edDtPrimoP control ("S"); any
                ' other value, or no record, disables it ("N").
                If NTSCInt(verificaAPAGA.Rows(0).Item("tb_decpaga").ToString) = 4 Then
                    strTmp &= "edDtPrimoP:S|"
                Else
                    strTmp &= "edDtPrimoP:N|"
                End If

                'SPE. INC.
                'qui non devo sovrascrivere nulla se non gestisce spese incasso
                If e.Row("et_flspinc").ToString = "S" Then
                    ' The collection expense is copied from tb_speinca only when et_flspinc is
                    ' "S"; otherwise it is forced to 0.
                    e.Row("et_speinc") = NTSCDec(verificaAPAGA.Rows(0).Item("tb_speinca"))
                Else
                    e.Row("et_speinc") = 0
                End If

            Else
                strTmp &= "edDtPrimoP:N|"

                ' With no payment record found, the collection expense is cleared as well.
                e.Row("et_speinc") = 0
            End If

            If strTmp <> "" Then
                ' The trailing "|" is stripped before strTmp is sent as the event name, so
                ' "edDtPrimoP:S|" goes out as "edDtPrimoP:S" with an empty message.
                Me.ThrowRemoteEvent(New NTSEventArgs(strTmp.Substring(0, strTmp.Length - 1), ""))
            End If

            BeforeColUpdate_TESTA_et_codpaga = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function


    Public Overridable Function BeforeColUpdate_TESTA_et_abi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Dim strCAB As String = ""
        Dim valido As Boolean = False
        Try
            ' A zero ABI clears both bank descriptions and sets et_cab to "0", because a CAB has
            ' no meaning without an ABI.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("et_banc1") = ""
                e.Row.Item("et_cab") = "0"
                e.Row.Item("et_banc2") = ""

            Else
                'Valorizzo i campi banca di appoggio abi e cab
                valido = oCldBoll.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", strCAB, Nothing)
                ' On a rejected ABI the user is warned, the proposed value is replaced by the
                ' row's current value so the column keeps its old content, and False is returned.
                If Not valido Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222104531250, "Codice ABI |" & NTSCInt(e.ProposedValue).ToString & "| non corretto")))
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Return False
                End If
                ' et_banc1 takes the text that ValCodiceDb left in strCAB. et_cab and et_banc2 are
                ' reset because the CAB handler validates against et_abi, so a CAB chosen for the
                ' previous ABI would no longer match.
                e.Row.Item("et_banc1") = strCAB
                e.Row.Item("et_cab") = "0"
                e.Row.Item("et_banc2") = ""
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_TESTA_et_cab(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Dim strCAB As String = ""
        Dim valido As Boolean = False
        Try
            ' Clearing the CAB only clears its description; the ABI fields stay as they are.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("et_banc2") = ""
            Else
                'Valorizzo i campi banca di appoggio abi e cab
                valido = oCldBoll.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", strCAB, Nothing, e.Row.Item("et_abi").ToString)
                ' The CAB was checked together with the row's current et_abi, so the same CAB can
                ' be valid under one ABI and rejected under another. On rejection the old value is
                ' restored and False is returned.
                If Not valido Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222104687500, "Codice CAB |" & NTSCInt(e.ProposedValue).ToString & "| non corretto")))
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Return False
                End If
                ' et_banc2 takes the text that ValCodiceDb left in strCAB.
                e.Row.Item("et_banc2") = strCAB
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_TESTA_et_codbanc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean


        Try
            'valorizzo codice banca
            Me.ValCodice(e, "BANC", "xx_codbanc", oApp.Tr(Me, 127792255474843750, "Codice nostra banca |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N")
            ' The result of ValCodice is not checked, so True is returned even for an unknown bank
            ' code.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_annpar(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Try
            ' A zero year is accepted as it stands. Any other year must fall within 1900–2099: for
            ' example, 1850 is reverted to the row's current et_annpar and a message is sent, yet
            ' True is still returned.
            If NTSCInt(e.ProposedValue) <> 0 Then
                If NTSCInt(e.ProposedValue) < 1900 Or NTSCInt(e.ProposedValue) > 2099 Then
                    e.ProposedValue = e.Row("et_annpar")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128661419693750000, "L'anno partita deve essere o 0 o un numero compreso tra 1900 e 2099")))
                End If
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function
    '------------------------------------------------------------
    ' Controlli immissione cambiamento dati testata
    '------------------------------------------------------------
    Public Overridable Function BeforeColUpdate_TESTA_et_dittcli(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Try

            ' The message is built from the raw proposed string rather than an NTSCInt conversion,
            ' and "S" is passed where the numeric codes pass "N".
            Me.ValCodice(e, "ANAZ", "xx_dittcli", oApp.Tr(Me, 129690181980085562, "Codice ditta '" & "|" & e.ProposedValue.ToString & "|" & "' non corretto"), "S")
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codcena(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim vRows As DataRow
        Dim ea As NTSEventArgs

        Try
            ' This is one of the handlers that returns False when validation fails, so no body
            ' rows are touched for a rejected centre.
            If Not Me.ValCodice(e, "CENA", "xx_codcena", oApp.Tr(Me, 127792255357343750, "Codice centro |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N") Then Return False

            'Se il centro della testata viene cambiato, modifico anche quello delle righe del corpo
            If NTSCInt(e.ProposedValue) <> NTSCInt(e.Row.Item("et_codcena")) And dttEC.Rows.Count <> 0 Then
                ' The question is raised only when the centre actually differs from the row's
                ' current et_codcena, for example 5 against 3. Unlike codese and controp, there is
                ' no bInDuplicadoc bypass.
                ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129270320769952968, "Il Centro nella testata è cambiato." & vbCrLf & "Applicare la modifica anche alle righe del corpo?"))
                Me.ThrowRemoteEvent(ea)

                If ea.RetValue = "YES" Then
                    For Each vRows In dttEC.Rows
                        vRows.Item("ec_codcena") = NTSCInt(e.ProposedValue)
                        ' AcceptChanges after each assignment leaves the body row Unchanged, so
                        ' the new ec_codcena does not appear as a pending modification.
                        vRows.AcceptChanges()
                    Next
                End If
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_codcfam(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Try

            Me.ValCodice(e, "CFAM", "xx_codcfam", oApp.Tr(Me, 127792255559687500, "Codice famiglia '" & "|" & e.ProposedValue.ToString & "|" & "' non corretto"), "S")
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dttAnazit As New DataTable
        Dim dttCommes As New DataTable
        Dim ea As NTSEventArgs = Nothing
        Try

            ' A valid commessa always resets et_subcommeca to a single space, since the previous
            ' subcommessa belonged to the old commessa.
            If ValCodice(e, "COMMESS", "xx_commeca", oApp.Tr(Me, 128740035836505000, "Codice commessa |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttAnazit) Then
                'è stato inserito un codice commessa valido

                'Reset subcommessa
                If NTSCStr(e.Row("et_subcommeca")) <> " " Then e.Row("et_subcommeca") = " "

                'Se la commessa della testata viene cambiata, modifico anche quella delle righe del corpo
                If NTSCInt(e.ProposedValue) > 0 And dttEC.Rows.Count > 0 Then
                    ' While bModPM is set, the body rows keep their commessa and no question is
                    ' raised.
                    If Not bModPM Then
                        ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791956529062500, "Modificare il Codice commessa su tutte le righe di questo documento?"))
                        Me.ThrowRemoteEvent(ea)

                        If ea.RetValue = "YES" Then
                            ' The commessa goes into the third argument position; the zeros leave
                            ' the IVA and contropartita slots unused.
                            Me.CambioDatiTestataInGriglia(0, 0, NTSCInt(e.ProposedValue))
                        End If
                    End If
                End If
            Else
                'è stato inserito un codice commessa non valido
                e.Row("et_subcommeca") = " "
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        Finally
            ' Both lookup tables are emptied on every exit path, including after an exception.
            dttAnazit.Clear()
            dttCommes.Clear()
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_subcommeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim ea As NTSEventArgs = Nothing
        Dim dttAnazit As New DataTable
        Try

            ' An empty subcommessa is stored as a single space, the same value the commessa
            ' handler uses for a reset.
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = " "
            End If
            ' No validation is done here: whenever the body has rows, the user is asked whether to
            ' copy the subcommessa, even when it is blank.
            If dttEC.Rows.Count > 0 Then
                ea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128522903446760000, "Modificare la subcommessa su tutte le righe di questo documento?"))
                Me.ThrowRemoteEvent(ea)

                If ea.RetValue = "YES" Then
                    ' The subcommessa is passed as a string in the fourth argument position, after
                    ' three zeros.
                    Me.CambioDatiTestataInGriglia(0, 0, 0, NTSCStr(e.ProposedValue))
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        Finally
            dttAnazit.Clear()
        End Try
    End Function

End Class
