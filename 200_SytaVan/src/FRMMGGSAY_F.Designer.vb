Partial Class FRMMGGSAY_F
    Inherits FRM__CHIL

    Private Moduli_P As Integer = 32
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleGsay As CLEMGGSAY
    Public dsGsay As DataSet
    Public oCallParams As CLE__CLDP
    Public dcGsay As New System.Windows.Forms.BindingSource

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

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

    Private components As System.ComponentModel.IContainer

    'NOTA: Per la modifica apportata utilizzando lo strumento Progettazione form Windows
    'procedere come segue. Non modificarla utilizzando l'editor del codice.
    'Dichiarazione di Windows Form Designer
    Public WithEvents lbAdx_codart As SytaVan.NTSLabel
    Public WithEvents edAdx_codart As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_codart As SytaVan.NTSLabel
    Public WithEvents tsGsay As SytaVan.NTSTabControl
    Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
    Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage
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
    Public WithEvents fmFrame1 As SytaVan.NTSGroupBox
End Class
