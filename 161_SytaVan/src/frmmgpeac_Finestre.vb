' Prepares this form: it stores the menu, application and call parameters, picks the company,
' builds the controls, then creates the CLEMGPEAC entity through NTSIstanziaDll and initialises
' it, remotely when configured. Init returns False if either step fails.
Imports System.Windows.Forms

Imports Microsoft.VisualBasic

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__CLDP

Imports System.Math

Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LEGG
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__STLM
Imports SytaVan.CLE__STLR

Partial Public Class FRMMGPEAC_F
	Inherits FRM__CHIL

	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		oApp = oMenu.App
		' Parametri Programma
		oCallParams = Param

		' An empty Ditta falls back to the application's company.
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If
		' TIPO DOCUMENTO collegato
		GctlTipoDoc = ""
		' Inizializzazioni Ambiente
		InitializeComponent()
		' The designed size becomes the minimum, so the form cannot shrink below it.
		MinimumSize = Size
		' ISTANZIA CLASSE ENTITY COLLEGATA MODELLO
		Dim strErr As String
		Dim Oggetto As Object
		strErr = ""
		Oggetto = Nothing
		' On failure, strErr holds the text shown to the user.
		If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGPEAC", "BEMGPEAC", Oggetto, strErr, False, "", "") Then
			oClePeac = CType(Oggetto, CLEMGPEAC)
		Else
			oApp.MsgBoxErr(oApp.Tr(Me, 128437380912758983, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
			Return False
		End If
		bRemoting = Menu.Remoting("BNMGPEAC", strRemoteServer, strRemotePort)
		' The handler is attached before Init, so RemoteEvent raised during Init is already
		' handled.
		AddHandler oClePeac.RemoteEvent, AddressOf GestisciEventiEntity
		If Not oClePeac.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
			Return False
		Else
			Return True
		End If
	End Function

End Class
