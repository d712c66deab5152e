Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLU__ARS
Imports SytaVan.CLU__STR

Partial Public Class FRMMGGSAY
    Inherits FRM__CHIL

    ''' <summary>
    ''' Callers can read these values through the read-only properties below but never change them.
    ''' </summary>
    Dim Moduli_P As Integer = 32
    Dim ModuliExt_P As Integer = 4096
    Dim ModuliSup_P As Integer = 0
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' These public fields stay Nothing until a caller assigns them, so code that reads them must
    ''' allow for that.
    ''' </summary>
    Public oCleGsay As CLEMGGSAY
    Public dsGsay As DataSet
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' With no explicit MyBase.New here, Visual Basic calls the parameterless FRM__CHIL constructor
    ''' before this body runs.
    ''' </summary>
    Public Sub New()
    End Sub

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
    ''' The components container is freed only when disposing is True. On the finalizer path other
    ''' managed objects may already be gone, so it is skipped. MyBase.Dispose runs in both cases and
    ''' stays last, so the base form cleans up after this form's own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never reached while components is
        ' Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region " Dichiarazione Variabili "

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance to one of
    ''' these fields moves its handlers to that instance.
    ''' </summary>
    Public WithEvents lbAdx_fase As SytaVan.SOLNONEXLabel

    Public WithEvents lbAdx_codart As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_codart As SytaVan.SOLNONEXTextBoxStr

    Public WithEvents lbXx_codart As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_fase As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbXx_fase As SytaVan.SOLNONEXLabel

    Public WithEvents tsGsay As SytaVan.SOLNONEXTabControl

    Public WithEvents SolnonexTabPage1 As SytaVan.SOLNONEXTabPage

    Public WithEvents SolnonexTabPage2 As SytaVan.SOLNONEXTabPage


    Public WithEvents SolnonexBarManager1 As SytaVan.SOLNONEXBarManager

    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl

    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Public WithEvents tlbMain As SytaVan.SOLNONEXBar

    Public WithEvents tlbNuovo As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbApri As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbSalva As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbRipristina As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbCancella As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbZoom As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbPrimo As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbPrecedente As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbSuccessivo As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbUltimo As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbGuida As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents tlbEsci As SytaVan.SOLNONEXBarButtonItem

    Public WithEvents pbIndex1 As SytaVan.SOLNONEXPanel

    Public WithEvents edAdx_dtulsca As SytaVan.SOLNONEXTextBoxData

    Public WithEvents edAdx_dtulcar As SytaVan.SOLNONEXTextBoxData

    Public WithEvents lbAdx_dtulsca As SytaVan.SOLNONEXLabel

    Public WithEvents lbAdx_dtulcar As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_ultpre As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_ultpre As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_peucos As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_peucos As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_ultcos As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_ultcos As SytaVan.SOLNONEXLabel

    Public WithEvents fmFrame1 As SytaVan.SOLNONEXGroupBox
    Public WithEvents edAdx_vqtalif As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_qtalif As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_qtalif As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_vgiaini As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_giaini As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_giaini As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_valesi As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_esist As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_esist As SytaVan.SOLNONEXLabel

    Public WithEvents lbValore1 As SytaVan.SOLNONEXLabel

    Public WithEvents lbQuantità1 As SytaVan.SOLNONEXLabel

    Public WithEvents pbIndex2 As SytaVan.SOLNONEXPanel

    Public WithEvents lbAdx_tipval As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_ldtulsca As SytaVan.SOLNONEXTextBoxData

    Public WithEvents edAdx_ldtulcar As SytaVan.SOLNONEXTextBoxData

    Public WithEvents SolnonexLabel1 As SytaVan.SOLNONEXLabel

    Public WithEvents SolnonexLabel2 As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_lprezzo As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents SolnonexLabel3 As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_lpeucos As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents SolnonexLabel4 As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_lultcos As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents SolnonexLabel5 As SytaVan.SOLNONEXLabel

    Public WithEvents SolnonexGroupBox1 As SytaVan.SOLNONEXGroupBox

    Public WithEvents edAdx_lvqtalif As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_lqtalif As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_lqtalif As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_lvgiaini As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_lgiaini As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_lgiaini As SytaVan.SOLNONEXLabel

    Public WithEvents edAdx_lvalesi As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents edAdx_lesist As SytaVan.SOLNONEXTextBoxNum

    Public WithEvents lbAdx_lesist As SytaVan.SOLNONEXLabel

    Public WithEvents SolnonexLabel9 As SytaVan.SOLNONEXLabel

    Public WithEvents SolnonexLabel10 As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_tipval As SytaVan.SOLNONEXLabel
    Public WithEvents edAdx_tipval As SytaVan.SOLNONEXTextBoxStr
    ''' <summary>
    ''' This is created at field initialization, so the binding source exists before the constructor
    ''' body runs.
    ''' </summary>
    Public dcGsay As New System.Windows.Forms.BindingSource

#End Region

#End Region

End Class
