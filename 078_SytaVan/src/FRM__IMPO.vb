' Copies company data from one SQL Server company database to another, choosing either every table
' or a picked subset. InitEntity and Init must run before the form loads, because the Load handler
' and everything after it dereference oCleDupa, oApp and oCallParams. On load, ImpostaTradMess
' sets strTabella, the name of the company table in oCleDupa.dsShared; CaricaCombo fills the table
' list and both company combos from that table; InitControls then configures the controls and the
' defaults are selected. The Importa button runs ImportaDati, which validates the choices, checks
' connections, versions and currency, then copies either all tables in ORDERTBL order or each
' selected list entry through oCleDupa.
Partial Public Class FRM__IMPO
    Inherits FRM__CHIL


    ' Entità collegata alla maschera
    Public oCleDupa As CLE__DUPA

    ''' <summary>
    ''' Keeps the entity that performs every database operation on this form and subscribes
    ''' GestisciEventiEntity to its RemoteEvent; it has to be called before Load, since CaricaCombo
    ''' reads oCleDupa.dsShared straight away.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleCedi As CLE__DUPA)
        oCleDupa = cleCedi
        AddHandler oCleDupa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub


    ''' <summary>
    ''' Call parameters from Init; the Load handler uses strPar1 as the destination company
    ''' preselected in cbDatabaseDestinazione.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Name of the table in oCleDupa.dsShared holding company rows with AzCodaz, AzConnect, AzDescr
    ''' and az_adoprovider; it stays empty until ImpostaTradMess sets it, so that call must come
    ''' before CaricaCombo and before either combo handler reads company rows.
    ''' </summary>
    Public strTabella As String = ""
    ''' <summary>
    ''' strMess1 and strMess2 label the authentication type, chosen by whether the connection string
    ''' contains Trusted_Connection; strMess3 and strMess4 are the yes and no answers to whether a
    ''' company is the database currently open.
    ''' </summary>
    Public strMess1 As String = ""
    Public strMess2 As String = ""
    Public strMess3 As String = ""
    Public strMess4 As String = ""

    ''' <summary>
    ''' Stores the menu, application and call parameters before InitializeComponent builds the
    ''' controls; an empty Ditta falls back to the application's current company. Returns True when
    ''' it gets to the end.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""    'Restituisce valori del tipo ("FA", "AC", "") così da comportarsi di conseguenza

        InitializeComponent()

        ' Set after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    ''' <summary>
    ''' Each glyph sits in its own Try with an empty Catch, so a missing or unreadable image leaves
    ''' only that button without an icon and the other two still load.
    ''' </summary>
    Public Overridable Sub LoadImage()
        'Carica immagini
        Try
            tlbImporta.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
        Catch ex As Exception
        End Try
        Try
            tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        Catch ex As Exception
        End Try

        Try
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The two InitControlsBeginEndInit calls enclose the setup, and the closing call (True) still
    ''' runs when a step throws, because the Catch in between logs the error and lets execution
    ''' continue.
    ''' </summary>
    Public Sub InitControls()
        Dim StrErr As String
        InitControlsBeginEndInit(Me, False)
        Try
            LoadImage()

            tlbMain.NTSSetToolTip()

            liTabelle.NTSSetParam(oApp.Tr(Me, 128345191343148647, "Tabelle"))

            ' The ampersands in the translated captions mark the access key of each option, for
            ' example Alt+P for the first one.
            opSovrascrivi.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343304897, "Sovrascrivi a &parità di codice"), "S")
            opSostituisci.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343461147, "&Sostituisci completamente"), "S")
            opAccoda.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342617397, "Accoda &nuovi record"), "S")
            opImportaAlcuniDati.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343617397, "&Alcuni dati"), "S")
            opImportaTuttiDati.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343773647, "&Tutti i dati"), "S")

            ' MultiSimple lets each click toggle one entry without Ctrl or Shift; the entries
            ' picked this way reach ImportaDati through SelectedIndices.
            liTabelle.SelectionMode = SelectionMode.MultiSimple

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Builds three two-column DataTables (cod, val): the list of importable tables, then the
    ''' origin and destination companies. Note that strDbFilter is a DataTable despite its name. The
    ''' row order here becomes the list index order, and ImportaDati maps selected indices back to
    ''' these rows.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim objTabAzSorg As New System.Data.DataTable
        Dim objTabAzDest As New System.Data.DataTable
        Dim strDbFilter As New System.Data.DataTable
        Dim I As Integer
        Dim J As Integer
        Dim StrErr As String

        Try

            'LISTBOX SX ''''''''''''''''''''''''''''''
            objTabAzSorg.Columns.Add("cod", GetType(String))
            objTabAzSorg.Columns.Add("val", GetType(String))

            ' cod is the key later passed to oCleDupa.ElaboraTabella, and val is the text shown in
            ' the list.
            objTabAzSorg.Rows.Add(New Object() {"tabpcon", "Piani dei Conti (e riclass.)"})
            objTabAzSorg.Rows.Add(New Object() {"tabling", "Lingue Estere"})
            objTabAzSorg.Rows.Add(New Object() {"tabstat", "Stati Esteri"})
            objTabAzSorg.Rows.Add(New Object() {"comuni", "Comuni e Cap"})

            ' Entries guarded by Not CLN__STD.FRIENDLY appear only when that flag is False; when
            ' it is True the list skips them, so every later entry moves to a lower index.
            If Not CLN__STD.FRIENDLY Then objTabAzSorg.Rows.Add(New Object() {"anagen", "Anagrafiche Generali"})

            objTabAzSorg.Rows.Add(New Object() {"tabtacq", "Tipi Operazioni Iva"})
            objTabAzSorg.Rows.Add(New Object() {"tabciva", "Codici Iva"})

            If Not CLN__STD.FRIENDLY Then
                objTabAzSorg.Rows.Add(New Object() {"tabgrua", "Gruppi di Aziende"})
                objTabAzSorg.Rows.Add(New Object() {"tabstud", "Studi (in studi associati)"})
                objTabAzSorg.Rows.Add(New Object() {"tabruaz", "Ruoli Aziendali"})
            End If

            objTabAzSorg.Rows.Add(New Object() {"tabinsg", "Inizializzazione Azienda"})
            objTabAzSorg.Rows.Add(New Object() {"tabpaga", "Forme di Pagamento"})
            objTabAzSorg.Rows.Add(New Object() {"tabcovg", "Contropartite generali"})
            objTabAzSorg.Rows.Add(New Object() {"tabvalu", "Valute Estere"})
            objTabAzSorg.Rows.Add(New Object() {"tabcauc", "Causali di Contabilità"})
            objTabAzSorg.Rows.Add(New Object() {"tabpecg", "Personalizz. Contabilita Gener"})

            If Not CLN__STD.FRIENDLY Then
                objTabAzSorg.Rows.Add(New Object() {"tabcace", "Categ. Cespiti (e tab. minist)"})
                objTabAzSorg.Rows.Add(New Object() {"tabcamc", "Causali mov. Cespiti"})
                objTabAzSorg.Rows.Add(New Object() {"tabpece", "Personalizzazione Cespiti"})
                objTabAzSorg.Rows.Add(New Object() {"tabcoce", "Contabilizzazione Cespiti"})
                objTabAzSorg.Rows.Add(New Object() {"tablmup", "Limiti Uso promiscuo"})
                objTabAzSorg.Rows.Add(New Object() {"tabmpor", "Modalità di Trasporto (INTRA)"})
                objTabAzSorg.Rows.Add(New Object() {"tabntra", "Natura transazione (INTRA)"})
                objTabAzSorg.Rows.Add(New Object() {"tabrsta", "Regimi Statistici (INTRA)"})
            End If

            objTabAzSorg.Rows.Add(New Object() {"tabcaum", "Causali Magazzino"})
            objTabAzSorg.Rows.Add(New Object() {"tabbotr", "Bolli su Tratte"})

            If Not CLN__STD.FRIENDLY Then
                objTabAzSorg.Rows.Add(New Object() {"tabenas", "Tabella Enasarco"})
            End If

            objTabAzSorg.Rows.Add(New Object() {"tabpeve", "Personalizzazione Vendite"})
            objTabAzSorg.Rows.Add(New Object() {"tabpeac", "Personalizzazione Acquisti"})

            If Not CLN__STD.FRIENDLY Then
                objTabAzSorg.Rows.Add(New Object() {"tabpepa", "Personalizzazione Parcellaz."})
                objTabAzSorg.Rows.Add(New Object() {"tabrtac", "Tipo assogg. R.A."})
                objTabAzSorg.Rows.Add(New Object() {"tabcaus", "Causali ricorrenti ritenute"})
                objTabAzSorg.Rows.Add(New Object() {"tabtpco", "Tab. contabilizz. Ritenute"})
                objTabAzSorg.Rows.Add(New Object() {"tabpcca", "Piano dei Conti CA-DC"})
                objTabAzSorg.Rows.Add(New Object() {"tabcaca", "Causali CA"})
                objTabAzSorg.Rows.Add(New Object() {"tabdriv", "Drivers ribaltamenti"})
                objTabAzSorg.Rows.Add(New Object() {"tabscbg", "Voci e gruppi budget CA-DC"})
                objTabAzSorg.Rows.Add(New Object() {"tabtcdc", "Tipi entità CA-DC"})
                objTabAzSorg.Rows.Add(New Object() {"tabpeca", "Personalizzazione CA-DC"})
                objTabAzSorg.Rows.Add(New Object() {"caschebut", "Schemi Budget CA-DC"})
            End If

            objTabAzSorg.Rows.Add(New Object() {"altretabel", "Altre Tabelle comuni"})

            ' Marks every row as Unchanged; ImportRow in ImportaDati keeps that row state when it
            ' copies the selected rows.
            objTabAzSorg.AcceptChanges()

            liTabelle.DataSource = objTabAzSorg
            liTabelle.DisplayMember = "val"
            ' With ValueMember set to cod, the list's value for each entry is the table key and
            ' not the caption.
            liTabelle.ValueMember = "cod"

            'COMBO ORIGINE E DESTINAZIONE ''''''''''''''''''''''''''''
            strDbFilter.Columns.Add("cod", GetType(String))
            strDbFilter.Columns.Add("val", GetType(String))

            ' Keeps only the companies whose az_adoprovider converts to exactly "SQLOLEDB";
            ' AzCodaz is used as both value and caption. With no matching rows, both combos end up
            ' empty.
            For I = 0 To oCleDupa.dsShared.Tables(strTabella).Rows.Count - 1
                If CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Rows(I)("az_adoprovider")) = "SQLOLEDB" Then
                    strDbFilter.Rows.Add(New Object() {oCleDupa.dsShared.Tables(strTabella).Rows(I)("AzCodaz"), oCleDupa.dsShared.Tables(strTabella).Rows(I)("AzCodaz")})
                End If
            Next I

            strDbFilter.AcceptChanges()

            cbDatabaseOrigine.DataSource = strDbFilter
            cbDatabaseOrigine.DisplayMember = "val"
            cbDatabaseOrigine.ValueMember = "cod"

            ' The destination combo gets its own DataTable although its rows are the same; binding
            ' both combos to one table would share a single currency position in the form's
            ' BindingContext, and choosing an origin would then also move the destination.
            objTabAzDest.Columns.Add("cod", GetType(String))
            objTabAzDest.Columns.Add("val", GetType(String))

            For J = 0 To oCleDupa.dsShared.Tables(strTabella).Rows.Count - 1
                If CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Rows(J)("az_adoprovider")) = "SQLOLEDB" Then
                    objTabAzDest.Rows.Add(New Object() {oCleDupa.dsShared.Tables(strTabella).Rows(J)("AzCodaz"), oCleDupa.dsShared.Tables(strTabella).Rows(J)("AzCodaz")})
                End If
            Next J

            objTabAzDest.AcceptChanges()

            cbDatabaseDestinazione.DataSource = objTabAzDest
            cbDatabaseDestinazione.DisplayMember = "val"
            cbDatabaseDestinazione.ValueMember = "cod"

        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the translated texts into the fields that CaricaCombo and the combo handlers read; the
    ''' Load handler calls it first for that reason.
    ''' </summary>
    Public Overridable Sub ImpostaTradMess()
        Dim StrErr As String

        Try
            strTabella = oApp.Tr(Me, 130421072680142802, "AZIENDE")
            strMess1 = oApp.Tr(Me, 130421061260573152, "Windows integrata")
            strMess2 = oApp.Tr(Me, 130421062292448152, "SQL Server tramite ID e password")
            strMess3 = oApp.Tr(Me, 130421063276359383, "Si")
            strMess4 = oApp.Tr(Me, 130421063298234523, "No")

        Catch ex As Exception
            StrErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The call order matters: ImpostaTradMess sets strTabella, CaricaCombo binds the data sources
    ''' that the preselection below depends on, and InitControls then configures the controls.
    ''' </summary>
    Public Overridable Sub FRM__IMPD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ImpostaTradMess()
            CaricaCombo()
            InitControls()

            ' The origin defaults to the open database's name in upper case, and the destination
            ' to the code passed in strPar1; each must match an AzCodaz from the SQLOLEDB rows for
            ' a row to be selected.
            cbDatabaseOrigine.SelectedValue = UCase(DirectCast(oApp.Db, CLA__DBAS).Nome)
            cbDatabaseDestinazione.SelectedValue = oCallParams.strPar1
            opImportaTuttiDati.Checked = True
            ' Calling the handler directly makes the visibility of pnAlcuniDati match the options
            ' even when setting Checked raised no CheckedChanged event for opImportaAlcuniDati.
            opImportaAlcuniDati_CheckedChanged(Nothing, Nothing)

            GctlSetRoules()

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The title and focus are set on Shown, after the form is on screen; focus starts on the
    ''' all-data option.
    ''' </summary>
    Public Overridable Sub FRM__IMPO_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Titolo
            Me.Text = UCase(oApp.Tr(Me, 129024303599537453, "IMPORTA DATI"))

            opImportaTuttiDati.Focus()
        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the run reaches its end. Each failed check or No answer returns
    ''' False. An exception is logged by GestError and the function exits without a Return, which
    ''' yields the Boolean default False, so the caller shows no completion message.
    ''' </summary>
    Public Overridable Function ImportaDati() As Boolean

        Dim oDs As DataSet = Nothing
        Dim bAvvisoRiferimenti As Boolean = False
        Dim strVersioneSource As String
        Dim strVersioneDest As String

        Try

            'Controllo
            If opImportaAlcuniDati.Checked And liTabelle.SelectedIndices.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128345812743546736, "Selezionare almeno una voce prima di passare all'importazione dei dati."))
                Return False
            End If

            ' Compares the two combo values, so choosing for example "AZ01" as both origin and
            ' destination stops the import before anything is touched.
            If cbDatabaseOrigine.SelectedValue = cbDatabaseDestinazione.SelectedValue Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128345812743556836, "Impossibile importare i dati. L'azienda di origine e quella di destinazione coincidono. Operazione Annullata!"))
                Return False
            End If

            If opImportaTuttiDati.Checked Then
                ' In full mode the destination is wiped, so the user must confirm; the dialog's
                ' default button is No.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128345812743546836, "Tutti i dati dell'azienda |" + cbDatabaseDestinazione.SelectedValue + "| andranno persi!" + vbCrLf + vbCrLf + "Continuare ?")) = vbNo Then
                    Return False
                End If
            End If

            'Verifiche preliminari sui database:
            '1) Le connessioni rilevate in AZIENDE devono essere attive
            If Not oCleDupa.ImportaCheckConnection(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseOrigine.SelectedValue & "'")(0), oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseDestinazione.SelectedValue & "'")(0)) Then
                Return False
            End If

            'Carico la tabella che contiene le istruzioni d'ordine per l'importazione dei dati
            If Not oCleDupa.ImportaGetOrderTbl(oDs) Then
                Return False
            End If

            ' An empty ORDERTBL aborts the run, since full mode takes both the delete order and
            ' the copy order from its rows.
            If oDs.Tables("ORDERTBL").Rows.Count <= 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128346017755211396, "Tabella 'OrderTbl' vuota. Impossibile stabilire l'ordine delle operazioni da eseguire." & vbCrLf & "Operazione Annullata."))
                Return False
            End If

            strVersioneSource = ""
            strVersioneDest = ""

            Dim objGetRelDb As New System.Data.DataTable
            Dim objGetRelDbT As New System.Data.DataTable

            ' CheckRelease fills one table for the source database and one for the destination;
            ' only the first row of each is read below.
            If Not oCleDupa.CheckRelease(objGetRelDb, objGetRelDbT) Then
                Return False
            End If
            If objGetRelDb.Rows.Count = 0 Then
                strVersioneSource = oApp.Tr(Me, 128740869960625027, "informazioni sulla versione non trovate")
            Else
                ' Builds a version string from the major, minor (padded to two digits) and custom
                ' parts: rel_maior "20", rel_minor 5 and rel_pers "b" give "20.05b".
                strVersioneSource = CLN__STD.NTSCStr(objGetRelDb.Rows(0)("rel_maior")) & "." & Format(CLN__STD.NTSCInt(objGetRelDb.Rows(0)("rel_minor")), "00") & CLN__STD.NTSCStr(objGetRelDb.Rows(0)("rel_pers"))
            End If
            If objGetRelDbT.Rows.Count = 0 Then
                strVersioneDest = oApp.Tr(Me, 128740869960625037, "informazioni sulla versione non trovate")
            Else
                strVersioneDest = CLN__STD.NTSCStr(objGetRelDbT.Rows(0)("rel_maior")) & "." & Format(CLN__STD.NTSCInt(objGetRelDbT.Rows(0)("rel_minor")), "00") & CLN__STD.NTSCStr(objGetRelDbT.Rows(0)("rel_pers"))
            End If

            ' Differing version strings, including one side that has no version row, only produce
            ' a warning; the user may go on, and the default answer is No.
            If strVersioneDest <> strVersioneSource Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128740869960625007, "Attenzione! Conflitto di versione database:" + vbCrLf + vbCrLf + _
                "Database origine: |" + strVersioneSource + "|" + vbCrLf + _
                "Database destinazione: |" + strVersioneDest + "|" + vbCrLf + vbCrLf + _
                "Procedere ugualmente?")) = vbNo Then
                    Return False
                End If
            End If

            '3) Se carico solo alcuni dati controllo che abbiano, quanto meno, la stessa valuta di conto (altrimenti
            'non li carico e segnalo all'utente)
            If opImportaAlcuniDati.Checked Then
                Dim strValutaContoOrig As String
                Dim strValutaContoDest As String

                strValutaContoOrig = oCleDupa.GetValutaContoOrig()
                strValutaContoDest = oCleDupa.GetValutaContoDest()
                If strValutaContoOrig <> strValutaContoDest Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128346017755711396, "Attenzione! Conflitto di valuta di conto aziende:" + vbCrLf + vbCrLf + _
                    "Azienda origine: |" + strValutaContoOrig + "|" + vbCrLf + _
                    "Azienda destinazione: |" + strValutaContoDest + "|" + vbCrLf + vbCrLf + _
                    "Procedere ugualmente?")) = vbNo Then
                        Return False
                    End If
                End If

            End If

            ' Full mode deletes tables walking ORDERTBL backwards and then copies them walking it
            ' forwards, so the last table in the list is emptied first and filled last. With
            ' ORDERTBL listing referenced tables before the tables that point to them, each step
            ' keeps references satisfied.
            If opImportaTuttiDati.Checked Then
                'ELIMINA TUTTO IN "DESTINAZIONE" DALLE TABELLE INTERESSATE
                'Imposto percentuale di aventamento progress bar
                pbProgressBar.Minimum = 0
                ' The bar runs from 0 to the number of ORDERTBL rows in steps of 1 and is reset to
                ' 0 between the delete phase and the copy phase; with 5 rows it moves 1 to 5
                ' twice.
                pbProgressBar.Maximum = oDs.Tables("ORDERTBL").Rows.Count
                pbProgressBar.Step = 1
                pbProgressBar.Value = 0

                lbOperazione.Text = oApp.Tr(Me, 128715785989687500, "Cancellazione dei dati delle tabelle nel database di destinazione in corso...")

                For I As Integer = oDs.Tables("ORDERTBL").Rows.Count - 1 To 0 Step -1
                    pbProgressBar.PerformStep()
                    ' PerformStep comes before the table is processed, and Refresh repaints the
                    ' form, because the loop runs on the UI thread and would otherwise leave the
                    ' bar and label frozen.
                    Me.Refresh()

                    ' Each table is cleared by its ot_nometab name through oCleDupa.
                    oCleDupa.ImportaDeleteTabella(CLN__STD.NTSCStr(oDs.Tables("ORDERTBL").Rows(I)("ot_nometab")))
                Next

                pbProgressBar.Value = 0
                lbOperazione.Text = oApp.Tr(Me, 128715785989687502, "Importazione dati nelle tabelle nel database di destinazione in corso...")

                'TRASFERISCE DATI DA "ORIGINE" A "DESTINAZIONE"
                For I As Integer = 0 To oDs.Tables("ORDERTBL").Rows.Count - 1
                    pbProgressBar.PerformStep()
                    Me.Refresh()

                    ' When a table fails to copy, the user may stop (returns False, and tables
                    ' already copied stay copied) or go on (default Yes); going on sets
                    ' bAvvisoRiferimenti for the warning at the end.
                    If Not oCleDupa.ImportaDaAltroDb(CLN__STD.NTSCStr(oDs.Tables("ORDERTBL").Rows(I)("ot_nometab"))) Then
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128357186709601517, "Attenzione! Nel trasferimento dati della tabella |" + CLN__STD.NTSCStr(oDs.Tables("ORDERTBL").Rows(I)("ot_nometab")) & "| il trasferimento non è riuscito o non è riuscita completamente per ragioni, probabilmente, " & " di integrità referenziale. Proseguo ugualmente?")) = vbNo Then
                            Return False
                        End If

                        bAvvisoRiferimenti = True
                    End If
                Next
            Else

                Dim dtTemp As New System.Data.DataTable
                ' Clone copies only the schema (cod, val); the loop below then imports one row per
                ' selected index, so dtTemp holds just the picked entries in SelectedIndices
                ' order.
                dtTemp = liTabelle.DataSource.Clone

                'COPIA SOLO LE TABELLE SELEZIONATE IN 'dtTemp'
                For I As Integer = 0 To liTabelle.SelectedIndices.Count - 1
                    ' SelectedIndices values are positions in the bound DataTable, which is valid
                    ' because the list shows the DataSource rows unsorted in CaricaCombo's order.
                    dtTemp.ImportRow(liTabelle.DataSource.Rows(liTabelle.SelectedIndices(I)))
                Next

                'Imposto percentuale di aventamento progress bar
                pbProgressBar.Minimum = 0
                pbProgressBar.Maximum = dtTemp.Rows.Count
                pbProgressBar.Step = 1
                pbProgressBar.Value = 0

                lbOperazione.Text = oApp.Tr(Me, 128715785989687501, "Importazione dati nelle tabelle nel database di destinazione in corso...")


                'SELEZIONA SOLO LE TABELLE SELEZIONATE IN DELL'APPOSITA LISTBOX (dtTemp)
                'E LE ELABORA SECONDO L'OPERAZIONE SCELTA
                For I As Integer = 0 To dtTemp.Rows.Count - 1
                    pbProgressBar.PerformStep()
                    Me.Refresh()

                    ' Passes the table key plus two flags: replace completely (opSostituisci) and
                    ' overwrite on the same code (opSovrascrivi). opAccoda is not passed, so that
                    ' choice arrives as False, False.
                    If Not oCleDupa.ElaboraTabella(CLN__STD.NTSCStr(dtTemp.Rows(I)("cod")), opSostituisci.Checked, opSovrascrivi.Checked) Then
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128357186709161517, "Attenzione! Nel trasferimento dati della tabella |" + CLN__STD.NTSCStr(dtTemp.Rows(I)("cod")) & "| il trasferimento non è riuscito o non è riuscita completamente per ragioni, probabilmente, " & " di integrità referenziale. Proseguo ugualmente?")) = vbNo Then
                            Return False
                        End If

                        bAvvisoRiferimenti = True
                    End If
                Next

            End If

            ' Shown once at the end if any table failed and the user chose to go on, asking them
            ' to check the data.
            If bAvvisoRiferimenti Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128357186709601518, "Attenzione verificare la coerenza dei dati."))
            End If

            Return True

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Deselects everything first, then selects every item by index, so the list ends fully
    ''' selected whatever its state was before.
    ''' </summary>
    Public Overridable Sub cmdSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
        Try
            Call cmdDesAll_Click(sender, e)
            For I As Integer = 0 To liTabelle.ItemCount - 1
                liTabelle.SetSelected(I, True)
            Next I

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Also called by cmdSelAll_Click and by opImportaAlcuniDati_CheckedChanged, with Nothing as
    ''' sender and arguments, which this handler never reads.
    ''' </summary>
    Public Overridable Sub cmdDesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesAll.Click
        Try
            For I As Integer = 0 To liTabelle.ItemCount - 1
                liTabelle.SetSelected(I, False)
            Next I

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the selected origin's company row by AzCodaz and builds a four-line description: the
    ''' SERVER value taken from AzConnect, the authentication type (strMess1 when AzConnect contains
    ''' Trusted_Connection, else strMess2), AzDescr, and strMess3 or strMess4 depending on whether
    ''' AzCodaz equals the open database's upper-cased name. A value with no matching row makes (0)
    ''' throw, which is logged.
    ''' </summary>
    Public Overridable Sub cbDatabaseOrigine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDatabaseOrigine.SelectedIndexChanged
        Try
            lbDatabaseOrigineDescr.Text = oApp.Tr(Me, 130421060358385652, "Server\Istanza: |" & oCleDupa.EstraiParametroDaConnectionString(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseOrigine.SelectedValue & "'")(0)("AzConnect")), "SERVER") & "|" & vbCrLf & _
                                          "Autenticazione: |" & CLN__STD.NTSCStr(IIf(InStr(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseOrigine.SelectedValue & "'")(0)("AzConnect")), "Trusted_Connection") > 0, strMess1, strMess2)) & "|" & vbCrLf & _
                                          "Ragione sociale: |" & CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseOrigine.SelectedValue & "'")(0)("AzDescr")) & "|" & vbCrLf & _
                                          "Database azienda in uso da questa istanza" & vbCrLf & "di Business NET: |" & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseOrigine.SelectedValue & "'")(0)("AzCodaz")) = UCase(DirectCast(oApp.Db, CLA__DBAS).Nome), strMess3, strMess4)) & "|")

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same four-line description as for the origin, built from the destination's company row; it
    ''' depends on strTabella and the strMess fields already being set.
    ''' </summary>
    Public Overridable Sub cbDatabaseDestinazione_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDatabaseDestinazione.SelectedIndexChanged
        Try
            lbDatabaseDestinazioneDescr.Text = oApp.Tr(Me, 130421064363866343, "Server\Istanza: |" & oCleDupa.EstraiParametroDaConnectionString(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseDestinazione.SelectedValue & "'")(0)("AzConnect")), "SERVER") & "|" & vbCrLf & _
                                          "Autenticazione: |" & CLN__STD.NTSCStr(IIf(InStr(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseDestinazione.SelectedValue & "'")(0)("AzConnect")), "Trusted_Connection") > 0, strMess1, strMess2)) & "|" & vbCrLf & _
                                          "Ragione sociale: |" & CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseDestinazione.SelectedValue & "'")(0)("AzDescr")) & "|" & vbCrLf & _
                                          "Database azienda in uso da questa istanza" & vbCrLf & "di Business NET: |" & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(oCleDupa.dsShared.Tables(strTabella).Select("AzCodaz = '" & cbDatabaseDestinazione.SelectedValue & "'")(0)("AzCodaz")) = UCase(DirectCast(oApp.Db, CLA__DBAS).Nome), strMess3, strMess4)) & "|")

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Partial mode shows pnAlcuniDati through GctlSetVisEnab; otherwise the panel is hidden and
    ''' every entry deselected, so coming back to partial mode starts with an empty selection that
    ''' ImportaDati will reject until the user picks something.
    ''' </summary>
    Public Overridable Sub opImportaAlcuniDati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportaAlcuniDati.CheckedChanged
        Try

            If opImportaAlcuniDati.Checked Then
                GctlSetVisEnab(pnAlcuniDati, True)
            Else
                pnAlcuniDati.Visible = False
                cmdDesAll_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the status label so the Finally block can restore it and reset the bar after success,
    ''' refusal or an exception; the completion message appears only when ImportaDati returns True.
    ''' </summary>
    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick
        Dim OldTextLabel As String = lbOperazione.Text

        Try
            If ImportaDati() Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128345812743546837, "Operazione terminata."))
            End If

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            lbOperazione.Text = OldTextLabel
            pbProgressBar.Value = 0
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke and waits for it to be processed, so the help opens through the
        ' normal F1 handling.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Closes the form with no confirmation; the toolbar button only becomes usable again after
        ' any running import has returned, since it runs on the UI thread.
        Close()
    End Sub

End Class
