' These methods read and write the sptestate header table and the sprighe detail table for one
' company code (codditt). One method overwrites the personal and fiscal fields of a single header,
' and another resets the TU flag on headers that have no TU detail rows. A third lists the
' distinct sc_causale values among rows in ttscaden2 whose instid is -2000000000. The fourth
' copies such rows from TTSCADEN2 and TSCADEN into sptestate and sprighe, deletes them, and
' updates the numbering, all on one connection inside one transaction. On any exception, each
' method throws an NTSException built from the error and the last SQL statement it assembled.
Imports System.Data.Common

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' Overwrites every listed column of the one sptestate row matched by company and elaboration
    ''' id, and returns True on success; on failure it throws rather than returning False. The sex
    ''' columns are derived: 1 gives "F"; any other value gives "M", unless the matching surname is
    ''' blank after Trim, which gives a single space. For example, nSesso 0 with strCognome "  "
    ''' stores " ", while nSesso 0 with a surname stores "M".
    ''' </summary>
    Public Overridable Function SalvaSptestateGeneraFile(ByVal strDitta As String, _
                                    ByVal lIdElab As Integer, _
                                    ByVal strPI As String, _
                                    ByVal strCF As String, _
                                    ByVal strAttivita As String, _
                                    ByVal strEmail As String, _
                                    ByVal strTelef As String, _
                                    ByVal strFax As String, _
                                    ByVal strCognome As String, _
                                    ByVal strNome As String, _
                                    ByVal nSesso As Integer, _
                                    ByVal strDatanasc As String, _
                                    ByVal strComune As String, _
                                    ByVal strProv As String, _
                                    ByVal strRagsoc As String, _
                                    ByVal strCodfisappr As String, _
                                    ByVal strCodcarrappr As String, _
                                    ByVal strDatiniproc As String, _
                                    ByVal strDatfinproc As String, _
                                    ByVal strCognrappr As String, _
                                    ByVal strNomerappr As String, _
                                    ByVal strDatanascrappr As String, _
                                    ByVal nSessorappr As Integer, _
                                    ByVal strComurappr As String, _
                                    ByVal strProvrappr As String, _
                                    ByVal strRagsocrappr As String, _
                                    ByVal strCodfisccaf As String, _
                                    ByVal nImpegno As Integer, _
                                    ByVal lNumcaf As Integer, _
                                    ByVal strDatcaf As String) As Boolean
        ' Initialised empty so the error handler has a statement to report even if building the
        ' SQL fails.
        Dim miSql As String = ""
        Try

            ' Text, date and number values each go through their own CLN__STD helper, while
            ' lIdElab is concatenated as a bare integer.
            miSql = "UPDATE sptestate SET " & _
                " spt_pariva = " & CLN__STD.CStrSQL(strPI) & ", " & _
                " spt_codfis = " & CLN__STD.CStrSQL(strCF) & ", " & _
                " spt_attivita = " & CLN__STD.CStrSQL(strAttivita) & ", " & _
                " spt_email = " & CLN__STD.CStrSQL(strEmail) & ", " & _
                " spt_tel = " & CLN__STD.CStrSQL(strTelef) & ", " & _
                " spt_fax = " & CLN__STD.CStrSQL(strFax) & ", " & _
                " spt_cognome = " & CLN__STD.CStrSQL(strCognome) & ", " & _
                " spt_nome = " & CLN__STD.CStrSQL(strNome) & ", " & _
                " spt_sesso = " & CLN__STD.CStrSQL(IIf(nSesso = 1, "F", IIf(strCognome.Trim = "", " ", "M")).ToString) & ", " & _
                " spt_datanasc = " & CLN__STD.CDataSQL(strDatanasc) & ", " & _
                " spt_comune = " & CLN__STD.CStrSQL(strComune) & ", " & _
                " spt_prov = " & CLN__STD.CStrSQL(strProv) & ", " & _
                " spt_ragsoc = " & CLN__STD.CStrSQL(strRagsoc) & ", " & _
                " spt_codfisappr = " & CLN__STD.CStrSQL(strCodfisappr) & ", " & _
                " spt_codcarrappr = " & CLN__STD.CDblSQL(strCodcarrappr) & ", " & _
                " spt_datiniproc = " & CLN__STD.CDataSQL(strDatiniproc) & ", " & _
                " spt_datfinproc = " & CLN__STD.CDataSQL(strDatfinproc) & ", " & _
                " spt_cognrappr = " & CLN__STD.CStrSQL(strCognrappr) & ", " & _
                " spt_nomerappr = " & CLN__STD.CStrSQL(strNomerappr) & ", " & _
                " spt_datanascrappr = " & CLN__STD.CDataSQL(strDatanascrappr) & ", " & _
                " spt_sessorappr = " & CLN__STD.CStrSQL(IIf(nSessorappr = 1, "F", IIf(strCognrappr.Trim = "", " ", "M")).ToString) & ", " & _
                " spt_comurappr = " & CLN__STD.CStrSQL(strComurappr) & ", " & _
                " spt_provrappr = " & CLN__STD.CStrSQL(strProvrappr) & ", " & _
                " spt_ragsocrappr = " & CLN__STD.CStrSQL(strRagsocrappr) & ", " & _
                " spt_codfisccaf = " & CLN__STD.CStrSQL(strCodfisccaf) & ", " & _
                " spt_impegno = " & CLN__STD.CDblSQL(nImpegno) & ", " & _
                " spt_numcaf = " & CLN__STD.CDblSQL(lNumcaf) & ", " & _
                " spt_datcaf = " & CLN__STD.CDataSQL(strDatcaf) & _
                "   WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdElab

            ' Nothing here checks how many rows were affected, so an unmatched company or id still
            ' leads to True.
            Execute(miSql)

            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, miSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Clears the TU flag on headers that claim a TU section but have none. For example, if headers
    ''' 5 and 7 are flagged 'S' and only 7 has an sprighe row with sp_quadro 'TU', header 5 becomes
    ''' 'N' and header 7 stays 'S'.
    ''' </summary>
    Public Overridable Function SistemaQuadri(ByVal strDitta As String) As Boolean
        Dim miSql As String = ""
        Dim DttRighe As New DataTable
        Try

            miSql = "SELECT spt_idelab FROM sptestate WHERE " & _
                "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_quadroTU = 'S' ORDER BY codditt, spt_idelab"

            ' Only headers currently flagged 'S' are loaded, so headers already at 'N' are never
            ' touched.
            DttRighe = Me.OpenRecordset(miSql)

            Dim i As Integer
            Dim drwElab As DataRow

            ' Each header costs one probe query and at most one update, and these are not wrapped
            ' in a transaction, so a failure partway leaves the earlier updates in place.
            For i = 0 To DttRighe.Rows.Count - 1
                drwElab = DttRighe.Rows(i)
                ' TOP 1 turns the query into an existence test; one matching row is enough to keep
                ' the flag.
                miSql = "SELECT TOP 1 sp_idelab FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND sp_idelab = " & _
                     CLN__STD.NTSCInt(drwElab("spt_idelab")) & " AND sp_quadro = 'TU'"

                If Me.OpenRecordset(miSql).Rows.Count = 0 Then
                    miSql = "UPDATE sptestate SET spt_quadroTU = 'N' WHERE codditt = " & _
                        CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & CLN__STD.NTSCInt(drwElab("spt_idelab"))
                    Me.Execute(miSql)
                End If
            Next

            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, miSql, oApp.InfoError))
        Finally
            ' Runs on success and on failure, releasing the header list.
            DttRighe.Clear()
            DttRighe.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills dttOut with each distinct sc_causale, aliased xx_anno, from the rows with instid
    ''' -2000000000. dttOut is assigned even when empty, and the result is False only when no such
    ''' rows exist.
    ''' </summary>
    Public Overridable Function CheckDatiTscaden(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim miSql As String = ""
        Try

            miSql = "SELECT sc_causale as xx_anno  FROM ttscaden2 " & _
                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = -2000000000 " & _
                "GROUP BY sc_causale "

            dttOut = OpenRecordset(miSql)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, miSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Turns the rows with instid -2000000000 into new sptestate and sprighe records, then removes
    ''' them from their source tables. All the steps pass oCn, so they either all commit together or
    ''' are all rolled back.
    ''' </summary>
    Public Overridable Function ImportDatiTscaden(ByVal strDitta As String) As Boolean
        Dim miSql As String = ""
        Dim oCn As DbConnection = Nothing
        Dim DtTmp As New DataTable
        Dim nIdElab As Integer = 0
        Try

            ' The transaction opened here is closed on success or cancelled in the handler below.
            oCn = ApriDB()
            ApriTrans(oCn)

            ' The maximum is taken across all companies, not only strDitta.
            miSql = "SELECT MAX(spt_idelab) as xx_id FROM sptestate"
            DtTmp = OpenRecordset(miSql, , oCn)
            If DtTmp.Rows.Count > 0 Then
                nIdElab = CLN__STD.NTSCInt(DtTmp.Rows(0).Item("xx_id"))
            End If
            DtTmp.Clear()

            ' The base offset is one above the highest existing id. For example, a maximum of 40
            ' gives 41, and a staged header with sc_conto 3 becomes spt_idelab 44.
            nIdElab += 1

            ' sc_causale goes into spt_anno, matching the xx_anno alias used when checking the
            ' data. A null sc_opdist is stored as '0', and spt_quadroTU is always inserted as 'N'.
            miSql = " INSERT INTO sptestate (codditt, spt_idelab, spt_dataelab, spt_descriz, spt_anno, " & _
                " spt_mese, spt_tipocom, spt_protcom, spt_protdoc, spt_formato, spt_quadroFA, " & _
                " spt_quadroSA, spt_quadroBL, spt_quadroFE, spt_quadroFR, spt_quadroNE, spt_quadroNR, " & _
                " spt_quadroDF, spt_quadroFN, spt_quadroSE, spt_quadroTU, spt_arr, spt_opzestr) " & _
                " SELECT tabanaz.codditt, sc_conto + " & nIdElab.ToString() & ", sc_datsca, sc_descr, sc_causale, sc_numdoc, sc_alfpro, " & _
                " COALESCE(sc_opdist, '0'), sc_numeff, sc_desvalu, sc_flsta, sc_fldis, sc_flsaldato, sc_alfdoc, " & _
                " sc_insolu, sc_integr, sc_gennac, sc_tipcvs, sc_subcommeca, sc_cauval, 'N', " & _
                " sc_banc1, sc_banc2 " & _
                " FROM TTSCADEN2 INNER JOIN tabanaz ON TTSCADEN2.codditt = tabanaz.codditt " & _
                " WHERE TTSCADEN2.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = -2000000000"

            Execute(miSql, , oCn)

            ' The same offset is applied to sc_numpar here, so a detail row with sc_numpar k gets
            ' the same sp_idelab as the header built from a staged row with sc_conto k. sc_conto
            ' itself goes into sp_progr.
            miSql = " INSERT INTO sprighe (codditt, sp_progr, sp_idelab, sp_quadro, sp_tipmov, sp_tipdoc, " & _
                " sp_idenCF, sp_tipoconto, sp_conto, sp_pariva, sp_codfis, sp_cognome, sp_nome, " & _
                " sp_ragsoc, sp_datanasc, sp_comuest, sp_provest, sp_statestnasc, sp_cittest, sp_statest, " & _
                " sp_indirest, sp_idiva, sp_datdoc, sp_datreg, sp_alfdoc, sp_numdoc, sp_nolleas, " & _
                " sp_ivanonesp, sp_revcharge, sp_autfatt, sp_imponibatt, sp_impostaatt, sp_ivanonespatt, " & _
                " sp_impserv, sp_imponibvaratt, sp_impvaratt, sp_imponibpass, sp_impostapass, " & _
                " sp_ivanonesppass, sp_imponibvarpass, sp_impvarpass, sp_tipopbl, sp_datregpn, " & _
                " sp_numregpn, sp_picfok, sp_insmanuale, sp_opattiveman, sp_oppassiveman, sp_riepilogativo) " & _
                " SELECT tabanaz.codditt, sc_conto, sc_numpar + " & nIdElab.ToString() & ", sc_subcommeca, sc_tipcvs, sc_desvalu, " & _
                " sc_descr, sc_alfpar, sc_abi, sc_descauc, COALESCE(sc_opdist, '0'), sc_despaga, sc_descage, sc_numcc, " & _
                " sc_dtdist, sc_descontrop, sc_cauval, sc_codpaga, sc_desdest, sc_codbanc, sc_descomme, " & _
                " sc_banc2, sc_datdoc, sc_datsca, sc_alfdoc, sc_numdoc, sc_alfpro, sc_flsta, sc_fldis, " & _
                " sc_flsaldato, sc_importo, sc_importoda, sc_impval, sc_impvalda, sc_cambio, sc_impfat, " & _
                " sc_bolli, sc_speins, sc_impdanew, sc_cambiodiff, sc_impabb, sc_opnome, sc_datreg, " & _
                " sc_numreg, sc_integr, sc_insolu, sc_anndist, sc_numdist, sc_banc1 " & _
                " FROM TSCADEN INNER JOIN tabanaz ON TSCADEN.codditt = tabanaz.codditt " & _
                " WHERE TSCADEN.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = -2000000000"

            Execute(miSql, , oCn)

            'Elimino le righe tscaden aventi instid = -2000000000
            miSql = "DELETE FROM TSCADEN " & _
                " WHERE TSCADEN.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = -2000000000"

            ' The staged rows are deleted only after both copies succeed, and the delete is inside
            ' the same transaction, so they cannot be lost if an insert fails.
            Execute(miSql, , oCn)

            miSql = "DELETE FROM TTSCADEN2 " & _
                " WHERE TTSCADEN2.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = -2000000000"

            Execute(miSql, , oCn)
            'Elimino le righe tscaden aventi instid = -2000000000

            ' aggiornamento della numerazione
            miSql = "SELECT MAX(spt_idelab) as xx_id FROM sptestate"
            DtTmp = OpenRecordset(miSql, , oCn)
            If DtTmp.Rows.Count > 0 Then
                nIdElab = CLN__STD.NTSCInt(DtTmp.Rows(0).Item("xx_id"))
            End If
            DtTmp.Clear()

            ' Passes oCn so the numbering change commits or rolls back together with the imported
            ' rows.
            nIdElab = AggNuma(strDitta, "$$", " ", 0, nIdElab, False, False, "", oCn)
            ' aggiornamento della numerazione

            ChiudiTrans()
            ' Closed only after the commit, leaving nothing open on the success path.
            oCn.Close()

            Return True

        Catch Err As Exception
            ' Rolls back every insert and delete from this run, then closes the connection if it
            ' is still open, before the error is wrapped and rethrown.
            If IsInTrans Then AnnullaTrans()
            If oCn IsNot Nothing AndAlso oCn.State = ConnectionState.Open Then oCn.Close()

            Throw New NTSException(CLN__STD.GestError(Err, Me, miSql, oApp.InfoError))
        End Try
    End Function
End Class
