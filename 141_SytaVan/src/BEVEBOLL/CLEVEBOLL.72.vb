' These routines carry rows from a source table into the document detail table dttEC and manage a
' selection grid whose column events are named SALDICV. InserisciDaCtoVisione_AggiungiRiga either
' appends a new detail row or reuses a pending one. It fills the row from the source, enriches it
' with the movement row read through oCldBoll, and saves it with RecordSalva. The Before and After
' column handlers share strPrevCelValue, so an unchanged value skips the After step. Both handlers
' dispatch by reflection to per-column methods, which keep the xx_selez flag and the quantities to
' process in step.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Returns False when the article code is empty, when the movement lookup fails or when the
    ''' save fails. An exception goes to GestErr and leaves the default False result. dRapportoQta
    ''' scales the source quantity.
    ''' </summary>
    Public Overridable Function InserisciDaCtoVisione_AggiungiRiga(ByVal dtrT As DataRow, ByVal dRapportoQta As Decimal) As Boolean
        Dim dtrQ As DataRow
        Dim dtbM As DataTable
        Dim strMsgErr As String = ""
        Dim nColli As Decimal = 0

        Try
            ' A non-empty strCodArtCV means the row at nPosizione is reused. Clearing strCodArtCV
            ' and nFaseCV makes the next call append a fresh row instead.
            If strCodArtCV = "" Then
                dtrQ = dttEC.Rows.Add()
            Else
                dtrQ = dttEC.Rows(nPosizione)
                strCodArtCV = ""
                nFaseCV = 0
            End If
            With dtrQ
                .Item("codditt") = "."
                .Item("codditt") = strDittaCorrente
                .Item("ec_codart") = dtrT.Item("mm_codart")

                ' RejectChanges undoes the edits; on a freshly added row it also removes the row
                ' from dttEC.
                If NTSCStr(.Item("ec_codart")).Trim = "" Then
                    dtrQ.RejectChanges()
                    Return False
                End If

                .Item("ec_descr") = dtrT.Item("mm_descr")
                .Item("ec_desint") = dtrT.Item("mm_desint")
                .Item("ec_note") = dtrT.Item("mm_note")
                .Item("ec_fase") = dtrT.Item("mm_fase")

                ' The quantity is filled only when the existing value converts to zero. For
                ' example, mm_quadaeva 10 with dRapportoQta 0.5 gives 5.
                If NTSCInt(.Item("ec_quant")) = 0 Then
                    .Item("ec_quant") = NTSCDec(dtrT.Item("mm_quadaeva")) * dRapportoQta
                End If

                ' When the conversion succeeds, the value left in nColli is stored in ec_colli.
                ' bInValidazQuant is raised only while that assignment runs.
                If DirectCast(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, NTSCDec(.Item("ec_quant")), NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")), .Item("ec_unmis").ToString, nColli, strMsgErr, 6, ".", ".", -1, ".", -1, ".", ".") = True Then
                    bInValidazQuant = True
                    .Item("ec_colli") = nColli
                    bInValidazQuant = False
                End If

                ' Flags "A", "S" and a single space route the lot to xxo_lottox. Any other value,
                ' the empty string included, routes it to ec_lotto.
                Select Case NTSCStr(dtrT.Item("mm_flkit"))
                    Case "A", "S", " "
                        .Item("xxo_lottox") = dtrT.Item("mm_lotto")
                    Case Else
                        .Item("ec_lotto") = dtrT.Item("mm_lotto")
                End Select

                .Item("ec_commeca") = dtrT.Item("mm_commeca")
                .Item("ec_subcommeca") = dtrT.Item("mm_subcommeca")

                ' The second job fields are copied only when a second warehouse ec_magaz2 is set.
                If NTSCInt(.Item("ec_magaz2")) <> 0 Then
                    .Item("ec_commeca2") = dtrT.Item("mm_commeca2")
                    .Item("ec_subcommeca2") = dtrT.Item("mm_subcommeca2")
                End If

                .Item("ec_cvtipo") = dtrT.Item("mm_cvtipo")
                .Item("ec_cvanno") = dtrT.Item("mm_cvanno")
                .Item("ec_cvserie") = dtrT.Item("mm_cvserie")
                .Item("ec_cvnum") = dtrT.Item("mm_cvnum")
                .Item("ec_cvriga") = dtrT.Item("mm_cvriga")


                ' An empty kit flag is stored as a single space, so the row always carries a
                ' non-empty flag.
                If NTSCStr(dtrT.Item("mm_flkit")) = "" Then
                    .Item("ec_flkit") = " "
                Else
                    .Item("ec_flkit") = dtrT.Item("mm_flkit")
                End If

                .Item("ec_ktriga") = NTSCInt(dtrT.Item("mm_ktriga"))

                'Mettere tutto a zero in caso di padre di kit
                If NTSCInt(dtrT.Item("mm_ktriga")) <> 0 AndAlso dttEC.Select("ec_riga = " & NTSCInt(dtrT.Item("mm_ktriga"))).Length > 0 Then
                    If dttEC.Select("ec_riga = " & NTSCInt(dtrT.Item("mm_ktriga")))(0)("ec_flkit").ToString = "S" Then
                        .Item("ec_prezvalc") = 0
                        .Item("ec_preziva") = 0
                        .Item("ec_prezzo") = 0
                        .Item("ec_prelist") = 0
                        .Item("ec_flprznet") = "N"
                        .Item("ec_scont1") = 0
                        .Item("ec_scont2") = 0
                        .Item("ec_scont3") = 0
                        .Item("ec_scont4") = 0
                        .Item("ec_scont5") = 0
                        .Item("ec_scont6") = 0
                        .Item("ec_provv") = 0
                        .Item("ec_provv2") = 0
                        .Item("ec_provv3") = 0
                        .Item("ec_provv4") = 0
                        .Item("ec_provv5") = 0
                        .Item("ec_vprovv") = 0
                        .Item("ec_vprovv2") = 0
                        .Item("ec_vprovv3") = 0
                        .Item("ec_vprovv4") = 0
                        .Item("ec_vprovv5") = 0
                        .Item("ec_codtpro") = 0
                        .Item("ec_flprov1val") = "N"
                        .Item("ec_flprov2val") = "N"
                        .Item("ec_flprov3val") = "N"
                        .Item("ec_flprov4val") = "N"
                        .Item("ec_flprov5val") = "N"
                        If bMandati AndAlso bDocMandati Then
                            .Item("ec_codagen") = 0
                            .Item("ec_codagen2") = 0
                            .Item("ec_codagen3") = 0
                            .Item("ec_codagen4") = 0
                            .Item("ec_codagen5") = 0
                        End If
                    End If
                End If

                'mettere codappa anche sulla riga nuova
                .Item("ec_codappa") = dtrT.Item("mm_codappa")


                dtbM = New DataTable
                ' The source movement row is read with the five cv key fields. If the read fails,
                ' the method returns False before anything is saved.
                If Not oCldBoll.GetMovmagRiga(strDittaCorrente, dtrT.Item("mm_cvtipo").ToString, NTSCInt(dtrT.Item("mm_cvanno")), dtrT.Item("mm_cvserie").ToString, NTSCInt(dtrT.Item("mm_cvnum")), NTSCInt(dtrT.Item("mm_cvriga")), dtbM) Then
                    Return False
                End If

                If dtbM.Rows.Count > 0 Then
                    .Item("ec_stasino") = dtbM.Rows(0).Item("mm_stasino")
                    .Item("ec_codcena") = dtbM.Rows(0).Item("mm_codcena")
                    .Item("ec_disbasvers") = dtbM.Rows(0).Item("mm_disbasvers")

                    ' Prices and discounts come from the movement row only when
                    ' bUsaPrezziScontiCtoVisione is set. With et_scorpo "S" on the header, the
                    ' VAT-inclusive price goes to ec_preziva; otherwise the price goes to
                    ' ec_prezzo.
                    If bUsaPrezziScontiCtoVisione Then
                        .Item("ec_prelist") = dtbM.Rows(0).Item("mm_prelist")
                        .Item("ec_prezvalc") = dtbM.Rows(0).Item("mm_prezvalc")
                        If NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" Then
                            .Item("ec_preziva") = dtbM.Rows(0).Item("mm_preziva")
                        Else
                            .Item("ec_prezzo") = dtbM.Rows(0).Item("mm_prezzo")
                        End If
                        .Item("ec_scont1") = dtbM.Rows(0).Item("mm_scont1")
                        .Item("ec_scont2") = dtbM.Rows(0).Item("mm_scont2")
                        .Item("ec_scont3") = dtbM.Rows(0).Item("mm_scont3")
                        .Item("ec_scont4") = dtbM.Rows(0).Item("mm_scont4")
                        .Item("ec_scont5") = dtbM.Rows(0).Item("mm_scont5")
                        .Item("ec_scont6") = dtbM.Rows(0).Item("mm_scont6")
                        .Item("ec_codiva") = dtbM.Rows(0).Item("mm_codiva")
                        .Item("ec_controp") = dtbM.Rows(0).Item("mm_controp")
                    End If
                End If
            End With

            AggiornaConai(dtrQ)

            ' The 24 size quantities are written to the last row of dttECTC, which is taken as the
            ' row that pairs with dtrQ.
            If bModTCO And NTSCInt(dtrQ.Item("xxo_codtagl")) <> 0 Then
                For I As Integer = 1 To 24
                    dttECTC.Rows(dttECTC.Rows.Count - 1).Item("ec_quant" & I.ToString("00")) = NTSCDec(dtrT.Item("mm_quadaeva_" & I.ToString("00")))
                Next
            End If

            ' When the save fails, the paired size row and dtrQ are both deleted before returning
            ' False.
            If Not RecordSalva(dtrQ, False, Nothing) Then
                If bModTCO And NTSCInt(dtrQ.Item("xxo_codtagl")) <> 0 Then
                    dttECTC.Rows(dttECTC.Rows.Count - 1).Delete()
                End If
                dtrQ.Delete()
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' An unchanged value stores "COLUMN;" in strPrevCelValue and stops here, so the After handler
    ''' skips this edit. A failed CheckCellaShort is raised as NTSException and ends up in GestErr.
    ''' Otherwise, the column mm_quadaeva dispatches to BeforeColUpdate_SALDICV_mm_quadaeva if that
    ''' method exists.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_SALDICV(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsgErr As String = ""
        Dim strMTH As String

        Dim mth As System.Reflection.MethodInfo

        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString, e) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CheckCellaShort(e, strMsgErr) Then Throw New NTSException(strMsgErr)

            strMTH = "BeforeColUpdate_SALDICV_" & e.Column.ColumnName.ToLower
            mth = Me.GetType().GetMethod(strMTH)
            If mth IsNot Nothing Then mth.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    ''' <summary>
    ''' A proposed quantity of zero clears the selection flag; any other amount sets it.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_SALDICV_mm_quadaeva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCDec(e.ProposedValue) = 0 Then
                e.Row("xx_selez") = "N"
            Else
                e.Row("xx_selez") = "S"
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_SALDICV(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMTH As String

        Dim mth As System.Reflection.MethodInfo

        Dim objN As NTSEventArgs

        Try
            ' The marker left by the Before handler is removed once and the update stops there.
            ' For MM_QUADAEVA, the 12 characters of "MM_QUADAEVA;" are cut from the string.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' The GRIAGG event carries the table and column names joined by "§".
            objN = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            ThrowRemoteEvent(objN)

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' The per-column method is looked up by its lower-case column name, as in
            ' AfterColUpdate_SALDICV_xx_selez.
            strMTH = "AfterColUpdate_SALDICV_" & e.Column.ColumnName.ToLower
            mth = Me.GetType().GetMethod(strMTH)
            If mth IsNot Nothing Then mth.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a row copies the residual quantity mm_qtares, and its 24 size residuals, into the
    ''' quantities to process. Deselecting sets all 25 of them to zero.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_SALDICV_xx_selez(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim nI As Integer = 0
        Try
            If NTSCStr(e.ProposedValue) = "S" Then
                e.Row("mm_quadaeva") = NTSCDec(e.Row("mm_qtares"))
                For nI = 1 To 24
                    e.Row("mm_quadaeva_" & nI.ToString("00")) = NTSCDec(e.Row("mm_qtares_" & nI.ToString("00")))
                Next
            Else
                e.Row("mm_quadaeva") = 0
                For nI = 1 To 24
                    e.Row("mm_quadaeva_" & nI.ToString("00")) = 0
                Next
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The document key comes from the first header row of dttET, with lRiga added as the line. Any
    ''' exception is logged and reported as False.
    ''' </summary>
    Public Overridable Function EsisteCollaudo(ByVal lRiga As Integer) As Boolean
        Try
            Return oCldBoll.EsisteCollaudo(strDittaCorrente _
                                           , NTSCStr(dttET.Rows(0).Item("et_tipork")) _
                                           , NTSCInt(dttET.Rows(0).Item("et_anno")) _
                                           , NTSCStr(dttET.Rows(0).Item("et_serie")) _
                                           , NTSCInt(dttET.Rows(0).Item("et_numdoc")) _
                                           , lRiga)
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

End Class
