' Declares the fields of a form class that derives from FRM__CHIL. The fields are its buttons,
' text and number boxes, labels, check boxes, group boxes, panels and a grid with its view and
' columns, along with data and state fields shared across the class. The constructor's body is
' empty, so only the field initializers run when an instance is built. Dispose releases the
' component container and then the base form.
Imports System.Data
Imports System.Data.Sql
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.CLIdIM
Imports SytaVan.CLNDIM
Imports SytaVan.CFG__INI
Imports SytaVan.WSR__FRWK

Partial Public Class FRMCSHLMA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Because each control field is declared WithEvents, Handles clauses bound to it follow
    ''' whatever object is assigned to the field; assigning a new control moves the handlers to that
    ''' control.
    ''' </summary>
    Public WithEvents cmdSelAll As SytaVan.NTSButton
    Public WithEvents cmdComponenti As SytaVan.NTSButton
    Public WithEvents cmdEstensioni As SytaVan.NTSButton
    Public WithEvents cmdDesAll As SytaVan.NTSButton
    Public WithEvents edMatrprod As SytaVan.NTSTextBoxStr
    Public WithEvents lbMatrprod As SytaVan.NTSLabel
    Public WithEvents rl_matrprod As SytaVan.NTSGridColumn
    Public WithEvents rl_datman1 As SytaVan.NTSGridColumn
    Public WithEvents rl_datman2 As SytaVan.NTSGridColumn
    Public WithEvents rl_incarass As SytaVan.NTSGridColumn
    Public WithEvents xx_incarass As SytaVan.NTSGridColumn
    Public WithEvents rl_numcont As SytaVan.NTSGridColumn
    Public WithEvents rl_dtacqf As SytaVan.NTSGridColumn
    Public WithEvents xx_status As SytaVan.NTSGridColumn
    Public WithEvents xx_esistecontr As SytaVan.NTSGridColumn
    Public WithEvents xx_rinnovo As SytaVan.NTSGridColumn
    ' ------------------------------
    ' variabili di modulo
    ' ------------------------------
    Public oCleHlma As CLECSHLMA
    Public oParam As CLE__PATB
    '
    Public dsHlma As New DataSet
    ''' <summary>
    ''' Like dsHlma, this binding source exists from construction, before the empty constructor body
    ''' runs.
    ''' </summary>
    Public dcHlma As New BindingSource
    ''' <summary>
    ''' Starts False and no code in this class changes it.
    ''' </summary>
    Public bOnLoading As Boolean = False
    '
    Public WithEvents pnAction As SytaVan.NTSPanel
    Public WithEvents pnDescr As SytaVan.NTSPanel
    Public WithEvents edDescr As SytaVan.NTSTextBoxStr
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents ckOttimistico As SytaVan.NTSCheckBox
    Public WithEvents grZoom As SytaVan.NTSGrid
    Public WithEvents grvZoom As SytaVan.NTSGridView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents fmArticoloCliente As SytaVan.NTSGroupBox
    Public WithEvents ckConto As SytaVan.NTSCheckBox
    Public WithEvents ckCodart As SytaVan.NTSCheckBox
    Public WithEvents fmMatricola As SytaVan.NTSGroupBox
    Public WithEvents ckAccessorio As SytaVan.NTSCheckBox
    Public WithEvents ckPrincipale As SytaVan.NTSCheckBox
    Public WithEvents fmStatus As SytaVan.NTSGroupBox
    Public WithEvents ckAltro As SytaVan.NTSCheckBox
    Public WithEvents ckUsoNoServizi As SytaVan.NTSCheckBox
    Public WithEvents ckPersa As SytaVan.NTSCheckBox
    Public WithEvents ckDisinstallata As SytaVan.NTSCheckBox
    Public WithEvents ckInuso As SytaVan.NTSCheckBox
    Public WithEvents NtsGroupBox2 As SytaVan.NTSGroupBox
    Public WithEvents ckPadre As SytaVan.NTSCheckBox
    Public WithEvents NtsGroupBox1 As SytaVan.NTSGroupBox
    Public WithEvents edCoddest As SytaVan.NTSTextBoxNum
    Public WithEvents ckCoddest As SytaVan.NTSCheckBox
    Public WithEvents lbCoddest As SytaVan.NTSLabel
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents lbPadre As SytaVan.NTSLabel

#Region "Costruttore/Distruttore finestra"
    ''' <summary>
    ''' The empty body adds nothing beyond the field initializers, which run first.
    ''' </summary>
    Public Sub New()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is released only on an explicit dispose and only if the container was ever
        ' assigned; a finalizer call (disposing False) skips it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, even when components is Nothing, so the inherited
        ' form's resources are still released.
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
