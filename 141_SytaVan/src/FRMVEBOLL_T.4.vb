' Holds the start-up routine and public read-only properties of the FRMVEBOLL_T form, plus the
' WithEvents declarations of part of its controls. Init must run first: it stores the menu,
' application and call parameters, builds the controls, fixes the form's size, and places the
' panels. It then creates the CLEVEBOLL entity through NTSIstanziaDll, sets up remoting and links
' the entity's RemoteEvent to GestisciEventiEntity before initialising the entity. Other code in
' the class works through oCleBoll and oApp, which are set only here.
Imports System.Math
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T

    Inherits SytaVan.FRM__CHIL

#Region " Aree Private " 
#End Region

#Region " Proprieta' "
    ''' <summary>
    ''' Each Moduli* property returns a backing field set elsewhere in the class, so callers can
    ''' read these counts but never change them.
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


#Region " Dichiarazione Variabili "

#End Region


#Region "Declare interne"

#End Region

#Region " Funzioni Pubbliche "


    ''' <summary>
    ''' Returns True only when the entity is created, cast and initialised. Any failed step returns
    ''' False, and so does an exception: it is logged by GestError, and the function then ends
    ''' without an explicit Return, giving the Boolean default.
    ''' </summary>
    Public Function Init(ByRef Menu As SytaVan.CLE__MENU, _
                       ByRef Param As SytaVan.CLE__CLDP, _
                       Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            oMenu = Menu
            oApp = oMenu.App
            oCallParams = Param
            ' An empty Ditta means the value comes from oApp.Ditta, which is why oApp is assigned
            ' from oMenu first.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()


            'Posizione
            '20090609 x schermo 800x600 : definisco l'Height massimo ed il MinimumSize
            If Me.Height <> 517 Then Me.Height = 517
            ' The MinimumSize check runs after the height is forced, so the form can never be
            ' shrunk below that fixed height.
            If Not Me.MinimumSize.Equals(Me.Size) Then Me.MinimumSize = Me.Size


            '---Posizione pannelli
            'CREO QUI LA POSIZIONE DEI PANNELLI PER POTER GESTIRE DINAMICAMENTE GLI STESSI
            'Posiziono i vari pannelli 
            pnDatiTesta1.Top = 0
            ' These Top assignments come after InitializeComponent, so they replace whatever
            ' positions the designer gave these panels.
            pnDatiTesta2.Top = 0
            pnDatiTesta3.Top = 0
            pnDatiTesta4.Top = 0
            pnPiedeTotali.Top = 0
            pnPiedeTrasporto.Top = 0
            pnPiedeAltro.Top = 0

            '---Istanza Cleboll
            Dim Errore As String
            Dim oEntity As Object = Nothing
            Dim PathLocalDllExe As String
            Errore = ""
            PathLocalDllExe = ""
            '--- Istanzio CleBoll via FrameWork
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEntity, Errore, False, PathLocalDllExe, "") = False Then
                ' Errore is filled by NTSIstanziaDll and shown between bars, so an empty or blank
                ' reason is still visible.
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Errore & "|"))
                Return False
            End If
            ' If the created object is not a CLEVEBOLL, the cast throws; the Catch block then
            ' turns that into a False result.
            oCleBoll = CType(oEntity, CLEVEBOLL)

            '---Configuro Remoting
            bRemoting = Menu.Remoting("BNVEBOLL", strRemoteServer, strRemotePort)
            ' The handler is attached before oCleBoll.Init, so any RemoteEvent raised during
            ' initialisation already reaches GestisciEventiEntity.
            AddHandler oCleBoll.RemoteEvent, AddressOf Me.GestisciEventiEntity

            '---Inizializzo Entita'
            If oCleBoll.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then
                ' The remoting flag, server and port read from the menu just above are handed to
                ' the entity's Init, so both sides use the same remoting setting.
                Return False

            End If

            ' True is reached only after both the creation and the entity's own Init have
            ' succeeded.
            Return True

        Catch Errs As Exception
            ' The final True argument to GestError is passed along with the application's error
            ' info and log file.
            GestError(Errs, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


#End Region

#Region " Gestione Controlli Grafici "
    ''' <summary>
    ''' These fields are declared WithEvents, so handlers that use Handles on them work once
    ''' InitializeComponent has assigned the controls.
    ''' </summary>
    Public WithEvents lbEt_codtes6 As SytaVan.NTSLabel
    Public WithEvents cmdCancContratto1 As SytaVan.NTSButton
    Public WithEvents edTm_codtes2 As SytaVan.NTSTextBoxNum
    Public WithEvents edTm_codtes3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTm_codtes4 As SytaVan.NTSTextBoxNum
    Public WithEvents edTm_codtes5 As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codtes6 As SytaVan.NTSLabel
    Public WithEvents edTm_codtes6 As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codtes5 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes4 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes2 As SytaVan.NTSLabel
    Public WithEvents lbXx_codtes3 As SytaVan.NTSLabel

    Public WithEvents fmPromozioni As SytaVan.NTSGroupBox

    ''' <summary>
    ''' grPromo is the grid and grvPromo its view; the tb_, ec_ and xx_ columns below belong to that
    ''' grid area.
    ''' </summary>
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

    ''' <summary>
    ''' Each ecoderepr column with the out suffix pairs with the numbered column of the same index
    ''' above.
    ''' </summary>
    Public WithEvents ec_codrepr1out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr2out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr3out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr4out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr5out As SytaVan.NTSGridColumn
    Public WithEvents ec_codrepr6out As SytaVan.NTSGridColumn

    Public WithEvents ec_tiporiga As SytaVan.NTSGridColumn
    Public WithEvents xx_prior As SytaVan.NTSGridColumn

    Public WithEvents tlbAggCorrFF As SytaVan.NTSBarMenuItem
    Public WithEvents ec_scpercdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_scvaldiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov1percdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov1valdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov2percdiff As SytaVan.NTSGridColumn
    Public WithEvents ec_prov2valdiff As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The xxo_ columns complete the declared column set; what they display is decided elsewhere in
    ''' the class.
    ''' </summary>
    Public WithEvents xxo_valoreiva As SytaVan.NTSGridColumn
    Public WithEvents xxo_percmargine As SytaVan.NTSGridColumn
    Public WithEvents xxo_marginevalore As SytaVan.NTSGridColumn
    Public WithEvents xxo_percricarico As SytaVan.NTSGridColumn
    Public WithEvents xxo_prznet As SytaVan.NTSGridColumn
#End Region

End Class
