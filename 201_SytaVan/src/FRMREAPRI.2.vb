' Declares the controls of a form derived from FRM__CHIL: numeric and date text boxes, two check
' boxes, an exit button, labels, and a grid with its view and columns. Every field is WithEvents,
' so any method of the class with a Handles clause naming a field receives that control's events.
' Assigning a new instance to a field moves those handlers to the new control.
Partial Public Class FRMREAPRI
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents edDaData As NTSTextBoxData
    ''' <summary>
    ''' The grid and its view are separate fields, and each column below is its own NTSGridColumn
    ''' field.
    ''' </summary>
    Public WithEvents grZoom As NTSGrid
    Public WithEvents grvZoom As NTSGridView
    Public WithEvents et_conto As NTSGridColumn
    Public WithEvents xx_conto As NTSGridColumn
    Public WithEvents et_datcom As NTSGridColumn
    Public WithEvents et_opnome As NTSGridColumn
    Public WithEvents et_codrepc As NTSGridColumn
    Public WithEvents et_anno As NTSGridColumn
    Public WithEvents et_serie As NTSGridColumn
    Public WithEvents et_numcom As NTSGridColumn
    Public WithEvents et_tipork As NTSGridColumn
    Public WithEvents xx_codrepc As NTSGridColumn
    Public WithEvents ckQuestoPc As NTSCheckBox
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents ckOperatCorr As NTSCheckBox
    Public WithEvents et_totdoc As NTSGridColumn
    Public WithEvents et_tipobf As NTSGridColumn
    Public WithEvents xx_tipobf As NTSGridColumn
    Public WithEvents edNumSco As NTSTextBoxNum
    Public WithEvents lbNumSco As NTSLabel
    Public WithEvents et_datsco As NTSGridColumn
    Public WithEvents et_orasco As NTSGridColumn
    Public WithEvents et_numsco As NTSGridColumn
    Public WithEvents et_flevas As NTSGridColumn
    Public WithEvents xx_andescr As NTSGridColumn
    Public WithEvents et_andescr1 As NTSGridColumn
    Public WithEvents et_andescr2 As NTSGridColumn
End Class
