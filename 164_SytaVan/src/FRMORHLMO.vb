' Partial part of a child form deriving from FRM__CHIL: it declares the public state, the DataSet
' and BindingSource, and the panels, grid views and buttons that the form's other parts use.
Imports SytaVan.CLE__CLDP
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Public Class FRMORHLMO
  Inherits SytaVan.FRM__CHIL

#Region " Variables "
  Public oCleHlmo As CLEORHLMO
  Public oParam As CLE__PATB
  Public dsHlmo As New DataSet
  ''' <summary>
  ''' Both objects are created by field initializers, so they exist as soon as the form is
  ''' constructed.
  ''' </summary>
  Public dcHlmo As New BindingSource
  Public nTipoZoom As Integer = 0
  Public bModTco As Boolean = False
  Public bAbilitaStart As Boolean = False
  Public bCancel As Boolean = True
  Public bOnLoading As Boolean = False

#End Region 'Variables

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Components are released only on an explicit Dispose, and the Nothing check covers a form
    ' whose components container was never set.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' Runs in every case, so FRM__CHIL still gets to release its own resources.
    MyBase.Dispose(disposing)
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  Public WithEvents pnBottom As SytaVan.NTSPanel
  Public WithEvents pnButton As SytaVan.NTSPanel
  Public WithEvents pnGrid As SytaVan.NTSPanel
  Public WithEvents grHlmo As SytaVan.NTSGrid
  Public WithEvents grvHlmo As SytaVan.NTSGridView
  Public WithEvents NtsGridView1 As SytaVan.NTSGridView
  Public WithEvents cmdRicerca As SytaVan.NTSButton
  Public WithEvents cmdSeleziona As SytaVan.NTSButton
  Public WithEvents cmdDeseleziona As SytaVan.NTSButton
  Public WithEvents cmdConferma As SytaVan.NTSButton
  Public WithEvents cmdAnnulla As SytaVan.NTSButton

End Class
