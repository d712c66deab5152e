' Declares part of a child form built on FRM__CHIL, holding the state it works with and the
' controls that make up its layout. That state is a set of integer module values, a CLEICSDAT
' object, call parameters, and a DataSet paired with a BindingSource. The controls are panels,
' labels, toolbar items, dock controls, a grid with its view, and many grid columns. The Dispose
' override releases the designer component container before handing off to the base class.
Option Strict Off
Option Explicit On

Imports BEICSDAT
Imports BEBasn

Partial Public Class FRMICSDAT
    Inherits SytaVan.FRM__CHIL

#Region " Moduli "

    ''' <summary>
    ''' Moduli_P is the only one of these six values given a non-zero starting value. The Ext, Sup,
    ''' SupExt, Ptn and PtnExt counterparts all start at zero. Being private, they can be read or
    ''' changed only by code inside this class.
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
    ''' No initializer is given, so oCleSdat starts as Nothing and must be assigned before any
    ''' member is called on it.
    ''' </summary>
    Public oCleSdat As CLEICSDAT
    ''' <summary>
    ''' oCallParams also starts as Nothing, so code reading it must first check it or make sure it
    ''' was assigned.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' dsSdat starts as Nothing. Binding code that uses it needs it assigned first, or a data
    ''' source set to Nothing will have no rows to show.
    ''' </summary>
    Public dsSdat As DataSet
    ''' <summary>
    ''' Unlike the fields above, dcSdat is created together with the form. It exists even while
    ''' dsSdat is still Nothing.
    ''' </summary>
    Public dcSdat As New BindingSource


