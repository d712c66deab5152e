' Reacts to edits of the xxa_pmqtarim, xxa_pmvalrim and xx2_pmsalcon columns by realigning the
' linked fields of the row, restores a single filtered row, and saves the PRIANA2 table either as
' an insert/update or as a deletion. The column handlers stop at once while bNonValidare is set,
' and route errors through GestErrorCallThrow, which chooses between throwing an NTSException and
' raising a remote event. When bModPM is set, Salva first reverses the earlier effect of changed
' rows on the proeseb archive and then posts their current values. It does this on throwaway
' one-row clones of PRIANA2, then saves through oCldPria or, when strChiamante is PRIN, only
' accepts the changes in memory.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BASIS
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__STDPRN
Imports SytaVan.CLD__BASE
Imports SytaVan.CLDCXPRIA
Imports SytaVan.CLNCXPRIA


Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    ''' <summary>
    ''' Keeps xxa_pmvalrim proportional to xxa_pmqtarim using the unit value
    ''' xxa_pmvalres/xxa_pmqtares, then lets the two shared routines realign the dependent fields.
    ''' </summary>
    Public Overridable Overloads Sub AfterColUpdate_xxa_pmqtarim(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bNonValidare Then
                Exit Sub
            End If

            ' Both quantities must be non-zero: a zero xxa_pmqtares would divide by zero, and a
            ' zero xxa_pmqtarim leaves the value untouched. Example: valres 100, qtares 4, qtarim
            ' 3 gives 75, rounded to the decimals returned by TrovaNdec(0).
            If Not NTSCDec(e.Row("xxa_pmqtares")) = 0 And _
                Not NTSCDec(e.Row("xxa_pmqtarim")) = 0 Then
                e.Row("xxa_pmvalrim") = _
                    ArrDbl((NTSCDec(e.Row("xxa_pmvalres")) / NTSCDec(e.Row("xxa_pmqtares"))) * NTSCDec(e.Row("xxa_pmqtarim")), _
                      oCldPria.TrovaNdec(0))
            End If

            ' The boolean arguments differ per handler: the quantity handler sets the third, the
            ' value handler the fourth, and the pmsalcon handler passes its own combination.
            SistemaPMSalcon(e.Row, False, True, False)
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, False, True, False, False)

        Catch ex As Exception
            ' Same error routing as every handler in this class: rethrow as NTSException or report
            ' through a remote event, never both.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only realigns the dependent fields; unlike the quantity handler it never derives one column
    ''' from the other.
    ''' </summary>
    Public Overridable Overloads Sub AfterColUpdate_xxa_pmvalrim(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If bNonValidare Then
                Exit Sub
            End If

            SistemaPMSalcon(e.Row, False, False, True)
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, False, False, False, True)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    Public Overridable Overloads Sub AfterColUpdate_xx2_pmsalcon(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strApp As String

        Try

            If bNonValidare Then
                Exit Sub
            End If

            ' N leaves both columns alone, S clears both xxa_pmqtarim and xxa_pmvalrim, V clears
            ' only the value, Q only the quantity; any other code changes nothing here but still
            ' reaches the call below.
            strApp = NTSCStr(e.Row("xx2_pmsalcon"))

            If strApp = "N" Then
            ElseIf strApp = "S" Then
                e.Row("xxa_pmqtarim") = 0
                e.Row("xxa_pmvalrim") = 0
            ElseIf strApp = "V" Then
                e.Row("xxa_pmvalrim") = 0
            ElseIf strApp = "Q" Then
                e.Row("xxa_pmqtarim") = 0
            End If

            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, False, False, True, False)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Undoes pending edits on the nRow-th row among those matching strFilter and clears
    ''' bHasChanges. Any error, such as an index past the matches, is swallowed and the function
    ''' returns False, its default value.
    ''' </summary>
    Public Overridable Overloads Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("PRIANA2").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Ripristina = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Saves pending PRIANA2 changes, or with bDelete checks and posts the deleted rows; returns
    ''' False when a check fails, a save fails, or an error is reported rather than thrown.
    ''' </summary>
    Public Overridable Overloads Function Salva(ByVal bDelete As Boolean) As Boolean

        Dim arrRowsPriana2Mod() As DataRow = Nothing
        Dim arrRowsPriana2Del() As DataRow = Nothing
        Dim dttAppoPriana2 As New DataTable
        Dim nKo As Integer = 0
        Dim Row2AggPmKo As DataRow
        Dim RowPriana2Del As DataRow
        Dim bOk As Boolean = False

        Try
            ' Taken before TestPreSalva and CompilaCampi run, so the array holds the rows that
            ' were added or modified at this moment.
            arrRowsPriana2Mod = dsShared.Tables("PRIANA2").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If Not bDelete Then
                If Not TestPreSalva() Then Return False
                If bModPM Then
                    For Each Row2AggPmKo In arrRowsPriana2Mod
                        ' Only a modified row has an earlier posting to reverse; an added row goes
                        ' straight to the normal posting below.
                        If Row2AggPmKo.RowState = DataRowState.Modified Then
                            'storno
                            For nKo = 0 To 1
                                dttAppoPriana2 = New DataTable
                                dttAppoPriana2 = dsShared.Tables("PRIANA2").Clone()

                                ' ImportRow copies the row with its versions and state, so
                                ' RejectChanges on the copy brings back the original values
                                ' without touching the row in dsShared.
                                dttAppoPriana2.ImportRow(Row2AggPmKo)
                                dttAppoPriana2.Rows(0).RejectChanges()

                                ' The two passes convert the copy with a different flag, False
                                ' then True, and post it with mode 1 to reverse the stored effect.
                                ConverPriana2Priana(dttAppoPriana2, IIf(nKo = 0, False, True))

                                If Not oCldPria.AggProesebDaPrianaDao(strDittaCorrente, 1, _
                                                        "TTPRIANA", 0, "TTPROESEC", _
                                                        lIITtproesebappo, NTSCInt(dttAppoPriana2.Rows(0).Item("pa_progr")), _
                                                        Nothing, dttAppoPriana2) Then

                                    ' A failed archive update is reported but does not stop the
                                    ' save.
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418285292900390, "Attenzione: non è stato possibile aggiornare la commessa (storno in proeseb) sugli archivi !")))
                                End If
                            Next nKo
                            'fine storno

                            dttAppoPriana2 = New DataTable
                            dttAppoPriana2 = dsShared.Tables("PRIANA2").Clone()

                            dttAppoPriana2.ImportRow(Row2AggPmKo)
                            dttAppoPriana2.Rows(0).RejectChanges()

                            ' The four accumulators are reset before the residues are recomputed
                            ' from the original values of the row.
                            dQtadispassD = 0
                            dValdispassD = 0
                            dQtadispassA = 0
                            dValdispassA = 0
                            'Determinazione Residui precedenti archiviati al giorno della registrazione
                            AggResAltriRkTTPriana(False, 1, 0, dsShared.Tables("PRIANA2"), dttAppoPriana2.Rows(0), dQtadispassD, dValdispassD)

                            '2') ricalcolo dei residui attuali del capo
                            AggResAltriRkTTPriana(True, 1, 0, dsShared.Tables("PRIANA2"), dttAppoPriana2.Rows(0), dQtadispassA, dValdispassA)
                        End If


                        'normale
                        For nKo = 0 To 1
                            ' Without RejectChanges the copy carries the current values, posted
                            ' with mode 0 in both passes.
                            dttAppoPriana2 = New DataTable
                            dttAppoPriana2 = dsShared.Tables("PRIANA2").Clone()

                            dttAppoPriana2.ImportRow(Row2AggPmKo)

                            ConverPriana2Priana(dttAppoPriana2, IIf(nKo = 0, False, True))

                            If Not oCldPria.AggProesebDaPrianaDao(strDittaCorrente, 0, _
                                                    "TTPRIANA", 0, "TTPROESEC", _
                                                    lIITtproesebappo, NTSCInt(dttAppoPriana2.Rows(0).Item("pa_progr")), _
                                                    Nothing, dttAppoPriana2) Then

                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418307560341796, "Attenzione: non è stato possibile aggiornare la commessa (proeseb) sugli archivi !")))
                            End If

                        Next nKo

                        'fine normale

                        AggResAltriRkTTPriana(False, 0, 0, dsShared.Tables("PRIANA2"), Row2AggPmKo, dQtadispassD, dValdispassD)


                        '2') ricalcolo dei residui attuali del capo
                        AggResAltriRkTTPriana(True, 0, 0, dsShared.Tables("PRIANA2"), Row2AggPmKo, dQtadispassA, dValdispassA)

                    Next
                End If

                ' CompilaCampi runs after the archive updates and can still abort the save.
                If Not CompilaCampi() Then
                    Return False
                End If


            Else


                ' The Original version is read because ADO.NET refuses access to the current
                ' values of a deleted row.
                For Each RowPriana2Del In dsShared.Tables("PRIANA2").Select("", "", DataViewRowState.Deleted)

                    ' Example: with tb_dtulaca at the end of March, a row registered on that day
                    ' or earlier is refused, while one registered the next day passes.
                    If NTSCDate(RowPriana2Del("pa2_datreg", DataRowVersion.Original)) <= NTSCDate(dttDitta.Rows(0).Item("tb_dtulaca")) Then
                        ThrowRemoteEvent( _
                            New NTSEventArgs("", oApp.Tr(Me, 129229039048007812, _
                                "Impossibile cancellare: la data registrazione non è successiva alla data ultimo aggiornamento CA impostata in anagrafica ditta (|" & NTSCDate(dttDitta.Rows(0).Item("tb_dtulaca")).ToShortDateString & "|)")))
                        Return False
                    End If
                Next


                ' Deletion is allowed when tb_codesco in dttTabesco is at or after tb_escomp, or
                ' equals tb_escompp while tb_azdoppes is S; every other year is refused.
                If NTSCInt(dttTabesco.Rows(0).Item("tb_codesco")) >= NTSCInt(dttDitta.Rows(0).Item("tb_escomp")) Then

                ElseIf (NTSCInt(dttTabesco.Rows(0).Item("tb_codesco")) = NTSCInt(dttDitta.Rows(0).Item("tb_escompp"))) And _
                        (NTSCStr(dttDitta.Rows(0).Item("tb_azdoppes")) = "S") Then

                Else

                    ThrowRemoteEvent( _
                        New NTSEventArgs("", oApp.Tr(Me, 129229044063457031, _
                            "Impossibile cancellare: l'esercizio contabile indicato nella registrazione, in anagrafica ditta, risulta essere NON MODIFICABILE.")))
                    Return False
                End If
                If bModPM Then
                    ' Only the first deleted row, arrRowsPriana2Del(0), is reversed and used for
                    ' the residue recomputation.
                    arrRowsPriana2Del = dsShared.Tables("PRIANA2").Select("", "", DataViewRowState.Deleted)
                    For nKo = 0 To 1
                        dttAppoPriana2 = New DataTable
                        dttAppoPriana2 = dsShared.Tables("PRIANA2").Clone()

                        dttAppoPriana2.ImportRow(arrRowsPriana2Del(0))
                        ' RejectChanges turns the deleted copy back into an unchanged row carrying
                        ' its original values, which the reversal needs.
                        dttAppoPriana2.Rows(0).RejectChanges()

                        ConverPriana2Priana(dttAppoPriana2, IIf(nKo = 0, False, True))

                        If Not oCldPria.AggProesebDaPrianaDao(strDittaCorrente, 1, _
                                                "TTPRIANA", 0, "TTPROESEC", _
                                                lIITtproesebappo, NTSCInt(dttAppoPriana2.Rows(0).Item("pa_progr")), _
                                                Nothing, dttAppoPriana2) Then

                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418092670097656, "Attenzione: non è stato possibile aggiornare la commessa (storno in proeseb) sugli archivi !")))
                        End If
                    Next nKo
                    'fine storno

                    dttAppoPriana2 = New DataTable
                    dttAppoPriana2 = dsShared.Tables("PRIANA2").Clone()

                    dttAppoPriana2.ImportRow(arrRowsPriana2Del(0))
                    dttAppoPriana2.Rows(0).RejectChanges()

                    AggResAltriRkTTPriana(False, 1, 0, dsShared.Tables("PRIANA2"), dttAppoPriana2.Rows(0), dQtadispassD, dValdispassD)

                    '2') ricalcolo dei residui attuali del capo
                    AggResAltriRkTTPriana(True, 1, 0, dsShared.Tables("PRIANA2"), dttAppoPriana2.Rows(0), dQtadispassA, dValdispassA)

                End If

            End If

            ' From PRIN nothing is written to the database: changes are accepted in memory and
            ' bHasChanges is set True, unlike the direct-save path, which clears it.
            If strChiamante = "PRIN" Then
                dsShared.AcceptChanges()
                bOk = True
                bHasChanges = True
            Else
                ' SaveData writes the whole dataset. The TTPROESEC and TTTASKS instance tables are
                ' reset through their ids only on success and only when bModPM is set.
                bOk = oCldPria.SaveData(strDittaCorrente, dsShared, bModPM)
                If bOk Then
                    If bModPM Then
                        oCldPria.ResetTblInstId("TTPROESEC", False, lIITtproesebappo)
                        oCldPria.ResetTblInstId("TTTASKS", False, lIItttasks)

                    End If

                    bHasChanges = False
                End If
            End If

            Return bOk

        Catch ex As Exception

            ' When errors are not rethrown the function falls through and returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

End Class
