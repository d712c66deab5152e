' Runs the document form's load, first activation, closing and key handling, plus the formatting
' of the body's availability fields. Load hides every grid column not in a fixed list, builds an
' empty dataset of TESTA, TESTAC and CORPO tables bound to the form's binding sources, and
' restores sort order and toolbar checks from settings. First activation restores the last
' document type, year and series, then reads the call parameters to create a new document or open
' an existing one. Closing saves or restores the open document, writes back the settings that load
' and activation read, and releases the document lock. KeyDown throttles the F8 shortcut under key
' auto-repeat and handles Shift+Q on the price column.
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Custom Code "

    ''' <summary>
    ''' Applies the same quantity format string from oCleBoll to all four availability editors, each
    ''' with its own translated caption.
    ''' </summary>
    Public Overridable Sub FormatQtaEsistCorpo()
        Try
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"),
               oCleBoll.strFormatQtaEsistCorpo)
            edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"),
                oCleBoll.strFormatQtaEsistCorpo)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"),
                oCleBoll.strFormatQtaEsistCorpo)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"),
                oCleBoll.strFormatQtaEsistCorpo)
        Catch ex As Exception
            ' Errors go to GestError and are not rethrown, so a failure here leaves any later
            ' editors unformatted without stopping the caller.
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Generated Code "

#Region " Load "

    Public Overridable Sub FRMVEBOLL_T_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Me.Modal Then Me.MinimizeBox = False

            ' Runs before the preload check, so the grid shows only the listed columns even in
            ' preload; every other column is hidden.
            For Each oCol As NTSGridColumn In grvRighe.Columns
                Select Case oCol.Name
                    Case "ec_riga", "ec_codart", "ec_descr", "ec_unmis", "ec_colli", "ec_ump", "ec_quant", "ec_prezzo",
                         "ec_scont1", "ec_scont2", "ec_stasino", "ec_valore", "ec_note", "ec_oranno", "ec_orserie",
                         "ec_ornum", "ec_orriga", "ec_salcon", "ec_npanno", "ec_npserie", "ec_npnum", "ec_npriga", "ec_npsalcon"
                    Case Else
                        oCol.Visible = False
                End Select
            Next

            ' In preload only the column visibility above is applied; data binding, settings and
            ' toolbar state are left for a later load.
            If bPreload Then Exit Sub

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            CaricaCombo()
            oCleBoll.LeggePevePeac()
            InitControls()
            tsBoll.SelectedTabPageIndex = 0

            ' The three tables start empty and are bound by name, so code that later fills TESTA,
            ' TESTAC and CORPO shows up in the bound controls.
            NTSFormClearDataBinding(Me)
            dsBoll = New DataSet
            dsBoll.Tables.Add("TESTA")
            dsBoll.Tables.Add("TESTAC")
            dsBoll.Tables.Add("CORPO")
            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            dsBoll.AcceptChanges()
            dcBollRighe.DataSource = dsBoll.Tables("CORPO")

            SetStato(0, False)

            ' A stored "1" sorts rows by article code and "2" by description; "0", the default, or
            ' any other value sorts by row number. Each handler is called directly with Nothing so
            ' the order applies as if the button had been clicked.
            Dim strOrdinaModo As String = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0")
            Select Case strOrdinaModo
                Case "1"
                    tlbOrdinaRigheCodiceArticolo.Down = True
                    tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
                Case "2"
                    tlbOrdinaRigheDescrizione.Down = True
                    tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
                Case Else
                    tlbOrdinaRigheRiga.Down = True
                    tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
            End Select

            edEt_datapag.Enabled = False

            ' Closing stores these flags as "-1" or "0", which CBool reads back as True and False;
            ' a non-numeric value would throw and skip the rest of Load.
            tlbStampaEtichetteFinale.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "ReportStampaEtiFin", "0", " ", "0"))
            tlbRiapriDopoSalva.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "RiapriDopoSalva", "0", " ", "0"))
            tlbSalvanuovo.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "Salvanuovo", "0", " ", "0"))

            ' Only bit 4 of the module mask is tested: a mask of 6 (binary 110) sets bModSupRme, a
            ' mask of 3 (binary 011) does not.
            oCleBoll.bModSupRme = (oCleBoll.ModuliSupDittaDitt(DittaCorrente) And 4) <> 0
            If Not oCleBoll.bModSupRme Then
                tlbSiub.Visible = False
                ' Clearing the shortcut as well as hiding the button keeps the hidden command from
                ' being reached from the keyboard.
                tlbSiub.ItemShortcut = Nothing
                tlbGiub.Visible = False
                tlbGiub.ItemShortcut = Nothing
            End If

            GctlTipoDoc = ""
            GctlSetRoules()

            ' Invokes the click handler with the checked state just restored, as if the user had
            ' clicked it.
            tlbSalvanuovo_ItemClick(tlbSalvanuovo, Nothing)
            xx_sel.Visible = True

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
#End Region

