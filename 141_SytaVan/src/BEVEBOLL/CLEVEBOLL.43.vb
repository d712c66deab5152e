' Adds rows to the document body table dttCorp from a single source movement row of a prelievo or
' reso note. The routine first picks the warehouses, the causals, the residual quantity and
' packages, the VAT code and the price. It then appends body rows, calling
' ScriviRigaNota_InsertInto, ScriviRigaNota_SalvaRiga and ScriviRigaNota_InsertMatricole in that
' order for each row. When a conto lavoro warehouse applies, the quantity is split across balance
' rows, one body row per balance, and any uncovered remainder becomes one more row. Header data
' comes from dttET, and the flags bKitDaOrdini and bInImportRigheNota are shared with the rest of
' the class.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region "Righe Corpo Documento - Movimenti Magazzino"

    ''' <summary>
    ''' Returns True once the rows are written. It returns False when the source line is already in
    ''' evasion, a unit conversion fails or a helper fails. After an exception handled in Catch,
    ''' nothing reaches a Return, so the function yields the Boolean default, False.
    ''' </summary>
    Public Overridable Function ScriviRigaNota(ByRef dttCorp As DataTable, _
                                               ByRef dtrMovprb As DataRow, ByRef dtrMovprbTc As DataRow(), _
                                               ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, ByVal dScPag As Decimal, _
                                               ByVal nMagClav As Integer, _
                                               ByVal bContoLavoroAttivo As Boolean, _
                                               ByVal dQuaDaEva As Decimal, _
                                               ByVal strFlevasDaeva As String, ByVal strFlevasDaevaPRB As String, _
                                               ByVal bTuttoIlResiduo As Boolean, ByVal dtTSMovord As Date, _
                                               ByVal nCodeseNota As Integer, ByRef dtrSelord As DataRow, _
                                               Optional ByVal bDocumentoU As Boolean = False, Optional ByVal lRifRigaT As Integer = 0, Optional ByVal dQuantDaEva_TC() As Decimal = Nothing) As Boolean
        'Routine di Scrittura delle Righe Note di Prelievo\Reso
        Dim oRigWr As DataRow

        ' Starts as the header document type and is replaced by "U" when bDocumentoU is set.
        Dim TipoRork     As String = dttET.Rows(0).Item("et_tipork").ToString
        Dim nMagNP       As Integer
        Dim nMag2NP      As Integer
        Dim nCauNP       As Integer
        Dim dtCaumNP     As New DataTable
        Dim strGbCau     As String = ""
        Dim nCauNPC      As Integer
        Dim lSalCon      As String
        Dim lEvas        As String
        Dim dtrSaldOrd   As DataTable = Nothing
        ' Number of order-linked note rows tolerated before the order line is treated as still
        ' open: 1 for a new document, otherwise 0, and raised to 1 below in one case.
        Dim Z1           As Integer = 0
        Dim strMsg       As String = ""
        Dim bSalvatoRigaDaEvaso As Boolean = False
        Dim bSalvatoRigaTcDaEvaso As Boolean = False
        Dim nCodeseNotaRiga As Integer = 0
        Dim dtSaldClav   As New DataTable
        Dim nGG As Integer = 0
        Dim nNN As Integer = 0
        Dim strCausCessionePF As String = ""
        Dim dPrezzo As Decimal
        Dim dPrezzoV As Decimal

        ' The Q/C pair is the quantity and packages written on the current body row; the pair
        ' ending in 0 is what is still left to allocate across conto lavoro balances.
        Dim decresiduoQInEvas As Decimal = 0
        Dim decresiduoCInEvas As Decimal = 0
        Dim decresiduoQInEvas0 As Decimal = 0
        Dim decresiduoCInEvas0 As Decimal = 0

        Try
            Dim oOut As Object = Nothing
            ' Arguments are packed in declaration order, so indexes 0, 1, 2 and 14 below match the
            ' ByRef parameters dttCorp, dtrMovprb, dtrMovprbTc and dtrSelord.
            Dim oParam As New ArrayList(New Object() {dttCorp, dtrMovprb, dtrMovprbTc, dSc1, dSc2, dScPag, nMagClav, bContoLavoroAttivo, dQuaDaEva, strFlevasDaeva, strFlevasDaevaPRB, bTuttoIlResiduo, dtTSMovord, nCodeseNota, dtrSelord, bDocumentoU, lRifRigaT, dQuantDaEva_TC})
            ' When a custom class handles this method, its ByRef values are copied back and its
            ' result is returned, so none of the standard logic runs.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oOut) Then
                dttCorp = CType(oParam(0), DataTable)
                dtrMovprb = CType(oParam(1), DataRow)
                dtrMovprbTc = CType(oParam(2), DataRow())
                dtrSelord = CType(oParam(14), DataRow)
                Return CBool(oOut)
            End If

            If bDocumentoU Then
                TipoRork = "U"
            End If
            With dtrMovprb
                'Lettura Informazione per Magazzino e Causale Scarico o Maga- 
                'zzino e Causale di Carico
                If bDocumentoU Then
                    ' In both branches nMagNP ends equal to the row's mm_magaz. For example,
                    ' mm_magaz 3 with et_magimp 3 gives 3, and mm_magaz 5 gives 5.
                    If NTSCInt(.Item("mm_magaz")) = NTSCInt(dttET.Rows(0).Item("et_magimp")) Then
                        nMagNP = NTSCInt(dttET.Rows(0).Item("et_magimp"))
                    Else
                        nMagNP = NTSCInt(.Item("mm_magaz"))
                    End If
                    nMag2NP = 0
                    ' U documents take the causal from header et_causcap and have no second
                    ' warehouse or second causal; no TABCAUM lookup is made, so strGbCau stays "".
                    nCauNP = NTSCInt(dttET.Rows(0).Item("et_causcap"))
                    nCauNPC = 0
                Else
                    ' Either the source row's own warehouses are kept, or both are taken from the
                    ' header.
                    If bMantieniMagRigheOrdine Then
                        nMagNP = NTSCInt(.Item("mm_magaz"))
                        nMag2NP = NTSCInt(.Item("mm_magaz2"))
                    Else
                        nMagNP = NTSCInt(dttET.Rows(0).Item("et_magaz"))
                        nMag2NP = NTSCInt(dttET.Rows(0).Item("et_magaz2"))
                    End If
                    If bMantieniCausaliRigheNota Then
                        nCauNP = NTSCInt(.Item("mm_causale"))
                        nCauNPC = NTSCInt(.Item("mm_causale2"))
                    Else
                        nCauNP = NTSCInt(dttET.Rows(0).Item("et_causale"))
                    End If
                    ' Reads the causal from TABCAUM. tb_causec supplies the linked causal, and
                    ' tb_testci is folded: A or B gives A, D or E gives D, blank stays blank, and
                    ' any other value leaves strGbCau as "".
                    oCldBoll.ValCodiceDb(nCauNP.ToString, strDittaCorrente, "TABCAUM", "N", "", dtCaumNP, "", "", "")
                    If dtCaumNP.Rows.Count > 0 Then
                        If Not bMantieniCausaliRigheNota Then
                            nCauNPC = NTSCInt(dtCaumNP.Rows(0).Item("tb_causec"))
                        End If
                        Select Case dtCaumNP.Rows(0).Item("tb_testci").ToString()
                            Case " "
                                strGbCau = " "
                            Case "A", "B"
                                strGbCau = "A"
                            Case "D", "E"
                                strGbCau = "D"
                        End Select
                    Else
                        ' An unknown causal gets a blank type and no linked causal.
                        strGbCau = " "
                        nCauNPC = 0
                    End If
                    dtCaumNP.Clear()
                    ' Reapplied because the not-found branch above may have zeroed nCauNPC even
                    ' when row causals are to be kept.
                    If bMantieniCausaliRigheNota Then
                        nCauNPC = NTSCInt(.Item("mm_causale2"))
                    End If
                End If
                '
                'Lettura Informazioni sul Residuo da Inserire nella Nota di 
                'Prelievo
                If bTuttoIlResiduo Then
                    ' Residual is ordered minus already evaded, using the npr fields for type W
                    ' and the inar fields for type ")". Example: mm_quant 10 with mm_nprquaeva 4
                    ' gives 6. For any other type both residuals stay 0.
                    If NTSCStr(.Item("mm_tipork")) = "W" Then
                        decresiduoQInEvas = NTSCDec(.Item("mm_quant")) - NTSCDec(.Item("mm_nprquaeva"))
                        decresiduoCInEvas = NTSCDec(.Item("mm_colli")) - NTSCDec(.Item("mm_nprcoleva"))
                    ElseIf NTSCStr(.Item("mm_tipork")) = ")" Then
                        decresiduoQInEvas = NTSCDec(.Item("mm_quant")) - NTSCDec(.Item("mm_inarquaeva"))
                        decresiduoCInEvas = NTSCDec(.Item("mm_colli")) - NTSCDec(.Item("mm_inarcoleva"))
                    End If
                    lEvas = "S"
                    Z1 = 0
                    ' A new document expects one matching row, presumably the one being built, so
                    ' the threshold becomes 1.
                    If bNew Then Z1 = 1
                    If bDocumentoU Then
                        lSalCon = strFlevasDaeva
                    Else
                        'lettura righe corpo originale
                        If NTSCInt(.Item("mm_ornum")) = 0 Then
                            ' Without an order reference, the row's own saldo flag is used as it
                            ' is.
                            lSalCon = .Item("mm_salcon").ToString
                        Else
                            ' Loads into dtrSaldOrd the note rows that point at the same order
                            ' line.
                            oCldBoll.GetNoteDiPrelievoDaOrdine(strDittaCorrente, NTSCStr(.Item("mm_ortipo")), _
                                                               NTSCInt(.Item("mm_oranno")), NTSCStr(.Item("mm_orserie")), _
                                                               NTSCInt(.Item("mm_ornum")), NTSCInt(.Item("mm_orriga")), dtrSaldOrd)
                            ' When no rows beyond the threshold exist, the row's own saldo flag
                            ' applies.
                            If dtrSaldOrd.Rows.Count = Z1 Then
                                lSalCon = .Item("mm_salcon").ToString
                            Else
' The loop subtracts from each note row the quantity already placed in dttCorp for that same
' note/order line pair. A row that drops to zero or below is deleted, and its S saldo flag moves
' to the first remaining row. Scanning then restarts from the top because the collection has
' changed.
RileggiSaldOrd:
                                For Each oRigWr In dtrSaldOrd.Rows
                                    'Scrostamento Evase
                                    Dim drEvase() As DataRow = dttCorp.Select("ec_nptipo = '" & oRigWr.Item("mm_tipork").ToString & _
                                                                    "' AND ec_npanno = " & oRigWr.Item("mm_anno").ToString & _
                                                                    " AND ec_npserie = '" & oRigWr.Item("mm_serie").ToString & _
                                                                    "' AND ec_npnum = " & oRigWr.Item("mm_numdoc").ToString & _
                                                                    " AND ec_npriga = " & oRigWr.Item("mm_riga").ToString & _
                                                                    " AND ec_ortipo = " & CStrSQL(oRigWr.Item("mm_ortipo")) & _
                                                                    " AND ec_oranno = " & oRigWr.Item("mm_oranno").ToString & _
                                                                    " AND ec_orserie = " & CStrSQL(oRigWr.Item("mm_orserie")) & _
                                                                    " AND ec_ornum = " & oRigWr.Item("mm_ornum").ToString & _
                                                                    " AND ec_orriga = " & oRigWr.Item("mm_orriga").ToString)
                                    If drEvase.Length > 0 Then
                                        For Z2 As Integer = 0 To drEvase.Length - 1
                                            ' Type ")" subtracts ec_inarqtadis and the other types
                                            ' subtract ec_npqtadis. Example: mm_quant 10 with
                                            ' matches of 3 and 7 leaves 0, so the row is removed.
                                            If oRigWr.Item("mm_tipork").ToString = ")" Then
                                                oRigWr("mm_quant") = NTSCDec(oRigWr("mm_quant")) - NTSCDec(drEvase(Z2)("ec_inarqtadis"))
                                            Else
                                                oRigWr("mm_quant") = NTSCDec(oRigWr("mm_quant")) - NTSCDec(drEvase(Z2)("ec_npqtadis"))
                                            End If
                                        Next
                                        If Not (NTSCDec(oRigWr("mm_quant")) > 0) Then
                                            Dim bEsciCon As Boolean = False
                                            If NTSCStr(oRigWr("mm_salcon")) = "S" Then
                                                bEsciCon = True
                                            End If
                                            oRigWr.Delete()
                                            dtrSaldOrd.AcceptChanges()
                                            If bEsciCon Then
                                                If dtrSaldOrd.Rows.Count > 0 Then
                                                    dtrSaldOrd.Rows(0).Item("mm_salcon") = "S"
                                                    dtrSaldOrd.AcceptChanges()
                                                End If
                                            End If
                                            If Not bNew Then
                                                ' For an existing document, once a single row is
                                                ' left the threshold becomes 1, so that row alone
                                                ' does not count as open.
                                                If dtrSaldOrd.Rows.Count = 1 Then Z1 = 1
                                            End If
                                            GoTo RileggiSaldOrd
                                        End If
                                    End If
                                Next
                                dtrSaldOrd.AcceptChanges()
                                'lettura righe in evasione per il residuo documento per poter ripartire correttamente il residuo da lasciare in bolla
                                'SERVE ad esempio quando in bolla uscita ho piu articoli da una stessa Or, decrementandolo solo della quantita evasa
                                ' se non facevo questa ripartizione sulla riga di OR potevo andare in negativo mandando a zero l'OR

                                If dtrSaldOrd.Select("xx_evaso = 'N'").Length > Z1 Then
                                    lSalCon = "C"
                                Else
                                    If dtrSaldOrd.Select("xx_evaso = 'S' AND mm_salcon = 'S'").Length > 0 Or NTSCStr(.Item("mm_salcon")) = "S" Then
                                        lSalCon = "S"
                                    Else
                                        lSalCon = "C"
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Partial evasion takes the caller's quantity, and packages are derived from
                    ' it.
                    decresiduoQInEvas = dQuaDaEva
                    'Se non carica la x sulla riga del documento articoli che non hanno colli la qtAcolleg on dev essere conteggiata
                    If NTSCDec(.Item("mm_colli")) = 0 And .Item("mm_ump").ToString = .Item("mm_unmis").ToString Then
                        decresiduoCInEvas = 0
                    Else
                        ' Converts the quantity into packages in mm_unmis, rounded to that unit's
                        ' decimals. On failure any message is raised and the routine stops with
                        ' False.
                        If Not oCleComm.ConvQuantUM(strDittaCorrente, .Item("mm_codart").ToString, _
                                                 .Item("mm_ump").ToString, decresiduoQInEvas, _
                                                 NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                 .Item("mm_unmis").ToString, _
                                                 decresiduoCInEvas, strMsg, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_unmis").ToString), _
                                                  ".", ".", -1, ".", -1, ".", ".") Then
                            If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                            Return False
                        End If
                    End If
                    ' Evasion and saldo flags come directly from the caller on this path.
                    lEvas = strFlevasDaevaPRB
                    lSalCon = strFlevasDaeva
                End If
                '
                'Scritura dei Movimenti SQL Sul Corpo Documento
                If nModifColliSuQuant = -1 OrElse (nModifColliSuQuant = 1 AndAlso .Item("mm_ump").ToString <> .Item("mm_unmis").ToString) And .Item("mm_unmis").ToString <> " " Then
                    If Not oCleComm.ConvQuantUM(strDittaCorrente, .Item("mm_codart").ToString, _
                                                 .Item("mm_ump").ToString, decresiduoQInEvas, _
                                                 NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                 .Item("mm_unmis").ToString, _
                                                 decresiduoCInEvas, strMsg, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_unmis").ToString), _
                                                  ".", ".", -1, ".", -1, ".", ".") Then
                        If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                        Return False
                    End If
                Else
                    ' For -2, packages are converted at 3 decimals and rounded up to the unit's
                    ' decimals. Example: 1 decimal turns 2.34 into 24/10 = 2.4. The result is
                    ' written to mm_colli and the quantity is rebuilt from it.
                    If nModifColliSuQuant = -2 Then
                        Dim nDecimaliColli As Integer = NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_unmis").ToString)
                        Dim strMsgPiuUM As String = ""
                        If Not oCleComm.ConvQuantUM(strDittaCorrente, .Item("mm_codart").ToString, _
                                                     .Item("mm_ump").ToString, decresiduoQInEvas, _
                                                     NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                     .Item("mm_unmis").ToString, _
                                                     decresiduoCInEvas, strMsg, 3, _
                                                      ".", ".", -1, ".", -1, ".", ".") Then
                            If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                            Return False
                        End If

                        decresiduoCInEvas = Decimal.Ceiling(decresiduoCInEvas * NTSCDec(10 ^ nDecimaliColli))
                        decresiduoCInEvas = decresiduoCInEvas / NTSCDec(10 ^ nDecimaliColli)
                        If decresiduoCInEvas <> NTSCDec(.Item("mm_colli")) Then
                            .Item("mm_colli") = decresiduoCInEvas
                        End If
                        ' mm_quant is overwritten only when the back-conversion succeeds; a
                        ' failure leaves it unchanged and does not stop the routine.
                        If oCleComm.ConvQuantUMP(strDittaCorrente, .Item("mm_codart").ToString, _
                                                     .Item("mm_unmis").ToString, NTSCDec(.Item("mm_colli")), _
                                                     NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                      decresiduoQInEvas, False, strMsgPiuUM, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_ump").ToString), _
                                                  ".", ".", -1, ".", -1, ".", ".") Then
                            .Item("mm_quant") = decresiduoQInEvas
                        End If
                    End If
                End If
                ' Unless the row's code is always kept, the row code is used when the note's VAT
                ' code matches the header. Otherwise the order of choice is the article's
                ' reverse-charge code for customers flagged an_clirevc S, then the header code if
                ' positive, then the article code.
                If Not bRiportaCodeseInEvasione Then
                    'Lettura Codice IVA
                    If nCodeseNota = NTSCInt(dttET.Rows(0).Item("et_codese")) Then
                        nCodeseNotaRiga = NTSCInt(.Item("mm_codiva"))
                    Else
                        If NTSCInt(.Item("ar_codivarevc")) > 0 AndAlso NTSCStr(dttEt_conto.Rows(0).Item("an_clirevc")) = "S" Then
                            nCodeseNotaRiga = NTSCInt(.Item("ar_codivarevc"))
                        ElseIf NTSCInt(dttET.Rows(0).Item("et_codese")) > 0 Then
                            nCodeseNotaRiga = NTSCInt(dttET.Rows(0).Item("et_codese"))
                        Else
                            nCodeseNotaRiga = NTSCInt(.Item("ar_codiva"))
                        End If
                    End If
                Else
                    nCodeseNotaRiga = NTSCInt(.Item("mm_codiva"))
                End If
                'Lettura Prezzi
                dPrezzo = NTSCDec(.Item("mm_prezzo"))
                dPrezzoV = NTSCDec(.Item("mm_prezvalc"))
                ' For a non-zero header currency, the price is recomputed from the currency price
                ' using the header currency, document date and exchange rate.
                If NTSCDec(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                    dPrezzo = oCldDocu.ConvImpValuta(strDittaCorrente, True, _
                                                     NTSCDec(.Item("mm_prezvalc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), _
                                                     NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                End If
            End With


            ' A single direct row is written when there is no conto lavoro warehouse, it differs
            ' from the row warehouse, the article code is "D" or "M", or either manual conto
            ' lavoro flag is set. Otherwise the quantity is split across conto lavoro balances.
            If nMagClav = 0 Or (nMagClav <> 0 And nMagClav <> nMagNP) _
                Or dtrMovprb("mm_codart").ToString = "D" Or dtrMovprb("mm_codart").ToString = "M" Or bRifClavManuale Or bClavMan Then
                With dtrMovprb
                    'controllo se l'evasione della riga che sto tentando di prendere la rientro in una riga già evasa o meno
                    If NTSCStr(.Item("mm_ortipo")) <> "Y" Then
                        If dttCorp.Select("ec_nptipo = '" & .Item("mm_tipork").ToString & _
                                   "' AND ec_npanno = " & .Item("mm_anno").ToString & _
                                   " AND ec_npserie = '" & .Item("mm_serie").ToString & _
                                   "' AND ec_npnum = " & .Item("mm_numdoc").ToString & _
                                   " AND ec_npriga = " & .Item("mm_riga").ToString & _
                                   " AND ec_ortipo = " & CStrSQL(.Item("mm_ortipo")) & _
                                   " AND ec_oranno = " & .Item("mm_oranno").ToString & _
                                   " AND ec_orserie = " & CStrSQL(.Item("mm_orserie")) & _
                                   " AND ec_ornum = " & .Item("mm_ornum").ToString & _
                                   " AND ec_orriga = " & .Item("mm_orriga").ToString).Length > 0 Then
                            Return False
                        End If
                    End If
                End With
                If dtrMovprb("mm_flkit").ToString = "A" Or dtrMovprb("mm_flkit").ToString = "S" Then bKitDaOrdini = True
                bInImportRigheNota = True
                ' An empty row is appended first because InsertInto fills the last row. The flag
                ' lets Catch remove that row if anything fails afterwards.
                dttCorp.Rows.Add(dttCorp.NewRow)
                bSalvatoRigaDaEvaso = True
                'Scrittura Riga Tabella
                If Not ScriviRigaNota_InsertInto(dttCorp, dtrMovprb, bDocumentoU, lSalCon, lEvas, nCauNP, nCauNPC, nMagNP, nMag2NP, lRifRigaT, nCodeseNotaRiga, decresiduoCInEvas, decresiduoQInEvas, dPrezzo, dPrezzoV) Then
                    Return False
                End If
                ' The flag passed here is the one Catch checks before deleting the last dttECTC
                ' row.
                If Not ScriviRigaNota_SalvaRiga(bDocumentoU, dtrMovprb, dttCorp, dtrMovprbTc, bSalvatoRigaTcDaEvaso, dtrSelord, dQuantDaEva_TC) Then
                    Return False
                End If
                ' Serial numbers are attached to the body row just written.
                ScriviRigaNota_InsertMatricole(dttCorp.Rows(dttCorp.Rows.Count - 1))
            Else
                ' The full residual becomes the amount still to allocate over the balance rows.
                decresiduoQInEvas0 = decresiduoQInEvas
                decresiduoCInEvas0 = decresiduoCInEvas
                'NEL CASO UN ARTICOLO EVASO AVESSE PIU'LOTTI NEL CARICO DI UN C/L
                If bContoLavoroAttivo Then
                    If Not ApriSaldiClavProd(dttET.Rows(0), NTSCStr(dtrMovprb("mm_codart")), NTSCInt(dtrMovprb("mm_fase")), _
                                             nMagClav, dtSaldClav) Then GoTo ScriviResiduo
                Else
                    If bInCreazioneDaAvex Then GoTo ScriviResiduo
                    If Not ApriSaldiClavEx(dttET.Rows(0), NTSCStr(dtrMovprb("mm_codart")), NTSCInt(dtrMovprb("mm_fase")), _
                                             nMagClav, dtSaldClav, NTSCInt(dtrMovprb("mm_commeca")), bTMclav, lTmNumIT, False, NTSCInt(dtrMovprb("mm_lotto"))) Then GoTo ScriviResiduo
                End If
                With dtrMovprb
                    strCausCessionePF = NTSCStr(dtrMovprb("mm_unmis"))
                    nGG = 0
                    ' Each balance row takes as much as it can. Example: remaining 10 with
                    ' balances 6 and 8 writes rows of 6 and 4. With balances 6 and 3 it writes 6
                    ' and 3, leaving 1 for ScriviResiduo.
                    Do While nGG < dtSaldClav.Rows.Count And decresiduoQInEvas0 <> 0
                        strCausCessionePF = NTSCStr(.Item("mm_unmis"))
                        If NTSCDec(dtSaldClav.Rows(nGG).Item("Saldo")) >= decresiduoQInEvas0 Then
                            decresiduoQInEvas = decresiduoQInEvas0
                            decresiduoCInEvas = decresiduoCInEvas0
                            decresiduoQInEvas0 = 0
                            decresiduoCInEvas0 = 0
                        Else
                            decresiduoQInEvas = NTSCDec(dtSaldClav.Rows(nGG).Item("Saldo"))

                            decresiduoQInEvas0 = decresiduoQInEvas0 - decresiduoQInEvas
                            ' Packages are recomputed both for this row's part and for what
                            ' remains, so the two stay in proportion to their quantities.
                            If Not oCleComm.ConvQuantUM(strDittaCorrente, .Item("mm_codart").ToString, _
                                                     .Item("mm_ump").ToString, decresiduoQInEvas, _
                                                     NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                     .Item("mm_unmis").ToString, _
                                                     decresiduoCInEvas, strMsg, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_unmis").ToString), _
                                                      ".", ".", -1, ".", -1, ".", ".") Then
                                If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                                Return False
                            End If
                            If Not oCleComm.ConvQuantUM(strDittaCorrente, .Item("mm_codart").ToString, _
                                                     .Item("mm_ump").ToString, decresiduoQInEvas0, _
                                                     NTSCDec(.Item("mm_misura1")), NTSCDec(.Item("mm_misura2")), NTSCDec(.Item("mm_misura3")), _
                                                     .Item("mm_unmis").ToString, _
                                                     decresiduoCInEvas0, strMsg, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mm_unmis").ToString), _
                                                      ".", ".", -1, ".", -1, ".", ".") Then
                                If strMsg <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                                Return False
                            End If
                        End If
                        ' Negative packages from the conversion are clamped to 0 before the row is
                        ' written.
                        If decresiduoCInEvas < 0 Then decresiduoCInEvas = 0

                        If .Item("mm_flkit").ToString = "A" Or .Item("mm_flkit").ToString = "S" Then bKitDaOrdini = True
                        'INIZIO CREAZIONE DETTAGLIO EVASO SU LOTTI
                        nNN = NTSCInt(.Item("mm_lotto"))
                        If NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno")) <> 0 AndAlso bNonRiportareLottiDaCLav = False Then
                            If nNN = 0 Then
                                nNN = LeggiLottoRiga(NTSCStr(dtSaldClav.Rows(nGG).Item("mm_cltipo")), NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno")), _
                                                      NTSCStr(dtSaldClav.Rows(nGG).Item("mm_clserie")), NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clnum")), _
                                                      NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clriga")))
                            End If
                        End If
                        bInImportRigheNota = True
                        dttCorp.Rows.Add(dttCorp.NewRow)
                        bSalvatoRigaDaEvaso = True
                        'Scrittura Riga Tabella
                        If Not ScriviRigaNota_InsertInto(dttCorp, dtrMovprb, bDocumentoU, lSalCon, lEvas, nCauNP, nCauNPC, nMagNP, nMag2NP, lRifRigaT, nCodeseNotaRiga, decresiduoCInEvas, decresiduoQInEvas, dPrezzo, dPrezzoV) Then
                            Return False
                        End If
                        ' Fills the row just inserted with the lot, the optional order from the
                        ' conto lavoro line when the row has none, and the line reference. Active
                        ' conto lavoro uses the ec_cc fields and the other case uses the ec_cl
                        ' fields.
                        With dttCorp.Rows(dttCorp.Rows.Count - 1)
                            .Item("ec_lotto") = nNN
                            If NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno")) <> 0 AndAlso bRiportaCommDaCaricoCLAV Then
                                If NTSCInt(.Item("ec_commeca")) = 0 Then
                                    Dim strSubCo As String = ""
                                    .Item("ec_commeca") = LeggiCommessaRiga(NTSCStr(dtSaldClav.Rows(nGG).Item("mm_cltipo")), NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno")), _
                                                          NTSCStr(dtSaldClav.Rows(nGG).Item("mm_clserie")), NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clnum")), _
                                                          NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clriga")), strSubCo)
                                    .Item("ec_subcommeca") = strSubCo
                                End If
                            End If
                            If bContoLavoroAttivo Then
                                .Item("ec_cctipo") = dtSaldClav.Rows(nGG).Item("mm_cltipo")
                                .Item("ec_ccanno") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno"))
                                .Item("ec_ccserie") = dtSaldClav.Rows(nGG).Item("mm_clserie")
                                .Item("ec_ccnum") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clnum"))
                                .Item("ec_ccriga") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clriga"))
                            Else
                                .Item("ec_cltipo") = dtSaldClav.Rows(nGG).Item("mm_cltipo")
                                .Item("ec_clanno") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clanno"))
                                .Item("ec_clserie") = dtSaldClav.Rows(nGG).Item("mm_clserie")
                                .Item("ec_clnum") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clnum"))
                                .Item("ec_clriga") = NTSCInt(dtSaldClav.Rows(nGG).Item("mm_clriga"))
                            End If
                        End With
                        If Not ScriviRigaNota_SalvaRiga(bDocumentoU, dtrMovprb, dttCorp, dtrMovprbTc, bSalvatoRigaTcDaEvaso, dtrSelord, dQuantDaEva_TC) Then
                            Return False
                        End If
                        ScriviRigaNota_InsertMatricole(dttCorp.Rows(dttCorp.Rows.Count - 1))
                        'FINE CREAZIONE DETTAGLIO EVASO SU LOTTI
                        nGG = nGG + 1
                    Loop
                    ' Finally also clears this table, so it is empty on every exit path.
                    dtSaldClav.Clear()
                End With
' Reached either after the loop or by GoTo when no balances could be opened. A non-zero remainder
' raises an info message and becomes one last row.
ScriviResiduo:
                If decresiduoQInEvas0 <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128701995416562500, "Articolo |" & _
                                dtrMovprb.Item("mm_codart").ToString & "|, magazzino |" & _
                                nMagNP.ToString & _
                                "|: non ci sono sufficienti carichi di conto lavorazione nel magazzino indicato. Quantità mancante: |" & _
                                decresiduoQInEvas0.ToString(oApp.FormatQta) & "|")))

                    decresiduoQInEvas = decresiduoQInEvas0
                    decresiduoCInEvas = decresiduoCInEvas0
                    If dtrMovprb.Item("mm_flkit").ToString = "A" Or dtrMovprb.Item("mm_flkit").ToString = "S" Then bKitDaOrdini = True
                    bInImportRigheNota = True

                    dttCorp.Rows.Add(dttCorp.NewRow)
                    bSalvatoRigaDaEvaso = True
                    'Scrittura Riga Tabella
                    If Not ScriviRigaNota_InsertInto(dttCorp, dtrMovprb, bDocumentoU, lSalCon, lEvas, nCauNP, nCauNPC, nMagNP, nMag2NP, lRifRigaT, nCodeseNotaRiga, decresiduoCInEvas, decresiduoQInEvas, dPrezzo, dPrezzoV) Then
                        Return False
                    End If
                    If Not ScriviRigaNota_SalvaRiga(bDocumentoU, dtrMovprb, dttCorp, dtrMovprbTc, bSalvatoRigaTcDaEvaso, dtrSelord, dQuantDaEva_TC) Then
                        Return False
                    End If
                    ScriviRigaNota_InsertMatricole(dttCorp.Rows(dttCorp.Rows.Count - 1))
                End If
            End If

            ' Reset before the success return so this state matches a completed write.
            bSalvatoRigaDaEvaso = False
            Return True
        Catch EH As Exception
            ' Only the last body row is removed; rows written in earlier loop passes remain in
            ' dttCorp.
            If bSalvatoRigaDaEvaso Then
                dttCorp.Rows(dttCorp.Rows.Count - 1).Delete()
            End If
            If bSalvatoRigaTcDaEvaso Then
                dttECTC.Rows(dttECTC.Rows.Count - 1).Delete()
            End If
            CLN__STD.GestErr(EH, Me, "")
        Finally
            ' Resets bInImportRigheNota, which was set True just before each row was added,
            ' whether the routine succeeds or fails.
            dtSaldClav.Clear()
            bInImportRigheNota = False
        End Try
    End Function

#End Region

End Class
