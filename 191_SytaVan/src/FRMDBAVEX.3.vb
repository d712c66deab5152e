' Code-behind for the production-progress form, covering how it is built, loaded, activated and
' closed. Init must run first: it creates the entity object through NTSIstanziaDll, routes the
' entity's RemoteEvent to GestisciEventiEntity and initialises the entity. The Load handler then
' calls InitControls to configure the toolbar, the grid columns and the editors, and uses oCleAvex
' to read company parameters, table instance ids and timer speed. ActivatedFirst then calls Apri.
' FormClosing releases the ids taken in Load and saves two settings that Load or other code reads
' back, and FormClosed disposes the data objects.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.ComponentModel.Container
Imports DevExpress.XtraGrid.Views.BandedGrid


Partial Public Class FRMDBAVEX

	Inherits FRM__CHIL


	''' <summary>
	''' Returns False instead of throwing when the entity cannot be created or its own Init fails,
	''' so the caller must check the result. An empty Ditta falls back to the application's company,
	''' so Init(menu, param) leaves DittaCorrente equal to oApp.Ditta.
	''' </summary>
	Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		Dim MsgErr As String
		Dim oObj As Object
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param


		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		GctlTipoDoc = ""

		InitializeComponent()

		' Set after InitializeComponent, so the designer size becomes the floor: the user can
		' enlarge the form but never shrink it below its starting size.
		Me.MinimumSize = Me.Size

		MsgErr = ""
		oObj = Nothing
		' NTSIstanziaDll fills oObj and MsgErr through ByRef arguments. On failure the text in
		' MsgErr is shown between pipe characters and nothing else is initialised.
		If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNDBAVEX", "BEDBAVEX", oObj, MsgErr, False, "", "") Then
			Call oApp.MsgBoxErr(oApp.Tr(Me, 128739135475198250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & MsgErr & "|"))
			Return False
		End If
		oCleAvex = oObj


		' Remoting fills strRemoteServer and strRemotePort by reference, and both are handed on to
		' oCleAvex.Init two lines below.
		bRemoting = Menu.Remoting("BNDBAVEX", strRemoteServer, strRemotePort)
		' The handler is attached before oCleAvex.Init, so any RemoteEvent raised during Init
		' already reaches GestisciEventiEntity.
		AddHandler oCleAvex.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
		If Not oCleAvex.Init(oApp, oScript, oMenu.oCleComm, "AVLAVP", bRemoting, strRemoteServer, strRemotePort) Then
			Return False
		End If

		Return True
	End Function


	''' <summary>
	''' Wrapped between InitControlsBeginEndInit(Me, False) and (Me, True). The closing call sits
	''' outside the Try, so it still runs after GestError has logged an exception thrown by any step
	''' in between.
	''' </summary>
	Public Overridable Sub InitControls()

		Dim ex As Exception
		Dim Tmp As String
		Dim dt As DataTable = New DataTable

		InitControlsBeginEndInit(Me, False)

		Try

			' Errors here are swallowed on purpose, so a missing image file leaves a button
			' without a glyph but does not abort the rest of the setup.
			Try
				tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
				tlbVersa.GlyphPath = oApp.ChildImageDir & "\import.gif"
				tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
				tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
				tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
				tlbAvvioMultiplo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
				tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
				tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
				tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
			Catch ex
			End Try

			tlbMain.NTSSetToolTip()

			'--- Fill della datatable dt per ComboStato ----
			dt.Columns.Add("cod", GetType(System.String))
			dt.Columns.Add("val", GetType(System.String))

			dt.Rows.Add("A", "In corso")
			dt.Rows.Add("C", "Completato")
			dt.Rows.Add("V", "Versato")
			dt.Rows.Add("S", "Sospeso")


			' Marks the four added rows as unchanged, so the lookup table does not report pending
			' additions.
			dt.AcceptChanges()


			'  *********************************************************************************************
			'                        caratteristiche associate ai campi della maschera
			'  *********************************************************************************************
			grvAvex.NTSSetParam(oMenu, oApp.Tr(Me, 128805695861236223, "Avanzamenti produzione"))
			' Users cannot add rows in the grid, so every row comes from the data loaded through
			' the entity.
			grvAvex.NTSAllowInsert = False

			' In each numeric column with an explicit range, the digit count matches the upper
			' bound: 9 goes with 999999999 and 4 with 9999.
			lce_progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695861392475, "lce_progr"), "0", 9, 0, 999999999)
			lce_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695861548727, "lce_tipork"), 1, False)
			lce_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695861704979, "lce_anno"), "0", 4, 0, 9999)
			lce_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695861861231, "lce_serie"), CLN__STD.SerieMaxLen, False)
			lce_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695862017483, "lce_numdoc"), "0", 9, 0, 999999999)
			lce_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695862173735, "lce_riga"), "0", 9, 0, 999999999)
			lce_rigaa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695862329987, "lce_rigaa"), "0", 9, 0, 999999999)

			lce_barcode.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695862486239, "Barcode"), 30, True)

			lce_ortipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695862642491, "lce_ortipo"), 1, True)
			lce_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695862798743, "lce_oranno"), "0", 4, 0, 9999)
			lce_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695862954995, "lce_orserie"), CLN__STD.SerieMaxLen, True)
			lce_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695863111247, "lce_ornum"), "0", 9, 0, 999999999)
			lce_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695863267499, "lce_orriga"), "0", 9, 0, 999999999)
			lce_orfase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695863423751, "lce_orfase"), "0", 4, 0, 9999)

			lce_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128805695863580003, "Articolo"), 1, True)
			lce_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718971688283, "Descr. articolo"), 40, True)
			lce_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805695863892507, "Lavorazione"), 190)
			lce_deslavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718972000787, "Descr. lavorazione"), 40, True)

			' Check columns store "S" when checked and "N" otherwise; lce_flevas below is the
			' exception and stores "S" or "C".
			lce_flattrezz.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128805695864205011, "Attrezzaggio"), "S", "N")
			lce_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695864361263, "UMP"), 3, True)
			lce_qtaresi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695864517515, "Qtà residua"), "#,##0.00", 15)
			' Start and stop dates both accept only values between the same two fixed bounds,
			' parsed with IntSetDate and converted with NTSCDate.
			lce_start.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128805695864673767, "Start"), True, "X", CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")))
			lce_stop.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128805695864830019, "Stop"), True, "X", CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")))
			lce_tempese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695864986271, "Tempo impiegato"), "#,##0.0000", 10, 0, 999999999)
			lce_tempesees.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695865142523, "lce_tempesees"), "#,##0.00", 15)
			lce_qtaesdav.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695865298775, "Qta buona"), "#,##0.00", 15)
			lce_qtascart.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695865455027, "Qta scartata"), "#,##0.00", 15)
			lce_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128805695865611279, "A saldo"), "S", "C")
			lce_stato.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128805695865767531, "Stato"), dt, "val", "cod")
			lce_qtavers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695865923783, "Qta versata"), "#,##0.00", 15)
			lce_tempvers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695866080035, "lce_tempvers"), "#,##0.00", 15)
			xx_tempvers.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128820367397740654, "Tempo versato"), 0, True)

			lce_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805695866392539, "Commessa"), 10)
			lce_descomm.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718974500819, "Descr. commessa"), 40, True)
			lce_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695866705043, "S.comm."), 2, False)
			lce_dessubc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718974813323, "Des. s. comm."), 40, True)
			lce_codcent.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805695867017547, "Centro"), 98)
			lce_descent.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718975125827, "Descr. centro"), 40, True)
			lce_codcope.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128805695867330051, "Codice operaio"), 125)
			lce_descope.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805718975438331, "Descr. operaio"), 40, True)
			lce_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128805695867642555, "Note"), 0, True)

			lce_flfinale.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128805695867798807, "Fase finale"), "S", "N")
			lce_unlav.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695867955059, "lce_unlav"), "0", 4, 0, 9999)
			lce_qtaes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128805695868111311, "lce_qtaes"), "#,##0.00", 15)
			lce_modmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128844338888187059, "Modifica materiali"), "S", "N")
			lce_causosp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128844338888343337, "motivo sospensione"), "0", 4, 0, 9999)

			xx_causosp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128844338888499615, "Tempo previsto"), 0, True)

			lce_codcopesup.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128844338888655893, "Cod. Respons. Lavorazione"), "0", 4, 0, 9999)
			xx_codcopesup.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128844338888812171, "Data consegna"), True)

			lce_progrgrup.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128844338888968449, "Progr. lavoraz. principale"), "0", 9, 0, 999999999)

			'  *********************************************************************************************
			'                                      controlli della maschera
			'  *********************************************************************************************
			lbDescr.NTSSetParam(oMenu, oApp.Tr(Me, 128805695874048887, "Descrizione"), 0)
			' From here on the parameters apply to the free editors above the grid, not to grid
			' columns.
			ckASaldo.NTSSetParam(oMenu, oApp.Tr(Me, 128805695874830147, "A saldo"), "S", "N")
			edIdRiga.NTSSetParam(oMenu, oApp.Tr(Me, 128805695875611407, "Id. riga di lavorazione"), 0, True)
			edNote.NTSSetParam(oMenu, oApp.Tr(Me, 128805695875767659, "Note"), 0)
			edCodcope.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128805695876548919, "Responsabile lavorazione"), 125)
			' Good and scrap quantities share the application quantity format and accept 0 up to
			' 9999999999; the total-quantity editor has no range.
			edQtaBuona.NTSSetParam(oMenu, oApp.Tr(Me, 128805695877173927, "Quantità buona"), oApp.FormatQta, 10, 0, 9999999999D)
			edQtaTotale.NTSSetParam(oMenu, oApp.Tr(Me, 128805695877330179, "Quantità totale"), oApp.FormatQta)
			edQtaScartata.NTSSetParam(oMenu, oApp.Tr(Me, 128805695877798935, "Quantità scartata"), oApp.FormatQta, 10, 0, 9999999999D)
			cbCausSosp.NTSSetParam(oApp.Tr(Me, 128844338898345129, "Causale sospensione"))
			ckModicaMat.NTSSetParam(oMenu, oApp.Tr(Me, 128844338898657685, "Modifica materiali"), "S", "N")
			' The four action option buttons are all set up with the same value "S".
			opAzione3.NTSSetParam(oMenu, oApp.Tr(Me, 128844338898970241, "Completato + versa"), "S")
			opAzione2.NTSSetParam(oMenu, oApp.Tr(Me, 128844338899126519, "Completato"), "S")
			opAzione1.NTSSetParam(oMenu, oApp.Tr(Me, 128844338899282797, "Sospendi"), "S")
			opAzione0.NTSSetParam(oMenu, oApp.Tr(Me, 128844338899439075, "Inizia"), "S")
			edCentro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128844338899595353, "Centro di lavoro"), 98, False)
			edCodcopeSupp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128844338900064187, "Responsabile lavorazione"), 125)
			ckSupporto.NTSSetParam(oMenu, oApp.Tr(Me, 128844338900845577, "In supporto"), "S", "N")
			edTempoImpiegato.NTSSetParam(oMenu, oApp.Tr(Me, 128805695876705171, "Tempo impieg"), "#,##0.0000", 10, 0, 99999999)

			' The total quantity and its label start disabled or hidden, so only good and scrap
			' quantities are visible at first.
			edQtaTotale.Enabled = False
			lbDescr.Enabled = False
			lbQtaTotale.Visible = False
			edQtaTotale.Visible = False
			edIdRiga.NTSForzaVisZoom = True

			' Registers backcolor_lce_stato as the column that supplies row back colours to the
			' grid.
			grvAvex.AddColumnBackColor("backcolor_lce_stato")

			' Runs after all the standard setup, so a script hooked to InitControls sees and can
			' override the controls as already configured.
			NTSScriptExec("InitControls", Me, Nothing)

		Catch ex
			Tmp = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

		InitControlsBeginEndInit(Me, True)

	End Sub

	''' <summary>
	''' Order matters: controls are configured first, then the entity receives table ids and company
	''' parameters, and only then are the timer, settings, fields and state set up.
	''' </summary>
	Public Overridable Sub FRMDBAVEX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Dim Tmp As String
		Dim ex As Exception

		Try

			'Inizializza i controlli sullo schermo
			InitControls()

			' The three ids taken here are released under the same table names in FormClosing, so
			' the two lists must be kept in step.
			oCleAvex.lIITTTabcent = oMenu.GetTblInstId("TTTABCENT", False)
			oCleAvex.lIITTStq = oMenu.GetTblInstId("TTSTQ", False)
			oCleAvex.lIITTnnmatr = oMenu.GetTblInstId("TTNNMATR", False)

			'legge eventuali parametri aziendali
			oCleAvex.LeggiRegistro()

			'sospensioni
			ApplicaSospensioni()

			' For any role other than the administrative one, the start-date column is hidden or
			' disabled.
			If oCleAvex.nRuoloOperatore <> CLEDBAVEX.TYPE_OPERATORE.AMMINISTRATIVO Then
				GctlSetVisEnab(lce_start, False)
			End If


			'veloce,media,lenta
			tmTimer.Interval = CLN__STD.NTSCInt(oCleAvex.dIntervallo)

			'Proponi Default Centro di lavoro
			bProponiCentro = (CLN__STD.NTSCInt(oMenu.GetSettingBus("BSDBAVEX", "Opzioni", ".", "ProponiCentroLavoro", "0", " ", "0")) <> 0)

			nNoDataConsegna = CLN__STD.NTSCInt(oMenu.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "NonCaricareDataConsegna", "0", ".", "0"))

			' Editors are reset to empty or zero before the combo is filled and before SetStato(0)
			' sets the starting state.
			edIdRiga.Text = ""
			edCodcope.Text = "0"
			lbXx_Codcope.Text = ""
			edQtaBuona.Text = "0"
			edQtaScartata.Text = "0"
			edQtaTotale.Text = "0"
			edNote.Text = ""

			CaricaCombo()

			' Both flags are cleared so that neither grid refresh nor the timer starts out
			' blocked.
			oCleAvex.bGrigliaInRefresh = False
			oCleAvex.bBloccaTimer = False

			SetStato(0)


			oCleAvex.lProgr = 0

			' When the entity does not check final-phase quantities, manual setting is forced off
			' and the saved value is ignored. Otherwise the "-1" or "0" saved in FormClosing
			' converts to True or False, and the click handler is invoked directly with Nothing as
			' its argument.
			If Not oCleAvex.bCheckQtaFasiFinale Then
				tlbImpostazManuale.Checked = False
			Else
				tlbImpostazManuale.Checked = oMenu.GetSettingBus("BSDBAVEX", "RECENT", ".", "ImpostazManuale", "0", " ", "0")

				tlbImpostazManuale_ItemClick(tlbImpostazManuale, Nothing)
			End If

			' Rules and then default values are applied last, after every control already holds
			' its starting value.
			GctlSetRoules()

			GctlApplicaDefaultValue(False)


		Catch ex

			Tmp = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Sub

	Public Overridable Sub FRMDBAVEX_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
		Dim ex As Exception
		Dim Tmp As String

		Try

			' The original title is kept before Apri runs, so code that changes the caption later
			' can rebuild it from this value.
			strMeText = Me.Text

			'inizializza lo stato 

			Apri()


		Catch ex
			Tmp = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try
	End Sub

	''' <summary>
	''' Releases the table instance ids taken in Load. It also saves two flags as the strings "-1"
	''' or "0"; the manual-setting flag is read back by the Load handler on the next opening.
	''' </summary>
	Public Overridable Sub FRMDBAVEX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

		oMenu.ResetTblInstId("TTTABCENT", False, oCleAvex.lIITTTabcent)
		oMenu.ResetTblInstId("TTSTQ", False, oCleAvex.lIITTStq)
		oMenu.ResetTblInstId("TTNNMATR", False, oCleAvex.lIITTnnmatr)


		oMenu.SaveSettingBus("BSDBAVEX", "RECENT", ".", "VisualizzaSospensioni", CLN__STD.NTSCStr(IIf(oCleAvex.bVisualizzaSospensioni, "-1", "0")), " ", "NS.", "NS.", "...")

		oMenu.SaveSettingBus("BSDBAVEX", "RECENT", ".", "ImpostazManuale", CLN__STD.NTSCStr(IIf(tlbImpostazManuale.Checked, "-1", "0")), " ", "NS.", "NS.", "...")

	End Sub

	''' <summary>
	''' Disposes the binding objects, and ignores any exception so that closing never fails here.
	''' </summary>
	Public Overridable Sub FRMDBAVEX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		Dim ex As Exception

		Try

			dcAvex.Dispose()
			dsAvex.Dispose()
		Catch ex

		End Try
	End Sub

End Class
