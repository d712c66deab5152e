' Declares, as one part of the partial form class FRMORGSOR derived from SytaVan.FRM__CHIL, the
' form's labels, numeric, date and string text boxes, panels, tab pages and group boxes as fields.
' No logic is defined here. The fields are only declared, so other parts of the class must create
' and place these controls before any code reads or writes them. Declaring the base class here as
' well means any other part that repeats an Inherits clause must name the same base type, or the
' class will not compile.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.General

Partial Public Class FRMORGSOR
	Inherits SytaVan.FRM__CHIL


#Region "Controls Declaration"
	
    ''' <summary>
    ''' Every field is Public WithEvents, so any part of this partial class can attach handlers to
    ''' these controls with Handles clauses. Being Public, other code can also reach them directly,
    ''' and if one is reassigned, the Handles bindings move to the new instance. Most names come in
    ''' pairs that differ only by a trailing v, each followed by one label, for example edTotale
    ''' with lbTotale and edResiduov beside edResiduo under lbRimanenza; renaming a field also means
    ''' renaming it in every Handles clause that refers to it.
    ''' </summary>
    Public WithEvents edTotale As SytaVan.NTSTextBoxNum
    Public WithEvents lbTotale As SytaVan.NTSLabel
    Public WithEvents edResiduov As SytaVan.NTSTextBoxNum
    Public WithEvents edResiduo As SytaVan.NTSTextBoxNum
    Public WithEvents lbRimanenza As SytaVan.NTSLabel
    Public WithEvents edEt_abbuonov As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_abbuono As SytaVan.NTSTextBoxNum
    Public WithEvents lbAbbuono As SytaVan.NTSLabel
    Public WithEvents edEt_pagatov As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_pagato As SytaVan.NTSTextBoxNum
    Public WithEvents lbIncassato As SytaVan.NTSLabel
    Public WithEvents edEt_totomagv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totomag As SytaVan.NTSTextBoxNum
    Public WithEvents lbOmaggi As SytaVan.NTSLabel
    Public WithEvents edEt_totdocv As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_totdoc As SytaVan.NTSTextBoxNum
    Public WithEvents lbDocumento As SytaVan.NTSLabel
    Public WithEvents edTotIvav As SytaVan.NTSTextBoxNum
    Public WithEvents edTotIva As SytaVan.NTSTextBoxNum
    Public WithEvents lbImposta As SytaVan.NTSLabel
    Public WithEvents edTotImponibv As SytaVan.NTSTextBoxNum
    Public WithEvents edTotImponib As SytaVan.NTSTextBoxNum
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
    ''' <summary>
    ''' These two labels sit between the edEt_speaccv and edEt_speacc pair in the declaration order.
    ''' Declaration order here does not fix their layout or tab order, which are set wherever the
    ''' controls are created.
    ''' </summary>
    Public WithEvents lbValuta As SytaVan.NTSLabel
    Public WithEvents lbEur As SytaVan.NTSLabel
    Public WithEvents edEt_speacc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTrasporto As SytaVan.NTSLabel
    ''' <summary>
    ''' TabPage2, TabPage1 and the panels are container controls, so the fields declared after each
    ''' one are not placed inside it by being listed here; that nesting is set where the controls
    ''' are created.
    ''' </summary>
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
    Public WithEvents edEt_cambio As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_valuta As SytaVan.NTSLabel
    Public WithEvents edEt_valuta As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_valuta As SytaVan.NTSLabel
    Public WithEvents lbXx_codpaga As SytaVan.NTSLabel
    Public WithEvents edEt_scont2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_scont1 As SytaVan.NTSTextBoxNum
    ''' <summary>
    ''' edEt_datapag is the only field declared as NTSTextBoxData, whereas the fields around it use
    ''' the numeric text box type.
    ''' </summary>
    Public WithEvents edEt_datapag As SytaVan.NTSTextBoxData
    Public WithEvents edEt_scopag As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codpaga As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_listino As SytaVan.NTSTextBoxNum
    Public WithEvents fmCa As SytaVan.NTSGroupBox
    ''' <summary>
    ''' edEt_subcommeca is one of three fields declared as NTSTextBoxStr, along with edEt_banc2 and
    ''' edEt_banc1 at the end; the other text boxes use the numeric or date types.
    ''' </summary>
    Public WithEvents edEt_subcommeca As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_commeca As SytaVan.NTSLabel
    Public WithEvents lbXx_codcena As SytaVan.NTSLabel
    Public WithEvents edEt_codcena As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_commeca As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codcena As SytaVan.NTSLabel
    Public WithEvents lbEt_commeca As SytaVan.NTSLabel
    Public WithEvents lbScontiTesta As SytaVan.NTSLabel
    ''' <summary>
    ''' fmBanca, like fmCa above, is a group box declared just before its related labels and text
    ''' boxes, which ends the list of declared controls.
    ''' </summary>
    Public WithEvents fmBanca As SytaVan.NTSGroupBox
    Public WithEvents lbXx_codbanc As SytaVan.NTSLabel
    Public WithEvents edEt_codbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codbanc As SytaVan.NTSLabel
    Public WithEvents edEt_banc2 As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_banc1 As SytaVan.NTSTextBoxStr


#End Region
End Class
