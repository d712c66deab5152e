' Builds one work record per accounting registration from the rows returned by a caller-supplied
' extraction query, then reloads those records into the SPRIGHE table of the caller's DataSet.
' EstraiDatiFA narrows the query with fixed document and VAT filters, and with a UNION-aware
' splice on newer database releases. It walks the ordered rows, inserting a TSCADEN row when the
' registration key changes and adding amounts into that row for the following rows of the same
' registration. Each amount goes into a different column depending on register type, document type
' and the nUsa mode. TSCADEN is used as scratch storage under an instance id, and SPRIGHE is
' rebuilt from it by aliasing its columns back to sp_ names.
Imports System.Math

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True on success and rethrows any failure as NTSException. lProgr is ByRef: it
    ''' numbers the records written here and the caller gets back the last number used. ds must
    ''' already contain a SPRIGHE table, because it is removed before being reloaded.
    ''' </summary>
    Public Overridable Function EstraiDatiFA(ByVal strDitta As String, _
                                             ByVal lIdelab As Integer, _
                                             ByVal strQueryEstrazione As String, _
                                             ByVal bConsentiPIeCFNulli As Boolean, _
                                             ByVal bModuloANG As Boolean, _
                                             ByVal bAggiornaDaANASTO As Boolean, _
                                             ByVal nUsa As Integer, _
                                             ByRef lProgr As Integer, _
                                             ByRef ds As DataSet) As Boolean

        ' Never holds the result. It is reused as the found flag of the registration searches
        ' below.
        Dim bRet As Boolean = False
        Dim decImponib As Decimal = 0
        Dim decImposta As Decimal = 0
        Dim decImponib_va As Decimal = 0
        Dim decImposta_va As Decimal = 0
        Dim decImponib_va_da As Decimal = 0
        Dim decImposta_va_da As Decimal = 0
        Dim decImponib_cam As Decimal = 0
        Dim decImposta_cam As Decimal = 0
        Dim decImponib_av As Decimal = 0
        Dim decImponib_cam_da As Decimal = 0
        Dim decImposta_cam_da As Decimal = 0
        Dim i As Integer = 0
        Dim lReadId As Integer = 0
        ' Group key of the previous row, seeded with 01/01/1900, number 0 and an empty xx_ftfig,
        ' so a first row normally starts a new record.
        Dim strData As String = NTSCDate(IntSetDate("01/01/1900")).ToShortDateString
        Dim lNumDoc As Integer = 0
        Dim strFtFig As String = ""
        Dim strIVA As String = ""
        Dim strIdFis As String = ""
        Dim strTipoConto As String
        Dim strPartitaIVADitta As String = ""
        Dim strSignFatt As String = ""
        Dim DrAtt As DataRow
        Dim Dr As DataRow
        Dim strQuery As String = ""
        Dim dtDataAPPO_dss As New DataTable
        Dim dtDataAPPO_stu As New DataTable
        Dim strDocIvaIbrido As String = ""

        Try
            ' The instance id keys every TSCADEN row written and read here. The same reset runs
            ' again in Finally, so it happens both before the table is filled and after its rows
            ' have been read back.
            lReadId = GetTblInstId("TSCADEN", False)
            ResetTblInstId("TSCADEN", False, lReadId)

            ' Appended to every SELECT of the extraction: subject types N or L, no tabstat code
            ' 'S', no EORI code, and only registers A, V with a blank tb_tipreg2, or C with a real
            ' VAT number. The document type must be 1, 2 or 3.
            strDocIvaIbrido = " AND an_tpsogiva IN ('N', 'L')" & _
                              " AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" & _
                              " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')" & _
                              " AND ((mi_tregiva = 'A')" & _
                                   " OR (mi_tregiva = 'V' AND tabcauc.tb_tipreg2 = ' ')" & _
                                   " OR (mi_tregiva = 'C' AND (an_pariva IS NOT NULL AND an_pariva <> '0')))" & _
                               " AND tabcauc.tb_tdociva IN ('1', '2', '3')"
            ' Mode 0 (DIAL) drops VAT codes of type 4 and 8, and mode 1 (SCAD) drops tb_estrdat2
            ' '6'. Any other nUsa adds no extra filter.
            Select Case nUsa
                Case 0      'DIAL
                    strDocIvaIbrido &= " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1      'SCAD
                    strDocIvaIbrido &= " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            'Controllo se la release del db è minore della 21
            'Se è minore la select è come prima altrimenti è un'union e la clausola deve essere aggiutna in entrambe le query
            If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString(), 2)) < 21 Then
                ' On an older release the extraction is a single SELECT, so the filter goes at the
                ' end. The release number is read from its first two characters, e.g. a release
                ' starting with 20 lands here.
                strQuery = strQueryEstrazione & strDocIvaIbrido
            Else
                ' Precondition: the query contains " UNION ". The text before it and the text
                ' after its 7 characters each get the filter. For example, "A UNION B" becomes
                ' "A<filter> UNION B<filter>".
                strQuery = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & _
                           strDocIvaIbrido & _
                           " UNION " & _
                           Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & _
                           strDocIvaIbrido
            End If

            ' The grouping below only merges consecutive rows, so strOrderBy must keep rows of one
            ' registration adjacent.
            strQuery &= strOrderBy
            dtDataAPPO_stu = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            For Each DrAtt In dtDataAPPO_stu.Rows
                ' A row with the same registration date, number and xx_ftfig as the previous row
                ' adds into the record already inserted for it, rather than creating a new one.
                If NTSCDate(strData) = NTSCDate(DrAtt.Item("mi_datreg")) And lNumDoc = NTSCInt(DrAtt.Item("mi_numreg")) And strFtFig = NTSCStr(DrAtt.Item("xx_ftfig")) Then

                    ' Setting codditt to its own value only opens the SET list, so each optional
                    ' fragment below can start with a comma. If nothing matches, the UPDATE
                    ' changes nothing else.
                    strQuery = "UPDATE TSCADEN SET codditt = " & CStrSQL(strDitta)
                    With DrAtt
                        ' In SCAD mode the whole result set is scanned for a row of this same
                        ' registration that is a type 1 sales document with tb_estrdat2 '4'. The
                        ' match can be any row of the registration, not only the current one.
                        If nUsa = 1 Then 'se estrazione dati per scaden istantanee
                            bRet = False
                            For i = 0 To dtDataAPPO_stu.Rows.Count - 1
                                If NTSCDate(dtDataAPPO_stu.Rows(i).Item("mi_datreg")) = NTSCDate(DrAtt.Item("mi_datreg")) And _
                                   NTSCInt(dtDataAPPO_stu.Rows(i).Item("mi_numreg")) = NTSCInt(DrAtt.Item("mi_numreg")) And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("mi_tregiva")) = "V" And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_tdociva")) = "1" And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_estrdat2")) = "4" _
                                   Then
                                    bRet = True
                                    Exit For
                                End If
                            Next
                            If bRet = True Then
                                ' Such a registration sends taxable plus tax to sc_impval and
                                ' skips every other column, e.g. 100 + 22 adds 122.
                                strQuery &= ", sc_impval = (sc_impval + " & CDblSQL(NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))) & ")"
                                GoTo SkippaAvanti
                            Else
                                ' Otherwise the same search is repeated for a type 1 purchase
                                ' document with tb_estrdat2 '4', whose totals go to sc_impdanew.
                                bRet = False
                                For i = 0 To dtDataAPPO_stu.Rows.Count - 1
                                    If NTSCDate(dtDataAPPO_stu.Rows(i).Item("mi_datreg")) = NTSCDate(DrAtt.Item("mi_datreg")) And _
                                       NTSCInt(dtDataAPPO_stu.Rows(i).Item("mi_numreg")) = NTSCInt(DrAtt.Item("mi_numreg")) And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("mi_tregiva")) = "A" And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_tdociva")) = "1" And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_estrdat2")) = "4" _
                                       Then
                                        bRet = True
                                        Exit For
                                    End If
                                Next
                                If bRet = True Then
                                    strQuery &= ", sc_impdanew = (sc_impdanew + " & CDblSQL(NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))) & ")"
                                    GoTo SkippaAvanti
                                End If
                            End If
                        End If
                        'docs controvalore (FT. VENDITE) - (NC. ACQUISTO)
                        If NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "1" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        strQuery &= ", sc_importo = (sc_importo + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_importoda = (sc_importoda + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                                Case Else   'SCAD
                                    ' And binds tighter than Or, so this reads: blank tb_estrdat2,
                                    ' or a value that is neither '4' nor '6'. Rows with '4' were
                                    ' handled by the SCAD search above.
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "4" And _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        strQuery &= ", sc_importo = (sc_importo + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_importoda = (sc_importoda + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                            End Select
                        End If
                        If nUsa = 1 Then 'se scaden istantanee
                            If NTSCStr(.Item("mi_tregiva")) = "V" And _
                               NTSCStr(.Item("tb_tdociva")) = "1" And _
                               NTSCStr(.Item("tb_estrdat2")) = "4" _
                                Then
                                strQuery &= ", sc_impval = (sc_impval + " & CDblSQL(NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))) & ")"
                            End If
                        End If
                        ' Register V type 3 or register A type 2 feed sc_cambio and sc_impfat. In
                        ' SCAD mode only '6' is excluded here, since '4' is excluded only for type
                        ' 1 documents.
                        If NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "3" Or _
                           NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "2" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        strQuery &= ", sc_cambio = (sc_cambio + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_impfat = (sc_impfat + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        strQuery &= ", sc_cambio = (sc_cambio + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_impfat = (sc_impfat + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                            End Select
                        End If
                        ' Register A type 1 feeds sc_bolli and sc_speins, with the same mode rules
                        ' as the V type 1 case.
                        If NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "1" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        strQuery &= ", sc_bolli = (sc_bolli + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_speins = (sc_speins + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "4" And _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        strQuery &= ", sc_bolli = (sc_bolli + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_speins = sc_speins + " & CDblSQL(NTSCDec(.Item("mi_importo")))
                                    End If
                            End Select
                        End If
                        If nUsa = 1 Then 'se scaden istantanee
                            If NTSCStr(.Item("mi_tregiva")) = "A" And _
                               NTSCStr(.Item("tb_tdociva")) = "1" And _
                               NTSCStr(.Item("tb_estrdat2")) = "4" _
                                Then
                                strQuery &= ", sc_impdanew = (sc_impdanew + " & CDblSQL(NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))) & ")"
                            End If
                        End If
                        'docs vari (NC. VENDITE) - (FT. ACQUISTI)
                        If NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "3" Or _
                           NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "2" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        strQuery &= ", sc_cambiodiff = (sc_cambiodiff + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_impabb = (sc_impabb + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                                Case Else
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        strQuery &= ", sc_cambiodiff = (sc_cambiodiff + " & CDblSQL(NTSCDec(.Item("mi_imponib"))) & "), sc_impabb = (sc_impabb + " & CDblSQL(NTSCDec(.Item("mi_importo"))) & ")"
                                    End If
                            End Select
                        End If
                    End With

' Both SCAD shortcuts land here. The WHERE picks the record of the current group by instance id,
' progressive number lProgr and elaboration id lIdelab.
SkippaAvanti:
                    strQuery &= " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lReadId & " AND sc_conto = " & lProgr & " AND sc_numpar = " & lIdelab
                    Execute(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
                Else
                    ' A new registration starts. Its progressive number becomes the record's
                    ' sc_conto, and every amount is cleared so that only the branch that matches
                    ' this row fills one pair.
                    lProgr += 1
                    decImponib_va = CDec(0)
                    decImposta_va = CDec(0)
                    decImponib_va_da = CDec(0)
                    decImposta_va_da = CDec(0)
                    decImponib_cam = CDec(0)
                    decImposta_cam = CDec(0)
                    decImponib = CDec(0)
                    decImposta = CDec(0)
                    decImponib_av = CDec(0)
                    decImponib_cam_da = CDec(0)
                    decImposta_cam_da = CDec(0)

                    With DrAtt
                        ' Same SCAD search as in the update path. Here a matching sales
                        ' registration stores its total in decImponib_va_da (written to sc_impval)
                        ' and a purchase one in decImponib_av (written to sc_impdanew).
                        If nUsa = 1 Then 'se estrazione dati per scaden istantanee
                            bRet = False
                            For i = 0 To dtDataAPPO_stu.Rows.Count - 1
                                If NTSCDate(dtDataAPPO_stu.Rows(i).Item("mi_datreg")) = NTSCDate(DrAtt.Item("mi_datreg")) And _
                                   NTSCInt(dtDataAPPO_stu.Rows(i).Item("mi_numreg")) = NTSCInt(DrAtt.Item("mi_numreg")) And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("mi_tregiva")) = "V" And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_tdociva")) = "1" And _
                                   NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_estrdat2")) = "4" _
                                   Then
                                    bRet = True
                                    Exit For
                                End If
                            Next
                            If bRet = True Then
                                decImponib_va_da = NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))
                                GoTo SkippaAncoraAvanti
                            Else
                                bRet = False
                                For i = 0 To dtDataAPPO_stu.Rows.Count - 1
                                    If NTSCDate(dtDataAPPO_stu.Rows(i).Item("mi_datreg")) = NTSCDate(DrAtt.Item("mi_datreg")) And _
                                       NTSCInt(dtDataAPPO_stu.Rows(i).Item("mi_numreg")) = NTSCInt(DrAtt.Item("mi_numreg")) And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("mi_tregiva")) = "A" And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_tdociva")) = "1" And _
                                       NTSCStr(dtDataAPPO_stu.Rows(i).Item("tb_estrdat2")) = "4" _
                                       Then
                                        bRet = True
                                        Exit For
                                    End If
                                Next
                                If bRet = True Then
                                    decImponib_av = NTSCDec(.Item("mi_imponib")) + NTSCDec(.Item("mi_importo"))
                                    GoTo SkippaAncoraAvanti
                                End If
                            End If
                        End If
                        'docs controvalore (FT. VENDITE) - (NC. ACQUISTO)
                        If NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "1" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        decImponib_va = NTSCDec(.Item("mi_imponib"))
                                        decImposta_va = NTSCDec(.Item("mi_importo"))
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "4" And _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        decImponib_va = NTSCDec(.Item("mi_imponib"))
                                        decImposta_va = NTSCDec(.Item("mi_importo"))
                                    End If
                            End Select
                        End If
                        If nUsa = 1 Then 'se scaden istantanee
                        End If
                        If NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "3" Or _
                           NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "2" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        decImponib_cam = NTSCDec(.Item("mi_imponib"))
                                        decImposta_cam = NTSCDec(.Item("mi_importo"))
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        decImponib_cam = NTSCDec(.Item("mi_imponib"))
                                        decImposta_cam = NTSCDec(.Item("mi_importo"))
                                    End If
                            End Select
                        End If
                        If NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "1" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        decImponib = NTSCDec(.Item("mi_imponib"))
                                        decImposta = NTSCDec(.Item("mi_importo"))
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "4" And _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        decImponib = NTSCDec(.Item("mi_imponib"))
                                        decImposta = NTSCDec(.Item("mi_importo"))
                                    End If
                            End Select
                        End If
                        If nUsa = 1 Then 'se scaden istantanee
                        End If
                        'docs vari (NC. VENDITE) - (FT. ACQUISTI)
                        If NTSCStr(.Item("mi_tregiva")) = "A" And NTSCStr(.Item("tb_tdociva")) = "3" Or _
                           NTSCStr(.Item("mi_tregiva")) = "V" And NTSCStr(.Item("tb_tdociva")) = "2" Then
                            Select Case nUsa
                                Case 0      'DIAL
                                    If NTSCInt(.Item("tb_tipiva")) <> 4 And _
                                       NTSCInt(.Item("tb_tipiva")) <> 8 Then
                                        decImponib_cam_da = NTSCDec(.Item("mi_imponib"))
                                        decImposta_cam_da = NTSCDec(.Item("mi_importo"))
                                    End If
                                Case Else   'SCAD
                                    If Trim(NTSCStr(.Item("tb_estrdat2"))) = "" Or _
                                       NTSCStr(.Item("tb_estrdat2")) <> "6" Then
                                        decImponib_cam_da = NTSCDec(.Item("mi_imponib"))
                                        decImposta_cam_da = NTSCDec(.Item("mi_importo"))
                                    End If
                            End Select
                        End If
' The counterpart identifier is chosen next: a VAT number if present and not "0", else the fiscal
' code, else, when allowed, the first description. strSignFatt starts at 'S' and becomes 'N' when
' CheckCfpi rejects the chosen code.
SkippaAncoraAvanti:
                        strSignFatt = "S"
                        strIVA = ""
                        strPartitaIVADitta = ""
                        strIdFis = ""

                        ' Only a VAT number fills strPartitaIVADitta. It is checked with CheckCfpi
                        ' kind 2, while a fiscal code uses kind 3.
                        If Trim(NTSCStr(.Item("an_pariva"))) <> "" And Trim(NTSCStr(.Item("an_pariva"))) <> "0" Then
                            strIVA = NTSCStr(.Item("an_pariva"))
                            strPartitaIVADitta = NTSCStr(.Item("an_pariva"))
                            If oApp.CheckCfpi(2, strIVA) = False Then
                                strSignFatt = "N"
                            Else
                                strSignFatt = "S"
                            End If
                        Else
                            If Trim(NTSCStr(.Item("an_codfis"))) <> "" Then
                                strIVA = NTSCStr(.Item("an_codfis"))
                                If oApp.CheckCfpi(3, strIVA) = False Then
                                    strSignFatt = "N"
                                Else
                                    strSignFatt = "S"
                                End If
                            Else
                                ' With no VAT number or fiscal code, the description becomes the
                                ' identifier only if the caller allows empty codes. A subject of
                                ' type 'N' is then marked 'N', and any other type keeps 'S'.
                                If bConsentiPIeCFNulli = True Then
                                    strIVA = Trim(NTSCStr(.Item("an_descr1")))
                                    If NTSCStr(.Item("an_tpsogiva")) = "N" Then
                                        strSignFatt = "N"
                                    End If
                                End If
                            End If
                        End If

                        ' The fiscal code is stored on its own whatever identifier was chosen
                        ' above, even when it is blank.
                        strIdFis = NTSCStr(.Item("an_codfis"))

                        'Sono state aggiunte queste due righe dopo la nota del 10 agosto delle Entrate [abbinamento punti vendita/fatture]
                        If bModuloANG = True And bAggiornaDaANASTO = True Then
                            ' When RitornaDatiDaANASTO finds data for this account and
                            ' registration date, its first row overrides the values from the
                            ' account record. If it returns False, the account record values stay.
                            If RitornaDatiDaANASTO(strDitta, NTSCInt(.Item("an_codanag")), NTSCStr(.Item("mi_datreg")), dtDataAPPO_dss) = True Then
                                ' as_pariva is taken and checked even if blank. For a blank one
                                ' the flag is then reset by the fiscal code check below, unless
                                ' the empty-code branch is the one that applies.
                                strPartitaIVADitta = NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_pariva"))
                                If oApp.CheckCfpi(2, strPartitaIVADitta) = False Then
                                    strSignFatt = "N"
                                Else
                                    strSignFatt = "S"
                                End If
                                If Trim(NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_pariva"))) <> "" And Trim(NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_pariva"))) <> "0" Then
                                    strIVA = NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_pariva"))

                                ElseIf Trim(NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_codfis"))) <> "" Then
                                    strIVA = NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_codfis"))
                                    If oApp.CheckCfpi(3, strIVA) = False Then
                                        strSignFatt = "N"
                                    Else
                                        strSignFatt = "S"
                                    End If

                                ElseIf bConsentiPIeCFNulli = True Then
                                    strIVA = Trim(NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_descr1")))
                                    If NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_tpsogiva")) = "N" Then
                                        strSignFatt = "N"
                                    End If
                                End If

                                ' The separate fiscal code is replaced only by a non-blank one, so
                                ' a blank as_codfis keeps an_codfis.
                                If Trim(NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_codfis"))) <> "" Then
                                    strIdFis = NTSCStr(dtDataAPPO_dss.Rows(0).Item("as_codfis"))
                                End If
                            End If
                            ' Emptied so the next row's lookup does not see this row's data.
                            dtDataAPPO_dss.Clear()
                        End If

                        ' The chosen identifier is cut to 40 characters for sc_descr. The record
                        ' is tagged with the instance id, progressive number and elaboration id,
                        ' which the UPDATE path and the final read-back use to find it.
                        strQuery = "INSERT INTO TSCADEN (codditt, instid, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_causale, sc_descr, " & _
                                       "sc_darave, sc_importo, sc_importoda, sc_datdoc, sc_alfdoc, sc_numdoc, sc_insolu, sc_codpaga, sc_tippaga, sc_codbanc, " & _
                                       "sc_sollec, sc_codvalu, sc_impval, sc_impvalda, sc_codcage, sc_abi, sc_cab, sc_numcc, sc_controp, sc_cambio, sc_impfat, " & _
                                       "sc_salcon, sc_banc1, sc_banc2, sc_flsta, sc_fldis, sc_flsaldato, sc_dtdist, sc_opdist, sc_dtsaldato, sc_coddest, sc_bolli, " & _
                                       "sc_speins, sc_anneff, sc_numeff, sc_anndist, sc_numdist, sc_datreg, sc_numreg, sc_rgsaldato, sc_integr, sc_numprot, sc_ultagg, " & _
                                       "sc_caubloc, sc_opnome, sc_commeca, sc_subcommeca, sc_descr1, sc_descauc, sc_despaga, sc_desbanc, sc_descage, sc_descontrop, " & _
                                       "sc_desdest, sc_descomme, sc_desvalu, sc_cambionew, sc_impdanew, sc_cambiodiff, sc_alfpro, sc_gennac, sc_impabb, " & _
                                       "sc_cauval, sc_tipcvs) " & _
                                       "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lReadId) & ", " & lProgr & ", 0, " & CStrSQL(DrAtt.Item("an_tipo")) & ", " & lIdelab & ", 0, " & CDataSQL(NTSCDate(DrAtt.Item("mi_datreg3"))) & ", 0, " & CStrSQL(Left(strIVA, 40)) & ", 'A', " & CDblSQL(decImponib_va) & ", " & CDblSQL(decImposta_va) & ", " & CDataSQL(NTSCDate(DrAtt.Item("mi_datdoc"))) & ", "

                        ' A tb_tipreg2 other than a single space takes the document series and
                        ' number from the partita fields. A blank one takes them from the document
                        ' fields.
                        If NTSCStr(DrAtt.Item("tb_tipreg2")) <> " " Then
                            strQuery = strQuery & CStrSQL(DrAtt.Item("mi_alfpar")) & ", " & CStr(NTSCInt(DrAtt.Item("mi_numpar"))) & ","
                        Else
                            strQuery = strQuery & CStrSQL(DrAtt.Item("mi_alfdoc")) & ", " & CStr(NTSCInt(DrAtt.Item("mi_numdoc"))) & ","
                        End If

                        ' The 1900 date fills sc_ultagg. sc_caubloc stores 1 for a debit (D) row
                        ' and 2 otherwise, and the read-back turns it into xx_darave 'D' or 'A'.
                        strQuery = strQuery & " 'N', 0, 1, 0, 0, 0, " & CDblSQL(decImponib_va_da) & ", 0, 0, " & NTSCInt(DrAtt.Item("an_conto")) & ", 0, NULL, 0, " & CDblSQL(decImponib_cam) & ", " & CDblSQL(decImposta_cam) & ", 'C', 'N', NULL, 'N', 'N', 'N', NULL, " & CStrSQL(strIdFis) & ", NULL, 0, " & CDblSQL(decImponib) & ", " & CDblSQL(decImposta) & ", 0, 0, 0, 0, " & CDataSQL(NTSCDate(DrAtt.Item("mi_datreg"))) & ", " & NTSCInt(DrAtt.Item("mi_numreg")) & ", 0, " & CStrSQL(strSignFatt) & ", 0, " & CDataSQL(NTSCDate(IntSetDate("01/01/1900"))) & ", " & IIf(NTSCStr(DrAtt.Item("mi_darave")) = "D", 1, 2).ToString & ", ' ', 0, 'FA', " & CStrSQL(DrAtt.Item("an_descr1")) & ", " & CStrSQL(strPartitaIVADitta) & ", NULL, NULL, NULL, NULL, NULL, NULL,"
                        strTipoConto = NTSCStr(DrAtt.Item("tb_tdociva"))

                        ' The extraction filter only admits document types 1, 2 or 3, so one of
                        ' the first three cases always appends the sc_desvalu letter the value
                        ' list needs.
                        Select Case strTipoConto
                            Case "1"
                                strQuery = strQuery & " 'F',"
                            Case "2"
                                strQuery = strQuery & " 'N',"
                            Case "3"
                                strQuery = strQuery & " 'D',"
                            Case "4"
                                strQuery = strQuery & " 'C',"
                        End Select

                        strQuery = strQuery & " 0, " & CDblSQL(decImponib_av) & ", " & CDblSQL(decImponib_cam_da) & ","

                        ' Values M and S of mi_flcee are stored as a blank. Any other value is
                        ' copied as it is into sc_alfpro.
                        Select Case NTSCStr(DrAtt.Item("mi_flcee"))
                            Case "M", "S"
                                strQuery = strQuery & " ' ', "
                            Case Else
                                strQuery = strQuery & CStrSQL(DrAtt.Item("mi_flcee")) & ", "
                        End Select

                        strQuery = strQuery & CStrSQL(NTSCStr(DrAtt.Item("xx_ftfig"))) & ", " & CDblSQL(decImposta_cam_da) & ", NULL, " & CStrSQL(DrAtt.Item("mi_tregiva")) & ")"
                    End With

                    Execute(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

                    ' The key is kept for the next row, which the check at the top of the loop
                    ' compares to decide whether to update this record.
                    strData = NTSCDate(DrAtt.Item("mi_datreg")).ToShortDateString
                    lNumDoc = NTSCInt(DrAtt.Item("mi_numreg"))
                    strFtFig = NTSCStr(DrAtt.Item("xx_ftfig"))
                End If
            Next


            ' The extracted rows are dropped and memory is reclaimed before the result is read
            ' back.
            For Each Dr In dtDataAPPO_stu.Rows
                Dr.Delete()
            Next
            dtDataAPPO_stu.Clear()
            dtDataAPPO_stu.AcceptChanges()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()

            ' DataTableCollection.Remove throws if SPRIGHE is missing, which the Catch reports as
            ' NTSException.
            ds.Tables.Remove("SPRIGHE")

            ' Every scratch column is aliased back to its sp_ name, e.g. sc_abi to sp_conto and
            ' sc_subcommeca to sp_quadro. The LEFT JOIN on sc_abi = an_conto adds the account
            ' description, and it stays NULL when no account matches.
            strQuery = "SELECT tscaden.codditt AS codditt, sc_conto as sp_progr, sc_alfpar as sp_tipoconto, sc_numpar as sp_idelab, sc_datsca as sp_datreg, sc_descr as sp_idenCF, " & _
                       "sc_importo as sp_imponibatt, sc_importoda as sp_impostaatt, sc_datdoc as sp_datdoc, sc_alfdoc as sp_alfdoc, sc_numdoc as sp_numdoc, sc_impval as sp_ivanonespatt, " & _
                       "sc_impvalda as sp_impserv, sc_abi as sp_conto, sc_numcc as sp_ragsoc, sc_cambio as sp_imponibvaratt, sc_impfat as sp_impvaratt, sc_banc2 as sp_idiva, " & _
                       "sc_flsta as sp_ivanonesp, sc_fldis as sp_revcharge, sc_flsaldato as sp_autfatt, sc_dtdist as sp_datanasc, sc_opdist as sp_codfis, sc_desdest as sp_cittest, " & _
                       "sc_bolli as sp_imponibpass, sc_speins as sp_impostapass, sc_anndist as sp_opattiveman, sc_numdist as sp_oppassiveman, sc_datreg as sp_datregpn, sc_numreg as sp_numregpn, " & _
                       "sc_integr as sp_picfok, sc_opnome as sp_tipopbl, sc_subcommeca as sp_quadro, sc_descauc as sp_pariva, sc_despaga as sp_cognome, sc_descage as sp_nome, " & _
                       "sc_descontrop as sp_comuest, sc_descomme as sp_indirest, sc_desvalu as sp_tipdoc, sc_impdanew as sp_ivanonesppass, sc_cambiodiff as sp_imponibvarpass, " & _
                       "sc_alfpro as sp_nolleas, sc_impabb as sp_impvarpass, sc_cauval as sp_provest, sc_tipcvs as sp_tipmov, sc_codpaga as sp_statestnasc, sc_codbanc as sp_statest, " & _
                       "sc_insolu as sp_insmanuale, sc_banc1 as sp_riepilogativo, CASE WHEN sc_caubloc = 1 THEN 'D' ELSE 'A' END AS xx_darave, '' AS xx_sel, an_descr1 AS xx_descr1, sc_gennac AS sp_ftfg " & _
                       "FROM tscaden LEFT JOIN anagra ON tscaden.codditt = anagra.codditt AND tscaden.sc_abi = anagra.an_conto " & _
                       "WHERE tscaden.codditt = " & CStrSQL(strDitta) & " AND instid = " & lReadId
            OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "SPRIGHE", ds, Nothing)
            ' The loaded rows are accepted, so the caller starts with no pending changes.
            ds.Tables("SPRIGHE").AcceptChanges()

            Return True

        Catch ex As Exception
            ' The last query text is attached to the error to show which SQL statement failed.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiFA" & vbCrLf & strQuery, oApp.InfoError, "", False))
        Finally
            ' Runs on success and on failure, resetting the scratch rows of this instance and
            ' disposing both work tables.
            ResetTblInstId("TSCADEN", False, lReadId)
            dtDataAPPO_stu.Clear()
            dtDataAPPO_stu.Dispose()
            dtDataAPPO_dss.Clear()
            dtDataAPPO_dss.Dispose()
        End Try
    End Function

End Class
