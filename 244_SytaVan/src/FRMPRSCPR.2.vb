' Builds this child form and binds it to its entity. Init stores the menu, application and
' parameters, and picks the company. It then builds the controls and creates the entity through
' NTSIstanziaDll. It checks whether remoting applies, subscribes to the entity's events and
' initializes the entity. The Moduli properties only expose their backing _P fields read-only.
Partial Public Class FRMPRSCPR
  Inherits SytaVan.FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " Inizializzazioni "

  ''' <summary>
  ''' Returns False, with the form only partly set up, if the entity cannot be created or its own
  ''' Init fails.
  ''' </summary>
  Public Function Init(ByRef Menu As CLE__MENU, _
                       ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", _
                       Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    oMenu = Menu
    oApp = oMenu.App

    oPar = Param

    ' An empty Ditta means the application's current company is used.
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If

    GctlTipoDoc = ""

    InitializeComponent()

    ' Set after InitializeComponent, so the designed size becomes the smallest allowed size.
    Me.MinimumSize = Me.Size

    Dim strErr As String = ""
    Dim oEnt As Object = Nothing
    If CLN__STD.NTSIstanziaDll(oApp.ServerDir, _
                               oApp.NetDir, _
                               "BNPRSCPR", _
                               "BEPRSCPR", _
                               oEnt, _
                               strErr, _
                               False, _
                               "", _
                               "") = False Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, _
                     "ERRORE in fase di creazione Entity:" & vbCrLf & _
                     "|" & strErr & "|"))
      Return False
    End If

    oCleScpr = CType(oEnt, CLEPRSCPR)

    ' Remoting fills strRemoteServer and strRemotePort, which are then passed on to the entity's
    ' Init.
    bRemoting = Menu.Remoting("BNPRSCPR", strRemoteServer, strRemotePort)

    ' Attached before oCleScpr.Init, so any RemoteEvent raised during that call already reaches
    ' GestisciEventiEntity.
    AddHandler oCleScpr.RemoteEvent, _
               AddressOf GestisciEventiEntity

    If oCleScpr.Init(oApp, _
                     NTSScript, _
                     oMenu.oCleComm, _
                     "TABSCPR", _
                     bRemoting, _
                     strRemoteServer, _
                     strRemotePort) = False Then Return False

    Return True

  End Function

#End Region

#Region " Proprieta' "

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

End Class
