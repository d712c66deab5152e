' Drives a document list-and-edit form: it reacts to closing, keys, drag-and-drop and to changes
' in the filter fields, and hands the real work to oCleBoll, oMenu and RicercaDoc. Closing
' persists user preferences through oMenu.SaveSettingBus, then either saves or restores the open
' document and releases its lock. Most filter handlers end by calling RicercaDoc, but only when
' NTSInFormLoad and bInFormActivateFirst are both False, so loading and first activation don't
' fire repeated searches. The flags bInClosing, bInInizializzazioneDate and bNoResetDttOpens are
' shared across handlers to suppress work while another step is running.
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports System
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraTab
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Collections.Generic

Partial Public Class FRMVEBOLL
	Inherits FRM__CHIL

#Region "Events Form"
  Public Overridable Sub FRMVEBOLL_FormClosing( _
  ByVal sender As Object, _
  ByVal e As System.Windows.Forms.FormClosingEventArgs) _
  Handles Me.FormClosing

    Try

      ' bInClosing stays True for the whole closing sequence and is reset in the Finally block,
      ' even when the close is cancelled.
      bInClosing = True

      'salvo l'ordine di visual della griglia per il doc corrente
      oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "RecordOrdinaModo", _
                           CLN__STD.NTSCStr(oCleBoll.nOrdrig), _
                           " ", True, True, False)

      ' The splitter height is stored before any save or restore, so the layout is kept even if
      ' the close is later cancelled.
      oMenu.SaveSettingBus("BSVEBOLL", "Recent", ".", _
                  "SplitterLayout", _
                  Me.pnWingBottom.Height.ToString(), _
                  " ", True, True, False)

      'Se il tasto di salvataggio è attivo
      If tsBoll.Visible = True Then

        'in modifica
        If tlbSalva.Enabled = True Then
          'Salvo prima di chiudere 
          If Salva(-1, True) = False Then
            ' A failed save cancels the close and exits before any settings, instance ids or the
            ' document lock are touched, so the form stays usable with its data intact.
            e.Cancel = True
            Exit Sub
          End If
        Else 'se in inserimento
          ' When the save button is disabled, the document is restored instead; if that fails the
          ' form stays open for the same reason.
          If Me.RipristinaDocumento() = False Then
            e.Cancel = True
            Exit Sub
          End If
        End If

      End If

      ' The last document type, series, year and the toolbar toggles are persisted only when the
      ' year field is not 1900.
      If edAnnoDoc.Text <> "1900" Then

        'salvo le impostazioni del doc corrente
        If Not oApp.oGvar.bModelliDoc Then
          ' Type and series are remembered only when document models are off; the year is
          ' remembered in both cases.
          oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", _
                               "LastTipoDoc", _
                               cbTipoDoc.SelectedValue.ToString(), _
                               " ", True, True, False)

          oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", _
                               "LastSerieDoc", _
                               edSerieDoc.Text, _
                               " ", True, True, False)
        End If

        oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", _
                             "LastAnnoDoc", _
                             edAnnoDoc.Text, _
                             " ", True, True, False)


        ' Checked toggles are stored as the text "-1" and unchecked ones as "0"; the readers
        ' elsewhere test Val(...) <> 0, so any non-zero text counts as checked.
        oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", _
                    "ReportStampaEtiSov", _
                    CLN__STD.NTSCStr(IIf(tlbStampaEtichetteSovrac.Checked = True, "-1", "0")), _
                    " ", True, True, False)

        oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", _
                    "ReportStampaEtiSovAutom", _
                    CLN__STD.NTSCStr(IIf(tlbStampaEtichetteSovracAutomatica.Checked = True, "-1", "0")), _
                    " ", True, True, False)

        oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", _
                    "Salvanuovo", _
                    CLN__STD.NTSCStr(IIf(tlbSalvanuovo.Checked = True, "-1", "0")), _
                    " ", True, True, False)

        oMenu.SaveSettingBus("BSVEBOLL", "RECENT", ".", _
                             "RiapriDopoSalva", _
                             CLN__STD.NTSCStr(IIf(tlbRiapriDopoSalva.Checked = True, "-1", "0")), _
                             " ", True, True, False)

      End If



      'se entro nella modalita progetto pm
      If oCleBoll.bModPM = True Then
        'ripristino il campo instId ai valori iniziali
        oMenu.ResetTblInstId("TTPROESEC", False, oCleBoll.lIIttproesebappo)
        ' Both PM tables get back the instance ids that oCleBoll kept, so they are not left at
        ' values set during this session.
        oMenu.ResetTblInstId("TTTASKS", False, oCleBoll.lIItttasks)
      End If

      ' Entity handlers and the document lock are released on every close that gets this far,
      ' whether the document was saved or restored.
      oCleBoll.RemoveHandlerEntity()

      oCleBoll.DocumentLockRemove()

      ' The production load runs last, after the lock is gone, and only when bCreaCarProd was set
      ' elsewhere.
      If bCreaCarProd Then
        CreaCaricoProduzione()
      End If

    Catch Ex As Exception
      ' Errors are reported but do not set e.Cancel, so an exception in this handler does not keep
      ' the form open.
      CLN__STD.GestErr(Ex, Me, "")
    Finally
      bInClosing = False
    End Try

  End Sub

  Public Overridable Sub FRMVEBOLL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Dim llCodEvaso As Decimal = 0

    Try

      ' Two keys less than 50 ms apart remove the F8 shortcut from tlbRipristina; the next slower
      ' key puts it back. For example, keys at 0 ms and 30 ms leave the second one without the
      ' shortcut, while a key at 200 ms restores F8.
      If CLN__STD.NTSCDec(Date.Now.Subtract(dtLastCellKeyPress).TotalMilliseconds) < 50 Then
        tlbRipristina.ItemShortcut = Nothing
      Else
        tlbRipristina.ItemShortcut = New BarShortcut(Keys.F8)
      End If
      ' The time is updated on every key so the gap is always measured from the previous key
      ' press.
      dtLastCellKeyPress = Date.Now

      ' Shift+Q without Alt or Ctrl acts only on the enabled price column of an existing row;
      ' anywhere else the key passes through unchanged.
      If e.KeyCode = Keys.Q And e.Shift = True And e.Alt = False And e.Control = False _
          And grvRighe.NTSGetCurrentDataRow Is Nothing = False _
          And grvRighe.FocusedColumn.Name = "ec_prezzo" _
          And ec_prezzo.Enabled = True Then

        'Scorpora Prezzo
        e.Handled = True
        ' e.Handled is set even if ScorporaPrezzo returns False; only on success is the character
        ' suppressed and focus moved to the next column.
        If oCleBoll.ScorporaPrezzo(grvRighe.NTSGetCurrentDataRow) Then
          e.SuppressKeyPress = True
          grvRighe.NTSMoveNextColunn()
        End If
      End If


    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  ''' <summary>
  ''' Accepts a text payload of the form "BNDKKONS:Ordini|row|row...", where each row holds
  ''' type;account;number;series;year;row number;quantity separated by semicolons.
  ''' </summary>
  Public Overridable Sub FRMVEBOLL_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
    Dim strDK As String = ""
    Dim LsDatiDk() As String = Nothing
    Dim LsDatiDkRiga() As String = Nothing
    Dim nIndDatiDK As Integer = 0


    Try

      strDK = CLN__STD.NTSCStr(e.Data.GetData(DataFormats.Text))
      ' Empty or non-text drops are ignored; any other header in the first segment is ignored as
      ' well.
      If strDK.Trim() = "" Then Exit Sub

      'scompongo la stringa in ingresso
      LsDatiDk = strDK.Split("|"c)
      If LsDatiDk(0) <> "BNDKKONS:Ordini" Then Exit Sub

      Cursor = Cursors.WaitCursor

      ' Segment 0 is the header, so the loop starts at 1; only the first row is checked for
      ' document type and account, and later rows go straight to EvadiRigaOrdineDkkons.
      For nIndDatiDK = 1 To LsDatiDk.Length - 1
        LsDatiDkRiga = LsDatiDk(nIndDatiDK).Split(";"c)

        If nIndDatiDK = 1 Then
          ' Each source row type needs matching document types: R needs one of the listed customer
          ' types, O needs M or L, H needs T, X needs B or Z. Any other type code is not checked.
          Select Case LsDatiDkRiga(0)

            Case "R"
              If Not New List(Of String)({NTSTipoRk.Tipi.Fatt_Imm_Em__A, _
                                          NTSTipoRk.Tipi.DDT_Em__B, _
                                          NTSTipoRk.Tipi.Corrispettivo__C, _
                                          NTSTipoRk.Tipi.Ric_Fisc_Em__F, _
                                          NTSTipoRk.Tipi.Fatt_Ric_Fisc_Em__S, _
                                          NTSTipoRk.Tipi.Nota_Prel__W _
                          }).Contains(Me.cbTipoDoc.SelectedValue) Then

                oApp.MsgBoxErr(oApp.Tr(Me, 129684164561060184, "Per evadere degli 'Impegni cliente' è necessario che il tipo documento sia 'DDT emesso o Fattura immediata emessa o Corrispettivo o Ric.Fiscale Emessa o Fatt.Ric.Fisc. Emessa o Nota di prelievo'"))
                Exit Sub
              End If

            Case "O"
              If cbTipoDoc.SelectedValue <> "M" And cbTipoDoc.SelectedValue <> "L" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129684148420877812, "Per evadere degli 'Ordini fornitore' è necessario che il tipo documento sia 'DDT ricevuto o Fattura immediata ricevuta'"))
                Exit Sub
              End If

            Case "H"
              If cbTipoDoc.SelectedValue <> "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129684147930936943, "Per evadere degli 'Ordini di produzione' è necessario che il tipo documento sia 'Carico da produzione'"))
                Exit Sub
              End If

            Case "X"
              If cbTipoDoc.SelectedValue <> "B" And cbTipoDoc.SelectedValue <> "Z" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129684157440145655, "Per evadere degli 'Impegni di trasferimento' è necessario che il tipo documento sia 'DDT emesso o Bolla di movim. interna'"))
                Exit Sub
              End If

          End Select

          ' With a document already loaded its account must equal the dropped one; with no
          ' document a new one is created and gets the dropped account. Because of this, rows can
          ' only come from one account.
          If pnGriglia.Visible Then
            'se la griglia è gia caricata assicuro che il cliente sia corretto
            If CLN__STD.NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_conto")) <> CLN__STD.NTSCInt(LsDatiDkRiga(1)) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129684160866751675, "L'intestatario del documento e' diverso da quello delle righe da evadere"))
              Exit Sub
            End If

          Else
            'se invece la griglia è vuota inserisco direttamente il documento
            Me.tlbNuovo_ItemClick(tlbNuovo, Nothing)
            dsBoll.Tables("TESTA").Rows(0)("et_conto") = CLN__STD.NTSCInt(LsDatiDkRiga(1))
          End If

          ' Switching to the rows tab and the article column happens only if the header is valid,
          ' but the rows below are processed either way.
          If oCleBoll.OkTestata Then
            tsBoll.SelectedTabPageIndex = 1
            grRighe.Focus()
            grvRighe.FocusedColumn = ec_codart
          End If

        End If

        'faccio una chiamata al carica per ogni riga
        '"RC_TIPORIG;RC_CONTO;RC_NUMDOC;RC_ALFDOC;RC_ANNDOC;RC_NUMRIG;RC_IMPEVA"
        oCleBoll.EvadiRigaOrdineDkkons(LsDatiDkRiga(0), CLN__STD.NTSCInt(LsDatiDkRiga(2)), _
                                       LsDatiDkRiga(3), CLN__STD.NTSCInt(LsDatiDkRiga(4)), _
                                       CLN__STD.NTSCInt(LsDatiDkRiga(5)), CLN__STD.NTSCDec(LsDatiDkRiga(6)))


      Next
    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    Finally
      ' The wait cursor is set after the header checks and reset in Finally, so an early exit or
      ' an exception never leaves it showing.
      Cursor = Cursors.Default
    End Try

  End Sub
