' Validates values typed into the body (CORPO) rows of a document, one handler per column, each
' called with the DataColumnChangeEventArgs of that column's change. Each handler normalizes,
' checks or replaces e.ProposedValue; on a rejection it usually puts back the row's current value
' and shows a message through ThrowRemoteEvent. The article-code and phase handlers load the
' article through GetMemDttArti and then read its data from dttArti.Rows(0), so the two share that
' table. Unexpected errors go to GestError: they are either rethrown as NTSException or sent as a
' message, and in the second case the function ends without a Return and so yields False.
Imports SytaVan.CLN__STD


Partial Public Class CLECRGSOF
    Inherits CLE__BASN




#Region " ColBeforeUpdate di colonne del Transaction log"
    ''' <summary>
    ''' Normalizes the code, looks it up, falls back to RicercaImportDaArtest, may switch to a
    ''' substitute article, and then runs a chain of checks. The first check that fails puts back
    ''' the current ec_codart, shows its message and returns False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_CORPO_ec_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim strCodice As String = ""
        Dim cArt As String = ""
        Dim cBarre As String = ""
        Dim cCodart_old As String = ""
        Dim nrecord As Integer = 0
        Dim dttEmArt As System.Data.DataSet = Nothing

        Try

            ' A blank code is accepted untouched, so clearing the column skips every check below,
            ' including the ec_pathfile fill.
            If NTSCStr(e.ProposedValue).Trim = "" Then
                Return True
            End If

            ' The "." shortcut becomes "D" before uppercasing and trimming. The unit-of-measure
            ' check near the end exempts "D" and "M".
            If NTSCStr(e.ProposedValue) = "." Then
                e.ProposedValue = "D"
            End If

            If e.ProposedValue.ToString <> e.ProposedValue.ToString.ToUpper Then
                e.ProposedValue = e.ProposedValue.ToString.ToUpper
            End If

            e.ProposedValue = e.ProposedValue.ToString.Trim

            ' Keeps the normalized text so the import search can still use it after ProposedValue
            ' is blanked below.
            cCodart_old = NTSCStr(e.ProposedValue)

            ' Emptied before the lookup; everything below treats dttArti.Rows(0) as the article
            ' found by the latest GetMemDttArti call.
            dttArti.Clear()

            ' On a miss, the typed text goes to RicercaImportDaArtest, which returns the resolved
            ' code in strCodice. That code is then looked up again so dttArti describes it.
            If GetMemDttArti(e.ProposedValue.ToString()).Rows.Count = 0 Or cCodart_old.Trim = "" Then
                e.ProposedValue = ""
                If cBarre = "" Then
                    'ricerca articolo per Descrizione in imports - SE PRESENTE RITORNA IL CODICE ART
                    If RicercaImportDaArtest(cCodart_old, strCodice) Then
                        e.ProposedValue = strCodice
                        GetMemDttArti(e.ProposedValue.ToString())

                    Else
                        ' Nothing resolved: the column keeps its current ec_codart.
                        e.ProposedValue = e.Row("ec_codart")
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092812500, "Codice Articolo inserito non presente in archivio")))
                        Return False
                    End If

                End If
            End If

            ' Substitute handling is skipped while bInIncollaRiga is set. If
            ' bProponiArtSostitutivo is set or nProponiArtSostitutivo is -1, the user is asked and
            ' only "YES" switches; if nProponiArtSostitutivo is 1, the switch happens without
            ' asking. The substitute replaces the code only if it is found; otherwise the typed
            ' article is looked up again so dttArti matches the kept code.
            If dttArti.Rows.Count > 0 Then
                If dttArti.Rows(0).Item("ar_sostit").ToString.ToUpper.Trim() <> "" And Not bInIncollaRiga Then
                    If bProponiArtSostitutivo Or nProponiArtSostitutivo = -1 Then

                        Dim evntYesNo As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791959138593750, "L'articolo |" & e.ProposedValue.ToString & "| è stato sostituito con l'articolo |" & dttArti.Rows(0).Item("ar_sostit").ToString & "|. Utilizzare l'articolo sostitutivo?"))
                        Me.ThrowRemoteEvent(evntYesNo)
                        If evntYesNo.RetValue = "YES" Then
                            cArt = dttArti.Rows(0).Item("ar_sostit").ToString.ToUpper.Trim()
                            If GetMemDttArti(cArt).Rows.Count > 0 Then
                                e.ProposedValue = cArt
                            Else
                                GetMemDttArti(e.ProposedValue.ToString())
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127826744434687500, "Codice Articolo sostitutivo non presente in archivio. Verrà mantenuto l'articolo inserito manualmente")))
                            End If

                        End If
                    ElseIf nProponiArtSostitutivo = 1 Then
                        cArt = dttArti.Rows(0).Item("ar_sostit").ToString.ToUpper.Trim()
                        If GetMemDttArti(cArt).Rows.Count > 0 Then
                            e.ProposedValue = cArt
                        Else
                            GetMemDttArti(e.ProposedValue.ToString())
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129634267571764059, "Codice Articolo sostitutivo non presente in archivio. Verrà mantenuto l'articolo inserito manualmente")))
                        End If

                    End If
                End If
            End If

            ' The checks from here on run in a fixed order and report only the first failure. If
            ' dttArti has no row at this point, Rows(0) throws and the Catch block handles it.
            If dttArti.Rows(0).Item("ar_blocco").ToString = "S" Then
                e.ProposedValue = e.Row("ec_codart")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092968750, "Impossibile movimentare articoli bloccati")))
                Return False
            End If

            ' Only a single space or "O" passes; an empty string or any other value is rejected.
            If dttArti.Rows(0).Item("ar_tipoopz").ToString <> " " And dttArti.Rows(0).Item("ar_tipoopz").ToString <> "O" Then
                e.ProposedValue = e.Row("ec_codart")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222093125000, "Impossibile movimentare articoli non reali")))
                Return False
            End If

            ' Bits of lModuliExtDittaDitt gate article kinds. Without bit 4, any article with a
            ' nonzero ar_codtagl is refused.
            If Not ((lModuliExtDittaDitt And 4) <> 0) And NTSCInt(dttArti.Rows(0).Item("ar_codtagl")) <> 0 Then
                e.ProposedValue = e.Row("ec_codart")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878158722556000, "Impossibile movimentare articoli gestititi a Taglie e colori senza aver attivato prima l'apposito modulo")))
                Return False
            End If

            ' Without bit 32768, both ar_gesfasi and ar_gesubic must be exactly "N"; an empty
            ' value is refused too.
            If Not ((lModuliExtDittaDitt And 32768) <> 0) Then
                If NTSCStr(dttArti.Rows(0).Item("ar_gesfasi")) <> "N" Then
                    e.ProposedValue = e.Row("ec_codart")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878159793006000, "Impossibile movimentare articoli gestiti a fasi senza aver attivato il modulo 'Logistica estesa'")))
                    Return False
                End If
                If NTSCStr(dttArti.Rows(0).Item("ar_gesubic")) <> "N" Then
                    e.ProposedValue = e.Row("ec_codart")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161085136000, "Impossibile movimentare articoli gestiti ad ubicazioni dinamiche senza aver attivato il modulo 'Logistica estesa'")))
                    Return False
                End If
            End If

            ' This test runs the other way: when bit 4096 is set, articles managed by lots or
            ' serial numbers are refused.
            If (lModuliExtDittaDitt And 4096) <> 0 Then


                If NTSCStr(dttArti.Rows(0).Item("ar_geslotti")) <> "N" Then
                    e.ProposedValue = e.Row("ec_codart")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161065480000, "Impossibile movimentare articoli gestiti a lotti con la versione 'Easy'")))
                    Return False
                End If

                If NTSCStr(dttArti.Rows(0).Item("ar_gestmatr")) <> "N" Then
                    e.ProposedValue = e.Row("ec_codart")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161076400000, "Impossibile movimentare articoli gestiti a matricole con la versione 'Easy'")))
                    Return False
                End If

            End If

            ' ProposedValue now holds the final code, possibly the substitute. An empty ar_unmis
            ' is allowed only for "D" and "M".
            If dttArti.Rows(0).Item("ar_unmis").ToString.Trim = "" And NTSCStr(e.ProposedValue) <> "D" And NTSCStr(e.ProposedValue) <> "M" Then
                e.ProposedValue = e.Row("ec_codart")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548022072144000, "L'articolo inserito non ha l'unità di misura principale. Inserirla prima utilizzare l'articolo.")))
                Return False
            End If

            ' Runs only when the row has no path yet, so an existing ec_pathfile is never
            ' overwritten. GetAllole fills dttEmArt with an ALLOLE table for the article, and only
            ' its first row feeds RicostruisciPath.
            If NTSCStr(e.Row("ec_pathfile")) = "" Then
                oCldGsof.GetAllole(strDittaCorrente, NTSCStr(e.ProposedValue), dttEmArt)
                If dttEmArt.Tables("ALLOLE").Rows.Count > 0 Then
                    'CREO IL CAMPO CHE CONTIENE IL PATHEFILE
                    e.Row("ec_pathfile") = RicostruisciPath(NTSCStr(dttEmArt.Tables("ALLOLE").Rows(0).Item("ao_nomedoc")), NTSCStr(dttEmArt.Tables("ALLOLE").Rows(0).Item("ao_cartella")))
                End If
            End If

            Return True
        Catch ex As Exception
            ' On an unexpected error the value becomes "D" rather than the previous code.
            e.ProposedValue = "D"
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Needs an article that exists. If ar_gesfasi is "S", the phase must be nonzero and found in
    ''' ARTFASI for that article. If it is "N", the phase must be 0. Any other ar_gesfasi value
    ''' accepts the phase unchecked.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_CORPO_ec_fase(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim cErrore As String = ""
        Try
            'se c'è anche l'articolo inserito allora va anche controllato che per quell'articolo esista la fase

            If NTSCStr(e.Row("ec_codart")).Trim = "" And NTSCInt(e.ProposedValue) <> 0 Then
                e.ProposedValue = 0
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222095468750, "Indicare l'articolo prima di inserire la fase")))
                Return False
            End If

            If NTSCStr(e.Row("ec_codart")).Trim = "" Then
                e.ProposedValue = e.Row("ec_fase")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128740036361809000, "Codice Articolo inserito non presente in archivio")))
                Return False
            End If

            If GetMemDttArti(e.Row("ec_codart").ToString()).Rows.Count = 0 Then
                e.ProposedValue = e.Row("ec_fase")
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128740036377253000, "Codice Articolo inserito non presente in archivio")))
                Return False
            End If

            Dim cValoreFasi As String = dttArti.Rows(0).Item("ar_gesfasi").ToString

            If cValoreFasi = "S" Then
                ' A zero phase on an article managed by phase restores the current phase and shows
                ' the message. It has no Return here, so the handler ends with True.
                If NTSCInt(e.ProposedValue) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222095781250, "L'articolo è gestito per fasi e pertanto deve essere indicato un codice fase valido.")))
                    e.ProposedValue = e.Row("ec_fase")
                ElseIf Not oCldGsof.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ARTFASI", "N", cErrore, Nothing, e.Row("ec_codart").ToString, "", "") Then
                    e.ProposedValue = e.Row("ec_fase")
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222095937500, "Codice Fase inserita non presente in archivio per l'articolo '|" & e.Row("ec_codart").ToString() & "|'")))
                    Return False
                Else
                    e.Row("xxo_fase") = cErrore
                End If

            ElseIf cValoreFasi = "N" Then
                If NTSCInt(e.ProposedValue) <> 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222096093750, "L'articolo non è gestito per fasi e pertanto non può essere indicato un codice fase.")))
                    e.ProposedValue = 0
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    ''' <summary>
    ''' Skipped while bInValidazQuant is set. Otherwise the value is forced to 0 when there is no
    ''' article, or when ec_unmis is empty and the value is nonzero. Example: article set, ec_unmis
    ''' "", 5 becomes 0. The handler always returns True.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_CORPO_ec_colli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If Not bInValidazQuant Then
                If e.Row("ec_codart").ToString.Trim = "" Or (e.Row("ec_unmis").ToString = "" And NTSCDec(e.ProposedValue.ToString()) <> 0) Then
                    e.ProposedValue = 0
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim cltRowTabciva As DataRow = Nothing

        Try

            ' Zero means no VAT code: the description is cleared and the value is accepted.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xxo_codiva") = ""
                Return True
            End If

            cltRowTabciva = Me.GetTabcivaRow(NTSCInt(e.ProposedValue.ToString()))

            ' An unknown code restores the current ec_codiva but still returns True. A known code
            ' copies tb_desciva into xxo_codiva.
            If cltRowTabciva Is Nothing Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128932483184379031, "Codice IVA |" & NTSCInt(e.ProposedValue).ToString() & "| non corretto")))
                e.ProposedValue = e.Row("ec_codiva")
            Else
                e.Row("xxo_codiva") = NTSCStr(cltRowTabciva("tb_desciva"))

            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    Public Overridable Function BeforeColUpdate_CORPO_ec_codtpro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' With no article the change is refused silently, and the proposed value is not
            ' restored.
            If e.Row("ec_codart").ToString.Trim = "" Then
                Return False
            End If

            ' Checked against TABTPRO with xxo_codtpro passed as the description column. On
            ' failure the current ec_codtpro is put back, and the handler returns True either way.
            If Not Me.ValCodice(e, "TABTPRO", "xxo_codtpro", oApp.Tr(Me, 128517103606144000, "Codice promozione |" & NTSCInt(e.ProposedValue).ToString() & "| non corretto"), "N", Nothing) Then
                e.ProposedValue = e.Row("ec_codtpro")
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' An empty family code is stored as a single space. The result of the ValCodice call
            ' below is not used, so the handler returns True either way.
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
                Return True
            End If

            Me.ValCodice(e, "CFAM", "xxo_codcfam", oApp.Tr(Me, 127989790731875000, "Codice famiglia '|" & e.ProposedValue.ToString() & "|' non corretto"), "S", Nothing)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_stasino(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' Only "N", "B" and "D" are checked; any other value jumps to FINE and is kept as
            ' typed.
            Select Case e.ProposedValue.ToString
                Case "N", "B", "D"
                Case Else
                    GoTo FINE
            End Select


            ' For those values, if quantity and price are both nonzero the value is forced to "S"
            ' with a message. The only exception is "D" when et_tipork of dttET's first row is
            ' "B". Example: quantity 2, price 10, "N" becomes "S"; with quantity 0, "N" is kept.
            If Not (NTSCDec(e.Row("ec_quant")) = 0 Or NTSCDec(e.Row("ec_prezzo")) = 0) Then
                If dttET.Rows(0).Item("et_tipork").ToString = "B" And e.ProposedValue.ToString = "D" Then
                Else
                    e.ProposedValue = "S"
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222094843750, "Una riga da non stampare deve contenere prezzo o quantità pari a 0.")))
                End If
            End If
FINE:

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


#End Region

End Class
