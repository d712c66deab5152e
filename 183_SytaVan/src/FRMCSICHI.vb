' Window for entering a customer service call: it fills the priority and status lists, configures
' the input controls and binds them to columns of the NNCHIAM table held in dsIchi through dcIchi,
' while oCleIchi loads, creates and saves the data. On load it checks that required setup tables
' have rows, reads module flags and user settings into oCleIchi, starts a new call and only then
' binds the controls, so the binding source already points at a data table. Saving always goes
' through Salva, which both the New button and form closing call, so pending edits are offered for
' saving before they are replaced or dropped.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__STR
Imports SytaVan.CLU__STR
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__LOG
Imports SytaVan.CLN_DATE

Partial Public Class FRMCSICHI
  Inherits FRM__CHIL

#Region " Dichiarazioni "

  ''' <summary>
  ''' Business object that fills dsIchi, holds the options read at load and performs the actual
  ''' save; its RecordIsChanged flag decides whether Salva asks anything.
  ''' </summary>
  Public oCleIchi As CLECSICHI
  ''' <summary>
  ''' Dataset filled by oCleIchi.Nuovo; its NNCHIAM table is what the controls edit, and row 0 of it
  ''' supplies the call number shown in lbTestata.
  ''' </summary>
  Public dsIchi As DataSet
  ''' <summary>
  ''' Binding source between NNCHIAM and the controls; it gets its DataSource in tlbNuovo_ItemClick,
  ''' which Load runs before Bindcontrols attaches the controls.
  ''' </summary>
  Public dcIchi As BindingSource

  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbNuovo As NTSBarButtonItem
  Public WithEvents tlbSalva As NTSBarButtonItem
  Public WithEvents tlbCancella As NTSBarButtonItem
  Public WithEvents tlbRipristina As NTSBarButtonItem
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Public WithEvents tlbPrimo As NTSBarButtonItem
  Public WithEvents tlbPrecedente As NTSBarButtonItem
  Public WithEvents tlbSuccessivo As NTSBarButtonItem
  Public WithEvents tlbUltimo As NTSBarButtonItem
  Public WithEvents edOp_codlead As NTSTextBoxNum
  Public WithEvents edOp_codperv As NTSTextBoxNum
  Public WithEvents edOp_opricc As NTSTextBoxNum
  Public WithEvents edOp_orachia As NTSTextBoxNum
  Public WithEvents edOp_datchia As NTSTextBoxData
  Public WithEvents lbXx_codlead As NTSLabel
  Public WithEvents lbXx_codperv As NTSLabel
  Public WithEvents lbXx_opricc As NTSLabel
  Public WithEvents lbTestata As NTSLabel
  Public WithEvents cbOp_prior As NTSComboBox
  Public WithEvents edOp_persona As NTSTextBoxStr
  Public WithEvents lbXx_respcl As NTSLabel
  Public WithEvents edOp_respcl As NTSTextBoxNum
  Public WithEvents opPersona1 As NTSRadioButton
  Public WithEvents opPersona0 As NTSRadioButton
  Public WithEvents edOp_matric1 As NTSTextBoxStr
  Public WithEvents lbXx_codart As NTSLabel
  Public WithEvents edOp_codart As NTSTextBoxStr
  Public WithEvents edOp_oggetto As NTSTextBoxStr
  Public WithEvents edOp_note As NTSMemoBox
  Public WithEvents pnBottom As NTSPanel
  Public WithEvents edOp_idprepag As NTSTextBoxNum
  Public WithEvents edOp_numcontr As NTSTextBoxNum
  Public WithEvents cbOp_status As NTSComboBox
  Public WithEvents edOp_orascad As NTSTextBoxNum
  Public WithEvents edOp_datscad As NTSTextBoxData
  Public WithEvents lbXx_codtchi As NTSLabel
  Public WithEvents edOp_codtchi As NTSTextBoxNum
  Public WithEvents ckOp_assegnato As NTSCheckBox
  Public WithEvents lbXx_opinc As NTSLabel
  Public WithEvents edOp_opinc As NTSTextBoxNum
  Public WithEvents lbXx_opresp As NTSLabel
  Public WithEvents edOp_opresp As NTSTextBoxNum
  Public WithEvents lbXx_codmsos As NTSLabel
  Public WithEvents edOp_codmsos As NTSTextBoxNum
  Public WithEvents edOp_orachiu As NTSTextBoxNum
  Public WithEvents edOp_datchiu As NTSTextBoxData
  Public WithEvents tlbStampa As NTSBarButtonItem
  Public WithEvents tlbStampaVideo As NTSBarButtonItem
  Public WithEvents tlbApri As NTSBarButtonItem
  Public WithEvents tlbSelMatric As NTSBarMenuItem
  Public WithEvents tlbAggiornaApri As NTSBarButtonItem
  Public WithEvents tlbPropRespRepTec As NTSBarMenuItem

  ''' <summary>
  ''' Builds the fixed lookup tables behind the priority and status combos, so these must exist
  ''' before binding pushes op_prior and op_status values into them.
  ''' </summary>
  Public Overridable Sub CaricaCombo()
    Dim dtOp_prior As New DataTable
    Dim dtOp_status As New DataTable

    Try
      ' The priority code column is Decimal, so the "1" and "2" strings added below are converted
      ' to numbers when the rows are stored.
      dtOp_prior.Columns.Add("cod", GetType(Decimal))
      dtOp_prior.Columns.Add("val", GetType(String))
      ' The low priority is given as a Decimal literal, so its value does not depend on the
      ' table's locale or the current culture's decimal separator.
      dtOp_prior.Rows.Add(New Object() {0.5D, "Bassa"})
      dtOp_prior.Rows.Add(New Object() {"1", "Normale"})
      dtOp_prior.Rows.Add(New Object() {"2", "Alta"})
      ' AcceptChanges leaves the lookup rows Unchanged, so the combo source carries no pending
      ' edits.
      dtOp_prior.AcceptChanges()
      cbOp_prior.DataSource = dtOp_prior
      ' ValueMember is the value written to the bound column and DisplayMember is the label the
      ' user sees, e.g. choosing "Alta" stores 2 in op_prior.
      cbOp_prior.ValueMember = "cod"
      cbOp_prior.DisplayMember = "val"

      ' Status codes are single letters, and each letter maps to one description in the list
      ' below.
      dtOp_status.Columns.Add("cod", GetType(String))
      dtOp_status.Columns.Add("val", GetType(String))
      dtOp_status.Rows.Add(New Object() {"D", "Da verificare"})
      dtOp_status.Rows.Add(New Object() {"A", "Aperto/da trattare"})
      dtOp_status.Rows.Add(New Object() {"E", "In esecuzione"})
      dtOp_status.Rows.Add(New Object() {"H", "In attesa di ricevimento apparecchio"})
      dtOp_status.Rows.Add(New Object() {"I", "In attesa di spedizione apparecchio"})
      dtOp_status.Rows.Add(New Object() {"O", "Sospeso in attesa di risposta"})
      dtOp_status.Rows.Add(New Object() {"S", "Sospeso/da riprendere"})
      dtOp_status.Rows.Add(New Object() {"Q", "Ordinare ricambi"})
      dtOp_status.Rows.Add(New Object() {"R", "In attesa di ricambi"})
      dtOp_status.Rows.Add(New Object() {"C", "Chiuso con successo"})
      dtOp_status.Rows.Add(New Object() {"Z", "Chiuso/non riparato"})
      dtOp_status.Rows.Add(New Object() {"B", "Altro"})
      dtOp_status.AcceptChanges()
      cbOp_status.DataSource = dtOp_status
      cbOp_status.ValueMember = "cod"
      cbOp_status.DisplayMember = "val"
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

