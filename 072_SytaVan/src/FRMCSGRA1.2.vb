' Declares the grid columns and toolbar submenu of a child form as event-capable fields, and
' provides the Init entry point that prepares the form for use. Init first stores the menu, its
' application object and the call parameters, then chooses the working company and clears the
' document-type setting. Only after those assignments does it build the controls and fix the
' form's minimum size.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLE__STD
Imports DevExpress.XtraBars
Imports SytaVan.CLC__INI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.CLN_MASX
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLS__MENU

Partial Public Class FRMCSGRA1
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' Each column is declared WithEvents so that handlers elsewhere in the class can attach to it
    ''' through Handles clauses.
    ''' </summary>
    Public WithEvents op_prior As NTSGridColumn
    Public WithEvents op_status As NTSGridColumn
    Public WithEvents op_datscad As NTSGridColumn
    Public WithEvents xx_orascad As NTSGridColumn
    Public WithEvents op_orascad As NTSGridColumn
    Public WithEvents op_assegnato As NTSGridColumn
    Public WithEvents op_opinc As NTSGridColumn
    Public WithEvents xx_opinc As NTSGridColumn
    Public WithEvents op_codprob As NTSGridColumn
    Public WithEvents tb_desprob As NTSGridColumn


    Public WithEvents op_apcomm As NTSGridColumn
    Public WithEvents op_commeca As NTSGridColumn
    Public WithEvents co_descr1 As NTSGridColumn
    Public WithEvents op_numcontr As NTSGridColumn
    Public WithEvents op_idprepag As NTSGridColumn
    Public WithEvents op_respcl As NTSGridColumn
    Public WithEvents xx_respcl As NTSGridColumn
    Public WithEvents op_persona As NTSGridColumn
    Public WithEvents op_opresp As NTSGridColumn
    Public WithEvents xx_opresp As NTSGridColumn
    Public WithEvents op_codmsos As NTSGridColumn
    Public WithEvents tb_desmsos As NTSGridColumn
    Public WithEvents op_datchiu As NTSGridColumn
    Public WithEvents xx_orachiu As NTSGridColumn
    Public WithEvents op_orachiu As NTSGridColumn
    Public WithEvents op_contofat As NTSGridColumn
    Public WithEvents xx_descontofat As NTSGridColumn
    Public WithEvents op_contofatf As NTSGridColumn
    Public WithEvents xx_descontofatf As NTSGridColumn
    Public WithEvents op_codcena As NTSGridColumn
    Public WithEvents tb_descena As NTSGridColumn
    Public WithEvents op_codcfam As NTSGridColumn
    Public WithEvents tb_descfam As NTSGridColumn
    Public WithEvents op_rma As NTSGridColumn
    Public WithEvents op_arrmat As NTSGridColumn
    Public WithEvents op_restmat As NTSGridColumn
    Public WithEvents op_note As NTSGridColumn
    ''' <summary>
    ''' Toolbar submenu, also declared WithEvents so its events can be handled in this class.
    ''' </summary>
    Public WithEvents tlbStrumenti As NTSBarSubItem

    ''' <summary>
    ''' Metodo di inizializzazione
    ''' </summary>
    Public Function Init( _
          ByRef Menu As CLE__MENU, _
          ByRef Param As CLE__CLDP, _
          Optional ByVal Ditta As String = "", _
          Optional ByRef SharedControls As CLE__EVNT = Nothing _
       ) As Boolean

        ' oMenu must be assigned first, because the next line reads the application object from
        ' it.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An explicit company code wins; when Ditta is omitted, the form falls back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' GctlTipoDoc is reset on every Init call.
        GctlTipoDoc = ""

        ' Inizializzazione dei controlli
        InitializeComponent()

        ' Impostazione delle dimensioni minime
        Me.MinimumSize = Me.Size

        ' There is no path in this method that returns False.
        Return True
    End Function


#End Region


End Class
