' Partial child-form class, inheriting FRM__CHIL, whose constructor only defers to the base form
' and whose Dispose override releases the components container before the base form's own cleanup.
' Its class-level fields are visible to every member of the class. They are the binding sources
' and data set, the flags and last-seen values kept between calls, and the WithEvents control
' references that can be wired to handlers. Every field gets its starting value when the form is
' constructed.
Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' The debugger steps over this constructor, which adds nothing beyond the base form's
    ''' construction.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        MyBase.New()

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no component was ever added to the container, so the check
        ' avoids a null reference; it is disposed only on the explicit path (disposing True), not
        ' from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base cleanup runs in both cases, so the form's own handles are released even when
        ' components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' These six public integers can be read or changed from outside the form; only Moduli_P (36)
    ''' and ModuliExt_P (4096) start nonzero.
    ''' </summary>
    Public Moduli_P As Integer = 36
    Public ModuliExt_P As Integer = 4096
    Public ModuliSup_P As Integer = 0
    Public ModuliSupExt_P As Integer = 0
    Public ModuliPtn_P As Integer = 0
    Public ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Each BindingSource is a new instance with no DataSource, so nothing is bound until one is
    ''' assigned.
    ''' </summary>
    Dim dcBoll As New BindingSource
    Dim dcBollc As New BindingSource
    Dim dcBollRighe As New BindingSource
    Dim dcPromozioni As New BindingSource

    ''' <summary>
    ''' The DataSet starts with no tables.
    ''' </summary>
    Dim dsGrvTCO As New DataSet
    Dim dcBollTCO As New BindingSource

    ''' <summary>
    ''' Every Boolean flag below starts False, and the remembered numbers and strings start at zero
    ''' or empty, so the form begins with no carried-over state.
    ''' </summary>
    Dim bInLoadDoc As Boolean = False
    Dim lRigaCopiata As Long = 0

    Dim strLastColEdited As String = ""
    Dim bInCambioTab As Boolean = False
    ''' <summary>
    ''' A new DataTable with no columns or rows.
    ''' </summary>
    Dim dttOpens As New DataTable
    Dim strLastTipork As String = ""
    Dim nLastAnno As Integer = 0
    Dim strLastSerie As String = ""
    Dim lLastNumdoc As Long = 0
    Dim bChiudiRitornoStato0 As Boolean = False
    Dim lContoProposto As Long = 0
    Dim bCa2InCG As Boolean = False
    ''' <summary>
    ''' Holds the moment the form was constructed until another value is stored in it.
    ''' </summary>
    Dim dtLastCellKeyPress As DateTime = Date.Now
    Dim nCarProdInVendita As Integer = 0
    Dim bCreaCarProd As Boolean = False
    Dim strLastTiporktmp As String = ""
    ''' <summary>
    ''' Unlike the other remembered strings, this one starts as "N" rather than empty.
    ''' </summary>
    Dim strLastPrezzoInbolla As String = "N"
    Dim bInDeleteRow As Boolean = False
    Dim bNoResetDttOpens As Boolean = False
    Dim bDaTastiNavigazione As Boolean = False

    Dim bInAbilitaCellaEnter As Boolean = False

    ''' <summary>
    ''' WithEvents lets methods declare Handles clauses on these controls; each field is Nothing
    ''' until a control is assigned, and reassigning it moves those handlers to the new control.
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
    Public WithEvents TabPage5 As SytaVan.NTSTabPage
    Public WithEvents TabPage3 As SytaVan.NTSTabPage
    Public WithEvents fmTco As SytaVan.NTSGroupBox
    Public WithEvents lbEt_codstag As SytaVan.NTSLabel
    Public WithEvents edEt_annotco As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codstag As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_annotco As SytaVan.NTSLabel
    Public WithEvents fmProvvigioni As SytaVan.NTSGroupBox
    Public WithEvents lbXx_codagen2 As SytaVan.NTSLabel
    Public WithEvents edEt_codagen2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codagen2 As SytaVan.NTSLabel
    Public WithEvents edEt_totprov2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totprov As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totprov As SytaVan.NTSLabel
    Public WithEvents edEt_impprov As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_impprov As SytaVan.NTSLabel
    Public WithEvents fmPartita As SytaVan.NTSGroupBox
    Public WithEvents lbEt_datpar As SytaVan.NTSLabel
    Public WithEvents edEt_datpar As SytaVan.NTSTextBoxData
    Public WithEvents edEt_numpar As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_numpar As SytaVan.NTSLabel
    Public WithEvents edEt_alfpar As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_annpar As SytaVan.NTSLabel
    Public WithEvents edEt_annpar As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_aspetto As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_pesonetto As SytaVan.NTSTextBoxNum
    Public WithEvents lbPesoNettoLordo As SytaVan.NTSLabel
    Public WithEvents edEt_peso As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totcoll As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totcoll As SytaVan.NTSLabel
    Public WithEvents lbXx_porto As SytaVan.NTSLabel
    Public WithEvents edEt_porto As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_porto As SytaVan.NTSLabel
    Public WithEvents cbEt_acuradi As SytaVan.NTSComboBox
    Public WithEvents lbXx_vettor2 As SytaVan.NTSLabel
    Public WithEvents edEt_vettor2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_vettor2 As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest2 As SytaVan.NTSLabel
    Public WithEvents edEt_coddest2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddest2 As SytaVan.NTSLabel
    Public WithEvents edEt_codaspe As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codaspe As SytaVan.NTSLabel
    Public WithEvents lbXx_caustra As SytaVan.NTSLabel
    Public WithEvents edEt_caustra As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_caustra As SytaVan.NTSLabel
    Public WithEvents lbRiga2 As SytaVan.NTSLabel
    Public WithEvents lbRiga1 As SytaVan.NTSLabel
    Public WithEvents edTotalev As SytaVan.NTSTextBoxNum
    Public WithEvents edTotale As SytaVan.NTSTextBoxNum
    Public WithEvents lbTotale As SytaVan.NTSLabel
    Public WithEvents edResiduov As SytaVan.NTSTextBoxNum

End Class
