' Drives the window for managing card or contract types for one account or agent. The account and
' agent codes come from the caller's parameters. Loading, saving, deleting and restoring are
' delegated to oCleGtes, which fills the dataset dsGtes. That dataset is shown through the binding
' source dcGtes in the grid grvGtes. When the focused type changes, its linked promotions are
' loaded into the shared table dttSharedPromo and edited in the second grid grvLink. Every path
' that leaves the current record (new, close, row change) goes through Salva first, so a pending
' edit is either saved or kept.
Imports DevExpress.Utils

Imports SytaVan.CLN__STD

Partial Public Class FRMREGTES
  Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " Form_Load "
  ''' <summary>
  ''' Startup order matters: the module flags and call parameters are checked before any data is
  ''' read, data is loaded before controls are bound, and the layout is adapted to the agent,
  ''' contract or card mode before the empty-table case can force a new record.
  ''' </summary>
  Public Overridable Sub FRMREGTES_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try

      InitControls()

      'Setta i flag di accesso ai moduli di gestione pacchetti del software
      oCleGtes.bModGPE = ((oMenu.ModuliSupDittaDitt(DittaCorrente) And 8192) <> 0)
      ' Each module flag is true only when its single bit is set in the module mask of the current
      ' company, so the two flags are independent of each other.
      oCleGtes.bModCCC = ((oMenu.ModuliSupDittaDitt(DittaCorrente) And 33554432) <> 0)

      'controlla i parametri
      If oCallParams Is Nothing OrElse (oCallParams.dPar1 = 0 AndAlso oCallParams.dPar2 = 0) Then
        ' At least one of dPar1 or dPar2 must be nonzero. Both are later passed to Apri as
        ' integers, so without them there is nothing to open and the form closes immediately.
        oApp.MsgBoxErr(oApp.Tr(Me, _
                               129471727183375011, _
                               "Programma avviato senza passare il conto\agente da aprire. Impossibile continuare."))
        Me.Close()
        Exit Sub
      End If

      ImpostaMascheraRetail()
      ModificaMaschera()

      'dbr3.6.3 sblocca solo GPO oppure solo da DOS ed a CONSULENTE
      bSbloccaPromozioni = oCallParams.bPar1
      ' bPar1 from the caller unlocks promotion links. When it is false, the promotion grid
      ' becomes read-only and all promotion buttons, including duplication, are hidden.
      If Not bSbloccaPromozioni Then
        grvLink.NTSAllowInsert = False
        grvLink.NTSAllowDelete = False
        grvLink.NTSAllowUpdate = False
        cmdSalvaPromo.Visible = False
        cmdCancellaPromo.Visible = False
        cmdRipristinaPromo.Visible = False
        cmdDuplica.Visible = False
      End If


      'RELEASE 4.3
      'di default visualizzare tutte le tipologie
      RemoveHandler ckMostraTutti.CheckedChanged, AddressOf ckMostraTutti_CheckedChanged
      ' The handler is detached while the box is checked so that setting the default does not run
      ' CaricaDati; the explicit call just below then loads the data once.
      ckMostraTutti.Checked = True
      AddHandler ckMostraTutti.CheckedChanged, AddressOf ckMostraTutti_CheckedChanged


      ' CaricaDati must run before Bindcontrols, because it assigns dsGtes.Tables("REFITES") as
      ' the source of dcGtes that the controls bind to.
      CaricaDati()
      Bindcontrols()

      'Retail/Delivery RELEASE 4.3
      If oCleGtes.lAgente <> 0 Then
        ' A nonzero agent puts the form in contract mode. Destination, collection and barcode
        ' fields and the conditions frame are hidden.
        lbRet_coddest.Visible = False
        edRet_coddest.Visible = False
        lbXx_coddest.Visible = False
        lbRet_codrett.Text = oApp.Tr(Me, 130700238840025880, "Tipo contratto")
        Me.Text = oApp.Tr(Me, 130679637387926985, "Gestione contratti")

        lbRet_tescoll.Visible = False
        edRet_tescoll.Visible = False
        lbXx_tescoll.Visible = False

        lbRet_barcode.Visible = False
        edRet_barcode.Visible = False

        lbRet_tescoll.Visible = False
        edRet_tescoll.Visible = False
        lbXx_tescoll.Visible = False
        lbRet_coddest.Visible = False
        edRet_coddest.Visible = False
        lbXx_coddest.Visible = False
        fmCondDiff.Visible = False
        ' The notes frame takes the place of the hidden conditions frame and grows by its height,
        ' so no empty gap is left.
        fmNote.Location = fmCondDiff.Location
        fmNote.Height += fmCondDiff.Height

      Else
        'Retail/Business dbr3.2.4
        If oCleGtes.bModGPE AndAlso oCleGtes.bModCCC Then
          ' With both modules the form handles cards and contracts together, so only the captions
          ' change and every field stays visible.
          lbRet_codrett.Text = oApp.Tr(Me, 130700238857444977, "Tipo tess.\contr.")
          Me.Text = oApp.Tr(Me, 130700238880493325, "Gestione tess.\contr.")
        ElseIf oCleGtes.bModCCC Then
          lbRet_codrett.Text = oApp.Tr(Me, 130595929060783152, "Tipo contratto")
          Me.Text = oApp.Tr(Me, 130700238913384426, "Gestione contratti")
          lbRet_tescoll.Visible = False
          edRet_tescoll.Visible = False
          lbXx_tescoll.Visible = False

        Else
          ' This branch runs whenever the contract module is missing, whether or not the other
          ' module is present, and it drops the conditions frame.
          fmCondDiff.Visible = False
          fmNote.Location = fmCondDiff.Location
          fmNote.Height += fmCondDiff.Height
        End If
      End If

      ' An empty result forces a new record, so the bound editors always have a current row.
      ' ResetBindings and MoveFirst make them show the row that was just added.
      If dsGtes.Tables("REFITES").Rows.Count = 0 Then
        cmdNuovo_Click(Nothing, Nothing)
        dcGtes.ResetBindings(False)
        dcGtes.MoveFirst()
      End If

      GctlSetRoules()
    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region " Form_Closing e Closed "
  Public Overridable Sub FRMREGTES_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Closing with unsaved changes asks for confirmation. If Salva fails, the close is cancelled
      ' so the user can correct the data.
      If oCleGtes.RecordIsChanged Then
        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, _
                                       130610307231911013, _
                                       "Salvare le modifiche alla tessera?")) <> DialogResult.Yes Then

          ' Answering No leaves e.Cancel untouched, so the form closes and the changes are
          ' discarded.
          Exit Sub
        End If

        If Not Salva() Then e.Cancel = True
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub FRMREGTES_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    'dbr3.5.3 Rilascio risorse
    Try
      ' Errors while releasing the dataset and binding source are swallowed, so closing never
      ' shows an error.
      dcGtes.Dispose()
      dsGtes.Dispose()
    Catch : End Try
  End Sub

#End Region

#Region " Form_KeyDown "
  Public Overridable Sub FRMREGTES_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    Try
      'Per intercettare Zoom
      If e.KeyCode = Keys.F5 AndAlso Not e.Alt AndAlso Not e.Control AndAlso Not e.Shift Then
        cmdZoom_Click(Nothing, Nothing)
        e.Handled = True
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region " Procedure varie "
  Public Overridable Sub ImpostaMascheraRetail()
    Try

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Function ModificaMaschera() As Boolean
    Dim DimFont As Decimal, Font As String
    Try
      'controllo impostazioni del font passato come parametro all'ES.
      DimFont = NTSCDec(oMenu.GetSettingBus("BSREMENU", _
                                            "OPZIONIUT", _
                                            ".", _
                                            "DimFont", _
                                            "8,25", _
                                            ".", _
                                            "8,25"))


      Font = oMenu.GetSettingBus("BSREMENU", _
                                "OPZIONIUT", _
                                ".", _
                                "Font", _
                                "Tahoma", _
                                ".", _
                                "Tahoma")


      ' The font is changed only when a setting differs from the defaults. For example, size 10
      ' with Tahoma still triggers ImpostaFont, while 8.25 with Tahoma leaves the form as
      ' designed.
      If CType(DimFont, Double) <> 8.25 Or Font <> "Tahoma" Then
        ' la Chiamata al Metodo ImpostaFont =>> (OBJMAIN, Font, DimFont)
        ImpostaFont(Me, Font, DimFont)
      End If
    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, _
                                          ByVal strFontName As String, _
                                          ByVal dFont As Decimal) As Boolean
    Dim sng_FontSize As Single
    Dim LFntStyle As FontStyle = Nothing

    Try

      LFntStyle = FontStyle.Regular

      ' Only one style survives, tested in the order bold, italic, strikeout, underline, so a bold
      ' italic control ends up bold.
      If oControl.Font.Bold Then
        LFntStyle = FontStyle.Bold
      ElseIf oControl.Font.Italic Then
        LFntStyle = FontStyle.Italic
      ElseIf oControl.Font.Strikeout Then
        LFntStyle = FontStyle.Strikeout
      ElseIf oControl.Font.Underline Then
        LFntStyle = FontStyle.Underline

      End If

      ' Only controls still at the design default of 8.25 take the configured size. A control
      ' designed at 12 keeps 12 even when dFont is 10.
      If oControl.Font.Size = 8.25 Then
        sng_FontSize = dFont
      Else
        sng_FontSize = oControl.Font.Size

      End If


      ' Controls are matched by their full type name. Edit controls get the new name and size, the
      ' grid gets it on its rows and headers, and any other control only changes its font name.
      If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
         oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
         oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
         oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
         oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then

        oControl.Font = New Font(strFontName, sng_FontSize, LFntStyle)

      ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
        CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, sng_FontSize, LFntStyle)
        CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, sng_FontSize, LFntStyle)
      Else
        oControl.Font = New Font(strFontName, oControl.Font.Size, LFntStyle)
      End If

      ' The recursion passes the original dFont down, so each child applies the same size rule
      ' against its own current size.
      For i As Integer = 0 To oControl.Controls.Count - 1
        Me.ImpostaFont(oControl.Controls.Item(i), strFontName, dFont)
      Next

      Return True


    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function
#End Region

#Region " Gestione Testata "

  Public Overridable Sub cmdNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuovo.Click
    Dim lProgr As Integer = 0
    Try
      ' A pending edit is saved before a new row is added. If the save fails, no new record is
      ' created.
      If Not Salva() Then Exit Sub

      'Cerca il primo progressivo libero
      If Not oCleGtes.RitornaProssimoProgressivo(lProgr) Then
        Exit Sub
      End If

      ' Insertion is allowed only around Rows.Add. While it is on, grvGtes_NTSBeforeRowUpdate
      ' skips Salva, so adding the empty row does not trigger a save.
      grvGtes.NTSAllowInsert = True
      dsGtes.Tables("REFITES").Rows.Add(New Object() {})
      dcGtes.Position = dsGtes.Tables("REFITES").Rows.Count - 1
      grvGtes.NTSAllowInsert = False

      ' The code field is editable only for a new record and starts at the first free number found
      ' by RitornaProssimoProgressivo.
      edRet_codtes.TextInt = lProgr
      edRet_codtes.Enabled = True
      edRet_destes.Focus()
      ' The show-all filter is locked while a new record is pending. Salva and cmdRipristina_Click
      ' unlock it again.
      ckMostraTutti.Enabled = False

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  Public Overridable Sub cmdSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalva.Click
    Try
      Salva()
    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  Public Overridable Sub cmdCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
    Try

      ' TestPreCancella checks the row at the current binding position and can veto the delete.
      If Not oCleGtes.TestPreCancella(dcGtes.Position) Then Exit Sub

      ' When the last remaining row is deleted, data bindings are cleared first, so the bound
      ' editors do not point at a removed row.
      If dsGtes.Tables("REFITES").Rows.Count = 1 Then
        NTSFormClearDataBinding(Me)
      End If

      If Not grvGtes.NTSDeleteRigaCorrente(dcGtes, True, Nothing) Then
        Exit Sub

      End If

      ' The deletion is written at once through Salva(True), without waiting for a later save.
      oCleGtes.Salva(True)

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  Public Overridable Sub cmdRipristina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRipristina.Click
    Try
      ' A single row that is still in the Added state has no stored version to go back to, so
      ' restore does nothing.
      If dsGtes.Tables("REFITES").Rows.Count = 1 AndAlso dsGtes.Tables("REFITES").Rows(0).RowState = DataRowState.Added Then
        Exit Sub
      End If

      If Not grvGtes.NTSRipristinaRigaCorrenteBefore(dcGtes, True) Then Exit Sub

      oCleGtes.Ripristina(dcGtes.Position, dcGtes.Filter)
      grvGtes.NTSRipristinaRigaCorrenteAfter()

      edRet_codtes.Enabled = False
      ckMostraTutti.Enabled = True

      'dbr4.8.4 ricarica dati solo se arriva a 0 record perchè inserimento forzato
      If dsGtes.Tables("REFITES").Rows.Count = 0 Then
        ' Restoring can remove an unsaved new row. If that leaves the table empty, a new record is
        ' forced again, as at load.
        cmdNuovo_Click(Nothing, Nothing)
        dcGtes.ResetBindings(False)
        dcGtes.MoveFirst()
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoom.Click

    Dim objPars As CLE__PATB
    Dim objPars2 As CLE__PATB

    Try
      ' The destination zoom is filtered by the account held in oCleGtes, and the chosen code is
      ' written back only when it differs from the typed text.
      If edRet_coddest.Focused Then
        objPars = New CLE__PATB
        Call SetFastZoom(edRet_coddest.Text, objPars)
        NTSZOOM.strIn = edRet_coddest.Text
        objPars.lContoCF = oCleGtes.lConto
        NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, objPars)
        If NTSZOOM.strIn <> edRet_coddest.Text Then
          edRet_coddest.NTSTextDB = NTSZOOM.strIn
        End If


      ElseIf edRet_destgruppo.Focused Then

        ' The group destination zoom is filtered by the group account field, so that account must
        ' be filled first. A value of 0 stops the zoom with a message.
        If edRet_contogruppo.TextInt = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, _
                                 130722605906063066, _
                                 "Prima indicare il conto"))
          Exit Sub
        End If

        objPars2 = New CLE__PATB
        Call SetFastZoom(edRet_destgruppo.Text, objPars2)
        NTSZOOM.strIn = edRet_destgruppo.Text
        objPars2.lContoCF = edRet_contogruppo.TextInt
        NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, objPars2)

        If NTSZOOM.strIn <> edRet_destgruppo.Text Then
          edRet_destgruppo.NTSTextDB = NTSZOOM.strIn
        End If

      Else
        NTSCallStandardZoom()
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
    Me.Close()
  End Sub
#End Region

#Region " Gestione Link Promozioni "

  Public Overridable Sub cmdSalvaPromo_Click(sender As System.Object, e As System.EventArgs) Handles cmdSalvaPromo.Click
    Try
      ValidaLastControl()
      ' ValidaLastControl commits the editor still in focus. The row-update handler is then called
      ' directly with Nothing, which is why it checks e before setting Allow.
      grvLink_NTSBeforeRowUpdate(Nothing, Nothing)
    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdRipristinaSalva_Click(sender As System.Object, e As System.EventArgs) Handles cmdRipristinaPromo.Click
    Try
      If grvLink.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, _
                                     130703843274615000, _
                                     "Ripristinare il collegamento alla promozione?")) <> Windows.Forms.DialogResult.Yes Then


        Exit Sub
      End If

      ' RejectChanges returns only the current link row to its last accepted values. Nothing is
      ' written to storage.
      grvLink.NTSGetCurrentDataRow.RejectChanges()

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdCancellaPromo_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancellaPromo.Click
    Try
      If grvLink.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, _
                                     130703843074615000, _
                                     "Scollegare la promozione?" & vbCrLf & _
                                     "Attenzione! La promozione sarà scollegata da tutti i clienti che usano lo stesso tipo tessera!")) <> Windows.Forms.DialogResult.Yes Then

        Exit Sub
      End If

      ' The row is marked deleted and then saved immediately with SalvaPromo(True), so the unlink
      ' takes effect at once.
      grvLink.NTSGetCurrentDataRow.Delete()
      oCleGtes.SalvaPromo(True)

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region " Gestione Duplica "

  Public Overridable Sub cmdDuplica_Click(sender As System.Object, e As System.EventArgs) Handles cmdDuplica.Click
    Dim oFrm As FRMREDUPL

    Try
      oFrm = NTSNewFormModal("FRMREDUPL")
      If Not oFrm.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing) Then Exit Sub
      oFrm.InitEntity(oCleGtes)
      ' The proposed new period starts one year after the current start.
      oFrm.edDataDa.TextData = edRet_dtiniz.TextData.AddYears(1)
      ' An end date in year 2099 or later is copied unchanged, while any earlier end date moves
      ' forward by one year.
      If edRet_dtscad.TextData.Year < 2099 Then
        oFrm.edDataA.TextData = edRet_dtscad.TextData.AddYears(1)
      Else
        oFrm.edDataA.TextData = edRet_dtscad.TextData
      End If
      If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then

        ' Duplica copies the current code into the chosen period. Only when it succeeds is the
        ' list reloaded, so the copy appears.
        If oCleGtes.Duplica(edRet_codtes.TextInt, oFrm.edDataDa.TextData, oFrm.edDataA.TextData) Then
          CaricaDati()
        End If
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "Gestione evento su Grid Tipologia tessera"

  Public Overridable Sub grvGtes_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvGtes.NTSBeforeRowUpdate
    Try
      ' While insertion is switched on, a row is being added from code, and saving is skipped.
      If grvGtes.NTSAllowInsert Then
        Exit Sub
      End If

      If Not Salva() Then
        e.Allow = False
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub grvGtes_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGtes.NTSFocusedRowChanged
    Try
      ' Promotions are loaded only for a row whose ret_codrett is nonzero. For no row or a zero
      ' code, the shared table is cleared and the link grid is disabled.
      If Not grvGtes.NTSGetCurrentDataRow Is Nothing AndAlso NTSCInt(grvGtes.NTSGetCurrentDataRow("ret_codrett")) <> 0 Then


        If Not oCleGtes.CaricaPromozioniDaTipoTessera(NTSCInt(grvGtes.NTSGetCurrentDataRow("ret_codrett"))) Then
          Exit Sub
        End If

        If bSbloccaPromozioni Then grvLink.Enabled = True

      Else
        ' Setting the shared table to Nothing, then binding it below, leaves the promotion grid
        ' empty.
        oCleGtes.dttSharedPromo = Nothing
        grvLink.Enabled = False
      End If

      ' The promotion grid is rebound after every focus change, because
      ' CaricaPromozioniDaTipoTessera fills dttSharedPromo for the newly focused type.
      dcPromo.DataSource = oCleGtes.dttSharedPromo
      grLink.DataSource = dcPromo

      CaricaUtilizzoTipoTessera()

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "Gestione evento su Grid Promo"

  Public Overridable Sub grvLink_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLink.NTSBeforeRowUpdate
    Try
      If grvLink.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If Not oCleGtes.SalvaPromo(False) Then
        ' A failed promotion save keeps the grid on the row, but only when the call came from the
        ' grid and e exists.
        If e IsNot Nothing Then e.Allow = False
      End If

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

  Public Overridable Sub ckMostraTutti_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckMostraTutti.CheckedChanged
    Try

      ' Toggling the filter reloads everything through Apri with the new show-all value. This is
      ' why the box is disabled while a new row is pending.
      CaricaDati()

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#Region "Gestione provvigioni sconti speciali commistioni"

  Public Overridable Sub cmdCreaTipt_Click(sender As System.Object, e As System.EventArgs) Handles cmdCreaTipt.Click
    Try
      If grvGtes.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, _
                                     130703861540298814, _
                                     "Procedere con la generazione automatica?")) <> Windows.Forms.DialogResult.Yes Then


        Exit Sub
      End If

      ' The generated type code is written into the current row and becomes a change that Salva
      ' will store.
      grvGtes.NTSGetCurrentDataRow.Item("ret_codrett") = oCleGtes.GeneraTipoTAutomatico()

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "Funzioni personalizzate"
  Public Overridable Function Salva() As Boolean
    Try
      ValidaLastControl()

      ' With no changes, Salva returns True, so callers such as cmdNuovo_Click and FormClosing go
      ' ahead. After an exception the function returns the default False.
      If oCleGtes.RecordIsChanged Then
        If Not GctlControllaOutNotEqual() Then Return False

        If Not oCleGtes.Salva(False) Then
          Return False
        End If

        ' Once saved, the record is no longer new, so its code is locked and the filter is enabled
        ' again.
        edRet_codtes.Enabled = False
        ckMostraTutti.Enabled = True
      End If

      Return True

    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub CaricaDati()
    Try
      ' Apri fills dsGtes for the current company, the two caller codes and the show-all filter.
      ' If it fails, the form closes, because it has no data to show.
      If Not oCleGtes.Apri(DittaCorrente, _
                           NTSCInt(oCallParams.dPar1), _
                           dsGtes, _
                           NTSCInt(oCallParams.dPar2), _
                           ckMostraTutti.Checked) Then
        Me.Close()
        Exit Sub
      End If

      dcGtes.DataSource = dsGtes.Tables("REFITES")
      ' AcceptChanges makes the freshly loaded rows start in the Unchanged state, so loading alone
      ' does not count as an edit.
      dsGtes.AcceptChanges()

      grGtes.DataSource = dcGtes

      CaricaUtilizzoTipoTessera()
    Catch Err As Exception
      GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

End Class
