Partial Public Class FRMPMINDT
	Inherits FRM__CHIL

	Public WithEvents pnPag2 As SOLNONEXPanel
	Public WithEvents lbAllegati1 As SOLNONEXLabel
	Public WithEvents lbAllegati0 As SOLNONEXLabel
	Public WithEvents edAllegati As SOLNONEXMemoBox
	Public WithEvents pnPag3 As SOLNONEXPanel
	Public WithEvents edDestin1 As SOLNONEXTextBoxNum
	Public WithEvents lbDestin1 As SOLNONEXLabel
	Public WithEvents lbXxDestin3 As SOLNONEXLabel
	Public WithEvents edDestin3 As SOLNONEXTextBoxNum
	Public WithEvents lbDestin3 As SOLNONEXLabel
	Public WithEvents lbXxDestin2 As SOLNONEXLabel
	Public WithEvents edDestin2 As SOLNONEXTextBoxNum
	Public WithEvents lbDestin2 As SOLNONEXLabel
	Public WithEvents lbXxDestin1 As SOLNONEXLabel
	Public WithEvents lbTipotrasm3 As SOLNONEXLabel
	Public WithEvents lbTipotrasm2 As SOLNONEXLabel
	Public WithEvents lbTipotrasm1 As SOLNONEXLabel
	Public WithEvents cbTipotrasm3 As SOLNONEXComboBox
	Public WithEvents cbTipotrasm2 As SOLNONEXComboBox
	Public WithEvents cbTipotrasm1 As SOLNONEXComboBox
	Public WithEvents pnPag4 As SOLNONEXPanel
	Public WithEvents lbTipotrasm6 As SOLNONEXLabel
	Public WithEvents lbTipotrasm5 As SOLNONEXLabel
	Public WithEvents lbTipotrasm4 As SOLNONEXLabel
	Public WithEvents cbTipotrasm6 As SOLNONEXComboBox
	Public WithEvents cbTipotrasm5 As SOLNONEXComboBox
	Public WithEvents cbTipotrasm4 As SOLNONEXComboBox
	Public WithEvents lbXxDesCC3 As SOLNONEXLabel
	Public WithEvents edDesCC3 As SOLNONEXTextBoxNum
	Public WithEvents lbDesCC3 As SOLNONEXLabel
	Public WithEvents lbXxDesCC2 As SOLNONEXLabel
	Public WithEvents edDesCC2 As SOLNONEXTextBoxNum
	Public WithEvents lbDesCC2 As SOLNONEXLabel
	Public WithEvents lbXxDesCC1 As SOLNONEXLabel
	Public WithEvents edDesCC1 As SOLNONEXTextBoxNum
	Public WithEvents lbDesCC1 As SOLNONEXLabel
	Public WithEvents lbTipotrasm7 As SOLNONEXLabel
	Public WithEvents cbTipotrasm7 As SOLNONEXComboBox
	Public WithEvents lbXxDesCC4 As SOLNONEXLabel
	Public WithEvents edDesCC4 As SOLNONEXTextBoxNum
	Public WithEvents lbDesCC4 As SOLNONEXLabel

	''' <summary>
	''' Builds the controls, so it must run before the form is used. Menu must not be Nothing, since
	''' its App is read first.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param

		' An empty company code falls back to the application's current company.
		If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
		GctlTipoDoc = ""
		InitializeComponent()
		' Runs after InitializeComponent so that the designed size becomes the minimum; set any
		' earlier and it would only catch the default form size.
		Me.MinimumSize = Me.Size
		Return True
	End Function

	Public Overridable Overloads Sub InitEntity(ByRef cleAvut As CLEPMAVUT)
		oCleAvut = cleAvut
		' Call once per entity. Each call adds one more handler, so a second call delivers every
		' RemoteEvent to GestisciEventiEntity twice.
		AddHandler CType(oCleAvut, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
	End Sub

End Class
