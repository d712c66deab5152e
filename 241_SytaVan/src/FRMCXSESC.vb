' Declares the controls and shared state of a child form derived from FRM__CHIL: a grid with its
' view and many columns, edit boxes, labels, a combo box, check boxes, panels, and search, confirm
' and cancel buttons. All of them are declared WithEvents, so event handlers can bind to them with
' Handles clauses. Alongside them are a DataSet and a BindingSource created with the form, a
' DataRow slot, two Boolean flags, two integers and a CLECXBUDG reference. Dispose releases the
' components container before the base form's own disposal.
Partial Public Class FRMCXSESC
    Inherits SytaVan.FRM__CHIL

    Public WithEvents grSchb As SytaVan.NTSGrid
    Public WithEvents grvSchb As SytaVan.NTSGridView
    Public WithEvents pbt_codgrua As SytaVan.NTSGridColumn
    Public WithEvents pbt_tipork As SytaVan.NTSGridColumn
    Public WithEvents pbt_coddica As SytaVan.NTSGridColumn
    Public WithEvents pbt_codtcdc As SytaVan.NTSGridColumn
    Public WithEvents pbt_escompg As SytaVan.NTSGridColumn
    Public WithEvents pbt_rev As SytaVan.NTSGridColumn
    Public WithEvents pbt_descr As SytaVan.NTSGridColumn
    Public WithEvents pbt_note As SytaVan.NTSGridColumn
    Public WithEvents ckRevisione As SytaVan.NTSCheckBox
    Public WithEvents xx_codgrua As SytaVan.NTSGridColumn
    Public WithEvents xx_coddica As SytaVan.NTSGridColumn
    Public WithEvents xx_codtcdc As SytaVan.NTSGridColumn
    Public WithEvents xx_escompg As SytaVan.NTSGridColumn
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbPbt_descr As SytaVan.NTSLabel
    Public WithEvents edPbt_descr As SytaVan.NTSTextBoxStr
    Public WithEvents xx_codcfam As SytaVan.NTSGridColumn
    Public WithEvents xx_coddivi As SytaVan.NTSGridColumn
    Public WithEvents bu_codcena As SytaVan.NTSGridColumn
    Public WithEvents xx_codcena As SytaVan.NTSGridColumn
    Public WithEvents bu_commeca As SytaVan.NTSGridColumn
    Public WithEvents xx_commeca As SytaVan.NTSGridColumn
    Public WithEvents bu_codcfam As SytaVan.NTSGridColumn
    Public WithEvents bu_coddivi As SytaVan.NTSGridColumn
    Public WithEvents bu_codstab As SytaVan.NTSGridColumn
    Public WithEvents xx_codstab As SytaVan.NTSGridColumn
    Public WithEvents bu_codcli As SytaVan.NTSGridColumn
    Public WithEvents xx_codcli As SytaVan.NTSGridColumn
    Public WithEvents bu_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents bu_fase As SytaVan.NTSGridColumn
    Public WithEvents xx_fase As SytaVan.NTSGridColumn
    Public WithEvents bu_coddicv As SytaVan.NTSGridColumn
    Public WithEvents xx_coddicv As SytaVan.NTSGridColumn
    Public WithEvents edStr As SytaVan.NTSTextBoxStr
    Public WithEvents edNum As SytaVan.NTSTextBoxNum
    Public WithEvents lbStr As SytaVan.NTSLabel
    Public WithEvents lbNum As SytaVan.NTSLabel
    Public WithEvents pnStr As SytaVan.NTSPanel
    Public WithEvents pnNum As SytaVan.NTSPanel
    Public WithEvents ckNoCongelate As SytaVan.NTSCheckBox

#Region " Codice generato da Windows Form Designer "

    ''' <summary>
    ''' Not created here, so it stays Nothing until something assigns it; code that reads it must
    ''' not assume it is set.
    ''' </summary>
    Public oCleBudg As CLECXBUDG

    ''' <summary>
    ''' Created along with each form instance, so it is never Nothing and can be filled or bound
    ''' without a prior New.
    ''' </summary>
    Public dsSesc As New DataSet
    Public dcSesc As New BindingSource
    Public oPar As New CLE__CLDP
    ''' <summary>
    ''' Starts as Nothing and holds no row until it is assigned.
    ''' </summary>
    Public dtrSelRow As DataRow
    ''' <summary>
    ''' Boolean fields default to False, so this flag and bBudg both start False.
    ''' </summary>
    Public bOk As Boolean
    ''' <summary>
    ''' One As clause covers both names, so lLeft and lWith are both Integer and both start at 0.
    ''' </summary>
    Public lLeft, lWith As Integer
    Public bBudg As Boolean
#End Region

    'Richiesto da Progettazione Windows Form

    Private components As System.ComponentModel.IContainer

    Public WithEvents lbXx_coddica As SytaVan.NTSLabel
    Public WithEvents edPbt_coddica As SytaVan.NTSTextBoxStr
    Public WithEvents lbPbt_coddica As SytaVan.NTSLabel
    Public WithEvents edPbt_codgrua As SytaVan.NTSTextBoxNum
    Public WithEvents edPbt_codtcdc As SytaVan.NTSTextBoxNum
    Public WithEvents lbPbt_codgrua As SytaVan.NTSLabel
    Public WithEvents lbPbt_codtcdc As SytaVan.NTSLabel
    Public WithEvents lbXx_codtcdc As SytaVan.NTSLabel
    Public WithEvents edPbt_rev As SytaVan.NTSTextBoxNum
    Public WithEvents lbPbt_escompg As SytaVan.NTSLabel
    Public WithEvents lbPbt_tipork As SytaVan.NTSLabel
    Public WithEvents lbXx_codgrua As SytaVan.NTSLabel
    Public WithEvents lbXx_escompg As SytaVan.NTSLabel
    Public WithEvents cbPbt_tipork As SytaVan.NTSComboBox
    Public WithEvents edPbt_escompg As SytaVan.NTSTextBoxNum
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents pnLeft As SytaVan.NTSPanel

    'Form esegue l'override del metodo dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check guards against components never having been assigned. When disposing
        ' is False, as on the finalizer path, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base disposal runs last, after the owned components have been released, and it runs
        ' whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub
End Class
