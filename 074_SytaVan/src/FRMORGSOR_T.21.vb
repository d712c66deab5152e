' Three toolbar handlers for the rows grid of an order form. The linked-rows handler accepts only
' production orders ("H"). It moves the CORPOIMP rows whose ec_rigaor points at the current row
' into a separate DataSet and edits them in the modal FRMORIMPE. It then merges the survivors
' back, recalculates the parent row and saves it. The other two handlers open history lookups for
' the current article: a ZOOMMOVORD zoom, and a FRMMGGRSC child whose semicolon-separated result
' is copied into the row's price and discount columns.
Imports System.Data.SqlClient

Imports DevExpress.XtraBars

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars.Docking

Imports SytaVan.CLN__STD
Imports SytaVan.CLNTR__STRINGHE_BASE

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    '-------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------
    Sub tlbImpCollegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpCollegati.ItemClick
        Dim frm As FRMORIMPE = Nothing
        Dim dsCollegati As New DataSet
        Dim nCont As Integer = 0
        Dim OrdTable As String = "ec_riga"
        Dim dtrSelect As DataRow

        Try
            ' The dialog is created before the checks below, so the Finally block disposes it on
            ' every early Exit Sub as well.
            frm = NTSNewFormModal("FRMORIMPE")

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString.ToUpper <> "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776136099724000, "Funzione disponibile solo per 'Ordini di produzione'"))
                Exit Sub
            End If
            ' The pending editor value is committed first so that RecordSalva validates and saves
            ' the row as the user sees it; if that save fails, nothing is moved.
            ValidaLastControl()
            'Se il preciedente record non è corretto esco
            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub

            If grRighe.Focused = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134505556000, "Posizionarsi prima su una riga di griglia"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134599226000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134611862000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' dtrHT points at the parent row for the length of the dialog and is reset to Nothing
            ' in Finally.
            oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow()


            '------------------------------------
            dsCollegati.Tables.Add(dsGsor.Tables("CORPOIMP").Clone)

            ' The sort column follows the row-ordering mode, with ec_riga as a tie-break; for
            ' example, in Des mode the rows are ordered by ec_descr, then by ec_riga.
            Select Case oCleGsor.nOrdrig
                Case CLEORGSOR.OrdRig.Num
                    OrdTable = "ec_riga"
                Case CLEORGSOR.OrdRig.Ale
                    OrdTable = "ec_codart"
                Case CLEORGSOR.OrdRig.Des
                    OrdTable = "ec_descr"
                Case CLEORGSOR.OrdRig.Com
                    OrdTable = "ec_commeca"
            End Select
            ' The filter picks the children of the focused row; if its ec_riga is 3, the filter is
            ' "ec_rigaor = 3".
            Dim rows() As DataRow = dsGsor.Tables("CORPOIMP").Select("ec_rigaor = " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString(), OrdTable & " ASC, ec_riga ASC")

            ' Each row is copied together with its row state and then marked deleted in the
            ' source, so the AcceptChanges below removes it from CORPOIMP while the dialog edits
            ' the copy.
            For Each dtrSelect In rows
                dsCollegati.Tables("CORPOIMP").ImportRow(dtrSelect)
                dtrSelect.Delete()
            Next
            ' AcceptChanges commits every pending change in CORPOIMP, not just these deletions.
            dsGsor.Tables("CORPOIMP").AcceptChanges()

            frm.oCleGsor = oCleGsor
            frm.dttUm = dttUm
            frm.bEt_Scorpo = ckEt_scorpo.Checked
            frm.nEt_valuta = NTSCInt(edEt_valuta.Text)
            frm.nEt_listino = NTSCInt(edEt_listino.Text)
            frm.dtEt_datdoc = NTSCDate(edet_datdoc.Text)
            frm.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
            frm.strSerieDoc = edSerieDoc.Text
            frm.lNumdoc = NTSCInt(edNumDoc.Text)
            frm.nEt_magaz = NTSCInt(edEt_magaz.Text)
            frm.lEt_conto = NTSCInt(edEt_conto.Text)

            ' The dialog gets dsCollegati and works on that set only, not on dsGsor.
            frm.InitEntity(oMenu, Nothing, dsCollegati)
            frm.ShowDialog()

            grvRighe.Focus()

            'riaggiungo le righe eliminate che non sono state cancellate
            Dim dtrRitorno(dsCollegati.Tables("CORPOIMP").Rows.Count - 1) As DataRow
            dsCollegati.Tables("CORPOIMP").Rows.CopyTo(dtrRitorno, 0)
            For nCont = 0 To dtrRitorno.Length - 1
                ' Rows deleted in the dialog are skipped, so they stay out of CORPOIMP.
                If dtrRitorno(nCont).RowState <> DataRowState.Deleted Then
                    ' Only rows with a positive ec_riga go back to CORPOIMP; rows with ec_riga 0
                    ' or less are discarded.
                    If NTSCInt(dtrRitorno(nCont)("ec_riga")) > 0 Then
                        dsGsor.Tables("CORPOIMP").ImportRow(dtrRitorno(nCont))
                    Else
                        dtrRitorno(nCont).Delete()
                    End If
                End If
            Next
            dsCollegati.Tables.Clear()
            ' AcceptChanges marks the reimported rows as unchanged, so only bHasChangesET records
            ' that the header data changed.
            dsGsor.Tables("CORPOIMP").AcceptChanges()
            oCleGsor.bHasChangesET = True

            ' The parent row is valued again, and its row values are set again, after its linked
            ' rows may have changed.
            oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)

            oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

            'Salvo la riga importata dai collegati
            If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                ' "And" evaluates both sides. The warning appears only in PM mode for a row tied
                ' to a task (ec_pmtaskid > 0).
                If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776134707248000, _
                                            "ATTENZIONE:" & vbCrLf & _
                                            "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & _
                                            "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If
                ' PM values are realigned from the quantity before the save, as the warning above
                ' announces.
                oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

                If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
            End If

            AbilitaDisabilitaRigaNum()

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path: it frees the dialog, restores the cursor and clears dtrHT.
            If frm IsNot Nothing Then frm.Dispose()
            frm = Nothing
            Me.Cursor = Cursors.Default()
            oCleGsor.dtrHT = Nothing
        End Try


    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Sub tlbPrecOrd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecOrd.ItemClick
        Dim oParam As New CLE__PATB
        Try
            ' selezione di un record
            oParam.strDescr = oCleGsor.GetWhereHlmoOfa(True)
            oParam.strTipo = oCleGsor.dttET.Rows(0)("et_tipork").ToString()
            oParam.lContoCF = NTSCInt(oCleGsor.dttET.Rows(0)("et_conto"))

            oParam.strCodart = ""
            oParam.nFase = 0
            ' Article and phase filters are used only when the grid has focus and a current row
            ' exists; otherwise they stay "" and 0.
            If Me.grvRighe.Focused = True Then
                If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                    oParam.strCodart = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString()
                    oParam.nFase = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                End If
            End If

            oParam.dImporto = 0
            oParam.bFlag1 = False
            oParam.nTipologia = 0
            oParam.oParam = Nothing
            oParam.nMastro = 1

            NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oParam)

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    '------------------------------------------------------------------------------------------------------------------------
    Sub tlbPrecMov_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick
        Dim oCldp As CLE__CLDP = Nothing
        Dim aRitOutput() As String = Nothing
        Dim dQta As Decimal = 0
        Dim dImporto As Decimal = 0

        Try
            ' The current row must hold a valid article; RigaConArticoloOk decides and may report
            ' the problem itself.
            If RigaConArticoloOk(False) = False Then Exit Sub

            If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz")).Trim() = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135891464000, "Funzionalità non consentita in presenza di una gestione dei prezzi" + vbCrLf + _
                                       "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            ' Production orders pass this check only for subcontractors. Even then they are
            ' stopped after the selection below, so for them the history is shown but nothing is
            ' copied.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And oCleGsor.bTerzista = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Exit Sub
            End If

            oCldp = New CLE__CLDP
            oCldp.Ditta = DittaCorrente
            oCldp.strNomProg = "BNORGSOR"
            oCldp.strPar1 = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString
            oCldp.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
            oCldp.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
            oCldp.dPar3 = NTSCInt(edEt_conto.Text)
            ' strPar2 starts empty. If the child form returns nothing, it stays "" and the handler
            ' exits without touching the row.
            oCldp.strPar2 = ""

            oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", oCldp, "", True, True)
            If oCldp.strPar2 = "" Then Exit Sub

            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, "Non è possibile riportare le precedenti condizioni in 'Ordini di produzione'."))
                Exit Sub
            End If

            'Ritorno il valore della combo scelta in maschera chiamante
            aRitOutput = oCldp.strPar2.Split(";"c)

            ' A foreign-currency document needs the same currency in the source; for example,
            ' source currency 2 against current currency 1 is rejected.
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                If NTSCInt(edEt_valuta.Text) <> NTSCInt(aRitOutput(0)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & aRitOutput(0) & "|) diversa da quella del documento corrente (|" & _
                                           edEt_valuta.Text & "|)."))
                    Exit Sub
                End If
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    grvRighe.NTSGetCurrentDataRow()("ec_prezvalc") = NTSCDec(aRitOutput(2))
                End If
                grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aRitOutput(4))
            Else
                ' For a VAT-included (scorporo) document, the source must also be VAT-included and
                ' its VAT code must match the row's, because the copied price includes that rate.
                If ckEt_scorpo.Checked = True Then
                    If aRitOutput(1).ToUpper = "S" Then
                        'se la riga e' iva compresa codiva deve essere uguale
                        If NTSCInt(aRitOutput(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & aRitOutput(11) & "|) diverso da quella corrente (|" & _
                                                NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")).ToString() & "|)."))
                            Exit Sub
                        End If

                        grvRighe.NTSGetCurrentDataRow()("ec_preziva") = NTSCDec(aRitOutput(3))
                        grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aRitOutput(4))

                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128776136050584000, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    End If
                Else
                    ' A VAT-included source cannot feed a document without scorporo, because its
                    ' price would include VAT.
                    If aRitOutput(1).ToUpper = "S" Then 'se il documento selezionato e' iva compresa e quello corrente no: messaggio
                        oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Exit Sub
                    Else
                        grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aRitOutput(4))
                    End If
                End If
            End If

            ' All six discounts are copied on every branch that reaches this point, whatever price
            ' column was set.
            grvRighe.NTSGetCurrentDataRow()("ec_scont1") = NTSCDec(aRitOutput(5))
            grvRighe.NTSGetCurrentDataRow()("ec_scont2") = NTSCDec(aRitOutput(6))
            grvRighe.NTSGetCurrentDataRow()("ec_scont3") = NTSCDec(aRitOutput(7))
            grvRighe.NTSGetCurrentDataRow()("ec_scont4") = NTSCDec(aRitOutput(8))
            grvRighe.NTSGetCurrentDataRow()("ec_scont5") = NTSCDec(aRitOutput(9))
            grvRighe.NTSGetCurrentDataRow()("ec_scont6") = NTSCDec(aRitOutput(10))


            '*******************************************************
            Select Case grvRighe.FocusedColumn.Name
                Case "ec_prezzo", "ec_preziva", "ec_prezvalc", _
                        "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
                    grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow()(grvRighe.FocusedColumn.Name))
            End Select

        Catch ex As System.Exception
            ' Any exception, including a short result string, is logged and shown through
            ' GestError; the row keeps whatever columns were already assigned.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
