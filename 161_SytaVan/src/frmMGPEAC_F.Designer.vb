Partial Class FRMMGPEAC_F
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents NtsTabPage4 As SytaVan.NTSTabPage
    Public WithEvents NtsPanel1 As SytaVan.NTSPanel
    Public WithEvents lbXx_tipobfrko As SytaVan.NTSLabel
    Public WithEvents edTb_tipobfrko As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_tipobfrko As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobfrkm As SytaVan.NTSLabel
    Public WithEvents edTb_tipobfrkm As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_tipobfrkm As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobfrkl As SytaVan.NTSLabel
    Public WithEvents edTb_tipobfrkl As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_tipobfrkl As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobfrkj As SytaVan.NTSLabel
    Public WithEvents edTb_tipobfrkj As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_tipobfrkj As SytaVan.NTSLabel

    ''<Protegge Tutto>
#Region " Campi Privati "
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 4128
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

#End Region

    'Interfaccia del CLE alla gestione
    Public oClePeac As CLEMGPEAC

    Public dsPeac As DataSet
    Public dcPeac As New BindingSource
    Public oCallParams As CLE__CLDP


#Region " Proprietà "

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

    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents tabPeac As NTSTabControl
    Public WithEvents NtsTabPage1 As NTSTabPage
    Public WithEvents NtsTabPage2 As NTSTabPage
    Public WithEvents NtsTabPage3 As NTSTabPage
    Public WithEvents pnPeac1 As NTSPanel
    Public WithEvents pnPeac2 As NTSPanel
    Public WithEvents lbXx_atipobf As NTSLabel
    Public WithEvents edTb_atipobf As NTSTextBoxNum
    Public WithEvents lbTb_atipobf As NTSLabel
    Public WithEvents lbXx_acontro As NTSLabel
    Public WithEvents edTb_acontro As NTSTextBoxNum
    Public WithEvents lbTb_acontro As NTSLabel
    Public WithEvents lbXx_amagazz As NTSLabel
    Public WithEvents edTb_amagazz As NTSTextBoxNum
    Public WithEvents lbTb_amagazz As NTSLabel
    Public WithEvents lbXx_acaumag As NTSLabel
    Public WithEvents edTb_acaumag As NTSTextBoxNum
    Public WithEvents lbTb_acaumag As NTSLabel
    Public WithEvents lbXx_ccdaconv As NTSLabel
    Public WithEvents edTb_ccdaconv As NTSTextBoxNum
    Public WithEvents lbTb_ccdaconv As NTSLabel
    Public WithEvents lbXx_ccdfconv As NTSLabel
    Public WithEvents edTb_ccdfconv As NTSTextBoxNum
    Public WithEvents lbTb_ccdfconv As NTSLabel
    Public WithEvents edTb_alistin As NTSTextBoxNum
    Public WithEvents lbTb_alistin As NTSLabel
    Public WithEvents pnPeac3 As NTSPanel
    Public WithEvents fmScorporo As NTSGroupBox
    Public WithEvents ckTb_ascorpo As NTSCheckBox
    Public WithEvents lbXx_caurcnacee As NTSLabel
    Public WithEvents edTb_caurcnacee As NTSTextBoxNum
    Public WithEvents lbTb_caurcnacee As NTSLabel
    Public WithEvents lbXx_caurcftcee As NTSLabel
    Public WithEvents edTb_caurcftcee As NTSTextBoxNum
    Public WithEvents lbTb_caurcftcee As NTSLabel
    Public WithEvents lbXx_aiva15 As NTSLabel
    Public WithEvents edTb_aiva15 As NTSTextBoxNum
    Public WithEvents lbTb_aiva15 As NTSLabel
    Public WithEvents lbXx_aivainc As NTSLabel
    Public WithEvents edTb_aivainc As NTSTextBoxNum
    Public WithEvents lbTb_aivainc As NTSLabel
    Public WithEvents lbXx_caustomac As NTSLabel
    Public WithEvents edTb_caustomac As NTSTextBoxNum
    Public WithEvents lbTb_caustomac As NTSLabel
    Public WithEvents lbXx_caupag As NTSLabel
    Public WithEvents edTb_caupag As NTSTextBoxNum
    Public WithEvents lbTb_caupag As NTSLabel
    Public WithEvents lbXx_caurcna As NTSLabel
    Public WithEvents edTb_caurcna As NTSTextBoxNum
    Public WithEvents lbTb_caurcna As NTSLabel
    Public WithEvents lbXx_caurcft As NTSLabel
    Public WithEvents edTb_caurcft As NTSTextBoxNum
    Public WithEvents lbTb_caurcft As NTSLabel
    Public WithEvents lbTb_aconabat As NTSLabel
    Public WithEvents lbXx_acontimba As NTSLabel
    Public WithEvents edTb_acontimba As NTSTextBoxNum
    Public WithEvents lbTb_acontimba As NTSLabel
    Public WithEvents lbXx_aconriac As NTSLabel
    Public WithEvents edTb_aconriac As NTSTextBoxNum
    Public WithEvents lbTb_aconriac As NTSLabel
    Public WithEvents lbXx_aconriin As NTSLabel
    Public WithEvents edTb_aconriin As NTSTextBoxNum
    Public WithEvents lbTb_aconriin As NTSLabel
    Public WithEvents lbXx_aconribo As NTSLabel
    Public WithEvents edTb_aconribo As NTSTextBoxNum
    Public WithEvents lbTb_aconribo As NTSLabel
    Public WithEvents lbXx_aconomag As NTSLabel
    Public WithEvents edTb_aconomag As NTSTextBoxNum
    Public WithEvents lbTb_aconomag As NTSLabel
    Public WithEvents lbXx_aconabpa As NTSLabel
    Public WithEvents edTb_aconabpa As NTSTextBoxNum
    Public WithEvents lbTb_aconabpa As NTSLabel
    Public WithEvents lbXx_aconabat As NTSLabel
    Public WithEvents edTb_aconabat As NTSTextBoxNum
    Public WithEvents lbXx_aconcas As NTSLabel
    Public WithEvents edTb_aconcas As NTSTextBoxNum
    Public WithEvents lbTb_aconcas As NTSLabel
    Public WithEvents lbXx_aconcauz As NTSLabel
    Public WithEvents edTb_aconcauz As NTSTextBoxNum
    Public WithEvents lbTb_aconcauz As NTSLabel
    Public WithEvents lbXx_caurcnextrc As NTSLabel
    Public WithEvents edTb_caurcnextrc As NTSTextBoxNum
    Public WithEvents lbTb_caurcnextrc As NTSLabel
    Public WithEvents lbXx_caurcftextrc As NTSLabel
    Public WithEvents edTb_caurcftextrc As NTSTextBoxNum
    Public WithEvents lbTb_caurcftextrc As NTSLabel
    Public WithEvents lbXx_caurcarc As NTSLabel
    Public WithEvents edTb_caurcarc As NTSTextBoxNum
    Public WithEvents lbTb_caurcarc As NTSLabel
    Public WithEvents lbXx_caurcfrc As NTSLabel
    Public WithEvents edTb_caurcfrc As NTSTextBoxNum
    Public WithEvents lbTb_caurcfrc As NTSLabel
    Private components As System.ComponentModel.IContainer
    Public WithEvents lbTb_aivainc3 As SytaVan.NTSLabel
    Public WithEvents lbXx_aivainc3 As SytaVan.NTSLabel
    Public WithEvents edTb_aivainc3 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_adatfinivainc2 As SytaVan.NTSTextBoxData
    Public WithEvents lbXx_aivainc2 As SytaVan.NTSLabel
    Public WithEvents edTb_aivainc2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_aivainc2 As SytaVan.NTSLabel
    Public WithEvents edTb_adatfinivainc3 As SytaVan.NTSTextBoxData
    Public WithEvents lbXx_caurcfs As SytaVan.NTSLabel
    Public WithEvents edTb_caurcfs As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_caurcfs As SytaVan.NTSLabel
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
#End Region

End Class
