Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
''' <summary>
''' What the pieces of FRMORGSOR_T call: the copy of FRMORGSOR's own
''' (FRMORGSOR.Stato.vb) for this version of the window: the state of the window (SetStato), the
''' unbound fields, restoring an order, and the handlers its controls' names call for. Salva,
''' RipristinaDocumento and CreaNota are in frmorgsor_t.27.vb. The members here run the logic FRMORGSOR.Versioni.vb holds
''' for the three versions, with this window's controls.
''' </summary>
Partial Public Class FRMORGSOR_T

  Dim bInActivatedFirst As Boolean = False

#Region "Stato"
  ''' <summary>
  ''' nStato 0: no order open, the key fields (type, year, series, number) can be typed and only New,
  ''' Open and Zoom act; 1: an order is open, its key fields locked, its pages and the save, delete
  ''' and row commands on. bRicaricaGctlInStato1 applies the rules of the order's type again.
  ''' </summary>
  Public Overridable Sub SetStato(ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean)
    FRMORGSOR.StatoVersione(Me, oCleGsor, nStato, bRicaricaGctlInStato1, tsGsor, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc, tlbNuovo, tlbApri,
                  New DevExpress.XtraBars.BarItem() {tlbSalva, tlbCancella, tlbRipristina, tlbRecordCancella, tlbRecordRipristina, tlbMnuRecord,
                      tlbMnuFile, tlbNuovoOrdineDaPrec, tlbSelOFA, tlbSelOfferta, tlbStampa, tlbStampaVideo, tlbStampaWord, tlbStampaPdf},
                  tlbApriDocPrec, tlbApriDocSucc, tlbEmail, tlbDettaglioTCO, dttOpens, strLastColEdited, Nothing)
  End Sub

  ''' <summary>State 0 (a new row read): the row's price, stock and the order's totals start at zero.</summary>
  Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
    FRMORGSOR.AzzeraNonLegati(Me, nStato, New NTSTextBoxNum() {edSconto, edPreList, edUltCost, edDispon, edDispNetta, edOrdinato, edImpegnato, edTotSpese,
                              edTotSpesev, edTotImponib, edTotImponibv, edTotIva, edTotIvav, edTotale, edTotalev, edResiduo, edResiduov})
  End Sub

  ''' <summary>
  ''' An order made by the retail point of sale (et_retail "S") can't have changed what makes its values: the
  ''' operator is told, and the toolbar jobs that add rows, the head's account, dates, payment, discounts and
  ''' charges are locked. bReset gives them back (and the key fields).
  ''' </summary>
  Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
    Return FRMORGSOR.BlocchiRetail(Me, oCleGsor, bReset, New Object() {tlbRicalcolaColliQta, tlbInsRiga, tlbSelezLottoUbicaz, tlbSelezArtAcc, tlbSelezArtSucc, tlbSelezDaTerm, tlbDaLista,
                              tlbImport, tlbInsRigheDaFigliDB, edet_datdoc, edEt_conto, edEt_codpaga, edEt_scopag, edEt_datapag, edEt_scont1,
                              edEt_scont2, ckEt_scorpo, ckEt_flspinc, edEt_codese, edEt_listino, edEt_speacc, edEt_speaccv, edEt_speimb,
                              edEt_speimbv, edEt_abbuono, edEt_abbuonov, edEt_pagato, edEt_pagatov, fmContratti, fmPromozioni},
                                   edSerieDoc, edNumDoc, Nothing, Nothing)
  End Function
#End Region

#Region "Ripristina"
  ''' <summary>
  ''' Drops the open order's changes (an added row first), keeps the grid's layout and goes back
  ''' to the home panel with the number at 0.
  ''' </summary>
  Public Overridable Function Ripristina() As Boolean
    Return FRMORGSOR.RipristinaVersione(Me, oCleGsor, grvRighe, dcGsorRighe, edNumDoc, AddressOf SetStato)
  End Function
#End Region

