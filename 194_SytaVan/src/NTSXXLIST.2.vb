Imports System.Resources
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Partial Public Class NTSXXLIST
    Inherits NTSUserControl

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses; dropping it from
    ''' any field stops such clauses compiling and leaves the field unable to raise handled events.
    ''' </summary>
    Public WithEvents tlbListRipristina As NTSBarButtonItem
    Public WithEvents tlbListCancella As NTSBarButtonItem
    Public WithEvents tlbListZoom As NTSBarButtonItem
    Public WithEvents tlbListEsci As NTSBarButtonItem
    Public WithEvents pnGrid As NTSPanel
    Public WithEvents cmdSconto As NTSButton
    Public WithEvents lc_coddest As NTSGridColumn
    Public WithEvents xx_coddest As NTSGridColumn
    Public WithEvents xx_desint As NTSGridColumn

    ''' <summary>Evento generato quando i record da modificare provengono dallo sconto collegato, e' necessario attivare la maschera dello sconto collegato per poter effettuare le variazioni</summary>
    Public Event VaiScontoCollegato As NTSEventHandler

End Class
