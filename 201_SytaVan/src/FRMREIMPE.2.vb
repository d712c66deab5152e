' Declares the data-binding sources, two public status fields and the grid controls of a child
' form derived from SytaVan.FRM__CHIL, plus the disposal of its component container. The four
' BindingSource fields are created as the instance is built, before the constructor body runs, so
' each is non-null for the form's lifetime. All controls are public and declared WithEvents, so
' Handles clauses in the class can bind to their events and outside code can reach them directly.
Partial Public Class FRMREIMPE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Field initializers run on every construction, so all four BindingSources exist before any
    ''' code in the class uses them. They are private and reachable only inside this class.
    ''' </summary>
    Private dcTesta As New BindingSource
    Private dcRighe As New BindingSource
    Private dcAcconti As New BindingSource
    Private dcComande As New BindingSource
    ''' <summary>
    ''' Public field with no validation, so callers may set or read it directly.
    ''' </summary>
    Public strTipo As String = ""
    ''' <summary>
    ''' Stays False unless code sets it, so a caller reading it after the form closes sees False
    ''' when nothing assigned it.
    ''' </summary>
    Public bOk As Boolean = False

    ''' <summary>
    ''' The body is empty. Visual Basic still calls the parameterless FRM__CHIL constructor
    ''' implicitly, and the field initializers above run before this body.
    ''' </summary>
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is touched only when disposing is True. On the
        ' finalizer path (disposing False), managed components are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in both cases, so FRM__CHIL releases its own resources whether or not
        ' components existed.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound
    ''' handlers onto the new instance.
    ''' </summary>
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdCancella As SytaVan.NTSButton
    Public WithEvents cmdAcquisisci As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents grTesta As SytaVan.NTSGrid
    Public WithEvents grvTesta As SytaVan.NTSGridView
    Public WithEvents td_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents td_datord As SytaVan.NTSGridColumn
    Public WithEvents td_opnome As SytaVan.NTSGridColumn
    Public WithEvents td_codrepc As SytaVan.NTSGridColumn
    Public WithEvents td_anno As SytaVan.NTSGridColumn
    Public WithEvents td_serie As SytaVan.NTSGridColumn
    Public WithEvents td_numord As SytaVan.NTSGridColumn
    Public WithEvents td_tipork As SytaVan.NTSGridColumn
    Public WithEvents xx_codrepc As SytaVan.NTSGridColumn
    Public WithEvents td_totdoc As SytaVan.NTSGridColumn
    Public WithEvents td_datcons As SytaVan.NTSGridColumn
    Public WithEvents td_coddest As SytaVan.NTSGridColumn
    Public WithEvents xx_coddest As SytaVan.NTSGridColumn
    Public WithEvents td_confermato As SytaVan.NTSGridColumn
    Public WithEvents td_rilasciato As SytaVan.NTSGridColumn
    Public WithEvents td_aperto As SytaVan.NTSGridColumn
    Public WithEvents td_sospeso As SytaVan.NTSGridColumn
    Public WithEvents td_annotco As SytaVan.NTSGridColumn
    Public WithEvents td_codstag As SytaVan.NTSGridColumn
    Public WithEvents xx_codstag As SytaVan.NTSGridColumn
    Public WithEvents td_alfpar As SytaVan.NTSGridColumn
    Public WithEvents td_numpar As SytaVan.NTSGridColumn
    Public WithEvents td_riferim As SytaVan.NTSGridColumn
    Public WithEvents td_annpar As SytaVan.NTSGridColumn
    Public WithEvents td_datpar As SytaVan.NTSGridColumn
    Public WithEvents td_commeca As SytaVan.NTSGridColumn
    Public WithEvents xx_commeca As SytaVan.NTSGridColumn
    Public WithEvents td_tipobf As SytaVan.NTSGridColumn
    Public WithEvents xx_tipobf As SytaVan.NTSGridColumn
    Public WithEvents td_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz2 As SytaVan.NTSGridColumn
    Public WithEvents td_magimp As SytaVan.NTSGridColumn
    Public WithEvents xx_magimp As SytaVan.NTSGridColumn
    Public WithEvents td_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_seleziona As SytaVan.NTSGridColumn
    Public WithEvents xx_contor As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The mo_ columns start here, ending with sixteen numbered columns from mo_quant01 to
    ''' mo_quant16.
    ''' </summary>
    Public WithEvents mo_codart As SytaVan.NTSGridColumn
    Public WithEvents mo_magaz As SytaVan.NTSGridColumn
    Public WithEvents mo_fase As SytaVan.NTSGridColumn
    Public WithEvents mo_tipork As SytaVan.NTSGridColumn
    Public WithEvents mo_anno As SytaVan.NTSGridColumn
    Public WithEvents mo_serie As SytaVan.NTSGridColumn
    Public WithEvents mo_numord As SytaVan.NTSGridColumn
    Public WithEvents mo_riga As SytaVan.NTSGridColumn
    Public WithEvents xx_datord As SytaVan.NTSGridColumn
    Public WithEvents mo_datcons As SytaVan.NTSGridColumn
    Public WithEvents mo_quant As SytaVan.NTSGridColumn
    Public WithEvents mo_quapre As SytaVan.NTSGridColumn
    Public WithEvents mo_quaeva As SytaVan.NTSGridColumn
    Public WithEvents xx_flevasdaeva As SytaVan.NTSGridColumn
    Public WithEvents xx_qtares As SytaVan.NTSGridColumn
    Public WithEvents mo_valore As SytaVan.NTSGridColumn
    Public WithEvents mo_quant01 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant02 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant03 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant04 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant05 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant06 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant07 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant08 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant09 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant10 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant11 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant12 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant13 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant14 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant15 As SytaVan.NTSGridColumn
    Public WithEvents mo_quant16 As SytaVan.NTSGridColumn
End Class
