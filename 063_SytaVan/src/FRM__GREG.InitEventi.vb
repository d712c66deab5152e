Option Strict Off
Option Explicit On
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

''' <summary>
''' What the settings registry window needs to open and to be worked, that its files do not hold:
''' Init (the entity CLE__GREG in BE__GREG), the set-up of the controls, the load, and the joining
''' of the toolbar, the tree and the dependency boxes to the form's own methods.
''' </summary>
Partial Public Class FRM__GREG
  Inherits SytaVan.FRM__CHIL

  Public oCallParams As CLE__CLDP

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    GctlTipoDoc = ""
    InitializeComponent()
    Me.MinimumSize = Size
    ' The grid's binding (AggiornaGriglia binds it to REGPROP).
    dcGreg = New BindingSource

    Dim strErrore As String = ""
    Dim oCle As Object = Nothing
    If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__GREG", "BE__GREG", oCle, strErrore, False, "", "") = False Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128328672233059763, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
      Return False
    End If
    oCleGreg = CType(oCle, CLE__GREG)
    Dim strRemoteServer As String = "", strRemotePort As String = ""
    Dim bRemoting As Boolean = Menu.Remoting("BN__GREG", strRemoteServer, strRemotePort)
    AddHandler oCleGreg.RemoteEvent, AddressOf Me.GestisciEventiEntity
    If oCleGreg.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
    ' The program can be bound to one first-level folder (the parameter of the call).
    If Not oCallParams Is Nothing Then strChild = NTSCStr(oCallParams.strParam)
    If strChild Is Nothing Then strChild = ""
    oCleGreg.strChild = strChild
    Return True
  End Function

  Public Overridable Sub InitControls()
    InitControlsBeginEndInit(Me, False)
    Try
      grvProp.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059764, "Proprietà"))
      rp_liv1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059765, "Livello 1"), 50)
      rp_liv2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059766, "Livello 2"), 50)
      rp_liv3.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059767, "Livello 3"), 50)
      rp_nomprop.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059768, "Proprietà"), 100, False)
      rp_valprop.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059769, "Valore"), 0, True)
      rp_idut.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059770, "Operatore"), 20)
      rp_idaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059771, "Azienda"), 12)
      rp_idtdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128328672233059772, "Documento"), 1)
      edCode0.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059773, "Operatore"), 20)
      edCode1.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059774, "Azienda"), 12)
      edCode2.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059775, "Documento"), 1)
      ckDip0.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059776, "Dipendente da operatore"), "S", "N")
      ckDip1.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059777, "Dipendente da azienda"), "S", "N")
      ckDip2.NTSSetParam(oMenu, oApp.Tr(Me, 128328672233059778, "Dipendente da documento"), "S", "N")
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  Public Overridable Sub FRM__GREG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      InitControls()
      Apri()
      trGreg.SelectedNode = nodReg
      GctlSetRoules()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub trGreg_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles trGreg.NodeMouseClick
    Try
      If Not Salva() Then Return
      trGreg.SelectedNode = e.Node
      treGreg_NodeClick(e.Node)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The tree taking the focus turns the folder tools back on (Stato(0)), as the grid taking it turns on the row tools.</summary>
  Public Overridable Sub trGreg_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trGreg.GotFocus
    Stato(0)
  End Sub

  ''' <summary>A dependency box changed by the user: the folder keeps it (FileAggiorna writes regdir and reloads the grid).</summary>
  Public Overridable Sub ckDip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckDip0.CheckedChanged, ckDip1.CheckedChanged, ckDip2.CheckedChanged
    Try
      If bLoadTree OrElse trGreg.SelectedNode Is Nothing OrElse oCleGreg Is Nothing Then Return
      If Not Salva() Then Return
      FileAggiorna()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The filters (dependency codes) typed: the grid of the selected folder is read again with them.</summary>
  Public Overridable Sub cmdFiltri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFiltri.Click
    Try
      If trGreg.SelectedNode Is Nothing OrElse Not Salva() Then Return
      FileApri(trGreg.SelectedNode)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbNuovo.ItemClick
    Try
      If Not Salva() Then Return
      NuovaCartella()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbCancella.ItemClick
    Try
      CancellaCartella()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbRinominaCartella_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRinominaCartella.ItemClick
    Try
      If Not Salva() Then Return
      BeforeRinominaCartella(False)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
    Try
      grvProp.NTSNuovo("rp_nomprop")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
    Try
      Salva()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
    Try
      oCleGreg.Ripristina(dcGreg.Position, dcGreg.Filter)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The current property goes, with its audit entry (LogDelete), written at once.</summary>
  Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
    Try
      Dim dtr As DataRow = grvProp.NTSGetCurrentDataRow
      If dtr Is Nothing Then Return
      If dtr.RowState <> DataRowState.Added Then
        oCleGreg.LogDelete(NTSCStr(dtr!rp_liv1), NTSCStr(dtr!rp_liv2), NTSCStr(dtr!rp_liv3), NTSCStr(dtr!rp_idut), NTSCStr(dtr!rp_idaz), NTSCStr(dtr!rp_idtdoc), NTSCStr(dtr!rp_nomprop))
      End If
      If grvProp.NTSDeleteRigaCorrente(dcGreg, True) Then oCleGreg.Salva(True)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbEsportaRamo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbEsportaRamo.ItemClick
    ApriImex(True)
  End Sub

  Public Overridable Sub tlbImportaRamo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbImportaRamo.ItemClick
    ApriImex(False)
  End Sub

  ''' <summary>The export (bEsporta) or import dialog on the selected folder; the tree is read again after an import.</summary>
  Public Overridable Sub ApriImex(ByVal bEsporta As Boolean)
    Try
      If Not Salva() Then Return
      Dim strLiv(2) As String
      oCleGreg.EstraiDaPath(trGreg.SelectedNode.FullPath, strLiv)
      oCleGreg.strLiv(0) = strLiv(0)
      oCleGreg.strLiv(1) = strLiv(1)
      oCleGreg.strLiv(2) = strLiv(2)
      oCleGreg.bEsporta = bEsporta
      oCleGreg.strLbPath = trGreg.SelectedNode.FullPath
      oCleGreg.strNomeUt = "*"
      oCleGreg.strNomeAz = "*"
      oCleGreg.strCaption = If(bEsporta, oApp.Tr(Me, 128328672233059779, "Esportazione ramo di registro"), oApp.Tr(Me, 128328672233059780, "Importazione ramo di registro"))
      Dim frmImex As FRM__IMEX = CType(NTSNewFormModal("FRM__IMEX"), FRM__IMEX)
      frmImex.Init(oMenu, Nothing, DittaCorrente)
      frmImex.InitEntity(oCleGreg)
      frmImex.ShowDialog()
      frmImex.Dispose()
      If Not bEsporta Then ApriRamo(trGreg.SelectedNode) : FileApri(trGreg.SelectedNode)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbControlloIntegrita_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbControlloIntegrità.ItemClick
    Try
      If oCleGreg.ControllaRegistro() Then oApp.MsgBoxInfo(oApp.Tr(Me, 128328672233059781, "Controllo del registro terminato."))
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
