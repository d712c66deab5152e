' Declares a child form that inherits FRM__CHIL, built from labels, text boxes, two tab pages, two
' panels, group boxes and a toolbar. It exposes six fixed integer settings through read-only
' properties. It holds public references to a CLEMGGSAY object, a DataSet and a CLE__CLDP object,
' which other code must assign before use. A BindingSource is created with the form, while every
' WithEvents control stays Nothing until it is assigned.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLU__ARS
Imports SytaVan.CLU__STR

Partial Public Class FRMMGGSAY
    Inherits FRM__CHIL

    ''' <summary>
    ''' Six private integers start at 32, 4096 and then four zeros. Each is published only through
    ''' the same-named read-only property below, so callers outside the class can read them but not
    ''' assign them.
    ''' </summary>
    Dim Moduli_P As Integer = 32
    Dim ModuliExt_P As Integer = 4096
    Dim ModuliSup_P As Integer = 0
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' oCleGsay, dsGsay and oCallParams have no initializer. They hold Nothing until assigned, so
    ''' any code that dereferences them must run after they are set.
    ''' </summary>
    Public oCleGsay As CLEMGGSAY
    Public dsGsay As DataSet
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' The body is empty, but VB still calls the parameterless FRM__CHIL constructor first. The
    ''' field initializers for the six integers and dcGsay then run before the body.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigning to the property name sets the Get's return value, so Moduli yields whatever
    ''' Moduli_P holds, which is 32 after construction; the other five properties work the same way.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property
#Region " Codice Generato da Progress "

    ''' <summary>
    ''' The container is released only when disposing is True and it was actually created; a
    ''' finalizer pass skips it. MyBase.Dispose runs in every case and comes last, so the base form
    ''' can release its own resources after this one.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Declared without an initializer, so it stays Nothing unless assigned; the IsNot Nothing test
    ''' in Dispose depends on that.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region " Dichiarazione Variabili "

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive events from each control. Each field
    ''' stays Nothing until a control instance is assigned to it.
    ''' </summary>
    Public WithEvents lbAdx_fase As SytaVan.NTSLabel

    Public WithEvents lbAdx_codart As SytaVan.NTSLabel

    Public WithEvents edAdx_codart As SytaVan.NTSTextBoxStr

    Public WithEvents lbXx_codart As SytaVan.NTSLabel

    Public WithEvents edAdx_fase As SytaVan.NTSTextBoxNum

    Public WithEvents lbXx_fase As SytaVan.NTSLabel

    Public WithEvents tsGsay As SytaVan.NTSTabControl

    Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage

    Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage


    ''' <summary>
    ''' The bar manager docks its bars through the four BarDockControl fields that follow and owns
    ''' tlbMain with its button items.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager

    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Public WithEvents tlbMain As SytaVan.NTSBar

    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem

    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem

    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem

    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem

    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem

    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem

    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem

    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem

    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem

    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem

    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

    Public WithEvents pbIndex1 As SytaVan.NTSPanel

    Public WithEvents edAdx_dtulsca As SytaVan.NTSTextBoxData

    Public WithEvents edAdx_dtulcar As SytaVan.NTSTextBoxData

    Public WithEvents lbAdx_dtulsca As SytaVan.NTSLabel

    Public WithEvents lbAdx_dtulcar As SytaVan.NTSLabel

    Public WithEvents edAdx_ultpre As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_ultpre As SytaVan.NTSLabel

    Public WithEvents edAdx_peucos As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_peucos As SytaVan.NTSLabel

    Public WithEvents edAdx_ultcos As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_ultcos As SytaVan.NTSLabel

    ''' <summary>
    ''' fmFrame1 is declared just before the quantity and value fields; SolnonexGroupBox1 is
    ''' declared before the lqtalif, lgiaini and lesist set, which repeats that layout.
    ''' </summary>
    Public WithEvents fmFrame1 As SytaVan.NTSGroupBox
    Public WithEvents edAdx_vqtalif As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_qtalif As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_qtalif As SytaVan.NTSLabel

    Public WithEvents edAdx_vgiaini As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_giaini As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_giaini As SytaVan.NTSLabel

    Public WithEvents edAdx_valesi As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_esist As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_esist As SytaVan.NTSLabel

    Public WithEvents lbValore1 As SytaVan.NTSLabel

    Public WithEvents lbQuantità1 As SytaVan.NTSLabel

    Public WithEvents pbIndex2 As SytaVan.NTSPanel

    Public WithEvents lbAdx_tipval As SytaVan.NTSLabel

    Public WithEvents edAdx_ldtulsca As SytaVan.NTSTextBoxData

    Public WithEvents edAdx_ldtulcar As SytaVan.NTSTextBoxData

    Public WithEvents SolnonexLabel1 As SytaVan.NTSLabel

    Public WithEvents SolnonexLabel2 As SytaVan.NTSLabel

    Public WithEvents edAdx_lprezzo As SytaVan.NTSTextBoxNum

    Public WithEvents SolnonexLabel3 As SytaVan.NTSLabel

    Public WithEvents edAdx_lpeucos As SytaVan.NTSTextBoxNum

    Public WithEvents SolnonexLabel4 As SytaVan.NTSLabel

    Public WithEvents edAdx_lultcos As SytaVan.NTSTextBoxNum

    Public WithEvents SolnonexLabel5 As SytaVan.NTSLabel

    Public WithEvents SolnonexGroupBox1 As SytaVan.NTSGroupBox

    Public WithEvents edAdx_lvqtalif As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_lqtalif As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_lqtalif As SytaVan.NTSLabel

    Public WithEvents edAdx_lvgiaini As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_lgiaini As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_lgiaini As SytaVan.NTSLabel

    Public WithEvents edAdx_lvalesi As SytaVan.NTSTextBoxNum

    Public WithEvents edAdx_lesist As SytaVan.NTSTextBoxNum

    Public WithEvents lbAdx_lesist As SytaVan.NTSLabel

    Public WithEvents SolnonexLabel9 As SytaVan.NTSLabel

    Public WithEvents SolnonexLabel10 As SytaVan.NTSLabel
    Public WithEvents lbXx_tipval As SytaVan.NTSLabel
    Public WithEvents edAdx_tipval As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' dcGsay is the only member of the control declarations created with New at declaration, so a
    ''' BindingSource exists as soon as the form is constructed.
    ''' </summary>
    Public dcGsay As New System.Windows.Forms.BindingSource

#End Region

#End Region

End Class
