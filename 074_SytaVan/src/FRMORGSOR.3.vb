' Declares the FRMORGSOR form's toolbar and menu items, its row grid, the grid's view and the
' view's columns as public WithEvents fields. WithEvents lets methods of the class handle their
' events through Handles clauses. Each field holds Nothing until it is assigned, so any code that
' uses one earlier gets a NullReferenceException. The columns fall into three groups by prefix:
' xx_, ec_ and xxo_.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports BaseEnum
Imports System.ComponentModel
Imports DevExpress.Utils
Imports BusinessLogic

Partial Public Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

#Region "Componenti Designer"

#Region "Menu e toolbar"


    ''' <summary>
    ''' These are toolbar buttons, submenus and menu items of the SytaVan bar types. Because they
    ''' are Public, code outside the class can reach them as well as the form's own handlers.
    ''' </summary>
    Public WithEvents tlbStampaWord As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaPdf As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNuovoOrdineDaPrec As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaEtichetteRiga As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaEtichetteFinale As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDatiContabiliSintetici As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMnuFile As SytaVan.NTSBarSubItem
    Public WithEvents tlbNoteRiga As NTSBarMenuItem

#End Region

#Region "Griglia Righe"
    ''' <summary>
    ''' grRighe is the grid control and grvRighe the grid view. Both are WithEvents, so the form can
    ''' handle events on either one.
    ''' </summary>
    Public WithEvents grRighe As SytaVan.NTSGrid

    Public WithEvents grvRighe As SytaVan.NTSGridView

    ''' <summary>
    ''' xx_sel is the only column with the xx_ prefix, and it is declared apart from the ec_ and
    ''' xxo_ groups.
    ''' </summary>
    Public WithEvents xx_sel As SytaVan.NTSGridColumn


    ''' <summary>
    ''' Several ec_ columns, such as ec_magaz, ec_controp, ec_codiva, ec_codcfam and ec_commeca, are
    ''' each followed directly by an xxo_ column with the same suffix.
    ''' </summary>
    Public WithEvents ec_riga As SytaVan.NTSGridColumn
    Public WithEvents ec_matric As SytaVan.NTSGridColumn
    Public WithEvents ec_codart As SytaVan.NTSGridColumn
    Public WithEvents ec_descr As SytaVan.NTSGridColumn
    Public WithEvents ec_desint As SytaVan.NTSGridColumn
    Public WithEvents ec_unmis As SytaVan.NTSGridColumn
    Public WithEvents ec_colli As SytaVan.NTSGridColumn
    Public WithEvents ec_colpre As SytaVan.NTSGridColumn
    Public WithEvents ec_coleva As SytaVan.NTSGridColumn
    Public WithEvents ec_ump As SytaVan.NTSGridColumn
    Public WithEvents ec_quant As SytaVan.NTSGridColumn
    ''' <summary>
    ''' xxo_qtadaass and xxo_flevasass have no ec_ column with the same suffix. They are declared
    ''' between ec_quant and ec_quapre.
    ''' </summary>
    Public WithEvents xxo_qtadaass As SytaVan.NTSGridColumn
    Public WithEvents xxo_flevasass As SytaVan.NTSGridColumn
    Public WithEvents ec_quapre As SytaVan.NTSGridColumn
    Public WithEvents ec_quaeva As SytaVan.NTSGridColumn
    Public WithEvents ec_flevapre As SytaVan.NTSGridColumn
    Public WithEvents ec_flevas As SytaVan.NTSGridColumn
    Public WithEvents ec_preziva As SytaVan.NTSGridColumn
    Public WithEvents ec_prezvalc As SytaVan.NTSGridColumn
    Public WithEvents ec_prezzo As SytaVan.NTSGridColumn
    Public WithEvents ec_scont1 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont2 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont3 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont4 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont5 As SytaVan.NTSGridColumn
    Public WithEvents ec_scont6 As SytaVan.NTSGridColumn
    Public WithEvents ec_magaz As SytaVan.NTSGridColumn
    Public WithEvents xxo_magaz As SytaVan.NTSGridColumn
    Public WithEvents ec_datcons As SytaVan.NTSGridColumn
    Public WithEvents ec_confermato As SytaVan.NTSGridColumn
    Public WithEvents ec_rilasciato As SytaVan.NTSGridColumn
    Public WithEvents ec_aperto As SytaVan.NTSGridColumn
    Public WithEvents ec_ricimp As SytaVan.NTSGridColumn
    Public WithEvents ec_provv As SytaVan.NTSGridColumn
    Public WithEvents ec_vprovv As SytaVan.NTSGridColumn
    Public WithEvents ec_provv2 As SytaVan.NTSGridColumn
    Public WithEvents ec_vprovv2 As SytaVan.NTSGridColumn
    Public WithEvents ec_controp As SytaVan.NTSGridColumn
    Public WithEvents xxo_controp As SytaVan.NTSGridColumn
    Public WithEvents ec_codiva As SytaVan.NTSGridColumn
    Public WithEvents xxo_codiva As SytaVan.NTSGridColumn
    Public WithEvents ec_stasino As SytaVan.NTSGridColumn
    Public WithEvents ec_codcfam As SytaVan.NTSGridColumn
    Public WithEvents xxo_codcfam As SytaVan.NTSGridColumn
    Public WithEvents ec_commeca As SytaVan.NTSGridColumn
    Public WithEvents xxo_commeca As SytaVan.NTSGridColumn
    ''' <summary>
    ''' ec_subcommeca ends the list. Unlike ec_commeca, it has no xxo_ column after it.
    ''' </summary>
    Public WithEvents ec_subcommeca As SytaVan.NTSGridColumn

#End Region

#End Region


End Class
