' Undoes, for the document held in ds, what its rows posted to installer projects in IMPREVEN and
' IMPREVMOV. All writes go through one connection inside a transaction opened by ApriTrans;
' ChiudiTrans ends it on success, and AnnullaTrans undoes it when any step throws. When
' bCancellaDoc is set, the project rows tied to the document are unlinked first and their invoiced
' amounts are rolled back. The consumption part runs only when the document's causale has a
' non-empty tb_flimpiant. In that part each CORPO row is traced to an active project row, its
' IMDISTRC and IMESEC records are deleted, and its consumed quantity and cost are added or
' subtracted. Running project totals live in local variables across rows, go to
' ScriviTotaliSeCambiaProgetto before the project keys change, and the last project's totals are
' written at the end.
Imports System.Data.Common
Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

    ''' <summary>
    ''' Reads the header from row 0 of the TESTA table and the lines from CORPO, and may write a
    ''' recovered ec_ivmid back into CORPO rows. Returns True only after every step has run and
    ''' ChiudiTrans has been called. On any exception it rolls back, closes the connection and hands
    ''' the error to GestErr without setting the result, so the Boolean default False is what a
    ''' caller sees if GestErr returns. bCancellaDoc gates only the invoicing rollback; the
    ''' consumption part depends on the causale flag alone.
    ''' </summary>
    Public Overridable Function CancellaConsuntivazioneProgettoImpiantisti(ByVal strDitta As String, ByRef ds As DataSet, ByVal bCancellaDoc As Boolean) As Boolean
        ' Stays Nothing until ApriDB returns, so the Catch block can tell whether there is a
        ' connection to close.
        Dim cn As DbConnection = Nothing
        Dim riga As DataRow
        Dim rigaM As DataRow
        ' rs is reused by several different queries. Inside the row loop, whichever lookup ran
        ' last decides, through its row count, whether the row is processed at all.
        Dim rs As New DataTable
        Dim rsdoc As New DataTable
        Dim rsRiga As New DataTable
        Dim strSQL As String = ""
        ' Stays empty when the causale is not found in tabcaum or its flag is blank, and then the
        ' consumption part is skipped. "D" makes the consumption part subtract, and any other
        ' non-empty value makes it add.
        Dim strFlImpiant As String = ""
        ' These project keys carry over from one CORPO row to the next, so each new row's project
        ' can be compared with the previous one and the final UPDATE knows which project to write.
        Dim nAnnoProj As Integer = 0, cSerieProj As String = ""
        Dim nIdProj As Integer = 0, nVersProj As Integer = 0, nIdIvmid As Integer = 0
        ' The value -999999999 marks a total that has not been loaded yet. The project read seeds
        ' it from ipr_totcoscons or ipr_totprogr, and that project's later rows add to or subtract
        ' from it; when the project changes, the previous project's totals are written first.
        Dim curCumCosCons As Decimal = -999999999D, curCumProgr As Decimal = -999999999D
        ' The first use of segno is the ipr_totfatt adjustment, where it subtracts the document's
        ' cost unless the document type is "N". The consumption loop sets it again for each row.
        Dim segno As String = "-"

        Try

            ' Example: with a summed ivm_costocons of 120 and ipr_totfatt at 500, the result is
            ' 380 normally and 620 for type "N".
            If NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")) = "N" Then
                segno = "+"
            End If

            ' Every UPDATE and DELETE below is passed this cn, so they all fall inside the
            ' transaction opened next.
            cn = Me.ApriDB(CLE__APP.DBTIPO.DBAZI)

            ' The transaction is opened before any write, so a failure at any later statement
            ' rolls back all of them together.
            ApriTrans(cn)

            ' The causale is passed through NTSCInt, so it enters the SQL as a number. The flag
            ' read here selects both whether the consumption part runs and its direction.
            strSQL = "SELECT tb_flimpiant FROM tabcaum WHERE tb_codcaum = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_causale"))
            rsdoc = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
            If rsdoc.Rows.Count <> 0 Then
                strFlImpiant = rsdoc.Rows(0).Item("tb_flimpiant").ToString().Trim()
            End If

            ' The invoicing links are undone only on this path; without bCancellaDoc the method
            ' goes straight to the consumption part.
            If bCancellaDoc Then

                ' TOP 1 means only one project is taken, even if the document feeds several. Its
                ' keys drive both the ipr_totfatt update and the per-row invoicing updates below,
                ' and with no project found neither of them runs.
                strSQL = " SELECT TOP 1 ipr_anno, ipr_serie, ipr_idproj, ipr_vers " & _
                         " FROM impreven " & _
                         " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " & _
                         " WHERE imprevmov.codditt = " & CStrSQL(strDitta) & _
                         " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                         " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                         " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                         " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc"))
                ' rsdoc keeps this single project row for the rest of the block, and its row count
                ' is later the test for whether a project was found at all.
                rsdoc = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If rsdoc.Rows.Count > 0 Then
                    ' This must run before the next statement zeroes ivm_costocons, because the
                    ' subquery sums exactly those values for the document's 'R' rows. COALESCE
                    ' makes the adjustment zero when there are no such rows.
                    strSQL = " UPDATE IMPREVEN " & _
                             " SET ipr_totfatt = ipr_totfatt" & segno & _
                             "(SELECT COALESCE(SUM(ivm_costocons), 0) " & _
                             "FROM IMPREVMOV " & _
                             "WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                             " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                             " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                             " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                             " AND ivm_tiporiga = 'R')" & _
                             ",  ipr_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND ipr_anno = " & NTSCInt(rsdoc.Rows(0).Item("ipr_anno")) & _
                             " AND ipr_serie = " & CStrSQL(rsdoc.Rows(0).Item("ipr_serie")) & _
                             " AND ipr_idproj = " & NTSCInt(rsdoc.Rows(0).Item("ipr_idproj")) & _
                             " AND ipr_vers = " & NTSCInt(rsdoc.Rows(0).Item("ipr_vers"))
                    Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                End If
                ' Clears the cost and consumption fields of the document's 'R' rows. It runs after
                ' the ipr_totfatt update so that update still sees the old costs.
                strSQL = " UPDATE IMPREVMOV SET ivm_vocecons = 'N', ivm_costo = 0, ivm_costocons = 0, ivm_datric = NULL , " & _
                         "ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                         " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                         " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                         " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                         " AND ivm_tiporiga = 'R'"
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                ' Company setting CancellaRigaDocImp, default "0". When it is on, the document's
                ' 'R' rows are deleted outright; otherwise they are kept but lose their invoicing
                ' link. Either way only rows of type 'R' are touched.
                If GetSettingBusDitt(strDitta, "BSVEBOLL", "OPZIONI", ".", "CancellaRigaDocImp", "0", " ", "0") Then
                    strSQL = " DELETE FROM IMPREVMOV " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                             " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                             " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                             " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                             " AND ivm_tiporiga = 'R'"
                Else
                    ' Unlinking sets the document keys to 0 or a blank, and resets vocefatt and
                    ' storno to 'N' and idric to 0.
                    strSQL = " UPDATE IMPREVMOV SET ivm_vocefatt = 'N', ivm_datric = NULL, ivm_mmanno = 0, ivm_mmnumdoc = 0, ivm_mmriga = 0, " & _
                             " ivm_mmserie = ' ', ivm_mmtipork = ' ', ivm_idric = 0, ivm_storno = 'N', " & _
                             "ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                             " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                             " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                             " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                             " AND ivm_tiporiga = 'R'"
                End If
                ' Executes whichever of the two statements the setting chose.
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                ' The per-row rollback of invoiced amounts runs only for an empty causale flag and
                ' only when the TOP 1 query found a project. Every row uses that single project's
                ' keys together with its own ec_ivmid.
                If strFlImpiant = "" AndAlso rsdoc.Rows.Count > 0 Then
                    For Each rigaM In ds.Tables("CORPO").Rows
                        ' A non-zero ec_ivmid points at one specific project row. Rows without it
                        ' are matched through the document link and ivm_mmriga instead.
                        If NTSCInt(rigaM("ec_ivmid")) <> 0 Then
                            ' Kit header rows, flagged 'A' or 'S', take their amounts from their
                            ' components: the CORPO rows whose ec_ktriga equals this row's
                            ' ec_riga. Example: two components with ec_valore 40 and 60 and
                            ' ec_colli 1 and 2 give decVal 100 and decUmm 3.
                            If NTSCStr(rigaM("ec_flkit")) = "A" Or NTSCStr(rigaM("ec_flkit")) = "S" Then
                                Dim decVal, decUmm As Decimal
                                decVal = 0
                                decUmm = 0
                                Dim rig() As DataRow = ds.Tables("CORPO").Select("ec_ktriga = " & rigaM("ec_riga").ToString)
                                For Each rowR As DataRow In rig
                                    decVal += NTSCDec(rowR("ec_valore"))
                                    decUmm += NTSCDec(rowR("ec_colli"))
                                Next
                                ' Each invoiced amount is reduced but never below zero. Quantity
                                ' moves only when ivm_umprz is 'N', and colli only when it is 'S'.
                                ' Example: ivm_valorefatt 70 with decVal 100 gives 0 rather than
                                ' -30.
                                strSQL = " UPDATE IMPREVMOV " & _
                                         "SET     ivm_quantfatt = CASE WHEN (ivm_quantfatt - CASE WHEN ivm_umprz = 'N' THEN " & CDblSQL(decUmm) & " ELSE 0 END) > 0 " & _
                                         "                        THEN (ivm_quantfatt - CASE WHEN ivm_umprz = 'N' THEN " & CDblSQL(decUmm) & " ELSE 0 END) ELSE 0 END, " & _
                                         "    ivm_collifatt = CASE WHEN (ivm_collifatt - CASE WHEN ivm_umprz = 'S' THEN " & CDblSQL(decUmm) & " ELSE 0 END) > 0 " & _
                                         "                         THEN (ivm_collifatt - CASE WHEN ivm_umprz = 'S' THEN " & CDblSQL(decUmm) & " ELSE 0 END) ELSE 0 END, " & _
                                         "    ivm_valorefatt = CASE WHEN (ivm_valorefatt - " & CDblSQL(decVal) & ") > 0 THEN (ivm_valorefatt - " & CDblSQL(decVal) & ") ELSE 0 END, " & _
                                         "    ivm_ultagg = " & CDataOraSQL(System.DateTime.Now) & _
                                         " WHERE codditt = " & CStrSQL(strDitta) & _
                                         " AND ivm_anno = " & NTSCInt(rsdoc.Rows(0).Item("ipr_anno")) & _
                                         " AND ivm_serie = " & CStrSQL(rsdoc.Rows(0).Item("ipr_serie")) & _
                                         " AND ivm_idproj = " & NTSCInt(rsdoc.Rows(0).Item("ipr_idproj")) & _
                                         " AND ivm_vers = " & NTSCInt(rsdoc.Rows(0).Item("ipr_vers")) & _
                                         " AND ivm_id = " & NTSCInt(rigaM("ec_ivmid"))
                            Else
                                ' Same floored reduction for an ordinary row, using the row's own
                                ' ec_quant, ec_colli and ec_valore. Example: ivm_valorefatt 100
                                ' with ec_valore 30 becomes 70.
                                strSQL = " UPDATE IMPREVMOV " & _
                                         "SET     ivm_quantfatt = CASE WHEN (ivm_quantfatt - CASE WHEN ivm_umprz = 'N' THEN " & CDblSQL(rigaM("ec_quant")) & " ELSE 0 END) > 0 " & _
                                         "                        THEN (ivm_quantfatt - CASE WHEN ivm_umprz = 'N' THEN " & CDblSQL(rigaM("ec_quant")) & " ELSE 0 END) ELSE 0 END, " & _
                                         "    ivm_collifatt = CASE WHEN (ivm_collifatt - CASE WHEN ivm_umprz = 'S' THEN " & CDblSQL(rigaM("ec_colli")) & " ELSE 0 END) > 0 " & _
                                         "                         THEN (ivm_collifatt - CASE WHEN ivm_umprz = 'S' THEN " & CDblSQL(rigaM("ec_colli")) & " ELSE 0 END) ELSE 0 END, " & _
                                         "    ivm_valorefatt = CASE WHEN (ivm_valorefatt - " & CDblSQL(rigaM("ec_valore")) & ") > 0 THEN (ivm_valorefatt - " & CDblSQL(rigaM("ec_valore")) & ") ELSE 0 END, " & _
                                         "    ivm_ultagg = " & CDataOraSQL(System.DateTime.Now) & _
                                         " WHERE codditt = " & CStrSQL(strDitta) & _
                                         " AND ivm_anno = " & NTSCInt(rsdoc.Rows(0).Item("ipr_anno")) & _
                                         " AND ivm_serie = " & CStrSQL(rsdoc.Rows(0).Item("ipr_serie")) & _
                                         " AND ivm_idproj = " & NTSCInt(rsdoc.Rows(0).Item("ipr_idproj")) & _
                                         " AND ivm_vers = " & NTSCInt(rsdoc.Rows(0).Item("ipr_vers")) & _
                                         " AND ivm_id = " & NTSCInt(rigaM("ec_ivmid"))
                            End If
                            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                            ' Has to follow the reduction just executed, because it reads the
                            ' reduced ivm_valorefatt. When that value is zero or less, the
                            ' invoicing flag and every document link field are cleared; otherwise
                            ' the row keeps its current values.
                            strSQL = " UPDATE IMPREVMOV " & _
                                     "SET ivm_vocefatt = CASE WHEN ivm_valorefatt <= 0 THEN 'N' ELSE ivm_vocefatt END, " & _
                                     " ivm_datric = CASE WHEN ivm_valorefatt <= 0 THEN NULL ELSE ivm_datric END, " & _
                                     " ivm_mmanno = CASE WHEN ivm_valorefatt <= 0 THEN 0 ELSE ivm_mmanno END, " & _
                                     " ivm_mmnumdoc = CASE WHEN ivm_valorefatt <= 0 THEN 0 ELSE ivm_mmnumdoc END, " & _
                                     " ivm_mmriga = CASE WHEN ivm_valorefatt <= 0 THEN 0 ELSE ivm_mmriga END, " & _
                                     " ivm_mmserie = CASE WHEN ivm_valorefatt <= 0 THEN ' ' ELSE ivm_mmserie END, " & _
                                     " ivm_mmtipork = CASE WHEN ivm_valorefatt <= 0 THEN ' ' ELSE ivm_mmtipork END, " & _
                                     " ivm_idric = CASE WHEN ivm_valorefatt <= 0 THEN 0 ELSE ivm_idric END, " & _
                                     " ivm_ultagg = " & CDataOraSQL(System.DateTime.Now) & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND ivm_anno = " & NTSCInt(rsdoc.Rows(0).Item("ipr_anno")) & _
                                     " AND ivm_serie = " & CStrSQL(rsdoc.Rows(0).Item("ipr_serie")) & _
                                     " AND ivm_idproj = " & NTSCInt(rsdoc.Rows(0).Item("ipr_idproj")) & _
                                     " AND ivm_vers = " & NTSCInt(rsdoc.Rows(0).Item("ipr_vers")) & _
                                     " AND ivm_id = " & NTSCInt(rigaM("ec_ivmid"))
                            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                            ' Prepared here and executed after the If. It clears the document link
                            ' on every IMPREVMOV row whose keys still name this document, with no
                            ' row-number or row-type filter.
                            strSQL = " UPDATE IMPREVMOV " & _
                                     " SET ivm_datric = NULL, ivm_mmanno = 0, ivm_mmnumdoc = 0, ivm_mmriga = 0, " & _
                                     " ivm_mmserie = ' ', ivm_mmtipork = ' ', ivm_idric = 0, ivm_storno = 'N', " & _
                                     " ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                                     " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                                     " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                                     " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc"))
                        Else
                            ' Without a project row id, the row's invoiced quantities, colli and
                            ' value are all zeroed and its link removed. Only rows whose
                            ' ivm_mmriga equals this document row's ec_riga are affected.
                            strSQL = " UPDATE IMPREVMOV " & _
                                     " SET ivm_datric = NULL, ivm_mmanno = 0, ivm_mmnumdoc = 0, ivm_mmriga = 0, " & _
                                     " ivm_quantfatt = 0, ivm_collifatt = 0, ivm_valorefatt = 0, ivm_vocefatt = 'N', " & _
                                     " ivm_mmserie = ' ', ivm_mmtipork = ' ', ivm_idric = 0, ivm_storno = 'N', " & _
                                     " ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND ivm_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                                     " AND ivm_mmanno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                                     " AND ivm_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                                     " AND ivm_mmnumdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                                     " AND ivm_mmriga = " & NTSCInt(rigaM("ec_riga"))
                        End If
                        ' Executes whichever of the two link-clearing statements was built for
                        ' this row.
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    Next
                End If

                ' The fields ending in 'c' form a second link that ties project rows to this
                ' document in its consumption role. They are cleared here, together with vocecons
                ' and accevaso.
                strSQL = " UPDATE IMPREVMOV" & _
                         " SET ivm_vocecons = 'N', ivm_accevaso = 'N', ivm_datric = NULL, ivm_mmannoc = 0, ivm_mmnumdocc = 0, ivm_mmrigac = 0, " & _
                         " ivm_mmseriec = ' ', ivm_mmtiporkc = ' ', ivm_idric = 0, ivm_storno = 'N', " & _
                         " ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND ivm_mmtiporkc = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                         " AND ivm_mmannoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                         " AND ivm_mmseriec = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                         " AND ivm_mmnumdocc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc"))
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                ' Finds the warehouse movements of this document that refer to another document;
                ' mm_acanno <> 0 keeps only movements that carry such a reference.
                rs = Me.OpenRecordset("SELECT mm_actipo,mm_acanno,mm_acserie,mm_acnum FROM movmag " & _
                                      " WHERE codditt = " & CStrSQL(strDitta) & _
                                      " AND mm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                                      " AND mm_anno = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & _
                                      " AND mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                                      " AND mm_numdoc = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                                      " AND mm_acanno <> 0", CLE__APP.DBTIPO.DBAZI, Nothing)

                If rs.Rows.Count > 0 Then
                    ' For each referenced document, the project rows linked to it get ivm_accevaso
                    ' back to 'N'. Movements repeating the same reference simply repeat the same
                    ' update.
                    For Each rows As DataRow In rs.Rows
                        strSQL = " UPDATE IMPREVMOV" & _
                                 " SET ivm_accevaso = 'N', ivm_ultagg = " & CDataOraSQL(System.DateTime.Now.ToString()) & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND ivm_mmtipork = " & CStrSQL(rows("mm_actipo")) & _
                                 " AND ivm_mmanno = " & NTSCInt(rows("mm_acanno")) & _
                                 " AND ivm_mmserie = " & CStrSQL(rows("mm_acserie")) & _
                                 " AND ivm_mmnumdoc = " & NTSCInt(rows("mm_acnum"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    Next
                End If
            End If

            '****************************************************************************
            ' AGGIORNAMENTO DELLE CONSUNTIVAZIONI DA PROGETTO IMPIANTISTA
            '****************************************************************************
            If strFlImpiant = "" Then

                strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ipr_totcoscons, ipr_totprogr, ivm_id " & _
                         " FROM impreven " & _
                         " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " & _
                         " WHERE ipr_status = 'A'" & _
                         " AND ivm_commeca = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_commeca")) & _
                         " AND ivm_tiporiga = 'K'"
                rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                If rs.Rows.Count > 0 Then

                    nAnnoProj = NTSCInt(rs.Rows(0).Item("ipr_anno"))
                    cSerieProj = rs.Rows(0).Item("ipr_serie").ToString()
                    nIdProj = NTSCInt(rs.Rows(0).Item("ipr_idproj"))
                    nVersProj = NTSCInt(rs.Rows(0).Item("ipr_vers"))
                    nIdIvmid = NTSCInt(rs.Rows(0).Item("ivm_id"))
                End If

                ' With an empty causale flag no consumption is reversed: the transaction ends and
                ' the method returns True here. The row loop below therefore runs only for a
                ' non-empty tb_flimpiant.
                ChiudiTrans()
                cn.Close()

                CancellaConsuntivazioneProgettoImpiantisti = True

                Exit Function

            End If

            ' For each row: find the project row the consumption went to, delete its distribution
            ' records, adjust the running totals, update the row's consumed amounts, then check
            ' its kit parent.
            For Each rigaM In ds.Tables("CORPO").Rows
                ' A row with no project row id is first matched to the 'K' row of an active
                ' project for its commeca, then traced through the distribution tables.
                If NTSCInt(rigaM("ec_ivmid")) = 0 Then

                    strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ipr_totcoscons, ipr_totprogr, ivm_id " & _
                             " FROM impreven " & _
                             " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " & _
                             " WHERE impreven.codditt = " & CStrSQL(strDitta) & " AND ipr_status = 'A'" & _
                             " AND ivm_commeca = " & NTSCInt(rigaM("ec_commeca")) & _
                             " AND ivm_tiporiga = 'K'"
                    rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    If rs.Rows.Count > 0 Then
                        ' Receives the previous keys and running totals together with the newly
                        ' found project, before those keys are overwritten on the following lines.
                        ScriviTotaliSeCambiaProgetto(strDitta, rs, nAnnoProj, cSerieProj, nIdProj, nVersProj, curCumCosCons, curCumProgr, cn)
                        nAnnoProj = NTSCInt(rs.Rows(0).Item("ipr_anno"))
                        cSerieProj = rs.Rows(0).Item("ipr_serie").ToString()
                        nIdProj = NTSCInt(rs.Rows(0).Item("ipr_idproj"))
                        nVersProj = NTSCInt(rs.Rows(0).Item("ipr_vers"))
                        nIdIvmid = NTSCInt(rs.Rows(0).Item("ivm_id"))

                        ' Finds the IMESEC records hanging from consumed ('S') IMDISTRC entries
                        ' that were posted by this exact document row on the 'K' row. ies_ivmid is
                        ' the project row that finally received the cost.
                        strSQL = " SELECT ies_ivmid FROM IMDISTRC " & _
                                 " INNER JOIN IMESEC ON IMDISTRC.codditt = IMESEC.codditt" & _
                                 " AND idc_anno = ies_idcanno " & _
                                 " AND idc_serie = ies_idcserie" & _
                                 " AND idc_idproj = ies_idcidproj" & _
                                 " AND idc_vers = ies_idcvers" & _
                                 " AND idc_ivmid = ies_idcivmid " & _
                                 " AND idc_progr = ies_idcprogr" & _
                                 " AND idc_cons = 'S' " & _
                                 " WHERE IMDISTRC.codditt = " & CStrSQL(strDitta) & _
                                 " AND idc_anno = " & nAnnoProj.ToString() & _
                                 " AND idc_serie = " & CStrSQL(cSerieProj) & " " & _
                                 " AND idc_idproj = " & nIdProj.ToString() & _
                                 " AND idc_vers = " & nVersProj.ToString() & _
                                 " AND idc_ivmid = " & nIdIvmid.ToString() & _
                                 " AND idc_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                 " AND idc_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                 " AND idc_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                 " AND idc_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                 " AND idc_mmriga = " & NTSCInt(rigaM("ec_riga"))

                        rsdoc = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                        If rsdoc.Rows.Count > 0 Then
                            ' The IMDISTRC entries are deleted, and ies_ivmid is written into the
                            ' CORPO row. Because of that write, the test just below treats the row
                            ' as linked, and the change remains in the caller's ds.
                            strSQL = " DELETE FROM IMDISTRC WHERE codditt = " & CStrSQL(strDitta) & _
                                     " AND idc_anno = " & nAnnoProj.ToString() & _
                                     " AND idc_serie = " & CStrSQL(cSerieProj) & " " & _
                                     " AND idc_idproj = " & nIdProj.ToString() & _
                                     " AND idc_vers = " & nVersProj.ToString() & _
                                     " AND idc_ivmid = " & nIdIvmid.ToString() & _
                                     " AND idc_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                     " AND idc_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                     " AND idc_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                     " AND idc_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                     " AND idc_mmriga = " & NTSCInt(rigaM("ec_riga"))
                            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                            rigaM("ec_ivmid") = rsdoc.Rows(0).Item("ies_ivmid")
                        End If
                    End If
                End If
                ' Rows with a project row id, whether original or just recovered, are looked up by
                ' ivm_id among active projects only.
                If NTSCInt(rigaM("ec_ivmid")) <> 0 Then
                    strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ipr_totcoscons, ipr_totprogr " & _
                             " FROM impreven " & _
                             " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " & _
                             " WHERE ipr_status = 'A'" & _
                             " AND ivm_id = " & NTSCInt(rigaM("ec_ivmid"))
                    rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                    If rs.Rows.Count > 0 Then
                        ScriviTotaliSeCambiaProgetto(strDitta, rs, nAnnoProj, cSerieProj, nIdProj, nVersProj, curCumCosCons, curCumProgr, cn)
                        nAnnoProj = NTSCInt(rs.Rows(0).Item("ipr_anno"))
                        cSerieProj = rs.Rows(0).Item("ipr_serie").ToString()
                        nIdProj = NTSCInt(rs.Rows(0).Item("ipr_idproj"))
                        nVersProj = NTSCInt(rs.Rows(0).Item("ipr_vers"))
                        nIdIvmid = NTSCInt(rigaM("ec_ivmid"))

                        ' The totals are seeded from the first project actually read; the
                        ' comparison with the marker value means an already running total is not
                        ' reloaded.
                        If curCumCosCons = -999999999D Then
                            curCumCosCons = NTSCDec(rs.Rows(0).Item("ipr_totcoscons"))
                        End If

                        If curCumProgr = -999999999D Then
                            curCumProgr = NTSCDec(rs.Rows(0).Item("ipr_totprogr"))
                        End If

                        ' This DELETE has no idc_ivmid filter, so it removes this document row's
                        ' distribution entries under any row of the project.
                        strSQL = " DELETE FROM IMDISTRC WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND idc_anno = " & nAnnoProj.ToString() & _
                                 " AND idc_serie = " & CStrSQL(cSerieProj) & " " & _
                                 " AND idc_idproj = " & nIdProj.ToString() & _
                                 " AND idc_vers = " & nVersProj.ToString() & _
                                 " AND idc_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                 " AND idc_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                 " AND idc_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                 " AND idc_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                 " AND idc_mmriga = " & NTSCInt(rigaM("ec_riga"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                        ' IMESEC is matched here by its own project keys and ies_ivmid.
                        strSQL = " DELETE FROM IMESEC WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND ies_anno = " & nAnnoProj.ToString() & _
                                 " AND ies_serie = " & CStrSQL(cSerieProj) & " " & _
                                 " AND ies_idproj = " & nIdProj.ToString() & _
                                 " AND ies_vers = " & nVersProj.ToString() & _
                                 " AND ies_ivmid = " & nIdIvmid.ToString() & _
                                 " AND ies_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                 " AND ies_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                 " AND ies_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                 " AND ies_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                 " AND ies_mmriga = " & NTSCInt(rigaM("ec_riga"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    End If
                Else
                    ' With no id, even after the recovery attempt, the consumption falls back to
                    ' the 'K' row of the active project for the row's commeca. nIdIvmid therefore
                    ' becomes the 'K' row's id.
                    strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ivm_id, ipr_totcoscons, ipr_totprogr " & _
                             " FROM impreven " & _
                             " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " & _
                             " WHERE impreven.codditt = " & CStrSQL(strDitta) & " AND ipr_status = 'A'" & _
                             " AND ivm_commeca = " & NTSCInt(rigaM("ec_commeca")) & _
                             " AND ivm_tiporiga = 'K'"
                    rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    If rs.Rows.Count > 0 Then
                        ScriviTotaliSeCambiaProgetto(strDitta, rs, nAnnoProj, cSerieProj, nIdProj, nVersProj, curCumCosCons, curCumProgr, cn)
                        nAnnoProj = NTSCInt(rs.Rows(0).Item("ipr_anno"))
                        cSerieProj = rs.Rows(0).Item("ipr_serie").ToString()
                        nIdProj = NTSCInt(rs.Rows(0).Item("ipr_idproj"))
                        nVersProj = NTSCInt(rs.Rows(0).Item("ipr_vers"))
                        nIdIvmid = NTSCInt(rs.Rows(0).Item("ivm_id"))

                        If curCumCosCons = -999999999D Then
                            curCumCosCons = NTSCDec(rs.Rows(0).Item("ipr_totcoscons"))
                        End If

                        If curCumProgr = -999999999D Then
                            curCumProgr = NTSCDec(rs.Rows(0).Item("ipr_totprogr"))
                        End If

                        strSQL = " DELETE FROM IMDISTRC WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND idc_anno = " & nAnnoProj.ToString() & _
                                 " AND idc_serie = " & CStrSQL(cSerieProj) & " " & _
                                 " AND idc_idproj = " & nIdProj.ToString() & _
                                 " AND idc_vers = " & nVersProj.ToString() & _
                                 " AND idc_ivmid = " & nIdIvmid.ToString() & _
                                 " AND idc_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                 " AND idc_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                 " AND idc_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                 " AND idc_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                 " AND idc_mmriga = " & NTSCInt(rigaM("ec_riga"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                        ' Here IMESEC is matched through its ies_idc keys, that is, the records
                        ' hanging from the 'K' row's IMDISTRC entries, unlike the ies_ keys used
                        ' in the other branch.
                        strSQL = " DELETE FROM IMESEC WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND ies_idcanno = " & nAnnoProj.ToString() & _
                                 " AND ies_idcserie = " & CStrSQL(cSerieProj) & " " & _
                                 " AND ies_idcidproj = " & nIdProj.ToString() & _
                                 " AND ies_idcvers = " & nVersProj.ToString() & _
                                 " AND ies_idcivmid = " & nIdIvmid.ToString() & _
                                 " AND ies_mmtipork = " & CStrSQL(rigaM("ec_tipork")) & " " & _
                                 " AND ies_mmanno = " & NTSCInt(rigaM("ec_anno")) & _
                                 " AND ies_mmserie = " & CStrSQL(rigaM("ec_serie")) & _
                                 " AND ies_mmnumdoc = " & NTSCInt(rigaM("ec_numdoc")) & " " & _
                                 " AND ies_mmriga = " & NTSCInt(rigaM("ec_riga"))
                        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)
                    End If
                End If

                ' rs is the result of whichever project lookup ran last. When it is empty, no
                ' active project was found, so the row leaves the totals and IMPREVMOV untouched.
                If rs.Rows.Count = 0 Then Continue For

                ' The target row is read before the UPDATE below, so the estimates computed from
                ' it describe the row before this document row is applied or undone. ivm_quant
                ' holds colli when ivm_umprz is 'S'.
                strSQL = " SELECT ivm_tiporiga, " & _
                         " CASE WHEN ivm_umprz = 'S' THEN ivm_colli ELSE ivm_quant END AS ivm_quant, " & _
                         " CASE WHEN ivm_umprz = 'S' THEN ivm_collicons ELSE ivm_quantcons END AS ivm_quantcons, " & _
                         " ivm_costoafin, ivm_costocons, ivm_costo " & _
                         " FROM IMPREVMOV " & _
                         " WHERE codditt = " & CStrSQL(strDitta) & " AND ivm_anno = " & nAnnoProj.ToString() & _
                         " AND ivm_serie = " & CStrSQL(cSerieProj) & " " & _
                         " AND ivm_idproj = " & nIdProj.ToString() & _
                         " AND ivm_vers = " & nVersProj.ToString() & _
                         " AND ivm_id = " & nIdIvmid.ToString()
                rs = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                If rs.Rows.Count > 0 Then
                    ' "D" reverses consumption, so this document row's value is removed from the
                    ' consumed-cost total.
                    If strFlImpiant = "D" Then
                        curCumCosCons = curCumCosCons - NTSCDec(rigaM("ec_valore"))
                        ' Rows with a non-zero ivm_costoafin, and 'K' rows, move the progress
                        ' total by exactly ec_valore.
                        If NTSCDec(rs.Rows(0).Item("ivm_costoafin")) <> 0 Or rs.Rows(0).Item("ivm_tiporiga").ToString() = "K" Then

                            curCumProgr = curCumProgr - NTSCDec(rigaM("ec_valore"))

                        Else
                            ' For other rows, the row's share of progress is an estimate:
                            ' remaining quantity times ivm_costo plus the cost already consumed,
                            ' or only the consumed cost when nothing remains. The current share is
                            ' removed here, and the share after the update is added back.
                            Dim decCurrVal As Decimal = NTSCDec(rs.Rows(0).Item("ivm_quant")) - NTSCDec(rs.Rows(0).Item("ivm_quantcons"))
                            If decCurrVal > 0 Then
                                decCurrVal = decCurrVal * NTSCDec(rs.Rows(0).Item("ivm_costo")) + NTSCDec(rs.Rows(0).Item("ivm_costocons"))
                            Else
                                decCurrVal = NTSCDec(rs.Rows(0).Item("ivm_costocons"))
                            End If
                            curCumProgr = curCumProgr - decCurrVal

                            ' Models the row after the subtraction: the remaining quantity grows
                            ' by ec_quant and ivm_costocons drops by ec_valore. Example: quant 10,
                            ' quantcons 4, costo 5, costocons 20, ec_quant 2, ec_valore 14 give a
                            ' current share of 6*5+20=50 and a new share of 8*5+20-14=46, so
                            ' curCumProgr falls by 4.
                            Dim decOldVal As Decimal = NTSCDec(rs.Rows(0).Item("ivm_quant")) - NTSCDec(rs.Rows(0).Item("ivm_quantcons")) + NTSCDec(rigaM("ec_quant"))
                            If decOldVal > 0 Then
                                decOldVal = decOldVal * NTSCDec(rs.Rows(0).Item("ivm_costo")) + NTSCDec(rs.Rows(0).Item("ivm_costocons")) - NTSCDec(rigaM("ec_valore"))
                            Else
                                decOldVal = NTSCDec(rs.Rows(0).Item("ivm_costocons")) - NTSCDec(rigaM("ec_valore"))
                            End If
                            curCumProgr = curCumProgr + decOldVal

                        End If
                    Else
                        ' Any non-"D" flag applies the consumption, so the document row's value is
                        ' added.
                        curCumCosCons = curCumCosCons + NTSCDec(rigaM("ec_valore"))
                        If NTSCDec(rs.Rows(0).Item("ivm_costoafin")) <> 0 Or rs.Rows(0).Item("ivm_tiporiga").ToString() = "K" Then
                            curCumProgr = curCumProgr + NTSCDec(rigaM("ec_valore"))
                        Else
                            ' Mirror of the "D" case. With the same numbers, the current share is
                            ' 50 and the new share is 4*5+20+14=54, so curCumProgr rises by 4.
                            Dim decCurrVal As Decimal = NTSCDec(rs.Rows(0).Item("ivm_quant")) - NTSCDec(rs.Rows(0).Item("ivm_quantcons"))
                            If decCurrVal > 0 Then
                                decCurrVal = decCurrVal * NTSCDec(rs.Rows(0).Item("ivm_costo")) + NTSCDec(rs.Rows(0).Item("ivm_costocons"))
                            Else
                                decCurrVal = NTSCDec(rs.Rows(0).Item("ivm_costocons"))
                            End If
                            curCumProgr = curCumProgr - decCurrVal

                            Dim decOldVal As Decimal = NTSCDec(rs.Rows(0).Item("ivm_quant")) - NTSCDec(rs.Rows(0).Item("ivm_quantcons")) - NTSCDec(rigaM("ec_quant"))
                            If decOldVal > 0 Then
                                decOldVal = decOldVal * NTSCDec(rs.Rows(0).Item("ivm_costo")) + NTSCDec(rs.Rows(0).Item("ivm_costocons")) + NTSCDec(rigaM("ec_valore"))
                            Else
                                decOldVal = NTSCDec(rs.Rows(0).Item("ivm_costocons")) + NTSCDec(rigaM("ec_valore"))
                            End If
                            curCumProgr = curCumProgr + decOldVal

                        End If
                    End If
                End If

                ' segno still holds its ipr_totfatt value, so it is set again for every row to
                ' match this loop's direction.
                If strFlImpiant = "D" Then
                    segno = "-"
                Else
                    segno = "+"
                End If

                ' SQL evaluates every SET expression on the pre-update values, so vocecons is
                ' decided on the same quantcons ± ec_quant that becomes the new quantcons. Each
                ' amount is floored at zero. Example: quantcons 3 with ec_quant 5 and "-" gives
                ' quantcons 0 and vocecons 'N'.
                strSQL = " UPDATE IMPREVMOV" & _
                         " SET     ivm_vocecons = CASE WHEN (ivm_quantcons " & segno & CDblSQL(rigaM("ec_quant")) & ") > 0 THEN 'S' ELSE 'N' END, " & _
                         "    ivm_costocons = CASE WHEN (ivm_costocons " & segno & CDblSQL(rigaM("ec_valore")) & ") > 0 THEN (ivm_costocons " & segno & CDblSQL(rigaM("ec_valore")) & ") ELSE 0 END, " & _
                         "    ivm_quantcons = CASE WHEN (ivm_quantcons " & segno & CDblSQL(rigaM("ec_quant")) & ") > 0 THEN (ivm_quantcons " & segno & CDblSQL(rigaM("ec_quant")) & ") ELSE 0 END, " & _
                         "    ivm_collicons = CASE WHEN (ivm_collicons " & segno & CDblSQL(rigaM("ec_colli")) & ") > 0 THEN (ivm_collicons  " & segno & CDblSQL(rigaM("ec_colli")) & ") ELSE 0 END, " & _
                         "    ivm_ultagg = " & CDataOraSQL(System.DateTime.Now) & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         "   AND ivm_anno = " & nAnnoProj & _
                         "   AND ivm_serie = " & CStrSQL(cSerieProj) & _
                         "   AND ivm_idproj = " & nIdProj & _
                         "   AND ivm_vers = " & nVersProj & _
                         "   AND ivm_id = " & nIdIvmid & ""
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

                '****************************************************************************
                ' CONTROLLO DEL KIT IMPIANTISTA
                '****************************************************************************
                GetRigaImprevmov(strDitta, nAnnoProj, cSerieProj, nIdProj, nVersProj, nIdIvmid, cn, rsRiga)
                ' rsRiga holds the row just updated. A non-blank ivm_flkit means the row belongs
                ' to a kit, and its parent's consumption is then updated from this row's keys.
                If rsRiga.Rows.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(NTSCStr(rsRiga.Rows(0).Item("ivm_flkit"))) Then
                    ' CONSUNTIVA IL KIT
                    ConsuntivaPadreKitProgettoImpiantisti(strDitta, nAnnoProj, cSerieProj, nIdProj, nVersProj, nIdIvmid, cn, rsRiga)
                End If
                '****************************************************************************
            Next

            ' The totals of the project whose keys were found last are written here; those of
            ' earlier projects were written when the rows moved on to another project.
            strSQL = " UPDATE IMPREVEN " & _
                     "SET ipr_totcoscons = " & CDblSQL(curCumCosCons) & _
                     ", ipr_totprogr = " & CDblSQL(curCumProgr) & _
                     ", ipr_ultagg = " & CDataOraSQL(System.DateTime.Now) & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     "   AND ipr_anno = " & nAnnoProj & _
                     "   AND ipr_serie = " & CStrSQL(cSerieProj) & _
                     "   AND ipr_idproj = " & nIdProj & _
                     "   AND ipr_vers = " & nVersProj
            ' Runs once, after the loop, on the same transaction, so its write and the row updates
            ' succeed or fail together.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn)

            ' ChiudiTrans comes before closing the connection, and True is set only after both.
            ChiudiTrans()

            cn.Close()

            CancellaConsuntivazioneProgettoImpiantisti = True

        Catch ex As Exception

            ' IsInTrans guards the rollback, so AnnullaTrans is not called when the failure
            ' happened before ApriTrans, for example inside ApriDB.
            If IsInTrans Then
                AnnullaTrans()
            End If

            ' cn is still Nothing when ApriDB itself threw, and it is closed only if it is still
            ' open.
            If cn IsNot Nothing Then
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End If

            ' The function result is never set to True on this path.
            GestErr(ex, Me, "")

        End Try

    End Function

End Class
