' Declares part of a child form class that inherits FRM__CHIL: its per-instance state fields, a
' constructor that sets the base class's Moduli properties, a Dispose override, and public
' WithEvents fields for its panels, group boxes, labels, text boxes and combo boxes. Field
' initializers run once per instance, right after the base constructor returns and before the
' remaining constructor statements. The Imports bring in WinForms, CLN__STD and DevExpress names
' so they can be used unqualified.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Public Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

#Region "Variabili"
    ''' <summary>
    ''' Each form instance gets its own empty BindingSource, DataSet and DataTable objects, so these
    ''' fields hold a non-Nothing object from construction onward unless reassigned.
    ''' </summary>
    Dim dcGsor As New BindingSource
    Dim dcGsorRighe As New BindingSource
    Dim dsGrvTCO As New DataSet
    Dim dcGsorTCO As New BindingSource
    Dim dcPromozioni As New BindingSource
    ''' <summary>
    ''' Flags start False, Int32 counters start at 0 and string fields start as "", so code reading
    ''' them before any assignment gets these defaults.
    ''' </summary>
    Dim bInLoadOrd As Boolean = False
    Dim lRigaCopiata As Int32 = 0
    Dim strLastColEdited As String = ""
    Dim dttOpens As New DataTable
    Dim strLastTipork As String = ""
    Dim nLastAnno As Int32 = 0
    Dim strLastSerie As String = ""
    Dim lLastNumdoc As Int32 = 0
    Dim lContoProposto As Int32 = 0
    Dim bInDeleteRow As Boolean = False
    Dim bNoResetDttOpens As Boolean = False
    ''' <summary>
    ''' Now is evaluated when the instance is constructed, so this holds the creation time of the
    ''' form instance, not a fixed value.
    ''' </summary>
    Dim dtLastCellKeyPress As DateTime = Now
    Dim bDaTastiNavigazione As Boolean = False
    Dim bInAbilitaCellaEnter As Boolean = False

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default when only user
    ''' code is being debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base constructor must be the first statement, so the base class finishes its own
        ' construction before the Moduli assignments below run.
        MyBase.new()

        'Moduli richiesti dalla form per il funzionamento
        Moduli_P = 2 '* TUTTE

        'Estensioni richieste
        ModuliExt_P = 2048

        'Selezione/Ricerca
        ModuliSup_P = 0

        'Estensioni Selezione/Ricerca
        ModuliSupExt_P = 0

        '* Patch richieste dalla form
        '* --> Nuovo numero documento
        ModuliPtn_P = 0

        '* --> Patch di Testata
        ModuliPtnExt_P = 0

    End Sub
#End Region

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call passes disposing as True; the components container is
        ' Nothing when no designer component was added to it, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is always given the chance to release its own resources, whether or not
        ' disposing is True.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' Declaring the controls WithEvents lets methods with Handles clauses receive their events;
    ''' assigning a different control to one of these fields moves those handlers to the new
    ''' control.
    ''' </summary>
    Public WithEvents pnTestataTop As SytaVan.NTSPanel
    Public WithEvents cbTipoDoc As SytaVan.NTSComboBox
    Public WithEvents lbXx_conto As SytaVan.NTSLabel
    Public WithEvents edet_datdoc As SytaVan.NTSTextBoxData
    Public WithEvents lbet_datdoc As SytaVan.NTSLabel
    Public WithEvents edNumDoc As SytaVan.NTSTextBoxNum
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents fmDocumento As SytaVan.NTSGroupBox
    Public WithEvents edEt_conto As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_conto As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents lbEt_coddest As SytaVan.NTSLabel
    Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoDoc As SytaVan.NTSTextBoxNum
    Public WithEvents pnTestataClforn As SytaVan.NTSPanel
    Public WithEvents TabPage4 As SytaVan.NTSTabPage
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
    Public WithEvents fmTrasporto As SytaVan.NTSGroupBox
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
    Public WithEvents fmSpese As SytaVan.NTSGroupBox
    Public WithEvents lbRiga2 As SytaVan.NTSLabel
    Public WithEvents lbRiga1 As SytaVan.NTSLabel
    Public WithEvents edTotalev As SytaVan.NTSTextBoxNum

End Class