#Region " ActivatedFirst_Trace "

    Public Overridable Sub FRMVEBOLL_T_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' When LeggiDatiDitta fails, nothing below runs; the Finally block still restores the
            ' cursor.
            If Not LeggiDatiDitta() Then Exit Sub

            cbTipoDoc.SelectedValue = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastTipoDoc", " ", " ", "A")
            ' A stored type code that is not among the combo's values leaves SelectedIndex at -1,
            ' so the first item is chosen instead.
            If cbTipoDoc.SelectedIndex = -1 Then cbTipoDoc.SelectedIndex = 0
            edAnnoDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastAnnoDoc", DateTime.Now.Year.ToString, " ", DateTime.Now.Year.ToString)
            ' PadLeft(1) guarantees at least one character, so an empty stored series becomes a
            ' single space.
            edSerieDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNVEBOLL", "Recent", ".", "LastSerieDoc", " ", " ", " ").PadLeft(1)

            ' Called explicitly so the type-change logic runs for the restored type before any
            ' call parameters are applied.
            cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)

            If Not oCallParams Is Nothing Then 
                If oCallParams.strParam <> "" Then
                    ' Field 0 selects the mode and later fields are read by position; a string
                    ' with too few fields throws an index error that the Catch below handles.
                    ' NUOV, for example, needs nine fields because it reads index 8.
                    Dim astrCmd() As String = oCallParams.strParam.Split(";"c)
                    Select Case astrCmd(0)
                        'modalità BNVEBOLL:NUOV;<tipork>;<serie>;<conto>;<tipobf>;<iva>;<scon>;<codpag>;<riffat>
                        Case "NUOV"
                            If tlbNuovo.Visible And tlbNuovo.Enabled Then
                                ' A type of "U" is looked up and selected as "T"; if the code is
                                ' not among the combo's rows, the parameters are ignored.
                                If cbTipoDoc.DataSource.Select("cod = '" & IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString & "'").Length = 0 Then _
                                    Exit Sub
                                cbTipoDoc.SelectedValue = IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                    Exit Sub
                                End If

                                edSerieDoc.Text = astrCmd(2)
                                tlbNuovo_ItemClick(tlbNuovo, Nothing)
                                ' If creating the new document produced no header row in dttET,
                                ' the remaining fields are not filled.
                                If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub

                                ' Account, transport type, payment code and reference come from
                                ' fields 3, 4, 7 and 8; the numeric ones go through NTSCInt before
                                ' display.
                                edEt_conto.Text = NTSCInt(astrCmd(3)).ToString
                                edEt_tipobf.Text = NTSCInt(astrCmd(4)).ToString
                                edEt_codpaga.Text = NTSCInt(astrCmd(7)).ToString
                                edEt_riferim.Text = astrCmd(8)
                                oApp.MsgBoxErr("Messaggio per programmatore: caricare/proporre righe documento da motrans ...")
                            End If

                            'modalità BNVEBOLL:NUOD;<tipork>;<anno>;<conto>[;<riffat>]
                        Case "NUOD"
                            If tlbNuovo.Visible And tlbNuovo.Enabled Then
                                If cbTipoDoc.DataSource.Select("cod = '" & IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString & "'").Length = 0 Then _
                                    Exit Sub
                                cbTipoDoc.SelectedValue = IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                    Exit Sub
                                End If
                                edAnnoDoc.Text = NTSCInt(astrCmd(2)).ToString
                                tlbNuovo_ItemClick(tlbNuovo, Nothing)
                                If oCleBoll.dttET.Rows.Count = 0 Then Exit Sub

                                ' In preload the field is set to "0" before the account is
                                ' assigned.
                                If bPreload Then edEt_caustra.Text = "0"
                                edEt_conto.NTSTextDB = NTSCInt(astrCmd(3)).ToString
                            End If

                            'modalità BNVEBOLL:<cmd>;<tipodoc>;<anno>;<serie>;<numero>
                        Case Else
                            ' Any other command opens an existing document by type, year, series
                            ' and number, provided the Open button is visible and enabled.
                            If tlbApri.Visible And tlbApri.Enabled Then
                                If cbTipoDoc.DataSource.Select("cod = '" & IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString & "'").Length = 0 Then _
                                    Exit Sub
                                cbTipoDoc.SelectedValue = IIf(astrCmd(1) = "U", "T", astrCmd(1)).ToString
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                    Exit Sub
                                End If

                                edAnnoDoc.Text = NTSCInt(astrCmd(2)).ToString
                                edSerieDoc.Text = astrCmd(3)
                                edNumDoc.Text = NTSCInt(astrCmd(4)).ToString
                                tlbApri_ItemClick(tlbApri, Nothing)
                            End If
                    End Select

                ElseIf oCallParams.dPar1 <> 0 Then
                    ' Checked only when strParam is empty; a non-zero dPar1 is stored as the
                    ' proposed account instead of opening anything.
                    lContoProposto = NTSCInt(oCallParams.dPar1)

                ElseIf Not oCallParams.ctlPar1 Is Nothing Then
                    ' The caller's table of documents is taken as dttOpens, and bNoResetDttOpens
                    ' is raised so this list is kept.
                    bNoResetDttOpens = True
                    dttOpens = CType(CObj(oCallParams.ctlPar1), DataTable)

                    ' strPar5 holds type;year;series;number, compared as strings with each row's
                    ' values; for example a number field of "15" matches a tm_numdoc of 15 through
                    ' ToString.
                    Dim astrDatiDoc() As String = oCallParams.strPar5.Split(";"c)
                    Dim bTrovato As Boolean = False
                    For i As Integer = 0 To dttOpens.Rows.Count - 1
                        If astrDatiDoc(0) = dttOpens.Rows(i).Item("tm_tipork").ToString And
                            astrDatiDoc(1) = dttOpens.Rows(i).Item("tm_anno").ToString And
                            astrDatiDoc(2) = dttOpens.Rows(i).Item("tm_serie").ToString And
                            astrDatiDoc(3) = dttOpens.Rows(i).Item("tm_numdoc").ToString Then

                            cbTipoDoc.SelectedValue = dttOpens.Rows(i).Item("tm_tipork").ToString
                            edAnnoDoc.Text = dttOpens.Rows(i).Item("tm_anno").ToString
                            edSerieDoc.Text = dttOpens.Rows(i).Item("tm_serie").ToString
                            edNumDoc.Text = dttOpens.Rows(i).Item("tm_numdoc").ToString
                            tlbApri_ItemClick(tlbApri, Nothing)
                            bTrovato = True
                            Exit For
                        End If
                    Next
                    ' With no match, the first listed document is opened; an empty table would
                    ' throw on Rows(0) and end in the Catch.
                    If Not bTrovato Then
                        cbTipoDoc.SelectedValue = dttOpens.Rows(0).Item("tm_tipork").ToString
                        edAnnoDoc.Text = dttOpens.Rows(0).Item("tm_anno").ToString
                        edSerieDoc.Text = dttOpens.Rows(0).Item("tm_serie").ToString
                        edNumDoc.Text = dttOpens.Rows(0).Item("tm_numdoc").ToString
                        tlbApri_ItemClick(tlbApri, Nothing)
                    End If

                End If
            End If

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub



    Public Overridable Sub FRMVEBOLL_T_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Sort mode is saved first, so it is kept even if the close is cancelled below.
            oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "RecordOrdinaModo", NTSCStr(oCleBoll.nOrdrig), " ", "NS.", "...", "...")

            If tsBoll.Visible Then
                If tlbSalva.Enabled Then
                    ' An editable document is saved and otherwise restored; if either step returns
                    ' False the close is cancelled and the lock, handlers and settings below are
                    ' left untouched.
                    If Not Salva(-1, True) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    If Not RipristinaDocumento() Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' With the year at "1900", neither the last document keys nor the toolbar flags are
            ' written.
            If edAnnoDoc.Text <> "1900" Then
                oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastTipoDoc", cbTipoDoc.SelectedValue.ToString, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastAnnoDoc", edAnnoDoc.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastSerieDoc", edSerieDoc.Text, " ", "NS.", "...", "...")

                ' Checks are stored as "-1" or "0" so that Load's CBool reads them back correctly.
                oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "ReportStampaEtiFin", NTSCStr(IIf(tlbStampaEtichetteFinale.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
                oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "Salvanuovo", NTSCStr(IIf(tlbSalvanuovo.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
                oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", "RiapriDopoSalva", NTSCStr(IIf(tlbRiapriDopoSalva.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
            End If

            If oCleBoll.bModPM Then
                oMenu.ResetTblInstId("TTPROESEC", False, oCleBoll.lIIttproesebappo)
                oMenu.ResetTblInstId("TTTASKS", False, oCleBoll.lIItttasks)
            End If

            ' Handlers are removed and the document lock is released only on a close that is not
            ' cancelled.
            oCleBoll.RemoveHandlerEntity()
            oCleBoll.DocumentLockRemove()

            ' The production load runs last, after the lock on this document has been released.
            If bCreaCarProd Then
                CreaCaricoProduzione()
            End If


        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " KeyDown "

    Public Overridable Sub FRMVEBOLL_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Verifica quanto tempo è passato dall'ultima pressione di un tasto:
            ' Se troppo poco, c'è l'auto-repeat e si devono disattivare gli shortcut
            If NTSCDec(DateTime.Now.Subtract(Me.dtLastCellKeyPress).TotalMilliseconds) < 50 Then
                Me.tlbRipristina.ItemShortcut = Nothing
            Else
                Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.F8)
            End If

            dtLastCellKeyPress = DateTime.Now

            ' Needs Shift+Q with no Alt or Ctrl, a current row, and focus on an enabled price
            ' column.
            If e.KeyCode = Keys.Q And e.Shift And Not e.Alt And Not e.Control And Not grvRighe.NTSGetCurrentDataRow Is Nothing _
                And grvRighe.FocusedColumn.Name = "ec_prezzo" And ec_prezzo.Enabled Then
                ' Handled is set whatever ScorporaPrezzo returns; only on True is the key press
                ' suppressed and focus moved to the next column, so on False the keystroke still
                ' reaches the cell.
                e.Handled = True
                If oCleBoll.ScorporaPrezzo(grvRighe.NTSGetCurrentDataRow) Then
                    e.SuppressKeyPress = True
                    grvRighe.NTSMoveNextColunn()
                End If
            End If

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

#End Region

End Class
