' Before a document is saved, this checks how much plafond of one or two declarations of intent
' the document would use, and decides whether the save may continue. For each declaration it reads
' the maximum plafond from DICHINT and subtracts the usage reported for general accounting and for
' warehouse documents. It then adds the current document's exempt share with a computed sign and
' turns the total into a usage percentage. The threshold, overflow, alignment and silent-mode
' fields held by the class then decide the outcome: an information message, a question through
' ThrowRemoteEvent, a call to AllineaDocDich, or False to block the save. The document data come
' from the shared dttET and dttETC header rows.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Returns True when the save may proceed and False when it must be blocked. It expects dttET
    ''' and dttETC to hold at least one row and dsDic to carry a DICHINT table with a row. dsDic2 is
    ''' read only in two-declaration mode. strTipo is passed to the usage queries and, in
    ''' two-declaration mode, also sets the sign of the document's share: "C" gives +1 and anything
    ''' else gives -1.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckDichint_CalcolaImportiDich(ByVal bNoPlafondDich As Boolean, ByVal strTipo As String, ByVal dsDic As DataSet, ByVal dsDic2 As DataSet) As Boolean
        Try

            ' The whole check runs only when the caller has not disabled it, and only if et_flcont
            ' is not "S" or is "S" while bMantieniPlafondMG is on. Otherwise control goes straight
            ' to Return True and the save is allowed.
            If bNoPlafondDich = False AndAlso ((NTSCStr(Me.dttET.Rows(0).Item("et_flcont")) <> "S") Or (NTSCStr(Me.dttET.Rows(0).Item("et_flcont")) = "S" And Me.bMantieniPlafondMG = True)) Then

                Dim dImporto1 As Decimal = 0   'Plafond iniziale
                Dim nImportoCG1 As Decimal = 0  'Usato da CG
                Dim nImportoMG1 As Decimal = 0 'Usato da MG
                Dim dImporto1usato As Decimal = 0  'Plafond usato
                Dim dPercuso1 As Decimal = 0  '% Plafond usato

                Dim dImporto2 As Decimal = 0   'Plafond iniziale seconda dichiarazione
                Dim nImportoCG2 As Decimal = 0  'Usato da CG seconda dichiarazione
                Dim nImportoMG2 As Decimal = 0  'Usato da MG seconda dichiarazione
                Dim dImporto2Usato As Decimal = 0  'Plafond usato seconda dichiarazione
                Dim dPercuso2 As Decimal = 0  '% Plafond usato seconda dichiarazione

                ' The same object is reused for every prompt. After ThrowRemoteEvent, its RetValue
                ' carries the user's reply, which the code compares with "YES" or "NO" for the
                ' MSG_YESNO and MSG_NOYES kinds.
                Dim _ne As NTSEventArgs = Nothing

                ' Below, this is filled with the general-accounting settings row (TABPECG). Every
                ' alignment path that moves a non-zero residual later requires this table to have
                ' a row with a non-zero tb_codivapn.
                Dim _dttRet As New DataTable

                ' The residuals start at the maximum plafond and have CG and MG usage subtracted,
                ' but not the current document's share. They are read only by the two-declaration
                ' alignment block.
                Dim dImportoCompl1 As Decimal = 0  'Plafond residuo
                Dim dImportoCompl2 As Decimal = 0  'Plafond residuo seconda dichiarazione

                '-------------------
                'Carico la personalizzazione di contabilità generale
                '-------------------
                oCldBoll.ValCodiceDb("1", Me.strDittaCorrente, "TABPECG", "N", "", _dttRet, "", "", "")

                'prendo il conto della dichiarazione
                Dim nDi_conto As Integer
                ' Account of the first declaration. It is used for the exempt amount and, in
                ' single-declaration mode, to look up the account's an_tipo.
                nDi_conto = NTSCInt(dsDic.Tables("DICHINT").Rows(0).Item("di_conto"))

                'Calcolo l'importo esente del documento
                Dim _dImportoEsenteRif As Decimal
                ' Exempt amount of the document for that account. In two-declaration mode its sign
                ' flips the document's contribution, and its absolute value is compared with the
                ' shares stored on the document.
                _dImportoEsenteRif = Me.Dichint_CalcolaImportoEsenteDoc_New(nDi_conto)

                ' Maximum plafond of the first declaration, which is also the divisor of its usage
                ' percentage.
                dImporto1 = NTSCDec(dsDic.Tables("DICHINT").Rows(0).Item("di_impmaxplaf"))
                dImportoCompl1 = dImporto1

                ' The second declaration is considered only when strAnaditacDi2Dich is "S" and
                ' dsDic2 actually carries a DICHINT row; otherwise dImporto2 and its residual stay
                ' 0.
                If strAnaditacDi2Dich = "S" Then
                    If dsDic2 IsNot Nothing AndAlso dsDic2.Tables.Contains("DICHINT") AndAlso dsDic2.Tables("DICHINT").Rows.Count > 0 Then
                        dImporto2 = NTSCDec(dsDic2.Tables("DICHINT").Rows(0).Item("di_impmaxplaf"))
                        dImportoCompl2 = dImporto2
                    End If
                End If

                'Calcolo dell'importo usato da cg
                nImportoCG1 = oCldBoll.Dichint_CalcolaImportoUsatoCG(Me.strDittaCorrente, strTipo, NTSCInt(dsDic.Tables("DICHINT").Rows(0).Item("di_anno")), NTSCInt(dsDic.Tables("DICHINT").Rows(0).Item("di_numero")), strAnaditacDi2Dich, strTestArt8c, "", 0)
                ' Residual of the first declaration after its general-accounting usage.
                dImportoCompl1 = dImportoCompl1 - nImportoCG1

                If strAnaditacDi2Dich = "S" Then
                    If dsDic2 IsNot Nothing AndAlso dsDic2.Tables("DICHINT").Rows.Count > 0 Then
                        nImportoCG2 = oCldBoll.Dichint_CalcolaImportoUsatoCG(Me.strDittaCorrente, strTipo, NTSCInt(dsDic2.Tables("dichint").Rows(0).Item("di_anno")), NTSCInt(dsDic2.Tables("dichint").Rows(0).Item("di_numero")), strAnaditacDi2Dich, strTestArt8c, "", 0)
                        ' Residual of the second declaration after its own general-accounting
                        ' usage.
                        dImportoCompl2 = dImportoCompl2 - nImportoCG2
                    End If
                End If


                ' This one-entry list holds the current document's key in the form
                ' tipork;anno;serie;numdoc. It is handed to both warehouse-usage queries, together
                ' with the invoicing scenario and bMantieniPlafondMG.
                Dim _listMagRi As New List(Of String)


                With dttET.Rows(0)

                    _listMagRi.Add(NTSCStr(.Item("et_tipork")) & ";" & NTSCInt(.Item("et_anno")) & ";" & NTSCStr(.Item("et_serie")) & ";" & NTSCInt(.Item("et_numdoc")))

                End With


                'Calcolo dell'importo usato da Mg
                nImportoMG1 = ocldBase.Dichint_CalcolaImportoUsatoMG(Me.strDittaCorrente, strTipo, NTSCInt(dsDic.Tables("DICHINT").Rows(0).Item("di_anno")), NTSCInt(dsDic.Tables("DICHINT").Rows(0).Item("di_numero")), strAnaditacDi2Dich, strTestArt8c,
                                                                   _listMagRi, ocldBase.GetScenarioContoFatt(strDittaCorrente), Me.bMantieniPlafondMG)

                ' The residual is reduced by warehouse usage before the document's share is added
                ' to nImportoMG1. So dImportoCompl1 excludes this document, while dImporto1usato
                ' includes it.
                dImportoCompl1 = dImportoCompl1 - nImportoMG1

                ' In single-declaration mode the whole exempt amount counts against the first
                ' declaration.
                If strAnaditacDi2Dich = "N" Then
                    Dim _dttRet1 As New DataTable
                    '-------------------
                    'Carico l'anagrafica del conto
                    '-------------------
                    oCldBoll.ValCodiceDb(NTSCStr(nDi_conto), Me.strDittaCorrente, "ANAGRA", "N", "", _dttRet1, "", "", "")

                    ' The sign is the document-type sign from CalcolaImportiDichint_GetSegno,
                    ' times +1 when the account's an_tipo is "C" and -1 otherwise. Example: exempt
                    ' 1000, type sign 1 and an an_tipo other than "C" add -1000 to nImportoMG1.
                    ' Row 0 of _dttRet1 is read, so the account lookup must return a row.
                    nImportoMG1 = nImportoMG1 + _dImportoEsenteRif * CalcolaImportiDichint_GetSegno(dttET.Rows(0).Item("et_tipork").ToString()) * If(_dttRet1.Rows(0).Item("an_tipo").ToString = "C", 1, -1)

                    _dttRet1.Clear()
                    _dttRet1.Dispose()

                Else
                    ' In two-declaration mode only the share stored in tm_diimporto counts. It is
                    ' signed by the single-document sign, by strTipo and by the sign of the exempt
                    ' amount. Example: share 600, document sign 1, strTipo "C" and exempt -1000
                    ' give 600·1·1·(-1) = -600 added to nImportoMG1.
                    nImportoMG1 = nImportoMG1 + NTSCDec(Me.dttETC.Rows(0).Item("tm_diimporto")) * ocldBase.Dichint_CalcolaSegnoSingoloDocumento(Me.strDittaCorrente, NTSCStr(Me.dttET.Rows(0).Item("et_tipork")), NTSCInt(Me.dttET.Rows(0).Item("et_anno")), NTSCStr(Me.dttET.Rows(0).Item("et_serie")), NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), Me.bMantieniPlafondMG) * If(strTipo = "C", 1, -1) * If(_dImportoEsenteRif >= 0, 1, -1)
                End If


                '2° secondo plafond!
                If strAnaditacDi2Dich = "S" Then
                    ' Same order as for the first declaration: warehouse usage is subtracted from
                    ' the residual first, and then the document's share is added to the usage
                    ' only.
                    If dsDic2 IsNot Nothing AndAlso dsDic2.Tables("DICHINT").Rows.Count > 0 Then
                        'Calcolo dell'importo usato da Mg
                        nImportoMG2 = oCldBoll.Dichint_CalcolaImportoUsatoMG(Me.strDittaCorrente, strTipo, NTSCInt(dsDic2.Tables("DICHINT").Rows(0).Item("di_anno")), NTSCInt(dsDic2.Tables("DICHINT").Rows(0).Item("di_numero")), strAnaditacDi2Dich, strTestArt8c,
                                                                   _listMagRi, ocldBase.GetScenarioContoFatt(strDittaCorrente), Me.bMantieniPlafondMG)


                        dImportoCompl2 = dImportoCompl2 - nImportoMG2

                        ' The second share is tm_di2importo, with the same three sign factors as
                        ' the first share.
                        nImportoMG2 = nImportoMG2 + NTSCDec(Me.dttETC.Rows(0).Item("tm_di2importo")) * ocldBase.Dichint_CalcolaSegnoSingoloDocumento(Me.strDittaCorrente, NTSCStr(Me.dttET.Rows(0).Item("et_tipork")), NTSCInt(Me.dttET.Rows(0).Item("et_anno")), NTSCStr(Me.dttET.Rows(0).Item("et_serie")), NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), Me.bMantieniPlafondMG) * If(strTipo = "C", 1, -1) * If(_dImportoEsenteRif >= 0, 1, -1)

                    End If
                End If

                ' Total usage of the first declaration, including the current document. Example:
                ' plafond 10000, CG 3000 and MG 5000 (this document's 1000 included) give 8000
                ' used, which is 80%.
                dImporto1usato = nImportoCG1 + nImportoMG1

                ' This is a Decimal division, so a zero di_impmaxplaf throws here and the
                ' exception ends in the Catch below.
                dPercuso1 = dImporto1usato / dImporto1 * 100

                If strAnaditacDi2Dich = "S" Then
                    ' The second percentage is computed only when the document has a second
                    ' declaration year. Otherwise dPercuso2 stays 0 and the later
                    ' second-declaration warnings are skipped.
                    If NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) <> 0 Then
                        dImporto2Usato = nImportoCG2 + nImportoMG2
                        dPercuso2 = dImporto2Usato / dImporto2 * 100
                    End If
                End If

                'Allineamento documento alla dichiarazione quando l'importo esente supera la somma delle dichiarazioni
                If strAnaditacDi2Dich = "S" AndAlso bAllineaDocDich AndAlso nAllinea_Doc_alla_Dichiarazione_2DichNoSforamento = -1 Then

                    ' This runs only in two-declaration mode, with alignment enabled and
                    ' nAllinea_Doc_alla_Dichiarazione_2DichNoSforamento at -1. It sums the two
                    ' shares stored on the document, to compare them with the absolute exempt
                    ' amount.
                    Dim dImportoComp1e2 As Decimal = NTSCDec(Me.dttETC.Rows(0).Item("tm_diimporto")) + NTSCDec(Me.dttETC.Rows(0).Item("tm_di2importo"))

                    ' Alignment is offered only when the exempt amount exceeds the combined
                    ' shares. With shares 600 + 400, an exempt of 1200 enters this block and an
                    ' exempt of 1000 does not.
                    If Math.Abs(_dImportoEsenteRif) > dImportoComp1e2 Then

                        Dim bRetAllinea_Doc_alla_Dichiarazione_1e2 As Boolean = False

                        ' The flag is first set from the first residual. When a second declaration
                        ' year is present, the second comparison alone overwrites it, and the
                        ' first result then has no effect.
                        If dImportoCompl1 = NTSCDec(Me.dttETC.Rows(0).Item("tm_diimporto")) Then bRetAllinea_Doc_alla_Dichiarazione_1e2 = True

                        If NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) <> 0 Then
                            If dImportoCompl2 = NTSCDec(Me.dttETC.Rows(0).Item("tm_di2importo")) Then
                                bRetAllinea_Doc_alla_Dichiarazione_1e2 = True
                            Else
                                bRetAllinea_Doc_alla_Dichiarazione_1e2 = False
                            End If
                        End If

                        If bRetAllinea_Doc_alla_Dichiarazione_1e2 = True Then

                            ' The wording switches between singular and plural depending on
                            ' whether a second declaration year is present on the document.
                            _ne = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132944885761762158, "ATTENZIONE!" & vbCrLf & "Il presente documento ha un importo esente superiore al" & If(NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) <> 0, "la" & vbCrLf & "somma dei residui delle dichiarazioni selezionate", vbCrLf & "residuo della dichiarazione selezionata") & " e ne" & vbCrLf & "provocherebbe uno sforamento del plafond." & vbCrLf & "Si desidera allineare il documento " & If(NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) <> 0, "alle dichiarazioni", "alla dichiarazione") & " di intento?"))
                            MyBase.ThrowRemoteEvent(_ne)

                            ' Only an explicit YES aligns; any other reply leaves the document as
                            ' it is and the checks go on.
                            If _ne.RetValue = "YES" Then
                                ' The amount is the combined residual minus the exempt amount:
                                ' residuals 2000 + 1000 with exempt 3500 give -500. The year and
                                ' number arguments are the fixed values shown. If the alignment
                                ' fails, the save is blocked.
                                If Not AllineaDocDich(dImportoCompl1 + dImportoCompl2 - _dImportoEsenteRif, -9999, -999999999) Then
                                    Return False
                                End If

                            End If

                        End If

                    End If
                    '------- FINE Allineamento documento alla dichiarazione 
                End If

                ' Nothing is shown for the first declaration unless its usage exceeds
                ' dPercControlloImportoDich. Above 100% it is an overflow; below that it is only
                ' an information message.
                If dPercuso1 > dPercControlloImportoDich Then
                    If dPercuso1 > 100 Then
                        ' With alignment enabled the user is offered AllineaDocDich. Without it,
                        ' bBloccaSforamentoImportoDich decides whether the overflow blocks the
                        ' save or can be confirmed.
                        If bAllineaDocDich = True Then

                            ' In this blocking variant, declining alignment makes the save
                            ' impossible, so aligning is the only way to go on.
                            If bBloccaSforamentoImportoDich = True Then
                                _ne = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131433199329532523, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto1) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto1usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG1) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG1) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto1 - dImporto1usato) & "|" & vbCrLf & "Si desidera allineare il documento alla dichiarazione di intento?"))

                                MyBase.ThrowRemoteEvent(_ne)

                                ' Only NO blocks; any other reply falls through to the alignment
                                ' below.
                                If _ne.RetValue = "NO" Then
                                    _ne = New NTSEventArgs("", oApp.Tr(Me, 131433199329532523, "Impossibile salvare il documento."))
                                    MyBase.ThrowRemoteEvent(_ne)

                                    'Blocco salvataggio
                                    Return False
                                End If


                                ' The residual is plafond minus usage, which is negative on
                                ' overflow (10000 - 10500 = -500). A non-zero residual needs the
                                ' VAT code tb_codivapn from the TABPECG row loaded at the start. A
                                ' missing row or a zero code stops the save.
                                If NTSCDec(dImporto1 - dImporto1usato) <> 0 Then
                                    If _dttRet.Rows.Count = 0 OrElse (NTSCInt(_dttRet.Rows(0).Item("tb_codivapn")) = 0) Then
                                        _ne = New NTSEventArgs("", oApp.Tr(Me, 132811847259843564, "In 'Personalizzazione Contabilità generale' NON è indicato" & vbCrLf & "il codice IVA da usare per le righe di recupero IVA." & vbCrLf & "Impossibile procedere con l'allineamento del documento."))

                                        MyBase.ThrowRemoteEvent(_ne)

                                        'False:  annullo il salvataggio perchè non è andato a buon fine!
                                        Return False
                                    End If

                                End If

                                ' Aligns the document to the first declaration by that residual,
                                ' using the declaration year and number stored on the document. If
                                ' it fails, the save is blocked.
                                If AllineaDocDich(dImporto1 - dImporto1usato, NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero"))) = False Then
                                    Return False
                                End If
                            Else
                                ' In this non-blocking variant, declining alignment leads to a
                                ' second confirmation instead of an outright block.
                                _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130433199329532514, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto1) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto1usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG1) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG1) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto1 - dImporto1usato) & "|" & vbCrLf & "Si desidera allineare il documento alla dichiarazione di intento?"))

                                MyBase.ThrowRemoteEvent(_ne)

                                If _ne.RetValue = "NO" Then
                                    ' A second NO blocks the save; any other reply saves the
                                    ' document without aligning it.
                                    _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130433199329532514, "Confermare comunque l'inserimento del documento?"))
                                    MyBase.ThrowRemoteEvent(_ne)
                                    If _ne.RetValue = "NO" Then
                                        'Blocco salvataggio
                                        Return False
                                    End If
                                Else
                                    ' Same VAT-code requirement and alignment call as in the
                                    ' blocking branch above.
                                    If NTSCDec(dImporto1 - dImporto1usato) <> 0 Then
                                        If _dttRet.Rows.Count = 0 OrElse (NTSCInt(_dttRet.Rows(0).Item("tb_codivapn")) = 0) Then
                                            _ne = New NTSEventArgs("", oApp.Tr(Me, 132811848342413270, "In 'Personalizzazione Contabilità generale' NON è indicato" & vbCrLf & "il codice IVA da usare per le righe di recupero IVA." & vbCrLf & "Impossibile procedere con l'allineamento del documento."))

                                            MyBase.ThrowRemoteEvent(_ne)

                                            'False:  annullo il salvataggio perchè non è andato a buon fine!
                                            Return False
                                        End If
                                    End If

                                    If AllineaDocDich(dImporto1 - dImporto1usato, NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero"))) = False Then
                                        Return False
                                    End If
                                End If

                            End If

                        Else
                            ' With alignment disabled, the blocking flag turns the overflow into a
                            ' plain message followed by False. Otherwise the user may confirm the
                            ' save despite the overflow.
                            If bBloccaSforamentoImportoDich = True Then
                                _ne = New NTSEventArgs("", oApp.Tr(Me, 131433199329532523, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto1) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto1usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG1) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG1) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto1 - dImporto1usato) & "|" & vbCrLf & "Impossibile salvare il documento."))
                                MyBase.ThrowRemoteEvent(_ne)
                                Return False 'Return False per bloccare il salvataggio del documento.
                            Else
                                _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130433199329532514, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto1) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto1usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG1) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG1) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto1 - dImporto1usato) & "|" & vbCrLf & "Confermare comunque l'inserimento del documento?"))

                                MyBase.ThrowRemoteEvent(_ne)

                                ' Only NO blocks; any other reply lets the overflowing document be
                                ' saved.
                                If _ne.RetValue = "NO" Then
                                    Return False 'Return False per bloccare il salvataggio del documento.
                                End If
                            End If
                        End If
                    Else
                        ' Between the threshold and 100% this is only information. It is not sent
                        ' when the document is opened silently, and it never blocks.
                        _ne = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433199329532523, "ATTENZIONE" & vbCrLf & "% Utilizzo plafond della dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")) & "|," & vbCrLf & "superiore alla soglia di monitoraggio impostata." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto1) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto1usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG1) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG1) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto1 - dImporto1usato) & "|" & vbCrLf & "% Utilizzo plafond:     " & dPercuso1.ToString("#0.00")))
                        If bInApriDocSilent = False Then
                            MyBase.ThrowRemoteEvent(_ne)
                        End If
                    End If
                End If

                ' The second declaration goes through the same decision tree, using dPercuso2 and
                ' the tm_di2* fields, and only when the document has a second declaration year.
                If strAnaditacDi2Dich = "S" AndAlso NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) <> 0 Then
                    If dPercuso2 > dPercControlloImportoDich Then
                        If dPercuso2 > 100 Then
                            If bAllineaDocDich = True Then
                                If bBloccaSforamentoImportoDich = True Then
                                    ' Same blocking-with-alignment logic as for the first
                                    ' declaration. The amounts, prompts and residual all come from
                                    ' the second declaration.
                                    _ne = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132725547008421904, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della seconda dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto2) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto2Usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG2) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG2) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto2 - dImporto2Usato) & "|" & vbCrLf & "Si desidera allineare il documento alla dichiarazione di intento?"))

                                    MyBase.ThrowRemoteEvent(_ne)

                                    If _ne.RetValue = "NO" Then
                                        _ne = New NTSEventArgs("", oApp.Tr(Me, 132725547171290623, "Impossibile salvare il documento."))
                                        MyBase.ThrowRemoteEvent(_ne)

                                        'Blocco salvataggio
                                        Return False
                                    End If


                                    ' The residual of the second declaration is checked against
                                    ' the same TABPECG VAT code before aligning.
                                    If NTSCDec(dImporto2 - dImporto2Usato) <> 0 Then
                                        If _dttRet.Rows.Count = 0 OrElse (NTSCInt(_dttRet.Rows(0).Item("tb_codivapn")) = 0) Then
                                            _ne = New NTSEventArgs("", oApp.Tr(Me, 132811879333991717, "In 'Personalizzazione Contabilità generale' NON è indicato" & vbCrLf & "il codice IVA da usare per le righe di recupero IVA." & vbCrLf & "Impossibile procedere con l'allineamento del documento."))

                                            MyBase.ThrowRemoteEvent(_ne)

                                            'False:  annullo il salvataggio perchè non è andato a buon fine!
                                            Return False
                                        End If

                                    End If

                                    ' Aligns the document to the second declaration using its own
                                    ' year and number. If that fails, the save is blocked.
                                    If AllineaDocDich(dImporto2 - dImporto2Usato, NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero"))) = False Then
                                        Return False
                                    End If
                                Else
                                    ' In this non-blocking variant, NO leads to a second
                                    ' confirmation; any other reply aligns the document to the
                                    ' second declaration.
                                    _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132725547287057045, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della seconda dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto2) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto2Usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG2) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG2) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto2 - dImporto2Usato) & "|" & vbCrLf & "Si desidera allineare il documento alla dichiarazione di intento?"))

                                    MyBase.ThrowRemoteEvent(_ne)

                                    If _ne.RetValue = "NO" Then
                                        _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132725547453917208, "Confermare comunque l'inserimento del documento?"))
                                        MyBase.ThrowRemoteEvent(_ne)
                                        If _ne.RetValue = "NO" Then

                                            'Blocco salvataggio
                                            Return False
                                        End If
                                    Else
                                        If NTSCDec(dImporto2 - dImporto2Usato) <> 0 Then
                                            If _dttRet.Rows.Count = 0 OrElse (NTSCInt(_dttRet.Rows(0).Item("tb_codivapn")) = 0) Then
                                                _ne = New NTSEventArgs("", oApp.Tr(Me, 132811879355225881, "In 'Personalizzazione Contabilità generale' NON è indicato" & vbCrLf & "il codice IVA da usare per le righe di recupero IVA." & vbCrLf & "Impossibile procedere con l'allineamento del documento."))

                                                MyBase.ThrowRemoteEvent(_ne)

                                                'False:  annullo il salvataggio perchè non è andato a buon fine!
                                                Return False
                                            End If

                                        End If
                                        If AllineaDocDich(dImporto2 - dImporto2Usato, NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero"))) = False Then
                                            Return False
                                        End If
                                    End If
                                End If
                            Else
                                If bBloccaSforamentoImportoDich = True Then
                                    ' Blocking without alignment: a message is sent, then False is
                                    ' returned.
                                    _ne = New NTSEventArgs("", oApp.Tr(Me, 132725547725316286, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della seconda dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto2) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto2Usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG2) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG2) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto2 - dImporto2Usato) & "|" & vbCrLf & "Impossibile salvare il documento."))
                                    MyBase.ThrowRemoteEvent(_ne)
                                    Return False 'Return False per bloccare il salvataggio del documento.
                                Else
                                    ' Non-blocking without alignment: only a NO to this
                                    ' confirmation stops the save.
                                    _ne = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132725547857801049, "ATTENZIONE" & vbCrLf & "Il presente documento provoca uno SFORAMENTO nel plafond della seconda dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) & "|." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto2) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto2Usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG2) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG2) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto2 - dImporto2Usato) & "|" & vbCrLf & "Confermare comunque l'inserimento del documento?"))
                                    MyBase.ThrowRemoteEvent(_ne)
                                    If _ne.RetValue = "NO" Then
                                        Return False 'Return False per bloccare il salvataggio del documento.
                                    End If
                                End If
                            End If

                        Else
                            ' Information only, and not sent in silent open mode.
                            _ne = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132725547997330188, "ATTENZIONE" & vbCrLf & "% Utilizzo plafond della seconda dichiarazione di intento |" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")) & "/" & NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")) & "|," & vbCrLf & "superiore alla soglia di monitoraggio impostata." & vbCrLf & "Plafond dichiarazione:  |" & CStr(dImporto2) & "|" & vbCrLf & "Plafond utilizzato:     |" & CStr(dImporto2Usato) & "|" & vbCrLf & "da CG:                  |" & CStr(nImportoCG2) & "|" & vbCrLf & "da MG:                  |" & CStr(nImportoMG2) & "|" & vbCrLf & "Plafond residuo:        |" & CStr(dImporto2 - dImporto2Usato) & "|" & vbCrLf & "% Utilizzo plafond:     " & dPercuso2.ToString("#0.00")))

                            If bInApriDocSilent = False Then
                                MyBase.ThrowRemoteEvent(_ne)
                            End If

                        End If
                    End If
                End If

                'Controllo che l'imponibile esente del documento corrisponda alla somma
                'degli importi delle dichiarazioni selezionate
                If strAnaditacDi2Dich = "S" Then
                    'mi serve la somma degli importi delle dichiarazioni selezionate

                    Dim _dPlafresiduo As Decimal = NTSCDec(Me.dttETC.Rows(0).Item("tm_diimporto")) + NTSCDec(Me.dttETC.Rows(0).Item("tm_di2importo"))

                    ' The exempt amount is computed again here, after the prompts and alignment
                    ' calls, instead of reusing the value from the top of the method.
                    _dImportoEsenteRif = Me.Dichint_CalcolaImportoEsenteDoc_New(nDi_conto)

                    ' In two-declaration mode, the two stored shares must add up exactly to the
                    ' absolute exempt amount. So shares 600 + 400 accept an exempt of 1000 or
                    ' -1000 but reject 999.99, and the save is blocked.
                    If Math.Abs(_dImportoEsenteRif) <> _dPlafresiduo Then
                        _ne = New NTSEventArgs("", oApp.Tr(Me, 132725483245554766, "La somma degli importi delle due dichiarazioni di intento selezionate (|" & _dPlafresiduo.ToString(oApp.FormatImporti) & "|)" & vbCrLf & "non coincide con l'imponibile esente del documento (|" & _dImportoEsenteRif.ToString(oApp.FormatImporti) & "|)." & vbCrLf & "Impossibile salvare il documento."))

                        MyBase.ThrowRemoteEvent(_ne)

                        Return False
                    End If

                End If

                ' The threshold alerts run last, only when no earlier check has returned False,
                ' and whatever the value of bInApriDocSilent.
                If dPercuso1 > dPercControlloImportoDich Then
                    Me.AlertSuperamentoSogliaDichint(NTSCInt(Me.dttETC.Rows(0).Item("tm_dianno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_dinumero")), dPercuso1)
                End If

                If strAnaditacDi2Dich = "S" Then
                    ' dPercuso2 is still 0 when no second declaration year was present.
                    If dPercuso2 > dPercControlloImportoDich Then
                        Me.AlertSuperamentoSogliaDichint(NTSCInt(Me.dttETC.Rows(0).Item("tm_di2anno")), NTSCInt(Me.dttETC.Rows(0).Item("tm_di2numero")), dPercuso2)
                    End If
                End If
            End If

            ' Reached when every check has passed, or when the opening condition skipped the
            ' check.
            Return True
        Catch ex As Exception

            ' Errors are reported through GestErr with this label. The function then ends without
            ' a Return and so yields the default False.
            Call GestErr(ex, Me, "Checkimporto_PreSalva")
        End Try
    End Function

End Class
