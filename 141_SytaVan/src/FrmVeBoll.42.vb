' Loads a document, chosen by type, year, series and number, into dsBoll and rebinds the header
' sources and the row grid to it. It then shows, hides or locks toolbar buttons and fields from
' the flags that oCleBoll sets while loading. It also lets the user detach the current row from
' its production commitment reference, opens the account lookup zoom, and locks or unlocks the
' account and destination fields. State is shared through oCleBoll, dsBoll, dttOpens and
' bInLoadDoc, and Apri only rebinds controls after ApriDoc has filled dsBoll.
Imports System.Data.sqlclient
Imports System.Math
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid
Imports SytaVan.CLE__CLDP

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL


#Region " Dichiarazioni "
#End Region

    ''' <summary>
    ''' Blanks the five ec_ipcl fields of the focused row only if every check passes: a nonzero
    ''' ec_ipclanno, a nonzero causale found in TABCAUM with a nonzero tb_causec, a warehouse row
    ''' whose tb_gestipcl is not "N", and a Yes to the confirmation. Only the missing reference
    ''' shows a message; every other failed check exits silently.
    ''' </summary>
    Public Overridable Sub tlbIpclLiberaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIpclLiberaRiga.ItemClick
        Dim lCausale As Integer = 0
        Dim oDttCausali As New DataTable
        Dim StrCampoMagaz As String = "ec_magaz"
        Try
            ValidaLastControl()
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' A zero ec_ipclanno marks a row with no link, which is the state this handler leaves
            ' behind, so a second call on the same row stops here.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ipclanno")) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132433510073949092, "Posizionarsi su una riga referenziata ad un impegno di produzione."))
                Exit Sub
            End If
            'inizio fix 11.0.127
            lCausale = NTSCInt((grvRighe.NTSGetCurrentDataRow("ec_causale")))
            ' ValCodiceDb fills oDttCausali. AndAlso short-circuits, so Rows(0) is read only when
            ' the lookup succeeded and returned at least one row. A zero causale, or one not
            ' found, ends the handler without a message.
            If lCausale <> 0 AndAlso oMenu.ValCodiceDb(CLN__STD.NTSCStr(lCausale), DittaCorrente, "TABCAUM", "N", "", oDttCausali, "", "", "") AndAlso oDttCausali.Rows.Count <> 0 Then
                If NTSCInt(oDttCausali.Rows(0).Item("tb_causec")) = 0 Then Exit Sub
            Else
                Exit Sub
            End If
            Dim StrTipork As String = NTSCStr((grvRighe.NTSGetCurrentDataRow("ec_tipork")))
            ' The warehouse column depends on the row type and the causale's tb_esist. For type
            ' "B", a value of -1 switches to ec_magaz2. For any other type, a value of 1 switches.
            ' Example: type "B" with tb_esist -1 reads ec_magaz2, while type "T" with tb_esist -1
            ' keeps ec_magaz.
            If StrTipork = "B" Then
                If NTSCInt(oDttCausali.Rows(0).Item("tb_esist")) = -1 Then 'carico
                    StrCampoMagaz = "ec_magaz2"
                End If
                Dim drR As DataRow = oCleBoll.GetTabmagaRow(CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow(StrCampoMagaz)))
                If drR Is Nothing Then Exit Sub
                ' A warehouse with tb_gestipcl "N", or no warehouse row at all, leaves the link
                ' untouched.
                If CLN__STD.NTSCStr(drR("tb_gestipcl")) = "N" Then Exit Sub
            Else
                If NTSCInt(oDttCausali.Rows(0).Item("tb_esist")) = 1 Then
                    StrCampoMagaz = "ec_magaz2"
                End If
                Dim drR As DataRow = oCleBoll.GetTabmagaRow(CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow(StrCampoMagaz)))
                If drR Is Nothing Then Exit Sub
                If CLN__STD.NTSCStr(drR("tb_gestipcl")) = "N" Then Exit Sub
            End If
            'fine fix 11.0.127
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132433510550340538, "Confermi di liberare la riga corrente dal" & vbCrLf & "collegamento con l'impegno di produzione?")) = DialogResult.No Then Exit Sub

            ' Type and series go back to a single space and the numeric parts to 0, so ec_ipclanno
            ' = 0 again matches the unlinked test above.
            With grvRighe.NTSGetCurrentDataRow()
                .Item("ec_ipcltipo") = " "
                .Item("ec_ipclanno") = 0
                .Item("ec_ipclserie") = " "
                .Item("ec_ipclnum") = 0
                .Item("ec_ipclriga") = 0
            End With

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Always marks the zoom as handled, then picks ZOOMANAGRAC or ZOOMANAGRAF. With account rows
    ''' loaded, an_tipo "C" selects the first one. With none loaded, the choice follows bDocEmesso.
    ''' </summary>
    Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs) Handles edEt_conto.NTSZoomGest
        Dim oZoom As New CLE__CZOO
        Dim bCancella As Boolean = True
        ' A bare Control serves only to pass the current account text into OpenChildGest.
        Dim ctlPadre As New Control
        Try
            ValidaLastControl()
            e.ZoomHandled = True
            ' An OPEN event with no loaded account does nothing. Otherwise OPEN passes bCancella
            ' as False, while other events keep it True.
            If e.TipoEvento = "OPEN" Then
                If oCleBoll.dttEt_conto.Rows.Count = 0 Then Exit Sub
                bCancella = False
            End If
            ctlPadre.Text = edEt_conto.Text
            If oCleBoll.dttEt_conto.Rows.Count = 0 Then
                If oCleBoll.bDocEmesso Then
                    NTSZOOM.OpenChildGest(ctlPadre, "ZOOMANAGRAC", DittaCorrente, bCancella, Nothing)     'TAB ANAG
                Else
                    NTSZOOM.OpenChildGest(ctlPadre, "ZOOMANAGRAF", DittaCorrente, bCancella, Nothing)     'TAB ANAG
                End If
            Else
                If oCleBoll.dttEt_conto.Rows(0).Item("an_tipo").ToString = "C" Then
                    NTSZOOM.OpenChildGest(ctlPadre, "ZOOMANAGRAC", DittaCorrente, bCancella, Nothing)     'TAB ANAG
                Else
                    NTSZOOM.OpenChildGest(ctlPadre, "ZOOMANAGRAF", DittaCorrente, bCancella, Nothing)     'TAB ANAG
                End If
            End If
            edEt_conto.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the document keyed by the type, year, series and number fields. It saves the current
    ''' one first, checks the user's series restriction, maintains prev/next navigation, then loads,
    ''' binds and sets the edit state of buttons and fields from oCleBoll flags.
    ''' </summary>
    Public Overridable Sub Apri()
        Dim strSoloSerie As String = "" ' risorsa NTSMenu per abilitazione utente per solo serie documento
        Dim strSoloCausali As String = ""
        Dim strCausali() As String = Nothing
        Dim lCausale As Integer = 0
        Dim nMagaz As String = ""
        Dim oDttCausali As New DataTable
        Dim strResto As String = "" ' risorsa NTSMenu per accedere a quelle successive (per prendere causali, magazzini ecc...) 20/06/2011
        Try
            ' A False from Salva aborts the opening, so the current document's changes are dealt
            ' with before dsBoll is replaced.
            If Salva(-1, False) = False Then
                Exit Sub
            End If
            '2.0.42
            edSerieDoc.Text = edSerieDoc.Text.ToUpper
            ' An empty series becomes a single space with the handler detached, so this
            ' normalisation does not fire edAlfdoc_ValidatedAndChanged.
            If edSerieDoc.Text = "" Then
                RemoveHandler edSerieDoc.ValidatedAndChanged, AddressOf edAlfdoc_ValidatedAndChanged
                edSerieDoc.Text = " "
                AddHandler edSerieDoc.ValidatedAndChanged, AddressOf edAlfdoc_ValidatedAndChanged
            End If
            ValidaLastControl()
            'Effettuo un controllo sulla serie documento indicata, se stato abilitato a gestire solo
            'un determinato tipo di documento
            strSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")


            ' An empty setting is turned into a space to match the normalised series, while "?"
            ' means no restriction. Example: setting "a" and series "B" gives the message and
            ' exit.
            If strSoloSerie = "" Then
                strSoloSerie = " "
            End If
            If strSoloSerie <> "?" And strSoloSerie.ToUpper <> edSerieDoc.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115093254000, "L'utente è abilitato a modificare solo documenti di serie '|" & strSoloSerie.ToUpper & "|'"))
                Exit Sub
            End If
            If NTSCInt(edNumDoc.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115312500, "Prima di aprire un nuovo documento è necessario indicare il numero del documento"))
                Exit Sub
            End If

            ' dttOpens is the list used by the prev/next buttons. If the requested key is not in
            ' it, the list is cleared. If it has several rows, the buttons show, with Prec
            ' disabled when the key is the first row and Succ disabled when it is the last.
            ' Example: three rows with the key in row 0 disables Prec and enables Succ.
            If dttOpens.Rows.Count > 0 Then
                If dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & _
                                   " AND tm_anno = " & NTSCInt(edAnnoDoc.Text).ToString & _
                                   " AND tm_serie = " & CStrSQL(edSerieDoc.Text) & _
                                   " AND tm_numdoc = " & NTSCInt(edNumDoc.Text).ToString).Length = 0 Then
                    dttOpens.Clear()
                Else
                    If dttOpens.Rows.Count > 1 Then
                        GctlSetVisible(tlbApriDocPrec)
                        GctlSetVisible(tlbApriDocSucc)
                        'Primo Doc..
                        With dttOpens.Rows(0)
                            If NTSCStr(.Item("tm_tipork")) = cbTipoDoc.SelectedValue AndAlso NTSCInt(.Item("tm_anno")) = edAnnoDoc.TextInt AndAlso NTSCStr(.Item("tm_serie")) = edSerieDoc.Text AndAlso NTSCInt(.Item("tm_numdoc")) = edNumDoc.TextInt Then
                                tlbApriDocPrec.Enabled = False
                            Else
                                GctlSetEnable(tlbApriDocPrec)
                            End If
                        End With
                        'ultimo documento
                        With dttOpens.Rows(dttOpens.Rows.Count - 1)
                            If NTSCStr(.Item("tm_tipork")) = cbTipoDoc.SelectedValue AndAlso NTSCInt(.Item("tm_anno")) = edAnnoDoc.TextInt AndAlso NTSCStr(.Item("tm_serie")) = edSerieDoc.Text AndAlso NTSCInt(.Item("tm_numdoc")) = edNumDoc.TextInt Then
                                tlbApriDocSucc.Enabled = False
                            Else
                                GctlSetEnable(tlbApriDocSucc)
                            End If
                        End With
                    End If
                End If
            End If

            ' bInLoadDoc stays True during loading and is reset on the exits below and in the
            ' Catch.
            Cursor = Cursors.WaitCursor
            bInLoadDoc = True
            NTSFormClearDataBinding(Me)
            If oCleBoll.ApriDoc(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsBoll) = False Then
                bInLoadDoc = False
                Exit Sub
            End If
            ' For an existing, non-duplicated document, the layout is forced to 8 when
            ' bInterfacciaNoIntestazione is set. Otherwise the last layout saved under RECENT for
            ' this document type is restored, defaulting to "0".
            If Not oCleBoll.bNew AndAlso Not oCleBoll.bInDuplicadoc Then
                If oCleBoll.bInterfacciaNoIntestazione Then
                    If liLayout.SelectedValue IsNot Nothing AndAlso Not NTSCInt(liLayout.SelectedValue) = 8 Then
                        liLayout.SelectedValue = 8
                    End If
                Else
                    liLayout.SelectedValue = NTSCStr(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RECENT", ".", "liLayout_SelectedValue", "0", NTSCStr(cbTipoDoc.SelectedValue), "0"))
                End If
            End If
            ' AcceptChanges runs before the empty check, so a loaded header starts with no pending
            ' changes.
            dsBoll.Tables("TESTA").AcceptChanges()
            If dsBoll.Tables("TESTA").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115468750, "Non è stato trovato nessun documento con le caratteristiche richieste"))
                bInLoadDoc = False
                Exit Sub
            End If
            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBoll.MoveFirst()

            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            dcBollc.MoveFirst()

            NumeroPost()
            BindControls()
            'inizio 11.0.69
            edEt_totColliPicking.Text = oMenu.GetSettingBus("BSRMPICK", "", ".", "totColliPicking", strResto, " ", "")
            'fine11.0.69
            If Not dcBollRighe Is Nothing Then dcBollRighe = Nothing
            dcBollRighe = New BindingSource
            dcBollRighe.DataSource = dsBoll.Tables("CORPO")

            grRighe.DataSource = dcBollRighe
            If oApp.oGvar.bModelliDoc Then
                ceModd.strModelloCodice = NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_modellidoc"))
            End If
            If oCleBoll.bRipristinaDocumento Then
                Ripristina()
                Exit Sub
            End If
            SetUnboundFiled(0)
            SetStato(1, False)
            ' Read-only and CRM-without-rights cases hide Save and Delete and set
            ' bDocNonModificabile, which AbilitaDatiCritici later checks before enabling anything.
            If (oCleBoll.bDocNonModificabile) OrElse _
               (oCleBoll.bModuloCRM AndAlso oCleBoll.bIsCRMUser AndAlso Not oCleBoll.bAccmod) Then
                tlbSalva.Visible = False  'inizio 6.0.285
                tlbCancella.Visible = False
                oCleBoll.bDocNonModificabile = True
            ElseIf oCleBoll.bInterfacciaNoIntestazione Then
                GctlSetVisible(tlbSalva)
            End If
            ' With the Icy module and a master or slave company, et_iystato "T" disables both Save
            ' and Delete, and "R" disables only Save.
            If oCleBoll.bModIcy And (oCleBoll.bIsDittaMaster Or oCleBoll.bIsDittaSlave) And oCleBoll.dttET.Rows(0).Item("et_iystato").ToString = "T" Then
                tlbSalva.Enabled = False  'fine 6.0.285
                tlbCancella.Enabled = False
            End If
            If oCleBoll.bModIcy And (oCleBoll.bIsDittaMaster Or oCleBoll.bIsDittaSlave) And oCleBoll.dttET.Rows(0).Item("et_iystato").ToString = "R" Then
                tlbSalva.Enabled = False
            End If
            If oCleBoll.bNuovoDocDaPrec = False Then
                tlbNuovoDocDaPrec.Visible = False
            End If
            If oCleBoll.dttET.Rows(0).Item("et_flprov").ToString <> "N" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128655248081093750, "Attenzione! Sono già state estratte le provvigioni agli agenti per il documento aperto."), True)
            End If
            SettaCampiValuta()
            ' Once the document has rows, scorpo and currency can no longer change. Without rows,
            ' currency is still locked for type "T" when bModPM is set.
            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                ckEt_scorpo.Enabled = False
                edEt_valuta.Enabled = False
            Else
                If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    edEt_valuta.Enabled = False
                End If
            End If
            ' The checkbox handler is called directly with Nothing arguments to apply the loaded
            ' scorpo state.
            ckEt_scorpo_CheckedChanged(Me, Nothing)
            ' Loading ends before totals are computed, and the bindings are cleared and rebuilt so
            ' the controls show the recalculated values.
            bInLoadDoc = False
            NTSFormClearDataBinding(Me)
            oCleBoll.CalcolaTotali()
            BindControls()
            If oCleBoll.bCarProdInAvlavp And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And oCleBoll.bSbloccaQtaTempiCarProd = False Then
                ec_colli.Enabled = False
                ec_quant.Enabled = False
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_colli, False)
                GctlSetVisEnab(ec_quant, False)
                GctlSetVisEnab(ec_unmis, False)
            End If
            MostraNoteApertura()
            ckEt_proforma.Enabled = False
            ' This disables the combo when the value is "T", "E" or "P". Example: "T" makes the
            ' inner AndAlso False, so Not gives True. "X" leaves it enabled.
            If Not (cbEt_vistato.SelectedValue <> "T" AndAlso cbEt_vistato.SelectedValue <> "E") OrElse cbEt_vistato.SelectedValue = "P" Then
                cbEt_vistato.Enabled = False
            End If
            ' SetBlocchiRetail(True) runs only when the navigation list has rows, and
            ' SetBlocchiRetail(False) always follows it.
            If (oCleBoll.bModGPV OrElse (oCleBoll.lModuliSupDittaDitt And 128) <> 0) Then
                If dttOpens.Rows.Count > 0 Then SetBlocchiRetail(True)
                SetBlocchiRetail(False)
            End If
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
            ' The focused-row handler is invoked with Nothing arguments so the row-dependent state
            ' matches the column just focused.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            ' The change flag is reset after all setup, so the form's own assignments during
            ' loading do not count as user edits.
            oCleBoll.SetHasChangesET = False
            ColoraCampoAbiCab()
            ColoraCampiIVA()
            ' lNumRigQualit counts rows with ec_flcom 'S' and ec_flelab 'N' as they stand right
            ' after loading.
            lNumRigQualit = oCleBoll.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length
            ReimpostaDatiChiaveDocumentoSeAZero()
            ' The down-payment check runs only for existing documents whose Save or Delete is
            ' still visible, and it hides both when the document was evaded elsewhere.
            If oCleBoll.bNew = False AndAlso (tlbSalva.Visible OrElse tlbCancella.Visible) Then
                If oCleBoll.DocumentoDiAccontoEvaso Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 133076194048471839, "Attenzione!" & vbCrLf & _
                                            "Il documento di acconto selezionato è stato evaso da altro documento." & vbCrLf & _
                                            "Non sarà possibile modificare/cancellare il documento."), False)
                    tlbSalva.Visible = False
                    tlbCancella.Visible = False
                End If
            End If
        Catch ex As Exception
            ' bInLoadDoc is reset here too, so an exception does not leave the form in loading
            ' mode.
            bInLoadDoc = False
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the document is neither invoiced nor evaded, or when
    ''' bNonBloccareContiDestDocEvasi overrides that. After an exception it falls through and
    ''' returns False.
    ''' </summary>
    Public Overridable Function bContiDesDocModificabili() As Boolean
        Try
            Return Not (ckEt_flfatt.Checked OrElse ckEt_flevas.Checked) OrElse oCleBoll.bNonBloccareContiDestDocEvasi
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Only ever disables the five account and destination fields. Re-enabling them is left to
    ''' AbilitaDatiCritici.
    ''' </summary>
    Public Overridable Sub BloccaDatiCritici()
        Try
            Dim bContiModificabili As Boolean
            bContiModificabili = bContiDesDocModificabili()
            If bContiModificabili = False Then
                edEt_conto.Enabled = bContiModificabili
                edEt_contodest.Enabled = bContiModificabili
                edEt_coddest.Enabled = bContiModificabili
                edEt_coddest2.Enabled = bContiModificabili
                edEt_contfatt.Enabled = bContiModificabili
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AbilitaDatiCritici()
        Try
            ' Documents marked unmodifiable, including those marked in Apri, keep these fields
            ' locked.
            If oCleBoll.bDocNonModificabile = False Then 'fix 13/02/2020 issue 30.0.1050
                GctlSetEnable(edEt_conto)
                GctlSetEnable(edEt_contodest)
                GctlSetEnable(edEt_coddest)
                GctlSetEnable(edEt_coddest2)
                GctlSetEnable(edEt_contfatt)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
