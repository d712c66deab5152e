' Handles toolbar commands of a document-editing form, and each one works from the first header
' row in oCleGsor.dttET and from the focused row of the grvRighe grid. Some handlers open child
' programs or zooms, passing parameters built from header columns and form fields. Others write
' data back into the current grid row. The linked-rows command moves the rows tied to the current
' row into a separate DataSet, edits them in a modal form, moves the surviving rows back and saves
' the row again.
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports SytaVan.CLNFRMBAS2
Imports SytaVan.CLNTOOLB
Imports SytaVan.CLNZOOM

Imports SytaVan.CLNFRMBASE
Imports SytaVan.CLNTOOLB.cmd
Imports SytaVan.CLNTOOLB.CLN__LANG

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL



    Public Overridable Sub tlbNavigazDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick
        Dim strErr As String = ""
        Try

            ' New documents are rejected before any key is built from the header and the form
            ' fields.
            If oCleGsor.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"))
                Exit Sub
            End If

            ' The document type is always read from row 0 of dttET, and the types $, H, Q, V and Y
            ' are refused.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "$" Or oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Or oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Q" Or oCleGsor.dttET.Rows(0)("et_tipork").ToString = "V" Or oCleGsor.dttET.Rows(0)("et_tipork").ToString = "Y" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135843572000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If

            ' The init string is semicolon-separated: APRI, type, year, series, document number,
            ' account, date, then a fixed tail. Number and account are left-padded with zeros and
            ' cut to their last 9 characters, so number 123 becomes 000000123. The date is
            ' formatted dd/MM/yyyy and right-aligned to 10 characters.
            Dim strInit As String = "APRI;" & _
                                oCleGsor.dttET.Rows(0)("et_tipork").ToString & ";" & _
                                edAnnoDoc.Text & ";" & _
                                edSerieDoc.Text & ";" & _
                                Microsoft.VisualBasic.Right(NTSCInt(CType(edNumDoc.Text, String)).ToString.PadLeft(9, CChar("0")), 9) & ";" & _
                                Microsoft.VisualBasic.Right(NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")).ToString.PadLeft(9, CChar("0")), 9) & ";" & _
                                Microsoft.VisualBasic.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & _
                                ";000000000;0000;0000; ;000000000;0000;1"

            ' strInit is passed as the child program's start parameter.
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strInit, True, True)

        Catch ex As Exception
            ' Every handler in this file sends any exception to GestError, which receives the
            ' form, the error info and the log file.
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSchedatrasporto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick
        Dim strErr As String
        Try
            ' The open is attempted only after CheckAperturaSchetrasp returns True. Both calls
            ' pass False.
            If Not oCleGsor.CheckAperturaSchetrasp(False, False) Then Exit Sub
            ApriSchedaTrasp(False)
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSkype_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSkype.ItemClick
        Dim oScreen As New CLE__CLDP
        Dim strErr As String

        Try
            ' An account of 0 opens nothing. The child receives "C" in strPar1 and the account
            ' number in dPar1.
            If NTSCInt(edEt_conto.Text) = 0 Then Exit Sub
            oScreen.strPar1 = "C"
            oScreen.dPar1 = NTSCInt(edEt_conto.Text)
            oMenu.RunChild("SytaVan", "FRM__SKYP", "", DittaCorrente, "", "BN__SKYP", oScreen, "", False, True)
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecMov_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick
        Try

            ' RigaConArticoloOk must accept the current row before the lookup for that row's
            ' article opens.
            If Not RigaConArticoloOk(False) Then Exit Sub
            ' Rows whose ec_umprz is "S" are refused, because the prices copied below are not
            ' converted between units.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135891464000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbNewLine & "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            ' Type H passes this check only when bTerzista is set. Even then the check after the
            ' lookup exits, so for H the lookup can only be viewed.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Exit Sub
            End If

            Dim oScreen As CLE__CLDP = New CLE__CLDP
            oScreen.Ditta = DittaCorrente
            oScreen.strNomProg = "BNORGSOR"
            oScreen.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            oScreen.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
            oScreen.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz"))
            oScreen.dPar3 = NTSCInt(edEt_conto.Text)
            ' strPar2 is cleared before the call, so if it is still empty after the child returns,
            ' nothing was selected.
            oScreen.strPar2 = ""


            oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", oScreen, "", True, True)

            If oScreen.strPar2 = "" Then Exit Sub

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, "Non è possibile riportare le precedenti condizioni in 'Ordini di produzione'."))
                Exit Sub
            End If

            Dim strVett() As String

            ' Fields read from the returned string: 0 currency, 1 VAT-inclusive flag, 2 price in
            ' currency, 3 VAT-inclusive price, 4 price, 5 to 10 the six discounts, 11 VAT code. A
            ' string with fewer than 12 fields throws an exception, which the Catch handles.
            strVett = oScreen.strPar2.Split(CChar(";"))

            ' With a currency set on the document, the selected document must use the same
            ' currency. Only the currency price and the base price are then copied.
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                If NTSCInt(edEt_valuta.Text) <> NTSCInt(strVett(0)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & strVett(0) & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
                    Exit Sub
                End If

                If NTSCInt(edEt_valuta.Text) <> 0 Then grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = NTSCDec(strVett(2))
                grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strVett(4))

            Else
                ' With no currency, the VAT-inclusive flag of both documents must agree. When both
                ' are VAT-inclusive, the VAT codes must also match before the VAT-inclusive price
                ' and the base price are copied.
                If ckEt_scorpo.Checked Then
                    If strVett(1).ToUpper = "S" Then

                        If NTSCInt(strVett(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & strVett(11) & "|) diverso da quella corrente (|" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")).ToString & "|)."))
                            Exit Sub
                        End If

                        grvRighe.NTSGetCurrentDataRow("ec_preziva") = NTSCDec(strVett(3))
                        grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strVett(4))

                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128776136050584000, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    End If

                Else
                    If strVett(1).ToUpper = "S" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    End If

                    grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(strVett(4))
                End If

            End If

            ' The six discounts are copied in every branch that gets this far.
            grvRighe.NTSGetCurrentDataRow("ec_scont1") = NTSCDec(strVett(5))
            grvRighe.NTSGetCurrentDataRow("ec_scont2") = NTSCDec(strVett(6))
            grvRighe.NTSGetCurrentDataRow("ec_scont3") = NTSCDec(strVett(7))
            grvRighe.NTSGetCurrentDataRow("ec_scont4") = NTSCDec(strVett(8))
            grvRighe.NTSGetCurrentDataRow("ec_scont5") = NTSCDec(strVett(9))
            grvRighe.NTSGetCurrentDataRow("ec_scont6") = NTSCDec(strVett(10))


            ' If the focused cell is one of the columns just written, its value is pushed into the
            ' active editor so that the editor shows the copied value.
            Select Case grvRighe.FocusedColumn.Name
                Case "ec_prezzo", "ec_preziva", "ec_prezvalc", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
                    grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow(grvRighe.FocusedColumn.Name))
            End Select

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecOrd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecOrd.ItemClick
        Dim oParms As New CLE__PATB

        Try
            ' The zoom is filtered by the where clause from GetWhereHlmoOfa, the document type and
            ' the account.
            oParms.strDescr = oCleGsor.GetWhereHlmoOfa(True)
            oParms.strTipo = oCleGsor.dttET.Rows(0)("et_tipork").ToString
            oParms.lContoCF = NTSCInt(oCleGsor.dttET.Rows(0)("et_conto"))
            oParms.strCodart = ""
            oParms.nFase = 0
            ' Article and phase are passed only when the grid has focus and a current row.
            ' Otherwise they stay empty and 0.
            If grvRighe.Focused Then
                If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                    oParms.strCodart = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
                    oParms.nFase = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
                End If
            End If

            oParms.dImporto = 0
            oParms.bFlag1 = False
            oParms.nTipologia = 0
            oParms.oParam = Nothing
            oParms.nMastro = 1
            NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oParms)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbImpCollegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpCollegati.ItemClick
        Dim strErr As String
        Dim frmFgimpb As FRMORIMPE = Nothing
        Dim dsRiga As New DataSet
        Dim nNumRec As Integer = 0
        Dim strOrdine As String = "ec_riga"

        Try

            ' The dialog is created before the checks, so an early Exit Sub still reaches the
            ' Finally block that disposes it.
            frmFgimpb = CType(NTSNewFormModal("FRMORIMPE"), FRMORIMPE)

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString.ToUpper <> "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776136099724000, "Funzione disponibile solo per 'Ordini di produzione'"))
                Exit Sub
            End If

            ' Pending edits are committed and the current row is saved before its linked rows are
            ' moved. If the save fails, nothing is moved.
            ValidaLastControl()

            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134505556000, "Posizionarsi prima su una riga di griglia"))
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134599226000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134611862000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor
            ' dtrHT points at the current row while the dialog runs and is cleared in Finally.
            oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow

            ' Clone copies only the table structure. The rows are added by the loop below.
            dsRiga.Tables.Add(dsGsor.Tables("CORPOIMP").Clone)
            ' Devo clonare solo le righe collegate alla riga della griglia interessata
            Select Case oCleGsor.nOrdrig
                ' nOrdrig values 0 to 3 choose the sort column. Any other value keeps the default
                ' ec_riga.
                Case 0 : strOrdine = "ec_riga"
                Case 1 : strOrdine = "ec_codart"
                Case 2 : strOrdine = "ec_descr"
                Case 3 : strOrdine = "ec_commeca"
            End Select
            Dim dtrTemp As DataRow
            ' Linked rows are those whose ec_rigaor equals the current row's ec_riga. For example,
            ' ec_riga 5 gives the filter "ec_rigaor = 5", sorted by the chosen column and then by
            ' ec_riga.
            Dim dtrMovm() As DataRow = dsGsor.Tables("CORPOIMP").Select("ec_rigaor = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, strOrdine & " ASC, ec_riga ASC")
            For nInd As Integer = 0 To dtrMovm.Length - 1
                dtrTemp = dtrMovm(nInd)

                ' Each row is copied into dsRiga and then marked deleted in CORPOIMP.
                dsRiga.Tables("CORPOIMP").ImportRow(dtrTemp)
                dtrTemp.Delete()
            Next

            ' AcceptChanges removes the deleted rows for good, so while the dialog is open the
            ' linked rows exist only in dsRiga, and importing them back later cannot duplicate
            ' them.
            dsGsor.Tables("CORPOIMP").AcceptChanges()
            frmFgimpb.oCleGsor = oCleGsor

            ' Passo la tabella delle unità di misura per controlli
            frmFgimpb.dttUm = dttUm

            frmFgimpb.bEt_Scorpo = ckEt_scorpo.Checked
            frmFgimpb.nEt_valuta = NTSCInt(edEt_valuta.Text)
            frmFgimpb.nEt_listino = NTSCInt(edEt_listino.Text)
            frmFgimpb.dtEt_datdoc = NTSCDate(edet_datdoc.Text)
            frmFgimpb.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
            frmFgimpb.strSerieDoc = edSerieDoc.Text
            frmFgimpb.lNumdoc = NTSCInt(edNumDoc.Text)
            frmFgimpb.nEt_magaz = NTSCInt(edEt_magaz.Text)
            frmFgimpb.lEt_conto = NTSCInt(edEt_conto.Text)

            ' The dialog edits dsRiga directly, using the header values set above.
            frmFgimpb.InitEntity(oMenu, Me, dsRiga)
            frmFgimpb.ShowDialog()

            ' Si chiude allora carico le righe modificate

            grvRighe.Focus()

            'importo nuovamente tutte le righe, tranne quelle cancellate

            Dim dtrRigheImp(dsRiga.Tables("CORPOIMP").Rows.Count - 1) As DataRow
            ' The rows are copied to an array first, because Delete on an Added row removes it
            ' from the collection during the loop.
            dsRiga.Tables("CORPOIMP").Rows.CopyTo(dtrRigheImp, 0)
            For nInd As Integer = 0 To dtrRigheImp.Length - 1
                If dtrRigheImp(nInd).RowState <> DataRowState.Deleted Then
                    ' Rows not marked deleted go back to CORPOIMP only when their ec_riga is
                    ' greater than 0. All other rows are dropped.
                    If NTSCInt(dtrRigheImp(nInd).Item("ec_riga")) > 0 Then
                        dsGsor.Tables("CORPOIMP").ImportRow(dtrRigheImp(nInd))
                    Else
                        dtrRigheImp(nInd).Delete()
                    End If
                End If
            Next
            dsRiga.Tables.Clear()
            ' AcceptChanges commits the re-imported rows.
            dsGsor.Tables("CORPOIMP").AcceptChanges()


            ' The header is marked changed, whatever happened in the dialog.
            oCleGsor.bHasChangesET = True

            ' The current row's production values and row values are recalculated from the
            ' returned linked rows.
            oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
            oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
            ' se ho modificato qualcosa sulla riga corrente forzo un salvataggio riga
            If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                ' The project-management warning is shown only when bModPM is set and the row has
                ' a task id greater than 0.
                If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776134707248000, "ATTENZIONE:" & vbNewLine & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbNewLine & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If
                ' When the row has changed, SistemaPMSalconDaQta runs first and then the row is
                ' saved again.
                oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)
                If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Sub
            End If
            ' The row's numeric fields are enabled or disabled to match the updated row.
            AbilitaDisabilitaRigaNum()

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Cleanup runs on every path: the dialog is disposed, the cursor is reset and dtrHT is
            ' cleared.
            If Not frmFgimpb Is Nothing Then frmFgimpb.Dispose()
            frmFgimpb = Nothing
            Cursor = Cursors.Default
            oCleGsor.dtrHT = Nothing
        End Try
    End Sub


End Class
