Partial Class FRMDBSTDB
    Inherits SytaVan.FRM__CHIL

    Public WithEvents lbDesMagazzino As NTSLabel
    Public WithEvents lbDesMat As NTSLabel
    Public WithEvents lbDesUnmisQuant As NTSLabel
    Public WithEvents lbFase As NTSLabel
    Public WithEvents lbLotto As NTSLabel
    Public WithEvents lbMisura1 As NTSLabel
    Public WithEvents lbUnmisColli As NTSLabel
    Public WithEvents lbUnmisQuant As NTSLabel
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents opValMaterialiCostoMedio As NTSRadioButton
    Public WithEvents opValMaterialiCostoStandard As NTSRadioButton
    Public WithEvents opConsideraSoloLavorazioni As NTSRadioButton
    Public WithEvents opConsideraSoloMateriali As NTSRadioButton
    Public WithEvents opConsideraMaterialiLavo As NTSRadioButton
    Public WithEvents opValorizzazioneMaterialiNo As NTSRadioButton
    Public WithEvents opOrdinamentoPerCodiceArticolo As NTSRadioButton
    Public WithEvents opOrdinamentoPerRiga As NTSRadioButton
    Public WithEvents opOrdinamentoPerTipoComponente As NTSRadioButton
    Public WithEvents opValMaterialiUltimoCosto As NTSRadioButton
    Public WithEvents opValMatUltimoCostoOneriAcc As NTSRadioButton
    Public WithEvents pnArticolo As NTSPanel
    Public WithEvents pnAtriDati As NTSPanel
    Public WithEvents pnDatiPrincipali As NTSPanel
    Public WithEvents pnFiltri As NTSPanel
    Public WithEvents pnStdb As NTSPanel
    Public WithEvents tabPageAltriDati As NTSTabPage
    Public WithEvents tabPageDatiPrincipali As NTSTabPage
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As NTSBarMenuItem
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbSelezionaArticoli As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaGriglia As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tsStdb As NTSTabControl

End Class
