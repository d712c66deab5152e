' Sets up a child form for tracing orders and availability against commitments and requirements,
' in either direction. Init stores the menu, application and call parameters, picks the company
' code, builds the designer components and fixes the minimum size. It then loads the business
' entity through NTSIstanziaDll, casts it to CLEDBNMRP, hooks its RemoteEvent and initializes it,
' returning False on any failure. InitControls needs oApp, oMenu and the built components, so it
' must run after a successful Init. It configures toolbar images, the direction combo, filter
' fields and the columns of three grids, leaves every grid locked, and ends with a script hook.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class FRMDBNMRP
  Inherits FRM__CHIL

  ''' <summary>
  ''' Returns True only when the entity is created, cast and initialized. An empty Ditta means the
  ''' application's current company is used.
  ''' </summary>
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    ' For example, Init(menu, param) leaves Ditta as "", so DittaCorrente takes oApp.Ditta;
    ' Init(menu, param, "X") sets DittaCorrente to "X".
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If

    GctlTipoDoc = ""

    ' Components are built here rather than earlier, so the controls used by MinimumSize and
    ' InitControls exist only once Init has reached this point.
    Me.InitializeComponent()

    ' Size at this point is the size set by the designer, so the user cannot shrink the form below
    ' its designed layout.
    MinimumSize = Size

    Dim sErr As String
    Dim oEntity As Object

    sErr = ""
    oEntity = Nothing
    ' On failure sErr holds the reason, which is shown. Init then returns before any handler is
    ' attached or remoting is set.
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNDBNMRP", "BEDBNMRP", oEntity, sErr, False, "", "") Then
      ' The CR/LF pair puts the error on its own line, and the surrounding pipes make an empty or
      ' blank-padded message visible.
      oApp.MsgBoxErr(oApp.TR(Me, 128800236108752000, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10) & "|" & sErr & "|"))
      Return False
    End If
    ' CType throws if the loaded object is not a CLEDBNMRP, and that exception is not caught
    ' inside Init.
    oCleNmrp = CType(oEntity, CLEDBNMRP)
    ' The same strRemoteServer and strRemotePort variables are passed to the entity's Init below,
    ' together with the remoting flag.
    bRemoting = Menu.Remoting("BNDBNMRP", strRemoteServer, strRemotePort)
    ' The handler is attached before the entity's Init, so any RemoteEvent raised during that call
    ' already reaches GestisciEventiEntity.
    AddHandler oCleNmrp.RemoteEvent, AddressOf Me.GestisciEventiEntity
    If Not oCleNmrp.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False

    Return True
  End Function

  ''' <summary>
  ''' Overridable, so a derived form can extend the setup. Errors are logged rather than rethrown,
  ''' so a partial setup still leaves the form usable.
  ''' </summary>
  Public Overridable Sub InitControls()

    ' Paired with the call at the end with True. That call sits outside the Try, so it runs even
    ' when setup fails partway.
    InitControlsBeginEndInit(DirectCast(Me, Control), False)
    Try
      ' Image path errors are swallowed here so that a missing image directory does not skip the
      ' rest of the setup.
      Try
        tlbZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
        tlbLivPrec.GlyphPath = oApp.ChildImageDir + "\moveprevious.gif"
        tlbLivSucc.GlyphPath = oApp.ChildImageDir + "\movenext.gif"
        tlbCreaGrafico.GlyphPath = oApp.ChildImageDir + "\sfoglia_vert.gif"
        tlbStrumenti.GlyphPath = oApp.ChildImageDir + "\options.gif"
        tlbStampa.GlyphPath = oApp.ChildImageDir + "\print.gif"
        tlbStampaVideo.GlyphPath = oApp.ChildImageDir + "\prnscreen.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
      Catch ex As Exception
      End Try
      tlbMain.NTSSetToolTip()

      ' The combo's value is the code column, so the selected value is "O" (from order or
      ' availability to commitments) or "I" (from commitment or requirement to orders).
      ' AcceptChanges leaves both rows unchanged rather than added.
      Dim dt As New DataTable
      dt.Columns.Add("cod", GetType(String))
      dt.Columns.Add("val", GetType(String))
      dt.Rows.Add("O", "Da ordine/disponibilità ad impegni/fabbisogni (come sarà utilizzato)")
      dt.Rows.Add("I", "Da impegno/fabbisogno ad ordini/disponibilità (come sarà soddisfatto)")
      dt.AcceptChanges()
      cbDirezione.DataSource = dt
      cbDirezione.ValueMember = "cod"
      cbDirezione.DisplayMember = "val"

      ' Ten commitment and requirement type filters (ckIm) and eight order and availability type
      ' filters (ckOr) follow. Each stores "S" when checked and "N" when not.
      ckIm10.NTSSetParam(oMenu, oApp.TR(Me, 128804824533547000, "Prop. d'impegno di trasferimento (scarico)"), "S", "N")
      ckIm9.NTSSetParam(oMenu, oApp.TR(Me, 128804824533597000, "Impegno di trasferimento (scarico)"), "S", "N")
      ckIm8.NTSSetParam(oMenu, oApp.TR(Me, 128804824533647000, "Proposta d'impegno di produzione"), "S", "N")
      ckIm7.NTSSetParam(oMenu, oApp.TR(Me, 128804824533697000, "Impegno di produzione"), "S", "N")
      ckIm6.NTSSetParam(oMenu, oApp.TR(Me, 128804824533747000, "Approvv. interni da Project Management"), "S", "N")
      ckIm5.NTSSetParam(oMenu, oApp.TR(Me, 128804824533797000, "Fabbisogno implicito (esistenza negativa)"), "S", "N")
      ckIm4.NTSSetParam(oMenu, oApp.TR(Me, 128804824533847000, "Lista di produzione"), "S", "N")
      ckIm3.NTSSetParam(oMenu, oApp.TR(Me, 128804824533897000, "Impegno di commessa"), "S", "N")
      ckIm2.NTSSetParam(oMenu, oApp.TR(Me, 128804824533947000, "Impegno cliente aperto"), "S", "N")
      ckIm1.NTSSetParam(oMenu, oApp.TR(Me, 128804830387525000, "Impegno cliente"), "S", "N")
      ckOr8.NTSSetParam(oMenu, oApp.TR(Me, 128804830404525000, "Prop. d'impegno di trasferimento (carico)"), "S", "N")
      ckOr7.NTSSetParam(oMenu, oApp.TR(Me, 128804824534047000, "Impegno di trasferimento (carico)"), "S", "N")
      ckOr6.NTSSetParam(oMenu, oApp.TR(Me, 128804824534097000, "Prop. d'ordine di produzione"), "S", "N")
      ckOr5.NTSSetParam(oMenu, oApp.TR(Me, 128804824534147000, "Ordine di produzione"), "S", "N")
      ckOr4.NTSSetParam(oMenu, oApp.TR(Me, 128804824534197000, "Prop. d'ordine a fornitore"), "S", "N")
      ckOr3.NTSSetParam(oMenu, oApp.TR(Me, 128804824534247000, "Ordine a fornitore aperto"), "S", "N")
      ckOr2.NTSSetParam(oMenu, oApp.TR(Me, 128804824534297000, "Ordine a fornitore"), "S", "N")
      ckOr1.NTSSetParam(oMenu, oApp.TR(Me, 128804830485875000, "Esistenza"), "S", "N")
      ' When checked, this excludes fully fulfilled or reserved order and commitment rows from the
      ' right-hand grid.
      ckEscludi.NTSSetParam(oMenu, oApp.TR(Me, 128804824534347000, "Escludi (dalla griglia di destra) le righe di ordini/impegni completamente evase/prenotate"), "S", "N")
      edAdata.NTSSetParam(oMenu, oApp.TR(Me, 128804824534497000, "A data"), False)
      edDadata.NTSSetParam(oMenu, oApp.TR(Me, 128804824534547000, "Da data"), False)
      edCommeca.NTSSetParamTabe(oMenu, oApp.TR(Me, 128804824534647000, "Commessa"), 10)
      edMagaz.NTSSetParamTabe(oMenu, oApp.TR(Me, 128804824534797000, "Magazzino"), 200)
      edTaglia.NTSSetParam(oMenu, oApp.TR(Me, 128804824534947000, "Taglia"), 5, False)
      cbDirezione.NTSSetParam(oApp.TR(Me, 128804824535097000, "Direzione"))
      edFase.NTSSetParamTabe(oMenu, oApp.TR(Me, 128804824535147000, "Fase"), 2)
      ' Links the phase field to the article field, the same pairing made later for the order grid
      ' columns ofase and ocodart.
      CType(edFase, NTSTextBox).ArtiPerFase = edArticolo
      edArticolo.NTSSetParamTabe(oMenu, oApp.TR(Me, 128804824535347000, "Articolo"), 1, True)

      ' The document grid columns follow. Unlike the commitment grid, it has a Visto checkbox
      ' column.
      grvDocs.NTSSetParam(oMenu, oApp.TR(Me, 128807378198666000, "Griglia documenti"))
      dxx_visto.NTSSetParamCHK(oMenu, oApp.TR(Me, 128811084456112000, "Visto"), "S", "N")
      dxx_dstipork.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198676000, "Tipo"), 0, True)
      dxx_canc.NTSSetParamCHK(oMenu, oApp.TR(Me, 128807378198686000, "Canc."), "S", "N")
      dxx_ident.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198696000, "Identificativo"), 0, True)
      dtta_quant.NTSSetParamNUM(oMenu, oApp.TR(Me, 128807378198706000, "Quantità"), oApp.FormatQta, 15)
      dxx_qtaord.NTSSetParamNUM(oMenu, oApp.TR(Me, 128807378198716000, "Q.tà ord."), oApp.FormatQta, 15)
      dmo_quaeva.NTSSetParamNUM(oMenu, oApp.TR(Me, 128807378198726000, "Q.tà evasa"), oApp.FormatQta, 15)
      ' The fulfilled flag uses "S" and "C" as its checked and unchecked values, not the "S"/"N"
      ' pair used elsewhere; the other two grids do the same.
      dmo_flevas.NTSSetParamCHK(oMenu, oApp.TR(Me, 128807378198736000, "Evaso"), "S", "C")
      dmo_quapre.NTSSetParamNUM(oMenu, oApp.TR(Me, 128807378198746000, "Q.tà pren."), oApp.FormatQta, 15)
      dmo_flevapre.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198756000, "Pren."), 0, True)
      dxx_qtares.NTSSetParamNUM(oMenu, oApp.TR(Me, 128807378198766000, "Q.tà residua"), oApp.FormatQta, 15)
      dtta_codmaga.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128807378198776000, "Mag."), 200)
      dxx_codmaga.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198786000, "Descr. Mag."), 0, True)
      dtta_commeca.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128807378198796000, "Comm. M."), 10)
      dxx_commeca.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198806000, "Descr. Comm. M."), 0, True)
      dxx_datcons.NTSSetParamDATA(oMenu, oApp.TR(Me, 128807378198816000, "Data cons."), True)
      dxx_datord.NTSSetParamDATA(oMenu, oApp.TR(Me, 128807378198826000, "Data ord."), True)
      dxx_conto.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128807378198836000, "Cliente/Forn."), 3)
      dxx_desconto.NTSSetParamSTR(oMenu, oApp.TR(Me, 128807378198846000, "Descr. Cliente/Forn."), 0, True)
      dtta_tctaglia.NTSSetParamSTRTabe(oMenu, oApp.TR(Me, 128807378198856000, "Taglia"), 270, True)

      ' The commitment grid mirrors the document grid column for column, minus Visto, with the "i"
      ' prefix in place of "d".
      grvImp.NTSSetParam(oMenu, oApp.TR(Me, 128808068512694767, "Griglia impegni"))
      ixx_dstipork.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068566670767, "Tipo"), 0, True)
      ixx_canc.NTSSetParamCHK(oMenu, oApp.TR(Me, 128808068586326767, "Canc."), "S", "N")
      ixx_ident.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068594126767, "Identificativo"), 0, True)
      itta_quant.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808068606138767, "Quantità"), oApp.FormatQta, 15)
      ixx_qtaord.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808068614250767, "Q.tà ord."), oApp.FormatQta, 15)
      imo_quaeva.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808068621582767, "Q.tà evasa"), oApp.FormatQta, 15)
      imo_flevas.NTSSetParamCHK(oMenu, oApp.TR(Me, 128808068628446767, "Evaso"), "S", "C")
      imo_quapre.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808068635466767, "Q.tà pren."), oApp.FormatQta, 15)
      imo_flevapre.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068642174767, "Pren."), 0, True)
      ixx_qtares.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808068648882767, "Q.tà residua"), oApp.FormatQta, 15)
      itta_codmaga.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808068655434767, "Mag."), 200)
      ixx_codmaga.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068662142767, "Descr. Mag."), 0, True)
      itta_commeca.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808068669006767, "Comm. M."), 10)
      ixx_commeca.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068675714767, "Descr. Comm. M."), 0, True)
      ixx_datcons.NTSSetParamDATA(oMenu, oApp.TR(Me, 128808068681954767, "Data cons."), True)
      ixx_datord.NTSSetParamDATA(oMenu, oApp.TR(Me, 128808068688350767, "Data ord."), True)
      ixx_conto.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808068696150767, "Cliente/Forn."), 3)
      ixx_desconto.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808068703014767, "Descr. Cliente/Forn."), 0, True)
      itta_tctaglia.NTSSetParamSTRTabe(oMenu, oApp.TR(Me, 128808068709722767, "Taglia"), 270, True)

      ' The order grid shows type through oxx_tipork instead of a description column, and it adds
      ' article, article description, phase and phase description columns.
      grvOrd.NTSSetParam(oMenu, oApp.TR(Me, 128808098826528767, "Griglia ordini"))
      oxx_tipork.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098837448767, "Tipo"), 0, True)
      oxx_ident.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098852580767, "Identificativo"), 0, True)
      ocodart.NTSSetParamSTRTabe(oMenu, oApp.TR(Me, 128808334083923767, "Articolo"), 1, True)
      oar_descr.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808334084079767, "Descr. art."), 0, True)
      ofase.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808334084235767, "Fase"), 2)
      ' The same phase-to-article link as edFase/edArticolo, applied to the grid columns.
      ofase.ArtiPerFase = ocodart
      oaf_descr.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808334084391767, "Descr. fase"), 0, True)
      oxx_qtaord.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808098864904767, "Q.tà ord."), oApp.FormatQta, 15)
      oxx_quaeva.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808098870988767, "Q.tà evasa"), oApp.FormatQta, 15)
      omo_flevas.NTSSetParamCHK(oMenu, oApp.TR(Me, 128808098877072767, "Evaso"), "S", "C")
      oxx_qtapre.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808098883312767, "Q.tà pren."), oApp.FormatQta, 15)
      omo_flevapre.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098889552767, "Pren."), 0, True)
      oxx_qtares.NTSSetParamNUM(oMenu, oApp.TR(Me, 128808098895792767, "Q.tà residua"), oApp.FormatQta, 15)
      ocodmaga.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808098901876767, "Mag."), 200)
      oxx_codmaga.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098908584767, "Descr. Mag."), 0, True)
      ocommeca.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808098916228767, "Comm. M."), 10)
      oxx_descomme.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098922624767, "Descr. Comm. M."), 0, True)
      odatcons.NTSSetParamDATA(oMenu, oApp.TR(Me, 128808098932140767, "Data cons."), True)
      odatord.NTSSetParamDATA(oMenu, oApp.TR(Me, 128808098939628767, "Data ord."), True)
      oconto.NTSSetParamNUMTabe(oMenu, oApp.TR(Me, 128808098947116767, "Cliente/Forn."), 3)
      oxx_desconto.NTSSetParamSTR(oMenu, oApp.TR(Me, 128808098955852767, "Descr. Cliente/Forn."), 0, True)
      otctaglia.NTSSetParamSTRTabe(oMenu, oApp.TR(Me, 128808098963028767, "Taglia"), 270, True)

      ' Insert, update and delete are turned off on all three grids, and the grids are disabled.
      ' Nothing in this method enables them again.
      grvDocs.NTSAllowInsert = False
      grvDocs.NTSAllowUpdate = False
      grvDocs.NTSAllowDelete = False
      grvDocs.Enabled = False
      grvImp.NTSAllowInsert = False
      grvImp.NTSAllowUpdate = False
      grvImp.NTSAllowDelete = False
      grvImp.Enabled = False
      grvOrd.NTSAllowInsert = False
      grvOrd.NTSAllowUpdate = False
      grvOrd.NTSAllowDelete = False
      grvOrd.Enabled = False

      ' The script hook runs after all standard settings, so a script sees the final configuration
      ' and can still change it before the closing end-init call.
      NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      ' Any exception stops the remaining setup lines and is passed to GestError with the
      ' application's error settings and log file. It is not rethrown.
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(DirectCast(Me, Control), True)
  End Sub


End Class
