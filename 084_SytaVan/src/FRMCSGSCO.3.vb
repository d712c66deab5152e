' Declares the public WithEvents fields of the partial form class FRMCSGSCO, which inherits
' FRM__CHIL: grid columns, a panel, and toolbar button and menu items. Because the fields are
' WithEvents, methods of the class can bind to these controls' events through Handles clauses.
' Each field is Nothing until an instance is assigned to it.
Imports BenetechNet
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPBASE
Imports SytaVan.CLS__ENUM
Imports SytaVan.CLS__LBLAZ
Imports SytaVan.CLS_CSEXPR
Imports SytaVan.CLS_CSGSCO
Imports SytaVan.CLS_PRGAZ
Imports SytaVan.MSK__IMPSTP
Imports SytaVan.MSK_CSPREV
Imports System.Exception
Imports SytaVan.CLS_DIZLIN
Imports SytaVan.CLS__MEMO
Imports SytaVan.LIB_ISG_OBJS
Imports SytaVan.CLS_USERPRJ
Imports SytaVan.LIB_VARIE
Partial Public Class FRMCSGSCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Grid columns of type NTSGridColumn. Assigning a new column to one of these fields detaches
    ''' any Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Public WithEvents nnr_contsc4 As SytaVan.NTSGridColumn
    Public WithEvents nnr_przcont1_4 As SytaVan.NTSGridColumn
    Public WithEvents nnr_scont5 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn151 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn152 As SytaVan.NTSGridColumn
    Public WithEvents nnr_przcont2_4 As SytaVan.NTSGridColumn
    Public WithEvents nnr_vriscat As SytaVan.NTSGridColumn
    ''' <summary>
    ''' This is the only panel declared here.
    ''' </summary>
    Public WithEvents pnDateTestata As SytaVan.NTSPanel
    ''' <summary>
    ''' Toolbar entries of type NTSBarButtonItem.
    ''' </summary>
    Public WithEvents tlbRecordNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' Toolbar entries of type NTSBarMenuItem, as opposed to the button items above.
    ''' </summary>
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarMenuItem
    Public WithEvents tlbOggettiAssociati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSostituisciContratto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSostituisciIVA As SytaVan.NTSBarMenuItem
    Public WithEvents tlbVisualizzaElencoDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNoteRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSelezionaMatricole As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' This field is a button item, not a menu item like the entries just before it.
    ''' </summary>
    Public WithEvents tlbWord As SytaVan.NTSBarButtonItem

End Class
