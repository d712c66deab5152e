' Declares the grid columns and a toolbar sub-item for a child form derived from FRM__CHIL, and
' provides its Init routine. Init prepares the form before it is shown. It stores the menu, the
' application object taken from that menu and the call parameters. It then chooses the working
' Ditta and builds the controls through InitializeComponent. All of these fields are public and
' WithEvents, so handlers with Handles clauses can bind to their events.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLELBMENU
Partial Public Class FRMCSGRA4
    Inherits FRM__CHIL
#Region "Dichiarazioni"

    ''' <summary>
    ''' Each NTSGridColumn is public, so code outside the form can reach a column directly.
    ''' WithEvents lets its events be handled declaratively.
    ''' </summary>
    Public WithEvents tb_destchi As SytaVan.NTSGridColumn
    Public WithEvents op_codperv As SytaVan.NTSGridColumn
    Public WithEvents tb_desperv As SytaVan.NTSGridColumn
    Public WithEvents op_codart As SytaVan.NTSGridColumn
    Public WithEvents ar_descr As SytaVan.NTSGridColumn
    Public WithEvents op_matric1 As SytaVan.NTSGridColumn
    Public WithEvents op_prior As SytaVan.NTSGridColumn
    Public WithEvents op_status As SytaVan.NTSGridColumn
    Public WithEvents op_datscad As SytaVan.NTSGridColumn
    Public WithEvents xx_orascad As SytaVan.NTSGridColumn
    Public WithEvents op_orascad As SytaVan.NTSGridColumn
    Public WithEvents op_assegnato As SytaVan.NTSGridColumn
    Public WithEvents op_opinc As SytaVan.NTSGridColumn
    Public WithEvents xx_opinc As SytaVan.NTSGridColumn
    Public WithEvents op_codprob As SytaVan.NTSGridColumn
    Public WithEvents tb_desprob As SytaVan.NTSGridColumn
    Public WithEvents op_apcomm As SytaVan.NTSGridColumn
    Public WithEvents op_commeca As SytaVan.NTSGridColumn
    Public WithEvents co_descr1 As SytaVan.NTSGridColumn
    Public WithEvents op_numcontr As SytaVan.NTSGridColumn
    Public WithEvents op_idprepag As SytaVan.NTSGridColumn
    Public WithEvents op_respcl As SytaVan.NTSGridColumn
    Public WithEvents xx_respcl As SytaVan.NTSGridColumn
    Public WithEvents op_persona As SytaVan.NTSGridColumn
    Public WithEvents op_opresp As SytaVan.NTSGridColumn
    Public WithEvents xx_opresp As SytaVan.NTSGridColumn
    Public WithEvents op_codmsos As SytaVan.NTSGridColumn
    Public WithEvents tb_desmsos As SytaVan.NTSGridColumn
    Public WithEvents op_datchiu As SytaVan.NTSGridColumn
    Public WithEvents xx_orachiu As SytaVan.NTSGridColumn
    Public WithEvents op_orachiu As SytaVan.NTSGridColumn
    Public WithEvents op_contofat As SytaVan.NTSGridColumn
    Public WithEvents xx_descontofat As SytaVan.NTSGridColumn
    Public WithEvents op_contofatf As SytaVan.NTSGridColumn
    Public WithEvents xx_descontofatf As SytaVan.NTSGridColumn
    Public WithEvents op_codcena As SytaVan.NTSGridColumn
    Public WithEvents tb_descena As SytaVan.NTSGridColumn
    Public WithEvents op_codcfam As SytaVan.NTSGridColumn
    Public WithEvents tb_descfam As SytaVan.NTSGridColumn
    Public WithEvents op_rma As SytaVan.NTSGridColumn
    Public WithEvents op_arrmat As SytaVan.NTSGridColumn
    Public WithEvents op_restmat As SytaVan.NTSGridColumn
    Public WithEvents op_note As SytaVan.NTSGridColumn
    Public WithEvents ac_codattp As SytaVan.NTSGridColumn
    Public WithEvents ac_codattc As SytaVan.NTSGridColumn
    Public WithEvents xx_oggetto As SytaVan.NTSGridColumn
    Public WithEvents ac_dataesec As SytaVan.NTSGridColumn
    Public WithEvents xx_oraa As SytaVan.NTSGridColumn
    Public WithEvents ac_oraesec As SytaVan.NTSGridColumn
    Public WithEvents ac_oggetto As SytaVan.NTSGridColumn
    Public WithEvents ac_codtaco As SytaVan.NTSGridColumn
    Public WithEvents xx_codtaco As SytaVan.NTSGridColumn
    Public WithEvents ac_opinc As SytaVan.NTSGridColumn
    Public WithEvents xx_opinca As SytaVan.NTSGridColumn
    Public WithEvents ac_luogo As SytaVan.NTSGridColumn
    Public WithEvents ac_persona As SytaVan.NTSGridColumn
    Public WithEvents ac_note As SytaVan.NTSGridColumn
    Public WithEvents ac_salcon As SytaVan.NTSGridColumn
    Public WithEvents ac_fatturato As SytaVan.NTSGridColumn
    ''' <summary>
    ''' This is the only field here that is a toolbar element rather than a grid column.
    ''' </summary>
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
#End Region
#Region "Routine"
    ''' <summary>
    ''' Init wires the form to its caller's menu, application and parameters, then builds its
    ''' controls. The order matters: oApp is read from Menu, and the form's size is fixed only after
    ''' the controls exist.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        ' oApp is taken from the menu rather than passed in, so Menu must already be set up when
        ' Init is called.
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to oApp.Ditta. For example, Init(menu, param) uses oApp.Ditta,
        ' while Init(menu, param, "01") keeps "01".
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' GctlTipoDoc is cleared to an empty string before the controls are built.
        GctlTipoDoc = ""
        InitializeComponent()
        ' This runs after InitializeComponent, so Size is the designed size, and the user cannot
        ' shrink the form below it.
        Me.MinimumSize = Me.Size
        ' Init has no failure path, so it always returns True.
        Return True
    End Function
#End Region
End Class
