Imports SytaVan.CLN__STD

' What FRMCSICHI needs: its Init as the other service screens have it (the layout,
' the entity CLECSICHI of BECSICHI created through NTSIstanziaDll and Init'ed on nnchiam) and the
' module masks CLE__APP.CanExecute reads (the customer service module, as 072 FRMCSSTAA).
Partial Public Class FRMCSICHI
  Public ReadOnly Property Moduli As Integer
    Get
      Return 4096
    End Get
  End Property
  Public ReadOnly Property ModuliExt As Integer
    Get
      Return 0
    End Get
  End Property
  Public ReadOnly Property ModuliSup As Integer
    Get
      Return 0
    End Get
  End Property
  Public ReadOnly Property ModuliSupExt As Integer
    Get
      Return 0
    End Get
  End Property
  Public ReadOnly Property ModuliPtn As Integer
    Get
      Return 0
    End Get
  End Property
  Public ReadOnly Property ModuliPtnExt As Integer
    Get
      Return 0
    End Get
  End Property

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
    MinimumSize = Size

    Dim strErrore As String = ""
    Dim oTmpObject As Object = Nothing
    If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSICHI", "BECSICHI", oTmpObject, strErrore, False, "", "") = False Then
      oApp.MsgBoxErr(oApp.Tr(Me, 130678000000000010, "ERRORE in fase di creazione Entity:" & vbCrLf) & strErrore)
      Return False
    End If
    oCleIchi = CType(oTmpObject, CLECSICHI)
    bRemoting = Menu.Remoting("BNCSICHI", strRemoteServer, strRemotePort)
    AddHandler oCleIchi.RemoteEvent, AddressOf GestisciEventiEntity
    If oCleIchi.Init(oApp, oScript, oMenu.oCleComm, "NNCHIAM", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
    oCleIchi.strDittaCorrente = DittaCorrente

    dsIchi = New DataSet
    dcIchi = New BindingSource
    Return True
  End Function
End Class
