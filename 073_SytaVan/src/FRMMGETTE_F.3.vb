' Drives a label-printing child form. Init sets up the menu, application, call parameters and
' company, builds the controls, then creates and initialises the CLEMGETTE entity. The form's Load
' depends on what Init sets, since it reads oMenu, oApp and oCleEtte. Load restores "Opzioni" and
' "Recent" settings, fills the combos, applies call parameters and, when started from articles,
' warehouse documents or orders, locks the origin and prefills filters or header data. FormClosed
' writes the "Recent" values back, releases the two table instance ids taken in Load and disposes
' the data objects.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD

Partial Public Class FRMMGETTE_F
  Inherits FRM__CHIL

#Region "Control Property"

#End Region

  ''' <summary>
  ''' Every SelectedValue assignment comes after CaricaCombo, so the combos are filled before their
  ''' stored values are applied.
  ''' </summary>
  Public Overridable Sub FRMMGETTE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim dtMaga As DataTable = Nothing

    Try

      'Inizializzo tutti i Controlli ed il Toolbar
      InitControls()
      ' Both year boxes get the current year, so year Y gives a date range of 01/01/Y to 31/12/Y.
      edAanno.Text = NTSCStr(Now.Year)
      edDaanno.Text = NTSCStr(Now.Year)
      edAdata.Text = IntSetDate("31/12/" & edDaanno.Text)
      edDadata.Text = IntSetDate("01/01/" & edAanno.Text)
      ' Validity date and modification date both start at today in dd/MM/yyyy form.
      edValida.Text = IntSetDate(Now.ToString("dd/MM/yyyy"))
      edDatamod.Text = edValida.Text
      ' Settings default to "0", and CBool("0") is False. Booleans are saved as "-1" or "0", so
      ' CBool turns them back into True or False.
      bBD_DaCodarfo = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "BD_DaCodarfo", "0", ".", "0"))
      nBD_Listino = NTSCInt(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "BD_Listino", "0", ".", "0"))
      bUsaTtstmatr = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "UsaTtstmatr", "0", ".", "0"))

      ' This one comes from the "Recent" section rather than "Opzioni", because FormClosed saves
      ' it back from ckTermica.
      bStpTerm = CBool(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "0", ".", "0"))
      bDometic = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "Dometic", "0", ".", "0"))
      bStampaNegativi = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StampaNegativi", "0", ".", "0"))
      bNEtichetteBarCode = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "NEtichetteBarCode", "0", ".", "0"))

      Select Case bStpTerm
        Case True
          ckTermica.Checked = True
        Case Else
          ckTermica.Checked = False
      End Select

      bDividiQuantConfez = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "DividiQuantConfez", "0", ".", "0"))
      bCreaBarcode = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "CreaBarcode", "0", ".", "0"))
      lCreaBarcodeTipo = NTSCInt(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "nCreaBarcodeTipo", "0", ".", "0"))

      ' These instance ids are held until FormClosed, which passes the same values to
      ' ResetTblInstId.
      lIIstMats = oMenu.GetTblInstId("TTSTMATS", False)
      lIIstMatr = oMenu.GetTblInstId("TTSTMATR", False)

      CaricaCombo()

      ' The stored operation and factor are restored only when MoltDiv was saved as true, which
      ' FormClosed does only when ckStampe is checked.
      Select Case CBool(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltDiv", "0", ".", "0"))
        Case True
          cbOperazione.SelectedValue = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipQualeOpt", "1", ".", "1"))
          ' Operation "1" reads the multiply factor and any other value reads the divide factor.
          ' On close, the factor that is not used is stored as "0".
          Select Case cbOperazione.SelectedValue = "1"
            Case True
              edNumMolt.Text = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", "1", ".", "1"))
            Case Else
              edNumMolt.Text = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", "1", ".", "1"))
          End Select

      End Select

      cbTipostp.SelectedValue = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "TipoStampa", "0", ".", "0"))

      'Carico dati Passati da Call Params
      RiceviParametri()

      ' When BD_DaCodarfo is off, the search button is shown in place of the free-text article
      ' field. The origin flags are checked after RiceviParametri.
      If Not bBD_DaCodarfo Then
        'Abilito Ricerca Articoli
        cmdArtico.Visible = True
        lbArtico.Visible = False
        edArtico.Visible = False
        If bDaArticoli Then
          cbOrigine.SelectedValue = "A"
          cbOrigine.Enabled = False
          cmdArtico.Enabled = False
          bFiltri = True
          ' The code is uppercased before going into the SQL filter, so "ab1" becomes ar_codart =
          ' CStrSQL("AB1").
          strArticoli = strArticoli.ToUpper
          strWhereArtico = "ar_codart = " & CStrSQL(strArticoli)
          'Filtro su Articolo
          Me.Text = oApp.Tr(Me, 130421092072914252, "Stampa etichette articolo: |" & strArticoli & "|")
          edEtiche.Text = NTSCStr(lQuantita)
        End If
        If bDaDocumenti Then
          cbOrigine.SelectedValue = "M"
          cbOrigine.Enabled = False
          ' If the lookup fails, the form closes and Load stops. On success, only row 0 of dtMaga
          ' is read, and an empty table would throw into the Catch below.
          If Not oCleEtte.DaMagazzino(strTipoDocu, nAnnoDocu, strSerieDocu, lNumDocu, dtMaga) Then
            Me.Close()
            Return
          End If
          RiempiDatiMagaz(NTSCStr(dtMaga.Rows(0).Item("tm_datdoc")), NTSCStr(dtMaga.Rows(0).Item("tm_conto")))
        End If
        If bDaOrdini Then
          cbOrigine.SelectedValue = "M"
          cbOrigine.Enabled = False
          If Not oCleEtte.DaOrdini(strTipoDocu, nAnnoDocu, strSerieDocu, lNumDocu, dtMaga) Then
            Me.Close()
            Return
          End If
          ' Order headers supply the date and account from the td_ columns, in place of the tm_
          ' columns used for documents.
          RiempiDatiMagaz(NTSCStr(dtMaga.Rows(0).Item("td_datord")), NTSCStr(dtMaga.Rows(0).Item("td_conto")))
        End If
      Else
        'Nascondo Ricerca Articoli
        cmdArtico.Visible = False
        lbArtico.Visible = True
        edArtico.Visible = True
      End If

      ' The price list and currency are restored only when their "S" flags were saved, matching
      ' the nested saves in FormClosed.
      Select Case UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "FlagPrezzi", "N", ".", "N")) = "S"
        Case True
          ckPrezzi.Checked = True
          edListino.Text = oMenu.GetSettingBus("Bsmgette", "Recent", ".", "Listino", "1", ".", "1")
          Select Case UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "FlagAncheValuta", "N", ".", "N")) = "S"
            Case True
              ckValuta.Checked = True
              edValuta.Text = oMenu.GetSettingBus("Bsmgette", "Recent", ".", "Valuta", "0", ".", "0")
            Case Else
              ckValuta.Checked = False
          End Select

        Case Else
          ckPrezzi.Checked = False
      End Select

      ' Only an "S" value changes ckArtbar. Otherwise it keeps its designer state.
      Select Case UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "SoloBarcode", "N", ".", "N")) = "S"
        Case True
          ckArtbar.Checked = True
      End Select

      ' Exactly one of the two option buttons is checked, depending on whether quantities are in
      ' packages or in pieces.
      Select Case UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "N", ".", "N")) = "S"
        Case True
          opColli.Checked = True
        Case Else
          opQta.Checked = True
      End Select

      ' The rules and default values are applied after all restored settings and parameters.
      GctlSetRoules()
      'Riempio di default i Dati
      GctlApplicaDefaultValue(False)

    Catch ex As Exception

      ' Any exception skips the remaining steps of Load and is reported through GestError.
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub


  ''' <summary>
  ''' The values written here are the ones Load reads back, using "S"/"N" for string flags and
  ''' "-1"/"0" for flags read with CBool.
  ''' </summary>
  Public Overridable Sub FRMMGETTE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try
      'flag su se memorizzare prezzi
      oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "FlagPrezzi", NTSCStr(IIf(ckPrezzi.Checked, "S", "N")), " ", "NS.", "...", "...")
      If ckPrezzi.Checked Then
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "Listino", edListino.Text, " ", "NS.", "...", "...")
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "FlagAncheValuta", NTSCStr(IIf(ckValuta.Checked, "S", "N")), " ", "NS.", "...", "...")
        If ckValuta.Checked Then
          oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "Valuta", edValuta.Text, " ", "NS.", "...", "...")
        End If
      End If

      'Flag se visualizza o no solo barcode in stampa
      oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "SoloBarcode", NTSCStr(IIf(ckArtbar.Checked, "S", "N")), " ", "NS.", "...", "...")

      'Flag se le qta da stampare sono in colli o in Pezzi semplici
      If opColli.Checked Then
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "S", " ", "NS.", "...", "...")
      Else
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "N", " ", "NS.", "...", "...")
      End If

      'Flag se sto Moltiplicando/Dividendo il valore di Quantità
      oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltDiv", NTSCStr(IIf(ckStampe.Checked, "-1", "0")), " ", "NS.", "...", "...")
      If ckStampe.Checked Then
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipQualeOpt", cbOperazione.SelectedValue, " ", "NS.", "...", "...")
        If cbOperazione.SelectedValue = "1" Then
          oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", edNumMolt.Text, " ", "NS.", "...", "...")
          oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", "0", " ", "NS.", "...", "...")
        Else
          oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", edNumMolt.Text, " ", "NS.", "...", "...")
          oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", "0", " ", "NS.", "...", "...")
        End If
      End If

      If ckTermica.Checked Then
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "-1", " ", "NS.", "...", "...")
      Else
        oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "0", " ", "NS.", "...", "...")
      End If
      oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "TipoStampa", cbTipostp.SelectedValue, " ", "NS.", "...", "...")

      ' These release the ids obtained in Load. Because the Catch is empty, a failure in any
      ' earlier save skips these releases and the disposals without a message.
      oMenu.ResetTblInstId("TTSTMATR", False, lIIstMatr)
      oMenu.ResetTblInstId("TTSTMATS", False, lIIstMats)
      dcEtte.Dispose()
      dsEtte.Dispose()
    Catch ex As Exception
    End Try
  End Sub


  ''' <summary>
  '''Load Parametri
  '''Set tutti i controlli
  ''' </summary>
  ''' <remarks>
  '''  Init Standard Bs__Chil fa partire Load della FORM 
  ''' nello stesso Init Non è possibile fare controlli su presenza attivita BTN 
  ''' se non sono stati inseriti Attività sui BTN (o sono disabilitati), mi saltano controlli interni nei
  ''' pulsanti, nelle FRM o interni a FOXGRID
  ''' </remarks>
  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", _
                       Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    ' If no company is passed in, the application's current company is used.
    Dim Obj As Object
    Dim strErr As String
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    'Init di variabili
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    GctlTipoDoc = ""

    InitializeComponent()
    ' Setting the minimum to the designed size keeps the form from being resized smaller than its
    ' layout.
    MinimumSize = Size

    strErr = ""
    Obj = Nothing
    ' The entity is created at run time from BNMGETTE/BEMGETTE. If that fails, the error text is
    ' shown and Init returns False, with oCleEtte left unset.
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGETTE", "BEMGETTE", Obj, strErr, False, "", "") Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleEtte = CType(Obj, CLEMGETTE)
    ' The remoting flag and the server and port values are forwarded to the entity's Init.
    bRemoting = Menu.Remoting("BNMGETTE", strRemoteServer, strRemotePort)
    ' The event handler is attached before oCleEtte.Init is called, and Init returns False if the
    ' entity does not initialise.
    AddHandler oCleEtte.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleEtte.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", _
                         bRemoting, strRemoteServer, strRemotePort) Then
      Return False
    End If
    Return True

  End Function

End Class