#Region "Eventi"
  ''' <summary>
  ''' First activation: the company's data, the last type/year/series used, and the call's own
  ''' order when the caller names one ("APRI;type;year;series;number" or "NUOV;type;series").
  ''' </summary>
  Public Overridable Sub FRMORGSOR_T_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    FRMORGSOR.PrimaAttivazione(Me, Sub(b) bInActivatedFirst = b, AddressOf LeggiDatiDitta, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc,
                               Sub() cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing), Sub() tlbApri_ItemClick(tlbApri, Nothing), Sub() tlbNuovo_ItemClick(tlbNuovo, Nothing))
  End Sub

  ''' <summary>
  ''' Another order type: the number back to 0, the series the operator is bound to (SoloSerie),
  ''' the rules and options of the type, the last type remembered.
  ''' </summary>
  Public Overridable Sub cbTipoDoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipoDoc.SelectedIndexChanged
    FRMORGSOR.TipoDocCambiato(Me, oCleGsor, cbTipoDoc, edSerieDoc, edNumDoc, bNoResetDttOpens, dttOpens, bInActivatedFirst)
  End Sub

  ''' <summary>Prices VAT included: the VAT-included price and value columns take the place of the net ones.</summary>
  Public Overridable Sub ckEt_scorpo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_scorpo.CheckedChanged
    FRMORGSOR.ScorpoCambiato(Me, ckEt_scorpo, ec_preziva, xxo_valoreiva, ec_prezzo, ec_valore, edEt_valuta)
  End Sub

  ''' <summary>A changed exchange rate of a foreign currency may be written into the exchange table.</summary>
  Public Overridable Sub edEt_cambio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_cambio.Leave
    Try
      If NTSCDec(edEt_cambio.Text) <> 0 And NTSCDec(edEt_cambio.Text) <> NTSCDec(edEt_cambio.NTSOldValue) And NTSCInt(edEt_valuta.Text) <> 0 Then
        If dsGsor.Tables("CORPO").Rows.Count > 0 Then grvRighe.NTSMoveFirstColunn()
        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128521436577992000, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & edEt_valuta.Text & "|'")) = Windows.Forms.DialogResult.Yes Then
          oCleGsor.AggiornaCambio(edEt_valuta.Text, CDate(edet_datdoc.Text).ToShortDateString, edEt_cambio.Text, True)
        End If
      End If
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The destinations zoom (goods and invoice destination) on the order's account.</summary>
  Public Overridable Sub edEt_coddest_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest.NTSZoomGest, edEt_coddest2.NTSZoomGest
    FRMORGSOR.ZoomDestinazioni(Me, sender, e, edEt_conto)
  End Sub

  ''' <summary>The currency fields follow the order's currency (that of its account or the one typed).</summary>
  Public Overridable Sub edEt_valuta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_valuta.Validated
    Try
      If oCleGsor Is Nothing OrElse bInLoadOrd Then Exit Sub
      SettaCampiValuta()
      ckEt_scorpo_CheckedChanged(Me, Nothing)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The VAT exemption of the head changes the VAT of the rows: the totals are computed again.</summary>
  Public Overridable Sub edEt_codese_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codese.Validated
    Try
      If oCleGsor Is Nothing OrElse bInLoadOrd OrElse oCleGsor.dttET Is Nothing OrElse oCleGsor.dttET.Rows.Count = 0 Then Exit Sub
      oCleGsor.CalcolaTotali()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The payment date can be typed only for payment terms of type 4.</summary>
  Public Overridable Sub edEt_codpaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codpaga.Validated
    FRMORGSOR.CodPagaValidato(Me, oCleGsor, edEt_codpaga, edEt_datapag)
  End Sub

  ''' <summary>A new account: its currency fields and its bank's colours; the exchange rate only for a foreign currency.</summary>
  Public Overridable Sub edEt_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
    FRMORGSOR.ContoValidato(Me, oCleGsor, bInLoadOrd, dsGsor, edEt_conto, edEt_valuta, edEt_cambio, AddressOf SettaCampiValuta, AddressOf ColoraCampoAbiCab)
  End Sub

  ''' <summary>Rows can be entered only once the head is right (OkTestata); the currency is then fixed.</summary>
  Public Overridable Sub grRighe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Enter
    FRMORGSOR.RigheEntrata(Me, oCleGsor, edEt_conto, ckEt_scorpo, edEt_valuta)
  End Sub

  ''' <summary>Leaving the rows keeps the current row (RecordSalva) and refreshes the totals.</summary>
  Public Overridable Sub grRighe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Leave
    FRMORGSOR.RigheUscita(Me, oCleGsor, bInDeleteRow, grRighe, dcGsorRighe, AddressOf SettaCampiValuta)
  End Sub

  ''' <summary>The time of the last key typed in a row's cell (read by the barcode and quick-entry checks).</summary>
  Public Overridable Sub grRighe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grRighe.KeyPress
    dtLastCellKeyPress = Now
  End Sub
#End Region

End Class
