' Toolbar handlers for a document-editing child form whose rows sit in the CORPO table of dsBoll,
' shown in grvRighe and managed by the business object oCleBoll. Handlers that change the document
' commit pending edits first, calling ValidaLastControl, OkTestata or RecordSalva on the current
' dcBollRighe position, and hand the work to an oCleBoll method. Other handlers copy values from
' the focused grid row into a parameter object and open another program through oMenu.RunChild or
' NTSZOOM, then read back any DataTable it returns. Each handler sends exceptions to GestError,
' and those that show the wait cursor reset it in a Finally block.
Imports System.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.CLN__STD


Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region "Dichiarazioni Variabili"

#End Region

#Region "EventiChiamanteEsterno"

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbInsRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRiga.ItemClick
        ' Inserts a row whose ec_riga falls halfway between the focused row's number and the
        ' nearest lower number already in CORPO.
        Dim dr As DataRow() = Nothing
        Dim i As Integer = 0
        Dim iRigaIns As Integer = 0
        Dim iRigaMag As Integer = 0
        Try
            ' An empty body has no row to insert before, so the handler does nothing.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                Exit Sub
            End If
            ' A negative row handle means no data row has focus, so there is no ec_riga to insert
            ' before.
            If Me.grvRighe.FocusedRowHandle < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055184125629598, "Posizionarsi prima su una riga già compilata"))
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Saves the focused row first so its edits are committed before a new row is added; if
            ' the save fails, nothing is inserted.
            If Not oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            ' Sorting the lower-numbered rows descending puts the immediate predecessor first; if
            ' there is none, iRigaMag stays 0.
            dr = dsBoll.Tables("CORPO").Select("ec_riga < " & NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "ec_riga DESC")
            If dr.Length > 0 Then
                iRigaMag = NTSCInt(dr(0)("ec_riga"))
            End If
            ' Midpoint with truncation. Focused 30 after 20 gives (30-20)/2=5, so the new row is
            ' 25. Focused 10 with no predecessor gives 5. Focused 21 after 20 gives Fix(0.5)=0, so
            ' the result is 20, which the next check rejects.
            iRigaIns = NTSCInt(Fix(NTSCDec((NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_riga")) - iRigaMag) / 2) + iRigaMag))
            ' Adjacent numbers leave no free midpoint, so the insert is refused with the clashing
            ' number in the message.
            If dsBoll.Tables("CORPO").Select("ec_riga = " & iRigaIns.ToString).Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055184230816806, "Impossibile inserire una riga intermedia; riga |" & iRigaIns.ToString & "| già presente nel corpo del documento"))
                Exit Sub
            End If
            dsBoll.Tables("CORPO").Rows.Add(dsBoll.Tables("CORPO").NewRow())
            dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1)("codditt") = "."
            ' The new row gets the current company code and the computed number; the remaining
            ' columns keep the DataTable defaults.
            dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1)("codditt") = DittaCorrente
            dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1)("ec_riga") = iRigaIns
            ' Moves oCleBoll.lCrighe back by one nIncremContatoreRiga step, because this row takes
            ' the explicit number iRigaIns.
            oCleBoll.lCrighe -= oCleBoll.nIncremContatoreRiga
            ' Scans the grid's row handles for the new number, focuses that row and marks its
            ' DataRow as Added.
            For i = 0 To grvRighe.RowCount - 1
                If NTSCInt(grvRighe.GetRowCellValue(i, "ec_riga")) = iRigaIns Then
                    grvRighe.FocusedRowHandle = i
                    Me.grvRighe.NTSGetCurrentDataRow.SetAdded()
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit, including the early Exit Sub calls after the wait cursor was
            ' set.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbVisDispVariante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispVariante.ItemClick
        ' Opens the FRMTCDIPT child for the focused row's article. The row needs a valid article,
        ' a nonzero xxo_codtagl and a nonzero warehouse.
        Dim clePar As New CLE__CLDP
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub
            If NTSCInt(grvRighe.NTSGetCurrentDataRow()!xxo_codtagl) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128577303104218750, "Articolo non gestito a Taglie e colori"))
                Exit Sub
            End If
            If NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_magaz) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055184370701726, "Magazzino sulla riga non impostato"))
                Exit Sub
            End If

            clePar.Ditta = DittaCorrente
            clePar.strNomProg = "BS--HLAP"
            ' Builds a pipe-separated parameter string as from/to pairs. A blank-padded value
            ' paired with a run of "z" spans the whole range, while the article and warehouse
            ' pairs repeat the same value to restrict the result to this row. The field order and
            ' widths must match what the called program parses.
            clePar.strParam = "".PadLeft(12) _
                               & "|" & "".PadLeft(12, "z"C) _
                               & "|" & NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_codart) _
                               & "|" & NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_codart) _
                               & "|" & NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_magaz).ToString _
                               & "|" & NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_magaz).ToString _
                               & "|" & "".PadLeft(18) _
                               & "|" & "".PadLeft(18, "z"C) _
                               & "|0|999999999|0|999999999|0|9999|ARTPROTC|" & "".PadLeft(6, "S"C) & "".PadLeft(14, "N"C) & "|0|0"

            ' clePar goes to the child as its argument object, with the company and the calling
            ' program name set above.
            oMenu.RunChild("SytaVan", "FRMTCDIPT", "", DittaCorrente, "", "BNTCDIPT", clePar, "", True, True)

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick
        ' Recomputes ec_colli for the focused row from its quantity, then refreshes prices if they
        ' are expressed in another unit.
        Dim strCodEntità As String = ""
        Dim decQta As Decimal = 0
        Try
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_codart).Trim = "" Then Exit Sub
            With Me.grvRighe.NTSGetCurrentDataRow
                ' For article codes "D" and "M", colli is a straight copy of the quantity with no
                ' unit conversion.
                If NTSCStr(.Item("ec_codart")) = "D" Or NTSCStr(.Item("ec_codart")) = "M" Then
                    ' bInValidazQuant stays raised only while ec_colli is written and is lowered
                    ' straight after; the Catch block also lowers it so an exception cannot leave
                    ' it set.
                    oCleBoll.bInValidazQuant = True
                    Me.grvRighe.NTSGetCurrentDataRow!ec_colli = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_quant)
                    oCleBoll.bInValidazQuant = False
                    Exit Sub
                End If
                ' ConvQuantUM converts ec_quant and the three measures from ec_ump to ec_unmis,
                ' rounded to oApp.NDecQta decimals, into decQta. ec_colli changes only when the
                ' call returns True.
                If DirectCast(oCleBoll.oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, _
                        NTSCDec(.Item("ec_quant")), NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")), _
                        .Item("ec_unmis").ToString, decQta, strCodEntità, oApp.NDecQta, ".", ".", -1D, ".", -1D, ".", ".") Then
                    oCleBoll.bInValidazQuant = True
                    .Item("ec_colli") = decQta
                    oCleBoll.bInValidazQuant = False
                    ' A non-empty strCodEntità returned by the conversion is shown to the user as
                    ' an error message.
                    If strCodEntità <> "" Then
                        oApp.MsgBoxErr(strCodEntità)
                    End If
                End If
                ' When ec_umprz is "S", commercial conditions are reapplied to the row before
                ' SettaValoriRiga recomputes its values, and that order matters.
                If .Item("ec_umprz").ToString = "S" Then
                    oCleBoll.SettaCondCommerciali(True, False, False, Me.grvRighe.NTSGetCurrentDataRow, 0, 0, False)
                    oCleBoll.SettaValoriRiga(Me.grvRighe.NTSGetCurrentDataRow)
                End If
            End With
        Catch ex As Exception
            oCleBoll.bInValidazQuant = False
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

   ''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
        ' Packs the focused row's pricing data into a one-row DataTable and opens FRMVECOPA with
        ' it.
        Dim clePar As New CLE__CLDP
        Dim dtPar As New DataTable
        Dim DRT() As DataRow = Nothing
        Dim iLavoro As Integer = 0
        Dim dPrezzo As Decimal = 0
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub
            ' Refused when the price refers to a unit of measure other than the main one (ec_umprz
            ' = "S").
            If NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_umprz).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115682184000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                                                "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If
            ' Documents of type "T" are allowed only when oCleBoll.bTerzista is set.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))
                Exit Sub
            End If
            ' Valida Ultima riga prima di Salvare
            ValidaLastControl()
            ' Column names and types form the layout FRMVECOPA reads from ctlPar1, so renaming one
            ' breaks the handoff.
            dtPar.Columns.Add("conto", GetType(Integer))
            dtPar.Columns.Add("coddest", GetType(Integer))
            dtPar.Columns.Add("valuta", GetType(Integer))
            dtPar.Columns.Add("agente", GetType(Integer))
            dtPar.Columns.Add("agente2", GetType(Integer))
            dtPar.Columns.Add("datdoc", GetType(String))
            dtPar.Columns.Add("codart", GetType(String))
            dtPar.Columns.Add("fase", GetType(Integer))
            dtPar.Columns.Add("quant", GetType(Decimal))
            dtPar.Columns.Add("prezzo", GetType(Decimal))
            dtPar.Columns.Add("prezvalc", GetType(Decimal))
            dtPar.Columns.Add("prznet", GetType(String))
            dtPar.Columns.Add("perqta", GetType(Integer))
            dtPar.Columns.Add("ump", GetType(String))
            dtPar.Columns.Add("scont1", GetType(Decimal))
            dtPar.Columns.Add("scont2", GetType(Decimal))
            dtPar.Columns.Add("scont3", GetType(Decimal))
            dtPar.Columns.Add("scont4", GetType(Decimal))
            dtPar.Columns.Add("scont5", GetType(Decimal))
            dtPar.Columns.Add("scont6", GetType(Decimal))
            dtPar.Columns.Add("provv", GetType(Decimal))
            dtPar.Columns.Add("provv2", GetType(Decimal))
            dtPar.Columns.Add("codlavo", GetType(Integer))
            dtPar.Columns.Add("codtpro", GetType(Integer))
            ' For type "T", the work code comes from the first LAVCENT row linked to this ec_riga,
            ' ordered by lce_riga and lce_rigaa. In every other case, or when no such row exists,
            ' it stays 0.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                iLavoro = 0
                DRT = dsBoll.Tables("LAVCENT").Select("lce_riga = " & Me.grvRighe.NTSGetCurrentDataRow()!ec_riga.ToString, "lce_riga, lce_rigaa")
                If DRT.Length > 0 Then
                    iLavoro = NTSCInt(DRT(0).Item("lce_codlavo"))
                End If
            End If
            ' With ckEt_scorpo checked the VAT-inclusive price ec_preziva is passed; otherwise
            ' ec_prezzo is passed.
            If Me.ckEt_scorpo.Checked Then
                dPrezzo = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_preziva)
            Else
                dPrezzo = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_prezzo)
            End If
            dtPar.Rows.Add(dtPar.NewRow)
            With dtPar.Rows(0)
                .Item("conto") = NTSCInt(edEt_conto.Text)
                .Item("coddest") = NTSCInt(edEt_coddest.Text)
                .Item("valuta") = NTSCInt(edEt_valuta.Text)
                .Item("agente") = NTSCInt(edEt_codagen.Text)
                ' The second agent is always passed as 0, whatever the header holds.
                .Item("agente2") = 0
                ' The date travels as a short date string, so its format follows the current
                ' culture.
                .Item("datdoc") = NTSCDate(edet_datdoc.Text).ToShortDateString
                .Item("codart") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_codart)
                .Item("fase") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_fase)
                .Item("quant") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_quant)
                .Item("prezzo") = dPrezzo
                .Item("prezvalc") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_prezvalc)
                .Item("prznet") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_flprznet)
                .Item("perqta") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_perqta)
                .Item("ump") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_ump)
                .Item("scont1") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont1)
                .Item("scont2") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont2)
                .Item("scont3") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont3)
                .Item("scont4") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont4)
                .Item("scont5") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont5)
                .Item("scont6") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_scont6)
                .Item("provv") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_provv)
                .Item("provv2") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_provv2)
                .Item("codlavo") = iLavoro
                .Item("codtpro") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_codtpro)
            End With
            ' AcceptChanges leaves the single row Unchanged before the table is handed over.
            dtPar.AcceptChanges()
            clePar.Ditta = DittaCorrente
            clePar.strNomProg = "BNVEBOLL"
            clePar.ctlPar1 = dtPar
            clePar.bPar1 = False
            oMenu.RunChild("SytaVan", "FRMVECOPA", "", DittaCorrente, "", "BNVECOPA", clePar, "", True, True)
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbRigheOrdBarcode_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRigheOrdBarcode.ItemClick
        Try
            ' Delegates to SelezionaOrdini with mode "B".
            SelezionaOrdini("B")
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbRicFiscDaRiem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicFiscDaRiem.ItemClick
        ' Lets the user pick fiscal receipts to reissue and imports them into the document. This
        ' is allowed only when the document type is "I".
        Dim clePar As New CLE__PATB
        Try
            If Me.cbTipoDoc.SelectedValue <> "I" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128708966090781250, "Questo tipo di documento non consente la selezione delle Ricevute fiscali da riemettere."))
                Exit Sub
            End If
            ' If the header is not valid, focus returns to tsBoll and nothing is selected.
            If Not oCleBoll.OkTestata Then
                tsBoll.Focus()
                Exit Sub
            End If
            clePar.strDescr = oCleBoll.GetWhereHlri
            ' The zoom is filtered by the WHERE text from GetWhereHlri and returns its selection
            ' as a DataTable in clePar.oParam.
            NTSZOOM.ZoomStrIn("ZOOMTESTMAGRI", DittaCorrente, clePar)
            ' Nothing or an empty table means no selection, so nothing is imported.
            If clePar.oParam Is Nothing Then
                Exit Sub
            End If
            If CType(clePar.oParam, DataTable).Rows.Count = 0 Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' On import failure the handler exits without moving focus; the Finally block still
            ' restores the cursor.
            If Not oCleBoll.ImportaRicevuteFiscali(CType(clePar.oParam, DataTable)) Then
                Exit Sub
            End If
            tsBoll.Focus()
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

	''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbIntegraRighe_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIntegraRighe.ItemClick
        ' Opens FRMVEADRG to pick rows to add, then passes the chosen rows to
        ' oCleBoll.IntegraRighe.
        Dim cArgRet As CLE__CLDP = Nothing

        Try
            ' Requires bit 65536 of lModuliDittaDitt. For example, 65537 And 65536 = 65536 passes,
            ' while 1 And 65536 = 0 is refused.
            If (oCleBoll.lModuliDittaDitt And 65536) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705251194531250, "Funzionalità non disponibile quando non è attivo il modulo 'Tentata vendita'."))
                Exit Sub
            End If
            If Me.cbTipoDoc.SelectedValue = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705207108906250, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'."))
                Exit Sub
            End If
            ' The order is validate the last edited control, check the header, then save the
            ' current row, so the integration works on committed data.
            ValidaLastControl()
            If Not oCleBoll.OkTestata Then
                Exit Sub
            End If
            If Not Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            cArgRet = New CLE__CLDP
            cArgRet.Ditta = DittaCorrente
            cArgRet.strNomProg = "BSVEBOLL"
            cArgRet.ctlPar1 = Nothing
            ' The child form writes its selection to cArgRet.ctlPar1; a value still Nothing or an
            ' empty table means nothing was chosen.
            oMenu.RunChild("SytaVan", "FRMVEADRG", "", Me.DittaCorrente, "", "BNMGDOCU", cArgRet, "", True, True)
            If cArgRet.ctlPar1 Is Nothing Then Exit Sub
            If CType(cArgRet.ctlPar1, DataTable).Rows.Count = 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Me.oCleBoll.IntegraRighe(CType(cArgRet.ctlPar1, DataTable))
            ' The returned table is emptied once IntegraRighe has consumed it.
            CType(cArgRet.ctlPar1, DataTable).Clear()
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

   ''%<summary>Vedi progr. Apps</summary>
    Overridable Sub tlbScaricaMagaz_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricaMagaz.ItemClick
        Try
            ' The wait cursor is set before validation here, and the Finally block resets it on
            ' every early exit.
            Me.Cursor = Cursors.WaitCursor
            ' Valida Ultima riga prima di Salvare
            ValidaLastControl()
            If Not oCleBoll.OkTestata Then
                Exit Sub
            End If
            If Not Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If
            ' ScaricaMagaz runs only after the header check and the save of the current row have
            ' both succeeded.
            Me.oCleBoll.ScaricaMagaz()
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

End Class
