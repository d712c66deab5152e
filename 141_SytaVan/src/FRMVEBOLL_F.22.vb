' Handles the quick-search toolbar command on the document form. It checks which header field or
' grid column has focus, fills a CLE__PATB parameter object with the context that lookup needs,
' opens the matching NTSZOOM lookup and writes the chosen code back, usually only when it differs
' from the current value. Picking a document opens it through tlbApri_ItemClick. Picking several
' articles saves the document, then appends and saves one row per extra article through oCleBoll.
' Unhandled fields fall back to the standard zoom, and the bulk-insert flag is cleared in Finally
' on every exit.
Imports SytaVan.CLE__CLDOC
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLA__SHARED
Imports SytaVan.CLA__DATA
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__PATB

Partial Public Class FRMVEBOLL_F
  Inherits FRM__CHIL

#Region "Manutentore Automatico"

  'ATTENZIONE: non spostare o modificare queste procedure, sono generate automaticamente
  'ultima modifica -->   MANUT:1   DATA:30/10/2019

#Region "TlbZoom_Click - ATTENZIONE: viene sovrascritta automaticamente"

  ' Viene generata sull'evento click del menu "Ricerca veloce"

  'Zoom standard su TAB
  'MENU:1,0,5
  '#STDINSERT

  Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
    ' Holds the control found for the zoom when none of the header fields below has focus.
    Dim AppoggiorOBJ As Control = Nothing
    ' A new parameter object on every click, so values set for one lookup are not carried into the
    ' next.
    Dim par As CLE__PATB = New CLE__PATB
    Try
      If edEt_conto.Focused Then 'campo codice cliente/fornitore zoom ZOOMNANAGRA
        '#STDINSERT
        SetFastZoom(edEt_conto.Text, par)
        NTSZOOM.strIn = edEt_conto.Text
        par.bVisGriglia = True
        par.bTipoProposto = True
        par.nMastro = 0
        ' The party type follows the document type: "C" when the first TESTA row's et_tipork is an
        ' issued document, otherwise "F", so the header table must have a row loaded.
        If oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, False) Then
          par.strTipo = "C"
        Else
          par.strTipo = "F"
        End If
        NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, par)
        ' NTSTextDB is set only when the lookup returned a different code, so an unchanged or
        ' cancelled lookup leaves the field as it was.
        If NTSZOOM.strIn <> edEt_conto.Text Then
          edEt_conto.NTSTextDB = NTSZOOM.strIn
        End If

      ElseIf edEt_coddest.Focused Or edEt_coddest2.Focused Then 'campo codice destinazione zoom ZOOMDESTDIV
        '#STDINSERT
        If edEt_coddest.Focused Then
          SetFastZoom(edEt_coddest.Text, par)
          NTSZOOM.strIn = edEt_coddest.Text
        Else
          SetFastZoom(edEt_coddest2.Text, par)
          NTSZOOM.strIn = edEt_coddest2.Text
        End If
        ' Destinations are narrowed to the account currently held by oCleBoll.
        par.lContoCF = oCleBoll.lContoCF
        NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, par)
        ' Focus is tested again to decide which of the two destination fields receives the result.
        If edEt_coddest.Focused Then
          If NTSZOOM.strIn <> edEt_coddest.Text Then
            edEt_coddest.NTSTextDB = NTSZOOM.strIn
          End If
        ElseIf NTSZOOM.strIn <> edEt_coddest2.Text Then
          edEt_coddest2.NTSTextDB = NTSZOOM.strIn
        End If

      ElseIf edNumDoc.Focused Or cbTipoDoc.Focused Then 'campo codice documento zoom ZOOMDOCUMENTI
        '#STDINSERT
        If tsBoll.Visible Then
          Return
        End If
        par.nTipologia = 1
        par.strTipo = cbTipoDoc.SelectedValue.ToString
        par.strAlfpar = edSerieDoc.Text
        par.nAnno = NTSCInt(edAnnoDoc.Text)
        ' strIn is emptied first so that an empty result after the lookup means no document was
        ' chosen.
        NTSZOOM.strIn = ""
        NTSZOOM.ZoomStrIn("ZOOMDOCUMENTI", DittaCorrente, par)
        If NTSZOOM.strIn = "" Then Return
        ' A table returned in oParam is copied into dttOpens, then the original is cleared and
        ' detached from par.
        If Not CType(par.oParam, DataTable) Is Nothing Then
          dttOpens = CType(par.oParam, DataTable).Copy
          CType(par.oParam, DataTable).Clear()
          par.oParam = Nothing
        End If
        ' With more than one document, prev/next are hidden and the header keys come from the
        ' first row; otherwise dttOpens is emptied, prev/next disabled, and series and number come
        ' from par.strAlfpar and par.lNumpar.
        If dttOpens.Rows.Count > 1 Then
          GctlSetVisEnab(tlbApriDocPrec, False)
          GctlSetVisEnab(tlbApriDocSucc, False)
          cbTipoDoc.SelectedValue = dttOpens.Rows(0)("tm_tipork").ToString
          edAnnoDoc.Text = dttOpens.Rows(0)("tm_anno").ToString
          edSerieDoc.Text = dttOpens.Rows(0)("tm_serie").ToString
          edNumDoc.Text = dttOpens.Rows(0)("tm_numdoc").ToString
        Else
          dttOpens.Clear()
          tlbApriDocPrec.Enabled = False
          tlbApriDocSucc.Enabled = False
          edSerieDoc.Text = par.strAlfpar
          edNumDoc.Text = par.lNumpar.ToString
        End If
        ' Opens the document identified by the header fields just filled.
        tlbApri_ItemClick(Me, Nothing)

      ElseIf edEt_cab.Focused Then 'campo ABI CAB zoom ZOOMABICAB
        '#STDINSERT
        SetFastZoom(edEt_cab.Text, par)
        ' The ABI code travels in strDescr to narrow the CAB list; the result is applied only when
        ' non-empty and different.
        par.strDescr = edEt_abi.Text
        NTSZOOM.strIn = ""
        NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, par)
        If NTSZOOM.strIn <> edEt_cab.Text And NTSZOOM.strIn <> "" Then
          edEt_cab.NTSTextDB = NTSZOOM.strIn
        End If

      ElseIf edSerieDoc.Focused Then 'campo Numerazione documenti zoom ZOOMSERIE
        '#STDINSERT
        If CType(NTSCInt(edAnnoDoc.Text), Integer) = 0 Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
          Exit Sub
        End If
        SetFastZoom(edSerieDoc.Text, par)
        par.strDescr = NTSCStr(cbTipoDoc.SelectedValue)
        ' The document type is passed in strDescr and the year in lContoCF; the result is read
        ' from par.strOut, not strIn.
        par.lContoCF = NTSCInt(edAnnoDoc.Text)
        NTSZOOM.strIn = ""
        NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, par)
        If par.strOut <> "" Then edSerieDoc.NTSTextDB = par.strOut

      Else
        AppoggiorOBJ = NTSFindControlForZoom()
        If AppoggiorOBJ Is Nothing Then Exit Sub
        ' Only a control whose type name contains NTSGrid gets the column-specific lookups below.
        If AppoggiorOBJ.GetType.ToString.IndexOf("NTSGrid") > -1 Then 'zoom solo se zoomabile
          'valuta dalla griglia
          '#STDINSERT
          SetFastZoom(NTSCStr(grvRighe.EditingValue), par)
          If grvRighe.FocusedColumn.Equals(ec_codart) Then
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            par.nMagaz = NTSCInt(edEt_magaz.Text)
            par.nListino = NTSCInt(edEt_listino.Text)
            par.lContoCF = oCleBoll.lContoCF
            par.bTipoProposto = False
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, par)
            ' A strIn of "*" means the article lookup returned a multiple selection in par.oParam:
            ' the first row goes into the current grid row and the others become new rows.
            If NTSZOOM.strIn = "*" Then
              If Not CType(par.oParam, DataTable) Is Nothing AndAlso CType(par.oParam, DataTable).Rows.Count > 0 Then
                If NTSCStr(CType(par.oParam, DataTable).Rows(0).Item("codart")) <> NTSCStr(grvRighe.GetFocusedValue) Then
                  grvRighe.SetFocusedValue(NTSCStr(CType(par.oParam, DataTable).Rows(0).Item("codart")))
                  ' Quantity 1 is set only when several articles were chosen and the row has no
                  ' xxo_codtagl.
                  If CType(par.oParam, DataTable).Rows.Count > 1 Then
                    If NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("xxo_codtagl")) = 0 Then
                      grvRighe.NTSGetCurrentDataRow().Item("ec_quant") = 1
                    End If
                  End If
                End If
                '#STDINSERT
                CType(par.oParam, DataTable).Rows(0).Delete()
                CType(par.oParam, DataTable).AcceptChanges()
                'Inseriti gli articoli ordinabili da zoom
                If CType(par.oParam, DataTable).Rows.Count > 0 Then
                  'salva documento prima di iniziare con gli inserimenti delle ec da zoom
                  oCleBoll.bInInsertArticoDaZoom = True
                  ' The current document is saved before any row is added; if that save fails
                  ' control jumps to ExitRoutine, and Finally still clears the flag.
                  If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                    GoTo ExitRoutine
                  End If
                  'fine salvataggio documento
                  Dim dttRowZoom As System.Data.DataRow
                  Dim dttr As System.Data.DataRow
                  For Each dttRowZoom In CType(par.oParam, DataTable).Rows
                    ' The new row is read back by its index as the last row of dttEC.
                    oCleBoll.dttEC.Rows.Add(oCleBoll.dttEC.NewRow)
                    dttr = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
                    dttr("codditt") = "."
                    dttr("codditt") = DittaCorrente
                    dttr("ec_codart") = dttRowZoom("codart").ToString
                    If NTSCInt(dttr("xxo_codtagl")) = 0 Then
                      dttr("ec_quant") = 1
                    End If
                    dttr = Nothing
                    'salva ec
                    If Not oCleBoll.RecordSalva(oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
                      oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()
                    End If
                    'fine salvataggio ec
                  Next
                  oCleBoll.bInInsertArticoDaZoom = False
                End If
                ' Clearing the selection table and rerunning the focused-row handler refreshes the
                ' row-dependent state.
                CType(par.oParam, DataTable).Clear()
                grvRighe_NTSFocusedRowChanged(Me, Nothing)
              End If
            Else
              ' Single selection: the cell changes only when the chosen code differs.
              If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                grvRighe.SetFocusedValue(NTSZOOM.strIn)
              End If
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_fase) Then
            'zoom sulla fase articolo
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            ' The row's article code is passed in strTipo to restrict the phases listed.
            par.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
            NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca) Then
            'zoom sulla task
            If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then
              oApp.MsgBoxInfo(oApp.Tr(Me, 128776115180102000, "Indicare prima il codice commessa"))
              Exit Sub
            End If
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            par.lCommessa = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
            '#STDINSERT
            NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(xxo_lottox) Then
            ' Lot and location lookups need an article code; the row's phase is passed in nAnno.
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
              oApp.MsgBoxInfo(oApp.Tr(Me, 128776114956390000, "Indicare prima il codice articolo"))
              Exit Sub
            End If
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            par.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
            par.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
            NTSZOOM.ZoomStrIn("ZOOMANALOTTI", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz) Then
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
              oApp.MsgBoxInfo(oApp.Tr(Me, 128776114971210000, "Indicare prima il codice articolo"))
              Exit Sub
            End If
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            par.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
            ' The location lookup is also narrowed to the row's warehouse.
            par.nMagaz = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_magaz))
            par.nAnno = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_fase))
            NTSZOOM.ZoomStrIn("ZOOMUBICAZ", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_codclie) Then
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            par.bVisGriglia = True
            par.bTipoProposto = True
            par.nMastro = 0
            ' The row-level account lookup is fixed to type "C".
            par.strTipo = "C"
            NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_prezzo) Then
            'zoom listino vendita
            If Not ckEt_scorpo.Checked And NTSCInt(edEt_valuta.Text) = 0 Then
              ApriVisualizzaListini(0)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_preziva) Then
            'zoom listino vendita
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di caricho da produzione interno."))
              Exit Sub
            End If
            If ckEt_scorpo.Checked Then
              ApriVisualizzaListini(1)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_prezvalc) Then
            'zoom listino vendita
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129055183188166190, "Prezzo in valuta non modificabile per le righe di caricho da produzione interno."))
              Exit Sub
            End If
            If NTSCInt(edEt_valuta.Text) <> 0 Then
              ApriVisualizzaListini(2)
            End If
          ElseIf grvRighe.FocusedColumn.Equals(ec_pmtaskid) Then
            '#STDINSERT
            SetFastZoom(NTSCStr(grvRighe.EditingValue), par)
            NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
            Dim nTipologia As Integer = 0
            Dim lCommessa As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca"))
            Dim bStanziamenti As Boolean = True
            Dim bLiv2 As Boolean = False
            Dim bGetMaxLevel As Boolean = True
            Dim strAlfpar As String = "1345678BC"
            Dim bCercaTaskAperti As Boolean = oCleBoll.bPMSoloTaskRilasciatiMG
            ' An article code of "D" is sent as empty.
            Dim strCodArt As String = IIf(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) = "D", "", NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))).ToString
            Dim lContoMat As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_contocontr"))
            Dim lMomento As Integer = 0
            Dim nLiv1 As Integer = 0
            Dim nLiv2 As Integer = 0
            Dim nCenRis As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_codcena"))
            Dim lSottoconto As Integer = NTSCInt(edEt_conto.Text)
            Dim nValOrig As Integer = 5
            Dim lLrioOrdCli As Integer = 0
            par.nTipologia = nTipologia
            par.lCommessa = lCommessa
            par.bStanziamenti = bStanziamenti
            par.bLiv2 = bLiv2
            ' With bModPM on, strTipo packs twelve values joined by ";" in the fixed order written
            ' here, so swapping two changes which value lands in each position; otherwise only the
            ' row's ec_subcommeca is sent.
            If oCleBoll.bModPM Then
              par.strTipo = CLN__STD.NTSCStr(bGetMaxLevel) & ";" & strAlfpar & ";" & CLN__STD.NTSCStr(bCercaTaskAperti) & ";" & strCodArt & ";" & CLN__STD.NTSCStr(lContoMat) & ";" & CLN__STD.NTSCStr(lMomento) & ";" & CLN__STD.NTSCStr(nLiv1) & ";" & CLN__STD.NTSCStr(nLiv2) & ";" & CLN__STD.NTSCStr(nCenRis) & ";" & CLN__STD.NTSCStr(lSottoconto) & ";" & CLN__STD.NTSCStr(nValOrig) & ";" & CLN__STD.NTSCStr(lLrioOrdCli)
            Else
              par.strTipo = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_subcommeca"))
            End If
            NTSZOOM.ZoomStrIn("ZOOMTASK", DittaCorrente, par)
            If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
              grvRighe.SetFocusedValue(NTSZOOM.strIn)
            End If
          Else
            ' Grid columns not handled above use the standard zoom.
            NTSCallStandardZoom()
          End If
        Else 'gestione std
          NTSCallStandardZoom()
        End If
      End If 'BOTTONI STANDARD

      ' And binds tighter than Or, so the column tests apply only while the grid has focus; after
      ' lookups on these fields the cached tables are reloaded.
      If edEt_codese.Focused Or edEt_controp.Focused Or edEt_magaz.Focused Or edEt_magaz2.Focused Or grRighe.ContainsFocus And (grvRighe.FocusedColumn.Equals(ec_magaz) Or grvRighe.FocusedColumn.Equals(ec_magaz2) Or grvRighe.FocusedColumn.Equals(ec_controp) Or grvRighe.FocusedColumn.Equals(ec_codiva)) Then
        oCleBoll.CaricaTabelleCache()
      End If

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Finally runs on Return, Exit Sub, GoTo and errors alike, so the bulk-insert flag is always
      ' reset.
      Me.oCleBoll.bInInsertArticoDaZoom = False
    End Try
' Reached by the GoTo when saving the document before the bulk insert fails.
ExitRoutine:
  End Sub

#End Region

#End Region

End Class
