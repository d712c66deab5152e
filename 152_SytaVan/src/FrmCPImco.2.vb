' Declares the FRMCPIMCO form's toolbar items, bar dock areas, panels, labels, button and group
' box as public WithEvents fields, so any part of this partial class can bind handlers to them
' with Handles clauses.
#Region " Imports "

Imports BenekUtility
Imports BeneConstKey

Imports BeneUtility.funzioni
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports BennysCommon

#End Region

Partial Public Class FRMCPIMCO
    Inherits SytaVan.FRM__CHIL

#Region " Controls Definition "

    ''' <summary>
    ''' WithEvents re-attaches every Handles-bound handler whenever a new item is assigned to one of
    ''' these fields, and detaches it from the item being replaced.
    ''' </summary>
    Public WithEvents tlbNuovaDomanda As SytaVan.NTSBarMenuItem
    Public WithEvents tlbCancellaRisposte As SytaVan.NTSBarMenuItem
    Public WithEvents tlbListini As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDescrizioni As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' These four dock controls are the areas along the top, bottom, left and right edges where
    ''' XtraBars places the form's bars.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Being Public, these panels and the controls below can be read or replaced by code outside
    ''' the form.
    ''' </summary>
    Public WithEvents pnLeft As SytaVan.NTSPanel
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents pnLeftFill As SytaVan.NTSPanel
    Public WithEvents lbConfiguratore As SytaVan.NTSLabel
    Public WithEvents cmdDati As SytaVan.NTSButton
    Public WithEvents lbDescrizione As SytaVan.NTSLabel
    Public WithEvents lbCodice As SytaVan.NTSLabel
    Public WithEvents lbRidotta As SytaVan.NTSLabel
    Public WithEvents fmProp As SytaVan.NTSGroupBox

#End Region

End Class
