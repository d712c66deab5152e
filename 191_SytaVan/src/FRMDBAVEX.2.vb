' Declares the form's controls as public WithEvents fields: a top panel, grid columns, a checkbox,
' numeric text boxes, labels and a timer. The class is partial and inherits FRM__CHIL, so these
' declarations only add fields to it. Each field stays Nothing until an object is assigned to it.
' Being WithEvents, any method of the class can receive a field's events through a Handles clause.
' When a new object is assigned to a field, Visual Basic moves those handlers from the old object
' to the new one.
Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL

#Region " Dichiarazioni "
	'--------------------------------------------------------------------
	Public WithEvents pnTop As NTSPanel

    ' Definizione delle colonne
    Public WithEvents lce_progr As NTSGridColumn
    ''' <summary>
    ''' These column fields are all declared the same way, so a column added here can be handled by
    ''' the same Handles-clause pattern as the existing ones.
    ''' </summary>
    Public WithEvents lce_tipork As NTSGridColumn
    Public WithEvents lce_anno As NTSGridColumn
    Public WithEvents lce_serie As NTSGridColumn
    Public WithEvents lce_numdoc As NTSGridColumn
    Public WithEvents lce_riga As NTSGridColumn
    Public WithEvents lce_rigaa As NTSGridColumn
    Public WithEvents lce_barcode As NTSGridColumn
    Public WithEvents lce_ortipo As NTSGridColumn
    Public WithEvents lce_oranno As NTSGridColumn
    Public WithEvents lce_orserie As NTSGridColumn
    Public WithEvents lce_ornum As NTSGridColumn
    Public WithEvents lce_orriga As NTSGridColumn
    Public WithEvents lce_orfase As NTSGridColumn
    Public WithEvents lce_codart As NTSGridColumn
    Public WithEvents lce_desart As NTSGridColumn
    Public WithEvents lce_codlavo As NTSGridColumn
    Public WithEvents lce_deslavo As NTSGridColumn
    Public WithEvents lce_flattrezz As NTSGridColumn
    Public WithEvents lce_ump As NTSGridColumn
    Public WithEvents lce_qtaresi As NTSGridColumn
    Public WithEvents lce_start As NTSGridColumn
    Public WithEvents lce_stop As NTSGridColumn
    Public WithEvents lce_tempese As NTSGridColumn
    Public WithEvents lce_tempesees As NTSGridColumn
    Public WithEvents lce_qtaesdav As NTSGridColumn
    Public WithEvents lce_qtascart As NTSGridColumn
    Public WithEvents lce_flevas As NTSGridColumn
    Public WithEvents lce_stato As NTSGridColumn
    Public WithEvents lce_qtavers As NTSGridColumn
    Public WithEvents lce_tempvers As NTSGridColumn
    ''' <summary>
    ''' This column uses the xx_ prefix rather than lce_, although its type and declaration match
    ''' the columns around it.
    ''' </summary>
    Public WithEvents xx_tempvers As NTSGridColumn
    Public WithEvents lce_commeca As NTSGridColumn
    Public WithEvents lce_descomm As NTSGridColumn
    Public WithEvents lce_subcommeca As NTSGridColumn
    Public WithEvents lce_dessubc As NTSGridColumn
    Public WithEvents lce_codcent As NTSGridColumn
    Public WithEvents lce_descent As NTSGridColumn
    Public WithEvents lce_codcope As NTSGridColumn
    Public WithEvents lce_descope As NTSGridColumn
    Public WithEvents lce_note As NTSGridColumn
    Public WithEvents lce_flfinale As NTSGridColumn
    Public WithEvents lce_unlav As NTSGridColumn
    Public WithEvents lce_qtaes As NTSGridColumn

    ''' <summary>
    ''' Unlike the grid columns, these control types are qualified with SytaVan.
    ''' </summary>
    Public WithEvents ckSupporto As SytaVan.NTSCheckBox
    Public WithEvents edQtaTotale As SytaVan.NTSTextBoxNum
	''' <summary>
	''' A handler for the timer's tick or elapsed event only runs once an instance has been assigned
	''' to this field.
	''' </summary>
	Public WithEvents tmTimer As Timer

	'--------------------------------------------------------------------
    ' Dichiarazioni
    Public WithEvents lbXx_CodcopeSupp As SytaVan.NTSLabel
    ''' <summary>
    ''' The support operation code is entered in a numeric box, not a string box like edIdRiga, so
    ''' it is read as a number.
    ''' </summary>
    Public WithEvents edCodcopeSupp As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodcopeSupp As SytaVan.NTSLabel
    ''' <summary>
    ''' Like xx_tempvers, this label uses the Xx_ prefix.
    ''' </summary>
    Public WithEvents lbXx_Centro As SytaVan.NTSLabel
#End Region

End Class
