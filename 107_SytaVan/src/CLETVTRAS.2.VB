Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.IO



Partial Public Class CLETVTRAS
    Inherits CLE__BASN

    ''dichiarazioni oggetti database


    Public Overridable Function ScaricaDaTerminalePocketPC(ByVal stredCodagenSCPPC As String, ByVal stredCodvettSCPPC As String, ByVal stredCodmagaSCPPC As String, _
                                                           ByVal stredAnnoSCPPC As String, ByVal stredSerieSCPPC As String, ByVal bopSCCorrispPPC As Boolean, _
                                                           ByVal bckDerogaDataPPC As Boolean, ByVal stredDatDocNewPPC As String, ByVal bckOrdiniPPC As Boolean, _
                                                           ByVal stredAnnoORPPC As String, ByVal stredSerieORPPC As String) As Boolean

        Dim bValido As Boolean = False
        Dim bWarning As Boolean = False
        Dim bDeroga As Boolean = False
        Dim oDtsTran As DataSet
        Dim MsgRemEvt As NTSEventArgs = Nothing
        Dim fle As StreamReader = Nothing
        Dim fs As StreamWriter = Nothing
        Dim lContRigCorr, lConTeste, lContRigheTot, lNum, lTestePreviste, lAnno As Integer
        Dim lCodAgen, lCodVett, lCodMaga, lAnnoOR, lnNumDoc As Integer
        Dim lCodiceDestinazione As Integer
        Dim strTeste As String
        Dim strDataDoc As String, strSerie As String
        Dim strApp As String, strLine As String
        Dim strNumLog As String
        Dim strSerieOr As String
        Dim strDirScarico As String

        Dim bOpSCCorrisp As Boolean = False
        Try
            oCleGsor.bDeterminaBolliSuOperazEsenti = bDeterminaBolliSuOperazEsenti

            lTestePreviste = 0
            lConTeste = 0
            lAnno = 0
            lCodiceDestinazione = 0
            lnNumDoc = 0
            lContRigheTot = 0
            lContRigCorr = 0
            lNum = 0
            lAnnoOR = 0
            strSerie = ""
            strApp = ""
            strTeste = ""
            strSerieOr = ""
            strDataDoc = ""
            strLine = ""
            strDirScarico = ""

            oDtsTran = Nothing
            strNumLog = ""


            MsgRemEvt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128890995629633584, "Procedere con l'operazione di scarico dei dati dal terminale?"))
            ThrowRemoteEvent(MsgRemEvt)
            If MsgRemEvt.RetValue <> "YES" Then
                Return False
            End If

            'controlli iniziali su Registro sistema per stabilire dove prendere i dati
            If Not LeggiRegistroScaricaTerminale(strDir, strFileExt, strApp, bValido) Then
                Return False
            End If

            'svuoto le tmp
            SvuotaTmpTable()

            'controllo codici immessi dall'utente nella finestra che identificano il 
            'terminale/vettore e i codici di magazzino e agente
            If Not ControllaCodici(stredCodagenSCPPC, lCodAgen, stredCodvettSCPPC, lCodVett, stredCodmagaSCPPC, strNumLog, lCodMaga) Then
                Return False
            End If

            'verifichiamo anno e serie impostati per lo scarico
            lAnno = NTSCInt(stredAnnoSCPPC)
            strSerie = UCase(stredSerieSCPPC)
            If strSerie = "" Then
                strSerie = " "
            End If

            If bopSCCorrispPPC Then bOpSCCorrisp = True Else bOpSCCorrisp = False


            If bckDerogaDataPPC Then
                strDataDoc = stredDatDocNewPPC
                bDeroga = True
            Else
                strDataDoc = Now.ToShortDateString
                bDeroga = False
            End If

            bWarning = False

            'valorizzo variabile con gli ordini accodati in destinazione
            lAnnoOR = 0
            strSerieOr = " "
            If bckOrdiniPPC Then
                bWarning = True
                lAnnoOR = NTSCInt(stredAnnoORPPC)
                strSerieOr = UCase(stredSerieORPPC)
                If strSerieOr = "" Then
                    strSerieOr = " "
                End If
            End If

            Me.ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427766697484, "Trasferimento file da terminale in corso..."), ""))

            'apriamo i dispositivi di scarico
            ApriFileScarica(strDirScarico, lCodVett, strApp, bValido)
            MsgRemEvt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128890997546343590, "Procedere con la generazione dei documenti/ordini?"))
            ThrowRemoteEvent(MsgRemEvt)
            If MsgRemEvt.RetValue <> "YES" Then
                Return False
            End If

            'controllo file 
            If Not IO.File.Exists(strPath) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890998311491390, "Impossibile trovare il file |" & UCase(strPath) & "| scaricato da terminale. Impossibile continuare.")))
                Return False
            End If

            'scarica i dati dal terminale nel tabellone delle teste
            If Not ScaricaScriviTeatate(lCodVett, strNumLog, strLine, fle, fs, lConTeste, lContRigheTot, lTestePreviste, _
                                        lContRigCorr, lCodAgen, lCodMaga, lAnno, strSerie, bOpSCCorrisp, bDeroga, strDataDoc, _
                                        lNum, bWarning, lAnnoOR, strSerieOr) Then
                Return False
            End If

            'Apro il file testate di appoggio e lo scarico righa per riga
            fle = New StreamReader(strPath)
            Do While Not fle.EndOfStream
                strTeste = fle.ReadLine
                If LCase(Left(strTeste, 7)) = "incassi" Then
                    TrattaRigaIncassiDocImportati(strTeste, lAnno, strSerie, bOpSCCorrisp)
                End If
            Loop

            If lConTeste = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890998511255570, "Nessun documento rilevato da terminale.")))
                Return False
            End If

            Me.ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427897326664, "Generazione documenti/ordini in corso..."), ""))

            'scrive le righe di ogni testata
            lConTeste = 0
            ScaricaElaboraOrdini(lConTeste, lTestePreviste, lCodVett)
            ScaricaElaboraDocumenti(bOpSCCorrisp, lTestePreviste, lConTeste, lCodVett)

            If lConTeste > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890998747127360, "|" & lConTeste & "| documento/i generato/i sui |" & lTestePreviste & "| previsti.")))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890998721805140, "Nessun documento generato sui " & lTestePreviste & " previsti.")))
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ThrowRemoteEvent(New NTSEventArgs("PROGRSCAR:" & oApp.Tr(Me, 128896427990610899, "Nessuna."), ""))
            If Not (fle Is Nothing) Then fle.Close()
            If Not (fs Is Nothing) Then fs.Close()
            LogStop()
            'apre documento con log dell'operazione e il documento "scartato"
            If lContRigCorr > 0 Then
                Shell("notepad.exe " & Chr(34) & oApp.Dir & "\BNTVTRAS_" & oApp.User.Nome & ".log" & Chr(34), AppWinStyle.NormalFocus)
                Shell("notepad.exe " & Chr(34) & strLine & Chr(34), AppWinStyle.NormalFocus)
            End If
        End Try
        Return False
    End Function


    Public Overridable Function TrattaTestataPocketPC(ByVal nAgente As Integer, ByVal nVettore As Integer, ByVal nMagaz As Integer, _
                                                      ByVal nAnno As Integer, ByVal strSerie As String, ByVal bCorrisp As Boolean, _
                                                      ByVal strLine As String, ByVal bDerogaData As Boolean, ByVal strdtDatDocNew As String, _
                                                      ByRef lCoddest As Integer, ByVal bImpOr As Boolean, ByVal nAnnoOR As Integer, _
                                                      ByVal strSerieOR As String) As Boolean

        Dim impAcc As Decimal
        Dim oDtsGefa As DataSet = Nothing
        Dim nCodVetto, nCodClie, nMeseDoc, nGiornoDoc, nAnnoDoc, nCodPagam As Integer
        Dim nMastro, nClie, nnDoc As Integer
        Dim strDatDoc As String
        Dim strApp, strmsgRitornato As String
        Dim strTipork As String
        Dim strTipoDocTDO As String
        Dim tblApp As DataTable

        Try

            tblApp = New DataTable

            strApp = Mid(strLine, 21, 8)
            If Not IsNumeric(strApp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891023978116259, "Errore nel file acquisito, testate: numero documento NON numerico: '|" & strApp & "|'.")))
                Return False
            Else
                nnDoc = NTSCInt(strApp)
            End If
            If nnDoc = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891024179199647, "Errore nel file acquisito, testate: numero documento con valore zero.")))
                Return False
            End If

            strTipork = UCase(Mid(strLine, 93, 1))
            strmsgRitornato = strTipork
            If strTipork = "O" Then
                If Not bImpOr Then
                    Return True
                Else
                    strTipork = "R"
                End If
            ElseIf strTipork = "P" Then
                If Not bImpOr Then
                    Return True
                Else
                    strTipork = "Q"
                End If
            ElseIf Not bCorrisp Then
                If Not (strTipork = "B" Or strTipork = "F") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891024527493615, "Errore nel file acquisito, testate: tipo documento '|" & strTipork & "|' non consentito.")))
                    Return False
                End If
                strTipoDocTDO = strTipork
                If strTipoDocTDO = "F" Then
                    strTipork = "A"
                ElseIf strTipoDocTDO = "B" Then
                    strTipork = "B"
                Else
                    strTipork = "B"
                End If
            Else
                strTipork = "C"
            End If

            If Not (strmsgRitornato = UCase(Mid(strLine, 30, 1))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891024790749982, "Errore nel file acquisito, testate: tipo documento '|" & strTipork & "|' (bol_tdo) diverso da serie (bol_bar). Impossibile proseguire")))
                Return False
            End If

            strApp = Mid(strLine, 76, 3)
            If Not IsNumeric(strApp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891025077497399, "Errore nel file acquisito, testate: codice terminale/vettore '|" & strApp & "|' non numerico. Impossibile proseguire.")))
                Return False
            Else
                nCodVetto = NTSCInt(strApp)
            End If
            If Not (nCodVetto = nVettore) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891025371292131, "Errore nel file acquisito, testate: codice terminale/vettore '" & nCodVetto & "' nel file non corrisponde con il codice vettore '|" & nVettore & "|' selezionato nella finestra. Impossibile proseguire.")))
                Return False
            End If

            If bCorrisp And strTipork = "C" Then
                If oCldTras.ValCodiceDb(NTSCStr(nAgente), strDittaCorrente, "TABCAGE", "N", "", tblApp, "", "", "") And nAgente <> 0 Then
                    nCodClie = NTSCInt(tblApp.Rows(0).Item("tb_codforn"))
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891025692179874, "Errore nel file acquisito, testate: codice agente '|" & nAgente & "|' non presente in anagrafica. Impossibile proseguire.")))
                    Return False
                End If
                If Not (oCldTras.ValCodiceDb(NTSCStr(nCodClie), strDittaCorrente, "ANAGRA", "N", "", Nothing, "", "", "") And nAgente <> 0) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891026027464352, "Errore nel file acquisito, testate: codice fornitore '|" & nCodClie & "|' indicato nell'anagrafica dell'agente '|" & nAgente & "|' inesistente. Impossibile proseguire.")))
                    Return False
                End If
            Else
                'controllo cliente e cofaddi di pagamento
                strApp = Mid(strLine, 15, 5)
                If Not IsNumeric(strApp) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891026334519182, "Errore nel file acquisito, testate: codice cliente '|" & strApp & "|' non numerico. Documento scartato.")))
                    Return True
                Else
                    nClie = NTSCInt(strApp)
                End If
                nMastro = Me.lCodmast
                nCodClie = nClie + (nMastro * 10000)
                If NTSCInt(Mid(strLine, 12, 2)) <> 99 Then
                    If Not (oCldTras.ValCodiceDb(NTSCStr(nCodClie), strDittaCorrente, "ANAGRA", "N", "", Nothing, "", "", "") And nCodClie <> 0) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891026665013312, "Errore nel file acquisito, testate: codice cliente '|" & nCodClie & "|' (mastro '|" & nMastro & "|', cliente '|" & nClie & "|) inesistente. Documento scartato.")))
                        Return True
                    End If
                Else
                    nCodClie = lCodClientePerNuoviClienti
                End If
            End If

            strApp = Mid(strLine, 38, 2)
            If Not IsNumeric(strApp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891026936596668, "Errore nel file acquisito, testate: anno documento '|" & strApp & "|' non numerico. Documento scartato.")))
                Return True
            Else
                nAnnoDoc = NTSCInt(strApp)
            End If
            nAnnoDoc = nAnnoDoc + 2000

            strApp = Mid(strLine, 35, 2)
            If Not IsNumeric(strApp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891027809163676, "Errore nel file acquisito, testate: mese documento '|" & strApp & "|' non numerico. Documento scartato.")))
                Return True
            Else
                nMeseDoc = NTSCInt(strApp)
            End If
            If nMeseDoc < 1 Or nMeseDoc > 12 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891027830259046, "Errore nel file acquisito, testate: mese documento '|" & nMeseDoc & "|' non consentito. Documento scartato.")))
                Return True
            End If

            strApp = Mid(strLine, 32, 2)
            If Not IsNumeric(strApp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028018867280, "Errore nel file acquisito, testate: giorno documento '|" & strApp & "|' non numerico. Documento scartato.")))
                Return True
            Else
                nGiornoDoc = NTSCInt(strApp)
            End If
            If nGiornoDoc < 1 Or nGiornoDoc > 31 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028186536406, "Errore nel file acquisito, testate: giorno documento '|" & nGiornoDoc & "|' non consentito. Documento scartato.")))
                Return True
            End If
            If Not IsDate(IntSetDate(Right("00" & nGiornoDoc, 2) & "/" & Right("00" & nMeseDoc, 2) & "/" & nAnnoDoc)) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028417335380, "Errore nel file acquisito, testate: data documento rilevata '|" & nGiornoDoc & "|\|" & nMeseDoc & "|\|" & nAnnoDoc & "|' non consentita. Documento scartato.")))
                Return True
            End If
            strDatDoc = (NTSCStr(NTSCDate(IntSetDate(Right("00" & nGiornoDoc, 2) & "/" & Right("00" & nMeseDoc, 2) & "/" & nAnnoDoc))))
            If bDerogaData Then
                strDatDoc = strdtDatDocNew
            End If

            strApp = Mid(strLine, 41, 10)
            If IsNumeric(strApp) Then
                nCodPagam = NTSCInt(strApp)
            Else
                If lCodClientePerNuoviClienti > 0 And nCodPagamentoPerNuoviClienti > 0 Then
                    nCodPagam = nCodPagamentoPerNuoviClienti
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028718608516, "Errore nel file acquisito, testate: codice pagamento '|" & strApp & "|' non numerico. Documento scartato.")))
                    Return True
                End If
            End If
            If Not (oCldTras.ValCodiceDb(NTSCStr(nCodPagam), strDittaCorrente, "TABPAGA", "N", "", Nothing, "", "", "") And nCodPagam <> 0) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028738610052, "Errore nel file acquisito, testate: codice pagamento '|" & nCodPagam & "|' inesistente. Documento scartato.")))
                Return True
            End If

            If Not strLine.Substring(0, 8).ToLower.Equals("vnboltes") Then
                strApp = Mid(strLine, 80, 12)
                If Not IsNumeric(strApp) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891028758611588, "Errore nel file acquisito, testate: campo acconto '|" & strApp & "|' non numerico. Documento scartato.")))
                    Return True
                Else
                    impAcc = NTSCDec(strApp)
                End If
            End If

            lCoddest = 0
            If bCorrisp And strTipork = "C" Then
                lCoddest = 0
            Else
                strApp = Mid(strLine, 56, 3)
                If IsNumeric(strApp) Then
                    lCoddest = NTSCInt(strApp)
                    If Not oCldTras.ValCodiceDb(NTSCStr(lCoddest), strDittaCorrente, "DESTDIV", "N", "", Nothing, NTSCStr(nCodClie), "", "") Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891029261263373, "Attenzione!" & vbCrLf & _
                                                                      "Il codice destinazione '|" & NTSCStr(lCoddest) & "|' " & _
                                                                      "relativo al conto '|" & NTSCStr(nCodClie) & "|' è inesistente." & vbCrLf & _
                                                                      "Pertanto sarà acquisito un codice destinazione a zero.")))
                        lCoddest = 0
                    End If
                End If
            End If
            oCldTras.TrattaTestataPocketPCGetGefadi(strDittaCorrente, lIIGefadi, strTipork, nAnnoOR, nAnno, strSerieOR, strSerie, nnDoc, oDtsGefa)
            'controllo duplicazione numero
            If oDtsGefa.Tables("GEFADI").Rows.Count > 0 Then
                If NTSCDec(oDtsGefa.Tables("GEFADI").Rows(0).Item("xx_count")) > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128891030354080234, "Errore nel file acquisito, testate: duplicazione numero documento '|" & nnDoc & "|'. Documento scartato.")))
                    Return True
                End If
            End If
            oCldTras.TrattaTestataPocketPCInsertGefadi(strDittaCorrente, lIIGefadi, strTipork, nAnnoOR, nAnno, strSerieOR, strSerie, nnDoc, strDatDoc, nCodClie, nCodPagam, impAcc, lCoddest)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False

    End Function

End Class
