' Builds and starts a bill-of-materials run from the form's controls, and keeps the item
' selection, unit list and phase fields consistent while the user edits them. An item range typed
' in edDaCodart/edAcodart and a filter returned by the item zoom (oCleStdb.strWhereFiar) are two
' alternative selections: each path clears the other. VerificaArticoliSelezionati is the shared
' step after any selection change; it loads the single item into the ARTICO table of dsStdb or
' clears it. TestPreElabora then reads that table, so Elabora relies on it having run. Elabora
' copies every option into oCleStdb and calls its Elabora with the range, warehouse and filter.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBSTDB
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns False without touching oCleStdb when the checks in TestPreElabora fail; otherwise
    ''' fills oCleStdb's settings first, because its Elabora call at the end reads them along with
    ''' the explicit arguments.
    ''' </summary>
    Public Overridable Function Elabora() As Boolean
        Try
            ValidaLastControl()

            If Not TestPreElabora() Then
                Return False
            End If

            ' With the level limit unchecked, nEsplos is -1 and the dynamic-level flag is forced
            ' off, whatever ckUsaNumeroLiveloDinamico shows.
            If ckEsplosioneFinoFasciaLivello.Checked Then
                oCleStdb.nEsplos = NTSCInt(edEsplosioneFinoFasciaLivello.Text)
                If ckUsaNumeroLiveloDinamico.Checked Then
                    oCleStdb.bFinoaLivDinamico = True
                Else
                    oCleStdb.bFinoaLivDinamico = False
                End If
            Else
                oCleStdb.nEsplos = -1
                oCleStdb.bFinoaLivDinamico = False
            End If
            ' These are separate Ifs, not ElseIf: if several options were checked the last one
            ' wins, and if none is checked nConsid keeps the value from the previous run. The same
            ' holds for nSortTipoFiglio below.
            If opConsideraSoloLavorazioni.Checked Then
                oCleStdb.nConsid = 1
            End If
            If opConsideraSoloMateriali.Checked Then
                oCleStdb.nConsid = 0
            End If
            If opConsideraMaterialiLavo.Checked Then
                oCleStdb.nConsid = 2
            End If

            If opOrdinamentoPerRiga.Checked Then
                oCleStdb.nSortTipoFiglio = 0
            End If
            If opOrdinamentoPerTipoComponente.Checked Then
                oCleStdb.nSortTipoFiglio = 1
            End If
            If opOrdinamentoPerCodiceArticolo.Checked Then
                oCleStdb.nSortTipoFiglio = 2
            End If

            ' Valuation type codes: 0 last cost, -1 none, -2 average cost, -4 for any other
            ' choice. For standard cost the number typed in edListinoCostoStandard is passed as
            ' the type itself, e.g. 5 gives nTipoValorizzazioneMateriali = 5.
            If opValMaterialiUltimoCosto.Checked Then
                oCleStdb.nTipoValorizzazioneMateriali = 0
            ElseIf opValorizzazioneMaterialiNo.Checked Then
                oCleStdb.nTipoValorizzazioneMateriali = -1
            ElseIf opValMaterialiCostoStandard.Checked Then
                oCleStdb.nTipoValorizzazioneMateriali = NTSCInt(edListinoCostoStandard.Text)
            ElseIf opValMaterialiCostoMedio.Checked Then
                oCleStdb.nTipoValorizzazioneMateriali = -2
            Else
                oCleStdb.nTipoValorizzazioneMateriali = -4
            End If

            If ckIgnoraInterruzioneAlbero.Checked = False Then
                oCleStdb.bIgnoraIntAlb = False
            Else
                oCleStdb.bIgnoraIntAlb = True
            End If

            ' The checkbox and the flag are inverted: leaving "consider subcontractor-supplied
            ' materials" unchecked sets bEscludiFornitoDaTerz to True.
            If ckConsMatFornitiDaTerzista.Checked = False Then
                oCleStdb.bEscludiFornitoDaTerz = True
            Else
                oCleStdb.bEscludiFornitoDaTerz = False
            End If

            ' A blank validity date switches date filtering off, but dtDataValidita still receives
            ' today's date so it never stays at a stale value.
            If (Trim(edDataValidita.Text) = "") Then
                oCleStdb.bNoFiltroDataVal = True
                oCleStdb.dtDataValidita = NTSCDate(Date.Now)
            Else
                oCleStdb.bNoFiltroDataVal = False
                oCleStdb.dtDataValidita = NTSCDate(edDataValidita.Text)
            End If


            oCleStdb.bListfornmat = ckUsaListiniFornPerMat.Checked
            oCleStdb.bListforn = ckUsaListiniFornPerLavo.Checked
            oCleStdb.nFase = NTSCInt(edFase.Text)
            oCleStdb.bAgglist = ckAggListPF.Checked
            oCleStdb.nListAgglist = NTSCInt(edCodListPF.Text)
            oCleStdb.dDaQuant = NTSCDec(edDaquant.Text)
            oCleStdb.dAQuant = NTSCDec(edAquant.Text)
            oCleStdb.bMateriali = ckAggListMat.Checked
            oCleStdb.nListMateriali = NTSCInt(edCodListMat.Text)
            oCleStdb.nCodLavMateriali = NTSCInt(edCodLavoMat.Text)
            oCleStdb.bLavInt = ckAggListLavInt.Checked
            oCleStdb.nListLavInt = NTSCInt(edCodListLavInt.Text)
            oCleStdb.nCodLavLavInt = NTSCInt(edCodLavoLavInt.Text)
            oCleStdb.bLavEst = ckAggListLavEst.Checked
            oCleStdb.nListLavEst = NTSCInt(edCodListLavEst.Text)
            oCleStdb.nCodLavLavEst = NTSCInt(edCodLavoLavEst.Text)
            oCleStdb.bIndInd = ckConsListIndInd.Checked
            oCleStdb.nListIndInd = NTSCInt(edCodListIndInd.Text)
            oCleStdb.nCodLavIndInd = NTSCInt(edCodLavoIndInd.Text)
            oCleStdb.bFissi = ckConsListFissi.Checked
            oCleStdb.nListFissi = NTSCInt(edCodListFissi.Text)
            oCleStdb.nCodLavFissi = NTSCInt(edCodLavoFissi.Text)

            ' Called on every run, before the calculation, so table ids from an earlier run are
            ' not carried into this one.
            oCleStdb.ResetTblInstId()

            ' The phase from edFase goes both into nFase above and as an argument here; the zoom
            ' filter is passed even when a code range is set, though the Validated handlers clear
            ' it once a code is typed.
            oCleStdb.Elabora(edDaCodart.Text, edAcodart.Text, NTSCInt(edFase.Text), NTSCInt(edCodiceMagazzino.Text), NTSCInt(edCommessa.Text), _
            NTSCInt(edCodCliente.Text), NTSCInt(edLotto.Text), NTSCDate(edDataConsegna.Text), _
            ckEscludiArticoliFittizzi.Checked, ckEscludiArticoliBuy.Checked, ckUsaLottoStandard.Checked, NTSCDec(edQuant.Text), _
            oCleStdb.strWhereFiar)

            Return True

        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure; two of them show a message, one
    ''' also opens the sizes dialog and another asks the user to confirm.
    ''' </summary>
    Public Overridable Function TestPreElabora() As Boolean
        Try
            ' The run needs at least a from-code, a to-code or a zoom filter; all three blank is
            ' rejected.
            If Trim(edDaCodart.Text) = "" And Trim(edAcodart.Text) = "" _
                And Trim(oCleStdb.strWhereFiar) = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776246037187500, "Selezionare prima gli articoli da analizzare!"))
                Return False
            End If

            ' bTc is reset on each check so a previous size-and-colour item does not leave the
            ' flag set for a different selection.
            oCleStdb.bTc = False
            If SingoloArticolo() Then
                ' Reads row 0 of ARTICO, which exists only after VerificaArticoliSelezionati has
                ' loaded the single item.
                If NTSCInt(dsStdb.Tables("ARTICO").Rows(0)("ar_codtagl")) <> 0 Then
                    'Articolo a taglie e colori..per il momento lo facciamo sempre esplodere in MODO ANALITICO (per articolo a tagliacolori ANALITICO uguale a SINTETICO
                    '                           E' allineato con l'esplosione manuale dove se l'articolo è a taglie e colori, è vincolante esplodere anche le taglie)
                    oCleStdb.bTc = True
                    ' The size breakdown must belong to this same item and cover the whole
                    ' quantity, e.g. sizes totalling 8 against a quantity of 10 fail; the sizes
                    ' dialog is then opened and the run stops so the user can complete it.
                    If oCleStdb.strCodartTaglie <> edDaCodart.Text Or oCleStdb.CalcolaQuatitaTaglie() <> NTSCDec(edQuant.Text) Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 128776300036718750, "Articolo a Taglie e Colori (esplodere le taglie per l'intera quantità)"))
                        cmdTaglie_Click(Nothing, Nothing)
                        Return False
                    End If
                End If
            End If

            ' A warehouse code of 0, which is also what blank or non-numeric text converts to, is
            ' refused and focus goes back to the field.
            If NTSCInt(edCodiceMagazzino.Text) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129483912375859452, "Attenzione!" & vbNewLine & "Indicare un codice magazzino valido."))
                edCodiceMagazzino.Focus()
                Return False
            End If

            ' Warns only when the level is limited below 9999 and some valuation is chosen, e.g.
            ' level 3 with last cost; answering No cancels the run, Yes continues.
            If ckEsplosioneFinoFasciaLivello.Checked AndAlso NTSCInt(edEsplosioneFinoFasciaLivello.Text) < 9999 _
            And Not opValorizzazioneMaterialiNo.Checked Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129519103773753960, "Attenzione!" & vbNewLine & "Si è scelto di limitare l'esplosione al livello " & edEsplosioneFinoFasciaLivello.Text & " e contestualmente di valorizzare la distinta: i costi esposti relativi ai semilavorati/prodotti finiti visualizzati possono non essere corretti in quanto alcuni semilavorati possono essere trattati come materie prime (per effetto della limitazione del livello) e da qui rilevati i costi.")) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the from-code is non-blank and equal to the to-code; in every other case the
    ''' function ends without a Return and yields the Boolean default, False.
    ''' </summary>
    Public Overridable Function SingoloArticolo() As Boolean
        Try
            If Trim(edDaCodart.Text) <> "" And edDaCodart.Text = edAcodart.Text Then
                Return True
            End If
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Function

    Public Overridable Sub tlbSelezionaArticoli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezionaArticoli.ItemClick
        SelezionaArticoli()
    End Sub

    Public Overridable Sub cmdSelezionaArticoli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelezionaArticoli.Click
        SelezionaArticoli()
    End Sub

    ''' <summary>
    ''' Opens the item zoom with the grid hidden and item type "N", and takes its output as the new
    ''' selection filter.
    ''' </summary>
    Public Overridable Sub SelezionaArticoli()
        Dim oParam As CLE__PATB = Nothing
        Try

            ' Confirmation is asked only when a code is already typed, because a non-empty zoom
            ' result replaces the typed range.
            If (edDaCodart.Text <> "" Or edAcodart.Text <> "") Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128774559627812500, "Chiamando la finestra di Selezione saranno considerati gli Articoli indicati in quest'ultima e ignorati gli Articoli indicati nella finestra principale." & vbNewLine & "Procedere con la Selezione degli Articoli?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            oParam = New CLE__PATB
            oParam.bVisGriglia = False
            oParam.strTipoArticolo = "N"
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMartico", DittaCorrente, oParam)

            ' The trimmed zoom output always overwrites strWhereFiar, so an empty result also
            ' drops any earlier filter while leaving the typed codes as they were.
            oCleStdb.strWhereFiar = oParam.strOut.Trim
            If oCleStdb.strWhereFiar <> "" Then
                edDaCodart.Text = ""
                edAcodart.Text = ""

                ' With both codes cleared this is no longer a single item, so the call removes
                ' ARTICO and resets the unit and quantity controls.
                VerificaArticoliSelezionati()

            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the from-code, shows its description and refreshes the single-item state; typing a
    ''' code also discards any zoom filter.
    ''' </summary>
    Public Overridable Sub edDaCodart_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaCodart.Validated
        Dim strdesart As String = ""
        Try
            If Trim(edDaCodart.Text) = "" Then
                edDaCodart.Text = ""
                lbDaDesart.Text = strdesart
                VerificaArticoliSelezionati()
                Exit Sub
            End If

            ' Lower-case text is only converted to upper case here and is not looked up, e.g.
            ' "abc" becomes "ABC" with no check; the lookup happens on a later validation of the
            ' upper-case text.
            If edDaCodart.Text = UCase(edDaCodart.Text) Then
                If oCleStdb.ValidaCodiceArticolo(edDaCodart.Text, strdesart) Then
                    lbDaDesart.Text = strdesart
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128771977744562947, "Codice articolo inesistente."))
                    edDaCodart.Text = ""
                End If
                ' Copying the from-code into an empty to-code turns a single typed code into a
                ' one-item range, which SingoloArticolo then recognises.
                If edAcodart.Text = "" Then
                    edAcodart.Text = edDaCodart.Text
                End If
                VerificaArticoliSelezionati()
            Else
                edDaCodart.Text = UCase(edDaCodart.Text)
            End If
            ' Runs on every non-blank path, including the upper-case conversion, so the typed
            ' range always takes over from the zoom filter.
            oCleStdb.strWhereFiar = ""
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the from-code handler, but the blank test is not trimmed and nothing is copied
    ''' to the other field.
    ''' </summary>
    Public Overridable Sub edAcodart_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAcodart.Validated
        Dim strdesart As String = ""
        Try
            If edAcodart.Text = "" Then
                lbAdesart.Text = strdesart
                VerificaArticoliSelezionati()
                Exit Sub
            End If

            If edAcodart.Text = UCase(edAcodart.Text) Then
                If oCleStdb.ValidaCodiceArticolo(edAcodart.Text, strdesart) Then
                    lbAdesart.Text = strdesart
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128771946434094197, "Codice articolo inesistente."))
                    edAcodart.Text = ""
                End If
                VerificaArticoliSelezionati()
            Else
                edAcodart.Text = UCase(edAcodart.Text)
            End If
            oCleStdb.strWhereFiar = ""
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Decides from the two codes whether exactly one item is selected; if so it loads that item
    ''' into ARTICO and sets the unit list, quantity and phase from it, otherwise it clears ARTICO
    ''' and resets those controls.
    ''' </summary>
    Public Overridable Sub VerificaArticoliSelezionati()
        Dim dtbUnmisQuant As New DataTable
        Dim dtbTmp As DataTable
        Dim strDesart As String
        Try

            If SingoloArticolo() Then
                dtbTmp = New DataTable
                strDesart = ""
                ' Passing dtbTmp makes the lookup also return the item's row; on an unknown code
                ' the else branch clears both codes and falls through to the reset below.
                If oCleStdb.ValidaCodiceArticolo(edDaCodart.Text, strDesart, dtbTmp) Then

                    ' While ARTICO already holds this item, nothing below runs, so the unit,
                    ' phase and quantity chosen stay; another item's table is dropped and rebuilt.
                    If Not dsStdb.Tables("ARTICO") Is Nothing Then
                        If NTSCStr(dsStdb.Tables("ARTICO").Rows(0)("ar_codart")) = NTSCStr(dtbTmp.Rows(0)("ar_codart")) Then Exit Sub
                        dsStdb.Tables.Remove("ARTICO")
                    End If
                    dsStdb.Tables.Add(dtbTmp)
                    dsStdb.AcceptChanges()

                    ' When this changes Enabled, the EnabledChanged handlers below uncheck these
                    ' boxes.
                    ckEscludiArticoliFittizzi.Enabled = False
                    ckEscludiArticoliBuy.Enabled = False

                    GctlSetVisEnab(cmdTaglie, False)
                    GctlSetVisEnab(edColli, False)

                    dtbUnmisQuant = New DataTable
                    dtbUnmisQuant.Columns.Add("cod", GetType(String))
                    dtbUnmisQuant.Columns.Add("val", GetType(String))

                    ' The primary unit is always listed; the other units are added only when the
                    ' item defines them, e.g. ar_unmis "PZ" and ar_unmis2 "KG" give the rows
                    ' ump/PZ and ums/KG.
                    dtbUnmisQuant.Rows.Add("ump", NTSCStr(dtbTmp.Rows(0)("ar_unmis")))

                    If NTSCStr(dtbTmp.Rows(0)("ar_confez2")) <> "" Then
                        dtbUnmisQuant.Rows.Add("umc", NTSCStr(dtbTmp.Rows(0)("ar_confez2")))
                    End If

                    If NTSCStr(dtbTmp.Rows(0)("ar_unmis2")) <> "" Then
                        dtbUnmisQuant.Rows.Add("ums", NTSCStr(dtbTmp.Rows(0)("ar_unmis2")))
                    End If

                    If NTSCStr(dtbTmp.Rows(0)("ar_um4")) <> "" Then
                        dtbUnmisQuant.Rows.Add("um4", NTSCStr(dtbTmp.Rows(0)("ar_um4")))
                    End If

                    dtbUnmisQuant.AcceptChanges()

                    cbUnmisColli.DataSource = dtbUnmisQuant
                    cbUnmisColli.ValueMember = "cod"
                    cbUnmisColli.DisplayMember = "val"
                    cbUnmisColli.SelectedValue = "ump"

                    GctlSetVisEnab(cbUnmisColli, False)

                    GctlSetVisEnab(edMisura1, False)
                    GctlSetVisEnab(edMisura2, False)
                    GctlSetVisEnab(edMisura3, False)
                    lbDesUnmisQuant.Text = NTSCStr(dtbTmp.Rows(0)("ar_unmis"))

                    ' With the standard-lot option the quantity is replaced by the item's
                    ' ar_minord value.
                    If ckUsaLottoStandard.Checked Then
                        edQuant.Text = NTSCStr(dtbTmp.Rows(0)("ar_minord"))
                    End If

                    ' Only items with ar_gesfasi "S" get an editable phase, preset to ar_ultfase;
                    ' for the others the phase is "0".
                    If NTSCStr(dtbTmp.Rows(0)("ar_gesfasi")) = "S" Then
                        edFase.Enabled = True
                        edFase.Text = NTSCStr(dtbTmp.Rows(0)("ar_ultfase"))
                    Else
                        edFase.Text = "0"
                    End If

                    ' Leaves before the reset block, which applies only when no single valid item
                    ' is selected.
                    Exit Sub
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128771944536281697, "Codice articolo inesistente."))
                    edDaCodart.Text = ""
                    edAcodart.Text = ""
                End If
            Else
                ' With a range or a zoom filter the phase is forced to 0 and disabled.
                edFase.TextInt = 0
                edFase.Enabled = False
            End If

            If Not dsStdb.Tables("ARTICO") Is Nothing Then
                dsStdb.Tables.Remove("ARTICO")
                dsStdb.AcceptChanges()
            End If

            ' Clearing strCodartTaglie means any earlier size breakdown no longer matches, so the
            ' check in TestPreElabora requires a new one for a size-and-colour item.
            oCleStdb.strCodartTaglie = ""

            GctlSetVisEnab(ckEscludiArticoliFittizzi, False)
            GctlSetVisEnab(ckEscludiArticoliBuy, False)

            cmdTaglie.Enabled = False
            edColli.Enabled = False

            ' The unit list is bound to an empty table, so the "ump" selection has no row to
            ' match.
            dtbUnmisQuant = New DataTable
            dtbUnmisQuant.Columns.Add("cod", GetType(String))
            dtbUnmisQuant.Columns.Add("val", GetType(String))

            dtbUnmisQuant.AcceptChanges()

            cbUnmisColli.DataSource = dtbUnmisQuant
            cbUnmisColli.ValueMember = "cod"
            cbUnmisColli.DisplayMember = "val"
            cbUnmisColli.SelectedValue = "ump"

            cbUnmisColli.Enabled = False

            edMisura1.Enabled = False
            edMisura2.Enabled = False
            edMisura3.Enabled = False
            lbDesUnmisQuant.Text = ""

            edColli.Text = "0"
            edMisura1.Text = "0"
            edMisura2.Text = "0"
            edMisura3.Text = "0"
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on any change of Enabled, in either direction, and always unchecks the box, so these
    ''' exclusions never carry over a change of selection.
    ''' </summary>
    Public Overridable Sub ckEsclFittizzi_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEscludiArticoliFittizzi.EnabledChanged
        Try
            ckEscludiArticoliFittizzi.Checked = False
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ckEsclBuy_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEscludiArticoliBuy.EnabledChanged
        Try
            ckEscludiArticoliBuy.Checked = False
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on any change of the standard-cost option; when it is cleared the price-list field is
    ''' disabled.
    ''' </summary>
    Public Overridable Sub opCostostd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opValMaterialiCostoStandard.CheckedChanged
        Try
            If opValMaterialiCostoStandard.Checked Then
                GctlSetVisEnab(edListinoCostoStandard, False)
            Else
                edListinoCostoStandard.Enabled = False
            End If
        Catch ex As Exception
            Dim errstr As String
            errstr = GestError(ex, Me)
        End Try
    End Sub

End Class
