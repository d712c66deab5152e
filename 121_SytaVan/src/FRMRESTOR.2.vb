' Declares part of a form class derived from FRM__CHIL: the event-bound fields for its grid
' columns, buttons, labels, text, numeric and combo inputs and a panel, plus six read-only integer
' properties. Option Strict On forbids implicit narrowing conversions and late binding here, so
' the Integer properties and typed control fields are checked at compile time.
#Region "Options"

Option Explicit On
Option Strict On

#End Region

#Region "Imports"

Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD

#End Region

Partial Public Class FRMRESTOR
	Inherits SytaVan.FRM__CHIL

#Region " Controls "

	''' <summary>
	''' WithEvents lets methods use Handles clauses on these fields. Assigning a new control to a
	''' field moves those handlers to the new control and detaches them from the old one.
	''' </summary>
	Public WithEvents tm_codrepc As NTSGridColumn
	Public WithEvents xx_desrepc As NTSGridColumn
	Public WithEvents xx_sel As NTSGridColumn
	Public WithEvents cmdImporta As SytaVan.NTSButton
	Public WithEvents lbDesNegozio As SytaVan.NTSLabel
	Public WithEvents edNegozio As SytaVan.NTSTextBoxNum
	Public WithEvents lbNegozio As SytaVan.NTSLabel
	Public WithEvents mm_preziva As NTSGridColumn
	Public WithEvents tm_coddest As NTSGridColumn
	Public WithEvents xx_coddest As NTSGridColumn
	Public WithEvents cmdStampa As SytaVan.NTSButton
	Public WithEvents cmdStampaVideo As SytaVan.NTSButton
	''' <summary>
	''' The document inputs use different control types: series and barcode are string text boxes,
	''' while number and year are numeric text boxes.
	''' </summary>
	Public WithEvents cbTipoDoc As SytaVan.NTSComboBox
	Public WithEvents lbBarcodeDoc As SytaVan.NTSLabel
	Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
	Public WithEvents edNumDoc As SytaVan.NTSTextBoxNum
	Public WithEvents edAnnoDoc As SytaVan.NTSTextBoxNum
	Public WithEvents lbNumDoc As SytaVan.NTSLabel
	Public WithEvents lbSerieDoc As SytaVan.NTSLabel
	Public WithEvents lbAnnoDoc As SytaVan.NTSLabel
	Public WithEvents edBarcodeDoc As SytaVan.NTSTextBoxStr
	Public WithEvents lbTipoDoc As SytaVan.NTSLabel
	Public WithEvents tm_conto As NTSGridColumn
	Public WithEvents xx_conto As NTSGridColumn
	Public WithEvents xx_taglia As NTSGridColumn
#End Region

#Region "Components"

	''' <summary>
	''' Each of these six properties has only a Get, which returns its matching _P member unchanged,
	''' so callers can read these values but never assign them through the property.
	''' </summary>
	ReadOnly Property Moduli() As Integer
		Get
			Return Moduli_P
		End Get
	End Property

	ReadOnly Property ModuliExt() As Integer
		Get
			Return ModuliExt_P
		End Get
	End Property

	ReadOnly Property ModuliSup() As Integer
		Get
			Return ModuliSup_P
		End Get
	End Property

	ReadOnly Property ModuliSupExt() As Integer
		Get
			Return ModuliSupExt_P
		End Get
	End Property

	ReadOnly Property ModuliPtn() As Integer
		Get
			Return ModuliPtn_P
		End Get
	End Property

	ReadOnly Property ModuliPtnExt() As Integer
		Get
			Return ModuliPtnExt_P
		End Get
	End Property

	''' <summary>
	''' pnAll is also declared WithEvents, so any Handles pnAll handler follows whatever panel is
	''' assigned to this field.
	''' </summary>
	Public WithEvents pnAll As SytaVan.NTSPanel

#End Region

End Class
