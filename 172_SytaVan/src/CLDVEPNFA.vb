' Reads company data for a document-posting pass: which modules are enabled, ledger print end
' dates, the latest tabduri record for a year, and the lists of goods documents and parcels to
' post. Each method builds a SQL string with values quoted through CStrSQL and CDataSQL, runs it
' with OpenRecordset, and returns the result through ByRef strings or DataTables. Any failure is
' rethrown as NTSException, built by GestError with the SQL text that was running. Shorter public
' overloads pass default values to a fuller overload. Two of those fuller overloads first let
' CheckInvokeCustomFunction supply the result and copy its ByRef arguments back from the argument
' list.
Imports System.Math

Imports SytaVan.CLN__STD

Partial Public Class CLDVEPNFA
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when anazmod has at least one row for the company with am_abilit 'S' and
    ''' am_modulo equal to 1 or 41, and False otherwise.
    ''' </summary>
    Public Overridable Function GetModuliAcquistati(ByVal strDitta As String) As Boolean

        Dim strSQLString As String = ""
        Dim dttModuliAcq As DataTable = New DataTable

        Try

            ' Only whether rows exist matters here, so the query fetches just the flag column.
            strSQLString = "SELECT am_abilit from anazmod " & _
                            "where codditt = " & CStrSQL(strDitta) & _
                            "AND am_abilit = 'S' AND (am_modulo = 1 OR am_modulo = 41)"

            dttModuliAcq = OpenRecordset(strSQLString)

            ' An empty result means no matching module is enabled, so the function returns False.
            If dttModuliAcq.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' GestError receives the SQL text, so the reported error carries the statement that
            ' failed.
            Throw New NTSException(GestError(ex, Me, strSQLString, oApp.InfoError, "", False))
        Finally
            ' This runs after the Return value has been worked out, so clearing the local table
            ' does not change the result.
            dttModuliAcq.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Passes an empty strDtulaca to the full overload, so the tb_dtulaca value it computes is
    ''' dropped and only strDtFieser reaches the caller.
    ''' </summary>
    Public Overridable Function CalcolaDataFineStampaLG(ByVal strDitta As String, ByVal nEscomp As Integer, ByRef strDtFieser As String) As Boolean

        Try

            Return CalcolaDataFineStampaLG(strDitta, nEscomp, strDtFieser, "")

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Sets strDtulaca from tabanaz.tb_dtulaca. Sets strDtFieser from tb_dtullgp or tb_dtullg,
    ''' chosen by the anaditac.ac_flgiobol flag and by whether nEscomp equals tabanaz.tb_escomp.
    ''' Both dates come back as short-date strings.
    ''' </summary>
    Public Overridable Function CalcolaDataFineStampaLG(ByVal strDitta As String, ByVal nEscomp As Integer, ByRef strDtFieser As String, ByRef strDtulaca As String) As Boolean

        Dim strSQLString As String = ""
        Dim dttReturn As DataTable = New DataTable
        Dim strFinoAl As String = "S"

        Try

            ' The order of the array is fixed: after a custom call, indexes 2 and 3 are read back
            ' as strDtFieser and strDtulaca.
            Dim Arg() As Object = {strDitta, nEscomp, strDtFieser, strDtulaca}
            Dim ArgList As New ArrayList(Arg)
            Dim RetValue As Object = Nothing

            ' When a custom implementation handles the call, its ByRef outputs and return value
            ' replace the standard logic completely.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), ArgList, RetValue) = True Then
                strDtFieser = NTSCStr(ArgList(2))
                strDtulaca = NTSCStr(ArgList(3))
                Return RetValue
            End If

            ' Sets strDtFieser to a starting value before the queries. Both branches further down
            ' overwrite it once tabanaz returns a row.
            strDtFieser = IntSetDate("01/01/1900")

            strSQLString = "SELECT ac_flgiobol " & _
                            "FROM anaditac " & _
                            "WHERE codditt = " & CStrSQL(strDitta)

            dttReturn = OpenRecordset(strSQLString)

            ' If anaditac has no row for the company, strFinoAl keeps its default "S", and the
            ' branch below then picks tb_dtullg.
            If dttReturn.Rows.Count > 0 Then strFinoAl = dttReturn.Rows(0)("ac_flgiobol").ToString

            ' Empties the first result before the variable is reused for the tabanaz query.
            dttReturn.Clear()

            strSQLString = "SELECT * " & _
                            "FROM tabanaz " & _
                            "WHERE codditt = " & CStrSQL(strDitta)

            dttReturn = OpenRecordset(strSQLString)

            ' Rows(0) needs a tabanaz row for the company. With no row, the index access throws,
            ' and the Catch turns that into an NTSException.
            strDtulaca = CLN__STD.NTSCDate(dttReturn.Rows(0).Item("tb_dtulaca")).ToShortDateString()

            ' tb_dtullgp is used only when the flag is not "S" and the year differs. Example: flag
            ' "N", nEscomp 5, tb_escomp 6 gives tb_dtullgp. Flag "S", or nEscomp 6, gives
            ' tb_dtullg.
            If (strFinoAl <> "S") And (nEscomp <> NTSCInt(dttReturn.Rows(0).Item("tb_escomp"))) Then
                strDtFieser = CLN__STD.NTSCDate(dttReturn.Rows(0).Item("tb_dtullgp")).ToShortDateString()
            Else
                strDtFieser = CLN__STD.NTSCDate(dttReturn.Rows(0).Item("tb_dtullg")).ToShortDateString()
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLString, oApp.InfoError, "", False))
        Finally

            ' Clears the tabanaz table on both the success path and the error path.
            dttReturn.Clear()

        End Try

    End Function

    'INFATTO UNICA PER TUTTE LE CASISITICHE, LA DATA SI PRENDE DALL'ULTIMO RECORD INSERITO IN TABULARIO PER L'ANNO INTERESSATO, 
    'PER L'ANNO CHE SI CHIUDE DEVO PRENDERE SEMPRE QUELLA.

    Public Overridable Function CalcolaDataFineStampaRI(ByVal strDitta As String, ByVal nAnno As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQLString As String = ""

        Try

            ' TOP 1 with ORDER BY tb_udatreg DESC returns only the tabduri row with the latest
            ' tb_udatreg for that company and year. If there is no such row, dttOut is an empty
            ' table.
            strSQLString = "SELECT TOP 1 * " & _
                            "FROM tabduri " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_anno = " & nAnno & _
                            " ORDER BY tb_udatreg DESC "

            dttOut = OpenRecordset(strSQLString)

            ' Returns True even when dttOut is empty, so callers must check Rows.Count before
            ' reading it.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLString, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Calls the full overload with bBnrepnco False, so the retail cash-register joins and filters
    ''' are never applied through this entry point.
    ''' </summary>
    Public Overridable Function GetDocumentiDaContab(ByVal strDitta As String, ByVal strTipork As String, _
                                                     ByVal strUsaContoFattDoc As String, ByVal nAnno As Integer, _
                                                     ByVal strDatini As String, ByVal strDatfin As String, _
                                                     ByVal strSerini As String, ByVal strSerfin As String, _
                                                     ByVal lNumini As Integer, ByVal lNumfin As Integer, _
                                                     ByVal bRielab As Boolean, ByVal nCodtpbf As Integer, _
                                                     ByRef dttOut As DataTable) As Boolean
        Try

            Return GetDocumentiDaContab(strDitta, strTipork, strUsaContoFattDoc, nAnno, strDatini, strDatfin, strSerini, strSerfin, lNumini, lNumfin, bRielab, nCodtpbf, dttOut, False)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Builds the SELECT in steps: the account column, a fixed list of testmag fields, fields from
    ''' joined tables, optional retail cash columns, the join chain, filters, then ordering. The
    ''' result lands in dttOut.
    ''' </summary>
    Public Overridable Function GetDocumentiDaContab(ByVal strDitta As String, ByVal strTipork As String, _
                                                    ByVal strUsaContoFattDoc As String, ByVal nAnno As Integer, _
                                                    ByVal strDatini As String, ByVal strDatfin As String, _
                                                    ByVal strSerini As String, ByVal strSerfin As String, _
                                                    ByVal lNumini As Integer, ByVal lNumfin As Integer, _
                                                    ByVal bRielab As Boolean, ByVal nCodtpbf As Integer, _
                                                    ByRef dttOut As DataTable, ByVal bBnrepnco As Boolean) As Boolean

        ' Every row gets the constants xx_dtttm 0 and xx_raggr 'N'. The account expression is
        ' appended directly after the trailing comma.
        Dim strSQLString As String = "SELECT DISTINCT 0 as xx_dtttm, 'N' as xx_raggr,"

        Try

            ' Index 12 of this array maps back to the ByRef dttOut after a custom implementation
            ' runs.
            Dim Arg() As Object = {strDitta, strTipork, strUsaContoFattDoc, nAnno, strDatini, strDatfin, strSerini, strSerfin, lNumini, lNumfin, bRielab, nCodtpbf, dttOut, bBnrepnco}
            Dim ArgList As New ArrayList(Arg)
            Dim RetValue As Object = Nothing

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), ArgList, RetValue) = True Then
                dttOut = ArgList(12)
                Return RetValue
            End If

            ' strUsaContoFattDoc decides which account comes back as tm_conto. "0" and "-1" use
            ' tm_conto as it is. "2" and "1" switch to tm_contfatt for certain document types, and
            ' "1" covers a wider set of types. Any other value appends no account expression.
            Select Case strUsaContoFattDoc

                Case "0", "-1"

                    strSQLString = strSQLString & " testmag.tm_conto as tm_conto"

                Case "2"

                    If strTipork = "A" Or strTipork = "C" Or strTipork = "N" Or _
                       strTipork = "E" Or strTipork = "L" Or strTipork = "J" Or strTipork = "B" Then
                        ' Example: a type "A" document with tm_contfatt 0 returns tm_conto. With
                        ' tm_contfatt 1234 it returns 1234. The alias stays tm_conto, so readers
                        ' of the row use one column name either way.
                        strSQLString = strSQLString & " CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END as tm_conto"
                    Else
                        strSQLString = strSQLString & " testmag.tm_conto as tm_conto"
                    End If


                Case "1"

                    ' Compared with case "2", this list also includes D, K, £ and (.
                    If strTipork = "A" Or strTipork = "C" Or strTipork = "N" Or strTipork = "D" Or _
                        strTipork = "E" Or strTipork = "L" Or strTipork = "J" Or strTipork = "K" Or _
                        strTipork = "£" Or strTipork = "(" Or strTipork = "B" Then
                        strSQLString = strSQLString & " CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END as tm_conto"
                    Else
                        strSQLString = strSQLString & " testmag.tm_conto as tm_conto"
                    End If

            End Select

            ' The fixed list of testmag fields ends with a trailing comma, because the next
            ' statement continues the column list.
            strSQLString = strSQLString & ", tm_flscdb, tb_flacconto, tb_prestserv, testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, " & _
                            " tm_datdoc, tm_tipobf, tm_codpaga, tm_codpaga2, tm_datapag, tm_codntra, tm_codagen, tm_scont1, tm_scont2, " & _
                            " tm_scopag, tm_bolli, tm_speinc, tm_speacc, tm_speaccv, tm_valuta, tm_cambio, tm_scorpo, tm_flcont, tm_totdoc, tm_pagato, tm_abbuono, tm_totomag, " & _
                            "tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, tm_codiva_7, tm_codiva_8, " & _
                            " tm_imponib_1, tm_imponib_2, tm_imponib_3, tm_imponib_4, tm_imponib_5, tm_imponib_6, tm_imponib_7, tm_imponib_8, " & _
                            "tm_imposta_1, tm_imposta_2, tm_imposta_3, tm_imposta_4, tm_imposta_5, tm_imposta_6, tm_imposta_7, tm_imposta_8, " & _
                            " tm_numprot, tm_alfpro, tm_nregiva, tm_datfat, tm_nregiva, tm_annpar, tm_alfpar, tm_numpar, tm_codese, tm_coddest, tm_flspinc, tm_flbolli, tm_proforma, " & _
                            "tm_fleleff, tm_imponibv_1, tm_imponibv_2, tm_imponibv_3, tm_imponibv_4, tm_imponibv_5, tm_imponibv_6, tm_imponibv_7, tm_imponibv_8, " & _
                            " tm_impostav_1, tm_impostav_2 , tm_impostav_3, tm_impostav_4, tm_impostav_5, tm_impostav_6, tm_impostav_7, tm_impostav_8, tm_totdocv, tm_datregef, tm_numregef, " & _
                            "tm_datregin, tm_numrgin, tm_totlordo, tm_totmerce, tm_totlordov, tm_totmercev, " & _
                            " tm_causale, tm_codcena, tm_abi, tm_cab, tm_datpar, tm_annfat, tm_tiporkfat, tm_commeca, tm_subcommeca, tm_datsca_1, tm_datsca_2, tm_datsca_3, tm_datsca_4, tm_datsca_5, " & _
                            "tm_impsca_1, tm_impsca_2, tm_impsca_3, tm_impsca_4, tm_impsca_5, " & _
                            " tm_datregom, tm_numregom, tm_banc1, tm_banc2, tm_bolliv, tm_speincv, tm_pagatov, tm_abbuonov, tm_totomagv, " & _
                            "tm_impscav_1, tm_impscav_2, tm_impscav_3, tm_impscav_4, tm_impscav_5, tm_dtcomiva, tm_speimb, tm_speimbv, tm_diffda, tm_diffiva, " & _
                            " tm_tippaga_1, tm_tippaga_2, tm_tippaga_3, tm_tippaga_4, tm_tippaga_5 , " & _
                            "tm_ccambiati, tm_andescr2, tm_anindir, tm_autpag, tm_codbanc, tm_ultagg, " & _
                            " tm_tippaga_6, tm_tippaga_7, tm_tippaga_8, tm_datsca_6, tm_datsca_7, tm_datsca_8, tm_impsca_6, tm_impsca_7, tm_impsca_8, tm_impscav_6, tm_impscav_7, tm_impscav_8, tm_riferim, tm_impvuopr, " & _
                            " tm_codagen2, tm_impprov, tm_totprov, tm_totprov2, "


            ' isnull turns tb_codstab into 0 when the LEFT JOIN to tabmaga finds no warehouse. The
            ' second payment code's tb_concassp is aliased tb_concassp2 so it does not clash with
            ' the first.
            strSQLString = strSQLString & " testmagc.*, tabpaga.tb_concassp, tm_coddivi, tm_codcfam, tm_codcli, tabtpbf.tb_codcacadd, isnull(tabmaga.tb_codstab, 0) as tb_codstab, " & _
                                          "tm_flagiva_1, " & _
                                          " tm_numdoc2, tm_numpro2, tabpaga2.tb_concassp as tb_concassp2, testmag.tm_pagato2, testmag.tm_resto, " & _
                                          "tb_codcauc, " &
                                          " tm_cup, tm_cig, tm_riferimpa"

            ' Cash-closing columns are added only in retail mode, for document types "C" and "F".
            ' The same condition guards the joins and filters below, so columns and tables stay in
            ' step.
            If bBnrepnco And (strTipork = "C" Or strTipork = "F") Then
                strSQLString = strSQLString & ", movcassa.mc_datapertura, tabstab.tb_contocorrinc, tabrepc.tb_numregi "
            End If

            ' The INNER JOINs drop documents that have no tabpaga, testmagc or tabtpbf match. The
            ' LEFT JOINs keep documents that lack a warehouse or a second payment code.
            strSQLString = strSQLString & " FROM (((((testmag INNER JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga) " & _
                                          " INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork " & _
                                                                                 " AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc) " & _
                                          " INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf) " & _
                                          " LEFT JOIN tabmaga ON testmag.codditt = tabmaga.codditt AND testmag.tm_magaz = tabmaga.tb_codmaga) " & _
                                          " LEFT JOIN tabpaga AS tabpaga2 ON testmag.tm_codpaga2 = tabpaga2.tb_codpaga)"

            ' In retail mode, these INNER JOINs keep only documents whose closing, tb_codstab and
            ' tb_codrepc codes match rows in movcassa, tabstab and tabrepc.
            If bBnrepnco And (strTipork = "C" Or strTipork = "F") Then _
                                      strSQLString = strSQLString & "INNER JOIN movcassa ON testmagc.codditt = movcassa.codditt AND testmagc.tm_progchiu = movcassa.mc_idchiusura " & _
                                                          "INNER JOIN tabstab ON testmagc.codditt = tabstab.codditt AND testmagc.tm_codstab = tabstab.tb_codstab " & _
                                                          "INNER JOIN tabrepc ON testmagc.codditt = tabrepc.codditt AND testmagc.tm_codrepc = tabrepc.tb_codrepc "


            ' These filters apply in every mode: only the requested type, no proforma documents,
            ' and only positive document numbers.
            strSQLString = strSQLString & " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                                            " AND testmag.tm_tipork = " & CStrSQL(strTipork) & _
                                            " AND tm_proforma <> 'S' " & _
                                            " AND testmag.tm_numdoc > 0 "

            ' In retail mode, the date range is applied to the cash movement date (mc_datmov)
            ' rather than the document date. nAnno is not used, and only testmagc rows with
            ' tm_retail 'S' and movements with cause 'F' are kept.
            If bBnrepnco And (strTipork = "C" Or strTipork = "F") Then

                strSQLString = strSQLString & " AND testmagc.tm_retail = 'S' " & _
                                              " AND movcassa.mc_causale = 'F' " & _
                                              " AND movcassa.mc_datmov BETWEEN " & CDataSQL(strDatini) & _
                                              " AND " & CDataSQL(strDatfin)


            Else

                ' In the standard mode, the document date range and the year (tm_anno) must both
                ' match.
                strSQLString = strSQLString & " AND testmag.tm_datdoc BETWEEN " & CDataSQL(strDatini) & _
                                              " AND " & CDataSQL(strDatfin) & _
                                              " AND testmag.tm_anno = " & nAnno

            End If

            ' The series filter is skipped only for the default range: " " up to "Z" repeated
            ' SerieMaxLen times. Example: with SerieMaxLen 2, an end of "zz" becomes "ZZ" and
            ' counts as the default. When the filter is added, it tests equality with strSerini
            ' only.
            If strSerini <> " " Or strSerfin.ToUpper <> "Z".PadRight(SerieMaxLen, "Z"c) Then strSQLString = strSQLString & " AND testmag.tm_serie = " & CStrSQL(strSerini)
            ' 0 to 999999999 counts as the full number range, and no number filter is added for
            ' it.
            If lNumini <> 0 Or lNumfin <> 999999999 Then strSQLString = strSQLString & " AND testmag.tm_numdoc BETWEEN " & lNumini & " AND " & lNumfin
            ' Unless this is a reprocessing run, documents already marked as posted (tm_flcont
            ' 'S') are left out.
            If Not bRielab Then strSQLString = strSQLString & " AND tm_flcont <> 'S'"
            ' nCodtpbf 0 means all values of tm_tipobf are accepted.
            If nCodtpbf <> 0 Then strSQLString = strSQLString & " AND tm_tipobf = " & nCodtpbf

            ' Rows are sorted by document date, then series, then number.
            strSQLString = strSQLString & " ORDER BY testmag.tm_datdoc, testmag.tm_serie, testmag.tm_numdoc"

            dttOut = OpenRecordset(strSQLString)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLString, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Reads parcels from testpar and fills many of the column names the testmag query returns with
    ''' constants, such as 0, 0.0, 'N', null or ''. Unlike the goods-document query, it has no
    ''' custom-function hook and no retail mode.
    ''' </summary>
    Public Overridable Function GetDocumentiDaContabParcelle(ByVal strDitta As String, ByVal strTipork As String, _
                                                    ByVal strUsaContoFattDoc As String, ByVal nAnno As Integer, _
                                                    ByVal strDatini As String, ByVal strDatfin As String, _
                                                    ByVal strSerini As String, ByVal strSerfin As String, _
                                                    ByVal lNumini As Integer, ByVal lNumfin As Integer, _
                                                    ByVal bRielab As Boolean, ByVal nCodtpbf As Integer, _
                                                    ByRef dttOut As DataTable) As Boolean

        Dim strSQLString As String = ""

        Try

            ' tm_dtcomiva is taken from tm_datdoc. tm_codpaga2 is fixed at 0, and tm_alfpro at a
            ' single space.
            strSQLString = "SELECT DISTINCT 0 as xx_dtttm, 'N' as xx_raggr, 'N' as tm_flagiva_1, 0 as tm_resto, 0 as tm_pagato2, " & _
                            " 0 as tm_totomag, null as tm_datregom, 0 as tm_numregom, 0 as tm_valuta, 0.0 as tm_cambio, " & _
                            " 0 as tm_codntra, 'N' as tm_flscdb, tabtpbf.tb_prestserv, tabtpbf.tb_flacconto, " & _
                            " 0.0 as tm_impostav_1, 0.0 as tm_impostav_2, 0.0 as tm_impostav_3, 0.0 as tm_impostav_4, " & _
                            " 0.0 as tm_impostav_5, 0.0 as tm_impostav_6, 0.0 as tm_impostav_7, 0.0 as tm_impostav_8, " & _
                            " 0.0 as tm_imponibv_1, 0.0 as tm_imponibv_2, 0.0 as tm_imponibv_3, 0.0 as tm_imponibv_4, " & _
                            " 0.0 as tm_imponibv_5, 0.0 as tm_imponibv_6, 0.0 as tm_imponibv_7, 0.0 as tm_imponibv_8, " & _
                            " 0.0 as tm_impostav_1, 0.0 as tm_impostav_2, 0.0 as tm_impostav_3, 0.0 as tm_impostav_4, " & _
                            " 0.0 as tm_impostav_5, 0.0 as tm_impostav_6, 0.0 as tm_impostav_7, 0.0 as tm_impostav_8, " & _
                            " 0.0 as tm_pagatov, 0.0 as tm_abbuonov, 0.0 as tm_totdocv, 0.0 as tm_totomagv, " & _
                            " 0.0 as tm_diffda, 0.0 as tm_speincv, 0.0 as tm_bolliv, 0.0 as tm_speacc, 0.0 as tm_speimb, " & _
                            " 0 as tm_numdoc2, 0 as tm_numpro2, " & _
                            " 0.0 AS tm_impscav_1, 0.0 AS tm_impscav_2, 0.0 AS tm_impscav_3, 0.0 AS tm_impscav_4, 0.0 AS tm_impscav_5, " & _
                            "tabcovg.tb_codcovg, " & _
                            "tabpaga.tb_concassp, " & _
                            "tm_datdoc as tm_dtcomiva, " & _
                            "tb_codcauc, " & _
                            " testpar.codditt, tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_riferim, " & _
                            " tm_tipobf, tm_flfatt, tm_alffat, tm_numfat, tm_codpaga, 0 as tm_codpaga2, tm_datapag, tm_listino, " & _
                            " tm_controp, tm_bolli, tm_speinc, tm_flcont, tm_totdoc, tm_pagato, tm_abbuono, " & _
                            " tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, " & _
                            " tm_codiva_7, tm_codiva_8, tm_imponib_1, tm_imponib_2, tm_imponib_3, tm_imponib_4, " & _
                            " tm_imponib_5, tm_imponib_6, tm_imponib_7, tm_imponib_8, tm_imposta_1, tm_imposta_2, " & _
                            " tm_imposta_3, tm_imposta_4, tm_imposta_5, tm_imposta_6, tm_imposta_7, tm_imposta_8, " & _
                            " tm_datfat, tm_numprot, ' ' as tm_alfpro, tm_nregiva, tm_annpar, tm_alfpar, tm_numpar, tm_codese, " & _
                            " tm_flspinc, tm_flbolli, tm_coddest, tm_datregef, tm_numregef, tm_datregin, tm_numrgin, " & _
                            " tm_totlordo, tm_totmerce, tm_codcena, tm_abi, tm_cab, tm_datpar, tm_annfat, tm_tiporkfat, " & _
                            " tm_commeca, tm_subcommeca, tm_datsca_1, tm_datsca_2, tm_datsca_3, tm_datsca_4, tm_datsca_5, " & _
                            " tm_impsca_1, tm_impsca_2, tm_impsca_3, tm_impsca_4, tm_impsca_5, tm_vistato, tm_banc1, " & _
                            " tm_banc2, tm_ultagg, tm_andescr1, tm_andescr2, tm_anindir, tm_ancap, tm_ancitta, " & _
                            " tm_anprov, tm_ancodfis, tm_tippaga_1, tm_tippaga_2, tm_tippaga_3, tm_tippaga_4, " & _
                            " tm_tippaga_5, tm_codbanc, tm_opnome, tm_ritenut, tm_altriprev, tm_compens, tm_nonsogg, " & _
                            " tm_nonsoggiva, tm_codcaus, tm_codrtac, tm_perrite, tm_percomp, tm_codcfam, tm_annoc, " & _
                            " tm_flcascom, tm_ccambiati, tm_rtprogr, tm_cascom, tm_dtinc, tm_dittcli, tm_ftacc, " & _
                            " tm_totacceva, tm_salacceva, tm_totaccscal, tm_versrt, tm_flspegen, tm_spegen, " & _
                            " tm_perspegen, tm_mfprogr, '' as tm_cup, '' as tm_cig, '' as tm_riferimpa "

            ' The INNER JOINs require a matching tabtpbf and tabpaga row. tabcovg is LEFT joined
            ' through the payment's tb_concassp, so its code can be null.
            strSQLString = strSQLString & " FROM testpar INNER JOIN tabtpbf ON testpar.codditt = tabtpbf.codditt " & _
                                          "AND testpar.tm_tipobf = tabtpbf.tb_codtpbf " & _
                                          " INNER JOIN tabpaga ON testpar.tm_codpaga = tabpaga.tb_codpaga " & _
                                          " LEFT JOIN tabcovg on tabpaga.tb_concassp = tabcovg.tb_codcovg"

            ' The date range and year filters are applied here in every case.
            strSQLString = strSQLString & " WHERE testpar.codditt = " & CStrSQL(strDitta) & _
                                          " AND testpar.tm_tipork = " & CStrSQL(strTipork) & _
                                          " AND testpar.tm_datdoc BETWEEN " & CDataSQL(strDatini) & _
                                          " AND " & CDataSQL(strDatfin) & _
                                          " AND testpar.tm_anno = " & nAnno


            ' Here the default end of the series range is a single "Z", not padded to SerieMaxLen.
            ' When the filter is added, it tests equality with strSerini only.
            If strSerini <> " " Or strSerfin.ToUpper <> "Z" Then strSQLString = strSQLString & " AND testpar.tm_serie = " & CStrSQL(strSerini)
            If lNumini <> 0 Or lNumfin <> 999999999 Then strSQLString = strSQLString & " AND testpar.tm_numdoc BETWEEN " & lNumini & " AND " & lNumfin
            ' As for goods documents, already-posted parcels are skipped unless bRielab is set.
            If Not bRielab Then strSQLString = strSQLString & " AND testpar.tm_flcont <> 'S'"
            If nCodtpbf <> 0 Then strSQLString = strSQLString & " AND testpar.tm_tipobf = " & nCodtpbf
            ' For type "3" only, the query is limited to payment codes whose tb_tippaga is 2 and
            ' whose tb_numrate is 1.
            If strTipork = "3" Then strSQLString = strSQLString & " AND tb_tippaga = 2 and tb_numrate = 1 "


            ' Unlike the goods-document query, rows are sorted by series and number, with no date
            ' key.
            strSQLString = strSQLString & " ORDER BY testpar.tm_serie, testpar.tm_numdoc"
            dttOut = OpenRecordset(strSQLString)

            ' Returns True even when no parcel matches. Callers see an empty dttOut.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLString, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Calls the full overload with False for its last three Boolean arguments. The ByRef
    ''' old-document keys and strErr pass straight through, so the caller gets whatever the full
    ''' overload writes into them.
    ''' </summary>
    Public Overridable Overloads Function TestrielabAndRielab(ByVal strDitta As String, ByRef dtrTm As DataRow, _
                                                ByVal lConto As Integer, ByVal strAnscaden As String, _
                                                ByVal nAnnpar As Integer, ByVal strAlfpar As String, _
                                                ByVal lNumpar As Integer, ByVal bInt As Boolean, _
                                                ByVal bGestStanziamenti As Boolean, _
                                                ByRef lContOld As Integer, ByRef nAnnoOld As Integer, _
                                                ByRef strSerieOld As String, ByRef lNumdocOld As Integer, _
                                                ByRef strErr As String) As Boolean

        Try

            Return TestrielabAndRielab(strDitta, dtrTm, lConto, strAnscaden, _
                                        nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, _
                                        lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, _
                                        False, False, False)

        Catch ex As Exception
            ' Any error from the delegated call is wrapped in an NTSException with an empty SQL
            ' text.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

End Class
