' Child form that collects the options for recalculating article minimum stock from warehouse
' movements, checks them, and drives an entity object that does the data work. Init must run
' first: it loads and casts the CLEMGRCSM entity, hooks its events and binds it to the temporary
' table TTARTINVF. Load then sets up the controls and defaults and stores that table's instance id
' on the entity. The Elabora toolbar button runs CheckSelection, then RiempiTmpTable; in manual
' mode a modal FRMMGLIAR form reviews the rows before AggiornaScortaMinima is called. State is
' shared through the entity (bSeleziona, strWhereFiar, lIITTArticox, bAggiornaARTMAGA), and
' closing the form empties the temporary table for this instance.
Partial Public Class FRMMGRCSM
Inherits FRM__CHIL

  ''' <summary>
  ''' Backing fields for the read-only Moduli* properties. Nothing in this class assigns them, so
  ''' the properties always return these initial values.
  ''' </summary>
  Private Moduli_P As Integer = 32
  Private ModuliExt_P As Integer = 4096
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  ''' <summary>
  ''' Entity created in Init. Every handler below dereferences it, so Init has to return True before
  ''' the form is used.
  ''' </summary>
  Public oCleRcsm As CLEMGRCSM
  Public oCallParams As CLE__CLDP

  Public ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

  ''' <summary>
  ''' Returns False when the entity DLL cannot be instantiated or the entity's own Init fails, and
  ''' True only when both steps succeed. An empty Ditta falls back to the application's current
  ''' company.
  ''' </summary>
  Public Function Init(ByRef Menu As CLE__MENU, _
                       ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", _
                       Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    'ritorno al comportamento precedente (mono-ditta)
    If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
    GctlTipoDoc = ""

    'initializza componenti grafiche
    Me.InitializeComponent()

    'in fase di debug dimensione minima form (no autosize)
    Me.MinimumSize = Me.Size

    'istanzio la dll dell'Entity
    Dim StrErr As String = ""
    Dim oRcsm As Object = Nothing
    ' On failure the error text from NTSIstanziaDll is shown and Init stops before any event
    ' handler is attached or the entity is initialised.
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGRCSM", "BEMGRCSM", oRcsm, StrErr, False, "", "") Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128575778434222652, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & StrErr & "|"))
      Return False
    End If
    oCleRcsm = DirectCast(oRcsm, CLEMGRCSM)
    ' Fills bRemoting, strRemoteServer and strRemotePort, which the entity's Init call receives
    ' next, so this line must come first.
    Me.bRemoting = Menu.Remoting("BNMGRCSM", Me.strRemoteServer, Me.strRemotePort)

    'Setto la gestione degli eventi dell'Entity
    AddHandler oCleRcsm.RemoteEvent, AddressOf GestisciEventiEntity

    'inizializzo l'entity
    If Not oCleRcsm.Init(oApp, oScript, oMenu.oCleComm, _
    "TTARTINVF", _
     Me.bRemoting, Me.strRemoteServer, Me.strRemotePort) Then
      Return False
    End If

    Return True

  End Function

  ''' <summary>
  ''' Binds each control to the menu with its translated caption, its value codes and its format or
  ''' limits. Errors are logged through GestError, and the closing InitControlsBeginEndInit sits
  ''' after the Try, so it runs even when setup throws.
  ''' </summary>
  Public Overridable Sub InitControls()
    Me.InitControlsBeginEndInit(Me, False)
    Try
      'Carica immagini button
      Try
        ' Image loading sits in its own empty Catch, so a missing glyph file does not stop the
        ' rest of the control setup.
        tlbElabora.GlyphPath = Me.oApp.ChildImageDir + "\elabora.gif"
        tlbZoom.GlyphPath = Me.oApp.ChildImageDir + "\zoom.gif"
        tlbGuida.GlyphPath = Me.oApp.ChildImageDir + "\help.gif"
        tlbEsci.GlyphPath = Me.oApp.ChildImageDir + "\exit.gif"
      Catch ex As Exception
      End Try

      tlbMain.NTSSetToolTip()

      edAammggIni.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575850639653435, "Da data movimenti di magazzino"), False)
      edAammggFin.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575850927309685, "A data movimenti di magazzino"), False)

      ' Check boxes in this form store "S" when checked and "N" when not.
      ckNonmov.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575851591853623, "Anche articoli non movimentati nel periodo"), "S", "N")
      edScorteGG.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575851973860479, "Tempo copertura scorte in GG"), "", 3, 0, 999)
      ckForzaRRFence.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575853527103715, "Forza anche su articoli con RR Fence indicato"), "S", "N")

      ' The three option buttons carry the codes T, S and M. Only opFlclavo2 ("M") opens the
      ' warehouse range through SettaControlli.
      opFlclavo0.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575854320268937, "Tutti"), "T")
      opFlclavo1.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575854478194923, "Solo merce propria"), "S")
      opFlclavo2.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575854496721025, "Seleziona magazzini"), "M")

      edCodmagIni.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128575855097642537, "Da magazzino"), 200)
      edCodmagFin.NTSSetParamTabe(Me.oMenu, oApp.Tr(Me, 128575855314662589, "A magazzino"), 200)

      ' The maximum increase accepts 0.01 to 9999.99, and the maximum decrease is capped at 100.
      ' The Load defaults are exactly these upper bounds.
      edPercentualeMassima.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575855619693833, "Percentuale massima variazione scorta minima in aumento"), oApp.FormatSconti, 10, NTSCDec(0.01), NTSCDec(9999.99))
      edPercentualeMinima.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575856889058981, "Percentuale massima variazione scorta minima in diminuzione"), oApp.FormatSconti, 6, NTSCDec(0.01), 100)
      edArrotond.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575857728143935, "Arrotondamento di default"), "#,##0.000", 10, NTSCDec(0.001), 1000)
      ckElaborazioneManuale.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575858342083525, "Elaborazione manuale"), "S", "N")

      ckConsideraV.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575858661656343, "Scarichi vendite"), "S", "N")
      ckConsideraP.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128992296473328914, "Scarichi a produzione"), "S", "N")
      ckConsideraA.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128992296487704190, "Altri scarihi"), "S", "N")

      opFiltroData0.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128992296496610611, "Data Ordine"), "O")
      opFiltroData1.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575859294581037, "Data consegna"), "C")

      ckPolriord.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575858836516573, "Considera solo gli articoli con politica a punto di riordino"), "S", "N")
      ckScomin.NTSSetParam(Me.oMenu, oApp.Tr(Me, 128575859675396441, "Considera solo gli articoli con scorta minima pari a zero"), "S", "N")

      ckTrend.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129006150402562524, "Considera Trend Vendite"), "S", "N")
      edPrimoPeriodoIni.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129006150632909109, "Del periodo dal"), True)
      edPrimoPeriodoFin.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129006151012777374, "al"), True)
      edSecondoPeriodoIni.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129006151163041194, "Rispetto al periodo dal"), True)
      edSecondoPeriodoFin.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129006151351095564, "al"), True)
      ckEscludifestivi.NTSSetParam(Me.oMenu, oApp.Tr(Me, 129688659261950308, "Escludi sabati e domeniche"), "S", "N")

      ckAggiornaARTMAGA.NTSSetParam(Me.oMenu, oApp.Tr(Me, 130175048968176888, "Aggiorna la scorta minima per Articolo/Magazzino"), "S", "N")

      ' Runs after every standard parameter has been set, so anything the script hook changes is
      ' applied on top of the settings above.
      Me.NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    Me.InitControlsBeginEndInit(Me, True)
  End Sub

  ''' <summary>
  ''' Order matters: the controls are configured first, then filled with hard-coded defaults, and
  ''' GctlSetRoules and GctlApplicaDefaultValue run last, so whatever they set wins over the values
  ''' assigned here.
  ''' </summary>
  Public Overridable Sub FRMMGRCSM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      Me.InitControls()

      edAammggIni.Text = NTSCStr(Now)
      edAammggFin.Text = NTSCStr(Now)
      edScorteGG.Text = "0"
      ' 0 to 9999 is the full warehouse range. SettaControlli and CheckSelection restore these
      ' same two values whenever they reset the range.
      edCodmagIni.Text = "0"
      edCodmagFin.Text = "9999"
      ' Reads the percentages last saved by Elabora through SaveSettingBus. When nothing is
      ' stored, the defaults "9999,99" and "100" are the fields' maximum values.
      edPercentualeMassima.Text = oMenu.GetSettingBus("BSMGRCSM", "RECENT", ".", "PercentualeMassima", "9999,99", " ", "9999,99")
      edPercentualeMinima.Text = oMenu.GetSettingBus("BSMGRCSM", "RECENT", ".", "PercentualeMinima", "100", " ", "100")

      ' No article filter exists yet, so CheckSelection will require a selection before
      ' processing.
      oCleRcsm.bSeleziona = False
      ' Instance id of TTARTINVF for this form. It is passed to RiempiTmpTable and
      ' AggiornaScortaMinima and is used on close to empty only this instance's rows.
      oCleRcsm.lIITTArticox = oMenu.GetTblInstId("TTARTINVF", False)

      'reset della label info
      lbInfo.Text = oApp.Tr(Me, 129083027948769459, "Nessuna elaborazione in corso")

      Me.GctlSetRoules()
      Me.GctlApplicaDefaultValue(False)

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Clears this form's rows from TTARTINVF, using the instance id obtained in Load.
  ''' </summary>
  Public Overridable Sub FRMMGRCSM_FormClosing(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                               Handles Me.FormClosing
    'svuoto la tabella temporanea TTARTINVF
    oCleRcsm.SvuotaTmpTable("TTARTINVF", oCleRcsm.lIITTArticox)
  End Sub

  ''' <summary>
  ''' The entity checks the typed warehouse code for the current company and returns its
  ''' description. If the check fails, the field goes back to the value it held before the edit, and
  ''' the description label keeps its old text.
  ''' </summary>
  Public Overridable Sub edCodmagIni_Validated(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles edCodmagIni.Validated
    Dim strDescodmag As String = ""

    Try
      If Not oCleRcsm.edCodmaga_Validated(Me.DittaCorrente, "edCodmagIni", NTSCInt(edCodmagIni.Text), strDescodmag) Then
        edCodmagIni.Text = NTSCStr(edCodmagIni.OldEditValue)
      Else
        Me.lbDescodmagIni.Text = strDescodmag
      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Same check as edCodmagIni_Validated for the end of the range; the control name tells the
  ''' entity which field is being validated.
  ''' </summary>
  Public Overridable Sub edCodmagFin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodmagFin.Validated
    Dim strDescodmag As String = ""

    Try
      If Not oCleRcsm.edCodmaga_Validated(Me.DittaCorrente, "edCodmagFin", NTSCInt(edCodmagFin.Text), strDescodmag) Then
        edCodmagFin.Text = NTSCStr(edCodmagFin.OldEditValue)
      Else
        Me.lbDescodmagFin.Text = strDescodmag
      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  ''' <summary>
  ''' All three option handlers call SettaControlli, which reads only the current state of
  ''' opFlclavo2. Running it once for the button being cleared and once for the one being set
  ''' therefore ends in the same result.
  ''' </summary>
  Public Overridable Sub opFlclavo0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opFlclavo0.CheckedChanged
    Try
      SettaControlli()

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opFlclavo1_CheckedChanged(ByVal sender As Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles opFlclavo1.CheckedChanged
    Try
      SettaControlli()

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opFlclavo2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opFlclavo2.CheckedChanged
    Try
      SettaControlli()

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' When checked, the four period fields are prefilled with the movement dates (first period) and
  ''' the same dates one year earlier (second period). For example, a start of day 15, month 3, year
  ''' Y becomes "15/3/(Y-1)". Date text that CDate cannot parse throws, and the Catch logs it.
  ''' </summary>
  Public Overridable Sub ckTrend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckTrend.CheckedChanged
    Try
      If ckTrend.Checked Then
        ' The label and field state is handed to GctlSetVisEnab here, while the unchecked branch
        ' below disables them directly.
        GctlSetVisEnab(lbPrimoPeriodoIni, False)
        GctlSetVisEnab(lbPrimoPeriodoFin, False)
        GctlSetVisEnab(lbSecondoPeriodoIni, False)
        GctlSetVisEnab(lbSecondoPeriodoFin, False)

        GctlSetVisEnab(edPrimoPeriodoIni, False)
        GctlSetVisEnab(edPrimoPeriodoFin, False)
        GctlSetVisEnab(edSecondoPeriodoIni, False)
        GctlSetVisEnab(edSecondoPeriodoFin, False)

        edPrimoPeriodoIni.Text = edAammggIni.Text
        edPrimoPeriodoFin.Text = edAammggFin.Text
        edSecondoPeriodoIni.Text = IntSetDate(CDate(edAammggIni.Text).Day & "/" & _
                                              CDate(edAammggIni.Text).Month & "/" & _
                                              (CDate(edAammggIni.Text).Year - 1))
        edSecondoPeriodoFin.Text = IntSetDate(CDate(edAammggFin.Text).Day & "/" & _
                                              CDate(edAammggFin.Text).Month & "/" & _
                                              (CDate(edAammggFin.Text).Year - 1))

        edPrimoPeriodoIni.Focus()
      Else
        ' Emptied fields are acceptable because CheckSelection validates the trend periods only
        ' while ckTrend is checked.
        edPrimoPeriodoIni.Text = ""
        edPrimoPeriodoFin.Text = ""
        edSecondoPeriodoIni.Text = ""
        edSecondoPeriodoFin.Text = ""

        edPrimoPeriodoIni.Enabled = False
        edPrimoPeriodoFin.Enabled = False
        edSecondoPeriodoIni.Enabled = False
        edSecondoPeriodoFin.Enabled = False

        lbPrimoPeriodoIni.Enabled = False
        lbPrimoPeriodoFin.Enabled = False
        lbSecondoPeriodoIni.Enabled = False
        lbSecondoPeriodoFin.Enabled = False
      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub ckAggiornaARTMAGA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAggiornaARTMAGA.CheckedChanged
    Try
      ' Keeps the entity flag in step with the box. CheckSelection separately reads the box itself
      ' to pick the ARTMAGA existence check.
      oCleRcsm.bAggiornaARTMAGA = ckAggiornaARTMAGA.Checked

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the conditional article zoom with its grid hidden and article type "N", then stores the
  ''' returned filter text, trimmed, as strWhereFiar. Cancelling or returning nothing overwrites any
  ''' earlier filter with "" and clears bSeleziona.
  ''' </summary>
  Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
    Dim oPatb As CLE__PATB = Nothing

    Try
      oPatb = New CLE__PATB
      oPatb.bVisGriglia = False
      oPatb.strTipoArticolo = "N"

      'richiamo lo zoom condizionale degli articoli
      NTSZOOM.strIn = ""
      NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, oPatb)
      oCleRcsm.strWhereFiar = oPatb.strOut.Trim
      If oCleRcsm.strWhereFiar = "" Then
        oCleRcsm.bSeleziona = False
      Else
        oCleRcsm.bSeleziona = True
      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
    Try
      ' Commits the field being edited, so its Validated handler runs before any value is read;
      ' Elabora calls it again itself.
      ValidaLastControl()

      'elaborazione
      Elabora()

    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
    Try
      NTSCallStandardZoom()

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    ' Sends F1 to the active control, so help opens through the normal key handling.
    SendKeys.SendWait("{F1}")
  End Sub

  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    Me.Close()
  End Sub

  ''' <summary>
  ''' Runs the checks in a fixed order: article selection, movement dates, warehouse range,
  ''' discharge types, data existence, trend periods, and finally user confirmation. Each failure
  ''' shows a message, resets or focuses the offending field and returns False. The Finally block
  ''' resets the info label and cursor after every return path, including the True one.
  ''' </summary>
  Public Overridable Function CheckSelection() As Boolean
    Dim bOk As Boolean = False
    Dim strElabMan As String
    Dim strElabAuto As String

    Try
      lbInfo.Text = oApp.Tr(Me, 129070718409416874, "Controllo validità ed esistenza dati in corso...")
      Me.Refresh()

      If oCleRcsm.bSeleziona = False Then
        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128576528173694506, "Attenzione!" & vbCrLf & _
         "Non sono stati selezionati gli articoli da elaborare." & vbCrLf & _
         "Procedere adesso con la selezione degli articoli?")) = Windows.Forms.DialogResult.No Then
          Return False
        Else
          ' Calls the click handler directly so the user can choose now; if nothing is chosen,
          ' bSeleziona stays False and the check stops.
          cmdSeleziona_Click(Me.cmdSeleziona, Nothing)
          If Not oCleRcsm.bSeleziona Then Return False
        End If
      End If

      ' Compares parsed dates rather than text. On failure both fields are reset to the current
      ' date.
      If CDate(edAammggIni.Text) > CDate(edAammggFin.Text) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129006804083441720, "Attenzione!" & vbCrLf & _
        "La data movimenti di magazzino iniziale non deve essere superiore a quella finale."))
        edAammggIni.Text = NTSCStr(Now)
        edAammggFin.Text = NTSCStr(Now)
        edAammggIni.Focus()
        Return False
      End If

      ' Checked only when warehouse selection is active, because otherwise SettaControlli holds
      ' the range at 0 to 9999.
      If opFlclavo2.Checked Then
        If NTSCInt(edCodmagIni.Text) > NTSCInt(edCodmagFin.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128576532794477290, "Attenzione!" & vbCrLf & _
          "Il codice magazzino iniziale non deve essere superiore a quello finale."))
          edCodmagIni.Text = "0"
          lbDescodmagIni.Text = ""
          edCodmagFin.Text = "9999"
          lbDescodmagFin.Text = ""
          edCodmagIni.Focus()
          Return False
        End If
      End If

      ' At least one of sales, production or other discharges must be included, or there is
      ' nothing to base the calculation on.
      If ckConsideraV.Checked = False And ckConsideraP.Checked = False And ckConsideraA.Checked = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128576529777914790, "Attenzione!" & vbCrLf & _
        "Indicare almeno un tipo di scarico prima di procedere all'elaborazione."))
        ckConsideraV.Focus()
        Return False
      End If

      bOk = True

      'check esistenza dati
      If ckAggiornaARTMAGA.Checked = False Then
        bOk = oCleRcsm.CheckEsistenzaDati(Me.DittaCorrente, oCleRcsm.strWhereFiar, _
                                          ckPolriord.Checked, ckScomin.Checked)
      Else
        bOk = oCleRcsm.CheckEsistenzaDatiARTMAGA(Me.DittaCorrente, oCleRcsm.strWhereFiar, _
                                                 ckPolriord.Checked, ckScomin.Checked, _
                                                 opFlclavo1.Checked, opFlclavo2.Checked, _
                                                 NTSCInt(edCodmagIni.Text), NTSCInt(edCodmagFin.Text))
      End If

      If bOk = False Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128577337354315402, "Attenzione!" & vbCrLf & _
        "Non esistono articoli da elaborare con le caratteristiche richieste."))
        Return False
      End If

      ' All four trend dates must be filled, and focus goes to the first empty one. Each period
      ' must then start no later than it ends. A bad second period is rebuilt as the movement
      ' dates shifted back one year, matching ckTrend_CheckedChanged.
      If ckTrend.Checked Then
        If edPrimoPeriodoIni.Text.Trim = "" Or _
          edPrimoPeriodoFin.Text.Trim = "" Or _
          edSecondoPeriodoIni.Text.Trim = "" Or _
          edSecondoPeriodoFin.Text.Trim = "" Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 129006676401533530, "Attenzione!" & vbCrLf & _
          "Indicare le date di confronto relative al trende delle vendite" & vbCrLf & _
          "altrimenti deselezionare la scelta."))
          If edPrimoPeriodoIni.Text.Trim = "" Then
            edPrimoPeriodoIni.Focus()
          ElseIf edPrimoPeriodoFin.Text.Trim = "" Then
            edPrimoPeriodoFin.Focus()
          ElseIf edSecondoPeriodoIni.Text.Trim = "" Then
            edSecondoPeriodoIni.Focus()
          Else
            edSecondoPeriodoFin.Focus()
          End If
          Return False
        End If

        If CDate(edPrimoPeriodoIni.Text) > CDate(edPrimoPeriodoFin.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129006804725316720, "Attenzione!" & vbCrLf & _
          "La data del primo periodo trend vendite iniziale non deve essere superiore a quella finale."))
          edPrimoPeriodoIni.Text = edAammggIni.Text
          edPrimoPeriodoFin.Text = edAammggFin.Text
          edPrimoPeriodoIni.Focus()
          Return False
        End If

        If CDate(edSecondoPeriodoIni.Text) > CDate(edSecondoPeriodoFin.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129006805942660470, "Attenzione!" & vbCrLf & _
          "La data del secondo periodo trend vendite iniziale non deve essere superiore a quella finale."))
          edSecondoPeriodoIni.Text = IntSetDate(CDate(edAammggIni.Text).Day & "/" & _
                                                CDate(edAammggIni.Text).Month & "/" & _
                                                (CDate(edAammggIni.Text).Year - 1))
          edSecondoPeriodoFin.Text = IntSetDate(CDate(edAammggFin.Text).Day & "/" & _
                                                CDate(edAammggFin.Text).Month & "/" & _
                                                (CDate(edAammggFin.Text).Year - 1))
          edSecondoPeriodoIni.Focus()
          Return False
        End If

      End If

      strElabMan = oApp.Tr(Me, 129070717286128435, "manuale")
      strElabAuto = oApp.Tr(Me, 129070717346753823, "automatica")

      ' IIf returns Object, hence the ToString; the translated text names the mode, manual or
      ' automatic, chosen by ckElaborazioneManuale.
      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128576689648225918, "Confermare l'elaborazione |" & IIf(ckElaborazioneManuale.Checked, strElabMan, strElabAuto).ToString & _
         "| degli articoli secondo i dati selezionati?")) = Windows.Forms.DialogResult.No Then
        Return False
      Else
        Return True
      End If

    Catch ex As Exception
      lbInfo.Text = oApp.Tr(Me, 129070718778481736, "Nessuna elaborazione in corso")
      Me.Cursor = Cursors.Default
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      'termina l'elaborazione
      Return False

    Finally
      'sempre al termine dell'elaborazione
      lbInfo.Text = oApp.Tr(Me, 129070718795200705, "Nessuna elaborazione in corso")
      Me.Cursor = Cursors.Default
    End Try

  End Function


  ''' <summary>
  ''' The percentages are saved only after CheckSelection passes, so Load restores the values of the
  ''' last accepted run. Any entity step that returns False ends the procedure silently, and the
  ''' Finally block still disposes the report form and resets the label and cursor.
  ''' </summary>
  Public Overridable Sub Elabora()
    Dim nNumArtAggiornati As Integer = 0
    Dim strMsg As String = ""
    Dim oFormAReportArt As FRMMGLIAR = Nothing

    Try
      ValidaLastControl()

      'verifica dati 
      If Not CheckSelection() Then Exit Sub

      'Aggiorno i valori della percentuale di default degli articoli
      oMenu.SaveSettingBus("BSMGRCSM", "RECENT", ".", "PercentualeMassima", NTSCStr(edPercentualeMassima.Text), " ", _
                           "NS.", "...", "...")

      oMenu.SaveSettingBus("BSMGRCSM", "RECENT", ".", "PercentualeMinima", NTSCStr(edPercentualeMinima.Text), " ", _
                           "NS.", "...", "...")

      lbInfo.Text = oApp.Tr(Me, 129070719101925344, "Selezione articoli in corso...")
      Me.Refresh()

      'fase0: inserimento movimenti (caricamento dati nella tmp)
      If Not oCleRcsm.RiempiTmpTable(Me.DittaCorrente, oCleRcsm.strWhereFiar, oCleRcsm.lIITTArticox, _
                                     edAammggIni.Text, edAammggFin.Text, _
                                     ckPolriord.Checked, ckScomin.Checked, _
                                     opFlclavo0.Checked, opFlclavo1.Checked, opFlclavo2.Checked, _
                                     NTSCInt(edCodmagIni.Text), NTSCInt(edCodmagFin.Text), _
                                     NTSCInt(edScorteGG.Text), ckForzaRRFence.Checked, _
                                     ckConsideraV.Checked, ckConsideraP.Checked, ckConsideraA.Checked, _
                                     opFiltroData0.Checked, opFiltroData1.Checked, _
                                     ckNonmov.Checked, NTSCDec(edArrotond.Text), _
                                     NTSCDec(edPercentualeMassima.Text), NTSCDec(edPercentualeMinima.Text), _
                                     ckElaborazioneManuale.Checked, ckTrend.Checked, _
                                     edPrimoPeriodoIni.Text, edPrimoPeriodoFin.Text, _
                                     edSecondoPeriodoIni.Text, edSecondoPeriodoFin.Text, _
                                     nNumArtAggiornati, ckEscludifestivi.Checked) Then Exit Sub

      'Se scelta tipo elaborazione esco sul report del MAGARTI altrimenti vado sul Ricalcolo automatico        
      If ckElaborazioneManuale.Checked Then

        ' The report form receives the same entity instance, so it works on the rows just loaded
        ' into the temporary table, along with the period dates used for them.
        oFormAReportArt = DirectCast(Me.NTSNewFormModal("FRMMGLIAR"), FRMMGLIAR)
        oFormAReportArt.Init(Me.oMenu, Nothing, Me.DittaCorrente, Nothing)
        oFormAReportArt.InitEntity(oCleRcsm)
        oFormAReportArt.strAammggIni = edAammggIni.Text
        oFormAReportArt.strAammggFin = edAammggFin.Text
        oFormAReportArt.bTrend = ckTrend.Checked
        oFormAReportArt.strPrimoPeriodoIni = edPrimoPeriodoIni.Text
        oFormAReportArt.strPrimoPeriodoFin = edPrimoPeriodoFin.Text
        oFormAReportArt.strSecondoPeriodoIni = edSecondoPeriodoIni.Text
        oFormAReportArt.strSecondoPeriodoFin = edSecondoPeriodoFin.Text
        oFormAReportArt.ShowDialog(Me)

        ' bAnnullato decides whether the reviewed rows are written: when the dialog is cancelled,
        ' nothing is updated.
        If oFormAReportArt.bAnnullato Then
          'mando un messaggio di operazione annullata e nessun articolo elaborato 
          oApp.MsgBoxInfo(oApp.Tr(Me, 128992296601456374, "Operazione annullata." & vbCrLf & "Nessun articolo elaborato."))
          Exit Sub
        Else
          'Aggiorno la tabella Articoli (ARTICOLI) con i dati della TMP TTARTINVF
          If Not oCleRcsm.AggiornaScortaMinima(Me.DittaCorrente, oCleRcsm.lIITTArticox, nNumArtAggiornati) Then
            Exit Sub
          End If
        End If

      End If

      'mesaggio finale di chiusura elaborazione
      strMsg = oApp.Tr(Me, 129070719750062788, "Ricalcolo completato regolarmente." & vbCrLf)
      ' Chooses the wording from the count: 0 gives "Nessun articolo elaborato.", 1 the singular
      ' sentence, and, say, 5 gives "Sono stati elaborati |5| articoli.".
      Select Case nNumArtAggiornati
        Case 0
          strMsg &= oApp.Tr(Me, 129070719786625990, "Nessun articolo elaborato.")
        Case 1
          strMsg &= oApp.Tr(Me, 129070719828189288, "E' stato elaborato un articolo.")
        Case Else
          strMsg &= oApp.Tr(Me, 129070719849908455, "Sono stati elaborati |" & nNumArtAggiornati.ToString & "| articoli.")
      End Select

      oApp.MsgBoxInfo(strMsg)


    Catch ex As Exception
      'reset della label info
      lbInfo.Text = oApp.Tr(Me, 129070719996473769, "Nessuna elaborazione in corso")
      Me.Cursor = Cursors.Default
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally
      'sempre al termine della procedura
      If Not oFormAReportArt Is Nothing Then oFormAReportArt.Dispose()
      oFormAReportArt = Nothing
      'reset della label info
      lbInfo.Text = oApp.Tr(Me, 129070720017880430, "Nessuna elaborazione in corso")
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' With warehouse selection on, the range controls are handed to GctlSetVisEnab and the start
  ''' code gets focus if it is enabled. Otherwise the range is reset to 0 to 9999, its descriptions
  ''' are cleared and the fields are disabled. RiempiTmpTable receives the range in either case.
  ''' </summary>
  Public Overridable Sub SettaControlli()
    Try
      If opFlclavo2.Checked Then
        GctlSetVisEnab(lbCodmagIni, False)
        GctlSetVisEnab(lbCodmagFin, False)
        GctlSetVisEnab(edCodmagIni, False)
        GctlSetVisEnab(edCodmagFin, False)

        If edCodmagIni.Enabled Then edCodmagIni.Focus()

      Else
        lbCodmagIni.Enabled = False
        lbCodmagFin.Enabled = False

        edCodmagIni.Text = "0"
        lbDescodmagIni.Text = ""
        edCodmagFin.Text = "9999"
        lbDescodmagFin.Text = ""

        edCodmagIni.Enabled = False
        edCodmagFin.Enabled = False

      End If

    Catch ex As Exception
      Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


End Class