#End Region

#Region " InitControls "

  ''' <summary>
  ''' Sets icons, captions, masks, lengths and lookup tables for every editable control; the whole
  ''' setup is bracketed by InitControlsBeginEndInit(False/True), and the closing call still runs
  ''' after an error because the Try catches it.
  ''' </summary>
  Public Overridable Sub InitControls()

    Me.InitControlsBeginEndInit(Me, False)

    Dim i As Integer = 0

    Try
#Region " Impostazione dei tooltip agli oggetti somt__acc "
      ' Glyph loading has its own Try with an empty Catch, so a missing image does not stop the
      ' remaining control setup.
      Try
        tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
        tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
        tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        tlbAggiornaApri.GlyphPath = oApp.ChildImageDir & "\saveexit.gif"
        tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
        tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

        tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
        tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
        tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
        tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"

      Catch ex As Exception

      End Try
#End Region

      ' Tooltips are applied only after all the buttons have their glyphs.
      tlbMain.NTSSetToolTip()

      ' The hour fields share the "00.00" mask with 5 characters, no decimals argument and a
      ' ceiling of 23.59, so an hour such as 14:30 is entered as 14.30.
      edOp_orachiu.NTSSetParam(oMenu, oApp.Tr(Me, 129485412074458029, "/"), "00.00", 5, 0, NTSCDec(23.59))
      edOp_datchiu.NTSSetParam(oMenu, oApp.Tr(Me, 129485412074614257, "Data chiusura chiam."), True)
      ' NTSSetParamTabe links a code field to a lookup table chosen by the numeric argument; the
      ' same call is used for call type, article, lead and acquisition mode below.
      edOp_codmsos.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129485412075082941, "Chisura/sospensione"), 206)
      ' The check box stores "S" when ticked and "N" when not, matching the op_assegnato column it
      ' binds to.
      ckOp_assegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129485425854510183, "Assegnato"), "S", "N")
      ' Operator-style numeric fields (incaricato, responsabile, lead responsible, receiving
      ' operator) use the same setup with a ceiling of 999999999.
      edOp_opinc.NTSSetParam(oMenu, oApp.Tr(Me, 129485412075395397, "Operatore"), "0", 9, 0, 999999999)
      edOp_idprepag.NTSSetParam(oMenu, oApp.Tr(Me, 129485412075864081, "ID prepagato"), "0")
      edOp_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129485412076020309, "Numero contratto"), "0")
      cbOp_status.NTSSetParam(oApp.Tr(Me, 129485412076332765, "Status"))
      edOp_orascad.NTSSetParam(oMenu, oApp.Tr(Me, 129485412076645221, "/"), "00.00", 5, 0, NTSCDec(23.59))
      edOp_datscad.NTSSetParam(oMenu, oApp.Tr(Me, 129485412076801449, "Data/ora scadenza"), True)
      edOp_codtchi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129485412077270133, "Tipo chiamata"), 346)
      edOp_opresp.NTSSetParam(oMenu, oApp.Tr(Me, 129485412077738817, "Responsabile"), "0", 9, 0, 999999999)
      ' Note and persona are set up with length 0, while subject and serial number get 255 and 30.
      edOp_note.NTSSetParam(oMenu, oApp.Tr(Me, 129485425970298181, "Note"), 0)
      edOp_oggetto.NTSSetParam(oMenu, oApp.Tr(Me, 129485412078207501, "Oggetto"), 255)
      edOp_matric1.NTSSetParam(oMenu, oApp.Tr(Me, 129485412078363729, "/"), 30)
      edOp_codart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129485412079144869, "Modello/matricola"), 1, True)
      edOp_persona.NTSSetParam(oMenu, oApp.Tr(Me, 129485412079301097, "Persona"), 0)
      edOp_respcl.NTSSetParam(oMenu, oApp.Tr(Me, 129485412079769781, "Codice responsabile Lead"), "0", 9, 0, 999999999)
      opPersona1.NTSSetParam(oMenu, oApp.Tr(Me, 129485412079926009, "Nome NON c&odificato"), "S")
      opPersona0.NTSSetParam(oMenu, oApp.Tr(Me, 129485412080082237, "Nome &codificato"), "S")
      cbOp_prior.NTSSetParam(oApp.Tr(Me, 129485412080394693, "Priorità"))
      edOp_codlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129485412081644517, "Lead"), 14)
      edOp_codperv.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129485412081800745, "Modalità di acquisizione"), 223)
      edOp_opricc.NTSSetParam(oMenu, oApp.Tr(Me, 129485412081956973, "Operat. chiamata ricevuta"), "0", 9, 0, 999999999)
      edOp_orachia.NTSSetParam(oMenu, oApp.Tr(Me, 129485412082113201, "Ora chiamata"), "00.00", 5, 0, NTSCDec(23.59))
      edOp_datchia.NTSSetParam(oMenu, oApp.Tr(Me, 129485412082269429, "Data/ora ricezione"), True)
      ' Coded-name option is the default after setup; tlbNuovo_ItemClick later switches a fresh
      ' call to the non-coded option.
      opPersona0.Checked = True

      ' Script hook runs last so any customisation sees the controls already configured.
      Me.NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try

    Me.InitControlsBeginEndInit(Me, True)
  End Sub

#End Region

#Region " Bindcontrols "

  ''' <summary>
  ''' Attaches every control to its NNCHIAM column through dcIchi; it relies on dcIchi already
  ''' having a DataSource, which is why Load calls it only after creating the new call.
  ''' </summary>
  Public Overridable Sub Bindcontrols()

    Try
      ' Existing bindings are cleared first so calling this again does not bind a control twice.
      Me.NTSFormClearDataBinding(Me)

      edOp_orachiu.NTSDbField = "nnchiam.op_orachiu"
      edOp_datchiu.NTSDbField = "nnchiam.op_datchiu"
      ' Columns prefixed xx_ are bound to labels next to the matching op_ code fields.
      lbXx_codmsos.NTSDbField = "nnchiam.xx_codmsos"
      edOp_codmsos.NTSDbField = "nnchiam.op_codmsos"
      ' The check box binds through its NTSText part, which carries the "S"/"N" value set in
      ' InitControls.
      ckOp_assegnato.NTSText.NTSDbField = "nnchiam.op_assegnato"
      lbXx_opinc.NTSDbField = "nnchiam.xx_opinc"
      edOp_opinc.NTSDbField = "nnchiam.op_opinc"
      edOp_idprepag.NTSDbField = "nnchiam.op_idprepag"
      edOp_numcontr.NTSDbField = "nnchiam.op_numcontr"
      cbOp_status.NTSDbField = "nnchiam.op_status"
      edOp_orascad.NTSDbField = "nnchiam.op_orascad"
      edOp_datscad.NTSDbField = "nnchiam.op_datscad"
      lbXx_codtchi.NTSDbField = "nnchiam.xx_codtchi"
      edOp_codtchi.NTSDbField = "nnchiam.op_codtchi"
      lbXx_opresp.NTSDbField = "nnchiam.xx_opresp"
      edOp_opresp.NTSDbField = "nnchiam.op_opresp"
      edOp_note.NTSDbField = "nnchiam.op_note"
      edOp_oggetto.NTSDbField = "nnchiam.op_oggetto"
      edOp_matric1.NTSDbField = "nnchiam.op_matric1"
      lbXx_codart.NTSDbField = "nnchiam.xx_codart"
      edOp_codart.NTSDbField = "nnchiam.op_codart"
      edOp_persona.NTSDbField = "nnchiam.op_persona"
      lbXx_respcl.NTSDbField = "nnchiam.xx_respcl"
      edOp_respcl.NTSDbField = "nnchiam.op_respcl"
      cbOp_prior.NTSDbField = "nnchiam.op_prior"
      lbXx_codlead.NTSDbField = "nnchiam.xx_codlead"
      lbXx_codperv.NTSDbField = "nnchiam.xx_codperv"
      lbXx_opricc.NTSDbField = "nnchiam.xx_opricc"
      edOp_codlead.NTSDbField = "nnchiam.op_codlead"
      edOp_codperv.NTSDbField = "nnchiam.op_codperv"
      edOp_opricc.NTSDbField = "nnchiam.op_opricc"
      edOp_orachia.NTSDbField = "nnchiam.xx_orachia"
      edOp_datchia.NTSDbField = "nnchiam.op_datchia"
      Me.NTSFormAddDataBinding(dcIchi, Me)
      ' ResetBindings(False) makes the controls reread current values without treating the column
      ' layout as changed.
      dcIchi.ResetBindings(False)

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try

  End Sub

#End Region

#Region " Routine di gestione "

  ''' <summary>
  ''' Startup order matters: combos and controls are set up, setup tables are checked (closing the
  ''' form if they are empty or the user declines), options are read into oCleIchi, a new call is
  ''' created and only then are controls bound and rules applied.
  ''' </summary>
  Public Overridable Sub FRMCSICHI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim ds As DataSet = Nothing
    Dim sMsg As String
    Dim nRisposta As DialogResult

    Try
      CaricaCombo()
      InitControls()
      oCleIchi.GetTabtchi(ds)
      ' Empty call-type result stops the program: the message is shown and the form closes before
      ' any call is created.
      If ds.Tables("TABTCHI").Rows.Count = 0 Then
        sMsg = "Attenzione!" & vbCrLf & _
               "Non esiste il codice Tipo chiamata N° 9999 necessario per l'inserimento delle chiamate." & vbCrLf & _
               "Avvio programma non possibile."
        oApp.MsgBoxErr(oApp.Tr(Me, 129485549650356538, sMsg))
        Me.Close()
        Exit Sub
      End If
      ' CRM mode is on when bit 32 of the extended modules or bit 8 of the additional modules is
      ' set for the current company.
      If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0 Or (oMenu.ModuliSupDittaDitt(DittaCorrente) And 8) <> 0 Then
        oCleIchi.bModuloCRM = True
      Else
        oCleIchi.bModuloCRM = False
      End If

      'inizio controllo che ci siano dati in personalizzazione customer service
      oCleIchi.GetTabpecs(ds)
      If ds.Tables("TABPECS").Rows.Count = 0 Then
        'non sono stati ancora definiti i dati nella tabella personalizzazione customer service
        sMsg = "Attenzione!" & vbCrLf & _
               "Mancano dati in 'Personalizzazione Customer Service'." & vbCrLf & _
               "Pertanto non sarà possibile utilizzare alcune funzionalità." & vbCrLf & _
               "Proseguire ugualmente con il caricamento del programma?"
        ' Missing customer service customisation only warns; the default answer is No, and
        ' choosing it closes the form.
        nRisposta = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129485554450432698, sMsg))
        If nRisposta = Windows.Forms.DialogResult.No Then
          'l'utente NON ha scelto di proseguire
          Me.Close()
          Exit Sub
        End If
      End If
      'fine controllo che ci siano dati in personalizzazione customer service

      oCleIchi.bIgnoraRecentResp = oMenu.GetSettingBus("BSCSGCHI", "OPZIONI", ".", "IgnoraRecentResp", "0", " ", "0")
      ' When the option in OPZIONI is set, the user cannot change it: the menu item is forced
      ' unchecked and disabled; otherwise the RECENT value decides the initial check state.
      If oCleIchi.bIgnoraRecentResp = True Then
        'leggo solo da opzioni
        tlbPropRespRepTec.Checked = False
        tlbPropRespRepTec.Enabled = False
      Else
        'il valore = false normalmente è settato da recent che sovrascrive quella 
        'che potrebbe essere stata segnalata come Vera da Opzioni
        oCleIchi.bIgnoraRecentResp = oMenu.GetSettingBus("BSCSGCHI", "RECENT", ".", "IgnoraRecentResp", "0", " ", "0")
        If oCleIchi.bIgnoraRecentResp = True Then
          'vuol dire che Recent è stato salvato, e quindi questo valore ha la precedenza su quello messo a TRUE da Opzioni
          'cosi uso il valore messo da Recent
          tlbPropRespRepTec.Checked = False
        Else
          'le impostazioni non sono state ancora salvate come classi o impostazioni poichè il programma è stata la prima volta che viene eseguito
          'quindi metto a TRUE, poichè il default è che venga usata la proposta di Responsabile e Reparto tecnico del primo apparecchio
          'dell'utente/cliente scelto
          tlbPropRespRepTec.Checked = True
        End If
      End If

      '28/10/2015 devo vedere se c'è un giorno di conciliazione
      'perchè se un operatore ha messo un giorno di conciliazione, allora riceverà
      'dei lavori senza tenere conto che la precedente chiusura era un giorno festivo
      'quindi quando apro la chiamata vado a vedere se è oltre il periodo feriale o no.
      oCleIchi.lConclpriv = 0
      ' Value from the first TABPEVE row replaces the zero set just above only if that table has
      ' rows.
      oCleIchi.GetTabpeve(ds)
      If ds.Tables("TABPEVE").Rows.Count > 0 Then
        oCleIchi.lConclpriv = NTSCInt(ds.Tables("TABPEVE").Rows(0)("tb_conclpriv"))
      End If

      '05/03/2013 recupero il codice dell'organizzazione
      'viene utilizzato per rielaborare il giorno di chiusura
      'per evitare che venga utilizzato un operatore di un'altra organizzazione con la stessa ora d'ingresso
      oCleIchi.lCodorgaoperat = oMenu.RitornaCodorgaDaOpnome(DittaCorrente, oCleIchi.nCodcageoperat)

      ' These two options drive where focus goes on a new call: with PartiDaMatricola set, 1 moves
      ' focus to the serial number field, any other value leaves it on the lead.
      oCleIchi.bPartiDaMatricola = oMenu.GetSettingBus("BSCSGCHI", "OPZIONI", ".", "PartiDaMatricola", "0", " ", "0")
      oCleIchi.nFocusInNuovaChiamata = NTSCInt(oMenu.GetSettingBus("BSCSGCHI", "OPZIONI", ".", "FocusInNuovaChiamata", "0", " ", "0"))

      ' Invoked directly with no event args to create the first blank call, which also sets
      ' dcIchi.DataSource needed by Bindcontrols.
      Call Me.tlbNuovo_ItemClick(tlbNuovo, Nothing)
      Call Bindcontrols()
      GctlSetRoules()

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' First activation repeats the focus choice made in tlbNuovo_ItemClick, since focus set during
  ''' Load may not hold before the form is shown.
  ''' </summary>
  Public Overridable Sub FRMCSICHI_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    Try
      edOp_codlead.Focus()

      If oCleIchi.bPartiDaMatricola = True Then
        Select Case oCleIchi.nFocusInNuovaChiamata
          Case 0 : edOp_codlead.Focus()
          Case 1 : edOp_matric1.Focus()
          Case Else : edOp_codlead.Focus()
        End Select
      End If
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Closing is cancelled whenever Salva returns False, i.e. validation failed, the save failed or
  ''' an exception was raised.
  ''' </summary>
  Public Overridable Sub FRMCSICHI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      If Not Salva() Then
        e.Cancel = True
        Exit Sub
      End If
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Releases the binding source and dataset; any error while disposing is ignored so closing still
  ''' completes.
  ''' </summary>
  Public Overridable Sub FRMCSICHI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      dcIchi.Dispose()
      dsIchi.Dispose()
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Returns True when there is nothing to save, the user declines or the save succeeds; on an
  ''' exception the Catch leaves the function's default False, which blocks closing or a new call.
  ''' </summary>
  Public Overridable Function Salva() As Boolean
    Try
      ' Validating the last edited control first pushes its pending value into the row, so
      ' RecordIsChanged sees it.
      ValidaLastControl()
      If oCleIchi.RecordIsChanged Then
        ' Field rules are checked before the user is asked, so an invalid record is never offered
        ' for saving.
        If Not GctlControllaOutNotEqual() Then
          Salva = False
          Exit Function
        End If
        ' Yes is the default; a No answer falls to Case Else and still returns True, so the caller
        ' proceeds without saving.
        Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 1277919512559218750, "Salvo la chiamata?"))
          Case Windows.Forms.DialogResult.Cancel
            Salva = False
            Exit Function
          Case Windows.Forms.DialogResult.Yes
            If Not oCleIchi.Salva(False) Then
              Salva = False
              Exit Function
            End If

            ' After a successful save the header is refreshed with op_codchia from row 0.
            lbTestata.Text = "N° " & NTSCStr(dsIchi.Tables("NNCHIAM").Rows(0)("op_codchia"))
          Case Else
        End Select
      End If
      Salva = True

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Function

  ''' <summary>
  ''' Starts a blank call, first offering to save the current one unless the lead is zero and both
  ''' subject and article are empty.
  ''' </summary>
  Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
    Try
      If NTSCInt(edOp_codlead.Text) = 0 And edOp_oggetto.Text.Trim = "" And edOp_codart.Text.Trim = "" Then

      Else
        If Salva() = False Then Exit Sub
      End If

      AbilitaControlli()

      ' Nuovo refills dsIchi, so the binding source is pointed again at the new NNCHIAM table and
      ' moved to its last row.
      oCleIchi.Nuovo(dsIchi)
      dcIchi.DataSource = dsIchi.Tables("NNCHIAM")
      dcIchi.MoveLast()
      ' AcceptChanges marks the new row Unchanged before default values are applied.
      dsIchi.AcceptChanges()
      Call GctlApplicaDefaultValue(False)

      ' Buttons that act on an existing call are disabled and the bottom panel is hidden while the
      ' call is new.
      pnBottom.Visible = False

      GctlSetVisEnab(tlbSalva, False)
      GctlSetVisEnab(tlbCancella, False)
      GctlSetVisEnab(tlbRipristina, False)
      GctlSetVisEnab(tlbSelMatric, False)
      GctlSetVisEnab(tlbZoom, False)
      'Mostro sulla form il numero della chiamata nuova
      lbTestata.Text = "N° " & NTSCStr(dsIchi.Tables("NNCHIAM").Rows(0)("op_codchia"))
      ' A new call starts with the non-coded name option, unlike the coded default set in
      ' InitControls.
      opPersona1.Checked = True
      edOp_codlead.Focus()

      If oCleIchi.bPartiDaMatricola = True Then
        Select Case oCleIchi.nFocusInNuovaChiamata
          Case 0 : edOp_codlead.Focus()
          Case 1 : edOp_matric1.Focus()
          Case Else : edOp_codlead.Focus()
        End Select
      End If

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

#End Region

End Class
