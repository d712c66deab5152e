' Builds SQL text with the CLN__STD quoting helpers, runs it through the base class's
' OpenRecordset and Execute, and hands results back through ByRef DataTable or DataSet arguments.
' The methods form one flow over testmag rows and the tabpick, testpic and movpic tables.
' TrovaForn and TrovaDocu find rows at tm_vistato 'E'. LeggiDati loads a testmag row with its
' mpallet lines not yet in movpic, and NuovoRicm writes the pick records and moves tm_vistato to
' 'T'. LeggiRicm and SalvaRicm read and write movpic, while the AggiornaStato and CancellaTutto
' methods move the status on or back. Writes with several statements share one connection between
' ApriTrans and ChiudiTrans.
Option Strict Off
Option Explicit On 

Imports System.Data.Common

''' <summary>
''' Every method is Overridable and follows one pattern: compose strSQL, run it, return True. Any
''' failure is caught and rethrown as an NTSException built by GestError from the SQL text current
''' at that moment, so a caller gets an exception rather than a False result; GeneraLotto has the
''' one explicit False. Strings, decimals and dates reach the SQL through CStrSQL, CDblSQL and
''' CDataSQL, while Integer parameters are concatenated directly.
''' </summary>
Public Class CLDRMRICM
	Inherits CLD__BASE

    ''' <summary>
    ''' Fills dttOut with anagra rows (an_conto, an_descr1, an_tipo) of strDitta whose an_tipo is
    ''' not 'S'. strForn picks one of two filters. A blank value keeps only accounts that own at
    ''' least one testmag row of tipork M, L, N or Z still at tm_vistato 'E'. A non-blank value
    ''' matches the text anywhere in an_descr1 and ignores testmag entirely.
    ''' </summary>
    Public Overridable Function TrovaForn(ByVal strDitta As String, ByVal strForn As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT an_conto, an_descr1, an_tipo FROM anagra WHERE an_tipo <> " & CLN__STD.CStrSQL("S")
            ' Trim makes a whitespace-only strForn count as blank, so '   ' takes the
            ' testmag-count branch rather than a LIKE '%   %' search.
            If strForn.Trim() = "" Then
                ' The correlated subquery ties each anagra row to testmag through tm_conto =
                ' an_conto. COUNT(...) > 0 keeps the account if one or more testmag rows qualify:
                ' an account with two rows at 'E' and one at 'T' still passes.
                strSQL = strSQL & " AND (SELECT COUNT(codditt) FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND tm_conto = an_conto " & _
                                        " AND tm_tipork IN ('M', 'L', 'N', 'Z') " & _
                                        " AND tm_vistato = 'E') > 0 "
            Else
                ' The percent signs are added before CStrSQL quotes the value, so strForn 'ABC'
                ' becomes the pattern %ABC% and matches at any position within an_descr1.
                strSQL = strSQL & " AND an_descr1 LIKE " & CLN__STD.CStrSQL("%" & strForn & "%")
            End If
            ' The codditt condition is appended after either branch, so both filters are limited
            ' to strDitta. Ordering by an_tipo DESC puts higher an_tipo values first and sorts by
            ' an_descr1 inside each.
            strSQL = strSQL & " AND codditt = " & CLN__STD.CStrSQL(strDitta) & " ORDER BY an_tipo DESC, an_descr1"

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same search as TrovaForn, except that with a blank strForn an account can also qualify
    ''' through testord. It passes when it has a testmag row of tipork M, L, N or Z at tm_vistato
    ''' 'E', or a testord row with td_tipork 'O' and td_flevas 'N'.
    ''' </summary>
    Public Overridable Function TrovaFornDocOrd(ByVal strDitta As String, ByVal strForn As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT an_conto, an_descr1, an_tipo FROM anagra WHERE an_tipo <> " & CLN__STD.CStrSQL("S")
            If strForn.Trim() = "" Then
                ' The outer parentheses wrap both COUNT tests so the OR stays inside one
                ' condition. Without them, AND binding tighter than OR would let a row matching
                ' only the testord count bypass the an_tipo test in front of it.
                strSQL = strSQL & " AND ((SELECT COUNT(codditt) FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND tm_conto = an_conto " & _
                                        " AND tm_tipork IN ('M', 'L', 'N', 'Z') " & _
                                        " AND tm_vistato = 'E') > 0  " & _
                                        " OR (SELECT COUNT(codditt) FROM testord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND td_conto = an_conto " & _
                                        " AND td_tipork = 'O' " & _
                                        " AND td_flevas = 'N') > 0) "
            Else
                strSQL = strSQL & " AND an_descr1 LIKE " & CLN__STD.CStrSQL("%" & strForn & "%")
            End If
            strSQL = strSQL & " AND codditt = " & CLN__STD.CStrSQL(strDitta) & " ORDER BY an_tipo DESC, an_descr1"

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns every column of testmag and of the joined anagra row for account lConto in strDitta,
    ''' limited to rows still at tm_vistato 'E', newest tm_datdoc first. The inner join on codditt
    ''' and tm_conto = an_conto leaves out a testmag row that has no matching anagra entry.
    ''' </summary>
    Public Overridable Function TrovaDocu(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoRk As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT testmag.*, anagra.* FROM testmag " & _
                    " INNER JOIN anagra ON anagra.codditt = testmag.codditt AND tm_conto = an_conto " & _
                    " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_conto = " & lConto
            ' An empty strTipoRk drops the tm_tipork filter and returns rows of every type. Unlike
            ' the Trim test in TrovaForn, a string of spaces is not empty here and is applied as a
            ' filter value.
            If strTipoRk <> "" Then strSQL = strSQL & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipoRk)
            strSQL = strSQL & " AND tm_vistato = 'E'" & _
                    " ORDER BY tm_datdoc DESC, tm_vistato"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Merges two sources into one list for an account. The first source is testmag rows at
    ''' tm_vistato 'E' of any tm_tipork; the second is testord rows with td_tipork 'O' and td_flevas
    ''' 'N'. The testord columns are aliased to tm_tipork, tm_anno, tm_serie, tm_numdoc and
    ''' tm_datdoc so both halves share column names, and a caller reads either kind of row through
    ''' the tm_ names.
    ''' </summary>
    Public Overridable Function TrovaDocuOrdini(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' UNION ALL keeps every row of both halves without a distinct pass. The single ORDER
            ' BY at the end applies to the combined result, so rows of both kinds interleave by
            ' date, newest first.
            strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, anagra.* FROM testmag " & _
                    " INNER JOIN anagra ON anagra.codditt = testmag.codditt AND tm_conto = an_conto " & _
                    " WHERE testmag.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_conto = " & lConto & _
                    " AND tm_vistato = 'E' " & _
                    "UNION ALL SELECT td_tipork AS tm_tipork, td_anno AS tm_anno, td_serie AS tm_serie, td_numord AS tm_numdoc, td_datord AS tm_datdoc, " & _
                    " anagra.* FROM testord " & _
                    " INNER JOIN anagra ON anagra.codditt = testord.codditt AND td_conto = an_conto " & _
                    " WHERE testord.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND td_conto = " & lConto & _
                    " AND td_flevas = 'N' " & _
                    " AND td_tipork = 'O' " & _
                    " ORDER BY tm_datdoc DESC"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates the pick records for one testmag row: a tabpick header keyed by lCodpick, one
    ''' testpic row copying header data from dttDocu.Rows(0), and one movpic row per dttUdc row. It
    ''' then stamps the testmag row with tm_vistato 'T' and tm_idpick = lCodpick. The column names
    ''' it reads match what LeggiDati returns: testmag.* for dttDocu, and mpallet.* with movmag.*
    ''' for dttUdc.
    ''' </summary>
    Public Overridable Function NuovoRicm(ByVal strDitta As String, ByVal lCodpick As Integer, ByVal strNome As String, ByVal dttDocu As DataTable, ByVal dttUdc As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection
        Dim i As Integer

        Try
            ' Every statement below runs on objConHD, after ApriTrans. If any step fails, the
            ' catch calls AnnullaTrans when IsInTrans is true; ChiudiTrans and Close are reached
            ' only after the final testmag UPDATE has run.
            objConHD = ApriDB()
            ApriTrans(objConHD)

            ' tb_chiuso starts at 'N' and tb_opnomest holds strNome, the value ApriListaPick
            ' filters on; the AggiornaStato methods change tb_chiuso later. Maxtabpick reads the
            ' highest existing tb_codpick, which a caller can base lCodpick on.
            strSQL = "INSERT INTO tabpick (codditt, tb_codpick, tb_despick, tb_chiuso, tb_opnomest) VALUES (" & _
                        CLN__STD.CStrSQL(strDitta) & ", " & _
                        lCodpick & ", " & _
                        CLN__STD.CStrSQL(" ") & ", " & _
                        CLN__STD.CStrSQL("N") & ", " & _
                        CLN__STD.CStrSQL(strNome) & ")"
            Execute(strSQL, , objConHD)

            ' Only the first row of dttDocu is read. An empty dttDocu throws at Rows(0) after the
            ' tabpick insert, and the catch then deals with the open transaction.
            With dttDocu.Rows(0)
                ' tp_rigapick is fixed at 1 and tp_tiporkp at 'S'; ApriListaPick selects only
                ' testpic rows with tp_tiporkp 'S', and every movpic row below refers to this same
                ' rigapick 1. tp_totvolume is written as 0 and tp_ultagg takes the current time.
                strSQL = "INSERT INTO testpic (codditt, tp_idpick, tp_rigapick, tp_tiporkp, tp_conto, tp_mxtipork, tp_mxanno, tp_mxserie, tp_mxnumdoc, tp_datdoc, tp_riferim, tp_totcoll, tp_aspetto, tp_peso, tp_pesonetto, tp_totvolume, tp_ultagg, tp_vistato, tp_flchiusa, tp_opnome, tp_datpar, tp_annpar, tp_alfpar, tp_numpar) VALUES (" & _
                            CLN__STD.CStrSQL(strDitta) & ", " & _
                            lCodpick & ", " & _
                            1 & ", " & _
                            CLN__STD.CStrSQL("S") & ", " & _
                            CLN__STD.NTSCInt(.Item("tm_conto")) & ", " & _
                            CLN__STD.CStrSQL(.Item("tm_tipork")) & ", " & _
                            CLN__STD.NTSCInt(.Item("tm_anno")) & ", " & _
                            CLN__STD.CStrSQL(.Item("tm_serie")) & ", " & _
                            CLN__STD.NTSCInt(.Item("tm_numdoc")) & ", " & _
                            CLN__STD.CDataSQL(CLN__STD.NTSCDate(.Item("tm_datdoc"))) & ", " & _
                            CLN__STD.CStrSQL(.Item("tm_riferim")) & ", " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("tm_totcoll"))) & ", " & _
                            CLN__STD.CStrSQL(.Item("tm_aspetto")) & ", " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("tm_peso"))) & ", " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("tm_pesonetto"))) & ", " & _
                            CLN__STD.CDblSQL(0) & ", " & _
                            CLN__STD.CDataSQL(Now) & ", " & _
                            CLN__STD.CStrSQL("N") & ", " & _
                            CLN__STD.CStrSQL("N") & ", " & _
                            CLN__STD.CStrSQL(strNome) & ", " & _
                            CLN__STD.CDataSQL(CLN__STD.NTSCDate(.Item("tm_datpar"))) & ", " & _
                            CLN__STD.NTSCInt(.Item("tm_annpar")) & ", " & _
                            CLN__STD.CStrSQL(.Item("tm_alfpar")) & ", " & _
                            CLN__STD.NTSCInt(.Item("tm_numpar")) & ")"
                Execute(strSQL, , objConHD)
            End With

            ' An empty dttUdc skips the loop. The header rows are then left with no movpic lines,
            ' while testmag is still updated below.
            For i = 0 To dttUdc.Rows.Count - 1
                With dttUdc.Rows(i)
                    ' mp_riga numbers the lines from 1 by loop position (i + 1), so three dttUdc
                    ' rows become riga 1, 2 and 3. mp_rigapall takes the mpallet mp_riga, the pair
                    ' LeggiDati's NOT EXISTS checks, so saved pallet lines do not come back from
                    ' LeggiDati. mp_quantriscr and mp_colliriscr start at 0, mp_flevas at 'C' and
                    ' mp_flcompl at 'N'.
                    strSQL = "INSERT INTO movpic (codditt, mp_idpick, mp_rigapick, mp_riga, mp_subriga, mp_idpall, mp_rigapall, mp_rigapack, mp_numpack, mp_codart, mp_unmis, mp_colli, mp_quant, mp_matric, mp_colliriscr, mp_quantriscr, mp_lotto, mp_ump, mp_note, mp_fase, mp_ubicaz, mp_commeca, mp_barcode, mp_barcoder, mp_codalflot, mp_datscadlot, mp_ultagg, mp_flevas, mp_tctaglia, mp_tcindtagl, mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga, mp_flcompl) VALUES (" & _
                                CLN__STD.CStrSQL(strDitta) & ", " & _
                                lCodpick & ", " & _
                                1 & ", " & _
                                i + 1 & ", " & _
                               0 & ", " & _
                               CLN__STD.CStrSQL(.Item("mp_idpall")) & ", " & _
                               CLN__STD.NTSCInt(.Item("mp_riga")) & ", " & _
                               0 & ", " & _
                               CLN__STD.CStrSQL(" ") & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_codart")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_unmis")) & ", " & _
                                CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("mp_colli"))) & ", " & _
                                CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("mp_quant"))) & ", " & _
                                "' ', " & _
                                0 & ", " & _
                                0 & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_lotto")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_ump")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_note")) & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_fase")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_ubicaz")) & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_commeca")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mp_barcode")) & ", " & _
                                CLN__STD.CStrSQL(" ") & ", " & _
                                CLN__STD.CStrSQL(" ") & ", " & _
                                CLN__STD.CDataSQL(CLN__STD.NTSCDate("01/01/1900")) & ", " & _
                                CLN__STD.CDataSQL(Now) & ", " & _
                                CLN__STD.CStrSQL("C") & ", " & _
                                CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(.Item("mp_tctaglia")) = "", " ", .Item("mp_tctaglia"))) & ", " & _
                                CLN__STD.NTSCInt(.Item("mp_tcindtagl")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_tipork")) & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_anno")) & ", " & _
                                CLN__STD.CStrSQL(.Item("mm_serie")) & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_numdoc")) & ", " & _
                                CLN__STD.NTSCInt(.Item("mm_riga")) & ", " & _
                                CLN__STD.CStrSQL("N") & ")"
                    Execute(strSQL, , objConHD)
                End With
            Next

            ' The testmag row is located by tm_anno, tm_serie, tm_numdoc, tm_tipork and codditt
            ' from dttDocu.Rows(0). tm_ultagg is written through CDataOraSQL, whereas the inserts
            ' above wrote their dates through CDataSQL.
            strSQL = "UPDATE testmag SET tm_vistato = 'T', tm_idpick = " & lCodpick & ", tm_ultagg = " & CLN__STD.CDataOraSQL(Now()) & _
                    " WHERE tm_anno = " & CLN__STD.NTSCInt(dttDocu.Rows(0).Item("tm_anno")) & _
                    " AND tm_serie = " & CLN__STD.CStrSQL(dttDocu.Rows(0).Item("tm_serie")) & _
                    " AND tm_numdoc = " & CLN__STD.NTSCInt(dttDocu.Rows(0).Item("tm_numdoc")) & _
                    " AND tm_tipork = " & CLN__STD.CStrSQL(dttDocu.Rows(0).Item("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            ChiudiTrans()
            objConHD.Close()

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns one row holding MAX(tb_codpick) for strDitta as xx_maxpick. An aggregate without
    ''' GROUP BY always yields one row, so dttOut.Rows(0) exists even when tabpick has no rows for
    ''' strDitta; the value is then NULL.
    ''' </summary>
    Public Overridable Function Maxtabpick(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Max(tb_codpick) as xx_maxpick FROM tabpick WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the two inputs NuovoRicm reads for the testmag row identified by dtrRow's tm_anno,
    ''' tm_serie, tm_numdoc and tm_tipork. dttDocu receives that testmag row. dttUdc receives the
    ''' matching mpallet lines, each joined to its movmag line.
    ''' </summary>
    Public Overridable Function LeggiDati(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttDocu As DataTable, ByRef dttUdc As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT testmag.* FROM testmag " & _
                    " WHERE tm_anno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    "   AND tm_serie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    "   AND tm_numdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    "   AND tm_tipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    "   AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttDocu = OpenRecordset(strSQL)

            ' The mpallet-to-movmag join uses the full key including mp_mxriga = mm_riga, so each
            ' mpallet line pairs with its own movmag line. Because it is an inner join, a pallet
            ' line whose movmag line is missing does not appear.
            strSQL = "SELECT mpallet.*, movmag.* FROM mpallet " & _
                " INNER JOIN movmag ON mp_mxanno = mm_anno AND mp_mxserie = mm_serie AND mp_mxnumdoc = mm_numdoc " & _
                "                  AND mp_mxtipork = mm_tipork AND mpallet.codditt = movmag.codditt AND mpallet.mp_mxriga = movmag.mm_riga " & _
                " WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                "   AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                "   AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                "   AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                "   AND mpallet.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                "   AND NOT EXISTS (SELECT codditt FROM movpic " & _
                                    "WHERE movpic.codditt = mpallet.codditt " & _
                                      "AND movpic.mp_idpall = mpallet.mp_idpall " & _
                                      "AND movpic.mp_rigapall = mpallet.mp_riga) "
            ' Because of the NOT EXISTS test, a pallet line already copied into movpic (same
            ' mp_idpall, with mp_rigapall equal to the mpallet mp_riga) is skipped. A call after
            ' NuovoRicm therefore returns only lines not yet copied.
            dttUdc = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the movpic lines of one testmag key into dsOut under the table name MOVPIC; SalvaRicm
    ''' later builds its column lists from that table. Lines whose tabpick header has tb_chiuso 'S'
    ''' are left out.
    ''' </summary>
    Public Overridable Function LeggiRicm(ByVal strDitta As String, ByVal strWhere As String, ByVal dtrRow As DataRow, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' strWhere arrives as a one-letter code and is replaced by an SQL fragment. 'N' and
            ' 'S' filter mp_flcompl, 'R' keeps lines with mp_quantriscr = 0 and 'M' those above
            ' zero. Any other value, including an empty string, adds no extra filter.
            Select Case strWhere
                Case "N"
                    strWhere = " AND mp_flcompl = 'N'"
                Case "S"
                    strWhere = " AND mp_flcompl = 'S'"
                Case "R"
                    strWhere = " AND mp_quantriscr = 0"
                Case "M"
                    strWhere = " AND mp_quantriscr > 0"
                Case Else
                    strWhere = ""
            End Select

            ' mm_magaz falls back to tm_magaz of the testmag row when the LEFT JOIN finds no
            ' movmag line. The artmaga join compares am_codmaga with movmag.mm_magaz itself,
            ' though, so xx_ubic and xx_ubicst come back NULL in that case. The inner join with
            ' artico drops any movpic line whose mp_codart is missing from artico.
            strSQL = "SELECT movpic.*, mm_ubicaz, mm_oranno, mm_orserie, mm_orriga, mm_ortipo, mm_ornum, " & _
                    "       ISNULL(mm_magaz, (SELECT tm_magaz FROM testmag " & _
                                                                "          WHERE testmag.codditt = movpic.codditt " & _
                                                                            "AND tm_tipork = mp_mxtipork " & _
                                                                            "AND tm_anno = mp_mxanno " & _
                                                                            "AND tm_serie = mp_mxserie " & _
                                                                            "AND tm_numdoc = mp_mxnumdoc)) AS mm_magaz, " & _
                    "       ar_descr AS xx_descr, ar_gesubic, ar_ubicaz, ar_gesubic, ar_ubicaz, am_ubicaz AS xx_ubic, " & _
                    "       ar_ubicst, am_ubicst AS xx_ubicst " & _
                    " FROM movpic  " & _
                    " INNER JOIN tabpick ON movpic.codditt = tabpick.codditt AND tb_codpick = mp_idpick  " & _
                    " LEFT JOIN movmag ON movmag.codditt = movpic.codditt AND mm_tipork = mp_mxtipork " & _
                    "                    AND mm_anno = mp_mxanno AND mm_serie = mp_mxserie AND " & _
                    "                      mm_numdoc = mp_mxnumdoc AND mm_riga = mp_mxriga  " & _
                    " INNER JOIN artico ON artico.codditt = movpic.codditt AND ar_codart = mp_codart  " & _
                    " LEFT JOIN artmaga ON artmaga.codditt = movpic.codditt AND am_codart = mp_codart AND am_codmaga = mm_magaz " & _
                    " WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    "   AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    "   AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    "   AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    "   AND movpic.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    "   AND tb_chiuso <> 'S' " & strWhere
            dsOut = OpenRecordset(strSQL, , "MOVPIC")

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lists testpic rows with tp_tiporkp 'S' whose tabpick header has tb_chiuso 'P', together with
    ''' the anagra row of tp_conto and tb_opnomest. Within this class, AggiornaStatoSospeso is the
    ''' method that sets tb_chiuso to 'P'.
    ''' </summary>
    Public Overridable Function ApriListaPick(ByVal strDitta As String, ByVal bTuttiOp As Boolean, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' With bTuttiOp True the IIf yields an empty string and the headers of every
            ' tb_opnomest are returned. Otherwise only headers whose tb_opnomest equals strNome,
            ' the value NuovoRicm stored, are returned. IIf evaluates both arguments, so the
            ' CStrSQL call runs even when bTuttiOp is True.
            strSQL = "SELECT tp_mxanno, tp_mxserie, tp_mxnumdoc, tp_datdoc, tp_mxtipork, anagra.*, tb_opnomest" & _
                    " FROM testpic " & _
                    " INNER JOIN tabpick ON (tb_codpick = tp_idpick) AND (tabpick.codditt = testpic.codditt) " & _
                    " INNER JOIN anagra ON (an_conto = tp_conto) AND (anagra.codditt = testpic.codditt)" & _
                    " WHERE  testpic.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_chiuso = 'P' AND tp_tiporkp = 'S'" & _
                            CLN__STD.NTSCStr(IIf(bTuttiOp, "", " AND tb_opnomest = " & CLN__STD.CStrSQL(strNome)))
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Moves one testmag row and its pick records back to the values NuovoRicm first writes:
    ''' tm_vistato 'T', tb_chiuso 'N' and tp_vistato 'N'. The three updates run on objConHD between
    ''' ApriTrans and ChiudiTrans, and the catch calls AnnullaTrans if any of them fails.
    ''' </summary>
    Public Overridable Function AggiornaStatoAperto(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            ' Only tm_vistato and tm_ultagg change; the tm_idpick written by NuovoRicm is left as
            ' it is.
            strSQL = "UPDATE testmag SET tm_vistato = 'T', tm_ultagg = " & CLN__STD.CDataOraSQL(Now()) & "WHERE tm_anno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tm_serie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tm_numdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tm_tipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' The subquery picks the highest tp_idpick among testpic rows that point at this
            ' testmag key. If the row was picked more than once, only the latest tabpick header
            ' changes. With no testpic row, the subquery yields NULL and no tabpick row matches.
            strSQL = "UPDATE tabpick SET tb_chiuso = 'N' WHERE tb_codpick =" & _
                                " (SELECT MAX(testpic.tp_idpick) FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                ") AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' Unlike the tabpick update, this statement touches every testpic row for the testmag
            ' key, older pick ids included.
            strSQL = "UPDATE testpic SET tp_vistato = 'N' WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            ChiudiTrans()
            objConHD.Close()

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same three updates as AggiornaStatoAperto with different values: tm_vistato 'P' and
    ''' tb_chiuso 'P', which makes the pick appear in ApriListaPick. tp_vistato is still reset to
    ''' 'N', and only the tabpick header with the highest tp_idpick changes.
    ''' </summary>
    Public Overridable Function AggiornaStatoSospeso(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            strSQL = "UPDATE testmag SET tm_vistato = 'P', tm_ultagg = " & CLN__STD.CDataOraSQL(Now()) & "WHERE tm_anno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tm_serie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tm_numdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tm_tipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "UPDATE tabpick SET tb_chiuso = 'P' WHERE tb_codpick =" & _
                                " (SELECT MAX(testpic.tp_idpick) FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                ") AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "UPDATE testpic SET tp_vistato = 'N' WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            ChiudiTrans()
            objConHD.Close()

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Removes the pick records of one testmag key and returns the row to tm_vistato 'E', the value
    ''' TrovaForn, TrovaDocu and TrovaDocuOrdini filter on. After this, the row can be found again
    ''' and passed to NuovoRicm.
    ''' </summary>
    Public Overridable Function CancellaTutto(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            ' The highest tp_idpick is read before testpic is deleted; after that delete, this MAX
            ' would find nothing and the tabpick header could not be located.
            strSQL = "SELECT MAX(testpic.tp_idpick) AS tp_idpick FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Dim dttPick As DataTable = OpenRecordset(strSQL)

            ' movpic and testpic rows are deleted for the testmag key whatever their pick id,
            ' whereas tabpick below loses only the header read above. Older headers for the same
            ' key, if any, stay in tabpick.
            strSQL = "DELETE FROM movpic WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "DELETE FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' dttPick always has one row because MAX is an aggregate without GROUP BY. Its value
            ' is NULL when no testpic row existed, and it passes through NTSCInt before use.
            strSQL = "DELETE FROM tabpick WHERE tb_codpick = " & CLN__STD.NTSCInt(dttPick.Rows(0).Item("tp_idpick")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "UPDATE testmag SET tm_vistato = 'E', tm_ultagg = " & CLN__STD.CDataOraSQL(Now()) & "WHERE tm_anno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND tm_serie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND tm_numdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND tm_tipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            ChiudiTrans()
            objConHD.Close()

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Does what CancellaTutto does, then also deletes the tpallet headers and mpallet lines tied
    ''' to the testmag key. It sets tm_vistato to 'N' instead of 'E', which keeps the row out of the
    ''' lists TrovaDocu builds.
    ''' </summary>
    Public Overridable Function CancellaTuttoGeneriche(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            strSQL = "SELECT MAX(testpic.tp_idpick) AS tp_idpick FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Dim dttPick As DataTable = OpenRecordset(strSQL)

            strSQL = "DELETE FROM movpic WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "DELETE FROM testpic WHERE tp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                    " AND tp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                    " AND tp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                    " AND tp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "DELETE FROM tabpick WHERE tb_codpick = " & CLN__STD.NTSCInt(dttPick.Rows(0).Item("tp_idpick")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' tpallet is deleted first through a join with mpallet, because that join needs the
            ' mpallet lines the next statement removes; in the reverse order the tpallet headers
            ' would be left behind. A header is removed whenever any of its mpallet lines points
            ' at this testmag key.
            strSQL = "DELETE tpallet FROM tpallet INNER JOIN mpallet ON mpallet.codditt = tpallet.codditt AND tp_idpall = mp_idpall " & _
                    " WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                    " AND mpallet.codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            strSQL = "DELETE FROM mpallet WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "UPDATE testmag SET tm_vistato = 'N', tm_ultagg = " & CLN__STD.CDataOraSQL(Now()) & "WHERE tm_anno = " & CLN__STD.NTSCInt(dtrRow("tm_anno")) & _
                                " AND tm_serie = " & CLN__STD.CStrSQL(dtrRow("tm_serie")) & _
                                " AND tm_numdoc = " & CLN__STD.NTSCInt(dtrRow("tm_numdoc")) & _
                                " AND tm_tipork = " & CLN__STD.CStrSQL(dtrRow("tm_tipork")) & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)
            ChiudiTrans()
            objConHD.Close()

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up strUDC as mp_idpall and returns, for each of its mpallet lines, the testmag key the
    ''' line points to. Alongside the key come tp_tipo from tpallet and testmag fields such as
    ''' tm_vistato, tm_conto and the tm_numpar, tm_datpar and tm_alfpar values. The inner joins drop
    ''' lines whose tpallet header or testmag row is missing, so an empty dttOut means no such
    ''' linked line exists.
    ''' </summary>
    Public Overridable Function TrovaUDC(ByVal strDitta As String, ByVal strUDC As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxtipork, tp_tipo, tm_vistato, tm_datdoc, tm_conto, tm_riferim, " &
                            "tm_numpar, tm_datpar, tm_alfpar " &
                    "FROM mpallet " &
                        "INNER JOIN tpallet ON (tp_idpall = mp_idpall) AND (tpallet.codditt = mpallet.codditt) " &
                        "INNER JOIN testmag ON (testmag.codditt = mpallet.codditt) AND (tm_anno = mp_mxanno) AND (tm_serie = mp_mxserie) AND (tm_tipork = mp_mxtipork) AND (tm_numdoc = mp_mxnumdoc) " &
                    "WHERE mp_idpall = " & CLN__STD.CStrSQL(strUDC) &
                        " AND tpallet.codditt = " & CLN__STD.CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the bc_code values for one bc_codart as xx_barcode, together with bc_tagl. An empty
    ''' table means the code has no barcode rows; MemorizzaBC is the method here that adds one.
    ''' </summary>
    Public Overridable Function TrovaBC(ByVal strDitta As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT bc_code AS xx_barcode, bc_tagl FROM barcode " & _
                    "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND bc_codart = " & CLN__STD.CStrSQL(strCodart)
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns, per magaz, the non-zero esist quantity for dtrRow's mp_codart and mp_fase, as
    ''' xx_maga and xx_quant. Rows without mp_tctaglia read artpro through ap_ columns. Rows with
    ''' mp_tctaglia read artprotc through apt_ columns and choose one of the numbered esist columns.
    ''' </summary>
    Public Overridable Function TrovaEsistArt(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strPref As String
        Dim strTavella As String
        Dim strCR As String
        Dim i As Integer
        Dim dttTabtagl As New DataTable

        Try
            ' Trim makes a value of spaces count as empty. NuovoRicm and Spezza write ' ' into a
            ' blank mp_tctaglia, so those rows take this artpro branch.
            If CLN__STD.NTSCStr(dtrRow.Item("mp_tctaglia")).Trim = "" Then
                strPref = "ap_"
                strTavella = "artpro"
                strCR = ""
            Else
                ' ValCodiceDb fills dttTabtagl with the TABTAGL entry for mp_tcindtagl. The loop
                ' reads Rows(0) without a check, so an entry that is not found makes it throw.
                ValCodiceDb(CLN__STD.NTSCStr(dtrRow.Item("mp_tcindtagl")), strDitta, "TABTAGL", "N", "", dttTabtagl)
                strPref = "apt_"
                strTavella = "artprotc"
                strCR = ""
                ' Columns tb_dest01 to tb_dest24 are scanned in order, and the first whose value
                ' equals mp_tctaglia gives the suffix. A match in tb_dest07 makes strCR '07', so
                ' the query reads apt_esist07. With no match, strCR stays empty and the plain
                ' apt_esist column is used.
                i = 1
                Do While i <= 24
                    If CLN__STD.NTSCStr(dttTabtagl.Rows(0).Item("tb_dest" & i.ToString("00"))) = CLN__STD.NTSCStr(dtrRow.Item("mp_tctaglia")) Then
                        strCR = i.ToString("00")
                        Exit Do
                    End If
                    i = i + 1
                Loop
            End If

            ' Column and table names come from strPref, strCR and strTavella. With no tctaglia the
            ' text reads SELECT ap_magaz AS xx_maga, ap_esist as xx_quant FROM artpro, and the
            ' closing <> 0 test on the same column keeps rows with zero esist out of the result.
            strSQL = "SELECT " & strPref & "magaz AS xx_maga, " & strPref & "esist" & strCR & " as xx_quant FROM " & strTavella & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND " & strPref & "codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                        " AND " & strPref & "fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                        " AND " & strPref & "esist" & strCR & " <> 0 "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns, per mm_magaz, quantities for dtrRow's mp_codart and mp_fase from two sources joined
    ''' by UNION ALL. The first is mp_quantriscr of movpic lines whose testpic row has tp_tiporkp
    ''' 'P' or 'G'. The second is mm_quant of movprb lines with mm_nprflevas 'C' whose testprb
    ''' header has tm_vistato 'S'. Both halves alias their output to xx_maga and xx_quant, so one
    ''' magaz can appear once from each half, and a total needs both added.
    ''' </summary>
    Public Overridable Function TrovaEsistArtInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' tm_vistato, tm_flevas and tp_tiporkp come from LEFT JOINs but are tested in WHERE,
            ' so a movpic line with no matching testprb or testpic row is dropped: a NULL fails
            ' those comparisons. HAVING removes groups summing to zero, so lines of +5 and -5 in
            ' one magaz vanish.
            strSQL = "SELECT mm_magaz AS xx_maga, sum(mp_quantriscr) AS xx_quant FROM movpic " & _
                    " LEFT JOIN testpic ON tp_idpick = mp_idpick AND mp_rigapick = tp_rigapick AND testpic.codditt = movpic.codditt " & _
                    " LEFT JOIN tabpick ON tb_codpick = mp_idpick AND tabpick.codditt = movpic.codditt " & _
                    " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie " &
                                    " AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt  " & _
                    " LEFT JOIN movprb ON mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno AND mp_mxserie = mm_serie " & _
                                    " AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga AND movprb.codditt = movpic.codditt " & _
                    " WHERE movpic.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mp_codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                    " AND mp_fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                    " AND tm_vistato <> 'S' " & _
                    " AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') " & _
                    " AND tm_flevas = 'N' " & _
                    " GROUP BY mm_magaz HAVING sum(mp_quantriscr) <> 0 "
            ' This half groups movprb lines directly. tm_vistato = 'S' here against <> 'S' in the
            ' first half splits the testprb headers between the two sources, so one header feeds
            ' only one of them.
            strSQL = strSQL & " UNION ALL SELECT mm_magaz AS xx_maga, sum(mm_quant) AS xx_quant FROM movprb " & _
                    " LEFT JOIN testprb ON tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie " & _
                    " AND tm_numdoc = mm_numdoc AND testprb.codditt = movprb.codditt " & _
                    " WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mm_codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                    " AND mm_fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                    " AND mm_nprflevas = 'C' " & _
                    " AND tm_vistato = 'S' " & _
                    " AND tm_flevas = 'N' " & _
                    " GROUP BY mm_magaz HAVING sum(mm_quant) <> 0 "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Like TrovaEsistArt at a finer grain: returns, per magaz and ubicaz, the summed esist for
    ''' dtrRow's mp_codart, mp_fase, mp_lotto and mp_commeca. It reads lotcpro with lp_ columns when
    ''' mp_tctaglia is blank and lotcprotc with apt_ columns otherwise, choosing the numbered esist
    ''' suffix by the same tb_dest scan as TrovaEsistArt.
    ''' </summary>
    Public Overridable Function TrovaEsistUbic(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strPref As String
        Dim strTavella As String
        Dim strCR As String
        Dim i As Integer
        Dim dttTabtagl As New DataTable

        Try
            If CLN__STD.NTSCStr(dtrRow.Item("mp_tctaglia")).Trim = "" Then
                strPref = "lp_"
                strTavella = "lotcpro"
                strCR = ""
            Else
                ValCodiceDb(CLN__STD.NTSCStr(dtrRow.Item("mp_tcindtagl")), strDitta, "TABTAGL", "N", "", dttTabtagl)
                strPref = "apt_"
                strTavella = "lotcprotc"
                strCR = ""
                i = 1
                Do While i <= 24
                    If CLN__STD.NTSCStr(dttTabtagl.Rows(0).Item("tb_dest" & i.ToString("00"))) = CLN__STD.NTSCStr(dtrRow.Item("mp_tctaglia")) Then
                        strCR = i.ToString("00")
                        Exit Do
                    End If
                    i = i + 1
                Loop
            End If

            ' The inner join with anaubic on codditt, ubicaz and magaz keeps only pairs present in
            ' anaubic. GROUP BY merges rows of the same magaz and ubicaz, and HAVING drops pairs
            ' whose total is zero: rows of 3 and -3 at one pair vanish, while 3 and 2 come back as
            ' 5.
            strSQL = "SELECT " & strPref & "magaz AS xx_maga, " & strPref & "ubicaz AS xx_ubicaz, sum(" & strPref & "esist" & strCR & ") AS xx_quant FROM " & strTavella & _
                  " INNER JOIN anaubic ON " & strTavella & ".codditt = anaubic.codditt AND " & strPref & "ubicaz = au_ubicaz AND " & strPref & "magaz = au_magaz" & _
                    " WHERE " & strTavella & ".codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND " & strPref & "codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                        " AND " & strPref & "fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                        " AND " & strPref & "lotto = " & CLN__STD.NTSCInt(dtrRow.Item("mp_lotto")) & _
                        " AND " & strPref & "commeca = " & CLN__STD.NTSCInt(dtrRow.Item("mp_commeca")) & _
                    " GROUP BY " & strPref & "magaz, " & strPref & "ubicaz HAVING SUM(" & strPref & "esist" & strCR & ") <> 0 "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of TrovaEsistArtInCorso at magaz and ubicaz level. It uses the same two UNION
    ''' ALL halves, also filtered on lotto and commeca. The first half takes mp_ubicaz from movpic
    ''' and the second takes mm_ubicaz from movprb.
    ''' </summary>
    Public Overridable Function TrovaEsistUbicInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT mm_magaz AS xx_maga, mp_ubicaz AS xx_ubicaz, sum(mp_quantriscr) AS xx_quant " & _
                " FROM movpic  " & _
                " LEFT JOIN testpic ON tp_idpick = mp_idpick AND mp_rigapick = tp_rigapick AND testpic.codditt = movpic.codditt  " & _
                " LEFT JOIN tabpick ON tb_codpick = mp_idpick AND tabpick.codditt = movpic.codditt  " & _
                " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie " & _
                    "                AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt  " & _
                " LEFT JOIN movprb ON mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno AND mp_mxserie = mm_serie " & _
                    "                AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga AND movprb.codditt = movpic.codditt " & _
                " WHERE movpic.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND mp_codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                "   AND mp_fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                "   AND mp_lotto = " & CLN__STD.NTSCInt(dtrRow.Item("mp_lotto")) & _
                "   AND mp_commeca = " & CLN__STD.NTSCInt(dtrRow.Item("mp_commeca")) & _
                "   AND tm_vistato <> 'S' " & _
                "   AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') " & _
                "   AND tm_flevas = 'N' " & _
                " GROUP BY mm_magaz, mp_ubicaz HAVING sum(mp_quantriscr) <> 0 "
            ' As in TrovaEsistArtInCorso, one magaz and ubicaz pair can come back twice, once per
            ' half, each time with its own xx_quant.
            strSQL = strSQL & " UNION ALL " & _
                        "SELECT mm_magaz AS xx_maga, mm_ubicaz AS xx_ubicaz, sum(mm_quant) AS xx_quant FROM movprb " & _
                        " LEFT JOIN testprb ON tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie " & _
                        " AND tm_numdoc = mm_numdoc AND testprb.codditt = movprb.codditt " & _
                        " WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mm_codart = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codart")) & _
                        " AND mm_fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                        " AND mm_lotto = " & CLN__STD.NTSCInt(dtrRow.Item("mp_lotto")) & _
                        " AND mm_commeca = " & CLN__STD.NTSCInt(dtrRow.Item("mp_commeca")) & _
                        " AND mm_nprflevas = 'C' " & _
                        " AND tm_vistato = 'S' " & _
                        " AND tm_flevas = 'N' " & _
                        " GROUP BY mm_magaz, mm_ubicaz HAVING sum(mm_quant) <> 0 "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits dQta off the UdC strIDPall into a new UdC. It copies the tpallet header under a new
    ''' id, reduces the original mpallet line and inserts a copy holding dQta. It then does the same
    ''' to the movpic line referencing the original id, adding its copy as a new movpic row. Colli
    ''' move in proportion to the quantity, and mp_quantriscr and mp_colliriscr are shared out
    ''' between the old and new movpic rows.
    ''' </summary>
    Public Overridable Function Spezza(ByVal strDitta As String, ByVal strIDPall As String, ByVal dQta As Decimal, ByVal lUdC As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttPall As DataTable
        Dim dttMax As DataTable
        Dim i As Integer
        Dim dResult As Decimal
        Dim objConHD As DbConnection
        Dim strQueryFieldIns As String
        Dim strQueryValueIns As String
        Dim strResult As String

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            strSQL = "SELECT tpallet.* FROM tpallet WHERE tp_idpall = " & CLN__STD.CStrSQL(strIDPall) & " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttPall = OpenRecordset(strSQL, , objConHD)

            ' LegNuma supplies the next number of the 'UC' series. The new id is '8' followed by
            ' that number left-padded with zeros to lUdC characters, so i = 37 with lUdC = 6 gives
            ' '8000037'. The series is advanced only by AggNuma, after ChiudiTrans, using this
            ' same i.
            i = LegNuma(strDitta, "UC", "", 0, True)
            ' Only the id of the loaded tpallet row changes; every other column is copied as read
            ' and inserted through GetQueryInsertField and GetQueryInsertValue with the 'tp_'
            ' prefix. Rows(0) throws if strIDPall has no tpallet row for strDitta.
            dttPall.Rows(0).Item("tp_idpall") = "8" & i.ToString.PadLeft(lUdC, "0")
            strQueryFieldIns = GetQueryInsertField(dttPall, "tp_")
            strQueryValueIns = GetQueryInsertValue(dttPall, dttPall.Rows(0), "tp_")
            strSQL = "INSERT INTO tpallet " & strQueryFieldIns & _
                    " VALUES " & strQueryValueIns
            Execute(strSQL, , objConHD)

            ' The mpallet row is reloaded into dttPall. Only Rows(0) is used from here on, so when
            ' several mpallet rows carry strIDPall, only the first one returned is split.
            strSQL = "SELECT mpallet.* FROM mpallet WHERE mp_idpall = " & CLN__STD.CStrSQL(strIDPall)
            dttPall = OpenRecordset(strSQL, , objConHD)

            ' Colli shrink in the same proportion as the quantity. With mp_quant 10, mp_colli 5
            ' and dQta 4, the colli moved are 4 * 5 / 10 = 2, leaving mp_quant 6 and mp_colli 3. A
            ' zero mp_quant makes the Decimal division throw, and the catch turns that into an
            ' NTSException.
            strSQL = "UPDATE mpallet SET mp_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta) & _
                    ", mp_colli = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - ((dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")))) & _
                    " WHERE mp_idpall = " & CLN__STD.CStrSQL(strIDPall) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' The UPDATE above did not touch dttPall, so the row still holds the original figures.
            ' mp_colli must be computed before mp_quant is overwritten; otherwise dQta would
            ' become the divisor, giving 4 * 5 / 4 = 5 instead of 2. With the numbers above, the
            ' copy gets mp_quant 4 and mp_colli 2.
            dttPall.Rows(0).Item("mp_idpall") = "8" & i.ToString.PadLeft(lUdC, "0")
            dttPall.Rows(0).Item("mp_colli") = (dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant"))
            dttPall.Rows(0).Item("mp_quant") = dQta
            ' A blank mp_tctaglia is replaced by a single space before the insert, as NuovoRicm
            ' also does for movpic.
            If CLN__STD.NTSCStr(dttPall.Rows(0).Item("mp_tctaglia")).Trim = "" Then dttPall.Rows(0).Item("mp_tctaglia") = " "
            strQueryFieldIns = GetQueryInsertField(dttPall, "mp_")
            strQueryValueIns = GetQueryInsertValue(dttPall, dttPall.Rows(0), "mp_")
            strSQL = "INSERT INTO mpallet " & strQueryFieldIns & _
                    " VALUES " & strQueryValueIns
            Execute(strSQL, , objConHD)

            ' Next the movpic row pointing at the original UdC is loaded. dResult is its share of
            ' colli for dQta: movpic mp_quant 10 and mp_colli 5 with dQta 4 give 2.
            strSQL = "SELECT movpic.* FROM movpic WHERE mp_idpall = " & CLN__STD.CStrSQL(strIDPall) & _
                            " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttPall = OpenRecordset(strSQL, , objConHD)
            dResult = (dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant"))
            ' mp_quantriscr is capped at the quantity left. With mp_quant 10, mp_quantriscr 7 and
            ' dQta 4, the remaining 6 is below 7, so mp_quantriscr becomes 6 and mp_flcompl 'S'.
            ' With mp_quantriscr 3 it stays 3, and mp_flcompl becomes 'N' because 6 > 3.
            strSQL = "UPDATE movpic SET mp_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - CLN__STD.NTSCDec(dQta)) & _
                    ", mp_colli = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult) & _
            ", mp_quantriscr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")), dttPall.Rows(0).Item("mp_quantriscr"), CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta))) & _
                ", mp_flcompl = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta > CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")), "N", "S")) & _
                    " WHERE mp_idpall = " & CLN__STD.CStrSQL(strIDPall) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            ' The new movpic row takes the next mp_riga within the same mp_idpick, so existing
            ' rows 1 to 5 give 6. The MAX runs on objConHD after the UPDATE and before the INSERT.
            strSQL = "SELECT MAX(mp_riga) AS xx_maxriga FROM movpic WHERE mp_idpick = " & CLN__STD.NTSCInt(dttPall.Rows(0).Item("mp_idpick")) & _
                                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttMax = OpenRecordset(strSQL, , objConHD)
            dttPall.Rows(0).Item("mp_idpall") = "8" & i.ToString.PadLeft(lUdC, "0")
            dttPall.Rows(0).Item("mp_riga") = CLN__STD.NTSCInt(dttMax.Rows(0).Item("xx_maxriga")) + 1
            ' The riscr share that no longer fits the reduced original goes to the copy.
            ' Continuing the example, 6 >= 7 is false, so the copy gets 7 - 10 + 4 = 1, and the
            ' two rows together still hold 6 + 1 = 7. When the original keeps all of it, the copy
            ' gets 0. Both riscr values are computed before mp_colli and mp_quant are overwritten,
            ' because they read the original figures.
            dttPall.Rows(0).Item("mp_colliriscr") = IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colliriscr")), 0, CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colliriscr")) - CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) + dResult)
            dttPall.Rows(0).Item("mp_quantriscr") = IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")), 0, CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")) - CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) + dQta)
            dttPall.Rows(0).Item("mp_colli") = (dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant"))
            dttPall.Rows(0).Item("mp_quant") = dQta
            If CLN__STD.NTSCStr(dttPall.Rows(0).Item("mp_tctaglia")).Trim = "" Then dttPall.Rows(0).Item("mp_tctaglia") = " "
            strQueryFieldIns = GetQueryInsertField(dttPall, "mp_")
            strQueryValueIns = GetQueryInsertValue(dttPall, dttPall.Rows(0), "mp_")
            strSQL = "INSERT INTO movpic " & strQueryFieldIns & _
                    " VALUES " & strQueryValueIns
            Execute(strSQL, , objConHD)

            ' The numbering is advanced after ChiudiTrans and Close, so the AggNuma call runs
            ' outside the transaction that wrote the new UdC.
            ChiudiTrans()
            objConHD.Close()

            strResult = ""
            AggNuma(strDitta, "UC", "", 0, i, True, False, strResult)

            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits dQta off one movpic line, found by mp_idpick and mp_riga, into a new movpic line of
    ''' the same pick that belongs to no UdC. The original line loses dQta and its share of colli,
    ''' and the new line carries them. Unlike Spezza, no tpallet or mpallet row is created or
    ''' changed, and both mp_quantriscr and mp_colliriscr are capped on the original line.
    ''' </summary>
    Public Overridable Function SpezzaDaRiga(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal lRiga As Integer, ByVal dQta As Decimal) As Boolean
        Dim strSQL As String = ""
        Dim dttPall As DataTable
        Dim dttMax As DataTable
        Dim dResult As Decimal
        Dim objConHD As DbConnection
        Dim strQueryFieldIns As String
        Dim strQueryValueIns As String

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            strSQL = "SELECT movpic.* FROM movpic WHERE mp_idpick = " & CLN__STD.CStrSQL(lIdPick) & _
                                " AND mp_riga = " & lRiga & _
                                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttPall = OpenRecordset(strSQL, , objConHD)
            ' dResult = dQta * mp_colli / mp_quant, so mp_quant 12, mp_colli 4 and dQta 3 give 1.
            ' The colliriscr cap works like the quantriscr one: with mp_colli 4, mp_colliriscr 4
            ' and dResult 1, the remaining 3 is below 4, so mp_colliriscr becomes 3.
            dResult = (dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant"))
            strSQL = "UPDATE movpic SET mp_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - CLN__STD.NTSCDec(dQta)) & _
                    ", mp_colli = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult) & _
            ", mp_quantriscr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")), dttPall.Rows(0).Item("mp_quantriscr"), CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta))) & _
            ", mp_colliriscr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colliriscr")), dttPall.Rows(0).Item("mp_colliriscr"), CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult))) & _
                    " WHERE mp_idpick = " & CLN__STD.CStrSQL(lIdPick) & _
                    " AND mp_riga = " & lRiga & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , objConHD)

            strSQL = "SELECT MAX(mp_riga) AS xx_maxriga FROM movpic WHERE mp_idpick = " & CLN__STD.NTSCInt(dttPall.Rows(0).Item("mp_idpick")) & _
                                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttMax = OpenRecordset(strSQL, , objConHD)
            ' A single space in mp_idpall detaches the new line from any UdC. Its mp_riga is one
            ' above the pick's current maximum, read after the UPDATE on the same connection.
            dttPall.Rows(0).Item("mp_idpall") = " "
            dttPall.Rows(0).Item("mp_riga") = CLN__STD.NTSCInt(dttMax.Rows(0).Item("xx_maxriga")) + 1
            ' Continuing the example, the new line gets mp_colliriscr 4 - 4 + 1 = 1 and, with
            ' mp_quantriscr 12, mp_quantriscr 12 - 12 + 3 = 3, while the original keeps 3 and 9;
            ' the totals of 4 and 12 are preserved. These lines read the original mp_colli and
            ' mp_quant, so they must run before those fields are overwritten just below.
            dttPall.Rows(0).Item("mp_colliriscr") = IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) - dResult >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colliriscr")), 0, CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colliriscr")) - CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli")) + dResult)
            dttPall.Rows(0).Item("mp_quantriscr") = IIf(CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) - dQta >= CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")), 0, CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quantriscr")) - CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant")) + dQta)
            dttPall.Rows(0).Item("mp_colli") = (dQta * CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_colli"))) / CLN__STD.NTSCDec(dttPall.Rows(0).Item("mp_quant"))
            dttPall.Rows(0).Item("mp_quant") = dQta
            If CLN__STD.NTSCStr(dttPall.Rows(0).Item("mp_tctaglia")).Trim = "" Then dttPall.Rows(0).Item("mp_tctaglia") = " "
            strQueryFieldIns = GetQueryInsertField(dttPall, "mp_")
            strQueryValueIns = GetQueryInsertValue(dttPall, dttPall.Rows(0), "mp_")
            strSQL = "INSERT INTO movpic " & strQueryFieldIns & _
                    " VALUES " & strQueryValueIns
            Execute(strSQL, , objConHD)

            ChiudiTrans()
            objConHD.Close()
            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes edited movpic rows back, normally rows of the MOVPIC table LeggiRicm filled. Added
    ''' rows become INSERTs and Modified rows become UPDATEs keyed by mp_idpick, mp_riga and
    ''' codditt; afterwards testpic.tp_ultagg of the pick is refreshed. Each Execute runs without an
    ''' explicit connection and with no ApriTrans, and AcceptChanges is not called, so row states
    ''' are left for the caller to settle.
    ''' </summary>
    Public Overridable Function SalvaRicm(ByVal strDitta As String, ByVal dtrRowT() As DataRow, ByVal dsRicm As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim dtrRow As DataRow
        Dim i As Integer
        Dim dtrArr() As DataRow
        Dim eStato As DataRowState

        Try
            dtrArr = dtrRowT
            For i = 0 To dtrArr.Length - 1
                dtrRow = dtrArr(i)

                With dtrRow
                    ' mp_ultagg is set before RowState is read, and setting a value on an
                    ' Unchanged DataRow makes it Modified. Every Unchanged row in dtrRowT is
                    ' therefore written as an UPDATE, while Added rows stay Added.
                    .Item("mp_ultagg") = Now()
                    eStato = dtrRow.RowState
                    ' A Detached row keeps its state after the assignment, matches neither Case
                    ' and produces no statement.
                    Select Case eStato
                        Case DataRowState.Added
                            ' The field and value lists are built from the schema of
                            ' dsRicm.Tables("MOVPIC") with the 'mp_' prefix, so the columns
                            ' written depend on how that table was loaded.
                            strSQL = "INSERT INTO movpic " & GetQueryInsertField(dsRicm.Tables("MOVPIC"), "mp_") & _
                                    " VALUES " & GetQueryInsertValue(dsRicm.Tables("MOVPIC"), dtrRow, "mp_")
                            Execute(strSQL)

                        Case DataRowState.Modified
                            strSQL = "UPDATE movpic SET " & GetQueryUpdate(dsRicm.Tables("MOVPIC"), dtrRow, "mp_") & _
                                    " WHERE mp_idpick = " & CLN__STD.CStrSQL(dtrRow.Item("mp_idpick")) & _
                                        " AND mp_riga = " & CLN__STD.CStrSQL(dtrRow.Item("mp_riga")) & _
                                        " AND codditt = " & CLN__STD.CStrSQL(strDitta)
                            Execute(strSQL)
                    End Select
                End With
            Next

            ' dtrRow still holds the last row of the loop, so only that row's mp_idpick gets a new
            ' tp_ultagg. An empty dtrRowT leaves dtrRow Nothing, and this line then throws.
            strSQL = "UPDATE testpic SET tp_ultagg = " & CLN__STD.CDataSQL(Now()) & _
                    " WHERE tp_idpick = " & CLN__STD.NTSCInt(dtrRow.Item("mp_idpick")) &
                        " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL)
            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts one barcode row linking strBC to strCodart with bc_quant 1, bc_tipo 'E', bc_tagl
    ''' NULL and lFase. dtData and lOra fill both the insert and the update date and hour columns,
    ''' so a new row starts with both pairs equal. TrovaBC reads bc_code and bc_tagl back by
    ''' bc_codart.
    ''' </summary>
    Public Overridable Function MemorizzaBC(ByVal strDitta As String, ByVal strBC As String, ByVal strCodart As String, ByVal lFase As Integer, ByVal strUnmis As String, ByVal lOra As Integer, ByVal dtData As Date) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO barcode (codditt, bc_codart, bc_code, bc_datins, bc_orins, bc_unmis, bc_quant, bc_datagg, bc_oragg, bc_tipo, bc_tagl, bc_fase) VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & ", " & _
                    CLN__STD.CStrSQL(strCodart) & ", " & _
                    CLN__STD.CStrSQL(strBC) & ", " & _
                    CLN__STD.CDataSQL(dtData) & ", " & _
                    lOra & ", " & _
                    CLN__STD.CStrSQL(strUnmis) & ", " & _
                    "1, " & _
                    CLN__STD.CDataSQL(dtData) & ", " & _
                    lOra & ", " & _
                    CLN__STD.CStrSQL("E") & ", " & _
                    "NULL, " & lFase & ")"
            Execute(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function
	
	''' <summary>
	''' Compares SUM(mp_quant) with SUM(mp_quantriscr) for the movpic lines of one testmag key,
	''' grouped by mp_codart, mp_fase, mp_commeca and mp_tctaglia, and returns only the groups where
	''' the two sums differ. Two lines with mp_quant 5 and 3 and mp_quantriscr 5 and 1 form a group
	''' of 8 against 6, which is returned; if the second line had 3, the group would be left out.
	''' </summary>
	Public Overridable Function Riscontro(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' An empty dttOut means every group balances. Because sums are compared, a surplus on
            ' one line can offset a shortfall on another line that shares the four grouping keys.
            strSQL = "SELECT mp_codart AS xx_codart, mp_fase AS xx_fase, mp_commeca AS xx_commeca, " & _
                            "mp_tctaglia AS xx_taglia, SUM(mp_quant) AS xx_qta, SUM(mp_quantriscr) AS xx_qtarisc " & _
                        " FROM movpic " & _
                        " WHERE mp_mxanno = " & CLN__STD.NTSCInt(dtrRow.Item("tm_anno")) & _
                    " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow.Item("tm_serie")) & _
                    " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow.Item("tm_numdoc")) & _
                    " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow.Item("tm_tipork")) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta) & " GROUP BY mp_codart, mp_fase, mp_commeca, mp_tctaglia " & _
                    " HAVING SUM(mp_quant) <> SUM(mp_quantriscr) "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function
	
	 ''' <summary>
	 ''' Assigns mp_lotto values to the rows of dttMovPic in memory and inserts analotti rows where
	 ''' a lot code has no match; dttMovPic itself is not saved here. The tabmaga settings come from
	 ''' the mm_magaz of row 0 only, so every row is judged by that one magaz.
	 ''' </summary>
	 Public Overridable Function GeneraLotto(ByVal strDitta As String, ByVal dttMovPic As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim dttLotto As New DataTable
        Dim dttTabmaga As New DataTable
        Dim i As Integer
        Dim strAlfa As String

        Try
            ' When ValCodiceDb reports failure, the method returns False with no row changed. This
            ' is the one path in the class that returns False instead of throwing.
            If ValCodiceDb(CLN__STD.NTSCStr(dttMovPic.Rows(0).Item("mm_magaz")), strDitta, "TABMAGA", "N", , dttTabmaga) = False Then
                Return False
            End If

            For i = 0 To dttMovPic.Rows.Count - 1
                With dttMovPic.Rows(i)

                    ' Each row takes one of three paths. With mp_lotto 0 and a blank mp_codalflot,
                    ' the row is left untouched. With tb_gestlot 'N', the row gets tb_dlotto as
                    ' its lot. Otherwise the lot is looked up, or created, from mp_codalflot.
                    If CLN__STD.NTSCInt(.Item("mp_lotto")) = 0 And CLN__STD.NTSCStr(.Item("mp_codalflot")).Trim = "" Then
                    ElseIf CLN__STD.NTSCStr(dttTabmaga.Rows(0).Item("tb_gestlot")) = "N" Then
                        .Item("mp_lotto") = CLN__STD.NTSCInt(dttTabmaga.Rows(0).Item("tb_dlotto"))
                    Else
                        ' CercaLotto matches the code against alo_codalf, alo_lottox and, for
                        ' short numeric codes, alo_lotto; when it finds a match, the row takes
                        ' alo_lotto from the first match.
                        CercaLotto(strDitta, CLN__STD.NTSCStr(.Item("mp_codart")), CLN__STD.NTSCStr(.Item("mp_codalflot")), dttLotto)
                        If dttLotto.Rows.Count = 0 Then
                            ' With no match, the new lot number is the highest alo_lotto of the
                            ' mp_codart plus one, so existing lots 1 to 7 give 8. The MAX read and
                            ' the insert below run as separate statements through Execute, with no
                            ' transaction around them.
                            strSQL = "SELECT MAX(alo_lotto) as xx_lotto FROM analotti WHERE alo_codart = " & CLN__STD.CStrSQL(.Item("mp_codart")) & _
                                            " AND codditt = " & CLN__STD.CStrSQL(strDitta)
                            dttLotto = OpenRecordset(strSQL)
                            .Item("mp_lotto") = CLN__STD.NTSCInt(dttLotto.Rows(0).Item("xx_lotto")) + 1

                            strSQL = "SELECT ac_lotti2 FROM anaditac WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
                            dttLotto = OpenRecordset(strSQL)

                            ' ac_lotti2 'N' stores the numeric lot left-padded to nine digits in
                            ' alo_lottox, so lot 8 becomes '000000008'; any other value stores
                            ' mp_codalflot as given.
                            If CLN__STD.NTSCStr(dttLotto.Rows(0).Item("ac_lotti2")) = "N" Then
                                strAlfa = CLN__STD.NTSCStr(.Item("mp_lotto")).PadLeft(9, "0")
                            Else
                                strAlfa = CLN__STD.NTSCStr(.Item("mp_codalflot"))
                            End If
                            ' A code longer than 18 characters is replaced by a single space in
                            ' the row, and that space is what alo_codalf receives. strAlfa has
                            ' already taken the full code, so when ac_lotti2 is not 'N' the long
                            ' code still reaches alo_lottox.
                            If CLN__STD.NTSCStr(.Item("mp_codalflot")).Length > 18 Then .Item("mp_codalflot") = " "

                            strSQL = "INSERT INTO analotti (codditt, alo_codart, alo_lotto, alo_codalf, alo_dtscad, alo_lottox, alo_dtcarbus) " & _
                                " VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                                ", " & CLN__STD.CStrSQL(.Item("mp_codart")) & _
                                ", " & CLN__STD.NTSCInt(.Item("mp_lotto")) & _
                                ", " & CLN__STD.CStrSQL(.Item("mp_codalflot")) & _
                                ", " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(.Item("mp_datscadlot"))) & _
                                ", " & CLN__STD.CStrSQL(strAlfa) & _
                                ", " & CLN__STD.CDataSQL(Now()) & ")"
                            Execute(strSQL)

                        Else
                            .Item("mp_lotto") = CLN__STD.NTSCInt(dttLotto.Rows(0).Item("alo_lotto"))
                        End If
                    End If
                End With
            Next

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the movmag row that movpic line dtrCurr points to, found by its mp_mx key plus
    ''' mp_mxriga, and copies mp_lotto into lLotto. dtrCurr must carry the mm_or columns, which
    ''' LeggiRicm selects alongside movpic.*.
    ''' </summary>
    Public Overridable Function DatiAggiuntivi(ByVal strDitta As String, ByVal dtrCurr As DataRow, ByVal lMaga As Integer, ByRef dttOut As DataTable, ByRef lLotto As Integer, ByRef dResiduo As Decimal) As Boolean
        Dim strSQL As String = ""
        Dim dttOrd As DataTable

        Try
            strSQL = "SELECT movmag.* FROM movmag" & _
                " WHERE mm_anno = " & CLN__STD.NTSCInt(dtrCurr.Item("mp_mxanno")) & _
                " AND mm_serie = " & CLN__STD.CStrSQL(dtrCurr.Item("mp_mxserie")) & _
                " AND mm_tipork = " & CLN__STD.CStrSQL(dtrCurr.Item("mp_mxtipork")) & _
                " AND mm_numdoc = " & CLN__STD.NTSCInt(dtrCurr.Item("mp_mxnumdoc")) & _
                " AND mm_riga = " & CLN__STD.NTSCInt(dtrCurr.Item("mp_mxriga")) & _
                " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            ' lLotto is always set, whereas dResiduo is assigned only when mm_ornum is non-zero;
            ' otherwise the caller keeps whatever value it passed in.
            lLotto = CLN__STD.NTSCInt(dtrCurr.Item("mp_lotto"))

            '*** aggiunto residuo ordine
            If CLN__STD.NTSCInt(dtrCurr.Item("mm_ornum")) <> 0 Then
                ' dResiduo takes the remaining quantity of the referenced order line. A missing
                ' order line throws at Rows(0).
                strSQL = "SELECT (mo_quant - mo_quaeva) AS xx_quares FROM movord " & _
                        " WHERE mo_anno = " & CLN__STD.NTSCInt(dtrCurr.Item("mm_oranno")) & _
                        " AND mo_serie = " & CLN__STD.CStrSQL(dtrCurr.Item("mm_orserie")) & _
                        " AND mo_numord = " & CLN__STD.NTSCInt(dtrCurr.Item("mm_ornum")) & _
                        " AND mo_tipork = " & CLN__STD.CStrSQL(dtrCurr.Item("mm_ortipo")) & _
                        " AND mo_riga = " & CLN__STD.NTSCInt(dtrCurr.Item("mm_orriga")) & _
                        " AND codditt = " & CLN__STD.CStrSQL(strDitta)
                dttOrd = OpenRecordset(strSQL)
                dResiduo = CLN__STD.NTSCDec(dttOrd.Rows(0).Item("xx_quares"))
            End If

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the open quantity mo_quant - mo_quaeva of one movord line as xx_quares, located by
    ''' the ec_or columns of dtrRow. A line with mo_quant 10 and mo_quaeva 4 gives 6, and an empty
    ''' table means no line matched.
    ''' </summary>
    Public Overridable Function QuantOrdine(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT (mo_quant - mo_quaeva) AS xx_quares FROM movord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mo_anno = " & CLN__STD.NTSCInt(dtrRow.Item("ec_oranno")) & _
                    " AND mo_serie = " & CLN__STD.CStrSQL(dtrRow.Item("ec_orserie")) & _
                    " AND mo_numord = " & CLN__STD.NTSCInt(dtrRow.Item("ec_ornum")) & _
                    " AND mo_tipork = " & CLN__STD.CStrSQL(dtrRow.Item("ec_ortipo")) & _
                    " AND mo_riga = " & CLN__STD.NTSCInt(dtrRow.Item("ec_orriga"))
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Overload that calls the full CercaMaga with its local strSQL as the ByRef strArt argument,
    ''' so the mp_codart the full version finds is not returned to this caller. Any exception,
    ''' including the NTSException the inner call throws, goes to GestError again with an empty SQL
    ''' text.
    ''' </summary>
    Public Overridable Function CercaMaga(ByVal strDitta As String, ByVal strUDC As String, ByRef dttOut As DataTable, ByRef dttOutFase As DataTable, ByRef lFase As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            Return CercaMaga(strDitta, strUDC, strSQL, dttOut, dttOutFase, lFase)
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
            Return False
        End Try

    End Function
	Public Overridable Function CercaMaga(ByVal strDitta As String, ByVal strUDC As String, ByRef strArt As String, ByRef dttOut As DataTable, ByRef dttOutFase As DataTable, ByRef lFase As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttPall As DataTable
        Dim dtrPall As DataRow
        Dim arlParam As ArrayList
        Dim objResult As Object
        Try
            objResult = Nothing
            ' The arguments are packed at positions 0 to 5. If CheckInvokeCustomFunction returns
            ' True, positions 2 to 5 are copied back into strArt, dttOut, dttOutFase and lFase,
            ' and objResult becomes the return value, so none of the queries below run.
            arlParam = New ArrayList(New Object() {strDitta, strUDC, strArt, dttOut, dttOutFase, lFase})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arlParam, objResult) Then
                strArt = CLN__STD.NTSCStr(arlParam(2))
                dttOut = CType(arlParam(3), DataTable)
                dttOutFase = CType(arlParam(4), DataTable)
                lFase = CLN__STD.NTSCInt(arlParam(5))
                Return CBool(objResult)
            End If

            ' A non-blank strUDC is looked up in mpallet by mp_idpall. A blank one queries movpic
            ' for lines whose mp_idpall equals that same blank value.
            If strUDC.Trim <> "" Then
                strSQL = "SELECT * FROM mpallet WHERE mp_idpall = " & CLN__STD.CStrSQL(strUDC)
                dttPall = OpenRecordset(strSQL)
            Else
                strSQL = "SELECT mp_mxanno, mp_mxtipork, mp_mxnumdoc, mp_mxserie, mp_mxriga, mp_codart FROM movpic WHERE mp_idpall = " & CLN__STD.CStrSQL(strUDC)
                dttPall = OpenRecordset(strSQL)
            End If
            ' Rows(0) throws when nothing was found. Either branch supplies the mp_mx key fields
            ' and mp_codart used below.
            dtrPall = dttPall.Rows(0)
            strArt = CLN__STD.NTSCStr(dtrPall.Item("mp_codart"))

            ' The tabmaga row is chosen through the mm_magaz of the movmag line that the pallet or
            ' movpic line points to. The scalar subquery has to return at most one row for the
            ' comparison to work.
            strSQL = "SELECT tb_gestmat, tb_dmatric, tb_gestlot, tb_dlottox, tb_gestubi FROM tabmaga " & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND tb_codmaga = (SELECT mm_magaz FROM movmag " & _
                                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND mm_anno = " & CLN__STD.NTSCInt(dtrPall("mp_mxanno")) & _
                                        " AND mm_serie = " & CLN__STD.CStrSQL(dtrPall("mp_mxserie")) & _
                                        " AND mm_tipork = " & CLN__STD.CStrSQL(dtrPall("mp_mxtipork")) & _
                                        " AND mm_riga = " & CLN__STD.NTSCInt(dtrPall("mp_mxriga")) & _
                                        " AND mm_numdoc = " & CLN__STD.NTSCInt(dtrPall("mp_mxnumdoc")) & _
                                    ")"
            dttOut = OpenRecordset(strSQL)

            strSQL = "SELECT ar_ultfase, ar_gesfasi FROM artico" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ar_codart = " & CLN__STD.CStrSQL(dtrPall("mp_codart"))
            dttPall = OpenRecordset(strSQL)
            ' lFase is ar_ultfase when ar_gesfasi is 'S' and -1 otherwise, so a caller can tell
            ' the two cases apart by the -1.
            If CLN__STD.NTSCStr(dttPall.Rows(0).Item("ar_gesfasi")) = "S" Then
                lFase = CLN__STD.NTSCInt(dttPall.Rows(0).Item("ar_ultfase"))
            Else
                lFase = -1
            End If
            ' The artfasi rows for the mp_codart come back renamed as cod and val.
            strSQL = "SELECT af_fase AS cod, af_descr AS val FROM artfasi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND af_codart = " & CLN__STD.CStrSQL(dtrPall("mp_codart"))
            dttOutFase = OpenRecordset(strSQL)


            dtrPall = Nothing

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks whether strLotto exists as alo_codalf for strArt. dttLotto holds the matching
    ''' alo_lotto values and is empty when there are none. Unlike CercaLotto, alo_lottox and
    ''' alo_lotto are not compared.
    ''' </summary>
    Public Overridable Function VerificaLottoAlfanum(ByVal strDitta As String, ByVal strLotto As String, ByVal strArt As String, ByRef dttLotto As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT alo_lotto FROM analotti WHERE alo_codart = " & CLN__STD.CStrSQL(strArt) & _
                    " AND alo_codalf = " & CLN__STD.CStrSQL(strLotto) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttLotto = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Numeric counterpart of VerificaLottoAlfanum: looks for lLotto in alo_lotto for strArt. The
    ''' Integer passes through CStrSQL, so it is compared as a quoted literal.
    ''' </summary>
    Public Overridable Function VerificaLotto(ByVal strDitta As String, ByVal lLotto As Integer, ByVal strArt As String, ByRef dttLotto As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT alo_lotto FROM analotti WHERE alo_codart = " & CLN__STD.CStrSQL(strArt) & _
                    " AND alo_lotto = " & CLN__STD.CStrSQL(lLotto) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dttLotto = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    '*** Inserimento in ttstmats dei record corrispondenti agli articoli a matricola
    Public Overridable Function InserisciTTSTMATS(ByVal strDitta As String, ByVal lInstID As Integer, ByVal lItem As Integer, ByVal dtrRow() As DataRow) As Boolean
        ' For each row in dtrRow, inserts one ttstmats row per unit: mp_quantriscr units when
        ' lItem is 1, mp_colliriscr otherwise. lCont numbers the inserts across all rows and is
        ' written to tt_magaz, so rows of 2 and 3 units give five inserts with tt_magaz 1 to 5,
        ' all under lInstID.
        Dim strSQL As String = ""
        Dim i, j As Integer
        Dim lCont As Integer

        Try
            lCont = 0
            For i = 0 To dtrRow.Length - 1
                ' IIf evaluates both branches, so both columns must exist in each row. The chosen
                ' value passes through NTSCInt to form the loop bound, and a count of 0 or less
                ' runs the inner loop zero times.
                For j = 0 To CLN__STD.NTSCInt(IIf(lItem = 1, dtrRow(i).Item("mp_quantriscr"), dtrRow(i).Item("mp_colliriscr"))) - 1
                    lCont = lCont + 1
                    strSQL = "INSERT INTO ttstmats (codditt, instid, tt_codart, tt_magaz, tt_matric, tt_fase) " & _
                            " VALUES (" & _
                        CLN__STD.CStrSQL(strDitta) & ", " & _
                        lInstID & ", " & _
                        CLN__STD.CStrSQL(dtrRow(i).Item("mp_codart")) & ", " & _
                        lCont & ", " & _
                        CLN__STD.CStrSQL(dtrRow(i).Item("mp_matric")) & ", " & _
                        CLN__STD.NTSCInt(dtrRow(i).Item("mp_fase")) & ")"
                    Execute(strSQL)
                Next
            Next

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies results from the given rows back into mpallet one row at a time. When mp_quantriscr
    ''' is non-zero, the UdC's mpallet row takes mp_quantriscr as mp_quant and mp_colliriscr as
    ''' mp_colli, plus the lot, fase, commeca and tctaglia fields. When it is zero, the mpallet rows
    ''' of that mp_idpall are deleted. Each statement runs through Execute on its own, with no
    ''' transaction around the loop.
    ''' </summary>
    Public Overridable Function AggiornaUdC(ByVal strDitta As String, ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim i As Integer
        Dim dtrRow As DataRow

        Try
            For i = 0 To dttIn.Rows.Count - 1
                dtrRow = dttIn.Rows(i)
                If CLN__STD.NTSCDec(dtrRow.Item("mp_quantriscr")) <> 0 Then
                    ' The WHERE uses only mp_idpall and codditt, so every mpallet line with that
                    ' id receives the same values. A UdC with a single line, as CreaUdC and
                    ' UpdateUdCGen build, gets exactly these figures.
                    strSQL = "UPDATE mpallet SET mp_colli = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrRow.Item("mp_colliriscr"))) & _
                            ", mp_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrRow.Item("mp_quantriscr"))) & _
                            ", mp_matric = " & CLN__STD.CStrSQL(dtrRow.Item("mp_matric")) & _
                            ", mp_lotto = " & CLN__STD.NTSCInt(dtrRow.Item("mp_lotto")) & _
                            ", mp_fase = " & CLN__STD.NTSCInt(dtrRow.Item("mp_fase")) & _
                            ", mp_commeca = " & CLN__STD.NTSCInt(dtrRow.Item("mp_commeca")) & _
                            ", mp_codalflot = " & CLN__STD.CStrSQL(dtrRow.Item("mp_codalflot")) & _
                            ", mp_datscadlot = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrRow.Item("mp_datscadlot"))) & _
                            ", mp_tctaglia = " & CLN__STD.CStrSQL(dtrRow.Item("mp_tctaglia")) & _
                            ", mp_tcindtagl = " & CLN__STD.CStrSQL(dtrRow.Item("mp_tcindtagl")) & _
                            " WHERE mp_idpall = " & CLN__STD.CStrSQL(dtrRow.Item("mp_idpall")) & _
                            " AND codditt = " & CLN__STD.CStrSQL(strDitta)
                Else
                    strSQL = "DELETE FROM mpallet WHERE mp_idpall = " & CLN__STD.CStrSQL(dtrRow.Item("mp_idpall")) & _
                            " AND codditt = " & CLN__STD.CStrSQL(strDitta)
                End If
                Execute(strSQL)
            Next
            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the mpallet lines of strUdC first and then its tpallet header, each through a
    ''' separate Execute.
    ''' </summary>
    Public Overridable Function CancellaUdC(ByVal strDitta As String, ByVal strUdC As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "DELETE FROM mpallet WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mp_idpall = " & CLN__STD.CStrSQL(strUdC)
            Execute(strSQL)
            strSQL = "DELETE FROM tpallet WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND tp_idpall = " & CLN__STD.CStrSQL(strUdC)
            Execute(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function
	
     Public Overridable Function TestUdCGen(ByVal strDitta As String, ByVal strUdC As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tpallet.codditt FROM tpallet " & _
                    " LEFT JOIN mpallet ON mpallet.codditt = tpallet.codditt AND tp_idpall = mp_idpall " & _
                    " WHERE tpallet.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tp_idpall = " & CLN__STD.CStrSQL(strUdC) & _
                            " AND tp_generico = 'S' AND ISNULL(mpallet.codditt, '') = ''"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    Public Overridable Function UpdateUdCGen(ByVal strDitta As String, ByVal strUdc As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim dttTestmag As DataTable

        Try
            With dtrRow
                strSQL = "SELECT tm_conto, tm_coddest FROM testmag " & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND tm_tipork = " & CLN__STD.CStrSQL(.Item("mp_mxtipork")) & _
                        " AND tm_anno = " & CLN__STD.NTSCInt(.Item("mp_mxanno")) & _
                        " AND tm_serie = " & CLN__STD.CStrSQL(.Item("mp_mxserie")) & _
                        " AND tm_numdoc = " & CLN__STD.NTSCInt(.Item("mp_mxnumdoc"))
                ' Rows(0) reads the testmag row without a check; if none is found, the INSERT is
                ' never built and the error surfaces as an NTSException.
                dttTestmag = OpenRecordset(strSQL)

                strSQL = "INSERT INTO mpallet (codditt, mp_idpall, mp_riga, mp_codart, mp_datins, mp_fase, mp_quant, " & _
                                "mp_unmis, mp_colli, mp_barcode, mp_lotto, mp_matric, mp_commeca, mp_tctaglia, " & _
                                "mp_tcindtagl, mp_barcoder, mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga, " & _
                                "mp_codalflot, mp_datscadlot, mp_conto, mp_coddest) " & _
                        " VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                        ", " & CLN__STD.CStrSQL(strUdc) & _
                        ", 1, " & CLN__STD.CStrSQL(.Item("mp_codart")) & _
                        ", " & CLN__STD.CDataSQL(Now()) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_fase")) & _
                        ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("mp_quantriscr"))) & _
                        ", " & CLN__STD.CStrSQL(.Item("mp_unmis")) & _
                        ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("mp_colliriscr"))) & _
                        ", " & CLN__STD.CStrSQL(.Item("mp_barcode")) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_lotto")) & _
                        ", " & CLN__STD.CStrSQL(.Item("mp_matric")) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_commeca")) & _
                        ", " & CLN__STD.CStrSQL(" ") & _
                        ", 0, NULL, " & CLN__STD.CStrSQL(.Item("mp_mxtipork")) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_mxanno")) & _
                        ", " & CLN__STD.CStrSQL(.Item("mp_mxserie")) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_mxnumdoc")) & _
                        ", " & CLN__STD.NTSCInt(.Item("mp_mxriga")) & _
                        ", " & CLN__STD.CStrSQL(.Item("mp_codalflot")) & _
                        ", " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(.Item("mp_datscadlot"))) & _
                        ", " & CLN__STD.NTSCInt(dttTestmag.Rows(0).Item("tm_conto")) & _
                        ", " & CLN__STD.NTSCInt(dttTestmag.Rows(0).Item("tm_coddest")) & _
                        ")"
            End With
            Execute(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function
	
    Public Overridable Function ChiaveNuovoArt(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT mp_idpick, mp_rigapick, (MAX(mp_riga) + 1) AS mp_riga, tm_magaz FROM movpic " & _
                    " INNER JOIN testmag ON testmag.codditt = movpic.codditt " & _
                    " AND mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie AND mp_mxnumdoc = tm_numdoc " & _
                    " WHERE movpic.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mp_mxtipork = " & CLN__STD.CStrSQL(dtrRow.Item("tm_tipork")) & _
                    " AND mp_mxanno = " & CLN__STD.NTSCInt(dtrRow.Item("tm_anno")) & _
                    " AND mp_mxserie = " & CLN__STD.CStrSQL(dtrRow.Item("tm_serie")) & _
                    " AND mp_mxnumdoc = " & CLN__STD.NTSCInt(dtrRow.Item("tm_numdoc")) & _
                    " GROUP BY mp_idpick, mp_rigapick, tm_magaz "

            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function

    Public Overridable Function CreaUdC(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim objConHD As DbConnection
        Dim dttTmp As New DataTable

        Try
            objConHD = ApriDB()
            ApriTrans(objConHD)

            ' Columns start from the defaults SetTableDefaultValueFromDB places on the DataSet, so
            ' in the insert only the fields assigned below differ from those defaults.
            GetTableStructure("TPALLET", False, dttTmp)
            SetTableDefaultValueFromDB("TPALLET", dttTmp.DataSet)

            dttTmp.Rows.Add()
            With dttTmp.Rows(0)
                .Item("codditt") = strDitta
                .Item("tp_idpall") = dtrRow.Item("mp_idpall")
                .Item("tp_tipo") = "S"
                .Item("tp_generico") = "N"
                .Item("tp_ricsped") = "R"
                .Item("tp_datins") = Now()
            End With

            strSQL = "INSERT INTO tpallet " & GetQueryInsertField(dttTmp, "tp_") & _
                    " VALUES " & GetQueryInsertValue(dttTmp, dttTmp.Rows(0), "tp_")
            Execute(strSQL, , objConHD)

            ' dttTmp is reused for the MPALLET structure. Rows(0) below must be the row just
            ' added, which holds only if the structure comes back with no rows.
            GetTableStructure("MPALLET", False, dttTmp)
            SetTableDefaultValueFromDB("MPALLET", dttTmp.DataSet)

            dttTmp.Rows.Add()
            With dttTmp.Rows(0)
                .Item("codditt") = strDitta
                .Item("mp_idpall") = dtrRow.Item("mp_idpall")
                .Item("mp_riga") = 1
                .Item("mp_codart") = dtrRow.Item("mp_codart")
                .Item("mp_datins") = Now()
                .Item("mp_quant") = 1
                .Item("mp_unmis") = dtrRow.Item("mp_unmis")
                .Item("mp_colli") = 1
                .Item("mp_mxtipork") = dtrRow.Item("mp_mxtipork")
                .Item("mp_mxanno") = dtrRow.Item("mp_mxanno")
                .Item("mp_mxserie") = dtrRow.Item("mp_mxserie")
                .Item("mp_mxnumdoc") = dtrRow.Item("mp_mxnumdoc")
                .Item("mp_mxriga") = dtrRow.Item("mp_mxriga")
            End With

            strSQL = "INSERT INTO mpallet " & GetQueryInsertField(dttTmp, "mp_") & _
                    " VALUES " & GetQueryInsertValue(dttTmp, dttTmp.Rows(0), "mp_")
            Execute(strSQL, , objConHD)

            ChiudiTrans()
            objConHD.Close()
            Return True
        Catch Err As Exception
            If IsInTrans() Then AnnullaTrans()
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try

    End Function
	
    ''' <summary>
    ''' Finds the analotti rows of strCodArt whose alo_codalf or alo_lottox equals strCodAlf, or
    ''' whose alo_lotto equals it when it is a short number. The parenthesis closed at the end wraps
    ''' all the alternatives, so the codart and codditt conditions apply to each of them.
    ''' </summary>
    Public Overridable Function CercaLotto(ByVal strDitta As String, ByVal strCodArt As String, ByVal strCodAlf As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT analotti.* FROM analotti WHERE alo_codart = " & CLN__STD.CStrSQL(strCodArt) & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND (alo_codalf = " & CLN__STD.CStrSQL(strCodAlf) & _
                    " OR alo_lottox = " & CLN__STD.CStrSQL(strCodAlf)
            ' IsNumeric plus a limit of nine characters keeps the number within Integer range for
            ' NTSCInt, since 999999999 is below 2147483647. '123' adds OR alo_lotto = 123, while
            ' the ten-digit '1234567890' or 'A12' add nothing.
            If IsNumeric(strCodAlf) And strCodAlf.Length <= 9 Then
                strSQL = strSQL & " OR alo_lotto = " & CLN__STD.NTSCInt(strCodAlf)
            End If
            strSQL = strSQL & ")"

            dttOut = OpenRecordset(strSQL)
            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the testord rows matching td_tipork, td_anno, td_serie and td_numord for strDitta;
    ''' an empty table means no match.
    ''' </summary>
    Public Overridable Function SelezionaOrdine(ByVal strDitta As String, ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumOrd As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM testord " & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND td_tipork = " & CLN__STD.CStrSQL(strTipoRk) & _
                    " AND td_anno = " & lAnno & _
                    " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & _
                    " AND td_numord = " & lNumOrd
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try
    End Function
	
    ''' <summary>
    ''' Finds barcode templates for a scanned code. The first 12 characters of bc_code are compared
    ''' with the first 6 scanned characters plus six Q letters, or the first 7 plus five Q letters.
    ''' Scanning '2012345678901' tests '201234QQQQQQ' and '2012345QQQQQ'. A code shorter than 7
    ''' characters makes Substring throw before strSQL is assigned, so the error is reported with an
    ''' empty SQL text.
    ''' </summary>
    Public Overridable Function BarcodePeso(ByVal strDitta As String, ByVal strCodiceLetto As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT barcode.* FROM barcode WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND (Left(bc_code, 12) = " & CLN__STD.CStrSQL(strCodiceLetto.Substring(0, 6) & "QQQQQQ") & _
                    " OR Left(bc_code, 12) = " & CLN__STD.CStrSQL(strCodiceLetto.Substring(0, 7) & "QQQQQ") & _
                    ") ORDER BY bc_code"
            ' Both prefix lengths can match at once, and ORDER BY bc_code fixes the order in which
            ' the candidates come back.
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as BarcodePeso with V letters in place of Q: scanning '2012345678901' tests
    ''' '201234VVVVVV' and '2012345VVVVV', and a code under 7 characters throws in Substring.
    ''' </summary>
    Public Overridable Function BarcodeValore(ByVal strDitta As String, ByVal strCodiceLetto As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT barcode.* FROM barcode WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND (Left(bc_code, 12) = " & CLN__STD.CStrSQL(strCodiceLetto.Substring(0, 6) & "VVVVVV") & _
                    " OR Left(bc_code, 12) = " & CLN__STD.CStrSQL(strCodiceLetto.Substring(0, 7) & "VVVVV") & _
                    ") ORDER BY bc_code"
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch Err As Exception
            '*** Log su file
            '*** Log su db
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sums mma_quant * km_carscar over the movmag lines carrying mma_matric strMatr for the given
    ''' strCodart, nMagaz and nFase, leaving out the one testmag key given by strTipoDoc, nAnno,
    ''' strSerie and lNumdoc. dResid receives that sum after CLN__STD.ArrDbl with 3, and bMatrMov
    ''' reports whether any line matched.
    ''' </summary>
    Public Overridable Function GetResiduoMatricola(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagaz As Integer, ByVal strMatr As String,
                                                     ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dResid As Decimal,
                                                    ByRef bMatrMov As Boolean) As Boolean
        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try
            ' Both outputs are reset first, so values the caller passed in are never returned when
            ' no line matches.
            dResid = 0
            bMatrMov = False
            ' The NOT wraps all four key parts, so a line is excluded only when tipork, anno,
            ' serie and numdoc all match; a line with the same number in another serie still
            ' counts. For example, a line with mma_quant 1 and km_carscar 1 plus one with
            ' mma_quant 1 and km_carscar -1 sum to 0, with bMatrMov True.
            strSQL = "SELECT SUM(mma_quant * km_carscar) as qta " &
                    " FROM movmag  " &
                      " INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_riga = keymag.km_riga AND " &
                                       "movmag.mm_tipork = keymag.km_tipork AND movmag.mm_serie = keymag.km_serie AND " &
                                       "movmag.mm_anno = keymag.km_anno AND movmag.mm_numdoc = keymag.km_numdoc  " &
                      " INNER JOIN movmatr ON movmag.codditt = movmatr.codditt AND movmag.mm_riga = movmatr.mma_riga AND  " &
                                        "movmag.mm_numdoc = movmatr.mma_numdoc AND movmag.mm_serie = movmatr.mma_serie AND  " &
                                        "movmag.mm_anno = movmatr.mma_anno AND movmag.mm_tipork = movmatr.mma_tipork " &
                     " WHERE keymag.codditt = " & CLN__STD.CStrSQL(strDitta) &
                     "  AND km_codart = " & CLN__STD.CStrSQL(strCodart) &
                     "  AND mma_matric = " & CLN__STD.CStrSQL(strMatr) &
                     "  AND km_magaz = " & nMagaz.ToString &
                     "  AND km_fase = " & nFase.ToString &
                     "  AND NOT (mma_tipork = " & CLN__STD.CStrSQL(strTipoDoc) & " AND mma_anno = " & nAnno.ToString &
                      "       AND mma_serie = " & CLN__STD.CStrSQL(strSerie) &
                      " AND mma_numdoc = " & lNumdoc & ")"
            dttTmp = OpenRecordset(strSQL)
            ' SUM without GROUP BY always returns one row, so Rows.Count > 0 holds even with no
            ' matching lines. The DBNull check is what separates the two cases, leaving bMatrMov
            ' False when nothing matched.
            If dttTmp.Rows.Count > 0 Then
                If Not dttTmp.Rows(0)("qta").Equals(DBNull.Value) Then
                    bMatrMov = True
                End If
                dResid = CLN__STD.ArrDbl(CLN__STD.NTSCDec(dttTmp.Rows(0)("qta")), 3)
            End If
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
            Return False
        End Try
    End Function
End Class
