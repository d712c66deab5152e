' Declares the controls of a child form derived from FRM__CHIL and the Init method that prepares
' it. Init stores the menu, application and call parameters in shared fields, picks the current
' Ditta value, clears GctlTipoDoc, then builds the controls and locks the minimum window size.
Option Strict Off
Option Explicit On

Partial Public Class FRMCSDALE
	Inherits SytaVan.FRM__CHIL

	''' <summary>
	''' Because the controls are declared WithEvents, assigning each one wires up any handlers in
	''' the class that use Handles for it.
	''' </summary>
	Public WithEvents edCodpartn As SytaVan.NTSTextBoxNum
	Public WithEvents lbCodcana As SytaVan.NTSLabel
	Public WithEvents lbXx_codcana As SytaVan.NTSLabel
	Public WithEvents edCodcana As SytaVan.NTSTextBoxNum
	Public WithEvents lbAgente2 As SytaVan.NTSLabel
	Public WithEvents lbXx_agente2 As SytaVan.NTSLabel
	Public WithEvents edAgente2 As SytaVan.NTSTextBoxNum
	Public WithEvents lbAgente As SytaVan.NTSLabel
	Public WithEvents lbXx_agente As SytaVan.NTSLabel
	Public WithEvents edAgente As SytaVan.NTSTextBoxNum
	Public WithEvents lbCateg As SytaVan.NTSLabel
	Public WithEvents lbXx_categ As SytaVan.NTSLabel
	Public WithEvents edCateg As SytaVan.NTSTextBoxNum
	Public WithEvents lbZona As SytaVan.NTSLabel
	Public WithEvents lbNote As SytaVan.NTSLabel
	Public WithEvents edNote As SytaVan.NTSTextBoxStr
	Public WithEvents lbClascon As SytaVan.NTSLabel
	Public WithEvents lbXx_clascon As SytaVan.NTSLabel
	Public WithEvents edClascon As SytaVan.NTSTextBoxNum
	Public WithEvents lbListino As SytaVan.NTSLabel
	Public WithEvents lbXx_listino As SytaVan.NTSLabel
	Public WithEvents edListino As SytaVan.NTSTextBoxNum
	Public WithEvents fmSito As SytaVan.NTSGroupBox
	Public WithEvents lbWebsite As SytaVan.NTSLabel
	Public WithEvents edWebsite As SytaVan.NTSTextBoxStr
	Public WithEvents cmdOk As SytaVan.NTSButton
	Public WithEvents cmdNote As SytaVan.NTSButton
	Public WithEvents cmdEstensioni As SytaVan.NTSButton
	Public WithEvents ckContattato As SytaVan.NTSCheckBox
	Public WithEvents ckNonint As SytaVan.NTSCheckBox
	Public WithEvents lbPrivacy As SytaVan.NTSLabel
	Public WithEvents edPrivacy As SytaVan.NTSTextBoxStr
	Public WithEvents lbContatt As SytaVan.NTSLabel
	Public WithEvents edContatt As SytaVan.NTSTextBoxStr
	Public WithEvents lbWebpwd As SytaVan.NTSLabel
	Public WithEvents edWebpwd As SytaVan.NTSTextBoxStr
	Public WithEvents lbWebuid As SytaVan.NTSLabel
	Public WithEvents edWebuid As SytaVan.NTSTextBoxStr
	Public WithEvents lbIndir As SytaVan.NTSLabel
	Public WithEvents edIndir As SytaVan.NTSTextBoxStr
	Public WithEvents edNote2 As SytaVan.NTSTextBoxStr
	Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem

	''' <summary>
	''' Returns True on every path that completes; an exception from InitializeComponent propagates
	''' to the caller instead.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		' oApp is read from Menu, so a Nothing Menu throws here before anything else is set.
		oApp = oMenu.App
		oCallParams = Param
		' An empty Ditta falls back to the application's value: Init(m, p) uses oApp.Ditta, while
		' Init(m, p, "X") uses "X".
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If
		GctlTipoDoc = ""
		Me.InitializeComponent()
		' Runs after InitializeComponent so it captures the designed size, which stops the form
		' from shrinking below its layout.
		Me.MinimumSize = Me.Size
		Return True
	End Function
End Class
