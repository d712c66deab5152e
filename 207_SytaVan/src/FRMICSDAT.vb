Option Strict Off
Option Explicit On

Imports BEICSDAT
Imports BEBasn

Partial Public Class FRMICSDAT
    Inherits SytaVan.FRM__CHIL

#Region " Moduli "

    ''' <summary>
    ''' Only this base value is nonzero; the Ext, Sup and Ptn variants below start at zero in this
    ''' part of the class.
    ''' </summary>
    Private Moduli_P As Integer = 262144
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

#End Region

#Region " Dichiarazioni "

    ''' <summary>
    ''' These three start as Nothing and must be assigned before any member that reads them runs.
    ''' </summary>
    Public oCleSdat As CLEICSDAT
    Public oCallParams As CLE__CLDP
    Public dsSdat As DataSet
    ''' <summary>
    ''' Unlike dsSdat, the binding source is created with the form, so it exists even before a data
    ''' set is loaded.
    ''' </summary>
    Public dcSdat As New BindingSource


#End Region

    ''' <summary>
    ''' The base form's constructor runs first; this part adds no setup of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the form holds no container components, so the check
        ' avoids a null reference. Managed components are released only when disposing is True,
        ' never from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is always called, even when disposing is False, so it can release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this class attach to these controls. Assigning
    ''' a new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Public WithEvents pnMain As SytaVan.SOLNONEXPanel
    Public WithEvents pnGrid As SytaVan.SOLNONEXPanel
    Public WithEvents pnBottom As SytaVan.SOLNONEXPanel
    Public WithEvents lbNomenclaturaLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbClifornLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbNaturaLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbPeriodo As SytaVan.SOLNONEXLabel
    Public WithEvents lbModalitaLabel As SytaVan.SOLNONEXLabel
    Public WithEvents lbRegimeLabel As SytaVan.SOLNONEXLabel
    Public WithEvents xx_stato As SytaVan.SOLNONEXGridColumn
    Public WithEvents SolnonexBarManager1 As SytaVan.SOLNONEXBarManager
    Public WithEvents tlbMain As SytaVan.SOLNONEXBar
    Public WithEvents tlbNuovo As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbZoom As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbRecordNuovo As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbApri As SytaVan.SOLNONEXBarButtonItem
    ''' <summary>
    ''' The bar manager docks its toolbars into these four controls along the form's edges. Each one
    ''' must stay on the form for a bar to dock on that side.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbEsci As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.SOLNONEXBarSubItem
    Public WithEvents tlbCambioDitta As SytaVan.SOLNONEXBarButtonItem
    Public WithEvents grSdat As SytaVan.SOLNONEXGrid
    Public WithEvents grvSdat As SytaVan.SOLNONEXGridView
    Public WithEvents ik_progr As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_conto As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_annpar As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_alfpar As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_numpar As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_annopres As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_trimpres As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_mesepres As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_annorif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_trimrif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_meserif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codntra As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codrsta As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codmpor As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codnomc As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_importo As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_valstat As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codvalu As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_cambio As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_impval As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_massakg As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_massaum2 As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_paedest As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_proorig As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_paeprov As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_paeorig As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_prodest As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_annoel As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_numel As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_solovalstat As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_pariva As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_codvalu As SytaVan.SOLNONEXGridColumn
    Public WithEvents lbXx_codnomc As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_codntra As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_codmpor As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_codrsta As SytaVan.SOLNONEXLabel
    Public WithEvents lbXx_conto As SytaVan.SOLNONEXLabel
    Public WithEvents ik_sezdogrif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_protrif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_sez3rif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_numfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_alffat As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_datfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_coderog As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_codmodi As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_paepag As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_prog3pres As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_sezdog As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_rettif As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_pndatreg As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_pnnumreg As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_tmtipork As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_tmanno As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_tmserie As SytaVan.SOLNONEXGridColumn
    Public WithEvents ik_tmnumdoc As SytaVan.SOLNONEXGridColumn
    Public WithEvents tlbZoomArtico As SytaVan.SOLNONEXBarMenuItem
    Public WithEvents xx_tiporkfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_annfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_numfatt As SytaVan.SOLNONEXGridColumn
    Public WithEvents xx_numfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents tm_tiporkfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents tm_annfat As SytaVan.SOLNONEXGridColumn
    Public WithEvents tm_alffat As SytaVan.SOLNONEXGridColumn
    Public WithEvents tm_numfat As SytaVan.SOLNONEXGridColumn

End Class
