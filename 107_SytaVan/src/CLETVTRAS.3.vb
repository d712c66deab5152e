' Parses fixed-width text lines from an acquired transfer file and turns each one into a document
' row or a receipt line. For each document row, TrattaRigaPocketPC reads the fields by column
' position and validates them against the database through oCldTras. It then maps the row type,
' prices the row, gets commissions from oCleComm's commercial-condition search, resolves the lot,
' and finally inserts and links a TTmopernp record. TrattaRigaIncassi reads a receipt line and
' rewrites it as a pipe-delimited line on the caller's StreamWriter. A bad row raises a remote
' event and returns True, so the caller keeps going; False comes back only from an exception that
' GestErrorCallThrow does not rethrow.
Option Strict Off
Option Explicit On
Partial Public Class CLETVTRAS
	Inherits CLE__BASN
    '
    '
    'Dimension DATI
    '
    '--- Classi di Database ---
    '--------------------------
    '
    '
    '
    'End Dimension
    '
    Public Overridable Function TrattaRigaPocketPC(ByVal nAgente As Integer, ByVal nVettore As Integer, ByVal nMagaz As Integer, _
                                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal bCorrisp As Boolean, _
                                                    ByVal strLine As String, ByVal lRow As Integer, ByRef lCoddest As Integer, _
                                                    ByVal bImpOr As Boolean, ByVal nAnnoOR As Integer, ByVal strSerieOR As String) As Boolean
        Try

            ' Passes 0 as lNuovaAnagrafica, so callers that have no new-account code get the full
            ' overload's behaviour with that value at zero.
            TrattaRigaPocketPC = TrattaRigaPocketPC(nAgente, nVettore, nMagaz, nAnno, strSerie, bCorrisp, strLine, lRow, lCoddest, _
                                                    bImpOr, nAnnoOR, strSerieOR, 0)

        Catch ex As Exception
            ' When GestErrorCallThrow is false, the error is only reported as a remote event and
            ' the function returns its default False.
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
    End Function

    Public Overridable Function TrattaRigaPocketPC(ByVal nAgente As Integer, ByVal nVettore As Integer, ByVal nMagaz As Integer, _
                                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal bCorrisp As Boolean, _
                                                    ByVal strLine As String, ByVal lRow As Integer, ByRef lCoddest As Integer, _
                                                    ByVal bImpOr As Boolean, ByVal nAnnoOR As Integer, ByVal strSerieOR As String, _
                                                    ByVal lNuovaAnagrafica As Integer) As Boolean
        Try
            Dim nAgente2 As Integer
            Dim bRcAnnVaiCorr As Boolean
            Dim dQuant As Decimal, dSql As Decimal, dSqlT As Decimal, dPrezzo As Decimal
            Dim dsAnagra As DataSet = Nothing
            Dim dsTipoPag As DataSet = Nothing
            Dim dsRecFor As DataSet = Nothing
            Dim dsDropoint As New DataTable
            Dim dsArt As New DataTable
            Dim dProvv1 As Decimal, dSqlP1 As Decimal, dProvv2 As Decimal, dSqlP2 As Decimal
            Dim dImpProvv1 As Decimal, dImpProvv2 As Decimal
            Dim dSc(3) As Decimal
            Dim dAnalotti As Integer
            Dim nAliqiva As Integer
            Dim tmpInt As Integer
            Dim lNumdoc As Integer
            Dim Valore As String, strCodart As String, tmpTipoRigaRealtime As String
            Dim strDescrizione As String = ""
            Dim strVariaz As String
            Dim strTipoRigaRealtime As String, strTipoRiga As String, strSuDB As String

            Dim oCondCommerciali As NTSCondCommerciali

            Dim avarlist As ArrayList
            Dim retvalue As Object = Nothing
            ' The array has 13 entries, one per parameter and in parameter order, so an overriding
            ' custom function sees the same arguments as this method.
            Dim args(12) As Object
            args(0) = nAgente
            args(1) = nVettore
            args(2) = nMagaz
            args(3) = nAnno
            args(4) = strSerie
            args(5) = bCorrisp
            args(6) = strLine
            args(7) = lRow
            args(8) = lCoddest
            args(9) = bImpOr
            args(10) = nAnnoOR
            args(11) = strSerieOR
            args(12) = lNuovaAnagrafica
            avarlist = New ArrayList(args)
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, avarlist, retvalue) Then
                ' lCoddest is ByRef, so a value changed by the custom function in slot 8 is copied
                ' back to the caller before its return value is used.
                lCoddest = CLN__STD.NTSCInt(avarlist(8))
                TrattaRigaPocketPC = retvalue
                Exit Function
            End If

            'Numero dei documenti
            Valore = Mid(strLine, 25, 8)
            ' The document number is columns 25-32. Rejected rows return True, so one bad line is
            ' skipped without stopping the import.
            If IsNumeric(Valore) Then
                lNumdoc = CLN__STD.NTSCInt(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892043734793005, "Errore nel file acquisito, righe: numero documento NON numerico: '|" & _
                                                Valore & "|'. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            If lNumdoc = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892044245019309, "Errore nel file acquisito, righe: numero documento con valore zero. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If


            'QUI PRIMA ERANO GESTITI PER GLI ORDINI TENENDO CONTO DI UN NUOVO TIPO DI RIGA SUL FILE DI TRASFERIMENTO 'P'
            strTipoRiga = UCase(Mid(strLine, 34, 1))
            ' O and P rows are imported only when bImpOr is set, and are then recoded as R and Q.
            ' When bImpOr is false they are silently skipped, with no event.
            If strTipoRiga = "O" Then
                If bImpOr = False Then
                    TrattaRigaPocketPC = True
                    Exit Function
                Else
                    strTipoRiga = "R"
                End If
            ElseIf strTipoRiga = "P" Then
                If bImpOr = False Then
                    TrattaRigaPocketPC = True
                    Exit Function
                Else
                    strTipoRiga = "Q"
                End If
            Else
                'TIPO RIGA DOCUMENTO
                If bCorrisp = False Then
                    If Not (strTipoRiga = "B" Or strTipoRiga = "F") Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892044567293341, "Errore nel file acquisito, righe: tipo documento '|" & strTipoRiga & "|' non consentito.")))
                        TrattaRigaPocketPC = True
                        Exit Function
                    Else
                        If strTipoRiga = "F" Then strTipoRiga = "A"
                    End If
                Else
                    strTipoRiga = "C"
                End If
            End If


            'TESTATA
            '
            oCldTras.TrattaRigaPocketPCGetAnagra(strDittaCorrente, lIIGefadi, strTipoRiga, _
                                                    nAnnoOR, nAnno, strSerieOR, strSerie, lNumdoc, dsAnagra)
            ' The header must already exist for the mapped type, year, series and number. Header
            ' lines therefore have to be processed before their rows.
            If dsAnagra.Tables("ANAGRA").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892044709286413, "Errore nel file acquisito, righe: presenza di righe documento senza testata: numero documento '|" & _
                                            lNumdoc & "|'. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            '
            strVariaz = ""
            ' The article code is three column slices joined together (2+7+7 characters), skipping
            ' columns 64 and 72, then upper-cased and right-trimmed.
            Valore = Mid$(strLine, 62, 2) & Mid$(strLine, 65, 7) & Mid$(strLine, 73, 7)
            strCodart = UCase(RTrim(Valore))
            ' An unknown or blank code does not reject the row here. The code becomes "D", and the
            ' message is kept in strVariaz, which later takes the place of the article
            ' description.
            If (((oCldTras.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "")) And Not (strCodart = "")) = False) Then
                strVariaz = "Articolo '" & strCodart & "' inesistente."
                strCodart = "D"
            End If
            '
            bRcAnnVaiCorr = False
            'OrdStato 
            tmpTipoRigaRealtime = UCase(Mid(strLine, 110, 1))

            If tmpTipoRigaRealtime = "O" Then
                strTipoRigaRealtime = "P"
            ElseIf tmpTipoRigaRealtime = "I" Then
                strTipoRigaRealtime = "O"
            ElseIf tmpTipoRigaRealtime = "R" Then
                strTipoRigaRealtime = "S"
                bRcAnnVaiCorr = True
            Else
                strTipoRigaRealtime = "S"
            End If

            'Causale di magazzino
            tmpInt = 0

            Valore = Mid$(strLine, 166, 3)
            ' The stock causal is read and checked only for non-order rows. R and Q rows keep
            ' tmpInt at 0, which would fail the non-zero check below.
            If (Not (strTipoRiga = "R") And Not (strTipoRiga = "Q")) Then
                If IsNumeric(Valore) Then
                    tmpInt = CLN__STD.NTSCInt(Valore)
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892045216649997, "Errore nel file acquisito, righe: causale magazzino '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                    TrattaRigaPocketPC = True
                    Exit Function
                End If
                ' The causal must be non-zero and present in TABCAUM; zero is rejected even if a
                ' zero code existed.
                If ((((oCldTras.ValCodiceDb(CLN__STD.NTSCStr(tmpInt), strDittaCorrente, "TABCAUM", "N", "", Nothing, "", "", "")) And Not (tmpInt = 0)) = False)) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892063085225689, "Errore nel file acquisito, righe: codice causale magazzino '|" & tmpInt & "|' inesistente. Questa riga verrà scartata.")))
                    TrattaRigaPocketPC = True
                    Exit Function
                End If
            End If
            'QUANTITA'
            Valore = Mid$(strLine, 84, 12)
            If IsNumeric(Valore) Then
                dQuant = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892045587331581, "Errore nel file acquisito, righe: campo quantità '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            ' The quantity is passed through ArrDbl with 3 decimals before any amount is computed
            ' from it.
            dQuant = CLN__STD.ArrDbl(dQuant, 3)
            '
            'Aliquota iva
            Valore = Mid$(strLine, 186, 3)
            If IsNumeric(Valore) Then
                nAliqiva = CLN__STD.NTSCInt(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892045903184157, "Errore nel file acquisito, righe: aliquota iva '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            'CODICE IVA
            If ((((oCldTras.ValCodiceDb(CLN__STD.NTSCStr(nAliqiva), strDittaCorrente, "TABCIVA", "N", "", Nothing, "", "", "")) And Not (nAliqiva = 0)) = False)) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892046213569453, "Errore nel file acquisito, righe: codice iva '|" & nAliqiva & "|' inesistente. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            '
            dSql = 0
            Valore = Mid$(strLine, 97, 12)
            If IsNumeric(Valore) Then
                dPrezzo = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892046561444669, "Errore nel file acquisito, righe: campo prezzo '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            ' Order rows (R, Q) keep the price exactly as read, with dSql left at 0.
            If Not (strTipoRiga = "R" Or strTipoRiga = "Q") Then
                If bCorrisp Then
                    ' For corrispettivi dSql becomes price plus its VAT, using the unit-price
                    ' decimals. For example, 10.00 at 22% gives 12.20. dSql is then handed to
                    ' Scorporo together with dPrezzo.
                    dSql = CLN__STD.ArrDbl(dPrezzo + oCldTras.CalcolaIva(dPrezzo, nAliqiva, oCldTras.TrovaNdecSuPrzUn(0)), oCldTras.TrovaNdecSuPrzUn(0))
                    oCldTras.Scorporo(dSql, nAliqiva, dPrezzo, 0, oCldTras.TrovaNdecSuPrzUn(0))
                    ' On a return both the price and the gross amount are negated, so the row
                    ' reduces the takings.
                    If bRcAnnVaiCorr Then
                        dPrezzo = dPrezzo * (-1)
                        dSql = dSql * (-1)
                    End If
                Else
                    ' On B/A rows a return flips only the price, and only when
                    ' bPrezzoNegResiAncheSuDDTeFatt is set.
                    If bPrezzoNegResiAncheSuDDTeFatt = True And bRcAnnVaiCorr = True Then
                        dPrezzo = dPrezzo * (-1)
                    End If
                End If
            End If

            ' Four discount percentages follow, in columns 112, 125, 138 and 151, each 12
            ' characters wide. Any non-numeric one rejects the row.
            Valore = Mid$(strLine, 112, 12)
            If IsNumeric(Valore) Then
                dSc(0) = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892046921816525, "Errore nel file acquisito, righe: campo sconto 1 '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If

            Valore = Mid$(strLine, 125, 12)
            If IsNumeric(Valore) Then
                dSc(1) = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892047170031037, "Errore nel file acquisito, righe: campo sconto 2 '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If

            Valore = Mid$(strLine, 138, 12)
            If IsNumeric(Valore) Then
                dSc(2) = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892047472762141, "Errore nel file acquisito, righe: campo sconto 3 '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If

            Valore = Mid$(strLine, 151, 12)
            If IsNumeric(Valore) Then
                dSc(3) = CLN__STD.NTSCDec(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892047773666570, "Errore nel file acquisito, righe: campo sconto 4 '|" & Valore & "|' non numerico. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If

            ' This second lookup also fills dsArt. A row whose code was replaced by "D" survives
            ' only if article D exists.
            If (((oCldTras.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dsArt, "", "", "")) And Not (strCodart = "")) = False) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892048334869874, "Errore nel file acquisito, righe: articolo '|" & strCodart & "|' inesistente. Questa riga verrà scartata.")))
                TrattaRigaPocketPC = True
                Exit Function
            End If
            'Descrizione articolo 
            If strVariaz = "" Then strVariaz = CLN__STD.NTSCStr(dsArt.Rows(0).Item("ar_descr"))


            ' bCalcolaProvvigioni is set before the search so that the commission outputs for both
            ' agents are filled.
            oCondCommerciali = IstanziaNTSCondCommerciali()
            oCondCommerciali.bCalcolaProvvigioni = True

            With oCondCommerciali
                .Input.strDitta = strDittaCorrente
                .Input.strCodart = strCodart
                .Input.lConto = CLN__STD.NTSCInt(dsAnagra.Tables("ANAGRA").Rows(0).Item("fd_conto"))
                ' lCoddest is read here but not changed anywhere in this method.
                .Input.lDestdiv = lCoddest
                .Input.nClprar = CLN__STD.NTSCInt(dsArt.Rows(0).Item("ar_claprov"))
                .Input.nClscan = CLN__STD.NTSCInt(dsAnagra.Tables("ANAGRA").Rows(0).Item("an_claprov"))
                .Input.strTipoval = "P"
                .Input.bConspromo = True
                .Input.dtDatdoc = CLN__STD.NTSCDate(dsAnagra.Tables("ANAGRA").Rows(0).Item("fd_datdoc"))
                .Input.nCodage1 = nAgente
                ' The second agent comes from the account only when the flag is on and the row is
                ' not a corrispettivo. Otherwise nAgente2 stays 0 and is passed as 0 to the
                ' insert.
                If bRilevaAgente2DaAnagrafica And strTipoRiga <> "C" Then
                    nAgente2 = CLN__STD.NTSCInt(dsAnagra.Tables("ANAGRA").Rows(0).Item("an_agente2"))
                    .Input.nCodage2 = nAgente2
                End If
                .Input.dSconto1 = dSc(0)
                .Input.dSconto2 = dSc(1)
                .Input.dSconto3 = dSc(2)
                .Input.dSconto4 = dSc(3)
                .Input.dPrezzo = dPrezzo
                .Input.dQuant = dQuant
            End With

            oCleComm.CercaCondCommerciali(oCondCommerciali)

            dProvv1 = oCondCommerciali.OutputProvvAgente1.dProvv
            dSqlP1 = oCondCommerciali.OutputProvvAgente1.dVprovv
            dProvv2 = oCondCommerciali.OutputProvvAgente2.dProvv
            dSqlP2 = oCondCommerciali.OutputProvvAgente2.dVprovv

            ' A non-zero per-unit commission value for agent 1 chooses value mode ("S") for both
            ' agents. Agent 2's mode follows agent 1 even if its own value is zero.
            If dSqlP1 <> 0 Then
                strSuDB = "S"
            Else
                strSuDB = "N"
            End If


            'PREPARO IL LOTTO
            dAnalotti = 0
            strDescrizione = ""
            Valore = Mid$(strLine, 192, 20).Trim
            ' With alphanumeric lots enabled, the lookups run in order: GetAnalotti, then a search
            ' by the lot text, then the text used as a number. Lot-managed articles with no match
            ' fall back to lLottoFittizio, with the text kept in the description.
            If bLottoAlfaSePresente Then
                dAnalotti = GetAnalotti(strCodart, Valore)
                If dAnalotti = 0 And Valore <> "" Then
                    oCldTras.GetLottoNumFromLottox(strDittaCorrente, strCodart, Valore, dAnalotti)
                End If
                If dAnalotti = 0 AndAlso IsNumeric(Valore) Then
                    dAnalotti = CLN__STD.NTSCInt(Valore)
                End If
                If dAnalotti = 0 AndAlso CLN__STD.NTSCStr(dsArt.Rows(0).Item("ar_geslotti")) = "S" Then
                    dAnalotti = lLottoFittizio
                    strDescrizione = oApp.Tr(Me, 130669929210830550, "Lotto: ") & Valore
                End If
            Else
                ' Without that flag the lot text is looked up by its alphanumeric value, then used
                ' as a number if numeric. An unmatched non-numeric lot only raises a warning, and
                ' the row is still written with lot 0.
                If Valore <> "" Then
                    oCldTras.GetLottoNumFromLottox(strDittaCorrente, strCodart, Valore, dAnalotti)
                End If
                If dAnalotti = 0 AndAlso IsNumeric(Valore) Then
                    dAnalotti = CLN__STD.NTSCInt(Valore)
                Else
                    If dAnalotti = 0 AndAlso Valore <> "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129676554922031250, "Errore nel file acquisito, righe: campo lotto '|" & Valore & "|' non trovato in anagrafica lotti per l'articolo '|" & strCodart & "|'. Il lotto non verrà acquisito.")))
                    End If
                End If
            End If



            ' This is the net row amount. For example, price 10, quantity 3 and discounts 10 and 5
            ' give 30 × 0.90 × 0.95 = 25.65, rounded to the decimals from TrovaNdec(0).
            dSqlT = CLN__STD.ArrDbl((dPrezzo * dQuant) / 1 * (100 - dSc(0)) / 100 * (100 - dSc(1)) / 100 * (100 - dSc(2)) / 100 * (100 - dSc(3)) / 100, oCldTras.TrovaNdec(0))
            ' In value mode the commission is quantity × unit value. Otherwise it is a percentage
            ' of dSqlT, so 5% of 25.65 gives 1.2825 before rounding.
            If strSuDB = "S" Then
                dImpProvv1 = CLN__STD.ArrDbl(dQuant * dSqlP1, oCldTras.TrovaNdec(0))
                dImpProvv2 = CLN__STD.ArrDbl(dQuant * dSqlP2, oCldTras.TrovaNdec(0))
            Else
                '31/07/2003
                dImpProvv1 = CLN__STD.ArrDbl(((dSqlT * dProvv1) / 100), oCldTras.TrovaNdec(0))
                dImpProvv2 = CLN__STD.ArrDbl(((dSqlT * dProvv2) / 100), oCldTras.TrovaNdec(0))
            End If

            '09/06/2005 MODIFICATO QUI PER EVITARE CHE ARRIVI CON GLI ORDINI OMAGGI E FORZARE LI SETTO A ZERO
            Select Case strTipoRigaRealtime
                Case "O", "P"
                    dProvv1 = 0
                    dProvv2 = 0
                    dImpProvv1 = 0
                    dImpProvv2 = 0
            End Select

            'PREPARO PRIMA DI TUTTO LA TRPOCKET PC (TTMopertop sarà messa dopo solo se la TRPOCKET PC è andata a buon fine)
            oCldTras.TrattaRigaPocketPCInsertTTmopernp(strDittaCorrente, lIITTMoPernp, strTipoRiga, nAnnoOR, _
                                                        nAnno, strSerieOR, strSerie, lNumdoc, dsAnagra.Tables("ANAGRA").Rows(0), _
                                                        dsArt.Rows(0), lRow, nAgente, bCorrisp, lCoddest, strCodart, nMagaz, strVariaz, _
                                                        dPrezzo, dSql, dSc(0), dSc(1), dSc(2), dSc(3), dProvv1, nAliqiva, _
                                                        strTipoRigaRealtime, dQuant, dSqlT, dImpProvv1, strSuDB, tmpInt, dAnalotti, nAgente2, dProvv2, dImpProvv2, strDescrizione, _
                                                        lNuovaAnagrafica)

            'LA TRPOCKET CHE REGGE LA ORDMERCE VIENE SCRITTA SOLO SE GEFADI NON E' 0, COSI' SI GENERANO LE RIGHE DI COLLEGAMENTO SOLO X LE RIGHE CON ORDINI
            'QUI AGGIORNO LA TRPOCKET PC TTMOPERTOP
            oCldTras.AggiornaRigaPocketPCInsertTTmopernp(strDittaCorrente, lIITTMoPernp, lIIGefadi, strTipoRiga, nAnno, strSerie, lNumdoc)


            ' This point is reached only when the row was both inserted and linked.
            TrattaRigaPocketPC = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' nAgente and nVettore are accepted but not read. The output depends only on strLine, lCodmast
    ''' and the writer.
    ''' </summary>
    Public Overridable Function TrattaRigaIncassi(ByVal nAgente As Integer, ByVal nVettore As Integer, _
                                                    ByVal strLine As String, ByVal f2 As System.IO.StreamWriter) As Boolean
        Try
            Dim tmpCodCli As Integer
            Dim Valore As String
            Dim newString As String

            'Codice cliente
            Valore = Mid$(strLine, 18, 5)
            ' The customer code is columns 18-22. A non-numeric code skips only this receipt and
            ' returns True.
            If IsNumeric(Valore) Then
                tmpCodCli = CLN__STD.NTSCInt(Valore)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892656553952783, "Errore nel file acquisito, incassi: codice cliente '|" & Valore & "|' non numerico. Riga incasso scartato.")))
                TrattaRigaIncassi = True
                Exit Function
            End If

            'Conto anagrafica
            tmpCodCli = tmpCodCli + (lCodmast * 10000)

            'Costruisco stringa
            newString = "|" & Right(Format(tmpCodCli, "000000000"), 9) 'codice cliente
            ' The receipt date is copied as is, without padding, so a short line makes this field
            ' narrower.
            newString = newString & "|" & Mid(strLine, 24, 8)    'data incasso
            ' The accounting number is left-padded with zeros to six characters: "12 " becomes
            ' "00012 " and "012" becomes "000012".
            newString = newString & "|" & Right("000000" & Mid$(strLine, 33, 3), 6)  'num contabile
            ' Each Left(Mid(...) & spaces, n) pads the slice with spaces and cuts it to exactly n
            ' characters. This keeps fixed widths even when strLine is shorter than the field.
            newString = newString & "|" & Left(Mid(strLine, 37, 8) & "           ", 11)  'Codice pagamento
            newString = newString & "|" & Left(Mid(strLine, 46, 12) & "            ", 12)  'Importo UE
            ' The currency slice is 8 characters but is padded to 12, so the column lines up with
            ' the amount columns.
            newString = newString & "|" & Left(Mid(strLine, 59, 8) & "            ", 12)  'Valuta
            newString = newString & "|" & Left(Mid(strLine, 68, 12) & "            ", 12)  'Importo locale
            Valore = Mid(strLine, 81, 1)
            ' Every label, including the "?" fallback for unknown codes, is six characters wide,
            ' so the output columns stay aligned.
            If Valore = "P" Then
                newString = newString & "|Part. "
            ElseIf Valore = "F" Then
                newString = newString & "|Inc. F"
            ElseIf Valore = "B" Then
                newString = newString & "|Inc. B"
            Else
                newString = newString & "|?     "
            End If
            newString = newString & "|" & Left(Mid(strLine, 83, 12) & "            ", 12)  'Dare/Avere
            ' The last field is cut to 10 characters and the line ends with a closing pipe, so
            ' every field is enclosed by delimiters.
            newString = newString & "|" & Left(Mid(strLine, 96, 10) & "            ", 10) & "|" 'Data doc rif.

            'scrivo riga
            f2.WriteLine(newString)

            ' True only means the line was written. Failures inside WriteLine end up in the Catch
            ' below.
            TrattaRigaIncassi = True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
    End Function

End Class
