' A read-only window that shows one item's bill-of-materials grid, with a header of the item's
' details and a footer with the total value. The caller must call Init, which builds the controls
' and sets the company, and then InitEntity, which hands over the business object and the context
' values, before the form loads. On Load, InitControls configures every grid column, the business
' object opens its dataset, and the labels are filled from the first rows of the ARTICO and
' TTSTDBGRIGLIA tables. The TTSTDBGRIGLIA table then reaches the grid through the BindingSource
' dcGrdb, which is disposed when the form closes.
Option Strict Off
#Region "IMPORTS"

Imports System.ComponentModel

Imports SytaVan.CLN_DATI_OLD
Imports SytaVan.CLN_DATI_SQL
Imports SytaVan.CLN_DATI
Imports SytaVan.CLN__STRUTTURE
Imports SytaVan.CLN__BASE
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN_SCR.DataStream
Imports SytaVan.CLE__MENU
Imports SytaVan.CLN_SCR
Imports SytaVan.CLE__UTIL

Imports System

#End Region



Public Class FRMDBGRDB

	''' <summary>
	''' The controls are made by Init (InitializeComponent): a designer-generated class without a constructor of its own
	''' would make them here too, a second set that shows and that Load never fills (the grid showed no rows).
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
	End Sub

#Region "propietà"

	''' <summary>
	''' Within this class only the initializer sets this value, so the read-only property returns
	''' 64. The other module counts below start at zero.
	''' </summary>
	Private Moduli_P As Integer = 64
	Public ReadOnly Property Moduli() As Integer
		Get
			Moduli = Moduli_P
		End Get
	End Property
	Private ModuliExt_P As Integer = 0
	Public ReadOnly Property ModuliExt() As Integer
		Get
			ModuliExt = ModuliExt_P
		End Get
	End Property
	Private ModuliSup_P As Integer = 0
	Public ReadOnly Property ModuliSup() As Integer
		Get
			ModuliSup = ModuliSup_P
		End Get
	End Property
	Private ModuliSupExt_P As Integer = 0
	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			ModuliSupExt = ModuliSupExt_P
		End Get
	End Property
	Private ModuliPtn_P As Integer = 0
	Public ReadOnly Property ModuliPtn() As Integer
		Get
			ModuliPtn = ModuliPtn_P
		End Get
	End Property
	Private ModuliPtnExt_P As Integer = 0
	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			ModuliPtnExt = ModuliPtnExt_P
		End Get
	End Property

#End Region

#Region "---------------- VARIABILI DI ISTANZA -------------------------------------------"

	''' <summary>
	''' Set only by InitEntity. Load dereferences it at once, so InitEntity must run before the form
	''' is shown.
	''' </summary>
	Public oCleGrdb As CLEDBSTDB
	''' <summary>
	''' Sits between the TTSTDBGRIGLIA table and the grid. It is disposed in FormClosed.
	''' </summary>
	Public dcGrdb As New BindingSource

	''' <summary>
	''' These context values are stored by InitEntity and used only as label text in Load. They do
	''' not filter the data the form shows.
	''' </summary>
	Public nCodMaga As Integer
	Public nCommeca As Integer
	Public nCodclie As Integer
	Public nLotto As Integer
	Public dtDatacons As Date
	Public dQuant As Decimal

#End Region

