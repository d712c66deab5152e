' Handles the toolbar commands that create a new document, open an existing one by type, year,
' series and number, and step back through the list of recently found documents. Each command
' first calls Salva(-1, False) and stops if it returns False. It then loads dsBoll through
' oCleBoll and binds the TESTA, TESTAC and CORPO tables to dcBoll, dcBollc and dcBollRighe.
' Finally it sets which toolbar buttons and fields are enabled. bInLoadDoc is raised while tables
' are swapped and bindings rebuilt. dttOpens holds the recent list, and the back command picks a
' row from it, fills the key fields and reuses the open handler with bDaTastiNavigazione set.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LISTE
Imports SytaVan.CLE__GFRmEND
Imports SytaVan.FRM__MSG1
Imports SytaVan.BL__STRE
Imports SytaVan.BE__MENU
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CORE
Imports SytaVan.CLE__OLCR
Imports SytaVan.BN__FRMS
Imports SytaVan.BN__WPAR
Imports SytaVan.BE__CZOO
Imports SytaVan.CLE__TELZ
Imports SytaVan.CLE__TLDO
Imports SytaVan.CLEARCH
Imports DevExpress.XtraPrinting
Imports SytaVan.CLEMGDOCU


Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Creates a blank document for the type, year and series in the key fields, using the typed
    ''' number or, when the number is "0", the next one the numbering proposes.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim nNumDoc As Integer = 0
        Dim strSerieAbil As String = ""
        Dim strTipoNum As String = ""
        Try
            If Not Salva(-1, False) Then Return

            SetStato(0, False)
            edSerieDoc.Text = edSerieDoc.Text.ToUpper
            ValidaLastControl()

            ' Starting a new document empties the recent list, so navigation no longer refers to
            ' an earlier search.
            bNoResetDttOpens = False
            dttOpens.Clear()

            ' A SoloSerie value of "?" means no restriction, and an empty value becomes one blank
            ' so it can be compared with the series field. Example: with the setting "B" and
            ' series "A", the user is informed, the series becomes "B" and the number is reset to
            ' "0" so a new one is proposed.
            strSerieAbil = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieAbil = "" Then strSerieAbil = " "
            If strSerieAbil <> "?" And strSerieAbil.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115070010000, "L'utente è abilitato a creare solo documenti di serie '|" & strSerieAbil.ToUpper & "|'"))
                edSerieDoc.Text = strSerieAbil.ToUpper
                edNumDoc.Text = "0"
            End If

            nNumDoc = NTSCInt(edNumDoc.Text)
            ' Several types share one numbering: "D" counts with "A", "K" with "L" and "I" with
            ' "F". A type not listed keeps its own code, because strTipoNum starts from the
            ' selected value.
            strTipoNum = cbTipoDoc.SelectedValue
            Select Case cbTipoDoc.SelectedValue
                Case "A", "D", "E", "N", "£" : strTipoNum = "A"
                Case "B" : strTipoNum = "B"
                Case "C" : strTipoNum = "C"
                Case "M" : strTipoNum = "M"
                Case "Z" : strTipoNum = "Z"
                Case "L", "K", "J", "(" : strTipoNum = "L"
                Case "W" : strTipoNum = "W"
                Case "T" : strTipoNum = "T"
                Case "U" : strTipoNum = "U"
                Case "F", "I" : strTipoNum = "F"
                Case "S" : strTipoNum = "S"
            End Select
            ' A result of 0 is treated as the numbering not being activated for this type, series
            ' and year. Otherwise, with a typed "0" and a result of 15, the document gets number
            ' 15, while a typed nonzero number is kept.
            nNumDoc = oCleBoll.LegNuma(strTipoNum, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text))
            If nNumDoc = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo documento è necessario attivare la numerazione del documento"))
                Return
            End If
            If edNumDoc.Text = "0" Then edNumDoc.Text = nNumDoc.ToString

            ' The Finally block lowers bInLoadDoc again, including after the early Returns below.
            bInLoadDoc = True
            Me.Cursor = Cursors.WaitCursor

            NTSFormClearDataBinding(Me)

            ' With fewer than four tables dsBoll has not been built yet, so ApriDoc is called with
            ' the True flag and zero or blank keys to create its tables before NuovoDocumento
            ' fills them.
            If dsBoll.Tables.Count < 4 Then
                If Not oCleBoll.ApriDoc(DittaCorrente, True, "B", 0, " ", 0, dsBoll) Then Return
            End If

            If Not oCleBoll.NuovoDocumento(DittaCorrente, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text)) Then Return

            ' AcceptChanges marks the freshly initialised header rows as unchanged, so their row
            ' state starts clean.
            dsBoll.Tables("TESTA").AcceptChanges()
            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            Bindcontrols()

            dcBollRighe.DataSource = dsBoll.Tables("CORPO")
            grRighe.DataSource = dcBollRighe

            bInLoadDoc = False

            SetUnboundFiled(0)
            NumeroPost()
            SetStato(1, False)
            tlbNuovoDocDaPrec.Enabled = False
            tlbCancella.Enabled = False
            SettaCampiValuta()
            ckEt_scorpo_CheckedChanged(Me, Nothing)

            ' Proforma is left to GctlSetVisEnab only for type "A"; any other type has it cleared
            ' and disabled.
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "A" Then
                GctlSetVisEnab(ckEt_proforma, False)
            Else
                ckEt_proforma.Enabled = False
                ckEt_proforma.Checked = False
            End If

            InizProtocollo()

            edEt_conto.Focus()
            ' A nonzero proposed account is written into the account field. If an account is then
            ' set and the type is not "T", the editor moves to the second tab and the rows grid.
            If lContoProposto <> 0 Then edEt_conto.NTSTextDB = NTSCStr(lContoProposto)
            If NTSCInt(edEt_conto.Text) > 0 AndAlso cbTipoDoc.SelectedValue <> "T" Then
                tsBoll.SelectedTabPageIndex = 1
                grRighe.Focus()
            End If

            If cbTipoDoc.SelectedValue = "T" Then
                GctlSetVisEnab(ec_colli, False)
                GctlSetVisEnab(ec_quant, False)
            End If

            ColoraCampoAbiCab()
        Catch ex As Exception
            ' GestError reports and logs the exception, and the Finally still restores bInLoadDoc
            ' and the cursor.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInLoadDoc = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the document matching the four key fields. Unlike the new command, a series outside
    ''' the user's allowed one stops here instead of being replaced.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim dttDest As DataTable
        Dim strSerieAbil As String = ""
        Dim frmMsg As FRM__MSG1 = Nothing
        dttDest = New DataTable
        Try
            If Not Salva(-1, False) Then Return

            SetStato(0, False)
            edSerieDoc.Text = edSerieDoc.Text.ToUpper
            ValidaLastControl()

            strSerieAbil = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSerieAbil = "" Then strSerieAbil = " "
            If strSerieAbil <> "?" And strSerieAbil.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115093254000, "L'utente è abilitato a modificare solo documenti di serie '|" & strSerieAbil.ToUpper & "|'"))
                Return
            End If

            If NTSCInt(edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo documento è necessario indicare il numero del documento"))
                Return
            End If

            ' When called directly rather than from tlbApriDocPrec, the previous and next buttons
            ' are disabled.
            If Not bDaTastiNavigazione Then
                tlbApriDocPrec.Enabled = False
                tlbApriDocSucc.Enabled = False
            End If

            ' The recent list is kept only if it contains the requested key. Otherwise it is
            ' cleared so navigation cannot point into an unrelated search.
            If dttOpens.Rows.Count > 0 Then
                If dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & _
                                   " AND tm_anno = " & NTSCInt(edAnnoDoc.Text).ToString & _
                                   " AND tm_serie = " & CStrSQL(edSerieDoc.Text) & _
                                   " AND tm_numdoc = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                Else
                    If dttOpens.Rows.Count > 1 Then
                        If Not bDaTastiNavigazione Then GctlSetVisEnab(tlbApriDocSucc, False)
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            ' This Finally restores only the cursor, so bInLoadDoc is lowered by hand on each
            ' failure path and in the Catch.
            bInLoadDoc = True

            NTSFormClearDataBinding(Me)

            If Not oCleBoll.ApriDoc(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsBoll) Then
                bInLoadDoc = False
                Return
            End If

            ' ApriDoc can succeed without a header row, so an empty TESTA means no document
            ' matches the key.
            dsBoll.Tables("TESTA").AcceptChanges()
            If dsBoll.Tables("TESTA").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115468750, "Non è stato trovato nessun documento con le caratteristiche richieste"))
                bInLoadDoc = False
                Return
            End If

            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBoll.MoveFirst()
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            dcBollc.MoveFirst()
            Bindcontrols()
            NumeroPost()

            dcBollRighe.DataSource = dsBoll.Tables("CORPO")
            grRighe.DataSource = dcBollRighe

            ' When oCleBoll flags the document for restore, Ripristina takes over and the rest of
            ' the setup is skipped.
            If oCleBoll.bRipristinaDocumento Then
                Ripristina()
                Return
            End If

            SetUnboundFiled(0)
            SetStato(1, False)

            ' Save and Delete are disabled for documents marked not modifiable and for CRM users
            ' without bAccmod.
            If oCleBoll.bDocNonModificabile Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If
            If Not oCleBoll.bNuovoDocDaPrec Then tlbNuovoDocDaPrec.Enabled = False
            If oCleBoll.bModuloCRM And oCleBoll.bIsCRMUser And Not oCleBoll.bAccmod Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
            End If

            ' Any et_flprov other than "N" only produces a warning; opening continues.
            If oCleBoll.dttET.Rows(0)("et_flprov").ToString <> "N" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128655248081093750, "Attenzione! Sono già state estratte le provvigioni agli agenti per il documento aperto."))
            End If

            SettaCampiValuta()
            ' Once the body has rows, scorporo and currency are locked. With no rows, currency is
            ' locked only under bModPM for type "T".
            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                If oCleBoll.bModPM And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then edEt_valuta.Enabled = False
            End If
            ckEt_scorpo_CheckedChanged(Me, Nothing)

            bInLoadDoc = False

            ' Totals are recalculated while the form has no bindings, and Bindcontrols then
            ' rebinds so the controls show the new values.
            NTSFormClearDataBinding(Me)
            oCleBoll.CalcolaTotali()
            Bindcontrols()

            ' Under bCarProdInAvlavp, type "T" documents have colli, quantity and unit of measure
            ' disabled. Otherwise these columns go through GctlSetVisEnab.
            If oCleBoll.bCarProdInAvlavp And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
                ec_colli.Enabled = False
                ec_quant.Enabled = False
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_colli, False)
                GctlSetVisEnab(ec_quant, False)
                GctlSetVisEnab(ec_unmis, False)
            End If

            ' The account notes (an_note2) appear in a modal message with Zoom and Cancel hidden.
            ' When the notes are blank, the form is disposed without being shown.
            If oCleBoll.strVisNoteContoApertura = "S" Then
                frmMsg = Nothing
                frmMsg = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
                frmMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)
                frmMsg.cmdZoom.Visible = False
                frmMsg.cmdAnnulla.Visible = False
                If NTSCStr(oCleBoll.dttEt_conto.Rows(0)("an_note2")).Trim <> "" Then
                    frmMsg.edMess.Text = NTSCStr(oCleBoll.dttEt_conto.Rows(0)("an_note2")).Trim
                    frmMsg.Text = oApp.Tr(Me, 128655279197500000, "NOTE RELATIVE AL CONTO ") & oCleBoll.lContoCF.ToString
                    frmMsg.ShowDialog()
                    frmMsg.Dispose()
                    frmMsg = Nothing
                Else
                    frmMsg.Dispose()
                    frmMsg = Nothing
                End If

                ' Destination notes are checked only inside this same block and only for a nonzero
                ' et_coddest. ValCodiceDb fills dttDest from DESTDIV for that destination and
                ' account.
                If NTSCInt(oCleBoll.dttET.Rows(0)("et_coddest")) <> 0 Then
                    oMenu.ValCodiceDb(NTSCInt(oCleBoll.dttET.Rows(0)("et_coddest")).ToString, DittaCorrente, "DESTDIV", "N", "", dttDest, oCleBoll.lContoCF.ToString, "", "")
                    If dttDest.Rows.Count > 0 Then
                        If NTSCStr(dttDest.Rows(0)("dd_note")).Trim <> "" Then
                            frmMsg = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
                            frmMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)
                            frmMsg.cmdZoom.Visible = False
                            frmMsg.cmdAnnulla.Visible = False
                            frmMsg.edMess.Text = NTSCStr(dttDest.Rows(0)("dd_note")).Trim
                            frmMsg.Text = oApp.Tr(Me, 128655279326562500, "NOTE RELATIVE ALLA DESTINAZIONE |" & NTSCInt(oCleBoll.dttET.Rows(0)("et_coddest")).ToString & "| DEL CONTO ") & oCleBoll.lContoCF.ToString
                            frmMsg.ShowDialog()
                            frmMsg.Dispose()
                            frmMsg = Nothing
                        End If
                    End If
                End If
            End If

            ckEt_proforma.Enabled = False
            ' A visto state of "T", "E" or "P" locks the combo.
            If cbEt_vistato.SelectedValue = "T" Or cbEt_vistato.SelectedValue = "E" Or cbEt_vistato.SelectedValue = "P" Then cbEt_vistato.Enabled = False

            ' Retail blocks apply with bModGPV or with bit 128 of lModuliSupDittaDitt set. For
            ' example, 130 (128+2) qualifies, while 127 does not.
            If oCleBoll.bModGPV Or (oCleBoll.lModuliSupDittaDitt And 128) <> 0 Then SetBlocchiRetail(False)

            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
            ' The focused-row handler is called by hand so the row-dependent state is refreshed
            ' after the columns are repositioned.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ' The header change flag is cleared after all the loading steps above.
            oCleBoll.bHasChangesET = False

            ColoraCampoAbiCab()
        Catch ex As Exception
            bInLoadDoc = False
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the last opened document (strLastTipork, nLastAnno, strLastSerie, lLastNumdoc) in
    ''' dttOpens, matching the series case-insensitively, and opens the entry before it.
    ''' </summary>
    Public Overridable Sub tlbApriDocPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick
        Dim bTrovato As Boolean
        Dim i As Integer = 0
        bTrovato = False
        Try
            If Not Salva(-1, False) Then Return

            RipristinaInterfaccia()

            If dttOpens.Rows.Count > 0 Then
                For i = 0 To dttOpens.Rows.Count - 1
                    If NTSCStr(dttOpens.Rows(i)("tm_tipork")) = strLastTipork And _
                       NTSCInt(dttOpens.Rows(i)("tm_anno")) = nLastAnno And _
                       NTSCStr(dttOpens.Rows(i)("tm_serie")).ToUpper = strLastSerie.ToUpper And _
                       NTSCInt(dttOpens.Rows(i)("tm_numdoc")) = lLastNumdoc Then
                        bTrovato = True
                        Exit For
                    End If
                Next

                ' If the last document is not in the list, the list is treated as stale and
                ' emptied.
                If Not bTrovato Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    Return
                End If

                ' Steps back one row. Row 0 stays at 0, so the first document is reopened and Prev
                ' is disabled. Example: last opened at row 2 leads to opening row 1.
                If i <> 0 Then i -= 1

                GctlSetVisEnab(tlbApriDocSucc, False)
                If i = 0 Then
                    tlbApriDocPrec.Enabled = False
                Else
                    GctlSetVisEnab(tlbApriDocPrec, False)
                End If

                cbTipoDoc.SelectedValue = dttOpens.Rows(i)("tm_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(i)("tm_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(i)("tm_serie").ToString
                edNumDoc.Text = dttOpens.Rows(i)("tm_numdoc").ToString
                ' bDaTastiNavigazione stops tlbApri from disabling these buttons, and the Finally
                ' resets it even if opening fails.
                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Return
            End If

            ColoraCampoAbiCab()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub

End Class
