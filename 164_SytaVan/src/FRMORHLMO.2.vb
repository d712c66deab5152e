' Declares, as part of the partial class FRMORHLMO derived from FRM__CHIL, the form's input
' controls and the columns of its main grid as public WithEvents fields. Two numeric text boxes,
' two check boxes and a long run of grid columns are held here so that the rest of the class can
' reach them by name. Because they are WithEvents, methods in any part of the class can subscribe
' to their events through Handles clauses instead of AddHandler.
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors

Partial Public Class FRMORHLMO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Like every field here, this stays Nothing until code assigns a control to it, so reading its
    ''' members before then raises a NullReferenceException. When another control is assigned,
    ''' Handles subscriptions move to the new control.
    ''' </summary>
    Public WithEvents edAppro As NTSTextBoxNum
    Public WithEvents edCommeca As NTSTextBoxNum
    ''' <summary>
    ''' The two check boxes follow the same WithEvents pattern as the numeric text boxes above, so
    ''' their events can be handled declaratively anywhere in the class.
    ''' </summary>
    Public WithEvents ckConfermato As NTSCheckBox
    Public WithEvents ckArticolo As NTSCheckBox

    '/*** GRIGLIA PRINCIPALE
    Public WithEvents xx_seleziona As NTSGridColumn
    ''' <summary>
    ''' Each NTSGridColumn field gives one grid column a typed name, so code can refer to the column
    ''' directly instead of looking it up by index or caption.
    ''' </summary>
    Public WithEvents xx_conto As NTSGridColumn
    Public WithEvents mo_codart As NTSGridColumn
    Public WithEvents mo_magaz As NTSGridColumn
    Public WithEvents mo_fase As NTSGridColumn
    Public WithEvents mo_tipork As NTSGridColumn
    Public WithEvents mo_anno As NTSGridColumn
    Public WithEvents mo_serie As NTSGridColumn
    Public WithEvents mo_numord As NTSGridColumn
    Public WithEvents mo_riga As NTSGridColumn
    Public WithEvents xx_datord As NTSGridColumn
    Public WithEvents mo_datcons As NTSGridColumn
    Public WithEvents mo_quant As NTSGridColumn
    Public WithEvents mo_quapre As NTSGridColumn
    Public WithEvents mo_quaeva As NTSGridColumn
    Public WithEvents xx_flevasdaeva As NTSGridColumn
    Public WithEvents xx_qtares As NTSGridColumn
    Public WithEvents mo_valore As NTSGridColumn
    ''' <summary>
    ''' These columns run from 01 to 24 with fixed two-digit suffixes, so code that builds a name
    ''' from a loop index must pad single digits, for example 5 becomes mo_quant05.
    ''' </summary>
    Public WithEvents mo_quant01 As NTSGridColumn
    Public WithEvents mo_quant02 As NTSGridColumn
    Public WithEvents mo_quant03 As NTSGridColumn
    Public WithEvents mo_quant04 As NTSGridColumn
    Public WithEvents mo_quant05 As NTSGridColumn
    Public WithEvents mo_quant06 As NTSGridColumn
    Public WithEvents mo_quant07 As NTSGridColumn
    Public WithEvents mo_quant08 As NTSGridColumn
    Public WithEvents mo_quant09 As NTSGridColumn
    Public WithEvents mo_quant10 As NTSGridColumn
    Public WithEvents mo_quant11 As NTSGridColumn
    Public WithEvents mo_quant12 As NTSGridColumn
    Public WithEvents mo_quant13 As NTSGridColumn
    Public WithEvents mo_quant14 As NTSGridColumn
    Public WithEvents mo_quant15 As NTSGridColumn
    Public WithEvents mo_quant16 As NTSGridColumn
    Public WithEvents mo_quant17 As NTSGridColumn
    Public WithEvents mo_quant18 As NTSGridColumn
    Public WithEvents mo_quant19 As NTSGridColumn
    Public WithEvents mo_quant20 As NTSGridColumn
    Public WithEvents mo_quant21 As NTSGridColumn
    Public WithEvents mo_quant22 As NTSGridColumn
    Public WithEvents mo_quant23 As NTSGridColumn
    Public WithEvents mo_quant24 As NTSGridColumn
    ''' <summary>
    ''' This second numbered series also runs from 01 to 24, matching the mo_quant series one for
    ''' one.
    ''' </summary>
    Public WithEvents mo_quaeva01 As NTSGridColumn
    Public WithEvents mo_quaeva02 As NTSGridColumn
    Public WithEvents mo_quaeva03 As NTSGridColumn
    Public WithEvents mo_quaeva04 As NTSGridColumn
    Public WithEvents mo_quaeva05 As NTSGridColumn
    Public WithEvents mo_quaeva06 As NTSGridColumn
    Public WithEvents mo_quaeva07 As NTSGridColumn
    Public WithEvents mo_quaeva08 As NTSGridColumn
    Public WithEvents mo_quaeva09 As NTSGridColumn
    Public WithEvents mo_quaeva10 As NTSGridColumn
    Public WithEvents mo_quaeva11 As NTSGridColumn
    Public WithEvents mo_quaeva12 As NTSGridColumn
    Public WithEvents mo_quaeva13 As NTSGridColumn
    Public WithEvents mo_quaeva14 As NTSGridColumn
    Public WithEvents mo_quaeva15 As NTSGridColumn
    Public WithEvents mo_quaeva16 As NTSGridColumn
    Public WithEvents mo_quaeva17 As NTSGridColumn
    Public WithEvents mo_quaeva18 As NTSGridColumn
    Public WithEvents mo_quaeva19 As NTSGridColumn
    Public WithEvents mo_quaeva20 As NTSGridColumn
    Public WithEvents mo_quaeva21 As NTSGridColumn
    Public WithEvents mo_quaeva22 As NTSGridColumn
    Public WithEvents mo_quaeva23 As NTSGridColumn
    Public WithEvents mo_quaeva24 As NTSGridColumn
    ''' <summary>
    ''' This third numbered series runs only from 01 to 11, so a loop shared with the 24-column
    ''' series above must stop at 11 here.
    ''' </summary>
    Public WithEvents mo_quapre01 As NTSGridColumn
    Public WithEvents mo_quapre02 As NTSGridColumn
    Public WithEvents mo_quapre03 As NTSGridColumn
    Public WithEvents mo_quapre04 As NTSGridColumn
    Public WithEvents mo_quapre05 As NTSGridColumn
    Public WithEvents mo_quapre06 As NTSGridColumn
    Public WithEvents mo_quapre07 As NTSGridColumn
    Public WithEvents mo_quapre08 As NTSGridColumn
    Public WithEvents mo_quapre09 As NTSGridColumn
    Public WithEvents mo_quapre10 As NTSGridColumn
    Public WithEvents mo_quapre11 As NTSGridColumn

End Class
