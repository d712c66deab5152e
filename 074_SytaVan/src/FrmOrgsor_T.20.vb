' Toolbar click handlers for an order/commitment document form. Most handlers read the document
' header from row 0 of dttET on oCleGsor, cast to CLEMGDOCU, together with the header edit boxes
' (year, series, number, account). They then either call methods on that entity or open another
' module through oMenu.RunChild. Data goes to the other module either in a CLE__CLDP object or as
' a delimited string, and some results are read back afterwards. Every handler catches its own
' exceptions and passes them to CLN__STD.GestError, so a failing action never stops the form.
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports SytaVan.CLN__STD
Imports SytaVan.CLNUMFMT__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__STD


Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' The text of this label is treated as the code of the Call already linked to the document.
    ''' tlbApriChiamata_ItemClick refuses to create a new Call when its numeric value is not zero.
    ''' </summary>
    Public WithEvents lbEt_codchia As NTSLabel



#Region "Toolbar"
    ''' <summary>
    ''' Opens the FRMMGRICA child with a CLE__CLDP object that names this program. The current grid
    ''' row's document conditions are recalculated only when the child sets bPar1 to True.
    ''' </summary>
    Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick

        Dim oCldp As New CLE__CLDP
        Try

            ' strNomProg tells the child which program is calling it.
            oCldp.strNomProg = "BSORGSOR"

            oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", oCldp, "", True, True)

            ' If bPar1 is False, the child was closed without confirming, and the row stays as it
            ' is.
            If oCldp.bPar1 Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                CType(oCleGsor, CLEMGDOCU).RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)
                Windows.Forms.Cursor.Current = Cursors.Default
            End If

        Catch ex As Exception

            ' GestError reports the exception, and the handler then returns normally.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers a document that has not been saved yet. It saves the current detail row, then
    ''' opens FRMORSEOR filled with the current type, year and series, and reads back year, series
    ''' and number. It validates them, applies them with CambiaNumdoc, and then mirrors them into
    ''' the header boxes and sets bProgrCambiato.
    ''' </summary>
    Public Overridable Sub tlbModifNumOrd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModifNumOrd.ItemClick

        Dim nNumdoc As Integer = 0, nAnnodoc As Integer = 0
        Dim strSeriedoc As String = ""
        Dim strOpzDocUt As String = ""
        Dim dtDocRub As New DataTable
        Dim dRow As DataRow
        Dim frmZNumOrd As FRMORSEOR = Nothing


        Try

            ' Only new documents (bNew) can change their number; saved ones get an information
            ' message instead.
            If Not CType(oCleGsor, CLEMGDOCU).bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534121291752000 _
                                 , "Numero ordine modificabile solo sui nuovi documenti"))
                Exit Try
            End If

            Me.Cursor = Cursors.WaitCursor

            'salva il record corrente
            '*****************************************************************************************
            If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then Exit Try
            Me.Cursor = Cursors.Default

            'controllo della presenza di un'impostazione per come documento utente
            '********************************************************************
            strOpzDocUt = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", _
                              "?", cbTipoDoc.SelectedValue.ToString, _
                              "?")
            ' An empty setting becomes a single space. It therefore still counts as a fixed
            ' series, and it passes the empty-series check later because " " is not "".
            If strOpzDocUt = "" Then strOpzDocUt = " "

            frmZNumOrd = CType(NTSNewFormModal("FRMORSEOR"), FRMORSEOR)
            frmZNumOrd.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmZNumOrd.oCleGsor = Me.oCleGsor 'non può chiamare InitEntity perché cbtipo e ed'annodoc sono vuoti e genera errore
            frmZNumOrd.Text = oApp.Tr(Me, 129048478871450673, "Cambia numero documento")
            frmZNumOrd.MinimumSize = New System.Drawing.Size(0, 0)
            ' The dialog is cut off at the bottom of edConto so that the hidden account and
            ' BF-type boxes take no space. MinimumSize is cleared first so it cannot block the
            ' smaller height, then set to the new size so the user cannot enlarge the dialog
            ' again.
            frmZNumOrd.Height = frmZNumOrd.edConto.Top + frmZNumOrd.edConto.Height
            frmZNumOrd.MinimumSize = frmZNumOrd.Size

            ' Clone copies only the schema, and ImportRow copies each row. The dialog's combo
            ' therefore binds to its own table and not to the DataSource of cbTipoDoc.
            dtDocRub = cbTipoDoc.DataSource.Clone
            For Each dRow In cbTipoDoc.DataSource.Rows
                dtDocRub.ImportRow(dRow)
            Next
            frmZNumOrd.cbTipo.DataSource = dtDocRub

            frmZNumOrd.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmZNumOrd.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            ' The document type is copied and locked, so only year, series and number can change.
            frmZNumOrd.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            frmZNumOrd.cbTipo.Enabled = False
            frmZNumOrd.edAnno.Text = edAnnoDoc.Text


            ' Example: if the setting returns "A", the series box shows "A" and is disabled. If it
            ' returns "?", the current series is proposed and stays editable.
            If strOpzDocUt <> "?" Then
                frmZNumOrd.edSerie.Text = strOpzDocUt
                frmZNumOrd.edSerie.Enabled = False
            Else
                frmZNumOrd.edSerie.Text = edSerieDoc.Text
            End If
            frmZNumOrd.edConto.Enabled = False
            frmZNumOrd.edTipoBf.Enabled = False
            frmZNumOrd.edConto.Visible = False
            frmZNumOrd.edTipoBf.Visible = False
            frmZNumOrd.ShowDialog()

            ' bOk is False when the dialog was cancelled, and nothing changes.
            If Not frmZNumOrd.bOk Then Exit Try

            ' The series is upper-cased before it is compared and stored. A year or number of
            ' zero, or an empty series, ends the handler below without any change.
            nAnnodoc = NTSCInt(frmZNumOrd.edAnno.Text)
            strSeriedoc = frmZNumOrd.edSerie.Text.ToUpper
            nNumdoc = NTSCInt(frmZNumOrd.edNumero.Text)


            If nAnnodoc = 0 Then Exit Try
            If strSeriedoc = "" Then Exit Try
            If nNumdoc = 0 Then Exit Try
            If nNumdoc = 0 And strSeriedoc = "" And nAnnodoc = 0 Then Exit Try
            ' If year, series and number all equal the values already in the header, there is
            ' nothing to renumber.
            If nNumdoc = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_numdoc")) And _
               strSeriedoc = NTSCStr(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_serie")) And _
               nAnnodoc = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_anno")) Then Exit Try
            ' CambiaNumdoc applies the new key to dsGsor. If it returns False, the header boxes
            ' keep their old values.
            If Not oCleGsor.CambiaNumdoc(dsGsor, nNumdoc, strSeriedoc, nAnnodoc, True) Then Exit Try

            edAnnoDoc.Text = nAnnodoc.ToString
            edSerieDoc.Text = strSeriedoc
            edNumDoc.Text = nNumdoc.ToString

            ' LegNuma returns the number the counter would give for this type, series and year;
            ' type "V" is looked up as "VV". Example: if LegNuma returns 15 and the user chose 15,
            ' bProgrCambiato is False; if the user chose 20, it is True, so the save step knows
            ' the number was set by hand.
            If nNumdoc <> CType(oCleGsor, CLEMGDOCU).LegNuma(IIf(cbTipoDoc.SelectedValue.ToString = "V", "VV", cbTipoDoc.SelectedValue.ToString).ToString, _
                                                             edSerieDoc.Text, NTSCInt(edAnnoDoc.Text)) Then
                'Is necessary to recognise the edNumDoc change in the save (Es. could be duplicate if numerazione definitiva --> it is controlled of triggers )
                CType(oCleGsor, CLEMGDOCU).bProgrCambiato = True
            Else
                CType(oCleGsor, CLEMGDOCU).bProgrCambiato = False
            End If


        Catch ex As Exception

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Runs on every exit path, including each Exit Try. It disposes the dialog if it was
            ' created and always restores the default cursor.
            If Not frmZNumOrd Is Nothing Then frmZNumOrd.Dispose()
            frmZNumOrd = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens FRMORDQTA in document mode over the same entity and dataset. It does this only when at
    ''' least one dttEC row has a non-zero xxo_codtagl, which marks it as a size-and-colour article.
    ''' </summary>
    Public Overridable Sub tlbVisDettTCO_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettTCO.ItemClick
        Dim frmZVisTaglie As FRMORDQTA = Nothing
        Try

            edEt_conto.Focus()

            'Ritorna se in griglia non ci sono articoli di tipo 'Taglia e colore'
            If CType(oCleGsor, CLEMGDOCU).dttEC.Select("xxo_codtagl <> 0").Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128619912560937500, "Nella griglia non sono presenti articoli di tipo 'Taglia e colore'"))
                Exit Sub
            End If

            frmZVisTaglie = Nothing

            frmZVisTaglie = CType(NTSNewFormModal("FRMORDQTA"), FRMORDQTA)
            frmZVisTaglie.Init(oMenu, Nothing, DittaCorrente, Nothing)

            ' The dialog gets this form's oCleGsor and dsGsor, so it works on the same rows that
            ' the grid shows.
            frmZVisTaglie.InitEntity(oCleGsor, Nothing)
            frmZVisTaglie.dsGsor = Me.dsGsor

            frmZVisTaglie.bVisDoc = True 'Flag per segnalare che l'apertura è fatta partendo da un documento

            frmZVisTaglie.ShowDialog()

            ' Disposal happens only after ShowDialog returns normally. On an exception, the dialog
            ' reference is left to GestError's path.
            frmZVisTaglie.Dispose()
            frmZVisTaglie = Nothing


        Catch ex As Exception

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Creates a Call for a customer commitment. Several checks must pass in turn: the AS module
    ''' must be active, et_tipork must be "R", the account must not be zero, no Call may be linked
    ''' yet, and a lead must be found for the account and destination. Then the Call module is
    ''' opened with a prefilled parameter string.
    ''' </summary>
    Public Overridable Sub tlbApriChiamata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriChiamata.ItemClick

        Dim strNumAzione As String = ""
        Dim nLeadDaAgg As Integer = 0
        Dim nAzione As Integer = 0

        Try

            If Not CType(oCleGsor, CLEMGDOCU).bModuloAS Then Exit Sub

            'Lo stato dell'impegno deve essere 'Richiesto'
            If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "R" = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569578649687500, "Attenzione!" & vbCrLf & _
                                                      "La creazione di una Chiamata può essere fatta solo sugli 'Impegni clienti'." & vbCrLf & _
                                                      "Creazione nuova Chiamata non possibile."))
                Exit Sub
            End If

            'Verifica che il Conto sia compilato e valido
            If NTSCInt(edEt_conto.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569579047500000, "Indicare un conto valido prima di passare alla creazione di una nuova Chiamata."))
                Exit Sub
            End If

            'Verifica che non esista già una Chiamata legata all'impegno
            If NTSCInt(lbEt_codchia.Text) <> 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569579622187500, "Attenzione!" & vbCrLf & _
                                                      "Esiste già una Chiamata (|" & lbEt_codchia.Text & "|) collegata all'ordine/impegno corrente." & vbCrLf & _
                                                      "Creazione nuova Chiamata non possibile."))
                Exit Sub
            End If

            'Recupera il codice LEAD associato al conto/destinazione individuato
            nLeadDaAgg = CType(oCleGsor, CLEMGDOCU).CercaLeadDaConto(NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto")), NTSCInt(edEt_coddest.Text))

            'Se il LEAD non è trovato, non permette il passaggio a Stato Azione e genera un MessageBox informativo
            If nLeadDaAgg = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569584327343750, "Attenzione!" & vbCrLf & _
                                                        "Non esiste un Lead valido associato a conto/destinazione di testata." & vbCrLf & _
                                                        "Creazione nuova Chiamata non possibile."))
                Exit Sub
            End If

            'Setta le stringhe delle dll utilizzate per creare la nuova chiamata
            strNumAzione = "NUOV;" & nLeadDaAgg.ToString.PadLeft(9, "0"c) & ";" & "000000000" & ";" & "000000000" & ";" & "000000000" & ";" & CType(nAzione, String)

            'Apre la dll per la creazione della chiamata precompilata
            oMenu.RunChild("BSCSGCHI", "CLSCSGCHI", "Gestione Chiamate", DittaCorrente, "", "", Nothing, strNumAzione, True, True)

            'Aggiorna il numero azione passato alla dll nel documento
            nAzione = NTSCInt(strNumAzione)
            CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_codchia") = nAzione.ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the associated-objects module keyed to this document. The key is §-separated: APRI, O,
    ''' 0, document type, year, series, number and account.
    ''' </summary>
    Public Overridable Sub tlbOggettiAssociati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick

        Dim strChiave As String = ""

        Try


            ' Year, series and number come from the header edit boxes as typed, while type and
            ' account come from the header row.
            strChiave = "APRI" & _
                        "§" & "O" & "§" & "0" & _
                        "§" & NTSCStr(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork")) & "§" & edAnnoDoc.Text & _
                        "§" & edSerieDoc.Text & "§" & edNumDoc.Text & _
                        "§" & NTSCStr(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto"))

            'Apre la dll che gestisce gli oggetti associati
            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", Nothing, strChiave, True, True)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the customer-bank zoom for the current account. The ABI, CAB and bank description
    ''' fields of the header row are filled only when the zoom returns a non-zero ABI.
    ''' </summary>
    Public Overridable Sub tlbZoomBanche_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomBanche.ItemClick
        Dim oCleZpat As New CLE__PATB

        Try

            ' If the account box or any bank box has focus, focus moves to tsGsor before the zoom
            ' writes those same columns in dttET.
            If edEt_conto.Focused Or _
               edEt_abi.Focused Or _
               edEt_cab.Focused Or _
               edEt_banc1.Focused Or _
               edEt_banc2.Focused Then
                tsGsor.Focus()
            End If

            ' The account text is normalised through NTSCInt, so a blank or non-numeric account
            ' goes to the zoom as "0".
            NTSZOOM.strIn = NTSCInt(edEt_conto.Text).ToString
            NTSZOOM.ZoomStrIn("ZOOMCLIBANC", DittaCorrente, oCleZpat)

            ' An ABI of zero means no bank was chosen, so the header stays unchanged.
            If oCleZpat.nAbi <> 0 Then
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_abi") = NTSCInt(oCleZpat.nAbi).ToString
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_cab") = NTSCInt(oCleZpat.nCab).ToString
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_banc1") = oCleZpat.strBanc1
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_banc2") = oCleZpat.strBanc2
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Generates a job (commessa) number, either for the focused grid row or for the header job
    ''' field. The same generator receives the document key, account and date. strCommeca goes in as
    ''' " ", and after the call it is written to the sub-job field. A non-empty strMsgerr is shown
    ''' to the user.
    ''' </summary>
    Public Overridable Sub tlbGenNumComm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenNumComm.ItemClick

        Dim strCommeca As String = " "
        Dim strAggTipoCom As String = "", strMsgerr As String = ""
        Dim dRow As DataRow
        Try

            ' Row mode needs the grid itself to have focus and a current row. The row's line
            ' number, article code, descriptions and notes are passed to the generator.
            If grRighe.Focused And grvRighe.NTSGetCurrentDataRow IsNot Nothing Then

                dRow = grvRighe.NTSGetCurrentDataRow
                ' The return value goes to ec_commeca and strCommeca goes to ec_subcommeca.
                ' strAggTipoCom is not passed here; an empty literal is used instead.
                grvRighe.NTSGetCurrentDataRow("ec_commeca") = CType(CType(oCleGsor, CLEMGDOCU).oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, _
                                                            CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString, _
                                                            NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_anno")), CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_serie").ToString, _
                                                            NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_numdoc")), NTSCInt(dRow("ec_riga")), _
                                                            NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipobf")), NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto")), _
                                                            NTSCStr(dRow("ec_codart")), NTSCStr(dRow("ec_descr")), NTSCStr(dRow("ec_desint")), NTSCStr(dRow("ec_note")), _
                                                            NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_datdoc")).ToShortDateString, _
                                                            strCommeca, "O", "", strMsgerr)
                grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = strCommeca
                If Not strMsgerr = "" Then oApp.MsgBoxErr(strMsgerr)

            ElseIf edEt_commeca.Focused Then

                ' In header mode the line number is 0 and the article and descriptions are single
                ' spaces. strAggTipoCom comes back and is shown in lbXx_commeca.
                edEt_commeca.Text = CType(CType(oCleGsor, CLEMGDOCU).oCleComm, CLELBMENU). _
                                      GeneraNumCommeca( _
                                          DittaCorrente, CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString, _
                                          NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_anno")), _
                                          CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_serie").ToString, _
                                          NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_numdoc")), _
                                          0, NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipobf")), _
                                          NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto")), " ", " ", " ", " ", _
                                          NTSCDate(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_datdoc")).ToShortDateString, _
                                          strCommeca, "O", strAggTipoCom, strMsgerr).ToString
                lbXx_commeca.Text = strAggTipoCom
                edEt_subcommeca.Text = strCommeca
                If Not strMsgerr = "" Then oApp.MsgBoxErr(strMsgerr)

            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128552466709324500, _
                                   "Posizionarsi su una riga di griglia con articolo impostato o nel campo 'Commessa' della testata del documento"))
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens document navigation for a saved document. It is refused for new documents and for
    ''' document types "$", "H", "Q", "V" and "Y".
    ''' </summary>
    Public Overridable Sub tlbNavigazDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick

        Dim strInt As String = ""

        Try

            If CType(oCleGsor, CLEMGDOCU).bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"))
                Exit Sub
            ElseIf CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "$" Or _
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "H" Or _
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "Q" Or _
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "V" Or _
                CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "Y" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135843572000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If

            ' Builds a semicolon string with fixed-width fields. Example: number 42 becomes
            ' "000000042" and account 1234 becomes "000001234". Strings.Right keeps only the last
            ' 9 digits of longer values. The date is left-padded with spaces to 10 characters, and
            ' the constant tail fills the remaining fields.
            strInt = "APRI" & ";" & _
                     CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString & ";" & _
                     edAnnoDoc.Text & ";" & _
                     edSerieDoc.Text & ";" & _
                     Strings.Right(NTSCInt(edNumDoc.Text).ToString.PadLeft(9, "0"c), 9) & ";" & _
                     Strings.Right(NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_conto")).ToString.PadLeft(9, "0"c), 9) & ";" & _
                     Strings.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & _
                     ";000000000;0000;0000; ;000000000;0000;1"

            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strInt, True, True)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The transport card opens only if CheckAperturaSchetrasp(False, False) allows it. Both calls
    ''' get the same False flag.
    ''' </summary>
    Public Overridable Sub tlbSchedatrasporto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick

        Try

            If Not CType(oCleGsor, CLEMGDOCU).CheckAperturaSchetrasp(False, False) Then Exit Sub
            ApriSchedaTrasp(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens FRM__SKYP for the header account. It passes "C" in strPar1 and the account in dPar1.
    ''' When the account is zero, nothing happens.
    ''' </summary>
    Public Overridable Sub tlbSkype_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSkype.ItemClick

        Dim oCldp As New SytaVan.CLE__CLDP

        Try


            If Not NTSCInt(edEt_conto.Text) = 0 Then

                oCldp.strPar1 = "C"
                oCldp.dPar1 = NTSCInt(edEt_conto.Text)

                oMenu.RunChild("SytaVan", "FRM__SKYP", "", DittaCorrente, "", "BN__SKYP", oCldp, "", False, True)

            End If

        Catch ex As Exception


            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)


        End Try

    End Sub
#End Region



End Class
