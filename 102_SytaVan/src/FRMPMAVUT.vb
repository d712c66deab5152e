' A child form built on FRM__CHIL that keeps the state for editing a grid of records. A CLEPMAVUT
' object and a CLE__CLDP parameter object sit beside a DataSet and the BindingSource that feeds
' the grid. Flags and a table of deleted rows track the editing session. The rest of the fields
' are WithEvents references to the toolbar, the grid and its columns, and the description text
' boxes. A components container is released when the form is disposed.
Partial Public Class FRMPMAVUT
    Inherits FRM__CHIL


#Region "Variabili"
    ''' <summary>
    ''' Declared without New, so it stays Nothing until something assigns it.
    ''' </summary>
    Public oCleAvut As CLEPMAVUT
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Starts as Nothing. dcAvut is the object created up front, so the binding source can exist
    ''' before this DataSet is filled.
    ''' </summary>
    Public dsAvut As DataSet
    ''' <summary>
    ''' Created when the field is initialised, so it is never Nothing once the form is constructed,
    ''' even before any data is bound.
    ''' </summary>
    Public dcAvut As New BindingSource()
    ''' <summary>
    ''' Starts False, while bPrimo just below starts True. A new form instance therefore begins with
    ''' the opposite values in these two flags.
    ''' </summary>
    Public bAfterRipristina As Boolean = False
    Public bPrimo As Boolean = True
    ''' <summary>
    ''' Has no initialiser, so it takes the Boolean default of False.
    ''' </summary>
    Public bNew As Boolean
    ''' <summary>
    ''' Explicitly initialised to Nothing. Code that reads it must test for Nothing before using its
    ''' rows.
    ''' </summary>
    Public dttDeleted As DataTable = Nothing
