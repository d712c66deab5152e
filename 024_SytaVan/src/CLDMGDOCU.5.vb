' Queries the company database for an article's price lists, its promotions, extended-article rows
' and cost-centre data, and copies a document's attachment rows to another document. Each method
' builds a SQL string from its arguments, quoting values with CStrSQL, CDataSQL or CDblSQL, and
' runs it with OpenRecordset. Results come back through ByRef parameters, and the Boolean return
' is True on success. Any exception is rethrown as an NTSException built by GestError, which
' receives the SQL text where the method has one. ZoomListini first resolves the article code that
' holds the prices and the average cost, then assembles filters from company options before
' running one UNION query.
Imports System.Data.Common
Imports Microsoft.VisualBasic.FileIO


Partial Public Class CLDMGDOCU
	Inherits CLD__BASE
 
    ''' <summary>
    ''' Fills dsOut with the price-list rows that apply to the article and phase. The company
    ''' options are read first, because they decide both the account filter and the list filter.
    ''' Unless costs are excluded, three cost rows from artprox are appended, so an article without
    ''' any price list can still return rows.
    ''' </summary>
    Public Overridable Function ZoomListini(ByVal strDitta As String, ByRef dsOut As System.Data.DataSet, ByVal strCodart As String, ByVal nFase As Integer, ByVal lConto As Integer, ByVal bSoloEuro As Boolean, ByVal nValuta As Integer, ByVal bListinoCorrente As Boolean, ByVal strDtValid As String _
                            , ByVal lFornitore1 As Integer, ByVal lFornitore2 As Integer) As Boolean
		Dim strSQL As String = ""
        Dim strArrCodliv() As String = Nothing
		Dim strSQLL As String = ""
		Dim strCodartL As String = ""
        Dim nPREZZ As Decimal = 0
        Dim dttPrezz As New DataTable()
        Dim bListiniSpeciali As Boolean = False
        Dim strTipoLst As String = ""
        Dim bVisualOgniSpeciale As Boolean = False
		Dim bEsclCosti As Boolean = False
        Dim ct As Integer = 0

		Try

            ' The ListiniDaVisualizzare option is a ";"-separated list of price-list codes, where
            ' an "S" token allows account-specific rows (lc_conto not 0). The other two options
            ' are read as 0 or 1 flags.
            strTipoLst = GetSettingBusDitt(strDitta, "Bsvebolx", "Opzioni", ".", "ListiniDaVisualizzare", " ", " ", " ")
            bVisualOgniSpeciale = CBool(GetSettingBusDitt(strDitta, "BSVEBOLX", "OPZIONI", ".", "VisTuttiListiniSpeciali", "0", " ", "0"))
            bEsclCosti = CBool(GetSettingBusDitt(strDitta, "BSVEBOLX", "OPZIONI", ".", "EscludiCosti", "0", " ", "0"))
            ' The code used for the price lookup starts as the article itself and is replaced only
            ' for articles managed by variant.
            strCodartL = strCodart

            strSQL = "SELECT ar_codart, ar_gesvar, ar_codroot, ar_codvar1, ar_prevar" & _
                     " FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)

            dttPrezz = OpenRecordset(strSQL)
            ' For variant articles ar_prevar picks the code that carries the prices: "N" uses the
            ' root code, "S" the article's own code, and "1" the root code plus the first variant
            ' code. For example, root "ABC" with variant "01" gives "ABC01". Any other value keeps
            ' strCodart.
            If dttPrezz.Rows(0)("ar_gesvar").ToString = "S" Then
                Select Case dttPrezz.Rows(0)("ar_prevar").ToString
                    Case "N"
                        strCodartL = NTSCStr(dttPrezz.Rows(0)("ar_codroot"))
                    Case "S"
                        strCodartL = NTSCStr(dttPrezz.Rows(0)("ar_codart"))
                    Case "1"
                        strCodartL = NTSCStr(dttPrezz.Rows(0)("ar_codroot")) & NTSCStr(dttPrezz.Rows(0)("ar_codvar1"))
                End Select
            End If
            dttPrezz.Clear()

            ' The average cost is needed only by the "Costo medio" cover row, which is also
            ' skipped when costs are excluded.
            If bEsclCosti = False Then
                strSQL = "SELECT apx_qtalif, apx_vqtalif, apx_giaini, apx_vgiaini, ar_perqta " & _
                         " FROM artprox INNER JOIN artico ON artprox.codditt = artico.codditt " & _
                         " AND artprox.apx_codart = artico.ar_codart " & _
                         " WHERE artprox.codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(strCodart) & " AND apx_fase = " & nFase

                dttPrezz = OpenRecordset(strSQL)
                If dttPrezz.Rows.Count > 0 Then
                    ' Average cost is the value divided by the quantity of loads, scaled by
                    ' ar_perqta and rounded to the unit-price decimals. If the load quantity is 0
                    ' it falls back to the initial stock values. For example, value 250 over
                    ' quantity 100 with ar_perqta 1 gives 2.5. When both quantities are 0, or no
                    ' artprox row exists, nPREZZ stays 0.
                    If NTSCDec(dttPrezz.Rows(0)("apx_qtalif")) <> 0 Then
                        nPREZZ = ArrDbl((NTSCDec(dttPrezz.Rows(0)("apx_vqtalif")) / NTSCDec(dttPrezz.Rows(0)("apx_qtalif"))) * NTSCDec(dttPrezz.Rows(0)("ar_perqta")), TrovaNdecSuPrzUn(0))
                    ElseIf NTSCDec(dttPrezz.Rows(0)("apx_giaini")) <> 0 Then
                        nPREZZ = ArrDbl((NTSCDec(dttPrezz.Rows(0)("apx_vgiaini")) / NTSCDec(dttPrezz.Rows(0)("apx_giaini"))) * NTSCDec(dttPrezz.Rows(0)("ar_perqta")), TrovaNdecSuPrzUn(0))
                    End If
                End If

                dttPrezz.Clear()
            End If

            ' The CASE labels each row's list: account 0 takes the price-list description, the two
            ' supplier accounts get their own labels, and any other account is "Speciale".
            strSQL = "SELECT listini.codditt, listini.lc_progr, listini.lc_codart, listini.lc_codlavo," & _
                     " listini.lc_conto, listini.lc_codvalu, listini.lc_codtpro, listini.lc_listino," & _
                     " listini.lc_datagg, listini.lc_tipo, listini.lc_prezzo, listini.lc_datscad, listini.lc_daquant," & _
                     " listini.lc_aquant, listini.lc_perqta, listini.lc_unmis, listini.lc_note, listini.lc_netto," & _
                     " listini.lc_fase, listini.lc_ultagg, listini.lc_codcas, tb_desvalu as xx_codvalu," & _
                     " tb_deslavo as xx_codlavo, tb_destpro as xx_codtpro, " & _
                     " tablist.tb_codlist, " & _
                     " CASE lc_conto" & _
                     " WHEN 0 THEN tablist.tb_deslist "
            ' A supplier WHEN branch is added only for a non-zero account, so a 0 argument never
            ' competes with the "WHEN 0" branch above.
            If lFornitore1 <> 0 Then strSQL &= " WHEN " & lFornitore1 & " THEN 'Speciale fornitore 1'"
            If lFornitore2 <> 0 Then strSQL &= " WHEN " & lFornitore2 & " THEN 'Speciale fornitore 2'"
            strSQL &= " ELSE 'Speciale' END as xx_listino, "
            strSQL &= " tablist.tb_ivato, anagra.an_descr1 as xx_conto," & _
                      " listini.lc_coddest, dd_nomdest as xx_coddest " & _
                      " FROM listini" & _
                      " LEFT JOIN tablavo ON listini.codditt = tablavo.codditt AND listini.lc_codlavo = tablavo.tb_codlavo" & _
                      " LEFT JOIN tabvalu ON listini.lc_codvalu = tabvalu.tb_codvalu" & _
                      " LEFT JOIN tabtpro ON listini.codditt = tabtpro.codditt AND listini.lc_codtpro = tabtpro.tb_codtpro" & _
                      " LEFT JOIN tablist ON listini.codditt = tablist.codditt AND listini.lc_listino = tablist.tb_codlist" & _
                      " LEFT JOIN anagra ON listini.codditt = anagra.codditt AND listini.lc_conto = anagra.an_conto" & _
                      " LEFT JOIN destdiv ON listini.codditt = destdiv.codditt AND listini.lc_conto = destdiv.dd_conto AND listini.lc_coddest = destdiv.dd_coddest"

            ' The filters are collected apart from the SELECT so that they apply only to the
            ' listini query and not to the cost rows added later. They use the resolved variant
            ' code strCodartL.
            strSQLL = " WHERE listini.codditt = " & CStrSQL(strDitta) & " AND listini.lc_codart = " & CStrSQL(strCodartL) & " AND lc_fase = " & nFase

            ' Currency filter: bSoloEuro keeps only currency 0. Otherwise a non-zero nValuta keeps
            ' that currency, and nValuta 0 keeps every currency other than 0.
            If bSoloEuro Then
                strSQLL &= " AND lc_codvalu = 0"
            Else
                If nValuta <> 0 Then
                    strSQLL &= " AND lc_codvalu = " & nValuta
                Else
                    strSQLL &= " AND lc_codvalu > 0"
                End If
            End If

            If bListinoCorrente = True Then
                ' Keeps only the lists whose validity range, from lc_datagg to lc_datscad,
                ' contains strDtValid.
                strSQLL &= " AND listini.lc_datagg <= " & CDataSQL(strDtValid) & " AND listini.lc_datscad >= " & CDataSQL(strDtValid)
            End If

            'valutare delle opzioni in OPZIONI UTENTI.IN
            If Trim(strTipoLst) <> "" Then

                ' The appended ";" makes the last token end in an empty string after Split, and
                ' the loop below turns that empty token into "lc_listino = 0".
                If Right(strTipoLst, 1) <> ";" Then strTipoLst = strTipoLst & ";"
                ' The check is a text comparison over the whole setting, so any "S" or "s"
                ' character in it enables special lists.
                If InStr(1, strTipoLst, "S", CompareMethod.Text) > 0 Then
                    ' When all special lists are shown, no account filter is added. Otherwise the
                    ' rows must be general (account 0) or belong to lConto, plus the non-zero
                    ' supplier accounts unless costs are excluded.
                    If Not bVisualOgniSpeciale Then
                        If bEsclCosti Then ' Escludo i costi
                            strSQLL = strSQLL & " AND (lc_conto = 0 OR lc_conto = " & lConto & ")"
                        Else
                            strSQLL = strSQLL & " AND (lc_conto = 0 OR lc_conto IN (" & lConto
                            If lFornitore1 <> 0 Then strSQLL = strSQLL & ", " & lFornitore1
                            If lFornitore2 <> 0 Then strSQLL = strSQLL & ", " & lFornitore2
                            strSQLL = strSQLL & "))"
                        End If
                    End If
                    bListiniSpeciali = True
                Else
                    ' Without an "S", only general lists with account 0 are kept.
                    strSQLL = strSQLL & " AND lc_conto = 0 "
                    bListiniSpeciali = False
                End If

                ' A setting made only of the special flag, such as "S" which becomes "S;" with
                ' length 2, skips the code loop and keeps list 0 only.
                If Not (Len(strTipoLst) < 3 And bListiniSpeciali) Then

                    strArrCodliv = strTipoLst.Split(";"c)

                    strSQLL = strSQLL & " AND ("

                    For ct = 0 To strArrCodliv.Length - 1
                        ' A numeric token adds "lc_listino = n OR", and an "S" or empty token adds
                        ' "lc_listino = 0 OR". Other non-numeric tokens add nothing. For example,
                        ' "1;2;" yields "( lc_listino = 1 OR lc_listino = 2 OR lc_listino = 0)".
                        If strArrCodliv(ct) <> "S" And strArrCodliv(ct) <> "s" And strArrCodliv(ct) <> "" Then
                            If IsNumeric(strArrCodliv(ct)) Then
                                strSQLL = strSQLL & " lc_listino = " & strArrCodliv(ct) & " OR"
                            End If
                        Else
                            strSQLL = strSQLL & " lc_listino = 0 OR"
                        End If
                    Next

                    ' Cuts the trailing "OR" left by the loop before closing the parenthesis.
                    strSQLL = Left(strSQLL, Len(strSQLL) - 2) & ")"

                Else
                    strSQLL = strSQLL & " AND lc_listino = 0"
                End If

            Else

                ' When the setting is empty there is no list-code filter, only the same account
                ' filter used when special lists are enabled.
                If bEsclCosti Then ' Escludo i costi
                    strSQLL = strSQLL & " AND (lc_conto = 0 OR lc_conto = " & lConto & ")"
                Else
                    strSQLL = strSQLL & " AND (lc_conto = 0 OR lc_conto IN (" & lConto
                    If lFornitore1 <> 0 Then strSQLL = strSQLL & ", " & lFornitore1
                    If lFornitore2 <> 0 Then strSQLL = strSQLL & ", " & lFornitore2
                    strSQLL = strSQLL & "))"
                End If

            End If

            strSQL &= strSQLL

            'AGGIUNGO QUERY DI "copertura" per restituire SEMPRE dati anche su articoli senza prezzi----------
            If bEsclCosti = False Then
                ' Each cover row comes from the article's artprox row for this phase and is looked
                ' up with strCodart, not with the variant code. Last cost uses list 0 and type
                ' '1', last cost plus charges uses -1 and '2', and average cost uses -2 and '3'.
                ' UNION pairs columns by position, so these 30 values must stay in the same order
                ' as the 30 columns of the first SELECT, whose names are the ones returned. The
                ' final 0 and NULL fill lc_coddest and xx_coddest.
                strSQL = strSQL & " UNION SELECT " & CStrSQL(strDitta) & " As codditt, 0 As lc_progr," & _
                         " " & CStrSQL(strCodartL) & " As lc_codart, '' As lc_codlavo, '' As lc_conto, '' As lc_codvalu," & _
                         " '' As lc_codtpro, 0 As lc_listino, apx_dtulcar As lc_datagg," & _
                         " '1' As lc_tipo, apx_ultcos As lc_prezzo, '' As lc_datscad, '' As lc_daquant, '' As lc_aquant," & _
                         " '' As lc_perqta, '' As lc_unmis, NULL As lc_note," & _
                         " 'N' As lc_netto, " & nFase & " As lc_fase, '' As lc_ultagg," & _
                         " '' As lc_codcas, NULL As tb_desvalu, NULL As tb_deslavo," & _
                         " NULL As tb_destpro, 0 As tb_codlist," & _
                         " 'Ultimo costo' As tb_deslist, '' As tb_ivato, NULL As an_descr1, 0, NULL" & _
                         " FROM artprox WHERE artprox.codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(strCodart) & " AND apx_fase = " & nFase
                strSQL = strSQL & " UNION SELECT " & CStrSQL(strDitta) & " As codditt, 0 As lc_progr," & _
                         " " & CStrSQL(strCodartL) & " As lc_codart, '' As lc_codlavo, '' As lc_conto, '' As lc_codvalu," & _
                         " '' As lc_codtpro, -1 As lc_listino, apx_dtulcar As lc_datagg," & _
                         " '2' As lc_tipo, apx_peucos As lc_prezzo, '' As lc_datscad, '' As lc_daquant, '' As lc_aquant," & _
                         " '' As lc_perqta, '' As lc_unmis, NULL As lc_note," & _
                         " 'N' As lc_netto, " & nFase & " As lc_fase, '' As lc_ultagg," & _
                         " '' As lc_codcas, NULL As tb_desvalu, NULL As tb_deslavo," & _
                         " NULL As tb_destpro, 0 As tb_codlist," & _
                         " 'Ultimo costo + oneri acc' As tb_deslist, '' As tb_ivato, NULL As an_descr1, 0, NULL" & _
                         " FROM artprox WHERE artprox.codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(strCodart) & " AND apx_fase = " & nFase
                strSQL = strSQL & " UNION SELECT " & CStrSQL(strDitta) & " As codditt, 0 As lc_progr," & _
                         " " & CStrSQL(strCodartL) & " As lc_codart, '' As lc_codlavo, '' As lc_conto, '' As lc_codvalu," & _
                         " '' As lc_codtpro, -2 As lc_listino, apx_dtulcar As lc_datagg," & _
                         " '3' As lc_tipo," & CDblSQL(nPREZZ) & " As lc_prezzo, '' As lc_datscad, '' As lc_daquant, '' As lc_aquant," & _
                         " '' As lc_perqta, '' As lc_unmis, NULL As lc_note," & _
                         " 'N' As lc_netto, " & nFase & " As lc_fase, '' As lc_ultagg," & _
                         " '' As lc_codcas, NULL As tb_desvalu, NULL As tb_deslavo," & _
                         " NULL As tb_destpro, 0 As tb_codlist," & _
                         " 'Costo medio' As tb_deslist, '' As tb_ivato, NULL As an_descr1, 0, NULL" & _
                         " FROM artprox WHERE artprox.codditt = " & CStrSQL(strDitta) & " AND apx_codart = " & CStrSQL(strCodart) & " AND apx_fase = " & nFase
            End If
            'FINE-----------------------------------------------------------------------------------------------

            strSQL = strSQL & " ORDER BY lc_tipo DESC, lc_coddest ASC, lc_listino, lc_codlavo, lc_codtpro DESC, lc_datagg, lc_daquant"

            ' The ORDER BY applies to the whole UNION. The result is loaded as table "LISTINI"
            ' into a dataset that replaces the caller's dsOut reference.
            dsOut = OpenRecordset(strSQL, , "LISTINI", Nothing)

            Return True

        Catch ex As Exception
			Throw (New NTSException(GestError(ex, Me, strSQL, oApp.InfoError)))
		End Try

    End Function

    ''' <summary>
    ''' Returns in dttPromo the distinct promotions enabled for the account, through the relinkpt
    ''' and refites links. Returns False without querying when the article code is not found.
    ''' </summary>
    Public Overridable Function TrovaPromozioniPerArticoloCliente(ByVal strDitta As String, strCodart As String, lConto As Integer, ByVal bValidoGiorno As Boolean, dtDataVal As Date, ByRef dttPromo As DataTable) As Boolean
        Dim mySql As String = ""
        Dim dttArtico As New DataTable
        Dim myRow As DataRow
        Dim dtt As DataTable
        Try

            ' Loads the article row, whose group, subgroup and family are used to match
            ' promotions.
            ValCodiceDb(strCodart, strDitta, "ARTICO", "S", "", dttArtico)

            If dttArtico.Rows.Count = 0 Then Return False

            mySql = "SELECT DISTINCT tabrepr.* " & _
                    " FROM tabrepr " & _
                    "  INNER JOIN relinkpt ON relinkpt.codditt = tabrepr.codditt AND tb_codrepr = rel_codrepr " & _
                    "  INNER JOIN refites ON refites.codditt = relinkpt.codditt AND rel_codrett = ret_codrett " & _
                    " WHERE tabrepr.codditt = " & CStrSQL(strDitta) & _
                    "   AND rel_abilitato = 'S'"

            myRow = dttArtico.Rows(0)
            ' A promotion matches if it covers all articles, names this article, or names a list
            ' in listsar that contains it. It also matches if it names no article and no list, has
            ' group and subgroup 0 or equal to the article's, and has no family or the article's
            ' family.
            mySql = mySql & " AND (tb_fltutti = 'S' " & _
                    "   OR tb_codart = " & CStrSQL(strCodart) & _
                    "   OR tb_codlsar IN (SELECT lsa_codlsar FROM listsar " & _
                    "                      WHERE codditt = " & CStrSQL(strDitta) & _
                    "                       AND lsa_codart = " & CStrSQL(strCodart) & ")" & _
                    "    OR  (tb_codart IS NULL " & _
                    "    AND tb_codlsar = 0 " & _
                    "    AND tb_gruppo IN (0, " & NTSCInt(myRow("ar_gruppo")) & ") " & _
                    "    AND tb_sotgru IN (0, " & NTSCInt(myRow("ar_sotgru")) & ") " & _
                    "    AND (tb_codcfam IS NULL OR tb_codcfam = " & CStrSQL(myRow("ar_famprod")) & _
                    "))) "
            ' The row is used only while the filter is built.
            myRow = Nothing


            ' When the global option is on and the account has a non-zero invoicing account
            ' an_contfatt, contracts are looked up under that account instead of lConto.
            If oApp.oGvar.bRilevaContrattiDaContoFatt Then
                dtt = New DataTable
                ValCodiceDb(lConto.ToString, strDitta, "ANAGRA", "N", "", dtt)
                If dtt.Rows.Count > 0 AndAlso NTSCInt(dtt.Rows(0)("an_contfatt")) <> 0 Then
                    lConto = NTSCInt(dtt.Rows(0)("an_contfatt"))
                End If
            End If

            mySql = mySql & " AND ret_conto = " & lConto


            ' Requires the date to fall within the promotion's tb_datini to tb_datfin range and to
            ' be no later than the link's ret_dtscad.
            If bValidoGiorno Then
                mySql = mySql & " AND " & CDataSQL(dtDataVal) & " BETWEEN tb_datini AND tb_datfin " & _
                        " AND ret_dtscad >= " & CDataSQL(dtDataVal)
            End If
            dttPromo = OpenRecordset(mySql)
            Return True

        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, mySql, oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns artest rows with no ae_codart whose ae_codartf, ae_codeump or ae_codeconf equals the
    ''' given code. A single IN list checks all three columns at once.
    ''' </summary>
    Public Overridable Function GetArticoFromArttest(ByVal strDitta As String, ByVal strCodArtf As String, ByRef dtOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM artest WHERE codditt = " & CStrSQL(strDitta) _
                     & " AND " & CStrSQL(strCodArtf) & " IN (ae_codartf, ae_codeump, ae_codeconf) " _
                     & " AND ae_codart IS NULL " _
                     & " ORDER BY codditt, ae_codartf, ae_forn, ae_codmarc"

            dtOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, strSQL, oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the tabcent rows whose tb_magterz equals the warehouse code, ordered by tb_codcent.
    ''' An empty table means that no row refers to that warehouse.
    ''' </summary>
    Public Overridable Function GetTabcentFromMagaz(ByVal strDitta As String, ByVal nCodmaga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT tb_codcent, tb_ccodcontr, tb_ccodcena FROM tabcent WHERE codditt = " & CStrSQL(strDitta) _
                & " AND tb_magterz = " & nCodmaga.ToString _
                & " ORDER BY tb_codcent"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, strSQL, oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Copies the attachment rows of type 'O' from one document to another, giving each copy a new
    ''' progressive number. All copies are written in a single ScriviTabellaSemplice call.
    ''' </summary>
    Public Overridable Function DuplicaDocAllole(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strNewTipoDoc As String, ByVal nNewAnno As Integer, ByVal strNewSerie As String, ByVal lNewNumdoc As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttAllole As New DataTable()
        Dim cn As DbConnection = Nothing
        Dim nProgr As Integer = 0
        Dim strErrore As String = ""

        Try
            strSQL = "SELECT * FROM allole WHERE codditt = " & CStrSQL(strDitta) & " AND ao_tipo = 'O' AND ao_tipodoc = " & CStrSQL(strTipoDoc) & " AND ao_annodoc = " & nAnno & " AND ao_seriedoc = " & CStrSQL(strSerie) & " AND ao_numdoc = " & lNumdoc
            dttAllole = OpenRecordset(strSQL)
            ' A document without attachments counts as success, and nothing is written.
            If dttAllole.Rows.Count = 0 Then Return True
            ' The ao_ole column is dropped when the collection allows it, so it is not part of the
            ' written rows.
            If dttAllole.Columns.CanRemove(dttAllole.Columns("ao_ole")) Then dttAllole.Columns.Remove("ao_ole")

            For Each myRow As DataRow In dttAllole.Rows
                ' Each copy reads and then reserves the next number of the "OO" series. A
                ' non-empty error from AggNuma stops the loop before anything is written, although
                ' numbers already reserved stay taken.
                nProgr = LegNuma(strDitta, "OO", "", 0, True)
                nProgr = AggNuma(strDitta, "OO", "", 0, nProgr, False, True, strErrore)
                If Not strErrore = "" Then
                    Throw New NTSException(strErrore)
                End If
                ' SetAdded marks the loaded row as new, so the write inserts it instead of
                ' updating the source row. The same number goes into both ao_progress and
                ' ao_progresl.
                myRow.SetAdded()
                myRow("ao_progress") = nProgr
                myRow("ao_progresl") = nProgr
                myRow("ao_tipodoc") = strNewTipoDoc
                myRow("ao_annodoc") = nNewAnno
                myRow("ao_seriedoc") = strNewSerie
                myRow("ao_numdoc") = lNewNumdoc
                myRow("ao_ultagg") = DateTime.Now
                myRow("ao_datins") = DateTime.Now
            Next

            ScriviTabellaSemplice(strDitta, "ALLOLE", dttAllole, "", "", "")
            Return True

        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
        Finally
            ' Runs on every path, including the early return and the rethrow.
            dttAllole.Clear()
        End Try
    End Function


    ''' <summary>
    ''' Forwards to the overload that takes one more trailing argument, passing 0 for it, and wraps
    ''' any failure in an NTSException with no SQL text.
    ''' </summary>
    Public Overridable Function ApriSaldiClav(ByVal strDitta As String, ByVal strCodart As String, ByVal bNew As Boolean, ByVal nMagClav As Integer, ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lFase As Integer, ByRef dttOut As DataTable) As Boolean

        Try
            Return ApriSaldiClav(strDitta, strCodart, bNew, nMagClav, strTipo, nAnno, strSerie, lNumdoc, lFase, dttOut, 0)
        Catch ex As Exception
            Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function


End Class
