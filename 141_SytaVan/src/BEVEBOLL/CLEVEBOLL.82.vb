' Links the rows of an electronic invoice body (table FEMOVMAG) to open order rows (table MOVORD),
' both read from the DataSet dsOut that Nufe_ApriDatiOrdine fills, and records each chosen pair
' through Nufe_AggiungiRigaCorpo. After an optional yes/no question about older delivery dates,
' each invoice row is tried against a cascade of DataTable.Select filters, from strictest to
' loosest. In each tier the first candidate in mo_datconsor order that is not already linked in
' MOVMAG wins. An optional second pass then offers order rows with equal or greater quantity and
' value for invoice rows still unlinked. When a description match percentage is configured, all
' matching is handed to Nufe_CollegaRigaOrdineCorpo_MatchPercentualeDesccr instead.
Imports SytaVan.CLN__STD
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports SytaVan.CLE__UTIL
Imports System.Text.RegularExpressions

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True when there is nothing to do or matching completes. Returns False when
    ''' Nufe_ApriDatiOrdine or the percentage matcher fails, or when an exception is caught, since
    ''' control then falls through to End Function with the Boolean default. Passing
    ''' bDaAutocollegamento as True forces the run even when nAutoCollegaOrdini_FE is 0. dsOut must
    ''' come back from Nufe_ApriDatiOrdine with the FEMOVMAG, MOVORD and MOVMAG tables, because
    ''' every later step selects from them by name.
    ''' </summary>
    Public Overridable Function Nufe_CollegaRigaOrdineCorpo(ByRef dsOut As DataSet, bDaAutocollegamento As Boolean) As Boolean
        Dim strWhere As String = ""
        Dim strSort As String = ""
        ' Holds the candidate order rows of the current tier; it is overwritten by each Select, so
        ' nothing carries over from one tier or invoice row to the next.
        Dim _oRowsMovOrd() As DataRow = Nothing
        ' Local copy of the day setting, so a YES answer changes only this call and leaves the
        ' field Me.nGiorniConsegnaPrev_FE untouched for later runs.
        Dim nGiorniConsegnaPrev_FE As Integer = Me.nGiorniConsegnaPrev_FE

        Dim bCollegaSconto As Boolean = False

        Try

            ' Without an explicit auto-link request and with the automatic setting at 0 the method
            ' does nothing and reports success, so callers can invoke it unconditionally.
            If bDaAutocollegamento = False AndAlso Me.nAutoCollegaOrdini_FE = 0 Then
                Return True
            End If

            ' The date shown in the question is built from the field, not the local copy: with a
            ' setting of 30 it shows the day 30 days before today.
            Dim args As New NTSEventArgs("MSG_NOYES", Me.oApp.Tr(Me, 132162892384254118, "L'autocollegamento rileverà le righe d'ordine non evase che
coincidono con le righe di fattura elettronica in base a
determinate logiche di corrispondenza.

Si darà priorità alle righe d'ordine con data consegna originaria inferiore.
Considerare anche le righe d'ordine con data consegna originaria antecedente al |" & Today.AddDays(-Me.nGiorniConsegnaPrev_FE) & "|?"))
            ' args.RetValue is read right after this call, so the answer must be placed on args
            ' while the event is handled.
            MyBase.ThrowRemoteEvent(args)

            ' Only the exact text "YES" changes the day count; any other answer keeps the
            ' configured value for the order query.
            If args.RetValue = "YES" Then
                nGiorniConsegnaPrev_FE = -999999999
            End If

            '---------------analizzo corpo fattura---------------------
            If Me.oCldBoll.Nufe_ApriDatiOrdine(Me.strDittaCorrente, Me.dtrNufeFt, NTSCInt(Me.dttET.Rows(0)("et_valuta")), NTSCStr(Me.dttET.Rows(0)("et_scorpo")), Me.bNoEvasioneOrdSospesi, nGiorniConsegnaPrev_FE, dsOut) = False Then Return False
            ' No open order rows means nothing can be linked, which counts as success rather than
            ' failure.
            If dsOut.Tables("MOVORD").Rows.Count = 0 Then Return True

            ' Ascending original delivery date, so within every tier the earliest free order row
            ' is linked first, as the question to the user announces.
            strSort = "mo_datconsor"

            ' A percentage of exactly 0 selects the exact-description cascade below; any other
            ' value goes to the percentage-based matcher in the Else branch.
            If Me.dPercentualeCorrispondenzaDescrizione_FE = 0 Then

                'PRIMO CICLO E' ESEGUITO CON DESCRIZIONE COMPLETA SENZA PERCENTUALE DI MATCH NELLA MATCH DELLA DESCRIZIONE
                For Each _oRow As DataRow In dsOut.Tables("FEMOVMAG").Rows
                    bCollegaSconto = False
                    strWhere = ""
                    ' Tier 1 adds the article code only when the invoice row carries one; without
                    ' a code, tier 1 and tier 2 build the same filter and tier 2 simply repeats
                    ' the search.
                    If NTSCStr(_oRow.Item("xx_fecodart")).Trim() <> "" Then
                        'CODICE ARTICOLO
                        strWhere += String.Format("mo_codart = {0} and ", CStrSQL(NTSCStr(_oRow.Item("xx_fecodart"))))
                    End If
                    'DESCRIZIONE, UNITA di misura e QUANTITA
                    strWhere += String.Format(" mo_descr = {0} and ", CStrSQL(NTSCStr(_oRow.Item("xx_fedesart")).Trim()))
                    ' With a unit, the invoice quantity is compared with mo_colli when the unit
                    ' equals mo_unmis, or with mo_quant when it equals mo_ump. Without a unit,
                    ' take quantity 0 and amount 50: the colli branch fails because mo_colli must
                    ' be nonzero and equal to 0. Rows with mo_quant = 0 match, and because "0 = 0
                    ' and 50 <> 0" is constant true, rows with mo_quant = 1 also match.
                    If NTSCStr(_oRow.Item("xx_feunmis")).Trim() <> "" Then
                        strWhere += String.Format(" ( (mo_unmis = {0} and mo_colli = {1}) ", CStrSQL(NTSCStr(_oRow.Item("xx_feunmis"))), CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                    String.Format("or (mo_ump = {0} and mo_quant = {1})) and ", CStrSQL(NTSCStr(_oRow.Item("xx_feunmis"))), CDblSQL(NTSCDec(_oRow.Item("xx_fequant"))))

                    Else

                        'Quantità nulla collego se:
                        'MO_COLLI <> 0 AND MO_COLLI = XX_FEQUANT OR 
                        'MO_QUANT = XX_FEQUANT OR
                        '(XX_FEQUANT = 0 AND IMPORTO <> 0 AND MO_QUANT = 1)
                        strWhere += String.Format(" ((mo_colli <> 0 and mo_colli = {0}) ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                        String.Format("or mo_quant = {0} ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                        String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                        String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_oRow.Item("xx_feimponib")), NTSCDec(_oRow.Item("xx_feprztot")))))

                    End If
                    'ALIQUOTA IVA
                    strWhere += String.Format(" xx_aliq = {0} and ", CDblSQL(NTSCDec(_oRow.Item("xx_fealiq"))))
                    'CODICE IVA
                    If NTSCInt(_oRow.Item("xx_fecodiva")) <> 0 Then
                        ' A zero VAT code on the invoice row adds no condition, so order rows with
                        ' any VAT code stay eligible.
                        strWhere += String.Format(" mo_codiva = {0} and ", NTSCInt(_oRow.Item("xx_fecodiva")))
                    End If
                    'CONTO DI RICAVO
                    If NTSCInt(_oRow.Item("xx_fecontrop")) <> 0 Then
                        ' Likewise a zero revenue account leaves mo_controp unconstrained.
                        strWhere += String.Format(" mo_controp = {0} and ", NTSCInt(_oRow.Item("xx_fecontrop")))
                    End If
                    'VALORE TOTALE
                    If Me.bNufeFt_IsSemplificata Then
                        ' The value test needs exact equality with the invoice amount after
                        ' ArrDbl(..., 2). That amount is xx_feimponib for a simplified invoice and
                        ' xx_feprztot otherwise. This clause has no trailing "and", so it must
                        ' stay the last one appended.
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feimponib")), 2)))
                    Else
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feprztot")), 2)))
                    End If
                    ' Tier 1 result: order rows meeting every condition built above, sorted by
                    ' mo_datconsor.
                    _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                    If _oRowsMovOrd.Length > 0 Then
                        For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                            ' Skips an order row that MOVMAG already links: a row with the same
                            ' type, year, series, number and line and a non-empty xx_idcoll. This
                            ' stops one order line from being taken twice. If every candidate is
                            ' skipped, the loop ends without GoTo and the next, looser tier is
                            ' tried.
                            If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                           " And mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                           " And mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                           " And mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                           " And mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                           " And xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                            ' The False flag marks this as the row's primary link, unlike the True
                            ' calls for extra candidates.
                            Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nCounterMO), False)

                            ' When nRiportaRigheOrdAutoColl_FE is -1, every other candidate of the
                            ' same tier is also passed with True. The inner loop does not repeat
                            ' the MOVMAG check, so already-linked candidates are passed too.
                            If Me.nRiportaRigheOrdAutoColl_FE = -1 AndAlso _oRowsMovOrd.Length > 1 Then
                                For nOtherCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                    If nOtherCounterMO = nCounterMO Then Continue For
                                    Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nOtherCounterMO), True)
                                Next
                            End If

                            ' Leaves the tier cascade after the first primary link, so each
                            ' invoice row gets at most one primary link and looser tiers are not
                            ' tried.
                            GoTo FINEFOREACH
                        Next
                    End If


                    '--------------------------------
                    'provo senza CODICE ARTICOLO
                    strWhere = ""
                    ' Tier 2 repeats tier 1 without the article code, for order rows whose code
                    ' differs from the invoice code.
                    strWhere += String.Format(" mo_descr = {0} and ", CStrSQL(NTSCStr(_oRow.Item("xx_fedesart")).Trim()))
                    If NTSCStr(_oRow.Item("xx_feunmis")).Trim() <> "" Then
                        strWhere += String.Format(" ( (mo_unmis = {0} and mo_colli = {1}) ", CStrSQL(_oRow.Item("xx_feunmis")), CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                    String.Format("or (mo_ump = {0} and mo_quant = {1})) and ", CStrSQL(_oRow.Item("xx_feunmis")), CDblSQL(NTSCDec(_oRow.Item("xx_fequant"))))
                    Else
                        'Quantità nulla collego se:
                        'MO_COLLI <> 0 AND MO_COLLI = XX_FEQUANT OR 
                        'MO_QUANT = XX_FEQUANT OR
                        '(XX_FEQUANT = 0 AND IMPORTO <> 0 AND MO_QUANT = 1)
                        strWhere += String.Format("   (mo_quant = {0} ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                                  String.Format("or (mo_colli <> 0 and mo_colli = {0}) ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                                  String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                                  String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_oRow.Item("xx_feimponib")), NTSCDec(_oRow.Item("xx_feprztot")))))
                    End If
                    'ALIQUOTA IVA
                    strWhere += String.Format(" xx_aliq = {0} and ", CDblSQL(NTSCDec(_oRow.Item("xx_fealiq"))))
                    'CODICE IVA
                    If NTSCInt(_oRow.Item("xx_fecodiva")) <> 0 Then
                        strWhere += String.Format(" mo_codiva = {0} and ", NTSCInt(_oRow.Item("xx_fecodiva")))
                    End If
                    'CONTO DI RICAVO
                    If NTSCInt(_oRow.Item("xx_fecontrop")) <> 0 Then
                        strWhere += String.Format(" mo_controp = {0} and ", NTSCInt(_oRow.Item("xx_fecontrop")))
                    End If
                    'VALORE TOTALE
                    If Me.bNufeFt_IsSemplificata Then
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feimponib")), 2)))
                    Else
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feprztot")), 2)))
                    End If

                    ' Tier 2 result, filtered and linked exactly as in tier 1.
                    _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                    If _oRowsMovOrd.Length > 0 Then
                        For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                            If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                           " And mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                           " And mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                           " And mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                           " And mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                           " And xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                            Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nCounterMO), False)

                            If Me.nRiportaRigheOrdAutoColl_FE = -1 AndAlso _oRowsMovOrd.Length > 1 Then
                                For nOtherCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                    If nOtherCounterMO = nCounterMO Then Continue For
                                    Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nOtherCounterMO), True)
                                Next
                            End If

                            GoTo FINEFOREACH
                        Next
                    End If


                    ''''prima con ALIQUOTA IVA
                    strWhere = ""
                    'ALIQUOTA IVA
                    strWhere += String.Format(" xx_aliq = {0} and ", CDblSQL(NTSCDec(_oRow.Item("xx_fealiq"))))
                    'CODICE IVA
                    If NTSCInt(_oRow.Item("xx_fecodiva")) <> 0 Then
                        ' From tier 3 on, description and unit of measure are dropped. The
                        ' quantity clause always takes the unit-less form, even when the invoice
                        ' row has a unit.
                        strWhere += String.Format(" mo_codiva = {0} and ", NTSCInt(_oRow.Item("xx_fecodiva")))
                    End If
                    'CONTO DI RICAVO
                    If NTSCInt(_oRow.Item("xx_fecontrop")) <> 0 Then
                        strWhere += String.Format(" mo_controp = {0} and ", NTSCInt(_oRow.Item("xx_fecontrop")))
                    End If
                    'Quantità nulla collego se:
                    'MO_COLLI <> 0 AND MO_COLLI = XX_FEQUANT OR 
                    'MO_QUANT = XX_FEQUANT OR
                    '(XX_FEQUANT = 0 AND IMPORTO <> 0 AND MO_QUANT = 1)
                    strWhere += String.Format(" (mo_quant = {0} ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("or (mo_colli <> 0 and mo_colli = {0}) ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_oRow.Item("xx_feimponib")), NTSCDec(_oRow.Item("xx_feprztot")))))
                    'VALORE TOTALE
                    If Me.bNufeFt_IsSemplificata Then
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feimponib")), 2)))
                    Else
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feprztot")), 2)))
                    End If
                    ' Tier 3 result: VAT rate, nonzero VAT code and account, quantity and exact
                    ' value only.
                    _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                    If _oRowsMovOrd.Length > 0 Then
                        For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                            If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                           " And mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                           " And mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                           " And mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                           " And mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                           " And xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                            Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nCounterMO), False)

                            If Me.nRiportaRigheOrdAutoColl_FE = -1 AndAlso _oRowsMovOrd.Length > 1 Then
                                For nOtherCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                    If nOtherCounterMO = nCounterMO Then Continue For
                                    Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nOtherCounterMO), True)
                                Next
                            End If

                            GoTo FINEFOREACH
                        Next
                    End If

                    ''''provo senza ALIQUOTA IVA
                    strWhere = ""

                    'CODICE IVA
                    If NTSCInt(_oRow.Item("xx_fecodiva")) <> 0 Then
                        ' Tier 4 also drops the VAT rate, keeping only the nonzero VAT code and
                        ' revenue account, quantity and value.
                        strWhere += String.Format(" mo_codiva = {0} and ", NTSCInt(_oRow.Item("xx_fecodiva")))
                    End If
                    'CONTO DI RICAVO
                    If NTSCInt(_oRow.Item("xx_fecontrop")) <> 0 Then
                        strWhere += String.Format(" mo_controp = {0} and ", NTSCInt(_oRow.Item("xx_fecontrop")))
                    End If
                    'Quantità nulla collego se:
                    'MO_COLLI <> 0 AND MO_COLLI = XX_FEQUANT OR 
                    'MO_QUANT = XX_FEQUANT OR
                    '(XX_FEQUANT = 0 AND IMPORTO <> 0 AND MO_QUANT = 1)
                    strWhere += String.Format(" (mo_quant = {0} ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("or (mo_colli <> 0 and mo_colli = {0}) ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_oRow.Item("xx_feimponib")), NTSCDec(_oRow.Item("xx_feprztot")))))
                    'VALORE TOTALE
                    If Me.bNufeFt_IsSemplificata Then
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feimponib")), 2)))
                    Else
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feprztot")), 2)))
                    End If
                    ' Tier 4 result, handled like the tiers before it.
                    _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                    If _oRowsMovOrd.Length > 0 Then
                        For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                            If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                           " and mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                           " and mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                           " and mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                           " and mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                           " and xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                            Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nCounterMO), False)

                            If Me.nRiportaRigheOrdAutoColl_FE = -1 AndAlso _oRowsMovOrd.Length > 1 Then
                                For nOtherCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                    If nOtherCounterMO = nCounterMO Then Continue For
                                    Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nOtherCounterMO), True)
                                Next
                            End If

                            GoTo FINEFOREACH
                        Next
                    End If

                    ''''ultima prova solo per quantita
                    strWhere = ""

                    'Quantità nulla collego se:
                    'MO_COLLI <> 0 AND MO_COLLI = XX_FEQUANT OR 
                    'MO_QUANT = XX_FEQUANT OR
                    '(XX_FEQUANT = 0 AND IMPORTO <> 0 AND MO_QUANT = 1)
                    strWhere += String.Format(" (mo_quant = {0} ", CDblSQL(NTSCDec(_oRow.Item("xX_fequant")))) &
                                            String.Format("or (mo_colli <> 0 and mo_colli = {0}) ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_oRow.Item("xx_fequant")))) &
                                            String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_oRow.Item("xx_feimponib")), NTSCDec(_oRow.Item("xx_feprztot")))))
                    'VALORE TOTALE
                    If Me.bNufeFt_IsSemplificata Then
                        ' Tier 5 matches on quantity and value alone. Any free order row with the
                        ' same quantity and amount can be linked, with earlier mo_datconsor
                        ' winning.
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feimponib")), 2)))
                    Else
                        strWhere += String.Format(" mo_valoremm = {0} ", CDblSQL(ArrDbl(NTSCDec(_oRow.Item("xx_feprztot")), 2)))
                    End If
                    ' Tier 5 result; when no candidate is free, the invoice row stays unlinked for
                    ' this pass.
                    _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                    If _oRowsMovOrd.Length > 0 Then
                        For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1

                            If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                           " and mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                           " and mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                           " and mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                           " and mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                           " and xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                            Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nCounterMO), False)

                            If Me.nRiportaRigheOrdAutoColl_FE = -1 AndAlso _oRowsMovOrd.Length > 1 Then
                                For nOtherCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                    If nOtherCounterMO = nCounterMO Then Continue For
                                    Nufe_AggiungiRigaCorpo(dsOut, _oRow, _oRowsMovOrd(nOtherCounterMO), True)
                                Next
                            End If

                            GoTo FINEFOREACH
                        Next
                    End If

' The label sits at the end of the loop body, so each GoTo moves straight on to the next FEMOVMAG
' row.
FINEFOREACH:
                Next

                ' Second pass, enabled only when nAggiungiOrdiniQtaSuperiore_FE is -1; it runs
                ' after every invoice row has been through the cascade.
                If Me.nAggiungiOrdiniQtaSuperiore_FE = -1 Then

                    'Seleziono FEMOVMAG non collegati
                    For Each _row As DataRow In dsOut.Tables("FEMOVMAG").Select("xx_feidcoll is null or xx_feidcoll = ''")

                        ' Only invoice rows whose xx_feidcoll is still null or empty reach here.
                        ' The quantity and value tests use >= instead of equality. For example,
                        ' invoice quantity 5 with amount 100 accepts an order row with mo_quant 8
                        ' and mo_valoremm 160, but not one with mo_quant 4.
                        Dim strWhereIncr = String.Format(" (mo_quant >= {0} ", CDblSQL(NTSCDec(_row.Item("xx_fequant")))) &
                                                      String.Format("or (mo_colli <> 0 and mo_colli >= {0}) ", CDblSQL(NTSCDec(_row.Item("xx_fequant")))) &
                                                      String.Format("or ({0} = 0 ", CDblSQL(NTSCDec(_row.Item("xx_fequant")))) &
                                                      String.Format("and {0} <> 0 and mo_quant = 1)) and ", CDblSQL(If(Me.bNufeFt_IsSemplificata, NTSCDec(_row.Item("xx_feimponib")), NTSCDec(_row.Item("xx_feprztot")))))

                        'VALORE TOTALE
                        If Me.bNufeFt_IsSemplificata Then
                            strWhereIncr += String.Format(" mo_valoremm >= {0} ", CDblSQL(ArrDbl(NTSCDec(_row.Item("xx_feimponib")), 2)))
                        Else
                            strWhereIncr += String.Format(" mo_valoremm >= {0} ", CDblSQL(ArrDbl(NTSCDec(_row.Item("xx_feprztot")), 2)))
                        End If

                        strWhere = ""
                        ' Code or description is enough here, looser than tier 1, which needs both
                        ' when a code exists.
                        If NTSCStr(_row.Item("xx_fecodart")).Trim() <> "" Then
                            'CODICE ARTICOLO
                            strWhere = String.Format("(mo_codart = {0} or mo_descr = {1}) and ", CStrSQL(NTSCStr(_row.Item("xx_fecodart"))), CStrSQL(NTSCStr(_row.Item("xx_fedesart")).Trim()))
                        Else
                            strWhere = String.Format(" mo_descr = {0} and ", CStrSQL(NTSCStr(_row.Item("xx_fedesart")).Trim()))
                        End If
                        ' strWhereIncr ends with the value test and no trailing "and", so it is
                        ' appended after the code/description clause.
                        strWhere += strWhereIncr

                        _oRowsMovOrd = dsOut.Tables("MOVORD").Select(strWhere, strSort)
                        If _oRowsMovOrd.Length > 0 Then
                            ' No GoTo here, so every free candidate is added for the invoice row,
                            ' not just the first one.
                            For nCounterMO As Integer = 0 To _oRowsMovOrd.Length - 1
                                If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_tipork")) &
                                                               " and mm_oranno = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_anno")) &
                                                               " and mm_orserie = " & CStrSQL(_oRowsMovOrd(nCounterMO).Item("mo_serie")) &
                                                               " and mm_ornum = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_numord")) &
                                                               " and mm_orriga = " & NTSCInt(_oRowsMovOrd(nCounterMO).Item("mo_riga")) &
                                                               " and xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then Continue For

                                ' All links from this pass use the True flag; none is marked as a
                                ' primary link.
                                Nufe_AggiungiRigaCorpo(dsOut, _row, _oRowsMovOrd(nCounterMO), True)
                            Next
                        End If

                    Next

                End If

            Else
                ' With a nonzero percentage, matching is done entirely by that method, and its
                ' False return is passed straight back.
                If Not Nufe_CollegaRigaOrdineCorpo_MatchPercentualeDesccr(dsOut) Then Return False

            End If

            Return True
        Catch ex As Exception
            ' GestErr handles the exception; then the function reaches End Function and returns
            ' False.
            GestErr(ex, Me, "")
        End Try

    End Function


End Class
