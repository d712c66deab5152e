' A child form that shows a customer's balances in four read-only grids: a totals grid, an
' accounting grid, a customer credit receipts grid and a documents grid. Init must run before the
' form loads, because the Load handler relies on oMenu, oApp, oCallParams and oCleSccl, which only
' Init assigns. Init creates the entity from the BNRESCCL library and initialises it, with
' remoting settings taken from the menu. On load, InitControls sets up every grid column, the call
' parameters are checked, GetDati fills the data, and a stored setting can hide the new-receipt
' button. Stampa runs the BSRESCCL report through the menu's report engine.
Partial Public Class FRMRESCCL
    Inherits FRM__CHIL

#Region "Init"
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'Inizializzazioni dell'oggetto Menu;
        oMenu = Menu
        ' oApp is read through Menu, so Menu must not be Nothing or Init fails before anything
        ' else is set.
        oApp = oMenu.App
        ' The parameters are only checked later, in the Load handler, where a missing object or a
        ' dPar1 of zero closes the form.
        oCallParams = Param


        'x selezionare ditta x runtime quando fano login e ctrl+ditta
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        GctlTipoDoc = ""
        InitializeComponent()
        'memorizzo le dimensioni iniziali come dimensione minima
        MinimumSize = Size

        Dim sErr As String = "", oInstance As Object = Nothing
        ' The entity is created by name from the server and net directories. On failure the
        ' message is shown and Init returns False before any event handler is attached or the
        ' entity is initialised.
        If (Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRESCCL", "BERESCCL", oInstance, sErr)) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129911348189355674, "ERRORE in fase di creazione Entity:" & vbCrLf & sErr))
            Return False
        End If
        ' oInstance is typed Object, so the assignment to oCleSccl is converted at run time.
        oCleSccl = oInstance

        'INIZIALIZZO L'ENTITY CON ULTERIORI PARAMETRI DI CURSORE ED EVENTUALMENTE CON CONNESSIONE REMOTA
        bRemoting = Menu.Remoting("BNRESCCL", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init runs, so any RemoteEvent raised during
        ' that call already reaches GestisciEventiEntity.
        AddHandler oCleSccl.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
        ' The entity gets the application, script and common objects, the table name TABMAGA and
        ' the remoting flag, server and port just filled in by Menu.Remoting; a False result is
        ' passed on to the caller.
        If Not oCleSccl.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) Then Return False

        ' True is returned only when both the instantiation and the entity Init succeeded.
        Return True

    End Function

    'inizializzazione dei controlli
    Public Overridable Sub InitControls()
        ' This call is paired with the True call at the end of the method, which sits outside the
        ' Try, so it still runs when setting up a control throws.
        InitControlsBeginEndInit(Me, False)
        Dim sErr As String, nErr As Integer = 0
        ' One code/description table feeds both Tipo combo columns (xx_tipork and tm_tipork), so
        ' the two grids translate type codes the same way.
        Dim dt As New DataTable
        Try
            dt.Columns.Add("cod")
            dt.Columns.Add("val")
            ' Each row holds the stored code first ("cod") and its label second ("val"). For
            ' example, a row whose type is "B" shows as "D.D.T. emesso".
            dt.Rows.Add(New [String]() {"A", "Fattura Imm. emessa"}) ' "Fatt Imm emessa"
            dt.Rows.Add(New [String]() {"B", "D.D.T. emesso"}) ' "Emesso DDT"
            dt.Rows.Add(New [String]() {"C", "Corrispettivo emesso"}) ' "Corrispettivo emesso"
            dt.Rows.Add(New [String]() {"D", "Fatt. differita emessa"}) ' "Fatt. differita emessa"
            dt.Rows.Add(New [String]() {"E", "Nota di Addeb. emessa"}) ' "Nota Addebito emessa"
            dt.Rows.Add(New [String]() {"F", "Ric.Fiscale Emessa"}) ' "Ric.Fiscale Emessa"
            dt.Rows.Add(New [String]() {"I", "Riemissione Ric.Fiscali"}) ' "Riemissione Ric. fiscali"
            dt.Rows.Add(New [String]() {"J", "Nota Accr. ricevuta"}) ' "Note accredito ricevute"
            dt.Rows.Add(New [String]() {"L", "Fattura Imm. ricevuta"}) '"Fatture Imm ricevute"
            dt.Rows.Add(New [String]() {"M", "D.D.T. ricevuto"}) ' "Ricevuto DDT"
            dt.Rows.Add(New [String]() {"N", "Nota Accr. emessa"}) ' "Note accredito emesse"
            dt.Rows.Add(New [String]() {"S", "Fatt.Ric.Fisc. Emessa"}) ' "Ricevute Fiscali"
            dt.Rows.Add(New [String]() {"T", "Carico da produz."}) '"Carico Mag da Produzione"
            dt.Rows.Add(New [String]() {"U", "Scarico a produz."}) '"Scarico Mag a Produzione"
            dt.Rows.Add(New [String]() {"Z", "Bolla di mov. interna"}) ' "Movim. di bolla di magazzino"

            ' The last three codes are not letters: a single space, "-" and "§". So a blank type
            ' value displays as "Incasso credito", not as an empty cell.
            dt.Rows.Add(New [String]() {" ", "Incasso credito"})
            dt.Rows.Add(New [String]() {"-", "Pagamento debito"})
            dt.Rows.Add(New [String]() {"§", "Registrazione contabile"})

            ' Every balance field uses the application's amount format, so they match the Importo
            ' columns in the grids.
            edContabile.NTSSetParam(oMenu, oApp.Tr(Me, 129911399442570822, "Saldo Contabile"), oApp.FormatImporti)
            edCreditiClie.NTSSetParam(oMenu, oApp.Tr(Me, 129911399760977752, "Saldo Incasso Crediti Cliente"), oApp.FormatImporti)
            edDocVendita.NTSSetParam(oMenu, oApp.Tr(Me, 129911399768320797, "Saldo Documento di Vendita"), oApp.FormatImporti)
            edTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129911400786338881, "Saldo Totale"), oApp.FormatImporti)
            edTotaleDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129911400786338882, "Totale Documenti"), oApp.FormatImporti)
            edAdOggi.NTSSetParam(oMenu, oApp.Tr(Me, 130275266479609656, "Ad Oggi"), oApp.FormatImporti)
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 129911487799931363, "Da Data"), False)
            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 129911487974704616, "A Data"), False)
            'IMPOSTO LA CHIAVE
            grvSaldoTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129947787896765577, "Griglia totali"))
            xx_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129947787896921832, "Data"), True)
            xx_totale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787897078087, "Importo"), oApp.FormatImporti, 15)
            xx_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129947787897234342, "Tipo"), dt, "val", "cod")
            ' Here Anno accepts up to 9 digits (0 to 999999999), while tm_anno in the documents
            ' grid is limited to 4 digits (0 to 9999).
            xx_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787897390597, "Anno"), "0", 9, 0, 999999999)
            xx_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787897546852, "Serie"), SerieMaxLen)
            xx_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787897703107, "Numero"), "0", 9, 0, 999999999)
            xx_codcauc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787898484382, "Cod. Causale"), "0", 4, 0, 9999)
            xx_descauc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787898640637, "Des. Causale"))
            xx_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129949344011176690, "Operatore"))
            xx_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129949344011332940, "Punto cassa"))
            xx_saldop.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130280371317847215, "Saldo progressivo"), oApp.FormatImporti, 15)

            ' This registers the column backcolor_xx_tipork with the totals grid for background
            ' colouring; it must come after the grid's NTSSetParam.
            grvSaldoTotale.AddColumnBackColor("backcolor_xx_tipork")

            'IMPOSTO LA CHIAVE
            grvContabile.NTSSetParam(oMenu, oApp.Tr(Me, 129947787900046932, "Griglia contabile"))
            pn_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129947787900203187, "Data reg."), True)
            pn_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787900359442, "N. reg."), "0", 9, 0, 999999999)
            pn_causale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787900515697, "Causale"), "0", 4, 0, 9999)
            xx_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787900671952, "Descr. causale"))
            pn_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787900828207, "Num. p."), "0", 9, 0, 999999999)
            pn_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787900984462, "Serie p."), SerieMaxLen)
            pn_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787901140717, "Anno p."), "0", 4, 0, 9999)
            pn_impval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787901296972, "Importo valuta"), oApp.FormatImporti, 15)
            pn_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787901453227, "Importo"), oApp.FormatImporti, 15)
            pn_numpro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787901609482, "Prot."), "0", 9, 0, 999999999)
            pn_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787901765737, "Descrizione"))
            pn_codvalu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787901921992, "Valuta"), "0", 4, 0, 9999)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787902078247, "Descr. valuta"))
            pn_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787902234502, "Cambio"), oApp.FormatImporti, 15)
            pn_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787902390757, "Conto"), "0", 9, 0, 999999999)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787902547012, "Descr. conto"))
            pn_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129947787902703267, "Data doc."), True)

            grvCreditiClie.NTSSetParam(oMenu, oApp.Tr(Me, 129947787903328287, "Griglia Incasso Crediti Clienti"))
            mc_datmov.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129947787903484542, "Data"), True)
            ' The time column uses the fixed format "#0.00" with 15 digits instead of the amount
            ' format, so it always shows two decimals.
            mc_oramovi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787903640797, "Ora"), "#0.00", 15)
            mc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787903797052, "Importo"), oApp.FormatImporti, 15)
            mc_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947787903953307, "Cod. Pagamento"), "0", 4, 0, 9999)
            mc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787904265817, "Operatore"))
            mc_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787904422072, "Punto Cassa"))
            mc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787904578327, "Note"))
            mc_abbuono.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947787904734582, "Abbuono"))

            grvDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129947787905203347, "Griglia documenti"))
            tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129947792069399097, "Data"), True)
            tm_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792069555352, "Totale"), oApp.FormatImporti, 15)
            tm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129947792069711607, "Tipo"), dt, "val", "cod")
            tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792069867862, "Anno"), "0", 4, 0, 9999)
            tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947792070024117, "Serie"), SerieMaxLen)
            tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792070180372, "Numero"), "0", 9, 0, 999999999)
            tm_codpaga2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792070336627, "Cod. pagamento"), "0", 4, 0, 9999)
            xx_despaga2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947792070492882, "Des. pagamento"))
            tm_pagato2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792070649137, "Pagato"), oApp.FormatImporti, 15)
            tm_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792070805392, "Cod. pagamento"), "0", 4, 0, 9999)
            xx_despag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129947792070961647, "Des. pagamento"))
            tm_pagato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792071117902, "Pagato 2"), oApp.FormatImporti, 15)
            tm_resto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129947792071274157, "Resto"), oApp.FormatImporti, 15)
            tm_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129949344018207940, "Operatore"))
            tm_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129949344018364190, "Punto cassa"))
            xx_rimanenza.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130814257937597234, "Rimanenza"), oApp.FormatImporti, 15)

            ' Each option button carries a one-letter value: C and S for the listing choices, and
            ' T, V, L and K for the four balance views.
            opCronologico.NTSSetParam(oMenu, oApp.Tr(Me, 129947787910984782, "Cronologico"), "C")
            opPartite.NTSSetParam(oMenu, oApp.Tr(Me, 129947787911141037, "Solo Partite aperte"), "S")

            opTotale.NTSSetParam(oMenu, oApp.Tr(Me, 129947787913016097, "Saldo Totale"), "T")
            opDocVendita.NTSSetParam(oMenu, oApp.Tr(Me, 129947787913172352, "Saldo Documenti di Vendita"), "V")
            opCreditiClie.NTSSetParam(oMenu, oApp.Tr(Me, 129947787913328607, "Saldo Incasso Crediti Cliente"), "L")
            opContabile.NTSSetParam(oMenu, oApp.Tr(Me, 129947787913484862, "Saldo Contabile"), "K")

            ' All four grids are set to refuse deletes, inserts and updates and are disabled, so
            ' the form can only display data.
            grvContabile.NTSAllowDelete = False
            grvContabile.NTSAllowInsert = False
            grvContabile.NTSAllowUpdate = False
            grvContabile.Enabled = False

            grvCreditiClie.NTSAllowDelete = False
            grvCreditiClie.NTSAllowInsert = False
            grvCreditiClie.NTSAllowUpdate = False
            grvCreditiClie.Enabled = False

            grvDoc.NTSAllowDelete = False
            grvDoc.NTSAllowInsert = False
            grvDoc.NTSAllowUpdate = False
            grvDoc.Enabled = False

            grvSaldoTotale.NTSAllowDelete = False
            grvSaldoTotale.NTSAllowInsert = False
            grvSaldoTotale.NTSAllowUpdate = False
            grvSaldoTotale.Enabled = False

            ' The script hook runs after all the standard setup, so a script can change any of the
            ' settings above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Any exception is passed to GestError for display and logging; the controls set up
            ' before the failure keep their settings.
            sErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' InitControls runs first, before the parameter check, so the controls are already configured
    ''' even when the form closes straight away.
    ''' </summary>
    Public Overridable Sub FRMRESCCL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim nErr As Integer = 0
        Dim dt As New DataTable
        Try
            'inizializzazione dei controlli
            InitControls()

            ' OrElse stops the check before dPar1 is read when no parameter object was passed.
            If oCallParams Is Nothing OrElse oCallParams.dPar1 = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129911365461791459, "Programma avviato senza passare i parametri corretti. Impossibile continuare."))
                ' The form closes and Exit Sub skips the docking, the data load and the settings
                ' read below.
                Me.Close()
                Exit Sub
            End If

            ' All four panels are docked to fill the same area; the option button checked below
            ' starts on the totals view.
            pnSaldoTotale.Dock = DockStyle.Fill
            pnContabile.Dock = DockStyle.Fill
            pnDocumentoVend.Dock = DockStyle.Fill
            pnCreditiClie.Dock = DockStyle.Fill

            ' If GetDati fails, the method leaves without checking opTotale, reading the setting
            ' or applying the access rules.
            If Not GetDati() Then
                Exit Sub
            End If

            ' The totals option is checked only after the data has loaded.
            opTotale.Checked = True

            ' The setting MocaNoCreditiClienti is read into the still-empty table dt. If no row
            ' comes back the button stays visible, and it is hidden only when the first row's val
            ' converts to 0. For example, "0" hides it and "1" keeps it.
            oCleSccl.LeggiPers("MocaNoCreditiClienti", dt)
            If dt.Rows.Count > 0 AndAlso NTSCInt(dt.Rows(0).Item("val")) = 0 Then
                cmdNuovoIncasso.Visible = False
            End If

            'aggiorno rule d'accesso x l'anagrafico
            GctlSetRoules()

        Catch ex As Exception
            ' Errors anywhere in the load, including inside GetDati, are shown and logged here,
            ' and the form stays open.
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Stampa"
    ''' <summary>
    ''' nDestin is the output destination, passed unchanged to ReportPEInit.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nErr As Integer = 0
        Dim oRet As Object
        Dim sSel As String = ""
        Dim nRet As Integer
        Dim i As Integer
        Try
            sSel = ""
            ' The report file BSRESCCL.RPT is opened for the application's own company, not
            ' DittaCorrente. A Nothing result ends printing without an error message.
            oRet = oMenu.ReportPEInit(oApp.Ditta, Me, "BSRESCCL", "Reports1", " ", 0, nDestin, "BSRESCCL.RPT", False, "SCHEDA CLIENTE")
            If oRet Is Nothing Then Exit Sub

            ' oRet is a two-dimensional array with one report job per index of its second
            ' dimension. Element 0 is the job number and element 2 is the selection formula.
            For i = LBound(oRet, 2) To UBound(oRet, 2)
                ' The formula is resolved with an empty sSel, set on the job, and then the job is
                ' run, one job after another in array order.
                nRet = oMenu.PESetSelectionFormula(NTSCInt(oRet.GetValue(0, i)), CrpeResolveFormula(Me, CStr(oRet.GetValue(2, i)), sSel))
                nRet = oMenu.ReportPEVai(NTSCInt(oRet.GetValue(0, i)))
            Next

        Catch ex As Exception
            ' A failure in any job stops the loop, so the jobs after it are not run.
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
