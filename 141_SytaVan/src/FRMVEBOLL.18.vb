' Runs once when the child document form first becomes active. It loads the current company's
' data, restores the last used document type, year and series, and sizes the filter and bottom
' panels from saved settings. If the caller passed launch parameters, it opens an existing
' document or creates a new one from them. Most creation routes follow the same order: select a
' type, apply a model through ImpostaModelloParametriApertura, create the header through
' tlbNuovo_ItemClick, then fill header fields and rows from the caller's tables. Without launch
' parameters it sets a default date range and loads the document list through RicercaDoc.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE_VEBOL
Imports SytaVan.CLN_GCTL
Imports SytaVan.CLN_GCTL.GridCtrl
Imports DevExpress.XtraPrinting

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  ''' <summary>
  ''' Handles the form's ActivatedFirst event; an Exit Sub anywhere in the body skips all later
  ''' setup, including row mode, the default search and the column hiding, and only the Finally
  ''' block still runs.
  ''' </summary>
  Public Overridable Sub FRMVEBOLL_ActivatedFirst(sender As Object, e As System.EventArgs) Handles Me.ActivatedFirst
    Dim strPar() As String
    Dim nRet As Int32, strRet As String

    Try

      ' Stays True for the whole setup and is cleared near the end; Finally clears it too, so an
      ' early Exit Sub or an exception never leaves it set.
      bInFormActivateFirst = True
      SbLogStartChildAdd("FRMVEBOLL_ActivatedFirst Start")
      ' The start log is shown at once only when the form's name does not end in VEBOLL, as with a
      ' form of another name built on this class.
      If Not Me.Name.ToUpper.EndsWith("VEBOLL") Then SbLogStartChildShow()

      ' frmParent is left as it was when there is no parent control; TryCast gives Nothing when
      ' the parent form is not a FRM__BASE_DOC.
      If Not Me.Parent Is Nothing Then frmParent = TryCast(Me.Parent.FindForm(), FRM__BASE_DOC)

      ' The wait cursor is put back to the default in Finally on every exit path.
      Cursor = Cursors.WaitCursor
      ' Carica Dati della Ditta Corrente
      If Not LeggiDatiDitta() Then Exit Sub

      ' When a model is in use, the type already set by the model is kept and the stored last type
      ' is ignored.
      If Not oApp.oGvar.bModelliDoc Then
        ' Se e' stato selezionato un Modello non prendo l'ultimo Tipo Doc digitato
        ' Inizializza il Tipo Documento
        cbTipoDoc.SelectedValue = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastTipoDoc", " ", " ", "A")
        ' A stored type that is not among the combo's items leaves SelectedIndex at -1, so the
        ' first type in the list is chosen instead.
        If cbTipoDoc.SelectedIndex = -1 Then cbTipoDoc.SelectedIndex = 0
      End If

      ' The year falls back to the current year when no value was saved.
      edAnnoDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastAnnoDoc", Date.Now.Year.ToString, " ", Date.Now.Year.ToString)
      ' il modello non deve sovrascrivere il valore da preferenze
      If Not oApp.oGvar.bModelliDoc Then
        ' The saved series is loaded only into an empty editor, so a series already present is not
        ' overwritten.
        If String.IsNullOrWhiteSpace(edSerieDoc.Text) Then
          edSerieDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastSerieDoc", "", " ", "")
        End If
      End If

      ' Called directly so the type-dependent setup runs for the restored type, even when setting
      ' SelectedValue raised no change event.
      cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)
      ' Limits the model list to the types held in the type combo's data source.
      ceModd.LimitaModelliDaComboTipiRk(cbTipoDoc.DataSource)

      ' Carica i Parametri di Filtro
      nFiltMaxRow = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FiltriAperturaMaxRow", "20", " ", "20"))
      ' Values from -1 to 999999 are accepted; anything outside, such as -5 or 1000000, reverts to
      ' 20.
      If nFiltMaxRow < -1 Or nFiltMaxRow > 999999 Then
        nFiltMaxRow = 20
      End If

      ' Appends the limit to the filter frame's caption through the translation call, for example
      ' " (Massimo ultimi 20 documenti)".
      fmFiltriHome.Text = fmFiltriHome.Text & oApp.Tr(Me, 131055307774198671, " (Massimo ultimi |" & nFiltMaxRow.ToString & "| documenti)")
      ' A limit of 0 or -1 hides the home panel; any positive limit shows it.
      If nFiltMaxRow > 0 Then
        pnHome.Visible = True
      Else
        pnHome.Visible = False
      End If

      ' Restores the saved splitter height, using the current height as the default.
      pnWingBottom.Height = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "Recent", ".", "SplitterLayout", pnWingBottom.Height.ToString, " ", pnWingBottom.Height.ToString))
      ' A saved height larger than the containing panel is cut to 300 less than pnWing's height.
      If pnWingBottom.Height > pnWing.Height Then
        pnWingBottom.Height = pnWing.Height - 300
      End If
      ' Lower bound of 0.3125 * nDpi: at 96 dpi this gives 30 pixels, so the bottom panel never
      ' collapses below that.
      If pnWingBottom.Height < (0.3125 * nDpi) Then   'circa 6mm
        pnWingBottom.Height = NTSCInt(0.3125 * nDpi)  'circa 6mm
      End If

      ' Apertura Documento dalla Routine di Ricerca
      If Not oCallParams Is Nothing Then

        ' A non-empty strParam picks a route from its first token; otherwise dPar1 or ctlPar1
        ' decides what is opened.
        If oCallParams.strParam <> "" Then
          ' Tokens are positional: index 1 is the document type, and the meaning of the later
          ' indexes depends on the route. A string with too few tokens raises an index error,
          ' which is handled by GestErr.
          strPar = oCallParams.strParam.Split(";"c)
          ' The route token is trimmed and uppercased, so " nuov" selects the same route as
          ' "NUOV".
          Select Case strPar(0).Trim.ToUpper
            Case "NUOV"
              ' Runs only when the New button is both visible and enabled; otherwise nothing is
              ' opened.
              If tlbNuovo.Visible And tlbNuovo.Enabled Then
                ' Type "U" is mapped to "T" before counting matching rows in the type list; zero
                ' matches ends the method without creating anything.
                nRet = cbTipoDoc.DataSource.Select("cod = '" & IIf(strPar(1).Trim = "U", "T", strPar(1)).ToString & "'").Length
                If nRet = 0 Then
                  Exit Sub
                End If
                strRet = ""
                ' strRet is cleared and passed with the raw type token; the returned value
                ' replaces the type token, and strRet is then given to
                ' ImpostaModelloParametriApertura.
                strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
                cbTipoDoc.SelectedValue = IIf(strPar(1).Trim = "U", "T", strPar(1)).ToString
                ' Called after each programmatic change of the type combo, before the model is
                ' applied and the document is created.
                ValidaLastControl()

                ' A False result stops the whole activation, skipping all later setup.
                If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                  Exit Sub
                End If

                ' An unmatched type falls back to the first type and ends this route without
                ' creating a document.
                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  edSerieDoc.Text = strPar(2)  '=> Serie modello

                  ' Invoked as if the user had pressed New; the new header row appears in
                  ' oCleBoll.dttET, and an empty table means creation did not happen.
                  tlbNuovo_ItemClick(tlbNuovo, Nothing)

                  If oCleBoll.dttET.Rows.Count = 0 Then
                    Exit Sub
                  End If

                  ' Header fields come from tokens 3, 4, 5 and 7, converted through NTSCInt; token
                  ' 6 is not read, and token 8 is copied as plain text.
                  edEt_conto.Text = NTSCInt(strPar(3)).ToString
                  edEt_tipobf.Text = NTSCInt(strPar(4)).ToString
                  edEt_commeca.Text = NTSCInt(strPar(5)).ToString
                  edEt_codpaga.Text = NTSCInt(strPar(7)).ToString
                  edEt_riferim.Text = strPar(8)

                  oApp.MsgBoxErr("Messaggio per programmatore: caricare/proporre righe documento da motrans ...")
                End If
              End If

            ' Like NUOV, but the year comes from token 2, the series is not set, and only the
            ' account (token 3) is filled after creation, through NTSTextDB. The type token is not
            ' trimmed here.
            Case "NUOD"
              If tlbNuovo.Visible And tlbNuovo.Enabled Then
                nRet = cbTipoDoc.DataSource.Select("cod = '" & IIf(strPar(1) = "U", "T", strPar(1)).ToString & "'").Length
                If nRet = 0 Then
                  Exit Sub
                End If
                strRet = ""
                strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
                cbTipoDoc.SelectedValue = IIf(strPar(1) = "U", "T", strPar(1)).ToString
                ValidaLastControl()

                If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                  Exit Sub
                End If

                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  edAnnoDoc.Text = NTSCInt(strPar(2)).ToString

                  tlbNuovo_ItemClick(tlbNuovo, Nothing)

                  If oCleBoll.dttET.Rows.Count = 0 Then
                    Exit Sub
                  End If

                  ' With bPreload set, the causal field is set to "0" before the account is
                  ' assigned.
                  If bPreload Then
                    edEt_caustra.Text = "0"
                  End If
                  edEt_conto.NTSTextDB = NTSCInt(strPar(3)).ToString
                End If
              End If

            ' Here the model part is split off the type before the lookup, and "U" is not mapped
            ' to "T".
            Case "NUOR"
              ' apertura del nuovo documento con proposizione delle righe dei documenti di origine
              If tlbNuovo.Visible And tlbNuovo.Enabled Then

                strRet = ""
                strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)

                ' The lookup uses the bare type code left after the split.
                nRet = cbTipoDoc.DataSource.Select("cod = '" & strPar(1) & "'").Length
                If nRet = 0 Then
                  Exit Sub
                End If

                cbTipoDoc.SelectedValue = strPar(1)
                ValidaLastControl()

                If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                  Exit Sub
                End If

                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  edAnnoDoc.Text = strPar(2)
                  edSerieDoc.Text = strPar(3)  '=> Serie modello

                  tlbNuovo_ItemClick(tlbNuovo, Nothing)

                  ' Also covers a header table that was never created.
                  If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                    Exit Sub
                  End If

                  ' A document number of zero after creation means no number was assigned, so no
                  ' rows are imported.
                  If NTSCInt(edNumDoc.Text) = 0 Then
                    Exit Sub
                  End If

                  ' ctlPar1 must be a DataTable; its first row supplies the account (xx_conto) and
                  ' the optional xx_ header columns below.
                  Dim dttPar1 As DataTable = CType(oCallParams.ctlPar1, DataTable)

                  edEt_conto.NTSTextDB = NTSCStr(dttPar1.Rows(0).Item("xx_conto"))

                  ' The type code is copied according to nIgnoraTipobfTestata1Ordine: at -2 only
                  ' when the proforma box is unchecked, at 0 always, and at any other value never.
                  If dttPar1.Columns.Contains("xx_tipobf") Then
                    Select Case oCleBoll.nIgnoraTipobfTestata1Ordine
                      Case -2
                        If Not ckEt_proforma.Checked Then
                          edEt_tipobf.TextInt = NTSCInt(dttPar1.Rows(0)!xx_tipobf)
                        End If
                      Case 0
                        edEt_tipobf.TextInt = NTSCInt(dttPar1.Rows(0)!xx_tipobf)
                    End Select
                  End If

                  If dttPar1.Rows.Count > 0 Then
                    ' Each reference field (year, series, number, date) is copied only when the
                    ' caller's table has the matching xx_ column.
                    If dttPar1.Columns.Contains("xx_annpar") Then
                      edEt_annpar.TextInt = NTSCInt(dttPar1.Rows(0)!xx_annpar)
                    End If

                    If dttPar1.Columns.Contains("xx_alfpar") Then
                      edEt_alfpar.TextStr = NTSCStr(dttPar1.Rows(0)!xx_alfpar)
                    End If

                    If dttPar1.Columns.Contains("xx_numpar") Then
                      edEt_numpar.TextInt = NTSCInt(dttPar1.Rows(0)!xx_numpar)
                    End If

                    If dttPar1.Columns.Contains("xx_datpar") Then
                      edEt_datpar.TextData = NTSCDate(dttPar1.Rows(0)!xx_datpar)
                    End If
                  End If

                  ' bImportaDaDkkons is True only while ImportaRigheDaOrdDoc runs, so the import
                  ' can tell it was started from this route.
                  oCleBoll.bImportaDaDkkons = True
                  oCleBoll.ImportaRigheDaOrdDoc(dttPar1)
                  oCleBoll.bImportaDaDkkons = False
                  ' Sets the imported CORPO rows to the Unchanged state once the import is done.
                  dsBoll.Tables("CORPO").AcceptChanges()

                End If
              End If

            ' Unlike the routes above, the New button's state is not checked; ValidaLastControl
            ' runs both before and after the type is set.
            Case "EVAD"
              'Nuovo documento ed evasione automatica
              strRet = ""
              strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
              ValidaLastControl()
              cbTipoDoc.SelectedValue = strPar(1)
              ValidaLastControl()

              If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                Exit Sub
              End If

              edAnnoDoc.Text = strPar(2)
              edSerieDoc.Text = strPar(3)

              tlbNuovo_ItemClick(tlbNuovo, Nothing)

              If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                Exit Sub
              End If

              If NTSCInt(edNumDoc.Text) = 0 Then
                Exit Sub
              End If

              Dim dttParam1 As DataTable = CType(oCallParams.ctlPar1, DataTable)

              ' The account comes from xx_conto in the first row of the caller's table.
              edEt_conto.NTSTextDB = NTSCStr(dttParam1.Rows(0).Item("xx_conto"))
              ' Only for the caller BNDKKONS, et_scorpo is copied into the header from xx_scorpo
              ' when present, otherwise from td_scorpo; with neither column it is left unchanged.
              If oCallParams.strNomProg = "BNDKKONS" Then
                If dttParam1.Columns.Contains("xx_scorpo") Then
                  oCleBoll.dttET.Rows(0)("et_scorpo") = NTSCStr(dttParam1.Rows(0).Item("xx_scorpo"))
                ElseIf dttParam1.Columns.Contains("td_scorpo") Then
                  oCleBoll.dttET.Rows(0)("et_scorpo") = NTSCStr(dttParam1.Rows(0).Item("td_scorpo"))
                End If
              End If

              ' Orders are imported first, then a new grid row is started, and then down-payment
              ' rows are returned, in that order.
              oCleBoll.ImportaOrdini("R", dttParam1)
              grvRighe.NTSNuovo("")
              oCleBoll.RitornaRigheAcconti()

            ' The account comes from tm_conto, and notes are imported before the imported rows are
            ' filtered.
            Case "EVNO"
              ' evasione da documenti convergenti
              strRet = ""
              strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
              cbTipoDoc.SelectedValue = strPar(1)
              ValidaLastControl()

              If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                Exit Sub
              End If

              edAnnoDoc.Text = strPar(2)
              edSerieDoc.Text = strPar(3)

              tlbNuovo_ItemClick(tlbNuovo, Nothing)

              If oCleBoll.dttET.Rows.Count = 0 Then
                Exit Sub
              End If

              Dim dttParam As DataTable = CType(oCallParams.ctlPar1, DataTable)
              edEt_conto.NTSTextDB = NTSCStr(dttParam.Rows(0).Item("tm_conto"))

              oCleBoll.ImportaNote(dttParam)

              'Cancella le righe importate che non corrispondono ai documenti selezionati
              If Not oCallParams.ctlPar2 Is Nothing Then
                ' ctlPar2 holds the selected source rows. Each row of dttEC is kept only if a
                ' selected row matches it on type, year, series, number and line. For example, a
                ' row with ec_npnum 15 and ec_npriga 3 survives only if some selected row has
                ' tm_numdoc 15 and mm_riga 3 with the same type, year and series.
                Dim dRowTD110() As DataRow = CType(oCallParams.ctlPar2, DataRow())
                Dim bFindTD210 As Boolean
                For Each drRowTD210 As DataRow In oCleBoll.dttEC.Rows
                  bFindTD210 = False
                  For Each drRowTD110 As DataRow In dRowTD110
                    ' Text keys are compared through CStrSQL and numeric keys through NTSCInt on
                    ' both sides.
                    If CStrSQL(drRowTD110.Item("tm_tipork")) = CStrSQL(drRowTD210.Item("ec_nptipo")) AndAlso _
                       NTSCInt(drRowTD110.Item("tm_anno")) = NTSCInt(drRowTD210.Item("ec_npanno")) AndAlso _
                       CStrSQL(drRowTD110.Item("tm_serie")) = CStrSQL(drRowTD210.Item("ec_npserie")) AndAlso _
                       NTSCInt(drRowTD110.Item("tm_numdoc")) = NTSCInt(drRowTD210.Item("ec_npnum")) AndAlso _
                       NTSCInt(drRowTD110.Item("mm_riga")) = NTSCInt(drRowTD210.Item("ec_npriga")) Then
                      bFindTD210 = True
                      Exit For
                    End If
                  Next
                  ' Unmatched rows are marked with Delete; the AcceptChanges that follows the loop
                  ' removes them from dttEC.
                  If Not bFindTD210 Then
                    drRowTD210.Delete()
                  End If
                Next
                oCleBoll.dttEC.AcceptChanges()
              End If

            ' Like EVAD, but the document date also comes from token 4, and the drop-shipping
            ' table is attached before the orders are imported.
            Case "EVDS"
              ' evasione da documenti trasformati in proforma (drop shipping)
              strRet = ""
              strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
              cbTipoDoc.SelectedValue = strPar(1)
              ValidaLastControl()

              If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                Exit Sub
              End If

              edAnnoDoc.Text = strPar(2)
              edSerieDoc.Text = strPar(3)
              edet_datdoc.Text = strPar(4)

              tlbNuovo_ItemClick(tlbNuovo, Nothing)

              If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                Exit Sub
              End If

              If NTSCInt(edNumDoc.Text) = 0 Then
                Exit Sub
              End If

              Dim dttPar As DataTable = CType(oCallParams.ctlPar1, DataTable)
              edEt_conto.NTSTextDB = NTSCStr(dttPar.Rows(0)!xx_conto)
              ' dttDropShip_Evasione holds the caller's second table during the import; Finally
              ' resets it to Nothing.
              oCleBoll.dttDropShip_Evasione = CType(oCallParams.ctlPar2, DataTable)
              oCleBoll.ImportaOrdini("R", dttPar)

              Dim dttFind As New DataTable

              ' Looks up code "1" in TABPEDS. When tb_stornaacc is "S", the same dttFind is
              ' reloaded with the TABTPBF row for the header's type code.
              oMenu.ValCodiceDb("1", Me.DittaCorrente, "TABPEDS", "N", "", dttFind, "", "", "")
              If dttFind.Rows.Count > 0 AndAlso NTSCStr(dttFind.Rows(0).Item("tb_stornaacc")) = "S" Then
                oMenu.ValCodiceDb(edEt_tipobf.Text, Me.DittaCorrente, "TABTPBF", "N", "", dttFind, "", "", "")
                ' Only a type code whose tb_flacconto is "E" triggers the automatic down-payment
                ' selection, run with bDS_StornoAutomAcc set and reset around it.
                If dttFind.Rows.Count > 0 AndAlso NTSCStr(dttFind.Rows(0).Item("tb_flacconto")) = "E" Then
                  oCleBoll.bDS_StornoAutomAcc = True
                  tlbSelezAcconti_ItemClick(tlbSelezAcconti, Nothing)
                  oCleBoll.bDS_StornoAutomAcc = False
                End If
              End If

            ' The account comes from lContoCF; the type code comes from nTipologia unless a model
            ' is in use.
            Case "BCLP"
              'Nuovo documento da bolle
              strRet = ""
              strPar(1) = ParametriAvvio_SeparaTiporkModello(strPar(1), strRet)
              cbTipoDoc.SelectedValue = strPar(1)
              ValidaLastControl()

              If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                Exit Sub
              End If

              edAnnoDoc.Text = strPar(2)
              edSerieDoc.Text = strPar(3)
              edet_datdoc.Text = strPar(4)

              tlbNuovo_ItemClick(tlbNuovo, Nothing)

              If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                Exit Sub
              End If

              If NTSCInt(edNumDoc.Text) = 0 Then
                Exit Sub
              End If

              Dim dttBolle As DataTable = CType(oCallParams.ctlPar1, DataTable)

              edEt_conto.NTSTextDB = NTSCStr(oCallParams.lContoCF)
              If Not oApp.oGvar.bModelliDoc Then
                edEt_tipobf.NTSTextDB = NTSCStr(oCallParams.nTipologia)
              End If

              Dim dttCaus As New DataTable
              ' The causal code must exist in TABCAUM; otherwise the route stops before the
              ' warehouse is set.
              oMenu.ValCodiceDb(edEt_causale.Text, Me.DittaCorrente, "TABCAUM", "N", "", dttCaus, "", "", "")
              If dttCaus.Rows.Count = 0 Then
                Exit Sub
              End If

              ' Picks the warehouse field from the causal's tb_esist. For type M, -1 fills
              ' edEt_magaz and any other value fills edEt_magaz2; for type B, 1 fills edEt_magaz.
              ' Other types set neither field.
              Select Case NTSCStr(cbTipoDoc.SelectedValue)
                Case "M"
                  If NTSCInt(dttCaus.Rows(0)!tb_esist) = -1 Then
                    edEt_magaz.NTSTextDB = NTSCStr(oCallParams.nMagaz)
                  Else
                    edEt_magaz2.NTSTextDB = NTSCStr(oCallParams.nMagaz)
                  End If
                Case "B"
                  If NTSCInt(dttCaus.Rows(0)!tb_esist) = 1 Then
                    edEt_magaz.NTSTextDB = NTSCStr(oCallParams.nMagaz)
                  Else
                    edEt_magaz2.NTSTextDB = NTSCStr(oCallParams.nMagaz)
                  End If
              End Select
              dttCaus.Clear()
              dttCaus.Dispose()

              ' The header must pass OkTestata before any rows are imported.
              If Not oCleBoll.OkTestata() Then
                Exit Sub
              End If

              ' For a header of type B, the zero-price message is turned off; it is not turned
              ' back on in this method.
              If NTSCStr(oCleBoll.dttET.Rows(0)!et_tipork) = "B" Then
                oCleBoll.bDisabilitaMsgPrezzoZero = True
              End If

              ' A failed import ends the activation, so row mode and the final setup are skipped.
              If Not oCleBoll.ImportaRigheImpProd(dttBolle) Then
                Exit Sub
              End If

            ' The model code comes from token 1; a blank code does nothing else.
            Case "APMO"
              ' nuovo documento a partire da un modello
              ceModd.edModello.Text = strPar(1)
              If ceModd.edModello.Text.Trim <> "" Then
                ' With a model given, the model editor is locked and bNoCambioModelloDaDkkons is
                ' set before the search runs.
                ceModd.edModello.Enabled = False

                bNoCambioModelloDaDkkons = True

                RicercaDoc()
              End If

            Case "BNKS"
              ' Opening is handed entirely to ApriDocDaBNKSCONS.
              ApriDocDaBNKSCONS()

            ' Opens an existing document: token 1 is the type, 2 the year, 3 the series and 4 the
            ' number; optional token 5 names a row and optional token 6 a model.
            Case Else
              If tlbApri.Visible And tlbApri.Enabled Then
                nRet = cbTipoDoc.DataSource.Select("cod = '" & IIf(strPar(1) = "U", "T", strPar(1)).ToString & "'").Length
                If nRet = 0 Then
                  Exit Sub
                End If

                ' More than six tokens means index 6 exists, and it is used as the document's
                ' model.
                If strPar.Length > 6 Then
                  ' Fix 0008626: ANNULLAMENTO DOCUMENTI FE    
                  oCleBoll.strModelloDoc = strPar(6)
                  ceModd.edModello.Text = strPar(6)
                End If

                cbTipoDoc.SelectedValue = IIf(strPar(1) = "U", "T", strPar(1)).ToString
                ValidaLastControl()

                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  edAnnoDoc.Text = NTSCInt(strPar(2)).ToString
                  edSerieDoc.Text = strPar(3)
                  edNumDoc.Text = NTSCInt(strPar(4)).ToString

                  ' The callers BNVEFDIN and BNVEFDIN_NO_SAVE set bCallFromFdin before Apri so the
                  ' opening knows its origin.
                  If Not oCallParams.strNomProg Is Nothing AndAlso _
                    (oCallParams.strNomProg.ToUpper = "BNVEFDIN" OrElse _
                    oCallParams.strNomProg.ToUpper = "BNVEFDIN_NO_SAVE") Then
                    oCleBoll.bCallFromFdin = True
                  End If

                  Apri()

                  ' Fix 0011271: FRONT END DINAMICO - FUNZIONE IMPORTA DOCUMENTO
                  If oCleBoll.bCallFromFdin AndAlso oCleBoll.bRipristinaDocumento Then
                    ' When the opening asked for the document to be restored, the form closes
                    ' instead of staying open.
                    Me.Close()
                    Exit Sub
                  End If

                  ' Fix 0011426: BLOCCO MODIFICHE IN FRONT END DINAMICO PER PARAMETRO
                  If Not oCallParams.strNomProg Is Nothing AndAlso oCallParams.strNomProg.ToUpper = "BNVEFDIN_NO_SAVE" Then
                    ' For BNVEFDIN_NO_SAVE, save and delete are disabled after opening, so the
                    ' document can be viewed but not saved or deleted from here.
                    tlbSalva.Enabled = False
                    tlbCancella.Enabled = False
                  End If

                  ' If the number is still zero after Apri but a header row was loaded, the key
                  ' editors are refilled from that row so they show the opened document.
                  If NTSCInt(edNumDoc.Text) = 0 AndAlso dsBoll IsNot Nothing AndAlso dsBoll.Tables("TESTA") IsNot Nothing AndAlso dsBoll.Tables("TESTA").Rows.Count > 0 Then
                    With dsBoll.Tables("TESTA").Rows(0)
                      cbTipoDoc.SelectedValue = NTSCStr(.Item("et_tipork"))
                      edAnnoDoc.Text = NTSCStr(.Item("et_anno"))
                      edSerieDoc.Text = NTSCStr(.Item("et_serie"))
                      edNumDoc.Text = NTSCStr(.Item("et_numdoc"))
                    End With
                  End If

                  ' Apertura di una Riga specifica
                  If strPar.Length > 5 Then
                    ' Looks for the row whose ec_riga equals token 5, such as "…;12" for row 12,
                    ' then switches to the rows tab and moves to that row. With no match the
                    ' position is unchanged.
                    For nScanDcBollRighe As Int32 = 0 To dcBollRighe.List.Count - 1
                      If strPar(5) = "-2" Then
                        ' Fix 0011441: non debbono essere aperte righe
                        Exit For
                      ElseIf NTSCInt(CType(CType(dcBollRighe.List(nScanDcBollRighe), System.Data.DataRowView).Row, System.Data.DataRow).Item("ec_riga")) = NTSCInt(strPar(5)) Then
                        tsBoll.SelectedTabPage = TabPage2
                        dcBollRighe.Position = nScanDcBollRighe
                        Exit For
                      End If
                    Next
                  End If
                End If
              End If
          End Select

        ElseIf oCallParams.dPar1 <> 0 Then
          ' A non-zero dPar1 only stores a proposed account; no document is opened.
          lContoProposto = NTSCInt(oCallParams.dPar1)

        ElseIf Not oCallParams.ctlPar1 Is Nothing Then

          ' For callers other than BSFECONS, ctlPar1 is a list of documents and strPar5
          ' ("type;year;series;number") chooses which one to open.
          If oCallParams.strNomProg <> "BSFECONS" Then

            bNoResetDttOpens = True
            ' dttOpens refers to the caller's table itself, not a copy.
            dttOpens = CType(oCallParams.ctlPar1, DataTable)
            Dim arrParam5() As String = oCallParams.strPar5.Split(";"c)

            Dim bFindSel As Boolean = False
            For nPos As Int32 = 0 To dttOpens.Rows.Count - 1
              ' Keys are compared as text against each column's ToString, so a number token like
              ' "015" does not match a stored 15.
              If arrParam5(0) = dttOpens.Rows(nPos).Item("tm_tipork").ToString And _
                arrParam5(1) = dttOpens.Rows(nPos).Item("tm_anno").ToString And _
                arrParam5(2) = dttOpens.Rows(nPos).Item("tm_serie").ToString And _
                arrParam5(3) = dttOpens.Rows(nPos).Item("tm_numdoc").ToString Then
                cbTipoDoc.SelectedValue = dttOpens.Rows(nPos).Item("tm_tipork").ToString
                ValidaLastControl()
                edAnnoDoc.Text = dttOpens.Rows(nPos).Item("tm_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(nPos).Item("tm_serie").ToString
                edNumDoc.Text = dttOpens.Rows(nPos).Item("tm_numdoc").ToString
                Apri()
                bFindSel = True
                Exit For
              End If
            Next

            ' Without a match the first listed document is opened; an empty table raises an error,
            ' handled by GestErr.
            If Not bFindSel Then
              cbTipoDoc.SelectedValue = dttOpens.Rows(0).Item("tm_tipork").ToString
              ValidaLastControl()
              edAnnoDoc.Text = dttOpens.Rows(0).Item("tm_anno").ToString
              edSerieDoc.Text = dttOpens.Rows(0).Item("tm_serie").ToString
              edNumDoc.Text = dttOpens.Rows(0).Item("tm_numdoc").ToString
              Apri()
            End If

          Else

            If tlbNuovo.Visible And tlbNuovo.Enabled Then
              ' A strCodice of "+" takes the branch for issued e-invoices; any other value takes
              ' the branch for received ones.
              If oCallParams.strCodice <> "+" Then

                ' carica dati documenti ricevuti
                Dim drParam1 As DataRow = CType(oCallParams.ctlPar1, DataRow)

                ' Received TD04 or TD08 documents start as type "J"; all others start as "L".
                Dim strTipoAvvio As String = If(NTSCStr(drParam1!tm_tipodoc) = "TD04" Or NTSCStr(drParam1!tm_tipodoc) = "TD08", "J", "L")
                strRet = ""
                strTipoAvvio = ParametriAvvio_SeparaTiporkModello(strTipoAvvio, strRet)
                cbTipoDoc.SelectedValue = strTipoAvvio
                ValidaLastControl()

                If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                  Exit Sub
                End If

                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  ' The year is taken from tm_datadoc only when the company check passes and
                  ' CreaMG_UsaDataDocumento is -1 for the selected type; otherwise it comes from
                  ' tm_dtoraconsdest.
                  If CType(CType(oCleBoll, CLE__BASN).oCleComm, CLELBMENU).FE_IsDittaRSM(Me.DittaCorrente) AndAlso _
                    NTSCInt(oMenu.GetSettingBus("BSFECONS", "OPZIONI", ".", "CreaMG_UsaDataDocumento", "0", cbTipoDoc.SelectedValue, "0")) = -1 Then
                    edAnnoDoc.Text = NTSCDate(drParam1!tm_datadoc).Year.ToString
                  Else
                    edAnnoDoc.Text = NTSCDate(drParam1!tm_dtoraconsdest).Year.ToString
                  End If

                  ' A model's series takes precedence over the FE_SeriePredefinita setting.
                  If ceModd.strModelloCodice <> "" Then
                    edSerieDoc.Text = ceModd.strModelloSerie
                  Else
                    edSerieDoc.Text = oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_SeriePredefinita", " ", " ", " ")
                  End If

                  tlbNuovo_ItemClick(tlbNuovo, Nothing)

                  If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                    Exit Sub
                  End If

                  If NTSCInt(edNumDoc.Text) = 0 Then
                    Exit Sub
                  End If

                  edEt_conto.NTSTextDB = NTSCStr(drParam1!tm_conto)

                  Dim nPrimoTipoBFTD02 As Int32 = 0
                  Dim nPrimoTipoBF As Int32 = 0

                  Dim dttFind As New DataTable

                  ' proposta automatica del tipo bolla/fattura
                  If NTSCStr(drParam1!tm_tipodoc) = "TD02" Then
                    nPrimoTipoBFTD02 = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_TipoBFTD02", "0", " ", "0"))
                    If nPrimoTipoBFTD02 <> 0 Then
                      edEt_tipobf.NTSTextDB = NTSCStr(nPrimoTipoBFTD02)
                    End If
                  Else
                    nPrimoTipoBF = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_TipoBF", "0", " ", "0"))
                    If nPrimoTipoBF <> 0 Then
                      edEt_tipobf.NTSTextDB = NTSCStr(nPrimoTipoBF)
                    End If
                  End If

                  ' Without a TABTPBF row for the type code, the down-payment consistency check is
                  ' skipped.
                  oMenu.ValCodiceDb(edEt_tipobf.Text, Me.DittaCorrente, "TABTPBF", "N", "", dttFind, "", "", "")
                  If dttFind.Rows.Count > 0 Then

                    Dim bOkContinuo As Boolean = True

                    ' TD02 requires a down-payment type code (tb_flacconto "S"), and any other
                    ' document must not use one; either mismatch blocks the import.
                    If NTSCStr(drParam1!tm_tipodoc) = "TD02" AndAlso NTSCStr(dttFind.Rows(0).Item("tb_flacconto")) <> "S" Then
                      oApp.MsgBoxInfo(oApp.Tr(Me, 133009669026199999, "ATTENZIONE! È stata selezionata una fattura elettronica di tipo" & vbCrLf &
                                    "'TD02 - Acconto/anticipo su fattura' ma il tipo bolla/fattura" & vbCrLf &
                                    "indicato non è di acconto: impossibile proseguire."))
                      bOkContinuo = False

                    ElseIf NTSCStr(drParam1!tm_tipodoc) <> "TD02" AndAlso NTSCStr(dttFind.Rows(0).Item("tb_flacconto")) = "S" Then

                      oApp.MsgBoxInfo(oApp.Tr(Me, 133010778463011553, "ATTENZIONE! È stato indicato un tipo bolla/fattura di acconto, ma" & vbCrLf &
                            "la fattura elettronica selezionata non è di tipo" & vbCrLf &
                            "'TD02 - Acconto/anticipo su fattura': impossibile proseguire."))
                      bOkContinuo = False

                    End If

                    If Not bOkContinuo Then
                      ' The change flag is cleared, the new document is reverted through
                      ' tlbRipristina_ItemClick, and the form is closed.
                      oCleBoll.bHasChangesET = False

                      tlbRipristina_ItemClick(tlbRipristina, Nothing)
                      Me.Close()
                      Exit Sub
                    End If
                  End If

                  ' Reached only after the header checks pass; the rest of the creation is handed
                  ' to tlbNuovoDaFE_ItemClick.
                  tlbNuovoDaFE_ItemClick(tlbNuovoDaFE, Nothing)

                End If

              Else

                ' carica dati documenti emessi
                Dim drParam1 As DataRow = CType(oCallParams.ctlPar1, DataRow)

                Dim strTipoAvvio As String = ""
                ' Issued TD04/TD08 become credit notes, TD05 debit notes, and every other code an
                ' immediate invoice.
                Select Case NTSCStr(drParam1!tm_tipodoc)
                  Case "TD04", "TD08"
                    strTipoAvvio = NTSTipoRk.Tipi.Nota_Acc_Em__N
                  Case "TD05"
                    strTipoAvvio = NTSTipoRk.Tipi.Nota_Add_Em__E
                  Case Else
                    strTipoAvvio = NTSTipoRk.Tipi.Fatt_Imm_Em__A
                End Select

                strRet = ""
                strTipoAvvio = ParametriAvvio_SeparaTiporkModello(strTipoAvvio, strRet)
                cbTipoDoc.SelectedValue = strTipoAvvio
                ValidaLastControl()

                If Not ImpostaModelloParametriApertura(cbTipoDoc.SelectedValue, strRet) Then
                  Exit Sub
                End If

                If cbTipoDoc.SelectedIndex = -1 Then
                  cbTipoDoc.SelectedIndex = 0
                Else
                  edAnnoDoc.Text = NTSCDate(drParam1!tm_datadoc).Year.ToString

                  ' The series defaults to the per-type FE_SeriePredefinita_DocEmessi setting.
                  ' When Nufe_GetPrinotFromFe returns a row with tb_tipoprot "1", its series and
                  ' number replace it. -1 marks that no number was found.
                  Dim strSerieTesta As String = oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_SeriePredefinita_DocEmessi", " ", strTipoAvvio, " ")
                  Dim numPredefinitoSerieTesta As Int32 = -1

                  Dim dttInfoBolla As New DataTable
                  ' A False result ends the activation before any document is created.
                  If Not oCleBoll.Nufe_GetPrinotFromFe(drParam1, dttInfoBolla) Then Exit Sub

                  If dttInfoBolla.Rows.Count > 0 AndAlso NTSCStr(dttInfoBolla.Rows(0).Item("tb_tipoprot")) = "1" Then
                    strSerieTesta = NTSCStr(dttInfoBolla.Rows(0).Item("pn_alfdoc"))
                    numPredefinitoSerieTesta = NTSCInt(dttInfoBolla.Rows(0).Item("pn_numdoc"))
                  End If

                  ' A model's series still takes precedence over both the setting and the series
                  ' found for the e-invoice.
                  If ceModd.strModelloCodice <> "" Then
                    edSerieDoc.Text = ceModd.strModelloSerie
                  Else
                    edSerieDoc.Text = strSerieTesta
                  End If

                  ' The found number is preset only when it is 0 or greater.
                  If numPredefinitoSerieTesta >= 0 Then
                    edNumDoc.TextInt = numPredefinitoSerieTesta
                  End If

                  ' The year/date check is turned off only during creation, and the previous value
                  ' is then restored.
                  Dim bOldDisabilita As Boolean = oCleBoll.bDisabilitaCheckAnnoData
                  oCleBoll.bDisabilitaCheckAnnoData = True
                  tlbNuovo_ItemClick(tlbNuovo, Nothing)
                  oCleBoll.bDisabilitaCheckAnnoData = bOldDisabilita

                  If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 Then
                    Exit Sub
                  End If

                  If NTSCInt(edNumDoc.Text) = 0 Then
                    Exit Sub
                  End If

                  ' The document date and account are applied after creation, using the e-invoice
                  ' date.
                  edet_datdoc.NTSTextDB = NTSCDate(drParam1!tm_datadoc).ToShortDateString
                  edEt_conto.NTSTextDB = NTSCStr(drParam1!tm_conto)

                  Dim nPrimoTipoBFTD02 As Int32 = 0
                  Dim nPrimoTipoBF As Int32 = 0

                  ' proposta automatica del tipo bolla/fattura
                  If NTSCStr(drParam1!tm_tipodoc) = "TD02" Then
                    nPrimoTipoBFTD02 = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_TipoBFTD02", "0", " ", "0"))
                    If nPrimoTipoBFTD02 <> 0 Then
                      edEt_tipobf.NTSTextDB = NTSCStr(nPrimoTipoBFTD02)
                    End If
                  Else
                    ' Issued documents use FE_TipoBF_DocEmessi instead of FE_TipoBF.
                    nPrimoTipoBF = NTSCInt(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FE_TipoBF_DocEmessi", "0", " ", "0"))
                    If nPrimoTipoBF <> 0 Then
                      edEt_tipobf.NTSTextDB = NTSCStr(nPrimoTipoBF)
                    End If
                  End If

                  Dim dttFind As New DataTable
                  oMenu.ValCodiceDb(edEt_tipobf.Text, Me.DittaCorrente, "TABTPBF", "N", "", dttFind, "", "", "")
                  If dttFind.Rows.Count > 0 Then

                    Dim bOkContinuo As Boolean = True

                    If NTSCStr(drParam1!tm_tipodoc) = "TD02" AndAlso NTSCStr(dttFind.Rows(0).Item("tb_flacconto")) <> "S" Then
                      oApp.MsgBoxInfo(oApp.Tr(Me, 133172133635592112, "ATTENZIONE! È stata selezionata una fattura elettronica di tipo" & vbCrLf &
                                    "'TD02 - Acconto/anticipo su fattura' ma il tipo bolla/fattura" & vbCrLf &
                                    "indicato non è di acconto: impossibile proseguire."))
                      bOkContinuo = False

                    ElseIf NTSCStr(drParam1!tm_tipodoc) <> "TD02" AndAlso NTSCStr(dttFind.Rows(0).Item("tb_flacconto")) = "S" Then

                      oApp.MsgBoxInfo(oApp.Tr(Me, 133172133693701352, "ATTENZIONE! È stato indicato un tipo bolla/fattura di acconto, ma" & vbCrLf &
                            "la fattura elettronica selezionata non è di tipo" & vbCrLf &
                            "'TD02 - Acconto/anticipo su fattura': impossibile proseguire."))
                      bOkContinuo = False

                    End If

                    ' Same handling as for received documents: the changes are dropped, the
                    ' document is reverted and the form closes.
                    If Not bOkContinuo Then
                      oCleBoll.bHasChangesET = False

                      tlbRipristina_ItemClick(tlbRipristina, Nothing)
                      Me.Close()
                      Exit Sub
                    End If
                  End If

                  tlbNuovoDaFE_ItemClick(tlbNuovoDaFE, Nothing)

                End If

              End If
            End If

          End If

        End If

        ' Row mode is applied after the route runs, and is skipped if the route exited early.
        If oCallParams.bFlag1 Then 'se è True devo avviare la modalità riga
          oCleBoll.bInterfacciaNoIntestazione = True
          bNoWing = True
        End If

      End If

      ' Cleared here so the default search below runs outside the setup phase.
      bInFormActivateFirst = False

      ' imposta un filtro temporale di default
      If oCallParams Is Nothing Then
        ' With 0 days configured, the range covers the whole year shown in edAnnoDoc. Otherwise it
        ' counts from today: 30 days back gives a start date 30 days before today.
        If oCleBoll.lDataIniGGIndietro = 0 Then
          edDataDa.TextData = New Date(edAnnoDoc.TextInt, 1, 1)
        Else
          edDataDa.TextData = Now.Date.AddDays(-oCleBoll.lDataIniGGIndietro)
        End If

        If oCleBoll.lDataFinGGAvanti = 0 Then
          edDataA.TextData = New Date(edAnnoDoc.TextInt, 12, 31)
        Else
          edDataA.TextData = Now.Date.AddDays(oCleBoll.lDataFinGGAvanti)
        End If

        RicercaDoc()

      Else
        ' With launch parameters, the list is searched only for the caller BNDKKONS when bAddNew
        ' is set.
        If oCallParams.strNomProg IsNot Nothing AndAlso oCallParams.strNomProg.ToUpper = "BNDKKONS" AndAlso oCallParams.bAddNew Then
          RicercaDoc()
        End If
      End If

      ' Without the MES module, its three row columns are hidden before GctlSetRoules runs.
      If Not oCleBoll.bModMES Then
        ec_statusmes.Visible = False
        ec_trattato.Visible = False
        ec_qtaorig.Visible = False
        GctlSetRoules()
      End If
      CorreggiFont()

      SbLogStartChildAdd("FRMVEBOLL_ActivatedFirst End")

      ' campo deprecato: visibile solo con il modulo abilitato
      If Not oCleBoll.bModSupYDC Then
        tm_ydeanumdoc.Visible = False
        lbEt_ydeanumdoc.Visible = False
        edEt_ydeanumdoc.Visible = False
        ec_ydeacd.Visible = False
      End If

    Catch ex As Exception
      ' Any exception in the setup is passed to GestErr, and execution continues in Finally.
      GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
      If bInFormActivateFirst Then bInFormActivateFirst = False
      ' Drop-shipping state set by the EVDS route is reset here, so it never outlives this method.
      oCleBoll.bDS_StornoAutomAcc = False
      oCleBoll.dttDropShip_Evasione = Nothing
    End Try

  End Sub

End Class
