' Declares a child form deriving from SytaVan.FRM__CHIL, together with its integer settings, two
' binding sources, per-instance editing state and its header, shipping, commission and totals
' controls. The controls and binding sources are declared WithEvents, so any handlers written with
' Handles clauses are detached from the old object and attached to the new one whenever these
' fields are assigned. Dispose releases the components container before handing off to the base
' form.
Partial Public Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

    Public Sub New()

        ' In Visual Basic the field initializers below run right after this base call, so every
        ' field already holds its starting value once the constructor returns.
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Six integer settings start as 2, 2048 and then four zeros.
    ''' </summary>
    Private Moduli_P As Integer = 2
    Private ModuliExt_P As Integer = 2048
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    'Riferimenti globali per dati memorizzati nella testata
    Public WithEvents dcGsor As New BindingSource
    ''' <summary>
    ''' Both sources are created per form instance when it is built, so two open copies of the form
    ''' never share header or row bindings.
    ''' </summary>
    Public WithEvents dcGsorRighe As New BindingSource

    Protected bInLoadOrd As Boolean = False
    Protected lRigaCopiata As Long = 0
    Protected strLastColEdited As String = ""
    ''' <summary>
    ''' Created per instance, so each open form keeps its own table instead of sharing one.
    ''' </summary>
    Protected dttOpens As New DataTable()
    Protected strLastTipork As String = "" ' tipo riga precedente
    Protected nLastAnno As Integer = 0 ' anno documento precedente
    Protected strLastSerie As String = "" ' serie precedente
    Protected lLastNumdoc As Long = 0 ' numero documento precedente
    Protected lContoProposto As Long = 0
    Protected bInDeleteRow As Boolean = False
    Protected bNoResetDttOpens As Boolean = False
    ''' <summary>
    ''' Initialized from Now() when the instance is built, so until it is first updated it holds the
    ''' form's creation time rather than the time of any key press.
    ''' </summary>
    Protected dtLastCellKeyPress As DateTime = Now()
    Protected bDaTastiNavigazione As Boolean = False
    Protected bInAbilitaCellaEnter As Boolean = False

    ''' <summary>
    ''' components.Dispose runs only on an explicit dispose while a components container exists;
    ''' MyBase.Dispose runs afterwards on both paths, so the base form always gets to release its
    ''' own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Public, so code outside the form can reach these controls directly; through WithEvents,
    ''' replacing one of these fields moves its Handles-bound handlers onto the new control.
    ''' </summary>
    Public WithEvents pnTestataTop As NTSPanel
    Public WithEvents cbTipoDoc As NTSComboBox
    Public WithEvents lbXx_conto As NTSLabel
    Public WithEvents edet_datdoc As SytaVan.NTSTextBoxData
    Public WithEvents lbet_datdoc As SytaVan.NTSLabel
    Public WithEvents edNumDoc As SytaVan.NTSTextBoxNum
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_conto As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_conto As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest As NTSLabel
    Public WithEvents lbEt_coddest As SytaVan.NTSLabel
    Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoDoc As NTSTextBoxNum
    Public WithEvents TabPage4 As NTSTabPage
    Public WithEvents TabPage3 As NTSTabPage
    Public WithEvents fmProvvigioni As NTSGroupBox
    Public WithEvents edEt_totprov As NTSTextBoxNum
    Public WithEvents lbEt_totprov As SytaVan.NTSLabel
    Public WithEvents edEt_impprov As NTSTextBoxNum
    Public WithEvents lbEt_impprov As SytaVan.NTSLabel
    Public WithEvents edEt_aspetto As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_pesonetto As SytaVan.NTSTextBoxNum
    Public WithEvents lbPesoNettoLordo As SytaVan.NTSLabel
    Public WithEvents edEt_peso As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totcoll As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totcoll As SytaVan.NTSLabel
    Public WithEvents lbXx_porto As NTSLabel
    Public WithEvents edEt_porto As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_porto As SytaVan.NTSLabel
    Public WithEvents cbEt_acuradi As SytaVan.NTSComboBox
    Public WithEvents lbXx_vettor2 As NTSLabel
    Public WithEvents edEt_vettor2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_vettor2 As NTSLabel
    Public WithEvents lbXx_coddest2 As NTSLabel
    Public WithEvents edEt_coddest2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddest2 As NTSLabel
    Public WithEvents edEt_codaspe As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codaspe As SytaVan.NTSLabel
    Public WithEvents lbXx_caustra As NTSLabel
    Public WithEvents edEt_caustra As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_caustra As SytaVan.NTSLabel
    Public WithEvents lbRiga2 As SytaVan.NTSLabel
    Public WithEvents lbRiga1 As SytaVan.NTSLabel
    ''' <summary>
    ''' From here on, most totals are laid out as a pair of numeric boxes, one of them named with a
    ''' trailing v, followed by their label.
    ''' </summary>
    Public WithEvents edTotalev As NTSTextBoxNum
    Public WithEvents edTotale As NTSTextBoxNum
    Public WithEvents lbTotale As NTSLabel
    Public WithEvents edResiduov As NTSTextBoxNum
    Public WithEvents edResiduo As NTSTextBoxNum
    Public WithEvents lbRimanenza As NTSLabel
    Public WithEvents edEt_abbuonov As NTSTextBoxNum
    Public WithEvents edEt_abbuono As NTSTextBoxNum
    Public WithEvents lbAbbuono As NTSLabel
    Public WithEvents edEt_pagatov As NTSTextBoxNum
    Public WithEvents edEt_pagato As NTSTextBoxNum
    Public WithEvents lbIncassato As NTSLabel
    Public WithEvents edEt_totomagv As NTSTextBoxNum
    Public WithEvents edEt_totomag As NTSTextBoxNum
    Public WithEvents lbOmaggi As NTSLabel
    Public WithEvents edEt_totdocv As NTSTextBoxNum
    Public WithEvents edEt_totdoc As NTSTextBoxNum
    Public WithEvents lbDocumento As NTSLabel
    Public WithEvents edTotIvav As NTSTextBoxNum
    Public WithEvents edTotIva As NTSTextBoxNum
    Public WithEvents lbImposta As NTSLabel
    Public WithEvents edTotImponibv As NTSTextBoxNum
    Public WithEvents edTotImponib As NTSTextBoxNum

End Class
