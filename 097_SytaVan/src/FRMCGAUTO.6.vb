' Runs the toolbar actions and field events of a form that edits a list of scheduled items held by
' oCleAuto, which does the data work behind each handler. Every output action (effects printing,
' transfer, MAV, RID and ABI file generation) first calls Salva, which commits pending edits and
' persists only when oCleAuto.bHasChanged is set. It then calls SetStato(2) to reconfigure the
' toolbar before producing output. The Validating handlers for the operator, date and bank fields
' are what raise bHasChanged. The bank field compares against nBancaIn, captured when the field
' gains focus. Totals are recomputed through oCleAuto.CalcolaTotali whenever the grid is left, all
' rows are selected or a save runs.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Partial Public Class FRMCGAUTO
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Prints the effects report from rows that oCleAuto first copies into TTSCADEN2 under this
    ''' form's instance id, then filters every report section to that company and instance. Exits
    ''' silently for distinta types "1" or "2" combined with schedule type "A".
    ''' </summary>
    Public Overridable Sub tlbStampaEffetti_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEffetti.ItemClick
        Dim hReport As Object
        Dim nRetFml As Integer = 0
        Dim qsel As String = ""
        Dim i As Integer
        Dim CurrInstID As Integer = 0

        Try

            If (oCleAuto.strDistTipo = "1" Or oCleAuto.strDistTipo = "2") And oCleAuto.strTipoScadenze = "A" Then
                Exit Sub
            End If

            If Not Salva() Then
                Exit Sub
            End If

            SetStato(2)
            ' The instance id is reset before the fill. Once the fill succeeds, the reset is
            ' repeated on each later exit path: no report handle, normal end, or exception.
            CurrInstID = oMenu.GetTblInstId("TTSCADEN2", False)
            oMenu.ResetTblInstId("TTSCADEN2", False, CurrInstID)
            If Not oCleAuto.RiempiTTScaden2(CurrInstID) Then Exit Sub

            ' The selection limits the report to the current company and the rows written under
            ' CurrInstID, so rows other instances put into TTSCADEN2 are not printed.
            qsel = "{TTSCADEN2.codditt} = " & CLN__STD.CStrSQL(Me.DittaCorrente) & " and {TTSCADEN2.instid} = " & CurrInstID

            hReport = oMenu.ReportPEInit(oApp.Ditta, Me, "BSCGAUTO", "Reports9", " ", 0, 0, "BSCGSTEF.RPT", False, "Stampa Effetti", False)

            If hReport Is Nothing Then
                oMenu.ResetTblInstId("TTSCADEN2", False, CurrInstID)
                Exit Sub
            End If


            ' hReport is read as a two-dimensional array: each column i is one report, row 0 its
            ' handle and row 2 its base selection formula, which CrpeResolveFormula combines with
            ' qsel.
            For i = LBound(hReport, 2) To UBound(hReport, 2)

                nRetFml = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(hReport.GetValue(0, i)), Me.CrpeResolveFormula(Me, hReport.GetValue(2, i), qsel))

                nRetFml = oMenu.PESetFormula(NTSCInt(hReport.GetValue(0, i)), "DESBANC", CLN__STD.ConvStrRpt(lbBanca.Text))
                ' TIPODIST and DATDIST are passed as quoted string literals, so the report
                ' receives the description and date text exactly as shown in the form.
                nRetFml = oMenu.PESetFormula(NTSCInt(hReport.GetValue(0, i)), "TIPODIST", "'" & Me.strDescrDist & "'")
                nRetFml = oMenu.PESetFormula(NTSCInt(hReport.GetValue(0, i)), "DATDIST", "'" & edDtdist.Text & "'")

                nRetFml = oMenu.ReportPEVai(NTSCInt(hReport.GetValue(0, i)))
            Next

            oMenu.ResetTblInstId("TTSCADEN2", False, CurrInstID)

        Catch ex As Exception
            oMenu.ResetTblInstId("TTSCADEN2", False, CurrInstID)
            Dim strTmpGest22680 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub
    ''' <summary>
    ''' Saves, optionally asks for a value date, then has oCleAuto.GenBonifEst write the transfer
    ''' file and reports its name. When IsBis holds and the file exists, the file is also shown
    ''' through IS_ShowFileOnSbc.
    ''' </summary>
    Public Overridable Sub tlbGenBonif_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenBonif.ItemClick
        Dim strFileName As String = ""
        Dim strDataVal As String = ""

        Try

            If Not Salva() Then
                Exit Sub
            End If

            SetStato(2)
            If oCleAuto.bUsaDataValBon Then
                ' Re-prompts until the input is empty or a valid date, prefilling the previous
                ' text. For example, "abc" shows an error and asks again, while an empty answer
                ' leaves the loop with no value date.
                Do
                    strDataVal = oApp.InputBoxNew(oApp.Tr(Me, 128914296547597565, "Inserisci la data di valuta:"), strDataVal)
                    If Not IsDate(strDataVal) And Not strDataVal = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128914296690381395, "La data inserita non è corretta!"))
                    End If
                Loop While Not (strDataVal = "" Or IsDate(strDataVal))
            Else
                strDataVal = ""
            End If

            ' The cursor is restored both after the call and in the handler, so a failing
            ' generation does not leave the wait cursor on. A False result simply shows no
            ' message.
            Me.Cursor = Cursors.WaitCursor
            If oCleAuto.GenBonifEst(edOperat.Text, edDtdist.Text, strDataVal, strFileName) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128914296825411815, "Elaborazione completata. Creato il file |" & strFileName & "|"))
                If CLN__STD.IsBis() Then
                    If System.IO.File.Exists(GetNomeFile(strFileName)) Then
                        IS_ShowFileOnSbc(GetNomeFile(strFileName), True)
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strTmpGest22690 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence as the transfer handler, but the file is built by oCleAuto.GenMav, and the
    ''' date prompt has its own translation ids.
    ''' </summary>
    Public Overridable Sub tlbGenMav_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenMav.ItemClick
        Dim strFileName As String = ""
        Dim strDataVal As String = ""

        Try

            If Not Salva() Then
                Exit Sub
            End If

            SetStato(2)
            If oCleAuto.bUsaDataValBon Then
                Do
                    strDataVal = oApp.InputBoxNew(oApp.Tr(Me, 128914296560956085, "Inserisci la data di valuta:"), strDataVal)
                    If Not IsDate(strDataVal) And Not strDataVal = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128914296704784770, "La data inserita non è corretta!"))
                    End If
                Loop While Not (strDataVal = "" Or IsDate(strDataVal))
            Else
                strDataVal = ""
            End If

            Me.Cursor = Cursors.WaitCursor
            If oCleAuto.GenMav(edOperat.Text, edDtdist.Text, strDataVal, strFileName) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128914296839160935, "Elaborazione completata. Creato il file |" & strFileName & "|"))
                If CLN__STD.IsBis() Then
                    If System.IO.File.Exists(GetNomeFile(strFileName)) Then
                        IS_ShowFileOnSbc(GetNomeFile(strFileName), True)
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strTmpGest22700 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Generates the RID file. There is no value-date prompt here; instead the user picks the
    ''' layout, and the default Yes answer selects the SEPA layout passed as bNewTracc.
    ''' </summary>
    Public Overridable Sub tlbGenRid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenRid.ItemClick
        Dim strFileName As String = ""
        Dim bNewTracc As Boolean = False

        Try

            If Not Salva() Then
                Exit Sub
            End If

            SetStato(2)
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130198283107761128, "Generazione RID secondo il tracciato SEPA (SI) o con il vecchio tracciato (NO)?")) = DialogResult.Yes Then
                bNewTracc = True
            End If

            Me.Cursor = Cursors.WaitCursor
            If oCleAuto.GenRid(edOperat.Text, edDtdist.Text, strFileName, bNewTracc) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128914296851884730, "Elaborazione completata. Creato il file |" & strFileName & "|"))
                If CLN__STD.IsBis() Then
                    If System.IO.File.Exists(GetNomeFile(strFileName)) Then
                        IS_ShowFileOnSbc(GetNomeFile(strFileName), True)
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strTmpGest22710 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Flags the record as changed when the operator text differs from the value it held on entry.
    ''' It never sets e.Cancel, so focus is never blocked.
    ''' </summary>
    Public Overridable Sub edOperat_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles edOperat.Validating
        Try

            If NTSCStr(edOperat.Text) <> NTSCStr(edOperat.NTSOldValue) Then
                oCleAuto.bHasChanged = True
            End If

        Catch ex As Exception
            Dim strTmpGest22380 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Same change detection for the distinta date. Both sides are normalized with NTSCStr before
    ''' comparing.
    ''' </summary>
    Public Overridable Sub edDtdist_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles edDtdist.Validating
        Try

            If NTSCStr(edDtdist.Text) <> NTSCStr(edDtdist.NTSOldValue) Then
                oCleAuto.bHasChanged = True
            End If

        Catch ex As Exception
            Dim strTmpGest22390 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Stores the bank code as it was on entry; edBanca_Validating compares against it to decide
    ''' whether the bank really changed.
    ''' </summary>
    Public Overridable Sub edBanca_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edBanca.Enter
        Try

            nBancaIn = NTSCInt(edBanca.Text)

        Catch ex As Exception
            Dim strTmpGest22400 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Compares integers rather than text, so entering "05" over "5" does not count as a change.
    ''' </summary>
    Public Overridable Sub edBanca_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles edBanca.Validating
        Try

            If nBancaIn <> NTSCInt(edBanca.Text) Then
                oCleAuto.bHasChanged = True
            End If

        Catch ex As Exception
            Dim strTmpGest22410 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Lets oCleAuto check the bank code and return its description. On rejection the field reverts
    ''' to OldEditValue; on success lbBanca shows the description, which the effects report later
    ''' sends as DESBANC.
    ''' </summary>
    Public Overridable Sub edBanca_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edBanca.Validated
        Dim strDescr As String = ""

        Try

            ' Guards the case where validation fires before oCleAuto is assigned.
            If oCleAuto Is Nothing Then Exit Sub

            If Not oCleAuto.edBanca_Validated(NTSCInt(edBanca.Text), strDescr) Then
                edBanca.Text = NTSCStr(edBanca.OldEditValue)
            Else
                lbBanca.Text = strDescr
            End If

        Catch ex As Exception
            Dim strTmpGest22420 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Cancels the grid row commit when oCleAuto.RecordSalva refuses the row. If RecordSalva
    ''' throws, e.Allow is left as it was and the error is only logged.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try

            If Not oCleAuto.RecordSalva() Then
                e.Allow = False
            End If

        Catch ex As Exception
            Dim strTmpGest22460 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes both totals when focus leaves the grid, so edits made in the rows are reflected
    ''' without a save.
    ''' </summary>
    Public Overridable Sub grRighe_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grRighe.Leave
        Dim nTotale As Decimal = 0
        Dim nTotaleV As Decimal = 0

        Try

            oCleAuto.CalcolaTotali(nTotale, nTotaleV)
            ' edTotaleV is the second total and is visible only when a currency code is set; see
            ' SetStato.
            edTotale.Text = nTotale.ToString()
            edTotaleV.Text = nTotaleV.ToString()

        Catch ex As Exception
            Dim strTmpGest22530 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' ABI generation for transfers or RiBa through oCleAuto.GenAbiBonifRiba, following the same
    ''' save, prompt and notify pattern as the other generators.
    ''' </summary>
    Public Overridable Sub cmdGenAbi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenAbi.Click
        Dim strFileName As String = ""
        Dim strDataVal As String = ""

        Try

            If Not Salva() Then
                Exit Sub
            End If

            SetStato(2)
            ' The value-date prompt is skipped for distinta type "2" with schedule type "A", even
            ' when bUsaDataValBon is on; an empty value date is passed in that case.
            If oCleAuto.bUsaDataValBon And Not (oCleAuto.strDistTipo = "2" And oCleAuto.strTipoScadenze = "A") Then
                Do
                    strDataVal = oApp.InputBoxNew(oApp.Tr(Me, 128914296573591995, "Inserisci la data di valuta:"), strDataVal)
                    If Not IsDate(strDataVal) And Not strDataVal = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128914296717498800, "La data inserita non è corretta!"))
                    End If
                Loop While Not (strDataVal = "" Or IsDate(strDataVal))
            Else
                strDataVal = ""
            End If

            Me.Cursor = Cursors.WaitCursor
            If oCleAuto.GenAbiBonifRiba(edOperat.Text, edDtdist.Text, strDataVal, strFileName) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128914296884841605, "Elaborazione completata. Creato il file |" & strFileName & "|"))
                If CLN__STD.IsBis() Then
                    If System.IO.File.Exists(GetNomeFile(strFileName)) Then
                        IS_ShowFileOnSbc(GetNomeFile(strFileName), True)
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strTmpGest22730 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        Dim nRow As Integer = 0
        Dim nTotale As Decimal = 0
        Dim nTotaleV As Decimal = 0

        Try

            ' Marks each row the view currently counts by writing "S" into sc_fldis. The totals
            ' are then recomputed from the updated rows.
            For nRow = 0 To grvRighe.RowCount - 1
                grvRighe.SetRowCellValue(nRow, "sc_fldis", "S")
            Next
            oCleAuto.CalcolaTotali(nTotale, nTotaleV)
            edTotale.Text = nTotale.ToString()
            edTotaleV.Text = nTotaleV.ToString()

        Catch ex As Exception
            Dim strTmpGest22780 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Asks oMenu.CambioDitta for a company and loads its data into oCleAuto. Returns False when no
    ''' company is chosen, when loading fails outside read-only mode, or on an exception, since the
    ''' result is never set on that path.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean
        Dim bCambioDitta As Boolean = False
        Dim bSoloLettura As Boolean = False

        Try

            Do

                ' An empty DittaCorrente means no company was chosen, which ends the load with
                ' False.
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNCGPART", "", Me.Moduli, Me.ModuliExt, Me.ModuliSup, Me.ModuliSupExt, Me.ModuliPtn, Me.ModuliPtnExt, bCambioDitta, bSoloLettura)

                If DittaCorrente = "" Then
                    LeggiDatiDitta = False
                    Exit Function
                End If

                ' The change-company button stays visible only when both bCambioDitta and
                ' bSoloLettura come back True.
                If Not bCambioDitta Or Not bSoloLettura Then
                    Me.tlbCambioDitta.Visible = False
                Else
                    GctlSetVisEnab(Me.tlbCambioDitta, True)
                End If

                Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

                If Not oCleAuto.LeggiDatiDitta(DittaCorrente) Then
                    ' In read-only mode a failed load loops back to CambioDitta so another company
                    ' can be chosen, instead of failing.
                    If bSoloLettura Then
                        Continue Do
                    End If
                    LeggiDatiDitta = False
                    Exit Function
                End If
                Exit Do
            Loop

            LeggiDatiDitta = True

        Catch ex As Exception
            Dim strTmpGest22800 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function
    ''' <summary>
    ''' Switches the form between state 0 and any other state. State 0 disables the actions, hides
    ''' the panels and grid, clears dsAuto's tables and resets the fields. Any other value shows the
    ''' panels and grid; only value 2 additionally passes tlbCancella to GctlSetVisEnab.
    ''' </summary>
    Public Overridable Sub SetStato(ByVal nStato As Integer)

        Try

            Select Case nStato
                Case 0
                    GctlSetVisEnab(Me.tlbCambioDitta, False)
                    GctlSetVisEnab(Me.tlbNuovo, False)
                    GctlSetVisEnab(Me.tlbApri, False)
                    GctlSetVisEnab(Me.tlbIntegr, False)
                    tlbSalva.Enabled = False
                    tlbCancella.Enabled = False
                    tlbRipristina.Enabled = False
                    tlbRecordNuovo.Enabled = False
                    tlbRecordSalva.Enabled = False
                    tlbRecordRipristina.Enabled = False
                    tlbRecordDividi.Enabled = False
                    tlbZoom.Enabled = False
                    tlbStampa.Enabled = False
                    tlbStampaVideo.Enabled = False
                    tlbStampaEffetti.Enabled = False
                    tlbGenBonif.Enabled = False
                    tlbGenMav.Enabled = False
                    tlbGenRid.Enabled = False
                    cmdSelectAll.Enabled = False
                    cmdGenAbi.Enabled = False


                    Me.pnTop.Visible = False
                    Me.pnBottom.Visible = False
                    Me.grRighe.Visible = False

                    ' Only the tables are cleared; the dataset object itself is kept for reuse.
                    If Not dsAuto Is Nothing Then
                        dsAuto.Tables.Clear()
                    End If

                    ' Resetting edValuta to "0" means the currency controls stay hidden on the
                    ' next non-zero state until a currency is set.
                    edValuta.Text = "0"
                    lbValuta.Text = ""
                    edOperat.Text = ""
                    edBanca.Text = "0"
                    lbBanca.Text = ""
                    edTotale.Text = "0"
                    edTotaleV.Text = "0"

                    oCleAuto.bNew = False
                    oCleAuto.bOpen = False

                Case Else

                    tlbCambioDitta.Enabled = False
                    tlbNuovo.Enabled = False
                    tlbApri.Enabled = False
                    tlbIntegr.Enabled = False
                    GctlSetVisEnab(Me.tlbSalva, False)
                    If nStato = 2 Then
                        GctlSetVisEnab(Me.tlbCancella, False)
                    End If
                    GctlSetVisEnab(Me.tlbRipristina, False)
                    GctlSetVisEnab(Me.tlbRecordNuovo, False)
                    GctlSetVisEnab(Me.tlbRecordSalva, False)
                    GctlSetVisEnab(Me.tlbRecordRipristina, False)
                    GctlSetVisEnab(Me.tlbRecordDividi, False)
                    GctlSetVisEnab(Me.tlbZoom, False)
                    GctlSetVisEnab(Me.tlbStampa, False)
                    GctlSetVisEnab(Me.tlbStampaVideo, False)
                    GctlSetVisEnab(Me.tlbStampaEffetti, False)
                    GctlSetVisEnab(Me.tlbGenBonif, False)
                    ' The MAV and RID buttons are passed to GctlSetVisEnab only when oCleAuto
                    ' reports those features as managed.
                    If oCleAuto.bGestMav Then
                        GctlSetVisEnab(Me.tlbGenMav, False)
                    End If
                    If oCleAuto.bGestRid Then
                        GctlSetVisEnab(Me.tlbGenRid, False)
                    End If
                    GctlSetVisEnab(Me.cmdSelectAll, False)
                    GctlSetVisEnab(Me.cmdGenAbi, False)

                    GctlSetVisEnab(Me.pnTop, True)
                    GctlSetVisEnab(Me.pnBottom, True)
                    GctlSetVisEnab(Me.grRighe, True)

                    ' A zero currency code, for example "0" after a reset, hides the second total,
                    ' the currency fields and the grid's currency, exchange-rate and
                    ' currency-amount columns.
                    If NTSCInt(edValuta.Text) = 0 Then
                        edTotaleV.Visible = False
                        lbValutalabel.Visible = False
                        edValuta.Visible = False
                        lbValuta.Visible = False
                        sc_codvalu.Visible = False
                        xx_codvalu.Visible = False
                        sc_cambio.Visible = False
                        sc_impvalda.Visible = False
                    Else
                        GctlSetVisEnab(Me.edTotaleV, True)
                        GctlSetVisEnab(Me.edValuta, True)
                        GctlSetVisEnab(Me.lbValutalabel, True)
                        GctlSetVisEnab(Me.lbValuta, True)
                        GctlSetVisEnab(Me.sc_codvalu, True)
                        GctlSetVisEnab(Me.xx_codvalu, True)
                        GctlSetVisEnab(Me.sc_cambio, True)
                        GctlSetVisEnab(Me.sc_impvalda, True)
                    End If

                    ' Tab order and the grid position are refreshed after the visibility changes
                    ' above.
                    NTSCorreggiTabIndex(Me)
                    grvRighe.NTSMoveFirstRowColunn()

            End Select


        Catch ex As Exception
            Dim strTmpGest22810 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
    ''' <summary>
    ''' Commits pending edits, returns True at once when nothing changed, and otherwise persists the
    ''' data through oCleAuto.Salva after a pre-save check and user confirmation. Returns False on
    ''' refusal, on failure, or on an exception.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim strMsgID As String = ""
        Dim nTotale As Decimal = 0
        Dim nTotaleV As Decimal = 0

        Try

            ' The last control and the current grid cell are committed first, because the
            ' bHasChanged check below relies on the Validating handlers having run for those
            ' edits.
            Me.validaLastControl()
            grvRighe.NTSSalvaCella()

            If Not oCleAuto.bHasChanged Then
                Salva = True
                Exit Function
            End If

            ' Totals are refreshed before TestPreSalva, so the check and the user see current
            ' amounts.
            oCleAuto.CalcolaTotali(nTotale, nTotaleV)
            edTotale.Text = nTotale.ToString()
            edTotaleV.Text = nTotaleV.ToString()

            If Not oCleAuto.TestPreSalva() Then
                Salva = False
                Exit Function
            End If

            ' The confirmation defaults to No, so a quick Enter does not save.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128237929818470937, "Confermi il salvataggio?")) = DialogResult.No Then
                Salva = False
                Exit Function
            End If

            Me.Cursor = Cursors.WaitCursor
            If Not oCleAuto.Salva(edOperat.Text, edDtdist.Text, strMsgID) Then
                Me.Cursor = Cursors.Default
                Salva = False
                Exit Function
            End If
            Me.Cursor = Cursors.Default

            ' A non-empty message from the save is shown, and the distinta caption is updated with
            ' its description, year and number taken from oCleAuto.
            If strMsgID <> "" Then
                oApp.MsgBoxInfo(strMsgID)
                lbDistinta.Text = oApp.Tr(Me, 128914296323930240, "|" & Me.strDescrDist & "| - |" & oCleAuto.nDistAnno.ToString & "| - |" & oCleAuto.lDistNum.ToString & "|")
            End If
            ' The flag is cleared only after a successful save, so a refused or failed save keeps
            ' the changes pending for the next attempt.
            oCleAuto.bHasChanged = False

            Salva = True
            Exit Function

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strTmpGest22920 As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