#End Region

    ''' <summary>
    ''' Declaring the controls WithEvents lets event handlers attach to them with Handles clauses
    ''' rather than AddHandler calls.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents pnDescrizioneArticolo As SytaVan.NTSPanel
    Public WithEvents pnGriglia As SytaVan.NTSPanel
    ''' <summary>
    ''' The grid control and the view defined under it are held as separate fields. The
    ''' NTSGridColumn fields that follow are the view's columns.
    ''' </summary>
    Public WithEvents grAvut As SytaVan.NTSGrid
    Public WithEvents grvAvut As SytaVan.NTSGridView
    Public WithEvents pa_progr As SytaVan.NTSGridColumn
    Public WithEvents pa_datreg As NTSGridColumn
    Public WithEvents pa_commeca As NTSGridColumn
    Public WithEvents pa_descomme As NTSGridColumn
    Public WithEvents pa_subcommeca As NTSGridColumn
    Public WithEvents pa_codlavo As NTSGridColumn
    Public WithEvents pa_unmis As NTSGridColumn
    Public WithEvents pa_pmtaskid As NTSGridColumn
    Public WithEvents pa_destask As NTSGridColumn
    Public WithEvents pa_pmqtares As NTSGridColumn
    Public WithEvents pa_tipore As NTSGridColumn
    ''' <summary>
    ''' Unlike most columns here, these carry an xx_ prefix instead of pa_. Use the names exactly as
    ''' they are when binding or looking up columns.
    ''' </summary>
    Public WithEvents xx_dalle As NTSGridColumn
    Public WithEvents xx_alle As NTSGridColumn
    Public WithEvents xx_quant As NTSGridColumn
    Public WithEvents pa_quantda As NTSGridColumn
    Public WithEvents pa_darave As NTSGridColumn
    Public WithEvents xx_tempotask As NTSGridColumn
    Public WithEvents pa_pmsalcon As NTSGridColumn
    Public WithEvents pa_note As NTSGridColumn
    Public WithEvents pa_impolistda As NTSGridColumn
    Public WithEvents pa_controp As NTSGridColumn
    Public WithEvents pa_datdoc As NTSGridColumn
    Public WithEvents pa_numdoc As NTSGridColumn
    Public WithEvents pa_alfdoc As NTSGridColumn
    Public WithEvents pa_codart As NTSGridColumn
    Public WithEvents pa_desart As NTSGridColumn
    Public WithEvents pa_importo As NTSGridColumn
    Public WithEvents pa_impolist As NTSGridColumn
    Public WithEvents pa_impval As NTSGridColumn
    Public WithEvents pa_impvalda As NTSGridColumn
    Public WithEvents pa_codvalu As NTSGridColumn
    Public WithEvents pa_cambio As NTSGridColumn
    Public WithEvents pa_origine As NTSGridColumn
    Public WithEvents pa_numreg As NTSGridColumn
    Public WithEvents pa_riga As NTSGridColumn
    Public WithEvents pa_lotto As NTSGridColumn
    Public WithEvents pa_mastro As NTSGridColumn
    Public WithEvents pa_datini As NTSGridColumn
    Public WithEvents pa_datfin As NTSGridColumn
    Public WithEvents pa_integr As NTSGridColumn
    Public WithEvents pa_escomp As NTSGridColumn
    Public WithEvents pa_mmtipork As NTSGridColumn
    Public WithEvents pa_mmanno As NTSGridColumn
    Public WithEvents pa_mmserie As NTSGridColumn
    Public WithEvents pa_mmnumdoc As NTSGridColumn
    Public WithEvents pa_daore As NTSGridColumn
    Public WithEvents pa_aore As NTSGridColumn
    Public WithEvents pa_quant As NTSGridColumn
    Public WithEvents pa_contocg As NTSGridColumn
    Public WithEvents pa_descontocg As NTSGridColumn
    Public WithEvents pa_livrib As NTSGridColumn
    Public WithEvents pa_codcenaorig As NTSGridColumn
    Public WithEvents pa_descenaor As NTSGridColumn
    Public WithEvents pa_contoorig As NTSGridColumn
    Public WithEvents pa_descontoor As NTSGridColumn
    Public WithEvents pa_pmqtarim As NTSGridColumn
    Public WithEvents pa_pmvalres As NTSGridColumn
    Public WithEvents pa_importoda As NTSGridColumn
    Public WithEvents pa_pmvalrim As NTSGridColumn
    Public WithEvents pa_pmqtadis As NTSGridColumn
    Public WithEvents pa_pmvaldis As NTSGridColumn
    Public WithEvents instid As NTSGridColumn
    Public WithEvents pa_descena As NTSGridColumn
    Public WithEvents pa_descfam As NTSGridColumn
    Public WithEvents pa_descontrop As NTSGridColumn
    Public WithEvents pa_desvalu As NTSGridColumn
    Public WithEvents pa_deslavo As NTSGridColumn
    Public WithEvents pa_prevgrup As NTSGridColumn
    Public WithEvents pa_gestcost As NTSGridColumn
    Public WithEvents pa_codcope As NTSGridColumn
    Public WithEvents pa_descope As NTSGridColumn
    Public WithEvents pa_conto As NTSGridColumn
    Public WithEvents pa_descr1 As NTSGridColumn
    Public WithEvents pa_codcena As NTSGridColumn
    Public WithEvents pa_codcfam As NTSGridColumn
    Public WithEvents pa_pmqtadisda As NTSGridColumn
    Public WithEvents pa_pmvaldisda As NTSGridColumn
    Public WithEvents codditt As NTSGridColumn
    ''' <summary>
    ''' Each read-only-style description text box has a matching NTSLabel field declared right after
    ''' it.
    ''' </summary>
    Public WithEvents edDestask As NTSTextBoxStr
    Public WithEvents lbDestaskLabel As NTSLabel
    Public WithEvents edDescommeca As NTSTextBoxStr
    Public WithEvents lbDescommecaLabel As NTSLabel
    Public WithEvents edDescontrop As NTSTextBoxStr
    Public WithEvents lbDescontropLabel As NTSLabel
    Public WithEvents edDescena As NTSTextBoxStr
    Public WithEvents lbDescenaLabel As NTSLabel
    Public WithEvents edDesconto As NTSTextBoxStr
    Public WithEvents lbDescontoLabel As NTSLabel
    Public WithEvents edDeslavo As NTSTextBoxStr
    Public WithEvents lbDeslavoLabel As NTSLabel
    Public WithEvents edDescfam As NTSTextBoxStr
    Public WithEvents lbDescfamLabel As NTSLabel
    ''' <summary>
    ''' These toolbar items sit alongside the tlbRecord buttons declared above with similar
    ''' captions. Both sets are separate fields, each with its own events.
    ''' </summary>
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As NTSBarButtonItem
    Public WithEvents tlbInt As NTSBarButtonItem
    ''' <summary>
    ''' The container that Dispose releases. It may remain Nothing, which is why Dispose checks it
    ''' before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Six hexadecimal integer fields set by their initialisers. Only this first one is nonzero;
    ''' the other five start at &amp;H0.
    ''' </summary>
    Private Moduli_P As Integer = &H20000
    Private ModuliExt_P As Integer = &H0
    Private ModuliSup_P As Integer = &H0
    Private ModuliSupExt_P As Integer = &H0
    Private ModuliPtn_P As Integer = &H0
    Private ModuliPtnExt_P As Integer = &H0
    ''' <summary>
    ''' A toolbar sub-item; the three NTSBarMenuItem fields below are menu entries of the same
    ''' toolbar family.
    ''' </summary>
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbEseguito As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDocumenti As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSpeciali As SytaVan.NTSBarMenuItem
    Public WithEvents edDesgestione As SytaVan.NTSTextBoxStr

    ''' <summary>
    ''' The body is empty, so constructing the form runs only the implicit base FRM__CHIL
    ''' constructor and the field initialisers above. DebuggerNonUserCode makes the debugger step
    ''' over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'System.Windows.Forms.Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on explicit disposal (disposing True), not
        ' from finalisation. The null test covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths, whether or not the components container was
        ' released.
        MyBase.Dispose(disposing)
    End Sub

End Class
