Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' What the pieces of FRMORGSOR call: the state of the
''' window (SetStato 0: the home panel, type/year/series/number to type; 1: an order open), the
''' unbound fields, restoring an order, and the handlers its controls' names call for. Salva and
''' RipristinaDocumento and CreaNota (the picking note, CLEORGNNO) are the copy of the other
''' version of this window (FRMORGSOR_T, frmorgsor_t.27.vb), which holds them. The logic of all but CreaNota and a
''' few handlers is in FRMORGSOR.Versioni.vb, one copy for this window and its versions FRMORGSOR_T and FRMORGSOR_F.
''' </summary>
Partial Public Class FRMORGSOR

  Dim bInActivatedFirst As Boolean = False

#Region "Stato"
  ''' <summary>
  ''' nStato 0: no order open, the key fields (type, year, series, number) can be typed and only New,
  ''' Open and Zoom act; 1: an order is open, its key fields locked, its pages and the save, delete
  ''' and row commands on. bRicaricaGctlInStato1 applies the rules of the order's type again.
  ''' </summary>
  Public Overridable Sub SetStato(ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean)
    StatoVersione(Me, oCleGsor, nStato, bRicaricaGctlInStato1, tsGsor, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc, tlbNuovo, tlbApri,
                  New DevExpress.XtraBars.BarItem() {tlbSalva, tlbCancella, tlbRipristina, tlbRecordCancella, tlbRecordRipristina, tlbMnuRecord,
                      tlbMnuFile, tlbNuovoOrdineDaPrec, tlbSelOFA, tlbSelOfferta, tlbStampa, tlbStampaVideo, tlbStampaWord, tlbStampaPdf},
                  tlbApriDocPrec, tlbApriDocSucc, tlbEmail, tlbDettaglioTCO, dttOpens, strLastColEdited, AddressOf SetStatoOggettiAssociatiRiga)
  End Sub

  ''' <summary>State 0 (a new row read): the row's price, stock and the order's totals start at zero.</summary>
  Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
    AzzeraNonLegati(Me, nStato, New NTSTextBoxNum() {edSconto, edPreList, edUltCost, edDispon, edDispNetta, edOrdinato, edImpegnato, edTotSpese,
                    edTotSpesev, edTotImponib, edTotImponibv, edTotIva, edTotIvav, edTotale, edTotalev, edResiduo, edResiduov})
  End Sub

  ''' <summary>
  ''' An order made by the retail point of sale (et_retail "S") can't have changed what makes its values: the
  ''' operator is told, and the toolbar jobs that add rows, the head's account, dates, payment, discounts and
  ''' charges, the row's article, quantity and price are locked. bReset gives them back (and the key fields).
  ''' </summary>
  Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
    Return BlocchiRetail(Me, oCleGsor, bReset, New Object() {tlbRicalcolaColliQta, tlbInsRiga, tlbSelezLottoUbicaz, tlbSelezArtAcc, tlbSelezArtSucc, tlbSelezDaTerm, tlbDaLista,
                              tlbImport, tlbInsRigheDaFigliDB, edet_datdoc, edEt_conto, edEt_codpaga, edEt_scopag, edEt_datapag, edEt_scont1,
                              edEt_scont2, ckEt_scorpo, ckEt_flspinc, edEt_codese, edEt_listino, edEt_speacc, edEt_speaccv, edEt_speimb,
                              edEt_speimbv, edEt_abbuono, edEt_abbuonov, edEt_pagato, edEt_pagatov, fmContratti, fmPromozioni},
                         edSerieDoc, edNumDoc, grvRighe, New NTSGridColumn() {ec_codart, ec_unmis, ec_colli, ec_quant, ec_prezzo, ec_scont1, ec_scont2, ec_scont3, ec_codiva})
  End Function

  ''' <summary>
  ''' SetBlocchiRetail of the order screens (FRMORGSOR and its layouts _T and _F) on the screen frm: ctrls its toolbar jobs
  ''' and head fields, edSerie / edNum its key fields, grv and cols its rows' grid and the columns locked (Nothing where the
  ''' layout locks no rows).
  ''' </summary>
  Public Shared Function BlocchiRetail(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal bReset As Boolean, ByVal ctrls() As Object,
                                       ByVal edSerie As Object, ByVal edNum As Object, ByVal grv As NTSGridView, ByVal cols() As NTSGridColumn) As Boolean
    Try
      If bReset Then
        frm.GctlSetVisEnab(edSerie, False)
        frm.GctlSetVisEnab(edNum, False)
        For Each ctrl As Object In ctrls
          frm.GctlSetVisEnab(ctrl, False)
        Next
        If grv IsNot Nothing Then
          grv.NTSAllowInsert = True
          For Each col As NTSGridColumn In cols
            frm.GctlSetEnable(col)
          Next
        End If
        Return True
      End If
      If oCle.dttET.Rows.Count = 0 OrElse NTSCStr(oCle.dttET.Rows(0)("et_retail")) <> "S" Then Return True
      frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm, 129588241428593750, "Attenzione!" & vbCrLf & "Il documento selezionato è stato creato con il programma" & vbCrLf & "'Gestione punto vendita'." & vbCrLf & "Non sarà possibile modificare tutto ciò che potrebbe influire " & vbCrLf & "sulla determinazione dei valori del documento." & vbCrLf & "Alcune informazione specifiche del retail non saranno visualizzate"), True)
      For Each ctrl As Object In ctrls
        ctrl.Enabled = False
      Next
      If grv IsNot Nothing Then
        grv.NTSAllowInsert = False
        For Each col As NTSGridColumn In cols
          col.Enabled = False
        Next
      End If
      Return True
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
      Return False
    End Try
  End Function
