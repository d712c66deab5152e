' Sets up a child form with a grid of rows carrying many code, percentage and value columns, plus
' two group boxes, two command buttons and a row-level menu item. The controls exist only after
' Init, which stores the menu, application and call parameters, chooses the current ditta, builds
' the designer controls and fixes the minimum size. Init then loads the CLEORGSOR entity from the
' BNORGSOR/BEORGSOR libraries, wires its RemoteEvent to GestisciEventiEntity and initialises it
' with the remoting settings read from the menu.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Declared WithEvents so that handlers with a Handles clause for these controls are attached
    ''' automatically when InitializeComponent assigns them.
    ''' </summary>
    Public WithEvents fmContratti As SytaVan.NTSGroupBox
    Public WithEvents fmPromozioni As SytaVan.NTSGroupBox

    ''' <summary>
    ''' Promozioni
    ''' </summary>
    ''' <remarks></remarks>
    Public WithEvents grPromo As SytaVan.NTSGrid
    Public WithEvents grvPromo As SytaVan.NTSGridView
    Public WithEvents pnPromoPulsanti As SytaVan.NTSPanel
    Public WithEvents pnPromoData As SytaVan.NTSPanel
    Public WithEvents tb_codrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_desrepr As SytaVan.NTSGridColumn
    Public WithEvents xx_contratto As SytaVan.NTSGridColumn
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
    Public WithEvents cmdCastelletti As SytaVan.NTSButton
    Public WithEvents cmdModifScad As SytaVan.NTSButton

    Public WithEvents tlbOggettiAssociatiRiga As SytaVan.NTSBarMenuItem

    Public WithEvents xxo_prznet As SytaVan.NTSGridColumn

    '*** INTERFACCIA ***

    'Entity

    'Parametri chiamata

    Public ReadOnly Property Moduli() As Integer
        Get
            ' Each of these six properties just returns its backing _P value, giving callers read
            ' access without a setter.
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

    ''' <summary>
    ''' Returns True only when the entity DLL is created and its own Init succeeds; any failure,
    ''' including an exception, leaves the result False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try

            '*** CORPO INIT ***'
            'Menu
            oMenu = Menu

            'Applicazione
            oApp = oMenu.App

            'Parametri chiamata
            oCallParams = Param

            'Ditta
            If Ditta <> "" Then
                ' A non-empty Ditta argument wins; an empty or omitted one falls back to the
                ' application's current ditta.
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            'Init del componenti del Designer
            InitializeComponent()

            'Dimensione minima (alla fine per dare il tempo ai ridimensionamenti)
            Me.MinimumSize = Me.Size

            Dim sErr As String = ""
            Dim r As Object = Nothing
            ' On failure the error text is shown between pipe characters and Init stops before
            ' oCleGsor is assigned.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGSOR", r, sErr) = False Then
                Call oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
                Return False
            End If
            ' If the created object is not a CLEORGSOR, CType throws and the Catch block handles
            ' it, so Init returns False.
            oCleGsor = CType(r, CLEORGSOR)
            'Verifica remoting 
            bRemoting = Menu.Remoting("BNORGSOR", strRemoteServer, strRemotePort)
            'Package Gsor 
            AddHandler oCleGsor.RemoteEvent, AddressOf GestisciEventiEntity
            If oCleGsor.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
            Return True

        Catch ex As Exception
            ' The error is passed to GestError for logging; because no Return follows, the
            ' function ends with its default value False.
            Dim sFile As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
