Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CSMN
Imports SytaVan.CLN_DOCU
Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edFormulacol1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbInarr As SytaVan.NTSLabel
    Public WithEvents edInarr As SytaVan.NTSTextBoxNum
    Public WithEvents xx_mgastato As SytaVan.NTSGridColumn
    Public WithEvents ec_elabmes As SytaVan.NTSGridColumn
    Public WithEvents ec_errormes As SytaVan.NTSGridColumn
    Public WithEvents xxo_conaicodimb As SytaVan.NTSGridColumn
    Public WithEvents ec_codutcn As SytaVan.NTSGridColumn
    Public WithEvents xxo_codutcn As SytaVan.NTSGridColumn
    Public WithEvents ckXx_flmovsalini As SytaVan.NTSCheckBox
    Public WithEvents lbEt_percdp As SytaVan.NTSLabel
    Public WithEvents edEt_basecdp As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_basecdp As SytaVan.NTSLabel
    Public WithEvents edEt_percdp As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_cdp As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_cdp As SytaVan.NTSLabel
    Friend WithEvents tlbConfigRegCassa As SytaVan.NTSBarButtonItem
    Public WithEvents edEt_totColliPicking As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_totColliPicking As SytaVan.NTSLabel
    Public WithEvents edNumDocEsteso As SytaVan.NTSTextBoxStr
    Public WithEvents lbNumDocEsteso As SytaVan.NTSLabel
    Public WithEvents edEt_codviag As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codviag As SytaVan.NTSLabel
    Public WithEvents cbEt_statussped As SytaVan.NTSComboBox
    Public WithEvents lbEt_statussped As SytaVan.NTSLabel
    Public WithEvents tm_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents tm_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents lbEt_prioritario As SytaVan.NTSLabel
    Public WithEvents edEt_prioritario As SytaVan.NTSTextBoxNum
    Public WithEvents ckEt_flusaacc As SytaVan.NTSCheckBox
    Public WithEvents ec_ydeacd As SytaVan.NTSGridColumn
    Public WithEvents lbEt_ydeanumdoc As SytaVan.NTSLabel
    Public WithEvents edEt_ydeanumdoc As SytaVan.NTSTextBoxNum
    Public WithEvents tm_ydeanumdoc As SytaVan.NTSGridColumn
    Public WithEvents tlbInvioAMes As SytaVan.NTSBarButtonItem
    Public WithEvents xxo_subcommeca As SytaVan.NTSGridColumn
    Friend WithEvents xxo_subcommeca2 As SytaVan.NTSGridColumn

    Public ReadOnly Property Moduli As Integer
        Get
            Return Me.Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt As Integer
        Get
            Return Me.ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup As Integer
        Get
            Return Me.ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt As Integer
        Get
            Return Me.ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn As Integer
        Get
            Return Me.ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt As Integer
        Get
            Return Me.ModuliPtnExt_P
        End Get
    End Property
    Public ReadOnly Property ModuloCG As Integer
        Get
            Return Me.Modulo_CG_P
        End Get
    End Property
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
    Public WithEvents lbPesoNetto As SytaVan.NTSLabel
End Class
