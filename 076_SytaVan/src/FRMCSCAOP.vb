' Declares the control fields of the FRMCSCAOP form and nothing else: two panels, four buttons,
' three group boxes, numeric boxes and labels, a grid with its view and columns, and one check
' box. Every control sits in a Public WithEvents field, so any Handles clause in the class binds
' to whichever object the field holds at the time. Partial lets further declarations of FRMCSCAOP
' add members to this same class. No method is declared, so nothing here runs on its own.
Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCSCAOP
    Inherits FRM__CHIL

#Region " Dichiarazione "

    'Cursori
  
    Public oCleCaop As CLECSCAOP

    'tabelle di appoggio

    Public dsCaop As DataSet

#End Region

#Region " Gestione Eventi Interfaccia "
    'Oggetti di accesso ai dati

#Region " Dichiarazioni pubbliche Controlli "



    ''' <summary>
    ''' WithEvents means assigning a new NTSPanel to pnCaop moves any Handles pnCaop handlers from
    ''' the old instance to the new one. Assigning Nothing leaves them bound to no object.
    ''' </summary>
    Public WithEvents pnCaop As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdPianoGiornaliero As SytaVan.NTSButton
    Public WithEvents cmdElenco As SytaVan.NTSButton
    ''' <summary>
    ''' Each of the first two group boxes is declared next to two NTSTextBoxNum fields and two
    ''' NTSLabel fields whose names end in ini and fin. Here the fin fields come before the ini
    ''' ones, but field order does not set tab or layout order in the form.
    ''' </summary>
    Public WithEvents NtsGroupBox1 As SytaVan.NTSGroupBox
    Public WithEvents lbMattinafin As SytaVan.NTSLabel
    Public WithEvents lbMattinaini As SytaVan.NTSLabel
    Public WithEvents edMattinafin As SytaVan.NTSTextBoxNum
    Public WithEvents edMattinaini As SytaVan.NTSTextBoxNum
    Public WithEvents NtsGroupBox2 As SytaVan.NTSGroupBox
    Public WithEvents edPomeriggiofin As SytaVan.NTSTextBoxNum
    Public WithEvents edPomeriggioini As SytaVan.NTSTextBoxNum
    Public WithEvents lbPomeriggiofin As SytaVan.NTSLabel
    Public WithEvents lbPomeriggioini As SytaVan.NTSLabel
    Public WithEvents NtsGroupBox3 As SytaVan.NTSGroupBox
    ''' <summary>
    ''' There are twelve legend labels, in pairs lbLegendaN and lbLegendaNx for N from 1 to 6. They
    ''' are declared out of numeric order, and that order carries no meaning, since each control is
    ''' reached by its field name.
    ''' </summary>
    Public WithEvents lbLegenda1x As SytaVan.NTSLabel
    Public WithEvents lbLegenda3x As SytaVan.NTSLabel
    Public WithEvents lbLegenda2x As SytaVan.NTSLabel
    Public WithEvents lbLegenda6 As SytaVan.NTSLabel
    Public WithEvents lbLegenda5 As SytaVan.NTSLabel
    Public WithEvents lbLegenda4 As SytaVan.NTSLabel
    Public WithEvents lbLegenda3 As SytaVan.NTSLabel
    Public WithEvents lbLegenda2 As SytaVan.NTSLabel
    Public WithEvents lbLegenda1 As SytaVan.NTSLabel
    Public WithEvents lbLegenda6x As SytaVan.NTSLabel
    Public WithEvents lbLegenda5x As SytaVan.NTSLabel
    Public WithEvents lbLegenda4x As SytaVan.NTSLabel

#End Region

#End Region

#Region " Codice automatico "

    'Richiesto da Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' pnTop opens the grid block. Unlike pnCaop, it is declared after components rather than in
    ''' the other region.
    ''' </summary>
    Public WithEvents pnTop As SytaVan.NTSPanel
    ''' <summary>
    ''' grCaop is the NTSGrid and grvCaop is the NTSGridView for it. The NTSGridColumn fields that
    ''' follow, from codditt down to tt_nimp15p, are all typed as columns.
    ''' </summary>
    Public WithEvents grCaop As SytaVan.NTSGrid
    Public WithEvents grvCaop As SytaVan.NTSGridView
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents instid As SytaVan.NTSGridColumn
    Public WithEvents tt_codorga As SytaVan.NTSGridColumn
    Public WithEvents tt_desorga As SytaVan.NTSGridColumn
    ''' <summary>
    ''' From here the columns repeat one pattern for each index from 01 to 15: tt_tempoNNm,
    ''' tt_nimpNNm, tt_tempoNNp, tt_nimpNNp. That gives 15 × 4 = 60 columns after the four leading
    ''' ones; index 07, for example, runs from tt_tempo07m to tt_nimp07p. Keeping all four fields
    ''' for each index keeps the pattern whole.
    ''' </summary>
    Public WithEvents tt_tempo01m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp01m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo01p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp01p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo02m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp02m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo02p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp02p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo03m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp03m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo03p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp03p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo04m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp04m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo04p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp04p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo05m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp05m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo05p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp05p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo06m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp06m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo06p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp06p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo07m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp07m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo07p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp07p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo08m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp08m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo08p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp08p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo09m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp09m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo09p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp09p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo10m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp10m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo10p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp10p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo11m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp11m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo11p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp11p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo12m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp12m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo12p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp12p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo13m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp13m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo13p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp13p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo14m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp14m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo14p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp14p As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo15m As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp15m As SytaVan.NTSGridColumn
    Public WithEvents tt_tempo15p As SytaVan.NTSGridColumn
    Public WithEvents tt_nimp15p As SytaVan.NTSGridColumn
    ''' <summary>
    ''' ckAncheNonConfermati is the only check box and the last control field. Like the rest, it is
    ''' WithEvents, so a Handles handler reacts to its events once the field is assigned.
    ''' </summary>
    Public WithEvents ckAncheNonConfermati As SytaVan.NTSCheckBox

#End Region

End Class
