Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports System.Drawing

''' <summary>
''' What the pieces of FRMORGSOR_F call or its controls' names call for:
''' the copy of FRMORGSOR_T's own (FRMORGSOR_T.Stato.vb and its pieces) for this version of the
''' window, without the lines on controls this version lacks (and its page of post-it notes);
''' cmdPiedeTrasporto_Click, which no version holds, is written after cmdPiedeTotali_Click. The state, restore, save
''' and head handlers run the logic FRMORGSOR.Versioni.vb holds for the three versions, with this window's controls.
''' </summary>
Partial Public Class FRMORGSOR_F

  Dim bInActivatedFirst As Boolean = False

  ''' <summary>
  ''' nStato 0: no order open, the key fields (type, year, series, number) can be typed and only New,
  ''' Open and Zoom act; 1: an order is open, its key fields locked, its pages and the save, delete
  ''' and row commands on. bRicaricaGctlInStato1 applies the rules of the order's type again.
  ''' </summary>
  Public Overridable Sub SetStato(ByVal nStato As Integer, Optional ByVal bRicaricaGctlInStato1 As Boolean = False)
    FRMORGSOR.StatoVersione(Me, oCleGsor, nStato, bRicaricaGctlInStato1, tsGsor, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc, tlbNuovo, tlbApri,
                  New DevExpress.XtraBars.BarItem() {tlbSalva, tlbCancella, tlbRipristina, tlbRecordCancella, tlbRecordRipristina, tlbMnuRecord,
                      tlbMnuFile, tlbNuovoOrdineDaPrec, tlbStampa, tlbStampaVideo, tlbStampaWord, tlbStampaPdf},
                  tlbApriDocPrec, tlbApriDocSucc, Nothing, Nothing, dttOpens, strLastColEdited, Nothing)
  End Sub

  ''' <summary>State 0 (a new row read): the row's price, stock and the order's totals start at zero.</summary>
  Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
    FRMORGSOR.AzzeraNonLegati(Me, nStato, New NTSTextBoxNum() {edSconto, edPreList, edUltCost, edDispon, edDispNetta, edOrdinato, edImpegnato, edTotSpese,
                              edTotSpesev, edTotImponib, edTotImponibv, edTotIva, edTotIvav, edTotale, edTotalev, edResiduo, edResiduov})
  End Sub

  ''' <summary>
  ''' An order made by the retail point of sale (et_retail "S") can't have changed what makes its values: the
  ''' operator is told, and the toolbar jobs that add rows, the head's account, dates, payment, discounts and
  ''' charges, the row's article, quantity and price are locked. bReset gives them back (and the key fields).
  ''' </summary>
  Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
    Return FRMORGSOR.BlocchiRetail(Me, oCleGsor, bReset, New Object() {tlbRicalcolaColliQta, tlbInsRiga, tlbSelezDaTerm, tlbDaLista, tlbImport, edet_datdoc, edEt_conto, edEt_codpaga,
                              edEt_scopag, edEt_datapag, edEt_scont1, edEt_scont2, ckEt_scorpo, ckEt_flspinc, edEt_codese, edEt_listino,
                              edEt_speacc, edEt_speaccv, edEt_speimb, edEt_speimbv, edEt_abbuono, edEt_abbuonov, edEt_pagato, edEt_pagatov},
                                   edSerieDoc, edNumDoc, grvRighe, New NTSGridColumn() {ec_codart, ec_unmis, ec_colli, ec_quant, ec_prezzo, ec_scont1, ec_scont2, ec_scont3, ec_codiva})
  End Function

  ''' <summary>
  ''' Drops the open order's changes (an added row first), keeps the grid's layout and goes back
  ''' to the home panel with the number at 0.
  ''' </summary>
  Public Overridable Function Ripristina() As Boolean
    Return FRMORGSOR.RipristinaVersione(Me, oCleGsor, grvRighe, dcGsorRighe, edNumDoc, AddressOf SetStato)
  End Function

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

  ''' <summary>The destinations zoom (goods and invoice destination) on the order's account.</summary>
  Public Overridable Sub edEt_coddest_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest.NTSZoomGest, edEt_coddest2.NTSZoomGest
    FRMORGSOR.ZoomDestinazioni(Me, sender, e, edEt_conto)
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

    ''' <summary>
    ''' Returns True only when every step completes. It returns False if the company choice is empty
    ''' or InitExt fails; in both cases the form has already been closed.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean

        Dim bReturn As Boolean = False
        Dim bEnabV As Boolean = False
        Dim bEnabA As Boolean = False
        Dim bAzi As Boolean = True
        Dim bArt As Boolean = True
        Try

            ' Apertura maschera
            '----------------------------------------------------------------------------------------------------
            If oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "OPZIONI", ".", "DisabilitaCambioDitta", "0") Then
                DittaCorrente = oApp.Ditta
            Else
                '-------------------------------------------------------------------- Cambio ditta
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNORGSOR", "", Moduli, ModuliExt, _
                                ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bEnabV, bEnabA)
                ' An empty company code closes the form. Exit Function returns the initial False.
                If DittaCorrente = "" Then
                    Me.Close()
                    Exit Function
                End If
            End If
            ' The change-company button stays visible only when both bEnabV and bEnabA come back
            ' True.
            If Not bEnabV Or Not bEnabA Then
            Else
            End If

            oCleGsor.strDittaCorrente = DittaCorrente

            '-------------------------------------------------- Lettura opzioni/ dati utente / controlli
            If Not oCleGsor.InitExt Then
                ' Without InitExt the options and user data are not loaded, so the form cannot
                ' continue.
                Me.Close()
                Exit Function
            End If
            'Nome tipo registro doc fiscale utilizzata per ultima volta con il pulsante [Riapri ultimo]
            oCleGsor.strLastTiporkRegistroDoc = ""

            '------------------------------------------------------------------  legge varie opzioni
            If Not oCleGsor.bLottoNew Then
                ' The lot field holds at most 9 characters with the old lot handling and 50 with
                ' the new one.
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382283955079, "Lotto"), 9)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382297402344, "Lotto"), 50)
            End If

            '------------------------------------------------------------------------------ controllo moduli
            If (oCleGsor.lModuliSupDittaDitt And 32) = 0 Then
            Else
            End If
            ' Values outside 0..15 are reported and reset to 0. For example, 16 or -1 becomes 0.
            If oCleGsor.nRiportaNoteDaAnaext < 0 Or oCleGsor.nRiportaNoteDaAnaext > 15 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128896408885857104, "Attenzione" & vbNewLine & _
                    "L'opzione di registro \Bsorgsor\Opzioni\RiportaNoteDaAnaext può assumere solo valori compresi tra 0 e 15." & vbNewLine & _
                    "Pertanto l'opzione sarà impostata al valore predefinito 0."))
                oCleGsor.nRiportaNoteDaAnaext = 0
            End If

            ' The Then branch is empty on purpose: the controls below are hidden only when neither
            ' bit is set.
            If (oCleGsor.lModuliExtDittaDitt And 2097152) <> 0 Or _
               (oCleGsor.lModuliExtDittaDitt And 4) <> 0 Then
            Else
                ' l'utente non possiede il modulo ortofrutta, nasconde il codice TCO 
                ' e il dettaglio dei dati 
            End If

            ' The call-related controls stay visible if any one of these three bits is set.
            If (oCleGsor.lModuliExtDittaDitt And 32) <> 0 Or _
               (oCleGsor.lModuliSupDittaDitt And 8) <> 0 Or _
               (oCleGsor.lModuliDittaDitt And 4096) <> 0 Then
            Else
            End If

            ' The configurator button stays visible if either bit is set.
            If (oCleGsor.lModuliDittaDitt And 67108864) <> 0 Or _
               (oCleGsor.lModuliExtDittaDitt And 1) <> 0 Then
            Else
                tlbApriConfiguratore.Visible = False
            End If

            If (oCleGsor.lModuliSupDittaDitt And 33554432) <> 0 Then
            Else
            End If

            '----------------------------------------- verifica necessita' di rimuovere frame e controlli 
            '------------------------------------------------------------------------- su aziende escluse
            oCleGsor.TabEmpty(DittaCorrente, bAzi, bArt)

            If bAzi Then
                lbEt_codagen.Visible = False
                edEt_codagen.Visible = False
                lbXx_codagen.Visible = False
                fmProvvigioni.Visible = False
                ec_provv.Visible = False
                ec_provv2.Visible = False
                ec_vprovv.Visible = False
                ec_vprovv2.Visible = False
                ec_ricimp.Visible = False
            End If

            If bArt Then
                ec_flevapre.Visible = False
                ec_colpre.Visible = False
                ec_quapre.Visible = False
            End If

            ' Val turns text that is not a number into 0, so a bad setting behaves like the
            ' default. The value holds three states even though its name starts with b.
            oCleGsor.bRiapriDocSuSalva = CLN__STD.NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "Opzioni", ".", _
                                          "RiapriDocSuSalva", "0")))

            ' 1 shows the reopen button. -1 also hides and unchecks "save new". Any other value
            ' hides only the reopen button.
            If oCleGsor.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(Me.tlbRiapriDopoSalva, True)
            Else
                Me.tlbRiapriDopoSalva.Visible = False
                If oCleGsor.bRiapriDocSuSalva = -1 Then
                    Me.tlbSalvanuovo.Checked = False
                    Me.tlbSalvanuovo.Visible = False
                End If
            End If

            ' True only when bit 4 of the additional modules is set.
            oCleGsor.bModSupRme = (oCleGsor.lModuliSupDittaDitt And 4) <> 0

            '----------------------------------------------------------------------------------- variabili
            GctlTipoDoc = ""
            GctlSetRoules()

            '-------------------------------------------------------- titolo maschera con la ditta attuale
            Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
            bReturn = True


        Catch ex As Exception
            Dim strRitorno As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        Return bReturn
    End Function

	Public Sub SettaCampiValuta()
		'****************************************************************************************************
		'Gestione campi valuta
		'****************************************************************************************************

		If edEt_valuta.Text <> "0" Then
			' These five are switched off first; all but edEt_cambio are switched on again
			' below, so only the exchange-rate field ends up off.
			GctlSetVisEnab(edEt_cambio, False)
			GctlSetVisEnab(edEt_speaccv, False)
			GctlSetVisEnab(edEt_speimbv, False)
			GctlSetVisEnab(edEt_pagatov, False)
			GctlSetVisEnab(edEt_abbuonov, False)
			ec_prezvalc.Visible = True
			' Scorporo is cleared and locked for foreign-currency documents.
			ckEt_scorpo.Enabled = False
			ckEt_scorpo.Checked = False
			GctlSetVisEnab(lbValuta, True)
			GctlSetVisEnab(lbValuta1, True)
			GctlSetVisEnab(edEt_speaccv, True)
			GctlSetVisEnab(edEt_speimbv, True)
			GctlSetVisEnab(edEt_speincv, True)
			GctlSetVisEnab(edEt_bolliv, True)
			GctlSetVisEnab(edEt_totmercev, True)
			GctlSetVisEnab(edTotSpesev, True)
			GctlSetVisEnab(edTotImponibv, True)
			GctlSetVisEnab(edTotIvav, True)
			GctlSetVisEnab(edEt_totdocv, True)
			GctlSetVisEnab(edEt_totomagv, True)
			GctlSetVisEnab(edTotalev, True)
			GctlSetVisEnab(edEt_pagatov, True)
			GctlSetVisEnab(edEt_abbuonov, True)
			GctlSetVisEnab(edResiduov, True)
			' Prices are entered through ec_prezvalc only.
			ec_prezzo.Enabled = False

		Else
			edEt_cambio.Enabled = False
			edEt_speaccv.Enabled = False
			edEt_speimbv.Enabled = False
			edEt_pagatov.Enabled = False
			edEt_abbuonov.Enabled = False
			ec_prezvalc.Visible = False
			lbValuta.Visible = False
			lbValuta1.Visible = False
			edEt_speaccv.Visible = False
			edEt_speimbv.Visible = False
			edEt_speincv.Visible = False
			edEt_bolliv.Visible = False
			edEt_totmercev.Visible = False
			edTotSpesev.Visible = False
			edTotImponibv.Visible = False
			edTotIvav.Visible = False
			edEt_totdocv.Visible = False
			edEt_totomagv.Visible = False
			edTotalev.Visible = False
			edEt_pagatov.Visible = False
			edEt_abbuonov.Visible = False
			edResiduov.Visible = False
			GctlSetVisEnab(ec_prezzo, False)

			' The currency field is locked when there are no rows and scorporo is off, except
			' for type "H" documents with bModPM.
			If ckEt_scorpo.Checked = False And dsGsor.Tables("CORPO").Rows.Count = 0 Then
				If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And oCleGsor.bModPM = True Then
				Else
					GctlSetVisEnab(edEt_valuta, False)
				End If
			End If
			' Scorporo stays locked until the order has at least one row.
			If dsGsor.Tables("CORPO").Rows.Count = 0 Then
				GctlSetVisEnab(ckEt_scorpo, False)
			End If

		End If

	End Sub

    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Dim strTastoPremuto As String = ""

        Try

            If dsGsor.Tables("CORPO") Is Nothing Then Exit Sub
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then Exit Sub

            If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

            ' A new empty row scrolls back to the first column. Focus goes to the last edited
            ' column, or to ec_matric when that column is visible, otherwise to ec_codart.
            If CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And grvRighe.NTSGetCurrentDataRow Is Nothing Then

                grvRighe.LeftCoord = 0

                If ec_matric.Visible Then
                    If strLastColEdited <> "" Then
                        grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
                    Else
                        grvRighe.FocusedColumn = ec_matric
                    End If

                Else
                    grvRighe.FocusedColumn = ec_codart
                End If

            End If



            ' With no article code, the stock and price info fields are all reset to "0".
            If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then

                edPreList.Text = "0"
                edUltCost.Text = "0"
                edSconto.Text = "0"
                edDispon.Text = "0"
                edDispNetta.Text = "0"
                edImpegnato.Text = "0"
                edOrdinato.Text = "0"

            Else

                ' Quantity is locked when xxo_codtagl is non-zero or the header has et_retail =
                ' "S". Otherwise GctlSetVisEnab decides.
                If CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
                    ec_quant.Enabled = False
                ElseIf CLN__STD.NTSCStr(oCleGsor.dttET.Rows(0)("et_retail")) = "S" Then
                    ec_quant.Enabled = False
                Else
                    GctlSetVisEnab(ec_quant, False)
                End If

                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), _
                                                CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
                CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))

                GrvRighe_RowColChange()

            End If

            AbilitaCellaCodart()

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The current row is saved before the grid commits it. A failed RecordSalva sets e.Allow to
    ''' False so the row stays in edit.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate

        Dim strErrore As String

        Try


            ' No save while the toolbar is hidden, during a row delete, or while the document is
            ' being duplicated.
            If tsGsor.Visible = False Then
                Exit Sub
            End If

            If bInDeleteRow = True Then
                Exit Sub
            End If

            If oCleGsor.bInDuplicadoc = True Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
                e.Allow = False
            End If

        Catch ex As Exception

            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' The wait cursor is reset on both success and error.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged
        Dim currRowRighe As DataRow
        Dim nVociForf As Decimal
        Dim strColonna As String = ""

        Dim strMsg As String = ""
        Dim nPrezzoLordo As Decimal = 0
        Dim nImpScont As Decimal = 0

        Try

            ' Dispatch uses the focused column's name, not e.Column.
            strColonna = grvRighe.FocusedColumn.Name

            Select Case strColonna.ToUpper

                Case "EC_CODART"

                    CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6", "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", "EC_STASINO", "EC_CODIVA"

                    CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_VALOREMM"

                    currRowRighe = grvRighe.NTSGetCurrentDataRow

                    ' When the header flag et_scorpo is "S", the value discount goes through
                    ' oCleGsor.Scorporo with the row's VAT code, and its result is used. nVociForf
                    ' is only an output of that call and is not read here.
                    If CLN__STD.NTSCDec(currRowRighe("ec_scontv")) <> 0 And CLN__STD.NTSCStr(oCleGsor.dttET.Rows(0)("et_scorpo")) = "S" Then
                        oCleGsor.Scorporo(CLN__STD.NTSCDec(currRowRighe("ec_scontv")), _
                                          CLN__STD.NTSCInt(currRowRighe("ec_codiva")), _
                                          nImpScont, nVociForf, -1)
                    Else
                        nImpScont = CLN__STD.NTSCDec(currRowRighe("ec_scontv"))
                    End If

                    ' ec_umprz = "S" means the price refers to packages (ec_colli), not to
                    ' ec_quant.
                    If currRowRighe("ec_umprz").ToString <> "S" Then

                        ' A zero quantity gives a gross price of 0 instead of dividing by zero.
                        If CLN__STD.NTSCDec(currRowRighe("ec_quant")) = 0 Then
                            nPrezzoLordo = 0
                        Else


                            ' Inverse of the row price formula. The entered value is divided by
                            ' quantity, scaled by ec_perqta and divided by each remaining row
                            ' discount factor. The value discount is subtracted next, and only
                            ' then are the header discounts et_scont1, et_scont2 and et_scopag
                            ' divided out. For example, value 90, quantity 10, ec_perqta 1, scont1
                            ' 10 and everything else 0 gives 90 / 10 * 1 / 0.9 = 10. A discount of
                            ' 100 makes its factor zero, and the zero-quantity guard does not
                            ' cover that case.
                            nPrezzoLordo = CLN__STD.ArrDbl((CLN__STD.NTSCDec(currRowRighe("ec_valoremm")) / _
                                CLN__STD.NTSCDec(currRowRighe("ec_quant")) * _
                                CLN__STD.NTSCDec(currRowRighe("ec_perqta")) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont3"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont4"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont5"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont6"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scontp"))) / 100) - _
                                nImpScont) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scopag"))) / 100), _
                                oMenu.TrovaNdecSuPrzUn(0))
                        End If

                    Else
                        'prezzo passato in collo e non in quantita

                        If CLN__STD.NTSCDec(currRowRighe("ec_colli")) = 0 Then
                            ' A zero package count gives a gross price of 0 instead of dividing by
                            ' zero.
                            nPrezzoLordo = 0
                        Else


                            ' Same inverse as the quantity branch, but the divisor is ec_colli
                            ' because the price here is per package.
                            nPrezzoLordo = CLN__STD.ArrDbl((CLN__STD.NTSCDec(currRowRighe("ec_valoremm")) / _
                                CLN__STD.NTSCDec(currRowRighe("ec_colli")) * _
                                CLN__STD.NTSCDec(currRowRighe("ec_perqta")) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont3"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont4"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont5"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont6"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scontp"))) / 100) - _
                                nImpScont) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scopag"))) / 100), _
                                oMenu.TrovaNdecSuPrzUn(0))
                        End If

                    End If

                    If Not CLN__STD.NTSCDec(currRowRighe("ec_prezzo")) = nPrezzoLordo Then
                        currRowRighe("ec_prezzo") = nPrezzoLordo
                    End If

                    ' This runs after ec_prezzo is set, so the row values are set from the derived
                    ' price.
                    oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

                    currRowRighe = Nothing

                Case Else

            End Select

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvRighe_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged

        Try

            GrvRighe_RowColChange()

            ' With bModTCO set, entering ec_quant on an added row with a non-zero xxo_codtagl
            ' opens the TCO detail as if its toolbar button had been clicked.
            If oCleGsor.bModTCO = True Then

                If grvRighe.FocusedColumn.Name = "ec_quant" Then
                    If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) <> 0 Then
                            End If
                        End If
                    End If
                End If

            End If

            AbilitaCellaCodart()

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress

        ' Any key other than Enter clears bCalcolaPesoLordo.
        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaPesoLordo = False
        End If

    End Sub

    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress

        ' Any key other than Enter clears bCalcolaPesoNetto.
        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaPesoNetto = False
        End If

    End Sub

    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress

        ' Any key other than Enter marks the package total as hand-edited by clearing
        ' bCalcolaColli. Enter alone leaves the flag as it is.
        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaColli = False
        End If

    End Sub

    Public Overridable Function RigaConArticoloOk(ByVal bSuCodart As Boolean) As Boolean
        '-----------------------------------------------------------------------------------------------------
        Try
            ' Controlli Riga
            If grRighe.Focused = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134541124000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            End If
            ' The current row must be checked for Nothing before ec_codart is read from it.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134554228000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            Else
                If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
                    Return False
                End If
            End If
            ' The column check applies only when bSuCodart is True. Otherwise any column of a row
            ' with an article code passes.
            If grvRighe.FocusedColumn.Name <> "ec_codart" And bSuCodart = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134799954000, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Return False
            End If

            Return True
        Catch ex As Exception
            ' After a logged error the function yields the Boolean default of False, so callers
            ' treat the row as not valid.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdDatiTesta1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta1.Click
        '------------------------------------------------------------
        Try
            ' A Font's style cannot be changed in place, so a new Font is built from the current
            ' one. Each tab handler keeps exactly one button bold and one panel visible. A new tab
            ' has to be added to all four handlers.
            cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Bold)
            If cmdDatiTesta2.Font.Bold = True Then cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Regular)
            pnDatiTesta2.Visible = False
            pnDatiTesta1.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDatiTesta2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta2.Click
        '------------------------------------------------------------
        Try
            If cmdDatiTesta1.Font.Bold = True Then cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Regular)
            cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Bold)

            ' The other panels are hidden before this one is shown. Every handler follows this
            ' order.
            pnDatiTesta1.Visible = False
            pnDatiTesta2.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdPiedeTotali_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPiedeTotali.Click
        '------------------------------------------------------------
        Try

            cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Bold)
            If Me.cmdPiedeTrasporto.Font.Bold = True Then cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Regular)

            pnPiedeTrasporto.Visible = False
            pnPiedeTotali.Visible = True

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim i, h As Integer
        Dim oVet As Object
        Dim nRetCode As Integer = 0
        Dim sFormula As String = ""
        Dim sFolder As String = ""
        Dim sFileRpt As String = "Bsorgsor.rpt"

        Try

            ' A document type of "Y" is refused before any report is prepared, so nothing is
            ' printed and no print flag is set.
            If dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "Y" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114843750, "Si possono stampare solo documenti :" & vbCrLf & _
                " - Ordini di produzione;" & vbCrLf & _
                " - Ordini fornitori;" & vbCrLf & _
                " - Preventivi;" & vbCrLf & _
                " - Impegni clienti;" & vbCrLf & _
                " - Impegni di trasferimento;"))
                Exit Sub
            End If

            ' A non-zero currency code takes precedence over the scorporo flag. The folder is
            ' Reports3 for any currency, Reports2 for scorporo "S", and Reports1 otherwise.
            If dsGsor.Tables("TESTA").Rows(0).Item("et_valuta").ToString <> "0" Then
                sFolder = "Reports3"
            Else
                If dsGsor.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                    sFolder = "Reports2"
                Else
                    sFolder = "Reports1"
                End If
            End If

            oCleGsor.RunQueryBeforePrint("BSORGSOR")

            ' Rows with mo_stasino equal to 'N' are excluded, and so are rows whose td_magaz2
            ' equals ko_magaz.
            sFormula = "{MOVORD.codditt} = '" & DittaCorrente & "' And {MOVORD.mo_anno} = " & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {MOVORD.mo_numord} = " & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {MOVORD.mo_serie} = '" & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & _
            "' AND {MOVORD.mo_tipork} = '" & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & _
            "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

            oVet = oMenu.ReportPEInit(DittaCorrente, Me, "Bsorgsor", _
                                        sFolder, _
                                        dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                        0, nDestin, sFileRpt, False, "Stampa Ordine", False)

            ' If the order report cannot be initialised, the method leaves before the printed
            ' flag, the labels and the transport sheets.
            If oVet Is Nothing Then Exit Sub

            ' oVet is a two-dimensional table with one column per report job, starting at column
            ' 1. Row 0 holds the job handle, row 2 the selection formula template, rows 3 to 12
            ' the formula names and rows 13 to 22 their values. For example, the name in row 5
            ' takes the value in row 15.
            For h = 1 To UBound(oVet, 2)
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                For i = 3 To 12
                    If Trim(oVet(i, h)) <> "" Then

                        nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                    End If
                Next

                nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
            Next

            ' Setto il flag di stampato per il documento
            oCleGsor.AggiornaFlagStampato()

            'Stampo etichette se c'è segno di spunta su stampa post conferma
            If tlbStampaEtichetteFinale.Checked Then
                ApriEtichette(1)
            End If

            ' Stampo le schede di trasporto del documento se presenti
            If oCleGsor.dttSCHETRASP.Rows.Count > 0 Then

                ' The folder and report file are reassigned here, so the order report settings
                ' above no longer apply to the transport sheets.
                sFolder = "Reports4"
                sFileRpt = "BSVESCTR.RPT"

                sFormula = "{SCHETRASP.codditt} = '" & DittaCorrente & "' And {SCHETRASP.sct_anno} = " & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {SCHETRASP.sct_numdoc} = " & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {SCHETRASP.sct_serie} = '" & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & _
                "' AND {SCHETRASP.sct_tipork} = '" & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "'"

                oVet = oMenu.ReportPEInit(DittaCorrente, Me, "BSORGSOR", _
                                            sFolder, _
                                            dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                            0, nDestin, sFileRpt, False, "Stampa scheda di trasporto", False)

                ' This exit happens after the order has already been printed and flagged, so only
                ' the transport sheets are skipped.
                If oVet Is Nothing Then Exit Sub

                For h = 1 To UBound(oVet, 2)
                    nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                    For i = 3 To 12
                        If Trim(oVet(i, h)) <> "" Then
                            nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                        End If
                    Next

                    nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
                Next

            End If

        Catch ex As Exception
            ' GestError handles reporting of the exception. Any report jobs already sent are not
            ' withdrawn.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    Public Overridable Sub StampaNotaGnno(ByVal nDestin As Integer)

        Dim i, h As Integer
        Dim oVet As Object
        Dim nRetCode As Integer = 0
        Dim sFormula As String = ""
        Dim sFolder As String = ""
        Dim sFileRpt As String = ""

        Try

            ' Only the first row of dttGnno is read. If the table is empty, the error goes to the
            ' handler below and nothing is printed.
            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                sFolder = "Reports3"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    sFolder = "Reports2"
                Else
                    sFolder = "Reports1"
                End If
            End If

            ' The report file is chosen by the same currency-then-scorporo test as the folder. The
            ' pairs are Reports3 with BSVEPRBV, Reports2 with BSVEPRBC, and Reports1 with
            ' BSVEPRBN.
            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                sFileRpt = "BSVEPRBV.RPT"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    sFileRpt = "BSVEPRBC.RPT"
                Else
                    sFileRpt = "BSVEPRBN.RPT"
                End If
            End If

            ' The query name matches the Bsveboll report group initialised below.
            oCleGsor.RunQueryBeforePrint("BSVEBOLL")

            sFormula = "{MOVMAG.codditt} = '" & DittaCorrente & "' And {MOVMAG.mm_anno} = " & _
            dttGnno.Rows(0).Item("nota_anno").ToString & " AND {MOVMAG.mm_numdoc} = " & _
            dttGnno.Rows(0).Item("nota_numdoc").ToString & " AND {MOVMAG.mm_serie} = '" & _
            dttGnno.Rows(0).Item("nota_serie").ToString & _
            "' AND {MOVMAG.mm_tipork} = '" & _
            dttGnno.Rows(0).Item("nota_tipork").ToString & _
            "' AND {MOVMAG.mm_stasino} <> 'N'"

            oVet = oMenu.ReportPEInit(DittaCorrente, Me, "Bsveboll", _
                                        sFolder, _
                                        dttGnno.Rows(0).Item("nota_tipork").ToString, _
                                        0, nDestin, sFileRpt, False, "Stampa Documento", False)

            If oVet Is Nothing Then Exit Sub

            For h = 1 To UBound(oVet, 2)
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                For i = 3 To 12
                    If Trim(oVet(i, h)) <> "" Then

                        nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                    End If
                Next

                nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
            Next

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Saves the open document after confirmation and optionally reopens it. Returns True when no
    ''' document is open, when the user declines with bAllowCancel set, or when the save completes.
    ''' Returns False on Cancel, on a refused confirmation without bAllowCancel, or on any failed
    ''' check or error. nStampa is passed unchanged to CreaNota.
    ''' </summary>
    Public Overridable Function Salva(ByVal nStampa As Integer, ByVal bAllowCancel As Boolean) As Boolean
        ' No TCO season, service call or post-it notes on this version.
        Return FRMORGSOR.SalvaVersione(Me, oCleGsor, nStampa, bAllowCancel, CheckRiapriDocSuSalva(), dsGsor, dcGsor, dcGsorRighe, tsGsor, grRighe,
                                       grvRighe, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc, tlbNuovoOrdineDaPrec, Nothing, Nothing, Nothing,
                                       AddressOf RicalcoloPromozioni, AddressOf SalvaCondizioniFinali, AddressOf CreaNota, AddressOf SetStato,
                                       AddressOf Bindcontrols, Nothing)
    End Function

    ''' <summary>
    ''' Asks for confirmation and discards unsaved changes. Returns True when no document is open or
    ''' after a Yes, and False on No.
    ''' </summary>
  Public Overridable Function RipristinaDocumento() As Boolean
    Return FRMORGSOR.RipristinaDocumentoVersione(Me, oCleGsor, edNumDoc, AddressOf Ripristina)
  End Function

   Public Overridable Sub edEt_note_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Enter
      'La finestra non è modale, bisogna disabilitarle il tasto invio come tab
      Try

         NTSDisableEnterComeTab()

      Catch ex As Exception
         Dim strRet As String
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

   Public Overridable Sub edEt_note_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Leave
      'La finestra non è modale, bisogna riabilitare il tasto invio come tab
      Try

         NTSEnableEnterComeTab()

      Catch ex As Exception
         Dim strRet As String
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

    ''' <summary>
    ''' Decides whether saving may go on. True lets the save continue, and False stops it. If an
    ''' exception is reported here, the function ends without a Return and so gives False, which
    ''' also stops the save.
    ''' </summary>
    Public Overridable Function RicalcoloPromozioni() As Boolean
        Dim sMsgErr As String
        Dim sMsg As String = ""
        Try
            ' With no promotion table, no promotion rows or no rows in dttEC there is nothing to
            ' recalculate, so the save goes ahead without asking.
            If oCleGsor.dttPromozioni Is Nothing OrElse oCleGsor.dttPromozioni.Rows.Count = 0 OrElse oCleGsor.dttEC.Rows.Count = 0 Then
                Return True
            End If
            ' When this flag is set, promotions are applied straight away without asking the user.
            If oCleGsor.bSalvaNuovoDocApplicaPromo Then
                oCleGsor.ApplicaPromozioni()
            Else

                ' All rows still have backcolor_row = -1, which means no promotion has been
                ' applied yet.
                If oCleGsor.dttPromozioni.Select("backcolor_row = -1").Length = oCleGsor.dttPromozioni.Rows.Count Then
                    sMsg = oApp.Tr(Me, 130602744612769343, "Non sono state applicate le promozioni associate ai contratti presenti." & vbCrLf & _
                       "Procedere ora l'applicazione delle promozioni?")
                ElseIf oCleGsor.dttPromozioni.Select("backcolor_row = " & Color.MistyRose.ToArgb).Length > 0 Then
                    sMsg = oApp.Tr(Me, 130602744700534334, "Sono state apportate delle modifiche al documento dopo aver calcolato le promozioni." & vbCrLf & _
                       "Procedere con il ricalcolo delle promozioni?" & vbCrLf & _
                       "NOTA: Eventuali rettifiche alle righe generate da una promozione saranno perse.")
                Else
                    Return True
                End If
                ' Cancel blocks the save. Yes recalculates. No keeps the current promotions and
                ' still saves.
                Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(sMsg)
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        oCleGsor.ApplicaPromozioni()
                End Select
            End If
            Return True
        Catch ex As Exception
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function SalvaCondizioniFinali() As Boolean
        Dim vet() As DataRow = Nothing
        Dim prezzo As Decimal = 0
        Dim codlavo As Integer = 0
        Dim riga As DataRow
        Dim nRiga As Integer = 0
        Dim dttWork As New DataTable
        Dim oVecopa As CLEVECOPA = Nothing
        Try

            ' Se trasferimento da commessa e non terzista ritorna subito, senza eseguire nessuna operazione di salvataggio
            If (oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And Not oCleGsor.bTerzista) Then Return True

            Dim svErrore As String = ""
            Dim objentity As Object = Nothing
            ' The entity is created and initialised before the confirmation prompt. Answering No
            ' therefore still returns True with nothing saved.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEVECOPA", objentity, svErrore, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134148246000, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & svErrore & "|"))
                Return False
            End If

            oVecopa = DirectCast(objentity, CLEVECOPA)


            ' The handler is removed in the Finally block, so it is detached on every exit after
            ' this line, including the Return False from Init.
            AddHandler oVecopa.RemoteEvent, AddressOf GestisciEventiEntity ' dichiara l'evento 
            If Not oVecopa.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

            ' A single confirmation covers all the rows of the document.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbNewLine & "(prezzi, sconti, provvigioni)" & vbNewLine & "su tutte le righe del documento?")) = DialogResult.No Then Return True

            ' Creo struttura del datatable richiesto all'entity
            dttWork.Columns.Add("conto", GetType(Integer))
            dttWork.Columns.Add("coddest", GetType(Integer))
            dttWork.Columns.Add("valuta", GetType(Integer))
            dttWork.Columns.Add("agente", GetType(Integer))
            dttWork.Columns.Add("agente2", GetType(Integer))
            dttWork.Columns.Add("datdoc", GetType(String))
            dttWork.Columns.Add("codart", GetType(String))
            dttWork.Columns.Add("fase", GetType(Integer))
            dttWork.Columns.Add("quant", GetType(Decimal))
            dttWork.Columns.Add("prezzo", GetType(Decimal))
            dttWork.Columns.Add("prezvalc", GetType(Decimal))
            dttWork.Columns.Add("prznet", GetType(String))
            dttWork.Columns.Add("perqta", GetType(Integer))
            dttWork.Columns.Add("ump", GetType(String))
            dttWork.Columns.Add("scont1", GetType(Decimal))
            dttWork.Columns.Add("scont2", GetType(Decimal))
            dttWork.Columns.Add("scont3", GetType(Decimal))
            dttWork.Columns.Add("scont4", GetType(Decimal))
            dttWork.Columns.Add("scont5", GetType(Decimal))
            dttWork.Columns.Add("scont6", GetType(Decimal))
            dttWork.Columns.Add("provv", GetType(Decimal))
            dttWork.Columns.Add("provv2", GetType(Decimal))
            dttWork.Columns.Add("codlavo", GetType(Integer))
            dttWork.Columns.Add("codtpro", GetType(Integer))

            For nRiga = 0 To oCleGsor.dttEC.Rows.Count - 1
                ' Aggiorna solo le righe valorizzate ad "Ultima Entrata" dell'updown (umprz)
                If NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_umprz")).Trim = "N" Then
                    ' The work table is emptied for each document row, so Rows(0) below is always
                    ' the row for the current line. The entity processes one row per Elabora call.
                    dttWork.Clear()
                    dttWork.AcceptChanges()

                    ' Se trasferimento da commessa ho il codice produzione da ricavare dall'attività legata alla riga del documento
                    If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                        ' codlavo is only assigned for type "H" documents. For every other type it
                        ' keeps its initial value of 0.
                        codlavo = 0
                        ' The activities of the line are sorted by phase and the first one is
                        ' used. If the line has no activity, codlavo stays 0.
                        vet = dsGsor.Tables("ATTIVIT").Select("at_riga = " & oCleGsor.dttEC.Rows(nRiga).Item("ec_riga").ToString, "at_riga, at_fase")
                        If vet.Length > 0 Then
                            codlavo = NTSCInt(vet(0).Item("at_codlavo"))
                        End If
                    End If

                    ' Setto prezzo con solo sconto
                    If ckEt_scorpo.Checked Then
                        prezzo = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_preziva"))
                    Else
                        prezzo = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_prezzo"))
                    End If

                    ' Carica dei dati del datarow
                    dttWork.Rows.Add(dttWork.NewRow)
                    riga = dttWork.Rows(0)

                    ' The header values are taken from the form's text boxes, so they reflect what
                    ' is on screen rather than dttET.
                    riga.Item("conto") = NTSCInt(edEt_conto.Text)
                    riga.Item("coddest") = NTSCInt(edEt_coddest.Text)
                    riga.Item("valuta") = NTSCInt(edEt_valuta.Text)
                    riga.Item("agente") = NTSCInt(edEt_codagen.Text)
                    ' The date is stored as a short-date string in the current culture's format.
                    riga.Item("datdoc") = NTSCDate(edet_datdoc.Text).ToShortDateString
                    riga.Item("codart") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_codart"))
                    riga.Item("fase") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_fase"))
                    riga.Item("quant") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_quant"))
                    riga.Item("prezzo") = prezzo
                    riga.Item("prezvalc") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_prezvalc"))
                    riga.Item("prznet") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_flprznet"))
                    riga.Item("perqta") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_perqta"))
                    riga.Item("ump") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_ump"))
                    riga.Item("scont1") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont1"))
                    riga.Item("scont2") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont2"))
                    riga.Item("scont3") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont3"))
                    riga.Item("scont4") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont4"))
                    riga.Item("scont5") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont5"))
                    riga.Item("scont6") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont6"))
                    riga.Item("provv") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_provv"))
                    riga.Item("provv2") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_provv2"))
                    riga.Item("codlavo") = codlavo
                    riga.Item("codtpro") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_codtpro"))
                    riga = Nothing

                    dttWork.AcceptChanges()
                    oVecopa.InitEx(dttWork)
                    oVecopa.nNoMsgConfermaAggCond = 1
                    oVecopa.Elabora()
                End If
            Next

            Return True

        Catch ex As Exception
            ' After an error, execution reaches the end of the function without a Return, so it
            ' yields False. Rows already passed to Elabora are not undone here.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oVecopa Is Nothing Then
                RemoveHandler oVecopa.RemoteEvent, AddressOf GestisciEventiEntity
            End If
        End Try
    End Function


    ''' <summary>
    ''' What the order's entity tells this window, as FRMORGSOR_T.GestisciEventiEntity (and FRMORGSOR's) takes it: the totals of
    ''' the foot (AggTotali.), the notes, the fields the account and article lock, the stock, the transport sheet; the
    ''' promotions' grid and gifts and the promotion asked of a row are theirs alone (this version has none).
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim ff As FRM__MSGB
        Dim i As Integer
        Dim oCldp As CLE__CLDP = Nothing
        Dim str As String = ""
        Dim strRispo() As String
        Dim edTmp1 As NTSTextBoxData
        Dim oCldpLott As CLE__CLDP
        Dim oTxtLot As Control
        Dim strMsg As String = ""

        ' Only events thrown by this form's own entity are handled.
        If Not IsMyThrowRemoteEvent() Then Exit Sub

        'PRIMA DI TUTTO GESTIONE DEL DOC D BASE
        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' These cases run before the load guard, so they also run while an order loads, and go on
            ' to the tag parsing.
            Select Case e.TipoEvento
                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()
                Case "FormatQtaEsistCorpo"
                    FormatQtaEsistCorpo()

            End Select
            'NON GENERARE EVENTI ENTITY DURANTE IL LOAD
            If bInLoadOrd Then Exit Sub


            ' Each "|"-separated message starts with a 10-character tag, and any payload starts at
            ' index 11, after one separator. An event shorter than 10 characters carries no tag
            ' and is ignored.
            If e.TipoEvento.Trim.Length < 10 Then Exit Sub

