Imports SytaVan.CLN__STD
Partial Class FRMRMINVE
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Public WithEvents cmdInve As nTSButton
    Public WithEvents cmdStrum As nTSButton
    Public WithEvents pnFase As nTSPanel
    Public WithEvents lbFase As nTSLabel
    Public WithEvents pnTagl As nTSPanel
    Public WithEvents lbTagl As nTSLabel
    Public WithEvents pnLotto As nTSPanel
    Public WithEvents lbLotto As nTSLabel
    Public WithEvents edLotto As nTSTextBoxStr
    Public WithEvents pnComm As nTSPanel
    Public WithEvents lbComm As nTSLabel
    Public WithEvents pnMatr As nTSPanel
    Public WithEvents lbMatr As nTSLabel
    Public WithEvents edMatr As nTSTextBoxStr
    Public WithEvents pnQta As nTSPanel
    Public WithEvents lbQta As nTSLabel
    Public WithEvents pnUbicaz As nTSPanel
    Public WithEvents lbUbic As nTSLabel
    Public WithEvents edUbic As nTSTextBoxStr
    Public WithEvents edComm As nTSTextBoxNum
    Public WithEvents cmdFase As nTSButton
    Public WithEvents cmdTagl As nTSButton
    Public WithEvents cmdLotto As nTSButton
    Public WithEvents cmdComm As nTSButton
    Public WithEvents cmdMatr As nTSButton
    Public WithEvents cmdQta As nTSButton
    Public WithEvents cmdUbicaz As nTSButton
    Public WithEvents pnApri As nTSPanel
    Public WithEvents pnMenuApri As nTSPanel
    Public WithEvents cmdConfermaApri As nTSButton
    Public WithEvents cmdAnnullaApri As nTSButton
    Public WithEvents cmdGiuApri As nTSButton
    Public WithEvents cmdSuApri As nTSButton
    Public WithEvents grApri As SytaVan.nTSGrid
    Public WithEvents grvApri As NTSGridView
    Public WithEvents tb_codlsar As NTSGridColumn
    Public WithEvents tb_deslsar As NTSGridColumn
    Public WithEvents tb_dtcomp As NTSGridColumn
    Public WithEvents tb_opnomest As NTSGridColumn
    Public WithEvents cbUm As nTSComboBox
    Public WithEvents cbFase As nTSComboBox
    Public WithEvents cmdFaseok As nTSButton
    Public WithEvents cmdTaglok As nTSButton
    Public WithEvents cbTagl As nTSComboBox
    Public WithEvents edQta As nTSTextBoxNum
    Public WithEvents pnInve As nTSPanel
    Public WithEvents cmdSxInve As nTSButton
    Public WithEvents cmdIndinve As nTSButton
    Public WithEvents cmdGiuInve As nTSButton
    Public WithEvents cmdSuInve As nTSButton
    Public WithEvents cmdDxInve As nTSButton
    Public WithEvents cmdIndinfo As nTSButton
    Public WithEvents cmdEsistenza As nTSButton
    Public WithEvents cmdBarcode As nTSButton
    Public WithEvents cmdEsisubic As nTSButton
#End Region
End Class