#End Region

  ''' <summary>
  ''' Splits a "type|model" start parameter: "B|M1" returns "B" and sets strModello to "M1". Input
  ''' without "|" is returned as is and strModello is left untouched.
  ''' </summary>
  Public Overridable Function ParametriAvvio_SeparaTiporkModello(ByVal strTipoRkIn As String, _
                                                      ByRef strModello As String) As String

    Try
      If strTipoRkIn.Contains("|") = False Then
        Return strTipoRkIn
      End If

      'separo il tiporkmodello
      Dim lsVar() As String = strTipoRkIn.Split("|"c)
      strModello = lsVar(1)
      Return lsVar(0)

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

    Return strTipoRkIn
  End Function

  ''' <summary>
  ''' Splits a "year|model" start parameter in the same way: numeric input is returned as an integer
  ''' with strModello unchanged; otherwise the part before "|" is converted and the part after
  ''' becomes the model. On an exception the function ends without a Return and gives 0.
  ''' </summary>
  Public Overridable Function ParametriAvvio_SeparaAnnoModello(ByVal strAnnoIn As String, _
                                                   ByRef strModello As String) As Integer

    Try
      If IsNumeric(strAnnoIn) Then
        Return CLN__STD.NTSCInt(strAnnoIn)
      End If

      'separo il Annomodello
      Dim lsVar() As String = strAnnoIn.Split("|"c)
      strModello = lsVar(1)
      Return CLN__STD.NTSCInt(lsVar(0))

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Function

  ''' <summary>
  ''' Returns True without doing anything when document models are off. Otherwise, if no model is
  ''' given, a zoom filtered by the document type asks for one; an empty choice returns False.
  ''' </summary>
  Public Overridable Function ImpostaModelloParametriApertura(ByVal strTipoRk As String, _
                                               ByVal strModello As String) As Boolean

    Try
      If Not oApp.oGvar.bModelliDoc Then Return True

      ' strModello is ByVal, so a model picked in the zoom reaches only ceModd.strModelloCodice,
      ' not the caller.
      If strModello = "" Then
        'Richiamo il modello documento
        Dim ocLdp As New CLE__CLDP
        ocLdp.ctlPar1 = New List(Of String)({strTipoRk})

        NTSZOOM.ZoomStrIn("ZOOMMODELLIDOC", Me.DittaCorrente, ocLdp)
        strModello = NTSZOOM.strIn.Trim()
        If strModello = "" Then Return False

      End If


      'Passa il C.modello passato all'openform
      ceModd.strModelloCodice = strModello

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try

  End Function


  ''' <summary>
  ''' While either account field has focus, the lookup table is swapped: issued documents search
  ''' customers, received ones search suppliers, and the global flag widens both to the combined
  ''' registry. Focus anywhere else keeps the table the caller asked for.
  ''' </summary>
  Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, _
                                                        ByVal strDescr As String, _
                                                        ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
    Try
      If edEt_conto.ContainsFocus Or edEt_contfatt.ContainsFocus Then

        If oCleBoll.bDocEmesso Then
          ''se è un doc emesso
          strTabName = "ANAGRA_CLI"
        Else
          ''se è un doc ricevuto
          strTabName = "ANAGRA_FOR"
        End If

        'se devo leggere nell'anagrafe cf
        If oApp.oGvar.bAutoCompleteIgnoraCF = True Then
          strTabName = "ANAGRACF"
        End If
      End If

      ' An exception skips this call and the function returns False by default.
      Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Function


  Public Overridable Sub cbTipoDoc_SelectedIndexChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles cbTipoDoc.SelectedIndexChanged

    Try
      ' Nothing runs during form load, so the later NTSInFormLoad check before RicercaDoc matters
      ' only for bInFormActivateFirst.
      If Me.NTSInFormLoad Then Exit Sub

      ' A new type invalidates the document number and, unless bNoResetDttOpens is set, the list
      ' of documents opened so far.
      edNumDoc.Text = "0"
      If bNoResetDttOpens = False Then dttOpens.Clear()

      If Me.cbTipoDoc.SelectedIndex = -1 Then Me.cbTipoDoc.SelectedIndex = 0

      'Controlla se il tipo Rk dovrà possedere una solo numerazione per serie
      Dim StrSoloSerieLast As String = oMenu.GetSettingBusDitt(Me.DittaCorrente, _
                                                               "BSVEBOLL", _
                                                               "OPZIONI", ".", _
                                                               "SoloSerie", "?", _
                                                               Me.cbTipoDoc.SelectedValue, "?")

      ' "?" is the default returned when no SoloSerie option exists for the type; an empty stored
      ' value means a blank series, so it becomes " " to tell it apart from "?".
      If StrSoloSerieLast = "" Then StrSoloSerieLast = " "

      ' A configured series is forced in upper case and the field is locked; without one the field
      ' is re-enabled through GctlSetEnable.
      If StrSoloSerieLast <> "?" Then
        If StrSoloSerieLast.ToUpper <> edSerieDoc.Text Then edSerieDoc.Text = StrSoloSerieLast.ToUpper
        edSerieDoc.Enabled = False
      Else
        Me.GctlSetEnable(edSerieDoc)
      End If

      'riconfigura numerazione y/N. / Rules Prot. FE
      If edNumDoc.strNomeCampo <> "" Then

        ' GctlTipoDoc caches the last type, so numbering rules, barcode input and NP blocks are
        ' rebuilt only when the type really changes and the number field is bound.
        If GctlTipoDoc <> cbTipoDoc.SelectedValue Then

          GctlTipoDoc = Me.cbTipoDoc.SelectedValue
          GctlSetRoules()

          'riconfigura barcode in inserimento
          GestisciBarcodeIn()

          'riconfigura blocchi NP
          SetBlocchiNP()
        End If
      End If

      'selezione tipork
      ' Questo serve a filtrare gli Io dal TipoRk utilizzato
      NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue

      ' The document register is read for the new type before the zoom, status and search steps
      ' that follow it.
      oCleBoll.LeggiRegistroDoc(cbTipoDoc.SelectedValue)

      'configura zoom conto appunto
      ConfiguraZoomContoHome()

      VisualizzaStatusFE()

      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

      ' Final label printing toggles are stored per document type, so the toolbar shows the choice
      ' saved for the newly selected type.
      tlbStampaEtichetteFinale.Checked = Val(oMenu.GetSettingBusDitt(Me.DittaCorrente, _
                                                                  "BSVEBOLL", _
                                                                  "RECENT", ".", _
                                                                  "ReportStampaEtiFin", _
                                                                  "0", CLN__STD.NTSCStr(Me.cbTipoDoc.SelectedValue), "0")) <> 0


      tlbStampaEtichetteFinaleAutomatica.Checked = Val(oMenu.GetSettingBusDitt(Me.DittaCorrente, _
                                                                  "BSVEBOLL", _
                                                                  "RECENT", ".", _
                                                                  "ReportStampaEtiFinAutomatica", _
                                                                  "0", CLN__STD.NTSCStr(Me.cbTipoDoc.SelectedValue), "0")) <> 0

      NascondiColonneNonConfigurate()

      'ridisegno bottoni MES e WMS per adeguare la descrizione al tipo documento
      If oCleBoll.bModMES_WMS Then UpdateStatusMESDescription(Me.cbTipoDoc.SelectedValue)

      ' nCarProdInVendita is reloaded only for types A, B, C, E, F, N and S; any other type keeps
      ' the previous value.
      If New String() {"A", "B", "C", "E", "F", "N", "S"}.Contains( _
                        CLN__STD.NTSCStr(Me.cbTipoDoc.SelectedValue).ToUpper) Then
        nCarProdInVendita = CLN__STD.NTSCInt( _
          Val(oMenu.GetSettingBus("BSVEBOLL", _
                               "OPZIONI", ".", _
                               "CarProdInVendita", "0", CLN__STD.NTSCStr(Me.cbTipoDoc.SelectedValue), "0")))
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edAnnoDoc_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edAnnoDoc.ValidatedAndChanged

    Try
      ' Can fire before oCleBoll exists, so it leaves early in that case.
      If oCleBoll Is Nothing Then Exit Sub
      edNumDoc.Text = "0"

      If bNoResetDttOpens = False Then dttOpens.Clear()

      ' bInInizializzazioneDate makes the date handlers skip their own RicercaDoc while both dates
      ' are rewritten here; one search runs at the end instead of three.
      bInInizializzazioneDate = True

      ' With no day offsets set, the range always becomes 1 January to 31 December of the chosen
      ' year. With offsets, it is reset only when the range starts in a later year or ends in an
      ' earlier year than the chosen one, so a range that overlaps year Y is kept.
      If oCleBoll.lDataIniGGIndietro = 0 And oCleBoll.lDataFinGGAvanti = 0 Then
        edDataDa.TextData = New Date(edAnnoDoc.TextInt, 1, 1)
        edDataA.TextData = New Date(edAnnoDoc.TextInt, 12, 31)
      Else
        If edDataDa.TextData.Year > edAnnoDoc.TextInt Or _
           edDataA.TextData.Year < edAnnoDoc.TextInt Then
          edDataDa.TextData = New Date(edAnnoDoc.TextInt, 1, 1)
          edDataA.TextData = New Date(edAnnoDoc.TextInt, 12, 31)
        End If
      End If

      bInInizializzazioneDate = False

      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then RicercaDoc()

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    Finally
      ' Cleared again in Finally so an exception cannot leave the date handlers silenced.
      bInInizializzazioneDate = False
    End Try
  End Sub

  Public Overridable Sub edSerieDoc_TextChanged( _
ByVal sender As Object, _
ByVal e As System.EventArgs) _
Handles edSerieDoc.TextChanged

    Try

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Handles edSerieDoc despite its name: it forces upper case, replaces the text with what
  ''' TestSerieMaxLen returns, then searches.
  ''' </summary>
  Public Overridable Sub edAlfdoc_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edSerieDoc.ValidatedAndChanged

    Dim strAppo As String = ""

    Try
      If edSerieDoc.Text <> edSerieDoc.Text.ToUpper Then
        edSerieDoc.Text = edSerieDoc.Text.ToUpper
      End If

      strAppo = CLN__STD.TestSerieMaxLen(edSerieDoc.Text, True)

      If strAppo <> edSerieDoc.Text Then
        edSerieDoc.Text = strAppo
      End If

      ' The number goes back to 0 unless the component keeps it on a series change; oCleBoll may
      ' still be Nothing here.
      If oCleBoll Is Nothing = False Then
        If oCleBoll.bCambioSerieMantieniNumero = False Then
          edNumDoc.Text = "0"
        End If
      End If

      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edRiferim_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edRiferim.ValidatedAndChanged

    Try
      ' Like the other filter handlers, any change triggers a new search outside form load and
      ' first activation.
      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub edNumDocEsteso_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edNumDocEsteso.ValidatedAndChanged

    Try
      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then

        RicercaDoc()

      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edConto_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edConto.ValidatedAndChanged

    Dim tbKey As New DataTable

    Try
      ' Clearing the account removes its description and searches again with no account filter.
      If edConto.TextInt = 0 Then

        lbDesConto.Text = ""

        If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
          RicercaDoc()
        End If
        Exit Sub
      End If

      'Controllo validità codice conto
      If oMenu.ValCodiceDb(edConto.Text, _
                           Me.DittaCorrente, _
                           "ANAGRA", "N", "", tbKey, "", "", "") Then

        ' The account must exist in ANAGRA and its an_tipo must not be "S"; both kinds of failure
        ' show the same message and reset the field to 0.
        If CLN__STD.NTSCStr(tbKey.Rows(0)("an_tipo")) <> "S" Then

          lbDesConto.Text = CLN__STD.NTSCStr(tbKey.Rows(0)("an_descr1"))
        Else

          oApp.MsgBoxErr(oApp.Tr(Me, 130748705336691532, "Conto " & _
                                    "'|" & edConto.Text & "|'" & _
                                    " non valido"))
          edConto.TextInt = 0
          lbDesConto.Text = ""

        End If

      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 130748705336691532, "Conto " & _
                                  "'|" & edConto.Text & "|'" & _
                                  " non valido"))
        edConto.TextInt = 0
        lbDesConto.Text = ""


      End If

      ' The search runs even after a rejected account, now with account 0.
      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edTipoBf_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edTipobf.ValidatedAndChanged

    Dim strDes As String = ""

    Try
      ' Unlike the account field, clearing the B/F type only empties the label and exits without a
      ' new search.
      If edTipobf.TextInt = 0 Then
        lbDesTipoBf.Text = ""
        Exit Sub
      End If

      'Controllo validità codice tipo B\F
      If oMenu.ValCodiceDb(edTipobf.Text, Me.DittaCorrente, _
                           "TABTPBF", "N", strDes, Nothing, "", "", "") Then
        lbDesTipoBf.Text = strDes
      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 130748705336691533, "Tipo B\F " & _
                                  "'|" & edTipobf.Text & "|'" & _
                                  " non valido"))
        ' An invalid type is reset to 0 and the search still runs with that value.
        edTipobf.TextInt = 0
        lbDesTipoBf.Text = ""
      End If

      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edArticolo_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edArticolo.ValidatedAndChanged

    Dim strDes As String = ""

    Try

      ' The code is trimmed and upper-cased before validation, so lookups and searches always use
      ' the normalised text.
      edArticolo.Text = edArticolo.Text.Trim().ToUpper

      ' An empty article clears its description and exits without searching again.
      If edArticolo.Text = "" Then
        lbDesArtico.Text = ""

        Exit Sub
      End If

      'Controllo validita codice articolo
      If oMenu.ValCodiceDb(edArticolo.Text, Me.DittaCorrente, _
                           "ARTICO", "S", strDes, Nothing, "", "", "") Then
        lbDesArtico.Text = strDes
      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 130748705336601533, "Articolo " & _
                                  "'|" & edArticolo.Text & "|'" & _
                                  " non valido"))
        edArticolo.Text = ""
        lbDesArtico.Text = ""
      End If

      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub edDataDa_ValidatedAndChanged( _
ByVal sender As Object, _
ByVal e As System.EventArgs) _
Handles edDataDa.ValidatedAndChanged

    Try
      ' bInInizializzazioneDate keeps this from searching while edAnnoDoc_ValidatedAndChanged
      ' rewrites the range.
      If Me.NTSInFormLoad = False And _
         bInFormActivateFirst = False And _
         bInInizializzazioneDate = False Then
        RicercaDoc()
      End If
    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub edDataA_ValidatedAndChanged( _
ByVal sender As Object, _
ByVal e As System.EventArgs) _
Handles edDataA.ValidatedAndChanged

    Try
      If Me.NTSInFormLoad = False And _
         bInFormActivateFirst = False And _
         bInInizializzazioneDate = False Then
        RicercaDoc()
      End If
    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub edNumpar_ValidatedAndChanged( _
  ByVal sender As Object, _
  ByVal e As System.EventArgs) _
  Handles edNumpar.ValidatedAndChanged
    Try
      If Me.NTSInFormLoad = False And bInFormActivateFirst = False Then
        RicercaDoc()
      End If

    Catch Ex As Exception
      CLN__STD.GestErr(Ex, Me, "")
    End Try
  End Sub

End Class
