' Rebuilds the data for the intra-community declaration print from warehouse documents and clears
' earlier results. GetData builds one SQL query over document headers and lines (testmag/movmag),
' shaped by the elaboration type ("C", "A", "S", "R") and the period ("M", "T" or another value),
' and returns the grouped rows in dttOut together with an INTRAC-shaped dataset in dsIntrac.
' Before returning, it passes the rows to DiminuisciValoreMaterialiCarichiProd, which lowers the
' values of rows of document type 'T'; for "S"/"R" it also drops B/M rows dated outside the
' requested month or quarter. CancellaMovimentiIntrac deletes the INTRAC rows for the same
' company, type and period, and GetAnaziva loads the anaziva rows of one year. Every failure is
' rethrown as NTSException built by GestError, with the SQL text when there is one.
Imports SytaVan.CLN__STD

''' <summary>
''' Queries run through members reached via Me and not declared here, such as Execute, CustomClass
''' and strJoinTestmagMovmag, plus helpers such as OpenRecordset, GetSettingBus and CStrSQL.
''' </summary>
Public Class CLDICESMM
    Inherits CLD__BASE

    '''	Cancella i movimenti intra della stampa netta delle dichiarazioni intra
    Public Overridable Function CancellaMovimentiIntrac(ByVal strDitta As String, _
                                                                ByVal strTipoElab As String, _
                                                                ByVal strPeriodo As String, _
                                                                ByVal nAnno As Integer, _
                                                                ByVal nMese As Integer) As Boolean
        ' Builds one DELETE on INTRAC, which clears only rows with a non-blank ik_tmtipork, and
        ' runs it through Execute; nothing is read back.
        Dim strSQL As String = ""
        Dim strTipoMov As String = ""

        Try
            ' "S" is stored in INTRAC as type "C" and "R" as type "A". The original strTipoElab,
            ' not strTipoMov, still chooses the nomenclature filter below.
            strTipoMov = strTipoElab
            If strTipoMov = "S" Then strTipoMov = "C"
            If strTipoMov = "R" Then strTipoMov = "A"
            ' Period fields traced: strPeriodo "T", nMese 2 gives ik_trimpres = 2 and ik_mesepres
            ' = 0. "M", 5 gives 0 and 5. Any other period gives 0 and 0.
            strSQL = "DELETE FROM INTRAC" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ik_tipork = " & CStrSQL(strTipoMov) & _
                                " AND ik_tmtipork <> ' ' " & _
                                " AND ik_annopres = " & nAnno.ToString & _
                                " AND ik_trimpres = " & IIf(strPeriodo = "T", nMese, 0).ToString & _
                                " AND ik_mesepres = " & IIf(strPeriodo = "M", nMese, 0).ToString
            ' "S"/"R" delete only rows whose ik_codnomc starts with "S.", and "C"/"A" only the
            ' others. Both types share the stored ik_tipork, so this split keeps each pair from
            ' removing the other's rows.
            If strTipoElab = "S" Or strTipoElab = "R" Then
                strSQL = strSQL & " AND ik_codnomc like 'S.%'"
            Else
                strSQL = strSQL & " AND NOT (ik_codnomc like 'S.%')"
            End If
            Me.Execute(strSQL)
            ' True is returned whenever Execute does not throw, even when no row matched.
            Return True
        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' 'Per compatibilita' col passato
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, _
                                    ByVal strTipoElab As String, _
                                    ByVal strPeriodo As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal nMese As Integer, _
                                    ByVal strProdest As String, _
                                    ByRef dttOut As DataTable, _
                                    ByRef dsIntrac As DataSet) As Boolean

        Try
            ' Passes 0 for both causali, so every causale test in the full overload compares
            ' mm_causale with 0.
            Return GetData(strDitta, strTipoElab, strPeriodo, nAnno, nMese, strProdest, dttOut, dsIntrac, 0, 0)
        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, "", oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Ricostruisce l'archivio della stampa intraComunitaria, estraendo i dati dalla contabilita'
    ''' </summary>
    ''' <param name="nCausV">Causale Vendite</param>
    ''' <param name="nCausA">Causale Acquisti</param>
    Public Overridable Function GetData(ByVal strDitta As String, _
                                    ByVal strTipoElab As String, _
                                    ByVal strPeriodo As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal nMese As Integer, _
                                    ByVal strProdest As String, _
                                    ByRef dttOut As DataTable, _
                                    ByRef dsIntrac As DataSet, _
                                    ByVal nCausV As Integer, _
                                    ByVal nCausA As Integer) As Boolean

        ' Sets dsIntrac to an empty INTRAC-shaped dataset and dttOut to the grouped document lines
        ' for the company, type and period. It returns False only when default values cannot be
        ' applied to dsIntrac. A custom override can replace the whole method.
        Dim strSQL As String = ""
        Dim nCaus As Integer = 0
        Dim strCaus As String = ""
        Dim bUsaDtSpedCess As Boolean = False
        Dim bUsaDtRicAcq As Boolean = False
        Dim bUsaDtFattCess As Boolean = False
        Dim bUsaDtFattAcq As Boolean = False
        Dim strCodiciFiscaliIva As String = ""

        Try
            ' The ByRef outputs sit at positions 6 and 7 and are read back from there after a
            ' custom call, so this list order must follow the parameter order.
            Dim args As New System.Collections.ArrayList(New Object() {strDitta, strTipoElab, strPeriodo, nAnno, nMese, strProdest, dttOut, dsIntrac, 0, 0, nCausV, nCausA})
            Dim retValue As Object = Nothing
            ' When a custom function handles the call, its return value and outputs are used and
            ' none of the query below is built.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, retValue) Then
                dttOut = CType(args(6), DataTable)
                dsIntrac = CType(args(7), DataSet)
                Return retValue
            End If


            'Carica le variabili che corrispondono alle opzioni del programma
            bUsaDtSpedCess = GetSettingBus("BSICESMM", "OPZIONI", ".", "UsaDtSpedCessioni", "0", " ", "0")
            ' These four options choose the date rule for "C"/"A" below. The invoice-date options
            ' take precedence over the shipping/receipt ones.
            bUsaDtRicAcq = GetSettingBus("BSICESMM", "OPZIONI", ".", "UsaDtRicAcquisti", "0", " ", "0")
            bUsaDtFattCess = GetSettingBus("BSICESMM", "OPZIONI", ".", "UsaDtFattCessioni", "0", " ", "0")
            bUsaDtFattAcq = GetSettingBus("BSICESMM", "OPZIONI", ".", "UsaDtFattAcquisti", "0", " ", "0")
            ' The trimmed text is inserted as-is inside IN (...), so it must already be a valid
            ' SQL value list; an empty setting adds no VAT-code filter.
            strCodiciFiscaliIva = NTSCStr(GetSettingBus("BSICESMM", "OPZIONI", ".", "CodiciIvaIntra", "", " ", "")).Trim

            'Apertura Recordset
            strSQL = "SELECT TOP 1 * FROM intrac where codditt = '-.;'"
            ' Only the INTRAC structure is wanted here: the literal company code in the WHERE is
            ' what the query is built around. SetTableDefaultValueFromDB then fills defaults, and
            ' on failure the method returns False before dttOut is assigned.
            dsIntrac = OpenRecordset(strSQL, DBTIPO.DBAZI, "INTRAC")

            If Not SetTableDefaultValueFromDB("INTRAC", dsIntrac) Then Return False

            ' nCaus stays 0 for "S"/"R"; only the "C"/"A" date conditions use it.
            If strTipoElab = "C" Then nCaus = nCausV
            If strTipoElab = "A" Then nCaus = nCausA

            'Ricavo la struttura dai movimenti di magazzino
            Select Case strTipoElab
                ' For "C"/"A", the account and the document date come from the linked invoice
                ' header whenever tm_numfat is non-zero, otherwise from the document itself.
                Case "A", "C"
                    strSQL = " SELECT anagra.codditt, " &
                    " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_conto ELSE testmag.tm_conto END as tm_conto, " &
                    " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datdoc ELSE testmag.tm_datdoc END as tmdatdoc, " &
                    " testmag.tm_tipork as mmtipork, testmag.tm_anno as anno, testmag.tm_serie as serie, " &
                    " testmag.tm_numdoc as numdoc, testmag.tm_codntra, mm_codnomc, "
                    ' Monthly detail. "C" fills PD with the first two characters of an_codfis and
                    ' PrO with mm_proorig, and sums statistical value and masses. "A" puts those
                    ' values in PP and PO, sets PrD to strProdest and also sums the currency
                    ' amount with MIN currency and rate.
                    If strPeriodo = "M" Then
                        If strTipoElab = "C" Then
                            strSQL = strSQL & " testmag.tm_codrsta, testmag.tm_codport, '  ' as PP, '  ' as PO, '  ' as Prd, " & _
                            " Left(an_codfis, 2) as PD, mm_proorig as PrO, Sum(mm_valore + mm_numpac) as importo, " & _
                            " 0 as impval, Sum(mm_valstat) as valstat, Sum(mm_massakg) as massakg, " & _
                            " Sum(mm_massaum2) as massaum2, 0 as rigap, (an_codfis) as codfis, " & _
                            " 0 as Valuta, 0 as Cambio, "
                        Else
                            strSQL = strSQL & " testmag.tm_codrsta, testmag.tm_codport, Left(an_codfis, 2) as PP, mm_proorig as PO, " & _
                            CStrSQL(strProdest) & " as PrD, '  ' as PD, '  ' as PrO, " & _
                            "Sum(mm_valore + mm_numpac) as importo, " & _
                            " Sum(mm_valorev + mm_numpacv) as impval, Sum(mm_valstat) as valstat, Sum(mm_massakg) as massakg, " & _
                            " Sum(mm_massaum2) as massaum2, 0 as rigap, (an_codfis) as codfis, " & _
                            " MIN(testmag.tm_valuta) AS Valuta, MIN(testmag.tm_cambio) AS Cambio, "
                        End If

                    ElseIf strPeriodo = "T" Or strPeriodo = "A" Then
                        ' For "T" and "A" periods the detail columns are literals, so only importo
                        ' (and impval for "A") is aggregated. This is why the GROUP BY adds
                        ' tm_codrsta, tm_codport and mm_proorig only for "M".
                        strSQL = strSQL & " 0 as tm_codrsta, ' ' as tm_codport, '  ' as PP, '  ' as PO, '  ' as PrD, " & _
                        " '  ' as PD, '  ' as PrO, Sum(mm_valore + mm_numpac) as importo, "
                        If strTipoElab = "C" Then
                            strSQL = strSQL & " 0 as impval, 0 as valstat, 0 as massakg, 0 as massaum2, " & _
                            " 0 as rigap, (an_codfis) as codfis, 0 as Valuta, 0 as Cambio, "
                        Else
                            strSQL = strSQL & "Sum(mm_valorev + mm_numpacv) as impval, 0 as valstat, 0 as massakg, 0 as massaum2, " & _
                            " 0 as rigap, (an_codfis) as codfis, MIN(testmag.tm_valuta) AS Valuta, MIN(testmag.tm_cambio) AS Cambio, "
                        End If
                    End If
                Case Else

                    ' For "S"/"R", types M, L, J and T take date, year, series and number from the
                    ' document's own tm_*par fields. Other types take them from the invoice header
                    ' when invoiced, where D and '(' types use that header's tm_*par fields.
                    ' Example: a 'B' with tm_numfat 0 keeps its own tm_datdoc, tm_anno, tm_serie
                    ' and tm_numdoc.
                    strSQL = " SELECT anagra.codditt, " &
                    " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_conto ELSE testmag.tm_conto END as tm_conto, " &
                    " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN " &
                    "       CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datpar ELSE testmag.tm_datpar END " &
                    " ELSE " &
                    "       CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datdoc ELSE testmag.tm_datdoc END " &
                    " END as tmdatdoc, " &
                    " testmag.tm_tipork as mmtipork, " &
                    " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_annpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_annpar ELSE testmagFT.tm_anno END ELSE testmag.tm_anno END END as anno, " &
                    " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_alfpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_alfpar ELSE testmagFT.tm_serie END ELSE testmag.tm_serie END END as serie, " &
                    " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_numpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_numpar ELSE testmagFT.tm_numdoc END ELSE testmag.tm_numdoc END END as numdoc, " &
                    " testmag.tm_codntra, mm_codnomc, testmag.tm_codrsta, testmag.tm_codport, '  ' as PP, " & _
                    " mm_proorig as PO, '  ' as Prd, Left(an_codfis, 2) as PD, mm_proorig as PrO, " & _
                    " Sum(mm_valore + mm_numpac) as importo, Sum(mm_valorev + mm_numpacv) as impval, " & _
                    " 0 as valstat, 0 as massakg, 0 as massaum2, 0 as rigap, (an_codfis) as codfis, " & _
                    " MIN(testmag.tm_valuta) AS Valuta, MIN(testmag.tm_cambio) AS Cambio, "
            End Select


            ' The raw tm_tipork, tm_anno, tm_serie and tm_numdoc are kept beside the aliased
            ' mmtipork, anno, serie and numdoc. DiminuisciValoreMaterialiCarichiProd keys its
            ' lookups on the aliased ones.
            strSQL = strSQL & _
                " tabstat.tb_siglacee, testmag.tm_intrarettif, testmag.tm_annorif, testmag.tm_trimrif, " & _
                " testmag.tm_meserif, testmag.tm_codmodi, testmag.tm_coderog, testmag.tm_paepag, " & _
                " testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, " & _
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datregef ELSE testmag.tm_datregef END as tmdatregef, " & _
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_numregef ELSE testmag.tm_numregef END as tmnumregef "

            ' testmagFT is a LEFT JOIN on the invoice key (tm_tiporkfat, tm_annfat, tm_alffat,
            ' tm_numfat), so unbilled documents survive with null testmagFT columns; each CASE
            ' avoids them by testing tm_numfat first. The inner joins drop lines with no matching
            ' anagra, artico or tabtpbf row. A document without a destination keeps a null
            ' tb_siglacee.
            strSQL = strSQL & _
                " FROM " & Me.strJoinTestmagMovmag & _
                " LEFT JOIN testmag as testmagFT ON testmag.codditt = testmagFT.codditt " & _
                " AND testmag.tm_tiporkfat = testmagFT.tm_tipork AND testmag.tm_annfat = testmagFT.tm_anno " & _
                " AND testmag.tm_alffat = testmagFT.tm_serie AND testmag.tm_numfat = testmagFT.tm_numdoc " & _
                " INNER JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto " & _
                " INNER JOIN artico ON artico.codditt = movmag.codditt AND artico.ar_codart = movmag.mm_codart " & _
                " INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf " & _
                " LEFT JOIN destdiv ON testmag.tm_coddest = destdiv.dd_coddest AND testmag.tm_conto = destdiv.dd_conto " & _
                "AND testmag.codditt = destdiv.codditt " & _
                " LEFT JOIN tabstat ON destdiv.dd_stato = tabstat.tb_codstat "


            'Si e' dovuto metterci mano a seguito dell'introduzione del B.F. che puo' essere sia acquisto
            'sia vendita nel senso che se ho b.f. di acquisto crea i mov mag e fà i documenti, quindi se associo
            'la fattura bisogna prendere quella come se fosse di vendita, mentre se lo lascio in bianco (acquisto semplice)
            'devo leggere come vendita.
            'quindi non posso slegarlo dal tipodocumento di testata.
            If strTipoElab = "C" Or strTipoElab = "S" Then
                ' "C"/"S" always take line types A, C, E and S. They take M and N only when
                ' tm_intrarettif is not 'N', and B only when it is 'N'.
                strSQL = strSQL & " WHERE anagra.codditt = " & CStrSQL(strDitta) & " " & _
                "AND testmag.tm_proforma = 'N' " & _
                " AND " & _
                " (  " & _
                " (mm_tipork = 'A' OR mm_tipork = 'C' OR mm_tipork = 'E' OR mm_tipork = 'S')  " & _
                "  OR  " & _
                "  ((mm_tipork = 'M' OR mm_tipork = 'N') AND testmag.tm_intrarettif <> 'N') " & _
                "  OR  " & _
                "  (mm_tipork = 'B' AND testmag.tm_intrarettif = 'N') " & _
                " ) "
            Else
                ' "A"/"R" always take L and T. They take B and J only when tm_intrarettif is not
                ' 'N', and M only when it is 'N'.
                strSQL = strSQL & " WHERE anagra.codditt = " & CStrSQL(strDitta) & " " & _
                "AND testmag.tm_proforma = 'N' " & _
                " AND " & _
                " (  " & _
                " (mm_tipork = 'L' OR mm_tipork = 'T')  " & _
                "  OR  " & _
                "  ((mm_tipork = 'B' OR mm_tipork = 'J') AND testmag.tm_intrarettif <> 'N') " & _
                "  OR  " & _
                "  (mm_tipork = 'M' AND testmag.tm_intrarettif = 'N')  " & _
                " ) "
            End If

            If strTipoElab = "S" Or strTipoElab = "R" Then
                ' For "S"/"R", only "S." nomenclature codes on non-rectifying documents are read,
                ' and B or M documents only once invoiced (tm_numfat <> 0).
                strSQL = strSQL & " AND mm_codnomc like 'S.%' AND testmag.tm_intrarettif = 'N' " & _
                "AND (testmag.tm_tipork <> 'B' OR (testmag.tm_tipork = 'B' AND testmag.tm_numfat <> 0)) " & _
                "AND (testmag.tm_tipork <> 'M' OR (testmag.tm_tipork = 'M' AND testmag.tm_numfat <> 0))"
            Else
                ' Complementary to the branch above, so "C"/"A" and "S"/"R" never read the same
                ' lines.
                strSQL = strSQL & " AND NOT (mm_codnomc like 'S.%') "
            End If
            If strPeriodo = "M" Then
                ' Month range for BETWEEN: nMese 5 gives "5 AND 5".
                strCaus = nMese & " AND " & nMese
            Else
                ' Any non-monthly period treats nMese as a quarter: 2 gives "4 AND 6", 4 gives "10
                ' AND 12". Only values 1 to 4 are mapped.
                Select Case nMese
                    Case 1
                        strCaus = "1 AND 3"
                    Case 2
                        strCaus = "4 AND 6"
                    Case 3
                        strCaus = "7 AND 9"
                    Case 4
                        strCaus = "10 AND 12"
                End Select
            End If
            If strTipoElab = "C" Or strTipoElab = "A" Then
                ' Shipping/receipt-date mode, chosen only when the invoice-date option for the
                ' same side is off. With both options set, the ElseIf below wins.
                If (Not bUsaDtFattCess And bUsaDtSpedCess And strTipoElab = "C") Or
                    (Not bUsaDtFattAcq And bUsaDtRicAcq And strTipoElab = "A") Then
                    ' A line with a causale other than nCaus (other than 0 for types other than B
                    ' and M) is dated by tm_dtiniz when set (not null and not 01/01/1900), else by
                    ' tm_datdoc. A line with causale nCaus is dated by tm_datfat, and only when
                    ' invoiced. Example: nCausV 12, a 'B' line with causale 12 invoiced in March
                    ' is in quarter 1 through the second branch.
                    strSQL = strSQL & " AND (" &
                    "      (Month(CASE WHEN isnull(testmag.tm_dtiniz, " & CDataSQL(IntSetDate("01/01/1900")) & ") <> " & CDataSQL(IntSetDate("01/01/1900")) & " THEN testmag.tm_dtiniz ELSE testmag.tm_datdoc END) BETWEEN " & strCaus & " AND mm_causale <> CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " & nCaus & " ELSE 0 END) OR " &
                    "      (CASE WHEN testmag.tm_numfat <> 0 THEN Month(testmag.tm_datfat) ELSE 0 END BETWEEN " & strCaus & " AND mm_causale = " & nCaus & ")" &
                    "     )"

                    ' Same split as the month test, applied to the year against nAnno.
                    strSQL = strSQL & " AND (" &
                    "      (Year(CASE WHEN isnull(testmag.tm_dtiniz, " & CDataSQL(IntSetDate("01/01/1900")) & ") <> " & CDataSQL(IntSetDate("01/01/1900")) & " THEN testmag.tm_dtiniz ELSE testmag.tm_datdoc END) = " & nAnno & " AND mm_causale <> CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " & nCaus & " ELSE 0 END) OR " &
                    "      (CASE WHEN testmag.tm_numfat <> 0 THEN Year(testmag.tm_datfat) ELSE 0 END = " & nAnno & " AND mm_causale = " & nCaus & ")" &
                    "     )"

                ElseIf (bUsaDtFattCess And strTipoElab = "C") Or (bUsaDtFattAcq And strTipoElab = "A") Then
                    ' Invoice-date mode: B and M documents are placed by tm_datfat, every other
                    ' type by tm_datdoc, for both month and year.
                    strSQL = strSQL & " AND CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " &
                    "Month(testmag.tm_datfat) ELSE Month(testmag.tm_datdoc) END BETWEEN " & strCaus
                    strSQL = strSQL & " AND CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " &
                    "Year(testmag.tm_datfat) ELSE Year(testmag.tm_datdoc) END = " & nAnno
                Else
                    ' Default mode: as the shipping mode, but the first branch always uses
                    ' tm_datdoc.
                    strSQL = strSQL & " AND (" &
                    "      (Month(testmag.tm_datdoc) BETWEEN " & strCaus & " AND mm_causale <> CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " & nCaus & " ELSE 0 END) OR " &
                    "      (CASE WHEN testmag.tm_numfat <> 0 THEN Month(testmag.tm_datfat) ELSE 0 END BETWEEN " & strCaus & " AND mm_causale = " & nCaus & ")" &
                    "     )"

                    strSQL = strSQL & " AND (" &
                    "      (Year(testmag.tm_datdoc) = " & nAnno & " AND mm_causale <> CASE WHEN testmag.tm_tipork IN ('B', 'M') THEN " & nCaus & " ELSE 0 END) OR " &
                    "      (CASE WHEN testmag.tm_numfat <> 0 THEN Year(testmag.tm_datfat) ELSE 0 END = " & nAnno & " AND mm_causale = " & nCaus & ")" &
                    "     )"
                End If
            Else
                ' "S"/"R" accept a line when either tm_datdoc or, for invoiced B/M, tm_datfat
                ' falls in range. B/M rows are checked again on tmdatdoc after loading.
                strSQL = strSQL & " AND (Month(testmag.tm_datdoc) BETWEEN " & strCaus &
                " OR (CASE WHEN testmag.tm_tipork IN ('B', 'M') AND testmag.tm_numfat <> 0 " &
                "THEN Month(testmag.tm_datfat) ELSE Month(testmag.tm_datdoc) END BETWEEN " & strCaus & "))"
                strSQL = strSQL & " AND (Year(testmag.tm_datdoc) = " & nAnno.ToString
                strSQL = strSQL & " OR (CASE WHEN testmag.tm_tipork IN ('B', 'M') AND testmag.tm_numfat <> 0 " &
                "THEN Year(testmag.tm_datfat) ELSE Year(testmag.tm_datdoc) END = " & nAnno & "))"
            End If

            ' Lines with both value and statistical value at zero, documents with tm_codntra 0 and
            ' types flagged tb_flacconto 'S' are left out.
            strSQL = strSQL & " and (mm_valore <> 0 or mm_valstat <> 0 ) and testmag.tm_codntra <> 0 AND tb_flacconto <> 'S' "

            '06/02/2006 - Aggiunto per togliere dalla stampa neutra movimenti di acconto/fatture associate a acconti.
            strSQL = strSQL & " AND mm_acnum = 0"
            ' Lines whose mm_stasino is M, O, P or X never reach the print.
            strSQL = strSQL & " AND movmag.mm_stasino NOT IN ('M', 'O', 'P', 'X')"

            If strCodiciFiscaliIva <> "" Then strSQL = strSQL & " AND movmag.mm_codiva IN (" & strCodiciFiscaliIva & ")"

            If strTipoElab = "S" Or strTipoElab = "R" Then
                ' Every non-aggregated SELECT column must be grouped, so this list repeats the
                ' "S"/"R" CASE expressions verbatim. Any change to those expressions must be made
                ' here too.
                strSQL = strSQL & _
                " GROUP BY anagra.codditt, " &
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_conto ELSE testmag.tm_conto END, " &
                " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN " &
                "       CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datpar ELSE testmag.tm_datpar END " &
                " ELSE " &
                "       CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datdoc ELSE testmag.tm_datdoc END " &
                " END, " &
                " testmag.tm_tipork, " &
                " testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, " &
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datregef ELSE testmag.tm_datregef END, " &
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_numregef ELSE testmag.tm_numregef END, " &
                " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_annpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_annpar ELSE testmagFT.tm_anno END ELSE testmag.tm_anno END END, " &
                " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_alfpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_alfpar ELSE testmagFT.tm_serie END ELSE testmag.tm_serie END END, " &
                " CASE WHEN testmag.tm_tipork IN ('M', 'L', 'J', 'T') THEN testmag.tm_numpar ELSE CASE WHEN testmag.tm_numfat <> 0 THEN CASE WHEN testmag.tm_tipork IN ('D', '(') THEN testmagFT.tm_numpar ELSE testmagFT.tm_numdoc END ELSE testmag.tm_numdoc END END, " &
                " testmag.tm_codntra, mm_codnomc, testmag.tm_codrsta, testmag.tm_codport, mm_proorig, " & _
                " an_codfis, tb_siglacee, testmag.tm_numpar, testmag.tm_alfpar, testmag.tm_annpar, " & _
                " testmag.tm_datpar, testmag.tm_intrarettif, testmag.tm_annorif, testmag.tm_trimrif, " & _
                " testmag.tm_meserif, testmag.tm_codmodi, testmag.tm_coderog, testmag.tm_paepag "
            Else
                ' Grouping for "C"/"A" follows the select built at the top, including the
                ' invoice-aware account and date expressions.
                strSQL = strSQL & _
                " GROUP BY anagra.codditt, " &
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_conto ELSE testmag.tm_conto END, " &
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datdoc ELSE testmag.tm_datdoc END, " &
                " testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, " & _
                " testmag.tm_codntra, mm_codnomc, "
                ' Only the monthly select outputs these raw columns; for other periods they are
                ' literals and must not be grouped.
                If strPeriodo = "M" Then
                    strSQL = strSQL & " testmag.tm_codrsta, testmag.tm_datdoc, testmag.tm_codport, mm_proorig, "
                End If
                strSQL = strSQL & "an_codfis, tb_siglacee, " & _
                " testmag.tm_intrarettif, testmag.tm_annorif, testmag.tm_trimrif, testmag.tm_meserif, " & _
                " testmag.tm_codmodi, testmag.tm_coderog, testmag.tm_paepag, " & _
                " testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, " & _
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_datregef ELSE testmag.tm_datregef END, " & _
                " CASE WHEN testmag.tm_numfat <> 0 THEN testmagFT.tm_numregef ELSE testmag.tm_numregef END "
            End If

            ' dttOut receives one row per grouped document, nomenclature code and detail key, with
            ' summed values.
            dttOut = OpenRecordset(strSQL)

            ' Called for every type but only changes rows whose mmtipork is 'T'. The "A"/"R" line
            ' filter is the one that admits T.
            DiminuisciValoreMaterialiCarichiProd(strDitta, dttOut)

            ' The month test in the SQL lets B/M rows in through either date, so they are checked
            ' again here against the tmdatdoc chosen in the select. Year is not rechecked.
            If strTipoElab <> "A" And strTipoElab <> "C" Then

                Dim rr As DataRow
                ' Select returns an array, so deleting rows inside the loop does not disturb the
                ' iteration. Periods other than "M" and "T" delete nothing.
                For Each rr In dttOut.Select("mmtipork IN ('B', 'M')")
                    Select Case strPeriodo
                        Case "M"
                            ' Example: nMese 6 and a tmdatdoc in May deletes the row.
                            If CLN__STD.NTSCDate(rr("tmdatdoc")).Month <> nMese Then
                                rr.Delete()
                            End If

                        Case "T"
                            Select Case nMese
                                Case 1
                                    ' Each quarter keeps only its three months, e.g. quarter 1
                                    ' keeps January to March.
                                    If CLN__STD.NTSCDate(rr("tmdatdoc")).Month < 1 Or CLN__STD.NTSCDate(rr("tmdatdoc")).Month > 3 Then
                                        rr.Delete()
                                    End If

                                Case 2
                                    If CLN__STD.NTSCDate(rr("tmdatdoc")).Month < 4 Or CLN__STD.NTSCDate(rr("tmdatdoc")).Month > 6 Then
                                        rr.Delete()
                                    End If

                                Case 3
                                    If CLN__STD.NTSCDate(rr("tmdatdoc")).Month < 7 Or CLN__STD.NTSCDate(rr("tmdatdoc")).Month > 9 Then
                                        rr.Delete()
                                    End If

                                Case 4
                                    If CLN__STD.NTSCDate(rr("tmdatdoc")).Month < 10 Or CLN__STD.NTSCDate(rr("tmdatdoc")).Month > 12 Then
                                        rr.Delete()
                                    End If

                            End Select

                    End Select
                Next
                ' AcceptChanges removes the deleted rows from dttOut, so callers never see them.
                dttOut.AcceptChanges()
            End If

            Return True

        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads anaziva for the company and one year into dttOut, returning True only when at least
    ''' one row exists.
    ''' </summary>
    Public Overridable Function GetAnaziva(ByVal strDitta As String, _
                                            ByVal nAnno As Integer, _
                                            ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM anaziva WHERE codditt = " & CStrSQL(strDitta)

            ' An nAnno of 0 means the current year of the system clock.
            If nAnno <> 0 Then
                strSQL = strSQL & " AND ai_aanno = " & nAnno
            Else
                strSQL = strSQL & " AND ai_aanno = " & CLN__STD.NTSCInt(Date.Now.Year)
            End If

            dttOut = OpenRecordset(strSQL)

            ' On no rows the method returns False, but dttOut still holds the empty table.
            If dttOut.Rows.Count = 0 Then Return False

            Return True
        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' For each row of document type 'T', it subtracts the summed values of the movmag lines that
    ''' point back to that document's lines. It then rescales the statistical value so its ratio to
    ''' importo is unchanged. Rows are edited in place and committed.
    ''' </summary>
    Public Overridable Function DiminuisciValoreMaterialiCarichiProd(ByVal strDitta As String, _
                                                                    ByRef dttIn As DataTable) As Boolean

        Dim decPercCose As Decimal = 0
        Dim strSQL As String = ""
        Dim dttAux2 As New DataTable

        Try


            Dim rr As DataRow
            For Each rr In dttIn.Select("mmtipork = 'T'")

                ' movmagT is the 'T' document's line, matched on company, type, anno, serie,
                ' numdoc and nomenclature code from the row. The sums cover every movmag line
                ' whose mm_prtipo, mm_pranno, mm_prserie, mm_prnum and mm_prriga point to it.
                strSQL = "SELECT sum(movmag.mm_valore + movmag.mm_numpac) as importo, " & _
                " Sum(movmag.mm_valorev + movmag.mm_numpacv) as impval, " & _
                " sum(movmag.mm_valstat) as valstat " & _
                " FROM movmag INNER JOIN movmag as movmagT ON movmag.codditt = movmagT.codditt AND movmag.mm_prtipo = movmagT.mm_tipork " & _
                "AND movmag.mm_pranno = movmagT.mm_anno AND movmag.mm_prserie = movmagT.mm_serie AND movmag.mm_prnum = movmagT.mm_numdoc " & _
                "AND movmag.mm_prriga = movmagT.mm_riga WHERE movmagT.codditt = " & CStrSQL(rr("codditt")) & _
                " AND movmagT.mm_tipork = " & CStrSQL(rr("mmtipork")) & _
                " AND movmagT.mm_anno = " & rr("anno").ToString & _
                " AND movmagT.mm_serie = " & CStrSQL(rr("serie")) & _
                " AND movmagT.mm_numdoc = " & rr("numdoc").ToString & _
                " AND movmagT.mm_codnomc = " & CStrSQL(rr("mm_codnomc"))


                dttAux2 = OpenRecordset(strSQL)

                ' An aggregate with no GROUP BY returns one row even when no lines match, so this
                ' test does not by itself tell whether any linked lines exist.
                If dttAux2.Rows.Count > 0 Then

                    If NTSCDec(rr("importo")) <> 0 Then
                        ' The ratio is taken from the original importo before it is reduced. A
                        ' zero importo gives ratio 0 and leaves importo unchanged.
                        decPercCose = NTSCDec(rr("valstat")) / NTSCDec(rr("importo"))
                    Else
                        decPercCose = 0
                    End If

                    If NTSCDec(rr("importo")) <> 0 Then
                        ' Example: importo 1000 and valstat 1100 give ratio 1.1. Linked lines
                        ' summing 400 leave importo 600, and valstat becomes 660.
                        rr("importo") = NTSCDec(rr("importo")) - NTSCDec(dttAux2.Rows(0)("importo"))
                    End If

                    If NTSCDec(rr("impval")) <> 0 Then
                        rr("impval") = NTSCDec(rr("impval")) - NTSCDec(dttAux2.Rows(0)("impval"))
                    End If

                    If NTSCDec(rr("valstat")) <> 0 Then
                        ' valstat is recomputed from the reduced importo through ArrDbl with
                        ' TrovaNdec(0), and only when it was non-zero.
                        rr("valstat") = ArrDbl(NTSCDec(rr("importo")) * decPercCose, TrovaNdec(0))
                    End If
                End If
            Next
            ' Commits every edit so the caller receives the rows unchanged-state with the reduced
            ' values.
            dttIn.AcceptChanges()

            Return True

        Catch excp As Exception
            Throw New NTSException(GestError(excp, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
