' Builds a child window over the CLECGAUTO entity, which handles the due-date rows shown in
' grvRighe. Init must run first: it creates the entity for the requested company, subscribes to
' its remote events and initialises it. The Load handler then configures the controls, sets state
' 0 and copies the saved options into the entity's flags. On first activation the company data is
' read and the form closes if that fails. Closing saves any record still in new or open state, and
' the data objects are disposed once the form has closed.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMCGAUTO
  Inherits FRM__CHIL

  '============================================================================
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    'imposto proprietà generali
    oMenu = Menu
    ' oApp comes from the menu, and every later step in Init uses it (company, paths, messages).
    oApp = oMenu.App
    oCallParams = Param

    ' An empty Ditta means the current application company is used: Init(menu, param) leaves
    ' DittaCorrente equal to oApp.Ditta.
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    GctlTipoDoc = ""
    Me.InitializeComponent()
    ' MinimumSize is set after InitializeComponent, so the designer size becomes the smallest size
    ' the user can resize to.
    Me.MinimumSize = Me.Size

    Dim s As String = ""
    Dim o As Object = Nothing
    ' NTSIstanziaDll returns the created object in o and error text in s. On failure the message
    ' shows s between pipes and Init returns False, leaving oCleAuto unset.
    If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCGAUTO", "BECGAUTO", o, s, False, "", "") = False Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128236272130566445, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & s & "|"))
      Return False
    End If
    ' DirectCast throws rather than returning Nothing if the created object is not a CLECGAUTO.
    oCleAuto = DirectCast(o, CLECGAUTO)

    ' The remoting flag and the server and port values passed here are handed on to the entity's
    ' Init below.
    bRemoting = Menu.Remoting("BNCGAUTO", strRemoteServer, strRemotePort)
    ' The handler is added before oCleAuto.Init, so any RemoteEvent raised during initialisation
    ' already reaches GestisciEventiEntity.
    AddHandler oCleAuto.RemoteEvent, New NTSEventHandler(AddressOf Me.GestisciEventiEntity)
    If oCleAuto.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
    Return True

  End Function
  '============================================================================
  Public Overridable Sub InitControls()

    ' Begin-init with False is paired with end-init with True after the Try. Because the Catch
    ' does not rethrow, the end call runs even when setup fails part-way.
    Me.InitControlsBeginEndInit(Me, False)

    ' This nine-decimal format is used only for the exchange-rate column sc_cambio.
    Dim sNumberF As String = "#,##0.000000000"

    Try

      ' The inner Try swallows glyph errors, so a missing image file leaves the button without an
      ' icon instead of aborting the remaining setup.
      Try
        Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
        Me.tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
        Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
        Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        Me.tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
        Me.tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
        Me.tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
        Me.tlbRecordDividi.GlyphPath = oApp.ChildImageDir & "\dividi.gif"
        Me.tlbIntegr.GlyphPath = oApp.ChildImageDir & "\int.gif"
        Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        Me.tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        Me.tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
        Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
      Catch ex As Exception
      End Try

      tlbMain.NTSSetToolTip()

      'tabelle varie
      Dim oTbSCB As New DataTable

      ' Each lookup table has a code column, which is stored, and a text column, which is shown.
      ' NTSSetParamCMB receives "val" then "cod". A single space is the code for the empty choice,
      ' "(Nessuno)".
      oTbSCB.Columns.Add("cod", GetType(String))
      oTbSCB.Columns.Add("val", GetType(String))
      oTbSCB.Rows.Add(" ", "(Nessuno)")
      oTbSCB.Rows.Add("EMI", "Emissione e regolamento CVS")
      oTbSCB.Rows.Add("INF", "Inferiore al limite CVS")
      oTbSCB.Rows.Add("SNR", "Soggetto non residente")
      oTbSCB.AcceptChanges()

      ' Codes for the direct-debit kind: a space for none, C and B for the two SDD schemes.
      Dim oTbSDD As New DataTable
      oTbSDD.Columns.Add("cod", GetType(String))
      oTbSDD.Columns.Add("val", GetType(String))
      oTbSDD.Rows.Add(" ", "No RID")
      oTbSDD.Rows.Add("C", "SDD CORE/RID ordinario")
      oTbSDD.Rows.Add("B", "SDD B2B/RID veloce")
      oTbSDD.AcceptChanges()

      ' Codes for the direct-debit sequence: a space for a single instalment, then P, R and U for
      ' first, recurring and last.
      Dim oTbSDDS As New DataTable
      oTbSDDS.Columns.Add("cod", GetType(String))
      oTbSDDS.Columns.Add("val", GetType(String))
      oTbSDDS.Rows.Add(" ", "Rata unica")
      oTbSDDS.Rows.Add("P", "Prima rata")
      oTbSDDS.Rows.Add("R", "Ricorrente")
      oTbSDDS.Rows.Add("U", "Ultima rata")
      oTbSDDS.AcceptChanges()

      ' Header fields: the two totals use the application's amount formats, while currency and
      ' bank use the lookup tables numbered 301 and 62.
      edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 128237771959872255, "Totale righe"), oApp.FormatImporti)
      edTotaleV.NTSSetParam(oMenu, oApp.Tr(Me, 128237771960028360, "Totale righe in valuta"), oApp.FormatImpVal)
      edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128237771961121095, "Codive valuta"), 301)
      edDtdist.NTSSetParam(oMenu, oApp.Tr(Me, 128237771961433305, "Data distinta"), True)
      edBanca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128237771961745515, "Ns. Banca"), 62)
      edOperat.NTSSetParam(oMenu, oApp.Tr(Me, 128237771962057725, "Operatore"), 20)

      ' For the grid columns, NTSSetParamNUM takes a format, a length and a min/max range. For
      ' example, sc_conto accepts up to 9 digits between 0 and 999999999.
      grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 128914296999941660, "Griglia scadenze"))
      sc_datsca.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128914297014823520, "Data scadenza"), False)
      sc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297037458790, "Conto"), "0", 9, 0, 999999999)
      xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297045856690, "Conto"), 0, True)
      sc_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128237771955813525, "P.Anno"), "0", 4, 0, 9999)
      sc_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297101849200, "P.Serie"), CLN__STD.SerieMaxLen, True)
      sc_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297115529965, "P.Num."), "0", 9, 0, 999999999)
      ' Check columns store "S" when ticked and "N" otherwise.
      sc_fldis.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128914297134005345, "Aut."), "S", "N")
      sc_impvalda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297144405070, "Importo val."), oApp.FormatImpVal, 15)
      sc_importoda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297155205160, "Importo"), oApp.FormatImporti, 15)
      sc_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297164491675, "Cod. pagamento"), "0", 4, 0, 9999)
      sc_abi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022888176368, "ABI"), 48)
      sc_cab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022888332541, "CAB"), 49)
      sc_banc1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297173289940, "Banca"), 35, True)
      sc_banc2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297191687200, "Filiale"), 35, True)
      sc_numcc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297231440515, "Num. C/C"), 70, True)
      sc_cin.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879308358000, "CIN"), 1, True)
      sc_prefiban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879590250000, "Prefisso IBAN italia"), 4, True)
      sc_iban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879604446000, "IBAN estero"), 70, True)
      xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297241117630, "Descr. pagam."), 0, True)
      sc_tippaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297251995840, "Tipo pagam."), "0", 4, 0, 9999)
      sc_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297266399215, "Descrizione"), 255, True)
      sc_flsaldato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128914297277502020, "Saldato"), "S", "N")
      sc_dtsaldato.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128914297286554175, "Data Pagam."), True)
      sc_rgsaldato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297295674685, "Num.reg.Pagam."), "0", 9, 0, 999999999)
      sc_insolu.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128914297304238590, "Insoluto"), "S", "N")
      sc_controp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297319833295, "Contropartita"), "0", 9, 0, 999999999)
      xx_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297328074955, "Descr. controp."), 0, True)
      sc_darave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297336795100, "Dare/Avere"), 0, True)
      sc_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128914297347907670, "Data reg."), True)
      sc_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297356471575, "Num. reg."), "0", 9, 0, 999999999)
      sc_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128914297364947595, "Data docum."), True)
      sc_alfdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297373511500, "Serie docum."), CLN__STD.SerieMaxLen, True)
      sc_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297382231645, "Num. docum."), "0", 9, 0, 999999999)
      sc_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297392631370, "Commessa"), "0", 9, 0, 999999999)
      xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297402708850, "Descr. Commessa"), 0, True)
      sc_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297413186695, "Sub Comm."), 0, True)
      sc_numrata.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297422141200, "Num. rata"), "0", 4, 0, 9999)
      sc_codvalu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297430382860, "Valuta"), "0", 4, 0, 9999)
      xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297439269010, "Descr. valuta"), 40)
      ' The exchange rate allows 20 characters in the nine-decimal format, with a range of 0 to
      ' 99999999.
      sc_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128914297452627530, "Cambio"), sNumberF, 20, 0, 99999999)
      sc_cauval.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128914297461337910, "Causale valut."), 5, True)
      ' These three combo columns are bound to the tables built above, so their cell values are
      ' the codes " ", "EMI", "C", "P" and so on.
      sc_tipcvs.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128914297471659515, "Tipo CVS"), oTbSCB, "val", "cod")
      sc_numprot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129040470880351542, "Num. Protocollo"), "0", 9, 0, 999999999)
      sc_swift.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130187049061101724, "Codice BIC/SWIFT"), 14, True)
      sc_dtmandrid.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130187048738861619, "Data sottoscrizione mandato RID"), True)
      sc_idmandrid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130190639777479286, "ID mandato RID"), 35, True)
      sc_tiporid.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130187048596353602, "Tipo RID"), oTbSDD, "val", "cod")
      sc_tiposeqrid.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130187163751666824, "Tipo scad. RID"), oTbSDDS, "val", "cod")
      sc_cup.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473935999951111, "Cup"), 15, True)
      sc_cig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473936013614817, "Cig"), 15, True)
      sc_riferimpa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473936027080646, "Riferimenti ordine Pubblica Amministrazione"), 100, True)
      CType(edValuta, NTSTextBox).NTSSetParamZoom("")



      ' Extra colour columns are registered for the ABI, CAB and two bank-name columns, one per
      ' field.
      grvRighe.AddColumnBackColor("backcolor_sc_abi")
      grvRighe.AddColumnBackColor("backcolor_sc_cab")
      grvRighe.AddColumnBackColor("backcolor_sc_banc1")
      grvRighe.AddColumnBackColor("backcolor_sc_banc2")

      ' Rows can be neither added nor deleted from the grid; only existing rows can be edited.
      grvRighe.NTSAllowInsert = False
      grvRighe.NTSAllowDelete = False

      ' The script hook runs after all standard settings, so a script can override any of them.
      Me.NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      ' Any error is reported through GestError and setup stops there, but end-init still runs
      ' below.
      Dim s As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    Me.InitControlsBeginEndInit(Me, True)

  End Sub
  '============================================================================
  Public Overridable Sub FRMCGAUTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try

      ' Controls must be configured before SetStato(0), which sets the initial form state.
      InitControls()

      SetStato(0)
      ' Each option is read as a string defaulting to "0", and CBool turns "0" into False and "1"
      ' into True. A non-numeric saved value would make CBool throw, which the Catch below
      ' reports, and the options after it are skipped.
      oCleAuto.bGestabp = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "Gestabp", "0", " ", "0"))
      oCleAuto.bUsaDataValBon = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "UsaDataValBon", "0", " ", "0"))
      oCleAuto.bOldPrefixBonif = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "OldPrefixBonif", "0", " ", "0"))
      oCleAuto.bRidCodCLieDeb = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "RidCodClieDebContatto", "0", " ", "0"))

      ' The MAV and RID flags are read from the general OPZIONI section, not the BSCGAUTO one. The
      ' RIBA prefix flag comes from BSCGDIST.
      oCleAuto.bGestMav = CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "GestMAV", "0", " ", "0"))
      oCleAuto.bGestMavExt = CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "GestMAVExt", "0", " ", "0"))
      oCleAuto.bGestRid = CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "GestRID", "0", " ", "0"))
      oCleAuto.bOldPrefixRiba = CBool(oMenu.GetSettingBus("BSCGDIST", "OPZIONI", ".", "OldPrefixRiba", "0", " ", "0"))
      oCleAuto.bPrefissaFileAbiConDitta = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "PrefissaFileAbiConDitta", "0", " ", "0"))
      oCleAuto.bRaggruppaBonificiForn = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "RaggruppaBonificiForn", "0", " ", "0"))
      oCleAuto.bDataScadInDataValBenef = CBool(oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "DataScadInDataValBenef", "0", " ", "0"))
      ' The ABI file folder defaults to oApp.AscDir when not configured, and AddDirSep is then
      ' applied to the stored path.
      oCleAuto.strPathFileAbi = oMenu.GetSettingBus("BSCGAUTO", "OPZIONI", ".", "PathFileAbi", oApp.AscDir, " ", oApp.AscDir)
      oCleAuto.strCausaleValutariaPredef = oMenu.GetSettingBus("OPZIONI", ".", ".", "CausaleValutariaPredef", "", " ", "")
      CLN__STD.AddDirSep(oCleAuto.strPathFileAbi)

      ' GctlSetRoules runs only after the entity flags are loaded, so it sees the configured
      ' options.
      GctlSetRoules()

      ' The currency field starts disabled whatever the rules above have set.
      edValuta.Enabled = False

    Catch ex As Exception
      Dim s As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '============================================================================
  Public Overridable Sub FRMCGAUTO_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    Try
      ' Company data is read on first activation rather than in Load, and a False result closes
      ' the form straight away.
      If LeggiDatiDitta() = False Then Me.Close()

    Catch ex As Exception
      Dim s As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '============================================================================

  '============================================================================
  Public Overridable Sub FRMCGAUTO_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    ' Or evaluates both flags. If the entity still holds a new or opened record, Salva runs, and a
    ' failed save cancels the close so the data stays on screen.
    If oCleAuto.bNew Or oCleAuto.bOpen Then
      If Salva() = False Then e.Cancel = True
    End If

  End Sub

  '============================================================================
  Public Overridable Sub FRMCGAUTO_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try
      ' Disposal errors are ignored so they cannot interrupt closing; dsAuto is still reached only
      ' if dcAuto.Dispose succeeds.
      dcAuto.Dispose()
      dsAuto.Dispose()
    Catch ex As Exception
    End Try

  End Sub

  '============================================================================
End Class
