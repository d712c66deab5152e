' Declares the fields of a child form derived from SytaVan.FRM__CHIL: two public object
' references, a DataSet and BindingSource for data, and the panels, buttons, label, checkbox,
' grid, grid view and grid columns that make up its layout. No member here has a body, and every
' field except dcHlpg holds Nothing until something assigns it. The controls are declared
' WithEvents so that handlers can attach to them with Handles clauses. Every field except
' components is Public, so outside code can reach each control and data object directly.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMCSHLPG
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Neither reference is created here, so both must be assigned before any code dereferences
    ''' them.
    ''' </summary>
    Public oCleCaop As CLECSCAOP
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Starts as Nothing, unlike dcHlpg, so a DataSet has to be assigned before it can be bound or
    ''' read.
    ''' </summary>
    Public dsHlpg As System.Data.DataSet

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field moves any Handles-clause subscriptions from the old control
    ''' to the new one.
    ''' </summary>
    Public WithEvents pnHlpg As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdDettaglio As SytaVan.NTSButton
    Public WithEvents lbDataPiano As SytaVan.NTSLabel
    Public WithEvents grHlpg As SytaVan.NTSGrid
    ''' <summary>
    ''' grvHlpg is the view whose columns are the NTSGridColumn fields below, while grHlpg is the
    ''' grid control that hosts it.
    ''' </summary>
    Public WithEvents grvHlpg As SytaVan.NTSGridView
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents instid As SytaVan.NTSGridColumn
    Public WithEvents tt_riga As SytaVan.NTSGridColumn
    Public WithEvents xx_ora As SytaVan.NTSGridColumn
    Public WithEvents tt_ora As SytaVan.NTSGridColumn
    ''' <summary>
    ''' tt_testoNN and tt_ncolNN come in numbered pairs with two-digit suffixes from 01 to 30, so
    ''' adding a pair means adding both fields with the next number.
    ''' </summary>
    Public WithEvents tt_testo01 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol01 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo02 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol02 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo03 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol03 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo04 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol04 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo05 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol05 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo06 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol06 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo07 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol07 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo08 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol08 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo09 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol09 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo10 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol10 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo11 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol11 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo12 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol12 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo13 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol13 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo14 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol14 As SytaVan.NTSGridColumn
    ''' <summary>
    ''' Declaration order of fields has no effect on layout, so pnTop sitting between pair 14 and
    ''' pair 15 changes nothing.
    ''' </summary>
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents tt_testo15 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol15 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo16 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol16 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo17 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol17 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo18 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol18 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo19 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol19 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo20 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol20 As SytaVan.NTSGridColumn
    Public WithEvents cmdSuccessivo As SytaVan.NTSButton
    Public WithEvents cmdPrecedente As SytaVan.NTSButton
    ''' <summary>
    ''' The only field created at declaration, so dcHlpg exists as soon as the form object is
    ''' constructed, with its DataSource still Nothing until set.
    ''' </summary>
    Public dcHlpg As New System.Windows.Forms.BindingSource
    Public WithEvents ckAncheNonConfermati As SytaVan.NTSCheckBox
    ''' <summary>
    ''' Pairs 21 to 30 continue the same numbering after the navigation buttons, the checkbox and
    ''' the binding source.
    ''' </summary>
    Public WithEvents tt_testo21 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol21 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo22 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol22 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo23 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol23 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo24 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol24 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo25 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol25 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo26 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol26 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo27 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol27 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo28 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol28 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo29 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol29 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo30 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol30 As SytaVan.NTSGridColumn

End Class
