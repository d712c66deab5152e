' Builds a retail form that shows earlier sales documents ("Precedenti") for a store or a
' customer, backed by an entity object loaded at run time. Init must run first: it stores the
' menu, app and call parameters, builds the form's controls and creates and initialises the
' entity. The Load handler then configures the window, the controls and the filter defaults, reads
' the customer from the call parameters, finds the store from this PC's cash point and either
' fills the grids or leaves the customer columns visible. The splitter position is read from the
' settings on load and saved back on closing.
Imports System.Data
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms.ComboBox
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls


Partial Public Class FRMRESTOR
	Inherits FRM__CHIL

#Region "Database"
	''' <summary>
	''' Returns False and stops if the entity cannot be created or its own Init fails. Load relies
	''' on the oMenu, oApp and oCleStor values set here, so Init must come before the form is shown.
	''' </summary>
	Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param

		' An empty Ditta means no company was passed, so the app's current company is used.
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		GctlTipoDoc = ""

		InitializeComponent()

		' The designer size becomes the minimum, so the user cannot shrink the form below its
		' layout.
		Me.MinimumSize = Me.Size

		Dim strError As String = ""
		Dim objRef As Object = Nothing

		' The entity is created from the named libraries and returned through objRef. On failure
		' the error text is shown and Init returns False with oCleStor left unset.
		If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRESTOR", "BERESTOR", objRef, strError) = False Then
			oApp.MsgBoxErr(oApp.Tr(Me, 130275206206214411, "ERRORE in fase di creazione Entity:" & vbCrLf & strError))
			Return False
		Else
			oCleStor = objRef
		End If

		' Remoting returns whether the entity runs remotely and fills server and port by
		' reference; these three values are passed on to the entity's Init below.
		bRemoting = Menu.Remoting("BNRESTOR", strRemoteServer, strRemotePort)

		' The handler is attached before the entity's Init, so any RemoteEvent raised during that
		' call already reaches GestisciEventiEntity.
		AddHandler CType(oCleStor, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

		If oCleStor.Init(oApp, oScript, oMenu.oCleComm, "TESTMAG", bRemoting, strRemoteServer, strRemotePort) = False Then
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Configures the captions, formats and limits of the grid columns and filter fields. All work
	''' sits inside one Try, so an error is logged but the closing BeginEndInit call still runs.
	''' </summary>
	Public Overridable Sub InitControls()
		Dim ex As Exception
		Dim strErrore As String
		InitControlsBeginEndInit(Me, False)
		Dim TbAzioni As New DataTable
		Dim StTab As New DataTable
		Dim CausChiu As New DataTable
		Dim tblTipoDoc As New DataTable
		Try

			' Missing image files are ignored here, so the buttons just lack an icon and the rest
			' of the setup goes on.
			Try
				cmdSx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
				cmdSu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
				cmdGiu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
				cmdDx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
				cmdCerca.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_cerca.gif")
				cmdImporta.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_conferma.gif")

				cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
				cmdStampa.Image = Image.FromFile(oApp.ChildImageDir & "\print.gif")
			Catch ex
			End Try

			StTab.Columns.Add("cod", GetType(System.String))
			StTab.Columns.Add("val", GetType(System.String))

			StTab.Rows.Add(New Object() {"A", "Accessorio"})
			StTab.Rows.Add(New Object() {"S", "Succedaneo"})

			StTab.AcceptChanges()

			CausChiu.Columns.Add("cod", GetType(System.String))
			CausChiu.Columns.Add("val", GetType(System.String))

			CausChiu.Rows.Add(New Object() {"C", "Speciale cliente\fornitore"})
			CausChiu.Rows.Add(New Object() {"A", "Speciale articolo"})
			CausChiu.Rows.Add(New Object() {"X", "Classe articolo"})
			CausChiu.Rows.Add(New Object() {"K", "Classe cliente\fonitore"})
			CausChiu.Rows.Add(New Object() {"S", "Specifico Articolo-cliente\forn."})
			CausChiu.Rows.Add(New Object() {"J", "Per classe art.\classe cliente\forn."})
			CausChiu.AcceptChanges()



			TbAzioni.Columns.Add("cod", GetType(System.String))
			TbAzioni.Columns.Add("val", GetType(System.String))
			TbAzioni.Rows.Add(New Object() {"V", "Accumulo punti per valore"})
			TbAzioni.Rows.Add(New Object() {"Q", "Accumulo punti per quantità"})
			TbAzioni.Rows.Add(New Object() {"P", "Sconto di riga a percentuale"})
			TbAzioni.Rows.Add(New Object() {"L", "Applica listino di riga"})
			TbAzioni.Rows.Add(New Object() {"T", "Sconto di piede a percentuale"})
			TbAzioni.Rows.Add(New Object() {"U", "Sconto di piede a valore"})
			TbAzioni.Rows.Add(New Object() {"M", "MxN sullo stesso articolo"})
			TbAzioni.Rows.Add(New Object() {"N", "MxN su articoli misti"})
			TbAzioni.Rows.Add(New Object() {"F", "Articolo omaggio raggiunto un valore di spesa"})
			TbAzioni.Rows.Add(New Object() {"A", "Articolo omaggio se acquistati determinati articoli"})
			TbAzioni.AcceptChanges()

			' Code/description pairs for the document type column: mm_tipork stores cod and shows
			' val.
			tblTipoDoc.Columns.Add("cod", GetType(System.String))
			tblTipoDoc.Columns.Add("val", GetType(System.String))

			tblTipoDoc.Rows.Add(New Object() {"A", "Fattura immediata emessa"})
			tblTipoDoc.Rows.Add(New Object() {"B", "DDT emesso"})
			tblTipoDoc.Rows.Add(New Object() {"C", "Corrispettivo"})
			tblTipoDoc.Rows.Add(New Object() {"F", "Ricevuta fiscale emessa"})
			tblTipoDoc.Rows.Add(New Object() {"N", "Nota di accredito emessa"})
			tblTipoDoc.Rows.Add(New Object() {"Q", "Preventivo"})
			tblTipoDoc.Rows.Add(New Object() {"R", "Impegno cliente"})
			tblTipoDoc.Rows.Add(New Object() {"S", "Fattura ricevuta fiscale emessa"})
			tblTipoDoc.Rows.Add(New Object() {"Z", "Bolla di movimentazione interna"})
			tblTipoDoc.AcceptChanges()

			grvPrec.NTSSetParam(oMenu, oApp.Tr(Me, 129464895226301792, "Precedenti"))

			mm_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129464895226458037, "Articolo"), 0, True)
			mm_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129464895226614282, "Descr."), 0, True)
			mm_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129464895226770527, "UMP"), 3, True)

			' Quantities take their display format from the entity, while prices and discounts use
			' the app's amount and discount formats.
			mm_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895226926772, "Quantità"), oCleStor.FormatQta(), 15)
			mm_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227083017, "Prezzo"), oApp.FormatImporti, 15)
			mm_preziva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750835153847908, "Prezzo Ivato"), oApp.FormatImporti, 15)

			mm_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227239262, "Sconto 1"), oApp.FormatSconti, 15)
			mm_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227395507, "Sconto 2"), oApp.FormatSconti, 15)
			mm_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227551752, "Sconto 3"), oApp.FormatSconti, 15)
			mm_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227707997, "Sconto 4"), oApp.FormatSconti, 15)
			mm_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895227864242, "Sconto 5"), oApp.FormatSconti, 15)
			mm_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895228020487, "Sconto 6"), oApp.FormatSconti, 15)
			mm_scontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895228176732, "Sconto a valore"), oApp.FormatImporti, 15)
			mm_scontp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129464895228332977, "Sconto promozione"), oApp.FormatSconti, 15)
			tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129464895228489222, "Data"), True)
			tm_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129464895228645467, "Operatore"), 0, True)
			mm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129592477477656250, "Tipo documento"), tblTipoDoc, "val", "cod")

			' The year column accepts 0 to 9999, while the edAnnoDoc filter field below is limited
			' to 0 to 2099.
			mm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129592477477812500, "Anno"), "0", 4, 0, 9999)
			mm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129592477477968750, "Serie"), SerieMaxLen, True)
			mm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129592477478125000, "Numero"), "0", 9, 0, 999999999)
			tm_tipobf.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129592477478281250, "Tipo bolla/fattura"), 283)
			xx_tipobf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129592477478437500, "Descr. tipo bolla/fattura"), 0, True)

			tm_codstab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129617528408816842, "Negozio"), 315)
			xx_desstab.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129617528408973090, "Descr. Negozio"), 0, True)
			tb_codrere.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129617528409129338, "Reparto"), 340)
			xx_desrere.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129617528409285586, "Descr. Reparto"), 0, True)
			tm_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129617528409441834, "Punto cassa"), 0, True)
			xx_desrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129617528409598082, "Descr. Punto Cassa"), 0, True)

			' A checked box stores "S" and an unchecked one stores "N".
			xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129622999978844950, "Seleziona"), "S", "N")

			tm_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129754178767604341, "Destinazione"), "0", 9, 0, 999999999)
			xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129754178767760571, "Descr. destinazione"), 0, True)

			tm_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130905799493851813, "Cliente"), "0", 9, 0, 999999999)
			xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130905799494008035, "Descr. Cliente"), 0, True)
			xx_taglia.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130905799494328035, "Taglia"), 5, True)


			' From here on are the filter fields above the grid rather than the grid columns.
			edData.NTSSetParam(oMenu, oApp.Tr(Me, 129465451655424298, "Dalla data"), False)
			edOperatore.NTSSetParam(oMenu, oApp.Tr(Me, 129465451655737402, "Operatore"), 20, True)
			edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 129465451656050506, "Descrizione"), 0)
			edArticolo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129465451656363610, "Articolo"), 355, True)
			edNegozio.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129721334502066486, "Negozio"), 315)
			edBarcodeDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130905231490424994, "Barcode"), 0)
			cbTipoDoc.NTSSetParam(oApp.Tr(Me, 130905231728235648, "Tipo Documento"))
			edAnnoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130905231909441715, "Anno"), "0", 4, 0, 2099)
			edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130905232149352844, "Serie"), SerieMaxLen, True)
			edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130905232644478818, "Numero"), "0", 9, 0, 999999999)

			' The operator filter opens the ZOOMOPERAT lookup.
			edOperatore.NTSSetParamZoom("ZOOMOPERAT")


			' The history grid is read-only: rows cannot be deleted, edited or added.
			grvPrec.NTSAllowDelete = False
			grvPrec.NTSAllowUpdate = False
			grvPrec.NTSAllowInsert = False

			' The script hook runs after the standard setup, so a script can override any setting
			' made above.
			NTSScriptExec("InitControls", Me, Nothing)
		Catch ex
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

		' Sits outside the Try, so it runs even when the setup failed.
		InitControlsBeginEndInit(Me, True)

	End Sub

	''' <summary>
	''' Fills the document type filter. The first row, with code " ", is the "all types" choice; the
	''' other codes are a subset of those in the grid's document type column.
	''' </summary>
	Public Overridable Sub CaricaCombo()

		Dim StTab As New DataTable
		Dim ex As Exception
		Dim strErrore As String
		Try
			StTab.Columns.Add("cod", GetType(System.String))
			StTab.Columns.Add("val", GetType(System.String))

			StTab.Rows.Add(New Object() {" ", " -- Tutti --"})

			StTab.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
			StTab.Rows.Add(New Object() {"B", "DDT emesso"})
			StTab.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
			StTab.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
			StTab.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})

			' The table is bound first, then cod is stored as the value and val is shown.
			cbTipoDoc.DataSource = StTab
			cbTipoDoc.ValueMember = "cod"
			cbTipoDoc.DisplayMember = "val"

		Catch ex
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub


	''' <summary>
	''' The order matters: combo data, window mode and font are set before InitControls, and rules
	''' and defaults are applied only after every control is configured.
	''' </summary>
	Public Overridable Sub FRMRESTOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim strErrore As String
		Dim ex As Exception

		Dim tmpDT As New DataTable

		Try

			CaricaCombo()
			' The main panel stays hidden while it is set up and is shown again after the defaults
			' are applied.
			pnAll.Visible = False

			bTouchModeManual = True

			ImpostaMascheraRetail()

			ModificaMaschera()

			Me.InitControls()

			' dPar1 of the call parameters carries the customer. Without call parameters lConto
			' keeps its current value.
			If (oCallParams Is Nothing) = False Then
				lConto = NTSCInt(oCallParams.dPar1)
			End If

			' The start-date filter defaults to today minus three months.
			edData.Text = (Now().AddMonths(-3)).ToShortDateString
			' The saved splitter position is restored, with the current position as the fallback;
			' FormClosing writes the same key.
			slMiddle.Left = NTSCInt(oMenu.GetSettingBus("BSRESTOR", "RECENT", ".", "SplitterPrec", NTSCStr(slMiddle.Left), ".", NTSCStr(slMiddle.Left)))

			' Looks up this PC's cash point in TABREPC, then its department in TABRERE, and takes
			' the store code from that row. If a lookup returns no rows, Rows(0) throws, the Catch
			' logs it and the rest of Load is skipped, pnAll included.
			oMenu.ValCodiceDb(CType(oCleStor, CLERECORE).GetPcName(False), DittaCorrente, "TABREPC", "S", "", tmpDT, "", "", "")
			oMenu.ValCodiceDb(NTSCStr(tmpDT.Rows(0).Item("tb_codrere")), DittaCorrente, "TABRERE", "N", "", tmpDT, "", "", "")
			edNegozio.Text = NTSCStr(tmpDT.Rows(0).Item("tb_codstab"))

			GctlSetRoules()
			GctlApplicaDefaultValue(False)

			pnAll.Visible = True

			' With lConto 0 no customer was passed: the store stays fixed to the cash point's
			' store and the customer columns are shown. Otherwise the customer is already known,
			' its columns are hidden and the grids are filled at once.
			If lConto = 0 Then
				edNegozio.Enabled = False
				tm_conto.Visible = True
				xx_conto.Visible = True
			Else
				tm_conto.Visible = False
				xx_conto.Visible = False

				RiempiGriglie()
			End If

			' In IsBis mode the navigation and print buttons are hidden.
			If IsBis() = True Then
				cmdSx.Visible = False
				cmdSu.Visible = False
				cmdGiu.Visible = False
				cmdDx.Visible = False
				cmdStampa.Visible = False
			End If

		Catch ex
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

	''' <summary>
	''' Saves the splitter position under the same section and key that Load reads.
	''' </summary>
	Public Overridable Sub FRMRESTOR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim strErrore As String
		Dim ex As Exception

		Try

			oMenu.SaveSettingBus("BSRESTOR", "RECENT", ".", "SplitterPrec", NTSCStr(slMiddle.Left), ".", "NS.", "NS.", "NN.")

		Catch ex
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

	''' <summary>
	''' Each setting's default is passed as a string and compared with True, so "0" reads as False
	''' and "-1" as True. The title bar is shown by default, but the form opens maximised unless
	''' SempreTuttoSchermo is set to off.
	''' </summary>
	Public Overridable Sub ImpostaMascheraRetail()
		Dim ex As Exception
		Dim strErrore As String

		Try

			If oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0") = True Then
				Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
				Me.WindowState = Windows.Forms.FormWindowState.Maximized
			End If

			If oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1") = True Then
				Me.WindowState = Windows.Forms.FormWindowState.Maximized
			End If

		Catch ex
			strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub

	''' <summary>
	''' Reads the font name and size from the user options and calls ImpostaFont only when they
	''' differ from Tahoma 8.25. For example, Tahoma at size 10 triggers it, while the defaults
	''' leave the designer fonts alone. No Return is reached, so the function yields the default
	''' False.
	''' </summary>
	Public Overridable Function ModificaMaschera() As Boolean
		Dim St As String
		Dim ex As Exception
		Dim imp As Decimal


		Try

			imp = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
			St = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

			If imp <> 8.25 Or St <> "Tahoma" Then
				ImpostaFont(Me, St, imp)
			End If


		Catch ex
			Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Function

#End Region


End Class
