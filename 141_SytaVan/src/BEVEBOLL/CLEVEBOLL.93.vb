' Adds document-handling logic to the class: logging of entity messages, date checks for
' opening-balance documents, checks made before importing notes, proposal of a subcontracting
' (C/Lavoro) warehouse, the over-credit save permission and an OSS article consistency check. Each
' method reads the document header in dttET.Rows(0) and loads lookup rows through
' oCldBoll.ValCodiceDb into a DataTable it passes in. Messages for the user leave through
' ThrowRemoteEvent, and exceptions go to GestErr. When an exception occurs, Boolean functions that
' do not return explicitly fall through to False and the DataTable function falls through to
' Nothing.
Imports System.Math
Imports SytaVan.CLN__STD
Imports System.Windows.Forms

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU
	
    ''' <summary>
    ''' Writes entity messages to the log instead of showing them, choosing the log text by
    ''' e.TipoEvento; the event arguments themselves are never modified here.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity_VEBOLL(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ' Blank or whitespace-only messages and MSG_INFO_POPUP events produce no log entry at
            ' all.
            If e.Message.Trim <> "" AndAlso e.TipoEvento <> "MSG_INFO_POPUP" Then
                Try
                    If e.TipoEvento = "MSG_INFO" Then
                        LogWrite(oApp.Tr(Me, 132550104506435689, "Messaggio da 'Gestione Documenti': ") & e.Message)
                    ElseIf e.TipoEvento = "MSG_YESNO" OrElse e.TipoEvento = "MSG_YESNOCANC" Then
                        LogWrite(oApp.Tr(Me, 132550118893890606, "Messaggio da 'Gestione Documenti': ") & e.Message)
                        LogWrite(oApp.Tr(Me, 132550108779772295, "Risposta automatica del programma: Sì") & e.Message)
                    ElseIf e.TipoEvento = "MSG_NOYES" OrElse e.TipoEvento = "MSG_NOYESCANC" Then
                        LogWrite(oApp.Tr(Me, 132550108845998069, "Messaggio da 'Gestione ordini': ") & e.Message)
                        LogWrite(oApp.Tr(Me, 132557708858975749, "Risposta automatica del programma: No") & e.Message)
                    ElseIf e.TipoEvento = "MSG_CANCYESNO" Then
                        LogWrite(oApp.Tr(Me, 137550107931073604, "Messaggio da 'Gestione Documenti': ") & e.Message)
                        LogWrite(oApp.Tr(Me, 132557108943919372, "Risposta automatica del programma: Annulla") & e.Message)
                    Else
                        ' Any other event type, including custom ones, is logged with True as
                        ' LogWrite's second argument.
                        LogWrite(oApp.Tr(Me, 132358176391217277, "Messaggio da 'Gestione Documenti': ") & e.Message, True)
                    End If
                Catch ex As Exception
                    ' The inner handler reports a failure of the translation or the log write
                    ' without leaving the method through the outer handler.
                    GestErr(ex, Me)
                End Try
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only when xx_flmovsalini is "S"; otherwise any date is accepted. The document date
    ''' must be strictly earlier than dtUlap, dtUlcl and dtUlma, checked in that order, and the
    ''' first failure fills strError and returns False. Example: dtDataDoc 31/12 and dtUlap 31/12
    ''' fails at the first check because equal dates fail the &gt;= test.
    ''' </summary>
    Public Overridable Function TestDataDocSaldoIniziale(ByVal dtDataDoc As Date, ByRef strError As String) As Boolean
        Try

            If NTSCStr(dttET.Rows(0)("xx_flmovsalini")) <> "S" Then
                Return True
            End If
            If NTSCDate(dtDataDoc) >= dtUlap Then
                strError = oApp.Tr(Me, 133353557332889778, "La data del documento (" & NTSCDate(dtDataDoc) & ") di saldo deve essere inferiore alla 'Data ultimo aggiornam. Progressivi Magazzino' (" & NTSCDate(dtUlap) & ")")
                Return False
            End If
            If NTSCDate(dtDataDoc) >= dtUlcl Then
                strError = oApp.Tr(Me, 133353559382700835, "La data del documento (" & NTSCDate(dtDataDoc) & ") di saldo deve essere inferiore alla 'Data ultimo aggiornam. Progressivi C/to Lavoro' (" & NTSCDate(dtUlcl) & ")")
                Return False
            End If
            If NTSCDate(dtDataDoc) >= dtUlma Then
                strError = oApp.Tr(Me, 133353559512358708, "La data del documento (" & NTSCDate(dtDataDoc) & ") di saldo deve essere inferiore alla 'Data ultimo aggiornam. Progressivi Matricole' (" & NTSCDate(dtUlma) & ")")
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Preconditions for selecting pick/arrival notes; each failure raises a message event and
    ''' returns False, so callers should only proceed on True.
    ''' </summary>
    Public Overridable Function TestPreImportaNote() As Boolean
        Dim dtrW As DataRow
        Dim dttFor As New DataTable
        Try

            ' et_tipork must be one of the single-letter codes listed in the string, checked with
            ' String.Contains.
            If Not "BAZCFSMLT".Contains(NTSCStr(dttET.Rows(0)("et_tipork"))) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699962913593750, "Attenzione!" & vbCrLf & _
                                       "Questo tipo di documento non consente di selezionare Note di Prelievo/Arrivo.")))
                Return False
            End If

            ' The header is validated only when an account is set; on failure the event asks the
            ' form to focus tsBoll.
            If NTSCInt(dttET.Rows(0)("et_conto")) <> 0 Then
                If OkTestata() = False Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "tsBoll"))
                    Return False
                End If
            End If

            With dttET.Rows(0)
                ' For type "T" the 'Magazzino Impegni' must be non-zero, must exist in TABMAGA and
                ' must have tb_flclavo = "F"; the first two failures show the same message.
                If NTSCStr(.Item("et_tipork")) = "T" Then
                    If NTSCInt(.Item("et_magimp")) = 0 Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133156778168818793, "Attenzione!" & vbCrLf &
                                                             "Indicare un 'Magazzino Impegni' valido.")))
                        Return False
                    Else
                        If oCldBoll.ValCodiceDb(NTSCStr(.Item("et_magimp")), strDittaCorrente, "TABMAGA", "N", , dttFor) = False OrElse
                            dttFor.Rows.Count = 0 Then
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133156780855030205, "Attenzione!" & vbCrLf &
                                                             "Indicare un 'Magazzino Impegni' valido.")))
                            Return False
                        Else
                            If NTSCStr(dttFor.Rows(0)("tb_flclavo")) <> "F" Then
                                MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133156781631489038, "Attenzione!" & vbCrLf &
                                                        "Per selezionare le Note di Arrivo il 'Magazzino Impegni' deve essere di tipo 'Proprio presso terzi'.")))
                                Return False
                            End If
                        End If
                    End If
                End If
            End With
            ' lConclpriv of 0 disables this check; otherwise a document whose account equals it is
            ' refused.
            If lConclpriv > 0 AndAlso lConclpriv = NTSCInt(dttET.Rows(0)("et_conto")) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132241792043744031, "Impossibile acquisire note per un cliente generico privato.")))
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' On new documents only, proposes the C/Lavoro warehouse from the TABTPBF row of et_tipobf.
    ''' Candidate warehouses come from GetMagazClav: one candidate is used directly, while several
    ''' either abort (caller BN__GENT) or are chosen through the ApriZoomMagaz event. The chosen
    ''' code is then written to et_magimp, et_magaz or et_magaz2 according to tb_magazcl and
    ''' et_tipork.
    ''' </summary>
    Public Overridable Sub ProponiMagazzinoCLav()
        Dim dttFor As New DataTable
        Dim dttTmp As New DataTable
        Dim intCodMaga As Integer = 0
        Try
            Dim dtrFor As DataRow

            If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then Exit Sub

            ' dttMagazCLav holds the candidate list only while this call runs, including while the
            ' ApriZoomMagaz event is raised, because the Finally block replaces it again.
            dttMagazCLav = New DataTable

            dtrFor = dttET.Rows(0)
            With dtrFor
                'Solo se il conto è specificato
                If NTSCInt(.Item("et_conto")) = 0 Then Exit Sub
                'Ed è specificata la tipologia di prelievo/Arrivo
                If NTSCInt(.Item("et_tipobf")) = 0 Then Exit Sub
                'E siamo in NEW
                If Not bNew Then Exit Sub
                'Tipo prelievo Arrivo (aperto rispettivamente in load di CBF - Lib_Btnew_Btmode in BOLL_END o in Popola_Btnew_Btmode in BOLL)
                If oCldBoll.ValCodiceDb(NTSCStr(.Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", , dttFor) Then
                    If dttFor.Rows.Count > 0 Then

                        'Sia Cliente/Fornitore che Destinazione
                        If NTSCStr(dttFor.Rows(0)("tb_magazcl")) <> "N" Then
                            ' bNoTipoMag is raised for the M, O, P and Q modes.
                            If dttFor.Rows(0)("tb_magazcl").ToString = "M" Or dttFor.Rows(0)("tb_magazcl").ToString = "O" Or dttFor.Rows(0)("tb_magazcl").ToString = "P" Or dttFor.Rows(0)("tb_magazcl").ToString = "Q" Then
                                bNoTipoMag = True
                            End If

                            'E Siamo in un ramo con le destinazioni
                            If NTSCInt(.Item("et_coddest")) <> 0 AndAlso (NTSCStr(dttFor.Rows(0)("tb_magazcl")) = "P" OrElse NTSCStr(dttFor.Rows(0)("tb_magazcl")) = "Q") Then
                                dttMagazCLav = GetMagazClav(NTSCInt(.Item("et_contodest")), NTSCInt(.Item("et_coddest")))
                            Else
                                dttMagazCLav = GetMagazClav(NTSCInt(.Item("et_conto")))
                            End If

                            If dttMagazCLav.Rows.Count > 0 Then
                                'Ciclo sulla selezione del magazzino
                                If dttMagazCLav.Rows.Count = 1 Then
                                    'Ho trovato un solo magazzino proponibile
                                    intCodMaga = NTSCInt(dttMagazCLav.Rows(0)("tb_codmaga"))
                                Else
                                    'bnGent non gestirà più di un magazzino
                                    If strProgChiamante = "BN__GENT" Then
                                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133420029325239475, "Attenzione!" & vbCrLf &
                                                                  "Non è stato possibile selezionare il magazzino di C/Lavoro in quanto sono presenti più magazzini." & vbCrLf &
                                                                  "Il magazzino di C/Lavoro dovrà essere inserito manualmente.")))
                                        Exit Sub
                                    End If

                                    Dim intCodCa2 As Integer = 0
                                    Dim bSetMagaz As Boolean = False


                                    'E ho destinazione
                                    If NTSCInt(.Item("et_coddest")) AndAlso NTSCInt(dttFor.Rows(0)("tb_tmagazz")) AndAlso
                                        NTSCInt(dttFor.Rows(0)("tb_tcaumag")) = 0 Then
                                        bSetMagaz = True

                                    ElseIf NTSCInt(.Item("et_coddest")) AndAlso NTSCInt(dttFor.Rows(0)("tb_tmagazz")) <> 0 AndAlso NTSCInt(dttFor.Rows(0)("tb_tcaumag")) <> 0 Then
                                        If oCldBoll.ValCodiceDb(NTSCStr(dttFor.Rows(0)("tb_tcaumag")), strDittaCorrente, "TABCAUM", "N", , dttTmp) Then
                                            If dttTmp?.Rows.Count > 0 Then
                                                intCodCa2 = NTSCInt(dttTmp.Rows(0)("tb_causec"))
                                                If intCodCa2 Then
                                                    ' A new table is passed so Rows(0) can only be the
                                                    ' secondary causal's row, not the first lookup's.
                                                    dttTmp = New DataTable
                                                    If oCldBoll.ValCodiceDb(NTSCStr(intCodCa2), strDittaCorrente, "TABCAUM", "N", , dttTmp) Then
                                                        'se la causale di conto lavoro+ determina come causale impegno il causale di conto lavoro
                                                        If dttTmp?.Rows.Count > 0 Then
                                                            If NTSCInt(dttTmp.Rows(0)("tb_causec")) = NTSCInt(dttFor.Rows(0)("tb_tcaumag"))
                                                                'e  e c'è l'assistente al magazzino impegnative
                                                                If NTSCInt(dttFor.Rows(0)("tb_tmagazz2")) Then
                                                                    bSetMagaz = True
                                                                End If
                                                            End If

                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If


                                    ' The zoom handler returns the chosen warehouse in RetValue; a
                                    ' result that converts to 0 leaves the header unchanged.
                                    If bSetMagaz = False Then
                                        'Dovrò cercare il tipo magazzino PER CAUSALE UNIVOCA
                                        Dim dtrRet As New NTSEventArgs("ApriZoomMagaz", "")
                                        MyBase.ThrowRemoteEvent(dtrRet)
                                        intCodMaga = NTSCInt(dtrRet.RetValue)
                                    End If
                                End If

                                If intCodMaga Then
                                    dttTmp = New DataTable
                                    ' Loads the document's own causal; the return value is ignored
                                    ' and the row count is checked before each use below.
                                    oCldBoll.ValCodiceDb(NTSCStr(.Item("et_causale")), strDittaCorrente, "TABCAUM", "N", , dttTmp)
                                    Dim bCheckCa2 As Boolean = False
                                    ' bCheckCa2 is filled by reference, and when True none of the
                                    ' warehouse fields below are written.
                                    TestPreCancellaTestmag_CheckCa2(True, True, bCheckCa2)
                                    ' Mode S picks the field by document type: et_magimp for "T",
                                    ' et_magaz for "M", and otherwise et_magaz2 only when the
                                    ' causal has a positive secondary causal. M/P write et_magaz
                                    ' only when tb_tmagazz is 0. O/Q write et_magaz2 only when
                                    ' tb_tmagazz2 is 0 and the causal's tb_causec is positive.
                                    Select Case NTSCStr(dttFor.Rows(0)("tb_magazcl"))
                                        Case "S"
                                            Select Case NTSCStr(.Item("et_tipork"))
                                                Case "T"
                                                    If Not bCheckCa2 Then .Item("et_magimp") = intCodMaga
                                                Case "M"
                                                    If Not bCheckCa2 Then .Item("et_magaz") = intCodMaga
                                                Case Else
                                                    If Not bCheckCa2 AndAlso dttTmp.Rows.Count > 0 AndAlso NTSCInt(dttTmp.Rows(0)("tb_causec")) > 0 Then .Item("et_magaz2") = intCodMaga
                                            End Select
                                        Case "M", "P"
                                            If NTSCInt(dttFor.Rows(0)("tb_tmagazz")) = 0 AndAlso Not bCheckCa2 Then .Item("et_magaz") = intCodMaga
                                        Case "O", "Q"
                                            If dttTmp.Rows.Count > 0 AndAlso NTSCInt(dttTmp.Rows(0)("tb_causec")) <> 0 AndAlso NTSCInt(dttFor.Rows(0)("tb_tmagazz2")) = 0 Then
                                                If Not bCheckCa2 AndAlso NTSCInt(dttTmp.Rows(0)("tb_causec")) > 0 Then .Item("et_magaz2") = intCodMaga
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If
            End With

            ' Reached only when the With block ends without an Exit Sub; the early exits above
            ' leave bNoTipoMag as it was set.
            bNoTipoMag = False

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            dttMagazCLav = New DataTable
        End Try
    End Sub
    ''' <summary>
    ''' Delegates to the data layer with the current company and the user's language.
    ''' </summary>
    Public Overridable Function NascondiColonneNonConfigurate(ByVal strChild As String, ByVal strForm As String, ByVal strTipoDoc As String) As DataTable
        Try
            Return oCldBoll.NascondiColonneNonConfigurate(strDittaCorrente, strChild, strForm, strTipoDoc, oApp.User.Lingua)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Fills xx_totale in place on every row of the passed table, for example 100 taxable plus 22
    ''' tax gives 122; an empty table returns True with nothing changed.
    ''' </summary>
    Public Overridable Function SommaImpIva(ByRef dttTmp As DataTable) As Boolean
        Try

            Dim dtrTmp As DataRow

            For Each dtrTmp In dttTmp.Rows
                dtrTmp("xx_totale") = NTSCDec(dtrTmp("xx_imponib")) + NTSCDec(dtrTmp("xx_imposta"))
            Next
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when all of these hold: the bPermettiSalvataggioContoFuoriFido flag is
    ''' set, the type is in "ABCFIS", the account has no "B" block and no an_fidodoc, nothing
    ''' remains to pay, a payment code is set, and that payment has at most one instalment with
    ''' tb_tippaga 3 or 4.
    ''' </summary>
    Public Overridable Function PermettiSalvataggioContoFuoriFido() As Boolean
        Dim dttFor As New DataTable
        Try

            ' Di seguito queste condizioni: 
            ' - PostGet NBC_VERI (che alza direttamente l'evento bPermettiSalvataggioContoFuoriFido nella bolla)
            ' - Verify Pre-Conferma della Bolla (si verifcano se nessuna di queste, negando l'errore)
            If Not bPermettiSalvataggioContoFuoriFido Then Return False
            If Not "ABCFIS".Contains(NTSCStr(dttET.Rows(0)("et_tipork"))) Then Return False

            Dim dtrWFor As DataRow = dttEt_conto.Rows(0)

            'blocco commerciale o fido documentale attivo (blocco controcassa è un micro-fido, quindi va incluso)
            If NTSCStr(dtrWFor("an_blocco")) = "B" OrElse NTSCInt(dtrWFor("an_fidodoc")) Then Return False
            dtrWFor = Nothing

            dtrWFor = dttET.Rows(0)

            'solo se è un documento di vendita al taglio in contanti o con scadenze solo PF o CC e se con se residuo=0
            If NTSCDec(dtrWFor("et_totdoc")) - NTSCDec(dtrWFor("et_pagato")) - NTSCDec(dtrWFor("et_abbuono")) - NTSCDec(dtrWFor("et_totomag")) > 0 Then Return False
            If NTSCInt(dtrWFor("et_codpaga")) = 0 Then Return False

            If Not oCldBoll.ValCodiceDb(NTSCStr(dtrWFor("et_codpaga")), strDittaCorrente, "TABPAGA", "N", , dttFor) OrElse dttFor.Rows.Count = 0 OrElse
                NTSCInt(dttFor.Rows(0)("tb_numrate")) > 1 OrElse (NTSCInt(dttFor.Rows(0)("tb_tippaga")) <> 3 AndAlso Not NTSCInt(dttFor.Rows(0)("tb_tippaga")) = 4) Then
                Return False
            End If
            dtrWFor = Nothing

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        Finally
            ' dttFor is cleared and disposed on every exit path, including the early returns.
            dttFor.Clear()
            dttFor.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only when OSS handling is active and the document is OSS, all detail rows carrying the
    ''' configured OSS article must share one 'Paese di origine OSS/IOSS'.
    ''' </summary>
    Public Overridable Function ControllaCongruitaArticoloOSS() As Boolean
        Dim dttFor As New DataTable
        Dim dttTmp As New DataTable
        Dim myCLEGROUPBY As New CLEGROUPBY
        Try
            Dim dtrWFor As DataRow

            If Not bsModOSS OrElse Not bDocumentoOSS Then Return True

            dtrWFor = dttPeve.Rows(0)
            ' Skips the check, returning True, unless the dttPeve row has a non-blank tb_codartoss
            ' with tb_ossn1 set and that article exists in ARTICO with a non-zero ar_controp.
            If Not ((Not dtrWFor("tb_codartoss").Equals(DBNull.Value) AndAlso NTSCStr(dtrWFor("tb_codartoss")).Trim <> "" AndAlso NTSCInt(dtrWFor("tb_ossn1"))) AndAlso (oCldBoll.ValCodiceDb(NTSCStr(dtrWFor("tb_codartoss")), strDittaCorrente, "ARTICO", "S", , dttFor) AndAlso dttFor.Rows.Count) AndAlso (NTSCInt(dttFor.Rows(0)("ar_controp")) <> 0)) Then Return True
            dtrWFor = Nothing

            ' Groups dttEC rows whose ec_codart equals the OSS article by ec_iosspaeorig, with the
            ' code quoted by CStrSQL for the filter. Example: origins IT, IT, DE give two groups,
            ' so the document is refused.
            If myCLEGROUPBY.NTSGroupBy(dttEC, dttTmp, "ec_iosspaeorig", "ec_codart = " & CStrSQL(NTSCStr(dttPeve.Rows(0)("tb_codartoss"))), "ec_iosspaeorig") Then
                If Not dttTmp Is Nothing AndAlso dttTmp.Rows.Count > 1 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133124557363955766, "Attenzione!" & vbCrLf & "Esistono più righe con articolo OSS/IOSS con 'Paese di origine OSS/IOSS' diverso." & vbCrLf & "Correggere indicando lo stesso paese di origine su tali righe.")))
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        Finally
            dttFor.Clear()
            dttFor.Dispose()
            dttTmp.Clear()
            dttTmp.Dispose()
            myCLEGROUPBY = Nothing
        End Try
    End Function

End Class
