' Toolbar handlers for an order-document form, each reading header values from the first row of
' oCleGsor.dttET and from the edit controls. Each handler then opens a modal form, launches a
' child program through oMenu.RunChild with a delimited parameter string, or calls a method on
' oCleGsor. Results come back through flags on the modal form or helper object (bOk, bPar1),
' through the string passed to RunChild, or are written into dttET columns, grid rows and edit
' controls. Every handler catches its exceptions and passes them to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR
  Inherits FRM__CHIL

#Region "Dichiarazioni"
  '

#End Region

#Region "Events FORM"

  ''' <summary>
  ''' Renumbers a new document. It saves the current row, shows FRMORSEOR prefilled with the current
  ''' values and checks the answer. It then calls CambiaNumdoc and updates the header controls and
  ''' bProgrCambiato.
  ''' </summary>
  Public Overridable Sub tlbModifNumOrd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModifNumOrd.ItemClick
    Dim iNumOrd As Integer = 0
    Dim iAnnoOrd As Integer = 0
    Dim strSeriOrd As String = ""
    '
    Dim strSerieDefault As String = ""

    Dim dttSerieModificabili As New DataTable
    '
    Dim frmOrseor As FRMORSEOR = Nothing
    '
    Try
      ' Only documents flagged bNew may get a new year, series or number; any other document stops
      ' here with a message.
      If oCleGsor.bNew = False Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128534121291752000, "Numero ordine modificabile solo sui nuovi documenti"))
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor

      ' The current grid row must save first; if RecordSalva returns False nothing else happens,
      ' and the Finally block restores the cursor.
      If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
        Exit Sub
      End If

      Me.Cursor = Cursors.Default


      ' "?" is the default returned when no forced series is set for this document type. An empty
      ' setting becomes a single space, so it still counts as a forced (blank) series in the check
      ' below.
      strSerieDefault = oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
      If strSerieDefault = "" Then strSerieDefault = " "

      'instanzio form da caricare nella maschera figlia
      frmOrseor = NTSNewFormModal("FRMORSEOR")
      frmOrseor.Init(oMenu, Nothing, DittaCorrente, Nothing)
      frmOrseor.oCleGsor = oCleGsor

      'copio le righe del dataset della combo di tipo
      frmOrseor.Text = oApp.Tr(Me, 129048478871450673, "Cambia numero documento")
      ' MinimumSize is cleared first so the height can shrink to end at the bottom of edConto,
      ' then locked to that new size.
      frmOrseor.MinimumSize = New System.Drawing.Size(0, 0)
      frmOrseor.Height = frmOrseor.edConto.Top + frmOrseor.edConto.Height
      frmOrseor.MinimumSize = frmOrseor.Size

      ' Clone copies only the table structure and ImportRow adds each row, so the dialog combo
      ' gets its own table instead of sharing the main combo's source.
      dttSerieModificabili = cbTipoDoc.DataSource.Clone

      For Each r As DataRow In cbTipoDoc.DataSource.Rows
        dttSerieModificabili.ImportRow(r)
      Next
      frmOrseor.cbTipo.DataSource = dttSerieModificabili
      frmOrseor.cbTipo.ValueMember = cbTipoDoc.ValueMember
      frmOrseor.cbTipo.DisplayMember = cbTipoDoc.DisplayMember

      frmOrseor.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
      ' The type is fixed to the current one, and account and tipo bf are disabled and hidden, so
      ' only year, series and number can change.
      frmOrseor.cbTipo.Enabled = False

      frmOrseor.edAnno.Text = edAnnoDoc.Text
      ' A forced series is shown and locked; otherwise the current header series is proposed.
      If strSerieDefault <> "?" Then
        frmOrseor.edSerie.Text = strSerieDefault
        frmOrseor.edSerie.Enabled = False
      Else
        frmOrseor.edSerie.Text = edSerieDoc.Text
      End If
      frmOrseor.edConto.Enabled = False
      frmOrseor.edTipoBf.Enabled = False
      frmOrseor.edConto.Visible = False
      frmOrseor.edTipoBf.Visible = False

      frmOrseor.ShowDialog()
      ' bOk stays False when the dialog is cancelled.
      If frmOrseor.bOk = False Then
        Exit Sub
      End If

      'se nel modale ho cambiato le varie cose, nella curr saranno modificati contestualmente agli altri dati
      'e li potro' leggere cambiando queste var 

      iAnnoOrd = CLN__STD.NTSCInt(frmOrseor.edAnno.Text)
      ' The series is upper-cased; a zero year or number or an empty series ends the handler
      ' without changes.
      strSeriOrd = frmOrseor.edSerie.Text.ToUpper
      iNumOrd = CLN__STD.NTSCInt(frmOrseor.edNumero.Text)

      If iAnnoOrd = 0 Then Exit Sub

      If strSeriOrd = "" Then Exit Sub

      If iNumOrd = 0 Then Exit Sub

      'se niente, numdoc = 0 o uguale a quello esistente: ritorna al doc corrente
      If iNumOrd = 0 And strSeriOrd = "" And iAnnoOrd = 0 Then Exit Sub
      ' Nothing changes if all three match the stored header, e.g. year 24, series "A", number 15
      ' returned for a header already at 24/A/15.
      If iNumOrd = NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc")) And strSeriOrd = NTSCStr(oCleGsor.dttET.Rows(0)("et_serie")) And iAnnoOrd = NTSCInt(oCleGsor.dttET.Rows(0)("et_anno")) Then Exit Sub

      ' CambiaNumdoc gets the whole dataset plus the new values; on False the header controls keep
      ' their old text.
      If oCleGsor.CambiaNumdoc(dsGsor, iNumOrd, strSeriOrd, iAnnoOrd, True) = False Then
        Exit Sub
      End If

      'setto i controlli di editing della testata del documento
      edAnnoDoc.Text = iAnnoOrd.ToString
      edSerieDoc.Text = strSeriOrd
      edNumDoc.Text = iNumOrd.ToString
      'se progrCambiato = true, l'app non imposta alcun progr documento x quel tipo doc e quella serie
      If iNumOrd = oCleGsor.LegNuma(IIf(cbTipoDoc.SelectedValue.ToString = "V", "VV", cbTipoDoc.SelectedValue.ToString).ToString, edSerieDoc.Text, CLN__STD.NTSCInt(edAnnoDoc.Text)) Then
        oCleGsor.bProgrCambiato = False
      Else
        oCleGsor.bProgrCambiato = True
      End If

    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Disposing in Finally releases the dialog on every exit path, including the early Exit Sub
      ' lines after ShowDialog.
      If Not (frmOrseor Is Nothing) Then frmOrseor.Dispose()
      frmOrseor = Nothing
      Me.Cursor = Cursors.Default
    End Try
  End Sub


  ''' <summary>
  ''' Runs FRMMGRICA as a child, handing it oCleLotti with strNomProg set. If bPar1 is set on
  ''' return, document conditions are recalculated from the current grid row under a wait cursor.
  ''' </summary>
  Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick
    Dim oCleLotti As New CLE__CLDP
    Try
      oCleLotti.strNomProg = "BSORGSOR"
      oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", oCleLotti, "", True, True)

      If oCleLotti.bPar1 Then
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call oCleGsor.RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
      End If
    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Opens FRMORDQT1 only when at least one row of dttEC has a non-zero xxo_codtagl; otherwise it
  ''' shows an error and stops.
  ''' </summary>
  Public Overridable Sub tlbVisDettTCO_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettTCO.ItemClick
    Dim ofrmDettTCO As FRMORDQT1 = Nothing

    Try

      edEt_conto.Focus()

      If oCleGsor.dttEC.Select("xxo_codtagl <> 0").Length = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128619912560937500, "Nella griglia non sono presenti articoli di tipo 'Taglia e colore'"))
        Exit Sub
      End If

      ofrmDettTCO = Nothing

      ofrmDettTCO = DirectCast(NTSNewFormModal("FRMORDQT1"), FRMORDQT1)

      ofrmDettTCO.Init(oMenu, Nothing, DittaCorrente, Nothing)

      ' The dialog receives both the entity and the form's dataset, so it works on the same data
      ' as this form.
      ofrmDettTCO.InitEntity(oCleGsor, Nothing)
      ofrmDettTCO.dsGsor = dsGsor

      ofrmDettTCO.ShowDialog()
      ofrmDettTCO.Dispose()
      ofrmDettTCO = Nothing

    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  ''' <summary>
  ''' Creates a new call linked to the header. Each check in turn must pass: bModuloAS set,
  ''' et_tipork "R", a non-zero account, no call already in et_codchia, and a lead found for account
  ''' and destination.
  ''' </summary>
  Public Overridable Sub tlbApriChiamata_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriChiamata.ItemClick
    Dim iCodLead As Integer = 0
    Dim strTIPOPEN As String = ""
    Dim iProg As Integer = 0

    Try
      ' Without bModuloAS the handler exits silently, with no message.
      If oCleGsor.bModuloAS = False Then Exit Sub

      If oCleGsor.dttET.Rows(0)("et_tipork").ToString <> "R" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569578649687500, "Attenzione!" + vbCrLf + "La creazione di una Chiamata può essere fatta solo sugli 'Impegni clienti'." + vbCrLf + "Creazione nuova Chiamata non possibile."))
        Exit Sub
      End If

      If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569579047500000, "Indicare un conto valido prima di passare alla creazione di una nuova Chiamata."))
        Exit Sub
      End If

      'PRE ESISTENZA CHIAMATA
      If CLN__STD.NTSCInt(lbEt_codchia.Text) <> 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569579622187500, "Attenzione!" + vbCrLf + "Esiste già una Chiamata (|" & lbEt_codchia.Text & "|) collegata all'ordine/impegno corrente." + vbCrLf + "Creazione nuova Chiamata non possibile."))
        Exit Sub
      End If

      ' The lead is searched with the stored et_conto and the destination from edEt_coddest; 0
      ' means none found.
      iCodLead = oCleGsor.CercaLeadDaConto(CLN__STD.NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")), CLN__STD.NTSCInt(edEt_coddest.Text))
      If iCodLead = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569584327343750, "Attenzione!" + vbCrLf + "Non esiste un Lead valido associato a conto/destinazione di testata." + vbCrLf + "Creazione nuova Chiamata non possibile."))
        Exit Sub
      End If
      ' Fields are separated by ";". Example: lead 42 gives
      ' "NUOV;000000042;000000000;000000000;000000000;0", since iProg is still 0 here.
      strTIPOPEN = "NUOV" + ";" + (iCodLead.ToString).PadLeft(9, "0"c) + ";" + "000000000" + ";" + "000000000" + ";" + "000000000" + ";" & iProg

      oMenu.RunChild("BSCSGCHI", "CLSCSGCHI", "Gestione Chiamate", DittaCorrente, "", "", Nothing, strTIPOPEN, True, True)
      ' The same string is read back after the child program returns, converted with NTSCInt and
      ' stored as the header's et_codchia.
      iProg = CLN__STD.NTSCInt(strTIPOPEN)
      oCleGsor.dttET.Rows(0)("et_codchia") = iProg.ToString

    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbOggettiAssociati_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
    Dim strAOLE As String = ""

    Try

      ' Fields are separated by "§": "APRI", "O", "0", then type, year, series, number and account
      ' of the header.
      strAOLE = "APRI§O§0§" & NTSCStr(oCleGsor.dttET.Rows(0)("et_tipork")) & "§" & edAnnoDoc.Text & "§" & edSerieDoc.Text & "§" & edNumDoc.Text & "§" & NTSCStr(oCleGsor.dttET.Rows(0)("et_conto"))

      oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", Nothing, strAOLE, True, True)

    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbMnuRecord_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMnuRecord.ItemClick
    ' Before the menu shows, the row-level associated-objects button is enabled or disabled for
    ' the current row.
    SetStatoOggettiAssociatiRiga()
  End Sub
  ''' <summary>
  ''' Enables tlbOggettiAssociatiRiga only when the current row's ec_riga is above 0. The inner Try
  ''' treats any exception while reading the row as "disabled".
  ''' </summary>
  Public Overridable Sub SetStatoOggettiAssociatiRiga()
    Dim benew As Boolean = False
    Try

      Try
        If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")) > 0 Then benew = True
      Catch ex As Exception
        benew = False
      End Try

      Me.tlbOggettiAssociatiRiga.Enabled = benew

    Catch ex As Exception
      Dim strRit As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub tlbOggettiAssociatiRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociatiRiga.ItemClick
    Dim strAOLE As String = ""

    Try
      ' Same parameter layout as the header version, with the current row's ec_riga appended as a
      ' last "§" field.
      strAOLE = "APRI§O§0§" & NTSCStr(oCleGsor.dttET.Rows(0)("et_tipork")) & "§" & edAnnoDoc.Text & "§" & edSerieDoc.Text & "§" & edNumDoc.Text & "§" & NTSCStr(oCleGsor.dttET.Rows(0)("et_conto")) & "§" & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_riga"))

      oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", Nothing, strAOLE, True, True)

    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbZoomBanche_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomBanche.ItemClick
    Dim oCleBanc As New CLE__PATB

    Try

      ' If the account or any bank field has focus, focus moves to tsGsor before the zoom writes
      ' new values into dttET.
      If edEt_conto.Focused Or edEt_abi.Focused Or edEt_cab.Focused Or edEt_banc1.Focused Or edEt_banc2.Focused Then tsGsor.Focus()

      ' The zoom is filtered by the header account, passed as its integer text.
      NTSZOOM.strIn = NTSCInt(edEt_conto.Text).ToString

      NTSZOOM.ZoomStrIn("ZOOMCLIBANC", DittaCorrente, oCleBanc)

      ' nAbi 0 means nothing was picked; otherwise ABI, CAB and both bank descriptions are written
      ' together.
      If oCleBanc.nAbi <> 0 Then
        oCleGsor.dttET.Rows(0)("et_abi") = NTSCInt(oCleBanc.nAbi).ToString
        oCleGsor.dttET.Rows(0)("et_cab") = NTSCInt(oCleBanc.nCab).ToString
        oCleGsor.dttET.Rows(0)("et_banc1") = oCleBanc.strBanc1
        oCleGsor.dttET.Rows(0)("et_banc2") = oCleBanc.strBanc2
      End If


    Catch ex As Exception
      Dim strRit As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  ''' <summary>
  ''' Generates a job number. A focused grid with a current row produces it for that row, a focused
  ''' edEt_commeca produces it for the header, and anything else shows a hint.
  ''' </summary>
  Public Overridable Sub tlbGenNumComm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenNumComm.ItemClick
    Dim strSubCmmc As String = " "
    Dim strAnagCommeca As String = ""
    Dim strErr As String = ""
    Dim drigaSingola As DataRow
    Try
      If grRighe.Focused And Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
        'genera commessa x riga
        drigaSingola = grvRighe.NTSGetCurrentDataRow
        ' The row case passes the header keys and date plus the row's ec_riga, code, descriptions
        ' and note. The result goes into ec_commeca and strSubCmmc into ec_subcommeca, and any
        ' text in strErr is shown after both are set.
        grvRighe.NTSGetCurrentDataRow("ec_commeca") = CType(oCleGsor.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, oCleGsor.dttET.Rows(0)("et_tipork").ToString, _
                                                                        NTSCInt(oCleGsor.dttET.Rows(0)("et_anno")), oCleGsor.dttET.Rows(0)("et_serie").ToString, _
                                                                        NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc")), NTSCInt(drigaSingola("ec_riga")), _
                                                                        NTSCInt(oCleGsor.dttET.Rows(0)("et_tipobf")), NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")), _
                                                                        NTSCStr(drigaSingola("ec_codart")), NTSCStr(drigaSingola("ec_descr")), NTSCStr(drigaSingola("ec_desint")), _
                                                                        NTSCStr(drigaSingola("ec_note")), NTSCDate(oCleGsor.dttET.Rows(0)("et_datdoc")).ToShortDateString(), _
                                                                         strSubCmmc, "O", "", strErr)
        grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = strSubCmmc
        'gest errori
        If strErr <> "" Then oApp.MsgBoxErr(strErr)

      ElseIf edEt_commeca.Focused Then
        Dim ncom As Integer
        ' The header case passes row 0 and blank article fields. It also fills strAnagCommeca,
        ' which is shown in lbXx_commeca beside the number and sub-job.
        ncom = CType(oCleGsor.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, oCleGsor.dttET.Rows(0)("et_tipork").ToString, _
                                                  NTSCInt(oCleGsor.dttET.Rows(0)("et_anno")), oCleGsor.dttET.Rows(0)("et_serie").ToString, _
                                                  NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc")), 0, _
                                                  NTSCInt(oCleGsor.dttET.Rows(0)("et_tipobf")), NTSCInt(oCleGsor.dttET.Rows(0)("et_conto")), _
                                                  " ", " ", " ", " ", _
                                                  NTSCDate(oCleGsor.dttET.Rows(0)("et_datdoc")).ToShortDateString(), _
                                                  strSubCmmc, "O", strAnagCommeca, strErr)
        edEt_commeca.Text = ncom.ToString
        lbXx_commeca.Text = strAnagCommeca
        edEt_subcommeca.Text = strSubCmmc
        If strErr <> "" Then oApp.MsgBoxErr(strErr)
      Else
        oApp.MsgBoxInfo(oApp.Tr(Me, 128552466709324500, "Posizionarsi su una riga di griglia con articolo impostato o nel campo 'Commessa' della testata del documento"))
        Exit Sub
      End If
    Catch ex As Exception
      Dim strRit As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

End Class
