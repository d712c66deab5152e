' Declares, as one part of the partial form class FRMVEBOLL_T, the toolbar items and the row grid
' with its columns as public WithEvents fields. Nothing here creates or sets them up, so each
' field stays Nothing until it is assigned. Because the fields are WithEvents, any method with a
' Handles clause that names one of them is bound to the instance the field holds at that moment.
' Assigning a new instance to a field moves those bindings to the new instance.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CONS
Imports SytaVan.CLN__LANGs
Imports SytaVan.TD0200
Imports SytaVan.VE0210
Imports SytaVan.XX0010
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports SytaVan.PR0200

Partial Public Class FRMVEBOLL_T : Inherits FRM__CHIL

#Region " Component Designer generated code "

    ''' <summary>
    ''' Toolbar entries are kept in separate fields by kind: buttons are NTSBarButtonItem, menu
    ''' entries are NTSBarMenuItem, and submenus are NTSBarSubItem. Code that handles these fields
    ''' must use the matching type.
    ''' </summary>
    Public WithEvents tlbDatiContabiliSintetici As NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents tlbNuovoDocDaPrec As NTSBarButtonItem
    Public WithEvents tlbStampaEtichetteRiga As NTSBarButtonItem
    Public WithEvents tlbStampaEtichetteFinale As NTSBarMenuItem
    ''' <summary>
    ''' tlbMnuFile is the only NTSBarSubItem declared here. It is the one field in this region that
    ''' can act as a parent for other bar items.
    ''' </summary>
    Public WithEvents tlbMnuFile As NTSBarSubItem
    Public WithEvents tlbNoteRiga As NTSBarMenuItem

#End Region

#Region " ARTICOLI "

    ''' <summary>
    ''' grRighe is the grid control and grvRighe is its view. The column fields below are typed
    ''' NTSGridColumn, which suggests they belong to a grid view such as grvRighe.
    ''' </summary>
    Public WithEvents grRighe As NTSGrid
    Public WithEvents grvRighe As NTSGridView

    Public WithEvents ec_riga As NTSGridColumn
    Public WithEvents ec_matric As NTSGridColumn
    Public WithEvents ec_codart As NTSGridColumn
    Public WithEvents ec_descr As NTSGridColumn
    Public WithEvents ec_desint As NTSGridColumn
    Public WithEvents ec_unmis As NTSGridColumn
    Public WithEvents ec_colli As NTSGridColumn
    Public WithEvents ec_ump As NTSGridColumn
    Public WithEvents ec_quant As NTSGridColumn
    Public WithEvents ec_preziva As NTSGridColumn
    Public WithEvents ec_prezvalc As NTSGridColumn
    Public WithEvents ec_prezzo As NTSGridColumn
    Public WithEvents ec_scont1 As NTSGridColumn
    Public WithEvents ec_scont2 As NTSGridColumn
    Public WithEvents ec_scont3 As NTSGridColumn
    Public WithEvents ec_scont4 As NTSGridColumn
    Public WithEvents ec_scont5 As NTSGridColumn
    Public WithEvents ec_scont6 As NTSGridColumn
    Public WithEvents ec_magaz As NTSGridColumn
    ''' <summary>
    ''' Several xxo_ columns come directly after an ec_ column with a similar name, as with magaz,
    ''' controp, codiva and fase. Other xxo_ columns, such as xxo_lottox and xxo_codarfo, have no
    ''' such neighbour.
    ''' </summary>
    Public WithEvents xxo_magaz As NTSGridColumn
    Public WithEvents ec_ricimp As NTSGridColumn
    Public WithEvents ec_provv As NTSGridColumn
    Public WithEvents ec_vprovv As NTSGridColumn
    Public WithEvents ec_provv2 As NTSGridColumn
    Public WithEvents ec_vprovv2 As NTSGridColumn
    Public WithEvents ec_controp As NTSGridColumn
    Public WithEvents xxo_controp As NTSGridColumn
    Public WithEvents ec_codiva As NTSGridColumn
    Public WithEvents xxo_codiva As NTSGridColumn
    Public WithEvents ec_stasino As NTSGridColumn
    Public WithEvents ec_codcfam As NTSGridColumn
    Public WithEvents xxo_codcfam As NTSGridColumn
    Public WithEvents ec_commeca As NTSGridColumn
    Public WithEvents xxo_commeca As NTSGridColumn
    Public WithEvents ec_subcommeca As NTSGridColumn
    Public WithEvents xxo_lottox As NTSGridColumn
    Public WithEvents ec_codcena As NTSGridColumn
    Public WithEvents xxo_codcena As NTSGridColumn
    Public WithEvents ec_note As NTSGridColumn
    Public WithEvents ec_magaz2 As NTSGridColumn
    Public WithEvents xxo_magaz2 As NTSGridColumn
    Public WithEvents ec_valore As NTSGridColumn
    Public WithEvents ec_contocontr As NTSGridColumn
    Public WithEvents xxo_contocon As NTSGridColumn
    Public WithEvents ec_codclie As NTSGridColumn
    Public WithEvents xxo_codclie As NTSGridColumn
    Public WithEvents ec_misura1 As NTSGridColumn
    Public WithEvents ec_misura2 As NTSGridColumn
    Public WithEvents ec_misura3 As NTSGridColumn
    Public WithEvents xxo_codarfo As NTSGridColumn
    Public WithEvents ec_perqta As NTSGridColumn
    Public WithEvents ec_flkit As NTSGridColumn
    Public WithEvents ec_ktriga As NTSGridColumn
    Public WithEvents ec_umprz As NTSGridColumn
    Public WithEvents ec_fase As NTSGridColumn
    Public WithEvents xxo_fase As NTSGridColumn
    Public WithEvents ec_pmtaskid As NTSGridColumn
    Public WithEvents xxo_pmtaskid As NTSGridColumn
    ''' <summary>
    ''' xxo_pmqtares is the last column field, after the pmtaskid pair. It closes the region's list
    ''' of grid columns.
    ''' </summary>
    Public WithEvents xxo_pmqtares As NTSGridColumn

#End Region

End Class
