' Manages the document-entry form's currency fields, row discount display, promotion lookup,
' import of orders into body rows, and the extra-expense and due-date dialogs. All of it works on
' the dataset dsBoll (header table TESTA, body table CORPO) and on the business object oCleBoll,
' whose dttET and dttEC hold the header and body rows. The body grid grvRighe is positioned
' through dcBollRighe.Position. ProponiEvasioneOrdini feeds SelezionaOrdini("R"), which validates
' the header, saves or discards the pending row, asks the user for orders through a zoom, and
' hands the chosen rows to oCleBoll.ImportaOrdini.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Switches the form between the currency layout and the base-currency layout, depending on the
    ''' currency code typed in edEt_valuta.
    ''' </summary>
    Overridable Sub SettaCampiValuta()
        ' Any text other than the literal "0" takes the currency branch, and that includes an
        ' empty field.
        If edEt_valuta.Text <> "0" Then
            ' edEt_cambio stays disabled here. speaccv, speimbv, pagatov and abbuonov are switched
            ' off and then on again below, so they finish visible and enabled.
            Call GctlSetVisEnab(edEt_cambio, False)
            Call GctlSetVisEnab(edEt_speaccv, False)
            Call GctlSetVisEnab(edEt_speimbv, False)
            Call GctlSetVisEnab(edEt_pagatov, False)
            Call GctlSetVisEnab(edEt_abbuonov, False)

            ec_prezvalc.Visible = True
            ' Price-inclusive (scorporo) entry is unchecked and locked whenever a currency is set.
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
            ' With a currency set, the price is entered in the currency column ec_prezvalc, so the
            ' base-currency price column ec_prezzo is locked.
            ec_prezzo.Enabled = False
        Else
            ' This branch only sets Enabled or Visible directly. It does not call GctlSetVisEnab
            ' for these controls.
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

            ' The currency field is passed to GctlSetVisEnab with False only when scorporo is
            ' unchecked and the body has no rows. A header of type "T" with oCleBoll.bModPM set
            ' leaves the field untouched.
            If Not ckEt_scorpo.Checked And dsBoll.Tables("CORPO").Rows.Count = 0 Then
                If oCleBoll.dttET.Rows(0)("et_tipork").ToString() = "T" And oCleBoll.bModPM Then

                Else
                    Call GctlSetVisEnab(edEt_valuta, False)
                End If
            End If
            ' With an empty body, the scorporo checkbox also goes through GctlSetVisEnab with
            ' False.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                Call GctlSetVisEnab(ckEt_scorpo, False)
            End If
        End If
        ' The handler is called directly with Nothing as event args, so the flscdb-dependent state
        ' is reapplied after the changes above.
        ckEt_flscdb_CheckedChanged(ckEt_flscdb, Nothing)
    End Sub


    ''' <summary>
    ''' Finds the body row whose ec_riga equals nRiga and compounds its discounts onto a base price.
    ''' It then shows the list price and the percentage of the effective price below that list
    ''' price. Example: price 100, scont1 10, scont2 5, list 100 gives 100×0.90=90, then
    ''' 90×0.95=85.5, and the discount shown is (100−85.5)/100×100 = 14.5.
    ''' </summary>
    Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        Dim dPreziva As Decimal = 0
        Dim dSceff As Decimal = 0
        Dim dprelist As Decimal

        Try
            ' The filter is built from an integer, so it needs no quoting. If no row matches, the
            ' method exits without touching edPreList or edSconto.
            Dim dr As DataRow() = dsBoll.Tables("CORPO").Select("ec_riga = " & nRiga.ToString())
            If dr.Length = 0 Then Exit Sub
            ' The VAT-inclusive price ec_preziva is the base only when the header has et_scorpo
            ' "S" and oCleBoll.bPrelistIvato is set. Otherwise ec_prezzo is used.
            If dsBoll.Tables("TESTA").Rows(0)("et_scorpo").ToString() = "S" And oCleBoll.bPrelistIvato Then
                dPreziva = NTSCDec(dr(0)("ec_preziva"))
            Else
                dPreziva = NTSCDec(dr(0)("ec_prezzo"))
            End If
            ' Each percentage applies to the already discounted value, so the discounts multiply
            ' rather than add.
            dSceff = dPreziva * (100 - NTSCDec(dr(0)("ec_scont1"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scont2"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scont3"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scont4"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scont5"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scont6"))) / 100
            dSceff = dSceff * (100 - NTSCDec(dr(0)("ec_scontp"))) / 100
            ' The fixed-amount discount ec_scontv is subtracted only after all seven percentage
            ' steps.
            dSceff = dSceff - NTSCDec(dr(0)("ec_scontv"))
            dprelist = NTSCDec(dr(0)("ec_prelist"))
            edPreList.Text = dprelist.ToString()
            ' A zero list price would divide by zero, so "0" is shown instead. An effective price
            ' of exactly 0 also shows "0".
            If dSceff <> 0 And dprelist <> 0 Then
                edSconto.Text = ArrDbl(((dprelist - dSceff) / dprelist) * 100, 2).ToString()
            Else
                edSconto.Text = "0"
            End If
        Catch ex As Exception
            ' Unlike the other methods here, errors are rethrown as NTSException built from the
            ' GestError result instead of being logged and swallowed.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    ''' <summary>
    ''' Runs the FRMMGPROA child through oMenu.RunChild, passing the article code and document date
    ''' in a CLE__CLDP. It returns whatever integer the child leaves in dPar1. If an exception
    ''' occurs, it returns the default 0.
    ''' </summary>
    Overridable Function LeggiPromozioni(ByVal strCodart As String, ByVal strDatdoc As String) As Integer

        Try
            Dim oParam As New CLE__CLDP
            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BNVEBOLL"
            oParam.strPar1 = strCodart
            oParam.strPar2 = strDatdoc
            ' Preset to 0, so a child that never writes dPar1 yields 0.
            oParam.dPar1 = 0
            oMenu.RunChild("SytaVan", "FRMMGPROA", "", DittaCorrente, "", "BNMGPROA", oParam, "", True, True)
            LeggiPromozioni = NTSCInt(oParam.dPar1)
        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' strTipo selects the import mode: "T" opens ZOOMTESTORD, "R" opens ZOOMMOVORD and "B" opens
    ''' ZOOMMOVORDBARCODE. Each zoom returns the chosen order rows as a DataTable in
    ''' oParamZoom.oParam, and those rows are passed to oCleBoll.ImportaOrdini.
    ''' </summary>
    Overridable Sub SelezionaOrdini(ByVal strTipo As String)
        Dim nContoproposto As Integer = 0
        Dim oParamZoom As New CLE__PATB
        Dim nQuant As Decimal = 0
        Dim nFase As Integer = 0
        Dim strArticolo As String = ""

        Try
            ' Cleared so that a value left by an earlier zoom is not read as the chosen account
            ' further down.
            NTSZOOM.strIn = ""

            ' Commits the edit in progress before the header and row checks run.
            ValidaLastControl()

            ' The header check is skipped only for mode "T" with no account entered. In every
            ' other case OkTestata must pass, or focus returns to tsBoll.
            If NTSCInt(edEt_conto.Text) = 0 And strTipo = "T" Then

            Else

                If Not oCleBoll.OkTestata() Then
                    tsBoll.Focus()
                    Exit Sub
                End If

            End If

            ' Stops when the header account is the generic private customer, meaning lConclpriv is
            ' nonzero and equals et_conto.
            If (oCleBoll.lConclpriv = NTSCInt(oCleBoll.dttET.Rows(0)("et_conto"))) And oCleBoll.lConclpriv <> 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115238328000, "Impossibile acquisire ordini per un cliente generico privato."))
                Exit Sub
            End If

            If strTipo = "T" Then
                ' Mode "T" always saves the current row first and aborts if the save fails.
                If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            Else
                ' Barcode mode is refused on type "T" documents, on documents that are not new,
                ' and once dttEC already holds any row.
                If strTipo = "B" Then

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

                ' For "R" and "B", the current row is saved only if it was modified. Added and
                ' Unchanged rows are skipped here, and an Added row is discarded later before the
                ' import.
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then

                    ElseIf oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Unchanged Then

                    Else
                        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
                    End If
                End If
            End If

            ' When bChiediContoOrdini is set and the mode is not barcode, the account comes from
            ' ZOOMANAGRA. Issued documents search type "C" and others type "F". An empty result
            ' cancels the whole operation.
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

                    ' Article, phase and quantity are prefilled only when the grid has focus and a
                    ' current row. The focus is moved off the ec_codart column before the row is
                    ' read.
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
                    ' The header job (edEt_commeca) is passed only when bPassaCommessaTestataHLMO
                    ' is set, otherwise 0.
                    oParamZoom.lCommessa = NTSCInt(IIf(oCleBoll.bPassaCommessaTestataHLMO, edEt_commeca.Text, 0))
                    oParamZoom.bFlag1 = oCleBoll.bNew
                    oParamZoom.nAnno = NTSCInt(edAnnoDoc.Text)
                    oParamZoom.strAlfpar = edSerieDoc.Text
                    oParamZoom.lNumreg = NTSCInt(edNumDoc.Text)
                    oParamZoom.nTipologia = 2

                    ' With bConsMultiEvasRigheOrdNote, the current body table travels to the zoom
                    ' in oParam. Otherwise oParam starts as Nothing and is filled only by the
                    ' zoom.
                    If Not oCleBoll.bConsMultiEvasRigheOrdNote Then
                        oParamZoom.oParam = Nothing
                    Else
                        oParamZoom.oParam = oCleBoll.dttEC
                    End If

                    ' nMastro is 3 when an article was picked up from the grid and 1 otherwise.
                    oParamZoom.nMastro = NTSCInt(IIf(strArticolo <> "", 3, 1))
                    NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oParamZoom)

                    If oParamZoom Is Nothing Then Exit Sub
                    If oParamZoom.oParam Is Nothing Then Exit Sub
                    ' Marks the returned rows Unchanged before they are imported.
                    CType(oParamZoom.oParam, DataTable).AcceptChanges()

                Case "B"
                    oParamZoom.strDescr = oCleBoll.GetWhereHlmo(nContoproposto)
                    ' In barcode mode, nAnno carries the payment code, nEscomp the destination
                    ' code, strAlfpar the header scorporo flag and nValuta the currency.
                    oParamZoom.nAnno = NTSCInt(edEt_codpaga.Text)
                    oParamZoom.nEscomp = NTSCInt(edEt_coddest.Text)
                    oParamZoom.lContoCF = nContoproposto
                    oParamZoom.strAlfpar = oCleBoll.dttET.Rows(0)("et_scorpo").ToString()
                    oParamZoom.nValuta = NTSCInt(edEt_valuta.Text)
                    oParamZoom.strTipo = cbTipoDoc.SelectedValue
                    NTSZOOM.ZoomStrIn("ZOOMMOVORDBARCODE", DittaCorrente, oParamZoom)
                    If oParamZoom.oParam Is Nothing Then Exit Sub
            End Select

            ' Nothing is imported if the zoom was cancelled or returned an empty table.
            If oParamZoom.oParam Is Nothing Then Exit Sub

            If CType(oParamZoom.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Outside mode "T", an unsaved Added current row is restored away with
            ' RecordRipristina before the import.
            If strTipo <> "T" Then
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    If oCleBoll.dttEC.Rows(dcBollRighe.Position).RowState = DataRowState.Added Then
                        oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
                    End If
                End If
            End If

            oCleBoll.ImportaOrdini(strTipo, CType(oParamZoom.oParam, DataTable))
            ' After the import, NTSNuovo("") is called on the grid.
            grvRighe.NTSNuovo("")

        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on the early Exit Sub paths too, so the wait cursor set above is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on a newly added grid row, and only when bProponiEvasioneOrdini is set. It returns
    ''' True on the normal path and the default False if an exception was logged.
    ''' </summary>
    Overridable Function ProponiEvasioneOrdini() As Boolean
        Dim dttOrdini As New DataTable

        Try
            If Not grvRighe.NTSGetCurrentDataRow Is Nothing And oCleBoll.bProponiEvasioneOrdini Then
                If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                    Dim dtrRiga As DataRow = grvRighe.NTSGetCurrentDataRow
                    ' The row qualifies only with no order reference (ec_ornum 0), an article code
                    ' other than "D" or "M", and a nonzero quantity.
                    If NTSCInt(dtrRiga("ec_ornum")) = 0 And NTSCStr(dtrRiga("ec_codart")) <> "D" And NTSCStr(dtrRiga("ec_codart")) <> "M" And NTSCDec(dtrRiga("ec_quant")) <> 0 Then
                        ' Open orders are looked up by article, phase, header account, header
                        ' currency and the scorporo flag ("S" or "N"). SelezionaOrdini("R") opens
                        ' only if at least one order comes back.
                        If oCleBoll.GetOrdiniPerAutoevasione(NTSCStr(dtrRiga("ec_codart")), NTSCInt(dtrRiga("ec_fase")), NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")), NTSCInt(oCleBoll.dttET.Rows(0)("et_valuta")), IIf(ckEt_scorpo.Checked, "S", "N").ToString(), dttOrdini) Then
                            If dttOrdini.Rows.Count > 0 Then
                                grvRighe.Focus()
                                SelezionaOrdini("R")
                            End If
                        End If
                    End If
                    dtrRiga = Nothing
                End If
            End If

            Return True

        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' dttOrdini serves only to test whether any orders exist, and it is emptied on every
            ' exit.
            dttOrdini.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in order: grid focus, a current row, a non-empty ec_codart, and, when
    ''' bSuCodart is set, the ec_codart column being focused. The first failing check shows its
    ''' message and returns False. An exception also yields False.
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

    Public Overridable Sub cmdModifScad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModifScad.Click
        Try
            ' Opens the due-date editor through ApriScadenze. Any error is logged rather than
            ' raised.
            Call ApriScadenze()
        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdUltSpese_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltSpese.Click
        Dim fUltSpese As FRMVESPEX
        Try
            ' Extra expenses are refused on issued documents, so only received documents reach the
            ' dialog.
            If oCleBoll.bDocEmesso Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128669121521875000, "Spese ulteriori inseribili solo su documenti ricevuti."))
                Exit Sub
            End If
            fUltSpese = Nothing
            fUltSpese = CType(NTSNewFormModal("FRMVESPEX"), FRMVESPEX)
            fUltSpese.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ' The modal FRMVESPEX works on the same oCleBoll instance, so its changes land
            ' directly in this document. It is disposed once the dialog closes.
            fUltSpese.oCleBoll = oCleBoll
            fUltSpese.ShowDialog()
            fUltSpese.Dispose()
            fUltSpese = Nothing
        Catch ex As Exception
            Dim sRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
