' Drives a child form that builds a new warehouse document from an electronic invoice. The invoice
' rows (table FEMOVMAG, grid grvRigheFE) sit beside the rows of the document to create (table
' MOVMAG, grid grvRighe), with an Iva panel for each side. Load shows the account read from
' oCleBoll.dttET. ActivatedFirst restores saved options and opens the invoice data through
' ApriFattElettr, and when called from BSFECONS it preselects that invoice and proceeds on its
' own. Toolbar handlers link, unlink, delete or import order rows, leaving the data work on dsNufe
' to the Nufe_ methods of oCleBoll and then recomputing Iva totals through Nufe_CalcolaIvaCorpo.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD
Imports System.Math
Imports DevExpress.XtraBars
Imports System.Data
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMVENUFE
    Inherits FRM__CHIL

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMVENUFE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()

            ' Reads et_conto from the first row of dttET, so the header table must already hold a
            ' row when the form loads. ValCodiceDb then looks the code up in ANAGRA and writes its
            ' description into lbXx_conto.
            edEt_conto.TextInt = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))
            oMenu.ValCodiceDb(edEt_conto.Text, DittaCorrente, "ANAGRA", "N", lbXx_conto.Text, Nothing, "", "", "")

            SetStato(-1)
            GctlSetRoules()

            ' When nConsentiModificaPrezzoOrdine_FE is zero, the price column of the document rows
            ' is locked. Any other value leaves it as the grid rules set it.
            If oCleBoll.nConsentiModificaPrezzoOrdine_FE = 0 Then
                mm_prezzo.Enabled = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMVENUFE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            Dim dr As DataRow
            Dim aRows() As DataRow

            ' The saved strings go through CBool, so "-1" (as written on closing) gives True and
            ' the default "0" gives False.
            ckStampaVideoFE.Checked = CBool(oMenu.GetSettingBus("BSVEBOLL", "RECENT", ".", "StampaVideoFE", "0", " ", "0"))
            ckConsideraDifferiti.Checked = CBool(oMenu.GetSettingBus("BSVEBOLL", "RECENT", ".", "ConsideraDifferiti", "0", " ", "0"))

            If Not ApriFattElettr() Then
                ' Non ci sono doc.magazzino da generare 
                Me.Close()
                Exit Sub
            End If

            ' This runs only when the form was opened by BSFECONS with a DataRow in ctlPar1. The
            ' row's type, year, series and number build a Select filter on FETESTMAG, with text
            ' fields quoted through CStrSQL and numbers passed through NTSCInt, so a document
            ' number 15 adds "tm_numdoc = 15".
            If Not oCallParams Is Nothing AndAlso Not oCallParams.ctlPar1 Is Nothing AndAlso oCallParams.strNomProg = "BSFECONS" Then
                dr = CType(oCallParams.ctlPar1, DataRow)
                aRows = dsNufe.Tables("FETESTMAG").Select("tm_tipork = " & CStrSQL(dr("tm_tipork")) & " and tm_anno = " & CStr(NTSCInt(dr("tm_anno"))) _
                        & " and tm_serie = " & CStrSQL(dr("tm_serie")) & " and tm_numdoc = " & CStr(NTSCInt(dr("tm_numdoc"))))
                ' When no header matches, bDaAnnulla is set before Close so that FormClosing skips
                ' its exit confirmation.
                If aRows.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132156962363918937, "Non è stata trovata la fattura elettronica selezionata. Impossibile proseguire."))
                    bDaAnnulla = True
                    Me.Close()
                    Exit Sub
                End If
                ' Only the first match is flagged as selected, and the Prosegui handler is invoked
                ' directly, as if the user had chosen that invoice and pressed the button.
                aRows(0)("xx_selez") = "S"
                cmdProsegui_Click(cmdProsegui, Nothing)
                dr = Nothing
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMVENUFE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The exit prompt appears only while the rows panel is visible, bDaAnnulla is not set
            ' and bAnnullato is set. Answering No sets e.Cancel, but the settings below are still
            ' saved because execution continues.
            If pnRighe.Visible AndAlso Not bDaAnnulla AndAlso bAnnullato Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132175891700329943, "Confermi di uscire dalla modalità di inserimento del nuovo documento da fattura elettronica?")) = DialogResult.No Then
                    e.Cancel = True
                End If
            End If

            ' Each check state is stored as "-1" or "0", the same form the CBool reads in
            ' ActivatedFirst expect.
            oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "VisualizzaCastelletto", If(tlbVisCastelletto.Checked, "-1", "0"), " ", True, True, False)
            oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "StampaVideoFE", If(ckStampaVideoFE.Checked, "-1", "0"), " ", True, True, False)
            oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ConsideraDifferiti", If(ckConsideraDifferiti.Checked, "-1", "0"), " ", True, True, False)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMVENUFE_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Releases the five binding sources. The empty Catch means a failure here never
            ' interrupts closing.
            dcTesta.Dispose()
            dcRigheFE.Dispose()
            dcRighe.Dispose()
            dcIva.Dispose()
            dcIvaFE.Dispose()
        Catch
            'Non faccio nulla; Evita pop-up messaggio se avviene errore in chiusura.
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub fmRighe_SizeChanged(sender As Object, e As EventArgs) Handles fmRighe.SizeChanged
        Dim nLarghezza As Integer = 0
        Try
            ' Half the width, rounded down, goes to the invoice panel and the remainder to the
            ' document panel, so an odd width gives the extra pixel to pnCorpo: 801 becomes 400
            ' and 401.
            nLarghezza = NTSCInt(Math.Floor(fmRighe.Width / 2))

            pnCorpoFE.Width = nLarghezza
            pnCorpo.Width = NTSCInt(fmRighe.Width - nLarghezza)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub pnIva_SizeChanged(sender As Object, e As EventArgs) Handles pnIva.SizeChanged
        Try
            ' Splits the Iva area the same way: half of fmIva's width goes to pnIvaFe, and the
            ' rest of pnIva's width goes to pnIvaRighe.
            Dim nLarghezza As Integer = NTSCInt(Math.Floor(fmIva.Width / 2))

            pnIvaFe.Width = nLarghezza
            pnIvaRighe.Width = NTSCInt(pnIva.Width - nLarghezza)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbRipristinaRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristinaRiga.ItemClick
        Try

            ' Acts on whichever grid has focus. If the Before call returns False nothing is
            ' restored; otherwise the binding source's position and filter tell oCleBoll which row
            ' of the filtered view to restore.
            If grvRighe.Focused Then
                If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcRighe, True) Then Exit Sub
                oCleBoll.Nufe_RipristinaRighe(dcRighe.Position, dcRighe.Filter)
                grvRighe.NTSRipristinaRigaCorrenteAfter()
            ElseIf grvRigheFE.Focused Then
                If Not grvRigheFE.NTSRipristinaRigaCorrenteBefore(dcRigheFE, True) Then Exit Sub
                oCleBoll.Nufe_RipristinaFeRighe(dcRigheFE.Position, dcRigheFE.Filter)
                grvRigheFE.NTSRipristinaRigaCorrenteAfter()
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbCancellaRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaRiga.ItemClick
        Dim dr As DataRow = Nothing

        Try
            ' Deletion works only from the document rows grid; with any other focus the click does
            ' nothing.
            If Not grRighe.Focused Then Return

            ' Rows are chosen through the xx_selriga flag, not through the grid selection, so an
            ' empty result stops before the confirmation.
            If dsNufe.Tables("MOVMAG").Select("xx_selriga = 'S'").Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132163125785988694, "Selezionare almeno una riga da cancellare."))
                Exit Sub
            End If
            If oApp.MsgBoxInfoRedYesNo_DefNo(oApp.Tr(Me, 131697431122121278, "Confermi di cancellare le righe selezionate?")) = DialogResult.No Then
                Exit Sub
            End If

            'Scorro all'indietro per poter fare il delete su eventuali doppioni
            For i As Integer = dsNufe.Tables("MOVMAG").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsNufe.Tables("MOVMAG").Rows(i)("xx_selriga")) <> "S" Then Continue For

                ' Unlinking comes before Delete, because a deleted DataRow can no longer be read
                ' for its current values.
                oCleBoll.Nufe_CancellaCollegamento(Nothing, dsNufe.Tables("MOVMAG").Rows(i))
                dsNufe.Tables("MOVMAG").Rows.Item(i).Delete()
            Next

            ' AcceptChanges removes the deleted rows for good, so they are not kept as pending
            ' deletions. The Iva totals are then recomputed from the rows that remain.
            dsNufe.Tables("MOVMAG").AcceptChanges()

            oCleBoll.Nufe_CalcolaIvaCorpo()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oParam As New CLE__CLDP()

        Try
            ' For the lot column an article code is required. The zoom receives the typed text in
            ' strIn, the article in strTipo and the xx_fefase value in nAnno.
            If grvRigheFE.Focused AndAlso grvRigheFE.FocusedColumn.Equals(xx_felottox) Then
                If NTSCStr(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fecodart)).Trim = "" Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776114956390000, "Indicare prima il codice articolo"))
                    Exit Sub
                End If

                NTSZOOM.strIn = NTSCStr(grvRigheFE.EditingValue)
                oParam.strTipo = NTSCStr(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fecodart))
                oParam.nAnno = NTSCInt(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fefase))
                NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, oParam)

                ' Writes back only when the zoom changed the text, so an unchanged cell is not
                ' marked as edited.
                If NTSZOOM.strIn <> NTSCStr(grvRigheFE.EditingValue) Then
                    grvRigheFE.SetFocusedValue(NTSZOOM.strIn)
                End If

            ElseIf grvRigheFE.Focused AndAlso grvRigheFE.FocusedColumn.Equals(xx_feubic) Then
                If NTSCStr(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fecodart)).Trim = "" Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776114971210000, "Indicare prima il codice articolo"))
                    Exit Sub
                End If

                NTSZOOM.strIn = NTSCStr(grvRigheFE.EditingValue)
                oParam.strTipo = NTSCStr(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fecodart))
                oParam.nMagaz = NTSCInt(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_femagaz))
                oParam.nAnno = NTSCInt(grvRigheFE.GetRowCellValue(grvRigheFE.FocusedRowHandle, xx_fefase))
                NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, oParam)

                If NTSZOOM.strIn <> NTSCStr(grvRigheFE.EditingValue) Then
                    grvRigheFE.SetFocusedValue(NTSZOOM.strIn)
                End If

            Else
                ' Any other focused control or column gets the standard zoom.
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbSelTutto_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelTutto.ItemClick
        Try
            ' Row handles 0 to RowCount-1 are the rows currently in the view, so only those get
            ' the flag. AcceptChanges then keeps the flag change from staying pending on the
            ' table.
            For i As Integer = 0 To grvRighe.RowCount - 1
                grvRighe.SetRowCellValue(i, "xx_selriga", "S")
            Next
            dsNufe.Tables("MOVMAG").AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbDeselTutto_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselTutto.ItemClick
        Try
            ' Mirror of select-all, writing "N" to every row in the view.
            For i As Integer = 0 To grvRighe.RowCount - 1
                grvRighe.SetRowCellValue(i, "xx_selriga", "N")
            Next
            dsNufe.Tables("MOVMAG").AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbCancellaCollegamento_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaCollegamento.ItemClick
        Try
            ' ValidaLastControl commits any pending edit before the links are read.
            ValidaLastControl()

            ' Removes every link of the focused document row after confirmation, showing its
            ' mm_riga in the prompt. The focus-changed handler is then called directly to refresh
            ' what depends on the current row.
            If grvRighe.Focused AndAlso Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132161409473701249, "Confermi di rimuovere tutti i collegamenti della riga |" _
                                                & CStr(NTSCInt(grvRighe.NTSGetCurrentDataRow("mm_riga"))) & "| dalle righe della fattura elettronica?")) = DialogResult.No Then
                    Exit Sub
                End If

                If Not oCleBoll.Nufe_CancellaCollegamento(Nothing, grvRighe.NTSGetCurrentDataRow()) Then Exit Sub
                grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ElseIf grvRigheFE.Focused AndAlso Not grvRigheFE.NTSGetCurrentDataRow Is Nothing Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132161410505590866, "Confermi di rimuovere tutti i collegamenti della riga |" _
                                                & CStr(NTSCInt(grvRigheFE.NTSGetCurrentDataRow("xx_feriga"))) & "| dalle righe del documento di magazzino da creare?")) = DialogResult.No Then
                    Exit Sub
                End If

                If Not oCleBoll.Nufe_CancellaCollegamento(grvRigheFE.NTSGetCurrentDataRow(), Nothing) Then Exit Sub
                grvRigheFE_NTSFocusedRowChanged(grvRigheFE, Nothing)
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbCancellaTuttiCollegamenti_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaTuttiCollegamenti.ItemClick
        Try
            ValidaLastControl()

            ' A non-empty xx_feidcoll marks a linked invoice row; with no links the handler leaves
            ' without asking anything.
            If dsNufe.Tables("FEMOVMAG").Select("xx_feidcoll <> ''").Length = 0 Then Exit Sub

            If oApp.MsgBoxInfoRedYesNo_DefNo(oApp.Tr(Me, 132162085563968937, "Confermi di voler rimuovere tutti i collegamenti impostati tra" & vbCrLf & _
                             "le righe di fattura elettronica e le righe del documento da creare?")) = DialogResult.No Then
                Exit Sub
            End If

            'Scorro e faccio lo stesso ciclo di cancellaCollegamento
            For Each dr As DataRow In dsNufe.Tables("FEMOVMAG").Select("xx_feidcoll <> ''")
                If Not oCleBoll.Nufe_CancellaCollegamento(dr, Nothing) Then Exit Sub
            Next
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbAutocollegaOrdini_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAutocollegaOrdini.ItemClick
        Try
            ValidaLastControl()

            Cursor = Cursors.WaitCursor

            ' Automatic linking runs first. Links are then corrected from both sides, invoice rows
            ' by xx_feidcoll and document rows by xx_idcoll, and finally the Iva totals are
            ' recomputed. Any False result exits early without the completion message, and Finally
            ' still restores the cursor.
            If Not oCleBoll.Nufe_CollegaRigaOrdineCorpo(dsNufe, True) Then Exit Sub

            For Each dr As DataRow In dsNufe.Tables("FEMOVMAG").Select("xx_feidcoll <> ''")
                If Not oCleBoll.Nufe_CorreggiCollegamenti(dr, Nothing) Then Exit Sub
            Next

            For Each dr As DataRow In dsNufe.Tables("MOVMAG").Select("xx_idcoll <> ''")
                If Not oCleBoll.Nufe_CorreggiCollegamenti(Nothing, dr) Then Exit Sub
            Next

            If Not oCleBoll.Nufe_CalcolaIvaCorpo() Then Exit Sub

            Cursor = Cursors.Default

            oApp.MsgBoxInfo(oApp.Tr(Me, 132161426926466651, "Autocollegamento completato."))

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbInserisciRigaOrdine_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInserisciRigaOrdine.ItemClick
        Dim oParam As New CLE__CLDP()

        Try
            ValidaLastControl()

            ' The where clause from GetWhereHlmo limits the order rows to the header's account.
            ' When bApplicaFiltroDestInSelOrd is set, it is narrowed further to the header's
            ' destination code.
            oParam.strDescr = oCleBoll.GetWhereHlmo(NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")))
            If oCleBoll.bApplicaFiltroDestInSelOrd Then
                oParam.strDescr &= " And td_coddest = " & NTSCStr(oCleBoll.dttET.Rows(0)("et_coddest"))
            End If
            oParam.strTipo = oCleBoll.dttET.Rows(0)("et_tipork").ToString
            oParam.lContoCF = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))
            oParam.strCodart = ""
            oParam.nFase = 0
            oParam.dImporto = 0
            ' The header's et_commeca is passed only when bPassaCommessaTestataHLMO is set;
            ' otherwise 0 is passed.
            oParam.lCommessa = If(oCleBoll.bPassaCommessaTestataHLMO, NTSCInt(oCleBoll.dttET.Rows(0)("et_commeca")), 0)
            oParam.bFlag1 = oCleBoll.bNew
            oParam.nAnno = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno"))
            oParam.strAlfpar = NTSCStr(oCleBoll.dttET.Rows(0)("et_serie"))
            oParam.lNumreg = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc"))
            oParam.nTipologia = 2
            ' With bConsMultiEvasRigheOrdNote off, no table is passed and bFlag1 is forced to
            ' True, overriding the bNew value set above. With it on, dttEC is passed to the zoom.
            If Not oCleBoll.bConsMultiEvasRigheOrdNote Then
                oParam.oParam = Nothing
                oParam.bFlag1 = True
            Else
                oParam.oParam = oCleBoll.dttEC
            End If
            oParam.nMastro = 1

            NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oParam)

            ' The zoom returns the chosen rows as a DataTable in oParam.oParam. A missing or empty
            ' table means nothing was picked, so nothing is inserted.
            If oParam Is Nothing Then Exit Sub
            If oParam.oParam Is Nothing Then Exit Sub
            CType(oParam.oParam, DataTable).AcceptChanges()
            If oParam.oParam Is Nothing Then Exit Sub
            If CType(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            ' Mode "R" inserts the selected order rows, while the whole-order handler below uses
            ' "T". After insertion the Iva totals are recomputed.
            If Not oCleBoll.Nufe_InserisciRigheOrdine("R", CType(oParam.oParam, DataTable)) Then Exit Sub
            dsNufe.Tables("MOVMAG").AcceptChanges()

            If Not oCleBoll.Nufe_CalcolaIvaCorpo() Then Exit Sub

            Cursor = Cursors.Default

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbInserisciOrdini_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInserisciOrdini.ItemClick
        Dim oParam As New CLE__CLDP()

        Try
            ValidaLastControl()

            ' Whole orders are chosen through ZOOMTESTORD with the GetWhereHltd filter for the
            ' account, tipologia 1 and the plant code from dtoGestStab.
            oParam.strDescr = oCleBoll.GetWhereHltd(NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")))
            If oCleBoll.bApplicaFiltroDestInSelOrd Then
                oParam.strDescr &= " AND td_coddest = " & NTSCStr(oCleBoll.dttET.Rows(0)("et_coddest"))
            End If
            oParam.nTipologia = 1
            oParam.nCodStab = oCleBoll.dtoGestStab.nCodStab

            NTSZOOM.ZoomStrIn("ZOOMTESTORD", DittaCorrente, oParam)

            If oParam Is Nothing Then Exit Sub
            If oParam.oParam Is Nothing Then Exit Sub
            CType(oParam.oParam, DataTable).AcceptChanges()
            If oParam.oParam Is Nothing Then Exit Sub
            If CType(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Cursor = Cursors.WaitCursor

            ' Any failure in insertion or Iva calculation leaves through Exit Sub, and Finally
            ' resets the cursor.
            If Not oCleBoll.Nufe_InserisciRigheOrdine("T", CType(oParam.oParam, DataTable)) Then Exit Sub
            dsNufe.Tables("MOVMAG").AcceptChanges()

            If Not oCleBoll.Nufe_CalcolaIvaCorpo() Then Exit Sub

            Cursor = Cursors.Default

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbVisCastelletto_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tlbVisCastelletto.CheckedChanged
        Try
            ' When checked, the Iva panel and its splitter are shown through GctlSetVisible; when
            ' unchecked, both are hidden directly.
            If tlbVisCastelletto.Checked Then
                GctlSetVisible(pnIva)
                GctlSetVisible(spSplitterH)
            Else
                pnIva.Visible = False
                spSplitterH.Visible = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

End Class
