' Prepares the form before it is shown: it stores the menu, application and call parameters,
' chooses the Ditta, builds and sizes the layout, then creates oCleBoll from the BNVEBOLL library
' and initializes it. Init returns True only if every step succeeds. If creating or initializing
' the entity fails, Init returns False, and any exception goes to GestErr with the result still
' False.
Imports System.Data.SqlClient
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  Public WithEvents ec_ipclriga As NTSGridColumn
  Public WithEvents tlbIpcl As NTSBarSubItem
  Public WithEvents tlbIpclSelRighe As NTSBarMenuItem
  Public WithEvents tlbIpclLiberaRiga As NTSBarMenuItem
  Public WithEvents tlbIpclAssegnaRiga As NTSBarMenuItem
  Public WithEvents tlbIpclRigheAssegnate As NTSBarMenuItem
  Public WithEvents tlbCambioStab As NTSBarButtonItem

  Public oCallParams As CLE__CLDP
  Public oCleBoll As CLEVEBOLL 'cleboll

  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    Init = False
    Try
      SbLogStartChildAdd("Form_Init Start")

      oMenu = Menu
      oApp = oMenu.App
      oCallParams = Param

      ' An empty Ditta argument falls back to the application's own Ditta.
      If Ditta <> "" Then
        Me.DittaCorrente = Ditta
      Else
        Me.DittaCorrente = oApp.Ditta
      End If

      SbLogStartChildAdd("Veboll InitializeComponent Start")
      InitializeComponent()
      SbLogStartChildAdd("Veboll InitializeComponent End")

      Me.Size = New Size(690, 510)

      pnHome.Dock = DockStyle.Fill
      pnDocumento.Dock = DockStyle.Fill

      ' The size is set first, so the form can never shrink below 690x510.
      Me.MinimumSize = Me.Size

      SbLogStartChildAdd("Veboll NTSIstanziaDll BEVEBOLL Start")
      Dim strMsgError As String = ""
      Dim rifoCleImpl As Object = Nothing
      ' On failure, the error is shown and Init exits before any event handler is attached.
      If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", rifoCleImpl, strMsgError) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsgError & "|"))
        Init = False
        Exit Function
      End If
      'imposto la reference e registro l'evento
      oCleBoll = rifoCleImpl

      SbLogStartChildAdd("Veboll NTSIstanziaDll BEVEBOLL End")

      'registro l'evento
      AddHandler CType(oCleBoll, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

      If Not oCleBoll.Init(oApp, oScript, oMenu.oCleComm) Then
        Init = False
        Exit Function
      End If

      SbLogStartChildAdd("Form_Init End")

      Init = True
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Function

End Class
