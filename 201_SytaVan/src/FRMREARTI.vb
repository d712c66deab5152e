' Partial form class derived from FRM__CHIL that exposes its controls, binding sources, data
' containers and call objects as public fields, so other code can reach them directly. It adds
' only a constructor that defers to the base form and a Dispose override that releases the
' components container before the base cleanup.
Partial Public Class FRMREARTI
    Inherits FRM__CHIL

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind event handlers to these controls.
    ''' </summary>
    Public WithEvents lbArticolo As SytaVan.NTSLabel
    Public WithEvents edEc_codart As SytaVan.NTSTextBoxStr
    Public WithEvents lbEc_descr As SytaVan.NTSLabel
    Public WithEvents lbPrezzo As SytaVan.NTSLabel
    Public WithEvents edEc_prezzo As SytaVan.NTSTextBoxNum
    Public WithEvents edEc_quant As SytaVan.NTSTextBoxNum
    Public WithEvents lbQta As SytaVan.NTSLabel
    Public WithEvents edEc_scontv As SytaVan.NTSTextBoxNum
    Public WithEvents lbScontoVal As SytaVan.NTSLabel
    Public WithEvents edEc_scont2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbScont2 As SytaVan.NTSLabel
    Public WithEvents edEc_scont1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbScont1 As SytaVan.NTSLabel
    Public WithEvents edEc_valore As SytaVan.NTSTextBoxNum
    Public WithEvents lbValore As SytaVan.NTSLabel
    Public WithEvents pnBottoni As SytaVan.NTSPanel
    Public WithEvents pnTopNoEdit As SytaVan.NTSPanel
    Public WithEvents pnPromo As SytaVan.NTSPanel
    Public WithEvents pnSconto As SytaVan.NTSPanel
    Public WithEvents pnTopEdit As SytaVan.NTSPanel
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents pnSuccAcce As SytaVan.NTSPanel
    Public WithEvents pnGiacenza As SytaVan.NTSPanel
    Public WithEvents pbArti As SytaVan.NTSPictureBox
    Public WithEvents grScon As SytaVan.NTSGrid
    Public WithEvents grvScon As SytaVan.NTSGridView
    Public WithEvents grGiac As SytaVan.NTSGrid
    Public WithEvents grColl As SytaVan.NTSGrid
    Public WithEvents grvColl As SytaVan.NTSGridView
    Public WithEvents grProm As SytaVan.NTSGrid
    Public WithEvents grvProm As SytaVan.NTSGridView
    Public WithEvents grvGiac As SytaVan.NTSGridView
    Public WithEvents tb_desrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_codrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_tipopr As SytaVan.NTSGridColumn
    Public WithEvents tb_note As SytaVan.NTSGridColumn

    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE

    Public dsArti As DataSet
    Public dttArti As DataTable
    ''' <summary>
    ''' Each BindingSource is created with the instance, so these fields are never Nothing at
    ''' construction, unlike dsArti, dttArti and the DataRow fields, which stay Nothing until
    ''' assigned.
    ''' </summary>
    Public dcColl As New BindingSource
    Public dcGiac As New BindingSource
    Public dcScon As New BindingSource
    Public dcProm As New BindingSource
    Public dcArti As New BindingSource
    Public dcList As New BindingSource

    Public dtrArti As DataRow
    Public dtrCloneRow As DataRow

    ''' <summary>
    ''' Starts False on every new instance; nothing in this file changes it.
    ''' </summary>
    Public bOk As Boolean = False

    ''' <summary>
    ''' Only calls the base constructor; no control setup happens here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check avoids a null call when no container was assigned. When disposing is
        ' False, as on a finalizer call, only the base cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
