' Sets up the form. Init stores the menu, application and call parameters and picks the working
' company. It then builds the designer controls and creates and initialises the backing entity.
' Last, it turns on the new-treasury flag when that company's module mask has bit 1024 set. Init
' returns False and stops at the first failure, so the mask is read only after both entity steps
' succeed. The grid columns and toolbar items declared WithEvents below are controls whose events
' the form can handle.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class FRMCGSCAD
    Inherits SytaVan.FRM__CHIL

#Region " Metodi Generati dal Designer "

    ''' <summary>
    ''' Must run before the form is used. A False result means the entity was not created or did not
    ''' initialise.
    ''' </summary>
    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                                Optional ByVal Ditta As String = "", _
                                Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta, which is also the default, falls back to the application's current
        ' company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        Dim ent As Object
        Dim Errore As String
        GctlTipoDoc = ""
        InitializeComponent()
        ' Set after InitializeComponent, so the size from the designer becomes the smallest size
        ' the user can shrink the form to.
        Me.MinimumSize = Me.Size
        ' Instanzio ed inizializzo l'Entity
        Errore = ""
        ent = Nothing
        ' On failure, Errore carries the reason, which is shown between pipe characters in the
        ' message below.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                    "BNCGSCAD", "BECGSCAD", ent, Errore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128252074903520000, _
                  "ERRORE in fase di creazione Entity:" & vbCrLf & _
                  "|" & Errore & "|"))
            Init = False
            Exit Function
        End If
        ' DirectCast throws if the created object is not a CLECGSCAD, rather than returning
        ' Nothing.
        oCleScad = DirectCast(ent, SytaVan.CLECGSCAD)
        ' The same server and port variables passed here are then handed to oCleScad.Init together
        ' with the remoting flag.
        bRemoting = Menu.Remoting("BNCGSCAD", strRemoteServer, strRemotePort)

        ' The handler is attached before the entity's Init, so events the entity raises while
        ' initialising already reach GestisciEventiEntity.
        AddHandler oCleScad.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleScad.Init(oApp, oScript, oMenu.oCleComm, _
                            "SCADEN", bRemoting, strRemoteServer, strRemotePort) Then
            Init = False
            Exit Function
        End If
        ' ----------------------------
        ' --- Nuova Tesoreria
        If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 1024) <> 0 Then
            ' For example, a mask of 1536 And 1024 gives 1024, which is nonzero, so the flag is
            ' set. A mask of 512 gives 0, so neither the form nor the entity flag is touched.
            bNuovaTesoreria = True
            oCleScad.IsNuovaTesoreria = bNuovaTesoreria
        End If
        Init = True
    End Function


    ''' <summary>
    ''' Each field is declared WithEvents, so handlers declared with Handles on these columns and
    ''' bar items are attached automatically when the field is assigned.
    ''' </summary>
    Public WithEvents sc_numprot As SytaVan.NTSGridColumn
    Public WithEvents sc_ultagg As SytaVan.NTSGridColumn
    Public WithEvents sc_caubloc As SytaVan.NTSGridColumn
    Public WithEvents sc_opnome As SytaVan.NTSGridColumn
    Public WithEvents sc_commeca As SytaVan.NTSGridColumn
    Public WithEvents sc_subcommeca As SytaVan.NTSGridColumn
    Public WithEvents sc_alfpro As SytaVan.NTSGridColumn
    Public WithEvents sc_gennac As SytaVan.NTSGridColumn
    Public WithEvents sc_impabb As SytaVan.NTSGridColumn
    Public WithEvents sc_cauval As SytaVan.NTSGridColumn
    Public WithEvents sc_tipcvs As SytaVan.NTSGridColumn
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents xx_selriga As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_controp As SytaVan.NTSGridColumn
    Public WithEvents xx_codpaga As SytaVan.NTSGridColumn
    Public WithEvents xx_codvalu As SytaVan.NTSGridColumn
    Public WithEvents xx_commeca As SytaVan.NTSGridColumn
    Public WithEvents xx_codbanc As SytaVan.NTSGridColumn
    Public WithEvents xx_codcage As SytaVan.NTSGridColumn
    Public WithEvents xx_coddest As SytaVan.NTSGridColumn
    Public WithEvents xx_causale As SytaVan.NTSGridColumn
    Public WithEvents sc_cin As SytaVan.NTSGridColumn
    Public WithEvents sc_prefiban As SytaVan.NTSGridColumn
    Public WithEvents sc_iban As SytaVan.NTSGridColumn
    Public WithEvents tlbEmail As SytaVan.NTSBarButtonItem
    Public WithEvents xx_caubloc As SytaVan.NTSGridColumn
    Public WithEvents sc_numratarif As SytaVan.NTSGridColumn
    Public WithEvents sc_codstpg As SytaVan.NTSGridColumn
    Public WithEvents xx_codstpg As SytaVan.NTSGridColumn
    Public WithEvents sc_codnaut As SytaVan.NTSGridColumn
    Public WithEvents xx_codnaut As SytaVan.NTSGridColumn
    Public WithEvents sc_desnotaut As SytaVan.NTSGridColumn
    Public WithEvents sc_dtprevip As SytaVan.NTSGridColumn
    Public WithEvents sc_fldatprbl As SytaVan.NTSGridColumn
    Public WithEvents sc_datscadorig As SytaVan.NTSGridColumn
    Public WithEvents sc_codincdiff As SytaVan.NTSGridColumn
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGenEffetto As SytaVan.NTSBarMenuItem
    Public WithEvents lbMemo As SytaVan.NTSLabel
    Public WithEvents ckHideScadCliAut As SytaVan.NTSCheckBox

#End Region

End Class
