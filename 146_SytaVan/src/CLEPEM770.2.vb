' Builds the Certificazione Unica rows for one company and year from the payments that oCldM770
' selects, and hands them to oCldM770 to be saved. For each payment row it loads the payees,
' merges payee rows that share a fiscal code or VAT number, and writes one certification row per
' surviving payee. Each of these rows combines payer data read once from TABANAZ, payee personal
' data, and the payment's summary amounts. It then logs payments whose competence year differs
' from the payment date, and aborts if any row has no payee identifier. Before inserting, it
' realigns the elaboration id. The method reads and sets shared members: strDittaCorrente,
' strDescDescriz, bNoDatiEstratti, lSeceIDElab, nTipoElaborazione and the log flag bFileAperto.
Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports SytaVan.CLDPEM770
Imports SytaVan.CLE__APP

Imports System.Data.SqlClient

Partial Public Class CLEPEM770
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True after a successful insert, or when the user chooses manual entry because
    ''' nothing was found. Returns False when the user declines, when a row lacks a payee code, when
    ''' the insert fails, or when an error is handled without rethrowing. bAgenti and bProfess are
    ''' only passed through to the oCldM770 selection and amount calls, which decide their effect.
    ''' </summary>
    Public Overridable Function EstrazioneDatiCertificazioneUnica(ByVal nAnno As Integer, ByVal bAgenti As Boolean, ByVal bProfess As Boolean) As Boolean
        Dim sRetCampo As String = ""
        Dim nConta As Integer = 0
        ' Starts at 1 but is always replaced by RitornaUltimoIDElab before any row is built.
        Dim nIDElab As Integer = 1
        ' Running row number across the whole extraction and not reset per payment, so it becomes
        ' cu_riga. For example, two payees on the first payment get 1 and 2, and the next
        ' payment's first payee gets 3.
        Dim nConta2 As Integer = 0
        Dim nCont2 As Integer = 0
        Dim lStato As Integer = 0
        ' Starts at 0 and is otherwise only handed to SelezionaAnagrafiche, so the per-payee
        ' amount branch below runs only when that call leaves it at 2.
        Dim nCont As Integer = 0
        Dim evnt As NTSEventArgs
        Dim nHtotlordo As Decimal = 0
        Dim nHnonsogg As Decimal = 0
        Dim nHaltrinonsogg As Decimal = 0
        Dim nHimpon As Decimal = 0
        Dim nHritacc As Decimal = 0
        Dim nHritsosp As Decimal = 0
        Dim nHaddregimp As Decimal = 0
        Dim nHaddregsosp As Decimal = 0
        Dim nHimponprec As Decimal = 0
        Dim nHritprec As Decimal = 0
        Dim nHprritenutdit As Decimal = 0
        Dim nHprritenutper As Decimal = 0
        Dim sCodFisAzi As String = ""
        Dim sCognomeAzi As String = ""
        Dim sNomeAzi As String = ""
        Dim sRadsAzi As String = ""
        Dim sEmailAzi As String = ""
        Dim sTelefAzi As String = ""
        Dim RsAnagrafSogg As New DataTable
        Dim rblRtpDatiCert As New DataTable
        Dim RsPercip As New DataTable
        Dim RsAzi As New DataTable
        Dim rsAnagraf As New DataTable
        Dim oRw() As DataRow
        Dim nCta As Integer
        Dim nCta2 As Integer

        Try
            Dim oRwNew As DataRow

            ' Cleared on every call so the caller can tell the manual-entry exit, which sets it to
            ' True, from a real extraction.
            bNoDatiEstratti = False

            ' When SelezionaPAGCOMP returns False, the user is asked through a remote event and
            ' the answer comes back in RetValue.
            If Not oCldM770.SelezionaPAGCOMP(strDittaCorrente, nAnno, bAgenti, bProfess, RsAnagrafSogg) Then
                evnt = New NTSEventArgs("MSG_NOYES", Me.oApp.Tr(Me, 130679722565803104, "Attenzione!" & vbCrLf & "Non esistono dati da estrarre con queste caratteristiche." & vbCrLf & "Procedere con l'inserimento manuale dei dati?"))
                ThrowRemoteEvent(evnt)
                If evnt.RetValue = "NO" Then
                    Return False
                Else

                    ' On the manual path the current elaboration id is still published in
                    ' lSeceIDElab, and the method returns True without building or inserting any
                    ' rows.
                    lSeceIDElab = oCldM770.RitornaUltimoIDElab(strDittaCorrente)

                    bNoDatiEstratti = True

                    Return True

                    'non continuo nell'elaborazione


                End If
            End If

            nTipoElaborazione = 1

            LogWrite("START", False)

            ' The rows added later address cu_ columns by name, so the table must be prepared by
            ' this call before the loop.
            oCldM770.ApriCURIGHEVuoto(rblRtpDatiCert)

            ' Stamped on every new row. It is read again just before the insert, because the value
            ' may change while the extraction runs.
            nIDElab = oCldM770.RitornaUltimoIDElab(strDittaCorrente)

            'Estrazione della partita Iva e del Codice fiscale dell'azienda- pagatore
            If oCldM770.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", sRetCampo, RsAzi, "", "", "") Then
                If RsAzi.Rows.Count > 0 Then
                    With RsAzi.Rows.Item(0)

                        ' The payer code falls back to the VAT number when the fiscal code is
                        ' blank. The surname is kept only for tb_azpersfg "F" and the company name
                        ' only for "G", so exactly one of them is filled for those two values.
                        sCodFisAzi = IIf(CLN__STD.NTSCStr(.Item("tb_azcodf")).Trim() <> "", CLN__STD.NTSCStr(.Item("tb_azcodf")), CLN__STD.NTSCStr(.Item("tb_azpiva"))).ToString.ToUpper()
                        sCognomeAzi = IIf(CLN__STD.NTSCStr(.Item("tb_azpersfg")) = "F", CLN__STD.NTSCStr(.Item("tb_azcognome")), "").ToString.ToUpper()
                        sNomeAzi = CLN__STD.NTSCStr(.Item("tb_aznome")).ToUpper()
                        sRadsAzi = IIf(CLN__STD.NTSCStr(.Item("tb_azpersfg")) = "G", CLN__STD.NTSCStr(.Item("tb_azrags1")), "").ToString.ToUpper()
                        sEmailAzi = CLN__STD.NTSCStr(.Item("tb_azemail")).ToUpper()
                        ' The phone falls back to the fax field when tb_aztelef is blank. It is
                        ' then cut to its first 12 characters, so a 14-character number keeps only
                        ' characters 1 to 12.
                        sTelefAzi = IIf(CLN__STD.NTSCStr(.Item("tb_aztelef")).Trim <> "", CLN__STD.NTSCStr(.Item("tb_aztelef")), CLN__STD.NTSCStr(.Item("tb_azfaxtlx"))).ToString.ToUpper()

                        If sTelefAzi.Length > 12 Then
                            sTelefAzi = Left(sTelefAzi, 12).ToUpper()
                        End If

                    End With
                End If
            End If

            'inizio elaborazione vera e propria delle righe, se estratte
            For nConta = 0 To RsAnagrafSogg.Rows.Count - 1

                ' Progress for the status bar, shown 1-based, for example "riga 3 di 10" on the
                ' third payment.
                Me.ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", Me.oApp.Tr(Me, 130670156122487062, "Elaborazione/creazione riga |" & (nConta + 1).ToString & "| di |" & RsAnagrafSogg.Rows.Count.ToString & "| in corso...")))

                ' Fills RsPercip with the payees for this payment row, which feeds both merge
                ' loops and the row builder below.
                oCldM770.SelezionaAnagrafiche(strDittaCorrente, nAnno, RsAnagrafSogg.Rows(nConta), nCont, RsPercip)


                '****************************************************************************
                'gestione dell'unificazione dello stesso codice fiscale
                'qualora ci siano più codici per una stessa ditta

                Dim oRelatedDataRow() As System.Data.DataRow
                Dim oRelatedDataRow2() As System.Data.DataRow

                ' Merges payee rows that stand for the same person. Rows are sorted by datfin, and
                ' only neighbours in that order are compared. A pair matches when both have the
                ' same non-blank codfis, or when the later row has a codfis and the earlier one has neither
                ' codfis nor pariva. The earlier row is deleted and the later one takes over its
                ' datini, so the survivor covers both periods. Example: datini 01/01 to datfin
                ' 31/03 plus 01/04 to 31/12 with the same codfis gives one row from 01/01 to
                ' 31/12.
                Do While RsPercip.Rows.Count > 1
                    ' An empty filter with a sort returns every current row ordered by datfin.
                    ' After each merge, Continue Do re-sorts and rescans from the start. A full
                    ' pass with no match falls through to Exit Do, and because each merge removes
                    ' one row, the loop ends after at most Rows.Count - 1 merges.
                    oRelatedDataRow = RsPercip.Select("", "datfin ASC")

                    For nCta = 1 To oRelatedDataRow.Length - 1
                        If (NTSCStr(oRelatedDataRow(nCta).Item("codfis")) = NTSCStr(oRelatedDataRow(nCta - 1).Item("codfis")) And NTSCStr(oRelatedDataRow(nCta).Item("codfis")).Trim() <> "") Or (NTSCStr(oRelatedDataRow(nCta).Item("codfis")).Trim() <> "" And NTSCStr(oRelatedDataRow(nCta - 1).Item("codfis")).Trim() = "" And NTSCStr(oRelatedDataRow(nCta - 1).Item("pariva")).Trim() = "") Then

                            oRelatedDataRow(nCta).Item("datini") = oRelatedDataRow(nCta - 1).Item("datini")

                            ' AcceptChanges commits the deletion so Rows.Count shrinks for the
                            ' While test. It also keeps the deleted row out of the Rows(nCont2)
                            ' loop, where reading a deleted row's items would throw.
                            oRelatedDataRow(nCta - 1).Delete()

                            RsPercip.AcceptChanges()

                            Continue Do
                        End If
                    Next

                    Exit Do
                Loop

                '************************** RICERCA DUPPIONI PARTITA IVA ******************************
                Do While RsPercip.Rows.Count > 1
                    ' Only rows whose codfis is exactly '' take part. NULL codfis does not satisfy
                    ' the filter, so those rows are never merged here.
                    oRelatedDataRow2 = RsPercip.Select("codfis = ''", "datfin ASC")

                    For nCta2 = 1 To oRelatedDataRow2.Length - 1
                        ' Rows are matched on equal pariva, blank included, so two rows with both
                        ' codes empty are also merged. For example, two rows with pariva "123"
                        ' become one row that starts at the earlier datini.
                        If (NTSCStr(oRelatedDataRow2(nCta2).Item("pariva")) = NTSCStr(oRelatedDataRow2(nCta2 - 1).Item("pariva"))) Then
                            oRelatedDataRow2(nCta2).Item("datini") = oRelatedDataRow2(nCta2 - 1).Item("datini")

                            oRelatedDataRow2(nCta2 - 1).Delete()

                            RsPercip.AcceptChanges()

                            Continue Do
                        End If
                    Next

                    Exit Do
                Loop


                ' Each payee left after the merges yields one certification row, unless the amount
                ' lookup below fails.
                For nCont2 = 0 To RsPercip.Rows.Count - 1

                    With RsPercip.Rows(nCont2)

                        lStato = 0

                        ' A foreign state code is looked up only for non-residents (Soggresi "N")
                        ' with a non-blank Stato. Every other payee gets 0 in cu_dcodstatest.
                        If NTSCStr(.Item("Soggresi")) = "N" Then
                            If Not .Item("Stato").Equals(System.DBNull.Value) Then
                                If NTSCStr(.Item("Stato")).Trim() <> "" Then
                                    lStato = oCldM770.RitornaCod770(NTSCStr(.Item("Stato")))
                                End If
                            End If
                        End If
                        ' The counter is advanced before the possible skip, so a payee dropped by
                        ' the GoTo leaves a gap in cu_riga.
                        nConta2 += 1

                        ' By default every payee of the same payment receives the payment row's
                        ' amounts.
                        nHtotlordo = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Htotlordo"))
                        nHnonsogg = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hnonsogg"))
                        nHaltrinonsogg = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Haltrinonsogg"))
                        nHimpon = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Himpon"))
                        nHritacc = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hritacc"))
                        nHritsosp = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hritsosp"))
                        nHaddregimp = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Haddregimp"))
                        nHaddregsosp = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Haddregsosp"))
                        nHimponprec = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Himponprec"))
                        nHritprec = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hritprec"))
                        nHprritenutdit = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hprritenutdit"))
                        nHprritenutper = NTSCDec(RsAnagrafSogg.Rows(nConta).Item("Hprritenutper"))

                        If nCont = 2 Then
                            'se è agente è probabile che lo stesso pagamento sia con un altra anagrafica
                            'per la prestazione, qui devo aggiornare gli importi in base alla prestazione considerata
                            If Not oCldM770.RitornaImportiPAGCOMP(strDittaCorrente, bAgenti, bProfess, RsPercip.Rows(nCont2), RsAnagrafSogg.Rows(nConta), rsAnagraf, nAnno) Then
                                GoTo NextConta2
                            End If

                            nHtotlordo = NTSCDec(rsAnagraf.Rows(0).Item("Htotlordo"))
                            nHnonsogg = NTSCDec(rsAnagraf.Rows(0).Item("Hnonsogg"))
                            nHaltrinonsogg = NTSCDec(rsAnagraf.Rows(0).Item("Haltrinonsogg"))
                            nHimpon = NTSCDec(rsAnagraf.Rows(0).Item("Himpon"))
                            nHritacc = NTSCDec(rsAnagraf.Rows(0).Item("Hritacc"))
                            nHritsosp = NTSCDec(rsAnagraf.Rows(0).Item("Hritsosp"))
                            nHaddregimp = NTSCDec(rsAnagraf.Rows(0).Item("Haddregimp"))
                            nHaddregsosp = NTSCDec(rsAnagraf.Rows(0).Item("Haddregsosp"))
                            nHimponprec = NTSCDec(rsAnagraf.Rows(0).Item("Himponprec"))
                            nHritprec = NTSCDec(rsAnagraf.Rows(0).Item("Hritprec"))
                            nHprritenutdit = NTSCDec(rsAnagraf.Rows(0).Item("Hprritenutdit"))
                            nHprritenutper = NTSCDec(rsAnagraf.Rows(0).Item("Hprritenutper"))

                        End If

                    End With

                    ' The row is added first and then read back as the last row, so every field
                    ' below is written to the row already in the table.
                    rblRtpDatiCert.Rows.Add(rblRtpDatiCert.NewRow())

                    oRwNew = rblRtpDatiCert.Rows(rblRtpDatiCert.Rows.Count - 1)

                    oRwNew.Item("codditt") = strDittaCorrente.ToUpper
                    oRwNew.Item("cu_idelab") = nIDElab
                    oRwNew.Item("cu_riga") = nConta2

                    oRwNew.Item("cu_insmanuale") = "N"
                    ' The date is stored as a short date string in the current culture's format.
                    oRwNew.Item("cu_dataelab") = Now.ToShortDateString
                    oRwNew.Item("cu_descriz") = DBNull.Value

                    If strDescDescriz.Trim() <> "" Then
                        oRwNew.Item("cu_descriz") = strDescDescriz.ToUpper()
                    End If

                    oRwNew.Item("cu_anno") = nAnno

                    oRwNew.Item("cu_atipforn") = 1

                    oRwNew.Item("cu_acodfisforn") = DBNull.Value

                    oRwNew.Item("cu_bcodfis") = sCodFisAzi
                    oRwNew.Item("cu_bprogr") = 1

                    oRwNew.Item("cu_bcodfissw") = "01234567890"
                    oRwNew.Item("cu_bcodfisst") = sCodFisAzi
                    oRwNew.Item("cu_bannull") = "N"
                    oRwNew.Item("cu_bsostit") = "N"

                    ' IIf returns DBNull.Value for a blank value, and DBNull.ToString gives an
                    ' empty string, so these five columns receive "" rather than a null.
                    oRwNew.Item("cu_bcognome") = IIf(sCognomeAzi.Trim() <> "", sCognomeAzi, DBNull.Value).ToString()
                    oRwNew.Item("cu_bnome") = IIf(sNomeAzi.Trim() <> "", sNomeAzi, DBNull.Value).ToString()
                    oRwNew.Item("cu_bdenom") = IIf(sRadsAzi.Trim() <> "", sRadsAzi, DBNull.Value).ToString()
                    oRwNew.Item("cu_bemail") = IIf(sEmailAzi.Trim() <> "", sEmailAzi, DBNull.Value).ToString()
                    oRwNew.Item("cu_btel") = IIf(sTelefAzi.Trim() <> "", sTelefAzi, DBNull.Value).ToString()

                    oRwNew.Item("cu_bcodfisappr") = DBNull.Value
                    oRwNew.Item("cu_bcodcarrappr") = 0
                    oRwNew.Item("cu_bcognrappr") = DBNull.Value
                    oRwNew.Item("cu_bnomerappr") = DBNull.Value
                    oRwNew.Item("cu_bcodfisentedich") = DBNull.Value
                    oRwNew.Item("cu_bfirma") = 1
                    oRwNew.Item("cu_bcodfisinter") = DBNull.Value

                    oRwNew.Item("cu_bimpinter") = 0
                    oRwNew.Item("cu_bdatimp") = DBNull.Value
                    oRwNew.Item("cu_bfirmaimp") = 0

                    'Dati del sostituto:progr sezione sostituiti

                    oRwNew.Item("cu_dprogr") = nConta + 1
                    oRwNew.Item("cu_didinviosost") = "0"
                    oRwNew.Item("cu_dprotsost") = 0
                    oRwNew.Item("cu_dtiposost") = " "
                    oRwNew.Item("cu_dflag") = 0
                    oRwNew.Item("cu_dcodfis") = sCodFisAzi
                    oRwNew.Item("cu_dcognome") = DBNull.Value

                    ' Reads the company row directly. If TABANAZ returned no row, this access
                    ' throws and the Catch handles it. Unlike sCognomeAzi, the surname here is
                    ' taken whatever tb_azpersfg says.
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azcognome")).Trim() <> "" Then
                        oRwNew.Item("cu_dcognome") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azcognome")).Trim.ToUpper
                    End If

                    oRwNew.Item("cu_dnome") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_aznome")).Trim() <> "" Then
                        oRwNew.Item("cu_dnome") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_aznome")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_dcomune") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azcitta")).Trim() <> "" Then
                        oRwNew.Item("cu_dcomune") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azcitta")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_dprov") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azprov")).Trim() <> "" Then
                        oRwNew.Item("cu_dprov") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azprov")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_dcap") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azcap")).Trim() <> "" Then
                        oRwNew.Item("cu_dcap") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azcap")).Trim.ToUpper()
                    End If


                    oRwNew.Item("cu_dindir") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azindir")).Trim() <> "" Then
                        oRwNew.Item("cu_dindir") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azindir")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_dtelef") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_aztelef")).Trim() <> "" Then
                        oRwNew.Item("cu_dtelef") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_aztelef")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_demail") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_azemail")).Trim() <> "" Then
                        oRwNew.Item("cu_demail") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_azemail")).Trim.ToUpper()
                    End If

                    oRwNew.Item("cu_dcodatt") = DBNull.Value
                    If NTSCStr(RsAzi.Rows(0).Item("tb_codattx")).Trim() <> "" Then
                        oRwNew.Item("cu_dcodatt") = CLN__STD.NTSCStr(RsAzi.Rows(0).Item("tb_codattx")).Trim.ToUpper()
                    End If
                    oRwNew.Item("cu_dsede") = "001"

                    oRwNew.Item("cu_dcodfisdip") = DBNull.Value
                    ' The payee identifier is the fiscal code, then the VAT number, otherwise
                    ' null. A null here later makes the check after the loop cancel the whole
                    ' extraction.
                    If NTSCStr(RsPercip.Rows(nCont2).Item("Codfis")).Trim() <> "" Then
                        oRwNew.Item("cu_dcodfisdip") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Codfis")).ToUpper()
                    ElseIf NTSCStr(RsPercip.Rows(nCont2).Item("Pariva")).Trim() <> "" Then
                        oRwNew.Item("cu_dcodfisdip") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Pariva")).ToUpper()
                    End If

                    oRwNew.Item("cu_dcognomedip") = DBNull.Value
                    oRwNew.Item("cu_dnomedip") = DBNull.Value

                    ' The default is always replaced further down by the payee's Sesso value.
                    oRwNew.Item("cu_dsesso") = "M"
                    oRwNew.Item("cu_ddatnasc") = DBNull.Value
                    oRwNew.Item("cu_dcitnasc") = DBNull.Value
                    oRwNew.Item("cu_dpronasc") = DBNull.Value


                    ' Descr1 stands in as the surname when Cognome is blank.
                    If NTSCStr(RsPercip.Rows(nCont2).Item("Cognome")).Trim() <> "" Then
                        oRwNew.Item("cu_dcognomedip") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Cognome")).ToUpper()
                    ElseIf NTSCStr(RsPercip.Rows(nCont2).Item("Descr1")).Trim() <> "" Then
                        oRwNew.Item("cu_dcognomedip") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Descr1")).ToUpper()
                    End If

                    If NTSCStr(RsPercip.Rows(nCont2).Item("Nome")).Trim() <> "" Then
                        oRwNew.Item("cu_dnomedip") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Nome")).ToUpper()
                    End If
                    oRwNew.Item("cu_dsesso") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Sesso"))
                    If NTSCStr(RsPercip.Rows(nCont2).Item("Datnasc")).Trim() <> "" Then
                        ' A birth date of 01/01/1900 is treated as no date, so the column stays
                        ' null.
                        If NTSCDate(RsPercip.Rows(nCont2).Item("Datnasc")) <> NTSCDate(IntSetDate("01/01/1900")) Then
                            oRwNew.Item("cu_ddatnasc") = NTSCDate(RsPercip.Rows(nCont2).Item("Datnasc"))
                        End If
                    End If

                    ' An Italian birthplace needs both Codcomn and Citnasc. Otherwise the foreign
                    ' state description is used with province "EE", and if that is also blank both
                    ' columns stay null.
                    If NTSCStr(RsPercip.Rows(nCont2).Item("Codcomn")).Trim() <> "" And NTSCStr(RsPercip.Rows(nCont2).Item("Citnasc")).Trim <> "" Then

                        oRwNew.Item("cu_dcitnasc") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Citnasc")).ToUpper()

                        If NTSCStr(RsPercip.Rows(nCont2).Item("Pronasc")).Trim() <> "" Then
                            oRwNew.Item("cu_dpronasc") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Pronasc")).ToUpper()
                        End If

                    Else
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Desstanasc")).Trim() <> "" Then
                            oRwNew.Item("cu_dcitnasc") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Desstanasc")).ToUpper()
                            oRwNew.Item("cu_dpronasc") = "EE"
                        End If
                    End If

                    oRwNew.Item("cu_dcateg") = DBNull.Value
                    oRwNew.Item("cu_deventi") = 0
                    oRwNew.Item("cu_desclusi") = 0
                    oRwNew.Item("cu_dcomune14") = DBNull.Value
                    oRwNew.Item("cu_dprov14") = DBNull.Value
                    oRwNew.Item("cu_dcodcomu14") = DBNull.Value
                    oRwNew.Item("cu_dcomune15") = DBNull.Value
                    oRwNew.Item("cu_dprov15") = DBNull.Value
                    oRwNew.Item("cu_dcodcomu15") = DBNull.Value


                    ' The ...15 address columns are filled from the payee only when the payment's
                    ' tb_causa is "N". Otherwise they stay null.
                    If CLN__STD.NTSCStr(RsAnagrafSogg.Rows(nConta).Item("tb_causa")).Trim.ToUpper() = "N" Then
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Citta")).Trim() <> "" Then
                            oRwNew.Item("cu_dcomune15") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Citta")).ToUpper()
                        End If
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Prov")).Trim() <> "" Then
                            oRwNew.Item("cu_dprov15") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Prov")).ToUpper()
                        End If
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Codcomu")).Trim() <> "" Then
                            oRwNew.Item("cu_dcodcomu15") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Codcomu")).ToUpper()
                        End If
                    End If


                    oRwNew.Item("cu_dcodfisrapp") = DBNull.Value
                    oRwNew.Item("cu_dcodfisest") = DBNull.Value

                    oRwNew.Item("cu_dcitest") = DBNull.Value
                    oRwNew.Item("cu_dindirest") = " "

                    ' Foreign tax code, city and address are copied only for non-residents.
                    ' cu_dindirest keeps a single space when nothing is copied.
                    If NTSCStr(RsPercip.Rows(nCont2).Item("Soggresi")) = "N" Then
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Codfisest")).Trim() <> "" Then
                            oRwNew.Item("cu_dcodfisest") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Codfisest")).ToUpper()
                        End If
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Citta")).Trim() <> "" Then
                            oRwNew.Item("cu_dcitest") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Citta")).ToUpper()
                        End If
                        If NTSCStr(RsPercip.Rows(nCont2).Item("Indir")).Trim() <> "" Then
                            oRwNew.Item("cu_dindirest") = CLN__STD.NTSCStr(RsPercip.Rows(nCont2).Item("Indir")).ToUpper()
                        End If
                    End If

                    oRwNew.Item("cu_dcodstatest") = lStato

                    oRwNew.Item("cu_ddatfirm") = CLN__STD.NTSCDate(Now.ToShortDateString())
                    oRwNew.Item("cu_dfirma") = 0
                    ' This account number is also the one listed in the log when a row has no
                    ' payee code.
                    oRwNew.Item("cu_dconto") = oCldM770.RitornaContoDaANAGEN(strDittaCorrente, RsAnagrafSogg.Rows(nConta))

                    oRwNew.Item("cu_dschumacker") = "N"

                    'Dati di sintesi

                    oRwNew.Item("cu_hcausale") = DBNull.Value
                    If NTSCStr(RsAnagrafSogg.Rows(nConta).Item("tb_causa")).Trim() <> "" Then
                        oRwNew.Item("cu_hcausale") = CLN__STD.NTSCStr(RsAnagrafSogg.Rows(nConta).Item("tb_causa")).ToUpper()
                    End If

                    ' The year comes from the payment row's rtp_7annop, not from nAnno.
                    oRwNew.Item("cu_hanno") = CLN__STD.NTSCInt(RsAnagrafSogg.Rows(nConta).Item("rtp_7annop"))
                    oRwNew.Item("cu_hanticip") = DBNull.Value

                    oRwNew.Item("cu_htotlordo") = nHtotlordo
                    oRwNew.Item("cu_hnonsogg") = nHnonsogg
                    oRwNew.Item("cu_hcodice") = 0

                    oRwNew.Item("cu_haltrinonsogg") = nHaltrinonsogg
                    oRwNew.Item("cu_himpon") = nHimpon
                    oRwNew.Item("cu_hritacc") = nHritacc
                    oRwNew.Item("cu_hritimp") = 0
                    oRwNew.Item("cu_hritsosp") = nHritsosp

                    oRwNew.Item("cu_haddregacc") = 0
                    oRwNew.Item("cu_haddregimp") = nHaddregimp
                    oRwNew.Item("cu_haddregsosp") = nHaddregsosp

                    oRwNew.Item("cu_haddcomacc") = 0
                    oRwNew.Item("cu_haddcomimp") = 0
                    oRwNew.Item("cu_haddcomsosp") = 0

                    oRwNew.Item("cu_himponprec") = nHimponprec
                    oRwNew.Item("cu_hritprec") = nHritprec
                    oRwNew.Item("cu_hprritenutdit") = nHprritenutdit
                    oRwNew.Item("cu_hprritenutper") = nHprritenutper
                    oRwNew.Item("cu_hsperimb") = 0
                    oRwNew.Item("cu_hritrimb") = 0

                    oRwNew.Item("cu_hcfentreprev") = DBNull.Value
                    oRwNew.Item("cu_hentreprev") = DBNull.Value
                    oRwNew.Item("cu_hcodenteprev") = "A"
                    oRwNew.Item("cu_hcodiceazienda") = DBNull.Value
                    oRwNew.Item("cu_hcategoria") = " "

                    oRwNew.Item("cu_haltricontrib") = "N"
                    oRwNew.Item("cu_himpaltricontrib") = 0
                    oRwNew.Item("cu_hcontribdovuti") = 0
                    oRwNew.Item("cu_hcontribversati") = 0

                    oRwNew.Item("cu_hsommefallimento") = 0
                    oRwNew.Item("cu_hsommecuratore") = 0

                    oRwNew.Item("cu_hcfaltrisogg") = DBNull.Value
                    oRwNew.Item("cu_himponibaltrisogg") = 0
                    oRwNew.Item("cu_hritaccaltrisogg") = 0
                    oRwNew.Item("cu_hritimpaltrisogg") = 0
                    oRwNew.Item("cu_hritsospaltrisogg") = 0

                    oRwNew.Item("cu_haddregaccaltri") = 0
                    oRwNew.Item("cu_haddregimpaltri") = 0
                    oRwNew.Item("cu_haddregsospaltri") = 0

                    oRwNew.Item("cu_haddcomaccaltri") = 0
                    oRwNew.Item("cu_haddcomimpaltri") = 0
                    oRwNew.Item("cu_haddcomsospaltri") = 0

                    oRwNew.Item("cu_hcfpartauton") = DBNull.Value
                    oRwNew.Item("cu_hcfpartpressoterzi") = DBNull.Value
                    oRwNew.Item("cu_hcfpartesproprio") = DBNull.Value
                    oRwNew.Item("cu_hcfdebitoreprinc1") = DBNull.Value

                    oRwNew.Item("cu_hsommeerogate1") = 0
                    oRwNew.Item("cu_hritenuteoperate1") = 0
                    oRwNew.Item("cu_hritnonoperate1") = "N"


                    oRwNew.Item("cu_hcfdebitoreprinc2") = DBNull.Value
                    oRwNew.Item("cu_hsommeerogate2") = 0
                    oRwNew.Item("cu_hritenuteoperate2") = 0
                    oRwNew.Item("cu_hritnonoperate2") = "N"

                    oRwNew.Item("cu_hsommecorrespr") = 0
                    oRwNew.Item("cu_hritenoperespr") = 0

                    oRwNew.Item("cu_hindensommecorr") = 0
                    oRwNew.Item("cu_hindenritenutop") = 0
                    oRwNew.Item("cu_hindenessomme") = 0
                    oRwNew.Item("cu_hindenesritenute") = 0

                    oRwNew.Item("cu_haltreindennsomme") = 0
                    oRwNew.Item("cu_haltreindennritenute") = 0

                    rblRtpDatiCert.AcceptChanges()

