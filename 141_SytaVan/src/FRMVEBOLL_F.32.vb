' Reacts to the event strings that the document entity raises for the delivery-note form, and
' reads company settings, stock availability, promotions and warehouse labels into the form's
' controls. GestisciEventiEntity is the hub: it splits the event text into codes and sends each
' one to a UI action, to a modal child program or to one of the helper methods below. Results go
' back to the entity through e.RetValue. LeggiDatiDitta must succeed first, since it initialises
' oCleBoll and sets which toolbar buttons and fields are visible. Every method sends its own
' exceptions to GestError, so none of them throws to its caller.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim i As Integer = 0
        Dim iAutoevasi As Integer = 0
        Dim oMsg As FRM__MSG1
        Dim strData As String = ""
        Dim CldpTmp As CLE__CLDP = Nothing
        Dim aCodici As String()
        Dim aRetValue As String()

        ' Only events thrown for this form instance are handled, and the base class sees each
        ' event before the local handling does.
        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        End If

        ' Chiamo l'evento della classe base
        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' These two names are matched whole and run even while a document is loading, unlike
            ' the coded events further down.
            Select Case e.TipoEvento

                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()

                Case "FormatQtaEsistCorpo"
                    FormatQtaEsistCorpo()

            End Select

            ' While a document is loading, or when the text is too short to hold a 10-character
            ' code, nothing after this point runs.
            If bInLoadDoc Then
                Exit Sub
            End If

            If e.TipoEvento.Trim.Length < 10 Then
                Exit Sub
            End If

            ' One event can carry several codes joined by "|". Each code picks its case by its
            ' first 10 characters, and its payload starts at index 11. For example,
            ' "LeggiDispo:A1§1§0§0" selects LeggiDispo, and its payload "A1§1§0§0" splits into the
            ' article code, warehouse, phase and job order.
            aCodici = e.TipoEvento.Split("|")

            For i = 0 To aCodici.Length - 1
                Select Case aCodici(i).Substring(0, 10)
                    Case "PRINTWORD:"
                        ' For PRINTWORD the payload starts at index 10, right after the colon that
                        ' is part of the code.
                        Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") + aCodici(i).Substring(10)
                    Case "edDtPrimoP"
                        ' Payload "N" only disables the payment-date box. Any other value hands
                        ' the box to GctlSetVisEnab, which decides its state.
                        If aCodici(i).Substring(11, 1) = "N" Then
                            edEt_datapag.Enabled = False
                        Else
                            GctlSetVisEnab(edEt_datapag, False)
                        End If
                    Case "ChiediDest"
                        ' If the user says yes, the focus moves to the destination field before
                        ' the zoom opens, so the zoom applies to that field.
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
                            edEt_coddest.Focus()
                            tlbZoom_ItemClick(Me, Nothing)
                        End If

                    Case "VNoteConto"
                        ' The account notes are shown in a modal message form with only OK
                        ' available. The form is disposed as soon as it closes.
                        oMsg = NTSNewFormModal("FRM__MSG1")
                        oMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        oMsg.cmdZoom.Visible = False
                        oMsg.cmdAnnulla.Visible = False
                        oMsg.edMess.Text = aCodici(i).Substring(11)
                        oMsg.Text = "NOTE RELATIVE AL CONTO " + oCleBoll.lContoCF.ToString
                        oMsg.ShowDialog()
                        oMsg.Dispose()
                        oMsg = Nothing

                    Case "VNoteContD"
                        oMsg = NTSNewFormModal("FRM__MSG1")
                        oMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        oMsg.cmdZoom.Visible = False
                        oMsg.cmdAnnulla.Visible = False
                        oMsg.edMess.Text = aCodici(i).Substring(11)
                        oMsg.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " + oCleBoll.lContoCF.ToString
                        oMsg.ShowDialog()
                        oMsg.Dispose()
                        oMsg = Nothing

                    Case "CambioDtPg"
                        ' When the payment date is not editable, it follows the document date.
                        If Not edEt_datapag.Enabled Then
                            edEt_datapag.Text = edet_datdoc.text
                        End If

                    Case "GestScoVal"
                        ' Currency and tax-included pricing can change only while the body has no
                        ' rows. Once rows exist, both controls are locked.
                        If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                            If Not ckEt_scorpo.Checked Then
                                ' With bModPM set and document type "T", the currency box is left
                                ' in its current state.
                                If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then

                                Else
                                    GctlSetVisEnab(edEt_valuta, False)
                                End If
                            End If
                            ' When the currency is 0, the tax-included check box is handed to
                            ' GctlSetVisEnab.
                            If edEt_valuta.Text = "0" Then
                                GctlSetVisEnab(ckEt_scorpo, False)
                            End If
                        Else
                            ckEt_scorpo.Enabled = False
                            edEt_valuta.Enabled = False
                        End If

                    Case "ArticoloTC"
                        ' Payload "S" locks the quantity. Otherwise the quantity is also locked
                        ' for an existing type "T" document where production loading applies and
                        ' the holder is not a subcontractor, or when tm_retail is "S".
                        If aCodici(i).Substring(11, 1) = "S" Then
                            ec_quant.Enabled = False
                        Else
                            If Not oCleBoll.bNew And oCleBoll.bCarProdInAvlavp And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                                ec_quant.Enabled = False
                            ElseIf NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
                                ec_quant.Enabled = False
                            Else
                                GctlSetVisEnab(ec_quant, False)
                            End If
                        End If

                    Case "LeggiDispo"
                        aRetValue = aCodici(i).Substring(11).Split("§")
                        LeggiDisponibilitaArticolo(aRetValue(0), NTSCInt(aRetValue(1)), NTSCInt(aRetValue(2)), NTSCInt(aRetValue(3)))

                    Case "LeggiPromo"
                        ' The promotion result goes back to the entity, with the document date
                        ' passed as a short date string.
                        e.RetValue = LeggiPromozioni(aCodici(i).Substring(11), NTSCDate(edet_datdoc.Text).ToShortDateString)

                    Case "ApriAccont"
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128668859551718750, "Esistono precedenti documenti di acconto da evadere su questo cliente. Procedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
                            ' On yes, the handler switches to the second tab page and opens the
                            ' down-payment selection, then reports "YES" or "NO" to the entity.
                            tsBoll.SelectedTabPageIndex = 1
                            tlbSelezAcconti_ItemClick(tlbSelezAcconti, Nothing)
                            e.RetValue = "YES"
                        Else
                            e.RetValue = "NO"
                        End If

                    Case "AggTotali."
                        ' The payload holds ten values separated by "§", in pairs of amount and
                        ' currency amount: expenses, taxable amount, VAT, total and residual.
                        aRetValue = aCodici(i).Substring(11).Split("§")
                        edTotSpese.NTSTextDB = aRetValue(0)
                        edTotSpesev.NTSTextDB = aRetValue(1)
                        edTotImponib.NTSTextDB = aRetValue(2)
                        edTotImponibv.NTSTextDB = aRetValue(3)
                        edTotIva.NTSTextDB = aRetValue(4)
                        edTotIvav.NTSTextDB = aRetValue(5)
                        edTotale.NTSTextDB = aRetValue(6)
                        edTotalev.NTSTextDB = aRetValue(7)
                        edResiduo.NTSTextDB = aRetValue(8)
                        edResiduov.NTSTextDB = aRetValue(9)

                    Case "DataValDB."
                        ' The loop repeats the prompt until a date is accepted or the user leaves
                        ' the answer blank. A blank answer returns an empty RetValue, so no
                        ' bill-of-materials explosion takes place.
                        Do
                            '------------------------------------------
                            '--   Seleziona la data di validità      --
                            '------------------------------------------
                            strData = oApp.InputBoxNew((oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:")), edet_datdoc.Text)
                            If strData.Trim = "" Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" + vbCrLf + "Non è stata indicata una data valida." + vbCrLf + "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
                                e.RetValue = ""
                                Exit Do
                            End If

                            ' A hidden date text box checks the typed value. If the box does not
                            ' keep the text, the prompt is shown again.
                            Dim edTmp1 As New NTSTextBoxData
                            ' Creo il parametro
                            edTmp1.Text = ""
                            edTmp1.Name = "edTmp1"
                            edTmp1.Visible = False
                            edTmp1.Parent = Me
                            edTmp1.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)

                            edTmp1.Text = strData
                            If edTmp1.Text = "" Then
                                edTmp1.Dispose()
                                Continue Do
                            Else
                                e.RetValue = edTmp1.Text
                                edTmp1.Dispose()
                            End If
                            Exit Do
                        Loop

                    Case "SCHEDATRAS"
                        ' A bare "SCHEDATRAS" code with no payload behaves like any payload other
                        ' than "S", so ApriSchedaTrasp is called with True.
                        If aCodici(i).Length > 11 Then
                            If aCodici(i).Substring(11, 1) = "S" Then
                                ApriSchedaTrasp(False)
                            Else
                                ApriSchedaTrasp(True)
                            End If
                        Else
                            ApriSchedaTrasp(True)
                        End If

                    Case "DOAUTS___:"
                        ' This case reads its parameters from e.Message, not from the code
                        ' segment. The message is split on ";" into two integers, a decimal and a
                        ' string for the child program.
                        aRetValue = e.Message.Split(";")
                        CldpTmp = New CLE__CLDP
                        CldpTmp.dPar1 = NTSCInt(aRetValue(0))
                        CldpTmp.dPar2 = NTSCInt(aRetValue(1))
                        CldpTmp.dPar3 = NTSCDec(aRetValue(2))
                        CldpTmp.strPar1 = aRetValue(3)
                        oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", CldpTmp, "", True, True)
                        ' RetValue is set only when the child reports success through bPar1.
                        ' Otherwise the entity's value is left unchanged.
                        If CldpTmp.bPar1 Then
                            e.RetValue = "OK"
                        End If

                    Case "APRIANALO:" 'Apertura veloce APRIANALO:cod_articolo§num_riga
                        aRetValue = e.Message.Split("§")

                        CldpTmp = New CLE__CLDP
                        Dim edtmp As Control = New Control
                        ' The article code is padded on the right to CodartMaxLen, and the row
                        ' number is zero-filled to 9 digits. For example, row "12" becomes
                        ' "000000012".
                        CldpTmp.strParam = "APRI;" & aRetValue(0).PadRight(CodartMaxLen) & ";" & aRetValue(1).PadLeft(9, "0"c) & ";"

                        ' A throwaway control carries the current grid row's lot into the lot
                        ' zoom.
                        edtmp.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
                        NTSZOOM.OpenChildGest(edtmp, "ZOOMANALOTTI", DittaCorrente, False, CldpTmp)

                    Case "SelCatForn"
                        SelezionaCatalogoFornitori(aCodici(i))

                End Select
            Next
        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the current company and returns True on success. It returns False if
    ''' InitExt fails, in which case the form is closed, or the Boolean default False if an
    ''' exception occurs.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean
        Dim bRisult As Boolean = True
        Dim bAziRaggr As Boolean = True

        Try
            oCleBoll.strDittaCorrente = oApp.Ditta
            If Not oCleBoll.InitExt Then
                Me.Close()
                Return False
            End If

            ' The lot field accepts 9 characters, or 50 when bLottoNew is set.
            If Not oCleBoll.bLottoNew Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382103398438, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382120283204, "Lotto"), 50, True)
            End If

            oCleBoll.bRiapriDocSuSalva = NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsveboll", "Opzioni", ".", "RiapriDocSuSalva", "0", " ", "0")))

            nCarProdInVendita = NTSCInt(Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVendita", "0", " ", "0")))

            ' RiapriDocSuSalva set to 1 shows the reopen-after-save button. Any other value hides
            ' it, and -1 also unchecks and hides "save and new".
            If oCleBoll.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(tlbRiapriDopoSalva, True)
            Else
                tlbRiapriDopoSalva.Visible = False
                If oCleBoll.bRiapriDocSuSalva = -1 Then
                    tlbSalvanuovo.Checked = False
                    tlbSalvanuovo.Visible = False
                End If
            End If

            ' Se non ho i moduli che me lo consentono allora elimino il pulsante
            If Not CBool(oCleBoll.lModuliDittaDitt And 65536) Then
                tlbIntegraRighe.Visible = False
            End If

            If Not CBool(oCleBoll.lModuliSupDittaDitt And 32) Then
                tlbEmail.Visible = False
            End If

            If Not CBool(oCleBoll.lModuliExtDittaDitt And 2097152) And Not CBool(oCleBoll.lModuliExtDittaDitt And 4) Then
                tlbVisDispVariante.Visible = False
            End If

            If Not CBool(oCleBoll.lModuliDittaDitt And 67108864) And Not CBool(oCleBoll.lModuliExtDittaDitt And 1) Then
                tlbApriConfiguratore.Visible = False
            End If

            ' bAziRaggr starts as True, so the agent and commission controls are hidden unless
            ' TabEmpty sets it to False.
            oCleBoll.TabEmpty(DittaCorrente, bAziRaggr, bRisult)

            If bAziRaggr Then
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

            ' Resetting the document type before GctlSetRoules makes the control rules apply
            ' without a specific document type.
            GctlTipoDoc = ""
            GctlSetRoules()

            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

            Return True

        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Fills the availability boxes for an article, warehouse, phase and job order. Each output
    ''' starts at 999999999 and keeps that value if Leggidisponibilita does not change it.
    ''' </summary>
    Public Overridable Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer, ByVal lCommeca As Integer, Optional ByVal strGescomm As String = "?")
        Dim nDispo As Decimal = 999999999
        Dim nDispoNetta As Decimal = 999999999
        Dim nImpegNetto As Decimal = 999999999
        Dim nOrdNetto As Decimal = 999999999
        Dim nUltiCost As Decimal = 999999999
        '-------------------------------------------
        Try
            oCleBoll.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, nDispo, nDispoNetta, nUltiCost, nOrdNetto, nImpegNetto, 0, strGescomm)

            ' If both availability figures are still at their starting value, all four boxes show
            ' that value instead of the other outputs.
            If nDispo = 999999999 And nDispoNetta = 999999999 Then
                edDispon.Text = "999999999"
                edDispNetta.Text = "999999999"
                edOrdinato.Text = "999999999"
                edImpegnato.Text = "999999999"
            Else
                edDispon.Text = nDispo.ToString
                edDispNetta.Text = nDispoNetta.ToString
                edOrdinato.Text = nOrdNetto.ToString
                edImpegnato.Text = nImpegNetto.ToString
            End If

            ' The last cost is checked on its own, so it can be filled even when availability is
            ' not.
            If nUltiCost = 999999999 Then
                edUltCost.Text = "999999999"
            Else
                edUltCost.Text = nUltiCost.ToString
            End If

        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the promotions child program with the article and date, and returns the integer it
    ''' leaves in dPar1. dPar1 is reset to 0 first, so the result is 0 if the child sets nothing,
    ''' and also 0 after an exception.
    ''' </summary>
    Public Overridable Function LeggiPromozioni(ByVal strCodart As String, ByVal strDatdoc As String) As Integer
        Dim CldpTmp As CLE__CLDP

        Try
            CldpTmp = New CLE__CLDP
            CldpTmp.Ditta = DittaCorrente
            CldpTmp.strNomProg = "BNVEBOLL"
            CldpTmp.strPar1 = strCodart
            CldpTmp.strPar2 = strDatdoc
            CldpTmp.dPar1 = 0

            oMenu.RunChild("SytaVan", "FRMMGPROA", "", DittaCorrente, "", "BNMGPROA", CldpTmp, "", True, True)
            Return NTSCInt(CldpTmp.dPar1)

        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Verifica se è presente l'utilizzo del carico e scarico disgiunto dei magazzini
    ''' </summary>
    Public Overridable Function MagazzinoSecondario() As Boolean
        ' Resets both warehouse labels and disables the second warehouse, then enables it only
        ' when the causal code is non-zero, the document type is not "T" and the causal's
        ' tb_causec is greater than 0. Returns False only if an exception occurs.
        Dim TBTmp As New DataTable
        Try

            lbEt_magaz.Text = oApp.Tr(Me, 128657082841250000, "Magazzino 1")
            lbEt_magaz2.Text = oApp.Tr(Me, 128657082900156250, "Magazzino 2")

            edEt_magaz2.Enabled = False
            If NTSCInt(edEt_causale.Text) <> 0 And cbTipoDoc.SelectedValue <> "T" Then
                If oMenu.ValCodiceDb(NTSCInt(edEt_causale.Text).ToString, DittaCorrente, "TABCAUM", "N", "", TBTmp, "", "", "") Then
                    If NTSCInt(TBTmp.Rows(0).Item("tb_causec")) > 0 Then
                        GctlSetVisEnab(edEt_magaz2, False)

                        ' A tb_esist value of 1 makes warehouse 1 the loading warehouse. Any other
                        ' value swaps the two labels.
                        If NTSCInt(TBTmp.Rows(0).Item("tb_esist")) = 1 Then
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118168912000, "Magaz. carico")
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118237590000, "Magaz. scarico")
                        Else
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118182328000, "Magaz. carico")
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118249914000, "Magaz. scarico")
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Offers orders for automatic fulfilment when the current grid row has just been added, has no
    ''' order number, is not a "D" or "M" code and has a non-zero quantity. It is also gated by
    ''' bProponiEvasioneOrdini.
    ''' </summary>
    Public Overridable Function ProponiEvasioneOrdini() As Boolean
        Dim tbTmp As New DataTable
        Try
            If grvRighe.NTSGetCurrentDataRow IsNot Nothing And oCleBoll.bProponiEvasioneOrdini Then
                If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                    With grvRighe.NTSGetCurrentDataRow
                        If NTSCInt(.Item("ec_ornum")) = 0 And NTSCStr(.Item("ec_codart")) <> "D" And NTSCStr(.Item("ec_codart")) <> "M" And NTSCDec(.Item("ec_quant")) <> 0 Then
                            ' Orders are looked up by article, phase, header account, currency and
                            ' the tax-included flag as "S" or "N". Selection in mode "R" opens
                            ' only if at least one order is found.
                            If oCleBoll.GetOrdiniPerAutoevasione(NTSCStr(.Item("ec_codart")), NTSCInt(.Item("ec_fase")), NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")), NTSCInt(oCleBoll.dttET.Rows(0).Item("et_valuta")), IIf(ckEt_scorpo.Checked, "S", "N").ToString, tbTmp) Then
                                If tbTmp.Rows.Count > 0 Then
                                    grvRighe.Focus()
                                    SelezionaOrdini("R")
                                End If
                            End If
                        End If
                    End With
                End If
            End If
            Return True

        Catch ex As Exception
            Dim strError As String
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The lookup table is cleared on every exit path, including after an exception.
            tbTmp.Clear()
        End Try

    End Function

End Class
