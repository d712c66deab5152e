' Declares the fields, module properties and disposal for one partial half of a child form derived
' from SytaVan.FRM__CHIL. Its controls are public WithEvents fields, so other code of the class
' can handle their events through Handles clauses and outside code can reach them directly. The
' form also keeps public shared state: a CLEMGELAR object, a DataSet, a BindingSource, a CLE__CLDP
' object and a message string. Six module values are fixed when the form is constructed and are
' exposed only through read-only properties.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Partial Public Class FRMMGELAR_F
    Inherits SytaVan.FRM__CHIL

    'Required by Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these fields means a Handles clause stays attached even when a different
    ''' control instance is later assigned to the field.
    ''' </summary>
    Public WithEvents cbTipoElaborazione As SytaVan.NTSComboBox
    Public WithEvents fmTipoVariazione As SytaVan.NTSGroupBox
    Public WithEvents opScorporaIva As SytaVan.NTSRadioButton
    Public WithEvents opRicarico As SytaVan.NTSRadioButton
    Public WithEvents opValore As SytaVan.NTSRadioButton
    Public WithEvents opPercentuale As SytaVan.NTSRadioButton
    Public WithEvents cbPromozioni As SytaVan.NTSComboBox

    ''' <summary>
    ''' These backing fields are Private and are only read by the properties below, so their initial
    ''' values are the values callers always see. Only Moduli_P (38) and ModuliExt_P (6144) are
    ''' nonzero.
    ''' </summary>
    Private Moduli_P As Integer = 38
    Private ModuliExt_P As Integer = 6144
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Public state shared with the rest of the form. Because these are fields, any caller can
    ''' replace them at any time.
    ''' </summary>
    Public oCleElar As CLEMGELAR
    ''' <summary>
    ''' Starts as Nothing, so any code that reads dsElar before a DataSet is assigned must test for
    ''' Nothing first.
    ''' </summary>
    Public dsElar As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Created together with the form, so dcElar exists before any data source is attached to it.
    ''' </summary>
    Public dcElar As New System.Windows.Forms.BindingSource
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so concatenation and Length work on it before
    ''' it is assigned.
    ''' </summary>
    Public strProntoMess As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Runs only the base-class constructor; the field initializers above run before the rest
        ' of this body.
        MyBase.New()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call (disposing True), and
        ' only if the container was created. The finalizer path skips these managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on both paths, so the base class always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Each of the six properties returns its backing field unchanged and has no setter.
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

    ''' <summary>
    ''' DevExpress dock areas for the form's four edges, managed by NtsBarManager1, which also hosts
    ''' the tlbMain toolbar and its buttons.
    ''' </summary>
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbElabora As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents pnElar As SytaVan.NTSPanel
    Public WithEvents fmTipoElaborazione As SytaVan.NTSGroupBox
    Public WithEvents cmdArticoliDaDoc As SytaVan.NTSButton
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents edConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents lbXx_Conto As SytaVan.NTSLabel
    Public WithEvents lbDatagg As SytaVan.NTSLabel
    Public WithEvents edDatagg As SytaVan.NTSTextBoxData
    ''' <summary>
    ''' The nested group boxes hold the labels and numeric fields declared after them. Each ed field
    ''' has an lb label paired with it.
    ''' </summary>
    Public WithEvents fmListinoElabora As SytaVan.NTSGroupBox
    Public WithEvents fmListinoPartenza As SytaVan.NTSGroupBox
    Public WithEvents edListpar As SytaVan.NTSTextBoxNum
    Public WithEvents lbListpar As SytaVan.NTSLabel
    Public WithEvents lbAppMis As SytaVan.NTSLabel
    Public WithEvents cbAppMis As SytaVan.NTSComboBox
    Public WithEvents edValore As SytaVan.NTSTextBoxNum
    Public WithEvents lbValore As SytaVan.NTSLabel
    Public WithEvents edRicar1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbRicar1 As SytaVan.NTSLabel
    Public WithEvents edArrotond As SytaVan.NTSTextBoxNum
    Public WithEvents lbArrotond As SytaVan.NTSLabel
    Public WithEvents lbRicar2 As SytaVan.NTSLabel
    Public WithEvents edRicar2 As SytaVan.NTSTextBoxNum
    Public WithEvents fmElaborazione As SytaVan.NTSGroupBox
    Public WithEvents ckElaborazione As SytaVan.NTSCheckBox
    Public WithEvents ckAggiungiIVA As SytaVan.NTSCheckBox
    Public WithEvents edCambiopar As SytaVan.NTSTextBoxNum
    Public WithEvents lbCambiopar As SytaVan.NTSLabel
    Public WithEvents edValpar As SytaVan.NTSTextBoxNum
    Public WithEvents lbValpar As SytaVan.NTSLabel
    Public WithEvents lbListpar3 As SytaVan.NTSLabel
    Public WithEvents lbListpar2 As SytaVan.NTSLabel
    Public WithEvents lbListpar1 As SytaVan.NTSLabel
    Public WithEvents edCambioelab As SytaVan.NTSTextBoxNum
    Public WithEvents lbCambioelab As SytaVan.NTSLabel
    Public WithEvents edValelab As SytaVan.NTSTextBoxNum
    Public WithEvents lbValelab As SytaVan.NTSLabel
    Public WithEvents lbXx_Valelab As SytaVan.NTSLabel
    Public WithEvents edListelab As SytaVan.NTSTextBoxNum
    Public WithEvents lbListelab As SytaVan.NTSLabel
    Public WithEvents lbScadprom As SytaVan.NTSLabel
    Public WithEvents edCodtpro As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodtpro As SytaVan.NTSLabel
    Public WithEvents lbXx_Codtpro As SytaVan.NTSLabel
    Public WithEvents ckAggiornalistini As SytaVan.NTSCheckBox
    Public WithEvents lbStatus As SytaVan.NTSLabel
    Public WithEvents edScadprom As SytaVan.NTSTextBoxData
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents ckVisRisultati As SytaVan.NTSCheckBox
    Public WithEvents ckNetto As SytaVan.NTSCheckBox
    Public WithEvents fmPromo As SytaVan.NTSGroupBox
    Public WithEvents lbDesPromo As SytaVan.NTSLabel
    Public WithEvents edPromo As SytaVan.NTSTextBoxNum
    ''' <summary>
    ''' Declared separately from lbValpar, alongside the other lbXx_ labels that sit next to an
    ''' input field.
    ''' </summary>
    Public WithEvents lbXx_Valpar As SytaVan.NTSLabel
End Class
