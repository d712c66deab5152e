Partial Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region "Controlli sul form"

    Public WithEvents lbImponibile As SytaVan.NTSLabel
    Public WithEvents edTotSpesev As SytaVan.NTSTextBoxNum
    Public WithEvents edTotSpese As SytaVan.NTSTextBoxNum
    Public WithEvents lbSpese As SytaVan.NTSLabel
    Public WithEvents edEt_totmercev As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totmerce As SytaVan.NTSTextBoxNum
    Public WithEvents lbNetto As SytaVan.NTSLabel
    Public WithEvents edEt_bolliv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_bolli As SytaVan.NTSTextBoxNum
    Public WithEvents lbBolli As SytaVan.NTSLabel
    Public WithEvents edEt_speincv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_speinc As SytaVan.NTSTextBoxNum
    Public WithEvents lbIncasso As SytaVan.NTSLabel
    Public WithEvents edEt_speimbv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_speimb As SytaVan.NTSTextBoxNum
    Public WithEvents lbImballo As SytaVan.NTSLabel
    Public WithEvents edEt_speaccv As SytaVan.NTSTextBoxNum
    Public WithEvents lbValuta As SytaVan.NTSLabel
    Public WithEvents lbEur As SytaVan.NTSLabel
    Public WithEvents edEt_speacc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTrasporto As SytaVan.NTSLabel
    Public WithEvents TabPage2 As SytaVan.NTSTabPage
    Public WithEvents pnGriglia As SytaVan.NTSPanel
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents lbSconto As SytaVan.NTSLabel
    Public WithEvents edSconto As SytaVan.NTSTextBoxNum
    Public WithEvents edUltCost As SytaVan.NTSTextBoxNum
    Public WithEvents edPreList As SytaVan.NTSTextBoxNum
    Public WithEvents edDispNetta As SytaVan.NTSTextBoxNum
    Public WithEvents edDispon As SytaVan.NTSTextBoxNum
    Public WithEvents lbDispon As SytaVan.NTSLabel
    Public WithEvents lbPreList As SytaVan.NTSLabel
    Public WithEvents TabPage1 As SytaVan.NTSTabPage
    Public WithEvents pnTestataDx As SytaVan.NTSPanel
    Public WithEvents lbXx_codpaga As SytaVan.NTSLabel
    Public WithEvents edEt_scont2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_scont1 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_datapag As SytaVan.NTSTextBoxData
    Public WithEvents edEt_scopag As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codpaga As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_listino As SytaVan.NTSTextBoxNum
    Public WithEvents lbScontiTesta As SytaVan.NTSLabel
    Public WithEvents lbEt_datapag As SytaVan.NTSLabel
    Public WithEvents lbEt_scopag As SytaVan.NTSLabel
    Public WithEvents lbEt_codpaga As SytaVan.NTSLabel
    Public WithEvents lbEt_listino As SytaVan.NTSLabel
    Public WithEvents pnTestataSx As SytaVan.NTSPanel
    Public WithEvents lbEt_datcons As SytaVan.NTSLabel
    Public WithEvents lbXx_magaz2 As SytaVan.NTSLabel
    Public WithEvents edEt_magaz2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_magaz2 As SytaVan.NTSLabel
    Public WithEvents ckEt_flevas As SytaVan.NTSCheckBox
    Public WithEvents ckEt_flboll As SytaVan.NTSCheckBox
    Public WithEvents ckEt_flspinc As SytaVan.NTSCheckBox
    Public WithEvents ckEt_scorpo As SytaVan.NTSCheckBox
    Public WithEvents edEt_riferim As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_datcons As SytaVan.NTSTextBoxData
    Public WithEvents lbXx_magaz As SytaVan.NTSLabel
    Public WithEvents edEt_magaz As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codagen As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobf As SytaVan.NTSLabel
    Public WithEvents edEt_codagen As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_tipobf As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_riferim As SytaVan.NTSLabel
    Public WithEvents lbEt_magaz As SytaVan.NTSLabel
    Public WithEvents lbEt_codagen As SytaVan.NTSLabel
    Public WithEvents lbEt_tipobf As SytaVan.NTSLabel
    Public WithEvents tsGsor As SytaVan.NTSTabControl
    Public WithEvents pnPage4 As SytaVan.NTSPanel
    Public WithEvents edEt_note As SytaVan.NTSMemoBox

#End Region

#Region "Controlli sulla toolbar"

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem

#End Region

End Class
