' Handles changes to columns of the document header row. Each Before handler can rewrite or reset
' e.ProposedValue, and each After handler updates other columns, related tables or totals once a
' value is set. The header is read as row 0 of dttET and dttETC. When a handler catches an
' exception, it passes it to CLN__STD.GestErr and then returns the default False; otherwise most
' handlers return True. Several overrides call the MyBase handler either first or last and return
' its result, so the order of the local step against the base call matters. Shared fields such as
' bDocEmesso, bNew and the *Prec expense amounts feed into CalcolaTotali.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Keeps tm_numdocex in dttETC row 0 in step with the new document number, and only while
    ''' bDocEmesso is False. A proposed value of 0 or below clears tm_numdocex in both branches.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_numpar(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim strvalue As String = ""

        Try
            If bDocEmesso = False Then
                ' With no external number yet, the number is built from the proposed value plus
                ' the row's current et_alfpar. For example, 15 with et_alfpar "A" gives "15/A",
                ' and with a blank et_alfpar it gives "15".
                If CLN__STD.NTSCStr(dttETC.Rows(0).Item("tm_numdocex")).Trim = "" Then
                    If CLN__STD.NTSCInt(e.ProposedValue) > 0 Then
                        strvalue = CLN__STD.NTSCStr(e.ProposedValue) _
                                      & IIf(CLN__STD.NTSCStr(e.Row.Item("et_alfpar")).Trim <> "",
                                      "/" & CLN__STD.NTSCStr(e.Row.Item("et_alfpar")), "").ToString
                    Else
                        strvalue = ""
                    End If
                    dttETC.Rows(0).Item("tm_numdocex") = strvalue
                Else
                    ' With an external number already present, the number is rewritten only when
                    ' ModificaDocumentoRicevutoCompleto accepts the new number. Otherwise
                    ' tm_numdocex is left untouched.
                    If Me.ModificaDocumentoRicevutoCompleto(False, "", True, CLN__STD.NTSCInt(e.ProposedValue)) Then
                        With dttETC.Rows(0)
                            If CLN__STD.NTSCInt(e.ProposedValue) > 0 Then
                                ' Keeps whatever follows the first "/" of the existing number. For
                                ' example, "12/B" with a proposed 20 becomes "20/B", and "12" with
                                ' 20 becomes "20".
                                strvalue = CLN__STD.NTSCStr(e.ProposedValue) _
                                             & IIf(InStr(CLN__STD.NTSCStr(.Item("tm_numdocex")), "/") > 0,
                                             "/" & Mid(CLN__STD.NTSCStr(.Item("tm_numdocex")), InStr(CLN__STD.NTSCStr(.Item("tm_numdocex")), "/") + 1), "").ToString
                            Else
                                strvalue = ""
                            End If
                        End With
                        dttETC.Rows(0).Item("tm_numdocex") = strvalue
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Public Overridable Function BeforeColUpdate_TESTA_et_alffat(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim myvalue As String = ""

        Try
            ' TestSerieMaxLen is given the series text and False; its result replaces the proposed
            ' value only when the two strings differ.
            myvalue = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), False)
            If myvalue <> CLN__STD.NTSCStr(e.ProposedValue) Then
                e.ProposedValue = myvalue
            End If
            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    ''' <summary>
    ''' Runs the scorporo only when et_valuta is 0, so the amount column in the official currency is
    ''' processed and the foreign-currency twin et_speaccv is not. The handlers below follow the
    ''' same pairing.
    ''' </summary>
    Overrides Function BeforeColUpdate_TESTA_et_speacc(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 Then
                ' passaggio valuta estera a valuta uff
                ScorporaIvaEsteraOSS(e)
            End If

            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    ''' <summary>
    ''' Mirror of the et_speacc handler: the foreign-currency column triggers ScorporaIvaEsteraOSS
    ''' only when et_valuta is non-zero.
    ''' </summary>
    Overrides Function BeforeColUpdate_TESTA_et_speaccv(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                ' passaggio valuta da estera a uff

                ScorporaIvaEsteraOSS(e)
            End If

            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    ''' <summary>
    ''' Same rule as et_speacc: the official-currency packing amount is processed only for documents
    ''' with et_valuta 0.
    ''' </summary>
    Overrides Function BeforeColUpdate_TESTA_et_speimb(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 Then
                ' passaggio valuta estera a valuta uff

                ScorporaIvaEsteraOSS(e)
            End If

            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    ''' <summary>
    ''' Foreign-currency packing amount, processed only when et_valuta is non-zero.
    ''' </summary>
    Overrides Function BeforeColUpdate_TESTA_et_speimbv(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                ' passaggio valuta da estera a uff
                ScorporaIvaEsteraOSS(e)
            End If


            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    Overrides Function BeforeColUpdate_TESTA_et_speinc(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            ' When VerificaApplicaImportoSpeseIncasso refuses the charge, the proposed amount is
            ' forced to 0 before the scorporo. The base handler's Boolean result is not used.
            If VerificaApplicaImportoSpeseIncasso() Then

                MyBase.BeforeColUpdate_TESTA_et_speinc(sender, e)

            Else

                e.ProposedValue = 0

            End If

            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 Then
                ' passaggio valuta estera a valuta uff
                ScorporaIvaEsteraOSS(e)
            End If

            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Overrides Function BeforeColUpdate_TESTA_et_speincv(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            ' Foreign-currency collection expense, processed only for documents with a non-zero
            ' et_valuta.
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then ' passaggio valuta da estera a uff
                ScorporaIvaEsteraOSS(e)

            End If

            Return True
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_TESTA_et_prioritario(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Only an upper bound is checked. For example, with nOrdiniPrioritario_MaxValore 5 a
            ' proposed 7 raises the message and puts back the value the row already holds, while 5
            ' or less passes unchanged.
            If CLN__STD.NTSCInt(e.ProposedValue) > nOrdiniPrioritario_MaxValore Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133612890372811304, "Impossibile indicare un valore superiore a |" & CType(nOrdiniPrioritario_MaxValore, String) & "|.")))
                e.ProposedValue = e.Row("et_prioritario")
            End If


            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")

        End Try

    End Function


    Overrides Function AfterColUpdate_TESTA_et_speinc(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try


            ' A non-zero amount is refused unless et_flspinc is "S". Both collection-expense
            ' columns are zeroed and the user is told why. And evaluates both operands.
            If CLN__STD.NTSCDec(e.ProposedValue) <> 0 And e.Row("et_flspinc").ToString <> "S" Then
                e.Row("et_speincv") = 0
                e.Row("et_speinc") = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665680036250000, "Le spese incasso devono essere a 0 quando è disattivata l'opzione di addebito delle spese incasso.")))
            End If

            ' The base handler runs afterwards in every case, and its result becomes this
            ' handler's result.
            Return MyBase.AfterColUpdate_TESTA_et_speinc(sender, e)
        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Public Overridable Function AfterColUpdate_TESTA_et_flscdb(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try


            ' With "N" the eight remembered expense and stamp amounts are cleared, so the
            ' recalculation that follows works without them. Any other value keeps them, and
            ' totals are recomputed either way.
            If e.ProposedValue.ToString = "N" Then

                dSpeaccPrec = 0
                dSpeaccvPrec = 0
                dSpeimbPrec = 0
                dSpeimbvPrec = 0
                dSpeincPrec = 0
                dSpeincvPrec = 0
                dBolliPrec = 0
                dBollivPrec = 0

            End If

            CalcolaTotali()

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try

    End Function
    Public Overridable Function AfterColUpdate_TESTA_et_proforma(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If e.ProposedValue.ToString = "S" Then
                ' Switching to proforma resets the causale to 0 when CheckCausaleProforma rejects
                ' the current one.
                If CheckCausaleProforma() = False Then
                    e.Row("et_causale") = 0
                End If
            End If


            ' Skipped while bInDuplicadoc is set. Otherwise each row with ec_npanno <> 0 moves its
            ' row reference between ec_npriga and ec_nppfriga.
            If Not bInDuplicadoc Then

                '~~~> Aggiorna numero riga Principale
                For Each dr As DataRow In dttEC.Select("ec_npanno <> 0")
                    ' For example, a row with ec_npriga 3 becomes ec_nppfriga 3 and ec_npriga 0 on
                    ' "S". Any other value copies 3 back into ec_npriga and zeroes ec_nppfriga.
                    If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
                        dr("ec_nppfriga") = dr("ec_npriga")
                        dr("ec_npriga") = 0
                    Else
                        dr("ec_npriga") = dr("ec_nppfriga")
                        dr("ec_nppfriga") = 0
                    End If
                Next

            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try

    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' When the causale does not fit the proforma state, a new document drops the proforma
            ' flag instead. An existing document loses the causale.
            If CheckCausaleProforma() = False Then
                If bNew Then
                    e.Row("et_proforma") = "N"
                Else
                    e.Row("et_causale") = 0
                End If
            End If

            ' The validity check uses the document date from the shared TESTA table. It runs even
            ' after the causale has been reset above.
            CheckValidità(CLN__STD.NTSCDate(dsShared.Tables("TESTA").Rows(0).Item("et_datdoc")), "causale di magazzino", e)

            ' Raises the "MagazSecon" event with an empty message after every causale change.
            ThrowRemoteEvent(New NTSEventArgs("MagazSecon", ""))

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Overrides Function AfterColUpdate_TESTA_et_cambio(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim i As Integer = 0

        Try

            ' The base handler runs first; a False result stops the handler before any CONAI
            ' prices are touched.
            If Not MyBase.AfterColUpdate_TESTA_et_cambio(sender, e) Then
                Return False
            End If

            ' Prices are reconverted only when an account row is loaded and bConai is set. The
            ' account's an_gescon must not be "N" and the document must not be scorporo (et_scorpo
            ' "N").
            If dttEt_conto.Rows.Count > 0 Then
                '************************************************************** 
                ' Se il codice Conto e' 'OBBLIGATORIO' 
                If bConai AndAlso dttEt_conto.Rows(0).Item("an_gescon").ToString <> "N" Then
                    '************************************************************** 
                    ' Se non e' un DOCUMENTO SCORPORA !!! 
                    If dttET.Rows(0).Item("et_scorpo").ToString = "N" Then

                        ' The excluded et_tipork is "W" for issued documents and ")" for the
                        ' others.
                        If (bDocEmesso AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "W") OrElse (bDocEmesso = False AndAlso dttET.Rows(0).Item("et_tipork").ToString <> ")") Then
                            For i = 0 To dttMOVCONA.Rows.Count - 1
                                ' Recomputes mma_prezval from mma_prezzo for every CONAI row. The
                                ' conversion uses the header's currency, date and newly set
                                ' exchange rate.
                                dttMOVCONA.Rows(i).Item("mma_prezval") = oCldDocu.ConvImpEur(True, CLN__STD.NTSCDec(dttMOVCONA.Rows(i).Item("mma_prezzo")), CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")), CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datdoc")), CLN__STD.NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                            Next
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")

        End Try
    End Function
    Public Overridable Function AfterColUpdate_TESTA_et_percomp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Totals are recomputed only for et_tipork A, N, B or M; for any other type the new
            ' percentage waits for a later recalculation. The three percentage handlers below
            ' apply the same rule.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "A" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" Then
                CalcolaTotali()
            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function

    Public Overridable Function AfterColUpdate_TESTA_et_perrite(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Same et_tipork filter as et_percomp before CalcolaTotali.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "A" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" Then
                CalcolaTotali()
            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Public Overridable Function AfterColUpdate_TESTA_et_perenas(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Same et_tipork filter as et_percomp before CalcolaTotali.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "A" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" Then
                CalcolaTotali()
            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Public Overridable Function AfterColUpdate_TESTA_et_percdp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try

            ' Same et_tipork filter as et_percomp before CalcolaTotali.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "A" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" Or CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" Then
                CalcolaTotali()
            End If

            Return True

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Overrides Function AfterColUpdate_TESTA_et_pagato(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim dttTable As New DataTable

        Try
            ' Which setting applies depends on the document: bIncassoTotalePagContanti for new
            ' documents and nIncassoTotalePagContanti = 1 for existing ones. The warning also
            ' needs an issued document not coming from retail.
            If ((bIncassoTotalePagContanti And bNew) Or (nIncassoTotalePagContanti = 1 And Not bNew)) And bDocEmesso And Not bDocDaRetail Then
                If VerificaCodicePagamentoContanti(CLN__STD.NTSCInt(dttET.Rows(0).Item("et_codpaga"))) Then
                    ' Only warns: the typed amount is kept here, and the base handler's result is
                    ' returned.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665633247812500, "Attenzione! il campo incassato, per i pagamenti di tipo 'Contanti', viene calcolato automaticamente pertanto le modifiche apportate manualmente andranno perse.")))
                End If
            End If

            Return MyBase.AfterColUpdate_TESTA_et_pagato(sender, e)

        Catch ex As Exception
            Dim myobj As Object = Me
            CLN__STD.GestErr(ex, myobj, "")
        End Try
    End Function
    Overrides Function AfterColUpdate_TESTA_et_codpaga(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttTable As New DataTable

        Try
            Try
                ' Either setting is enough here, whether or not the document is new. A non-zero
                ' code that is not cash-type resets et_pagato to 0 before the base handler runs.
                If bIncassoTotalePagContanti Or nIncassoTotalePagContanti = 1 Then
                    If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                        If Not VerificaCodicePagamentoContanti(CLN__STD.NTSCInt(e.ProposedValue)) Then
                            dttET.Rows(0).Item("et_pagato") = 0
                        End If
                    End If
                End If
                ' When the base handler fails, the handler returns False, skips the TABPAGA
                ' lookup, and the Finally block still runs.
                If MyBase.AfterColUpdate_TESTA_et_codpaga(sender, e) = False Then
                    Return False
                End If
                ' The lookup runs only when the module mask of the current company passes the test
                ' against 262144 and the code is non-zero. It copies tb_codmodi only when a
                ' TABPAGA row is found.
                If (ModuliDittaDitt(strDittaCorrente) And 262144) <> 0 And CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    oCldBoll.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPAGA", "N", "", dttTable, "", "", "")
                    If dttTable.Rows.Count > 0 Then
                        e.Row("et_codmodi") = CLN__STD.NTSCStr(dttTable.Rows(0).Item("tb_codmodi"))
                    End If
                End If
                Return True

            Catch ex As Exception
                Dim myobj As Object = Me
                CLN__STD.GestErr(ex, myobj, "")
            End Try
        Finally
            ' Runs on every exit, including the early Return False and a caught exception.
            dttTable.Clear()
        End Try
    End Function

    ''' <summary>
    ''' The first destination is one of the destination account's (et_contodest, whose destinations its zoom lists); while that
    ''' is 0 it is the document account's, as the document saved takes it (TestPreSalvaTestmag).
    ''' </summary>
    Public Overrides Function BeforeColUpdate_TESTA_et_coddest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        ' The account passed to Destinazione is et_contodest when non-zero, else lContoCF. Its
        ' result is returned as is, with no local exception handling.
        Return Destinazione(e, If(CLN__STD.NTSCInt(e.Row!et_contodest) <> 0, CLN__STD.NTSCInt(e.Row!et_contodest), lContoCF), "xx_coddest", True)
    End Function
End Class
