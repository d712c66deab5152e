' Builds the startup of the FRM__SPAR child form, which inherits FRM__CHIL, and declares its
' controls. Init stores the menu, application and call parameters and picks the current company.
' It then builds the designer controls and creates the BN__SPAR/BE__SPAR entity through
' NTSIstanziaDll. Finally it checks remoting, subscribes to the entity's RemoteEvent and
' initialises the entity. Init returns False as soon as any step fails, so the caller must test
' its result before using the form.
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL


#Region " Codice generato da Progettazione Windows Form "

#Region " Controlli "

    ''' <summary>
    ''' Controls numbered 11 to 15 form five parallel rows, each with a label, two NTSTextBoxStr
    ''' boxes and an NTSComboBox.
    ''' </summary>
    Public WithEvents lb15 As SytaVan.NTSLabel

    Public WithEvents lb14 As SytaVan.NTSLabel

    Public WithEvents lb13 As SytaVan.NTSLabel

    Public WithEvents lb12 As SytaVan.NTSLabel

    Public WithEvents lb11 As SytaVan.NTSLabel

    Public WithEvents edPz_Val15 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Val14 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Val13 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Val12 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Val11 As SytaVan.NTSTextBoxStr

    Public WithEvents cbPz_Op15 As SytaVan.NTSComboBox

    Public WithEvents cbPz_Op14 As SytaVan.NTSComboBox

    Public WithEvents cbPz_Op13 As SytaVan.NTSComboBox

    Public WithEvents cbPz_Op12 As SytaVan.NTSComboBox

    Public WithEvents cbPz_Op11 As SytaVan.NTSComboBox

    Public WithEvents edPz_Descam15 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Descam14 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Descam13 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Descam12 As SytaVan.NTSTextBoxStr

    Public WithEvents edPz_Descam11 As SytaVan.NTSTextBoxStr

    Public WithEvents cmdNuovaStampa As SytaVan.NTSButton

    Public WithEvents lbSubQuery As SytaVan.NTSLabel

    ''' <summary>
    ''' Controls suffixed s1 to s5 form a second set of five rows with the same shape; the order in
    ''' which they are declared has no effect.
    ''' </summary>
    Public WithEvents lbs3 As SytaVan.NTSLabel
    Public WithEvents edPz_Vals3 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Ops3 As SytaVan.NTSComboBox
    Public WithEvents edPz_Descams3 As SytaVan.NTSTextBoxStr

    Public WithEvents lbs2 As SytaVan.NTSLabel
    Public WithEvents edPz_Vals2 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Ops2 As SytaVan.NTSComboBox
    Public WithEvents edPz_Descams2 As SytaVan.NTSTextBoxStr

    Public WithEvents lbs1 As SytaVan.NTSLabel
    Public WithEvents edPz_Vals1 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Ops1 As SytaVan.NTSComboBox
    Public WithEvents edPz_Descams1 As SytaVan.NTSTextBoxStr

    Public WithEvents lbs4 As SytaVan.NTSLabel
    Public WithEvents edPz_Vals4 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Ops4 As SytaVan.NTSComboBox
    Public WithEvents edPz_Descams4 As SytaVan.NTSTextBoxStr

	Public WithEvents lbs5 As SytaVan.NTSLabel
	Public WithEvents edPz_Vals5 As SytaVan.NTSTextBoxStr
	Public WithEvents cbPz_Ops5 As SytaVan.NTSComboBox
	Public WithEvents edPz_Descams5 As SytaVan.NTSTextBoxStr

	Public WithEvents edPz_strOprel2 As SytaVan.NTSTextBoxStr
	Public WithEvents edDisplayfiltriS As SytaVan.NTSMemoBox
	Public WithEvents cmdZoomStampe As SytaVan.NTSButton

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager


#End Region 'Controlli

#End Region 'Codice generato da Progettazione Windows Form

#Region " Funzioni Base (New, Init, Show, Close) "

    ''' <summary>
    ''' Init returns False when the entity cannot be created or its own Init fails, and True only
    ''' after both succeed.
    ''' </summary>
    Public Overloads Function Init( _
            ByRef Menu As CLE__MENU, _
            ByRef Param As CLE__CLDP, _
            Optional ByVal Ditta As String = "", _
            Optional ByRef SharedControls As CLE__EVNT = Nothing _
            ) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent() 'necessario per il designer

        ' This runs after InitializeComponent because the designer code sets the form's Size, so
        ' the designed size becomes the smallest allowed size.
        Me.MinimumSize = Me.Size

        Dim ErrMsg As String
        Dim oEnt As Object

        ErrMsg = ""
        oEnt = Nothing
        ' On failure ErrMsg carries the reason into the message box, and Init stops before
        ' remoting or the event handler are set up.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__SPAR", "BE__SPAR", oEnt, ErrMsg, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128326757174560148, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrMsg & "|"))
            Return False
        Else
            oCleSpar = oEnt
        End If

        bRemoting = Menu.Remoting("BN__SPAR", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init, so any RemoteEvent raised during that
        ' call already reaches GestisciEventiEntity.
        AddHandler oCleSpar.RemoteEvent, AddressOf Me.GestisciEventiEntity

        ' The remoting flag, server and port from the previous step are passed on, so the entity
        ' uses the same connection choice.
        If Not oCleSpar.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

#End Region

End Class
