' Declares the controls of the FRM__PAGA form and its Init routine. Init records the menu,
' application and call parameters, picks the company and builds the designer controls. It then
' loads the BN__PAGA entity through NTSIstanziaDll and initialises it on table TABPAGA. Init must
' succeed before the form uses oClePaga, and it returns False if the entity cannot be created or
' initialised.
Option Strict Off
Option Explicit On

Imports BaseErrori
Imports BaseFrameWork
Imports DataLayer
Imports System.Drawing
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports StrutturaPaga
Imports System.Math
Imports SytaVan.CLN__STD.FunzioniComuniForm
Imports DevExpress.XtraBars

Partial Public Class FRM__PAGA
    Inherits FRM__CHIL

    Public WithEvents edTb_desp_5 As NTSTextBoxStr
    Public WithEvents edTb_desp_4 As NTSTextBoxStr
    Public WithEvents edTb_desp_3 As NTSTextBoxStr
    Public WithEvents lbBaseQuota As NTSLabel
    Public WithEvents edTb_desp_2 As NTSTextBoxStr
    Public WithEvents edTb_desp_1 As NTSTextBoxStr
    Public WithEvents edTb_codstpg As NTSTextBoxNum
    Public WithEvents lbTb_codstpg As NTSLabel
    Public WithEvents lbXx_codmodi As NTSLabel
    Public WithEvents edTb_codmodi As NTSTextBoxStr
    Public WithEvents lbTb_codmodi As NTSLabel
    Public WithEvents lbTb_ggcalend As NTSLabel
    Public WithEvents cbTb_ggcalend As NTSComboBox
    Public WithEvents ckTb_webvis As NTSCheckBox
    Public WithEvents tlbDuplica As NTSBarButtonItem
    Public WithEvents lbXx_codtpsg As NTSLabel

#Region " Init Form"
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'Controllo e Creazione Entity
        '----------------------
        Dim strMsgErr As String
        Dim obj As Object
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        'per i test direttamente in DB
        GctlTipoDoc = ""
        InitializeComponent()
        ' Set after InitializeComponent, so the designer size becomes the smallest size the form
        ' can be shrunk to.
        Me.MinimumSize = Size

        strMsgErr = ""
        obj = Nothing
        ' On failure the error text returned in strMsgErr is shown between vertical bars, and Init
        ' stops with False.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__PAGA", "BE__PAGA", obj, strMsgErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsgErr & "|"))
            Return False
        End If
        '----------------------
        oClePaga = obj

        'Body Prima delle query
        '----------------------
        bRemoting = Menu.Remoting("BN__PAGA", strRemoteServer, strRemotePort)

        ' Attached before oClePaga.Init runs, so any event the entity raises from then on reaches
        ' GestisciEventiEntity.
        AddHandler oClePaga.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)

        ' Passes on the remoting flag and the server and port values set up through Menu.Remoting.
        If Not oClePaga.Init(oApp, NTSScript, oMenu.oCleComm, "TABPAGA", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True

    End Function
#End Region

End Class
