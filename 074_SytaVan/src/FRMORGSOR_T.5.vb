' Child form that declares the header code labels and numeric boxes and the promotions grid with
' its columns and apply/cancel buttons, exposes read-only module values, and prepares itself in
' Init. Init stores the menu, application and call parameters and chooses the company. It then
' builds the designer components and fixes the form height and panel positions. Finally it loads
' the business entity, routes its remote events to GestisciEventiEntity and initializes it with
' the remoting settings. Init must succeed before anything uses oCleGsor, and it returns False
' when the entity cannot be created or initialized.
Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    Public WithEvents lbEt_codtes6 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto1 As SytaVan.NTSButton
    Public WithEvents edEt_codtes2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codtes3 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codtes4 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codtes5 As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codtes6 As SytaVan.NTSLabel
    Public WithEvents edEt_codtes6 As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codtes5 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes4 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes2 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes3 As SytaVan.NTSLabel
    Public WithEvents fmPromozioni As SytaVan.NTSGroupBox
    Public WithEvents grPromo As SytaVan.NTSGrid
    Public WithEvents grvPromo As SytaVan.NTSGridView
    Public WithEvents tb_codrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_desrepr As SytaVan.NTSGridColumn
    Public WithEvents xx_contratto As SytaVan.NTSGridColumn
    Public WithEvents pnPromoPulsanti As SytaVan.NTSPanel
    Public WithEvents cmdAnnullaPromo As SytaVan.NTSButton
    Public WithEvents cmdApplicaPromo As SytaVan.NTSButton
    Public WithEvents ec_scontp As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr1 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr2 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr3 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr4 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr5 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr6 As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr1out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr2out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr3out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr4out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr5out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr6out As SytaVan.NTSGridColumn
    Public WithEvents ec_tiporiga As SytaVan.NTSGridColumn
    Public WithEvents xx_prior As SytaVan.NTSGridColumn
    Public WithEvents ec_scpercdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov1percdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov2percdiff As SytaVan.NTSGridColumn
    Public WithEvents xxo_valoreiva As SytaVan.NTSGridColumn
    Public WithEvents xxo_percricarico As SytaVan.NTSGridColumn
    Public WithEvents xxo_percmargine As SytaVan.NTSGridColumn
    Public WithEvents xxo_marginevalore As SytaVan.NTSGridColumn
    Public WithEvents xxo_prznet As SytaVan.NTSGridColumn

#Region " Dichiarazioni "

#End Region

#Region " Proprieta' "

    ''' <summary>
    ''' These read-only properties only pass out their backing fields, so callers can read the
    ''' module values but cannot change them through the form.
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

#Region " Metodi "

    ''' <summary>
    ''' Returns True only when the entity is created and its own Init succeeds; any exception is
    ''' logged and the function ends without a Return, so Visual Basic yields the Boolean default,
    ''' False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App

            oCallParams = Param

            ' An empty Ditta argument means the company falls back to the one the application is
            ' currently using.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()

            'PER ALLINEARE I MODULI ALLA BARRA DEL MENU
            Me.Height = 513
            ' Taken after the height is set, so the form cannot be resized below the 513-pixel
            ' height chosen above.
            Me.MinimumSize = Me.Size

            ' Each header and footer panel is placed at the top of its container.
            pnDatiTesta1.Top = 0
            pnDatiTesta2.Top = 0
            pnDatiTesta3.Top = 0
            pnDatiTesta4.Top = 0
            pnPiedeAltro.Top = 0
            pnPiedeTotali.Top = 0
            pnPiedeTrasporto.Top = 0


            Dim sMsg As String
            Dim oObject As Object
            sMsg = ""
            oObject = Nothing
            ' The entity is created by name from the server and network directories; on failure
            ' sMsg receives the reason and oObject is not used.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGSOR", _
                                           oObject, sMsg) Then
                ' The reason is shown between pipe characters so that an empty or blank message is
                ' still visible.
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sMsg & "|"))
                Return False
            Else
                oCleGsor = CType(oObject, CLEORGSOR)
            End If

            ' The remoting flag, server and port are passed to the entity's Init below, so this
            ' call must come first.
            bRemoting = Menu.Remoting("BNORGSOR", strRemoteServer, strRemotePort)

            ' The handler is attached before the entity's Init, so any RemoteEvent raised during
            ' initialization is already received.
            AddHandler CType(oCleGsor, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

            If Not oCleGsor.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            End If

            Return True
        Catch Err As Exception
            CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

End Class