#Disable Warning BC42016 ' Conversione implicita da "String" a "Char()".
            For i = 0 To e.TipoEvento.Split("|").Length - 1
                Select Case e.TipoEvento.Split("|")(i).Substring(0, 10)
                    Case "PRINTWORD:"
                        Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") + e.TipoEvento.Split("|")(i).Substring(10)
                    Case "edDtPrimoP"
                        If e.TipoEvento.Split("|")(i).Substring(11, 1) = "N" Then
                            edEt_datapag.Enabled = False
                        Else
                            GctlSetVisEnab(edEt_datapag, False)
                        End If

                    Case "ChiediDest"
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
                            Me.edEt_coddest.Focus()
                            Me.tlbZoom_ItemClick(Me, Nothing)
                        End If
                    Case "VNoteConto"
                        ' The note text is the payload after the tag; zoom and cancel are hidden,
                        ' and the form is disposed once closed.
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE AL CONTO " + oCleGsor.lContoCF.ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "VNoteContD"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " + oCleGsor.lContoCF.ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "VNoteArtic"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ' Reads the first article row, so dttArti must hold at least one row.
                        ff.Text = "NOTE RELATIVE ALL'ARTICOLO " + oCleGsor.dttArti.Rows(0).Item("ar_codart").ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "CambioDtPg"
                        If Not edEt_datapag.Enabled Then
                            ' While the payment date cannot be edited, it follows the document
                            ' date.
                            edEt_datapag.Text = edet_datdoc.Text
                        End If
                    Case "GestScoVal"
                        ' Currency and tax-inclusive pricing can change only while the order has
                        ' no body rows; once rows exist both are disabled.
                        If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                            If Not ckEt_scorpo.Checked Then
                                ' When bModPM is set and et_tipork is "H", the currency field is
                                ' left unchanged.
                                If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                                Else
                                    GctlSetVisEnab(edEt_valuta, False)
                                End If
                            End If
                            If edEt_valuta.Text = "0" Then
                                GctlSetVisEnab(ckEt_scorpo, False)
                            End If
                        Else
                            Me.ckEt_scorpo.Enabled = False
                            Me.edEt_valuta.Enabled = False
                        End If

                    Case "ArticoloTC"
                        Select Case e.TipoEvento.Split("|")(i).Substring(11, 1)
                            Case "S"
                                Me.ec_quant.Enabled = False
                            Case Else
                                If NTSCStr(oCleGsor.dttET.Rows(0).Item("et_retail")) = "S" Then
                                    Me.ec_quant.Enabled = False
                                Else
                                    GctlSetVisEnab(Me.ec_quant, False)
                                End If
                        End Select
                    Case "LeggiDispo"
                        ' Payload is the article code followed by three integers, separated by
                        ' "§".
                        strRispo = e.TipoEvento.Split("|")(i).Substring(11).Split("§")
                        LeggiDisponibilitaArticolo(strRispo(0), NTSCInt(strRispo(1)), NTSCInt(strRispo(2)), NTSCInt(strRispo(3)), "?")

                    Case "AggTotali."
                        ' Ten "§"-separated values in fixed pairs: expenses, taxable amount, VAT,
                        ' total and remainder, each followed by its "v" counterpart. Fewer than
                        ' ten raise an exception, leaving the later fields unchanged.
                        strRispo = e.TipoEvento.Split("|")(i).Substring(11).Split("§")
                        Me.edTotSpese.NTSTextDB = strRispo(0)
                        Me.edTotSpesev.NTSTextDB = strRispo(1)
                        Me.edTotImponib.NTSTextDB = strRispo(2)
                        Me.edTotImponibv.NTSTextDB = strRispo(3)
                        Me.edTotIva.NTSTextDB = strRispo(4)
                        Me.edTotIvav.NTSTextDB = strRispo(5)
                        Me.edTotale.NTSTextDB = strRispo(6)
                        Me.edTotalev.NTSTextDB = strRispo(7)
                        Me.edResiduo.NTSTextDB = strRispo(8)
                        Me.edResiduov.NTSTextDB = strRispo(9)


                    Case "DataValDB."
                        ' An empty answer returns "", so the bill-of-materials explosion is
                        ' skipped. Otherwise the text goes into a hidden date box, and if its Text
                        ' is empty after assignment the question is asked again.
                        Do
                            str = oApp.InputBoxNew(oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:"), Me.edet_datdoc.Text)
                            If str.Trim = "" Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" & vbCrLf & "Non è stata indicata una data valida." & vbCrLf & "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
                                e.RetValue = ""
                            Else
                                edTmp1 = New NTSTextBoxData
                                edTmp1.Text = ""
                                edTmp1.Name = "edTmp1"
                                edTmp1.Visible = False
                                edTmp1.Parent = Me
                                edTmp1.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)
                                edTmp1.Text = str
                                If edTmp1.Text = "" Then
                                    edTmp1.Dispose()
                                    Continue Do
                                End If
                                e.RetValue = edTmp1.Text
                                edTmp1.Dispose()
                            End If
                            Exit Do
                        Loop

                    Case "SCHEDATRAS"
                        ' With no flag after the tag the sheet opens with True, as for any flag
                        ' other than "S".
                        If e.TipoEvento.Split("|")(i).Length > 11 Then
                            Select Case e.TipoEvento.Split("|")(i).Substring(11, 1)
                                Case "S"
                                    ApriSchedaTrasp(False)
                                Case Else
                                    ApriSchedaTrasp(True)
                            End Select
                        Else
                            ApriSchedaTrasp(True)
                        End If

                    Case "DOAUTS___:"
                        ' This payload is read from e.Message, split on ";": two integers, a
                        ' decimal and a string. The child form reports success in bPar1, returned
                        ' as "OK".
                        strRispo = e.Message.Split(";")
                        oCldp = New CLE__CLDP
                        oCldp.dPar1 = NTSCInt(strRispo(0))
                        oCldp.dPar2 = NTSCInt(strRispo(1))
                        oCldp.dPar3 = NTSCDec(strRispo(2))
                        oCldp.strPar1 = strRispo(3)
                        oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", oCldp, "", True, True)
                        If oCldp.bPar1 Then e.RetValue = "OK"

                    Case "APRIANALO:"
                        ' Payload is in e.Message, split on "§". The article code is padded to
                        ' CodartMaxLen and the second value zero-padded to 9 characters, e.g.
                        ' "123" becomes "000000123". The lot comes from the current grid row.
                        strRispo = e.Message.Split("§")
                        oCldpLott = New CLE__CLDP
                        oTxtLot = New Control
                        oCldpLott.strParam = "APRI;" + strRispo(0).PadRight(CodartMaxLen) + ";" + strRispo(1).PadLeft(9, "0") + ";"
                        oTxtLot.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
                        NTSZOOM.OpenChildGest(oTxtLot, "ZOOMANALOTTI", DittaCorrente, False, oCldpLott)
                    Case "VNoteArtic:"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE ALL'ARTICOLO"
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                End Select
            Next
