' Posts the consumption recorded by a goods document onto active installer projects (IMPREVEN
' header, IMPREVMOV movements). For each body line whose causale has a non-blank tb_flimpiant, it
' finds the project movement, either by the line's ec_ivmid or by its commessa's 'K' row. It then
' writes a detail row to IMESEC or IMDISTRC, updates the movement's consumed quantity and cost,
' and passes kit parents on to ConsuntivaPadreKitProgettoImpiantisti. The project totals
' ipr_totcoscons and ipr_totprogr are carried in two running decimals across lines.
' ScriviTotaliSeCambiaProgetto writes and resets them when a line belongs to a different project
' from the one before, and the main method writes the last project's totals after the loop.
Option Strict Off
Option Explicit On

Imports MGDAL
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU
    ''' <summary>
    ''' Returns True both when the document needs no project posting and when posting completes; all
    ''' reads and writes go through the single connection adoCn opened below, inside the transaction
    ''' started right after it.
    ''' </summary>
    Public Overridable Function ConsuntivaProgettoImpiantisti(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Dim adoCn As DbConnection = Nothing
        Dim rsImprevmov As New DataTable
        Dim rs2 As New DataTable
        Dim strSQL As String = ""
        ' Holds the current line's tb_flimpiant: "D" makes the line add to consumed quantities and
        ' costs, any other non-blank value makes it subtract, and blank skips the line.
        Dim flImpiant As String = ""
        ' Becomes "S" or "N" from tabtpbf; it decides whether the line's quantity and price go
        ' into the operator columns ("S") or the material columns ("N") of the detail row.
        Dim strTipoPrestServ As String = ""
        ' Together with the next three fields, holds the key (anno, serie, idproj, vers) of the
        ' project the previous line was posted to. ScriviTotaliSeCambiaProgetto compares this key
        ' with each newly found project.
        Dim intIpr_Anno As Integer = 0
        Dim strIpr_Serie As String = ""
        Dim intIpr_IdProj As Integer = 0
        Dim intIpr_Vers As Integer = 0
        Dim intIvm_Num As Integer = 0
        ' -999999999 marks a total as not loaded yet. The totals are seeded from the project row
        ' found and then accumulated over that project's lines; when the project changes, the
        ' previous project's totals are written first. The final IMPREVEN update runs
        ' only if one was loaded.
        Dim totCosto As Decimal = -999999999
        Dim totCostoProgr As Decimal = -999999999

        Try
            adoCn = Me.ApriDB(CLE__APP.DBTIPO.DBAZI)
            Me.ApriTrans(adoCn)
            Dim listaCause As String = ""

            ' Collects every body line's causale into an unquoted comma list for the IN clause
            ' below; for example, causali 5 and 12 give "5, 12, " and then "5, 12" once the
            ' trailing separator is cut.
            For Each r As DataRow In ds.Tables("CORPO").Rows()
                listaCause = listaCause & NTSCInt(r("ec_causale")) & ", "
            Next
            If listaCause <> "" Then
                listaCause = listaCause.Substring(0, listaCause.Length - 2)
            End If
            ' Controllo se esistono causali che prevedono il collegamento ai progetti impiantisti
            strSQL = "SELECT ISNULL(RTRIM(LTRIM(tb_flimpiant)), '') as tb_flimpiant FROM tabcaum WHERE tb_codcaum IN (" & listaCause & ")"
            rs2 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
            ' Returns early when none of the document's causali has a non-blank tb_flimpiant, so
            ' documents unrelated to projects cost only this one query; the transaction is closed
            ' before leaving.
            If rs2.Rows.Count = 0 OrElse rs2.Select("tb_flimpiant <> ''").Length = 0 Then
                Me.ChiudiTrans()
                adoCn.Close()
                Return True
            End If

            ' Estrazione tipo prestazione di servizio dal tipo di buono fornitore
            strTipoPrestServ = ""
            strSQL = "SELECT tb_prestserv FROM tabtpbf WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codtpbf = " & ds.Tables("TESTA").Rows(0)("et_tipobf").ToString
            rs2 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
            ' Only the values "S" and "N" select a column layout for the detail rows, so a missing
            ' type row or any other value ends the method with nothing posted.
            If rs2.Rows.Count = 0 OrElse (rs2.Rows(0)("tb_prestserv").ToString <> "S" And rs2.Rows(0)("tb_prestserv").ToString <> "N") Then
                Me.ChiudiTrans()
                adoCn.Close()
                Return True
            End If
            strTipoPrestServ = rs2.Rows(0)("tb_prestserv").ToString

            For Each rigaCORPO As DataRow In ds.Tables("CORPO").Rows()
                ' se la causale non prevede il collegamento ai progetti impiantisti, non procedo
                Me.ValCodiceDb(NTSCStr(rigaCORPO("ec_causale")), strDitta, "TABCAUM", "N", "", rs2, "", "", "")
                ' rs2 is read after ValCodiceDb to take this line's causale flag from TABCAUM.
                If rs2.Rows.Count > 0 Then flImpiant = rs2.Rows(0)("tb_flimpiant").ToString
                If flImpiant.Trim = "" Then
                    Continue For
                End If

                ' A non-zero ec_ivmid points straight at a movement id; otherwise the else branch
                ' locates the movement through the line's commessa.
                If NTSCInt(rigaCORPO("ec_ivmid")) <> 0 Then
                    strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ipr_totcoscons, ipr_totprogr " &
                                            " FROM impreven " &
                                            " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND " &
                                            "ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " &
                                            " WHERE ipr_status = 'A' AND ivm_id = " & rigaCORPO("ec_ivmid").ToString()
                    rs2 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
                    If rs2.Rows.Count > 0 Then
                        ' Must run before the key fields are overwritten just below, because it
                        ' compares the previous key with this row's project to decide whether the
                        ' old totals must be written first.
                        ScriviTotaliSeCambiaProgetto(strDitta, rs2, intIpr_Anno, strIpr_Serie, intIpr_IdProj, intIpr_Vers, totCosto, totCostoProgr, adoCn)
                        intIpr_Anno = NTSCInt(rs2.Rows(0)("ipr_anno"))
                        strIpr_Serie = rs2.Rows(0)("ipr_serie").ToString
                        intIpr_IdProj = NTSCInt(rs2.Rows(0)("ipr_idproj"))
                        intIpr_Vers = NTSCInt(rs2.Rows(0)("ipr_vers"))
                        intIvm_Num = NTSCInt(rigaCORPO("ec_ivmid"))
                        ' The total is seeded once per project, so later lines add to the running
                        ' total instead of re-reading the stored one.
                        If totCosto = -999999999 Then totCosto = NTSCDec(rs2.Rows(0)("ipr_totcoscons"))
                        If totCostoProgr = -999999999 Then totCostoProgr = NTSCDec(rs2.Rows(0)("ipr_totprogr"))


                        ' Inserimento in IMESEC
                        strSQL = " INSERT INTO IMESEC (codditt,ies_anno,ies_serie,ies_idproj,ies_vers,ies_ivmid,ies_terzi,ies_idcanno,ies_idcserie, " &
                                                 " ies_idcidproj,ies_idcvers,ies_idcivmid,ies_idcprogr,ies_mmtipork,ies_mmanno,ies_mmserie,ies_mmnumdoc, " &
                                                 " ies_mmriga,ies_accodattc,ies_datcons,ies_oggetto,ies_segno,ies_qtamat,ies_costomat,ies_codcope,ies_qtaope, " &
                                                 " ies_costoope,ies_totriga,ies_note,ies_ultagg,ies_opnome) " &
                                 "VALUES (" & CStrSQL(strDitta) & "," & intIpr_Anno & "," & CStrSQL(strIpr_Serie) & "," & intIpr_IdProj & "," &
                                                intIpr_Vers & "," & intIvm_Num & " ,'N',0,' ',0,0,NULL,NULL," & CStrSQL(rigaCORPO("ec_tipork")) & "," &
                                                NTSCInt(rigaCORPO("ec_anno")) & "," & CStrSQL(rigaCORPO("ec_serie")) & "," & NTSCInt(rigaCORPO("ec_numdoc")) & "," &
                                                NTSCInt(rigaCORPO("ec_riga")) & ",0," & CDataSQL(DateTime.Now.Date) & ",'Articolo: " & NTSCStr(rigaCORPO("ec_codart")).Replace("'", "''") &
                                                " " & NTSCStr(rigaCORPO("ec_descr")).Replace("'", "''") & " - Da documento: " & NTSCStr(rigaCORPO("ec_tipork")) & "/" &
                                                NTSCInt(rigaCORPO("ec_anno")) & "/" & NTSCStr(rigaCORPO("ec_serie")) & "/" & NTSCInt(rigaCORPO("ec_numdoc")) & "/" &
                                                NTSCInt(rigaCORPO("ec_riga")) & "'," & CStrSQL(flImpiant) & ","

                        ' With "S" the values fill ies_qtamat, ies_costomat and ies_codcope with 0
                        ' and put quantity, price and value in ies_qtaope, ies_costoope and
                        ' ies_totriga. With "N" quantity and price go to the material columns and
                        ' the operator columns get 0. In both cases the quantity is ec_colli when
                        ' ec_umprz is "S" and ec_quant otherwise.
                        If strTipoPrestServ = "S" Then
                            strSQL = strSQL & "0,0,0," & IIf(NTSCStr(rigaCORPO("ec_umprz")) = "S", CDblSQL(rigaCORPO("ec_colli")),
                                                        CDblSQL(rigaCORPO("ec_quant"))).ToString & "," & CDblSQL(rigaCORPO("ec_prezzo")) & "," & CDblSQL(rigaCORPO("ec_valore")) & "," &
                                                        CStrSQL(rigaCORPO("ec_note")) & "," & CDataOraSQL(DateTime.Now) & "," & CStrSQL(oApp.User.Nome) & ") "
                        Else
                            strSQL = strSQL & IIf(NTSCStr(rigaCORPO("ec_umprz")) = "S", CDblSQL(rigaCORPO("ec_colli")),
                                                        CDblSQL(rigaCORPO("ec_quant"))).ToString & "," & CDblSQL(rigaCORPO("ec_prezzo")) & ",0,0,0," & CDblSQL(rigaCORPO("ec_valore")) & "," &
                                                        CStrSQL(rigaCORPO("ec_note")) & "," & CDataOraSQL(DateTime.Now) & "," & CStrSQL(oApp.User.Nome) & ") "
                        End If

                        ' Writes the detail row first; the IMPREVMOV update that follows links the
                        ' movement back to this document's header and line and sets ivm_vocecons
                        ' to 'S'.
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)

                        ' Aggiornamento di IMPREVMOV
                        strSQL = " UPDATE IMPREVMOV SET " &
                                        "         ivm_mmtiporkc = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_tipork")) & ", " &
                                        "         ivm_mmannoc = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")) & ", " &
                                        "         ivm_mmseriec = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie")) & ", " &
                                        "         ivm_mmnumdocc = " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")) & ", " &
                                        "         ivm_mmrigac = " & NTSCInt(rigaCORPO("ec_riga")) & ", " &
                                        "         ivm_vocecons = 'S', " &
                                        "         ivm_ultagg = " & CDataOraSQL(DateTime.Now.ToString()) & " " &
                                "WHERE codditt = " & CStrSQL(strDitta) & vbCrLf &
                                "   AND ivm_anno = " & intIpr_Anno & vbCrLf &
                                "   AND ivm_serie = " & CStrSQL(strIpr_Serie) & vbCrLf &
                                "   AND ivm_idproj = " & intIpr_IdProj & vbCrLf &
                                "   AND ivm_vers = " & intIpr_Vers & vbCrLf &
                                "   AND ivm_id = " & intIvm_Num
                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)

                    End If
                Else
                    ' With no movement id, the line is matched to a kit-type ('K') movement of an
                    ' active project for the same commessa; when several rows match, the first row
                    ' returned is used.
                    strSQL = " SELECT ipr_anno, ipr_serie, ipr_idproj, ipr_vers, ivm_id, ipr_totcoscons, ipr_totprogr " &
                                            " FROM impreven " &
                                            " INNER JOIN imprevmov ON (impreven.codditt = imprevmov.codditt AND ipr_anno = ivm_anno AND " &
                                            "ipr_serie = ivm_serie AND ipr_idproj = ivm_idproj AND ipr_vers = ivm_vers) " &
                                            " WHERE impreven.codditt = " & CStrSQL(strDitta) & " AND ipr_status = 'A' AND ivm_commeca = " & rigaCORPO("ec_commeca").ToString() &
                                            " AND ivm_tiporiga = 'K'"
                    rs2 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
                    If rs2.Rows.Count > 0 Then
                        ScriviTotaliSeCambiaProgetto(strDitta, rs2, intIpr_Anno, strIpr_Serie, intIpr_IdProj, intIpr_Vers, totCosto, totCostoProgr, adoCn)
                        intIpr_Anno = NTSCInt(rs2.Rows(0)("ipr_anno"))
                        strIpr_Serie = rs2.Rows(0)("ipr_serie").ToString
                        intIpr_IdProj = NTSCInt(rs2.Rows(0)("ipr_idproj"))
                        intIpr_Vers = NTSCInt(rs2.Rows(0)("ipr_vers"))
                        ' The movement id comes from the query result here, whereas the other
                        ' branch takes it from ec_ivmid.
                        intIvm_Num = NTSCInt(rs2.Rows(0)("ivm_id"))
                        If totCosto = -999999999 Then totCosto = NTSCDec(rs2.Rows(0)("ipr_totcoscons"))
                        If totCostoProgr = -999999999 Then totCostoProgr = NTSCDec(rs2.Rows(0)("ipr_totprogr"))

                        ' Inserimento in IMDISTRC
                        strSQL = " INSERT INTO IMDISTRC (codditt,idc_anno,idc_serie,idc_idproj,idc_vers,idc_ivmid,idc_terzi,idc_mmtipork,idc_mmanno, " &
                                " idc_mmserie,idc_mmnumdoc,idc_mmriga,idc_accodattc,idc_datcons,idc_oggetto,idc_note,idc_segno,idc_qtamat, " &
                                " idc_costomat,idc_codcope,idc_qtaope,idc_costoope,idc_totriga,idc_cons,idc_ultagg,idc_opnome) VALUES (" &
                                " " & CStrSQL(strDitta) & "," & intIpr_Anno.ToString() & "," & CStrSQL(strIpr_Serie) & "," & intIpr_IdProj.ToString() & "," &
                                intIpr_Vers.ToString() & "," & intIvm_Num.ToString() & " ,'N'," & CStrSQL(rigaCORPO("ec_tipork").ToString()) & "," &
                                rigaCORPO("ec_anno").ToString() & "," & CStrSQL(rigaCORPO("ec_serie").ToString()) & "," &
                                rigaCORPO("ec_numdoc").ToString() & "," & rigaCORPO("ec_riga").ToString() & ",0," & CDataSQL(DateTime.Now.Date) & ",'Articolo: " &
                                rigaCORPO("ec_codart").ToString().Replace("'", "''") & " " &
                                rigaCORPO("ec_descr").ToString().Replace("'", "''") & " - Da documento: " &
                                rigaCORPO("ec_tipork").ToString().Replace("'", "''") & "/" & rigaCORPO("ec_anno").ToString() & "/" &
                                rigaCORPO("ec_serie").ToString().Replace("'", "''") & "/" & rigaCORPO("ec_numdoc").ToString() & "/" &
                                rigaCORPO("ec_riga").ToString() & "', " & CStrSQL(rigaCORPO("ec_note")) & " ," & CStrSQL(flImpiant) & ","

                        ' Same column split as for IMESEC, but the quantity is always ec_quant and
                        ' the row is inserted with idc_cons set to 'N'.
                        If strTipoPrestServ = "S" Then
                            strSQL = strSQL & "0,0,0," & CDblSQL(rigaCORPO("ec_quant")) & "," & CDblSQL(rigaCORPO("ec_prezzo")) &
                                    "," & CDblSQL(rigaCORPO("ec_valore")) & ",'N'," & CDataOraSQL(DateTime.Now) &
                                    "," & CStrSQL(oApp.User.Nome) & ")"
                        Else
                            strSQL = strSQL & CDblSQL(rigaCORPO("ec_quant")) & "," & CDblSQL(rigaCORPO("ec_prezzo")) & ",0,0,0," &
                                    CDblSQL(rigaCORPO("ec_valore")) & ",'N'," & CDataOraSQL(DateTime.Now) &
                                    "," & CStrSQL(oApp.User.Nome) & ")"
                        End If

                        Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)

                    End If

                End If

                ' rs2 still holds the project lookup from whichever branch ran; when no active
                ' project matched, the line adds nothing to the totals and no movement is updated.
                If rs2.Rows.Count = 0 Then Continue For

                ' Sommatoria dei colli/quantità consuntivati e del costo consuntivato calcolato di ogni riga di IMPREVMOV
                strSQL = " SELECT ivm_tiporiga, " &
                                 " CASE WHEN ivm_umprz = 'S' THEN ivm_colli ELSE ivm_quant END AS ivm_quant, " &
                                 " CASE WHEN ivm_umprz = 'S' THEN ivm_collicons ELSE ivm_quantcons END AS ivm_quantcons, " &
                                 " ivm_costoafin, ivm_costocons, ivm_costo" &
                        " FROM IMPREVMOV " &
                         " WHERE codditt = " & CStrSQL(strDitta) &
                           " AND ivm_anno = " & intIpr_Anno.ToString() &
                           " AND ivm_serie = " & CStrSQL(strIpr_Serie) &
                           "  AND ivm_idproj = " & intIpr_IdProj.ToString() &
                           " AND ivm_vers = " & intIpr_Vers.ToString() &
                           " AND ivm_id = " & intIvm_Num.ToString()
                ' Reads the movement's quantities before the consumption UPDATE further down, so
                ' the values used in the arithmetic below are the ones from before this line.
                ' Running it after that UPDATE would count the line twice. Quantities are taken as
                ' colli when ivm_umprz is 'S'.
                rs2 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
                If rs2.Rows.Count > 0 Then
                    If flImpiant = "D" Then
                        totCosto = totCosto + NTSCDec(rigaCORPO("ec_valore"))

                        ' Rows with a final cost (ivm_costoafin non-zero) or kit rows change the
                        ' projected total by the line value alone.
                        If NTSCDec(rs2.Rows(0)("ivm_costoafin")) <> 0 Or rs2.Rows(0)("ivm_tiporiga").ToString = "K" Then
                            totCostoProgr = totCostoProgr + NTSCDec(rigaCORPO("ec_valore"))
                        Else
                            ' For other rows, the projected total removes the row's old
                            ' contribution and adds the new one. The contribution is the remaining
                            ' quantity times ivm_costo plus the cost already consumed. Example:
                            ' quant 10, quantcons 4, costo 5, costocons 22 gives old = 6*5+22 =
                            ' 52; a line of quantity 3 and value 18 gives new = 3*5+22+18 = 55, so
                            ' the total rises by 3.
                            Dim q As Decimal = NTSCDec(rs2.Rows(0)("ivm_quant")) - NTSCDec(rs2.Rows(0)("ivm_quantcons"))
                            Dim vCons As Decimal
                            If q > 0 Then
                                vCons = (q * NTSCDec(rs2.Rows(0)("ivm_costo"))) + NTSCDec(rs2.Rows(0)("ivm_costocons"))
                            Else
                                vCons = NTSCDec(rs2.Rows(0)("ivm_costocons"))
                            End If
                            totCostoProgr = totCostoProgr - vCons
                            q = NTSCDec(rs2.Rows(0)("ivm_quant")) - NTSCDec(rs2.Rows(0)("ivm_quantcons")) - NTSCDec(rigaCORPO("ec_quant"))
                            If q > 0 Then
                                vCons = (q * NTSCDec(rs2.Rows(0)("ivm_costo"))) + NTSCDec(rs2.Rows(0)("ivm_costocons")) + NTSCDec(rigaCORPO("ec_valore"))
                            Else
                                vCons = NTSCDec(rs2.Rows(0)("ivm_costocons")) + NTSCDec(rigaCORPO("ec_valore"))
                            End If
                            totCostoProgr = totCostoProgr + vCons
                        End If
                    Else
                        ' Mirror of the "D" case for reversing flags: the line value is taken off
                        ' the consumed total, and the quantity goes back into the remaining part.
                        totCosto = totCosto - NTSCDec(rigaCORPO("ec_valore"))

                        If NTSCDec(rs2.Rows(0)("ivm_costoafin")) <> 0 Or rs2.Rows(0)("ivm_tiporiga").ToString = "K" Then
                            totCostoProgr = totCostoProgr - NTSCDec(rigaCORPO("ec_valore"))
                        Else
                            Dim q As Decimal = NTSCDec(rs2.Rows(0)("ivm_quant")) - NTSCDec(rs2.Rows(0)("ivm_quantcons"))
                            Dim vCons As Decimal
                            If q > 0 Then
                                vCons = (q * NTSCDec(rs2.Rows(0)("ivm_costo"))) + NTSCDec(rs2.Rows(0)("ivm_costocons"))
                            Else
                                vCons = NTSCDec(rs2.Rows(0)("ivm_costocons"))
                            End If
                            totCostoProgr = totCostoProgr - vCons
                            ' Example with the same row (quant 10, quantcons 4, costo 5, costocons
                            ' 22) and a reversing line of quantity 3 and value 18: remaining
                            ' becomes 9, new = 9*5+22-18 = 49 against old 52, so the projected
                            ' total drops by 3.
                            q = NTSCDec(rs2.Rows(0)("ivm_quant")) - NTSCDec(rs2.Rows(0)("ivm_quantcons")) + NTSCDec(rigaCORPO("ec_quant"))
                            If q > 0 Then
                                vCons = (q * NTSCDec(rs2.Rows(0)("ivm_costo"))) + NTSCDec(rs2.Rows(0)("ivm_costocons")) - NTSCDec(rigaCORPO("ec_valore"))
                            Else
                                vCons = NTSCDec(rs2.Rows(0)("ivm_costocons")) - NTSCDec(rigaCORPO("ec_valore"))
                            End If
                            totCostoProgr = totCostoProgr + vCons
                        End If

                    End If
                End If

                ' The flag picks the operator written into the SQL text, so one statement serves
                ' both increasing and reversing consumption.
                Dim simboloSegno As String = "-"
                If flImpiant = "D" Then simboloSegno = "+"
                ' Each consumed field is clamped at zero: when subtracting would reach zero or
                ' below, the column is set to 0, so reversing more than was consumed never leaves
                ' a negative balance.
                strSQL = " UPDATE IMPREVMOV SET " &
                         "    ivm_quantcons = CASE WHEN (ivm_quantcons " & simboloSegno & CDblSQL(rigaCORPO("ec_quant")) & ") > 0 THEN (ivm_quantcons " & simboloSegno & CDblSQL(rigaCORPO("ec_quant")) & ") ELSE 0 END, " &
                         "    ivm_collicons = CASE WHEN (ivm_collicons " & simboloSegno & CDblSQL(rigaCORPO("ec_colli")) & ") > 0 THEN (ivm_collicons " & simboloSegno & CDblSQL(rigaCORPO("ec_colli")) & ") ELSE 0 END, " &
                         "    ivm_costocons = CASE WHEN (ivm_costocons " & simboloSegno & CDblSQL(rigaCORPO("ec_valore")) & ") > 0 THEN (ivm_costocons " & simboloSegno & CDblSQL(rigaCORPO("ec_valore")) & ") ELSE 0 END, " &
                         "    ivm_ultagg = " & CDataOraSQL(DateTime.Now.ToString()) & " " &
                "WHERE codditt = " & CStrSQL(strDitta) &
                 "   AND ivm_anno = " & intIpr_Anno &
                 "   AND ivm_serie = " & CStrSQL(strIpr_Serie) &
                 "   AND ivm_idproj = " & intIpr_IdProj &
                 "   AND ivm_vers = " & intIpr_Vers &
                 "   AND ivm_id = " & intIvm_Num
                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)

                ' Se la riga di IMPREVMOV è di tipo Articolo, verifico se non è un Articolo "Padre" di un kit 
                ' ed eventualmente consuntiviamo anche i componenti
                Me.GetRigaImprevmov(strDitta, intIpr_Anno, strIpr_Serie, intIpr_IdProj, intIpr_Vers, intIvm_Num, adoCn, rsImprevmov)
                ' rsImprevmov is refilled for each line and, when ivm_flkit is non-blank, passed
                ' as it is to the kit routine together with the same connection.
                If rsImprevmov.Rows.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(NTSCStr(rsImprevmov.Rows(0)("ivm_flkit"))) Then
                    ConsuntivaPadreKitProgettoImpiantisti(strDitta, intIpr_Anno, strIpr_Serie, intIpr_IdProj, intIpr_Vers,
                                                          intIvm_Num, adoCn, rsImprevmov)
                End If
            Next

            ' After the loop the key fields hold the last project posted; its totals have not been
            ' written yet, because ScriviTotaliSeCambiaProgetto only writes a project when a
            ' different one follows.
            If totCosto <> -999999999 Then
                ' Aggiornamento di IMPREVEN
                strSQL = " UPDATE IMPREVEN SET" &
                         " ipr_totcoscons = " & CDblSQL(totCosto) & "," &
                         " ipr_totprogr = " & CDblSQL(totCostoProgr) & "," &
                         " ipr_ultagg = " & CDataOraSQL(DateTime.Now) &
                         " WHERE codditt = " & CStrSQL(strDitta) &
                         "   AND ipr_anno = " & intIpr_Anno &
                         "   AND ipr_serie = " & CStrSQL(strIpr_Serie) &
                         "   AND ipr_idproj = " & intIpr_IdProj &
                         "   AND ipr_vers = " & intIpr_Vers
                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, adoCn)
            End If

            ' Reached only after every line has been processed, so the detail rows, movement
            ' updates and totals written for earlier projects are all closed together in the
            ' transaction opened at the start.
            Me.ChiudiTrans()
            adoCn.Close()
            Return True
        Catch ex As Exception
            ' The transaction is cancelled and the connection closed only if each is still active.
            ' If GestErr returns, the function reaches its end without a Return and yields the
            ' Boolean default, False.
            If Me.IsInTrans Then Me.AnnullaTrans()
            If Not adoCn Is Nothing Then If adoCn.State = ConnectionState.Open Then adoCn.Close()
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Flushes the running totals of the previous project when the row in rs belongs to a different
    ''' project. The key arguments are that previous project's key, and the totals are ByRef so that
    ''' the reset here reaches the caller. After a reset the caller seeds the totals again from the
    ''' new project's stored values. If a later line returns to a project already flushed, it
    ''' therefore starts from the totals just written.
    ''' </summary>
    Private Sub ScriviTotaliSeCambiaProgetto(ByVal strDitta As String, ByVal rs As DataTable, ByVal intAnno As Integer, ByVal strSerie As String,
                                             ByVal intIdProj As Integer, ByVal intVers As Integer, ByRef totCosto As Decimal,
                                             ByRef totCostoProgr As Decimal, ByVal adoCn As DbConnection)
        ' Nothing has been loaded yet, which is the case for the first matched line, so there is
        ' nothing to write.
        If totCosto = -999999999 Then Return
        ' Same project as before: the totals keep accumulating in memory and are written later,
        ' either at the next change or after the caller's loop.
        If intAnno = NTSCInt(rs.Rows(0)("ipr_anno")) AndAlso strSerie = rs.Rows(0)("ipr_serie").ToString AndAlso
           intIdProj = NTSCInt(rs.Rows(0)("ipr_idproj")) AndAlso intVers = NTSCInt(rs.Rows(0)("ipr_vers")) Then Return
        Me.Execute(" UPDATE IMPREVEN SET" &
                   " ipr_totcoscons = " & CDblSQL(totCosto) & "," &
                   " ipr_totprogr = " & CDblSQL(totCostoProgr) & "," &
                   " ipr_ultagg = " & CDataOraSQL(DateTime.Now) &
                   " WHERE codditt = " & CStrSQL(strDitta) &
                   "   AND ipr_anno = " & intAnno &
                   "   AND ipr_serie = " & CStrSQL(strSerie) &
                   "   AND ipr_idproj = " & intIdProj &
                   "   AND ipr_vers = " & intVers, CLE__APP.DBTIPO.DBAZI, adoCn)
        ' Resetting to the marker makes the caller's next seeding step read ipr_totcoscons and
        ' ipr_totprogr from the newly found project instead of carrying the old project's sums
        ' over.
        totCosto = -999999999
        totCostoProgr = -999999999
    End Sub

End Class
