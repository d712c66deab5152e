' Holds the state fields, the Dispose override and the WithEvents control references of a form
' that inherits FRM__CHIL; each field starts at a fixed default when the form is constructed.
Partial Public Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL

#Region " Variables "

    ''' <summary>
    ''' The six public Moduli integers start at 2, 2048 and four zeros. Being public and writable,
    ''' any caller can read or replace them after construction.
    ''' </summary>
    Public Moduli_P As Integer = 2
    Public ModuliExt_P As Integer = 2048
    Public ModuliSup_P As Integer = 0
    Public ModuliSupExt_P As Integer = 0
    Public ModuliPtn_P As Integer = 0
    Public ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Each BindingSource, the DataSet and the DataTable are created with the form instance, so
    ''' these fields are never Nothing until something assigns them.
    ''' </summary>
    Private dcGsor As New BindingSource
    Private dcGsorRighe As New BindingSource
    Private dcPromozioni As New BindingSource
    Private dsGrvTCO As New DataSet
    Private dcGsorTCO As New BindingSource
    ''' <summary>
    ''' Flags start False, counters start at zero and strings start empty rather than Nothing, so
    ''' comparisons such as strLastTipork = "" need no null check.
    ''' </summary>
    Private bInLoadOrd As Boolean = False
    Private lRigaCopiata As Integer = 0
    Private strLastColEdited As String = ""
    Private dttOpens As New DataTable
    Private strLastTipork As String = ""
    Private nLastAnno As Integer = 0
    Private strLastSerie As String = ""
    Private lLastNumdoc As Integer = 0
    Private lContoProposto As Integer = 0
    Private bInDeleteRow As Boolean = False
    Private bNoResetDttOpens As Boolean = False
    ''' <summary>
    ''' Now is read when the instance is constructed, so this holds the form's creation time until
    ''' something reassigns it.
    ''' </summary>
    Private dtLastCellKeyPress As Date = Now
    Private bDaTastiNavigazione As Boolean = False
    Private bInAbilitaCellaEnter As Boolean = False

#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method and not break inside it by
    ''' default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit dispose (disposing True) and only
        ' when the container exists. On the finalizer path (False), managed objects are left
        ' alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs unconditionally and last, so FRM__CHIL releases its own resources
        ' after this class's components are gone.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses. Assigning a new
    ''' instance to one of these fields moves those handlers to it.
    ''' </summary>
    Public WithEvents pnTestataTop As SytaVan.NTSPanel
    Public WithEvents cbTipoDoc As SytaVan.NTSComboBox
    Public WithEvents lbXx_conto As SytaVan.NTSLabel
    Public WithEvents edet_datdoc As SytaVan.NTSTextBoxData
    Public WithEvents lbet_datdoc As SytaVan.NTSLabel
    Public WithEvents edNumDoc As SytaVan.NTSTextBoxNum
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_conto As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_conto As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents lbEt_coddest As SytaVan.NTSLabel
    Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoDoc As SytaVan.NTSTextBoxNum
    Public WithEvents TabPage4 As NTSTabPage
    Public WithEvents TabPage3 As NTSTabPage
    Public WithEvents fmTco As NTSGroupBox
    Public WithEvents lbEt_codstag As NTSLabel
    Public WithEvents edEt_annotco As NTSTextBoxNum
    Public WithEvents edEt_codstag As NTSTextBoxNum
    Public WithEvents lbEt_annotco As NTSLabel
    Public WithEvents fmProvvigioni As NTSGroupBox
    Public WithEvents lbXx_codagen2 As NTSLabel
    Public WithEvents edEt_codagen2 As NTSTextBoxNum
    Public WithEvents lbEt_codagen2 As NTSLabel
    Public WithEvents edEt_totprov2 As NTSTextBoxNum
    Public WithEvents edEt_totprov As NTSTextBoxNum
    Public WithEvents lbEt_totprov As NTSLabel
    Public WithEvents edEt_impprov As NTSTextBoxNum
    Public WithEvents lbEt_impprov As NTSLabel
    Public WithEvents fmPartita As NTSGroupBox
    Public WithEvents lbEt_datpar As NTSLabel
    Public WithEvents edEt_datpar As NTSTextBoxData
    Public WithEvents edEt_numpar As NTSTextBoxNum
    Public WithEvents lbEt_numpar As NTSLabel
    Public WithEvents edEt_alfpar As NTSTextBoxStr
    Public WithEvents lbEt_annpar As NTSLabel
    Public WithEvents edEt_annpar As NTSTextBoxNum
    Public WithEvents edEt_aspetto As NTSTextBoxStr
    Public WithEvents edEt_pesonetto As NTSTextBoxNum
    Public WithEvents lbPesoNettoLordo As NTSLabel
    Public WithEvents edEt_peso As NTSTextBoxNum
    Public WithEvents edEt_totcoll As NTSTextBoxNum
    Public WithEvents lbEt_totcoll As NTSLabel
    Public WithEvents lbXx_porto As NTSLabel
    Public WithEvents edEt_porto As NTSTextBoxStr
    Public WithEvents lbEt_porto As NTSLabel
    Public WithEvents cbEt_acuradi As NTSComboBox
    Public WithEvents lbXx_vettor2 As NTSLabel
    Public WithEvents edEt_vettor2 As NTSTextBoxNum
    Public WithEvents lbEt_vettor2 As NTSLabel
    Public WithEvents lbXx_coddest2 As NTSLabel
    Public WithEvents edEt_coddest2 As NTSTextBoxNum
    Public WithEvents lbEt_coddest2 As NTSLabel
    Public WithEvents edEt_codaspe As NTSTextBoxNum
    Public WithEvents lbEt_codaspe As NTSLabel
    Public WithEvents lbXx_caustra As NTSLabel
    Public WithEvents edEt_caustra As NTSTextBoxNum
    Public WithEvents lbEt_caustra As NTSLabel
    Public WithEvents lbRiga2 As NTSLabel
    Public WithEvents lbRiga1 As NTSLabel
    Public WithEvents edTotalev As NTSTextBoxNum
    Public WithEvents edTotale As NTSTextBoxNum
    Public WithEvents lbTotale As NTSLabel
    Public WithEvents edResiduov As NTSTextBoxNum
    Public WithEvents edResiduo As NTSTextBoxNum

End Class