' Jump target for a payee whose amounts could not be read. Control goes straight on to the next
' payee.
NextConta2:
                Next


                ' Empties the payee table before the next payment's SelezionaAnagrafiche call
                ' fills it again.
                RsPercip.Clear()
                RsPercip.Dispose()
            Next

            ' The payment table is emptied here because ControlloPagamentoPostEstrazione reuses it
            ' to return the payments with a competence year mismatch.
            RsAnagrafSogg.Clear()
            RsAnagrafSogg.Dispose()


            '******************* CONTROLLO SULLA DATA DI PAGAMENTO ************************


            'controllo relativo alla data di pagamento, verifico se la data di pagamento è compresa nel intervallo di competenza
            'altrimenti lo segnalo
            If oCldM770.ControlloPagamentoPostEstrazione(strDittaCorrente, nAnno, bAgenti, bProfess, RsAnagrafSogg) Then
                Dim bPagEsclusi As Boolean = False
                Dim bPagNonComp As Boolean = False
                Dim oRwX As DataRow

                LogWrite("", True)
                LogWrite(oApp.Tr(Me, 130688114476678781, "Esistono dei pagamenti con anno competenza certificazione diversa da data pagamento:"), True)
                For nConta = 0 To RsAnagrafSogg.Rows.Count - 1
                    oRwX = RsAnagrafSogg.Rows(nConta)

                    ' A sub-heading is printed for the first row and whenever rtp_7annoc differs
                    ' from the previous row. "Excluded" is used when the year is below nAnno and
                    ' "included" otherwise. The flags let each heading appear at most once. For
                    ' example, years one below nAnno, then one above, then one below give the
                    ' excluded heading, then the included heading, and no third heading.
                    If nConta = 0 Then
                        If NTSCInt(RsAnagrafSogg.Rows(nConta).Item("rtp_7annoc")) < nAnno Then

                            If Not bPagEsclusi Then
                                LogWrite("", True)
                                LogWrite(oApp.Tr(Me, 130688926812905376, "Pagamenti esclusi dall'estrazione ma con data pagamento compresa nel '|" & nAnno.ToString & "|'"), True)
                            End If

                            bPagEsclusi = True
                        Else

                            If Not bPagNonComp Then
                                LogWrite("", True)

                                LogWrite(oApp.Tr(Me, 130688927977461675, "Pagamenti inclusi nell'estrazione ma con data pagamento non compresa nel '|" & nAnno.ToString & "|'"), True)
                            End If
                            bPagNonComp = True

                        End If

                    Else

                        If NTSCInt(RsAnagrafSogg.Rows(nConta).Item("rtp_7annoc")) <> NTSCInt(RsAnagrafSogg.Rows(nConta - 1).Item("rtp_7annoc")) Then
                            'vuol dire che il pagamento è stato splittato in più progressivi
                            If NTSCInt(RsAnagrafSogg.Rows(nConta).Item("rtp_7annoc")) < nAnno Then

                                If Not bPagEsclusi Then
                                    LogWrite("", True)

                                    LogWrite(oApp.Tr(Me, 130688930187209111, "Pagamenti esclusi dall'estrazione ma con data pagamento compresa nel '|" & nAnno.ToString & "|'"), True)
                                End If

                                bPagEsclusi = True
                            Else

                                If Not bPagNonComp Then
                                    LogWrite("", True)

                                    LogWrite(oApp.Tr(Me, 130688930208655392, "Pagamenti inclusi nell'estrazione ma con data pagamento non compresa nel '|" & nAnno.ToString & "|'"), True)
                                End If
                                bPagNonComp = True

                            End If
                        End If
                    End If

                    ' One log line per mismatched payment. The payee description appears only when
                    ' non-blank, and the account appears only when non-zero.
                    LogWrite(oApp.Tr(Me, 130688115066349861, "Progressivo: |" & CLN__STD.NTSCStr(oRwX.Item("rtp_progr")) & _
                                     "|, N° rata: |" & CLN__STD.NTSCStr(oRwX.Item("rtp_numrata")) & _
                                     "|, Percipiente: |" & CLN__STD.NTSCStr(oRwX.Item("pe_7codperc")) & _
                                     IIf(CLN__STD.NTSCStr(oRwX.Item("an_descr1")).Trim <> "", " - ", "").ToString & CLN__STD.NTSCStr(oRwX.Item("an_descr1")).Trim & _
                                     "|, " & IIf(CLN__STD.NTSCInt(oRwX.Item("pe_7conto")) <> 0, "Conto: |" & _
                                                 CLN__STD.NTSCStr(oRwX.Item("pe_7conto")) & "| ", "").ToString & _
                                     "Data pagamento: |" & CLN__STD.NTSCDate(oRwX.Item("rtp_datpag")).ToShortDateString & _
                                     "|, Anno competenza certificazione: |" & _
                                     CLN__STD.NTSCStr(oRwX.Item("rtp_7annoc")) & "|"), True)
                Next
                LogWrite("", True)

            End If

            RsAnagrafSogg.Clear()
            RsAnagrafSogg.Dispose()

            ' Catches rows whose payee code stayed null as well as any stored as an empty string.
            oRw = rblRtpDatiCert.Select("cu_dcodfisdip IS NULL OR cu_dcodfisdip = ''")

            ' Any such row cancels the run: the accounts are logged and False is returned, and
            ' nothing is inserted.
            If oRw.Length <> 0 Then

                LogWrite(oApp.Tr(Me, 130682302814013046, "I seguenti Conti estratti, non posseggono Codice Fiscale/Partita"), True)

                For nConta = 0 To oRw.Length - 1

                    With oRw(nConta)

                        LogWrite(oApp.Tr(Me, 130682305885261786, "     Conto N°|" & CLN__STD.NTSCStr(.Item("cu_dconto")) & "|"), True)

                    End With
                Next

                LogWrite("", False)
                LogWrite(oApp.Tr(Me, 130682306851469476, "Elaborazione Certificazione Unica annullata"), True)
                LogWrite("STOP", False)

                Return False
            End If

            ' All rows carry the same id from the start, so checking the first row is enough. If
            ' the value now returned is greater, every row takes it; for example, rows stamped 5
            ' become 6.
            If rblRtpDatiCert.Rows.Count > 0 Then

                nIDElab = oCldM770.RitornaUltimoIDElab(strDittaCorrente)

                If CLN__STD.NTSCInt(rblRtpDatiCert.Rows.Item(0).Item("cu_idelab")) < nIDElab Then
                    For nCont2 = 0 To rblRtpDatiCert.Rows.Count - 1
                        rblRtpDatiCert.Rows(nCont2).Item("cu_idelab") = nIDElab
                    Next
                    rblRtpDatiCert.AcceptChanges()
                End If
            End If
            LogWrite("--------------------------------------------------------------------", False)
            LogWrite(oApp.Tr(Me, 130670190177732438, "Certificazione Unica N°|" & nIDElab.ToString & "|"), False)
            LogWrite("STOP", False)

            ' lSeceIDElab is updated only after a successful insert. On failure it keeps its
            ' previous value.
            If oCldM770.InserisciDatiCertificazioneUnica(rblRtpDatiCert) = False Then
                Return False
            Else
                lSeceIDElab = nIDElab
                Return True
            End If

        Catch ex As Exception

            ' GestErrorCallThrow decides whether the error is rethrown as an NTSException or
            ' reported through a remote event with False returned.
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False

            End If
        Finally
            ' Runs on every exit, including the early returns, so all working tables are released.
            ' STOP is written whenever bFileAperto is still set at that point.
            RsAnagrafSogg.Clear()
            RsAnagrafSogg.Dispose()
            rblRtpDatiCert.Clear()
            rblRtpDatiCert.Dispose()
            RsPercip.Clear()
            RsPercip.Dispose()
            RsAzi.Clear()
            RsAzi.Dispose()
            rsAnagraf.Clear()
            rsAnagraf.Dispose()
            If bFileAperto Then LogWrite("STOP", False)
        End Try
    End Function

End Class
