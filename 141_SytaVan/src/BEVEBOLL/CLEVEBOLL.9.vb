' Runs before a change to a document header column is stored. Each handler checks the proposed
' value in e, may replace it, and returns False to refuse it. It then updates related columns in
' the header row (dttET or e.Row), the first dttETC row, or the detail tables dttEC and dttECIMP.
' Class-level state is shared between calls: nMsgMagaz keeps the user's answer about copying the
' causale to the rows, lNumprot, nRegiva and strAlfpro keep the protocol values, and
' bRicalcolaCLAVM asks for a later recalculation. Exceptions go to GestErr, and the function then
' ends without a Return, so it yields the Boolean default False.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region " Codice"

#Region " Testa"
    ''' <summary>
    ''' Checks a new warehouse causale for the header and can copy it to the detail rows. When the
    ''' code is rejected, the current et_causale is put back into the proposed value and False is
    ''' returned.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            Dim nRit As Integer = 0
            Dim sCausaleAttuale As String = ""
            Dim sCausaleSuccessiva As String = ""
            Dim strRetMessage As String = ""

            ' Zero means the causale is being cleared, so the second warehouse and the description
            ' are reset and no lookup is done.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("et_magaz2") = 0
                e.Row("xx_causale") = ""
                Return True
            End If

            ' ValCodiceDb fills dttTabucamTesta with the causale row and strRetMessage with its
            ' description. All later reads of dttTabucamTesta.Rows(0) depend on this lookup having
            ' succeeded.
            If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCAUM", "N", strRetMessage, dttTabucamTesta) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128661422337500000, "Codice CAUSALE DI MAGAZZINO |" & NTSCInt(e.ProposedValue).ToString & "| non corretto")))
                e.ProposedValue = e.Row("et_causale")
                Return False
            End If

            ' se gestione manuale conto lavoro attiva, tipo documento 'T' e tipo causale in [KEFSXYP] errore
            If bClavMan AndAlso
                    NTSCStr(e.Row("et_tipork")) = "T" AndAlso
                  "KEFSXYP".Contains(NTSCStr(dttTabucamTesta.Rows(0).Item("tb_tipcaum"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132590790821050139, "Attenzione! Con attiva la gestione manuale del conto" & vbCrLf &
                                            "lavoro attivo, non è possibile indicare sui carichi" & vbCrLf &
                                            "di produzione una causale avente tipo legato ai riferimenti" & vbCrLf &
                                            "al conto lavoro.")))
                e.ProposedValue = e.Row("et_causale")
                Return False
            End If

            ' When tb_causec is zero the causale has no linked second causale, so the header's
            ' second warehouse is reset.
            e.Row("xx_causale") = strRetMessage
            If NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec")) = 0 Then
                e.Row("et_magaz2") = 0
            End If
            ' This applies only to non-order documents with manual conto lavoro and at least one
            ' row. A causale of type "E" sets bRicalcolaCLAVM, and other code reads that flag
            ' later.
            If Not BORDINI AndAlso bClavMan AndAlso dttEC.Rows.Count > 0 Then
                If NTSCInt(e.ProposedValue) <> 0 AndAlso
                   NTSCStr(dttTabucamTesta.Rows(0).Item("tb_tipcaum")) = "E" Then
                    bRicalcolaCLAVM = True
                End If
            End If

            ' If the Accconf check for "CA" fails, the value is forced to 0 rather than restored,
            ' and the update is refused.
            If Not Accconf_CheckBeforecolupdate("CA", NTSCInt(e.ProposedValue)) Then
                e.ProposedValue = 0
                Return False
            End If

            ' tb_testci is grouped into three classes: blank, "A" for A/B, and "D" for D/E. Any
            ' other value leaves sCausaleAttuale empty. For example, a header causale with testci
            ' "B" gives "A".
            Select Case dttTabucamTesta.Rows(0).Item("tb_testci").ToString
                Case " " : sCausaleAttuale = " "
                Case "A", "B" : sCausaleAttuale = "A"
                Case "D", "E" : sCausaleAttuale = "D"
            End Select

            ' The prompt applies only to a positive causale when rows exist. Outside duplication
            ' it always applies. During duplication it applies only when one of the three
            ' duplication flags allows it.
            If NTSCInt(e.ProposedValue) > 0 AndAlso dttEC.Rows.Count > 0 AndAlso
               (Not bInDuplicadoc OrElse (bInDuplicadoc AndAlso bRichModifTipobfInDuplicazione) OrElse
               (bInDuplicadoc AndAlso bDaCoerenzaSerieTipobfInDuplica) OrElse
                (bInDuplicadoc AndAlso nDuplicaDoc_CambioTipoBF_AggiornaCausale <> 0)) Then

                ' nMsgMagaz is reused without asking only when document models are active: 1
                ' answers YES and 2 answers NO. During duplication, a nonzero CambioTipoBF setting
                ' forces YES, and otherwise the user is asked.
                Dim evAsk As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128734886791183839, "Modificare la causale di magazzino su tutte le righe di questo documento?"))
                If nMsgMagaz = 1 AndAlso oApp.oGvar.bModelliDoc Then
                    evAsk.RetValue = "YES"
                ElseIf nMsgMagaz = 2 AndAlso oApp.oGvar.bModelliDoc Then
                    evAsk.RetValue = "NO"
                ElseIf bInDuplicadoc AndAlso nDuplicaDoc_CambioTipoBF_AggiornaCausale <> 0 Then
                    evAsk.RetValue = "YES"
                Else
                    ThrowRemoteEvent(evAsk)
                End If
                ' The answer is stored in nMsgMagaz so that a later change under document models
                ' reuses it.
                If evAsk.RetValue = "YES" Then
                    nMsgMagaz = 1
                    If bModMES AndAlso bModMES_WMS Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO_POPUP", oApp.Tr(Me, 133870559035209947,
                                        "In presenza di integrazione con il MES e modulo WMS attivo, le righe di articoli gestiti dal MES rimarranno con le causali indicate al momento dell'invio al MES.")))
                    End If
                    ' Only rows for which IsRowMesEnable returns True are changed, so MES-managed
                    ' rows keep their causale, as the popup above says.
                    For nRit = 0 To dttEC.Rows.Count - 1
                        If IsRowMesEnable(nRit) Then
                            ' With bModPM, a row tied to a task (nonzero ec_pmtaskid) is changed
                            ' only when its xxo_testci class matches the header's class. For
                            ' example, header "B" and row "A" both give "A", so the row is
                            ' updated. Rows without a task are always updated.
                            If bModPM Then
                                sCausaleSuccessiva = ""
                                Select Case dttEC.Rows(nRit).Item("xxo_testci").ToString
                                    Case " " : sCausaleSuccessiva = " "
                                    Case "A", "B" : sCausaleSuccessiva = "A"
                                    Case "D", "E" : sCausaleSuccessiva = "D"
                                End Select
                                If sCausaleAttuale = sCausaleSuccessiva Or NTSCInt(dttEC.Rows(nRit).Item("ec_pmtaskid")) = 0 Then
                                    dttEC.Rows(nRit).Item("ec_causale") = NTSCInt(e.ProposedValue)
                                    ' A causale without a linked one clears the row's second
                                    ' causale, warehouse and commessa. Otherwise ec_causale2 takes
                                    ' tb_causec, and ec_commeca2 is copied from ec_commeca only
                                    ' when it is still zero.
                                    If NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec")) = 0 Then
                                        dttEC.Rows(nRit).Item("ec_causale2") = 0
                                        dttEC.Rows(nRit).Item("ec_magaz2") = 0
                                        dttEC.Rows(nRit).Item("ec_commeca2") = 0
                                    Else
                                        dttEC.Rows(nRit).Item("ec_causale2") = NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec"))
                                        If NTSCInt(dttEC.Rows(nRit).Item("ec_commeca2")) = 0 Then dttEC.Rows(nRit).Item("ec_commeca2") = dttEC.Rows(nRit).Item("ec_commeca")
                                    End If
                                End If
                            Else
                                ' When bModPM is off, the same update is made with no class or
                                ' task check.
                                dttEC.Rows(nRit).Item("ec_causale") = NTSCInt(e.ProposedValue)
                                If NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec")) = 0 Then
                                    dttEC.Rows(nRit).Item("ec_causale2") = 0
                                    dttEC.Rows(nRit).Item("ec_magaz2") = 0
                                    dttEC.Rows(nRit).Item("ec_commeca2") = 0
                                Else
                                    dttEC.Rows(nRit).Item("ec_causale2") = NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec"))
                                    If NTSCInt(dttEC.Rows(nRit).Item("ec_commeca2")) = 0 Then dttEC.Rows(nRit).Item("ec_commeca2") = dttEC.Rows(nRit).Item("ec_commeca")
                                End If
                            End If
                        End If
                    Next
                Else
                    nMsgMagaz = 2
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the production-unload causale. On any document whose et_tipork is not "T", a nonzero
    ''' value is forced to 0 with a message, and validation then goes on with 0.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_causcap(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttCAUMCAP As New DataTable
        Dim nRit As Integer = 0

        Try
            'se il tipo LAVORAZIONE nn 'T' impedisco di mettere delle causali per gli scarichi a produzione 
            If dttET.Rows(0).Item("et_tipork").ToString <> "T" And NTSCInt(e.ProposedValue) <> 0 Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128662072983750000, "La causale per gli scarichi a produzione deve essere compilata solo nei documenti di tipo 'Carico a produzione'")))
            End If

            ' ValCodice looks up the code in CAUM, writes its description to xx_causcap and fills
            ' dttCAUMCAP. The rest of the handler runs only when it succeeds.
            If ValCodice(e, "CAUM", "xx_causcap", oApp.Tr(Me, 128661422066562500, "Codice CAUSALE DI SCARICO A PRODUZIONE |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttCAUMCAP) Then

                If Not Accconf_CheckBeforecolupdate("CS", NTSCInt(e.ProposedValue)) Then
                    e.ProposedValue = 0
                    Return False
                End If

                ' The prompt depends on dttEC having rows. A YES answer sets ec_causale on every
                ' row of dttECIMP.
                If NTSCInt(e.ProposedValue) > 0 And dttEC.Rows.Count > 0 Then
                    Dim evAsk As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128662068991718750, "Modificare la causale di magazzino (scarico a produzione) su tutte le righe di questo documento?"))
                    ThrowRemoteEvent(evAsk)
                    If evAsk.RetValue = "YES" Then
                        For nRit = 0 To dttECIMP.Rows.Count - 1
                            dttECIMP.Rows(nRit).Item("ec_causale") = NTSCInt(e.ProposedValue)
                        Next
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' On new documents only, reads the next protocol number for the VAT register. LegNuma gets
    ''' type "P" and a key of "A", the series and the register padded to three digits, for the year
    ''' in et_anno. For example, a blank series and register 2 give "A 002".
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_nregiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strAlfaPro As String = ""

        Try

            If bNew Then
                strAlfaPro = NTSCStr(dttET.Rows(0).Item("et_alfpro"))
                ' An empty series is replaced by one space, so the register digits always start at
                ' the same position in the key.
                If strAlfaPro = "" Then strAlfaPro = " "
                If NTSCInt(e.ProposedValue) > 0 Then
                    lNumprot = oCldBoll.LegNuma(strDittaCorrente, "P", ("A" & strAlfaPro) & NTSCInt(e.ProposedValue).ToString("000"), NTSCInt(dttET.Rows(0).Item("et_anno")), True)
                Else
                    ' A register of zero or less gives protocol 0 without a lookup.
                    lNumprot = 0
                End If
                nRegiva = NTSCInt(e.ProposedValue)

                ' The header protocol column and the class fields lNumprot and nRegiva are kept
                ' equal.
                e.Row("et_numprot") = lNumprot
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Handles a change of protocol series. The value is first cut by TestSerieMaxLen. On new
    ''' documents the protocol number is then read again with the new series and the current
    ''' et_nregiva. For example, series "B" and register 1 give the key "AB001".
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_alfpro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strAlfaPro As String = ""
        Dim strSeriePartita_Clean As String = ""

        Try
            strSeriePartita_Clean = TestSerieMaxLen(NTSCStr(e.ProposedValue))
            If strSeriePartita_Clean <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strSeriePartita_Clean
            End If

            ' When an already issued document is being duplicated, the protocol is not
            ' recalculated, but the trimmed series is still accepted.
            If bInDuplicadoc AndAlso bDocEmesso Then
                Return True
            End If


            If bNew Then
                strAlfaPro = NTSCStr(e.ProposedValue)
                If strAlfaPro = "" Then strAlfaPro = " "
                lNumprot = oCldBoll.LegNuma(strDittaCorrente, "P", ("A" & strAlfaPro) & NTSCInt(dttET.Rows(0).Item("et_nregiva")).ToString("000"), NTSCInt(dttET.Rows(0).Item("et_anno")), True)
                ' strAlfpro keeps the series that was used in the key, with a blank series stored
                ' as one space.
                strAlfpro = strAlfaPro

                dttET.Rows(0).Item("et_numprot") = lNumprot
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' The result of ValCodice is not used, so this handler returns True unless an exception
    ''' occurs. The code is numeric ("N") and its description goes to xx_codntra.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codntra(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ValCodice(e, "NTRA", "xx_codntra", oApp.Tr(Me, 128661399066562500, "Codice NATURA TRANSAZIONE |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The transport code is checked as a string ("S"), so the message shows the raw proposed value
    ''' rather than an integer.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codport(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ValCodice(e, "MPOR", "xx_codport", oApp.Tr(Me, 128661399652812500, "Codice TRASPORTO INTRASTAT '|" & e.ProposedValue.ToString & "|' non corretto"), "S")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the code numerically ("N") against RSTA and writes its description to xx_codrsta, and
    ''' the handler returns True whatever ValCodice returns.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codrsta(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ValCodice(e, "RSTA", "xx_codrsta", oApp.Tr(Me, 128661400446718750, "Codice REGIME STATISTICO |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Copies the withholding percentages tb_percomp and tb_perrite from the looked-up row into the
    ''' header. When no row comes back, because the code is unknown or zero, both header percentages
    ''' are set to 0.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codrtac(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttRTAC As New DataTable
        Try
            ValCodice(e, "RTAC", "xx_codrtac", oApp.Tr(Me, 131822939939394504, "Codice Assogettamento ritenuta d'acconto |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N", dttRTAC)

            If dttRTAC.Rows.Count > 0 Then
                dttET.Rows(0).Item("et_percomp") = NTSCDec(dttRTAC.Rows(0).Item("tb_percomp"))
                dttET.Rows(0).Item("et_perrite") = NTSCDec(dttRTAC.Rows(0).Item("tb_perrite"))
            Else
                dttET.Rows(0).Item("et_percomp") = 0
                dttET.Rows(0).Item("et_perrite") = 0
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The local lookup table is cleared in Finally, so this runs on both success and
            ' error.
            dttRTAC.Clear()
        End Try
    End Function

    ''' <summary>
    ''' The code is upper-cased before lookup, so the header always stores the upper-case form.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_coderog(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.ProposedValue).ToUpper Then e.ProposedValue = e.ProposedValue.ToString.ToUpper

            ValCodice(e, "EROG", "xx_coderog", oApp.Tr(Me, 129457984765928359, "Codice MODALITA' DI EROGAZIONE |'" & NTSCStr(e.ProposedValue) & "'| non corretto"), "S")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' As for et_coderog, the value is upper-cased and then checked as a string code against MODI.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_codmodi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.ProposedValue).ToUpper Then e.ProposedValue = e.ProposedValue.ToString.ToUpper

            ValCodice(e, "MODI", "xx_codmodi", oApp.Tr(Me, 129457985473838515, "Codice MODALITA' DI INCASSO |'" & NTSCStr(e.ProposedValue) & "'| non corretto"), "S")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the partita series and keeps the external document number in dttETC in step with it.
    ''' On a document that has not been issued, tm_numdocex has the form "number/series".
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_alfpar(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strSerieCorr As String = ""

        Try
            ' "|" and "'" are refused, and the series is reset to a single space, since
            ' "".PadLeft(1) gives one space.
            If NTSCStr(e.ProposedValue).Contains("|") OrElse NTSCStr(e.ProposedValue).Contains("'") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132630328299255167, "Attenzione!" & vbCrLf &
                                        "Non è possibile indicare i seguenti caratteri nella serie partita:") & vbCrLf &
                                        "'|' o apice singolo (')"))
                e.ProposedValue = "".PadLeft(1)
                Return False
            End If

            ' The series is upper-cased before the length cut, so the stored value and any built
            ' document number are upper case.
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper

            strSerieCorr = TestSerieMaxLen(NTSCStr(e.ProposedValue))
            If strSerieCorr <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strSerieCorr
            End If


            'SE NON C'È LA BOLLA 
            If Not bDocEmesso Then
                ' When no external number exists yet, it is built from et_numpar. For example,
                ' numpar 15 with series "A" gives "15/A", and a blank series gives "15". When
                ' numpar is 0 the number stays empty.
                If NTSCStr(dttETC.Rows(0).Item("tm_numdocex")).Trim = "" Then
                    If NTSCInt(e.Row.Item("et_numpar")) > 0 Then
                        strSerieCorr = NTSCStr(e.Row.Item("et_numpar")) &
                            IIf(NTSCStr(e.ProposedValue).Trim <> "",
                                "/" & NTSCStr(e.ProposedValue),
                                "").ToString
                    Else
                        strSerieCorr = ""
                    End If

                    dttETC.Rows(0).Item("tm_numdocex") = strSerieCorr
                Else
                    ' An existing number is changed only if ModificaDocumentoRicevutoCompleto
                    ' allows it. Only the text after the first "/" is replaced. For example,
                    ' "15/A" with "B" gives "15/B", "15" with "B" gives "15/B", and "15/A" with a
                    ' blank series gives "15".
                    If ModificaDocumentoRicevutoCompleto(True, NTSCStr(e.ProposedValue), False, 0) Then
                        With dttETC.Rows(0)
                            If NTSCStr(e.ProposedValue).Trim <> "" Then
                                If InStr(NTSCStr(.Item("tm_numdocex")), "/") > 0 Then
                                    strSerieCorr = Mid(NTSCStr(.Item("tm_numdocex")), 1, InStr(NTSCStr(.Item("tm_numdocex")), "/") - 1) &
                                                   IIf(NTSCStr(e.ProposedValue).Trim <> "",
                                                       "/" & NTSCStr(e.ProposedValue),
                                                       "").ToString
                                Else
                                    strSerieCorr = NTSCStr(.Item("tm_numdocex")) & "/" & NTSCStr(e.ProposedValue)
                                End If
                            Else
                                If InStr(NTSCStr(.Item("tm_numdocex")), "/") > 0 Then
                                    strSerieCorr = Mid(NTSCStr(.Item("tm_numdocex")), 1, InStr(NTSCStr(.Item("tm_numdocex")), "/") - 1)
                                Else
                                    strSerieCorr = NTSCStr(.Item("tm_numdocex"))
                                End If
                            End If
                        End With
                        dttETC.Rows(0).Item("tm_numdocex") = strSerieCorr
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

#End Region

#End Region

End Class
