' Collects a bill-of-materials article code, its phase, a unit of measure, a package count, and
' either a BOM version or a validity date, then closes with bOk telling the caller whether the
' entry was confirmed. Init must run first: it sets the menu, the app and the company, and builds
' the controls. InitEntity must then supply oCleBoll before the user validates an article code,
' because that handler asks oCleBoll for units and the current version. Loading the form sets up
' the fields, and F5 opens zoom lookups that depend on which field has focus.
Imports SytaVan.CLN__STD


Partial Public Class FRMVESEAR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Only edCodart_ValidatedAndChanged reads this here; if it is still Nothing, the resulting
    ''' exception goes to GestErr.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Copied into edDatavalDB once on Load, so changing it after Load does not update the field.
    ''' </summary>
    Public strDataValDb As String = "01/01/2011"
    ''' <summary>
    ''' Becomes True only when cmdOk_Click passes both of its checks; the caller reads it after the
    ''' form closes.
    ''' </summary>
    Public bOk As Boolean = False

    ''' <summary>
    ''' Always returns True unless an exception escapes; an empty Ditta falls back to the
    ''' application's company.
    ''' </summary>
    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Me.oMenu = Menu
        Me.oApp = oMenu.App
        Me.oCallParams = Param

        'Impostazione della ditta
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        'gestione controlli based on NTSFRMBASE
        Me.InitializeComponent()
        ' Set after InitializeComponent so the designed size becomes the smallest size the form
        ' can take.
        Me.MinimumSize = Me.Size

        Return True

    End Function

    Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL)

        Me.oCleBoll = cleBoll

        ' Each call adds one more subscription, so two calls would run GestisciEventiEntity twice
        ' for each event.
        AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        ' The closing InitControlsBeginEndInit call sits outside the Try, so it still runs when
        ' setup fails and GestErr handles the error.
        Me.InitControlsBeginEndInit(Me, False)
        Try

            edCodart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128553203421875805, "Codice articolo"), 1, True)
            edFase.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129502948888681641, "Fase articolo"), 2)
            ' Links the phase field to the article field so that phases relate to the chosen
            ' article.
            edFase.ArtiPerFase = edCodart
            edDatavalDB.NTSSetParam(oMenu, oApp.Tr(Me, 129502958353564453, "Data validità DB"), False)
            cbUnmis.NTSSetParam(oApp.Tr(Me, 129502949856738281, "Unità di misura colli"))
            edColli.NTSSetParam(oMenu, oApp.Tr(Me, 129502949355468750, "Colli"), oApp.FormatQta)


            edVersDB.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130782459240210706, "Versione"), 370, True)

            ' Runs after the standard parameters are set, so a script can override them.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch exc As Exception
            CLN__STD.GestErr(exc, Me, "")
        End Try

        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMVESEAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '-----------------------------------------------------------------
        'Carica il control di un form 
        '----------------------------------------------------------------


        Try

            Me.InitControls()
            Me.GctlSetRoules()
            'imposto la data fissa
            edDatavalDB.Text = Me.strDataValDb

            'in base al tipo di distinta mostro o nascondo alcuni campi
            If oApp.oGvar.UsaVersioneDistinta = True Then
                Me.lbData.Visible = False
                Me.edDatavalDB.Visible = False
            Else
                Me.lbVersione.Visible = False
                Me.edVersDB.Visible = False
            End If

        Catch exc As Exception

            Me.Cursor = Cursors.Default
            CLN__STD.GestErr(exc, Me, "")
        End Try

    End Sub

    Public Overridable Sub FRMVESEAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim ctlFocus As Control = Nothing

        Try
            ' F5 triggers this only without Ctrl, Alt or Shift; e.Handled stops further handling
            ' of the key.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then ' Esegue Zoom
                Zoom()
                e.Handled = True

            End If

        Catch exc As Exception

            CLN__STD.GestErr(exc, Me, "")

        End Try


    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Try

            ' Commits the value of the field still being edited, so the checks below read current
            ' text.
            Me.ValidaLastControl()

            'controllo che sia indicato la testata distinta
            If Me.edCodart.Text.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129502955432968750, "Indicare il codice distinta base"))
                Exit Sub
            End If

            'Se qta = 0 non faccio impegno
            If NTSCDec(Me.edColli.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129503477652626953, "Indicare una quantità diversa da 0"))
                Exit Sub
            End If

            'decido di fare impegno o meno
            Me.bOk = True


            Me.Close()

        Catch exc As Exception

            Me.Cursor = Cursors.Default
            CLN__STD.GestErr(exc, Me, "")

        End Try

    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        '-----------------------------------------------------------------
        'Mantiene la situazione precedente 
        '-----------------------------------------------------------------

        Me.bOk = False
        Me.Close()

    End Sub

    Public Overridable Sub Zoom()

        Dim oParam As New CLE__CLDP

        Try
            ' ContainsFocus also matches focus held by a child editor inside the phase field,
            ' while the version branch needs the field itself to be focused.
            If edFase.ContainsFocus Then
                NTSZOOM.strIn = Me.edFase.Text
                ' The article code goes to the zoom in strTipo; the field is rewritten only when
                ' the returned code differs.
                oParam.strTipo = Me.edCodart.Text
                NTSZOOM.ZoomStrIn("ZOOMARTFASI", Me.DittaCorrente, oParam)

                If NTSZOOM.strIn <> Me.edFase.Text Then
                    Me.edFase.Text = NTSZOOM.strIn
                End If
            ElseIf edVersDB.Focused Then
                ' Starts the version zoom empty, with the article in strPar1; a blank result is
                ' ignored, so cancelling keeps the current version.
                NTSZOOM.strIn = ""
                oParam.strPar1 = Me.edCodart.Text
                NTSZOOM.ZoomStrIn("ZOOMVERSDB", Me.DittaCorrente, oParam)

                If NTSZOOM.strIn.Trim <> "" Then
                    If NTSZOOM.strIn <> Me.edVersDB.Text Then
                        Me.edVersDB.Text = NTSZOOM.strIn
                    End If
                End If
            Else

                ' Every other field falls back to the standard zoom.
                Me.NTSCallStandardZoom()

            End If

        Catch exc As Exception

            CLN__STD.GestErr(exc, Me, "")
        End Try

    End Sub

    Public Overridable Sub edCodart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodart.Leave

    End Sub

    Public Overridable Sub edCodart_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodart.ValidatedAndChanged

        Dim strArticoloDB As String = ""
        Dim strArticoloDBSplit() As String = Nothing
        Dim artidttUnmis As New DataTable
        Dim strdttdatiArticolo As New DataTable
        Try

            'in fase di salvataggio reimposto valore precedente per sfruttare zoom e verifica che fossero cambiati
            Me.edVersDB.Text = ""

            If Me.edCodart.Text.Trim = "" Then Exit Sub

            'verifico il tipo ARTICO della distinta base inserito
            Dim strMsgErr As String = ""
            ' An unknown code restores the previous value and stops before units or version load.
            If Me.oMenu.ValCodiceDb(Me.edCodart.Text.Trim, Me.DittaCorrente, "ARTICO", "S", strMsgErr, Nothing, "", "", "") = False Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129502955971601563, "Attenzione!" & vbNewLine & "Codice distinta base inesistente."))
                Me.edCodart.Text = Me.edCodart.OldEditValue.ToString
                Exit Sub
            End If

            strArticoloDB = Me.oCleBoll.GetArticoUnMis(Me.edCodart.Text, False)
            ' Units arrive joined by "§": "PZ§KG" becomes two rows, PZ and KG, while an empty
            ' string gives one empty row.
            strArticoloDBSplit = strArticoloDB.Split("§"c)

            artidttUnmis.Columns.Add("tb_codumis", GetType(String))
            For i As Integer = 0 To strArticoloDBSplit.Length - 1
                artidttUnmis.Rows.Add(strArticoloDBSplit(i))
            Next
            artidttUnmis.AcceptChanges()
            ' Binds a copy because the Finally block clears and disposes the original table.
            Me.cbUnmis.DataSource = artidttUnmis.Copy()
            Me.cbUnmis.ValueMember = "tb_codumis"
            Me.cbUnmis.DisplayMember = "tb_codumis"

            'carico il valore della versione 
            If Me.oCleBoll.RitornaDatiDistintaBase(Me.edCodart.Text.ToUpper, strdttdatiArticolo) = True Then
                ' Only row 0 is read; a null or blank db_verscorr leaves the version empty.
                If strdttdatiArticolo.Rows(0).Item("db_verscorr").Equals(System.DBNull.Value) = False Then
                    If NTSCStr(strdttdatiArticolo.Rows(0).Item("db_verscorr")).Trim <> "" Then Me.edVersDB.Text = NTSCStr(strdttdatiArticolo.Rows(0).Item("db_verscorr"))
                End If
            End If


        Catch exc As Exception
            CLN__STD.GestErr(exc, Me, "")
        Finally
            ' Runs on every exit path, including the early Exit Sub returns, so both working
            ' tables are released.
            artidttUnmis.Clear()
            artidttUnmis.Dispose()
            strdttdatiArticolo.Clear()
            strdttdatiArticolo.Dispose()
        End Try


    End Sub

End Class
