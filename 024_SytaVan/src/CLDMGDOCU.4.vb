' Keeps the evaded quantities of parent order lines in step with the order lines linked to them,
' and loads the history lists of earlier warehouse movements and open orders. AggMovOrdApertoTC
' reads the rows of one order that point to another order line through the mo_oa* columns. It then
' adds or subtracts their 24 numbered quantities to or from mo_quaeva01..mo_quaeva24 of the
' referenced movordtc row. GetPrecedentiMovimenti and GetPrecedentiOrdini only build a filtered
' query and return its result as a DataSet. Every method wraps any failure in an NTSException that
' carries the SQL text built so far.
Imports System.Data.Common
Imports System.Reflection
Partial Public Class CLDMGDOCU
    Inherits CLD__BASE

    '**********************************************
    'aggiorna il movimento padre dell'ordine :
    'aggiorna le quantita' evase (mo_quaeva) della movordtc
    'con le quantita' dei movimenti collegati
    '**********************************************
    Public Overridable Function AggMovOrdApertoTC(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                    ByVal nOperaz As Integer, _
                                                    ByRef dbConn As DbConnection) As Boolean

        ' Declared outside the Try so that the Catch can pass the last statement built to
        ' GestError.
        Dim strSQL As String = ""
        Dim rec As DataTable = New DataTable
        Dim AppIndex As Integer = 0
        Dim i As Integer = 0
        '--------------------------------------------------

        '<OK2008-04-24> 
        Try
            ' nOperaz 0 adds the linked quantities in two passes, first the rows with mo_oasalcon
            ' 'C' and then those with 'S'. Both passes apply the same addition, so the split only
            ' fixes the order in which the rows are applied. Any other nOperaz value subtracts
            ' instead.
            If nOperaz = 0 Then
                ' The inner join on the full key, row included, keeps only movord rows that also
                ' have a movordtc row. The aliases Quant01..Quant24 let the update loop read each
                ' column by a name built from the index. mo_oanum > 0 keeps only rows linked to
                ' another order.
                strSQL = _
                       " SELECT movord.*, mo_quant01 As Quant01, mo_quant02 As Quant02, mo_quant03 As Quant03, mo_quant04 As Quant04, mo_quant05 As Quant05, mo_quant06 As Quant06, mo_quant07 As Quant07, mo_quant08 As Quant08, mo_quant09 As Quant09, mo_quant10 As Quant10, mo_quant11 As Quant11, mo_quant12 As Quant12, mo_quant13 As Quant13, mo_quant14 As Quant14, mo_quant15 As Quant15, mo_quant16 As Quant16, mo_quant17 As Quant17, mo_quant18 As Quant18, mo_quant19 As Quant19, mo_quant20 As Quant20, mo_quant21 As Quant21, mo_quant22 As Quant22, mo_quant23 As Quant23, mo_quant24 As Quant24" & _
                       " FROM movord INNER JOIN movordtc ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga" & _
                       " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                       " AND movord.mo_anno = " & nAnno & _
                       " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                       " AND movord.mo_numord = " & lNumdoc & _
                       " AND movord.mo_oasalcon = 'C' AND movord.mo_oanum > 0"

                ' Runs on the caller's dbConn, the same connection the updates below use.
                rec = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                ' An empty result issues no update, and the method still returns True.
                For i = 0 To rec.Rows.Count - 1
                    strSQL = "UPDATE movordtc SET"

                    ' Builds one SET item per quantity. For example, AppIndex 3 gives "
                    ' mo_quaeva03 = mo_quaeva03 + <Quant03>, ". ToString("00") pads the index to
                    ' two digits so that it matches the column names.
                    For AppIndex = 1 To 24
                        strSQL = strSQL & " mo_quaeva" & AppIndex.ToString("00") & " = mo_quaeva" & AppIndex.ToString("00") & " + " & CLN__STD.CDblSQL(rec.Rows(i).Item("Quant" & AppIndex.ToString("00")).ToString()) & ", "
                    Next

                    ' Drops the trailing ", " left by the last item so that the SET list is valid
                    ' before the WHERE is added.
                    strSQL = strSQL.Substring(0, strSQL.Length - 2)
                    ' The target is the order line named by mo_oatipo, mo_oaanno, mo_oaserie,
                    ' mo_oanum and mo_oariga of the current row, within the same company.
                    strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND mo_tipork = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oatipo")) & " AND mo_anno = " & rec.Rows(i).Item("mo_oaanno").ToString() & " AND mo_serie = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oaserie")) & " AND mo_numord = " & rec.Rows(i).Item("mo_oanum").ToString() & " AND mo_riga = " & rec.Rows(i).Item("mo_oariga").ToString()
                    ' One UPDATE is run per linked row. If two rows point to the same parent line,
                    ' their quantities accumulate on it.
                    Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                Next

                ' Second pass with the same query, restricted to rows with mo_oasalcon 'S'.
                strSQL = _
                       " SELECT movord.*, mo_quant01 As Quant01, mo_quant02 As Quant02, mo_quant03 As Quant03, mo_quant04 As Quant04, mo_quant05 As Quant05, mo_quant06 As Quant06, mo_quant07 As Quant07, mo_quant08 As Quant08, mo_quant09 As Quant09, mo_quant10 As Quant10, mo_quant11 As Quant11, mo_quant12 As Quant12, mo_quant13 As Quant13, mo_quant14 As Quant14, mo_quant15 As Quant15, mo_quant16 As Quant16, mo_quant17 As Quant17, mo_quant18 As Quant18, mo_quant19 As Quant19, mo_quant20 As Quant20, mo_quant21 As Quant21, mo_quant22 As Quant22, mo_quant23 As Quant23, mo_quant24 As Quant24" & _
                       " FROM movord INNER JOIN movordtc ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga" & _
                       " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                       " AND movord.mo_anno = " & nAnno & _
                       " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                       " AND movord.mo_numord = " & lNumdoc & _
                       " AND movord.mo_oasalcon = 'S' AND movord.mo_oanum > 0"

                rec = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                ' Same per-row update as the first pass, applied to the 'S' rows.
                For i = 0 To rec.Rows.Count - 1
                    strSQL = "UPDATE movordtc SET"

                    For AppIndex = 1 To 24
                        strSQL = strSQL & " mo_quaeva" & AppIndex.ToString("00") & " = mo_quaeva" & AppIndex.ToString("00") & " + " & CLN__STD.CDblSQL(rec.Rows(i).Item("Quant" & AppIndex.ToString("00")).ToString()) & ", "
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 2)
                    strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND mo_tipork = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oatipo")) & " AND mo_anno = " & rec.Rows(i).Item("mo_oaanno").ToString() & " AND mo_serie = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oaserie")) & " AND mo_numord = " & rec.Rows(i).Item("mo_oanum").ToString() & " AND mo_riga = " & rec.Rows(i).Item("mo_oariga").ToString()
                    Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                Next


            Else

                ' This branch has no mo_oasalcon filter, so every linked row is taken, whatever
                ' its value in that column.
                strSQL = _
                       " SELECT movord.*, mo_quant01 As Quant01, mo_quant02 As Quant02, mo_quant03 As Quant03, mo_quant04 As Quant04, mo_quant05 As Quant05, mo_quant06 As Quant06, mo_quant07 As Quant07, mo_quant08 As Quant08, mo_quant09 As Quant09, mo_quant10 As Quant10, mo_quant11 As Quant11, mo_quant12 As Quant12, mo_quant13 As Quant13, mo_quant14 As Quant14, mo_quant15 As Quant15, mo_quant16 As Quant16, mo_quant17 As Quant17, mo_quant18 As Quant18, mo_quant19 As Quant19, mo_quant20 As Quant20, mo_quant21 As Quant21, mo_quant22 As Quant22, mo_quant23 As Quant23, mo_quant24 As Quant24" & _
                       " FROM movord INNER JOIN movordtc ON movord.codditt = movordtc.codditt AND movord.mo_tipork = movordtc.mo_tipork AND movord.mo_anno = movordtc.mo_anno AND movord.mo_serie = movordtc.mo_serie AND movord.mo_numord = movordtc.mo_numord AND movord.mo_riga = movordtc.mo_riga" & _
                       " WHERE movord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                       " AND movord.mo_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                       " AND movord.mo_anno = " & nAnno & _
                       " AND movord.mo_serie = " & CLN__STD.CStrSQL(strSerie) & _
                       " AND movord.mo_numord = " & lNumdoc & _
                       " AND movord.mo_oanum > 0"

                rec = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                For i = 0 To rec.Rows.Count - 1
                    strSQL = "UPDATE movordtc SET"

                    For AppIndex = 1 To 24
                        ' The minus sign undoes an earlier addition only if the order rows still
                        ' hold the same quantities and links as when they were added.
                        strSQL = strSQL & " mo_quaeva" & AppIndex.ToString("00") & " = mo_quaeva" & AppIndex.ToString("00") & " - " & CLN__STD.CDblSQL(rec.Rows(i).Item("Quant" & AppIndex.ToString("00")).ToString()) & ", "
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 2)
                    strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND mo_tipork = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oatipo")) & " AND mo_anno = " & rec.Rows(i).Item("mo_oaanno").ToString() & " AND mo_serie = " & CLN__STD.CStrSQL(rec.Rows(i).Item("mo_oaserie")) & " AND mo_numord = " & rec.Rows(i).Item("mo_oanum").ToString() & " AND mo_riga = " & rec.Rows(i).Item("mo_oariga").ToString()
                    Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                Next

            End If

            ' Success gives True. Any failure throws rather than returning False.
            Return True

        Catch Err As Exception
            '<OK2008-04-24>
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function


    '------------------------------------------------------------
    '-----------------GetPrecedentiMovimenti---------------------
    '------------------------------------------------------------
    ' Funzione per la selezione delle precedenti movimentazioni
    ' di magazzino per un articolo/fase e un certo conto di una
    ' Ditta 
    '------------------------------------------------------------
    Public Overridable Function GetPrecedentiMovimenti(ByVal strDitta As String, _
                                                 ByRef dsOut As DataSet, _
                                                 ByVal strCodart As String, _
                                                 ByVal nFase As Integer, _
                                                 ByVal nMagaz As Integer, _
                                                 ByVal lConto As Integer) As Boolean

        ' Short form without the CRM arguments.
        Try

            ' Passes the CRM module as off, strAccvis "T" and bAmm True, so the full version adds
            ' no visibility clause.
            Return GetPrecedentiMovimenti(strDitta, dsOut, strCodart, nFase, nMagaz, lConto, False, False, "T", 0, "T", True)

        Catch Err As Exception
            '<OK2008-03-31>
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

    '<OK2018-07-17> 'aggiunto controllo CRM
    Public Overridable Function GetPrecedentiMovimenti(ByVal strDitta As String, _
                                                 ByRef dsOut As DataSet, _
                                                 ByVal strCodart As String, _
                                                 ByVal nFase As Integer, _
                                                 ByVal nMagaz As Integer, _
                                                 ByVal lConto As Integer, _
                                                 ByVal bModuloCRM As Boolean, _
                                                 ByVal bIsCRMUser As Boolean, _
                                                 ByVal strAccvis As String, _
                                                 ByVal lCodorgaOperat As Integer, _
                                                 ByVal strRegvis As String, _
                                                 ByVal bAmm As Boolean) As Boolean

        ' Declared outside the Try so that the Catch reports the query text built so far.
        Dim strSQL As String = ""

        Try
            ' The arguments are packed in declaration order so that a custom class can read or
            ' replace them. Index 1 holds dsOut.
            Dim oParams As New ArrayList(New Object() {strDitta, dsOut, strCodart, nFase, nMagaz, lConto, bModuloCRM, bIsCRMUser, strAccvis, lCodorgaOperat, strRegvis, bAmm})

            Dim oReturn As Object = Nothing
            ' When a custom class handles the call, its result replaces the built-in query
            ' entirely.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod, oParams, oReturn) Then

                ' dsOut was boxed into the list, so the DataSet the custom code may have set has
                ' to be copied back to the ByRef argument.
                dsOut = CType(oParams(1), DataSet)

                Return (CType(oReturn, Boolean))

            End If
            '-------------------------------------------------------------------------

            '-------------- IMPOSTA LA QUERY PER CARICARE I MOVIMENTI ----------------
            '-------------------------------------------------------------------------
            strSQL = "SELECT DISTINCT keymag.*, mm_quant, mm_prezzo, mm_valore, an_descr1 as xx_conto, " & _
                     " mm_ornum, mm_scont1, mm_scont2, mm_scont3, mm_scont4, mm_scont5, mm_scont6, mm_prelist," & _
                     " tm_riferim, mm_prezvalc, mm_colli, mm_misura1, mm_misura2, mm_misura3, mm_controp," & _
                     " mm_commeca, mm_codcena, mm_descr, " & _
                     " mm_codcfam, mm_codnomc, mm_provv, mm_vprovv, mm_provv2, mm_vprovv2, mm_perqta," & _
                     " tb_descaum, mm_preziva, mm_codiva, tm_scorpo, tm_valuta, " & _
                     " CASE WHEN (keymag.km_carscar = 0 OR keymag.km_carscar = 1) THEN movmag.mm_quant ELSE 0 END As xx_carichi," & _
                     " CASE WHEN (keymag.km_carscar = 0 OR keymag.km_carscar = -1) THEN movmag.mm_quant ELSE 0 END As xx_scarichi," & _
                     " CASE WHEN mm_quant = 0 THEN 0 ELSE ((movmag.mm_valore / movmag.mm_quant) * movmag.mm_perqta) END As xx_prezzo," & _
                     " (anagra.an_descr1) As xx_conto, " & _
                     " analotti.alo_lottox as xx_lottox " & _
                     " FROM (((((testmag INNER JOIN movmag ON (testmag.codditt = movmag.codditt) AND " & _
                     " (testmag.tm_numdoc = movmag.mm_numdoc) AND (testmag.tm_serie = movmag.mm_serie) AND " & _
                     " (testmag.tm_anno = movmag.mm_anno) AND (testmag.tm_tipork = movmag.mm_tipork)) " & _
                     " INNER JOIN keymag ON (movmag.codditt = keymag.codditt) AND (movmag.mm_riga = keymag.km_riga) AND " & _
                     " (movmag.mm_numdoc = keymag.km_numdoc) AND (movmag.mm_serie = keymag.km_serie) AND " & _
                     " (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_tipork = keymag.km_tipork)) " & _
                     " INNER JOIN artico ON movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart) " & _
                     " LEFT JOIN analotti ON movmag.codditt = analotti.codditt AND movmag.mm_codart = analotti.alo_codart AND movmag.mm_lotto = analotti.alo_lotto) " & _
                     " LEFT JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum) " & _
                     " LEFT JOIN anagra ON keymag.codditt = anagra.codditt AND keymag.km_conto = anagra.an_conto" & _
                     " WHERE keymag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND km_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND km_fase = " & nFase

            ' The base query already restricts the rows to the company, the article and the phase.
            ' km_carscar 0 counts the quantity in both xx_carichi and xx_scarichi, 1 only in
            ' xx_carichi and -1 only in xx_scarichi. xx_prezzo is 0 when mm_quant is 0 instead of
            ' dividing. Here a zero nMagaz means no warehouse filter.
            If nMagaz <> 0 Then
                strSQL = strSQL & " AND km_magaz = " & nMagaz
            End If

            ' A zero lConto means every account is included.
            If lConto <> 0 Then
                strSQL = strSQL & " AND km_conto = " & lConto
            End If

            '<OK2018-07-17>
            'AGGIUNTA CONDIZIONE PER ACCETTAZIONE VISIBILITA' CRM
            If bModuloCRM And bIsCRMUser And (strAccvis <> "T" Or Not bAmm) Then
                ' The visibility group is added only when the CRM module is active, the user is a
                ' CRM user, and either the visibility is not "T" or the user is not an
                ' administrator. Otherwise the query is left unchanged.
                strSQL = strSQL & " AND ("
                If strAccvis <> "T" Then
                    ' Accounts of type 'C' are kept only if they have a leads row with le_coddest
                    ' 0, further narrowed by operator below.
                    strSQL = strSQL & "(an_tipo = 'C' AND an_conto IN " & _
                                      "(SELECT an_conto FROM anagra INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto " & _
                                      "WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND leads.le_coddest = 0"
                    ' "P" limits the leads to the operator lCodorgaOperat. "C" limits them to the
                    ' list in strRegvis, which is inserted as given. Any other value adds no
                    ' operator filter, leaving only the leads condition.
                    Select Case strAccvis
                        Case "P"
                            strSQL = strSQL & " AND le_opinc = " & lCodorgaOperat
                        Case "C"
                            strSQL = strSQL & " AND le_opinc IN (" & strRegvis & ")"
                    End Select
                    ' Closes both the IN subquery and the parenthesis around the type 'C'
                    ' condition.
                    strSQL = strSQL & "))"
                Else
                    ' Reached only with strAccvis "T", which here also means a non-administrator,
                    ' so only type 'C' accounts remain.
                    strSQL = strSQL & " anagra.an_tipo = 'C'"
                End If
                ' Non-administrators also exclude type 'F'. Administrators get an OR that lets
                ' every non-'C' account through. For example, "P" with bAmm True and operator 5
                ' gives " AND ((an_tipo = 'C' AND an_conto IN (... AND le_opinc = 5)) OR an_tipo
                ' <> 'C')".
                If Not bAmm Then
                    strSQL = strSQL & " AND an_tipo <> 'F'"
                Else
                    strSQL = strSQL & " OR an_tipo <> 'C'"
                End If
                ' Closes the group opened with " AND (", so the OR stays inside it.
                strSQL = strSQL & ")"
            End If

            ' Newest movements come first; rows on the same date follow the document key and then
            ' the row number.
            strSQL = strSQL & " ORDER BY km_aammgg DESC, km_tipork, km_serie, km_numdoc, km_riga"

            ' The result is loaded into a table named "MOVIM", and no connection is passed to
            ' OpenRecordset.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "MOVIM")

            Return True

        Catch Err As Exception
            '<OK2008-03-31>
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    '------------------------------------------------------------
    '-----------------GetPrecedentiOrdini------------------------
    '------------------------------------------------------------
    ' Funzione per la selezione degli ordini del cliente/fase/articolo della ditta
    '------------------------------------------------------------
    Public Overridable Function GetPrecedentiOrdini(ByVal strDitta As String, _
                                                 ByRef dsOut As DataSet, _
                                                 ByVal strCodart As String, _
                                                 ByVal nFase As Integer, _
                                                 ByVal lConto As Integer) As Boolean

        ' Declared outside the Try so that the Catch reports the query text built so far.
        Dim strSQL As String = ""

        Try
            '-------------- IMPOSTA LA QUERY PER CARICARE GLI ORDINI -----------------
            '-------------------------------------------------------------------------
            strSQL = "SELECT mo_tipork AS tt_tipork, mo_anno AS tt_anno, mo_serie AS tt_serie, mo_numord AS tt_numero, mo_riga AS tt_riga, td_conto AS tt_conto, an_descr1 AS tt_desconto, mo_codart AS tt_codart, mo_descr AS tt_desart, mo_magaz AS tt_magaz, tb_desmaga AS tt_desmaga, td_datord AS tt_datord, mo_datcons AS tt_datcons, mo_quant AS tt_quant, mo_quapre AS tt_quapre, mo_quaeva AS tt_quaeva, td_annpar AS tt_annpar, td_alfpar AS tt_alfpar, td_numpar AS tt_numpar, td_riferim AS tt_riferim, mo_note AS tt_note, mo_prezzo As tt_prezzo, mo_scont1 As tt_scont1, mo_scont2 As tt_scont2, mo_scont3 As tt_scont3, mo_valore As tt_valres, (mo_quant - mo_quaeva) As tt_qtares, mo_commeca As tt_commeca, mo_subcommeca As tt_subcommeca, mo_scont4 As tt_scont4, mo_scont5 As tt_scont5, mo_scont6 As tt_scont6, mo_fase as tt_fase,ar_codappr as tt_codappr "
            ' Inner joins to artico, anagra and tabmaga drop any order line whose article, account
            ' or warehouse row is missing. tt_qtares is computed as mo_quant minus mo_quaeva.
            strSQL = strSQL & "FROM (((testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord) INNER JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart) INNER JOIN anagra ON anagra.codditt = testord.codditt AND anagra.an_conto = testord.td_conto) INNER JOIN tabmaga ON movord.codditt = tabmaga.codditt AND movord.mo_magaz = tabmaga.tb_codmaga "
            strSQL = strSQL & "WHERE testord.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Filters on the header account of the order, not on the line.
            strSQL = strSQL & "AND td_conto = " & CInt(lConto)
            ' Excludes lines flagged 'S' in mo_flevas, keeping those not yet fully evaded.
            strSQL = strSQL & "AND mo_flevas <> 'S' "

            ' The option is read per company and defaults to "0". With the default, orders of type
            ' 'Q' are left out of the list.
            If Not CBool(GetSettingBusDitt(strDitta, "BSORGSOR", "OPZIONI", ".", "IncludiPrevSuPrecOrdini", "0", " ", "0")) Then
                strSQL = strSQL & " AND td_tipork <> 'Q' "
            End If

            ' An empty strCodart returns every article for the account. Otherwise both the article
            ' and the phase must match.
            If strCodart <> "" Then
                strSQL = strSQL & " AND mo_codart = " & CLN__STD.CStrSQL(strCodart) & _
                                  " AND mo_fase = " & CStr(nFase)
            End If

            ' Earliest delivery date first, then article, phase and order key.
            strSQL = strSQL & " ORDER BY mo_datcons, mo_codart, mo_fase, td_tipork, td_anno, td_serie, td_numord"

            ' The result is loaded into a table named "ORDIN" on the company database.
            dsOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORDIN")

            Return True

        Catch Err As Exception
            ' Wraps any failure with the SQL built so far, so a query error can be traced to its
            ' text.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
