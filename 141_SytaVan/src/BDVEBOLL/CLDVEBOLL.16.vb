' After a warehouse document is saved, this brings the serial-number registry nnmatrics and its
' extension rows in line with the document's serial movements, running every query on the caller's
' dbConn. It first reads the header's tm_tipobf and tm_conto, and does nothing more unless tabpecs
' enables the update for that type. It then walks each loaded movement line with its serial,
' either updating an existing nnmatrics record or inserting a new one together with tabaext and
' anaext rows. A last pass over dttMovmatrOrig restores a location for serials no longer in the
' in-memory document. Normal paths return True; an exception goes to GestErr and yields False.
Imports System.Math
Imports SytaVan.CLN__STD
Imports System.Data.Common

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU
#Region "Reso da cliente"
    ''' <summary>
    ''' strDitta, strTipork, nAnno, strSerie and lNumdoc identify the saved document. dtDoc is
    ''' compared with rl_dtrilascio. dttMatrics supplies location overrides per article and serial.
    ''' ds and dttMovmatrOrig drive the final realignment. dttMatrics, ds or dttMovmatrOrig may be
    ''' Nothing, and the step that uses it is then skipped.
    ''' </summary>
    Public Overridable Function SalvaDocumentoAggiornaAnagraficaMatricole(strDitta As String, strTipork As String, nAnno As Integer, _
                                                 strSerie As String, lNumdoc As Integer, ByRef dbConn As DbConnection, _
                                                 dtDoc As DateTime, dttMatrics As DataTable, ds As DataSet, _
                                                 dttMovmatrOrig As DataTable) As Boolean
        Dim strSQL As String = ""
        ' i is reused as the index for the split type list and for the loops that build VALUES
        ' lists.
        Dim i As Integer = 0
        ' bValido stays False unless tabpecs enables the update and the header type is accepted.
        Dim bValido As Boolean = False
        ' dttTestaMag is reused for the header, tabpecs, tabaext and anaext lookups, and is
        ' cleared between uses.
        Dim dttTestaMag As New DataTable
        Dim dttDettaglio As New DataTable
        Dim dttMatric As New DataTable
        Dim strCampiMatricole As String = ""
        Dim strCampiTabAExt As String = ""
        Dim strCampiAnaExt As String = ""
        ' Header values are compared with an existing serial's rl_conto and passed to
        ' ResoDaCliente.
        Dim nTipoBFTestata As Integer = 0
        Dim nContoTestata As Integer = 0
        ' Reset at the start of every movement line, so one line's outcome never carries over to
        ' the next.
        Dim bResoDaCliente As Boolean = False

        Try

            'MATRICOLA CLIENTE -> verificare eventuali cose da fare in tabelle matricole e movimenti di magazzino
            If strTipork = "W" _
                    OrElse strTipork = ")" Then
                Return True
            End If

            ' Header lookup by the full document key.
            strSQL = "SELECT tm_tipobf, tm_conto FROM testmag " _
                    & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                        & " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) _
                        & " AND tm_anno = " & nAnno _
                        & " AND tm_serie = " & CLN__STD.CStrSQL(strSerie) _
                        & " AND tm_numdoc = " & lNumdoc
            dttTestaMag = OpenRecordset(strSQL, , dbConn)
            ' If no header row exists, Rows(0) throws and the Catch path makes the function return
            ' False.
            nTipoBFTestata = CLN__STD.NTSCInt(dttTestaMag.Rows(0)("tm_tipobf"))
            nContoTestata = CLN__STD.NTSCInt(dttTestaMag.Rows(0)("tm_conto"))
            ' Cleared and disposed before the variable is reassigned to the tabpecs query.
            dttTestaMag.Clear()
            dttTestaMag.Dispose()

            ' Only the company's settings row with tb_codpecs = 1 and tb_agganmatr = 'S' enables
            ' the update; with no such row, nothing is written.
            strSQL = "SELECT tb_agganmatr, tb_agganmatrtpbf FROM tabpecs " _
                        & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND tb_codpecs = 1 " _
                            & " AND tb_agganmatr = 'S'"
            dttTestaMag = OpenRecordset(strSQL, , dbConn)

            If dttTestaMag.Rows.Count > 0 Then
                Dim arryStr() As String
                ' An empty type list accepts every header type. Otherwise the list is split on ';'
                ' and each token is compared as an integer: with "1;4;7" and tm_tipobf 4, bValido
                ' is set on the second token and the loop stops.
                If CLN__STD.NTSCStr(dttTestaMag.Rows(0)("tb_agganmatrtpbf")).Trim = "" Then
                    bValido = True
                Else
                    arryStr = CLN__STD.NTSCStr(dttTestaMag.Rows(0)("tb_agganmatrtpbf")).Trim.Split(";"c)
                    For i = 0 To arryStr.Length - 1
                        If CLN__STD.NTSCInt(arryStr(i)) = nTipoBFTestata Then
                            bValido = True
                            Exit For
                        End If
                    Next
                End If
            End If
            dttTestaMag.Clear()
            dttTestaMag.Dispose()

            ' The update is disabled or the header type is not listed; this still counts as
            ' success and nothing is written.
            If Not bValido Then
                Return True
            End If

            ' Returns one row per serial on each movement line with km_carscar <> 0, ordered by
            ' line number. Each row carries the causal flags tb_scacli, tb_carfor, tb_carvar,
            ' tb_scavar and tb_esist, which decide how it is handled below.
            strSQL = "SELECT tm_coddest, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, " _
                        & "km_conto, km_aammgg, mma_quant, mma_matric, tb_scacli, tb_carfor, tb_carvar, tb_scavar, tb_esist " _
                        & "FROM (((testmag " _
                                & "INNER JOIN movmag ON testmag.codditt = movmag.codditt " _
                                    & "AND testmag.tm_tipork = movmag.mm_tipork " _
                                    & "AND testmag.tm_anno = movmag.mm_anno " _
                                    & "AND testmag.tm_serie = movmag.mm_serie " _
                                    & "AND testmag.tm_numdoc = movmag.mm_numdoc) " _
                                & "INNER JOIN keymag ON movmag.codditt = keymag.codditt " _
                                    & "AND movmag.mm_tipork = keymag.km_tipork " _
                                    & "AND movmag.mm_anno = keymag.km_anno " _
                                    & "AND movmag.mm_serie = keymag.km_serie " _
                                    & "AND movmag.mm_numdoc = keymag.km_numdoc " _
                                    & "AND movmag.mm_riga = keymag.km_riga) " _
                                & "INNER JOIN movmatr ON movmag.codditt = movmatr.codditt " _
                                    & "AND movmag.mm_tipork = movmatr.mma_tipork " _
                                    & "AND movmag.mm_anno = movmatr.mma_anno " _
                                    & "AND movmag.mm_serie = movmatr.mma_serie " _
                                    & "AND movmag.mm_numdoc = movmatr.mma_numdoc " _
                                    & "AND movmag.mm_riga = movmatr.mma_riga) " _
                            & "INNER JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum " _
                        & "WHERE keymag.codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND km_tipork = " & CLN__STD.CStrSQL(strTipork) _
                            & " AND km_anno = " & nAnno _
                            & " AND km_serie = " & CLN__STD.CStrSQL(strSerie) _
                            & " AND km_numdoc = " & lNumdoc _
                            & " AND km_carscar <> 0" _
                        & " ORDER BY movmag.codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
            dttDettaglio = OpenRecordset(strSQL, , dbConn)

            If dttDettaglio.Rows.Count > 0 Then
                ' Column lists for the three INSERTs below; the VALUES built later must match
                ' these counts and this order exactly.
                strCampiMatricole = "codditt, rl_codart, rl_matric, rl_quant, rl_conto, rl_coddest, " _
                    & "rl_dtrilascio, rl_datman1, rl_datman2, rl_codtipa, rl_incarass, rl_note, " _
                    & "rl_ultagg, rl_opnome, rl_matrprod, rl_numcont, rl_dtacqf"

                ' In the tabaext insert, two fixed values are followed by 23 NULLs (tipo, descr,
                ' desext, memo, data), 10 zeros (num) and 57 NULLs (check 10, combo 3, helptipo 3,
                ' helpcom1 10, helpcom2 5, helpcom3 20, destab 6).
                strCampiTabAExt = "codditt, tb_tipork, tb_tipo1, tb_tipo2, tb_tipo3, " _
                    & "tb_descr1, tb_descr2, tb_descr3, tb_descr4, tb_descr5, tb_descr6, tb_descr7, tb_descr8, tb_descr9, tb_descr10, " _
                    & "tb_desext1, tb_desext2, tb_desext3, tb_memo1, tb_memo2, " _
                    & "tb_data1, tb_data2, tb_data3, tb_data4, tb_data5, " _
                    & "tb_num1, tb_num2, tb_num3, tb_num4, tb_num5, tb_num6, tb_num7, tb_num8, tb_num9, tb_num10, " _
                    & "tb_check1, tb_check2, tb_check3, tb_check4, tb_check5, tb_check6, tb_check7, tb_check8, tb_check9, tb_check10, " _
                    & "tb_combo1, tb_combo2, tb_combo3, tb_helptipo1, tb_helptipo2, tb_helptipo3, " _
                    & "tb_helpcom1_A, tb_helpcom1_B, tb_helpcom1_C, tb_helpcom1_D, tb_helpcom1_E, tb_helpcom1_F, tb_helpcom1_G, tb_helpcom1_H, tb_helpcom1_I, tb_helpcom1_L, " _
                    & "tb_helpcom2_A, tb_helpcom2_B, tb_helpcom2_C, tb_helpcom2_D, tb_helpcom2_E, " _
                    & "tb_helpcom3_A, tb_helpcom3_B, tb_helpcom3_C, tb_helpcom3_D, tb_helpcom3_E, tb_helpcom3_F, tb_helpcom3_G, tb_helpcom3_H, tb_helpcom3_I, tb_helpcom3_L, tb_helpcom3_M, tb_helpcom3_N, tb_helpcom3_O, tb_helpcom3_P, tb_helpcom3_Q, tb_helpcom3_R, tb_helpcom3_S, tb_helpcom3_T " _
                    & ", tb_helpcom3_U, tb_helpcom3_V, tb_destab1, tb_destab2, tb_destab3, tb_destab4, tb_destab5, tb_destab6"

                ' In the anaext insert, five fixed values are followed by 16 blanks, 7 NULLs, 10
                ' zeros, 10 'N', 3 blanks, and finally ax_ultagg, ax_opnome, ax_codart and
                ' ax_matric.
                strCampiAnaExt = "codditt, ax_conto, ax_coddest, ax_codlead, ax_tipork, " _
                    & "ax_tipo1, ax_tipo2, ax_tipo3, " _
                    & "ax_descr1, ax_descr2, ax_descr3, ax_descr4, ax_descr5, ax_descr6, ax_descr7, ax_descr8, ax_descr9, ax_descr10, " _
                    & "ax_desext1, ax_desext2, ax_desext3, " _
                    & "ax_memo1, ax_memo2, " _
                    & "ax_data1, ax_data2, ax_data3, ax_data4, ax_data5, " _
                    & "ax_num1, ax_num2, ax_num3, ax_num4, ax_num5, ax_num6, ax_num7, ax_num8, ax_num9, ax_num10, " _
                    & "ax_check1, ax_check2, ax_check3, ax_check4, ax_check5, ax_check6, ax_check7, ax_check8, ax_check9, ax_check10, " _
                    & "ax_combo1, ax_combo2, ax_combo3, " _
                    & "ax_ultagg, ax_opnome, ax_codart, ax_matric"

                ' Each row is one serial on one movement line; a serial that appears on two lines
                ' is processed twice, in line order.
                For Each dRow As DataRow In dttDettaglio.Rows
                    ' Verifico se è una uscita per cliente (solo modali)
                    bResoDaCliente = False

                ' Looks up the existing registry record for this article and serial; only its
                ' first row is used.
                strSQL = "SELECT rl_codart, rl_matric, rl_conto, rl_coddest FROM nnmatrics " _
                            & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                & " AND rl_codart = " & CLN__STD.CStrSQL(dRow("mm_codart")) _
                                & " AND rl_matric = " & CLN__STD.CStrSQL(dRow("mma_matric"))
                    dttMatric = OpenRecordset(strSQL, , dbConn)

                    If dttMatric.Rows.Count > 0 Then
                        ' Se ho la matricola
                        If strTipork = "M" And _
                                CLN__STD.NTSCInt(dttMatric.Rows(0)("rl_conto")) = nContoTestata And _
                                CLN__STD.NTSCInt(dRow("tm_coddest")) = CLN__STD.NTSCInt(dttMatric.Rows(0)("rl_coddest")) And _
                                CLN__STD.NTSCInt(dRow("tb_esist")) = 1 Then
                            bResoDaCliente = ResoDaCliente(strDitta, nTipoBFTestata)
                        ElseIf strTipork = "N" Then
                            If CLN__STD.NTSCInt(dttMatric.Rows(0)("rl_conto")) = nContoTestata And _
                                CLN__STD.NTSCInt(dRow("tm_coddest")) = CLN__STD.NTSCInt(dttMatric.Rows(0)("rl_coddest")) Then
                                bResoDaCliente = ResoDaCliente(strDitta, nTipoBFTestata)
                            End If
                        End If

                        If Not bResoDaCliente Then
                            ' Non era una reso da cliente, verifico se la matricola doveva essere aggiornata in base alle causali (tabaext)
                            ' Se non aggiornamento matricole escludo dall'aggiornamento delle matricole, ma aggiorno comunque locazione
                            If CLN__STD.NTSCInt(dRow("tb_carfor")) = 0 And _
                                CLN__STD.NTSCInt(dRow("tb_scacli")) = 0 And _
                                CLN__STD.NTSCInt(dRow("tb_carvar")) = 0 And _
                                CLN__STD.NTSCInt(dRow("tb_scavar")) = 0 Then
                                Continue For
                            End If

                            If (CLN__STD.NTSCInt(dRow("tb_carfor")) = 1 Or _
                                CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or _
                                CLN__STD.NTSCInt(dRow("tb_carvar")) = 1 Or _
                                CLN__STD.NTSCInt(dRow("tb_scavar")) = 1) Then

                                ' Quantity, purchase-date and warranty updates apply only for
                                ' tb_carfor or tb_scacli. They need the article row from
                                ' ValCodiceDb to read ar_garacq and ar_garven, and are skipped
                                ' when that call fails or returns no row.
                                If CLN__STD.NTSCInt(dRow("tb_carfor")) = 1 Or _
                                    CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Then

                                    ' Verifico che l'articolo sia matricolare
                                    Dim dtVldCod As New DataTable
                                    Dim strMsgErr As String = ""
                                    If ValCodiceDb(CLN__STD.NTSCStr(dRow("mm_codart")), strDitta, _
                                                            "ARTICO", "S", strMsgErr, dtVldCod) Then
                                        If dtVldCod.Rows.Count > 0 Then
                                            ' rl_quant is overwritten with this movement's
                                            ' quantity, not added to it, and the change is stamped
                                            ' with the current time and oApp.User.Nome.
                                            strSQL = "UPDATE nnmatrics SET rl_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dRow("mma_quant"))) _
                                                & ", rl_ultagg = " & CLN__STD.CDataOraSQL(Now) _
                                                & ", rl_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome)

                                            'aggiorno l'acquisto/carico
                                            If CLN__STD.NTSCInt(dRow("tb_carfor")) = 1 Then
                                                strSQL &= ", rl_dtacqf = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dRow("km_aammgg")).ToShortDateString)
                                            End If

                                            'aggiorno garanzia acqusito/carico se articolo ad esistenza
                                            If CLN__STD.NTSCInt(dRow("tb_esist")) = 1 Then
                                                strSQL &= ", rl_dtscadgaracq = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dRow("km_aammgg")).AddMonths( _
                                                                            CLN__STD.NTSCInt(dtVldCod.Rows(0)("ar_garacq"))).ToShortDateString)
                                            ElseIf CLN__STD.NTSCInt(dRow("tb_esist")) = -1 Then
                                                strSQL &= ", rl_dtscadgarven = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dRow("km_aammgg")).AddMonths( _
                                                                            CLN__STD.NTSCInt(dtVldCod.Rows(0)("ar_garven"))).ToShortDateString)

                                                strSQL &= ", rl_dtrilascio = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dRow("km_aammgg")))
                                            End If

                                            ' This update is filtered by the article and serial
                                            ' read from the existing record, not from the movement
                                            ' line.
                                            strSQL &= " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                                & " AND rl_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttMatric.Rows(0)("rl_codart"))) _
                                                    & " AND rl_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttMatric.Rows(0)("rl_matric")))
                                            Me.Execute(strSQL, , dbConn)
                                        End If
                                    End If

                                    dtVldCod.Clear()
                                    dtVldCod.Dispose()
                                End If

                                ' The location moves to the movement's km_conto and tm_coddest for
                                ' tb_scacli, tb_carvar or tb_scavar, so a line with only tb_carfor
                                ' keeps its current location.
                                If CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or _
                                    CLN__STD.NTSCInt(dRow("tb_carvar")) = 1 Or _
                                    CLN__STD.NTSCInt(dRow("tb_scavar")) = 1 Then
                                    strSQL = "UPDATE nnmatrics SET rl_conto = " & dRow("km_conto").ToString() _
                                        & ", rl_coddest = " & dRow("tm_coddest").ToString() _
                                        & ", rl_ultagg = " & CLN__STD.CDataOraSQL(Now) _
                                        & ", rl_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) _
                                        & ",  rl_dtrilascio = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dRow("km_aammgg")).ToShortDateString)

                                    ' The move applies only if the record was released on or
                                    ' before dtDoc, has no release date, or has account 0. It also
                                    ' requires that no movement of the same article and serial has
                                    ' a later km_aammgg. This way, saving an older document does
                                    ' not overwrite a location set by a newer one.
                                    strSQL &= " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                        & " AND rl_codart = " & CLN__STD.CStrSQL(dRow("mm_codart")) _
                                            & " AND rl_matric = " & CLN__STD.CStrSQL(dRow("mma_matric")) _
                                            & " AND (rl_dtrilascio <= " & CLN__STD.CDataSQL(dtDoc) _
                                                & " OR rl_dtrilascio IS NULL" _
                                                & " OR rl_conto = 0)" _
                                    & " AND NOT EXISTS (Select km_aammgg" _
                            & " From keymag" _
                            & " Inner Join movmatr" _
                                & " On keymag.codditt = movmatr.codditt" _
                                & " And keymag.km_tipork = movmatr.mma_tipork" _
                                & " And keymag.km_anno = movmatr.mma_anno" _
                                & " And keymag.km_serie = movmatr.mma_serie" _
                                    & " AND keymag.km_numdoc = movmatr.mma_numdoc" _
                                    & " AND keymag.km_riga = movmatr.mma_riga" _
                            & String.Format(" Where keymag.codditt = {0} and km_codart = {1} " _
                                                , CLN__STD.CStrSQL(strDitta) _
                                                , CLN__STD.CStrSQL(dRow("mm_codart"))) _
                                            & String.Format(" And mma_matric = {0} And km_aammgg > {1})", _
                                                            CLN__STD.CStrSQL(dRow("mma_matric")), _
                                                            CLN__STD.CDataSQL(dRow("km_aammgg")))
                                    Me.Execute(strSQL, , dbConn)
                                End If

                                ' Runs after the updates above, so a matching row in dttMatrics
                                ' has the last word on rl_conto and rl_coddest; only its first
                                ' match is used.
                                If Not dttMatrics Is Nothing AndAlso dttMatrics.Rows.Count > 0 Then
                                    Dim drr() As DataRow = dttMatrics.Select("rl_codart = " & CLN__STD.CStrSQL(dRow("mm_codart")) _
                                                                             & " and rl_matric = " & CLN__STD.CStrSQL(dRow("mma_matric")))
                                    If drr.Length > 0 Then
                                        strSQL = " UPDATE NNMATRICS SET rl_conto = " & NTSCInt(drr(0)("rl_conto")) _
                                            & ", rl_coddest = " & NTSCInt(drr(0)("rl_coddest")) _
                                            & ", rl_ultagg = " & CLN__STD.CDataOraSQL(Now) _
                                            & ", rl_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) _
                                            & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                            & " and rl_codart = " & CLN__STD.CStrSQL(drr(0)("rl_codart")) _
                                            & " and rl_matric = " & CLN__STD.CStrSQL(drr(0)("rl_matric"))

                                        Me.Execute(strSQL, , dbConn)
                                    End If
                                End If
                            End If
                        Else
                            ' era un reso da cliente resetto la locazione
                            strSQL = " update nnmatrics " _
                                    & " set rl_conto = 0, rl_coddest = 0," _
                                    & " rl_dtrilascio = Null, rl_dtscadgarven = NULL," _
                                    & " rl_ultagg = " & CLN__STD.CDataOraSQL(Now) _
                                    & ", rl_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) _
                                    & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                        & " AND rl_codart = " & CLN__STD.CStrSQL(dRow("mm_codart")) _
                                        & " AND rl_matric = " & CLN__STD.CStrSQL(dRow("mma_matric")) _
                                        & " AND (rl_dtrilascio >= " & CLN__STD.CDataSQL(dtDoc) _
                                            & " OR rl_dtrilascio IS NULL" _
                                            & " OR rl_conto = " & nContoTestata & ")"
                            Me.Execute(strSQL, , dbConn)
                        End If
                    ElseIf dttMatric.Rows.Count = 0 Then
                        ' NON ho la matricola
                        If (CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or _
                            CLN__STD.NTSCInt(dRow("tb_carfor")) = 1 Or _
                            CLN__STD.NTSCInt(dRow("tb_carvar")) = 1 Or _
                            CLN__STD.NTSCInt(dRow("tb_scavar")) = 1) Then
                            ' Account, destination and release date come from the movement only
                            ' for tb_scacli or tb_scavar; otherwise account and destination are 0.
                            ' rl_dtacqf gets the movement date only for tb_carfor. The fixed NULL
                            ' and 0 values fill the remaining columns in strCampiMatricole order,
                            ' 17 in all.
                            strSQL = "INSERT INTO nnmatrics (" & strCampiMatricole & ") VALUES (" _
                                    & CLN__STD.CStrSQL(strDitta) & ", " _
                                    & CLN__STD.CStrSQL(dRow("mm_codart")) & ", " _
                                    & CLN__STD.CStrSQL(dRow("mma_matric")) & ", " _
                                    & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dRow("mma_quant"))) & ", " _
                                    & IIf(CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or CLN__STD.NTSCInt(dRow("tb_scavar")) = 1, dRow("km_conto"), 0).ToString() & ", " _
                                    & IIf(CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or CLN__STD.NTSCInt(dRow("tb_scavar")) = 1, dRow("tm_coddest"), 0).ToString() & ", " _
                                    & CLN__STD.CDataSQL(IIf(CLN__STD.NTSCInt(dRow("tb_scacli")) = 1 Or CLN__STD.NTSCInt(dRow("tb_scavar")) = 1, _
                                                            CLN__STD.NTSCDate(dRow("km_aammgg")).ToShortDateString, "").ToString()) & ", NULL, NULL, 0, 0, NULL, " _
                                    & CLN__STD.CDataOraSQL(Now) & ", " & CLN__STD.CStrSQL(oApp.User.Nome) & ", NULL, 0, " _
                                    & CLN__STD.CDataSQL(IIf(CLN__STD.NTSCInt(dRow("tb_carfor")) = 1, _
                                                            CLN__STD.NTSCDate(dRow("km_aammgg")).ToShortDateString, "").ToString()) & ")"
                            Me.Execute(strSQL, , dbConn)

                            ' Se necessario aggingo anche garanzia acquisto/carico
                            With dRow
                                ' The INSERT above sets no warranty, so it is added here for
                                ' tb_carfor with tb_esist 1 or tb_scacli with tb_esist -1. The
                                ' inner branches repeat exactly these two tests, so a SET clause
                                ' is always appended.
                                If (CLN__STD.NTSCInt(.Item("tb_carfor")) = 1 AndAlso CLN__STD.NTSCInt(.Item("tb_esist")) = 1) OrElse _
                                    (CLN__STD.NTSCInt(.Item("tb_scacli")) = 1 AndAlso _
                                        CLN__STD.NTSCInt(.Item("tb_esist")) = -1) Then
                                    Dim dtVldCod As New DataTable
                                    Dim strMsgErr As String = ""
                                    If ValCodiceDb(NTSCStr(.Item("mm_codart")), strDitta, _
                                                            "ARTICO", "S", strMsgErr, dtVldCod) Then
                                        If dtVldCod.Rows.Count > 0 Then
                                            strSQL = "UPDATE nnmatrics"
                                            If (CLN__STD.NTSCInt(.Item("tb_carfor")) = 1 AndAlso CLN__STD.NTSCInt(.Item("tb_esist")) = 1) Then
                                                strSQL &= " SET rl_dtscadgaracq = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(.Item("km_aammgg")).AddMonths( _
                                                        CLN__STD.NTSCInt(dtVldCod.Rows(0)("ar_garacq"))).ToShortDateString)

                                            ElseIf CLN__STD.NTSCInt(.Item("tb_scacli")) = 1 AndAlso CLN__STD.NTSCInt(.Item("tb_esist")) = -1 Then
                                                strSQL &= " SET rl_dtscadgarven = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(.Item("km_aammgg")).AddMonths( _
                                                        CLN__STD.NTSCInt(dtVldCod.Rows(0)("ar_garven"))).ToShortDateString)

                                            End If
                                            strSQL &= " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                                    & " AND rl_codart = " & CLN__STD.CStrSQL(.Item("mm_codart")) _
                                                    & " AND rl_matric = " & CLN__STD.CStrSQL(.Item("mma_matric"))
                                            Me.Execute(strSQL, , dbConn)
                                        End If
                                    End If
                                    dtVldCod.Clear()
                                    dtVldCod.Dispose()
                                End If
                            End With

                            ' Makes sure a tabaext row with tb_tipork 'M' exists for the company
                            ' before the anaext row is added; it is inserted once and found again
                            ' on later lines.
                            strSQL = "SELECT tb_tipork FROM tabaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                    & " AND tb_tipork = 'M'"
                            dttTestaMag = OpenRecordset(strSQL, , dbConn)
                            If dttTestaMag.Rows.Count = 0 Then
                                strSQL = "INSERT INTO tabaext (" & strCampiTabAExt & ") VALUES (" & CLN__STD.CStrSQL(strDitta) & ", 'M', "
                                For i = 1 To 23
                                    strSQL &= "NULL, "
                                Next
                                For i = 1 To 10
                                    strSQL &= "0, "
                                Next
                                For i = 1 To 57
                                    ' The last of the 57 values closes the VALUES list with ')'
                                    ' instead of ', '.
                                    strSQL &= "NULL" & IIf(i < 57, ", ", ")").ToString()
                                Next
                                Me.Execute(strSQL, , dbConn)
                            End If
                            dttTestaMag.Clear()
                            ' One anaext row per article and serial, with account, destination and
                            ' ax_codlead all 0, is added only if absent, so saving the same
                            ' document again does not duplicate it.
                            strSQL = "SELECT ax_tipork FROM anaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                                & " AND ax_conto = 0 AND ax_coddest = 0 AND ax_codlead = 0" _
                                & " AND ax_tipork = 'M'" _
                                & " AND ax_codart = " & CLN__STD.CStrSQL(dRow("mm_codart")) _
                                & " AND ax_matric = " & CLN__STD.CStrSQL(dRow("mma_matric"))
                            dttTestaMag = OpenRecordset(strSQL, , dbConn)
                            If dttTestaMag.Rows.Count = 0 Then
                                strSQL = "INSERT INTO anaext (" & strCampiAnaExt & ") VALUES (" & CLN__STD.CStrSQL(strDitta) & ", 0, 0, 0, 'M',"
                                For i = 1 To 16
                                    strSQL &= " ' ',"
                                Next
                                For i = 1 To 7
                                    strSQL &= " NULL,"
                                Next
                                For i = 1 To 10
                                    strSQL &= " 0,"
                                Next
                                For i = 1 To 10
                                    strSQL &= " 'N',"
                                Next
                                For i = 1 To 3
                                    strSQL &= " ' ',"
                                Next
                                ' Closes the list with the timestamp, user, article and serial,
                                ' matching the last four anaext columns.
                                strSQL &= " " & CLN__STD.CDataOraSQL(Now) & ", " & CLN__STD.CStrSQL(oApp.User.Nome) & ", " _
                                    & CLN__STD.CStrSQL(dRow("mm_codart")) & ", " _
                                    & CLN__STD.CStrSQL(dRow("mma_matric")) & ")"
                                Me.Execute(strSQL, , dbConn)
                            End If
                            dttTestaMag.Clear()
                        End If
                    End If
                    ' Cleared before the next line's lookup refills it.
                    dttMatric.Clear()
                Next
            End If

            dttDettaglio.Clear()

            'riallineo locazione in base alle date
            If Not ds Is Nothing AndAlso ds.Tables.Contains("MOVMATR") AndAlso _
                    Not dttMovmatrOrig Is Nothing AndAlso dttMovmatrOrig.Rows.Count > 0 Then

                Dim bReso As Boolean = False
                ' The return test reads only the first row of dttMovmatrOrig. Type "M" also needs
                ' tb_esist "1" with tb_scacli and tb_carfor both 0; type "N" relies on
                ' ResoDaCliente alone.
                If strTipork = "M" AndAlso NTSCStr(dttMovmatrOrig.Rows(0)("tb_esist")) = "1" AndAlso _
                        NTSCInt(dttMovmatrOrig.Rows(0)("tb_scacli")) = 0 AndAlso _
                        NTSCInt(dttMovmatrOrig.Rows(0)("tb_carfor")) = 0 AndAlso ResoDaCliente(strDitta, nTipoBFTestata) Then
                    bReso = True
                ElseIf strTipork = "N" AndAlso ResoDaCliente(strDitta, nTipoBFTestata) Then
                    bReso = True
                End If

                If bReso Then
                    For Each rOrg As DataRow In dttMovmatrOrig.Rows
                        ' A serial still present on any CORPO line of the same article, matched
                        ' through MOVMATR by ec_riga and serial, is left alone.
                        Dim drrC As DataRow() = ds.Tables("CORPO").Select("ec_codart = " & CLN__STD.CStrSQL(rOrg("km_codart")))
                        Dim bPresente As Boolean = False
                        For k As Integer = 0 To drrC.Length - 1
                            Dim drrM As DataRow() = ds.Tables("MOVMATR").Select("mma_riga = " & NTSCInt(drrC(k)("ec_riga")) & " and mma_matric = " & CLN__STD.CStrSQL(rOrg("mma_matric")))
                            If drrM.Length > 0 Then bPresente = True
                        Next
                        If bPresente Then Continue For

                            ' Looks for any other document that moves the same article and serial
                            ' on or after dtDoc and was created later, comparing tm_datcreaz first
                            ' and tm_orcreaz when the dates are equal. If such a document exists,
                            ' its location stands.
                            strSQL = String.Format("select top 1 keymag.km_tipork from keymag inner join movmatr on movmatr.codditt = keymag.codditt
                           and mma_tipork = km_tipork and mma_anno = km_anno and mma_serie = km_serie and mma_numdoc = km_numdoc
                           and mma_riga = km_riga
                           inner join testmag on testmag.codditt = keymag.codditt and tm_tipork = km_tipork and tm_anno = km_anno
                           and tm_serie = km_serie and tm_numdoc = km_numdoc
                           where keymag.codditt = {0} and km_aammgg >= {1} and km_codart = {2}
                           and mma_matric = {3} and (km_tipork <> {4}
                           or km_anno <> {5} or km_serie <> {6} or km_numdoc <> {7})
                           and (testmag.tm_datcreaz > {8} 
                                or (testmag.tm_datcreaz = {9} and testmag.tm_orcreaz > {10}))
                          ", CLN__STD.CStrSQL(strDitta), CLN__STD.CDataSQL(dtDoc), CLN__STD.CStrSQL(rOrg("km_codart")), CLN__STD.CStrSQL(rOrg("mma_matric")), CLN__STD.CStrSQL(strTipork), nAnno, CLN__STD.CStrSQL(strSerie), lNumdoc, CLN__STD.CDataSQL(rOrg("tm_datcreaz")), CLN__STD.CDataSQL(rOrg("tm_datcreaz")), CLN__STD.CDblSQL(CLN__STD.NTSCDec(rOrg("tm_orcreaz"))))
                            If OpenRecordset(strSQL, , dbConn).Rows.Count = 0 Then
                                ' Restores the original account and the TESTA header's et_coddest,
                                ' but only on a record whose account and destination are both 0,
                                ' so a location set elsewhere is not overwritten.
                                strSQL = String.Format("UPDATE NNMATRICS SET rl_conto = {0}, rl_coddest = {1},
                             rl_ultagg = {2}, rl_opnome = {3}
                             WHERE nnmatrics.codditt = {4} and rl_codart = {5} 
                             and rl_matric = {6} and rl_conto = 0 and rl_coddest = 0
                            ", CLN__STD.NTSCInt(rOrg("km_conto")), CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_coddest")), CLN__STD.CDataOraSQL(Now), CLN__STD.CStrSQL(oApp.User.Nome), CLN__STD.CStrSQL(strDitta), CLN__STD.CStrSQL(rOrg("km_codart")), CLN__STD.CStrSQL(rOrg("mma_matric")))
                                Me.Execute(strSQL, , dbConn)
                            End If
                    Next
                End If
            End If
            ' Reached on every path that raises no exception.
            Return True
        Catch ex As Exception
            ' After GestErr, the function ends without a Return, so it yields the Boolean default
            ' False.
            GestErr(ex, Me)
        Finally
            ' Runs on every exit, including the early Return True paths.
            dttTestaMag.Clear()
            dttDettaglio.Clear()
            dttMatric.Clear()
        End Try
    End Function
#End Region
End Class