#Region "-------------------------- SUBROUTINES (EVENT HANDLER, SCRIPTS & HOOKING)---------------"

	''' <summary>
	''' Stores the menu and the application, picks the company, and builds the controls here rather
	''' than in the constructor. It returns True on every path shown.
	''' </summary>
	Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

		oMenu = Menu
		oApp = oMenu.App


		' An empty Ditta, the default, means the application's current company is used.
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		GctlTipoDoc = ""

		' Chiamate necessarie a W..F Designer.
		'
		InitializeComponent()
		' Taken after InitializeComponent, so the form cannot be shrunk below its designed size.
		MinimumSize = Size

		Return True

	End Function

	''' <summary>
	''' Only copies the arguments into the instance fields. Nothing is validated, and it always
	''' returns True.
	''' </summary>
	Public Function InitEntity(ByRef oCleGrdb As CLEDBSTDB, _
	                           ByVal nCodMaga As Integer, _
	                           ByVal dQuant As Decimal, _
	                           ByVal nCommeca As Integer, _
	                           ByVal nCodclie As Integer, _
	                           ByVal nLotto As Integer, _
	                           ByVal dtDatacons As Date) As Boolean

		Me.oCleGrdb = oCleGrdb

		Me.dQuant = dQuant
		Me.nCodMaga = nCodMaga

		Me.nCommeca = nCommeca
		Me.nCodclie = nCodclie
		Me.nLotto = nLotto
		Me.dtDatacons = dtDatacons

		Return True

	End Function

	Public Overridable Sub FRMDBGRDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' Inizializzazione dei controls
			InitControls()

			' A False result shows the message and closes the form. Exit Sub stops the label code
			' from reading rows that may not exist.
			If Not oCleGrdb.ApriDatasetGriglia Then
				oApp.MsgBoxInfo(oApp.Tr(Me, 128805451999167573, "Non esistono dati con queste caratteristiche."))
				Me.Close()
				Exit Sub
			End If

			' Reads row 0 of each table. An empty table raises an exception, and the Catch handler
			' below reports it.
			lbCodart.Text = NTSCStr(oCleGrdb.dsShared.Tables("ARTICO").Rows(0).Item("ar_codart"))
			lbDesart.Text = NTSCStr(oCleGrdb.dsShared.Tables("ARTICO").Rows(0).Item("ar_descr"))
			lbFase.Text = NTSCStr(oCleGrdb.dsShared.Tables("TTSTDBGRIGLIA").Rows(0).Item("tt_fase"))
			lbUnmis.Text = NTSCStr(oCleGrdb.dsShared.Tables("ARTICO").Rows(0).Item("ar_unmis"))
			lbQuant.Text = NTSCStr(dQuant)

			' The size label is always cleared, because no size value reaches this form.
			lbTaglia.Text = ""
			lbDataConsegna.Text = NTSCStr(dtDatacons)
			lbCommessa.Text = NTSCStr(nCommeca)
			lbCliente.Text = NTSCStr(nCodclie)

			lbDataValidita.Text = NTSCStr(oCleGrdb.dtDataValidita)
			lbLotto.Text = NTSCStr(nLotto)
			lbMagazzino.Text = NTSCStr(nCodMaga)

			' The total is the dataset sum passed with the decimal count for total cost, the same
			' count that InitControls uses for the tt_costotot column format.
			lbValoreTotale.Text = NTSCStr(ArrDbl(oCleGrdb.SommaDatasetGriglia, oCleGrdb.nNumDecSuCostoTot))

			dcGrdb.DataSource = oCleGrdb.dsShared.Tables("TTSTDBGRIGLIA")

			' Accepting changes after the table is bound marks the loaded rows as unchanged, so
			' the read-only view starts with no pending edits.
			oCleGrdb.dsShared.AcceptChanges()

			grGrdb.DataSource = dcGrdb

			GctlSetRoules()

		Catch ex As Exception

			CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Sub

	''' <summary>
	''' Only the BindingSource is released here. Errors go to the same handler as in the other
	''' events.
	''' </summary>
	Public Overridable Sub FRMDBGRDB_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

		Try

			dcGrdb.Dispose()

		Catch ex As Exception

			CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try


	End Sub

	''' <summary>
	''' The preview header and footer are built from the label texts, each only when its panel is
	''' visible. Otherwise that part stays an empty string. "".PadLeft(n) produces n spaces, so
	''' PadLeft(5) puts five spaces between groups.
	''' </summary>
	Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
		Dim cstr3 As String = ""
		Dim cstr5 As String = ""

		Try
			If pnTop.Visible Then
				cstr3 = lbLabelCodPadre.Text + "".PadLeft(1) + lbCodart.Text + "".PadLeft(1) + lbDesart.Text + "".PadLeft(5) + "U.M.: " + lbUnmis.Text + "".PadLeft(1) + "QUANTITA': " + lbQuant.Text + "".PadLeft(5) + lbLabelDataValidita.Text + "".PadLeft(1) + lbDataValidita.Text
			End If

			If pnBottom.Visible Then
				cstr5 = lbLabelValoreTotale.Text + "".PadLeft(1) + lbValoreTotale.Text
			End If

			grvGrdb.NTSPrintPreview(cstr3, cstr5)

		Catch ex As Exception

			CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Sub

	Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
		' Sends an F1 keystroke, so the help opens as if the user had pressed the key.
		SendKeys.Send("{F1}")
	End Sub

	Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
		Me.Close()
	End Sub


	''' <summary>
	''' Each image is set inside its own empty Try, so one missing file neither stops the others nor
	''' raises an error.
	''' </summary>
	Public Overridable Sub LoadImage()
		Try : tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif" : Catch : End Try
		Try : tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif" : Catch : End Try
		Try : tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif" : Catch : End Try
	End Sub

	Public Overridable Sub InitControls()
		' Paired with the True call after the Try block, so the end call runs even when an
		' exception is caught.
		InitControlsBeginEndInit(Me, False)
		Try

			' Carica immagini 
			LoadImage()

			tlbMain.NTSSetToolTip()

			grvGrdb.NTSSetParam(oMenu, "GRIGLIA VISUALIZZAZIONE DISTINTA BASE")

			tt_progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451920105151, "Progressivo"), "0", 9, 0, 999999999)
			tt_liv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451920261398, "Livello"), 20, True)
			tt_codfigli.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128805451920417645, "Cod. Figlio"), 1, True)
			ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451920573892, "Descr. Figlio"), 0, True)
			tt_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451920730139, "U.M."), 3, True)

			' Builds the quantity format from the decimal count. For example, nDecSuQta = 3 gives
			' "#,##0.000". With 0 the loop does not run and the format stays "#,##0.".
			Dim cstr1 As String = "#,##0."
			For i As Integer = 1 To oCleGrdb.nDecSuQta
				cstr1 = cstr1 + "0"
			Next

			' tt_quantump below reuses this same quantity format string.
			tt_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451920886386, "Quant."), cstr1, 20, -9999999999999D, 9999999999999D)
			tt_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451921042633, "U.M.P."), 3, True)
			tt_quantump.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451921198880, "Quant. U.M.P."), cstr1, 20, -9999999999999D, 9999999999999D)
			tt_costoun.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451921355127, "Costo Un."), oApp.FormatPrzUn, 20, -9999999999999D, 9999999999999D)

			' Turns the total-cost decimal count into a format string. For example, 2 gives
			' "#,##0.00". A negative count or one above 9 falls back to "#,##0", with no decimals.
			Select Case oCleGrdb.nNumDecSuCostoTot
				Case 0
					cstr1 = "#,##0"
				Case 1
					cstr1 = "#,##0.0"
				Case 2
					cstr1 = "#,##0.00"
				Case 3
					cstr1 = "#,##0.000"
				Case 4
					cstr1 = "#,##0.0000"
				Case 5
					cstr1 = "#,##0.00000"
				Case 6
					cstr1 = "#,##0.000000"
				Case 7
					cstr1 = "#,##0.0000000"
				Case 8
					cstr1 = "#,##0.00000000"
				Case 9
					cstr1 = "#,##0.000000000"

				Case Else
					cstr1 = "#,##0"
			End Select

			tt_costotot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451921511374, "Costo Tot."), cstr1, 20, -9999999999999D, 9999999999999D)
			tt_codmaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805451921667621, "Magazino"), 200)
			tt_ultmaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805451921823868, "Magazzino 2"), 200)

			tt_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128805451921980115, "Data cons."), True, "D", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))

			tt_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451922136362, "Fase"), "0", 4, 0, 9999)
			tt_codcent.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805451922292609, "Centro"), 98)
			tb_descent.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451922448856, "Descr. Centro"), 0, True)
			tt_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805451922605103, "Lav."), 190)
			tb_deslavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451922761350, "Descr. Lav."), 0, True)

			tt_terzista.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451922917597, "Terzista"), 1, True)
			tt_codterz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805451923073844, "Cod. terzista"), 5)
			tt_costopz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451923230091, "Costo Pz."), oApp.FormatPrzUn, 20, -9999999999999D, 9999999999999D)

			tt_tempatt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451923386338, "T. Attr."), oApp.FormatTempi, 20)
			tt_tempese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451923542585, "T. Esec."), oApp.FormatTempi, 20)
			tt_tempattmo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451923698832, "T. Attr. M. O."), oApp.FormatTempi, 20)
			tt_tempesemo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805451923855079, "T. Esec. M. O."), oApp.FormatTempi, 20)
			tt_disegno.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451924011326, "Dis./Programma"), 30, True)
			tt_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451924167573, "Note"), 0, True)
			tt_tctaglia.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805451924323820, "Taglia"), 5, True)

			xx_esist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130380545595292082, "Esistenza"), oApp.FormatQta, 20)
			xx_dispon.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130380545792304132, "Disponibilità"), oApp.FormatQta, 20)
			xx_dispnetta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130380545960729162, "Disponibilità netta"), oApp.FormatQta, 20)
			xx_ordin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130380546129945562, "Ordinato"), oApp.FormatQta, 20)
			xx_impeg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130380546226082362, "Impegnato"), oApp.FormatQta, 20)

			' The grid allows no deletes, inserts or updates, and it is disabled entirely, so the
			' window is view-only.
			grvGrdb.NTSAllowDelete = False
			grvGrdb.NTSAllowInsert = False
			grvGrdb.NTSAllowUpdate = False
			grvGrdb.Enabled = False

			' Runs the "InitControls" script hook after the defaults are set, so a script can
			' change any of them before the matching end call.
			NTSScriptExec("InitControls", Me, Nothing)

		Catch ex As Exception
			CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
		InitControlsBeginEndInit(Me, True)
	End Sub

#End Region


#Region " Private "


#End Region


End Class
