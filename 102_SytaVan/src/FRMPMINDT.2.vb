' Declares the controls of a child form: an attachments memo box, three destination numeric
' fields, four CC numeric fields and seven transmission-type combo boxes, grouped on panels
' pnPag2, pnPag3 and pnPag4. Init stores the menu, application and call parameters, picks the
' company code, builds the controls and fixes the minimum window size. InitEntity keeps the passed
' CLEPMAVUT entity and routes its RemoteEvent to GestisciEventiEntity.
Partial Public Class FRMPMINDT
	Inherits FRM__CHIL

	''' <summary>
	''' WithEvents lets methods bind to these controls' events through Handles clauses.
	''' </summary>
	Public WithEvents pnPag2 As NTSPanel
	Public WithEvents lbAllegati1 As NTSLabel
	Public WithEvents lbAllegati0 As NTSLabel
	Public WithEvents edAllegati As NTSMemoBox
	Public WithEvents pnPag3 As NTSPanel
	Public WithEvents edDestin1 As NTSTextBoxNum
	Public WithEvents lbDestin1 As NTSLabel
	Public WithEvents lbXxDestin3 As NTSLabel
	Public WithEvents edDestin3 As NTSTextBoxNum
	Public WithEvents lbDestin3 As NTSLabel
	Public WithEvents lbXxDestin2 As NTSLabel
	Public WithEvents edDestin2 As NTSTextBoxNum
	Public WithEvents lbDestin2 As NTSLabel
	Public WithEvents lbXxDestin1 As NTSLabel
	Public WithEvents lbTipotrasm3 As NTSLabel
	Public WithEvents lbTipotrasm2 As NTSLabel
	Public WithEvents lbTipotrasm1 As NTSLabel
	Public WithEvents cbTipotrasm3 As NTSComboBox
	Public WithEvents cbTipotrasm2 As NTSComboBox
	Public WithEvents cbTipotrasm1 As NTSComboBox
	Public WithEvents pnPag4 As NTSPanel
	Public WithEvents lbTipotrasm6 As NTSLabel
	Public WithEvents lbTipotrasm5 As NTSLabel
	Public WithEvents lbTipotrasm4 As NTSLabel
	Public WithEvents cbTipotrasm6 As NTSComboBox
	Public WithEvents cbTipotrasm5 As NTSComboBox
	Public WithEvents cbTipotrasm4 As NTSComboBox
	Public WithEvents lbXxDesCC3 As NTSLabel
	Public WithEvents edDesCC3 As NTSTextBoxNum
	Public WithEvents lbDesCC3 As NTSLabel
	Public WithEvents lbXxDesCC2 As NTSLabel
	Public WithEvents edDesCC2 As NTSTextBoxNum
	Public WithEvents lbDesCC2 As NTSLabel
	Public WithEvents lbXxDesCC1 As NTSLabel
	Public WithEvents edDesCC1 As NTSTextBoxNum
	Public WithEvents lbDesCC1 As NTSLabel
	Public WithEvents lbTipotrasm7 As NTSLabel
	Public WithEvents cbTipotrasm7 As NTSComboBox
	Public WithEvents lbXxDesCC4 As NTSLabel
	Public WithEvents edDesCC4 As NTSTextBoxNum
	Public WithEvents lbDesCC4 As NTSLabel

	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param

		' An empty Ditta argument falls back to the application's current company.
		If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
		GctlTipoDoc = ""
		InitializeComponent()
		' This runs after InitializeComponent, so the designed size becomes the floor the user
		' cannot shrink below.
		Me.MinimumSize = Me.Size
		Return True
	End Function

	Public Overridable Overloads Sub InitEntity(ByRef cleAvut As CLEPMAVUT)
		oCleAvut = cleAvut
		' Each call adds one more handler, so calling InitEntity twice makes GestisciEventiEntity
		' run twice per event.
		AddHandler CType(oCleAvut, CLE__BASE).RemoteEvent, AddressOf GestisciEventiEntity
	End Sub

End Class
