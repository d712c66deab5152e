' Declares the state of a child form derived from FRM__CHIL: public fields other code can read or
' set (a CLECRHLFL instance, call parameters, an OK flag, output WHERE strings, a DataTable, a
' DataSet with a BindingSource) plus controls declared WithEvents. Dispose releases the components
' container before deferring to the base form.
Imports System.Data.Common
Imports System.Data.OleDb

Partial Public Class FRMCRHLFL
  Inherits FRM__CHIL

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

#Region " Dichiarazioni "

  ''' <summary>
  ''' Created when the form is constructed, so it is not Nothing unless reassigned.
  ''' </summary>
  Public oCleHlfl As CLECRHLFL = New CLECRHLFL
  Public oCallParams As CLE__PATB
  ''' <summary>
  ''' Starts False and the WHERE strings start empty, so callers see these defaults unless other
  ''' code changes them.
  ''' </summary>
  Public bOk As Boolean = False
  Public strWhereOut As String = ""
  Public dttCampi As DataTable = New DataTable
  Public strWhereLeadsEx As String = ""

  ''' <summary>
  ''' Both start empty, and nothing here links the BindingSource to the DataSet.
  ''' </summary>
  Public dsFiltri As New DataSet
  Public dcFiltri1 As New BindingSource

#End Region

  ''' <summary>
  ''' WithEvents lets Handles clauses attach to these controls, which are Nothing until assigned.
  ''' </summary>
  Public WithEvents cmdAnnulla As SytaVan.NTSButton
  Public WithEvents grFiltri1 As SytaVan.NTSGrid
  Public WithEvents grvFiltri1 As SytaVan.NTSGridView
  Public WithEvents xx_nome As SytaVan.NTSGridColumn
  Public WithEvents xx_valore As SytaVan.NTSGridColumn
  Public WithEvents cmdLock As SytaVan.NTSButton
  Public WithEvents ckOttimistico As SytaVan.NTSCheckBox
  Public WithEvents cmdSelLeads As SytaVan.NTSButton
  Public WithEvents cbLeadTipo As SytaVan.NTSComboBox
  Public WithEvents lbTipolead As SytaVan.NTSLabel
  Public WithEvents edOppLead As SytaVan.NTSTextBoxNum
  Public WithEvents edCractOpportun As SytaVan.NTSTextBoxNum
  Public WithEvents lbOppLead As SytaVan.NTSLabel
  Public WithEvents lbCractOpportun As SytaVan.NTSLabel
  Public WithEvents tsFiltri As SytaVan.NTSTabControl
  Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage
  Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
  Public WithEvents pnFiltri5 As SytaVan.NTSPanel
  Public WithEvents pnFiltri1 As SytaVan.NTSPanel
  Friend WithEvents NtsTabPage6 As SytaVan.NTSTabPage

  ''' <summary>
  ''' The body is empty, so the controls above stay Nothing after New.
  ''' </summary>
  Public Sub New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Managed components are disposed only on an explicit Dispose, not from the finalizer path,
    ' and only if the container was created.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base form always gets to release its own resources.
    MyBase.Dispose(disposing)
  End Sub

End Class
