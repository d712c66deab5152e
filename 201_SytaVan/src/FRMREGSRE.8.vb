' Binds the header fields of a retail sale document to the TESTA table, handles events raised by
' the oCleGsre entity, decodes module flags and sets up the form's layout on load. The load
' handler hides the main panels, calls InitControls and then ModuliAttivi, which writes flags such
' as bModGPE into oCleGsre. The event handler reads those flags later. GestisciEventiEntity
' dispatches on the first nine characters of the event type; some events carry parameters after
' that prefix, separated by ":" or "§". The customer branch shares state through oCleGsre and one
' CLE__CLDP instance: the selected card (lTessera), the document type (strTipo) and the customer
' table dttClie.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLN__PAR

Partial Public Class FRMREGSRE
  Inherits SytaVan.FRM__CHIL

#Region "Dichiarazione Variabili"

#End Region

#Region " Interfaccia Utente "

#Region " Binding dei controlli "
  ''' <summary>
  ''' Clears any existing bindings first, sets each control's TESTA column name, then hands the form
  ''' and dcTesta to NTSFormAddDataBinding; errors are logged through GestError instead of
  ''' propagating.
  ''' </summary>
  Public Overridable Sub Bindcontrols()
    Try
      NTSFormClearDataBinding(Me)

      edEt_conto.NTSDbField = "TESTA.et_conto"
      edEt_coddest.NTSDbField = "TESTA.et_coddest"
      lbXx_coddest.NTSDbField = "TESTA.xx_coddest"

      edEt_ancodfis.NTSDbField = "TESTA.et_ancodfis"
      edEt_anprov.NTSDbField = "TESTA.et_anprov"
      edEt_ancitta.NTSDbField = "TESTA.et_ancitta"
      edEt_ancap.NTSDbField = "TESTA.et_ancap"
      edEt_anindir.NTSDbField = "TESTA.et_anindir"
      edEt_andescr1.NTSDbField = "TESTA.et_andescr1"
      edEt_andescr2.NTSDbField = "TESTA.et_andescr2"

      lbEt_numcom.NTSDbField = "TESTA.et_numcom"
      lbEt_serie.NTSDbField = "TESTA.et_serie"
      lbEt_anno.NTSDbField = "TESTA.et_anno"
      lbXx_dapagare.NTSDbField = "TESTA.xx_dapagare"

      lbXx_totimpon.NTSDbField = "TESTA.xx_totimpon"
      lbXx_totiva.NTSDbField = "TESTA.xx_totiva"

      lbXx_calcqtatot.NTSDbField = "TESTA.xx_calcqtatot"
      lbXx_calcresitot.NTSDbField = "TESTA.xx_calcresitot"

      NTSFormAddDataBinding(dcTesta, Me)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "  Gestione Eventi  "

  ''' <summary>
  ''' Returns early for events that fail IsMyThrowRemoteEvent, and for empty event types while
  ''' bNoMsgTpbf is set. Otherwise the base handler runs before the dispatch below.
  ''' </summary>
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    Dim vnRetDB As String
    Dim cleDp As CLE__CLDP
    Dim appErr() As String

    If IsMyThrowRemoteEvent() = False Then
      Exit Sub
    End If

    If e.TipoEvento = "" And oCleGsre.bNoMsgTpbf Then
      Exit Sub
    End If

    MyBase.GestisciEventiEntity(sender, e)

    cleDp = New CLE__CLDP()

    Try
      ' Substring(0, 9) would throw on a shorter string, so event types under nine characters only
      ' reach the base handler.
      If e.TipoEvento.Length >= 9 Then
        Select Case e.TipoEvento.Substring(0, 9)

          Case "DESCRCLIE"
            ' Only the first customer row is read; an empty dttClie throws into the catch below.
            lbDescClie.Text = oCleGsre.dttClie.Rows(0)("an_descr1").ToString
            ' Optional parts appear only when non-blank. Description 2, VAT number and fiscal code
            ' each get their own line; province and state go in parentheses. Example: city
            ' "Milano", prov "MI", blank state gives "Milano (MI)   " with three trailing spaces.
            lbInfoClie.Text = NTSCStr(IIf(oCleGsre.dttClie.Rows(0)("an_descr2").ToString.Trim = "", "", oCleGsre.dttClie.Rows(0)("an_descr2").ToString & vbNewLine)) + oCleGsre.dttClie.Rows(0)("an_indir").ToString + vbNewLine + oCleGsre.dttClie.Rows(0)("an_cap").ToString + " " + oCleGsre.dttClie.Rows(0)("an_citta").ToString + " " + NTSCStr(IIf(oCleGsre.dttClie.Rows(0)("an_prov").ToString.Trim = "", "", "(" & oCleGsre.dttClie.Rows(0)("an_prov").ToString & ")   ")) + NTSCStr(IIf(oCleGsre.dttClie.Rows(0)("an_stato").ToString.Trim = "", "", "(" & oCleGsre.dttClie.Rows(0)("an_stato").ToString & ")")) + NTSCStr(IIf(oCleGsre.dttClie.Rows(0)("an_pariva").ToString.Trim = "", "", vbNewLine + "P. IVA" + oCleGsre.dttClie.Rows(0)("an_pariva").ToString)) + NTSCStr(IIf(oCleGsre.dttClie.Rows(0)("an_codfis").ToString.Trim = "", "", vbNewLine + "Cod. Fiscale: " + oCleGsre.dttClie.Rows(0)("an_codfis").ToString))
            ' The generic customer gets the generic panels, the sales button and a tomato colour.
            ' Any other customer gets notes and is coloured by an_privato ("S" is pale green,
            ' otherwise turquoise); the card button is shown only when the GPE module is on.
            If NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto")) = oCleGsre.lClienteGenerico Then
              pnClieGenericoInfo.Visible = True
              pnInfoAggGenerico.Visible = True
              pnInfoAggSpecifico.Visible = False
              lbInfoClie.Visible = False
              cmdTessera.Visible = False
              cmdVendite.Visible = True
              ColoraBackColorLabel(fmClie, Color.Tomato)
            Else
              pnClieGenericoInfo.Visible = False
              pnInfoAggGenerico.Visible = False
              pnInfoAggSpecifico.Visible = True
              lbInfoClie.Visible = True
              cmdVendite.Visible = False
              If oCleGsre.bModGPE Then GctlSetVisEnab(cmdTessera, True)

              edNoteClie.Text = NTSCStr(oCleGsre.dttClie.Rows(0)("an_note2"))

              If NTSCStr(oCleGsre.dttClie.Rows(0)("an_privato")) = "S" Then
                ColoraBackColorLabel(fmClie, Color.PaleGreen)
              Else
                ColoraBackColorLabel(fmClie, Color.PaleTurquoise)
              End If
            End If

            ' Card selection runs only when no card is chosen yet and the document is new or of
            ' type "C". Points and prizes are refreshed either way.
            If oCleGsre.bModGPE AndAlso Not oCleGsre.bGenerazioneDocumentoAccontoAutomatica Then
              If oCleGsre.lTessera = 0 AndAlso (oCleGsre.bNew OrElse oCleGsre.strTipo = "C") Then
                Dim dtrTess As DataTable
                Dim dtrProp As DataTable

                dtrTess = New DataTable
                dtrProp = New DataTable

                Dim bChiedi As Boolean
                bChiedi = True

                ' A failed ApriTessere exits the whole handler, which also skips the deposit check
                ' for type "C".
                If Not oCleGsre.ApriTessere(NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto")), dtrTess) Then Exit Sub

                Dim strCodDest As String = ""
                ' Example: with bSoloPromoDestinazione false and et_coddest 3, the filter is
                ' "ret_coddest NOT IN (0, 3)", so only cards for destination 0 or 3 survive. When
                ' it is true, only destination 3 survives.
                If Not oCleGsre.bSoloPromoDestinazione Then strCodDest = "0, "

                Dim ar() As DataRow
                ar = dtrTess.Select("ret_coddest NOT IN (" & strCodDest & NTSCInt(oCleGsre.dttEt.Rows(0)("et_coddest")) & ")")

                For i As Integer = 0 To ar.Length - 1
                  Dim drCan As DataRow = ar(i)
                  drCan.Delete()
                Next

                ' Deleted rows stay in Rows until AcceptChanges, so this is needed for the count
                ' checks below to see only the kept cards.
                dtrTess.AcceptChanges()

                cleDp.dPar1 = NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto"))
                cleDp.ctlPar1 = dtrTess

                ' A value of "-1" clears bChiedi, so a single card is not auto-assigned and the
                ' dialog opens instead.
                If oCleGsre.LeggiPers("RetailNoPropostaTessera", dtrProp) Then
                  If NTSCStr(dtrProp.Rows(0)("val")) = "-1" Then bChiedi = False
                End If

                ' No cards leaves lTessera at 0, and one card is taken directly. Otherwise
                ' FRMRETESS receives the customer account in dPar1 and the filtered cards in
                ' ctlPar1, and lTessera changes only if the user confirms.
                If dtrTess.Rows.Count = 0 Then
                  oCleGsre.lTessera = 0
                ElseIf dtrTess.Rows.Count = 1 And bChiedi Then
                  oCleGsre.lTessera = NTSCInt(dtrTess.Rows(0)("ret_codtes"))
                Else
                  Dim frmTess As FRMRETESS
                  frmTess = Nothing
                  frmTess = NTSNewFormModal("FRMRETESS")
                  If Not frmTess.Init(oMenu, cleDp, Me.DittaCorrente, Nothing) Then
                    frmTess.Dispose()
                    Exit Sub
                  End If
                  frmTess.InitEntity(Me.oCleGsre)
                  frmTess.ShowDialog()
                  If frmTess.bOk Then
                    oCleGsre.lTessera = frmTess.lTessera
                  End If
                  frmTess.Dispose()
                  frmTess = Nothing
                End If

                ' Refreshes the bound fields after the card choice; only a non-generic customer is
                ' then asked for missing data.
                AggiornaValoriCampi()

                If Not NTSCInt(oCleGsre.dttClie.Rows(0)("an_conto")) = oCleGsre.lClienteGenerico Then
                  AvvisoChiediDatiClie()
                End If
              End If

              oCleGsre.AggiornaPuntiEPremi(oCleGsre.lTessera)
              VisualizzaPuntiEPremi()
            End If

            ' For type "C", the deposit dialog opens only if the user answers Yes, with No as the
            ' default. cleDp is the same instance passed to the card dialog, now also with bPar1
            ' set.
            If oCleGsre.strTipo = "C" Then
              Dim frmImpe As FRMREIMPE
              frmImpe = Nothing

              If oCleGsre.EsisteAcconto Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129814606056873740, "Esistono degli acconti per questo cliente. Selezionarli?")) = Windows.Forms.DialogResult.Yes Then
                  frmImpe = NTSNewFormModal("FRMREIMPE")
                  cleDp.bPar1 = True
                  If Not frmImpe.Init(oMenu, cleDp, Me.DittaCorrente, Nothing) Then
                    frmImpe.Dispose()
                    Exit Sub
                  End If
                  frmImpe.InitEntity(Me.oCleGsre)
                  frmImpe.ShowDialog()
                  If frmImpe.bOk Then
                    ' A failed import exits the handler. A confirmed selection of type "A" then
                    ' locks the deposit balance through BlocchiSaldoAcconto.
                    If Not oCleGsre.ImportaOrdini(frmImpe.strTipo, frmImpe.dttZoom) Then
                      frmImpe.Dispose()
                      Exit Sub
                    End If
                    If frmImpe.strTipo = "A" Then BlocchiSaldoAcconto()
                  End If
                  frmImpe.Dispose()
                  frmImpe = Nothing
                End If
              End If

              If Not frmImpe Is Nothing Then frmImpe.Dispose()
              frmImpe = Nothing
            End If

          Case "ERRORPERS"
            ' Expects at least four ":"-separated parts. Example: "ERRORPERS:X:Y:Z" passes X, Y
            ' and Z as strPar1, strPar2 and strPar4, with the message as strPar3.
            appErr = e.TipoEvento.Split(":"c)
            cleDp.strPar1 = appErr(1)
            cleDp.strPar2 = appErr(2)
            cleDp.strPar3 = e.Message
            cleDp.strPar4 = appErr(3)
            oMenu.RunChild("SytaVan", "FRMREERRO", _
                           "", Me.DittaCorrente, "", "BNRECORE", cleDp, "", True, True)
            ' The FRMREERRO child signals acceptance through bPar1, which turns into RetValue
            ' "OK".
            If cleDp.bPar1 Then
              e.RetValue = "OK"
            End If

          Case "CSCORPORO"
            VisualizzaColonneScorporo()

          Case "AGGIPROMO"
            AggiornaPromozioni()
            ApplicaDcFilter()

          Case "LEGGPROMO"
            ' The parameter starts at index 10, skipping the prefix and one separator character.
            ' The document date is passed as a short date string, and the result is returned as
            ' text in RetValue.
            e.RetValue = LeggiPromozioni(e.TipoEvento.Substring(10), NTSCDate(dsGsre.Tables("TESTA").Rows(0)("et_datcom")).ToShortDateString()).ToString

          Case "MODINSART"
            ' Ignored while orders are being imported or promotions calculated; And evaluates both
            ' flags.
            If Not oCleGsre.bInImportaOrdini And Not oCleGsre.bInCalcoloPromo Then ModInsArtico(False)

          Case "ANNULRESO"
            ' The flag is set first, then only the first active mode is switched off, in the order
            ' return, defect, gift.
            oCleGsre.bQtaResoDifetto = True
            If oCleGsre.bReso Then
              DisattivaReso()
            ElseIf oCleGsre.bDifetto Then
              DisattivaDifetto()
            ElseIf Not oCleGsre.strOmaggio = "" Then
              DisattivaOmaggio()
            End If

          Case "AGGICAMPI"
            AggiornaValoriCampi()

          Case "SBLOCCPRZ"
            Dim dttPrez As DataTable
            dttPrez = Nothing
            ' When RetailPrezzoEnab is true the price controls go through GctlSetVisEnab.
            ' Otherwise, with a current row and RetailPrezzo0Enab true, a zero price takes the
            ' same path and a non-zero price only disables the controls. dttPrez is reused for the
            ' second read.
            If oCleGsre.LeggiPers("RetailPrezzoEnab", dttPrez) Then
              If dttPrez.Rows(0)("val") Then
                GctlSetVisEnab(ec_prezzo, False)
                GctlSetVisEnab(ec_preziva, False)
                GctlSetVisEnab(edPrezzo, False)
              ElseIf Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If oCleGsre.LeggiPers("RetailPrezzo0Enab", dttPrez) Then
                  If dttPrez.Rows(0)("val") Then
                    If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezzo")) = 0 Then
                      GctlSetVisEnab(ec_prezzo, False)
                      GctlSetVisEnab(ec_preziva, False)
                      GctlSetVisEnab(edPrezzo, False)
                    Else
                      ec_prezzo.Enabled = False
                      ec_preziva.Enabled = False
                      edPrezzo.Enabled = False
                    End If
                  End If
                End If
              End If
            End If

          Case "BLOCCAPRZ"
            ec_prezzo.Enabled = False
            ec_preziva.Enabled = False
            edPrezzo.Enabled = False

          Case "BLCVISPRZ"
            BloccaVisPrezzi()

          Case "SBLVISPRZ"
            SbloccaVisPrezzi()

          Case "TESSERACL"
            VisualizzaTessera()

          Case "LEGGIDISP"
            ' The payload after index 10 must hold four "§"-separated parts: article code,
            ' warehouse, phase and order number. Without a payload, the current CORPO row is used;
            ' a negative position means no row and exits.
            If e.TipoEvento.Length > 10 Then
              Dim vnBfce As String = e.TipoEvento.Substring(10)
              Dim sp As String() = vnBfce.Split("§"c)
              LeggiDisponibilitaArticolo(sp(0), NTSCInt(sp(1)), NTSCInt(sp(2)), NTSCInt(sp(3)), "?")
            Else
              If dcCorpo.Position < 0 Then Exit Sub
              With dsGsre.Tables("CORPO").Rows(dcCorpo.Position)
                LeggiDisponibilitaArticolo(NTSCStr(.Item("ec_codart")), NTSCInt(.Item("ec_magaz")), NTSCInt(.Item("ec_fase")), NTSCInt(.Item("ec_commeca")), "?")
              End With
            End If

          Case "PROCESSST"
            ' The message text is the target passed to NTSProcessStart.
            NTSProcessStart(e.Message, "")

          Case "MOSCOMTAS"
            MostraComandiTastierino()

        End Select
      End If
    Catch ex As Exception
      ' Any exception in the dispatch is logged here and the event is not re-raised.
      vnRetDB = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#End Region

#Region "Moduli Attivi"
  ''' <summary>
  ''' Tests single bits of the company's module masks. Example: an extended mask of 4100 (4096 + 4)
  ''' sets bModTCO and bModExtMGE but not bModLEX. bModGPE is read from oMenu, and bModOR needs
  ''' either of two bits. On an exception the function logs and returns the Boolean default False.
  ''' </summary>
  Public Overridable Function ModuliAttivi() As Boolean
    Try
      oCleGsre.bModTCO = ((oCleGsre.ModuliExtDittaDitt(Me.DittaCorrente) And 4) <> 0)
      oCleGsre.bModLEX = ((oCleGsre.ModuliExtDittaDitt(Me.DittaCorrente) And 32768) <> 0)
      oCleGsre.bModExtMGE = ((oCleGsre.ModuliExtDittaDitt(Me.DittaCorrente) And 4096) <> 0)
      oCleGsre.bModRME = ((oCleGsre.ModuliSupDittaDitt(Me.DittaCorrente) And 4) <> 0)

      oCleGsre.bModCRM = ((oCleGsre.ModuliExtDittaDitt(Me.DittaCorrente) And 32) <> 0)
      oCleGsre.bModGPE = ((oMenu.ModuliSupDittaDitt(Me.DittaCorrente) And 8192) <> 0)
      oCleGsre.bModCAE = ((oCleGsre.ModuliSupDittaDitt(Me.DittaCorrente) And 128) <> 0)
      oCleGsre.bModCI = ((oCleGsre.ModuliDittaDitt(Me.DittaCorrente) And 128) <> 0)
      oCleGsre.bModOR = ((oCleGsre.ModuliDittaDitt(Me.DittaCorrente) And 2) <> 0 Or (oCleGsre.ModuliExtDittaDitt(Me.DittaCorrente) And 2048) <> 0)

      Return True
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

#End Region

#Region "Load di Default della form"
  Public Overridable Sub FRMREGSRE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' The main panels are hidden before InitControls runs.
      pnTool.Visible = False
      pnInfo.Visible = False
      pnGrid.Visible = False
      pnBottom.Visible = False

      InitControls()

      If Not oApp.bTouchScreen Then cmdTastiera.Visible = False
      bTouchModeManual = True

      NTSDisableEnterComeTab()

      ' Must run during load, because the event handler reads bModGPE when a customer is
      ' described.
      ModuliAttivi()

      lbNotAvailable.Visible = False

      cmdTotale.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top

      ' In the alternate layout, the help button is hidden and cmdTotale fills the space above
      ' lbXx_dapagare. Example: a top of 400 with the label at 460 gives a height of 60, with left
      ' and width matched to the label.
      If IsBis() Or oMenu.bForzaFormX Then
        cmdGuida.Visible = False
        cmdTotale.Height = lbXx_dapagare.Top - cmdTotale.Top
        cmdTotale.Left = lbXx_dapagare.Left
        cmdTotale.Width = lbXx_dapagare.Width
      End If

      GctlSetRoules()
    Catch ex As Exception 'Intercetto l'errore e lo tratto
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

End Class
