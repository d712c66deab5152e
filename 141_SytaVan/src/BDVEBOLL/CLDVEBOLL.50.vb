' Saves and checks Intrastat data for a document, kept in the TESTMAGINTRA header table and the
' MOVMAGINTRA movement table. SalvaDocumento_Intrastat_NCT drives the save. It first deletes any
' earlier rows for the document. It then asks SalvaDocumento_Intrastat_NCT_ControllaRighe for a
' header copy and the filtered lines, and inserts them column by column. The filtering step may
' convert line values with an exchange rate. That rate comes from the helpers that look up the
' account's EU state currency, the reference date and the CAMBI rate. It then reduces 'T' lines by
' their linked CORPOIMP amounts. The last two functions are stand-alone checks that query order,
' impegno and renewal tables.
Imports RTFReplaceManager.ReplaceField
Imports RTFConverter.RichTextConverter
Imports Bn__Std
Imports Bnsbdocu.CLDSBDocu
Imports Bnorgsor.CLDORGSOR
Imports Bnvepnfa
Imports Bnvepnsx
Imports Bnvefdin
Imports Bnmgdocu.CLDMGDOCU
Imports Bnvecopa.CLDVECOPA
Imports BnsbdocuNet
Imports Bnlbmenu.CLDLBMENU
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Imports BnsbdocuNet.Utility
Imports DevExpress.Utils.Crypt
Imports System.Net.Mail
Imports DevExpress.XtraReports.PivotGridReports
Imports System.Windows.Forms
Imports Bnvepner.CLDVEPNER
Imports Bnlbmenu
Imports System.Data
Imports System.Data.Common
Imports SysCollections = System.Collections
Imports DevExpress.XtraEditors.Filtering.Templates
Imports System.Globalization.CultureInfo
Imports Bnsblink

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns True whenever it ends normally, even when nothing is written. If an exception
    ''' reaches GestErr, the function returns the default False. Header row 0 of ds.Tables("TESTA")
    ''' supplies the key, which is company, type, year, series and number. Both the delete and the
    ''' insert run on the connection passed in by the caller.
    ''' </summary>
    Public Overridable Function SalvaDocumento_Intrastat_NCT(ByVal strState As String, ByRef ds As DataSet, ByVal bIntrastat_NCT As Boolean, ByVal nIntra_EstraiAncheOmaggi As Integer, ByVal strIntra_CodiciIVA As String, ByVal nIntra_UsaContoFatt As Integer, ByRef dbConn As DbConnection) As Boolean
        Dim dttIntrastatTesta As DataSet
        Try
            ' With the feature switched off, the document is neither cleared nor rewritten, so any
            ' existing Intrastat rows stay as they are.
            If bIntrastat_NCT = False Then
                Return True
            End If

            ' Any state other than "N" means the document may already have Intrastat rows, so they
            ' are removed before any rebuild. For state "D" this delete is the whole job.
            If strState <> "N" Then
                Dim dtrTestaOld As DataRow = ds.Tables("TESTA").Rows(0)

                Dim strSql As String
                ' Movements are deleted before their header, using the same five key values taken
                ' from the TESTA row.
                strSql = String.Format("DELETE FROM MOVMAGINTRA WHERE codditt = {0} and mmi_tipork = {1} ", CStrSQL(dtrTestaOld("codditt")), CStrSQL(dtrTestaOld("et_tipork")))
                strSql = strSql & String.Format("and mmi_anno = {0} and mmi_serie = {1} and mmi_numdoc = {2}", NTSCInt(dtrTestaOld("et_anno")), CStrSQL(dtrTestaOld("et_serie")), NTSCInt(dtrTestaOld("et_numdoc")))
                Execute(strSql, DBTIPO.DBAZI, dbConn)

                strSql = String.Format("DELETE FROM TESTMAGINTRA WHERE codditt = {0} and tmi_tipork = {1} ", CStrSQL(dtrTestaOld("codditt")), CStrSQL(dtrTestaOld("et_tipork")))
                strSql = strSql & String.Format("and tmi_anno = {0} and tmi_serie = {1} and tmi_numdoc = {2}", NTSCInt(dtrTestaOld("et_anno")), CStrSQL(dtrTestaOld("et_serie")), NTSCInt(dtrTestaOld("et_numdoc")))
                Execute(strSql, DBTIPO.DBAZI, dbConn)
                dtrTestaOld = Nothing
            End If

            ' Rows are rebuilt for every state except "D", so an edit ("N" excluded above) becomes
            ' a delete followed by a full re-insert.
            If strState <> "D" Then
                Dim dttIntrastatRighe As New DataTable
                Dim dttTestaOut As New DataTable
                ' A False from the check step means the extraction could not be done. The method
                ' still reports success, and the old rows have already been deleted.
                If SalvaDocumento_Intrastat_NCT_ControllaRighe(ds, nIntra_EstraiAncheOmaggi, strIntra_CodiciIVA, nIntra_UsaContoFatt, dttTestaOut, dttIntrastatRighe, dbConn) = False Then
                    Return True
                End If
                ' If no line qualifies, no header is inserted either, so the document is left with
                ' no Intrastat rows at all.
                If dttIntrastatRighe.Rows.Count = 0 Then
                    Return True
                End If

                Dim dttTestmag As New DataTable
                ' A nonzero et_annfat means the document points to an invoice. GetTestmag then
                ' loads that invoice's header so its values can fill the tmi_fatt_ columns.
                If NTSCInt(ds.Tables("TESTA").Rows(0)("et_annfat")) <> 0 Then
                    GetTestmag(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ds.Tables("TESTA").Rows(0)("et_tiporkfat")),
                        NTSCInt(ds.Tables("TESTA").Rows(0)("et_annfat")), NTSCStr(ds.Tables("TESTA").Rows(0)("et_alffat")), NTSCInt(ds.Tables("TESTA").Rows(0)("et_numfat")), dttTestmag, dbConn)
                End If

                ' This reads no rows and is used only to get the TESTMAGINTRA schema.
                ' SetTableDefaultValueFromDB then gives unmapped columns their database defaults.
                dttIntrastatTesta = OpenRecordset("SELECT TOP 0 * FROM TESTMAGINTRA", DBTIPO.DBAZI, "TESTMAGINTRA", dttIntrastatTesta, dbConn)
                SetTableDefaultValueFromDB("TESTMAGINTRA", dttIntrastatTesta)

                Dim strSQLInsert As String
                Dim dtrIntrastatTesta As DataRow = dttIntrastatTesta.Tables("TESTMAGINTRA").Rows.Add()
                For Each dclColumn As DataColumn In dttIntrastatTesta.Tables("TESTMAGINTRA").Columns
                    ' Columns are mapped by swapping the prefix, so tmi_anno is filled from
                    ' et_anno of the header copy. The et_ match is tried first, so a tmi_fatt_
                    ' column whose et_ name exists takes the header value.
                    If dttTestaOut.Columns.Contains(dclColumn.ColumnName.Replace("tmi_", "et_")) Then
                        dtrIntrastatTesta(dclColumn) = dttTestaOut.Rows(0)(dclColumn.ColumnName.Replace("tmi_", "et_"))
                    ElseIf dclColumn.ColumnName.StartsWith("tmi_fatt") Then
                        If dttTestmag IsNot Nothing AndAlso dttTestmag.Rows.Count > 0 Then
                            dtrIntrastatTesta(dclColumn) = dttTestmag.Rows(0)(dclColumn.ColumnName.Replace("tmi_fatt_", "tm_"))
                        End If
                    End If
                Next
                dtrIntrastatTesta = Nothing
                dttIntrastatTesta.Tables("TESTMAGINTRA").AcceptChanges()

                ' Only the tmi_ columns of the single added row go into the INSERT.
                strSQLInsert = "INSERT INTO TESTMAGINTRA " & GetQueryInsertField(dttIntrastatTesta.Tables("TESTMAGINTRA"), "tmi_", "") & " " & "VALUES " & GetQueryInsertValue(dttIntrastatTesta.Tables("TESTMAGINTRA"), dttIntrastatTesta.Tables("TESTMAGINTRA").Rows(0), "tmi_", "")
                Execute(strSQLInsert, DBTIPO.DBAZI, dbConn)

                Dim dttIntrastatMovimenti As DataTable
                ' As with the header, the empty recordset only supplies the MOVMAGINTRA columns to
                ' build one new row per qualifying line.
                dttIntrastatMovimenti = OpenRecordset("SELECT TOP 0 * FROM MOVMAGINTRA", DBTIPO.DBAZI, dbConn)

                For Each dtrDocMoviIntrastat As DataRow In dttIntrastatRighe.Rows
                    Dim dtrIntrastatMovimenti As DataRow
                    dtrIntrastatMovimenti = dttIntrastatMovimenti.Rows.Add()
                    For Each dclColumn As DataColumn In dttIntrastatMovimenti.Columns
                        ' Each mmi_ column takes the line value with the same suffix after ec_,
                        ' for example mmi_valore from ec_valore. Columns with no ec_ match keep
                        ' their default.
                        If dttIntrastatRighe.Columns.Contains(dclColumn.ColumnName.Replace("mmi_", "ec_")) Then
                            dtrIntrastatMovimenti(dclColumn) = dtrDocMoviIntrastat(dclColumn.ColumnName.Replace("mmi_", "ec_"))
                        End If
                    Next
                    dtrIntrastatMovimenti = Nothing
                    dttIntrastatMovimenti.AcceptChanges()
                Next

                ' One INSERT is run per movement row, in the order the lines were selected.
                For Each dtrIntrastatMovimenti As DataRow In dttIntrastatMovimenti.Rows
                    strSQLInsert = "INSERT INTO MOVMAGINTRA " & GetQueryInsertField(dttIntrastatMovimenti, "mmi_", "") & " " & _
                        "VALUES " & GetQueryInsertValue(dttIntrastatMovimenti, dtrIntrastatMovimenti, "mmi_", "")
                    Execute(strSQLInsert, DBTIPO.DBAZI, dbConn)
                Next
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Always sets the two out tables first: a one-row copy of the TESTA header and an empty copy
    ''' of CORPO. Each early return of True therefore hands the caller an empty line table. Returns
    ''' False when the document type cannot be resolved or the et_tipobf code is not found. An
    ''' exception also ends with the default False after GestErr.
    ''' </summary>
    Public Overridable Function SalvaDocumento_Intrastat_NCT_ControllaRighe(ByRef ds As DataSet, ByVal nIntra_EstraiAncheOmaggi As Integer, ByVal strIntra_CodiciIVA As String, ByVal nIntra_UsaContoFatt As Integer, ByRef dttTestaOut As DataTable, ByRef dttRigheOut As DataTable, ByRef dbConn As DbConnection) As Boolean
        Dim dttRes As New DataTable
        Dim strMsg As String = ""
        Try
            ' The work is done on copies, so changes to currency, values and statistical values
            ' never reach ds itself.
            dttTestaOut = ds.Tables("TESTA").Clone
            dttTestaOut.ImportRow(ds.Tables("TESTA").Rows(0))

            dttRigheOut = ds.Tables("CORPO").Clone
            dttRigheOut.AcceptChanges()

            ' Only documents whose et_proforma is "N" go on. Documents with et_codntra 0 or 997
            ' are also skipped below.
            If NTSCStr(ds.Tables("TESTA").Rows(0)("et_proforma")) <> "N" Then
                Return True
            End If
            If NTSCInt(ds.Tables("TESTA").Rows(0)("et_codntra")) = 0 Then
                Return True
            End If
            If NTSCInt(ds.Tables("TESTA").Rows(0)("et_codntra")) = 997 Then
                Return True
            End If

            Dim strTESTAET_TIPORK As String = NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork"))
            Dim strTESTAET_INTRARETTIF As String = NTSCStr(ds.Tables("TESTA").Rows(0)("et_intrarettif"))
            Dim strTESTAXX_TIPO As String = NTSCStr(ds.Tables("TESTA").Rows(0)("xx_tipo"))
            ' These flags start at "N" and are read after the call. If both are still "N", the
            ' document yields no lines.
            Dim bI_C As String = "N", bI_CR As String = "N"
            'determino se è un documento di Cessione
            If Intrastat_NCT_DetermimaCessioneAcquistoDaDocumento(strTESTAET_TIPORK, strTESTAXX_TIPO, strTESTAET_INTRARETTIF, bI_C, bI_CR) = False Then
                Return False
            End If
            If bI_C = "N" AndAlso bI_CR = "N" Then
                Return True
            End If

            'gestione tipo Beni e Servi
            ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipobf")), NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), "TABTPBF", "N", "", dttRes, "", "", "")
            ' The et_tipobf code must exist in TABTPBF, because its tb_flacconto flag decides
            ' below which kinds of line may qualify.
            If dttRes.Rows.Count = 0 Then
                Return False
            End If
            Dim strFlAcconti As String = NTSCStr(dttRes.Rows(0)("tb_flacconto"))

            'determino le righe che sono soggette al nuovo intrastat
            Dim strMovimentiWhere As String = ""
            'Righe di tipo codice, con codice Iva, valore e valore statistics non nulli e 
            'in cui non è stato inserito un codice di acconto
            strMovimentiWhere = strMovimentiWhere & String.Format("((ec_codnomc like 'S.*' and {0} = 'N' ", CStrSQL(strTESTAET_INTRARETTIF))
            ' Lines whose ec_codnomc starts with "S." qualify only when et_intrarettif is "N".
            ' Lines of type B or M qualify only when the header also has a nonzero et_numfat.
            strMovimentiWhere = strMovimentiWhere & String.Format("and (ec_tipork NOT IN ('B', 'M') OR (ec_tipork IN ('B', 'M') AND {0} <> 0))) ", NTSCInt(ds.Tables("TESTA").Rows(0)("et_numfat")))
            'Righe di tipo Generico
            strMovimentiWhere = strMovimentiWhere & "OR (ec_codnomc Not Like 'S.*')) "
            ' When tb_flacconto is 'S', lines not starting with "S." are dropped. The second
            ' branch matches any flag value, so "S." lines are not affected by the flag. For
            ' example, with flag 'S', a line "1234" is excluded but "S.AB" is kept.
            strMovimentiWhere = strMovimentiWhere & String.Format("AND ((ec_codnomc Not Like 'S.*' and {0} <> 'S') or (ec_codnomc like 'S.*' AND {1} LIKE '*')) ", CStrSQL(strFlAcconti), CStrSQL(strFlAcconti))
            strMovimentiWhere = strMovimentiWhere & "AND (ec_valore <> 0 or ec_valstat <> 0) "
            strMovimentiWhere = strMovimentiWhere & "AND (ec_acnum = 0) "
            ' Lines of kind M and X are always excluded. P and O are excluded too unless
            ' nIntra_EstraiAncheOmaggi is nonzero.
            strMovimentiWhere = strMovimentiWhere & "AND (ec_stasino NOT IN ('M', 'X'" & If(nIntra_EstraiAncheOmaggi = 0, ", 'P', 'O'", "") & ")) "
            ' strIntra_CodiciIVA is placed inside IN ( ) as given, so it must already be a
            ' comma-separated list written the way DataTable.Select expects.
            If strIntra_CodiciIVA <> "" Then
                strMovimentiWhere = strMovimentiWhere & String.Format("AND (ec_codiva IN ({0})) ", strIntra_CodiciIVA)
            End If

            ' DataTable.Select runs this filter in memory on the CORPO lines. The '*' in LIKE
            ' works as a wildcard.
            Dim dtrDocRighe() As DataRow = ds.Tables("CORPO").Select(strMovimentiWhere)

            For Each dtrDoc As DataRow In dtrDocRighe
                dttRigheOut.ImportRow(dtrDoc)
            Next
            dttRigheOut.AcceptChanges()

            ' For this case, a document with no currency of its own gets foreign-currency values
            ' when the account's state uses an EU currency different from none.
            If bI_CR = "S" Then
                If NTSCInt(ds.Tables("TESTA").Rows(0)("et_valuta")) = 0 Then
                    ' A result of 0 means no currency was found, and the line values then stay as
                    ' they are.
                    Dim nValutaEstera As Integer = GetValutaDaStatoConto(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), NTSCInt(ds.Tables("TESTA").Rows(0)("et_conto")), dbConn)
                    If nValutaEstera <> 0 Then
                        Dim strDataValidita As String = ""
                        Dim dblCambio As Decimal
                        ' The rate date comes from the linked invoice's datpar, or its datdoc when
                        ' datpar is null. With no linked invoice it comes from the header's
                        ' et_datpar when that is not blank, and otherwise from et_datdoc.
                        If NTSCInt(ds.Tables("TESTA").Rows(0)("et_annfat")) <> 0 Then
                            Dim dttTestmag As New DataTable
                            strDataValidita = GetDatparODatDocDaTestmag(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ds.Tables("TESTA").Rows(0)("et_tiporkfat")),
                                NTSCInt(ds.Tables("TESTA").Rows(0)("et_annfat")), NTSCStr(ds.Tables("TESTA").Rows(0)("et_alffat")), NTSCInt(ds.Tables("TESTA").Rows(0)("et_numfat")), dbConn)
                        Else
                            If NTSCStr(ds.Tables("TESTA").Rows(0)("et_datpar")).Trim <> "" Then
                                strDataValidita = NTSCDate(ds.Tables("TESTA").Rows(0)("et_datpar")).ToShortDateString
                            Else
                                strDataValidita = NTSCDate(ds.Tables("TESTA").Rows(0)("et_datdoc")).ToShortDateString
                            End If
                        End If
                        ' The rate must exist for that exact date. A missing rate gives 0, and
                        ' then no line is converted.
                        dblCambio = GetCambio(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), nValutaEstera, strDataValidita, dbConn)

                        ' Only lines not starting with "S." and with a nonzero value are
                        ' converted. The header copy takes the currency and rate only if at least
                        ' one such line exists.
                        If dblCambio <> 0 Then
                            For Each dtrDoc As DataRow In dttRigheOut.Select("ec_codnomc NOT LIKE 'S.*' and ec_valore <> 0")
                                dtrDoc("ec_valorev") = ConvImpEurEx(False, NTSCDec(dtrDoc("ec_valore")), nValutaEstera, Nothing, dblCambio, False, True)
                                dttTestaOut.Rows(0)("et_valuta") = nValutaEstera
                                dttTestaOut.Rows(0)("et_cambio") = dblCambio
                            Next
                            dttTestaOut.AcceptChanges()
                            dttRigheOut.AcceptChanges()
                        End If
                    End If
                End If
            End If
            ' This runs on the output lines in every path that reaches here, converted or not.
            DiminuisciValoreMaterialiCarichiProd(dttRigheOut, ds)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when no row matches or when an exception is handled. Otherwise it returns the
    ''' currency code from the first matching row.
    ''' </summary>
    Public Overridable Function GetValutaDaStatoConto(ByVal strDitta As String, ByVal nConto As Integer, ByRef dbConn As DbConnection) As Integer
        GetValutaDaStatoConto = 0
        Dim strSQL As String
        Try
            ' Because the WHERE clause requires tabvalu.tb_ue = 'S', accounts whose state or
            ' currency is missing drop out. So only a currency flagged 'S' can be returned.
            strSQL = "SELECT tabvalu.tb_codvalu FROM ANAGRA LEFT JOIN TABSTAT ON tabstat.tb_codstat = anagra.an_stato LEFT JOIN TABVALU ON tabvalu.tb_codvalu = tabstat.tb_codvstat "
            strSQL = strSQL & String.Format("WHERE anagra.codditt = {0} and an_conto = {1} and tabvalu.tb_ue = 'S'", CStrSQL(strDitta), nConto)
            Dim dttTemp As DataTable = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            If dttTemp.Rows.Count > 0 Then GetValutaDaStatoConto = NTSCInt(dttTemp.Rows(0)("tb_codvalu"))
            dttTemp.Clear()
            dttTemp.Dispose()
            Return GetValutaDaStatoConto
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 when CAMBI has no row for that currency on that exact date. Callers read 0 as "no
    ''' conversion".
    ''' </summary>
    Public Overridable Function GetCambio(ByVal strDitta As String, ByVal nCodvalu As Integer, ByVal strDataValidita As String, ByRef dbConn As DbConnection) As Decimal
        GetCambio = 0
        Dim strSQL As String
        Try
            strSQL = "SELECT wx_cambio FROM CAMBI "
            ' strDataValidita is passed through CDataSQL. The value passed in must therefore be a
            ' date string it can read, such as the ToShortDateString results above.
            strSQL = strSQL & String.Format("where wx_codvalu = {0} and wx_dtvalid = {1}", nCodvalu, CDataSQL(strDataValidita))
            Dim dttTemp As DataTable = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            If dttTemp.Rows.Count > 0 Then GetCambio = NTSCDec(dttTemp.Rows(0)("wx_cambio"))
            dttTemp.Clear()
            dttTemp.Dispose()
            Return GetCambio
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when the TESTMAG header is not found. Otherwise it returns the date
    ''' read as a string.
    ''' </summary>
    Public Overridable Function GetDatparODatDocDaTestmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dbConn As DbConnection) As String
        GetDatparODatDocDaTestmag = ""
        Dim strSQL As String
        Try
            ' ISNULL gives tm_datpar when it has a value and falls back to tm_datdoc only when it
            ' is null.
            strSQL = "SELECT ISNULL(testmag.tm_datpar, testmag.tm_datdoc) as xx_data FROM TESTMAG "
            strSQL = strSQL & String.Format(" WHERE codditt = {0} and tm_tipork = {1} and tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(strTipork), nAnno)
            strSQL = strSQL & String.Format("and tm_serie = {0} and tm_numdoc = {1}", CStrSQL(strSerie), lNumdoc)
            Dim dttTemp As DataTable = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            If dttTemp.Rows.Count > 0 Then GetDatparODatDocDaTestmag = NTSCStr(dttTemp.Rows(0)("xx_data"))
            Return GetDatparODatDocDaTestmag
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Changes only the rows of dttRighe whose ec_tipork is 'T'. Each one is linked to the CORPOIMP
    ''' rows of dsBoll whose ec_prriga equals its ec_riga.
    ''' </summary>
    Public Overridable Function DiminuisciValoreMaterialiCarichiProd(ByRef dttRighe As DataTable, ByRef dsBoll As DataSet) As Boolean
        Try
            For Each dtrR As DataRow In dttRighe.Select("ec_tipork = 'T'")
                ' For each linked group these sums give the amount to subtract in each currency,
                ' which is value plus the package amount, along with the total statistical value.
                Dim decAppoExtraEuroV_ImportoPacchi As Decimal = NTSCDec(dsBoll.Tables("CORPOIMP").Compute("SUM(ec_valore) + SUM(ec_numpac)", "ec_prriga = " & NTSCInt(dtrR("ec_riga"))))
                Dim decAppoEuroV_ImportoPacchi As Decimal = NTSCDec(dsBoll.Tables("CORPOIMP").Compute("SUM(ec_valorev) + SUM(ec_numpacv)", "ec_prriga = " & NTSCInt(dtrR("ec_riga"))))
                Dim decAppoTotImportoStatistico As Decimal = NTSCDec(dsBoll.Tables("CORPOIMP").Compute("SUM(ec_valstat)", "ec_prriga = " & NTSCInt(dtrR("ec_riga"))))
                Dim decImportoStatisticoUnitarioAppoggio As Decimal = 0
                ' The ratio is worked out before ec_valore is reduced, so it is based on the
                ' linked totals. For example, linked value 200 with statistical value 300 gives a
                ' ratio of 1.5.
                If decAppoExtraEuroV_ImportoPacchi <> 0 Then decImportoStatisticoUnitarioAppoggio = decAppoTotImportoStatistico / decAppoExtraEuroV_ImportoPacchi

                If decAppoExtraEuroV_ImportoPacchi <> 0 Then dtrR("ec_valore") = NTSCDec(dtrR("ec_valore")) - decAppoExtraEuroV_ImportoPacchi
                If decAppoEuroV_ImportoPacchi <> 0 Then dtrR("ec_valorev") = NTSCDec(dtrR("ec_valorev")) - decAppoEuroV_ImportoPacchi
                ' Continuing the example, a line worth 1000 drops to 800, and its statistical
                ' value becomes 800 × 1.5 = 1200. The result is rounded to the decimals from
                ' TrovaNdec(0).
                If decAppoTotImportoStatistico <> 0 Then dtrR("ec_valstat") = ArrDbl(NTSCDec(dtrR("ec_valore")) * decImportoStatisticoUnitarioAppoggio, TrovaNdec(0))
            Next
            dttRighe.AcceptChanges()
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Returns True or False from two queries on the given document's movprb lines. An exception
    ''' ends with the default False after GestErr.
    ''' </summary>
    Public Overridable Function CheckNotePrelCollegateAImpegno(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nDoc As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttImpegniCheck As New DataTable
        Try
            'determina se per ogni nota se esiste o meno un impegno cliente collegato: Se non c'è ne almeno una è senza
            'restituisce nessuna e salva senza considerare l'impegno cliente. 
            strSQL = "SELECT mm_ornum" &
            " FROM movprb as mov1 " &
            " WHERE NOT EXISTS " &
            " ( SELECT mm_ornum from movprb as mov2" &
            "  INNER JOIN movord ON movord.codditt = mov2.codditt AND mo_tipork = mm_ortipo AND mo_anno = mm_oranno AND" &
            " mo_serie = mm_orserie AND mo_numord = mm_ornum " &
            " where mov2.mm_tipork = 'W' AND mov2.mm_ortipo = mov1.mm_ortipo AND mov2.mm_ornum = mov1.mm_ornum " &
            "AND mov1.mm_orserie = mov2.mm_orserie AND mov1.mm_oranno = mov2.mm_oranno " &
            "AND (mov2.mm_anno <> mov1.mm_anno OR mov2.mm_tipork <> mov1.mm_tipork " &
            " OR mov2.mm_serie <> mov1.mm_serie OR mov2.mm_numdoc <> mov1.mm_numdoc)) " &
            String.Format(" AND mov1.codditt = {0} AND mov1.mm_tipork = {1} AND", CStrSQL(strDitta), CStrSQL(strTipo)) &
            String.Format(" mov1.mm_anno = {0} AND mov1.mm_serie = {1} AND mov1.mm_numdoc = {2}", nAnno, CStrSQL(strSerie), nDoc)
            dttImpegniCheck = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
            ' The first query returns the document's lines whose order has no other 'W' line from
            ' a different document that joins to movord. With none, the result is False.
            If dttImpegniCheck.Rows.Count = 0 Then Return False

            ' Any such line with no order number, where mm_ornum is 0, is enough to return True at
            ' once.
            For Each dtrOC As DataRow In dttImpegniCheck.Rows
                If NTSCInt(dtrOC("mm_ornum")) = 0 Then
                    Return True
                End If
            Next

            'se tutti gli ordini di vendita non sono a corpo allora bloccare l'update
            strSQL = "SELECT mm_ornum" &
            " FROM movprb " &
            " INNER JOIN movord ON movprb.codditt = movord.codditt AND mm_ortipo = mo_tipork AND mm_oranno = mo_anno AND " &
            " mm_orserie = mo_serie AND mm_ornum = mo_numord" &
            " INNER JOIN testord ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND " &
            " td_serie = mo_serie AND td_numord = mo_numord" &
            String.Format(" WHERE movprb.codditt = {0} AND mm_tipork = 'W' ", CStrSQL(strDitta)) &
            String.Format(" AND mm_anno = {0} AND mm_serie =  {1} AND mm_numdoc = {2} ", nAnno, CStrSQL(strSerie), nDoc) &
            " AND td_valuta = 0 AND mo_flevas = 'C'"
            ' The second query looks at 'W' lines with the same year, series and number. It keeps
            ' those whose order row has mo_flevas 'C' and whose order header has td_valuta 0. If
            ' none match, the result is False.
            dttImpegniCheck = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
            If dttImpegniCheck.Rows.Count = 0 Then Return False

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' dtrR must have the columns codditt, et_numcontr and et_rinnid. The check is made only when
    ''' both numbers are above zero.
    ''' </summary>
    Public Overridable Function EsisteContrattoRinnovoCollegati(ByVal dtrR As DataRow) As Boolean
        Dim strSQL As String = ""

        Try
            With dtrR
                'Tali dati ci permettono di verificare se sto cercando di inserire una nota di rinnovo senza che il relativo contratto madre sia stato inserito.
                If NTSCInt(.Item("et_numcontr")) > 0 AndAlso NTSCInt(.Item("et_rinnid")) > 0 Then
                    ' The ORDER BY does not change the result, because only the presence of a
                    ' matching row is tested.
                    strSQL = "SELECT nnr_numcontr FROM nnrinnovi" &
                             " WHERE" &
                             " codditt = " & CStrSQL((NTSCStr(.Item("codditt")))) &
                             " AND nnr_numcontr = " & NTSCInt(.Item("et_numcontr")) &
                             " AND nnr_rinnid = " & NTSCInt(.Item("et_rinnid")) &
                             " ORDER BY codditt, nnr_numcontr, nnr_rinnid"

                    If OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then
                        'Allora è una nota di rinnovo, che si riferisce ad un contratto già esistente.(Collegata)
                        Return True
                    End If
                End If
            End With
            'Allora o non è una nota di rinnovo o fa riferimento ad un contratto che ancora non è stato inserito.(Non Collegata)
            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' Errors are reported and then treated the same as "not linked".
            Return False
        End Try
    End Function

End Class
