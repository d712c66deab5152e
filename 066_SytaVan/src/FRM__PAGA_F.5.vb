' Maintains payment terms, one record per code, on a form whose controls are bound through dcPaga
' to the TABPAGA table in dsPaga, while oClePaga tracks changes and performs the save. Every
' toolbar action except printer setup first calls Salva, so pending edits are saved or discarded
' before the form moves to another record, prints, or opens a dialog. Bindcontrols maps each
' control to its column, and CaricaCombo fills the lookup lists shown by the combo boxes. Checking
' ckTb_flcondp disables the six columns of per-installment fields, and choosing 6 in cbTb_decpaga
' disables the fixed-date field. Any exception is passed to GestError with the form as context.
Imports System.Math
Imports System.Net.Mail
Imports DevExpress.XtraBars

Partial Public Class FRM__PAGA_F
  Inherits FRM__CHIL

#Region " TOOLBAR EVENT "

  Public Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
    Try

      ' If Salva returns False, the user cancelled or the save failed, so the current record stays
      ' in place rather than being dropped by the move.
      If Not Salva() Then Return

      ' Navigation goes through the binding component dcPaga, so every bound control refreshes to
      ' the newly current TABPAGA row.
      Me.dcPaga.MoveFirst()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
    Try

      ' The same save-or-stay guard is used by every navigation button; each one then moves by one
      ' step or jumps to an end of the table.
      If Not Salva() Then Return

      Me.dcPaga.MovePrevious()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
    Try

      If Not Salva() Then Return

      Me.dcPaga.MoveNext()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
    Try

      If Not Salva() Then Return

      Me.dcPaga.MoveLast()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
    Try
      ' Printing runs only after the record is saved, so the report reads the data as it is stored
      ' and not stale values.
      If Not Salva() Then Return

      ' Stampa passes this destination number unchanged to ReportPEInit, which chooses between
      ' printer and preview.
      Stampa(1) 'Stampante

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
    Try
      If Not Salva() Then Return

      Stampa(0) 'Preview

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub tlbDesLingua_ItemClick(ByVal sender As System.Object, ByVal e As ItemClickEventArgs) Handles tlbDesLingua.ItemClick
    Dim oFormLingua As FRM__PALI = Nothing
    Dim sMsgErr As String
    Try

      ' The record must be saved first so the code read from the text box below belongs to a
      ' stored record.
      If Not Salva() Then Return

      ' NTSCInt turns the code text box into the numeric key that the child form receives through
      ' InitEntity.
      oClePaga.lCodPaga = NTSCInt(edTb_codpaga.Text)

      oFormLingua = NTSNewFormModal("FRM__PALI")

      ' Exit Sub inside the Try still runs the Finally block, so the child form is disposed even
      ' when Init fails.
      If Not oFormLingua.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
      oFormLingua.InitEntity(oClePaga)
      ' The dialog is modal with this form as owner, so the user cannot edit the payment record
      ' while its descriptions are open.
      oFormLingua.ShowDialog(Me)

    Catch ex As Exception
      sMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Disposing in Finally frees the modal form on every path: normal close, failed Init, or
      ' exception.
      If Not oFormLingua Is Nothing Then oFormLingua.Dispose() : oFormLingua = Nothing
    End Try
  End Sub

  Public Sub tlbCalcolaScadenze_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCalcolaScadenze.ItemClick

    Dim oTest As FRM__TEST = Nothing
    Dim sMsgErr As String

    Try

      If Not Salva() Then Exit Sub

      ' The test form gets the same oClePaga instance, the payment-type table already bound to
      ' cbTb_tippaga, and the current code, so it works from the values just saved.
      oTest = NTSNewFormModal("FRM__TEST")
      If Not oTest.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
      oTest.oClePaga = oClePaga
      oTest.dttTipscad = Me.cbTb_tippaga.DataSource
      oTest.nCodpaga = NTSCInt(edTb_codpaga.Text)
      ' Unlike the descriptions dialog, this one is shown with no owner argument; the Finally
      ' block below disposes it on every path.
      oTest.ShowDialog()

    Catch ex As Exception
      sMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not oTest Is Nothing Then oTest.Dispose() : oTest = Nothing
    End Try

  End Sub

  Public Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
    ' This handler neither calls Salva nor has an error handler, so printer setup is allowed while
    ' edits are pending.
    oMenu.ReportImposta(Me)
  End Sub

#End Region

