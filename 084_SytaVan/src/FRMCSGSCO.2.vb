' Declares the controls of a child form as one part of the partial class FRMCSGSCO. The controls
' are input fields, labels, two buttons and a grid with one column object per field. Every field
' is Public and WithEvents, so other code can reach each control, and methods in any part of the
' class can handle its events through Handles clauses. Handlers attach only once a control is
' assigned to the field, and assigning a new control moves them to it.
Imports SytaVan.CLN__STD
Imports SytaVan.Global
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Labels starting with lb mostly pair by name with an ed, ck or cb control, as lbNnr_codpaga
    ''' does with edNnr_codpaga. Several edit controls share their suffix with a grid column below,
    ''' as edNnr_canonefat does with nnr_canonefat.
    ''' </summary>
    Public WithEvents edNnr_canonefat As NTSTextBoxNum
    Public WithEvents ckNnr_fatturato As NTSCheckBox
    Public WithEvents lbNnr_dtfcultf As NTSLabel
    Public WithEvents edNnr_dtfcultf As NTSTextBoxData
    Public WithEvents lbNnr_descanf As NTSLabel
    Public WithEvents edNnr_descanf As NTSMemoBox
    Public WithEvents lbNnr_periodfc As NTSLabel
    Public WithEvents cbNnr_periodfc As NTSComboBox
    Public WithEvents lbXx_codpaga As NTSLabel
    Public WithEvents lbNnr_codpaga As NTSLabel
    Public WithEvents edNnr_codpaga As NTSTextBoxNum
    Public WithEvents edNnr_pathfile As NTSTextBoxStr
    Public WithEvents lbNnr_pathfile As NTSLabel
    Public WithEvents lbNnr_note As NTSLabel
    Public WithEvents edNnr_note As NTSMemoBox
    ''' <summary>
    ''' These two are the only buttons declared here, so any command handling in this part of the
    ''' form goes through their events.
    ''' </summary>
    Public WithEvents cmdNuovoFile As NTSButton
    Public WithEvents cmdApriFile As NTSButton
    ''' <summary>
    ''' edXx_abi and edXx_cab are typed as NTSLabel despite their ed prefix, so they display text
    ''' rather than accept input.
    ''' </summary>
    Public WithEvents edXx_abi As NTSLabel
    Public WithEvents lbNnc_vprovv2 As NTSLabel
    Public WithEvents lbNnc_vprovv As NTSLabel
    Public WithEvents edNnc_note As NTSMemoBox
    Public WithEvents edNnc_vprovv2 As NTSTextBoxNum
    Public WithEvents edNnc_vprovv As NTSTextBoxNum
    Public WithEvents edXx_cab As NTSLabel
    Public WithEvents lbNnc_note As NTSLabel
    ' Griglia righe canoni
    Public WithEvents grRighe As NTSGrid
    ''' <summary>
    ''' grvRighe has its own field, so its events and columns can be handled without going through
    ''' grRighe.
    ''' </summary>
    Public WithEvents grvRighe As NTSGridView
    Public WithEvents GridColumn10 As NTSGridColumn
    Public WithEvents GridColumn11 As NTSGridColumn
    Public WithEvents GridColumn12 As NTSGridColumn
    ''' <summary>
    ''' Unlike GridColumn10 to GridColumn12, these columns are named after data fields.
    ''' </summary>
    Public WithEvents codditt As NTSGridColumn
    Public WithEvents nnr_numcontr As NTSGridColumn
    Public WithEvents nnr_riga As NTSGridColumn
    Public WithEvents nnr_codart As NTSGridColumn
    ''' <summary>
    ''' Several nnr_ columns have an xx_ partner with the same suffix, such as nnr_codart with
    ''' xx_codart and nnr_codiva with xx_codiva.
    ''' </summary>
    Public WithEvents xx_codart As NTSGridColumn
    Public WithEvents nnr_matric As NTSGridColumn
    Public WithEvents nnr_descanf As NTSGridColumn
    Public WithEvents nnr_cartcanas As NTSGridColumn
    Public WithEvents xx_cartcanas As NTSGridColumn
    Public WithEvents nnr_quant As NTSGridColumn
    Public WithEvents nnr_prezzoun As NTSGridColumn
    Public WithEvents nnr_scont1 As NTSGridColumn
    Public WithEvents nnr_scont2 As NTSGridColumn
    Public WithEvents nnr_scont3 As NTSGridColumn
    Public WithEvents nnr_scont4 As NTSGridColumn
    Public WithEvents nnr_scont6 As NTSGridColumn
    Public WithEvents nnr_canonean As NTSGridColumn
    Public WithEvents nnr_canone As NTSGridColumn
    Public WithEvents nnr_canonef As NTSGridColumn
    Public WithEvents nnr_datiniz As NTSGridColumn
    Public WithEvents nnr_datdisd As NTSGridColumn
    Public WithEvents nnr_fatturato As NTSGridColumn
    Public WithEvents nnr_canonefat As NTSGridColumn
    Public WithEvents nnr_codiva As NTSGridColumn
    Public WithEvents xx_codiva As NTSGridColumn
    Public WithEvents nnr_controp As NTSGridColumn
    Public WithEvents xx_controp As NTSGridColumn
    Public WithEvents nnr_contocontr As NTSGridColumn
    Public WithEvents xx_contocontr As NTSGridColumn
    Public WithEvents nnr_provv As NTSGridColumn
    Public WithEvents nnr_provv2 As NTSGridColumn
    Public WithEvents nnr_vprovv As NTSGridColumn
    Public WithEvents nnr_vprovv2 As NTSGridColumn
    Public WithEvents nnr_note As NTSGridColumn
    Public WithEvents nnr_ultagg As NTSGridColumn
    Public WithEvents nnr_opnome As NTSGridColumn
    Public WithEvents nnr_tiporiga As NTSGridColumn
    Public WithEvents nnr_rinnid As NTSGridColumn
    Public WithEvents nnr_rigapadre As NTSGridColumn
    ''' <summary>
    ''' These columns come in three numbered sets: nnr_contsc, nnr_przcont1 and nnr_przcont2, each
    ''' with suffix 1, 2 and 3.
    ''' </summary>
    Public WithEvents nnr_contsc1 As NTSGridColumn
    Public WithEvents nnr_przcont1_1 As NTSGridColumn
    Public WithEvents nnr_przcont2_1 As NTSGridColumn
    Public WithEvents nnr_contsc2 As NTSGridColumn
    Public WithEvents nnr_przcont1_2 As NTSGridColumn
    Public WithEvents nnr_przcont2_2 As NTSGridColumn
    Public WithEvents nnr_contsc3 As NTSGridColumn
    Public WithEvents nnr_przcont1_3 As NTSGridColumn
    Public WithEvents nnr_przcont2_3 As NTSGridColumn

End Class
