' Reacts to edits of fields on a document's header tables TESTA and TESTAC, either checking a
' proposed value before it is stored or following up after it has been stored. A check can undo an
' edit by putting the row's current value back into e.ProposedValue, and it returns False to
' report the refusal. Questions and messages reach the user through ThrowRemoteEvent, and the code
' reads the answer back from RetValue. The et_datpar handler can rewrite the validity dates on
' every CORPO row, and the et_codappa pair fills tender data on the header and can then copy the
' code to the rows of dttEC. The promotion date and time handlers share bNoCambioDataContratto:
' the check sets it when the user declines, and the follow-up skips reloading contracts and then
' clears it.
Imports System.Text.RegularExpressions

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    Overridable Function BeforeColUpdate_TESTA_et_datpar(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim bTrovato As Boolean = False
        Dim strDataIniComp As String = ""
        Dim strDataFinComp As String = ""

        Dim EventArgs As NTSEventArgs = Nothing

        Try

            '17/06/2011
            If Not bInNuovoDocSilent AndAlso "JLT".Contains(dttET.Rows(0).Item("et_tipork").ToString()) Then

                If NTSCStr(e.ProposedValue).Trim() <> "" Then

                    ' The question is asked only when the new date and et_dtcomiva fall on
                    ' different calendar days, because short date strings are compared and the
                    ' time is ignored. When bDatIvaComeDatdoc is set, the answer is forced to "NO"
                    ' without asking, so et_dtcomiva is left unchanged.
                    If NTSCDate(e.ProposedValue).ToShortDateString() <> NTSCDate(e.Row("et_dtcomiva")).ToShortDateString() Then

                        EventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132074027950344565, "Utilizzare la data |" + NTSCDate(e.ProposedValue).ToShortDateString() + "| anche come data di competenza IVA?"))

                        If bDatIvaComeDatdoc Then

                            EventArgs.RetValue = "NO"

                        Else

                            ThrowRemoteEvent(EventArgs)

                        End If

                        If EventArgs.RetValue = "YES" Then

                            e.Row.Item("et_dtcomiva") = e.ProposedValue

                        End If

                    End If

                End If

            End If

            ' Returns True at once, accepting the change without touching the rows, in any of
            ' these cases: the new value is null or blank, CORPO is missing or empty, or neither
            ' bPropDataParPerContiComp nor strPropDataParTipiBF is set.
            If Not (Not e.ProposedValue.Equals(DBNull.Value) AndAlso NTSCStr(e.ProposedValue).Trim() <> "" AndAlso dsShared IsNot Nothing AndAlso dsShared.Tables("CORPO") IsNot Nothing AndAlso dsShared.Tables("CORPO").Rows.Count <> 0) OrElse (bPropDataParPerContiComp = False AndAlso strPropDataParTipiBF = "") Then

                Return True

            End If

            '08/11/2021: se abilitata, non propongo le date Inizio/Validità per cambio data documento se non sono di una tipologia documento abilitata
            If Not strPropDataParTipiBF.Trim() = "" Then

                ' strPropDataParTipiBF is a semicolon-separated list, and entries that are not
                ' numeric are skipped. For example, with "1;3;x" an et_tipobf of 3 matches the
                ' second entry, while an et_tipobf of 2 finds no match and the method returns
                ' without proposing dates.
                Dim arrTipoBF() As String = strPropDataParTipiBF.Split(";")

                If arrTipoBF.Length > 0 Then

                    For i As Integer = 0 To arrTipoBF.Length - 1

                        If IsNumeric(arrTipoBF(i)) AndAlso NTSCInt(arrTipoBF(i)) = NTSCInt(dttET.Rows(0).Item("et_tipobf")) Then

                            bTrovato = True

                            Exit For

                        End If

                    Next

                End If

                If bTrovato = False Then

                    Return True

                End If

            Else '16/12/2021: se non è impostata la proprietà PropDataParTipiBF (DELIPARTIBF), allora verranno proposte solo per le tipologie Fatture/Note di Accredito e documenti intestati

                ' When no type list is configured, dates are proposed only for header types whose
                ' et_tipork appears in "JLMTU".
                If Not "JLMTU".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) Then

                    Return True

                End If

            End If

            ' With bDataFineComp1 the start date is the day before the new date and the end is the
            ' date itself. For example, 15/03 gives a start of 14/03 and an end of 15/03.
            If bDataFineComp1 Then

                strDataIniComp = NTSCStr(NTSCDate(e.ProposedValue).AddDays(-1))
                strDataFinComp = NTSCStr(e.ProposedValue)

            Else

                ' Both dates become the first day of the month by subtracting Day-1 days, so 15/03
                ' minus 14 days gives 01/03 for start and end. When bPropDataParPerContiComp is
                ' off and nDatiniCompMese is -1, both strings stay empty and the row update below
                ' is skipped. In every other case both dates equal the new date.
                If bPropDataParPerContiComp AndAlso nDatiniCompMese = -1 Then

                    strDataIniComp = NTSCStr(NTSCDate(e.ProposedValue).AddDays((NTSCDate(e.ProposedValue).Day - 1) * -1))
                    strDataFinComp = NTSCStr(NTSCDate(e.ProposedValue).AddDays((NTSCDate(e.ProposedValue).Day - 1) * -1))

                ElseIf bPropDataParPerContiComp = False AndAlso nDatiniCompMese = -1 Then

                    'niente, azzero le date

                Else
                    strDataIniComp = NTSCStr(e.ProposedValue)
                    strDataFinComp = NTSCStr(e.ProposedValue)

                End If

            End If

            'Verifica se aggiornamento delle date nel CORPO può essersi verificato
            If strDataIniComp <> "" AndAlso strDataFinComp <> "" Then

                ' Reached only when both dates were computed. Any answer other than "NO" writes
                ' them to every CORPO row.
                EventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 133334577100914419, "Modificare la data Inizio/Fine validità sulle righe del corpo?"))

                ThrowRemoteEvent(EventArgs)

                If EventArgs.RetValue = "NO" Then

                    Return True

                End If

                For Each dtrRow As DataRow In dsShared.Tables("CORPO").Rows

                    'Aggiorna righe corpo documento
                    With dtrRow

                        .Item("ec_datini") = strDataIniComp
                        .Item("ec_datfin") = strDataFinComp

                    End With

                Next

                ' AcceptChanges leaves the CORPO rows with RowState Unchanged and makes the new
                ' dates their original values.
                dsShared.Tables("CORPO").AcceptChanges()

            End If

            Return True

        Catch er As Exception

            ' Any exception is passed to GestErr and the edit is reported as refused by returning
            ' False.
            GestErr(er, Me, "")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' The proposed contract code is replaced by whatever ValidaContratto returns for this row. The
    ''' call also gets the integer value, the column name and its xx_ companion column. The five
    ''' handlers that follow repeat this for tm_codtes2 to tm_codtes6.
    ''' </summary>
    Overridable Function BeforeColUpdate_TESTAC_tm_codtes(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes", "xx_codtes")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_codtes2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes2", "xx_codtes2")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_codtes3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes3", "xx_codtes3")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_codtes4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes4", "xx_codtes4")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_codtes5(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes5", "xx_codtes5")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_codtes6(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            e.ProposedValue = ValidaContratto(e.Row, NTSCInt(e.ProposedValue), "tm_codtes6", "xx_codtes6")

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    'mods 03/05/2023
    Overridable Function BeforeColUpdate_TESTAC_tm_datpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Nothing is asked unless bModCCC is set and dttEC already has rows.
            If bModCCC = False Then

                Return True

            End If

            If dttEC.Rows.Count = 0 Then

                Return True

            End If

            Dim EventArgs As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597599410480073, "Il cambio della data promozione comporterà il caricamento dei contratti validi a quella data e l'annullamento delle promozioni precedentemente applicate." & vbCrLf & "Procedere con il cambio di data?"))

            ThrowRemoteEvent(EventArgs)

            If EventArgs.RetValue = "YES" Then

                Return True

            Else

                ' When the user declines, the old date goes back into the proposed value and
                ' bNoCambioDataContratto is set, so the follow-up handler does not reload
                ' contracts. Both answers return True.
                e.ProposedValue = e.Row.Item("tm_datpromo")

                bNoCambioDataContratto = True

                Return True

            End If

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function


    'mods 03/05/2023
    Overridable Function BeforeColUpdate_TESTAC_tm_orpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            If bModCCC = False Then

                Return True

            End If

            If dttEC.Rows.Count = 0 Then

                Return True

            End If

            ' Same confirmation as for the promotion date, applied to the promotion time, and it
            ' uses the same flag when the user declines.
            Dim EventArgs As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597607273744390, "Il cambio dell'ora promozione comporterà il caricamento delle promozioni valide in quella fascia oraria e quindi l'annullamento delle promozioni precedentemente applicate." & vbCrLf & "Procedere con il cambio di orario?"))

            ThrowRemoteEvent(EventArgs)

            If EventArgs.RetValue = "YES" Then

                Return True

            Else

                e.ProposedValue = e.Row.Item("tm_orpromo")

                bNoCambioDataContratto = True

                Return True

            End If

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

    'mods 03/05/2023
    Overridable Function AfterColUpdate_TESTAC_tm_datpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            Try

                ' Contracts are reloaded through CaricaContrattiCliente only if the user did not
                ' decline the change in the matching check.
                If bNoCambioDataContratto = False Then

                    CaricaContrattiCliente()

                End If

            Catch er As Exception

                GestErr(er, Me, "")

            End Try

        Finally

            ' The Finally block clears the flag even if CaricaContrattiCliente throws, so a
            ' declined change affects only the edit it belongs to.
            bNoCambioDataContratto = False

        End Try

    End Function

    'mods 03/05/2023
    Overridable Function AfterColUpdate_TESTAC_tm_orpromo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            Try

                ' Same logic as the promotion date follow-up: reload unless declined, then clear
                ' the flag in Finally.
                If bNoCambioDataContratto = False Then

                    CaricaContrattiCliente()

                End If

            Catch er As Exception

                GestErr(er, Me, "")

            End Try

        Finally

            bNoCambioDataContratto = False

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTAC_tm_numdocex(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strPattern As String = ""
        Dim strCamp As String
        Dim appEventArgs As NTSEventArgs

        Try

            ' A blank value is accepted without any check.
            If NTSCStr(e.ProposedValue).Trim() <> "" Then

                strPattern = "(\p{IsBasicLatin})"

                ' Each character is matched on its own against \p{IsBasicLatin}, the range U+0000
                ' to U+007F. At the first character outside it, for example "è", the user is told
                ' which one, the previous value is restored and False is returned.
                For Each strCamp In NTSCStr(e.ProposedValue)

                    If Not Regex.Match(strCamp, strPattern).Success Then

                        appEventArgs = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 131971219756987286, "Il carattere '|" + strCamp + "|' non è ammesso nel campo 'Numero documento ricevuto esteso'."))

                        ThrowRemoteEvent(appEventArgs)

                        e.ProposedValue = e.Row.Item("tm_numdocex")

                        Return False

                    End If

                Next

            End If

        Catch er As Exception

            GestErr(er, Me, "")

        End Try


    End Function

    Overridable Function BeforeColUpdate_TESTA_et_oriniz(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        ' Esempio 8.459 avrà parte decimale 459 e quindi minuti. in questo caso i minuti sono >=60
        ' Controllo inserito in quanto il sistema altrimenti utilizzerebbe il 459 come parte decimale, senza tenere conto che siano minuti!

        Dim appEventArgs As NTSEventArgs

        Try

            ' The value is hours with minutes written as the decimal part. The decimal part times
            ' 100, passed through ArrDbl with 0, must not exceed 59. For example, 8.75 gives 75
            ' and is refused, while 8.30 gives 30 and passes. Zero and whole hours skip the check.
            If NTSCDec(e.ProposedValue) <> 0 AndAlso (NTSCDec(e.ProposedValue) - Int(NTSCDec(e.ProposedValue))) <> 0 AndAlso ArrDbl(((NTSCDec(e.ProposedValue) - Int(NTSCDec(e.ProposedValue))) * 100), 0) > 59 Then

                'storno la modifica
                e.ProposedValue = e.Row.Item("et_oriniz")

                appEventArgs = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132085237253606744, "Attenzione!" + vbCrLf + "I minuti, se indicati, non possono essere superiorio a 59."))

                ThrowRemoteEvent(appEventArgs)

                Return False

            End If

            Return True

        Catch er As Exception

            GestErr(er, Me, "")
            Return False

        End Try

    End Function

    Overridable Function BeforeColUpdate_TESTA_et_codappa(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim appEventArgs As NTSEventArgs
        Dim dttApp As New DataTable
        Dim bExistAppAnag As Boolean = False
        Dim bExistDataAppa As Boolean = False
        Dim bExistAppDitta As Boolean = False
        Dim dteDataDoc As Date

        Try

            ' Validation runs only for a non-zero code when tender management is enabled for
            ' strDittaCorrente. Otherwise the else branch forces the code to 0 and clears the
            ' tender data on the header.
            If NTSCInt(e.ProposedValue) <> 0 AndAlso NTSCStr(e.ProposedValue).Trim() <> "" AndAlso _
                oApp.ConfUI.Gest_Appalti(strDittaCorrente) Then

                dteDataDoc = NTSCDate(dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"))

                ' The checks run in this order: the tender is linked to the header's et_conto,
                ' then the document date is inside the validity range, then the tender is not
                ' closed. Each failure restores the header's current et_codappa and returns False.
                ' The lines after this one read dttApp.Rows(0), which is filled by
                ' ControllaAppalto.
                If Not oCldBoll.ControllaAppalto(NTSCInt(e.ProposedValue), NTSCInt(dsShared.Tables("TESTA").Rows(0).Item("et_conto")), dttApp, strDittaCorrente) Then

                    appEventArgs = New NTSEventArgs("", oApp.Tr(Me, 132314096801205282, "L'appalto selezionato non ha il cliente/fornitore corrente collegato"))

                    ThrowRemoteEvent(appEventArgs)

                    e.ProposedValue = dsShared.Tables("TESTA").Rows(0).Item("et_codappa")

                    Return False

                End If

                ' The bounds are inclusive: a document dated exactly tb_datainival or
                ' tb_datafinval is accepted.
                If dteDataDoc.CompareTo(NTSCDate(dttApp.Rows(0).Item("tb_datainival"))) < 0 OrElse dteDataDoc.CompareTo(NTSCDate(dttApp.Rows(0).Item("tb_datafinval"))) > 0 Then

                    appEventArgs = New NTSEventArgs("", oApp.Tr(Me, 132314155387519760, "L'appalto selezionato è fuori dal range temporale di validità"))

                    ThrowRemoteEvent(appEventArgs)

                    e.ProposedValue = dsShared.Tables("TESTA").Rows(0).Item("et_codappa")

                    Return False

                End If

                ' A tb_chiuso of "S" marks the tender as closed.
                If NTSCStr(dttApp.Rows(0).Item("tb_chiuso")) = "S" Then

                    appEventArgs = New NTSEventArgs("", oApp.Tr(Me, 132314159081677764, "L'appalto selezionato risulta chiuso"))

                    ThrowRemoteEvent(appEventArgs)

                    e.ProposedValue = dsShared.Tables("TESTA").Rows(0).Item("et_codappa")

                    Return False

                End If

                ' Only after all three checks pass are the description, CIG, CUP, order reference
                ' and order date copied from the tender onto the header row.
                dsShared.Tables("TESTA").Rows(0).Item("xx_desappa") = dttApp.Rows(0).Item("tb_desappa")
                dsShared.Tables("TESTA").Rows(0).Item("et_cig") = dttApp.Rows(0).Item("tb_idcig")
                dsShared.Tables("TESTA").Rows(0).Item("et_cup") = dttApp.Rows(0).Item("tb_idcup")
                dsShared.Tables("TESTA").Rows(0).Item("et_riferimpa") = dttApp.Rows(0).Item("tb_riford")
                dsShared.Tables("TESTA").Rows(0).Item("et_datordpa") = dttApp.Rows(0).Item("tb_datord")

            Else

                ' Because this branch also runs when tender management is off, any code entered
                ' then is turned into 0.
                e.ProposedValue = 0
                dsShared.Tables("TESTA").Rows(0).Item("xx_desappa") = ""
                dsShared.Tables("TESTA").Rows(0).Item("et_cig") = ""
                dsShared.Tables("TESTA").Rows(0).Item("et_cup") = ""
                dsShared.Tables("TESTA").Rows(0).Item("et_riferimpa") = ""
                ' The order date is cleared with DBNull, while the text fields are cleared with
                ' empty strings.
                dsShared.Tables("TESTA").Rows(0).Item("et_datordpa") = DBNull.Value

            End If

            Return True

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function
    Overridable Function AfterColUpdate_TESTA_et_codappa(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim appEventArgs As NTSEventArgs

        Try

            ' Nothing is done when there are no rows or tender management is off, and True is
            ' returned.
            If dttEC.Rows.Count = 0 OrElse oApp.ConfUI.Gest_Appalti(strDittaCorrente) = False Then

                Return True

            End If

            ' Asked only when there are rows and tender management is on; "NO" or "CANCEL" leaves
            ' the rows as they are, any other answer writes the new code to every row.
            appEventArgs = New NTSEventArgs("MSG_YESNOCANC", oApp.Tr(Me, 132514645529519719, "Cambiare anche il codice appalto delle righe del documento?"))

            ThrowRemoteEvent(appEventArgs)

            If appEventArgs.RetValue.ToString() = "NO" OrElse appEventArgs.RetValue.ToString() = "CANCEL" Then

                Return True

            End If

            ' Writes the value just stored on the header into ec_codappa of each row of dttEC,
            ' with no further check per row.
            For Each dtrRow As DataRow In dttEC.Rows

                dtrRow.Item("ec_codappa") = e.ProposedValue

            Next

        Catch er As Exception

            GestErr(er, Me, "")

        End Try

    End Function

End Class
