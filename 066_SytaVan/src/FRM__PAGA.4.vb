' Handles the toolbar and field events of the payment-terms form: moving between records,
' printing, opening the language-description and due-date test dialogs, and printer setup. It also
' binds the on-screen controls to tabpaga columns through dcPaga and fills the lookup combos with
' fixed in-memory code tables. Every toolbar action except help and printer setup first calls
' Salva, and goes on only if Salva returns True. So pending edits are saved, discarded or kept
' before the current record changes or another form reads it. Each handler sends exceptions to
' GestError with the form and the application's error-log settings, instead of letting them
' propagate.
Imports System.Xml.XPath
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient

Partial Public Class FRM__PAGA
  Inherits FRM__CHIL

  ''' <summary>
  ''' Sends an F1 keystroke, so the help shown is whatever the focused window does on F1. Salva is
  ''' not called, so unsaved edits stay pending.
  ''' </summary>
  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    SendKeys.SendWait("{F1}")
  End Sub
  ''' <summary>
  ''' The form closes only when Salva returns True. Cancel, a failed check or a failed save leaves
  ''' it open with the record unchanged.
  ''' </summary>
  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    Try
      If Not Salva() Then Exit Sub
      Me.Close()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Each navigation handler resolves pending changes before moving dcPaga's position. Because
  ''' Bindcontrols bound the form to dcPaga, the controls then show the new current record.
  ''' </summary>
  Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
    Try
      If Not Salva() Then Exit Sub
      dcPaga.MoveFirst()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
    Try
      If Not Salva() Then Exit Sub
      dcPaga.MovePrevious()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
    Try
      If Not Salva() Then Exit Sub
      dcPaga.MoveNext()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
    Try
      If Not Salva() Then Exit Sub
      dcPaga.MoveLast()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '  Stampa della forma di pagamento
  Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
    Try
      If Not Salva() Then Exit Sub
      Stampa(1)
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
    Try
      If Not Salva() Then Exit Sub
      Stampa(0)
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbDesLingua_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDesLingua.ItemClick
    Dim oFrmPALI As FRM__PALI = Nothing
    Try
      If Not Salva() Then Exit Sub
      ' The code typed in edTb_codpaga is copied into the entity before the dialog gets it. This
      ' ties the language descriptions to the record on screen, including one just saved by Salva.
      oClePaga.lCodPaga = NTSCInt(Me.edTb_codpaga.Text)
      ' If Init fails, the handler exits early. The Finally block still disposes the dialog.
      oFrmPALI = NTSNewFormModal("FRM__PALI")
      If Not oFrmPALI.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
      oFrmPALI.InitEntity(oClePaga)
      oFrmPALI.ShowDialog(Me)
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Runs on every path, including the early Exit Sub and exceptions, so the modal form never
      ' outlives the handler.
      If oFrmPALI IsNot Nothing Then oFrmPALI.Dispose()
      oFrmPALI = Nothing
    End Try
  End Sub

  Public Overridable Sub tlbCalcolaScadenze_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCalcolaScadenze.ItemClick
    Dim oFrmTEST As FRM__TEST = Nothing
    Try
      If Not Salva() Then Exit Sub
      oFrmTEST = NTSNewFormModal("FRM__TEST")
      If Not oFrmTEST.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
      ' The test dialog shares this form's entity instead of receiving a copy of the code. It also
      ' gets the payment-type table built in CaricaCombo, so it depends on CaricaCombo having
      ' filled cbTb_tippaga.
      oFrmTEST.oClePaga = oClePaga
      oFrmTEST.dttTipscad = cbTb_tippaga.DataSource
      oFrmTEST.nCodpaga = NTSCInt(Me.edTb_codpaga.Text)
      ' Unlike the language dialog, this one is shown without Me as owner.
      oFrmTEST.ShowDialog()
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If oFrmTEST IsNot Nothing Then oFrmTEST.Dispose()
      oFrmTEST = Nothing
    End Try
  End Sub
  Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
    ' Printer setup is delegated to oMenu. There is no Salva call and no Try block, so an
    ' exception here is not routed to GestError.
    oMenu.ReportImposta(Me)
  End Sub
  '  Adegua i controlli al totalizzatore rate
  Public Overridable Sub ckTb_flcondp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckTb_flcondp.CheckedChanged
    Try
      ' There are six instalment rows with five controls each (base, payment type, description,
      ' days, share), 30 in all. When the flag is checked, each goes through GctlSetVisEnab with
      ' False. Otherwise each is simply disabled.
      If ckTb_flcondp.Checked Then
        GctlSetVisEnab(Me.cbTb_base_1, False)
        GctlSetVisEnab(Me.cbTb_base_2, False)
        GctlSetVisEnab(Me.cbTb_base_3, False)
        GctlSetVisEnab(Me.cbTb_base_4, False)
        GctlSetVisEnab(Me.cbTb_base_5, False)
        GctlSetVisEnab(Me.cbTb_base_6, False)
        GctlSetVisEnab(Me.cbTb_tipp_1, False)
        GctlSetVisEnab(Me.cbTb_tipp_2, False)
        GctlSetVisEnab(Me.cbTb_tipp_3, False)
        GctlSetVisEnab(Me.cbTb_tipp_4, False)
        GctlSetVisEnab(Me.cbTb_tipp_5, False)
        GctlSetVisEnab(Me.cbTb_tipp_6, False)
        GctlSetVisEnab(Me.edTb_desp_1, False)
        GctlSetVisEnab(Me.edTb_desp_2, False)
        GctlSetVisEnab(Me.edTb_desp_3, False)
        GctlSetVisEnab(Me.edTb_desp_4, False)
        GctlSetVisEnab(Me.edTb_desp_5, False)
        GctlSetVisEnab(Me.edTb_desp_6, False)
        GctlSetVisEnab(Me.edTb_giorni_1, False)
        GctlSetVisEnab(Me.edTb_giorni_2, False)
        GctlSetVisEnab(Me.edTb_giorni_3, False)
        GctlSetVisEnab(Me.edTb_giorni_4, False)
        GctlSetVisEnab(Me.edTb_giorni_5, False)
        GctlSetVisEnab(Me.edTb_giorni_6, False)
        GctlSetVisEnab(Me.edTb_quota_1, False)
        GctlSetVisEnab(Me.edTb_quota_2, False)
        GctlSetVisEnab(Me.edTb_quota_3, False)
        GctlSetVisEnab(Me.edTb_quota_4, False)
        GctlSetVisEnab(Me.edTb_quota_5, False)
        GctlSetVisEnab(Me.edTb_quota_6, False)
      Else
        Me.cbTb_base_1.Enabled = False
        Me.cbTb_base_2.Enabled = False
        Me.cbTb_base_3.Enabled = False
        Me.cbTb_base_4.Enabled = False
        Me.cbTb_base_5.Enabled = False
        Me.cbTb_base_6.Enabled = False
        Me.cbTb_tipp_1.Enabled = False
        Me.cbTb_tipp_2.Enabled = False
        Me.cbTb_tipp_3.Enabled = False
        Me.cbTb_tipp_4.Enabled = False
        Me.cbTb_tipp_5.Enabled = False
        Me.cbTb_tipp_6.Enabled = False
        Me.edTb_desp_1.Enabled = False
        Me.edTb_desp_2.Enabled = False
        Me.edTb_desp_3.Enabled = False
        Me.edTb_desp_4.Enabled = False
        Me.edTb_desp_5.Enabled = False
        Me.edTb_desp_6.Enabled = False
        Me.edTb_giorni_1.Enabled = False
        Me.edTb_giorni_2.Enabled = False
        Me.edTb_giorni_3.Enabled = False
        Me.edTb_giorni_4.Enabled = False
        Me.edTb_giorni_5.Enabled = False
        Me.edTb_giorni_6.Enabled = False
        Me.edTb_quota_1.Enabled = False
        Me.edTb_quota_2.Enabled = False
        Me.edTb_quota_3.Enabled = False
        Me.edTb_quota_4.Enabled = False
        Me.edTb_quota_5.Enabled = False
        Me.edTb_quota_6.Enabled = False
      End If
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ' Adegua i controlli alla decorrenza della rata
  Public Overridable Sub cbTb_decpaga_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTb_decpaga.SelectedValueChanged
    Try
      ' Code 6 is the "Data fissa" row of the decorrenza table built in CaricaCombo. Only that
      ' choice passes edTb_datafdec through GctlSetVisEnab; every other value disables it.
      If NTSCInt(cbTb_decpaga.SelectedValue) = 6 Then
        GctlSetVisEnab(edTb_datafdec, False)
      Else
        edTb_datafdec.Enabled = False
      End If
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Clears the form's existing bindings first, so a repeated call starts from none. It then gives
  ''' each control its tabpaga column and binds the form to dcPaga.
  ''' </summary>
  Public Overridable Sub Bindcontrols()
    Try
      NTSFormClearDataBinding(Me)
      Me.edTb_codpaga.NTSDbField = "tabpaga.tb_codpaga"
      Me.edTb_despaga.NTSDbField = "tabpaga.tb_despaga"
      Me.edTb_datafdec.NTSDbField = "tabpaga.tb_datafdec"
      Me.edTb_numrate.NTSDbField = "tabpaga.tb_numrate"
      Me.edTb_gioperi.NTSDbField = "tabpaga.tb_gioperi"
      Me.edTb_concassp.NTSDbField = "tabpaga.tb_concassp"
      Me.edTb_gioiniz.NTSDbField = "tabpaga.tb_gioiniz"
      Me.edTb_gioiniz2.NTSDbField = "tabpaga.tb_gioiniz2"
      Me.edTb_scopaga.NTSDbField = "tabpaga.tb_scopaga"
      Me.edTb_speinca.NTSDbField = "tabpaga.tb_speinca"
      Me.edTb_mesees1.NTSDbField = "tabpaga.tb_mesees1"
      Me.edTb_mesees2.NTSDbField = "tabpaga.tb_mesees2"
      Me.edTb_giofiss.NTSDbField = "tabpaga.tb_giofiss"
      Me.edTb_codstpg.NTSDbField = "tabpaga.tb_codstpg"
      Me.edTb_codmodi.NTSDbField = "tabpaga.tb_codmodi"
      Me.cbTb_tippaga.NTSDbField = "tabpaga.tb_tippaga"
      Me.cbTb_decpaga.NTSDbField = "tabpaga.tb_decpaga"
      Me.cbTb_tipincecr.NTSDbField = "tabpaga.tb_tipincecr"
      Me.cbTb_prirata.NTSDbField = "tabpaga.tb_prirata"
      Me.cbTb_ggcalend.NTSDbField = "tabpaga.tb_ggcalend"
      ' The check boxes are bound through their NTSText part, not the check box itself.
      Me.ckTb_shiftm.NTSText.NTSDbField = "tabpaga.tb_shiftm"
      Me.ckTb_flcondp.NTSText.NTSDbField = "tabpaga.tb_flcondp"
      Me.ckTb_webvis.NTSText.NTSDbField = "tabpaga.tb_webvis"
      Me.lbXx_concassp.NTSDbField = "tabpaga.xx_concassp"
      ' The control name and the column differ in spelling. The binding follows the column string
      ' xx_codstpg.
      Me.lbXx_codtpsg.NTSDbField = "tabpaga.xx_codstpg"
      Me.lbXx_codmodi.NTSDbField = "tabpaga.xx_codmodi"
      Me.cbTb_tipp_6.NTSDbField = "tabpaga.tb_tipp_6"
      Me.cbTb_tipp_5.NTSDbField = "tabpaga.tb_tipp_5"
      Me.cbTb_tipp_4.NTSDbField = "tabpaga.tb_tipp_4"
      Me.cbTb_tipp_3.NTSDbField = "tabpaga.tb_tipp_3"
      Me.cbTb_tipp_2.NTSDbField = "tabpaga.tb_tipp_2"
      Me.cbTb_tipp_1.NTSDbField = "tabpaga.tb_tipp_1"
      Me.cbTb_base_6.NTSDbField = "tabpaga.tb_base_6"
      Me.cbTb_base_5.NTSDbField = "tabpaga.tb_base_5"
      Me.cbTb_base_4.NTSDbField = "tabpaga.tb_base_4"
      Me.cbTb_base_3.NTSDbField = "tabpaga.tb_base_3"
      Me.cbTb_base_2.NTSDbField = "tabpaga.tb_base_2"
      Me.edTb_desp_6.NTSDbField = "tabpaga.tb_desp_6"
      Me.edTb_desp_5.NTSDbField = "tabpaga.tb_desp_5"
      Me.edTb_giorni_6.NTSDbField = "tabpaga.tb_giorni_6"
      Me.edTb_desp_4.NTSDbField = "tabpaga.tb_desp_4"
      Me.edTb_giorni_5.NTSDbField = "tabpaga.tb_giorni_5"
      Me.edTb_desp_3.NTSDbField = "tabpaga.tb_desp_3"
      Me.edTb_desp_2.NTSDbField = "tabpaga.tb_desp_2"
      Me.edTb_giorni_4.NTSDbField = "tabpaga.tb_giorni_4"
      Me.edTb_desp_1.NTSDbField = "tabpaga.tb_desp_1"
      Me.cbTb_base_1.NTSDbField = "tabpaga.tb_base_1"
      Me.edTb_giorni_3.NTSDbField = "tabpaga.tb_giorni_3"
      Me.edTb_giorni_2.NTSDbField = "tabpaga.tb_giorni_2"
      Me.edTb_giorni_1.NTSDbField = "tabpaga.tb_giorni_1"
      Me.edTb_quota_6.NTSDbField = "tabpaga.tb_quota_6"
      Me.edTb_quota_5.NTSDbField = "tabpaga.tb_quota_5"
      Me.edTb_quota_4.NTSDbField = "tabpaga.tb_quota_4"
      Me.edTb_quota_3.NTSDbField = "tabpaga.tb_quota_3"
      Me.edTb_quota_2.NTSDbField = "tabpaga.tb_quota_2"
      Me.edTb_quota_1.NTSDbField = "tabpaga.tb_quota_1"

      ' Runs after every NTSDbField above has been set, so each control already carries its column
      ' when the form is bound. A new control must get its NTSDbField before this line.
      NTSFormAddDataBinding(dcPaga, Me)
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '  Carica i combo della maschera
  Public Overridable Sub CaricaCombo()
    Try
      Dim dttTipPagamento As New DataTable
      Dim dttTipDecorrenza As New DataTable
      Dim dttTipoEspCred As New DataTable
      Dim dttProRata As New DataTable
      Dim dttBaseCalc As New DataTable
      Dim dttLimiteFinePeriodo As New DataTable

      ' These codes are strings. "No limit" is a single space, not an empty string, so a stored
      ' value must match that space to display.
      dttLimiteFinePeriodo.Columns.Add("cod", GetType(System.String))
      dttLimiteFinePeriodo.Columns.Add("val", GetType(System.String))
      dttLimiteFinePeriodo.Rows.Add(New Object() {" ", "Nessun limite"})
      dttLimiteFinePeriodo.Rows.Add(New Object() {"A", "Entro 30 gg da FM data ricev. fattura"})
      dttLimiteFinePeriodo.Rows.Add(New Object() {"B", "Entro 60 gg da FM data ricev. fattura"})
      dttLimiteFinePeriodo.AcceptChanges()
      cbTb_ggcalend.DataSource = dttLimiteFinePeriodo
      cbTb_ggcalend.ValueMember = "cod"
      cbTb_ggcalend.DisplayMember = "val"

      dttTipPagamento.Columns.Add("cod", GetType(System.Int32))
      dttTipPagamento.Columns.Add("val", GetType(System.String))
      dttTipPagamento.Rows.Add(New Object() {1, "Tratta"})
      dttTipPagamento.Rows.Add(New Object() {2, "R.B. o RIBA"})
      dttTipPagamento.Rows.Add(New Object() {3, "Rim.Diretta"})
      dttTipPagamento.Rows.Add(New Object() {4, "Contanti"})
      dttTipPagamento.Rows.Add(New Object() {5, "Accr.Bancario"})
      dttTipPagamento.AcceptChanges()
      cbTb_tippaga.DataSource = dttTipPagamento
      cbTb_tippaga.ValueMember = "cod"
      cbTb_tippaga.DisplayMember = "val"

      ' cbTb_tippaga and all six instalment type combos point to the same DataTable object. A
      ' change to its rows shows in all seven.
      cbTb_tipp_1.DataSource = dttTipPagamento
      cbTb_tipp_1.ValueMember = "cod"
      cbTb_tipp_1.DisplayMember = "val"
      cbTb_tipp_2.DataSource = dttTipPagamento
      cbTb_tipp_2.ValueMember = "cod"
      cbTb_tipp_2.DisplayMember = "val"
      cbTb_tipp_3.DataSource = dttTipPagamento
      cbTb_tipp_3.ValueMember = "cod"
      cbTb_tipp_3.DisplayMember = "val"
      cbTb_tipp_4.DataSource = dttTipPagamento
      cbTb_tipp_4.ValueMember = "cod"
      cbTb_tipp_4.DisplayMember = "val"
      cbTb_tipp_5.DataSource = dttTipPagamento
      cbTb_tipp_5.ValueMember = "cod"
      cbTb_tipp_5.DisplayMember = "val"
      cbTb_tipp_6.DataSource = dttTipPagamento
      cbTb_tipp_6.ValueMember = "cod"
      cbTb_tipp_6.DisplayMember = "val"

      ' Integer codes 1 to 6. Code 6 is the value that cbTb_decpaga_SelectedValueChanged tests.
      dttTipDecorrenza.Columns.Add("cod", GetType(System.Int32))
      dttTipDecorrenza.Columns.Add("val", GetType(System.String))
      dttTipDecorrenza.Rows.Add(New Object() {1, "Data Fattura"})
      dttTipDecorrenza.Rows.Add(New Object() {2, "Fine mese"})
      dttTipDecorrenza.Rows.Add(New Object() {3, "Data bolla"})
      dttTipDecorrenza.Rows.Add(New Object() {4, "Data diversa"})
      dttTipDecorrenza.Rows.Add(New Object() {5, "F.M. escl. 1.a rata"})
      dttTipDecorrenza.Rows.Add(New Object() {6, "Data fissa"})
      dttTipDecorrenza.AcceptChanges()
      cbTb_decpaga.DataSource = dttTipDecorrenza
      cbTb_decpaga.ValueMember = "cod"
      cbTb_decpaga.DisplayMember = "val"

      ' The "cod" column is String but the rows pass integers. The DataTable converts them, so 0
      ' is stored as "0" and the combo's value is the string "0" through "4".
      dttProRata.Columns.Add("cod", GetType(System.String))
      dttProRata.Columns.Add("val", GetType(System.String))
      dttProRata.Rows.Add(New Object() {0, "(Nessuna eccez.)"})
      dttProRata.Rows.Add(New Object() {1, "1.a rata solo iva"})
      dttProRata.Rows.Add(New Object() {2, "1.a rata Iva+spese"})
      dttProRata.Rows.Add(New Object() {3, "Iva su  1.a rata"})
      dttProRata.Rows.Add(New Object() {4, "Iva+spese 1.a rata"})
      dttProRata.AcceptChanges()
      cbTb_prirata.DataSource = dttProRata
      cbTb_prirata.ValueMember = "cod"
      cbTb_prirata.DisplayMember = "val"

      dttTipoEspCred.Columns.Add("cod", GetType(System.String))
      dttTipoEspCred.Columns.Add("val", GetType(System.String))
      ' Single-letter codes, with a single space meaning not defined.
      dttTipoEspCred.Rows.Add(New Object() {" ", "Non definito"})
      dttTipoEspCred.Rows.Add(New Object() {"C", "Contanti"})
      dttTipoEspCred.Rows.Add(New Object() {"A", "Assegni"})
      dttTipoEspCred.Rows.Add(New Object() {"V", "Carte di credito"})
      dttTipoEspCred.Rows.Add(New Object() {"B", "Bancomat"})
      dttTipoEspCred.Rows.Add(New Object() {"F", "Finanziamento"})
      dttTipoEspCred.Rows.Add(New Object() {"P", "Buoni pasto"})
      dttTipoEspCred.Rows.Add(New Object() {"T", "Tessera"})
      dttTipoEspCred.Rows.Add(New Object() {"Z", "Altro"})
      dttTipoEspCred.AcceptChanges()
      cbTb_tipincecr.DataSource = dttTipoEspCred
      cbTb_tipincecr.ValueMember = "cod"
      cbTb_tipincecr.DisplayMember = "val"

      ' One table of six base codes is shared by the six instalment base combos.
      dttBaseCalc.Columns.Add("cod", GetType(System.String))
      dttBaseCalc.Columns.Add("val", GetType(System.String))
      dttBaseCalc.Rows.Add(New Object() {"T", "Totale Doc."})
      dttBaseCalc.Rows.Add(New Object() {"I", "IVA"})
      dttBaseCalc.Rows.Add(New Object() {"S", "Iva + Spese"})
      dttBaseCalc.Rows.Add(New Object() {"M", "Merce"})
      dttBaseCalc.Rows.Add(New Object() {"N", "Merce + Spese"})
      dttBaseCalc.Rows.Add(New Object() {"R", "Valore residuo"})
      dttBaseCalc.AcceptChanges()
      cbTb_base_1.DataSource = dttBaseCalc
      cbTb_base_1.ValueMember = "cod"
      cbTb_base_1.DisplayMember = "val"
      cbTb_base_2.DataSource = dttBaseCalc
      cbTb_base_2.ValueMember = "cod"
      cbTb_base_2.DisplayMember = "val"
      cbTb_base_3.DataSource = dttBaseCalc
      cbTb_base_3.ValueMember = "cod"
      cbTb_base_3.DisplayMember = "val"
      cbTb_base_4.DataSource = dttBaseCalc
      cbTb_base_4.ValueMember = "cod"
      cbTb_base_4.DisplayMember = "val"
      cbTb_base_5.DataSource = dttBaseCalc
      cbTb_base_5.ValueMember = "cod"
      cbTb_base_5.DisplayMember = "val"
      cbTb_base_6.DataSource = dttBaseCalc
      cbTb_base_6.ValueMember = "cod"
      cbTb_base_6.DisplayMember = "val"
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Returns True when nothing changed, when the user answers No (the record is restored), or when
  ''' the save succeeds. It returns False on a failed check, on Cancel, or on a failed save. If an
  ''' exception occurs, Salva is never assigned, so the function returns the Boolean default False
  ''' and the caller stops.
  ''' </summary>
  Public Overridable Function Salva() As Boolean
    Try
      ' Called before RecordIsChanged is read, so the change test runs after the last edited
      ' control has been validated.
      Me.ValidaLastControl()
      If oClePaga.RecordIsChanged Then
        ' This check runs before the question is shown, so a record that fails it never reaches
        ' the Yes/No/Cancel prompt.
        If Not GctlControllaOutNotEqual() Then
          Salva = False
          Exit Function
        End If
        ' Yes is the default button. Tr takes a numeric text id and the Italian fallback text.
        Dim resp As DialogResult = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 127791952559218750, "Salvo la forma di pagamento?"))
        If resp = Windows.Forms.DialogResult.Cancel Then
          Salva = False
          Exit Function
        ElseIf resp = Windows.Forms.DialogResult.Yes Then
          If Not oClePaga.Salva(False) Then
            Salva = False
            Exit Function
          End If
          ' Once a save leaves at least one row in TABPAGA, the code field is locked, so the key
          ' of a stored record can't be edited. With no rows it stays editable.
          If dsPaga.Tables("TABPAGA").Rows.Count > 0 Then
            ' Disabilita la chiave
            Me.edTb_codpaga.Enabled = False
          End If
        ElseIf resp = Windows.Forms.DialogResult.No Then
          ' No discards the edits by calling the restore toolbar handler directly with Nothing
          ' arguments. Execution then falls through to return True, so the caller's move, print or
          ' close still happens.
          tlbRipristina_ItemClick(Nothing, Nothing)
        End If
      End If
      ' Also reached when the record had no changes, so an unmodified record never prompts.
      Salva = True
    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

End Class
