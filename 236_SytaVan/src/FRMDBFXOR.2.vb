' Declares the controls for this form's selection screen and sets the form up for use. The
' controls are range filters: each Tutti/Alcuni radio pair sits with Ini/Fin text boxes, and there
' are two check boxes. Init takes the caller's menu, application and parameters and picks the
' company code. It then builds the controls and fixes the form's minimum size. Init must run
' before the fields are used, because only the InitializeComponent call inside it creates them.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports SytaVan.Global
Imports SytaVan.CLN__STR

Partial Public Class FRMDBFXOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial class can attach with Handles;
    ''' all of them stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public WithEvents optNumordAlcuni As NTSRadioButton
    Public WithEvents optNumordTutti As NTSRadioButton
    Public WithEvents lbSerieIni As SytaVan.NTSLabel
    Public WithEvents edSerieIni As SytaVan.NTSTextBoxStr
    Public WithEvents lbNumordIni As SytaVan.NTSLabel
    Public WithEvents lbRigaIni As SytaVan.NTSLabel
    Public WithEvents edRigaIni As SytaVan.NTSTextBoxNum
    Public WithEvents lbRigaFin As SytaVan.NTSLabel
    Public WithEvents edRigaFin As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumordFin As SytaVan.NTSLabel
    Public WithEvents edSerieFin As SytaVan.NTSTextBoxStr
    Public WithEvents edNumordFin As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoFin As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerieFin As SytaVan.NTSLabel
    Public WithEvents lbAnnoFin As SytaVan.NTSLabel
    ''' <summary>
    ''' Each group box holds one filter: a Tutti/Alcuni radio pair and an Ini/Fin pair of numeric
    ''' boxes bounding the range.
    ''' </summary>
    Public WithEvents fmTipoBF As SytaVan.NTSGroupBox
    Public WithEvents edTipoBFFin As SytaVan.NTSTextBoxNum
    Public WithEvents edTipoBFIni As SytaVan.NTSTextBoxNum
    Public WithEvents optTipoBFAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optTipoBFTutti As SytaVan.NTSRadioButton
    Public WithEvents lbTipoBFFin As SytaVan.NTSLabel
    Public WithEvents fmMagaz As SytaVan.NTSGroupBox
    Public WithEvents edMagazFin As SytaVan.NTSTextBoxNum
    Public WithEvents edMagazIni As SytaVan.NTSTextBoxNum
    Public WithEvents optMagazAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optMagazTutti As SytaVan.NTSRadioButton
    Public WithEvents lbMagazFin As SytaVan.NTSLabel
    Public WithEvents ckRigConfermate As SytaVan.NTSCheckBox
    Public WithEvents ckImpConfermati As SytaVan.NTSCheckBox
    Public WithEvents fmCodiceStagione As SytaVan.NTSGroupBox
    Public WithEvents edCodiceStagioneFin As SytaVan.NTSTextBoxNum
    Public WithEvents edCodiceStagioneIni As SytaVan.NTSTextBoxNum
    Public WithEvents optCodiceStagioneAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optCodiceStagioneTutti As SytaVan.NTSRadioButton
    Public WithEvents lbCodiceStagioneFin As SytaVan.NTSLabel
    Public WithEvents fmAnnoStagione As SytaVan.NTSGroupBox
    Public WithEvents edAnnoStagioneFin As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoStagioneIni As SytaVan.NTSTextBoxNum
    Public WithEvents optAnnoStagioneAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optAnnoStagioneTutti As SytaVan.NTSRadioButton
    Public WithEvents lbAnnoStagioneFin As SytaVan.NTSLabel

#Region " Inizializzazione Maschera "
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Imposta il menu-programma chiamante e gli assegna l'applicazione principale
        oMenu = Menu
        ' Menu must not be Nothing, since its App is read right away.
        oApp = oMenu.App

        'Imposta la ditta corrente
        oCallParams = Param
        ' An empty Ditta, which is also the default, falls back to the application's company; for
        ' example, Init(menu, param) uses oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'Imposta il tipo di documento trattato dalla maschera
        GctlTipoDoc = ""

        'Inizializza la form (in fase di progettazione)
        InitializeComponent()

        'Imposta la grandezza minima della form come la sua grandezza iniziale
        Me.MinimumSize = Me.Size

        ' Always returns True, so the result never signals a failed setup.
        Return True
    End Function
#End Region

End Class
