' Partial form class that declares its button, label and grid-column controls, exposes six
' read-only module values backed by matching _P fields, and sets itself up through Init. Init
' stores the menu, application and call parameters, picks the working company, builds the form
' hidden, then creates the BEREGSRE object, hooks its RemoteEvent and initialises it. The
' strElevaUtente property forwards to that object, so Init must have succeeded before it is read
' or set.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.NTSDeskTop.FRM__OKNO

Partial Public Class FRMREGSRE
   Inherits FRM__CHIL

#Region "Controls"
   Public WithEvents cmdRSconto As SytaVan.NTSButton
   Public WithEvents cmdR8 As SytaVan.NTSButton
   Public WithEvents cmdR00 As SytaVan.NTSButton
   Public WithEvents cmdR9 As SytaVan.NTSButton
   Public WithEvents cmdR0 As SytaVan.NTSButton
   Public WithEvents cmdRPunto As SytaVan.NTSButton
   Public WithEvents cmdRC As SytaVan.NTSButton
   Public WithEvents lbComandi As SytaVan.NTSLabel
   Public WithEvents cmdROk As SytaVan.NTSButton
   Public WithEvents xxo_comanda As SytaVan.NTSGridColumn
   Public WithEvents xxo_prezzo As SytaVan.NTSGridColumn
   Public WithEvents xxo_prezzoivato As SytaVan.NTSGridColumn
   Public WithEvents xxo_percricarico As SytaVan.NTSGridColumn
   Public WithEvents xxo_percmargine As SytaVan.NTSGridColumn
   Public WithEvents xxo_marginevalore As SytaVan.NTSGridColumn
   Public WithEvents cmdVendite As SytaVan.NTSButton
#End Region

#Region "Declare"
   ''Variabili caricate dallo strumento di generazione
#End Region

#Region "Moduli"
   ''' <summary>
   ''' Each Moduli property only returns its backing _P field, and none of them can be set through
   ''' the form.
   ''' </summary>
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
#End Region

#Region "Init"
   ''' <summary>
   ''' Returns False, leaving the form unusable, when creating or initialising the object fails, and
   ''' True only once both steps succeed.
   ''' </summary>
   Public Function Init(ByRef menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

      oMenu = menu
      oApp = oMenu.App
      oCallParams = Param

      ' An empty Ditta argument falls back to the application's current company.
      If Ditta <> "" Then
         DittaCorrente = Ditta
      Else
         DittaCorrente = oApp.Ditta
      End If
      GctlTipoDoc = ""

      Me.Visible = False
      Me.InitializeComponent()
      ' Taken after InitializeComponent, so the designed size becomes the smallest size the user
      ' can shrink the form to.
      Me.MinimumSize = Me.Size

      'Init Entity e disegno form
      Dim sTr As String = ""
      Dim oRet As Object = Nothing
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNREGSRE", "BEREGSRE", oRet, sTr) Then
         oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sTr & "|"))
         Return False
      End If
      oCleGsre = oRet
      bRemoting = menu.Remoting("BNREGSRE", strRemoteServer, strRemotePort)

      ' The handler is attached before the object's Init, so any event raised during
      ' initialisation already reaches GestisciEventiEntity.
      AddHandler oCleGsre.RemoteEvent, AddressOf GestisciEventiEntity
      If Not oCleGsre.Init(oApp, NTSScript, oMenu.oCleComm, "TABREEC", bRemoting, strRemoteServer, strRemotePort) Then Return False

      Return True

   End Function
#End Region

   Public Property strElevaUtente() As String
      Get
         Return oCleGsre.strElevaUtente
      End Get
      Set(ByVal Value As String)
         oCleGsre.strElevaUtente = Value
         ' The settings of the operator who now stands are read again: his prices hidden or shown (BLCVISPRZ, SBLVISPRZ).
         oCleGsre.LeggiOpzioniRegistro()
         ' An empty value leaves the permissions part out of the title. Both titles end with the
         ' code and description from the first row of dttPC, so that table must hold at least one
         ' row.
         If Value = "" Then
            Me.Text = oApp.Tr(Me, 129672259314618257, "Gestione Punti Vendita - Operatore: |" & oApp.User.Nome & "|") & " - " & NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_codrepc")) & ": " & NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_desrepc"))
         Else
            Me.Text = oApp.Tr(Me, 129672259326336332, "Gestione Punti Vendita - Operatore: |" & oApp.User.Nome & "|, Permessi: |" & Value & "|") & " - " & NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_codrepc")) & ": " & NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_desrepc"))
         End If

      End Set
   End Property

End Class
