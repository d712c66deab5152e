Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__CFGLOTOTTMG
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLSUtility
Imports DevExpress.Data
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Math
Imports System.Reflection
Imports System.Data.SqlClient
Imports SytaVan.CLS__LOGIN
Imports SytaVan.CLS__CPTM
Imports SytaVan.CLE__APP
Imports SytaVan.NTSConstants
Imports SytaVan.CLN_COSTANTI
Imports SytaVan.CLE__LEGENDA
Imports SytaVan.CLS__XML
Imports SytaVan.CLE__USERSTATISTICS
Imports SytaVan.CLE__PREZZOUNMIS

' The members the pieces of FRMVEBOLL_F call and none of them holds. This window is the version of
' FRMVEBOLL_T: its state, currency fields and order selection are as the FRMVEBOLL_T pieces have them
' (SetStato in FRMVEBOLL_T_cancel.vb, SettaCampiValuta in FRMVEBOLL_T.37.vb, SelezionaOrdini in FRMVEBOLL_T.37.vb, RigaConArticoloOk in FRMVEBOLL_T.37.vb); the rest as FRMVEBOLL has them, fitted to this window as in FRMVEBOLL_T.SalvaRipristina.vb
' (lines on the controls the FRMVEBOLL_F window does not have, and NumeroPost of its ceColl, left out):
' Salva, RipristinaDocumento, SetUnboundFiled, InizProtocollo, SetBlocchiRetail, CheckRiapriDocSuSalva,
' Ripristina, RiapriDoc, RiapriFattDopoDDTSalvato (all but InizProtocollo run their logic in FRMVEBOLL.Versioni.vb,
' shared with FRMVEBOLL_T).
Partial Public Class FRMVEBOLL_F
    Public bInClosing As Boolean = False         'indica se il controllo è in chisura
    Public lNumRigQualit As Long = 0
    Dim bChiudiRitornoStato0 As Boolean = False
    Public bSalvaSilent As Boolean = False               ' Serve in caso di salvataggio automatico da DataCollection (disattiva win messages sulla procedura di salvataggio)

    ''' <summary>
    ''' Salva il documento sulla base dati.
    ''' </summary>
    Public Overridable Function Salva(ByVal nStampa As Integer, bAllowCancel As Boolean) As Boolean
        Return FRMVEBOLL.SalvaVersione(Me, oCleBoll, dsBoll, dcBollRighe, tsBoll, tlbSalva, ckXx_przbol, cbTipoDoc, edAnnoDoc, edNumDoc,
                                       Nothing, bSalvaSilent, bInClosing, lNumRigQualit, nCarProdInVendita, CheckRiapriDocSuSalva(),
                                       bCreaCarProd, strLastPrezzoInbolla, Nothing, AddressOf RiapriDoc, AddressOf RiapriFattDopoDDTSalvato)
    End Function

    Public Overridable Function RipristinaDocumento() As Boolean
        Return FRMVEBOLL.RipristinaDocumentoVersione(Me, oCleBoll, tsBoll, AddressOf Ripristina)
    End Function

    ''' <summary>
    ''' Setta alcuni valori che non vengono ricalcolati automaticamente...
    ''' </summary>
    Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
        FRMVEBOLL.AzzeraNonLegati(Me, nStato, New NTSTextBox() {edSconto, edPreList, edUltCost, edDispon, edDispNetta, edOrdinato, edImpegnato,
                                  edTotSpese, edTotSpesev, edTotImponib, edTotImponibv, edTotIva, edTotIvav, edTotale, edTotalev, edResiduo, edResiduov})
    End Sub

    ''' <summary>
    ''' Gestisce gli enabled dei numeri e delle serie
    ''' </summary>
    Public Overridable Function InizProtocollo() As Boolean
        Try
            ' Both branches leave the protocol number, alpha and IVA register fields non-editable.
            ' Types L and J with strAutoNumProt "S" go through GctlSetVisEnab instead of setting
            ' Enabled directly.
            If (oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "J") And oCleBoll.strAutoNumProt = "S" Then
                'Protocolli automatici, non si editano ...
            Else
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>SetBlocchiRetail of FRMVEBOLL (FRMVEBOLL.BlocchiRetail) with this window's controls (no frames of contracts and
    ''' promotions, no toolbar jobs of the type, fewer head fields).</summary>
    Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
        Return FRMVEBOLL.BlocchiRetail(Me, oCleBoll, bReset, bCa2InCG,
            New Object() {tlbRettificaTotdoc, tlbRicalcolaColliQta, tlbInsRiga, tlbSelOrdini, tlbSelRigheOrdini, tlbRigheOrdBarcode, tlbSelezAcconti,
                          tlbScaricaMagaz, tlbIntegraRighe, tlbSelezDaTerm, tlbDaLista, tlbImport, tlbGiub, tlbSiub, edet_datdoc, edEt_conto,
                          edEt_codpaga, edEt_scopag, edEt_datapag, edEt_scont1, edEt_scont2, ckEt_scorpo, ckEt_flspinc, ckEt_flboll, edEt_codese,
                          edEt_listino, edEt_speacc, edEt_speaccv, edEt_speimb, edEt_speimbv, edEt_abbuono, edEt_abbuonov, edEt_pagato, edEt_pagatov},
            cbTipoDoc, New Object() {}, tlbSelectDeselect, New Object() {}, New Object() {edEt_tipobf, edEt_causale, edEt_magaz, edEt_magaz2},
            tlbRicalcPrzScnPro, grvRighe,
            New NTSGridColumn() {ec_codart, ec_fase, ec_unmis, ec_colli, ec_quant, ec_prezzo, ec_preziva, ec_prezvalc, ec_scont1, ec_scont2,
                                 ec_scont3, ec_scont4, ec_scont5, ec_scont6, ec_codiva, ec_stasino},
            New NTSGridColumn() {ec_datini, ec_datfin, ec_codcena, ec_codcfam, ec_commeca, ec_subcommeca, ec_coddivi})
    End Function

	''' <summary>
	''' False when closing, on a production load, or on error. True when the setting is -1, when it
	''' is 1 and the menu item is checked, or when the recent list holds more than one document.
	''' </summary>
	Public Overridable Function CheckRiapriDocSuSalva() As Boolean
		Return FRMVEBOLL.RiapriDocSuSalva(Me, oCleBoll, bInClosing, bCreaCarProd, tlbRiapriDopoSalva, dttOpens)
	End Function

    ''' <summary>
    ''' Ripristina il documento
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean
        Return FRMVEBOLL.RipristinaVersione(Me, oCleBoll, grvRighe, dcBollRighe, tlbApriDocPrec, tlbApriDocSucc, edNumDoc,
                                            Sub() tlbApri_ItemClick(tlbApri, Nothing), AddressOf SetStato)
    End Function

    Public Overridable Function RiapriDoc() As Boolean
        Return FRMVEBOLL.RiapriDocVersione(Me, oCleBoll, dsBoll, dcBoll, dcBollc, dcBollRighe, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc,
                                           tlbNuovoDocDaPrec, tlbSalva, tlbCancella, grRighe, grvRighe, AddressOf SetStato,
                                           Nothing, AddressOf Bindcontrols)
    End Function

    Public Overridable Sub RiapriFattDopoDDTSalvato() 'Hnd_VEBOLL
        FRMVEBOLL.RiapriFattDopoDDT(Me, oCleBoll)
    End Sub

     ''' <summary>
     ''' Sets controls and toolbar for state 0 (initial, no document open) or 1 (editing).
     ''' </summary>
     Public Overridable Sub SetStato(ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean)
          Dim strOldSerie As String = "", strTipoDocx As String = ""

          Try

               Select Case nStato
                    Case 0        '/*** STATO INIZIALE DA CUI Può PARTIRE LA MASCHERA *****',
                         ' When a document was loaded, remember its keys. If a pending type is
                         ' queued in strLastTiporktmp, restore it and consume it instead.
                         If CLN__STD.NTSCInt(edNumDoc.Text) > 0 Then
                              If strLastTiporktmp <> "" Then
                                   cbTipoDoc.SelectedValue = strLastTiporktmp
                                   strLastTiporktmp = ""
                              Else
                                   strLastTipork = cbTipoDoc.SelectedValue.ToUpper()
                                   nLastAnno = CLN__STD.NTSCInt(edAnnoDoc.Text)
                                   strLastSerie = edSerieDoc.Text
                                   lLastNumdoc = CLN__STD.NTSCInt(edNumDoc.Text)
                              End If
                         End If

                         ' Move focus out of the tab control before hiding it.
                         If tsBoll.ContainsFocus Then edEt_conto.Focus()
                         tsBoll.SelectedTabPageIndex() = 0
                         tsBoll.Visible = False

                         If oCleBoll.bModGPV Or CBool(oCleBoll.lModuliSupDittaDitt And 128) Then
                              SetBlocchiRetail(True)
                         End If

                         GctlSetVisEnab(cbTipoDoc, True)
                         GctlSetVisEnab(cbTipoDoc, False)
                         GctlSetVisEnab(edAnnoDoc, False)
                         GctlSetVisEnab(edSerieDoc, False)
                         GctlSetVisEnab(edNumDoc, False)

                         ' Fallback keys: current year, a single-space series (not empty) and
                         ' number 0.
                         If edAnnoDoc.Text = "" Then edAnnoDoc.Text = Date.Now.Year.ToString()
                         If edSerieDoc.Text = "" Then edSerieDoc.Text = " "
                         If edNumDoc.Text = "" Then edNumDoc.Text = "0"
                         strLastColEdited = ""


                         tlbNuovoDocDaPrec.Enabled = False
                         tlbDatiContabiliSintetici.Enabled = False

                         tlbModifNumDoc.Enabled = False
                         tlbNavigazDoc.Enabled = False

                         tlbMnuFile.Enabled = False
                         tlbMnuRecord.Enabled = False
                         tlbSalva.Enabled = False
                         tlbCancella.Enabled = False

                         tlbRipristina.Enabled = False
                         tlbRecordCancella.Enabled = False
                         tlbRecordRipristina.Enabled = False

                         tlbStampa.Enabled = False
                         tlbStampaVideo.Enabled = False
                         tlbRegCassa.Enabled = False
                         tlbStampaPdf.Enabled = False
                         tlbStampaEtichetteRiga.Enabled = False
                         tlbSelRigheOrdini.Enabled = False
                         tlbSelOrdini.Enabled = False


                         If Not bDaTastiNavigazione Then
                              tlbApriDocPrec.Enabled = False
                              tlbApriDocSucc.Enabled = False
                         End If

                         ' Email is visible only when bit 32 of the module flags is set, and it is
                         ' always disabled in state 0.
                         If Not CBool(oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 32) Then tlbEmail.Visible = False
                         tlbEmail.Enabled = False

                         GctlSetVisEnab(tlbNuovo, False)
                         GctlSetVisEnab(tlbApri, False)

                         oCleBoll.bNew = False

                         tsBoll.SelectedTabPageIndex() = 0
                         GctlSetVisEnab(edEt_valuta, False)
                         GctlSetVisEnab(ckEt_scorpo, False)


                         SetUnboundFiled(0)

                         edNumDoc.SelectAll()
                         edNumDoc.Focus()
                         grvRighe.NTSAllowInsert = True
                         grvRighe.NTSAllowUpdate = True

                         ckEt_flscdb.Enabled = False
                         GctlSetVisEnab(edEt_codagen, False)

                         GctlSetVisEnab(fmPa, False)

                         cmdDatiTesta1_Click(cmdDatiTesta1, Nothing)
                         cmdPiedeTotali_Click(cmdPiedeTotali, Nothing)

                         tlbAggCorrFF.Enabled = False

                         ' Closing from state 0 also skips the shared grid handling after the
                         ' Select.
                         If bChiudiRitornoStato0 Then
                              Me.Close()
                              Exit Sub
                         End If

                    Case 1      '/*** MODIFICA ***'
                         tsBoll.Visible = True

                         cbTipoDoc.Enabled = False
                         edAnnoDoc.Enabled = False
                         edSerieDoc.Enabled = False
                         edNumDoc.Enabled = False

                         ' New document: applying defaults may change the series. In that case the
                         ' number is taken again from the counter of the type's numbering group;
                         ' for example "D" and "N" share the "A" counter, and "K", "J" and "("
                         ' share "L".
                         If oCleBoll.bNew Then
                              strOldSerie = edSerieDoc.Text
                              GctlApplicaDefaultValue(False)
                              If strOldSerie <> edSerieDoc.Text Then
                                   Select Case cbTipoDoc.SelectedValue
                                        Case "A", "D", "E", "N", "£" : strTipoDocx = "A"
                                        Case "B" : strTipoDocx = "B"
                                        Case "C" : strTipoDocx = "C"
                                        Case "M" : strTipoDocx = "M"
                                        Case "Z" : strTipoDocx = "Z"
                                        Case "L", "K", "J", "(" : strTipoDocx = "L"
                                        Case "W" : strTipoDocx = "W"
                                        Case "T" : strTipoDocx = "T"
                                        Case "U" : strTipoDocx = "U"
                                        Case "F", "I" : strTipoDocx = "F"
                                        Case "S" : strTipoDocx = "S"
                                   End Select
                                   ' Example: type "K", series "B", year 2024 calls LegNuma("L",
                                   ' "B", 2024). CambiaNumdoc then applies that number to the
                                   ' dataset.
                                   edNumDoc.Text = oCleBoll.LegNuma(strTipoDocx, edSerieDoc.Text, CLN__STD.NTSCInt(edAnnoDoc.Text)).ToString()
                                   oCleBoll.CambiaNumdoc(dsBoll, cbTipoDoc.SelectedValue, CLN__STD.NTSCInt(edNumDoc.Text), edSerieDoc.Text, 0, False, String.Empty)
                              End If
                         End If

                         GctlSetVisEnab(tlbMnuFile, False)
                         GctlSetVisEnab(tlbSalva, False)
                         GctlSetVisEnab(tlbCancella, False)
                         GctlSetVisEnab(tlbRipristina, False)
                         GctlSetVisEnab(tlbStampa, False)
                         GctlSetVisEnab(tlbStampaVideo, False)
                         GctlSetVisEnab(tlbRegCassa, False)
                         GctlSetVisEnab(tlbStampaPdf, False)
                         GctlSetVisEnab(tlbDatiContabiliSintetici, False)

                         If Not oCleBoll.bNew Then GctlSetVisEnab(tlbNuovoDocDaPrec, False)
                         If oCleBoll.bNew Then GctlSetVisEnab(tlbModifNumDoc, False)

                         GctlSetVisEnab(tlbNavigazDoc, False)
                         GctlSetVisEnab(tlbSelRigheOrdini, False)
                         GctlSetVisEnab(tlbSelOrdini, False)

                         If oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 32 Then
                              GctlSetVisEnab(tlbEmail, False)
                              GctlSetVisEnab(tlbEmail, True)
                         End If

                         If Not cbTipoDoc.SelectedValue.ToString = "T" Then
                              tlbScarCollegati.Visible = False
                              tlbLavCollegate.Visible = False
                              tlbApriDB.Visible = False
                         Else
                              GctlSetVisEnab(tlbScarCollegati, True)
                              GctlSetVisEnab(tlbLavCollegate, True)
                              GctlSetVisEnab(tlbApriDB, True)
                         End If

                         tlbNuovo.Enabled = False
                         tlbApri.Enabled = False


                         ' Type "I": lines cannot be inserted or updated, and record and order
                         ' tools are disabled.
                         If cbTipoDoc.SelectedValue.ToString = "I" Then
                              GctlSetVisEnab(tlbRicFiscDaRiem, False)
                              tlbMnuRecord.Enabled = False

                              GctlSetVisEnab(tlbRicFiscDaRiem, False)
                              tlbRecordRipristina.Enabled = False

                              tlbRettificaTotdoc.Enabled = False
                              tlbSelOrdini.Enabled = False
                              tlbSelRigheOrdini.Enabled = False
                              grvRighe.NTSAllowInsert = False
                              grvRighe.NTSAllowUpdate = False

                         Else
                              tlbRicFiscDaRiem.Enabled = False
                         End If


                         If oCleBoll.bAbilOrdiniBarcode Then
                              GctlSetVisEnab(tlbRigheOrdBarcode, False)
                         Else
                              tlbRigheOrdBarcode.Enabled = False
                         End If

                         MagazzinoSecondario()

                         ' Focus the first row of the grid.
                         grvRighe.FocusedRowHandle = 0

                         ' With the PM module and type "T", currency is forced to "0" and locked
                         ' together with the exchange rate.
                         If oCleBoll.bModPM And oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "T" Then
                              edEt_valuta.Enabled = False
                              edEt_cambio.Enabled = False
                              edEt_valuta.Text = "0"
                         End If

                         ' Strip any earlier " (n)" suffix before appending the new count, so
                         ' repeated calls don't stack it: "Disp (3)" becomes "Disp", then "Disp
                         ' (5)".



                         If oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "J" Then
                              GctlSetVisEnab(ckEt_flscdb, False)
                         End If
                         ' Handlers are invoked directly with Nothing args to sync dependent
                         ' controls to the new state.
                         ckEt_flscdb_CheckedChanged(ckEt_flscdb, Nothing)


                         If Not oCleBoll.bNew And oCleBoll.bBloccaAgente1 Then
                              edEt_codagen.Enabled = False
                         End If

                         If oCleBoll.dttET.Rows.Item(0).Item("et_tipork").ToString = "B" Then
                              GctlSetVisEnab(ckXx_przbol, False)
                         Else
                              ckXx_przbol.Enabled = False
                              ' For types other than "B", the option is also unchecked.
                              ckXx_przbol.Checked = False
                         End If


                         If oCleBoll.bModCP2 Then
                              GctlSetVisEnab(tlbApriConfiguratore, True)
                         Else
                              tlbApriConfiguratore.Visible = False
                         End If


                         If cbTipoDoc.SelectedValue.ToString = "Z" Or cbTipoDoc.SelectedValue.ToString = "T" Or cbTipoDoc.SelectedValue.ToString = "I" Then
                              fmPa.Enabled = False
                         Else
                              GctlSetVisEnab(fmPa, False)
                         End If


                         If oCleBoll.IsFatturaFigurativa(cbTipoDoc.SelectedValue, edAnnoDoc.TextInt, edSerieDoc.Text) Then
                              GctlSetVisEnab(tlbAggCorrFF, True)
                              GctlSetVisEnab(tlbAggCorrFF, False)
                              ' When evading from a figurative invoice, the grid and row deletion
                              ' are locked.
                              If oCleBoll.bInEvasioneDaFattFigurativa Then
                                   grvRighe.Enabled = False
                                   tlbRecordCancella.Enabled = False
                                   grvRighe.NTSAllowInsert = False
                              End If
                         Else
                              tlbAggCorrFF.Enabled = False
                         End If

               End Select

               ' Shared tail for every state, including values other than 0 and 1.
               grvRighe.LeftCoord = 0
               ' Start on the serial-number column when it is shown and barcode decoding is
               ' enabled; otherwise on the article code.
               If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                    grvRighe.FocusedColumn = ec_matric
               Else
                    grvRighe.FocusedColumn = ec_codart
               End If


          Catch ex As Exception
               Dim [cStr] As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
          End Try
     End Sub

    Overridable Sub SettaCampiValuta()
        ' Any text other than "0" is treated as a foreign currency.
        If edEt_valuta.Text <> "0" Then
            Call GctlSetVisEnab(edEt_cambio, False)
            Call GctlSetVisEnab(edEt_speaccv, False)
            Call GctlSetVisEnab(edEt_speimbv, False)
            Call GctlSetVisEnab(edEt_pagatov, False)
            Call GctlSetVisEnab(edEt_abbuonov, False)

            ec_prezvalc.Visible = True
            ' Foreign-currency documents always have the et_scorpo check cleared and locked.
            ckEt_scorpo.Enabled = False
            ckEt_scorpo.Checked = False
            Call GctlSetVisEnab(lbValuta, True)
            Call GctlSetVisEnab(lbValuta1, True)
            Call GctlSetVisEnab(edEt_speaccv, True)
            Call GctlSetVisEnab(edEt_speimbv, True)
            Call GctlSetVisEnab(edEt_speincv, True)
            Call GctlSetVisEnab(edEt_bolliv, True)
            Call GctlSetVisEnab(edEt_totmercev, True)
            Call GctlSetVisEnab(edTotSpesev, True)
            Call GctlSetVisEnab(edTotImponibv, True)
            Call GctlSetVisEnab(edTotIvav, True)
            Call GctlSetVisEnab(edEt_totdocv, True)
            Call GctlSetVisEnab(edEt_totomagv, True)
            Call GctlSetVisEnab(edTotalev, True)
            Call GctlSetVisEnab(edEt_pagatov, True)
            Call GctlSetVisEnab(edEt_abbuonov, True)
            Call GctlSetVisEnab(edResiduov, True)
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
            Call GctlSetVisEnab(ec_prezzo, False)

            ' With et_scorpo clear and no body rows, the currency field is locked. The exception
            ' is a type "T" document when bModPM is set.
            If Not ckEt_scorpo.Checked And dsBoll.Tables("CORPO").Rows.Count = 0 Then
                If oCleBoll.dttET.Rows(0)("et_tipork").ToString() = "T" And oCleBoll.bModPM Then

                Else
                    Call GctlSetVisEnab(edEt_valuta, False)
                End If
            End If
            ' The et_scorpo check is locked while the body has no rows.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                Call GctlSetVisEnab(ckEt_scorpo, False)
            End If
        End If
        ' Re-runs the et_flscdb handler, passing Nothing as its event arguments, so the controls
        ' it governs follow the new currency state.
        ckEt_flscdb_CheckedChanged(ckEt_flscdb, Nothing)
    End Sub

    Overridable Sub SelezionaOrdini(ByVal strTipo As String)
        Dim nContoproposto As Integer = 0
        Dim oParamZoom As New CLE__PATB
        Dim nQuant As Decimal = 0
        Dim nFase As Integer = 0
        Dim strArticolo As String = ""

        Try
            NTSZOOM.strIn = ""

            ' Commits the edit in the last focused control, so the header and row checks below see
            ' current values.
            ValidaLastControl()

            ' The header is validated in every case except a "T" import with no account set yet.
            If NTSCInt(edEt_conto.Text) = 0 And strTipo = "T" Then

            Else

                If Not oCleBoll.OkTestata() Then
                    tsBoll.Focus()
                    Exit Sub
                End If

            End If

            If (oCleBoll.lConclpriv = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))) And oCleBoll.lConclpriv <> 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115238328000, "Impossibile acquisire ordini per un cliente generico privato."))
                Exit Sub
            End If

            If strTipo = "T" Then
                ' For a "T" import the current row must save successfully, or the import is
                ' abandoned.
                If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            Else
                If strTipo = "B" Then

                    ' A "B" import is allowed only on a new document that is not type "T" and has
                    ' no body rows yet.
                    If cbTipoDoc.SelectedValue = "T" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128709715844375000, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'."))
                        Exit Sub
                    End If

                    If Not oCleBoll.bNew Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128709719253906250, "Questa funzione è disponibile solo sui nuovi documenti."))
                        Exit Sub
                    End If

                    If oCleBoll.dttEC.Rows.Count > 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128709719617187500, "Questa funzione è disponibile solo quando non ci sono righe già inserite sul corpo dei documenti."))
                        Exit Sub
                    End If

                End If

                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    ' A row that is just added or unchanged is left as it is here. Only a modified
                    ' row is saved, and a failed save aborts the import.
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then

                    ElseIf oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Unchanged Then

                    Else
                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
                    End If
                End If
            End If

            ' The account is asked for only when bChiediContoOrdini is set and the import is not
            ' "B". Issued documents search "C" accounts and the others "F". Cancelling the zoom
            ' aborts.
            If oCleBoll.bChiediContoOrdini And strTipo <> "B" Then
                oParamZoom.bVisGriglia = True
                oParamZoom.bTipoProposto = True
                oParamZoom.nMastro = 0
                If Me.oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString(), False) Then
                    oParamZoom.strTipo = "C"
                Else
                    oParamZoom.strTipo = "F"
                End If
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParamZoom)
                If NTSZOOM.strIn <> "" Then
                    nContoproposto = NTSCInt(NTSZOOM.strIn)
                Else
                    Exit Sub
                End If
            Else
                nContoproposto = NTSCInt(edEt_conto.Text)
            End If

            Select Case strTipo
                Case "T"
                    oParamZoom.strDescr = oCleBoll.GetWhereHltd(nContoproposto)
                    oParamZoom.nTipologia = 1
                    NTSZOOM.ZoomStrIn("ZOOMTESTORD", DittaCorrente, oParamZoom)
                Case "R"

                    If grRighe.Focused Then
                        If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                            If grvRighe.FocusedColumn.Name = "ec_codart" Then
                                grvRighe.NTSMoveNextColunn()
                            End If
                            strArticolo = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
                            nFase = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                            nQuant = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
                        End If
                    End If

                    oParamZoom.strDescr = oCleBoll.GetWhereHlmo(nContoproposto)
                    oParamZoom.strTipo = oCleBoll.dttET.Rows(0)("et_tipork").ToString()
                    oParamZoom.lContoCF = nContoproposto
                    oParamZoom.strCodart = strArticolo
                    oParamZoom.nFase = nFase
                    oParamZoom.dImporto = nQuant
                    ' The header job number is passed only when bPassaCommessaTestataHLMO is set.
                    ' Otherwise 0 is passed.
                    oParamZoom.bFlag1 = oCleBoll.bNew
                    oParamZoom.nAnno = NTSCInt(edAnnoDoc.Text)
                    oParamZoom.strAlfpar = edSerieDoc.Text
                    oParamZoom.lNumreg = NTSCInt(edNumDoc.Text)
                    oParamZoom.nTipologia = 2

                    If Not oCleBoll.bConsMultiEvasRigheOrdNote Then
                        oParamZoom.oParam = Nothing
                    Else
                        ' When bConsMultiEvasRigheOrdNote is set, the zoom receives the document's
                        ' own rows table.
                        oParamZoom.oParam = oCleBoll.dttEC
                    End If

                    ' The value is 3 when an article was read from the current row, otherwise 1.
                    oParamZoom.nMastro = NTSCInt(IIf(strArticolo <> "", 3, 1))
                    NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oParamZoom)

                    If oParamZoom Is Nothing Then Exit Sub
                    If oParamZoom.oParam Is Nothing Then Exit Sub
                    CType(oParamZoom.oParam, DataTable).AcceptChanges()

                Case "B"
                    oParamZoom.strDescr = oCleBoll.GetWhereHlmo(nContoproposto)
                    ' The barcode zoom reuses general parameter slots: nAnno carries et_codpaga,
                    ' nEscomp carries et_coddest and strAlfpar carries et_scorpo.
                    oParamZoom.nAnno = NTSCInt(edEt_codpaga.Text)
                    oParamZoom.nEscomp = NTSCInt(edEt_coddest.Text)
                    oParamZoom.lContoCF = nContoproposto
                    oParamZoom.strAlfpar = oCleBoll.dttET.Rows(0)("et_scorpo").ToString()
                    oParamZoom.nValuta = NTSCInt(edEt_valuta.Text)
                    oParamZoom.strTipo = cbTipoDoc.SelectedValue
                    NTSZOOM.ZoomStrIn("ZOOMMOVORDBARCODE", DittaCorrente, oParamZoom)
                    If oParamZoom.oParam Is Nothing Then Exit Sub
            End Select

            If oParamZoom.oParam Is Nothing Then Exit Sub

            ' An empty selection ends the import without touching the rows.
            If CType(oParamZoom.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' For "R" and "B", a current row still in the Added state is reverted before
            ' importing.
            If strTipo <> "T" Then
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                        oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
                    End If
                End If
            End If

            oCleBoll.ImportaOrdini(strTipo, CType(oParamZoom.oParam, DataTable))
            grvRighe.NTSNuovo("")

        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit, including the early Exit Sub paths, so the wait cursor never
            ' stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in this order: grid focused, a current row exists, the article code is set, and,
    ''' if bSuCodart is set, the ec_codart column has focus. After an exception it returns False.
    ''' </summary>
    Public Overridable Function RigaConArticoloOk(ByVal bSuCodart As Boolean) As Boolean
        Try
            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116006754000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            End If

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116025474000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            End If

            If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
                Return False
            End If

            If grvRighe.FocusedColumn.Name <> "ec_codart" And bSuCodart Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128578169100937500, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Return False
            End If

            Return True

        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