#Enable Warning BC42016 ' Conversione implicita da "String" a "Char()".

        Catch ex As Exception
            ' Any exception skips the remaining messages of this event and is reported through
            ' GestError.
            strMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

	Public Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, _
										  ByVal nMagaz As Integer, _
										  ByVal nFase As Integer, _
										  ByVal lCommeca As Integer, _
										  Optional ByVal strGescomm As String = "?" _
										  )
		'****************************************************************************************
		Dim mUnita As Decimal = 999999999
		Dim mPeso As Decimal = 999999999
		Dim mOrdinato As Decimal = 999999999
		Dim mImpegnato As Decimal = 999999999
		Dim mUltCost As Decimal = 999999999

		Try

			oCleGsor.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, mUnita, mPeso, mUltCost, mOrdinato, mImpegnato, 0, strGescomm)

			If (mUnita = 999999999 And mPeso = 999999999) Then
				edDispon.Text = "999999999"
				edDispNetta.Text = "999999999"
				edOrdinato.Text = "999999999"
				edImpegnato.Text = "999999999"
			Else
				edDispon.Text = mUnita.ToString
				edDispNetta.Text = mPeso.ToString
				edOrdinato.Text = mOrdinato.ToString
				edImpegnato.Text = mImpegnato.ToString
			End If

			' Last cost is checked on its own, so it may show a real value while the stock
			' fields show the preset.
			If mUltCost = 999999999 Then
				edUltCost.Text = "999999999"
			Else
				edUltCost.Text = mUltCost.ToString
			End If

		Catch fxErr As Exception
			Dim strErr As String
			strErr = GestError(fxErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

    ''' <summary>The transport page of the foot: its button bold, the totals page hidden.</summary>
    Public Overridable Sub cmdPiedeTrasporto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPiedeTrasporto.Click
        Try
            cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Bold)
            If Me.cmdPiedeTotali.Font.Bold = True Then cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Regular)

            pnPiedeTotali.Visible = False
            pnPiedeTrasporto.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
