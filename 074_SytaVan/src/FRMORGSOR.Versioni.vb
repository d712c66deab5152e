Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars

' The state, restore and head handlers of the order screens (FRMORGSOR and its layouts FRMORGSOR_T and FRMORGSOR_F):
' one copy of their logic, each screen passing its own controls, entity, flags and members.
Partial Public Class FRMORGSOR
  ''' <summary>
  ''' SetStato of the order screens on the screen frm with its entity oCle. nStato 0: no order open, the key fields
  ''' (cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc) can be typed and only tlbNuovo and tlbApri act (tlbApriDocPrec and
  ''' tlbApriDocSucc too while dttOpens holds more than one order); 1: an order is open, its key fields locked, tsGsor and
  ''' itms on, tlbEmail and tlbDettaglioTCO (Nothing where the layout has none) with their modules; bRicaricaGctlInStato1
  ''' applies the rules of the order's type again, fStato1 (Nothing: nothing) ends state 1. strLastColEdited is the screen's.
  ''' </summary>
  Public Shared Sub StatoVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean,
                                  ByVal tsGsor As Control, ByVal cbTipoDoc As NTSComboBox, ByVal edAnnoDoc As Control, ByVal edSerieDoc As Control,
                                  ByVal edNumDoc As Control, ByVal tlbNuovo As BarItem, ByVal tlbApri As BarItem, ByVal itms() As BarItem,
                                  ByVal tlbApriDocPrec As BarItem, ByVal tlbApriDocSucc As BarItem, ByVal tlbEmail As BarItem,
                                  ByVal tlbDettaglioTCO As BarItem, ByVal dttOpens As DataTable, ByRef strLastColEdited As String,
                                  ByVal fStato1 As Action)
    Try
      Select Case nStato
        Case 0
          tsGsor.Visible = False
          frm.GctlSetVisEnab(cbTipoDoc, False)
          frm.GctlSetVisEnab(edAnnoDoc, False)
          frm.GctlSetVisEnab(edSerieDoc, False)
          frm.GctlSetVisEnab(edNumDoc, False)
          If edAnnoDoc.Text = "" Then edAnnoDoc.Text = Date.Now.Year.ToString
          strLastColEdited = ""

          frm.GctlSetVisEnab(tlbNuovo, False)
          frm.GctlSetVisEnab(tlbApri, False)
          For Each itm As BarItem In itms
            itm.Enabled = False
          Next
          For Each itm As BarItem In New BarItem() {tlbApriDocPrec, tlbApriDocSucc, tlbEmail, tlbDettaglioTCO}
            If itm IsNot Nothing Then itm.Enabled = False
          Next
          If dttOpens.Rows.Count > 1 Then
            frm.GctlSetVisEnab(tlbApriDocPrec, False)
            frm.GctlSetVisEnab(tlbApriDocSucc, False)
          End If
          If oCle IsNot Nothing Then oCle.DocumentLockRemove()
          cbTipoDoc.Focus()

        Case 1
          cbTipoDoc.Enabled = False
          edAnnoDoc.Enabled = False
          edSerieDoc.Enabled = False
          edNumDoc.Enabled = False
          tsGsor.Visible = True
          tsGsor.Enabled = True

          tlbNuovo.Enabled = False
          tlbApri.Enabled = False
          For Each itm As BarItem In itms
            frm.GctlSetVisEnab(itm, False)
          Next
          If tlbEmail IsNot Nothing AndAlso (oCle.lModuliSupDittaDitt And 32) <> 0 Then frm.GctlSetVisEnab(tlbEmail, False)
          If tlbDettaglioTCO IsNot Nothing AndAlso oCle.bModTCO Then frm.GctlSetVisEnab(tlbDettaglioTCO, False)
          If bRicaricaGctlInStato1 Then
            frm.GctlTipoDoc = NTSCStr(cbTipoDoc.SelectedValue)
            frm.GctlSetRoules()
          End If
          If fStato1 IsNot Nothing Then fStato1()
      End Select
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Ripristina of the order screens: drops the open order's changes in oCle (a row just added in grvRighe / dcRighe
  ''' first), keeps the grid's layout and goes back to the home panel (fSetStato, the screen's SetStato) with edNumDoc at 0.
  ''' </summary>
  Public Shared Function RipristinaVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal grvRighe As NTSGridView, ByVal dcRighe As BindingSource,
                                            ByVal edNumDoc As NTSTextBoxNum, ByVal fSetStato As Action(Of Integer, Boolean)) As Boolean
    Try
      oCle.bInUnload = True
      If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
          oCle.RecordRipristina(dcRighe.Position, dcRighe.Filter)
        End If
      End If
      If Not oCle.RipristinaDocumento() Then Return False
      frm.GctlSaveConfigGrid()
      fSetStato(0, False)
      edNumDoc.Text = "0"
      edNumDoc.SelectAll()
      Return True
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
      Return False
    Finally
      oCle.bInUnload = False
    End Try
  End Function

  ''' <summary>
  ''' RipristinaDocumento of FRMORGSOR and FRMORGSOR_F: with an order open (edNumDoc locked) asks (only when the entity
  ''' oCle has changes, as FRMVEBOLL's) and runs fRipristina, the screen's Ripristina. True when no order is open or after a Yes.
  ''' </summary>
  Public Shared Function RipristinaDocumentoVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal edNumDoc As Control, ByVal fRipristina As Func(Of Boolean)) As Boolean
    Dim ris As DialogResult = DialogResult.Yes
    Try
      ' An editable number field means no document is open, so there is nothing to restore.
      If edNumDoc.Enabled Then Return True
      frm.ValidaLastControl()
      If oCle.RecordIsChanged Then ris = frm.oApp.MsgBoxInfoYesNo_DefYes(frm.oApp.Tr(frm, 127791958958281250, "Ripristinare le modifiche apportate al documento?"))
      Select Case ris
        Case Windows.Forms.DialogResult.No
          Return False
        Case Windows.Forms.DialogResult.Yes
          frm.Cursor = Cursors.WaitCursor
          fRipristina()
      End Select
      Return True
    Catch exc As Exception
      Dim sErr As String = GestError(exc, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
      Return False
    Finally
      frm.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' cbTipoDoc_SelectedIndexChanged of the order screens: another order type puts edNumDoc back to 0 (and clears dttOpens
  ''' unless bNoResetDttOpens), edSerieDoc to the series the operator is bound to (SoloSerie), applies the rules of the
  ''' type and reads its register in oCle; the last type is remembered unless bInActivatedFirst.
  ''' </summary>
  Public Shared Sub TipoDocCambiato(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal cbTipoDoc As NTSComboBox, ByVal edSerieDoc As Control,
                                    ByVal edNumDoc As Control, ByVal bNoResetDttOpens As Boolean, ByVal dttOpens As DataTable, ByVal bInActivatedFirst As Boolean)
    Try
      If frm.NTSInFormLoad OrElse oCle Is Nothing Then Exit Sub
      If cbTipoDoc.SelectedIndex = -1 Then Exit Sub
      edNumDoc.Text = "0"
      If bNoResetDttOpens = False Then dttOpens.Clear()

      Dim strSoloSerie As String = frm.oMenu.GetSettingBusDitt(frm.DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
      If strSoloSerie = "" Then strSoloSerie = " "
      If strSoloSerie <> "?" Then
        edSerieDoc.Text = strSoloSerie.ToUpper
        edSerieDoc.Enabled = False
      Else
        frm.GctlSetEnable(edSerieDoc)
      End If

      If frm.GctlTipoDoc <> NTSCStr(cbTipoDoc.SelectedValue) Then
        frm.GctlTipoDoc = NTSCStr(cbTipoDoc.SelectedValue)
        frm.GctlSetRoules()
      End If
      frm.NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue
      oCle.LeggiRegistroDoc(NTSCStr(cbTipoDoc.SelectedValue))
      If Not bInActivatedFirst Then
        frm.oMenu.SaveSettingBus("BNORGSOR", "Recent", ".", "LastTipoDoc", NTSCStr(cbTipoDoc.SelectedValue), " ", "NS.", "...", "...")
      End If
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' ckEt_scorpo_CheckedChanged of the order screens: prices VAT included (ckEt_scorpo) show the VAT-included price and
  ''' value columns (ec_preziva, xxo_valoreiva) in the place of the net ones (ec_prezzo, ec_valore, typed only in the
  ''' company's currency, edEt_valuta 0).
  ''' </summary>
  Public Shared Sub ScorpoCambiato(ByVal frm As FRM__CHIL, ByVal ckEt_scorpo As NTSCheckBox, ByVal ec_preziva As NTSGridColumn, ByVal xxo_valoreiva As NTSGridColumn,
                                   ByVal ec_prezzo As NTSGridColumn, ByVal ec_valore As NTSGridColumn, ByVal edEt_valuta As Control)
    If ckEt_scorpo.Checked Then
      ec_preziva.Visible = True
      xxo_valoreiva.Visible = True
      frm.GctlSetVisEnab(ec_preziva, False)
      ec_prezzo.Enabled = False
      ec_valore.Enabled = False
    Else
      ec_preziva.Visible = False
      ec_preziva.Enabled = False
      xxo_valoreiva.Visible = False
      If NTSCInt(edEt_valuta.Text) = 0 Then
        frm.GctlSetVisEnab(ec_prezzo, False)
        frm.GctlSetEnable(ec_valore)
      Else
        ec_prezzo.Enabled = False
        ec_valore.Enabled = False
      End If
    End If
  End Sub

  ''' <summary>edEt_coddest_NTSZoomGest of the order screens: the destinations zoom of the field sender on the account edEt_conto.</summary>
  Public Shared Sub ZoomDestinazioni(ByVal frm As FRM__CHIL, ByVal sender As Object, ByRef e As NTSEventArgs, ByVal edEt_conto As Control)
    Dim oPar As New CLE__PATB
    Try
      Dim ed As NTSTextBoxNum = CType(sender, NTSTextBoxNum)
      e.ZoomHandled = True
      frm.SetFastZoom(ed.Text, oPar)
      NTSZOOM.strIn = ed.Text
      oPar.lContoCF = NTSCInt(edEt_conto.Text)
      NTSZOOM.ZoomStrIn("ZOOMDESTDIV", frm.DittaCorrente, oPar)
      If NTSZOOM.strIn <> ed.Text Then ed.NTSTextDB = NTSZOOM.strIn
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>edEt_codpaga_Validated of the order screens: the payment date edEt_datapag is typed only for payment terms of type 4.</summary>
  Public Shared Sub CodPagaValidato(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal edEt_codpaga As Control, ByVal edEt_datapag As Control)
    Try
      If oCle Is Nothing Then Exit Sub
      If NTSCInt(edEt_codpaga.Text) <> 0 AndAlso oCle.GetTipoPag(edEt_codpaga.Text) = 4 Then
        frm.GctlSetEnable(edEt_datapag)
      Else
        edEt_datapag.Enabled = False
      End If
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' edEt_conto_Validated of the order screens (not while bInLoadOrd): a new account gives the currency fields
  ''' (fSettaCampiValuta) and the bank's colours (fColoraCampoAbiCab); the exchange rate edEt_cambio only for a foreign currency.
  ''' </summary>
  Public Shared Sub ContoValidato(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal bInLoadOrd As Boolean, ByVal ds As DataSet, ByVal edEt_conto As NTSTextBoxNum,
                                  ByVal edEt_valuta As Control, ByVal edEt_cambio As Control, ByVal fSettaCampiValuta As Action, ByVal fColoraCampoAbiCab As Action)
    Try
      If oCle Is Nothing OrElse bInLoadOrd Then Exit Sub
      If ds Is Nothing OrElse Not ds.Tables.Contains("TESTA") OrElse ds.Tables("TESTA").Rows.Count = 0 Then Exit Sub
      If NTSCInt(edEt_valuta.Text) = 0 Then
        edEt_cambio.Enabled = False
      Else
        frm.GctlSetEnable(edEt_cambio)
      End If
      If edEt_conto.TextInt <> 0 Then fSettaCampiValuta()
      fColoraCampoAbiCab()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>grRighe_Enter of the order screens: rows only once the head is right (OkTestata, else back to edEt_conto); then
  ''' ckEt_scorpo and the currency edEt_valuta are fixed.</summary>
  Public Shared Sub RigheEntrata(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal edEt_conto As Control, ByVal ckEt_scorpo As Control, ByVal edEt_valuta As Control)
    Try
      If oCle Is Nothing OrElse oCle.dttET Is Nothing OrElse oCle.dttET.Rows.Count = 0 Then Exit Sub
      frm.ValidaLastControl()
      If Not oCle.OkTestata() Then
        edEt_conto.Focus()
        Exit Sub
      End If
      ckEt_scorpo.Enabled = False
      edEt_valuta.Enabled = False
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>grRighe_Leave of the order screens (not while bInDeleteRow): the current row of dcRighe kept (RecordSalva) and
  ''' the totals refreshed (fSettaCampiValuta); a field out of its rules keeps the focus on grRighe.</summary>
  Public Shared Sub RigheUscita(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal bInDeleteRow As Boolean, ByVal grRighe As Control, ByVal dcRighe As BindingSource,
                                ByVal fSettaCampiValuta As Action)
    Try
      If oCle Is Nothing OrElse bInDeleteRow Then Exit Sub
      If Not frm.GctlControllaOutNotEqual("grvRighe") Then
        grRighe.Focus()
        Exit Sub
      End If
      If oCle.RecordSalva(dcRighe.Position, False, Nothing) = False Then Exit Sub
      fSettaCampiValuta()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Salva of FRMORGSOR and FRMORGSOR_F (the copy of FRMORGSOR_T's, frmorgsor_t.27.vb) on the screen frm with its entity oCle,
  ''' dataset ds and bindings dcGsor / dcRighe: saves the open order after confirmation and, with bEseguoClick (its
  ''' CheckRiapriDocSuSalva), opens it again. The f* are the screen's members; edEt_annotco / edEt_codstag (the TCO season
  ''' remembered), lbEt_codchia (the service call) and fNumeroPost are Nothing where the screen has none. True when no order
  ''' is open, when the user declines with bAllowCancel set, or when the save completes.
  ''' </summary>
  Public Shared Function SalvaVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal nStampa As Integer, ByVal bAllowCancel As Boolean,
                                       ByVal bEseguoClick As Boolean, ByVal ds As DataSet, ByVal dcGsor As BindingSource, ByVal dcRighe As BindingSource,
                                       ByVal tsGsor As NTSTabControl, ByVal grRighe As NTSGrid, ByVal grvRighe As NTSGridView, ByVal cbTipoDoc As NTSComboBox,
                                       ByVal edAnnoDoc As Control, ByVal edSerieDoc As Control, ByVal edNumDoc As Control, ByVal tlbNuovoOrdineDaPrec As BarItem,
                                       ByVal edEt_annotco As Control, ByVal edEt_codstag As Control, ByVal lbEt_codchia As Control,
                                       ByVal fRicalcoloPromozioni As Func(Of Boolean), ByVal fSalvaCondizioniFinali As Func(Of Boolean),
                                       ByVal fCreaNota As Func(Of Integer, Boolean), ByVal fSetStato As Action(Of Integer, Boolean),
                                       ByVal fBindcontrols As Action, ByVal fNumeroPost As Action) As Boolean
    Dim sErr As String
    Dim nFunz As String = "U"
    Dim iRes As System.Windows.Forms.DialogResult

    Try
      ' CONTROLLO CHE LA CHIAVE PRIMARIA SIA VALORIZZATA
      If edNumDoc.Enabled Then Return True

      frm.ValidaLastControl()

      frm.Cursor = Cursors.WaitCursor
      If oCle.bSalvaAncheSeNonModificato And Not oCle.bNew Then
        oCle.bHasChangesET = True
      End If
      If oCle.RecordIsChanged Then
        If Not frm.GctlControllaOutNotEqual() Then
          Return False
        End If
      End If

      If Not oCle.RecordSalva(dcRighe.Position, False, Nothing) Then
        Return False
      End If

      frm.Cursor = Cursors.Default
      If oCle.bNew Then nFunz = "N"

      If oCle.bSalvaAncheSeNonModificato And Not oCle.bNew Then
        oCle.bHasChangesET = True
      End If

      If oCle.RecordIsChanged Then
        If bAllowCancel Then
          iRes = frm.oApp.MsgBoxInfoYesNoCancel_DefYes(frm.oApp.Tr(frm, 128776135234280000, "Salvo il documento?"))
          If iRes = Windows.Forms.DialogResult.Cancel Then Return False
          If iRes = Windows.Forms.DialogResult.No Then Return True
        Else
          iRes = frm.oApp.MsgBoxInfoYesNo_DefYes(frm.oApp.Tr(frm, 127791958202656250, "Salvo il documento?"))
          If iRes = Windows.Forms.DialogResult.No Then Return False
        End If

        If iRes = Windows.Forms.DialogResult.Yes Then
          If Not fRicalcoloPromozioni() Then Return False

          frm.Cursor = Cursors.WaitCursor
          If edEt_annotco IsNot Nothing AndAlso (oCle.bModTCO And oCle.bAttivaRecentTCO And oCle.bNew) Then
            frm.oMenu.SaveSettingBus("BSORGSOR", "RECENT", ".", "AnnoTCO", edEt_annotco.Text, " ", "NS.", "...", "...")
            frm.oMenu.SaveSettingBus("BSORGSOR", "RECENT", ".", "CodstagTCO", edEt_codstag.Text, " ", "NS.", "...", "...")
          End If

          If lbEt_codchia IsNot Nothing AndAlso (oCle.bModuloAS And Not NTSCInt(lbEt_codchia.Text) = 0) Then
            frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm, 127791222092187500, "Qualora siano state modificate quantità e/o prezzi di riga" & vbCrLf & "ricordarsi di modificare opportunamente la parte 'Ricambi'" & vbCrLf & "della Chiamata n.|'" & lbEt_codchia.Text & "'|."))
          End If

          If Not oCle.RecordSalva(dcRighe.Position, False, Nothing) Then
            Return False
          End If

          oCle.dttEC.AcceptChanges()

          If Not oCle.SalvaOrdine(nFunz) Then
            edNumDoc.Text = NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")).ToString
            Return False
          End If

          frm.GctlSaveConfigGrid()

          If oCle.bSalvaCondizioniFinali Then
            If Not (ds.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "H" And Not oCle.bTerzista) Then
              If Not fSalvaCondizioniFinali() Then
                Return False
              End If
            Else
              If ds.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "H" Then
                frm.oApp.MsgBoxErr(frm.oApp.Tr(frm, 128673202256562500, "Attenzione!" & vbCrLf & vbCrLf & "La funzionalità di salvataggio delle condizioni particolari è abilitata solo sui carichi di produzioni da terzisti e non interni."))
              End If
            End If
          End If

          If ds.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "R" Or ds.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "#" Then
            If oCle.dttEC.Columns.Contains("xxo_qtadaass") AndAlso oCle.dttEC.Select("xxo_qtadaass > 0").Length > 0 Then
              If Not fCreaNota(nStampa) Then
                frm.oApp.MsgBoxErr(frm.oApp.Tr(frm, 128534304950636216, "Si è verificato un errore nella generazione automatica della Nota di prelievo dall'Impegno cliente. Riaprire l'Impegno cliente, inserire i dati eventualmente mancanti, riassegnare le quantità quindi salvare l'Impegno."))
              End If
            End If
          End If
        End If
      Else
        If Not bEseguoClick Then
          oCle.DocumentLockRemove()
          frm.GctlSaveConfigGrid()
        End If
      End If

      If bEseguoClick Then
        fSetStato(1, False)
        frm.GctlSetVisEnab(tlbNuovoOrdineDaPrec, False)
        frm.NTSFormClearDataBinding(frm)
        If Not oCle.ApriOrdine(frm.DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), ds) Then
          Return False
        End If
        dcGsor.DataSource = ds.Tables("TESTA")
        dcGsor.MoveFirst()
        dcRighe.DataSource = ds.Tables("CORPO")
        grRighe.DataSource = dcRighe
        fBindcontrols()
        If fNumeroPost IsNot Nothing Then fNumeroPost()
        ds.AcceptChanges()
        oCle.bNew = False
        tsGsor.SelectedTabPageIndex = 1
        grRighe.Focus()
        grvRighe.MoveLast()
      End If

      If nFunz = "N" Then
        frm.oMenu.SaveSettingBus("BNORGSOR", "Recent", ".", "LastDocNewAnno", edAnnoDoc.Text, " ", "NS.", "...", "...")
      End If

      Return True

    Catch exc As Exception
      sErr = GestError(exc, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    Finally
      frm.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' ActivatedFirst of FRMORGSOR and FRMORGSOR_T on the screen frm: the company's data (fLeggiDatiDitta), the last
  ''' type/year/series used (cbTipoDoc, edAnnoDoc, edSerieDoc, then fTipoDoc, the screen's type handler), and the call's
  ''' own order when the caller names one ("APRI;type;year;series;number" through fApri, "NUOV;type;series" through fNuovo);
  ''' fInActivatedFirst sets the screen's flag read by its type handler meanwhile.
  ''' </summary>
  Public Shared Sub PrimaAttivazione(ByVal frm As FRM__CHIL, ByVal fInActivatedFirst As Action(Of Boolean), ByVal fLeggiDatiDitta As Func(Of Boolean),
                                     ByVal cbTipoDoc As NTSComboBox, ByVal edAnnoDoc As Control, ByVal edSerieDoc As Control, ByVal edNumDoc As Control,
                                     ByVal fTipoDoc As Action, ByVal fApri As Action, ByVal fNuovo As Action)
    Try
      frm.Cursor = Cursors.WaitCursor
      fInActivatedFirst(True)
      If Not fLeggiDatiDitta() Then Exit Sub
      cbTipoDoc.SelectedValue = frm.oMenu.GetSettingBusDitt(frm.DittaCorrente, "BNORGSOR", "Recent", ".", "LastTipoDoc", "R", " ", "R")
      If cbTipoDoc.SelectedIndex = -1 Then cbTipoDoc.SelectedIndex = 0
      edAnnoDoc.Text = frm.oMenu.GetSettingBusDitt(frm.DittaCorrente, "BNORGSOR", "Recent", ".", "LastDocNewAnno", Now.Year.ToString, " ", Now.Year.ToString)
      edSerieDoc.Text = frm.oMenu.GetSettingBusDitt(frm.DittaCorrente, "BNORGSOR", "Recent", ".", "LastSerieDoc", " ", " ", " ").PadLeft(1)
      fTipoDoc()
      fInActivatedFirst(False)

      If frm.oCallParams Is Nothing OrElse frm.oCallParams.strParam = "" Then Exit Sub
      Dim arrParam() As String = frm.oCallParams.strParam.Split(";"c)
      Select Case arrParam(0).Trim.ToUpper
        Case "APRI"
          If arrParam.Length < 5 Then Exit Sub
          cbTipoDoc.SelectedValue = arrParam(1)
          edAnnoDoc.Text = arrParam(2)
          edSerieDoc.Text = arrParam(3).PadLeft(1)
          edNumDoc.Text = arrParam(4)
          fApri()
        Case "NUOV"
          If arrParam.Length < 3 Then Exit Sub
          cbTipoDoc.SelectedValue = arrParam(1)
          edSerieDoc.Text = arrParam(2).PadLeft(1)
          fNuovo()
      End Select
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile)
    Finally
      fInActivatedFirst(False)
      frm.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>SetUnboundFiled of the order screens: in state 0 (a new row read) the screen frm's unbound fields eds start at zero.</summary>
  Public Shared Sub AzzeraNonLegati(ByVal frm As FRM__CHIL, ByVal nStato As Integer, ByVal eds() As NTSTextBoxNum)
    Try
      If nStato <> 0 Then Return
      For Each ed As NTSTextBoxNum In eds
        ed.NTSTextDB = "0"
      Next
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
