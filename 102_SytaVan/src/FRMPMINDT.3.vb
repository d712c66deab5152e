' Code-behind for a form where the user fills in a document record: destination, document,
' protocol year, number and series, up to three recipients and four copy recipients, each with a
' transmission type. InitControls sets captions and which fields can be edited, and the Load
' handler calls it before it binds the combo lists, writes defaults and reads the folder settings.
' Shared state goes through oCleAvut: the commessa and task ids are read from it, and the module
' flags and folder paths are written to it. Checking "Eseguito" stamps the date and operator, and
' leaving a recipient code looks it up to show its description.
#Region "Imports"
Imports BEPMAVUT
Imports BN__STD
Imports BN__CHIL
#End Region

Partial Public Class FRMPMINDT
    Inherits FRM__CHIL

    'FUNZIONI/PROCEDURE

    Public Overridable Sub InitControls()
        ' The call with False before the setup and the call with True at the end bracket all the
        ' control changes below, so the closing call must run even when a step fails; that is why
        ' it sits outside the Try.
        InitControlsBeginEndInit(Me, False)
        Try

            ' Each NTSSetParam gets a caption translated through oApp.Tr, keyed by its own numeric
            ' id; the English-looking text is the fallback caption.
            edDes.NTSSetParam(oMenu, oApp.Tr(Me, 129612474122338038, "Destinazione: "), 0)
            edDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129612474122650504, "Documento: "), 0)
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129612474123119203, "Prot. (Anno)"), "0")
            edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 129612474123275436, "Prot. (Numero)"), "0")
            ' The series field gets CLN__STD.SerieMaxLen as its third argument, while the other
            ' text fields get 0 or "0".
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 129612474123431669, "Prot. (Serie)"), CLN__STD.SerieMaxLen)
            edRifCliente.NTSSetParam(oMenu, oApp.Tr(Me, 129612474123744135, "Rif. Cliente"), 0)
            edOggetto.NTSSetParam(oMenu, oApp.Tr(Me, 129612474124056601, "Oggetto"), 0)
            edOperat.NTSSetParam(oMenu, oApp.Tr(Me, 129612474124369067, "Operatore esecutore"), 0)
            edDataelab.NTSSetParam(oMenu, oApp.Tr(Me, 129612474124681533, "Data compilazione"), True)
            ' The check box gets "S" and "N" as its two values, and the transmission-type combos
            ' below get only a caption.
            ckEseguito.NTSSetParam(oMenu, oApp.Tr(Me, 129612474124837766, "Eseguito"), "S", "N")
            cbInvio.NTSSetParam(oApp.Tr(Me, 129612474124993999, "Invio autom. ai destin."))
            edAllegati.NTSSetParam(oMenu, oApp.Tr(Me, 129612474125462698, "Allegati"), 0)
            cbTipotrasm3.NTSSetParam(oApp.Tr(Me, 129612474126400096, "Tipo trasm. mess."))
            cbTipotrasm2.NTSSetParam(oApp.Tr(Me, 129612474126556329, "Tipo trasm. mess."))
            cbTipotrasm1.NTSSetParam(oApp.Tr(Me, 129612474126712562, "Tipo trasm. mess."))
            edDestin3.NTSSetParam(oMenu, oApp.Tr(Me, 129612474127025028, "Destinatario 3"), "0")
            edDestin2.NTSSetParam(oMenu, oApp.Tr(Me, 129612474127493727, "Destinatario 2"), "0")
            edDestin1.NTSSetParam(oMenu, oApp.Tr(Me, 129612474127962426, "Destinatario 1"), "0")
            cbTipotrasm7.NTSSetParam(oApp.Tr(Me, 129612474128274892, "Tipo trasm. mess."))
            edDesCC4.NTSSetParam(oMenu, oApp.Tr(Me, 129612474128587358, "Dest. per con. 4"), "0")
            cbTipotrasm6.NTSSetParam(oApp.Tr(Me, 129612474129368523, "Tipo trasm. mess."))
            cbTipotrasm5.NTSSetParam(oApp.Tr(Me, 129612474129524756, "Tipo trasm. mess."))
            cbTipotrasm4.NTSSetParam(oApp.Tr(Me, 129612474129680989, "Tipo trasm. mess."))
            edDesCC3.NTSSetParam(oMenu, oApp.Tr(Me, 129612474129993455, "Dest. per con. 3"), "0")
            edDesCC2.NTSSetParam(oMenu, oApp.Tr(Me, 129612474130462154, "Dest. per con. 2"), "0")
            edDesCC1.NTSSetParam(oMenu, oApp.Tr(Me, 129612474130930853, "Dest. per con. 1"), "0")
            edNomedocf.NTSSetParam(oMenu, oApp.Tr(Me, 129612474131243319, "Nome Doc. (fisico) "), 0)
            edNomedoc.NTSSetParam(oMenu, oApp.Tr(Me, 129612474131555785, "Nome Doc. "), 0)
            edNomemodf.NTSSetParam(oMenu, oApp.Tr(Me, 129612474131868251, "Nome Mod. (fisico) "), 0)
            edNomemod.NTSSetParam(oMenu, oApp.Tr(Me, 129612474132180717, "Nome Mod."), 0)
            edSottocartella.NTSSetParam(oMenu, oApp.Tr(Me, 129612474132493183, "Sottocartella per Doc."), 0)
            edDocumento.NTSSetParam(oMenu, oApp.Tr(Me, 129612474132961882, "Prog. Documento"), "0")
            edTask.NTSSetParam(oMenu, oApp.Tr(Me, 129612474133274348, "Id. Task"), "0")
            edCommessa.NTSSetParam(oMenu, oApp.Tr(Me, 129612474133586814, "Cod. Commessa"), "0")

            '------------------------------------------------------------------------------------------------------------------
            edNomemodf.Enabled = False
            ' Physical file names, operator, commessa, task and document progressive are
            ' read-only; the commessa, task and document fields are filled in Load, and the
            ' operator is filled by ckEseguito_CheckedChanged.
            edNomedocf.Enabled = False
            edOperat.Enabled = False
            edCommessa.Enabled = False
            edTask.Enabled = False
            edDocumento.Enabled = False
            ' These four fields have NTSForzaVisZoom turned on; F5 in FRMPMINDT_KeyDown is the
            ' keyboard route to Zoom.
            edNomemod.NTSForzaVisZoom = True
            edNomedoc.NTSForzaVisZoom = True
            edDoc.NTSForzaVisZoom = True
            edDes.NTSForzaVisZoom = True

            ' The "InitControls" script hook runs last, so it sees the captions and enabled states
            ' already set.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' An error here is logged and reported but does not stop Load, which still binds data
            ' to whatever was set up.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Builds the form state in a fixed order: control parameters, module flags, combo data
    ''' sources, default values, folder options, then GctlSetRoules.
    ''' </summary>
    Public Overridable Sub FRMPMINDT_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Each combo gets its own DataTable, even where the rows are identical.
        Dim dtMyEnabled As New DataTable
        Dim dtYourEnabled As New DataTable
        Dim dtTheirEnabled As New DataTable
        Dim dtter4 As New DataTable
        Dim dtter5 As New DataTable
        Dim dtter6 As New DataTable
        Dim dtter7 As New DataTable
        Dim dtter8 As New DataTable
        Dim dtter9 As New DataTable

        Try

            ' Must come first so that the captions and parameters are set before data sources and
            ' values are assigned.
            InitControls()

            '------------------------------------------------------------------------------------------------------------------

            oCleAvut.bModPM = (oMenu.ModuliDittaDitt(DittaCorrente) And 131072) <> 0
            ' bModPM, set just above, is True only when bit 131072 of the company's module value
            ' is set; for example, 131073 And 131072 gives 131072, so True, while 1 And 131072
            ' gives 0, so False. The GestTabcont option defaults to "0", which CBool turns into
            ' False.
            oCleAvut.bGestTabcont = CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "GestTabcont", "0", " ", "0"))
            'inserisco codici e descrizione nella collection-----------------------
            dtMyEnabled.Columns.Add("cod", GetType(String))
            ' Each lookup table has two columns: "cod" is the value stored through SelectedValue,
            ' and "val" is the text the user sees.
            dtMyEnabled.Columns.Add("val", GetType(String))
            ' Send modes: N manual only, R on release, A on start, E on fulfilment.
            dtMyEnabled.Rows.Add("N", "no, solo manuale")
            dtMyEnabled.Rows.Add("R", "si, al rilascio")
            dtMyEnabled.Rows.Add("A", "si, all'avvio")
            dtMyEnabled.Rows.Add("E", "si, all'evasione")

            ' AcceptChanges leaves the lookup rows in the Unchanged state before they are bound.
            dtMyEnabled.AcceptChanges()
            cbInvio.DataSource = dtMyEnabled
            cbInvio.ValueMember = "cod"
            cbInvio.DisplayMember = "val"

            ' The seven transmission combos each get a separate table with the same four codes,
            ' because combos bound to one shared table in the same binding context would share a
            ' current position and change their selection together.
            dtYourEnabled.Columns.Add("cod", GetType(String))
            dtYourEnabled.Columns.Add("val", GetType(String))
            dtYourEnabled.Rows.Add("S", "e-mail")
            dtYourEnabled.Rows.Add("N", "fax")
            dtYourEnabled.Rows.Add("W", "winfax")
            dtYourEnabled.Rows.Add("A", "altro")

            dtYourEnabled.AcceptChanges()
            cbTipotrasm1.DataSource = dtYourEnabled
            cbTipotrasm1.ValueMember = "cod"
            cbTipotrasm1.DisplayMember = "val"

            dtTheirEnabled.Columns.Add("cod", GetType(String))
            dtTheirEnabled.Columns.Add("val", GetType(String))
            dtTheirEnabled.Rows.Add("S", "e-mail")
            dtTheirEnabled.Rows.Add("N", "fax")
            dtTheirEnabled.Rows.Add("W", "winfax")
            dtTheirEnabled.Rows.Add("A", "altro")

            dtTheirEnabled.AcceptChanges()
            cbTipotrasm2.DataSource = dtTheirEnabled
            cbTipotrasm2.ValueMember = "cod"
            cbTipotrasm2.DisplayMember = "val"

            dtter4.Columns.Add("cod", GetType(String))
            dtter4.Columns.Add("val", GetType(String))
            dtter4.Rows.Add("S", "e-mail")
            dtter4.Rows.Add("N", "fax")
            dtter4.Rows.Add("W", "winfax")
            dtter4.Rows.Add("A", "altro")

            dtter4.AcceptChanges()
            cbTipotrasm3.DataSource = dtter4
            cbTipotrasm3.ValueMember = "cod"
            cbTipotrasm3.DisplayMember = "val"

            dtter5.Columns.Add("cod", GetType(String))
            dtter5.Columns.Add("val", GetType(String))
            dtter5.Rows.Add("S", "e-mail")
            dtter5.Rows.Add("N", "fax")
            dtter5.Rows.Add("W", "winfax")
            dtter5.Rows.Add("A", "altro")

            dtter5.AcceptChanges()
            cbTipotrasm4.DataSource = dtter5
            cbTipotrasm4.ValueMember = "cod"
            cbTipotrasm4.DisplayMember = "val"

            dtter6.Columns.Add("cod", GetType(String))
            dtter6.Columns.Add("val", GetType(String))
            dtter6.Rows.Add("S", "e-mail")
            dtter6.Rows.Add("N", "fax")
            dtter6.Rows.Add("W", "winfax")
            dtter6.Rows.Add("A", "altro")

            dtter6.AcceptChanges()
            cbTipotrasm5.DataSource = dtter6
            cbTipotrasm5.ValueMember = "cod"
            cbTipotrasm5.DisplayMember = "val"

            dtter7.Columns.Add("cod", GetType(String))
            dtter7.Columns.Add("val", GetType(String))
            dtter7.Rows.Add("S", "e-mail")
            dtter7.Rows.Add("N", "fax")
            dtter7.Rows.Add("W", "winfax")
            dtter7.Rows.Add("A", "altro")

            dtter7.AcceptChanges()
            cbTipotrasm6.DataSource = dtter7
            cbTipotrasm6.ValueMember = "cod"
            cbTipotrasm6.DisplayMember = "val"

            dtter8.Columns.Add("cod", GetType(String))
            dtter8.Columns.Add("val", GetType(String))
            dtter8.Rows.Add("S", "e-mail")
            dtter8.Rows.Add("N", "fax")
            dtter8.Rows.Add("W", "winfax")
            dtter8.Rows.Add("A", "altro")

            dtter8.AcceptChanges()
            cbTipotrasm7.DataSource = dtter8
            cbTipotrasm7.ValueMember = "cod"
            cbTipotrasm7.DisplayMember = "val"
            '----------------------------------------------------------------------
            edCommessa.Text = CLN__STD.NTSCStr(oCleAvut.lIndtCommessa)
            ' Commessa and task ids come from oCleAvut, so the caller must set them before the
            ' form loads; the document progressive comes from oCleAvut.LegNuma().
            edTask.Text = CLN__STD.NTSCStr(oCleAvut.lIndtTaskid)
            edDocumento.Text = CLN__STD.NTSCStr(oCleAvut.LegNuma())
            ' Every field is reset to a blank or zero default, so a reused form instance starts
            ' empty.
            edSottocartella.Text = ""
            edNomemod.Text = ""
            edNomemodf.Text = ""
            edNomedoc.Text = ""
            edNomedocf.Text = ""
            ' Set after binding, so "N" matches a row of the lookup table and shows "no, solo
            ' manuale".
            cbInvio.SelectedValue = "N"
            ckEseguito.Checked = False
            edDataelab.Text = ""
            edOperat.Text = ""
            ' The series defaults to a single space rather than an empty string.
            edSerie.Text = " "
            edNumero.Text = "0"
            edAnno.Text = "0"
            edOggetto.Text = ""
            edRifCliente.Text = ""
            edAllegati.Text = ""
            ' Recipient codes start at "0", which the Validated handlers treat as "no recipient".
            edDestin1.Text = "0"
            edDestin2.Text = "0"
            edDestin3.Text = "0"
            edDesCC1.Text = "0"
            edDesCC2.Text = "0"
            edDesCC3.Text = "0"
            edDesCC4.Text = "0"
            lbXxDestin1.Text = ""
            lbXxDestin2.Text = ""
            lbXxDestin3.Text = ""
            lbXxDesCC1.Text = ""
            lbXxDesCC2.Text = ""
            lbXxDesCC3.Text = ""
            lbXxDesCC4.Text = ""
            ' All seven transmission types default to "A" ("altro").
            cbTipotrasm1.SelectedValue = "A"
            cbTipotrasm2.SelectedValue = "A"
            cbTipotrasm3.SelectedValue = "A"
            cbTipotrasm4.SelectedValue = "A"
            cbTipotrasm5.SelectedValue = "A"
            cbTipotrasm6.SelectedValue = "A"
            cbTipotrasm7.SelectedValue = "A"
            ' Opens the form on its first tab.
            tsIndt.SelectedTabPageIndex = 0

            'riprende opzione globale del modulo commesse
            oCleAvut.strGlobaldir = oMenu.GetSettingBus("BSPMGCOM", "OPZIONI", ".", "Cartella_per_documenti_commesse", "C:\Commesse", " ", "C:\Commesse")
            'riprende la sottocartella legata alla commessa
            If oCleAvut.lIndtCommessa > 0 Then
                ' The subfolder is looked up only for a positive commessa id; otherwise
                ' strGlobalSottocartella keeps its earlier value. The base folder read just above
                ' falls back to the given default path when the option is not set.
                If oMenu.ValCodiceDb(CLN__STD.NTSCStr(oCleAvut.lIndtCommessa), DittaCorrente, "COMMESS", "N", "", dtter9, "", "", "") Then
                    ' The value is read from Rows(0) only after ValCodiceDb reports that the code
                    ' exists.
                    oCleAvut.strGlobalSottocartella = CLN__STD.NTSCStr(dtter9.Rows(0).Item("co_cartella"))
                End If
            End If

            ' Runs last so that it acts on controls that already hold their final defaults.
            GctlSetRoules()
        Catch ex As Exception
            ' An exception at any step skips the remaining steps, so later defaults and folder
            ' settings may stay unset.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMPMINDT_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' F5 with no Ctrl, Alt or Shift opens Zoom for the current field; any other key passes through
    ''' untouched.
    ''' </summary>
    Public Overridable Sub FRMPMINDT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim ctl As Control = Nothing
        Try
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                ' Marking the key as handled stops it from being processed further after Zoom has
                ' run.
                e.Handled = True
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The date and operator fields are disabled, so this handler is the only place on this form
    ''' that writes the operator.
    ''' </summary>
    Public Overridable Sub ckEseguito_CheckedChanged(sender As Object, e As System.EventArgs) Handles ckEseguito.CheckedChanged
        Try
            If ckEseguito.Checked Then
                ' Stamps today's short date and the logged-in user's name; unchecking clears both,
                ' so they always follow the check box.
                edDataelab.Text = Now.ToShortDateString
                edOperat.Text = oApp.User.Nome
            Else
                edDataelab.Text = ""
                edOperat.Text = ""
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Recipient 1 is validated when the user leaves the field; the handlers for recipients 2 and 3
    ''' repeat the same logic on their own controls.
    ''' </summary>
    Public Overridable Sub edDestin1_Validated(sender As Object, e As System.EventArgs) Handles edDestin1.Validated
        Dim dt As New DataTable

        Try

            ' A code that converts to 0 means "no recipient": the description label is cleared and
            ' no lookup is done.
            If CLN__STD.NTSCInt(edDestin1.Text) = 0 Then
                lbXxDestin1.Text = ""
                Exit Sub
            End If
            ' Looks the code up in ORGANIG for the current company; dt is filled only on success.
            If Not oMenu.ValCodiceDb(edDestin1.Text, DittaCorrente, "ORGANIG", "N", "", dt, "", "", "") Then
                ' An unknown code shows an error and clears the label, but the code text stays in
                ' the field.
                oApp.MsgBoxErr(oApp.Tr(Me, 129612615640808260, "Codice destinazione inesistente")) : lbXxDestin1.Text = "" : Exit Sub
            End If
            ' The label joins og_descont and og_descont2 with a space; for example, "A" and "B"
            ' give "A B", and an empty second part leaves a trailing space.
            lbXxDestin1.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont")) & " " & CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont2"))

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Same as recipient 1, applied to edDestin2 and lbXxDestin2.
    ''' </summary>
    Public Overridable Sub edDestin2_Validated(sender As Object, e As System.EventArgs) Handles edDestin2.Validated
        Dim dt As New DataTable

        Try

            If CLN__STD.NTSCInt(edDestin2.Text) = 0 Then
                lbXxDestin2.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edDestin2.Text, DittaCorrente, "ORGANIG", "N", "", dt, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129612462213987473, "Codice destinazione inesistente")) : lbXxDestin2.Text = "" : Exit Sub
            End If
            lbXxDestin2.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont")) & " " & CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont2"))

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Same as recipient 1, applied to edDestin3 and lbXxDestin3.
    ''' </summary>
    Public Overridable Sub edDestin3_Validated(sender As Object, e As System.EventArgs) Handles edDestin3.Validated
        Dim dt As New DataTable

        Try

            If CLN__STD.NTSCInt(edDestin3.Text) = 0 Then
                lbXxDestin3.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edDestin3.Text, DittaCorrente, "ORGANIG", "N", "", dt, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129612462177554195, "Codice destinazione inesistente")) : lbXxDestin3.Text = "" : Exit Sub
            End If
            lbXxDestin3.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont")) & " " & CLN__STD.NTSCStr(dt.Rows(0).Item("og_descont2"))

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
