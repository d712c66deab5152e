' Drives a data-entry form whose rows appear in the grvAvex grid, bound to the AVLAVP table of
' dsAvex, with the data work passed to oCleAvex. KeyDown collects a key sequence that starts with
' H into strTestoEnter and shows it in the window title. On Enter it runs the command or selection
' tied to a matching fixed code; if the second key is anything other than 1, the H is handed back
' to the focused text box instead. The toolbar handlers delete, restore, deliver, zoom, start
' several jobs or change support, and most then reload the grid through Apri. Delete and deliver
' set oCleAvex.bBloccaTimer while they run, and a Finally block always clears it.
Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL

#Region "Dichiarazione variabili"

#End Region

    Public Overridable Sub FRMDBAVEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim bExecute As Boolean = False
        Dim oFocus As Control
        Dim tmFocus As Timer

        Try
            ' An H starts capture mode. If one of the three command buttons has focus, focus moves
            ' to edNote first, so the later keys do not press that button.
            If e.KeyCode = Keys.H Then
                If cmdAggiorna.Focused OrElse _
                   cmdVersa.Focused OrElse _
                   cmdElabora.Focused _
                Then edNote.Focus()
                bInTestoEnter = True
            End If
            ' While capture is on, Enter must end the sequence and not move focus as a tab would.
            ' That is why enter-as-tab is switched off here and back on otherwise.
            If bInTestoEnter Then
                NTSDisableEnterComeTab()
            Else
                NTSEnableEnterComeTab()
            End If
            ' Only the H is buffered so far. Every fixed code continues with 1 (the top-row key
            ' code 49 gives "1" through Chr), so any other key means the user was typing text that
            ' begins with H.
            If strTestoEnter.Length = 1 Then
                If Chr(CInt(e.KeyCode)) <> "1" Then
                    oFocus = NTSFindControlFocused(Me)
                    If Not oFocus Is Nothing Then
                        If oFocus.Enabled And (oFocus.GetType.ToString.IndexOf("NTSTextBox") > -1 Or _
                                               oFocus.GetType.ToString.IndexOf("NTSMemoBox") > -1 _
                                               ) Then
                            Select Case oFocus.Text.ToUpper
                                Case "H"
                                    ' In the Keys enumeration the numeric keypad digits NumPad0 to
                                    ' NumPad9 are codes 96 to 105. For example, NumPad3 is 99, and
                                    ' 99 − 96 appends "3"; any other key is appended through Chr
                                    ' of its code.
                                    Select Case CInt(e.KeyCode)
                                        Case 96 To 105
                                            oFocus.Text &= (CInt(e.KeyCode) - 96).ToString
                                        Case Else
                                            oFocus.Text &= Chr(CInt(e.KeyCode))
                                    End Select
                                ' The suppressed H never reached this box, so it is added back in
                                ' front of the new key, in place of the box's selection (all of its
                                ' text once the box is entered) as typing does.
                                Case Else
                                    CType(oFocus, DevExpress.XtraEditors.TextEdit).SelectedText = "H" & Chr(CInt(e.KeyCode))
                            End Select
                            ' Puts the caret after the restored text so typing continues at the
                            ' end. The cast follows the type-name test above.
                            If oFocus.GetType.ToString.IndexOf("NTSTextBox") > -1 Then
                                CType(oFocus, NTSTextBox).SelectionStart = oFocus.Text.Length
                            Else
                                CType(oFocus, NTSMemoBox).SelectionStart = oFocus.Text.Length
                            End If
                            ' Ends capture, restores the saved title and swallows this key,
                            ' because it has already been written into the box.
                            strTestoEnter = ""
                            Me.Text = strMeText
                            bInTestoEnter = False
                            e.Handled = True
                            e.SuppressKeyPress = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Enter, Escape or Backspace ends capture. Escape and Backspace first empty the
            ' buffer, so no code can match and the key only cancels the sequence.
            If e.KeyData = Keys.Return Or e.KeyData = Keys.Escape Or e.KeyData = Keys.Back Then
                bInTestoEnter = False
                If e.KeyData = Keys.Escape Or e.KeyData = Keys.Back Then strTestoEnter = ""
                ' Each code acts only if its target control is enabled. Command codes clear
                ' edIdRiga. Selection codes put back edIdRiga's previous value, so the scanned
                ' characters typed into it are undone.
                Select Case strTestoEnter
                    Case "H1900 00000100010002"
                        If cmdElabora.Enabled Then cmdElabora_Click(Me, Nothing)
                        edIdRiga.Text = ""
                        bExecute = True
                    Case "H1900 00000100010003"
                        If cmdVersa.Enabled Then cmdVersa_Click(Me, Nothing)
                        edIdRiga.Text = ""
                        bExecute = True
                    Case "H1900 00000100010005"
                        If tlbCancella.Enabled Then tlbCancella_ItemClick(Me, Nothing)
                        edIdRiga.Text = ""
                        bExecute = True
                    Case "H1900 00000100010006"
                        If tlbRipristina.Enabled Then tlbRipristina_ItemClick(Me, Nothing)
                        edIdRiga.Text = ""
                        bExecute = True
                    Case "H1900 00000100010010"
                        If opAzione0.Enabled Then opAzione0.Checked = True
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010011"
                        If opAzione1.Enabled Then opAzione1.Checked = True
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010012"
                        If opAzione2.Enabled Then opAzione2.Checked = True
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                        ' Marks that, after this selection, focus should go to the good-quantity
                        ' field. This applies to this code and the next one only.
                        bFocusQtaBuona = True
                    Case "H1900 00000100010013"
                        If opAzione3.Enabled Then opAzione3.Checked = True
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                        bFocusQtaBuona = True
                    Case "H1900 00000100010020"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "0"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010021"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "1"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010022"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "2"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010023"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "3"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010024"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "4"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010025"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "5"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010026"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "6"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010027"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "7"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010028"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "8"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010029"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "9"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                    Case "H1900 00000100010030"
                        If cbCausSosp.Enabled Then cbCausSosp.SelectedValue = "10"
                        edIdRiga.Text = edIdRiga.OldEditValue.ToString
                        bExecute = True
                End Select
                ' When a code matched, the Enter is swallowed and a 10 ms timer is started.
                ' tmFocus_Tick then runs after this key event has finished, not inside it.
                If bExecute Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    tmFocus = New Timer
                    tmFocus.Interval = 10
                    AddHandler tmFocus.Tick, AddressOf tmFocus_Tick
                    tmFocus.Start()
                End If
                ' Runs on every ending key, matched or not, so a finished sequence always clears
                ' the buffer and restores the title.
                strTestoEnter = ""
                Me.Text = strMeText
            End If
            If bInTestoEnter Then
                ' Letters and top-row digits keep their characters through Chr of the key code,
                ' and Space gives a space. A keypad digit gives a different character here, so a
                ' code typed on the keypad does not match.
                strTestoEnter = strTestoEnter & Chr(CInt(e.KeyCode))
                Me.Text = strTestoEnter
                ' The key reaches the form only when it is the first H, edIdRiga is empty and
                ' enabled, and the previous key was not Shift. Every other captured key is
                ' suppressed, so the rest of a code never lands in a control.
                If edIdRiga.Text = "" And _
                   edIdRiga.Enabled And _
                   oLastChar <> Keys.Shift And _
                   strTestoEnter = "H" _
                Then
                Else
                    e.SuppressKeyPress = True
                End If
            End If
            ' Saved for the next call's Shift check above.
            oLastChar = e.KeyCode
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "Pulsantiera"

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' Save is handled entirely by Esegui.
            Esegui()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' Kept set for the whole deletion so oCleAvex's timer work does not run while rows
            ' change. The Finally block clears it on every exit path, including the early Exit Sub
            ' lines.
            oCleAvex.bBloccaTimer = True
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then Exit Sub
            If grvAvex.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' When delivered rows are being shown, a row with a document number above 0 is
            ' refused.
            If tlbVisVersato.Checked And CLN__STD.NTSCInt(grvAvex.NTSGetCurrentDataRow("lce_numdoc")) > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128841980598103416, "Le righe già versate non possono essere cancellate. Cancellare prima il carico di produzione collegato"))
                Exit Sub
            End If

            ' A row in state "A" is removed from the grid and saved at once, but only after the
            ' concurrency check passes. Any other state goes to oCleAvex.Cancella with the row's
            ' order key fields and progressive number, and then the form resets and reloads.
            If NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_stato")) = "A" Then
                If Not oCleAvex.VerificaConcorrenza(grvAvex.NTSGetCurrentDataRow()) Then Exit Sub
                If Not grvAvex.NTSDeleteRigaCorrente(dcAvex, False, Nothing) Then Exit Sub
                oCleAvex.Salva(True)
                ' After an in-grid delete, the deliver button and toolbar item are disabled when
                ' the table is empty or when AfterDelete returns False.
                If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                    If cmdVersa.Enabled Then
                        cmdVersa.Enabled = False
                        tlbVersa.Enabled = False
                    End If
                Else
                    If oCleAvex.AfterDelete Then
                        If Not cmdVersa.Enabled Then
                            GctlSetVisEnab(cmdVersa, False)
                            GctlSetVisEnab(tlbVersa, False)
                        End If
                    Else
                        If cmdVersa.Enabled Then
                            cmdVersa.Enabled = False
                            tlbVersa.Enabled = False
                        End If
                    End If
                End If
            Else
                oCleAvex.Cancella(NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_ortipo")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_oranno")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_orserie")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_ornum")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_orriga")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_orfase")), _
                                  NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_progr")))
                SetStato(0)
                Apri()
                ' Resets the progressive number so later work does not refer to the cancelled row.
                oCleAvex.lProgr = 0
            End If

            ' With nothing left to show, every entry field goes back to its empty or zero value
            ' and focus returns to the row-id field, ready for the next scan.
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                edIdRiga.Text = ""
                edCodcope.Text = "0"
                lbXx_Codcope.Text = ""
                edQtaBuona.Text = "0"
                edQtaScartata.Text = "0"
                edQtaTotale.Text = "0"
                edNote.Text = ""
                ckASaldo.Checked = False
                lbDescr.Text = ""
                edIdRiga.Focus()
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleAvex.bBloccaTimer = False
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Restores state 0 and moves the cursor to the operator code field.
            SetStato(0)
            edCodcope.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbVersa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVersa.ItemClick
        Try
            ' Also guards calls made from the keyboard or the menu, so delivery follows the
            ' button's enabled state.
            If Not cmdVersa.Enabled Then Exit Sub
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128804591995977030, "Non esistono dati da versare." & vbNewLine & _
                                          "Operazione annullata."))
                cmdVersa.Focus()
                Exit Sub
            End If

            ' The timer is blocked around the delivery and reload. The Finally block clears it as
            ' well if FileVersa or Apri throws.
            oCleAvex.bBloccaTimer = True
            FileVersa(0)
            Apri()
            oCleAvex.bBloccaTimer = False

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleAvex.bBloccaTimer = False
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim oCleCldp As New CLE__CLDP()
        Dim frmTemp As FRMDBTTA1 = Nothing
        Dim strTemp As String
        Dim oClePatb As CLE__PATB

        Try
            ' The modal dialog is created on every call, even when only the grid zoom runs, so the
            ' Finally block disposes it on every path.
            frmTemp = CType(NTSNewFormModal("FRMDBTTA1"), FRMDBTTA1)
            oClePatb = New CLE__PATB
            Dim strAppoggioStr As String = ""
            Dim dAppoggio As Object = Nothing

            If edIdRiga.Focused Then

                ' The dialog reads the allowed centres from strCentriAbil, so it is loaded from
                ' the full list before InitEntity passes it oCleAvex.
                oCleAvex.strCentriAbil = oCleAvex.strElencoCentri

                frmTemp.Init(oMenu, oCleCldp, Me.DittaCorrente, Nothing)
                frmTemp.InitEntity(oCleAvex)

                frmTemp.ShowDialog()
                ' An empty barcode means the dialog closed without a selection, and edIdRiga is
                ' left unchanged.
                If oCleAvex.strBarcode <> "" Then
                    If oCleAvex.bIdro Then
                        strTemp = oCleAvex.strBarcode

                        ' The barcode is cut by fixed positions: characters 1, 2–5, 6, 7–12,
                        ' 13–16, 17–20 and 22–24 become seven parts joined by dots. Character 21
                        ' is skipped, and the last four parts go through NTSCInt.
                        edIdRiga.Text = Strings.Left(strTemp, 1) & "." & _
                                        Mid(strTemp, 2, 4) & "." & _
                                        Mid(strTemp, 6, 1) & "." & _
                                        NTSCInt(Mid(strTemp, 7, 6)) & "." & _
                                        NTSCInt(Mid(strTemp, 13, 4)) & "." & _
                                        NTSCInt(Mid(strTemp, 17, 4)) & "." & _
                                        NTSCInt(Mid(strTemp, 22, 3))
                    Else
                        ' Outside the bIdro layout the last four characters are dropped, so a
                        ' 14-character barcode fills edIdRiga with its first 10.
                        edIdRiga.Text = Strings.Left(oCleAvex.strBarcode, Len(oCleAvex.strBarcode) - 4)
                    End If

                End If
            Else
                If grvAvex.FocusedColumn.Name = "lce_subcommeca" Then
                    ' A sub-job can only be chosen once the row has a job number other than 0.
                    If NTSCInt(NTSCStr(grvAvex.NTSGetCurrentDataRow("lce_commeca"))) = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128806500999665881, "Indicare la commessa prima di passare alla selezione di una sottocommessa."))
                        Exit Sub
                    End If
                    Me.SetFastZoom(NTSCStr(CType(grvAvex, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue), oClePatb)
                    ' Seeds the zoom with the cell's current editing value. After ZoomStrIn, a
                    ' changed strIn is written back into the focused cell; an unchanged one leaves
                    ' the cell alone.
                    NTSZOOM.strIn = NTSCStr(CType(grvAvex, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)

                    oClePatb.lCommessa = NTSCInt(CType(grvAvex, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)
                    NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oClePatb)
                    If NTSZOOM.strIn <> NTSCStr(CType(grvAvex, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue) Then
                        grvAvex.SetFocusedValue(NTSZOOM.strIn)
                    End If
                Else
                    ' Every other column or control uses the standard zoom.
                    NTSCallStandardZoom()
                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not frmTemp Is Nothing Then frmTemp.Dispose()
            frmTemp = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbAvvioMultiplo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAvvioMultiplo.ItemClick
        Try
            AvviaLavorazioniMultiple()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCambiaSupporto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambiaSupporto.ItemClick
        Try
            If grvAvex.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' Passes the current row and the operator code as typed. The grid reloads and a
            ' confirmation shows only when CambiaSupporto returns True.
            If oCleAvex.CambiaSupporto( _
                                       grvAvex.NTSGetCurrentDataRow(), _
                                       edCodcope.Text _
                                      ) Then
                Apri()
                oApp.MsgBoxInfo(oApp.Tr(Me, 128835706534537275, "Operazione completata"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

End Class
