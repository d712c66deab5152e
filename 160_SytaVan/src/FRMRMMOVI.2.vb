' Declares the controls of the FRMRMMOVI form as public WithEvents fields, so that handlers in any
' part of this partial class can bind to their events with Handles clauses. The fields fall into
' four groups: grid columns, a movement grid with its view, a checkbox with numeric and string
' text boxes, and a set of panels with their labels, text boxes and buttons. Because each field is
' public, code outside the form can also reach each control directly.
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports SytaVan.CLDC___CHIL
Imports System.Windows
Imports DevExpress.Utils

Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL
#Region " Codice generato da Progettazione Windows Form "
    ''' <summary>
    ''' Eighteen grid columns, each typed as SytaVan.NTSGridColumn; the mu_ and xx_ prefixes split
    ''' them into two groups.
    ''' </summary>
    Public WithEvents xx_desart As SytaVan.NTSGridColumn
	Public WithEvents xx_lottox As SytaVan.NTSGridColumn
	Public WithEvents mu_ubicazp As SytaVan.NTSGridColumn
	Public WithEvents mu_ubicaza As SytaVan.NTSGridColumn
	Public WithEvents mu_codart As SytaVan.NTSGridColumn
	Public WithEvents mu_fase As SytaVan.NTSGridColumn
	Public WithEvents mu_tctaglia As SytaVan.NTSGridColumn
	Public WithEvents mu_commecap As SytaVan.NTSGridColumn
	Public WithEvents mu_commecaa As SytaVan.NTSGridColumn
	Public WithEvents mu_matric As SytaVan.NTSGridColumn
	Public WithEvents mu_quant As SytaVan.NTSGridColumn
	Public WithEvents mu_magaz1 As SytaVan.NTSGridColumn
	Public WithEvents mu_magaz2 As SytaVan.NTSGridColumn
	Public WithEvents mu_idpall As SytaVan.NTSGridColumn
	Public WithEvents xx_ump As SytaVan.NTSGridColumn
	Public WithEvents xx_ubic As SytaVan.NTSGridColumn
	Public WithEvents xx_ubicst As SytaVan.NTSGridColumn
	Public WithEvents xx_status As SytaVan.NTSGridColumn
    ''' <summary>
    ''' A checkbox plus two numeric text boxes, each paired by name with its own label.
    ''' </summary>
    Public WithEvents ckMaga As SytaVan.NTSCheckBox
    Public WithEvents lbMagadest As SytaVan.NTSLabel
    Public WithEvents edMagaDest As SytaVan.NTSTextBoxNum
    Public WithEvents lbMagapar As SytaVan.NTSLabel
    Public WithEvents edMagapar As SytaVan.NTSTextBoxNum
    Public WithEvents edUbicaz As SytaVan.NTSTextBoxStr
    Public WithEvents pnUbic As SytaVan.NTSPanel
    ''' <summary>
    ''' The grid and its view are declared separately, as is usual with DevExpress grids, where the
    ''' view is the object that exposes row and column events.
    ''' </summary>
    Public WithEvents grMovi As SytaVan.NTSGrid
    Public WithEvents grvMovi As SytaVan.NTSGridView
    Public WithEvents pnArtico As SytaVan.NTSPanel
    Public WithEvents lbArtico As SytaVan.NTSLabel
    Public WithEvents edArtico As SytaVan.NTSTextBoxStr
    Public WithEvents pnFunz As SytaVan.NTSPanel
    Public WithEvents cmdMovi As SytaVan.NTSButton
    Public WithEvents cmdInfo As SytaVan.NTSButton
    Public WithEvents cmdStrum As SytaVan.NTSButton
    ''' <summary>
    ''' Each of these panels is declared beside a label and, for some, a string text box.
    ''' </summary>
    Public WithEvents pnFase As SytaVan.NTSPanel
    Public WithEvents lbFase As SytaVan.NTSLabel
    Public WithEvents pnTagl As SytaVan.NTSPanel
    Public WithEvents lbTagl As SytaVan.NTSLabel
    Public WithEvents pnLotto As SytaVan.NTSPanel
    Public WithEvents lbLotto As SytaVan.NTSLabel
    Public WithEvents edLotto As SytaVan.NTSTextBoxStr
    Public WithEvents pnComm As SytaVan.NTSPanel
    Public WithEvents lbComm As SytaVan.NTSLabel
    Public WithEvents pnMatr As SytaVan.NTSPanel
    Public WithEvents lbMatr As SytaVan.NTSLabel
    Public WithEvents edMatr As SytaVan.NTSTextBoxStr
    Public WithEvents pnQta As SytaVan.NTSPanel
    Public WithEvents lbQta As SytaVan.NTSLabel
    Public WithEvents pnUbicaz As SytaVan.NTSPanel
    Public WithEvents lbUbic As SytaVan.NTSLabel
    Public WithEvents edUbic As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' edComm is declared as a numeric box, while the other text boxes in this group are string
    ''' boxes.
    ''' </summary>
    Public WithEvents edComm As SytaVan.NTSTextBoxNum
    ''' <summary>
    ''' Seven buttons, each named after one of the panels above.
    ''' </summary>
    Public WithEvents cmdFase As SytaVan.NTSButton
    Public WithEvents cmdTagl As SytaVan.NTSButton
    Public WithEvents cmdLotto As SytaVan.NTSButton
    Public WithEvents cmdComm As SytaVan.NTSButton
    Public WithEvents cmdMatr As SytaVan.NTSButton
    Public WithEvents cmdQta As SytaVan.NTSButton
    Public WithEvents cmdUbicaz As SytaVan.NTSButton
    Public WithEvents pnApri As SytaVan.NTSPanel
    Public WithEvents pnMenuApri As SytaVan.NTSPanel
#End Region
End Class
