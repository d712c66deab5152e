#Region " Documentazione XML "
''' <summary>
''' Form per la configurazione del processo di comunicazione con il database di e-commerce. Vengono impostati parametri quali l'
''' autorizzazione e la gestione degli accessi al database di transito.
''' </summary>
#End Region
Partial Public Class FRMECCRDB
    Inherits FRM__CHIL


#Region " CONTROLS (Codice Automatico) "


#Region " Dichiarazione Controlli "
    ''' <summary>
    ''' Every control is a Public WithEvents field, so handlers elsewhere in this partial class can
    ''' bind with Handles clauses, and assigning a new instance moves those bindings to it; each
    ''' field is Nothing until assigned.
    ''' </summary>
    Public WithEvents tlbCrea As NTSBarButtonItem
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents pnScriptError As NTSPanel
    ''' <summary>
    ''' edScript and edError are two separate memo boxes, declared next to the two splitters.
    ''' </summary>
    Public WithEvents edScript As NTSMemoBox
    Public WithEvents spSplitterHorizontal As NTSSplitter
    Public WithEvents edError As NTSMemoBox
    Public WithEvents spSplitterVertical As NTSSplitter
    ''' <summary>
    ''' The login and password boxes are plain string text boxes, each with its own label field
    ''' declared below it.
    ''' </summary>
    Public WithEvents edBusPassword As NTSTextBoxStr
    Public WithEvents edBusLogin As NTSTextBoxStr
    Public WithEvents lbBusPassword As NTSLabel
    Public WithEvents lbBusLogin As NTSLabel
    Public WithEvents pnBusLogin As NTSPanel
    Public WithEvents lbNoteUtente As NTSLabel
    Public WithEvents tlbElimina As NTSBarButtonItem
    Public WithEvents pnConnetti As NTSPanel
    Public WithEvents fmDBTransito As NTSGroupBox
    Public WithEvents pnDbTransito As NTSPanel
    Public WithEvents pnDBBus As NTSPanel
    Public WithEvents fmDBBus As NTSGroupBox
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbAggiornaDBTransito As NTSBarButtonItem
    Public WithEvents fmLegendaColori As NTSGroupBox
    ''' <summary>
    ''' The legend labels come in Descr and Color pairs, four pairs in all.
    ''' </summary>
    Public WithEvents lbQtaNonZeroDescr As NTSLabel
    Public WithEvents lbQtaNonZeroColor As NTSLabel
    Public WithEvents lbCreateDescr As NTSLabel
    Public WithEvents lbCreateColor As NTSLabel
    Public WithEvents lbAttenzioneDescr As NTSLabel
    Public WithEvents lbAttenzioneColor As NTSLabel
    Public WithEvents lbNoCreateDescr As NTSLabel
    Public WithEvents lbNoCreateColor As NTSLabel
    ''' <summary>
    ''' cmdDisconetti is the only NTSButton here, while the other commands are bar items under the
    ''' toolbar.
    ''' </summary>
    Public WithEvents cmdDisconetti As NTSButton
    Public WithEvents pnConnetiDisconnetti As NTSPanel
    Public WithEvents pnPlaceHolder As NTSPanel
    Public WithEvents pnCrea As NTSPanel
    Public WithEvents tlbSelezionaViste As NTSBarButtonItem
    Public WithEvents tlbDeselViste As NTSBarButtonItem
    Public WithEvents ckSoloArticoliVisibiliDaECommerce As NTSCheckBox
    Public WithEvents lbSoloDittaDescr As NTSLabel
    Public WithEvents edSoloDitta As NTSTextBoxStr
    Public WithEvents lbSoloDitta As NTSLabel
    Public WithEvents pnParamsCreaViewsTabels As NTSPanel
    Public WithEvents pnEstremiConnessione As NTSPanel
#End Region


#End Region

End Class
