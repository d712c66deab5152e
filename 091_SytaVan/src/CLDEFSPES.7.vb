' Extracts VAT movements for the "BL" section and appends one row per movement to the SPRIGHE
' table of the caller's DataSet. It adds a fixed filter to a query supplied by the caller.
' Depending on the database release number, the filter goes either at the end of the query or into
' both halves of a UNION. The query runs on the company database, and each result row is copied
' into SPRIGHE: identifier, personal or company data, document number and amounts. lProgr is
' shared with the caller by reference, so numbering continues across calls.
Imports System.Data.Common
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' Preconditions: ds must already contain a SPRIGHE table with the columns written below, and
    ''' strQueryEstrazione must end in a WHERE clause that accepts an appended " AND (...)". On
    ''' release 21 or later it must also contain " UNION ". Returns True whether or not any rows
    ''' were found; failures surface as NTSException, never as False.
    ''' </summary>
    Public Overridable Function EstraiDatiBL_3(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, _
                                               ByVal bConsentiPIeCFNulli As Boolean, ByVal nUsa As Integer, ByRef lProgr As Integer, _
                                               ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim rsBL As New DataTable
        Dim rsContoStatAn As New DataTable
        Dim strFiltroBL As String = ""

        Try

            strFiltroBL = " AND (tb_tdociva = '1'" _
                        & " AND mi_tregiva = 'A'" _
                        & " AND (" _
                        & "(" _
                        & "(an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " & CDataSQL(IntSetDate("01/07/2013")) & "))" _
                        & " AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" _
                        & " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')" _
                        & ") OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL')" _
                        & " OR" _
                        & " (an_tpsogiva = 'R'" _
                        & " AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL'))" _
                        & " AND mi_flrsm2 <> 'A'" _
                        & " AND mi_datreg3 >= " & CDataSQL(IntSetDate("24/02/2014")) & ")" _
                        & ")"

            ' Each case adds its own exclusion and also the closing parenthesis that balances the
            ' " AND (" opened above. nUsa 0 drops VAT types 4 and 8, and nUsa 1 drops rows whose
            ' tb_estrdat2 is '6'.
            Select Case nUsa
                Case 0
                    strFiltroBL = strFiltroBL & " AND tb_tipiva NOT IN (4, 8))"
                Case 1
                    strFiltroBL = strFiltroBL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
            End Select

            'FAE_2014
            'FAE_2018
            If NTSCInt(Left(oApp.Db.Release.ToString(), 2)) < 21 Then
                ' The release is read from the first two characters of oApp.Db.Release, so a
                ' release string starting with "20" takes this branch and the filter is simply
                ' appended to the whole query.
                strSQL = strQueryEstrazione & strFiltroBL
            Else
                ' The query is split at the first " UNION ", and the 7 added to the position skips
                ' that separator's length. For example, if InStr returns 120, the first part is
                ' characters 1 to 119 and the second starts at 127. The same filter is appended to
                ' each part, but the second part compares mi_datreg instead of mi_datreg3.
                strSQL = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strFiltroBL & " UNION " & _
                         Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & " AND (tb_tdociva = '1'" _
                        & " AND mi_tregiva = 'A'" _
                        & " AND (" _
                        & "(" _
                        & "(an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " & CDataSQL(IntSetDate("01/07/2013")) & "))" _
                        & " AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" _
                        & " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')" _
                        & ") OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL')" _
                        & " OR" _
                        & " (an_tpsogiva = 'R'" _
                        & " AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL'))" _
                        & " AND mi_flrsm2 <> 'A'" _
                        & " AND mi_datreg >= " & CDataSQL(IntSetDate("24/02/2014")) & ")" _
                        & ")"

                ' Closes the parentheses of the second UNION branch with the same exclusion chosen
                ' for the first branch.
                Select Case nUsa
                    Case 0
                        strSQL = strSQL & " AND tb_tipiva NOT IN (4, 8))"
                    Case 1
                        strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
                End Select
            End If

            ' strOrderBy is appended after both branches, so on the UNION form it orders the
            ' combined result.
            strSQL = strSQL & Me.strOrderBy

            rsBL = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            For nCiclo As Integer = 0 To rsBL.Rows.Count - 1

                ' Incremented before each row is written, so the first row gets the incoming value
                ' plus one. The caller sees the last number used.
                lProgr = lProgr + 1

                'apriamo la tabella di supporto
                ds.Tables("SPRIGHE").Rows.Add()
                ' Rows.Add() appends at the end, so the last row is the one just created and
                ' filled here.
                With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                    .Item("codditt") = strDitta
                    .Item("sp_progr") = lProgr
                    .Item("sp_idelab") = lIdelab
                    .Item("sp_quadro") = "BL"
                    .Item("sp_tipmov") = (NTSCStr(rsBL.Rows(nCiclo).Item("mi_tregiva")))

                    ' Estraggo tipo documento (TD) anche per i quadri BL
                    Dim lTipDoc As String = NTSCStr(rsBL.Rows(nCiclo).Item("tb_tdociva"))
                    ' Maps tb_tdociva 1/2/3/4 to F/N/D/C; any other value leaves sp_tipdoc unset.
                    ' The SQL filter only admits type '1', so rows from this query get F.
                    If lTipDoc = "1" Then .Item("sp_tipdoc") = "F"
                    If lTipDoc = "2" Then .Item("sp_tipdoc") = "N"
                    If lTipDoc = "3" Then .Item("sp_tipdoc") = "D"
                    If lTipDoc = "4" Then .Item("sp_tipdoc") = "C"

                    ' Identifier priority: VAT number (not blank and not "0"), then tax code, then
                    ' foreign VAT number (same test), then foreign tax code. If none is present,
                    ' the trimmed name is used only when bConsentiPIeCFNulli is set; otherwise
                    ' sp_idenCF is left unset. sp_picfok stays "S" unless a tax code is chosen for
                    ' an 'N' subject and CheckCfpi(3, ...) rejects it.
                    .Item("sp_picfok") = "S"
                    If NTSCStr(rsBL.Rows(nCiclo).Item("an_pariva")).Trim <> "" And NTSCStr(rsBL.Rows(nCiclo).Item("an_pariva")).Trim <> "0" Then
                        .Item("sp_idenCF") = NTSCStr(rsBL.Rows(nCiclo).Item("an_pariva"))
                    Else
                        If NTSCStr(rsBL.Rows(nCiclo).Item("an_codfis")).Trim <> "" Then
                            .Item("sp_idenCF") = NTSCStr(rsBL.Rows(nCiclo).Item("an_codfis"))

                            If NTSCStr(rsBL.Rows(nCiclo).Item("an_tpsogiva")) = "N" Then
                                If Not oApp.CheckCfpi(3, NTSCStr(rsBL.Rows(nCiclo).Item("an_codfis"))) Then
                                    .Item("sp_picfok") = "N"
                                Else
                                    .Item("sp_picfok") = "S"
                                End If
                            End If

                        Else
                            If NTSCStr(rsBL.Rows(nCiclo).Item("an_estpariva")).Trim <> "" _
                            And NTSCStr(rsBL.Rows(nCiclo).Item("an_estpariva")).Trim <> "0" Then
                                .Item("sp_idenCF") = NTSCStr(rsBL.Rows(nCiclo).Item("an_estpariva"))

                            Else
                                If NTSCStr(rsBL.Rows(nCiclo).Item("an_codfisest")).Trim <> "" Then
                                    .Item("sp_idenCF") = NTSCStr(rsBL.Rows(nCiclo).Item("an_codfisest"))
                                Else
                                    If bConsentiPIeCFNulli Then
                                        .Item("sp_idenCF") = NTSCStr(rsBL.Rows(nCiclo).Item("an_descr1")).Trim
                                    End If
                                End If
                            End If
                        End If
                    End If

                    .Item("sp_tipoconto") = NTSCStr(rsBL.Rows(nCiclo).Item("an_tipo"))
                    .Item("sp_conto") = NTSCInt(rsBL.Rows(nCiclo).Item("an_conto"))
                    .Item("xx_descr1") = NTSCStr(rsBL.Rows(nCiclo).Item("an_descr1"))

                    ' sp_pariva is written whenever the VAT number is not blank, so a "0" is
                    ' stored here even though it was skipped as the identifier.
                    If NTSCStr(rsBL.Rows(nCiclo).Item("an_pariva")).Trim <> "" Then
                        .Item("sp_pariva") = NTSCStr(rsBL.Rows(nCiclo).Item("an_pariva"))
                    End If

                    .Item("sp_codfis") = (NTSCStr(rsBL.Rows(nCiclo).Item("an_codfis")))

                    ' Both state codes default to 0 and are replaced by tb_cod770 only when it is
                    ' not empty, for persons in sp_statestnasc and for companies in sp_statest.
                    .Item("sp_statestnasc") = 0
                    .Item("sp_statest") = 0

                    ' an_persfg "F" fills name and birth data, and "G" fills company name, city
                    ' and address. Any other value leaves all of these unset.
                    Select Case NTSCStr(rsBL.Rows(nCiclo).Item("an_persfg"))
                        Case "F"
                            .Item("sp_cognome") = NTSCStr(rsBL.Rows(nCiclo).Item("an_cognome"))
                            .Item("sp_nome") = NTSCStr(rsBL.Rows(nCiclo).Item("an_nome"))
                            If NTSCStr(rsBL.Rows(nCiclo).Item("an_datnasc")).Trim <> "" Then .Item("sp_datanasc") = NTSCStr(rsBL.Rows(nCiclo).Item("an_datnasc"))

                            .Item("sp_comuest") = NTSCStr(rsBL.Rows(nCiclo).Item("an_citnasc")) 'luogo di nascita non cf
                            .Item("sp_provest") = NTSCStr(rsBL.Rows(nCiclo).Item("an_pronasc")) 'luogo di nascita non cf


                            If NTSCStr(rsBL.Rows(nCiclo).Item("tb_cod770")) <> "" Then .Item("sp_statestnasc") = NTSCInt(rsBL.Rows(nCiclo).Item("tb_cod770"))
                        Case "G"
                            .Item("sp_ragsoc") = NTSCStr(rsBL.Rows(nCiclo).Item("an_descr1"))
                            .Item("sp_cittest") = NTSCStr(rsBL.Rows(nCiclo).Item("an_citta"))
                            If NTSCStr(rsBL.Rows(nCiclo).Item("tb_cod770")) <> "" Then .Item("sp_statest") = NTSCInt(rsBL.Rows(nCiclo).Item("tb_cod770"))

                            'FAE_2014
                            'FAE_2018
                            If NTSCInt(Left(oApp.Db.Release.ToString(), 2)) < 21 Then
                                ' Below release 21 the address is cut to its first 50 characters;
                                ' a 60-character address keeps characters 1 to 50. From release 21
                                ' on it is copied whole.
                                .Item("sp_indirest") = IIf(NTSCStr(rsBL.Rows(nCiclo).Item("an_indir")).Length > 50, _
                                                       Left(NTSCStr(rsBL.Rows(nCiclo).Item("an_indir")), 50), _
                                                       NTSCStr(rsBL.Rows(nCiclo).Item("an_indir"))).ToString
                            Else
                                .Item("sp_indirest") = NTSCStr(rsBL.Rows(nCiclo).Item("an_indir"))
                            End If

                    End Select

                    If NTSCStr(rsBL.Rows(nCiclo).Item("mi_datdoc")).Trim <> "" Then .Item("sp_datdoc") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_datdoc"))

                    ' sp_datreg takes mi_datreg3, while sp_datregpn further down takes mi_datreg,
                    ' so the two dates can differ.
                    .Item("sp_datreg") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_datreg3"))

                    'analizzo il tipo numeratore soggetto IVA per prendere il num reg(part) coerentemente con il num reg usato
                    If NTSCStr(rsBL.Rows(nCiclo).Item("tb_tipreg2")) <> " " Then
                        .Item("sp_alfdoc") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_alfpar"))
                        .Item("sp_numdoc") = NTSCInt(rsBL.Rows(nCiclo).Item("mi_numpar"))
                    Else
                        .Item("sp_alfdoc") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_alfdoc"))
                        .Item("sp_numdoc") = NTSCInt(rsBL.Rows(nCiclo).Item("mi_numdoc"))
                    End If

                    ' Flags "M" and "S" are blanked to a single space; any other value is copied
                    ' unchanged.
                    Select Case NTSCStr(rsBL.Rows(nCiclo).Item("mi_flcee"))
                        Case "M", "S"
                            .Item("sp_nolleas") = " "
                        Case Else
                            .Item("sp_nolleas") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_flcee"))
                    End Select

                    ' All flags and amounts start as "N" or 0, so only the two passive amounts set
                    ' below can end up non-zero.
                    .Item("sp_ivanonesp") = "N"
                    .Item("sp_revcharge") = "N"
                    .Item("sp_autfatt") = "N"

                    .Item("sp_imponibatt") = 0
                    .Item("sp_impostaatt") = 0
                    .Item("sp_ivanonespatt") = 0
                    .Item("sp_impserv") = 0
                    .Item("sp_imponibvaratt") = 0
                    .Item("sp_impvaratt") = 0
                    .Item("sp_imponibpass") = 0
                    .Item("sp_impostapass") = 0
                    .Item("sp_ivanonesppass") = 0
                    .Item("sp_imponibvarpass") = 0
                    .Item("sp_impvarpass") = 0

                    'prendiamo solo FA + Co("4" arrotondamento da eliminare perchè non previsto nella compilazione da file) + NC
                    If NTSCStr(rsBL.Rows(nCiclo).Item("mi_tregiva")) = "A" _
                    And (NTSCStr(rsBL.Rows(nCiclo).Item("tb_tdociva")) = "1" _
                    Or NTSCStr(rsBL.Rows(nCiclo).Item("tb_tdociva")) = "2" _
                    Or NTSCStr(rsBL.Rows(nCiclo).Item("tb_tdociva")) = "3") Then

                        ' Amounts are filled only for register 'A' with document types 1 to 3, and
                        ' they repeat the SQL exclusion per nUsa. Case Else applies the
                        ' tb_estrdat2 rule to every nUsa other than 0, not only to 1.
                        Select Case nUsa
                            Case 0
                                If Not NTSCInt(rsBL.Rows(nCiclo).Item("tb_tipiva")) = 4 And Not NTSCInt(rsBL.Rows(nCiclo).Item("tb_tipiva")) = 8 Then
                                    .Item("sp_imponibpass") = NTSCDec(rsBL.Rows(nCiclo).Item("mi_imponib"))
                                    .Item("sp_impostapass") = NTSCDec(rsBL.Rows(nCiclo).Item("mi_importo"))
                                End If
                            Case Else
                                If NTSCStr(rsBL.Rows(nCiclo).Item("tb_estrdat2")).Trim = "" Or Not NTSCStr(rsBL.Rows(nCiclo).Item("tb_estrdat2")) = "6" Then
                                    .Item("sp_imponibpass") = NTSCDec(rsBL.Rows(nCiclo).Item("mi_imponib"))
                                    .Item("sp_impostapass") = NTSCDec(rsBL.Rows(nCiclo).Item("mi_importo"))
                                End If
                        End Select

                    End If

                    ' sp_tipopbl is always "C", and the journal entry date and number come from
                    ' mi_datreg and mi_numreg.
                    .Item("sp_tipopbl") = "C"
                    .Item("sp_datregpn") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_datreg"))
                    .Item("sp_numregpn") = NTSCInt(rsBL.Rows(nCiclo).Item("mi_numreg"))

                    .Item("sp_insmanuale") = "N"
                    .Item("sp_opattiveman") = 0
                    .Item("sp_oppassiveman") = 0
                    .Item("sp_riepilogativo") = "N"

                    .Item("xx_darave") = NTSCStr(rsBL.Rows(nCiclo).Item("mi_darave"))

                    'FAE_2014
                    'FAE_2018
                    If NTSCInt(Left(oApp.Db.Release.ToString(), 2)) >= 21 Then
                        ' xx_ftfig is read only on release 21 or later, so from that release on
                        ' the query must return this column.
                        .Item("sp_ftfg") = NTSCStr(rsBL.Rows(nCiclo).Item("xx_ftfig"))
                    End If

                End With
                ' AcceptChanges after each row marks it Unchanged instead of Added, so a later
                ' adapter update would not insert these rows unless their state is changed again.
                ds.Tables("SPRIGHE").AcceptChanges()

            Next nCiclo

            Return True

        Catch ex As Exception

            ' The exception carries the method name and the SQL text built so far, which helps
            ' trace which filter branch failed.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiBL_3" & vbCrLf & strSQL, oApp.InfoError, "", False))

        Finally
            ' Both tables are cleared and disposed on every exit path, including after an
            ' exception.
            rsBL.Clear()
            rsBL.Dispose()
            rsContoStatAn.Clear()
            rsContoStatAn.Dispose()

        End Try

    End Function

End Class
