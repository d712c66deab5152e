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
    ''' These fields are declared WithEvents, so any Handles clause on them follows whichever
    ''' instance is currently assigned. Assigning a new control to one of these fields detaches the
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Public WithEvents tlbCrea As SOLNONEXBarButtonItem
    ''' <summary>
    ''' Each field is Public, so code outside this form can read or replace it. Replacing a control
    ''' has the same handler effect described above.
    ''' </summary>
    Public WithEvents xx_descr As SOLNONEXGridColumn
    Public WithEvents pnScriptError As SOLNONEXPanel
    Public WithEvents edScript As SOLNONEXMemoBox
    Public WithEvents spSplitterHorizontal As SOLNONEXSplitter
    Public WithEvents edError As SOLNONEXMemoBox
    Public WithEvents spSplitterVertical As SOLNONEXSplitter
    Public WithEvents edBusPassword As SOLNONEXTextBoxStr
    Public WithEvents edBusLogin As SOLNONEXTextBoxStr
    Public WithEvents lbBusPassword As SOLNONEXLabel
    Public WithEvents lbBusLogin As SOLNONEXLabel
    Public WithEvents pnBusLogin As SOLNONEXPanel
    Public WithEvents lbNoteUtente As SOLNONEXLabel
    Public WithEvents tlbElimina As SOLNONEXBarButtonItem
    Public WithEvents pnConnetti As SOLNONEXPanel
    Public WithEvents fmDBTransito As SOLNONEXGroupBox
    Public WithEvents pnDbTransito As SOLNONEXPanel
    Public WithEvents pnDBBus As SOLNONEXPanel
    Public WithEvents fmDBBus As SOLNONEXGroupBox
    Public WithEvents tlbStrumenti As SOLNONEXBarSubItem
    Public WithEvents tlbAggiornaDBTransito As SOLNONEXBarButtonItem
    ''' <summary>
    ''' The Color and Descr labels below come in pairs, one pair for each legend entry.
    ''' </summary>
    Public WithEvents fmLegendaColori As SOLNONEXGroupBox
    Public WithEvents lbQtaNonZeroDescr As SOLNONEXLabel
    Public WithEvents lbQtaNonZeroColor As SOLNONEXLabel
    Public WithEvents lbCreateDescr As SOLNONEXLabel
    Public WithEvents lbCreateColor As SOLNONEXLabel
    Public WithEvents lbAttenzioneDescr As SOLNONEXLabel
    Public WithEvents lbAttenzioneColor As SOLNONEXLabel
    Public WithEvents lbNoCreateDescr As SOLNONEXLabel
    Public WithEvents lbNoCreateColor As SOLNONEXLabel
    Public WithEvents cmdDisconetti As SOLNONEXButton
    Public WithEvents pnConnetiDisconnetti As SOLNONEXPanel
    Public WithEvents pnPlaceHolder As SOLNONEXPanel
    Public WithEvents pnCrea As SOLNONEXPanel
    Public WithEvents tlbSelezionaViste As SOLNONEXBarButtonItem
    Public WithEvents tlbDeselViste As SOLNONEXBarButtonItem
    Public WithEvents ckSoloArticoliVisibiliDaECommerce As SOLNONEXCheckBox
    Public WithEvents lbSoloDittaDescr As SOLNONEXLabel
    Public WithEvents edSoloDitta As SOLNONEXTextBoxStr
    Public WithEvents lbSoloDitta As SOLNONEXLabel
    Public WithEvents pnParamsCreaViewsTabels As SOLNONEXPanel
    Public WithEvents pnEstremiConnessione As SOLNONEXPanel
#End Region


#End Region

End Class