#End Region

#Region "Salva / Ripristina"
  ''' <summary>
  ''' Saves the open order after confirmation and optionally reopens it (the copy of FRMORGSOR_T's
  ''' Salva). True when no order is open, when the user declines with bAllowCancel set, or when the
  ''' save completes; False on Cancel, on a refused confirmation without bAllowCancel, or on a
  ''' failed check.
  ''' </summary>
  Public Overridable Function Salva(ByVal nStampa As Integer, ByVal bAllowCancel As Boolean) As Boolean
    Return SalvaVersione(Me, oCleGsor, nStampa, bAllowCancel, CheckRiapriDocSuSalva(), dsGsor, dcGsor, dcGsorRighe, tsGsor, grRighe, grvRighe, cbTipoDoc,
                         edAnnoDoc, edSerieDoc, edNumDoc, tlbNuovoOrdineDaPrec, edEt_annotco, edEt_codstag, lbEt_codchia,
                         AddressOf RicalcoloPromozioni, AddressOf SalvaCondizioniFinali, AddressOf CreaNota, AddressOf SetStato,
                         AddressOf Bindcontrols, AddressOf NumeroPost)
  End Function

  ''' <summary>Asks for confirmation and discards unsaved changes (the copy of FRMORGSOR_T's). True when no order is open or after a Yes.</summary>
  Public Overridable Function RipristinaDocumento() As Boolean
    Return RipristinaDocumentoVersione(Me, oCleGsor, edNumDoc, AddressOf Ripristina)
  End Function

  ''' <summary>
  ''' Drops the open order's changes (an added row first), keeps the grid's layout and goes back
  ''' to the home panel with the number at 0.
  ''' </summary>
  Public Overridable Function Ripristina() As Boolean
    Return RipristinaVersione(Me, oCleGsor, grvRighe, dcGsorRighe, edNumDoc, AddressOf SetStato)
  End Function

    ''' <summary>
    ''' Builds a picking note from the committed quantities through the BEORGNNO entity and prints
    ''' it unless nStampa is -1. Returns False when the instance id write, the entity creation or
    ''' Init fails, or on any error.
    ''' </summary>
    Public Overridable Function CreaNota(ByVal nStampa As Integer) As Boolean
        Dim oCleGnNo As SytaVan.CLEORGNNO = Nothing
        ' Starts at 0, so the Finally block sees 0 if GetTblInstId throws.
        Dim nInst As Integer = 0

        Try
            ' tabella degli ordini d'acquisto da creare
            dttGnno = New System.Data.DataTable

            ' Prende il defualt per l'installazione dai parametri
            nInst = oMenu.GetTblInstId("MOTRANS", False)

            ' The instance id from GetTblInstId is written for the note. A False result stops the
            ' note before the entity is created.
            If Not oCleGsor.ScriviMotransPerCreaNota(nInst) Then
                Return False
            End If

            Dim sErr As String = ""
            Dim obj As Object = Nothing

            ' The entity is created at run time by name from the server/net directories. sErr
            ' carries the reason shown to the user.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGNNO", obj, sErr, False, "", "") Then
                oApp.MsgBoxErr(oapp.tr(me,128697675491029481,"ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
                Return False
            End If

            oCleGnNo = obj

            ' The handler is attached before Init, so events raised during Init reach
            ' GestisciEventiEntity.
            AddHandler oCleGnNo.RemoteEvent, AddressOf GestisciEventiEntity

            If Not oCleGnNo.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then
                Return False
            End If

            ' definizione della tabella da inviare alla entity
            dttGnno.Columns.Add("conto", System.Type.GetType("System.Int32"))
            ' The table built below is passed unchanged to CreaNotaDaImpCli and always holds
            ' exactly one row.
            dttGnno.Columns.Add("tipork", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("anno", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("serie", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("numord", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datord", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("riferim", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("tipobf", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datcons", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("codpaga", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datapag", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("codagen", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("listino", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("controp", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("scont1", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scont2", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scopag", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("magaz", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("magaz2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("bolli", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speinc", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speacc", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speaccv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("valuta", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cambio", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scorpo", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("acuradi", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("vettor", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("caustra", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("note", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("porto", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("coddest", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("coddest2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codese", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codagen2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codaspe", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("aspetto", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("flspinc", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("flboll", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("pagato", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("abbuono", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("commeca", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("subcommeca", System.Type.GetType("System.String"))

            dttGnno.Columns.Add("codcena", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("coddivi", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codcli", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("abi", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cab", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("banc1", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("banc2", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("stampala", System.Type.GetType("System.Boolean"))
            dttGnno.Columns.Add("peveivainc", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("tipostampa", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("bolliv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speincv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("pagatov", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("abbuonov", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("totomagv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speimb", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speimbv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("annotco", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("codstag", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("liimotrans", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_tipork", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_anno", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_serie", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_numdoc", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cup", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("cig", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("riferimpa", System.Type.GetType("System.String"))

            ' Clears and accepts first, so the table holds the single row added next and nothing
            ' else.
            dttGnno.Clear()
            dttGnno.AcceptChanges()
            dttGnno.Rows.Add(dttGnno.NewRow)

            With dttGnno.Rows(0)
                .Item("conto") = NTSCInt(edEt_conto.Text)
                ' The source type is always written as "R", even when the screen document is "#".
                .Item("tipork") = "R"
                .Item("anno") = edAnnoDoc.Text
                .Item("serie") = edSerieDoc.Text
                ' The number comes from the TESTA row, not from edNumDoc.
                .Item("numord") = NTSCInt(dsGsor.Tables("TESTA").Rows(0)("et_numdoc"))
                .Item("datord") = NTSCDate(edet_datdoc.Text)
                .Item("riferim") = edEt_riferim.Text
                .Item("tipobf") = NTSCInt(edEt_tipobf.Text)

                .Item("datcons") = NTSCDate(edEt_datcons.Text)

                .Item("codpaga") = NTSCInt(edEt_codpaga.Text)
                .Item("datapag") = If(IsDate(edEt_datapag.Text), CObj(NTSCDate(edEt_datapag.Text)), DBNull.Value)
                .Item("codagen") = NTSCInt(edEt_codagen.Text)
                .Item("listino") = NTSCInt(edEt_listino.Text)
                .Item("controp") = NTSCInt(edEt_controp.Text)

                .Item("scont1") = NTSCDec(edEt_scont1.Text)
                .Item("scont2") = NTSCDec(edEt_scont2.Text)
                .Item("scopag") = NTSCDec(edEt_scopag.Text)
                .Item("magaz") = NTSCInt(edEt_magaz.Text)
                .Item("magaz2") = NTSCInt(edEt_magaz2.Text)
                .Item("bolli") = NTSCDec(edEt_bolli.Text)
                .Item("speinc") = NTSCDec(edEt_speinc.Text)
                .Item("speacc") = NTSCDec(edEt_speacc.Text)
                .Item("speaccv") = NTSCDec(edEt_speaccv.Text)
                .Item("valuta") = NTSCInt(edEt_valuta.Text)
                .Item("cambio") = NTSCDec(edEt_cambio.Text)
                .Item("scorpo") = IIf(ckEt_scorpo.Checked, "S", "N")
                ' If nothing is selected, ToString fails, and the catch makes CreaNota return
                ' False.
                .Item("acuradi") = cbEt_acuradi.SelectedValue.ToString
                .Item("vettor") = NTSCInt(edEt_vettor.Text)
                .Item("caustra") = NTSCInt(edEt_caustra.Text)
                .Item("note") = NTSCStr(edEt_note.Text)
                .Item("porto") = NTSCStr(edEt_porto.Text)
                .Item("coddest") = NTSCInt(edEt_coddest.Text)
                .Item("coddest2") = NTSCInt(edEt_coddest2.Text)
                .Item("codese") = NTSCInt(edEt_codese.Text)
                .Item("codagen2") = NTSCInt(edEt_codagen2.Text)
                .Item("codaspe") = NTSCInt(edEt_codaspe.Text)
                .Item("aspetto") = edEt_aspetto.Text
                .Item("flspinc") = IIf(ckEt_flspinc.Checked, "S", "N").ToString
                .Item("flboll") = IIf(ckEt_flboll.Checked, "S", "N").ToString
                .Item("pagato") = NTSCDec(edEt_pagato.Text)
                .Item("abbuono") = NTSCDec(edEt_abbuono.Text)
                .Item("commeca") = NTSCInt(edEt_commeca.Text)
                .Item("subcommeca") = edEt_subcommeca.Text

                .Item("codcena") = NTSCInt(edEt_codcena.Text)
                .Item("coddivi") = NTSCInt(edEt_coddivi.Text)
                .Item("codcli") = NTSCInt(edEt_codcli.Text)
                .Item("abi") = NTSCInt(edEt_abi.Text)
                .Item("cab") = NTSCInt(edEt_cab.Text)
                .Item("banc1") = edEt_banc1.Text
                .Item("banc2") = edEt_banc2.Text
                ' nStampa = -1 means no print. Any other value prints and is also passed as
                ' tipostampa.
                .Item("stampala") = CBool(IIf(nStampa = -1, False, True))
                .Item("peveivainc") = oCleGsor.nPeveIvaInc
                .Item("tipostampa") = nStampa
                .Item("bolliv") = NTSCDec(edEt_bolliv.Text)
                .Item("speincv") = NTSCDec(edEt_speincv.Text)
                .Item("pagatov") = NTSCDec(edEt_pagatov.Text)
                .Item("abbuonov") = NTSCDec(edEt_abbuonov.Text)
                .Item("totomagv") = NTSCDec(edEt_totomagv.Text)
                .Item("speimb") = NTSCDec(edEt_speimb.Text)
                .Item("speimbv") = NTSCDec(edEt_speimbv.Text)
                .Item("annotco") = NTSCDec(edEt_annotco.Text)
                .Item("codstag") = NTSCDec(edEt_codstag.Text)
                ' The same instance id written by ScriviMotransPerCreaNota is passed along with
                ' the header.
                .Item("liimotrans") = nInst.ToString

                .Item("cup") = NTSCStr(edEt_cup.Text)
                .Item("cig") = NTSCStr(edEt_cig.Text)
                .Item("riferimpa") = NTSCStr(edEt_riferimpa.Text)


            End With

            oCleGnNo.CreaNotaDaImpCli(dttGnno)

            ' Printing follows stampala, so it runs only when nStampa is not -1.
            If dttGnno.Rows(0).Item("stampala") Then
                StampaNotaGnno(nStampa)
            End If

            Return True

        Catch exc As Exception
            Dim sErr As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The instance id is reset on every exit, success or failure.
            oMenu.ResetTblInstId("MOTRANS", False, nInst)
        End Try
    End Function
#End Region

#Region "Eventi"
  ''' <summary>
  ''' First activation: the company's data, the last type/year/series used, and the call's own
  ''' order when the caller names one ("APRI;type;year;series;number" or "NUOV;type;series").
  ''' </summary>
  Public Overridable Sub FRMORGSOR_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    PrimaAttivazione(Me, Sub(b) bInActivatedFirst = b, AddressOf LeggiDatiDitta, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc,
                     Sub() cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing), Sub() tlbApri_ItemClick(tlbApri, Nothing), Sub() tlbNuovo_ItemClick(tlbNuovo, Nothing))
  End Sub

  ''' <summary>
  ''' Another order type: the number back to 0, the series the operator is bound to (SoloSerie),
  ''' the rules and options of the type, the last type remembered.
  ''' </summary>
  Public Overridable Sub cbTipoDoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipoDoc.SelectedIndexChanged
    TipoDocCambiato(Me, oCleGsor, cbTipoDoc, edSerieDoc, edNumDoc, bNoResetDttOpens, dttOpens, bInActivatedFirst)
  End Sub

  ''' <summary>Prices VAT included: the VAT-included price and value columns take the place of the net ones.</summary>
  Public Overridable Sub ckEt_scorpo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_scorpo.CheckedChanged
    ScorpoCambiato(Me, ckEt_scorpo, ec_preziva, xxo_valoreiva, ec_prezzo, ec_valore, edEt_valuta)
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
    ZoomDestinazioni(Me, sender, e, edEt_conto)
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
    CodPagaValidato(Me, oCleGsor, edEt_codpaga, edEt_datapag)
  End Sub

  ''' <summary>A new account: its currency fields and its bank's colours; the exchange rate only for a foreign currency.</summary>
  Public Overridable Sub edEt_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
    ContoValidato(Me, oCleGsor, bInLoadOrd, dsGsor, edEt_conto, edEt_valuta, edEt_cambio, AddressOf SettaCampiValuta, AddressOf ColoraCampoAbiCab)
  End Sub

  ''' <summary>Rows can be entered only once the head is right (OkTestata); the currency is then fixed.</summary>
  Public Overridable Sub grRighe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Enter
    RigheEntrata(Me, oCleGsor, edEt_conto, ckEt_scorpo, edEt_valuta)
  End Sub

  ''' <summary>Leaving the rows keeps the current row (RecordSalva) and refreshes the totals.</summary>
  Public Overridable Sub grRighe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Leave
    RigheUscita(Me, oCleGsor, bInDeleteRow, grRighe, dcGsorRighe, AddressOf SettaCampiValuta)
  End Sub

  ''' <summary>The time of the last key typed in a row's cell (read by the barcode and quick-entry checks).</summary>
  Public Overridable Sub grRighe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grRighe.KeyPress
    dtLastCellKeyPress = Now
  End Sub
#End Region

End Class
