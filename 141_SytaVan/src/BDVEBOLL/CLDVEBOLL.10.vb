' Posts a sales document held in a DataSet (header table TESTA, lines CORPO) against installer
' project data, or reverses that posting when bDelete is set. Lines are grouped by ec_commeca, and
' each group is matched to one active IMPREVEN header. That header's IMPREVMOV line rows get their
' invoiced quantities and values moved, and its ipr_totfatt is adjusted by the group's summed
' value. A revenue row of type 'R' is then inserted, updated or undone, and the group's document
' lines are linked to, or unlinked from, their IMPREVMOV rows. All writes share one connection and
' one transaction, opened only after the early-exit checks and committed once after the last
' group.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Collections.Generic

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns True both when the work is done and when there is nothing to do.
    ''' strRigheRicavoImpianto lists IMPREVMOV ids separated by semicolons; those rows decide
    ''' whether a revenue row is updated or created, and on deletion which one is undone. ds is
    ''' passed ByRef but is only read here.
    ''' </summary>
    Public Overridable Function FatturaProgettoImpiantisti(ByVal strDitta As String, ByRef ds As DataSet, ByVal bChiamatoDaImpianto As Boolean, ByVal bDelete As Boolean, ByVal strRigheRicavoImpianto As String) As Boolean
        Dim oDb As DbConnection = Nothing
        Dim dt As New DataTable, strSql As String = "", nIDAnno As Integer = 0, strIDSerie As String = "", nIDProj As Integer = 0, nIDVers As Integer = 0, nIDRic As Integer = 0
        ' strSegno is pasted between a column and a number in the SQL text, so "+1*" yields e.g.
        ' "ivm_quantfatt +1*3" (add) while " - " subtracts. strFlkit becomes ivm_storno on an
        ' inserted revenue row.
        Dim decTestata As Decimal = -999999999, decValore As Decimal = -999999999, strSegno As String = "+1*", strFlkit As String = "N", oFatturaProgrammata As CLEGROUPBY, dtFatturaProgrammata As New DataTable
        ' dtNow is taken once so every ivm_ultagg and ipr_ultagg written by this call carries the
        ' same timestamp. dtDocsProg stays an empty table when no ids are passed, which later
        ' selects the insert path.
        Dim dtDocsProg As New DataTable, nIDRigaProgetto As Integer = 0, dtNow As DateTime = DateTime.Now

        Try
            If Not String.IsNullOrWhiteSpace(strRigheRicavoImpianto) Then
                Dim lstIdRicavo As New List(Of String)
                ' Entries that are not integers are dropped, and kept ones are rewritten from the
                ' parsed value, so "12; x;7" yields the list 12,7.
                For Each strIdRicavo As String In strRigheRicavoImpianto.Split(";"c)
                    Dim nIdRicavo As Integer
                    If Integer.TryParse(strIdRicavo.Trim(), nIdRicavo) Then lstIdRicavo.Add(nIdRicavo.ToString())
                Next
                ' Keeps the IN list syntactically valid when nothing parsed; id 0 then matches
                ' only a row whose ivm_id is 0.
                If lstIdRicavo.Count = 0 Then lstIdRicavo.Add("0")

                strSql = " SELECT * FROM IMPREVMOV " & _
                         " WHERE codditt = " & CStrSQL(strDitta) & _
                         "   AND ivm_id IN( " & String.Join(",", lstIdRicavo) & ")"

                dtDocsProg = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            ' On deletion the first listed row is the revenue row to undo; with no listed rows
            ' nIDRigaProgetto stays 0.
            If bDelete AndAlso dtDocsProg.Rows.Count > 0 Then nIDRigaProgetto = NTSCInt(dtDocsProg.Rows(0).Item("ivm_id"))

            ' Sign table: invoicing a normal document adds ("+1*", storno N); invoicing a type "N"
            ' document subtracts (" - ", storno S); deleting a normal document subtracts; deleting
            ' a type "N" document adds back (" + "). Deletion thus reverses the sign the matching
            ' invoice used.
            If Not bDelete AndAlso NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")) = "N" Then
                strSegno = " - "
                strFlkit = "S"
            Else
                If bDelete Then
                    strSegno = " - "
                    strFlkit = "S"
                    If NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")) = "N" Then
                        strSegno = " + "
                        strFlkit = "N"
                    End If
                End If
            End If

            'Estraggo la tabtpbf in modo da controllare se il tipo di bolla è prestazione di servizio
            strSql = "SELECT tb_prestserv " & _
                     "FROM tabtpbf " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_codtpbf = " & NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_tipobf"))
            dt = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' Only a tb_prestserv of exactly "S" or "N" lets the posting continue; a missing
            ' tabtpbf row or any other value ends with True and no writes.
            If dt.Rows.Count = 0 OrElse (NTSCStr(dt.Rows(0).Item("tb_prestserv")) <> "S" AndAlso NTSCStr(dt.Rows(0).Item("tb_prestserv")) <> "N") Then Return True

            'Recupero solo le commesse evase
            oFatturaProgrammata = New CLEGROUPBY()
            ' Yields one row per ec_commeca with the summed ec_valore, read back below as
            ' ec_valore; lines with ec_commeca 0 are ignored. E.g. lines (7, 100), (7, 50), (0,
            ' 20) give a single group 7 with 150.
            oFatturaProgrammata.NTSGroupBy(ds.Tables("CORPO"), dtFatturaProgrammata, "ec_commeca, SUM(ec_valore)", "ec_commeca <> 0", "ec_commeca")

            ' This return comes before ApriDB, so no connection or transaction is opened when no
            ' line carries a project order.
            If dtFatturaProgrammata.Rows.Count = 0 Then Return True

            oDb = ApriDB(DBTIPO.DBAZI)

            ' Every Execute below passes oDb, so the statements of all groups commit or roll back
            ' together.
            ApriTrans(oDb)

            For Each drFatturaProgrammata As DataRow In dtFatturaProgrammata.Rows

                ' Refills dt with the IMPREVEN headers for this ec_commeca. dt is overwritten
                ' again by ValCodiceDb further down, so the header values must be copied out here
                ' first.
                Call GetImprevenDaCommeca(strDitta, NTSCInt(drFatturaProgrammata("ec_commeca")), dt, oDb)

                ' A group is skipped unless exactly one header has status 'A'; zero or several
                ' matches leave that order untouched.
                If dt.Select("ipr_status = 'A'").Length <> 1 Then Continue For

                ' These four values form the key shared by every IMPREVEN and IMPREVMOV statement
                ' of this group.
                With dt.Select("ipr_status = 'A'")(0)

                    nIDAnno = NTSCInt(.Item("ipr_anno"))
                    strIDSerie = NTSCStr(.Item("ipr_serie"))
                    nIDProj = NTSCInt(.Item("ipr_idproj"))
                    nIDVers = NTSCInt(.Item("ipr_vers"))

                End With

                For Each dr As DataRow In ds.Tables("CORPO").Rows

                    ' Only lines already tied to an IMPREVMOV row through ec_ivmid, and belonging
                    ' to this same order, move invoiced amounts.
                    If NTSCInt(dr.Item("ec_ivmid")) = 0 Then Continue For
                    If NTSCInt(drFatturaProgrammata("ec_commeca")) <> NTSCInt(dr.Item("ec_commeca")) Then Continue For

                    ' nIDRic is not reset between groups, so after this loop it holds the last
                    ' linked id seen so far; the nonzero check before GoTo cerco reads it.
                    nIDRic = NTSCInt(dr.Item("ec_ivmid"))

                    ' For a line with ec_flkit 'A', the value posted is the sum of ec_valore over
                    ' lines whose ec_ktriga equals its ec_riga, and only ivm_valorefatt changes.
                    ' E.g. component lines worth 40 and 60 post 100.
                    If NTSCStr(dr.Item("ec_flkit")) = "A" Then

                        Dim decValoreKIT As Decimal = 0

                        For Each drKIT As DataRow In ds.Tables("CORPO").Select("ec_ktriga = " & NTSCStr(dr.Item("ec_riga")))
                            decValoreKIT += NTSCDec(drKIT.Item("ec_valore"))
                        Next
                        ' Each CASE floors the running total at zero: with ivm_valorefatt 80 and
                        ' strSegno " - ", removing 100 gives -20, so 0 is stored.
                        strSql = " UPDATE IMPREVMOV SET " & _
                                 "    ivm_vocefatt = " & CStrSQL(IIf(Not bDelete, "S", "N").ToString()) & ", " & _
                                 "    ivm_valorefatt = CASE WHEN (ivm_valorefatt " & strSegno & CDblSQL(decValoreKIT) & ") > 0 THEN (ivm_valorefatt " & strSegno & CDblSQL(decValoreKIT) & ") ELSE 0 END, " & _
                                 "    ivm_ultagg = " & CDataOraSQL(dtNow) & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND ivm_anno = " & nIDAnno & _
                                 " AND ivm_serie = " & CStrSQL(strIDSerie) & _
                                 " AND ivm_idproj = " & nIDProj & _
                                 " AND ivm_vers = " & nIDVers & _
                                 " AND ivm_id = " & nIDRic
                        Call Execute(strSql, DBTIPO.DBAZI, oDb)
                    Else
                        ' Other lines move quantity, colli and value by the line's own figures,
                        ' each floored at zero the same way.
                        strSql = " UPDATE IMPREVMOV SET " & _
                                 "    ivm_vocefatt = " & CStrSQL(IIf(Not bDelete, "S", "N").ToString()) & ", " & _
                                 "    ivm_quantfatt = CASE WHEN (ivm_quantfatt " & strSegno & CDblSQL(dr.Item("ec_quant")) & ") > 0 THEN (ivm_quantfatt " & strSegno & CDblSQL(dr.Item("ec_quant")) & ") ELSE 0 END, " & _
                                 "    ivm_collifatt = CASE WHEN (ivm_collifatt " & strSegno & CDblSQL(dr.Item("ec_colli")) & ") > 0 THEN (ivm_collifatt " & strSegno & CDblSQL(dr.Item("ec_colli")) & ") ELSE 0 END, " & _
                                 "    ivm_valorefatt = CASE WHEN (ivm_valorefatt " & strSegno & CDblSQL(dr.Item("ec_valore")) & ") > 0 THEN (ivm_valorefatt " & strSegno & CDblSQL(dr.Item("ec_valore")) & ") ELSE 0 END, " & _
                                 " ivm_ultagg = " & CDataOraSQL(dtNow) & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND ivm_anno = " & nIDAnno & _
                                 " AND ivm_serie = " & CStrSQL(strIDSerie) & _
                                 " AND ivm_idproj = " & nIDProj & _
                                 " AND ivm_vers = " & nIDVers & _
                                 " AND ivm_id = " & nIDRic
                        Call Execute(strSql, DBTIPO.DBAZI, oDb)
                    End If

                Next

                ' The group total drives both the header total and the revenue row amount.
                decTestata = NTSCDec(drFatturaProgrammata("ec_valore"))

                ' Unlike the line columns, ipr_totfatt is not floored, so it can drop below zero.
                strSql = " UPDATE IMPREVEN SET ipr_totfatt = ipr_totfatt " & strSegno & CDblSQL(decTestata) & ", ipr_ultagg = " & CDataOraSQL(dtNow) & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND ipr_anno = " & nIDAnno & _
                             " AND ipr_serie = " & CStrSQL(strIDSerie) & _
                             " AND ipr_idproj = " & nIDProj & _
                             " AND ipr_vers = " & nIDVers
                Call Execute(strSql, DBTIPO.DBAZI, oDb)

                ' These values, taken from the document header, fill the document link columns and
                ' the description of the revenue row.
                Dim strTipoDocKit As String = "", nAnnoKit As Integer = 0, strSerieKit As String = "", nNumKit As Integer = 0, strDataKit As String = "", strDescrKit As String = ""

                With ds.Tables("TESTA").Rows(0)
                    strTipoDocKit = NTSCStr(.Item("et_tipork"))
                    nAnnoKit = NTSCInt(.Item("et_anno"))
                    strSerieKit = NTSCStr(.Item("et_serie"))
                    nNumKit = NTSCInt(.Item("et_numdoc"))
                    strDataKit = NTSCStr(.Item("et_datdoc"))
                    strDescrKit = NTSCStr(.Item("xx_tipobf")) & " numero: " & NTSCInt(.Item("et_numdoc")) & _
                                  ", serie: " & NTSCStr(.Item("et_serie")) & ", anno: " & NTSCInt(.Item("et_anno"))
                End With

                If Not bDelete Then
                    If dtDocsProg.Rows.Count = 0 Then
