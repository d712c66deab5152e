' Sets up the document form for one of two screen states, recorded in nStatoForm. State 0 is the
' key-entry screen: the document panel and tab strip are hidden, the document commands are hidden
' and disabled, and the type, year, series and number fields are handed back to the user. State 1
' is an open document: the key fields are locked, and the panels, toolbar commands and fields are
' shown or enabled according to et_tipork in row 0 of oCleBoll.dttET, the bNew and bDocEmesso
' flags and the company module bit masks. A common tail runs after either state to set grid focus
' and the zoom parameter. The whole method is wrapped between AbilitaDatiCritici and
' BloccaDatiCritici, and the Catch calls BloccaDatiCritici as well.
Imports System.Math
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTab
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLNFRM_STD


Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL


    Public Overridable Sub SetStato(ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean)

        ' strTipoDocFF is the document type passed to IsFatturaFigurativa, with "N" mapped to "A";
        ' strStatusSped holds the shipment status of issued documents.
        Dim strTipoDocFF As String
        Dim strStatusSped As String

        ' These are used only in state 1 for a new document, to detect whether applying defaults
        ' changed the series and the number must be read again.
        Dim Serie As String
        Dim CodiceProgr As String

        Try

            Serie = ""
            CodiceProgr = ""

            ' Unlocks the critical fields for the whole setup; the matching BloccaDatiCritici runs
            ' at the end of the Try and again in the Catch, so they are locked again on both
            ' exits.
            AbilitaDatiCritici()

            ' Only 0 and 1 have branches; any other value skips both and runs only the common tail
            ' after the Select.
            Select Case nStato
                Case 0

                    ' State 0: the wing panel and tab strip are hidden and the recalculated
                    ' payment code flag is cleared before the next document is chosen.
                    pnWing.Visible = False
                    tsBoll.Visible = False
                    oCleBoll.bCodicePagamentoRicalcolato = False

                    ' Runs while the previous document's key fields still hold their values,
                    ' before edNumDoc is set to zero further down.
                    MemorizzaRiferimentiUltimoDocumento()

                    ' The home panel is shown only when nFiltMaxRow is non-zero; a zero value
                    ' hides it.
                    If nFiltMaxRow <> 0 Then
                        GctlSetVisEnab(pnHome, True)
                    Else
                        pnHome.Visible = False
                    End If

                    pnDocumento.Visible = False

                    ' Per evitare che rimanga visibile sopra la gestione del DDT...
                    fmDocTop.Visible = False

                    ' Per evitare messaggio di uscita quando si esce senza modifiche...
                    bNoLeaveGrRigheOutNotEqual = False

                    ' Per mettere il focus sul docum. quando si annulla...
                    If tsBoll.ContainsFocus Then
                        ' tsBoll is already hidden above, so focus is moved to edEt_conto only
                        ' when it is still inside the tab strip.
                        edEt_conto.Focus()
                    End If

                    ' The first tab is selected again; state 1 later reads SelectedTabPageIndex to
                    ' choose between the account wing and the article wing.
                    tsBoll.SelectedTabPageIndex = 0


                    If oCleBoll.bModGPV OrElse (oCleBoll.lModuliSupDittaDitt And 128) <> 0 Then ' GPV o Retail
                        SetBlocchiRetail(True)
                    End If

                    GctlSetVisEnab(cbTipoDoc, True)


                    ' State 1 disables these four key fields directly, so here they are passed
                    ' back through GctlSetVisEnab to make them usable again.
                    GctlSetVisEnab(cbTipoDoc, False)
                    GctlSetVisEnab(edAnnoDoc, False)
                    GctlSetVisEnab(edSerieDoc, False)
                    GctlSetVisEnab(edNumDoc, False)

                    ' The model field is re-enabled unless bNoCambioModelloDaDkkons is set, in
                    ' which case it keeps the disabled state from state 1.
                    If Not bNoCambioModelloDaDkkons Then
                        GctlSetEnable(ceModd.edModello)
                    End If

                    ' The year gets the current calendar year only when blank; a year already in
                    ' the field is kept for the next document.
                    If edAnnoDoc.Text = "" Then
                        edAnnoDoc.Text = Date.Now.Year.ToString
                    End If

                    ' The number goes back to 0 and the last edited column name is cleared, so
                    ' nothing from the closed document carries over.
                    edNumDoc.TextInt = 0
                    strLastColEdited = ""


                    ' tlbCambioDitta is shown again only if it is enabled; state 1 hides it while
                    ' a document is open.
                    If tlbCambioDitta.Enabled Then GctlSetVisible(tlbCambioDitta)
                    GctlSetEnable(tlbApri)
                    GctlSetVisible(tlbApri)
                    GctlSetVisible(tlbDatiPrivato)

                    ' Every document-level command is first hidden and then disabled; state 1
                    ' shows and enables them again through GctlSetVisible and GctlSetEnable, often
                    ' with further conditions.
                    tlbNuovoDocDaPrec.Visible = False
                    tlbNuovoDaFE.Visible = False
                    tlbDatiContabiliSintetici.Visible = False
                    tlbModifNumDoc.Visible = False
                    tlbZoomBanche.Visible = False
                    tlbGenNumComm.Visible = False
                    tlbNavigazDoc.Visible = False
                    tlbVisDettTCO.Visible = False
                    tlbOggettiAssociati.Visible = False
                    tlbMnuFile.Visible = False
                    tlbMnuRecord.Visible = False

                    tlbSalva.Visible = False
                    tlbCancella.Visible = False

                    tlbRecordCancella.Visible = False
                    tlbRecordRipristina.Visible = False

                    tlbRegCassa.Visible = False

                    tlbStampaEtichetteRiga.Visible = False
                    tlbNotaPrel.Visible = False

                    tlbSelRigheOrdini.Visible = False
                    tlbSelOrdini.Visible = False

                    tlbDettaglioTCO.Visible = False


                    tlbImportaPVR.Visible = False


                    tlbApriDocPrec.Visible = False
                    tlbApriDocSucc.Visible = False
                    tlbRipristina.Visible = False

                    tlbEmail.Visible = False

                    lbEt_ritenut.Visible = False
                    edEt_ritenut.Visible = False

                    lbEt_altriprev.Visible = False
                    edEt_altriprev.Visible = False

                    ckEt_enasman.Visible = False


                    fmRitenute.Visible = False


                    tlbNuovoDocDaPrec.Enabled = False
                    tlbNuovoDaFE.Enabled = False
                    tlbDatiContabiliSintetici.Enabled = False
                    tlbModifNumDoc.Enabled = False
                    tlbZoomBanche.Enabled = False
                    tlbGenNumComm.Enabled = False
                    tlbNavigazDoc.Enabled = False
                    tlbVisDettTCO.Enabled = False
                    tlbOggettiAssociati.Enabled = False
                    tlbMnuFile.Enabled = False
                    tlbMnuRecord.Enabled = False

                    tlbSalva.Enabled = False
                    tlbCancella.Enabled = False

                    tlbRecordCancella.Enabled = False
                    tlbRecordRipristina.Enabled = False

                    ' The four print buttons are disabled and hidden only when bit 32 of the
                    ' extended modules is set, the user is a CRM user, and the setting
                    ' Zoom_documenti_applica_restrizioni_CRM is false; its default "0" converts to
                    ' False, so the restriction applies when the setting is missing.
                    If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0 _
                        AndAlso oMenu.IsCrmUser(DittaCorrente) _
                        AndAlso Not CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Zoom_documenti_applica_restrizioni_CRM", "0", " ", "0")) Then

                        tlbStampa.Enabled = False
                        tlbStampaEtichette.Enabled = False
                        tlbStampaVideo.Enabled = False
                        tlbStampaPdf.Enabled = False

                        tlbStampa.Visible = False
                        tlbStampaEtichette.Visible = False
                        tlbStampaVideo.Visible = False
                        tlbStampaPdf.Visible = False
                    End If

                    tlbRegCassa.Enabled = False

                    tlbStampaEtichetteRiga.Enabled = False
                    tlbNotaPrel.Enabled = False

                    tlbSelRigheOrdini.Enabled = False
                    tlbSelOrdini.Enabled = False


                    tlbDettaglioTCO.Enabled = False

                    tlbImportaPVR.Enabled = False


                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    tlbRipristina.Enabled = False

                    tlbStampaEtichette.Enabled = False

                    ' bNew is cleared here; state 1 branches on it in many places, so a new
                    ' document needs it set again before SetStato(1).
                    oCleBoll.bNew = False

                    GctlSetVisEnab(edEt_valuta, False)
                    GctlSetVisEnab(ckEt_scorpo, False)
                    GctlSetVisEnab(cbEt_vistato, False)

                    GctlSetEnable(edEt_peso)

                    GctlSetEnable(edEt_pesonetto)

                    SetUnboundFiled(0)

                    ' The number text is selected, and gets focus only if the form holds focus, so
                    ' typing replaces the 0 just written.
                    edNumDoc.SelectAll()

                    If ContainsFocus Then
                        edNumDoc.Focus()

                    Else

                    End If


                    ' Row insert and update are allowed again here because state 1 revokes them
                    ' for type "I" and for fatture figurative being evaded.
                    grvRighe.NTSAllowInsert = True
                    grvRighe.NTSAllowUpdate = True

                    GctlSetVisEnab(grvRighe, False)


                    ckEt_flscdb.Enabled = False
                    edEt_numprot.Enabled = False
                    edEt_alfpro.Enabled = False
                    edEt_nregiva.Enabled = False


                    GctlSetVisEnab(edEt_contodest, False)

                    GctlSetVisEnab(fmPa, False)

                    tlbAggCorrFF.Visible = False

                    tlbStampaEtichetteFinale.Enabled = False
                    tlbStampaEtichetteFinaleAutomatica.Enabled = False

                    tlbStampaEtichetteSovrac.Enabled = False
                    tlbStampaEtichetteSovracAutomatica.Enabled = False

                    tlbMenuEtichette.Enabled = False

                    cmdAcconti.Enabled = False
                    oCleBoll.bDocumentoOSS = False
                    fmOSS.Enabled = False

                    GctlSetEnable(cbEt_iystato)


                    ' The associated-objects icon is reset to the plain image; state 1 chooses
                    ' between the two images from the ALLOLE rows.
                    tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole.png"


                ' State 1: an open document. Row 0 of oCleBoll.dttET is read many times, so the
                ' header table must already hold a row; otherwise the index error goes to the
                ' Catch and the setup stops.
                Case 1

                    ' One or more rows in ALLOLE give ole2.png, and an empty table gives ole.png.
                    If dsBoll.Tables("ALLOLE").Rows.Count > 0 Then
                        tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole2.png"

                    Else
                        tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole.png"
                    End If


                    pnHome.Visible = False
                    pnDocumento.Visible = True

                    tsBoll.Visible = True
                    fmDocTop.Visible = True

                    edEt_conto.Focus()

                    nUltContoZoom = 0

                    ' The key fields and the model are locked while a document is open, so its
                    ' identity cannot change under the loaded data.
                    cbTipoDoc.Enabled = False
                    edAnnoDoc.Enabled = False
                    edSerieDoc.Enabled = False
                    edNumDoc.Enabled = False

                    tlbApri.Enabled = False
                    ceModd.edModello.Enabled = False


                    tlbCambioDitta.Visible = False

                    ' The wing panel is shown and refreshed unless bNoWing is set.
                    If Not bNoWing Then
                        GctlSetVisible(pnWing)
                        AggiornaWing()
                    End If

                    ' For a new document the series is saved before defaults are applied. If
                    ' GctlApplicaDefaultValue changes it, for example from "A" to "B", the
                    ' progressive code for the type is computed, LegNuma's result for that code,
                    ' the new series and the year becomes the number, and CambiaNumdoc is called
                    ' with it.
                    If oCleBoll.bNew Then
                        Serie = edSerieDoc.Text

                        ' Defaults are not applied while bInDuplicazioneDoc is set; then the
                        ' series cannot change at this point and no renumbering follows.
                        If Not bInDuplicazioneDoc Then

                            GctlApplicaDefaultValue(False)
                        End If

                        If Serie <> edSerieDoc.Text Then
                            CodiceProgr = oCleBoll.CalcolaTipoProgNuma(cbTipoDoc.SelectedValue)
                            edNumDoc.Text = oCleBoll.LegNuma(CodiceProgr, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text)).ToString
                            oCleBoll.CambiaNumdoc(dsBoll, cbTipoDoc.SelectedValue, NTSCInt(edNumDoc.Text), edSerieDoc.Text, 0, False, String.Empty)
                        End If
                    End If


                    GctlSetVisible(tlbMnuFile)

                    GctlSetVisible(tlbSalva)

                    GctlSetVisible(tlbCancella)
                    GctlSetVisible(tlbStampa)
                    GctlSetVisible(tlbStampaEtichette)
                    GctlSetVisible(tlbStampaVideo)

                    GctlSetVisible(tlbRegCassa)

                    GctlSetVisible(tlbStampaPdf)
                    GctlSetVisible(tlbDatiContabiliSintetici)

                    ' Creating a new document from this one is offered only for a document already
                    ' saved.
                    If Not oCleBoll.bNew Then
                        GctlSetVisible(tlbNuovoDocDaPrec)
                        GctlSetEnable(tlbNuovoDocDaPrec)
                    End If

                    ' tlbNuovoDaFE is offered only when bit 262144 of the extended supplementary
                    ' modules is set, the document is new, and et_tipork is one of A, N, E, L or
                    ' J; in every other case it is disabled and hidden.
                    If (oCleBoll.ModuliSupExtDittaDitt(DittaCorrente) And 262144) <> 0 _
                    AndAlso oCleBoll.bNew _
                    AndAlso "ANELJ".Contains(NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork"))) Then

                        GctlSetVisible(tlbNuovoDaFE)
                        GctlSetEnable(tlbNuovoDaFE)

                    Else
                        tlbNuovoDaFE.Enabled = False
                        tlbNuovoDaFE.Visible = False

                    End If

                    ' The number can be changed only on a new document; an existing one keeps its
                    ' number.
                    If oCleBoll.bNew Then
                        GctlSetVisible(tlbModifNumDoc)
                        GctlSetEnable(tlbModifNumDoc)

                    Else
                        tlbModifNumDoc.Visible = False

                    End If

                    ' tlbDatiPrivato is hidden for every type other than C, F and I; for those
                    ' three it keeps the visible state set in state 0.
                    If cbTipoDoc.SelectedValue <> "C" AndAlso cbTipoDoc.SelectedValue <> "F" AndAlso cbTipoDoc.SelectedValue <> "I" Then
                        tlbDatiPrivato.Visible = False
                    End If

                    GctlSetVisible(tlbZoomBanche)
                    GctlSetVisible(tlbGenNumComm)
                    GctlSetVisible(tlbNavigazDoc)
                    GctlSetVisible(tlbVisDettTCO)
                    GctlSetVisible(tlbOggettiAssociati)

                    GctlSetVisible(tlbNotaPrel)

                    GctlSetVisible(tlbSelRigheOrdini)
                    GctlSetVisible(tlbSelOrdini)


                    GctlSetVisible(tlbRipristina)

                    GctlSetVisible(tlbStampaEtichetteRiga)

                    GctlSetVisible(tlbMnuRecord)
                    GctlSetVisible(tlbRecordRipristina)
                    GctlSetVisible(tlbRecordCancella)

                    GctlSetVisible(tlbDettaglioTCO)

                    GctlSetEnable(tlbStampaEtichetteFinale)
                    GctlSetEnable(tlbStampaEtichetteFinaleAutomatica)

                    GctlSetEnable(tlbStampaEtichetteSovrac)
                    GctlSetEnable(tlbStampaEtichetteSovracAutomatica)

                    GctlSetEnable(tlbStampaEtichette)
                    GctlSetEnable(tlbMenuEtichette)

                    MostraNascondiCampiRitenuta()

                    GctlSetEnable(tlbMnuFile)
                    GctlSetEnable(tlbSalva)

                    GctlSetEnable(tlbCancella)
                    GctlSetEnable(tlbStampa)
                    GctlSetEnable(tlbStampaEtichette)
                    GctlSetEnable(tlbStampaVideo)

                    GctlSetEnable(tlbRegCassa)

                    GctlSetEnable(tlbStampaPdf)
                    GctlSetEnable(tlbDatiContabiliSintetici)
                    GctlSetEnable(tlbZoomBanche)

                    GctlSetEnable(tlbGenNumComm)
                    GctlSetEnable(tlbNavigazDoc)
                    GctlSetEnable(tlbVisDettTCO)
                    GctlSetEnable(tlbOggettiAssociati)

                    GctlSetEnable(tlbNotaPrel)

                    GctlSetEnable(tlbSelRigheOrdini)
                    GctlSetEnable(tlbSelOrdini)

                    GctlSetEnable(tlbRipristina)

                    GctlSetEnable(tlbStampaEtichetteRiga)
                    ' The email button is shown only with bit 32 of the supplementary modules;
                    ' otherwise it stays hidden from state 0.
                    If (oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 32) <> 0 Then
                        GctlSetVisible(tlbEmail)
                    End If

                    ' The first set of tm_di fields is made usable only with bit 2097152 of the
                    ' supplementary modules, a link type other than "N", and a document type other
                    ' than Z, W or ")"; otherwise all six are disabled. Their visibility is
                    ' decided separately just below.
                    If (oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 2097152) <> 0 AndAlso oCleBoll.strTipoCollegamento_MG_DI <> "N" _
                    AndAlso cbTipoDoc.SelectedValue.ToString <> "Z" AndAlso cbTipoDoc.SelectedValue.ToString <> "W" AndAlso cbTipoDoc.SelectedValue.ToString <> ")" Then
                        GctlSetVisEnab(edTm_dianno, False)
                        GctlSetVisEnab(edTm_dinumero, False)
                        GctlSetVisEnab(edTm_diimporto, False)
                        GctlSetVisEnab(edTm_di2anno, False)
                        GctlSetVisEnab(edTm_di2numero, False)
                        GctlSetVisEnab(edTm_di2importo, False)

                    Else
                        edTm_dianno.Enabled = False
                        edTm_dinumero.Enabled = False
                        edTm_diimporto.Enabled = False
                        edTm_di2anno.Enabled = False
                        edTm_di2numero.Enabled = False
                        edTm_di2importo.Enabled = False

                    End If

                    ' The second set of tm_di fields and its label appear only when the same bit
                    ' is set and strAnaditacDi2Dich is "S".
                    If (oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 2097152) <> 0 AndAlso oCleBoll.strAnaditacDi2Dich = "S" Then
                        GctlSetVisible(lbTm_diimporto)
                        GctlSetVisible(edTm_diimporto)
                        GctlSetVisible(lbTm_di2anno)
                        GctlSetVisible(edTm_di2anno)
                        GctlSetVisible(lbTm_di2numero)
                        GctlSetVisible(edTm_di2numero)
                        GctlSetVisible(lbTm_di2importo)
                        GctlSetVisible(edTm_di2importo)
                        GctlSetVisible(lbSecondaDichint)
                    Else
                        lbTm_diimporto.Visible = False
                        edTm_diimporto.Visible = False
                        lbTm_di2anno.Visible = False
                        edTm_di2anno.Visible = False
                        lbTm_di2numero.Visible = False
                        edTm_di2numero.Visible = False
                        lbTm_di2importo.Visible = False
                        edTm_di2importo.Visible = False
                        lbSecondaDichint.Visible = False
                    End If


                    GctlSetEnable(ckEt_flboll)


                    ' Type "T" swaps the command set: tlbScarCollegati, tlbLavCollegate and
                    ' tlbApriDB are shown and tlbSelezLottoUbicaz is hidden; every other type gets
                    ' the reverse.
                    If cbTipoDoc.SelectedValue.ToString <> "T" Then
                        tlbScarCollegati.Visible = False
                        tlbLavCollegate.Visible = False
                        tlbApriDB.Visible = False

                        GctlSetVisible(tlbSelezLottoUbicaz)

                    Else
                        GctlSetVisible(tlbScarCollegati)
                        GctlSetVisible(tlbLavCollegate)
                        GctlSetVisible(tlbApriDB)

                        tlbSelezLottoUbicaz.Visible = False
                    End If

                    VisualizzaNascondiDettaglioClav()

                    ' edEt_magimp and edEt_causcap are editable only for type "T" and are disabled
                    ' for all other types.
                    If cbTipoDoc.SelectedValue.ToString <> "T" Then

                        edEt_magimp.Enabled = False
                        edEt_causcap.Enabled = False

                    Else
                        GctlSetVisEnab(edEt_magimp, False)
                        GctlSetVisEnab(edEt_causcap, False)
                    End If

                    ' Type "I" is shown read-only for rows: insert and update are turned off,
                    ' order selection and related commands are hidden, and tlbRicFiscDaRiem is
                    ' shown instead.
                    If cbTipoDoc.SelectedValue = "I" Then
                        GctlSetVisible(tlbRicFiscDaRiem)

                        tlbMnuRecord.Visible = False
                        tlbRecordRipristina.Visible = False

                        tlbRettificaTotdoc.Visible = False

                        tlbNotaPrel.Visible = False
                        tlbSelOrdini.Visible = False
                        tlbSelRigheOrdini.Visible = False
                        tlbGenNumComm.Visible = False
                        grvRighe.NTSAllowInsert = False
                        grvRighe.NTSAllowUpdate = False

                    Else
                        tlbRicFiscDaRiem.Visible = False
                    End If


                    ' The three MGA transfer commands appear only when bsModIMD is set.
                    If oCleBoll.bsModIMD Then
                        GctlSetVisible(tlbApriDocTrasfMga)
                        GctlSetVisible(tlbApriDocOriginaleDaTrasfMGA)
                        GctlSetVisible(tlbInviaMga)

                    Else
                        tlbApriDocTrasfMga.Visible = False
                        tlbApriDocOriginaleDaTrasfMGA.Visible = False
                        tlbInviaMga.Visible = False

                    End If


                    ' tlbImportaPVR is shown only for type "L" with bGestPVR; otherwise it keeps
                    ' the hidden state from state 0.
                    If oCleBoll.bGestPVR AndAlso cbTipoDoc.SelectedValue = "L" Then

                        GctlSetVisible(tlbImportaPVR)

                    End If

                    If oCleBoll.bAbilOrdiniBarcode Then
                        GctlSetVisible(tlbRigheOrdBarcode)
                    Else
                        tlbRigheOrdBarcode.Visible = False
                    End If

                    MagazzinoSecondario()


                    ' The grid focus moves to the first row of the loaded document.
                    grvRighe.FocusedRowHandle = 0

                    ' With bModPM on a type "T" document the currency is forced to "0" and both
                    ' the currency and exchange fields are locked.
                    If oCleBoll.bModPM AndAlso oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
                        edEt_valuta.Enabled = False
                        edEt_cambio.Enabled = False
                        edEt_valuta.Text = "0"
                    End If

                    ' Recalculating packages and weights is offered only for saved documents when
                    ' bCalcolaColliPesiSuDocAperti is off.
                    If oCleBoll.bNew OrElse oCleBoll.bCalcolaColliPesiSuDocAperti Then
                        tlbRicTotColliPesi.Visible = False
                    Else
                        GctlSetVisible(tlbRicTotColliPesi)
                    End If

                    ' Anything from the first "(" onward is removed before the current value is
                    ' appended, so repeated opens do not stack suffixes: "Disp (3)" becomes "Disp"
                    ' and then "Disp (5)" when lRilevaDisponibCodCommessa is 5.
                    If tlbVisDispComm.Caption.IndexOf("(") > -1 Then
                        tlbVisDispComm.Caption = tlbVisDispComm.Caption.Substring(0, tlbVisDispComm.Caption.IndexOf("(")).Trim 'TOGLIE VALORE PRECEDENTE FRA ()
                    End If

                    tlbVisDispComm.Caption = tlbVisDispComm.Caption & " (" & oCleBoll.lRilevaDisponibCodCommessa & ")"


                    ' The protocol and VAT register fields are editable only when ckEt_flcont is
                    ' unchecked, strAutoNumProt is "S" and the type is L or J; otherwise they keep
                    ' the disabled state from state 0.
                    If Not ckEt_flcont.Checked AndAlso oCleBoll.strAutoNumProt = "S" _
                    AndAlso (oCleBoll.dttET.Rows(0)("et_tipork").ToString = "L" OrElse oCleBoll.dttET.Rows(0)("et_tipork").ToString = "J") Then

                        GctlSetVisEnab(edEt_numprot, False)
                        GctlSetVisEnab(edEt_alfpro, False)
                        GctlSetVisEnab(edEt_nregiva, False)
                    End If

                    If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "L" OrElse oCleBoll.dttET.Rows(0)("et_tipork").ToString = "J" Then
                        GctlSetVisEnab(ckEt_flscdb, False)
                    End If

                    ' Both handlers are called directly with Nothing as event arguments, so the
                    ' controls that depend on these values match the loaded document; the handlers
                    ' must therefore accept a null argument.
                    ckEt_flscdb_CheckedChanged(ckEt_flscdb, Nothing)
                    cbEt_intrarettif_SelectedValueChanged(cbEt_intrarettif, Nothing)


                    ' bMandati is read again for the current company each time a document is
                    ' opened.
                    bMandati = oCleBoll.Mandati_IsMandati(DittaCorrente)

                    ' On an existing document with bBloccaAgente1 the first agent field is locked;
                    ' new documents keep it editable.
                    If Not oCleBoll.bNew And oCleBoll.bBloccaAgente1 Then
                        edEt_codagen.Enabled = False
                    End If

                    AbilitaColonneDistintaBase()

                    ' The weight fields are locked on existing documents when
                    ' nCalcolaColliPesiSuDocAperti is -1; state 0 enables them again.
                    If Not oCleBoll.bNew AndAlso oCleBoll.nCalcolaColliPesiSuDocAperti = -1 Then
                        edEt_peso.Enabled = False
                        edEt_pesonetto.Enabled = False
                    End If

                    ' ckXx_przbol is usable only for type "B"; for any other type it is disabled
                    ' and unchecked so a value from an earlier document does not remain.
                    If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "B" Then
                        GctlSetVisEnab(ckXx_przbol, False)
                    Else
                        ckXx_przbol.Enabled = False
                        ckXx_przbol.Checked = False
                    End If

                    ' The external document number fields are made usable only for the listed
                    ' types and are disabled for all others.
                    Select Case oCleBoll.dttET.Rows(0)("et_tipork").ToString
                        Case "A", "E", "N", "L", "J", "K", "(", "M", "T"

                            GctlSetVisEnab(lbTm_numdocex, False)
                            GctlSetVisEnab(edTm_numdocex, False)
                        Case Else

                            lbTm_numdocex.Enabled = False
                            edTm_numdocex.Enabled = False
                    End Select


                    Select Case NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork"))

                        Case "C", "F", "I"
                            GctlSetVisible(fmScontrino)


                        Case Else
                            fmScontrino.Visible = False

                    End Select

                    ' edEt_contodest is editable only when bDocEmesso is false; issued documents
                    ' have it disabled.
                    If Not oCleBoll.bDocEmesso Then
                        GctlSetVisEnab(edEt_contodest, False)
                    Else
                        edEt_contodest.Enabled = False
                    End If


                    If cbTipoDoc.SelectedValue.ToString = "Z" _
                    Or cbTipoDoc.SelectedValue.ToString = "T" _
                    Or cbTipoDoc.SelectedValue.ToString = "I" Then  'Z, T, I
                        fmPa.Enabled = False
                    Else
                        GctlSetVisEnab(fmPa, False)
                    End If

                    ' tlbCollaudi is never shown on a new document; on an existing one it depends
                    ' on bit 134217728 of ModuliDittaDitt.
                    Select Case oCleBoll.bNew
                        Case True

                            tlbCollaudi.Visible = False

                        Case False

                            If (oCleBoll.ModuliDittaDitt(DittaCorrente) And 134217728) = 0 Then
                                tlbCollaudi.Visible = False
                            Else
                                GctlSetVisible(tlbCollaudi)
                            End If

                    End Select


                    ' Type "N" is checked as "A", and any other type is passed unchanged. When the
                    ' document is a fattura figurativa in evasione, the grid is disabled and row
                    ' insert and delete are removed.
                    strTipoDocFF = If(cbTipoDoc.SelectedValue = "N", "A", cbTipoDoc.SelectedValue)

                    If oCleBoll.IsFatturaFigurativa(strTipoDocFF, edAnnoDoc.TextInt, edSerieDoc.Text) Then
                        GctlSetVisible(tlbAggCorrFF)

                        If oCleBoll.bInEvasioneDaFattFigurativa Then
                            grvRighe.Enabled = False
                            tlbRecordCancella.Visible = False
                            grvRighe.NTSAllowInsert = False
                        End If
                    Else
                        tlbAggCorrFF.Visible = False
                    End If

                    ' Tab index 1 shows the article wing, and any other index shows the account
                    ' wing.
                    If tsBoll.SelectedTabPageIndex <> 1 Then
                        VisualizzaWingConto()
                    Else
                        VisualizzaWingArticolo()
                    End If


                    ' With bsModTS, ckEt_tsnocomun stays visible for types A, F and S, and for
                    ' type C only when bConsCorrispettiviTS is set; every other type hides and
                    ' disables it.
                    If oCleBoll.bsModTS Then
                        Select Case oCleBoll.dttET.Rows(0)("et_tipork").ToString
                            Case "A", "F", "S"
                                'Mostro visualizza
                                GctlSetVisEnab(ckEt_tsnocomun, True)

                                'Disabilito ckEt_tsnocomun
                                GctlSetVisEnab(ckEt_tsnocomun, False)

                            Case Else

                                If oCleBoll.bConsCorrispettiviTS And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "C" Then
                                    'Mostro visualizza
                                    GctlSetVisEnab(ckEt_tsnocomun, True)

                                    'Disabilito ckEt_tsnocomun
                                    GctlSetVisEnab(ckEt_tsnocomun, False)

                                Else

                                    'Disabilito e non visualizzo ckEt_tsnocomun
                                    ckEt_tsnocomun.Enabled = False
                                    ckEt_tsnocomun.Visible = False

                                End If

                        End Select

                    End If

                    ' The price-printing fields are offered only for types B, W and ")", and are
                    ' disabled for all others.
                    If (oCleBoll.dttET.Rows(0)("et_tipork").ToString = "B" OrElse oCleBoll.dttET.Rows(0)("et_tipork").ToString = "W") _
                       OrElse oCleBoll.dttET.Rows(0)("et_tipork").ToString = ")" Then

                        GctlSetVisEnab(lbEt_przstp, False)
                        GctlSetVisEnab(cbEt_przstp, False)
                        GctlSetVisEnab(cbEt_tipoprzstp, False)
                    Else
                        lbEt_przstp.Enabled = False
                        cbEt_przstp.Enabled = False
                        cbEt_tipoprzstp.Enabled = False
                    End If

                    ' When et_iystato is "T" or "R" the goods-status combo is locked; state 0
                    ' enables it again.
                    If "TR".Contains(oCleBoll.dttET.Rows(0)("et_iystato").ToString) Then
                        ' Il cambiamento dello stato merce necessita alcune condizioni
                        cbEt_iystato.Enabled = False
                    End If

                    MostraLotteriaScontrini()

                    DatiMagazzinoAutomatico()

                    InterfacciaNoIntestazione()

                    VisualizzaNascondiDettaglioClPassDaIP()

                    ' If the first tab page is hidden, the page-changed handler is called by hand
                    ' so the selected page is prepared as if the user had switched to it. IsBis
                    ' selects which visibility test is applied.
                    If IsBis() Then
                        If Not ControlVisible(tsBoll.TabPages(0)) Then tsBoll_SelectedPageChanged(Me, New DevExpress.XtraTab.TabPageChangedEventArgs(TabPage1, tsBoll.SelectedTabPage))
                    Else
                        If Not tsBoll.TabPages(0).Visible Then tsBoll_SelectedPageChanged(Me, New DevExpress.XtraTab.TabPageChangedEventArgs(TabPage1, tsBoll.SelectedTabPage))
                    End If

                    ' cmdAcconti is enabled only for types B and M; state 0 disables it.
                    If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "B" OrElse NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "M" Then
                        GctlSetEnable(cmdAcconti)
                    End If
                    ' bDocumentoOSS is recomputed on each open, and fmOSS is enabled only when the
                    ' module is active and the document qualifies.
                    oCleBoll.bDocumentoOSS = oCleBoll.IsDocumentoOSS_IOSS()
                    If oCleBoll.bsModOSS AndAlso oCleBoll.bDocumentoOSS Then
                        GctlSetEnable(fmOSS)
                    End If

                    ' The activity log is available only for saved documents.
                    If oCleBoll.bNew Then
                        tlbLogAtt.Enabled = False
                    Else
                        GctlSetEnable(tlbLogAtt)
                    End If

                    VisualizzaColonneCespite()

                    ' Issued documents zoom with "ZOOMTABPROV"; others clear the parameter and
                    ' force the zoom visible. The common tail then sets the parameter again for
                    ' state 1.
                    If oCleBoll.bDocEmesso Then
                        ec_proorig.NTSSetParamZoom("ZOOMTABPROV")
                    Else
                        ec_proorig.NTSSetParamZoom("")
                        ec_proorig.NTSForzaVisZoom = True
                    End If

                    ' ckXx_flmovsalini is disabled first and then shown and made usable only for
                    ' type "Z" with xx_flmovsalini equal to "S"; otherwise it is hidden.
                    ckXx_flmovsalini.Enabled = False


                    If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = "Z" AndAlso NTSCStr(oCleBoll.dttET.Rows(0)("xx_flmovsalini")) = "S" Then
                        GctlSetVisEnab(ckXx_flmovsalini, True)
                    Else
                        ckXx_flmovsalini.Visible = False
                    End If


                    ' KSP
                    If oCleBoll.bDocEmesso Then

                        ' On issued documents the trip code is shown only with bModSup2KSP;
                        ' non-issued documents hide both the trip and status fields further down.
                        If oCleBoll.bModSup2KSP Then
                            GctlSetVisible(lbEt_codviag)
                            GctlSetVisible(edEt_codviag)
                        Else
                            lbEt_codviag.Visible = False
                            edEt_codviag.Visible = False
                        End If

                        If oCleBoll.bModSup2KSP OrElse oCleBoll.bModSup2KIC Then


                            GctlSetVisible(lbEt_statussped)
                            GctlSetVisible(cbEt_statussped)

                            ' The trip code read from row 0 gives the shipment status. Editing is
                            ' allowed when the status is "S" and nSpediz_ControllaSpedChiusa is -1
                            ' or 1, or the status is "Z" and that setting is non-zero. For
                            ' example, "S" with 0 locks both fields, and "Z" with 2 unlocks them.
                            ' With bModSup2KIC the status combo stays disabled even then.
                            strStatusSped = oCleBoll.OttieniStatusSpedizione(NTSCLng(oCleBoll.dttET.Rows(0)("et_codviag")))

                            If (strStatusSped = "S" AndAlso (oCleBoll.nSpediz_ControllaSpedChiusa = -1 OrElse oCleBoll.nSpediz_ControllaSpedChiusa = 1)) _
                            OrElse (strStatusSped = "Z" AndAlso oCleBoll.nSpediz_ControllaSpedChiusa <> 0) Then

                                GctlSetEnable(edEt_codviag)
                                If Not oCleBoll.bModSup2KIC Then
                                    GctlSetEnable(cbEt_statussped)
                                Else
                                    ' Per sicurezza
                                    cbEt_statussped.Enabled = False
                                End If

                            Else

                                cbEt_statussped.Enabled = False
                                edEt_codviag.Enabled = False

                            End If

                        Else
                            lbEt_statussped.Visible = False
                            cbEt_statussped.Visible = False
                        End If
                    Else
                        lbEt_codviag.Visible = False
                        edEt_codviag.Visible = False
                        lbEt_statussped.Visible = False
                        cbEt_statussped.Visible = False
                    End If

                    ' The priority field is shown only for the two types given by the NTSTipoRk
                    ' constants Nota_Prel__W and Nota_Arr__ParentesiChiusa.
                    If cbTipoDoc.SelectedValue = NTSTipoRk.Tipi.Nota_Prel__W OrElse cbTipoDoc.SelectedValue = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa Then
                        GctlSetVisible(lbEt_prioritario)
                        GctlSetVisible(edEt_prioritario)


                    Else
                        lbEt_prioritario.Visible = False
                        edEt_prioritario.Visible = False

                    End If

                    ' NCT
                    If cbTipoDoc.SelectedValue = NTSTipoRk.Tipi.Nota_Prel__W AndAlso oCleBoll.bModuloNCT Then
                        ' For the Nota_Prel__W type with bModuloNCT, a failed cloud authorization
                        ' shows the message returned in sMsg and leaves ckEt_flusaacc as it was; a
                        ' success shows it. Every other case hides it.
                        Dim sMsg As String = ""
                        If Not oCleBoll.VerificaAutorizzazioneModuloCloud(sMsg) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129588241428593750, sMsg))
                        Else
                            Me.GctlSetVisible(ckEt_flusaacc)
                        End If
                    Else
                        ckEt_flusaacc.Visible = False

                    End If

            End Select

            ' Any non-zero state reads row 0 of dttET here, not only state 1. The arrival fields
            ' are shown only for type ")".
            If nStato <> 0 Then
                If NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork")) = ")" Then
                    GctlSetVisible(ckEt_arrivata)
                    GctlSetVisible(lbEt_dtprevarr)
                    GctlSetVisible(edEt_dtprevarr)
                Else
                    ckEt_arrivata.Visible = False
                    lbEt_dtprevarr.Visible = False
                    edEt_dtprevarr.Visible = False
                End If
            End If

            ' With bModelliDoc the type combo is hidden in every state, after both branches have
            ' set it.
            If oApp.oGvar.bModelliDoc Then
                cbTipoDoc.Visible = False
            End If

            'Mette la griglia alla sua sinistra
            grvRighe.LeftCoord = 0

            'Vado sulla prima colonna 
            If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                ' The first focused column is ec_matric when it is visible and barcode decoding is
                ' not disabled; otherwise it is ec_codart.
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If


            ' The TCO grid setup and the check below run for every state and receive the new state
            ' where needed.
            GestisciGrigliaTCO()


            AbilitaDisabilitaCheckFatturaProformaEvasa(nStato)

            ' nStatoForm is written only after the setup succeeds; if an exception interrupts it,
            ' the previous state value stays.
            nStatoForm = nStato

            If nStato = 1 Then
                ' State 1 overwrites the zoom parameter set earlier: issued documents get
                ' "ZOOMTABPROV" and the others "ZOOMTABSTAT". NTSForzaVisZoom keeps the value set
                ' earlier for non-issued documents.
                ec_proorig.NTSSetParamZoom("ZOOMTAB" & If(oCleBoll.bDocEmesso, "PROV", "STAT"))
            End If

            ' Locks the critical fields again after they were unlocked at the start.
            BloccaDatiCritici()


        Catch ex As Exception

            ' Any exception stops setup at that point. Controls already changed keep their new
            ' state, but the critical fields are locked again.
            GestErr(ex, Me, "")
            BloccaDatiCritici()

        End Try

    End Sub

End Class
