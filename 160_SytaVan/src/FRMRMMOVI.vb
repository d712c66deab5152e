' Holds the working state and designer controls of a form derived from FRM__CHIL. Public fields
' carry one movement's values, such as quantity, codes, string keys and Boolean flags, alongside
' DataTables and BindingSources. The controls are declared WithEvents so that handler methods in
' other parts of this partial class can attach with Handles clauses. The Dispose override releases
' the designer component container before the base form cleans up.
Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

#Region " Campi "

    Public oCleMovi As CLERMMOVI
    Public oCallParams As CLE__CLDP
    Public dttDati As New DataTable
    ''' <summary>
    ''' Unlike dttDati and dcMovi, which are created with the form, dsMovi stays Nothing until code
    ''' assigns it, so it must be checked before use.
    ''' </summary>
    Public dsMovi As DataSet
    Public dcMovi As New BindingSource
    Public lQta As Integer = 1
    Public strArtico As String = ""
    Public lCommeca As Integer = -1
    Public lFase As Integer = -1
    Public lLotto As Integer = -1
    Public strTaglia As String = ""
    Public strMatric As String = ""
    Public lIDMovUB As Integer = -1
    Public strStatus As String = "N"
    Public lRiga As Integer
    Public bCommecaa As Boolean
    Public bAvviato As Boolean
    Public bPuoiUscire As Boolean
    Public bInAbbassa As Boolean
    Public strTipoDett As String = "U"  ' Indica se ci arrivo direttamente ad una determinata fase o se il flusso è libero
    Public dttAbba As New DataTable
    Public dcAbba As New BindingSource
    Public bSelezionaUbicDaGiacenza As Boolean = False
    Public strUltimaUbic As String = ""

    'PER MENU FUNZIONI
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 4
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public strVersoSchermo As String

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso means components is touched only on an explicit dispose and only when it exists,
        ' while MyBase.Dispose runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IComponent

    Public WithEvents pnMenu As SytaVan.NTSPanel
    Public WithEvents cmdTestata As SytaVan.NTSButton
    Public WithEvents cmdPiede As SytaVan.NTSButton
    Public WithEvents cmdPrelievo As SytaVan.NTSButton
    Public WithEvents cmdColloca As SytaVan.NTSButton
    Public WithEvents pnInizio As SytaVan.NTSPanel
    Public WithEvents fmDestin As SytaVan.NTSGroupBox
    Public WithEvents fmPart As SytaVan.NTSGroupBox
    Public WithEvents cbMagaDest As SytaVan.NTSComboBox
    Public WithEvents lbUbicaz As SytaVan.NTSLabel
    Public WithEvents cbMagaPar As SytaVan.NTSComboBox
    Public WithEvents cmdApri As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdSospendi As SytaVan.NTSButton

End Class
