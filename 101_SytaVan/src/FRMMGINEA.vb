' A dialog that shows one line being processed by the CLEMGELAR entity and asks the user for a new
' value, reporting the choice in nIneaRichiesta: 2 after OK (also writing the value to
' oCleElar.dIneaNuovovalore), 1 after Salta and 0 after Fine. Init must run first to set oMenu,
' oApp and the company and to build the controls, then InitEntity must attach the entity, because
' Load and InitControls both read oCleElar. Load calls InitControls, copies the entity's fields
' into the controls, and asks the entity's *_Validated methods for each description label. Every
' handler passes exceptions to GestError instead of rethrowing them.
Partial Class FRMMGINEA
    'Entity
    Public oCleElar As CLEMGELAR
    'Parametri
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Number format for the price fields, built in InitControls from the currency's decimal count.
    ''' </summary>
    Public FORMAT_CAMPO As String
    Public nIneaRichiesta As Integer
    Public strIneaCodart As String
    Public strIneaDescr As String

	Public Overridable Sub InitControls()
		With Me

			' Wraps the setup between a False and a True call; the closing call sits outside the
			' Try, so it runs even when setup fails.
			.InitControlsBeginEndInit(Me, False)
			Try

				' Chr(48) is "0", so the pattern gets one zero per decimal returned for the
				' entity's currency; for example, 2 decimals give "#,##0.00".
				.FORMAT_CAMPO = "#,##0." & "".PadLeft(oMenu.TrovaNdecSuPrzUn(oCleElar.nIneaCodvalu), Chr(48))

				edCodart.NTSSetParam(oMenu, oApp.Tr(Me, 128693346674903020, "Articolo"), 0)			'"Articolo"
				edUnmis.NTSSetParam(oMenu, oApp.Tr(Me, 128693346675059319, "Unità di misura"), 0)			'"Unità di misura"
				edFase.NTSSetParam(oMenu, oApp.Tr(Me, 128693346675215618, "Fase"), "0")			'"Fase"
				edConto.NTSSetParam(oMenu, oApp.Tr(Me, 128693346675997113, "Conto"), "0")			'"Conto"
                edCoddest.NTSSetParam(oMenu, oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), "0", 9, -1, 999999999)			'"Destinazione diversa"
                ' Ties the destination field to the account field; Load likewise passes the
                ' account to edCoddest_Validated.
                edCoddest.CliePerDestdiv = edConto
				ckNetto.NTSSetParam(oMenu, oApp.Tr(Me, 128693346676153412, "Prezzo netto"), "S", "N")			'"Prezzo netto"
				edDtulcar.NTSSetParam(oMenu, oApp.Tr(Me, 128693346677091206, "Data ultimo carico"), True)			'"Data ultimo carico"
				edEsist.NTSSetParam(oMenu, oApp.Tr(Me, 128693346677247505, "Esistenza magazzino 1"), oApp.FormatQta)			'"Esistenza magazzino 1"
				edAquant.NTSSetParam(oMenu, oApp.Tr(Me, 128693346677716402, "a quantità"), oApp.FormatQta)			'"a quantità"
				edNuovovalore.NTSSetParam(oMenu, oApp.Tr(Me, 128693346678497897, "Val. modificato"), .FORMAT_CAMPO, 12, 0, 999999999999)			'"Val. modificato"
				edDaquant.NTSSetParam(oMenu, oApp.Tr(Me, 128693346678810495, "Da quantità"), oApp.FormatQta)			'"Da quantità"
				edPrezzoattuale.NTSSetParam(oMenu, oApp.Tr(Me, 128693346678966794, "Valore attuale"), .FORMAT_CAMPO)			'"Valore attuale"
				edPrezzobase.NTSSetParam(oMenu, oApp.Tr(Me, 128693346679123093, "Valore base"), .FORMAT_CAMPO)			'"Valore base"

				' Everything except edNuovovalore is made read-only, so the new value is the only
				' thing the user can change.
				edCodart.Enabled = False
				edUnmis.Enabled = False
				edFase.Enabled = False
				edConto.Enabled = False
                edCoddest.Enabled = False
				ckNetto.Enabled = False
				edDtulcar.Enabled = False
				edEsist.Enabled = False
				edAquant.Enabled = False
				edDaquant.Enabled = False
				edPrezzoattuale.Enabled = False
				edPrezzobase.Enabled = False

				.NTSScriptExec("InitControls", Me, Nothing)

			Catch ex As Exception

				Dim ErrMessage As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

			End Try

			.InitControlsBeginEndInit(Me, True)
		End With

	End Sub
	''' <summary>
	''' Each call adds another RemoteEvent handler, so calling it twice for the same entity
	''' subscribes GestisciEventiEntity twice.
	''' </summary>
	Public Overridable Sub InitEntity(ByRef cleElar As CLEMGELAR)
		oCleElar = cleElar
		AddHandler oCleElar.RemoteEvent, AddressOf GestisciEventiEntity
	End Sub
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param
		' An empty Ditta falls back to the application's current company.
		If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
		
        GctlTipoDoc = ""

		InitializeComponent()
		' Taken after InitializeComponent, so the form cannot shrink below its designed size.
		Me.MinimumSize = Me.Size

		Return True

	End Function

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Try

            ' The entity is updated only on this path; Salta and Fine leave dIneaNuovovalore
            ' untouched.
            oCleElar.dIneaNuovovalore = SytaVan.CLN__STD.NTSCDec(edNuovovalore.Text)
            nIneaRichiesta = 2
            Me.Close()

        Catch ex As Exception

            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdSalta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalta.Click

        Try

            nIneaRichiesta = 1
            Me.Close()

        Catch ex As Exception

            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFine.Click
        Try

            nIneaRichiesta = 0
            Me.Close()

        Catch ex As Exception

            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub FRMMGINEA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileStruct As System.Data.DataSet
        Dim strMsg As String = ""

        Dim dtbTemp As New DataTable
        FileStruct = Nothing

        Try

            InitControls()

            ' The account is validated only when it is nonzero; a failed check clears the label
            ' instead of showing an error.
            edConto.Text = SytaVan.CLN__STD.NTSCStr(oCleElar.lIneaConto)
            If oCleElar.lIneaConto <> 0 Then
                If Not oCleElar.edConto_Validated(SytaVan.CLN__STD.NTSCInt(edConto.Text), strMsg) Then
                    lbXx_Conto.Text = ""
                Else
                    lbXx_Conto.Text = strMsg
                End If
            End If

            edCoddest.Text = SytaVan.CLN__STD.NTSCStr(oCleElar.lIneaCoddest)
            ' Unlike the account above, this tests for a positive account, and the destination is
            ' checked against that account.
            If oCleElar.lIneaConto > 0 Then
                If Not oCleElar.edCoddest_Validated(SytaVan.CLN__STD.NTSCInt(edCoddest.Text), oCleElar.lIneaConto, strMsg) Then
                    lbCoddest.Text = ""
                Else
                    lbCoddest.Text = strMsg
                End If
            End If

            ' When the price-list article code differs from the line's article code, the
            ' price-list code is shown and used for validation and stock.
            If oCleElar.strIneaCodart <> oCleElar.strIneaCodartListini Then
                edCodart.Text = oCleElar.strIneaCodartListini
            Else
                edCodart.Text = oCleElar.strIneaCodart
            End If
            If edCodart.Text <> "" Then
                If Not oCleElar.edCodart_Validated(edCodart.Text, strMsg, dtbTemp) Then
                    lbXx_Codart.Text = ""
                Else
                    lbXx_Codart.Text = strMsg
                    ' Reads the first row that edCodart_Validated put into dtbTemp; "S" in
                    ' ar_inesaur shows the warning.
                    If SytaVan.CLN__STD.NTSCStr(dtbTemp.Rows(0).Item("ar_inesaur")) = "S" Then
                        lbInesaur.Text = "ARTICOLO IN ESAURIMENTO!"
                    End If
                    oCleElar.GetEsistenza(edCodart.Text, lbEsist.Text, edEsist.Text, edDtulcar.Text)
                End If
            Else
                ' With no article shown, the other-warehouses button is turned off, and
                ' cmdAltriMag_Click also exits on a disabled button.
                GctlSetVisEnab(cmdAltriMag, False)
            End If

            edFase.Text = SytaVan.CLN__STD.NTSCStr(oCleElar.nIneaFase)
            lbXx_Fase.Text = ""
            If oCleElar.nIneaFase <> 0 Then
                If Not oCleElar.edFase_Validated(SytaVan.CLN__STD.NTSCInt(edFase.Text), edCodart.Text, strMsg) Then
                    lbXx_Fase.Text = ""
                Else
                    lbXx_Fase.Text = strMsg
                End If
            End If

            ' Both branches fill the prices the same way; only the currency label changes, showing
            ' the validated currency description for a nonzero code and Euro otherwise.
            If oCleElar.nIneaCodvalu <> 0 Then
                edPrezzobase.Text = Format(oCleElar.dIneaPrezzobase, FORMAT_CAMPO)
                edPrezzoattuale.Text = Format(oCleElar.dIneaPrezzoattuale, FORMAT_CAMPO)
                If Not oCleElar.Codvalu_Validated(oCleElar.nIneaCodvalu, strMsg) Then
                    lbValuta.Text = ""
                Else
                    lbValuta.Text = oApp.Tr(Me, 130421083566229134, "Elaborazione in : |" & strMsg & "|") ' "Elaborazione in : |" & strMsg & "|"
                End If
            Else
                edPrezzobase.Text = Format(oCleElar.dIneaPrezzobase, FORMAT_CAMPO)
                edPrezzoattuale.Text = Format(oCleElar.dIneaPrezzoattuale, FORMAT_CAMPO)
                lbValuta.Text = oApp.Tr(Me, 130421083779352770, "Elaborazione in : Euro") ' "Elaborazione in : Euro"
            End If
            edNuovovalore.Text = Format(oCleElar.dIneaNuovovalore, FORMAT_CAMPO)

            lbDatabase.Text = oCleElar.strIneaDatabase
            lbDataattuale.Text = oCleElar.strIneaDataattuale
            edDaquant.Text = SytaVan.CLN__STD.NTSCStr(oCleElar.dIneaDaquant)
            edAquant.Text = SytaVan.CLN__STD.NTSCStr(oCleElar.dIneaAquant)
            edUnmis.Text = oCleElar.strIneaUnmis
            ' Only "S" checks the box; any other value, including empty, leaves it unchecked.
            ckNetto.Checked = CBool(IIf(oCleElar.strIneaNetto = "S", True, False))

            GctlSetRoules()

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdAltriMag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAltriMag.Click
        Dim cldRighe As New CLE__CLDP
        Try

            ' The guard tests the entity's article code, but the child form gets edCodart.Text,
            ' which may hold the price-list code chosen in Load.
            If Not cmdAltriMag.Enabled Or Trim(oCleElar.strIneaCodart) = "" Then Exit Sub

            cldRighe.strPar1 = "BNMGELAR"
            cldRighe.strPar2 = edCodart.Text
            cldRighe.dPar1 = 0

            ' Opens FRMMGHLAP for the article shown, passing cldRighe as its parameters.
            oMenu.RunChild("SytaVan", "FRMMGHLAP", "", DittaCorrente, "", "BNMGARMD", cldRighe, "", True, True)

        Catch ex As Exception

            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub FRMMGINEA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim act As System.Windows.Forms.Control = Nothing
        Try
            ' Enter works like OK, so the typed value is saved and the form closes.
            If e.KeyCode = Keys.Enter Then
                cmdOk_Click(Me, Nothing)
            End If
        Catch ex As Exception
            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMMGINEA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            ' Runs once, on first activation, so the user can type the new value straight away.
            Me.edNuovovalore.Focus()

        Catch ex As Exception
            Dim ErrMsg As String = SytaVan.CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
End Class
