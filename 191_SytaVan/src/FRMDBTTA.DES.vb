' Declares the grid columns, panels, group boxes, labels and buttons of FRMDBTTA1 as public
' WithEvents fields, so Handles clauses in the class bind to their events.
Imports SytaVan.CLLIB__STD
Imports System.Data.SqlClient
Imports SytaVan.CLDP
Imports SytaVan.CLAS__SQL

Partial Public Class FRMDBTTA1
    Inherits FRM__CHIL

    Public WithEvents at_idproj As SytaVan.NTSGridColumn
    Public WithEvents xx_idproj As SytaVan.NTSGridColumn
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents fmTipo As SytaVan.NTSGroupBox
    Public WithEvents fmOrdine As SytaVan.NTSGroupBox
    ''' <summary>
    ''' Labels come in ini/fin name pairs except lbAnno and lbCodartini, which have no fin partner.
    ''' </summary>
    Public WithEvents lbNumordfin As SytaVan.NTSLabel
    Public WithEvents lbNumordini As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbDatconsfin As SytaVan.NTSLabel
    Public WithEvents lbFasefin As SytaVan.NTSLabel
    Public WithEvents lbCodlavofin As SytaVan.NTSLabel
    Public WithEvents lbCodcentfin As SytaVan.NTSLabel
    Public WithEvents lbCodartini As SytaVan.NTSLabel
    Public WithEvents lbDatconsini As SytaVan.NTSLabel
    Public WithEvents lbFaseini As SytaVan.NTSLabel
    Public WithEvents lbCodlavoini As SytaVan.NTSLabel
    ''' <summary>
    ''' Assigning a new button to a WithEvents field moves its Handles handlers to that button.
    ''' </summary>
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmdContinue As SytaVan.NTSButton
    Public WithEvents lbCodcentini As SytaVan.NTSLabel

End Class
