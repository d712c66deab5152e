' Builds an in-memory SPRIGHE table of IVA movement rows for one company and year, then derives
' header rows from it. The three EstraiDati overloads form a chain: the shortest passes
' bVenditeRSM = True to the middle one, which passes bTurismo = False to the full one, so only the
' full overload does real work. That overload reads company settings and lets a derived class take
' over through CheckInvokeCustomFunction. Otherwise it composes one IVA query text and hands it,
' with the shared DataSet and the row counter nProgSPRIGHE, to extractor methods chosen by
' strFormato and the Boolean flags. Finally it negates the amounts on selected rows, accepts the
' changes and calls CreaTestate.
Imports SytaVan.CLN__STD
Imports System.Data.Common

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    'Ordinamento default del batch
    Public strOrderBy As String = " ORDER BY mi_datreg, mi_numreg, mi_riga"

    '---------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Init(ByVal Applic As CLE__APP)
        '---------------------------------------------------------------------------------------------------------------

        SetDbVersionNeeded(19, 7) 'spese: aggiunta zona, azienda, sp_progr anche in testata

        ' The database version requirement is registered first, and only then does the base class
        ' initialization run with the application object.
        MyBase.Init(Applic)

    End Sub

    '-------------------------------------------------------------------------------------
    Public Overridable Function EstraiDati(ByVal strDitta As String, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, ByVal lIdelab As Integer, ByVal nAnno As Integer, _
                        ByVal bSpesometro As Boolean, ByVal strFormato As String, _
                        ByVal bModuloBL As Boolean, ByVal bBlackList As Boolean, ByVal nMeseBL As Integer, _
                        ByVal bAcquistiRSM As Boolean, ByVal nMeseSE As Integer, _
                        ByVal nUsa As Integer, ByRef dttTestata As DataTable, ByRef ds As DataSet) As Boolean
        '-------------------------------------------------------------------------------------

        Try
            ' Callers of this shortest signature always get bVenditeRSM = True. They reach the
            ' full overload through the next one, which adds bTurismo = False, so this path never
            ' runs the tourism extraction.
            Return Me.EstraiDati(strDitta, bModuloANG, bAggiornaDaANASTO, strPartitaIvaAzienda, strCodiceFiscaleAzienda, lIdelab, nAnno, _
                        bSpesometro, strFormato, _
                        bModuloBL, bBlackList, nMeseBL, _
                        bAcquistiRSM, nMeseSE, _
                        nUsa, dttTestata, ds, True)

        Catch ex As Exception

            ' Any exception is wrapped by GestError into an NTSException. No SQL text is attached
            ' here because this overload builds no query.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function
    '-------------------------------------------------------------------------------------
    Public Overridable Function EstraiDati(ByVal strDitta As String, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, ByVal lIdelab As Integer, ByVal nAnno As Integer, _
                        ByVal bSpesometro As Boolean, ByVal strFormato As String, _
                        ByVal bModuloBL As Boolean, ByVal bBlackList As Boolean, ByVal nMeseBL As Integer, _
                        ByVal bAcquistiRSM As Boolean, ByVal nMeseSE As Integer, _
                        ByVal nUsa As Integer, ByRef dttTestata As DataTable, ByRef ds As DataSet, ByVal bVenditeRSM As Boolean) As Boolean
        '-------------------------------------------------------------------------------------

        Try
            ' Forwards every argument unchanged and fixes bTurismo to False, so EstraiDatiTU is
            ' skipped on this path.
            Return Me.EstraiDati(strDitta, bModuloANG, bAggiornaDaANASTO, strPartitaIvaAzienda, strCodiceFiscaleAzienda, lIdelab, nAnno, _
                        bSpesometro, strFormato, _
                        bModuloBL, bBlackList, nMeseBL, _
                        bAcquistiRSM, nMeseSE, _
                        nUsa, dttTestata, ds, bVenditeRSM, False)

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    '-------------------------------------------------------------------------------------
    Public Overridable Function EstraiDati(ByVal strDitta As String, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, ByVal lIdelab As Integer, ByVal nAnno As Integer, _
                        ByVal bSpesometro As Boolean, ByVal strFormato As String, _
                        ByVal bModuloBL As Boolean, ByVal bBlackList As Boolean, ByVal nMeseBL As Integer, _
                        ByVal bAcquistiRSM As Boolean, ByVal nMeseSE As Integer, _
                        ByVal nUsa As Integer, ByRef dttTestata As DataTable, ByRef ds As DataSet, ByVal bVenditeRSM As Boolean, ByVal bTurismo As Boolean) As Boolean
        '-------------------------------------------------------------------------------------

        Dim bConsentiPIeCFNulli As Boolean = CBool(GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "ConsentiPIeCFNulli", "-1", " ", "-1"))
        ' Both company options are read with CBool. ConsentiPIeCFNulli defaults to "-1", which
        ' CBool turns into True, so rows without a VAT number or fiscal code are allowed unless
        ' the setting says otherwise. ConsideraAncheCondomini defaults to "0", that is False, so
        ' condominium accounts are excluded by default.
        Dim bConsideraAncheCondomini As Boolean = CBool(GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "ConsideraAncheCondomini", "0", " ", "0"))

        ' Thresholds kept as Decimal. nSogliaDurc feeds SA, BL_2, DF and FN, while the two TU
        ' thresholds are used only by EstraiDatiTU.
        Dim nSogliaDurc, nSogliaMinimaTU, nSogliaMassimaTU As Decimal
        ' A single counter starts at 0 and is handed to every extractor below in call order, so
        ' the order of those calls decides which extractor sees which value.
        Dim nProgSPRIGHE As Integer = 0

        ' When the SogliaMinima setting is absent the value is 3600, the same figure named in the
        ' format A comment below.
        nSogliaDurc = CLN__STD.NTSCDec(GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "SogliaMinima", "3600", " ", "3600"))
        ' The tourism range defaults to 1000 through 15000 when the settings are absent.
        nSogliaMinimaTU = CLN__STD.NTSCDec(GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "SogliaMinimaTU", "1000", " ", "1000"))
        nSogliaMassimaTU = CLN__STD.NTSCDec(GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "SogliaMassimaTU", "15000", " ", "15000"))

        ' strSQL holds the last query opened here and is what the catch block reports. Once the
        ' structure query is set, an error inside any extractor is reported with that text, not
        ' with strSQLIva.
        Dim strSQL As String = ""
        Dim strSQLIva As String = ""

        Dim i As Integer

        Dim myRow As DataRow

        Try

            'Funzione Ridefinibile in Classi Derivate
            Dim objResult As Object = Nothing
            ' The order of this list mirrors the parameter order. Indexes 15 and 16 must stay
            ' dttTestata and ds, because they are read back from the list when a custom function
            ' runs.
            Dim arrParam As New ArrayList(New Object() _
                                            {strDitta, bModuloANG, bAggiornaDaANASTO, strPartitaIvaAzienda, strCodiceFiscaleAzienda, lIdelab, nAnno, _
                                                bSpesometro, strFormato, _
                                                bModuloBL, bBlackList, nMeseBL, _
                                                bAcquistiRSM, nMeseSE, _
                                                nUsa, dttTestata, ds, bVenditeRSM, bTurismo _
                                            })
            ' If a custom implementation handles the call, its output tables are copied back from
            ' arrParam and its result is returned, skipping all the logic below.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arrParam, objResult) Then
                dttTestata = CType(arrParam(15), DataTable)
                ds = CType(arrParam(16), DataSet)
                Return CBool(objResult)
            End If

            ' This query is never executed here; each extractor receives it as text. It joins IVA
            ' movements to the account, the first-note line, the IVA register and activity of the
            ' same year, the causal and IVA code, and two optional country rows. It filters on
            ' company and YEAR(mi_datreg3), drops mi_tipoivaed N and P and an_tipo S, and appends
            ' the condominium and VAT/fiscal-code conditions only when the matching option is off.
            ' The constant xx_ftfig 'N' tags rows that come from moviva.
            strSQLIva = "SELECT mi_datreg, mi_numreg," & _
                        " mi_riga, mi_tregiva, mi_imponib, mi_importo," & _
                        " mi_alfpar, mi_numpar," & _
                        " mi_datdoc, mi_alfdoc, mi_numdoc, mi_flcee," & _
                        " mi_darave, mi_contocf, mi_datreg3," & _
                        " pn_descr, pn_conto, pn_annpar, pn_alfpar, pn_numpar, pn_integr," & _
                        " an_conto, an_tipo, an_descr1, an_descr2, an_pariva, an_codfis," & _
                            " an_estpariva, an_codfisest, an_codanag," & _
                            " an_tpsogiva, an_persfg, an_nazion2," & _
                            " an_indir, an_citta, an_stato," & _
                            " an_cognome, an_nome, an_datnasc, an_citnasc," & _
                            " an_pronasc, an_stanasc," & _
                         " tabcauc.tb_tdociva, tabcauc.tb_tipreg2," & _
                            " tabciva.tb_tipiva, tabciva.tb_estrdat2," & _
                            " tabstat.tb_cod770," & _
                            " tabstat_1.tb_cod770 AS tb_cod770_1," & _
                            " 'N' AS xx_ftfig" & _
                    " FROM moviva" & _
                    " INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto" & _
                    " INNER JOIN prinot ON prinot.codditt = moviva.codditt AND prinot.pn_datreg = moviva.mi_datreg AND prinot.pn_numreg = moviva.mi_numreg AND prinot.pn_riga = moviva.mi_riga" & _
                    " INNER JOIN tabduri ON tabduri.codditt = moviva.codditt AND tabduri.tb_utipreg = moviva.mi_tregiva AND tabduri.tb_unumreg = moviva.mi_nregiva AND tabduri.tb_anno = YEAR(moviva.mi_datreg3)" & _
                    " INNER JOIN tabatti ON tabatti.codditt = tabduri.codditt AND tabatti.tb_codatti = tabduri.tb_ucodatti AND tabatti.tb_anno = tabduri.tb_anno" & _
                    " INNER JOIN tabcauc ON tabcauc.tb_codcauc = moviva.mi_causale" & _
                    " INNER JOIN tabciva ON tabciva.tb_codciva = moviva.mi_codiva" & _
                    " LEFT JOIN tabstat ON tabstat.tb_codstat = anagra.an_stato" & _
                    " LEFT JOIN tabstat AS tabstat_1 ON tabstat_1.tb_codstat = anagra.an_nazion1" & _
                    " WHERE moviva.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND YEAR(mi_datreg3) = " & nAnno & _
                    " AND mi_tipoivaed NOT IN ('N', 'P') AND an_tipo <> 'S'" & _
                    IIf(Not bConsideraAncheCondomini, " AND an_condom <> 'S'", "").ToString + IIf(Not bConsentiPIeCFNulli, " AND ((an_pariva IS NOT NULL AND an_pariva <> '0') OR an_codfis IS NOT NULL)", "").ToString

            ' The first two characters of the database release are read as an integer, so a
            ' release starting with "21" gives 21 and enables this block. Here moviva rows are
            ' limited to mi_nospes 'N' and registers with tb_ftfig 'N', and a UNION adds movivafig
            ' rows from registers with tb_ftfig 'S', tagged xx_ftfig 'S'. The second SELECT has no
            ' prinot join, so it supplies constants for the pn_ columns, maps document series and
            ' number into the partita columns and uses mi_datreg as mi_datreg3. Both column lists
            ' must keep the same count and order for the UNION, and UNION drops rows that are
            ' identical.
            If CLN__STD.NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                'Dalla 2021
                strSQLIva &= " AND moviva.mi_nospes = 'N' AND tabduri.tb_ftfig = 'N' UNION SELECT mi_datreg, mi_numreg," & _
                                                                            " mi_riga, mi_tregiva, mi_imponib, mi_importo," & _
                                                                            " mi_alfdoc AS mi_alfpar, mi_numdoc AS mi_numpar," & _
                                                                            " mi_datdoc, mi_alfdoc, mi_numdoc, mi_flcee," & _
                                                                            " mi_darave, mi_contocf, mi_datreg AS mi_datreg3," & _
                                                                            " '' AS pn_descr, 0 AS pn_conto, 0 AS pn_annpar, ' ' AS pn_alfpar, 0 AS pn_numpar, 'N' AS pn_integr," & _
                                                                            " an_conto, an_tipo, an_descr1, an_descr2, an_pariva, an_codfis," & _
                                                                            " an_estpariva, an_codfisest, an_codanag," & _
                                                                            " an_tpsogiva, an_persfg, an_nazion2," & _
                                                                            " an_indir, an_citta, an_stato," & _
                                                                            " an_cognome, an_nome, an_datnasc, an_citnasc," & _
                                                                            " an_pronasc, an_stanasc," & _
                                                                        " tabcauc.tb_tdociva, tabcauc.tb_tipreg2," & _
                                                                            " tabciva.tb_tipiva, tabciva.tb_estrdat2," & _
                                                                            " tabstat.tb_cod770," & _
                                                                            " tabstat_1.tb_cod770 AS tb_cod770_1," & _
                                                                            " 'S' AS xx_ftfig" & _
                                                                    " FROM movivafig" & _
                                                                    " INNER JOIN anagra ON movivafig.codditt = anagra.codditt AND movivafig.mi_contocf = anagra.an_conto" & _
                                                                    " INNER JOIN tabduri ON tabduri.codditt = movivafig.codditt AND tabduri.tb_utipreg = movivafig.mi_tregiva AND tabduri.tb_unumreg = movivafig.mi_nregiva AND tabduri.tb_anno = YEAR(movivafig.mi_datreg)" & _
                                                                    " INNER JOIN tabatti ON tabatti.codditt = tabduri.codditt AND tabatti.tb_codatti = tabduri.tb_ucodatti AND tabatti.tb_anno = tabduri.tb_anno" & _
                                                                    " INNER JOIN tabcauc ON tabcauc.tb_codcauc = movivafig.mi_causale" & _
                                                                    " INNER JOIN tabciva ON tabciva.tb_codciva = movivafig.mi_codiva" & _
                                                                    " LEFT JOIN tabstat ON tabstat.tb_codstat = anagra.an_stato" & _
                                                                    " LEFT JOIN tabstat AS tabstat_1 ON tabstat_1.tb_codstat = anagra.an_nazion1" & _
                                                                    " WHERE movivafig.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                                                    " AND YEAR(mi_datreg) = " & nAnno & _
                                                                    " AND an_tipo <> 'S' AND movivafig.mi_nospes = 'N' AND tabduri.tb_ftfig = 'S'" & _
                                                                     IIf(Not bConsideraAncheCondomini, " AND an_condom <> 'S'", "").ToString + IIf(Not bConsentiPIeCFNulli, " AND ((an_pariva IS NOT NULL AND an_pariva <> '0') OR an_codfis IS NOT NULL)", "").ToString

            End If

            ' Loads the existing header rows for this elaboration id into the caller's table. This
            ' happens before any extraction, so the table is filled even when the method later
            ' returns False.
            strSQL = "SELECT * FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab
            dttTestata = OpenRecordset(strSQL, , CType(Nothing, DbConnection))

            'Seleziona solo la struttura
            strSQL = "SELECT *, '' AS xx_sel, '' AS xx_descr1, '' AS xx_darave FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND sp_progr = -1"
            ' sp_progr = -1 is used only to obtain the SPRIGHE schema plus three empty helper
            ' columns; xx_darave is later filled by the extractors and drives the sign pass. Clear
            ' empties the table even if some row had matched.
            ds = Me.OpenRecordset(strSQL, , "SPRIGHE")
            ds.Tables("SPRIGHE").Clear()

            If bSpesometro Then

                ' Format A runs FA, SA, BL_2 and BL_3, and format B runs FE, FR, NE, NR, DF, FN
                ' and SE_2. Any other format value adds no spesometro rows.
                Select Case strFormato
                    Case "A" 'TIPO A (fatture e note credito < 3600 euro)
                        EstraiDatiFA(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nUsa, nProgSPRIGHE, ds)
                        EstraiDatiSA(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nSogliaDurc, nUsa, nProgSPRIGHE, ds)
                        EstraiDatiBL_2(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nUsa, nSogliaDurc, nProgSPRIGHE, ds, bVenditeRSM)
                        EstraiDatiBL_3(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nUsa, nProgSPRIGHE, ds)

                    Case "B" 'TIPO B
                        EstraiDatiFE(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)
                        EstraiDatiFR(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)

                        EstraiDatiNE(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)
                        EstraiDatiNR(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)

                        EstraiDatiDF(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nSogliaDurc, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)
                        EstraiDatiFN(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nUsa, nSogliaDurc, nProgSPRIGHE, ds, bVenditeRSM)

                        EstraiDatiSE_2(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nMeseSE, nUsa, nProgSPRIGHE, ds)

                End Select

            End If

            ' The tourism extraction depends only on bTurismo, independently of bSpesometro and
            ' the format.
            If bTurismo Then
                EstraiDatiTU(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, bModuloANG, bAggiornaDaANASTO, nSogliaMinimaTU, nSogliaMassimaTU, nUsa, strPartitaIvaAzienda, strCodiceFiscaleAzienda, nProgSPRIGHE, ds)
                'TUR: TURISMO
            End If

            If bBlackList Then
                ' For example, nAnno 2016 with nMeseBL 5 calls EstraiDatiBL_1 with -1. For 2014
                ' the month 5 is passed unchanged.
                If nAnno >= 2015 Then
                    'Dalla versione 2015 il modello unico ricomprende i dati di tutto l'anno
                    nMeseBL = -1
                End If
                EstraiDatiBL_1(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nMeseBL, nProgSPRIGHE, ds)

            End If

            ' Runs EstraiDatiSE_1 whenever bAcquistiRSM is set, whatever the format, so format B
            ' together with this flag calls both SE_2 and SE_1.
            If bAcquistiRSM Then
                EstraiDatiSE_1(strDitta, lIdelab, strSQLIva, bConsentiPIeCFNulli, nMeseSE, nUsa, nProgSPRIGHE, ds)

            End If


            ' If no extractor produced a row, the method stops with False and CreaTestate is not
            ' called, although dttTestata has already been loaded.
            If ds.Tables("SPRIGHE").Rows.Count = 0 Then Return False

            For i = 0 To ds.Tables("SPRIGHE").Rows.Count - 1
                myRow = ds.Tables("SPRIGHE").Rows(i)

                ' Sign rule: N/A rows in quadro NR with xx_darave "A" keep their amounts. Any
                ' other row with xx_darave "A", or an N/V row in quadro NE with xx_darave "D", has
                ' all eleven amount columns negated. For example, a row with xx_darave "A" and
                ' sp_imponibatt 100 becomes -100, a quadro NE sales credit note marked "D" with 50
                ' becomes -50, and the NR purchase credit note marked "A" stays at 100.
                If (NTSCStr(myRow.Item("sp_tipdoc")) = "N" And _
                            NTSCStr(myRow.Item("sp_tipmov")) = "A" And NTSCStr(myRow.Item("sp_quadro")) = "NR" _
                        And NTSCStr(myRow.Item("xx_darave")) = "A") Then
                    'Resto tutto com'è
                Else
                    If ((NTSCStr(myRow.Item("xx_darave")) = "A") Or _
                              ((NTSCStr(myRow.Item("sp_tipdoc")) = "N") And (NTSCStr(myRow.Item("sp_tipmov")) = "V") And (NTSCStr(myRow.Item("sp_quadro")) = "NE") _
                                And (NTSCStr(myRow.Item("xx_darave")) = "D") _
                           )) Then
                        'Imponibile
                        myRow.Item("sp_imponibatt") = NTSCDec(myRow.Item("sp_imponibatt")) * -1
                        myRow.Item("sp_impostaatt") = NTSCDec(myRow.Item("sp_impostaatt")) * -1
                        myRow.Item("sp_ivanonespatt") = NTSCDec(myRow.Item("sp_ivanonespatt")) * -1
                        myRow.Item("sp_impserv") = NTSCDec(myRow.Item("sp_impserv")) * -1
                        myRow.Item("sp_imponibvaratt") = NTSCDec(myRow.Item("sp_imponibvaratt")) * -1
                        myRow.Item("sp_impvaratt") = NTSCDec(myRow.Item("sp_impvaratt")) * -1
                        myRow.Item("sp_imponibpass") = NTSCDec(myRow.Item("sp_imponibpass")) * -1
                        myRow.Item("sp_impostapass") = NTSCDec(myRow.Item("sp_impostapass")) * -1
                        myRow.Item("sp_ivanonesppass") = NTSCDec(myRow.Item("sp_ivanonesppass")) * -1
                        myRow.Item("sp_imponibvarpass") = NTSCDec(myRow.Item("sp_imponibvarpass")) * -1
                        myRow.Item("sp_impvarpass") = NTSCDec(myRow.Item("sp_impvarpass")) * -1
                    End If
                    myRow = Nothing
                End If
            Next

            ' AcceptChanges marks every added and negated row as Unchanged, so the table carries
            ' no pending inserts or edits after this point.
            ds.Tables("SPRIGHE").AcceptChanges()

            ' Headers are built from ds only after the sign pass, so they see the adjusted
            ' amounts.
            CreaTestate(strDitta, ds)

            Return True

        Catch Err As Exception

            ' The SQL reported with the error is the last value of strSQL, never the IVA query
            ' text.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
