Option Strict Off
Option Explicit On

Partial Public Class FRMCSDALE
	Inherits SytaVan.FRM__CHIL

	Public WithEvents edCodpartn As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbCodcana As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_codcana As SytaVan.SOLNONEXLabel
	Public WithEvents edCodcana As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbAgente2 As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_agente2 As SytaVan.SOLNONEXLabel
	Public WithEvents edAgente2 As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbAgente As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_agente As SytaVan.SOLNONEXLabel
	Public WithEvents edAgente As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbCateg As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_categ As SytaVan.SOLNONEXLabel
	Public WithEvents edCateg As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbZona As SytaVan.SOLNONEXLabel
	Public WithEvents lbNote As SytaVan.SOLNONEXLabel
	Public WithEvents edNote As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents lbClascon As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_clascon As SytaVan.SOLNONEXLabel
	Public WithEvents edClascon As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents lbListino As SytaVan.SOLNONEXLabel
	Public WithEvents lbXx_listino As SytaVan.SOLNONEXLabel
	Public WithEvents edListino As SytaVan.SOLNONEXTextBoxNum
	Public WithEvents fmSito As SytaVan.SOLNONEXGroupBox
	Public WithEvents lbWebsite As SytaVan.SOLNONEXLabel
	Public WithEvents edWebsite As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents cmdOk As SytaVan.SOLNONEXButton
	Public WithEvents cmdNote As SytaVan.SOLNONEXButton
	Public WithEvents cmdEstensioni As SytaVan.SOLNONEXButton
	Public WithEvents ckContattato As SytaVan.SOLNONEXCheckBox
	Public WithEvents ckNonint As SytaVan.SOLNONEXCheckBox
	Public WithEvents lbPrivacy As SytaVan.SOLNONEXLabel
	Public WithEvents edPrivacy As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents lbContatt As SytaVan.SOLNONEXLabel
	Public WithEvents edContatt As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents lbWebpwd As SytaVan.SOLNONEXLabel
	Public WithEvents edWebpwd As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents lbWebuid As SytaVan.SOLNONEXLabel
	Public WithEvents edWebuid As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents lbIndir As SytaVan.SOLNONEXLabel
	Public WithEvents edIndir As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents edNote2 As SytaVan.SOLNONEXTextBoxStr
	Public WithEvents tlbImpostaStampante As SytaVan.SOLNONEXBarButtonItem

	''' <summary>
	''' Init always returns True, so a caller cannot detect a failed setup from the result.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		' oApp is read from the menu, so Menu must not be Nothing and must be assigned first.
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param
		' An empty Ditta, the default, falls back to the application's current company.
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If
		GctlTipoDoc = ""
		Me.InitializeComponent()
		' This must follow InitializeComponent, which sets the designed size. The user can then
		' enlarge the dialog but never shrink it below that layout.
		Me.MinimumSize = Me.Size
		Return True
	End Function
End Class