#Region " EVENT "
  Public Sub ckTb_flcondp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckTb_flcondp.CheckedChanged
    Try
      ' The checkbox is cast to NTSCheckBox before Checked is read, and the grid of
      ' per-installment controls is switched on that state.
      If CType(Me.ckTb_flcondp, NTSCheckBox).Checked = True Then

        ' The six per-installment rows each have five fields (base, type, description, days,
        ' share), and all thirty go through GctlSetVisEnab in this branch.
        Me.GctlSetVisEnab(Me.cbTb_base_1, False)
        Me.GctlSetVisEnab(Me.cbTb_base_2, False)
        Me.GctlSetVisEnab(Me.cbTb_base_3, False)
        Me.GctlSetVisEnab(Me.cbTb_base_4, False)
        Me.GctlSetVisEnab(Me.cbTb_base_5, False)
        Me.GctlSetVisEnab(Me.cbTb_base_6, False)

        Me.GctlSetVisEnab(Me.cbTb_tipp_1, False)
        Me.GctlSetVisEnab(Me.cbTb_tipp_2, False)
        Me.GctlSetVisEnab(Me.cbTb_tipp_3, False)
        Me.GctlSetVisEnab(Me.cbTb_tipp_4, False)
        Me.GctlSetVisEnab(Me.cbTb_tipp_5, False)
        Me.GctlSetVisEnab(Me.cbTb_tipp_6, False)

        Me.GctlSetVisEnab(Me.edTb_desp_1, False)
        Me.GctlSetVisEnab(Me.edTb_desp_2, False)
        Me.GctlSetVisEnab(Me.edTb_desp_3, False)
        Me.GctlSetVisEnab(Me.edTb_desp_4, False)
        Me.GctlSetVisEnab(Me.edTb_desp_5, False)
        Me.GctlSetVisEnab(Me.edTb_desp_6, False)

        Me.GctlSetVisEnab(Me.edTb_giorni_1, False)
        Me.GctlSetVisEnab(Me.edTb_giorni_2, False)
        Me.GctlSetVisEnab(Me.edTb_giorni_3, False)
        Me.GctlSetVisEnab(Me.edTb_giorni_4, False)
        Me.GctlSetVisEnab(Me.edTb_giorni_5, False)
        Me.GctlSetVisEnab(Me.edTb_giorni_6, False)

        Me.GctlSetVisEnab(Me.edTb_quota_1, False)
        Me.GctlSetVisEnab(Me.edTb_quota_2, False)
        Me.GctlSetVisEnab(Me.edTb_quota_3, False)
        Me.GctlSetVisEnab(Me.edTb_quota_4, False)
        Me.GctlSetVisEnab(Me.edTb_quota_5, False)
        Me.GctlSetVisEnab(Me.edTb_quota_6, False)
      Else

        ' In this branch the same thirty controls are disabled by setting Enabled directly,
        ' without going through GctlSetVisEnab.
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
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub cbTb_decpaga_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTb_decpaga.SelectedValueChanged
    Try
      ' NTSCInt converts the selected value to an integer; code 6 is the "Data fissa" entry that
      ' CaricaCombo loads into this combo.
      If NTSCInt(cbTb_decpaga.SelectedValue) = 6 Then
        GctlSetVisEnab(edTb_datafdec, False)
      Else
        edTb_datafdec.Enabled = False
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region " FUNCTION "

  Public Sub Bindcontrols()
    Try
      ' Clearing the existing bindings first lets this method run more than once without binding a
      ' control twice.
      NTSFormClearDataBinding(Me)

      ' Each NTSDbField names a column as table.column; the names must match the columns of the
      ' TABPAGA data that dcPaga exposes, or that control gets no value.
      edTb_codpaga.NTSDbField = "tabpaga.tb_codpaga"
      edTb_despaga.NTSDbField = "tabpaga.tb_despaga"
      edTb_datafdec.NTSDbField = "tabpaga.tb_datafdec"
      edTb_numrate.NTSDbField = "tabpaga.tb_numrate"
      edTb_gioperi.NTSDbField = "tabpaga.tb_gioperi"
      edTb_concassp.NTSDbField = "tabpaga.tb_concassp"
      edTb_gioiniz.NTSDbField = "tabpaga.tb_gioiniz"
      edTb_gioiniz2.NTSDbField = "tabpaga.tb_gioiniz2"
      edTb_scopaga.NTSDbField = "tabpaga.tb_scopaga"
      edTb_speinca.NTSDbField = "tabpaga.tb_speinca"
      edTb_mesees1.NTSDbField = "tabpaga.tb_mesees1"
      edTb_mesees2.NTSDbField = "tabpaga.tb_mesees2"
      edTb_giofiss.NTSDbField = "tabpaga.tb_giofiss"
      cbTb_tippaga.NTSDbField = "tabpaga.tb_tippaga"
      cbTb_decpaga.NTSDbField = "tabpaga.tb_decpaga"
      cbTb_prirata.NTSDbField = "tabpaga.tb_prirata"
      cbTb_ggcalend.NTSDbField = "tabpaga.tb_ggcalend"
      ' Checkboxes are bound through their NTSText part rather than the checkbox itself.
      ckTb_shiftm.NTSText.NTSDbField = "tabpaga.tb_shiftm"
      ckTb_flcondp.NTSText.NTSDbField = "tabpaga.tb_flcondp"
      ' The label is bound to an xx_ column, unlike the tb_ columns used by every other control
      ' here.
      lbXx_concassp.NTSDbField = "tabpaga.xx_concassp"
      cbTb_tipp_6.NTSDbField = "tabpaga.tb_tipp_6"
      cbTb_tipp_5.NTSDbField = "tabpaga.tb_tipp_5"
      cbTb_tipp_4.NTSDbField = "tabpaga.tb_tipp_4"
      cbTb_tipp_3.NTSDbField = "tabpaga.tb_tipp_3"
      cbTb_tipp_2.NTSDbField = "tabpaga.tb_tipp_2"
      cbTb_tipp_1.NTSDbField = "tabpaga.tb_tipp_1"
      cbTb_base_6.NTSDbField = "tabpaga.tb_base_6"
      cbTb_base_5.NTSDbField = "tabpaga.tb_base_5"
      cbTb_base_4.NTSDbField = "tabpaga.tb_base_4"
      cbTb_base_3.NTSDbField = "tabpaga.tb_base_3"
      cbTb_base_2.NTSDbField = "tabpaga.tb_base_2"
      edTb_desp_6.NTSDbField = "tabpaga.tb_desp_6"
      edTb_desp_5.NTSDbField = "tabpaga.tb_desp_5"
      edTb_giorni_6.NTSDbField = "tabpaga.tb_giorni_6"
      edTb_desp_4.NTSDbField = "tabpaga.tb_desp_4"
      edTb_giorni_5.NTSDbField = "tabpaga.tb_giorni_5"
      edTb_desp_3.NTSDbField = "tabpaga.tb_desp_3"
      edTb_desp_2.NTSDbField = "tabpaga.tb_desp_2"
      edTb_giorni_4.NTSDbField = "tabpaga.tb_giorni_4"
      edTb_desp_1.NTSDbField = "tabpaga.tb_desp_1"
      cbTb_base_1.NTSDbField = "tabpaga.tb_base_1"
      edTb_giorni_3.NTSDbField = "tabpaga.tb_giorni_3"
      edTb_giorni_2.NTSDbField = "tabpaga.tb_giorni_2"
      edTb_giorni_1.NTSDbField = "tabpaga.tb_giorni_1"
      edTb_quota_6.NTSDbField = "tabpaga.tb_quota_6"
      edTb_quota_5.NTSDbField = "tabpaga.tb_quota_5"
      edTb_quota_4.NTSDbField = "tabpaga.tb_quota_4"
      edTb_quota_3.NTSDbField = "tabpaga.tb_quota_3"
      edTb_quota_2.NTSDbField = "tabpaga.tb_quota_2"
      edTb_quota_1.NTSDbField = "tabpaga.tb_quota_1"


      ' Binding is attached only after every NTSDbField is set, because the fields are read when
      ' NTSFormAddDataBinding links the form to dcPaga.
      NTSFormAddDataBinding(Me.dcPaga, Me)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Sub CaricaCombo()

    Dim dttTipi As DataTable
    Dim dttDecpaga As DataTable
    Dim dttPrirata As DataTable
    Dim dttBase As DataTable
    Dim dttBaseDef As DataTable

    Try
      'TIPO PAGAMENTO
      dttTipi = New DataTable
      dttDecpaga = New DataTable
      dttPrirata = New DataTable
      dttBaseDef = New DataTable
      dttBase = New DataTable

      dttBase.Columns.Add("cod", GetType(String))
      dttBase.Columns.Add("val", GetType(String))
      ' The first code is a single space, not an empty string, and it is the value stored for the
      ' "Nessun limite" choice.
      dttBase.Rows.Add(New Object() {" ", "Nessun limite"})
      dttBase.Rows.Add(New Object() {"A", "Entro 30 gg da FM data ricev. fattura"})
      dttBase.Rows.Add(New Object() {"B", "Entro 60 gg da FM data ricev. fattura"})

      ' AcceptChanges marks the rows as Unchanged, so the lookup table itself never reports
      ' pending edits.
      dttBase.AcceptChanges()

      cbTb_ggcalend.DataSource = dttBase
      cbTb_ggcalend.ValueMember = "cod"
      cbTb_ggcalend.DisplayMember = "val"

      dttTipi.Columns.Add("cod", GetType(Integer))
      dttTipi.Columns.Add("val", GetType(String))
      dttTipi.Rows.Add(New Object() {1, "Tratta"})
      dttTipi.Rows.Add(New Object() {2, "R.B. o RIBA"})
      dttTipi.Rows.Add(New Object() {3, "Rim.Diretta"})
      dttTipi.Rows.Add(New Object() {4, "Contanti"})
      dttTipi.Rows.Add(New Object() {5, "Accr.Bancario"})
      dttTipi.AcceptChanges()

      cbTb_tippaga.DataSource = dttTipi
      cbTb_tippaga.ValueMember = "cod"
      cbTb_tippaga.DisplayMember = "val"

      ' One DataTable instance serves as the source for cbTb_tippaga and all six per-installment
      ' type combos, so the same five codes appear in each.
      cbTb_tipp_1.DataSource = dttTipi
      cbTb_tipp_1.ValueMember = "cod"
      cbTb_tipp_1.DisplayMember = "val"
      cbTb_tipp_2.DataSource = dttTipi
      cbTb_tipp_2.ValueMember = "cod"
      cbTb_tipp_2.DisplayMember = "val"
      cbTb_tipp_3.DataSource = dttTipi
      cbTb_tipp_3.ValueMember = "cod"
      cbTb_tipp_3.DisplayMember = "val"
      cbTb_tipp_4.DataSource = dttTipi
      cbTb_tipp_4.ValueMember = "cod"
      cbTb_tipp_4.DisplayMember = "val"
      cbTb_tipp_5.DataSource = dttTipi
      cbTb_tipp_5.ValueMember = "cod"
      cbTb_tipp_5.DisplayMember = "val"
      cbTb_tipp_6.DataSource = dttTipi
      cbTb_tipp_6.ValueMember = "cod"
      cbTb_tipp_6.DisplayMember = "val"

      'DEC.PAGAMENTO'
      dttDecpaga.Columns.Add("cod", GetType(Integer))
      dttDecpaga.Columns.Add("val", GetType(String))
      dttDecpaga.Rows.Add(New Object() {1, "Data Fattura"})
      dttDecpaga.Rows.Add(New Object() {2, "Fine mese"})
      dttDecpaga.Rows.Add(New Object() {3, "Data bolla"})
      dttDecpaga.Rows.Add(New Object() {4, "Data diversa"})
      dttDecpaga.Rows.Add(New Object() {5, "F.M. escl. 1.a rata"})
      dttDecpaga.Rows.Add(New Object() {6, "Data fissa"})
      dttDecpaga.AcceptChanges()

      cbTb_decpaga.DataSource = dttDecpaga
      cbTb_decpaga.ValueMember = "cod"
      cbTb_decpaga.DisplayMember = "val"

      'ECCEZIONI PRIMA RATA
      dttPrirata.Columns.Add("cod", GetType(String))
      dttPrirata.Columns.Add("val", GetType(String))
      dttPrirata.Rows.Add(New Object() {0, "(Nessuna eccez.)"})
      dttPrirata.Rows.Add(New Object() {1, "1.a rata solo iva"})
      dttPrirata.Rows.Add(New Object() {2, "1.a rata Iva+spese"})
      dttPrirata.Rows.Add(New Object() {3, "Iva su  1.a rata"})
      dttPrirata.Rows.Add(New Object() {4, "Iva+spese 1.a rata"})
      dttPrirata.AcceptChanges()

      cbTb_prirata.DataSource = dttPrirata
      cbTb_prirata.ValueMember = "cod"
      cbTb_prirata.DisplayMember = "val"


      'BASE PREMESSE SE PERC
      dttBaseDef.Columns.Add("cod", GetType(String))
      dttBaseDef.Columns.Add("val", GetType(String))
      dttBaseDef.Rows.Add(New Object() {"T", "Totale Doc."})
      dttBaseDef.Rows.Add(New Object() {"I", "IVA"})
      dttBaseDef.Rows.Add(New Object() {"S", "Iva + Spese"})
      dttBaseDef.Rows.Add(New Object() {"M", "Merce"})
      dttBaseDef.Rows.Add(New Object() {"N", "Merce + Spese"})
      dttBaseDef.Rows.Add(New Object() {"R", "Valore residuo"})
      dttBaseDef.AcceptChanges()

      ' The six base combos share dttBaseDef; its single-letter codes are the values written to
      ' the tb_base_n columns.
      cbTb_base_1.DataSource = dttBaseDef
      cbTb_base_1.ValueMember = "cod"
      cbTb_base_1.DisplayMember = "val"
      cbTb_base_2.DataSource = dttBaseDef
      cbTb_base_2.ValueMember = "cod"
      cbTb_base_2.DisplayMember = "val"
      cbTb_base_3.DataSource = dttBaseDef
      cbTb_base_3.ValueMember = "cod"
      cbTb_base_3.DisplayMember = "val"
      cbTb_base_4.DataSource = dttBaseDef
      cbTb_base_4.ValueMember = "cod"
      cbTb_base_4.DisplayMember = "val"
      cbTb_base_5.DataSource = dttBaseDef
      cbTb_base_5.ValueMember = "cod"
      cbTb_base_5.DisplayMember = "val"
      cbTb_base_6.DataSource = dttBaseDef
      cbTb_base_6.ValueMember = "cod"
      cbTb_base_6.DisplayMember = "val"

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Function Salva() As Boolean
    Dim nRes As DialogResult
    Try

      ' Committing the focused control first makes sure an edit still in progress counts toward
      ' RecordIsChanged.
      ValidaLastControl()

      ' With no change, Salva skips the prompt and returns True, so navigation and printing go
      ' ahead at once.
      If (Me.oClePaga.RecordIsChanged) Then

        ' If this check fails the method returns False and no question is asked, and the caller
        ' stays on the record.
        If Not GctlControllaOutNotEqual() Then
          Return False
        End If

        nRes = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 127791952559218750, "Salvo la forma di pagamento?"))

        If nRes = Windows.Forms.DialogResult.Cancel Then
          Return False
        ElseIf nRes = Windows.Forms.DialogResult.Yes Then
          ' The save is done by oClePaga; if it fails, False is returned and the pending changes
          ' stay in the form.
          If Not oClePaga.Salva(False) Then
            Salva = False
            Exit Function
          End If
          ' Once TABPAGA has a stored row the code field is locked, so the key of a saved record
          ' cannot be edited.
          If Me.dsPaga.Tables("TABPAGA").Rows.Count > 0 Then
            Me.edTb_codpaga.Enabled = False
          End If
        ElseIf nRes = Windows.Forms.DialogResult.No Then
          ' Answering No discards the edits by running the restore toolbar handler and then
          ' returns True, so the caller's action proceeds with the restored data.
          tlbRipristina_ItemClick(Nothing, Nothing)
        End If
      End If
      Return True
    Catch ex As Exception
      ' After GestError the function ends without an explicit Return, so Visual Basic returns the
      ' Boolean default False and the caller stops.
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Sub Stampa(ByVal nDestin As Integer)
    Dim nRetPos As Integer = 0
    Dim blah As String = ""

    Dim sMsgErr As String
    Dim nCntRpt As Integer
    Dim anApriCtrl As Object

    Try

      blah = ""

      ' ReportPEInit opens the BS--PAGA.RPT report for the current company and returns a
      ' two-dimensional array, or Nothing when there is nothing to run.
      anApriCtrl = oMenu.ReportPEInit(oApp.Ditta, Me, "BS--PAGA", "Reports1", " ", 0, nDestin, "BS--PAGA.RPT", False, "Forme di pagamento", False)

      ' When Nothing comes back the method ends quietly, with no report and no message.
      If anApriCtrl Is Nothing Then Exit Sub

      ' The loop runs from 1 to the upper bound of the second dimension, so the entry at index 0
      ' of that dimension is never processed.
      For nCntRpt = 1 To UBound(anApriCtrl, 2)

        ' Element 0 of each entry is the report handle and element 2 the selection formula text,
        ' which CrpeResolveFormula resolves against this form before it is set on that report.
        nRetPos = oMenu.PESetSelectionFormula(NTSCInt(anApriCtrl(0, nCntRpt)), CrpeResolveFormula(Me, CStr(anApriCtrl(2, nCntRpt)), blah))

        'Apre il report
        nRetPos = oMenu.ReportPEVai(NTSCInt(anApriCtrl(0, nCntRpt)))

      Next nCntRpt

    Catch ex As Exception
      sMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region

End Class
