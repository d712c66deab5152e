' Adds one row to the caller's SPRIGHE table for each VAT movement returned by a caller-supplied
' extraction query. Before it runs, the query is narrowed to document types '1', '2' and '3', to
' register types 'V' (blank secondary register type only) or 'A', and to counterparts chosen by
' subject type, country and code rules. A period code adds a month or quarter filter. For period
' runs, type '1' documents whose registration total does not exceed a configured threshold are
' skipped. Each kept movement gets the next value of the caller's counter, plus counterpart
' identity and address fields, document references, and amounts split into active, passive and
' variation columns.
Imports SytaVan.CLN__STD
Partial Public Class CLDEFSPES
    Inherits CLD__BASE
    ''' <summary>
    ''' Returns True when every movement has been processed. Any error is rethrown as NTSException.
    ''' nMeseBL is -1 for a yearly run, 1 to 12 for a month, or 13 to 16 for a quarter. lProgr is
    ''' read and advanced in place, so repeated calls keep numbering in sequence. ds must already
    ''' contain an SPRIGHE table with the sp_ and xx_ columns written below.
    ''' </summary>
    Public Overridable Function EstraiDatiBL_1(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal nMeseBL As Integer, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        Dim dblSoglia As Decimal = 0
        Dim dblTotFatt As Decimal = 0
        Dim dtDati As DataTable = New DataTable
        Dim dtRawDati As DataTable = New DataTable
        Dim drChiaviPrimaNota As DataRow
        Dim Clgroupby As CLEGROUPBY = Nothing
        Dim i As Integer
        Dim strSQL As String = ""
        Dim strWhereAgg As String = ""
        Dim dtPN As DataTable = New DataTable
        Dim vettstr() As String

        Try
            If nMeseBL = -1 Then
                ' The yearly run reads SogliaBLAnnuale and period runs read SogliaRegistrazione.
                ' The defaults are 10000 and 500 when the setting is absent.
                dblSoglia = CLN__STD.NTSCDec(GetSettingBus("BSEFSPES", "OPZIONI", ".", "SogliaBLAnnuale", "10000", " ", "10000"))
            Else
                dblSoglia = CLN__STD.NTSCDec(GetSettingBus("BSEFSPES", "OPZIONI", ".", "SogliaRegistrazione", "500", " ", "500"))
            End If

            ' Both the subject-type branch and the 'R' branch require tabstat.tb_codnaz = 'S' and
            ' exclude an_codnscol 'PRBL'. Only the 'R' branch also limits mi_datreg3 to dates
            ' before the fixed cutoff. Rows with a non-empty an_nazion1 and an_nazion2 = 'BLX' are
            ' admitted by either branch.
            strWhereAgg = " AND tb_tdociva IN ('1', '2', '3') AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'A')) " & _
                          "AND (" & _
                          "((an_tpsogiva IN ('E', 'D', 'I') AND tabstat.tb_codnaz = 'S' AND (an_codnscol IS NULL OR an_codnscol <> 'PRBL')) OR ((an_nazion1 IS NOT NULL AND an_nazion1 <> '') AND an_nazion2 = 'BLX')) " & _
                          "OR " & _
                          "(anagra.an_tpsogiva = 'R' AND tabstat.tb_codnaz = 'S' AND moviva.mi_datreg3 < " & CLN__STD.CDataSQL(CLN__STD.IntSetDate("24/02/2014")) & ") AND (an_codnscol IS NULL OR an_codnscol <> 'PRBL') OR ((an_nazion1 IS NOT NULL AND an_nazion1 <> '') AND an_nazion2 = 'BLX')" & _
                          ")"

            ' Quarter codes map as 13 to months 1-3, 14 to 4-6, 15 to 7-9 and 16 to 10-12. The
            ' value -1, or any other code, adds no month filter, so the whole span of the base
            ' query is read.
            Select Case nMeseBL
                Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12
                    strWhereAgg = strWhereAgg & " AND MONTH(mi_datreg3) = " & nMeseBL
                Case 13
                    strWhereAgg = strWhereAgg & " AND MONTH(mi_datreg3) BETWEEN 1 AND 3"
                Case 14
                    strWhereAgg = strWhereAgg & " AND MONTH(mi_datreg3) BETWEEN 4 AND 6"
                Case 15
                    strWhereAgg = strWhereAgg & " AND MONTH(mi_datreg3) BETWEEN 7 AND 9"
                Case 16
                    strWhereAgg = strWhereAgg & " AND MONTH(mi_datreg3) BETWEEN 10 AND 12"
            End Select

            ' The release is compared on its first two characters only. A release string beginning
            ' "20" takes the single-query path, and one beginning "21" or higher takes the UNION
            ' path.
            If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                strSQL = strQueryEstrazione & strWhereAgg
            Else
                'divido le due parte della UNION
                ReDim vettstr(6)
                ' On this path the query must contain " UNION ". Without it InStr returns 0, Mid
                ' receives length -1 and throws, and the Catch reports the error together with the
                ' SQL text.
                vettstr(0) = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary) - 1)
                vettstr(1) = strWhereAgg
                vettstr(2) = " UNION "
                ' The offset of 7 is the length of " UNION ", so the second part starts right
                ' after the separator.
                vettstr(3) = Mid(strQueryEstrazione, (InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary)) + 7)
                ' The second part repeats the same filter, but tests mi_datreg instead of
                ' mi_datreg3 against the cutoff date.
                vettstr(4) = " AND tb_tdociva IN ('1', '2', '3') AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'A')) " & _
                          "AND (" & _
                          "((an_tpsogiva IN ('E', 'D', 'I') AND tabstat.tb_codnaz = 'S' AND (an_codnscol IS NULL OR an_codnscol <> 'PRBL')) OR ((an_nazion1 IS NOT NULL AND an_nazion1 <> '') AND an_nazion2 = 'BLX')) " & _
                          "OR " & _
                          "(anagra.an_tpsogiva = 'R' AND tabstat.tb_codnaz = 'S' AND mi_datreg < "
                vettstr(5) = CLN__STD.CDataSQL(CLN__STD.IntSetDate("24/02/2014"))
                vettstr(6) = ") AND (an_codnscol IS NULL OR an_codnscol <> 'PRBL') OR ((an_nazion1 IS NOT NULL AND an_nazion1 <> '') AND an_nazion2 = 'BLX')" & _
                          ")"

                ' The first part already holds strWhereAgg, including its mi_datreg3 month filter.
                ' The mi_datreg month filter appended below therefore lands at the end and narrows
                ' only the second part.
                strSQL = vettstr(0) & vettstr(1) & vettstr(2) & vettstr(3) & vettstr(4) & vettstr(5) & vettstr(6)
                Select Case nMeseBL
                    Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12
                        strSQL = strSQL & " AND MONTH(mi_datreg) = " & nMeseBL
                    Case 13
                        strSQL = strSQL & " AND MONTH(mi_datreg) BETWEEN 1 AND 3"
                    Case 14
                        strSQL = strSQL & " AND MONTH(mi_datreg) BETWEEN 4 AND 6"
                    Case 15
                        strSQL = strSQL & " AND MONTH(mi_datreg) BETWEEN 7 AND 9"
                    Case 16
                        strSQL = strSQL & " AND MONTH(mi_datreg) BETWEEN 10 AND 12"
                End Select
            End If

            ' strOrderBy comes from the class and is applied to the whole statement. On the UNION
            ' path this orders the combined result.
            strSQL = strSQL & strOrderBy

            ' The query runs against the company database. Every later field read expects the
            ' result to include the anagra, tabstat and moviva columns named below.
            dtPN = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            For i = 0 To dtPN.Rows.Count - 1
                ' The threshold test applies only to type '1' documents in period runs. Types '2'
                ' and '3', and every row of a yearly run, always get an SPRIGHE row.
                If NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And Not nMeseBL = -1 Then
                    dblTotFatt = 0
                    Clgroupby = New CLEGROUPBY
                    ' The sums cover every fetched row sharing this row's mi_datreg and mi_numreg.
                    ' All type '1' rows of one registration therefore get the same total, and are
                    ' kept or dropped together. Example: tax 22 plus taxable 100 gives 122, which
                    ' is at most 500, so the row is skipped. If the grouping returns False, the
                    ' row is kept.
                    If Clgroupby.NTSGroupBy(dtPN, dtDati, "SUM(mi_importo) AS Importo, SUM(mi_imponib) AS Imponib", "mi_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtPN.Rows(i)("mi_datreg"))) & " AND mi_numreg = " & NTSCInt(dtPN.Rows(i)("mi_numreg")), "mi_datreg, mi_numreg") Then
                        dblTotFatt = CLN__STD.NTSCDec(dtDati.Rows(0).Item("Importo")) + CLN__STD.NTSCDec(dtDati.Rows(0).Item("Imponib"))
                        ' The total is made positive so that negative-signed registrations are
                        ' compared by size. A total of -600 becomes 600 and passes a 500
                        ' threshold.
                        If dblTotFatt < 0 Then
                            dblTotFatt *= -1
                        End If
                        If dblTotFatt <= dblSoglia Then
                            Continue For
                        End If
                    End If
                End If

                ' The counter is advanced only for rows actually added, so skipped movements leave
                ' no gaps in sp_progr.
                lProgr += 1

                ' Rows.Add() with no arguments appends an empty row. That row is then fetched as
                ' the last one so its columns can be filled in.
                ds.Tables("SPRIGHE").Rows.Add()
                drChiaviPrimaNota = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                drChiaviPrimaNota("codditt") = strDitta
                drChiaviPrimaNota("sp_progr") = lProgr
                drChiaviPrimaNota("sp_idelab") = lIdelab
                drChiaviPrimaNota("sp_quadro") = "BL"
                drChiaviPrimaNota("sp_tipmov") = NTSCStr(dtPN.Rows(i)("mi_tregiva"))


                ' Given the filter on tb_tdociva, the fetched rows carry '1', '2' or '3', which
                ' map to F, N and D.
                Select Case NTSCStr(dtPN.Rows(i)("tb_tdociva"))
                    Case "1"
                        drChiaviPrimaNota("sp_tipdoc") = "F"
                    Case "2"
                        drChiaviPrimaNota("sp_tipdoc") = "N"
                    Case "3"
                        drChiaviPrimaNota("sp_tipdoc") = "D"
                    Case "4"
                        drChiaviPrimaNota("sp_tipdoc") = "C"
                End Select
                ' sp_picfok stays "S" unless the identity comes from an_codfis, the subject type
                ' is "N", and CheckCfpi rejects the code.
                drChiaviPrimaNota("sp_picfok") = "S"
                ' The identity is the first non-empty value from this list: domestic VAT number
                ' (also skipped when "0"), tax code, foreign VAT number (also skipped when "0"),
                ' foreign tax code.
                If NTSCStr(dtPN.Rows(i)("an_pariva")).Trim <> "" And NTSCStr(dtPN.Rows(i)("an_pariva")).Trim <> "0" Then
                    drChiaviPrimaNota("sp_idenCF") = NTSCStr(dtPN.Rows(i)("an_pariva"))
                ElseIf NTSCStr(dtPN.Rows(i)("an_codfis")).Trim() <> "" Then
                    drChiaviPrimaNota("sp_idenCF") = NTSCStr(dtPN.Rows(i)("an_codfis"))

                    If NTSCStr(dtPN.Rows(i)("an_tpsogiva")) = "N" Then
                        If Not oApp.CheckCfpi(3, NTSCStr(dtPN.Rows(i)("an_codfis"))) Then drChiaviPrimaNota("sp_picfok") = "N" Else drChiaviPrimaNota("sp_picfok") = "S"
                    End If
                ElseIf NTSCStr(dtPN.Rows(i)("an_estpariva")).Trim <> "" And NTSCStr(dtPN.Rows(i)("an_estpariva")).Trim <> "0" Then
                    drChiaviPrimaNota("sp_idenCF") = NTSCStr(dtPN.Rows(i)("an_estpariva"))
                ElseIf NTSCStr(dtPN.Rows(i)("an_codfisest")).Trim() <> "" Then
                    drChiaviPrimaNota("sp_idenCF") = NTSCStr(dtPN.Rows(i)("an_codfisest"))
                ElseIf bConsentiPIeCFNulli Then
                    drChiaviPrimaNota("sp_idenCF") = NTSCStr(dtPN.Rows(i)("an_descr1")).Trim
                End If
                drChiaviPrimaNota("sp_tipoconto") = NTSCStr(dtPN.Rows(i)("an_tipo"))
                drChiaviPrimaNota("sp_conto") = NTSCInt(dtPN.Rows(i)("an_conto"))
                drChiaviPrimaNota("xx_descr1") = NTSCStr(dtPN.Rows(i)("an_descr1"))
                If NTSCStr(dtPN.Rows(i)("an_pariva")).Trim <> "" Then
                    drChiaviPrimaNota("sp_pariva") = NTSCStr(dtPN.Rows(i)("an_pariva"))
                End If
                drChiaviPrimaNota("sp_codfis") = NTSCStr(dtPN.Rows(i)("an_codfis"))
                ' Both state codes start at 0, so a row keeps 0 when tb_cod770 is empty and
                ' an_nazion2 is not BLX.
                drChiaviPrimaNota("sp_statestnasc") = 0
                drChiaviPrimaNota("sp_statest") = 0
                ' Type "F" fills the name, birth date and birthplace fields, and "G" fills the
                ' company name and address fields. Any other an_persfg value fills neither group.
                Select Case NTSCStr(dtPN.Rows(i)("an_persfg"))
                    Case "F"
                        drChiaviPrimaNota("sp_cognome") = NTSCStr(dtPN.Rows(i)("an_cognome"))
                        drChiaviPrimaNota("sp_nome") = NTSCStr(dtPN.Rows(i)("an_nome"))
                        If NTSCStr(dtPN.Rows(i)("an_datnasc")).Trim <> "" Then
                            drChiaviPrimaNota("sp_datanasc") = NTSCStr(dtPN.Rows(i)("an_datnasc"))
                        End If
                        drChiaviPrimaNota("sp_comuest") = NTSCStr(dtPN.Rows(i)("an_citnasc"))
                        drChiaviPrimaNota("sp_provest") = NTSCStr(dtPN.Rows(i)("an_pronasc"))
                        If NTSCStr(dtPN.Rows(i)("tb_cod770")) <> "" Then
                            drChiaviPrimaNota("sp_statestnasc") = NTSCInt(dtPN.Rows(i)("tb_cod770"))
                        End If
                        ' For BLX counterparts, tb_cod770_1 overrides any code taken from
                        ' tb_cod770.
                        If NTSCStr(dtPN.Rows(i)("an_nazion2")).ToUpper = "BLX" Then
                            drChiaviPrimaNota("sp_statestnasc") = NTSCInt(dtPN.Rows(i)("tb_cod770_1"))
                        End If
                    Case "G"
                        ' Subject type "D" takes the company name from an_descr2. All others take
                        ' it from an_descr1.
                        If NTSCStr(dtPN.Rows(i)("an_tpsogiva")) = "D" Then
                            drChiaviPrimaNota("sp_ragsoc") = NTSCStr(dtPN.Rows(i)("an_descr2"))
                        Else
                            drChiaviPrimaNota("sp_ragsoc") = NTSCStr(dtPN.Rows(i)("an_descr1"))
                        End If
                        drChiaviPrimaNota("sp_cittest") = NTSCStr(dtPN.Rows(i)("an_citta"))
                        If NTSCStr(dtPN.Rows(i)("tb_cod770")) <> "" Then
                            drChiaviPrimaNota("sp_statest") = NTSCInt(dtPN.Rows(i)("tb_cod770"))
                        End If
                        If NTSCStr(dtPN.Rows(i)("an_nazion2")).ToUpper = "BLX" Then
                            drChiaviPrimaNota("sp_statest") = NTSCInt(dtPN.Rows(i)("tb_cod770_1"))
                        End If
                        ' On releases below 21 the address is cut to 50 characters. A 60-character
                        ' an_indir keeps its first 50.
                        If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                            drChiaviPrimaNota("sp_indirest") = IIf(NTSCStr(dtPN.Rows(i)("an_indir")).Length > 50, Left(NTSCStr(dtPN.Rows(i)("an_indir")), 50), NTSCStr(dtPN.Rows(i)("an_indir"))).ToString
                        Else
                            drChiaviPrimaNota("sp_indirest") = NTSCStr(dtPN.Rows(i)("an_indir"))
                        End If
                End Select
                ' This order differs from sp_idenCF: foreign VAT number, then foreign tax code,
                ' then domestic tax code. Here "0" is not excluded, and the value stays "" if all
                ' three are blank.
                drChiaviPrimaNota("sp_idiva") = ""
                If NTSCStr(dtPN.Rows(i)("an_estpariva")).Trim <> "" Then
                    drChiaviPrimaNota("sp_idiva") = NTSCStr(dtPN.Rows(i)("an_estpariva"))
                ElseIf NTSCStr(dtPN.Rows(i)("an_codfisest")).Trim <> "" Then
                    drChiaviPrimaNota("sp_idiva") = NTSCStr(dtPN.Rows(i)("an_codfisest"))
                ElseIf NTSCStr(dtPN.Rows(i)("an_codfis")).Trim <> "" Then
                    drChiaviPrimaNota("sp_idiva") = NTSCStr(dtPN.Rows(i)("an_codfis"))
                End If
                If NTSCStr(dtPN.Rows(i)("mi_datdoc")).Trim <> "" Then
                    drChiaviPrimaNota("sp_datdoc") = NTSCStr(dtPN.Rows(i)("mi_datdoc"))
                End If
                drChiaviPrimaNota("sp_datreg") = NTSCStr(dtPN.Rows(i)("mi_datreg3"))
                ' A non-blank secondary register type takes the number and series from
                ' mi_numpar/mi_alfpar instead of the document fields. Given the filter, only 'A'
                ' rows can have one.
                If NTSCStr(dtPN.Rows(i)("tb_tipreg2")) <> " " Then
                    drChiaviPrimaNota("sp_alfdoc") = NTSCStr(dtPN.Rows(i)("mi_alfpar"))
                    drChiaviPrimaNota("sp_numdoc") = NTSCInt(dtPN.Rows(i)("mi_numpar"))
                Else
                    drChiaviPrimaNota("sp_alfdoc") = NTSCStr(dtPN.Rows(i)("mi_alfdoc"))
                    drChiaviPrimaNota("sp_numdoc") = NTSCInt(dtPN.Rows(i)("mi_numdoc"))
                End If

                ' The flcee values "M" and "S" select the non-taxable columns below and are
                ' blanked here. Any other value is copied as is.
                Select Case NTSCStr(dtPN.Rows(i)("mi_flcee"))
                    Case "M", "S"
                        drChiaviPrimaNota("sp_nolleas") = " "
                    Case Else
                        drChiaviPrimaNota("sp_nolleas") = NTSCStr(dtPN.Rows(i)("mi_flcee"))
                End Select
                drChiaviPrimaNota("sp_ivanonesp") = "N"
                drChiaviPrimaNota("sp_revcharge") = "N"
                drChiaviPrimaNota("sp_autfatt") = "N"
                ' Type 'V' invoices with a blank secondary register go to active taxable and tax,
                ' unless tb_tipiva is 4 or 8.
                If NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "V" And NTSCStr(dtPN.Rows(i)("tb_tipreg2")) = " " And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And NTSCInt(dtPN.Rows(i)("tb_tipiva")) <> 4 And NTSCInt(dtPN.Rows(i)("tb_tipiva")) <> 8 Then
                    drChiaviPrimaNota("sp_imponibatt") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                    drChiaviPrimaNota("sp_impostaatt") = NTSCDec(dtPN.Rows(i)("mi_importo"))
                Else
                    drChiaviPrimaNota("sp_imponibatt") = 0
                    drChiaviPrimaNota("sp_impostaatt") = 0
                End If
                ' The same invoices with tb_tipiva 4 go to sp_ivanonespatt when flcee is "M", or
                ' to sp_impserv when it is "S". Only the taxable amount is carried.
                If NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "V" And NTSCStr(dtPN.Rows(i)("tb_tipreg2")) = " " And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And NTSCInt(dtPN.Rows(i)("tb_tipiva")) = 4 And NTSCStr(dtPN.Rows(i)("mi_flcee")) = "M" Then
                    drChiaviPrimaNota("sp_ivanonespatt") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                Else
                    drChiaviPrimaNota("sp_ivanonespatt") = 0
                End If
                If NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "V" And NTSCStr(dtPN.Rows(i)("tb_tipreg2")) = " " And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And NTSCInt(dtPN.Rows(i)("tb_tipiva")) = 4 And NTSCStr(dtPN.Rows(i)("mi_flcee")) = "S" Then
                    drChiaviPrimaNota("sp_impserv") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                Else
                    drChiaviPrimaNota("sp_impserv") = 0
                End If
                ' A 'V' type '3' document and an 'A' type '2' document both count as active
                ' variations.
                If (NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "V" And NTSCStr(dtPN.Rows(i)("tb_tipreg2")) = " " And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "3") Or (NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "A" And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "2") Then
                    drChiaviPrimaNota("sp_imponibvaratt") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                    drChiaviPrimaNota("sp_impvaratt") = NTSCDec(dtPN.Rows(i)("mi_importo"))
                Else
                    drChiaviPrimaNota("sp_imponibvaratt") = 0
                    drChiaviPrimaNota("sp_impvaratt") = 0
                End If
                ' Type 'A' invoices follow the same tb_tipiva 4/8 exclusion as the active side.
                ' They are not limited by the secondary register type.
                If NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "A" And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And NTSCInt(dtPN.Rows(i)("tb_tipiva")) <> 4 And NTSCInt(dtPN.Rows(i)("tb_tipiva")) <> 8 Then
                    drChiaviPrimaNota("sp_imponibpass") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                    drChiaviPrimaNota("sp_impostapass") = NTSCDec(dtPN.Rows(i)("mi_importo"))
                Else
                    drChiaviPrimaNota("sp_imponibpass") = 0
                    drChiaviPrimaNota("sp_impostapass") = 0
                End If
                ' Unlike the active side, this column takes every tb_tipiva 4 purchase invoice,
                ' whatever the flcee value.
                If NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "A" And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "1" And NTSCInt(dtPN.Rows(i)("tb_tipiva")) = 4 Then
                    drChiaviPrimaNota("sp_ivanonesppass") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                Else
                    drChiaviPrimaNota("sp_ivanonesppass") = 0
                End If
                ' This mirrors the active variations: a 'V' type '2' document or an 'A' type '3'
                ' document counts as a passive variation.
                If (NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "V" And NTSCStr(dtPN.Rows(i)("tb_tipreg2")) = " " And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "2") Or (NTSCStr(dtPN.Rows(i)("mi_tregiva")) = "A" And NTSCStr(dtPN.Rows(i)("tb_tdociva")) = "3") Then
                    drChiaviPrimaNota("sp_imponibvarpass") = NTSCDec(dtPN.Rows(i)("mi_imponib"))
                    drChiaviPrimaNota("sp_impvarpass") = NTSCDec(dtPN.Rows(i)("mi_importo"))
                Else
                    drChiaviPrimaNota("sp_imponibvarpass") = 0
                    drChiaviPrimaNota("sp_impvarpass") = 0
                End If
                ' The source registration date and number are stored so that each SPRIGHE row can
                ' be traced back to its movement. Manual-entry and summary flags start at "N".
                drChiaviPrimaNota("sp_tipopbl") = "A"
                drChiaviPrimaNota("sp_datregpn") = NTSCStr(dtPN.Rows(i)("mi_datreg"))
                drChiaviPrimaNota("sp_numregpn") = NTSCInt(dtPN.Rows(i)("mi_numreg"))
                drChiaviPrimaNota("sp_insmanuale") = "N"
                drChiaviPrimaNota("sp_opattiveman") = 0
                drChiaviPrimaNota("sp_oppassiveman") = 0
                drChiaviPrimaNota("sp_riepilogativo") = "N"
                drChiaviPrimaNota("xx_darave") = NTSCStr(dtPN.Rows(i)("mi_darave"))
                ' The xx_ftfig column is read only on releases 21 and above, where the query is
                ' expected to return it.
                If NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                    drChiaviPrimaNota("sp_ftfg") = NTSCStr(dtPN.Rows(i)("xx_ftfig"))
                End If

                drChiaviPrimaNota = Nothing
                ' AcceptChanges is called after each row, so all rows built here reach the caller
                ' in the Unchanged state rather than Added.
                ds.Tables("SPRIGHE").AcceptChanges()
            Next

            Return True
        Catch EX As Exception
            ' The message carries the method name and the SQL text built so far, so a failure
            ' during extraction shows the statement that was run.
            Throw New SytaVan.NTSException(CLN__STD.GestError(EX, Me, "EstraiDatiBL_1" & vbCrLf & strSQL, oApp.InfoError, "", False))
        Finally
            ' The Finally block runs on both success and error, clearing and releasing the local
            ' tables. The caller's DataSet is left untouched.
            dtPN.Clear()
            dtPN.Dispose()
            dtRawDati.Clear()
            dtRawDati.Dispose()
        End Try

    End Function

End Class