#End Region

    ''' <summary>
    ''' The constructor only runs the base constructor. Nothing in it creates the controls declared
    ''' below, so those fields stay Nothing until something assigns them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and the managed components
        ' are left alone. The Nothing check covers a form whose component container was never
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the inherited cleanup happens on
        ' both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets event handlers attach through Handles clauses. Being
    ''' Public, they can be reached from outside the form as well.
    ''' </summary>
    Public WithEvents pnMain As SytaVan.NTSPanel
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents lbNomenclaturaLabel As SytaVan.NTSLabel
    Public WithEvents lbClifornLabel As SytaVan.NTSLabel
    Public WithEvents lbNaturaLabel As SytaVan.NTSLabel
    Public WithEvents lbPeriodo As SytaVan.NTSLabel
    Public WithEvents lbModalitaLabel As SytaVan.NTSLabel
    Public WithEvents lbRegimeLabel As SytaVan.NTSLabel
    ''' <summary>
    ''' xx_stato is the first grid column declared. Its xx_ prefix differs from the ik_ prefix used
    ''' by most of the columns after grSdat.
    ''' </summary>
    Public WithEvents xx_stato As SytaVan.NTSGridColumn
    ''' <summary>
    ''' NtsBarManager1 and tlbMain are the manager and toolbar that the button and sub items below
    ''' are declared alongside.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' These are DevExpress BarDockControl instances for the top, bottom, left and right edges,
    ''' where docked bars can sit.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbCambioDitta As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' grSdat is declared as an NTSGrid and grvSdat as an NTSGridView, and the NTSGridColumn fields
    ''' follow them.
    ''' </summary>
    Public WithEvents grSdat As SytaVan.NTSGrid
    Public WithEvents grvSdat As SytaVan.NTSGridView
    Public WithEvents ik_progr As SytaVan.NTSGridColumn
    Public WithEvents ik_conto As SytaVan.NTSGridColumn
    Public WithEvents ik_annpar As SytaVan.NTSGridColumn
    Public WithEvents ik_alfpar As SytaVan.NTSGridColumn
    Public WithEvents ik_numpar As SytaVan.NTSGridColumn
    Public WithEvents ik_annopres As SytaVan.NTSGridColumn
    Public WithEvents ik_trimpres As SytaVan.NTSGridColumn
    Public WithEvents ik_mesepres As SytaVan.NTSGridColumn
    Public WithEvents ik_annorif As SytaVan.NTSGridColumn
    Public WithEvents ik_trimrif As SytaVan.NTSGridColumn
    Public WithEvents ik_meserif As SytaVan.NTSGridColumn
    Public WithEvents ik_codntra As SytaVan.NTSGridColumn
    Public WithEvents ik_codrsta As SytaVan.NTSGridColumn
    Public WithEvents ik_codmpor As SytaVan.NTSGridColumn
    Public WithEvents ik_codnomc As SytaVan.NTSGridColumn
    Public WithEvents ik_importo As SytaVan.NTSGridColumn
    Public WithEvents ik_valstat As SytaVan.NTSGridColumn
    Public WithEvents ik_codvalu As SytaVan.NTSGridColumn
    Public WithEvents ik_cambio As SytaVan.NTSGridColumn
    Public WithEvents ik_impval As SytaVan.NTSGridColumn
    Public WithEvents ik_massakg As SytaVan.NTSGridColumn
    Public WithEvents ik_massaum2 As SytaVan.NTSGridColumn
    Public WithEvents ik_paedest As SytaVan.NTSGridColumn
    Public WithEvents ik_proorig As SytaVan.NTSGridColumn
    Public WithEvents ik_paeprov As SytaVan.NTSGridColumn
    Public WithEvents ik_paeorig As SytaVan.NTSGridColumn
    Public WithEvents ik_prodest As SytaVan.NTSGridColumn
    Public WithEvents ik_annoel As SytaVan.NTSGridColumn
    Public WithEvents ik_numel As SytaVan.NTSGridColumn
    Public WithEvents ik_solovalstat As SytaVan.NTSGridColumn
    Public WithEvents xx_pariva As SytaVan.NTSGridColumn
    Public WithEvents xx_codvalu As SytaVan.NTSGridColumn
    Public WithEvents lbXx_codnomc As SytaVan.NTSLabel
    Public WithEvents lbXx_codntra As SytaVan.NTSLabel
    Public WithEvents lbXx_codmpor As SytaVan.NTSLabel
    Public WithEvents lbXx_codrsta As SytaVan.NTSLabel
    Public WithEvents lbXx_conto As SytaVan.NTSLabel
    Public WithEvents ik_sezdogrif As SytaVan.NTSGridColumn
    Public WithEvents ik_protrif As SytaVan.NTSGridColumn
    Public WithEvents ik_sez3rif As SytaVan.NTSGridColumn
    Public WithEvents ik_numfat As SytaVan.NTSGridColumn
    Public WithEvents ik_alffat As SytaVan.NTSGridColumn
    Public WithEvents ik_datfat As SytaVan.NTSGridColumn
    Public WithEvents ik_coderog As SytaVan.NTSGridColumn
    Public WithEvents ik_codmodi As SytaVan.NTSGridColumn
    Public WithEvents ik_paepag As SytaVan.NTSGridColumn
    Public WithEvents ik_prog3pres As SytaVan.NTSGridColumn
    Public WithEvents ik_sezdog As SytaVan.NTSGridColumn
    Public WithEvents ik_rettif As SytaVan.NTSGridColumn
    Public WithEvents ik_pndatreg As SytaVan.NTSGridColumn
    Public WithEvents ik_pnnumreg As SytaVan.NTSGridColumn
    Public WithEvents ik_tmtipork As SytaVan.NTSGridColumn
    Public WithEvents ik_tmanno As SytaVan.NTSGridColumn
    Public WithEvents ik_tmserie As SytaVan.NTSGridColumn
    Public WithEvents ik_tmnumdoc As SytaVan.NTSGridColumn
    ''' <summary>
    ''' tlbZoomArtico is declared as an NTSBarMenuItem, while the other toolbar entries are button
    ''' or sub items.
    ''' </summary>
    Public WithEvents tlbZoomArtico As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' The xx_ and tm_ fields declared here are separate columns even though some share suffixes,
    ''' such as tiporkfat, annfat and numfat.
    ''' </summary>
    Public WithEvents xx_tiporkfat As SytaVan.NTSGridColumn
    Public WithEvents xx_annfat As SytaVan.NTSGridColumn
    Public WithEvents xx_numfatt As SytaVan.NTSGridColumn
    Public WithEvents xx_numfat As SytaVan.NTSGridColumn
    Public WithEvents tm_tiporkfat As SytaVan.NTSGridColumn
    Public WithEvents tm_annfat As SytaVan.NTSGridColumn
    Public WithEvents tm_alffat As SytaVan.NTSGridColumn
    Public WithEvents tm_numfat As SytaVan.NTSGridColumn

End Class