' Reached either directly when no rows were listed, or by GoTo from the update branch when none of
' the listed rows is of type S or D.
cerco:
                        ' A fresh ivm_id is taken on oDb, inside the open transaction.
                        nIDRigaProgetto = GetIDRigaProgetto(oDb)
                        ' ivm_ordin is computed in the same statement as the highest ordin among
                        ' 'R' rows of this project version plus 10, or 10 when there are none,
                        ' e.g. existing 10 and 30 give 40. ivm_costocons becomes the signed group
                        ' total, such as "+1*150" or " - 150", with no flooring here.
                        strSql = " INSERT INTO IMPREVMOV " & _
                                 " (codditt, ivm_anno, ivm_serie, ivm_idproj, ivm_vers, ivm_id, ivm_ordin, " & _
                                 " ivm_tiporiga, ivm_descr, ivm_vocefatt, ivm_costocons, ivm_datric, ivm_mmtipork, ivm_mmanno, ivm_mmserie, ivm_mmnumdoc, ivm_tipofatt, ivm_storno, ivm_commeca) " & _
                                 " VALUES " & _
                                 " (" & CStrSQL(strDitta) & "," & _
                                 nIDAnno & "," & _
                                 CStrSQL(strIDSerie) & "," & _
                                 nIDProj & "," & _
                                 nIDVers & "," & _
                                 nIDRigaProgetto & ", ( " &
                                 "SELECT COALESCE(MAX(ivm_ordin)+10, 10) AS ivm_ordin " & _
                                 "FROM IMPREVMOV " & _
                                 "WHERE codditt = " & CStrSQL(strDitta) & _
                                      " AND ivm_anno = " & nIDAnno & _
                                      " AND ivm_serie = " & CStrSQL(strIDSerie) & _
                                      " AND ivm_idproj = " & nIDProj & _
                                      " AND ivm_vers = " & nIDVers & _
                                      " AND ivm_tiporiga = 'R')," & _
                                 "'R'," & CStrSQL(strDescrKit) & ",'S'," & strSegno & CDblSQL(decTestata) & "," & _
                                 CDataSQL(strDataKit) & "," & CStrSQL(strTipoDocKit) & "," & nAnnoKit & "," & CStrSQL(strSerieKit) & "," & nNumKit & ",'S'," & CStrSQL(strFlkit) & "," & NTSCInt(drFatturaProgrammata("ec_commeca")) & ")"
                        Call Execute(strSql, DBTIPO.DBAZI, oDb)
                    Else
                        For Each drDoc As DataRow In dtDocsProg.Rows

                            ' In SQL, the expressions of a SET list see the row's values from
                            ' before the update, so the test on ivm_vocefatt = 'S' reads the old
                            ' flag although this statement sets it. Rows of type 'A' already
                            ' invoiced keep their link, cost and description and get accevaso 'S'.
                            ' Type 'S' rows have their cost replaced by the floored signed total,
                            ' and other rows add to theirs, floored at zero.
                            strSql = " UPDATE IMPREVMOV SET " & vbCrLf & _
                                     "        ivm_mmtipork = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN ivm_mmtipork ELSE " & CStrSQL(strTipoDocKit) & " END), " & vbCrLf & _
                                     "        ivm_mmanno = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN ivm_mmanno ELSE " & nAnnoKit & " END), " & vbCrLf & _
                                     "        ivm_mmserie = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN ivm_mmserie ELSE " & CStrSQL(strSerieKit) & " END), " & vbCrLf & _
                                     "        ivm_mmnumdoc = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN ivm_mmnumdoc ELSE " & nNumKit & " END), " & vbCrLf & _
                                     "        ivm_costocons = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN ivm_costocons " & vbCrLf & _
                                     "                         WHEN ivm_tipofatt = 'S' THEN (CASE WHEN (" & strSegno & CDblSQL(decTestata) & ") > 0 THEN (" & strSegno & CDblSQL(decTestata) & ") ELSE 0 END) " & vbCrLf & _
                                     "                         ELSE (CASE WHEN (ivm_costocons " & strSegno & CDblSQL(decTestata) & ") > 0 THEN (ivm_costocons " & strSegno & CDblSQL(decTestata) & ") ELSE 0 END) " & vbCrLf & _
                                     "                         END), " & vbCrLf & _
                                     "        ivm_vocefatt = 'S', ivm_datric = " & CDataSQL(strDataKit) & ", " & vbCrLf & _
                                     "        ivm_accevaso = (CASE WHEN ivm_tipofatt = 'A' AND ivm_vocefatt = 'S' THEN 'S' ELSE ivm_accevaso END), " & vbCrLf & _
                                     "        ivm_descr = (CASE WHEN ivm_tipofatt = 'A' THEN ivm_descr ELSE " & CStrSQL(strDescrKit) & " END), " & vbCrLf & _
                                     "        ivm_storno = " & CStrSQL(IIf(strTipoDocKit = "N", "S", "N").ToString()) & vbCrLf & _
                                     " WHERE codditt = " & CStrSQL(strDitta) & vbCrLf & _
                                     "   AND ivm_anno = " & nIDAnno & vbCrLf & _
                                     "   AND ivm_serie = " & CStrSQL(strIDSerie) & vbCrLf & _
                                     "   AND ivm_idproj = " & nIDProj & vbCrLf & _
                                     "   AND ivm_vers = " & nIDVers & vbCrLf & _
                                     "   AND ivm_id = " & NTSCInt(drDoc.Item("ivm_id"))
                            Call Execute(strSql, DBTIPO.DBAZI, oDb)

                            ' The last listed row of type S or D becomes the revenue row that
                            ' document lines are linked to below.
                            If NTSCStr(drDoc.Item("ivm_tipofatt")) = "S" OrElse NTSCStr(drDoc.Item("ivm_tipofatt")) = "D" Then
                                nIDRigaProgetto = NTSCInt(drDoc.Item("ivm_id"))
                            End If

                        Next

                        ' When lines were linked but no listed row is of type S or D, control
                        ' jumps back to the insert to create a new revenue row.
                        If nIDRic <> 0 AndAlso nIDRigaProgetto = 0 Then GoTo cerco

                    End If
                Else
                    ' Undoing a type "N" document removes its revenue row outright, while other
                    ' documents have the row cleared and its cost reduced. With nIDRigaProgetto 0
                    ' both statements target ivm_id 0.
                    If NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")) = "N" Then
                        strSql = " DELETE FROM IMPREVMOV " & vbCrLf & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & vbCrLf & _
                                 "   AND ivm_anno = " & nIDAnno & vbCrLf & _
                                 "   AND ivm_serie = " & CStrSQL(strIDSerie) & vbCrLf & _
                                 "   AND ivm_idproj = " & nIDProj & vbCrLf & _
                                 "   AND ivm_vers = " & nIDVers & vbCrLf & _
                                 "   AND ivm_id = " & nIDRigaProgetto
                        Call Execute(strSql, DBTIPO.DBAZI, oDb)
                    Else
                        ' The link columns are blanked with ' ' and 0, all flags go back to 'N',
                        ' and a type 'S' row gets its default description back.
                        strSql = " UPDATE IMPREVMOV SET " & vbCrLf & _
                                 "    ivm_mmtipork = ' ', ivm_mmanno = 0, ivm_mmserie = ' ', ivm_mmnumdoc = 0, " & vbCrLf & _
                                 "    ivm_costocons = CASE WHEN (ivm_costocons " & strSegno & CDblSQL(decTestata) & ") > 0 THEN (ivm_costocons " & strSegno & CDblSQL(decTestata) & ") ELSE 0 END, " & vbCrLf & _
                                 "    ivm_vocefatt = 'N', ivm_accevaso = 'N', ivm_storno = 'N', " & vbCrLf & _
                                 "    ivm_descr = (CASE WHEN ivm_tipofatt = 'S' THEN 'Stato avanzamento lavori' ELSE ivm_descr END) " & vbCrLf & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & vbCrLf & _
                                 "   AND ivm_anno = " & nIDAnno & vbCrLf & _
                                 "   AND ivm_serie = " & CStrSQL(strIDSerie) & vbCrLf & _
                                 "   AND ivm_idproj = " & nIDProj & vbCrLf & _
                                 "   AND ivm_vers = " & nIDVers & vbCrLf & _
                                 "   AND ivm_id = " & nIDRigaProgetto
                        Call Execute(strSql, DBTIPO.DBAZI, oDb)

                    End If
                End If

                ' Second pass over the same order's lines, this time linking each line's IMPREVMOV
                ' row to the document.
                For Each dr As DataRow In ds.Tables("CORPO").Rows
                    If NTSCInt(drFatturaProgrammata("ec_commeca")) <> NTSCInt(dr.Item("ec_commeca")) Then Continue For

                    Dim strTipoDoc As String = ""
                    ' The causale lookup in TABCAUM refills dt, and dt.Rows(0) is read right
                    ' after, so a matching row is needed. Lines whose causale has a nonblank
                    ' tb_flimpiant are skipped.
                    ValCodiceDb(NTSCStr(dr.Item("ec_causale")), strDitta, "TABCAUM", "N", strTipoDoc, dt, "", "", "")
                    If Not String.IsNullOrWhiteSpace(NTSCStr(dt.Rows(0).Item("tb_flimpiant"))) Then Continue For

                    ' A line that refers to an earlier document (ec_acanno set) but to no
                    ' IMPREVMOV row marks every IMPREVMOV row of this project version pointing at
                    ' that document as accevaso: 'S' when invoicing, 'N' when deleting.
                    If NTSCInt(dr.Item("ec_acanno")) <> 0 AndAlso NTSCInt(dr.Item("ec_ivmid")) = 0 Then
                        strSql = String.Format(" UPDATE IMPREVMOV SET ivm_accevaso = {0}, ivm_ultagg = {1}
                        WHERE codditt = {2}
                          AND ivm_anno = {3}
                          AND ivm_serie = {4}
                          AND ivm_idproj = {5} 
                          AND ivm_vers = {6}
                          AND ivm_mmtipork = {7}
                          AND ivm_mmanno = {8}
                          AND ivm_mmserie = {9}
                          AND ivm_mmnumdoc = {10} ", CStrSQL(IIf(Not bDelete, "S", "N").ToString()), CDataOraSQL(dtNow), CStrSQL(strDitta), nIDAnno, CStrSQL(strIDSerie), nIDProj, _
                             nIDVers, CStrSQL(dr.Item("ec_actipo")), NTSCInt(dr.Item("ec_acanno")), CStrSQL(dr.Item("ec_acserie")), NTSCInt(dr.Item("ec_acnum")))

                        Call Execute(strSql, DBTIPO.DBAZI, oDb)
                    End If

                    If NTSCInt(dr.Item("ec_ivmid")) = 0 Then Continue For
                    nIDRic = NTSCInt(dr.Item("ec_ivmid"))

                    ' On deletion these stay blank or zero, so the update below unlinks the row:
                    ' mm columns become ' ' and 0, ivm_idric becomes 0 and vocefatt becomes 'N'.
                    strTipoDocKit = " "
                    nAnnoKit = 0
                    strSerieKit = " "
                    nNumKit = 0
                    Dim nRiga As Integer = 0
                    If Not bDelete Then
                        With ds.Tables("TESTA").Rows(0)
                            strTipoDocKit = NTSCStr(.Item("et_tipork"))
                            nAnnoKit = NTSCInt(.Item("et_anno"))
                            strSerieKit = NTSCStr(.Item("et_serie"))
                            nNumKit = NTSCInt(.Item("et_numdoc"))
                            nRiga = NTSCInt(dr.Item("ec_riga"))
                        End With
                    End If

                    ' When invoicing, the row points at this document and line (ec_riga), and
                    ' through ivm_idric at the revenue row chosen or created above.
                    strSql = " UPDATE IMPREVMOV SET " & vbCrLf & _
                             "        ivm_mmtipork = " & CStrSQL(strTipoDocKit) & ", " & vbCrLf & _
                             "        ivm_mmanno = " & nAnnoKit & ", " & vbCrLf & _
                             "        ivm_mmserie = " & CStrSQL(strSerieKit) & ", " & vbCrLf & _
                             "        ivm_mmnumdoc = " & nNumKit & ", " & vbCrLf & _
                             "        ivm_mmriga = " & nRiga & ", " & vbCrLf & _
                             "        ivm_idric = " & If(Not bDelete, nIDRigaProgetto, 0) & ", " & vbCrLf & _
                             "        ivm_commeca = " & NTSCInt(dr.Item("ec_commeca")) & ", " & vbCrLf & _
                             "        ivm_vocefatt = " & CStrSQL(If(Not bDelete, "S", "N")) & vbCrLf & _
                             " WHERE codditt = " & CStrSQL(strDitta) & vbCrLf & _
                             "   AND ivm_anno = " & nIDAnno & vbCrLf & _
                             "   AND ivm_serie = " & CStrSQL(strIDSerie) & vbCrLf & _
                             "   AND ivm_idproj = " & nIDProj & vbCrLf & _
                             "   AND ivm_vers = " & nIDVers & vbCrLf & _
                             "   AND ivm_id = " & NTSCInt(nIDRic)
                    Call Execute(strSql, DBTIPO.DBAZI, oDb)

                Next

                ' Updates the header's last-change time even when no line of the group changed
                ' anything.
                strSql = " UPDATE IMPREVEN SET ipr_ultagg = " & CDataOraSQL(dtNow) & _
                        "   WHERE codditt = " & CStrSQL(strDitta) & _
                        "     AND ipr_anno = " & nIDAnno & _
                        "     AND ipr_serie = " & CStrSQL(strIDSerie) & _
                        "     AND ipr_idproj = " & nIDProj & _
                        "     AND ipr_vers = " & nIDVers
                Call Execute(strSql, DBTIPO.DBAZI, oDb)
            Next

            ' The commit happens once, after every group.
            ChiudiTrans()

            oDb.Close()

            Return True

        Catch ex As Exception
            ' If GestErr returns instead of throwing, control leaves the Try without a Return and
            ' the function yields False.
            GestErr(ex, Me, "")
        Finally
            ' AnnullaTrans runs whenever IsInTrans is set on exit, which covers an exception
            ' thrown before ChiudiTrans.
            If IsInTrans Then AnnullaTrans()
            ' The early returns before ApriDB leave oDb as Nothing, hence the null check.
            If oDb IsNot Nothing AndAlso oDb.State = ConnectionState.Open Then oDb.Close()
        End Try

    End Function

End Class
