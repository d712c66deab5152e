Imports SytaVan.CLN__STD
Imports System.IO
Imports System.Data.OleDb

Partial Public Class CLETXIEDF
    Inherits CLE__BASE

    ''' <summary>
    ''' Routine richiamata per esportare lo scadenziario
    ''' </summary>
    ''' <param name="dsIedf">Dataset delle scadenze da esportare</param>
    ''' <param name="strDittaCorrente">Ditta cui appartengono le scadenze esportate</param>
    ''' <returns>True se l'estrazione è andata bene</returns>
    ''' <remarks></remarks>
    Public Overridable Function EsportaScadenziarioCreaFile(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String) As Boolean
        ' The writer is declared outside both Try blocks so the outer error handler can close
        ' it.
        Dim oStreamWriter As System.IO.StreamWriter = Nothing
        Dim oFileInfo As System.IO.FileInfo
        Dim bOk As Boolean
        Dim strRecord As String
        ' This is written into every record's 10-character batch field. It comes from the
        ' settings, or from the current company when the setting is blank.
        Dim strDittaOrig As String = ""
        Dim strContoEffetti As String = ""
        ' Holds the expected payment date for the main table only; the other tables write
        ' their dates directly.
        Dim dtDatarif As Date
        ' The setting defaults to "0", which converts to False and keeps the routing taken
        ' from the due date.
        Dim bLeggiCanalizzazioneBancaAnagraSeScadenZero As Boolean = False

        Try

            'azzero il log, verrà memorizzato su session da lanciadocumento
            strLogIedf = ""

            'calcola la ditta orig presente nel modello
            strDittaOrig = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", strDittaCorrente, "", " ", "")

            'legge se leggere la canalizz dalla banca in AN in base al codice tabana della scadenza
            bLeggiCanalizzazioneBancaAnagraSeScadenZero = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", "LeggiCanalizzazioneBancaAnagraSeScadenZero", "0", " ", "0")

            'nel caso non sia presente nel modello si prende la ditta corrente
            If strDittaOrig.Trim() = "" Then strDittaOrig = strDittaCorrente

            'creo il file da scrivere
            Try

                ' Any existing file is deleted and the writer opened without append, so each
                ' run starts from an empty file. Encoding.Default is the machine's ANSI code
                ' page, so the bytes written for accented names depend on that machine. The
                ' 500-character check counts characters, not bytes.
                oFileInfo = New FileInfo(strFileName)
                If oFileInfo.Exists Then oFileInfo.Delete()
                oStreamWriter = New StreamWriter(strFileName, False, System.Text.Encoding.Default)

                ' Creo il nome del file da scrivere (preso totalmente dall'oggetto StreamWriter perchè contiene il nome con path
                strFileName = CType(oStreamWriter.BaseStream, System.IO.FileStream).Name

            Catch objError As Exception

                ' Scateno la standard routine per gestire l'evento lanciato
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128595749233917377, "Esportazione annullata, errore durante la creazione del file, verificare che il percorso\nome file indicato sia corretto disponibile e di avere gli accessi di scrittura.")))
                ' A failure to create the file returns False before PROGRESS_START is raised,
                ' with an empty log.
                Return False

            End Try

            'quante scadenze ho da estrarre ?
            Dim totScad As Integer = 0
            ' These hold the row counts of the first two tables. The later loops use them to
            ' offset progress positions so the counter keeps rising.
            Dim totScadSCA As Integer = 0
            Dim totScadSCAEC As Integer = 0

            'SCADENZIARIO NORMALE
            If Not dsIedf.Tables("SCA") Is Nothing Then
                If dsIedf.Tables("SCA").Rows.Count > 0 Then
                    totScad += dsIedf.Tables("SCA").Rows.Count
                    totScadSCA = dsIedf.Tables("SCA").Rows.Count
                End If
            End If

            'SCADENZIARIO EXTRACONTABILE
            If Not dsIedf.Tables("SCAEC") Is Nothing Then
                If dsIedf.Tables("SCAEC").Rows.Count > 0 Then
                    totScad += dsIedf.Tables("SCAEC").Rows.Count
                    totScadSCAEC = dsIedf.Tables("SCAEC").Rows.Count
                End If
            End If

            'SCADENZIARIO COSTI C/EFFETTI
            If dsIedf.Tables.Contains("SCAEFF") Then
                If dsIedf.Tables("SCAEFF").Rows.Count > 0 Then
                    totScad += dsIedf.Tables("SCAEFF").Rows.Count
                End If
            End If

            ' The total counts every row of the three tables, including rows later discarded.
            ThrowRemoteEvent(New NTSEventArgs("PROGRESS_START", totScad.ToString))

            'SCADENZIARIO NORMALE
            If Not dsIedf.Tables("SCA") Is Nothing Then
                If dsIedf.Tables("SCA").Rows.Count > 0 Then

                    For i As Integer = 0 To dsIedf.Tables("SCA").Rows.Count - 1

                        Dim rowSCA As DataRow = dsIedf.Tables("SCA").Rows(i)

                        Dim tippagas As Integer = 0

                        'si da precedenza al tipo pagamento del modello tracciato se è compilato
                        If NTSCInt(rowSCA("xx_tippagas")) <> 0 Then
                            tippagas = NTSCInt(rowSCA("xx_tippagas"))
                        Else
                            'negli altri casi ho sempre tippaga nella query per inizializzare xx_tippagas
                            If NTSCInt(rowSCA("xx_tippaga")) <> 0 Then
                                tippagas = NTSCInt(rowSCA("xx_tippaga"))
                            End If
                        End If

                        'tipologia dell'operazione
                        If tippagas = 1 AndAlso bGestRID AndAlso bGestRIDSEPA Then
                            ' A payment type of 1 becomes a RID SEPA record only when both
                            ' bGestRID and bGestRIDSEPA are on. The same three-part test also
                            ' switches the RID type, sequence type, mandate-date and
                            ' mandate-id fields, so all five places must stay in step.
                            strRecord = "RI"
                        Else
                            Select Case tippagas
                                Case 1 ' 'tr – bonifici
                                    strRecord = "TR"
                                Case 2 ' 'd.b. – ricevute bancarie
                                    strRecord = "RB"
                                Case 3 ' 'd.d. – rimesse dirette
                                    strRecord = "RD"
                                Case 4 ' + assegni
                                    strRecord = "CO"
                                Case 5 ' + contanti
                                    strRecord = "BO"
                                Case Else
                                    ' Zero or unrecognised payment types are exported as RD.
                                    strRecord = "RD"
                            End Select
                        End If

                        ' segno importo nella 
                        If NTSCDec(rowSCA("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 15-2 importo in valuta del conto
                        If NTSCDec(rowSCA("sc_codvalu")) = 0 Then
                            ' With sc_codvalu zero the amount comes from sc_importoda,
                            ' otherwise from sc_impval. The mask gives 11 integer digits, the
                            ' current culture's decimal separator and 3 decimals, 15
                            ' characters in all. Larger values widen the field.
                            strRecord = strRecord & (Format(rowSCA("sc_importoda"), "00000000000.000").Replace("-", ""))
                        Else
                            strRecord = strRecord & (Format(rowSCA("sc_impval"), "00000000000.000").Replace("-", ""))
                        End If

                        ' - 20-3 codice iso della valuta di fattura
                        If NTSCInt(rowSCA("sc_codvalu")) = 0 Then
                            strRecord = strRecord & "EUR  "
                        Else
                            ' Rows with sc_codvalu zero write "EUR" and two blanks. Other rows
                            ' write tb_desvalu padded or cut to 5.
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_desvalu")) & New String(" "c, 5), 5)
                        End If

                        ' - 25-9 tasso di cambio
                        strRecord = strRecord & (Format(rowSCA("sc_cambio"), "00000.000").Replace("-", ""))

                        ' segno dare e avere nella 
                        If NTSCDec(rowSCA("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 34-2 importo in euro
                        strRecord = strRecord & (Format(rowSCA("sc_importoda"), "000000000000.00").Replace("-", ""))

                        'tipo rid
                        If tippagas = 1 AndAlso bGestRID AndAlso bGestRIDSEPA Then
                            Dim strTipRid As String = NTSCStr(rowSCA("sc_tiporid")).ToUpper()
                            ' The comparison is on the upper-cased value. Only "B" gives RV;
                            ' "C", blank and any other value give RO.
                            If strTipRid = "C" Then
                                'rid con contest
                                strRecord = strRecord & "RO"
                            ElseIf strTipRid = "B" Then
                                'rid business
                                strRecord = strRecord & "RV"
                            Else
                                'rid standard
                                strRecord = strRecord & "RO"
                            End If
                        Else
                            strRecord = strRecord & "  "
                        End If

                        'tipo sequence
                        If tippagas = 1 AndAlso bGestRID AndAlso bGestRIDSEPA Then
                            Dim strTipSeq As String = NTSCStr(rowSCA("sc_tiposeqrid")).ToUpper()
                            ' This 5-character field holds the SEPA sequence for RID SEPA rows
                            ' and the instalment number as five digits for all other rows. The
                            ' upper-cased code maps P to FRST, R to RCUR, U to FNAL and
                            ' anything else to OOFF, each followed by one blank.
                            If strTipSeq = "P" Then
                                strRecord = strRecord & "FRST "
                            ElseIf strTipSeq = "R" Then
                                strRecord = strRecord & "RCUR "
                            ElseIf strTipSeq = "U" Then
                                strRecord = strRecord & "FNAL "
                            Else
                                strRecord = strRecord & "OOFF "
                            End If
                        Else
                            strRecord = strRecord & Format(rowSCA("sc_numrata"), "00000")
                        End If

                        'leggo il rating dell'anagrafica se è vero attribuisco il valore del campo rating o atrimenti mi metto il modello N2 o 'N ' in modo da eliminare quello presente sull'anagrafica.
                        Dim strRating As String = "N "
                        ' Only ratings "1" to "4" are written, zero-padded to two digits, so
                        ' "3" becomes "03". Any other value, blank included, writes "N ".
                        If ((NTSCStr(rowSCA("an_trating")) = "1" Or NTSCStr(rowSCA("an_trating")) = "2" Or NTSCStr(rowSCA("an_trating")) = "3" Or NTSCStr(rowSCA("an_trating")) = "4")) Then
                            strRating = Strings.Right(("0" & NTSCStr(rowSCA("an_trating"))), 2)
                        Else
                            strRating = "N "
                        End If
                        strRecord = strRecord & strRating

                        '- 63-8 data scadenza
                        strRecord = strRecord & Format(rowSCA("sc_datsca"), "ddMMyyyy")

                        ' -위 71-8 data di pagamento prevista scadenza
                        '    se DtPrevip=0 o DtPrevip="01/01/1900" -> imposto il valore DataScadenza
                        ' leggere se la data prevista pagamento è vuota
                        If Not (NTSCDate(rowSCA("sc_dtprevip")) = Date.MinValue Or NTSCDate(rowSCA("sc_dtprevip")) = NTSCDate("01/01/1900")) Then
                            dtDatarif = NTSCDate(rowSCA("sc_dtprevip"))
                        Else
                            dtDatarif = NTSCDate(rowSCA("sc_datsca"))
                        End If

                        ' When sc_codincdiff is set and LeggiDataScadenzaINCDIFF returns True,
                        ' the date it returns replaces the expected or due date chosen above.
                        ' On False, the earlier choice stands. The lookup uses the row's
                        ' codditt, not strDittaCorrente, and only this table applies the
                        ' override.
                        If NTSCInt(rowSCA("sc_codincdiff")) <> 0 Then
                            'legge la data di scadenza
                            Dim dtScadInc As Date
                            If oCldIedf.LeggiDataScadenzaINCDIFF(NTSCStr(rowSCA("codditt")), NTSCInt(rowSCA("sc_codincdiff")), dtScadInc) Then
                                dtDatarif = dtScadInc
                            End If
                        End If

                        strRecord = strRecord & Format(dtDatarif, "ddMMyyyy")

                        'banca sulle scadenze
                        If Not bLeggiCanalizzazioneBancaAnagraSeScadenZero _
                            Or NTSCInt(rowSCA("sc_codbanc")) <> 0 Then
                            'canalizzazione bancaria normale
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_codbdoc")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_tiporapdf")) & New String(" "c, 4), 4)
                        Else
                            'leggere la canalizzazione bancaria dall'anagrafica
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_codbdoc_an")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_tiporapdf_an")) & New String(" "c, 4), 4)
                        End If

                        'Integrazione causale pagamento
                        Dim dtsTabNaut As New DataTable
                        ' ValCodiceDb is called once per row. "S" is written only when the
                        ' code validates, the returned table has a row and its tb_flpagab is
                        ' "N". A failed lookup, an empty table or any other flag writes a
                        ' blank.
                        If oCldIedf.ValCodiceDb(NTSCStr(rowSCA("sc_codnaut")),
                                             strDittaCorrente,
                                             "TABNAUT",
                                             "N",
                                             "", dtsTabNaut) _
                            AndAlso Not dtsTabNaut Is Nothing _
                            AndAlso dtsTabNaut.Rows.Count > 0 _
                            AndAlso NTSCStr(dtsTabNaut.Rows(0).Item("tb_flpagab")) = "N" Then
                            strRecord &= "S"
                        Else
                            strRecord &= " "
                        End If

                        ' Codice valuta (iso) presente sul conto del contratto di fatturazione
                        strRecord &= Strings.Left(NTSCStr(rowSCA("an_codvfde")) & New String(" "c, 6), 6)

                        'conto a 9 cifre
                        strRecord = strRecord & Strings.Right((New String("0"c, 9)) & NTSCStr(rowSCA("sc_conto")), 9) & New String(" "c, 7)

                        ' 109-40 ragione acs string (40,'as')
                        strRecord = strRecord & Strings.Left(ConvStrFile(NTSCStr(rowSCA("an_descr1")) & NTSCStr(rowSCA("an_descr2"))) & New String(" "c, 40), 40)

                        ' 149 5 abi
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCA("sc_abi")) = 0, "", NTSCStr(rowSCA("sc_abi")))), 5).Replace("00000", "     ")

                        ' 154 5 cab
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCA("sc_cab")) = 0, "", NTSCStr(rowSCA("sc_cab")))), 5).Replace("00000", "     ")

                        ' numero cc
                        If IsNumeric(rowSCA("sc_numcc")) Then
                            ' This field is 10 wide. A numeric zero gives blanks, and anything
                            ' else is cut to its first 10 characters, so "123456789012345"
                            ' gives "1234567890". The same value is written again further on
                            ' in a 12-character field.
                            strRecord = strRecord & Strings.Left(NTSCStr(IIf(NTSCDec(rowSCA("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12))), 10)
                        Else
                            strRecord = strRecord & Strings.Left(Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12), 10)
                        End If

                        ' 165-2 tipo conto costante CO (conto corrente dare)
                        strRecord = strRecord & "CO"

                        ' Commessa
                        strContoEffetti = New String(" "c, 6)
                        ' The job order is written only when bEsportaNumCommessa is on and the
                        ' value is above zero. It is right-aligned in 6 characters, so "1234"
                        ' gives "  1234", and longer values keep their last 6.
                        If bEsportaNumCommessa Then
                            If NTSCInt(rowSCA("sc_commeca")) > 0 Then
                                If NTSCStr(rowSCA("sc_commeca")).Length >= 6 Then
                                    strContoEffetti = Strings.Right(NTSCStr(rowSCA("sc_commeca")), 6)
                                Else
                                    strContoEffetti = New String(" "c, (6 - NTSCStr(rowSCA("sc_commeca")).Length)) & NTSCStr(rowSCA("sc_commeca"))
                                End If
                            End If
                        End If
                        strRecord = strRecord & strContoEffetti

                        ' 179-8,3 tasso punti di sconto/percentuale di recupero
                        strRecord = strRecord & ("00000,000")

                        ' Scrittura anno partita, serie e numero partita
                        strRecord = strRecord &
                                    Format(rowSCA("sc_annpar"), "0000") &
                                    NTSCStr(rowSCA("sc_alfpar")) &
                                    Strings.Right((Format(rowSCA("sc_numpar"), "0000000")), 7)

                        ' Gestione numero rata
                        If Format(rowSCA("sc_numrata"), "00").Length > 2 Then
                            strLogIedf &= oApp.Tr(Me, 128595749233917778, "SCADENZA SCARTATA - la scadenza relativa al conto '|" & rowSCA("sc_conto").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                      rowSCA("sc_annpar").ToString() & "|/|" & rowSCA("sc_alfpar").ToString() & "|/|" & rowSCA("sc_numpar").ToString() & "|/|" & rowSCA("sc_numrata").ToString() &
                                                                      "|' ha un numero rata superiore a 2 cifre e verrà scartata.") _
                                                             & vbCrLf & vbCrLf
                            ' The skip happens before the write and before the progress step,
                            ' so a discarded row leaves no output.
                            Continue For
                        Else
                            ' Here the match number takes 9 digits and the instalment 2,
                            ' unlike the 7-digit match number just written. Account 1234,
                            ' match 56 and instalment 3 give "000001234", "000000056" and
                            ' "03". sc_integr is appended unpadded.
                            strRecord = strRecord &
                                        Format(rowSCA("sc_conto"), "000000000") &
                                        Format(rowSCA("sc_annpar"), "0000") &
                                        NTSCStr(rowSCA("sc_alfpar")) &
                                        Format(rowSCA("sc_numpar"), "000000000") &
                                        Format(rowSCA("sc_numrata"), "00") &
                                        NTSCStr(rowSCA("sc_integr"))
                        End If

                        'numero distinta
                        strRecord &= Strings.Left(strDittaOrig & New String(" "c, 10), 10)

                        'filler Numero RID 
                        strRecord = strRecord & " "

                        'NUMERO CC
                        If IsNumeric(rowSCA("sc_numcc")) Then
                            ' This is the second copy of the account number, at 12 characters.
                            ' A numeric zero gives 12 blanks, and other values are padded or
                            ' cut to 12.
                            strRecord = strRecord & NTSCStr(IIf(NTSCDec(rowSCA("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12)))
                        Else
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12), 12)
                        End If

                        'cin
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("sc_cin")) & New String(" "c, 1), 1)

                        'cin estero
                        strRecord = strRecord & New String(" "c, 16)

                        'prefiban estero
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCA("sc_prefiban")).Length = 4, Strings.Left(NTSCStr(rowSCA("sc_prefiban")), 2), "  ")))
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCA("sc_prefiban")).Length = 4, Strings.Right(NTSCStr(rowSCA("sc_prefiban")), 2), "  ")))

                        ' - 명 18 DATA DA USARE Data perfezionamento mandato
                        '    se sc_dtmandrid<> " e 1900/01/01 " -> sc_dtmandrid
                        '    altrimenti non esporto la scadenza e genero un log in cui specifico il problema 
                        If tippagas = 1 AndAlso bGestRID AndAlso bGestRIDSEPA Then
                            ' RID SEPA rows without a mandate signature date are logged and
                            ' skipped before anything is written. The empty test is the same
                            ' as for the expected payment date.
                            If Not (NTSCDate(rowSCA("sc_dtmandrid")) = Date.MinValue Or NTSCDate(rowSCA("sc_dtmandrid")) = NTSCDate("01/01/1900")) Then
                                strRecord = strRecord & Format(rowSCA("sc_dtmandrid"), "ddMMyyyy")
                            Else
                                strLogIedf &= oApp.Tr(Me, 128595749233917745, "SCADENZA SCARTATA - la scadenza relativa al conto '|" & rowSCA("sc_conto").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                         rowSCA("sc_annpar").ToString() & "|/|" & rowSCA("sc_alfpar").ToString() & "|/|" & rowSCA("sc_numpar").ToString() & "|/|" & rowSCA("sc_numrata").ToString() &
                                                                         "|' di tipo RID non ha la data sottoscrizione mandato compilata.") _
                                                                & vbCrLf
                                Continue For
                            End If
                        Else
                            '  se non è RID scrivo rid - 18 DATA dataDocumento FORMATO(DDMMAAAA)	
                            If Not (NTSCDate(rowSCA("sc_datdoc")) = Date.MinValue Or NTSCDate(rowSCA("sc_datdoc")) = NTSCDate("01/01/1900")) Then
                                strRecord = strRecord & Format(rowSCA("sc_datdoc"), "ddMMyyyy")
                            Else
                                strRecord = strRecord & "        " ' 8 Spazi
                            End If
                        End If

                        ' - 맯 80 DESCRIZIONE	80
                        '    se esporta note=SI -> valori scritti su SC_DESCR
                        '    se esporta note=NO -> 80 spazi
                        If bRiportaDescrScadenSuNote Then
                            ' With bRiportaDescrScadenSuNote off, the 80 characters are always
                            ' blank.
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("sc_descr")) & New String(" "c, 80), 80)
                        Else
                            strRecord = strRecord & New String(" "c, 80)
                        End If

                        ' ENTE CREDITORE 11 su SCA
                        Dim strEnteCreditore As String = New String(" "c, 11)
                        ' The 11-character bank identifier comes from the first source that
                        ' yields something: sc_swift, then the BIC looked up from sc_abi, then
                        ' an_swift, then the BIC from an_abi. A lookup that returns blank
                        ' falls through to the next source, and if all are empty 11 blanks
                        ' remain.
                        If NTSCStr(rowSCA("sc_swift")).Trim() <> "" Then
                            strEnteCreditore = Strings.Left(NTSCStr(rowSCA("sc_swift")).Trim() & New String(" "c, 11), 11)
                        ElseIf NTSCInt(rowSCA("sc_abi")) <> 0 Then
                            strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCA("sc_abi"))) & New String(" "c, 11), 11)
                        End If
                        If strEnteCreditore.Trim = "" Then
                            'su anagrafica
                            If NTSCStr(rowSCA("an_swift")).Trim() <> "" Then
                                strEnteCreditore = Strings.Left(NTSCStr(rowSCA("an_swift")).Trim() & New String(" "c, 11), 11)
                            ElseIf NTSCInt(rowSCA("an_abi")) <> 0 Then
                                strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCA("an_abi"))) & New String(" "c, 11), 11)
                            End If
                        End If
                        strRecord = strRecord & strEnteCreditore

                        ' 35  NR. CONTO ESTERO	34
                        ' Deve essere compilato con il campo IBAN presente
                        ' sull'anagrafica in dati fissi (anbc@riga).
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("an_iban")) & New String(" "c, 34), 34)

                        ' FILLER 1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 谷 CODICE BIC 16
                        ' Non compilato normalmente. In futuro su richiesta può essere specificato il
                        ' codice BIC del beneficiario in questo campo. 
                        strRecord = strRecord & New String(" "c, 16)

                        ' 계 FILLER	1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 각 TEXT FIELD	8
                        strRecord = strRecord & New String(" "c, 8)

                        ' FILLER	4
                        strRecord = strRecord & New String(" "c, 4)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        ' Every row must build exactly 500 characters by this point, or it is
                        ' logged with its full text and skipped. With all fixed-width fields
                        ' filled, the record is 497 characters plus twice the length of
                        ' sc_alfpar, which is written unpadded in two places, plus the length
                        ' of sc_integr. So a one-character series with a one-character
                        ' sc_integr gives 500. An amount or rate whose Format output grows
                        ' past its mask also lengthens the record and ends up here.
                        If strRecord.Length <> 500 Then
                            strLogIedf = strLogIedf & oApp.Tr(Me, 128595749233917780, "RECORD SCARTATO - la scadenza relativa al conto '|" & rowSCA("sc_conto").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                                rowSCA("sc_annpar").ToString() & "|/|" & rowSCA("sc_alfpar").ToString() & "|/|" & rowSCA("sc_numpar").ToString() & "|/|" & rowSCA("sc_numrata").ToString() &
                                                                                "|' ha generato un record di lunghezza ('|" & strRecord.Length & "|') diverso dai 500 caratteri richiesti dal tracciato. Dettaglio del record scartato:") _
                                                                & vbCrLf & strRecord & vbCrLf
                            Continue For
                        End If

                        'filler campo scritto in 1.12.9.4 per indicare l'id mandato
                        If tippagas = 1 AndAlso bGestRID AndAlso bGestRIDSEPA Then
                            ' This is appended after the 500-character check, so RID SEPA
                            ' records are written with 535 characters: the 500-character
                            ' layout followed by sc_idmandrid padded or cut to 35.
                            strRecord = strRecord & (NTSCStr(rowSCA("sc_idmandrid")) & New String(" "c, 35)).Substring(0, 35)
                        End If

                        rowSCA = Nothing

                        oStreamWriter.WriteLine(strRecord)

                        ' Progress is signalled on rows whose index is a multiple of 10,
                        ' counting from 0. A skipped row at such an index sends no step.
                        If i Mod 10 = 0 Then ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", i.ToString))

                    Next i

                End If
            End If

            'SCADENZIARIO EXTRACONTABILE
            If Not dsIedf.Tables("SCAEC") Is Nothing Then
                If dsIedf.Tables("SCAEC").Rows.Count > 0 Then

                    ' This table has no RID handling. The RID type is always blank, and the
                    ' instalment number always fills the 5-character field.
                    For i As Integer = 0 To dsIedf.Tables("SCAEC").Rows.Count - 1

                        Dim rowSCAEC As DataRow = dsIedf.Tables("SCAEC").Rows(i)

                        Dim tippagas As Integer = 0

                        'si da precedenza al tipo pagamento del modello tracciato se è compilato
                        If NTSCInt(rowSCAEC("xx_tippagas")) <> 0 Then
                            tippagas = NTSCInt(rowSCAEC("xx_tippagas"))
                        Else
                            'negli altri casi ho sempre tippaga nella query per inizializzare xx_tippagas
                            If NTSCInt(rowSCAEC("xx_tippaga")) <> 0 Then
                                tippagas = NTSCInt(rowSCAEC("xx_tippaga"))
                            End If
                        End If

                        'tipologia dell'operazione
                        Select Case tippagas
                            Case 1 ' 'tr – bonifici
                                strRecord = "TR"
                            Case 2 ' 'd.b. – ricevute bancarie
                                strRecord = "RB"
                            Case 3 ' 'd.d. – rimesse dirette
                                strRecord = "RD"
                            Case 4 ' + assegni
                                strRecord = "CO"
                            Case 5 ' + contanti
                                strRecord = "BO"
                            Case Else
                                strRecord = "RD"
                        End Select

                        ' segno importo nella 
                        If NTSCDec(rowSCAEC("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 15-2 importo in valuta del conto
                        If NTSCDec(rowSCAEC("sc_codvalu")) = 0 Then
                            strRecord = strRecord & (Format(rowSCAEC("sc_importoda"), "00000000000.000").Replace("-", ""))
                        Else
                            strRecord = strRecord & (Format(rowSCAEC("sc_impval"), "00000000000.000").Replace("-", ""))
                        End If

                        ' - 20-3 codice iso della valuta di fattura
                        If NTSCInt(rowSCAEC("sc_codvalu")) = 0 Then
                            strRecord = strRecord & "EUR  "
                        Else
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("tb_desvalu")) & New String(" "c, 5), 5)
                        End If

                        ' - 25-9 tasso di cambio
                        strRecord = strRecord & (Format(rowSCAEC("sc_cambio"), "00000.000").Replace("-", ""))

                        ' segno dare e avere nella 
                        If NTSCDec(rowSCAEC("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 34-2 importo in euro
                        strRecord = strRecord & (Format(rowSCAEC("sc_importoda"), "000000000000.00").Replace("-", ""))

                        'filler tipo rid
                        strRecord = strRecord & "  "

                        ' - 49-5 numero rata - numero risorsa
                        strRecord = strRecord & Format(rowSCAEC("sc_numrata"), "00000")

                        'leggo il rating dell'anagrafica se è vero attribuisco il valore del campo rating o atrimenti mi metto il modello N2 o 'N ' in modo da eliminare quello presente sull'anagrafica.
                        Dim strRating As String = "N "
                        If ((NTSCStr(rowSCAEC("an_trating")) = "1" Or NTSCStr(rowSCAEC("an_trating")) = "2" Or NTSCStr(rowSCAEC("an_trating")) = "3" Or NTSCStr(rowSCAEC("an_trating")) = "4")) Then
                            strRating = Strings.Right(("0" & NTSCStr(rowSCAEC("an_trating"))), 2)
                        Else
                            strRating = "N "
                        End If
                        strRecord = strRecord & strRating

                        ' - 57-8 data scadenza
                        strRecord = strRecord & Format(rowSCAEC("sc_datsca"), "ddMMyyyy")

                        ' -위 71-8 data di pagamento prevista scadenza
                        '    se DtPrevip=0 o DtPrevip="01/01/1900" -> imposto il valore DataScadenza
                        If Not (NTSCDate(rowSCAEC("sc_dtprevip")) = Date.MinValue Or NTSCDate(rowSCAEC("sc_dtprevip")) = NTSCDate("01/01/1900")) Then
                            ' This table takes no override from sc_codincdiff; the expected
                            ' date or the due date is written directly.
                            strRecord = strRecord & Format(rowSCAEC("sc_dtprevip"), "ddMMyyyy")
                        Else
                            strRecord = strRecord & Format(rowSCAEC("sc_datsca"), "ddMMyyyy")
                        End If

                        'banca sulle scadenze
                        If Not bLeggiCanalizzazioneBancaAnagraSeScadenZero _
                            Or NTSCInt(rowSCAEC("sc_codbanc")) <> 0 Then
                            'canalizzazione bancaria normale
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("tb_codbdoc")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("tb_tiporapdf")) & New String(" "c, 4), 4)
                        Else
                            'leggere la canalizzazione bancaria dall'anagrafica
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("tb_codbdoc_an")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("tb_tiporapdf_an")) & New String(" "c, 4), 4)
                        End If

                        'Integrazione causale pagamento
                        Dim dtsTabNaut As New DataTable
                        If oCldIedf.ValCodiceDb(NTSCStr(rowSCAEC("sc_codnaut")),
                                             strDittaCorrente,
                                             "TABNAUT",
                                             "N",
                                             "", dtsTabNaut) _
                            AndAlso Not dtsTabNaut Is Nothing _
                            AndAlso dtsTabNaut.Rows.Count > 0 _
                            AndAlso NTSCStr(dtsTabNaut.Rows(0).Item("tb_flpagab")) = "N" Then
                            strRecord &= "S"
                        Else
                            strRecord &= " "
                        End If

                        ' Codice valuta (iso) presente sul conto del contratto di fatturazione
                        strRecord &= Strings.Left(NTSCStr(rowSCAEC("an_codvfde")) & New String(" "c, 6), 6)

                        'conto a 9 cifre
                        strRecord = strRecord & Strings.Right((New String("0"c, 9)) & NTSCStr(rowSCAEC("sc_conto")), 9) & New String(" "c, 7)

                        ' 109-40 ragione acs string (40,'as')
                        strRecord = strRecord & Strings.Left(ConvStrFile(NTSCStr(rowSCAEC("an_descr1")) & NTSCStr(rowSCAEC("an_descr2"))) & New String(" "c, 40), 40)

                        ' 149 5 abi
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCAEC("sc_abi")) = 0, "", NTSCStr(rowSCAEC("sc_abi")))), 5).Replace("00000", "     ")

                        ' 154 5 cab
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCAEC("sc_cab")) = 0, "", NTSCStr(rowSCAEC("sc_cab")))), 5).Replace("00000", "     ")

                        ' numero cc
                        If IsNumeric(rowSCAEC("sc_numcc")) Then
                            strRecord = strRecord & Strings.Left(NTSCStr(IIf(NTSCDec(rowSCAEC("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCAEC("sc_numcc")) & New String(" "c, 12)), 12))), 10)
                        Else
                            strRecord = strRecord & Strings.Left(Strings.Left((NTSCStr(rowSCAEC("sc_numcc")) & New String(" "c, 12)), 12), 10)
                        End If

                        ' 165-2 tipo conto può assumere solo questi valori “OR” oppure “BO”
                        '    per la riga relativa allo Scadenziario Prontanet (MSCADENZ) deve assumere valore “OR” ad eccezione delle scadenze che originano da documenti per i quali possono assumere valore “OR” oppure “BO”
                        Select Case Strings.UCase(NTSCStr(rowSCAEC("sc_origine")))
                            ' The origin is upper-cased. "O" and "R" give OR, and everything
                            ' else, blank included, gives BO.
                            Case "O"
                                strRecord = strRecord & "OR"
                            Case "R"
                                strRecord = strRecord & "OR"
                            Case Else
                                strRecord = strRecord & "BO"
                        End Select

                        ' Commessa
                        strContoEffetti = New String(" "c, 6)
                        If bEsportaNumCommessa Then
                            If NTSCInt(rowSCAEC("sc_commeca")) > 0 Then
                                If NTSCStr(rowSCAEC("sc_commeca")).Length >= 6 Then
                                    strContoEffetti = Strings.Right(NTSCStr(rowSCAEC("sc_commeca")), 6)
                                Else
                                    strContoEffetti = New String(" "c, (6 - NTSCStr(rowSCAEC("sc_commeca")).Length)) & NTSCStr(rowSCAEC("sc_commeca"))
                                End If
                            End If
                        End If
                        strRecord = strRecord & strContoEffetti

                        ' 179-8,3 tasso punti di sconto/percentuale di recupero
                        strRecord = strRecord & ("00000,000")

                        ' Scrittura anno partita, serie e numero partita
                        strRecord = strRecord &
                                    Format(rowSCAEC("sc_annpar"), "0000") &
                                    NTSCStr(rowSCAEC("sc_alfpar")) &
                                    Strings.Right((Format(rowSCAEC("sc_numpar"), "0000000")), 7)

                        ' Gestione numero rata
                        If Format(rowSCAEC("sc_numrata"), "00").Length > 2 Then
                            strLogIedf &= oApp.Tr(Me, 128595749233917779, "SCADENZA EXTRACONTABILE SCARTATA - la scadenza extracontabile relativa al conto '|" & rowSCAEC("sc_conto").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                      rowSCAEC("sc_annpar").ToString() & "|/|" & rowSCAEC("sc_alfpar").ToString() & "|/|" & rowSCAEC("sc_numpar").ToString() & "|/|" & rowSCAEC("sc_numrata").ToString() &
                                                                      "|' ha un numero rata superiore a 2 cifre e verrà scartata.") _
                                                             & vbCrLf & vbCrLf
                            Continue For
                        Else
                            Dim strTikpar As String
                            ' The match field here is sc_tiporkpar upper-cased, followed by
                            ' the last 8 digits of the match number: "a" and 123 give
                            ' "A00000123". It keeps the width of the 9-digit field used by the
                            ' other tables only when sc_tiporkpar is one character.
                            strTikpar = NTSCStr(rowSCAEC("sc_tiporkpar")).ToUpper() & Strings.Right(("000000000" & NTSCInt(rowSCAEC("sc_numpar"))), 8)
                            strRecord = strRecord &
                                        Format(rowSCAEC("sc_conto"), "000000000") &
                                        Format(rowSCAEC("sc_annpar"), "0000") &
                                        NTSCStr(rowSCAEC("sc_alfpar")) &
                                        strTikpar &
                                        Format(rowSCAEC("sc_numrata"), "00") &
                                        NTSCStr(rowSCAEC("sc_integr"))
                        End If

                        strRecord = strRecord & Strings.Left(strDittaOrig & New String(" "c, 10), 10)

                        'filler Numero RID 
                        strRecord = strRecord & " "

                        'NUMERO CC
                        If IsNumeric(rowSCAEC("sc_numcc")) Then
                            strRecord = strRecord & NTSCStr(IIf(NTSCDec(rowSCAEC("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCAEC("sc_numcc")) & New String(" "c, 12)), 12)))
                        Else
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("sc_numcc")) & New String(" "c, 12), 12)
                        End If

                        'cin
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("sc_cin")) & New String(" "c, 1), 1)

                        'cin estero
                        strRecord = strRecord & New String(" "c, 16)

                        'prefiban estero
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCAEC("sc_prefiban")).Length = 4, Strings.Left(NTSCStr(rowSCAEC("sc_prefiban")), 2), "  ")))
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCAEC("sc_prefiban")).Length = 4, Strings.Right(NTSCStr(rowSCAEC("sc_prefiban")), 2), "  ")))

                        '  se non è RID scrivo rid - 18 DATA dataDocumento FORMATO(DDMMAAAA)	
                        If Not (NTSCDate(rowSCAEC("sc_datdoc")) = Date.MinValue Or NTSCDate(rowSCAEC("sc_datdoc")) = NTSCDate("01/01/1900")) Then
                            strRecord = strRecord & Format(rowSCAEC("sc_datdoc"), "ddMMyyyy")
                        Else
                            strRecord = strRecord & "        " ' 8 Spazi
                        End If

                        ' - 맯 80 DESCRIZIONE	80
                        '    se esporta note=SI -> valori scritti su SC_DESCR
                        '    se esporta note=NO -> 80 spazi
                        If bRiportaDescrScadenSuNote Then
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("sc_descr")) & New String(" "c, 80), 80)
                        Else
                            strRecord = strRecord & New String(" "c, 80)
                        End If

                        ' ENTE CREDITORE 11 su SCA o su anagra ac
                        Dim strEnteCreditore As String = New String(" "c, 11)
                        If NTSCStr(rowSCAEC("sc_swift")).Trim() <> "" Then
                            strEnteCreditore = Strings.Left(NTSCStr(rowSCAEC("sc_swift")).Trim() & New String(" "c, 11), 11)
                        ElseIf NTSCInt(rowSCAEC("sc_abi")) <> 0 Then
                            strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCAEC("sc_abi"))) & New String(" "c, 11), 11)
                        End If
                        If strEnteCreditore.Trim = "" Then
                            'si prendono i dati da anagrafica
                            If NTSCStr(rowSCAEC("an_swift")).Trim() <> "" Then
                                strEnteCreditore = Strings.Left(NTSCStr(rowSCAEC("an_swift")).Trim() & New String(" "c, 11), 11)
                            ElseIf NTSCInt(rowSCAEC("an_abi")) <> 0 Then
                                strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCAEC("an_abi"))) & New String(" "c, 11), 11)
                            End If
                        End If
                        strRecord = strRecord & strEnteCreditore

                        ' 35  NR. CONTO ESTERO	34
                        ' Deve essere compilato con il campo IBAN presente
                        ' sull'anagrafica in dati fissi (anbc@riga).
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCAEC("an_iban")) & New String(" "c, 34), 34)

                        ' FILLER 1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 谷 CODICE BIC 16
                        ' Non compilato normalmente. In futuro su richiesta può essere specificato il
                        ' codice BIC del beneficiario in questo campo. 
                        strRecord = strRecord & New String(" "c, 16)

                        ' 계 FILLER	1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 각 TEXT FIELD	8
                        strRecord = strRecord & New String(" "c, 8)

                        ' FILLER	4
                        strRecord = strRecord & New String(" "c, 4)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        If strRecord.Length <> 500 Then
                            strLogIedf = strLogIedf & oApp.Tr(Me, 128595749233917781, "RECORD EXTRACONTABILE SCARTATO - la scadenza extracontabile relativa al conto '|" & rowSCAEC("sc_conto").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                                rowSCAEC("sc_annpar").ToString() & "|/|" & rowSCAEC("sc_alfpar").ToString() & "|/|" & rowSCAEC("sc_numpar").ToString() & "|/|" & rowSCAEC("sc_numrata").ToString() &
                                                                                "|' ha generato un record di lunghezza ('|" & strRecord.Length & "|') diverso dai 500 caratteri richiesti dal tracciato. Dettaglio del record scartato:") _
                                                                & vbCrLf & strRecord & vbCrLf
                            Continue For
                        End If

                        rowSCAEC = Nothing

                        oStreamWriter.WriteLine(strRecord)

                        ' Positions continue after the main table's rows.
                        If (i + totScadSCA) Mod 10 = 0 Then ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", (i + totScadSCA).ToString))

                    Next i

                End If

            End If

            'SCADENZIARIO COSTI C/EFFETTI
            If Not dsIedf.Tables("SCAEFF") Is Nothing Then
                If dsIedf.Tables("SCAEFF").Rows.Count > 0 Then

                    For i As Integer = 0 To dsIedf.Tables("SCAEFF").Rows.Count - 1

                        ' Rows from this table use sc_controp where the others use sc_conto,
                        ' both in the account field, in the match key and in the log text.
                        Dim rowSCA As DataRow = dsIedf.Tables("SCAEFF").Rows(i)

                        Dim tippagas As Integer = 0

                        'si da precedenza al tipo pagamento del modello tracciato se è compilato
                        If NTSCInt(rowSCA("xx_tippagas")) <> 0 Then
                            tippagas = NTSCInt(rowSCA("xx_tippagas"))
                        Else
                            'negli altri casi ho sempre tippaga nella query per inizializzare xx_tippagas
                            If NTSCInt(rowSCA("xx_tippaga")) <> 0 Then
                                tippagas = NTSCInt(rowSCA("xx_tippaga"))
                            End If
                        End If

                        'tipologia dell'operazione
                        Select Case tippagas
                            Case 1 ' 'tr – bonifici
                                strRecord = "TR"
                            Case 2 ' 'd.b. – ricevute bancarie
                                strRecord = "RB"
                            Case 3 ' 'd.d. – rimesse dirette
                                strRecord = "RD"
                            Case 4 ' + assegni
                                strRecord = "CO"
                            Case 5 ' + contanti
                                strRecord = "BO"
                            Case Else
                                strRecord = "RD"
                        End Select

                        ' segno importo nella 
                        If NTSCDec(rowSCA("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 15-2 importo in valuta del conto
                        If NTSCDec(rowSCA("sc_codvalu")) = 0 Then
                            strRecord = strRecord & (Format(rowSCA("sc_importoda"), "00000000000.000").Replace("-", ""))
                        Else
                            strRecord = strRecord & (Format(rowSCA("sc_impval"), "00000000000.000").Replace("-", ""))
                        End If

                        ' - 20-3 codice iso della valuta di fattura
                        If NTSCInt(rowSCA("sc_codvalu")) = 0 Then
                            strRecord = strRecord & "EUR  "
                        Else
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_desvalu")) & New String(" "c, 5), 5)
                        End If

                        ' - 25-9 tasso di cambio
                        strRecord = strRecord & (Format(rowSCA("sc_cambio"), "00000.000").Replace("-", ""))

                        ' segno dare e avere nella 
                        If NTSCDec(rowSCA("sc_importo")) < 0 Then strRecord = strRecord & "-" Else strRecord = strRecord & "+"

                        ' - 34-2 importo in euro
                        strRecord = strRecord & (Format(rowSCA("sc_importoda"), "000000000000.00").Replace("-", ""))

                        'filler su sal
                        strRecord = strRecord & "  "

                        ' - 49-5 numero rata - numero risorsa
                        strRecord = strRecord & Format(rowSCA("sc_numrata"), "00000")

                        'leggo il rating dell'anagrafica se è vero attribuisco il valore del campo rating o atrimenti mi metto il modello N2 o 'N ' in modo da eliminare quello presente sull'anagrafica.
                        Dim strRating As String = "N "
                        If ((NTSCStr(rowSCA("an_trating")) = "1" Or NTSCStr(rowSCA("an_trating")) = "2" Or NTSCStr(rowSCA("an_trating")) = "3" Or NTSCStr(rowSCA("an_trating")) = "4")) Then
                            strRating = Strings.Right(("0" & NTSCStr(rowSCA("an_trating"))), 2)
                        Else
                            strRating = "N "
                        End If
                        strRecord = strRecord & strRating

                        ' - 57-8 data scadenza
                        strRecord = strRecord & Format(rowSCA("sc_datsca"), "ddMMyyyy")

                        ' -위 71-8 data di pagamento prevista scadenza
                        '    se DtPrevip=0 o DtPrevip="01/01/1900" -> imposto il valore DataScadenza
                        If Not (NTSCDate(rowSCA("sc_dtprevip")) = Date.MinValue Or NTSCDate(rowSCA("sc_dtprevip")) = NTSCDate("01/01/1900")) Then
                            strRecord = strRecord & Format(rowSCA("sc_dtprevip"), "ddMMyyyy")
                        Else
                            strRecord = strRecord & Format(rowSCA("sc_datsca"), "ddMMyyyy")
                        End If

                        'banca sulle scadenze
                        If Not bLeggiCanalizzazioneBancaAnagraSeScadenZero _
                            Or NTSCInt(rowSCA("sc_codbanc")) <> 0 Then
                            'canalizzazione bancaria normale
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_codbdoc")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_tiporapdf")) & New String(" "c, 4), 4)
                        Else
                            'leggere la canalizzazione bancaria dall'anagrafica
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_codbdoc_an")) & New String(" "c, 8), 8)
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("tb_tiporapdf_an")) & New String(" "c, 4), 4)
                        End If

                        ' Codice valuta (iso) presente sul conto del contratto di fatturazione
                        strRecord &= "S"
                        ' The character just before this field is always "S" for rows of this
                        ' table, without the payment-reason lookup the other two tables make.
                        strRecord &= Strings.Left(NTSCStr(rowSCA("an_codvfde")) & New String(" "c, 6), 6)

                        'conto a 9 cifre
                        strRecord = strRecord & Strings.Right((New String("0"c, 9)) & NTSCStr(rowSCA("sc_controp")), 9) & New String(" "c, 7)

                        ' 109-40 ragione acs string (40,'as')
                        strRecord = strRecord & Strings.Left(ConvStrFile(NTSCStr(rowSCA("an_descr1")) & NTSCStr(rowSCA("an_descr2"))) & New String(" "c, 40), 40)

                        ' 149 5 abi
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCA("sc_abi")) = 0, "", NTSCStr(rowSCA("sc_abi")))), 5).Replace("00000", "     ")

                        ' 154 5 cab
                        strRecord = strRecord & Strings.Right((New String("0"c, 5)) & NTSCStr(IIf(NTSCInt(rowSCA("sc_cab")) = 0, "", NTSCStr(rowSCA("sc_cab")))), 5).Replace("00000", "     ")

                        ' numero cc
                        If IsNumeric(rowSCA("sc_numcc")) Then
                            strRecord = strRecord & Strings.Left(NTSCStr(IIf(NTSCDec(rowSCA("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12))), 10)
                        Else
                            strRecord = strRecord & Strings.Left(Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12), 10)
                        End If

                        ' 165-2 tipo conto costante CO (conto corrente dare)
                        strRecord = strRecord & "CO"

                        ' Commessa vuota
                        strRecord = strRecord & New String(" "c, 6)

                        ' 179-8,3 tasso punti di sconto/percentuale di recupero
                        strRecord = strRecord & ("00000,000")

                        ' Scrittura anno partita, serie e numero partita
                        strRecord = strRecord &
                                    Format(rowSCA("sc_annpar"), "0000") &
                                    NTSCStr(rowSCA("sc_alfpar")) &
                                    Strings.Right((Format(rowSCA("sc_numpar"), "0000000")), 7)

                        ' Gestione numero rata
                        If Format(rowSCA("sc_numrata"), "00").Length > 2 Then
                            strLogIedf &= oApp.Tr(Me, 128595749233910779, "SCADENZA DA CONTO EFFETTI SCARTATA - la scadenza girata sul conto efetti relativa al conto '|" & rowSCA("sc_controp").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                      rowSCA("sc_annpar").ToString() & "|/|" & rowSCA("sc_alfpar").ToString() & "|/|" & rowSCA("sc_numpar").ToString() & "|/|" & rowSCA("sc_numrata").ToString() &
                                                                      "|' ha un numero rata superiore a 2 cifre e verrà scartata.") _
                                                             & vbCrLf & vbCrLf
                            Continue For
                        Else
                            strRecord = strRecord &
                                        Format(rowSCA("sc_controp"), "000000000") &
                                        Format(rowSCA("sc_annpar"), "0000") &
                                        NTSCStr(rowSCA("sc_alfpar")) &
                                        Format(rowSCA("sc_numpar"), "000000000") &
                                        Format(rowSCA("sc_numrata"), "00") &
                                        NTSCStr(rowSCA("sc_integr"))
                        End If

                        strRecord = strRecord & Strings.Left(strDittaOrig & New String(" "c, 10), 10)

                        'filler Numero RID 
                        strRecord = strRecord & " "


                        'NUMERO CC
                        If IsNumeric(rowSCA("sc_numcc")) Then
                            strRecord = strRecord & NTSCStr(IIf(NTSCDec(rowSCA("sc_numcc")) = 0, New String(" "c, 12), Strings.Left((NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12)), 12)))
                        Else
                            strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("sc_numcc")) & New String(" "c, 12), 12)
                        End If

                        'cin
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("sc_cin")) & New String(" "c, 1), 1)

                        'cin estero
                        strRecord = strRecord & New String(" "c, 16)

                        'prefiban estero
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCA("sc_prefiban")).Length = 4, Strings.Left(NTSCStr(rowSCA("sc_prefiban")), 2), "  ")))
                        strRecord = strRecord & NTSCStr((IIf(NTSCStr(rowSCA("sc_prefiban")).Length = 4, Strings.Right(NTSCStr(rowSCA("sc_prefiban")), 2), "  ")))

                        '  se non è RID scrivo rid - 18 DATA dataDocumento FORMATO(DDMMAAAA)	
                        If Not (NTSCDate(rowSCA("sc_datdoc")) = Date.MinValue Or NTSCDate(rowSCA("sc_datdoc")) = NTSCDate("01/01/1900")) Then
                            strRecord = strRecord & Format(rowSCA("sc_datdoc"), "ddMMyyyy")
                        Else
                            strRecord = strRecord & "        " ' 8 Spazi
                        End If

                        '  80 NOTE Note della scadenza (se compilate) altrimenti note conto effetti
                        Dim strNoteScad As String = ""

                        ' - 맯 80 DESCRIZIONE	80
                        '    se esporta note=SI -> valori scritti su SC_DESCR
                        '    se esporta note=NO -> 80 spazi
                        If bRiportaDescrScadenSuNote Then
                            strNoteScad = Strings.Left(NTSCStr(rowSCA("sc_descr")) & New String(" "c, 80), 80)
                        Else
                            strNoteScad = New String(" "c, 80)
                        End If

                        ' When the notes come out blank, because the option is off or sc_descr
                        ' is empty, strContoEffettiNote fills the 80 characters instead.
                        If strNoteScad.Trim = "" Then
                            strRecord = strRecord & Strings.Left(strContoEffettiNote & New String(" "c, 80), 80)
                        Else
                            strRecord = strRecord & strNoteScad
                        End If

                        ' ENTE CREDITORE 11 su SCA o su anagra ac
                        Dim strEnteCreditore As String = New String(" "c, 11)
                        If NTSCStr(rowSCA("sc_swift")).Trim() <> "" Then
                            strEnteCreditore = Strings.Left(NTSCStr(rowSCA("sc_swift")).Trim() & New String(" "c, 11), 11)
                        ElseIf NTSCInt(rowSCA("sc_abi")) <> 0 Then
                            strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCA("sc_abi"))) & New String(" "c, 11), 11)
                        End If
                        If strEnteCreditore.Trim = "" Then
                            'su anagrafica
                            If NTSCStr(rowSCA("an_swift")).Trim() <> "" Then
                                strEnteCreditore = Strings.Left(NTSCStr(rowSCA("an_swift")).Trim() & New String(" "c, 11), 11)
                            ElseIf NTSCInt(rowSCA("an_abi")) <> 0 Then
                                strEnteCreditore = Strings.Left(oCldIedf.TrovaBicDaAbi(NTSCStr(rowSCA("an_abi"))) & New String(" "c, 11), 11)
                            End If
                        End If
                        strRecord = strRecord & strEnteCreditore

                        ' 35  NR. CONTO ESTERO	34
                        ' Deve essere compilato con il campo IBAN presente
                        ' sull'anagrafica in dati fissi (anbc@riga).
                        strRecord = strRecord & Strings.Left(NTSCStr(rowSCA("an_iban")) & New String(" "c, 34), 34)

                        ' FILLER 1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 谷 CODICE BIC 16
                        ' Non compilato normalmente. In futuro su richiesta può essere specificato il
                        ' codice BIC del beneficiario in questo campo. 
                        strRecord = strRecord & New String(" "c, 16)

                        ' 계 FILLER	1
                        strRecord = strRecord & New String(" "c, 1)

                        ' 각 TEXT FIELD	8
                        strRecord = strRecord & New String(" "c, 8)

                        ' FILLER	4
                        strRecord = strRecord & New String(" "c, 4)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        '  Empty field 35
                        strRecord = strRecord & New String(" "c, 35)

                        If strRecord.Length <> 500 Then
                            strLogIedf = strLogIedf & oApp.Tr(Me, 128595749233910781, "RECORD DA CONTO EFFETTI SCARTATO - la scadenza girata sul conto efetti relativa al conto '|" & rowSCA("sc_controp").ToString() & "|' dell'anno/serie/numero/rata partita '|" &
                                                                                rowSCA("sc_annpar").ToString() & "|/|" & rowSCA("sc_alfpar").ToString() & "|/|" & rowSCA("sc_numpar").ToString() & "|/|" & rowSCA("sc_numrata").ToString() &
                                                                                "|' ha generato un record di lunghezza ('|" & strRecord.Length & "|') diverso dai 500 caratteri richiesti dal tracciato. Dettaglio del record scartato:") _
                                                                & vbCrLf & strRecord & vbCrLf
                            Continue For
                        End If

                        rowSCA = Nothing

                        oStreamWriter.WriteLine(strRecord)

                        ' The reported position adds the row counts of both earlier tables.
                        If (i + totScadSCA + totScadSCAEC) Mod 10 = 0 Then ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", (i + totScadSCA + totScadSCAEC).ToString))

                    Next i

                End If

            End If


            ' A final step with the total is always sent, so progress completes even when rows
            ' were skipped or the count is not a multiple of 10.
            ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", totScad.ToString))

            oStreamWriter.Flush()
            ' Close also flushes the writer. bOk becomes True only after the file has closed
            ' without error.
            oStreamWriter.Close()

            bOk = True

        Catch objErr As Exception
            ' The writer may be Nothing if the failure came before the file was opened. The
            ' inner Try absorbs that second error so the original one is the one reported.
            Try
                oStreamWriter.Close()
            Catch
            End Try

            'Errore trapped
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objErr, Me, "", oApp.InfoError, "", False))
            End If

            ThrowRemoteEvent(New NTSEventArgs("", GestError(objErr, Me, "", oApp.InfoError, "", False)))
            Exit Function

        End Try

        ' True means the file was written and closed. Rows discarded along the way do not
        ' change it and appear only in strLogIedf.
        Return bOk

    End Function

End Class
