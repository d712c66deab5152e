''' <summary>
''' Shows the CRM activity history of a lead, a person, or both as a tree. Rows are loaded through
''' the CLEXXCRON entity and drawn either as a diary (year, month, day) or grouped by activity type.
''' NTSSetParam must run first: it creates and initialises the entity, prepares the controls,
''' restores the saved filters and view, and performs the first load. Every reload passes through
''' AttivaMaschera and CaricaDati, which fill dttCron and hand it to one of two tree builders,
''' chosen by oCleCron.bDiario. Node names carry the data keys ("APRI;activity-company" or
''' "ESPANDI;type"), and the toolbar and double-click handlers parse them back to open windows or
''' reveal hidden rows. Checkbox, filter option, view and ordering choices are saved as RECENT
''' settings and read back on the next opening.
''' </summary>
Public Class NTSXXCRON
    Inherits NTSUserControl

#Region "Dichiarazioni base dell'entity"
    ''' <summary>
    ''' Call parameters passed in by the menu; when present, they decide whether Esci and Guida are
    ''' visible and which lead and person codes are preloaded.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Business entity created in NTSSetParam. It holds the lead and person filters, the diary and
    ''' ordering flags, and produces the activity rows and their descriptions.
    ''' </summary>
    Public oCleCron As CLEXXCRON
#End Region

#Region "Variabili e property dell'entity"
    ''' <summary>
    ''' Activity rows from the last CaricaDati. The tree builders, the detail window and the
    ''' linked-object lookup all search this table by ca_codcrac and codditt, so it must be reloaded
    ''' whenever the tree is rebuilt.
    ''' </summary>
    Public dttCron As DataTable
    ''' <summary>
    ''' Activity type codes (tb_tipolc values) the user has asked to see in full. Types listed here
    ''' show all their rows under year, month and date nodes; other types show only their first
    ''' five. It is cleared by every toolbar reload and grows through EstendiAttivita.
    ''' </summary>
    Public arTipiAttivitaEstesi As ArrayList
    ''' <summary>
    ''' Company code copied from the parent form during NTSSetParam, then passed to the entity, to
    ''' code validation, to zoom and to the CRM access checks.
    ''' </summary>
    Public DittaCorrente As String
#End Region

#Region "Componenti grafici"
    ''' <summary>
    ''' Hosting form, found with FindForm in NTSSetParam. It stays Nothing until then, so
    ''' InitControls and the handlers that use it must not run earlier.
    ''' </summary>
    Public WithEvents oParent As FRM__CHIL
    Public dcCron As System.Windows.Forms.BindingSource
#End Region

    Public Sub New()

        ' The base constructor runs before the designer layout, so the user control is ready when
        ' InitializeComponent adds child controls.
        MyBase.New()
        oParent = Nothing
        ' Created here rather than in NTSSetParam, so the expand list exists even before the
        ' entity is initialised.
        arTipiAttivitaEstesi = New ArrayList
        InitializeComponent()
        ' The designer size becomes the minimum size, so the layout cannot be shrunk below what
        ' InitializeComponent built.
        Me.MinimumSize = Me.Size

    End Sub

    ''' <summary>
    ''' Sets icons and captions, and binds each editor to its checked/unchecked values and ranges.
    ''' The parent's begin/end init calls bracket the work so the form treats it as one
    ''' initialisation pass. It is called once from NTSSetParam, after oMenu and oApp have been
    ''' assigned.
    ''' </summary>
    Public Overridable Sub InitControls()

        'INIZIO ROUTINE
        oParent.InitControlsBeginEndInit(Me, False)

        ' Errors from the editor setup below are logged through GestError and do not stop the
        ' closing InitControlsBeginEndInit call from running.
        Try

            'Inizializzo gli oggetti grafici
            Try
                ' Icon loading sits in its own Try with an empty Catch, so a missing image file
                ' leaves that button without a glyph but still lets the editors below be set up.
                tlbCerca.GlyphPath = oApp.ChildImageDir & "\prn_lente.gif"
                tlbOrdinamento.GlyphPath = oApp.ChildImageDir & "\mnudockpassaa.gif"
                tlbDiario.GlyphPath = oApp.ChildImageDir & "\book_icon.png"
                tlbAttivita.GlyphPath = oApp.ChildImageDir & "\mnudockmain.gif"
                tlbApriCract.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbDettSez.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                tlbApriCollegamento.GlyphPath = oApp.ChildImageDir & "\open2.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()
            ' Each checkbox stores "S" when checked and "N" when not. This is the same pair that
            ' CaricaDati, SalvaRecent and CaricaRecent write and compare.
            ckAltro.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182508348, "Altro"), "S", "N")
            ckNote.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182518353, "Note"), "S", "N")
            ckTelefonate.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182528346, "Telefonate"), "S", "N")
            ckOpportun.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182538347, "Opportunità Aperte"), "S", "N")
            ckPosta.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182548344, "Invii per Posta"), "S", "N")
            ckFax.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182558345, "Invii FAX"), "S", "N")
            ckStatusComm.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182568342, "Cambi Status Commerciale"), "S", "N")
            ckEmail.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182578343, "Invii Email"), "S", "N")
            ckOrganig.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182588340, "Cambi Organizzazione"), "S", "N")
            ckAppuntamenti.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182598341, "Appuntamenti"), "S", "N")
            ckOfferte.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182608338, "Emissione Offerte"), "S", "N")
            ' Both date editors are configured the same way. NTSSetParam later fills them with the
            ' default range before the first load.
            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182628336, "a data"), False)
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 130491950182638342, "da data"), False)
            ' The person code is numeric, starts at "0" and is limited to 0 through 999999999. A
            ' value of 0 means no person is selected throughout the control.
            edOrganig.NTSSetParam(oMenu, oApp.Tr(Me, 130493751528054373, "Organizzazione"), "0", 9, 0, 999999999)
            ' Binds the editor to the ZOOMORGANIG lookup. tlbZoom_ItemClick calls that same zoom
            ' by name with extra lead filtering when this editor has focus.
            edOrganig.NTSSetParamZoom("ZOOMORGANIG")
            edLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130493751528084394, "Lead"), 14)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        'FINE ROUTINE
        oParent.InitControlsBeginEndInit(Me, True)

    End Sub

#Region "Procedure gestione dell'entity"
    ''' <summary>
    ''' Receives RemoteEvent from oCleCron (wired in NTSSetParam) and forwards it unchanged to the
    ''' parent form, so entity messages are handled there. Errors during forwarding are logged, not
    ''' rethrown.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)

        Try


            oParent.GestisciEventiEntity(sender, e)

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Inizializzazione della userControl"
    ''' <summary>
    ''' Entry point that the host calls once to make the control usable. Its steps run in order:
    ''' create the entity, initialise it, set up the controls, apply the call parameters, check CRM
    ''' rights, set the default date range, restore the saved view and filters, then load. Any
    ''' failed step exits early and leaves the later steps undone.
    ''' </summary>
    Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, _
                            ByVal NomeCampo As String, _
                            ByVal ChildChiamante As String, _
                            ByRef Param As CLE__CLDP)

        Try


            ' oApp is taken from the menu, so the menu must be assigned first. Every later Tr,
            ' GestError and image path depends on these two fields.
            Me.oMenu = Menu
            Me.oApp = oMenu.oApp
            Me.strNomeCampo = NomeCampo
            Me.oCallParams = Param
            ' FindForm returns Nothing if the control is not yet on a form, and every oParent
            ' access below depends on it.
            oParent = Me.FindForm()
            Dim stErrore As String = ""
            Dim oObjEntity As Object = Nothing

            'Inizializza la/le BusinessEntity(Dll Visual Basic)
            If Not NTSIstanziaDll(oApp.ServerDir, _
                                  oApp.NetDir, _
                                  "BNXXCRON", _
                                  "BEXXCRON", _
                                  oObjEntity, _
                                  stErrore, _
                                  False, _
                                  "", _
                                  "") Then
                'possiamo gestire errore e uscire
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbNewLine) & stErrore)
                ' Without an entity none of the later steps can work, so the control stays
                ' uninitialised after the error message.
                Exit Sub
            End If

            ' The late-bound object from NTSIstanziaDll is assigned to the typed field. From here
            ' on all data access goes through oCleCron.
            oCleCron = oObjEntity
            ' The remoting choice and the server and port fields on the parent are filled here,
            ' and then passed into oCleCron.Init below.
            oParent.bRemoting = Menu.Remoting("BNXXCRON", oParent.strRemoteServer, oParent.strRemotePort)
            ' Wired before Init, so events raised during entity initialisation already reach
            ' GestisciEventiEntity.
            AddHandler oCleCron.RemoteEvent, AddressOf GestisciEventiEntity

            'Inizializzo l'entity
            If Not oCleCron.Init(oApp, _
                                 oParent.NTSScript, _
                                 oMenu.oCleComm, _
                                 "", _
                                 oParent.bRemoting, _
                                 oParent.strRemoteServer, _
                                 oParent.strRemotePort) Then
                'Non posso p.s.
                Exit Sub
            End If

            'Variabili propria dell'entity
            oCleCron.strProgrChiamante = ChildChiamante
            ' The company code must be set on both the control and the entity before any
            ' validation or loading, because both use it to scope their queries.
            DittaCorrente = oParent.DittaCorrente
            oCleCron.strDittaCorrente = DittaCorrente

            'Inizializza i controlli
            InitControls()

            ' Esci and Guida start hidden. Only call parameters with bPar1 set make them visible.
            tlbEsci.Visible = False
            tlbGuida.Visible = False

            'Carico i campi passati in ingresso dal menu
            If Not oCallParams Is Nothing Then

                'Visualizza il tastino Esci e Guida solo se apro la maschera dal menu Struttura
                tlbEsci.Visible = oCallParams.bPar1
                ' The same flag drives both buttons, so they are always shown or hidden together.
                tlbGuida.Visible = oCallParams.bPar1

                ' The lead code from dPar1 is written as text and validated at once. An invalid or
                ' forbidden code is reset to "0" by the validation handler.
                edLead.Text = NTSCStr(oCallParams.dPar1)
                edLead_ValidatedAndChanged(Nothing, Nothing)
                ' The person code from dPar2 is validated after the lead. With opEntrambi checked,
                ' that validation can overwrite the lead with the person's own lead.
                edOrganig.Text = NTSCStr(oCallParams.dPar2)
                edOrganig_ValidatedAndChanged(Nothing, Nothing)

            End If

            'Verifico che l'utente corrente sia CRM
            If Not oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") Then

                ' A non-CRM user gets the message and a disabled main panel. The rest of the
                ' setup, including loading, is skipped.
                oApp.MsgBoxErr(oApp.Tr(Me, 130493809668695566, "Funzione disponibile solo per gli operatori CRM"))
                pnAll.Enabled = False
                Exit Sub

            End If

            'Disabilita la scelta della persona\lead solo se il crm è aperto su una persona\lead
            If NTSCInt(edLead.Text) <> 0 Then

                ' When the control opens on a specific lead, both selectors are locked so the user
                ' cannot switch to another record.
                edLead.Enabled = False
                edOrganig.Enabled = False

            End If

            'Recupero il range di mesi di default per il menu Mostra
            Dim intMesiPrecedenti As Integer

            ' The number of months to look back is read from the OPZIONI settings and defaults to
            ' "6". NTSCInt turns it into the count subtracted below.
            intMesiPrecedenti = NTSCInt(oMenu.GetSettingBus("BSXXCRON", "OPZIONI", ".", "MesiPrecedenti", "6", ".", "6"))

            ' The start date goes back that many months from today. For example, with the default
            ' 6 the range starts six months before the current day. AddMonths clamps the day, so a
            ' 31st maps onto the last day of a shorter month.
            edDaData.Text = Now().AddMonths(-intMesiPrecedenti).ToShortDateString
            ' The end date is fixed far in the future, so by default every activity after the
            ' start date is included.
            edAData.Text = New Date(2099, 12, 31).ToShortDateString

            'Pannello MOSTRA: stile di ordinamento delle attività
            oCleCron.bCronologico = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "Ordinamento", "0", ".", "0")

            ' The saved settings are restored before the view handlers below, whose load saves
            ' the checkboxes and the filter option back as the recent settings.
            CaricaRecent()

            'Pannello MOSTRA: definisce se creare pure il pannello Diario
            If oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "Diario", "0", ".", "0") Then

                ' These handlers also set bDiario, the button state and the saved Diario value,
                ' then load data with the restored checkbox values.
                tlbDiario_ItemClick(Nothing, Nothing)

            Else

                ' Opens the activity-type view through the same path as the toolbar button, so the
                ' button state and the saved view stay consistent.
                tlbAttivita_ItemClick(Nothing, Nothing)

            End If

            'Recupera i settaggi di RECENT
            CaricaRecent()

            'Inizializzo le immagini per la treeview
            ImmaginiAgenda()

            'Carico la maschera
            If NTSCInt(edLead.Text) <> 0 AndAlso NTSCInt(edOrganig.Text) <> 0 Then
                ' Codes passed in override the restored filter option. Both codes present selects
                ' "both", and a lone code selects its own option. With neither code, the restored
                ' option stays.
                opEntrambi.Checked = True
            ElseIf NTSCInt(edLead.Text) <> 0 Then
                opLead.Checked = True
            ElseIf NTSCInt(edOrganig.Text) <> 0 Then
                opPersona.Checked = True
            End If

            ' Final load with the validated codes. AttivaMaschera applies the filter option to
            ' decide which codes the entity actually uses.
            AttivaMaschera(NTSCInt(edLead.Text), NTSCInt(edOrganig.Text))

            ' Enables the lead and person editors to match the option chosen above.
            ApplicaConfigurazioneFiltro()


        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Caricamento maschera e dati"
    ''' <summary>
    ''' Applies the filter option to the codes, stores them on the entity and reloads only if at
    ''' least one code is non-zero. With both codes at 0, the agenda panel stays disabled and the
    ''' tree keeps its previous content. Each successful load also saves the current filters as
    ''' RECENT settings.
    ''' </summary>
    Public Overridable Sub AttivaMaschera(ByVal lLead As Integer, _
                                          ByVal lOrganig As Integer)

        Try

            'faccio eventuali migrazioni e riempio eventuali tabelle
            oParent.ValidaLastControl()

            ' The panel is disabled first and re-enabled only when a load actually happens.
            pnAgenda.Enabled = False

            ' The option decides which code is ignored. For example, with opLead checked, lead 12
            ' and person 7 become lLead=12 and lOrganig=0. With opEntrambi checked, both codes
            ' pass unchanged.
            If opPersona.Checked Then lLead = 0
            If opLead.Checked Then lOrganig = 0

            oCleCron.lLead = lLead
            oCleCron.lOrganig = lOrganig

            If lLead <> 0 OrElse lOrganig <> 0 Then

                pnAgenda.Enabled = True
                'carico il corpo della maschera 
                CaricaDati()
                'salvo gli utlimi settaggi
                SalvaRecent()

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-column table with one "campo"/"valore" row per activity checkbox and passes it
    ''' with the date range to the entity. The result is stored in dttCron, and the tree builder
    ''' matching bDiario is called. EstendiAttivita calls this directly, without AttivaMaschera, so
    ''' it reuses the lead and person codes already stored on oCleCron.
    ''' </summary>
    Public Overridable Sub CaricaDati()

        Dim dttCampi As New DataTable

        Try


            dttCampi.Columns.Add("campo", GetType(System.String))
            dttCampi.Columns.Add("valore", GetType(System.String))

            ' The "campo" keys are the checkbox names, the same names used as RECENT setting keys,
            ' each with "S" or "N".
            dttCampi.Rows.Add("ckAltro", IIf(ckAltro.Checked, "S", "N"))
            dttCampi.Rows.Add("ckAppuntamenti", IIf(ckAppuntamenti.Checked, "S", "N"))
            dttCampi.Rows.Add("ckEmail", IIf(ckEmail.Checked, "S", "N"))
            dttCampi.Rows.Add("ckFax", IIf(ckFax.Checked, "S", "N"))
            dttCampi.Rows.Add("ckNote", IIf(ckNote.Checked, "S", "N"))
            dttCampi.Rows.Add("ckOfferte", IIf(ckOfferte.Checked, "S", "N"))
            dttCampi.Rows.Add("ckOpportun", IIf(ckOpportun.Checked, "S", "N"))
            dttCampi.Rows.Add("ckOrganig", IIf(ckOrganig.Checked, "S", "N"))
            dttCampi.Rows.Add("ckPosta", IIf(ckPosta.Checked, "S", "N"))
            dttCampi.Rows.Add("ckStatusComm", IIf(ckStatusComm.Checked, "S", "N"))
            dttCampi.Rows.Add("ckTelefonate", IIf(ckTelefonate.Checked, "S", "N"))
            ' Commits the added rows so the table goes to the entity with no pending changes.
            dttCampi.AcceptChanges()

            'Estraggo i dati delle attività
            dttCron = oCleCron.CaricaDati(NTSCDate(edDaData.Text), NTSCDate(edAData.Text), dttCampi)

            If oCleCron.bDiario Then
                CaricaDatiDiario()
            Else
                CaricaDatiAttivita()
            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Visualizzazione dati nelle treeview"
    ''' <summary>
    ''' Rebuilds tvAgenda as a diary: year nodes, then month nodes, then date nodes, with the
    ''' activities of each day beneath. A new parent node is opened only when the date changes from
    ''' the previous row, so days merge into one node only if rows arrive ordered by date. An empty
    ''' dttCron gives a single "NODATA" node instead.
    ''' </summary>
    Public Overridable Sub CaricaDatiDiario()

        Dim dtrRigaCron As DataRow
        ' The starting sentinel date (year 1) differs from any real year, so the first row always
        ' creates its year, month and date nodes.
        Dim dataTemp As New Date(1, 1, 1)
        Dim dataEs As Date
        Dim nodoMese As TreeNode = Nothing
        Dim nodoData As TreeNode = Nothing
        Dim nodoAnno As TreeNode = Nothing

        Try

            ' The old tree is discarded on every rebuild, including its expanded state.
            tvAgenda.Nodes.Clear()

            'Popola con i dati il diario

            If dttCron.Rows.Count = 0 Then

                tvAgenda.Nodes.Add("NODATA", oApp.Tr(Me, 130493833889273772, "Nessuna attività trovata"))

            Else

                For Each dtrRigaCron In dttCron.Rows

                    'Recupero da esprvi o dal previsto
                    If NTSCDate(dtrRigaCron("ca_dataes")) = New Date(1900, 1, 1) Then
                        ' A 1900-01-01 execution date marks an activity not yet carried out, so
                        ' the planned date ca_dataprev is used to place it.
                        dataEs = NTSCDate(dtrRigaCron("ca_dataprev"))
                    Else
                        dataEs = NTSCDate(dtrRigaCron("ca_dataes"))
                    End If

                    'Se è cambiata la data, creo anche il nodo genitore
                    If dataTemp <> dataEs Then

                        'Nodo anno
                        If dataTemp.Year <> dataEs.Year Then
                            Dim strAnno As String = dataEs.Year.ToString
                            ' Group nodes use the " " image key, which ImmaginiAgenda maps to the
                            ' plain dot icon.
                            nodoAnno = tvAgenda.Nodes.Add(strAnno, strAnno, " ", " ")
                            nodoAnno.ForeColor = Color.SeaGreen
                        End If

                        'Nodo Mese
                        If dataTemp.Month <> dataEs.Month OrElse dataTemp.Year <> dataEs.Year Then
                            Dim intMese As Integer = dataEs.Month
                            ' The month name is localised by MonthName and capitalised by the
                            ' entity. The node key is the month number, such as "3".
                            nodoMese = nodoAnno.Nodes.Add(intMese.ToString, _
                                                          oCleCron.PrimaLetteraMaiuscola(MonthName(intMese, False)), _
                                                          " ", _
                                                          " ")
                            nodoMese.ForeColor = Color.SeaGreen
                        End If

                        'Nodo data
                        dataTemp = dataEs
                        ' Each date node is keyed by the short date and shows the long date with a
                        ' capital first letter.
                        nodoData = nodoMese.Nodes.Add(dataTemp.ToShortDateString, _
                                                      oCleCron.PrimaLetteraMaiuscola( _
                                                                    dataTemp.ToLongDateString), _
                                                      " ", _
                                                      " ")

                    End If

                    'Aggiungo il nodo attività
                    nodoData.Nodes.Add("APRI;" & NTSCInt(dtrRigaCron("ca_codcrac")) & "-" & NTSCStr(dtrRigaCron("codditt")), _
                                       oCleCron.DescrizioneAttivita(dtrRigaCron, True), _
                                       NTSCStr(dtrRigaCron("tb_tipolc")), _
                                       NTSCStr(dtrRigaCron("tb_tipolc"))).NodeFont = _
                                        New Font(tvAgenda.Font, FontStyle.Regular)

                Next

                ' The whole diary is shown expanded after each rebuild.
                tvAgenda.ExpandAll()

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds tvAgenda with one top node per activity type and opens a new type node whenever
    ''' tb_tipolc changes from the previous row. Types in arTipiAttivitaEstesi list every row under
    ''' year, month and date nodes. Other types list only their first five rows directly under the
    ''' type node, followed by an "ESPANDI;type" node that counts the rest. An empty dttCron gives a
    ''' single "NODATA" node.
    ''' </summary>
    Public Overridable Sub CaricaDatiAttivita()

        Dim dtrRigaCron As DataRow
        Dim tipoAttivita As String = ""
        Dim dataTemp As New Date(1, 1, 1)
        Dim dataEs As Date
        Dim nodoAnno As TreeNode = Nothing
        Dim nodoMese As TreeNode = Nothing
        Dim nodoData As TreeNode = Nothing
        Dim nodoTipoAtt As TreeNode = Nothing
        ' True only on the first row of a new type. It forces fresh year, month and date nodes
        ' under that type even when the date equals the previous type's last date.
        Dim attivitaEstesa As Boolean = False
        Dim tipoAttivitaEstesa As Boolean = False
        ' Counts rows already handled under the current type, including the skipped ones.
        Dim conta As Integer = 0

        Try

            tvAgenda.Nodes.Clear()

            'Popola con i dati le attività

            If dttCron.Rows.Count = 0 Then

                tvAgenda.Nodes.Add("NODATA", oApp.Tr(Me, 130493755425869836, "Nessuna attività trovata"))

            Else

                For Each dtrRigaCron In dttCron.Rows

                    attivitaEstesa = False

                    'Aggiunge il tipo attività
                    If tipoAttivita <> NTSCStr(dtrRigaCron("tb_tipolc")) Then

                        tipoAttivita = NTSCStr(dtrRigaCron("tb_tipolc"))
                        ' Type nodes are keyed by the type code and described by the entity. Their
                        ' blank image key shows the dot icon.
                        nodoTipoAtt = tvAgenda.Nodes.Add(NTSCStr(dtrRigaCron("tb_tipolc")), _
                                                         oCleCron.DescrizioneTipoAttivita(tipoAttivita), _
                                                         " ", _
                                                         " ")
                        nodoTipoAtt.ForeColor = Color.DarkBlue

                        'Considero subito se l'utente ha estesop i risultati
                        tipoAttivitaEstesa = arTipiAttivitaEstesi.Contains(NTSCStr(dtrRigaCron("tb_tipolc")))

                        attivitaEstesa = True

                        'Azzero il contatore delle attività sotto ogni tipo attività
                        conta = 0

                    End If

                    If tipoAttivitaEstesa Then

                        'Se attività estesa
                        'Recupera la data effettiva dell'attivita, da esprvi o dal previsto
                        If NTSCDate(dtrRigaCron("ca_dataes")) = New Date(1900, 1, 1) Then
                            dataEs = NTSCDate(dtrRigaCron("ca_dataprev"))
                        Else
                            dataEs = NTSCDate(dtrRigaCron("ca_dataes"))
                        End If

                        'Aggiunge il nodo della data
                        If dataTemp <> dataEs OrElse attivitaEstesa Then

                            'Anni
                            If dataTemp.Year <> dataEs.Year OrElse attivitaEstesa Then

                                Dim strAnno As String = dataEs.Year.ToString
                                nodoAnno = nodoTipoAtt.Nodes.Add(strAnno, strAnno, " ", " ")
                                nodoAnno.ForeColor = Color.SeaGreen

                            End If


                            'Mesi
                            If dataTemp.Month <> dataEs.Month OrElse dataTemp.Year <> dataEs.Year OrElse _
                                                                                                attivitaEstesa Then

                                Dim intMese As Integer = dataEs.Month
                                nodoMese = nodoAnno.Nodes.Add(intMese.ToString, _
                                                     oCleCron.PrimaLetteraMaiuscola(MonthName(intMese, False)), _
                                                     " ", _
                                                     " ")
                                nodoMese.ForeColor = Color.SeaGreen

                            End If

                            'Date
                            dataTemp = dataEs
                            nodoData = nodoMese.Nodes.Add(dataTemp.ToShortDateString, _
                                                              oCleCron.PrimaLetteraMaiuscola( _
                                                                    dataTemp.ToLongDateString), _
                                                              " ", _
                                                              " ")
                        End If

                    Else

                        'Se attività non estesa attribuisco all'oggetto nodo precedentemente creato
                        nodoData = nodoTipoAtt

                        'Se sono oltre le prime 5 attività inserisco il nodo per caricare il resto
                        If conta >= 5 Then

                            'In caso sia la quinta allora faccio comparire il nodo di carica altro
                            If conta = 5 Then

                                'Creo il nodo per caricare le altre attività
                                Dim strTrad As String = oApp.Tr(Me, _
                                                                130493682281573430, _
                                                                "+ Carica le altre |" & _
                                        dttCron.Select("tb_tipolc = " & _
                                                       CStrSQL(dtrRigaCron("tb_tipolc"))).Length - 5 & _
                                        "| attività")
                                ' The expand node is named "ESPANDI;<type>". EstendiAttivita
                                ' strips the prefix to get the type to add to
                                ' arTipiAttivitaEstesi.
                                nodoData.Nodes.Add("ESPANDI;" & NTSCStr(dtrRigaCron("tb_tipolc")), _
                                                    strTrad, _
                                                   NTSCStr(dtrRigaCron("tb_tipolc")), _
                                                   NTSCStr(dtrRigaCron("tb_tipolc"))).NodeFont = _
                                                        New Font(tvAgenda.Font, FontStyle.Italic)

                            End If

                            'Aggiorno il contatore
                            conta += 1

                            'Passo alla prossima iterazione
                            Continue For

                        End If

                    End If

                    'Aggiungo il nodo attività
                    nodoData.Nodes.Add("APRI;" & NTSCInt(dtrRigaCron("ca_codcrac")) & "-" & NTSCStr(dtrRigaCron("codditt")), _
                                       oCleCron.DescrizioneAttivita(dtrRigaCron, tipoAttivitaEstesa), _
                                       NTSCStr(dtrRigaCron("tb_tipolc")), _
                                       NTSCStr(dtrRigaCron("tb_tipolc"))).NodeFont = _
                                        New Font(tvAgenda.Font, FontStyle.Regular)

                    'Aggiorno il contatore
                    conta += 1

                Next

                ' The type tree is fully expanded after each rebuild.
                tvAgenda.ExpandAll()

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

#Region "Toolbar principale"
    ''' <summary>
    ''' A new search collapses all types back to five rows, then reloads with the current codes and
    ''' saves the filters.
    ''' </summary>
    Public Overridable Sub tlbCerca_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCerca.ItemClick

        Try

            arTipiAttivitaEstesi.Clear()
            AttivaMaschera(NTSCInt(edLead.Text), NTSCInt(edOrganig.Text))

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Switches to the diary view: the entity flag, the toggle state of both buttons and the saved
    ''' Diario setting are updated together before the reload.
    ''' </summary>
    Public Overridable Sub tlbDiario_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDiario.ItemClick

        Try

            arTipiAttivitaEstesi.Clear()
            oCleCron.bDiario = True
            tlbDiario.Down = True
            tlbAttivita.Down = False
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "Diario", "1", ".", "NS.", "...", "...")
            AttivaMaschera(NTSCInt(edLead.Text), NTSCInt(edOrganig.Text))

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Switches to the activity-type view. This mirrors tlbDiario_ItemClick with the opposite flag
    ''' and the saved value "0".
    ''' </summary>
    Public Overridable Sub tlbAttivita_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAttivita.ItemClick

        Try

            arTipiAttivitaEstesi.Clear()
            oCleCron.bDiario = False
            tlbDiario.Down = False
            tlbAttivita.Down = True
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "Diario", "0", ".", "NS.", "...", "...")
            AttivaMaschera(NTSCInt(edLead.Text), NTSCInt(edOrganig.Text))


        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' With the person editor focused, runs the person zoom restricted by the current lead code and
    ''' the type "L". Any other focus uses the parent's standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Try

            If edOrganig.Focused Then

                'zoom particolare

                Dim cPatb As New CLE__PATB
                ' The parent fills the zoom parameters from the current text before the lead
                ' filter is added.
                oParent.SetFastZoom(edOrganig.Text, cPatb)
                cPatb.lContoCF = NTSCInt(edLead.Text)
                cPatb.strTipo = "L"

                'zoom
                NTSZOOM.strIn = edOrganig.Text
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", _
                                          DittaCorrente, _
                                          cPatb)

                ' The editor is written only when the zoom returned a different code. NTSTextDB is
                ' the property the host uses for a database-backed value, rather than plain Text.
                If NTSZOOM.strIn <> edOrganig.Text Then

                    'aggiorno eventuali collegati
                    edOrganig.NTSTextDB = NTSZOOM.strIn

                End If

            Else

                'zoom standard
                oParent.NTSCallStandardZoom()

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the object linked to the selected activity, such as an offer, an opportunity or an
    ''' e-mail, depending on its type. Only activity nodes are accepted, and the row is found again
    ''' in dttCron by activity and company code.
    ''' </summary>
    Public Overridable Sub tlbApriCollegamento_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriCollegamento.ItemClick

        Dim dttCollegati() As DataRow
        Dim lAttPadre As Integer = 0
        Dim strDittaPadre As String = ""
        Dim nodoPadre As String

        Try

            If tvAgenda.SelectedNode Is Nothing Then Exit Sub

            nodoPadre = tvAgenda.SelectedNode.Name

            'Controllo che siano stati selezionati gli oggetti idonei
            If Not nodoPadre.StartsWith("APRI") Then Exit Sub

            'Cerco la chiave della attivita nel nodo selezionato
            EstraiAttivitaDaNomeNodo(nodoPadre, lAttPadre, strDittaPadre)

            'Trova le attività collegate all'attività selezionata, se presente
            dttCollegati = dttCron.Select("ca_codcrac = " & lAttPadre & _
                                                " AND codditt = " & CStrSQL(strDittaPadre))


            'Apro la prima attività collegata
            ApriOggettoCollegato(dttCollegati)

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Toggles chronological ordering on the entity, saves it as "1" or "0" in the same format
    ''' NTSSetParam reads back, and reloads so the new order takes effect.
    ''' </summary>
    Public Overridable Sub tlbOrdinamento_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinamento.ItemClick

        Try

            oCleCron.bCronologico = Not oCleCron.bCronologico
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "Ordinamento", NTSCStr(IIf(oCleCron.bCronologico, "1", "0")), ".", "NS.", "...", "...")
            AttivaMaschera(NTSCInt(edLead.Text), NTSCInt(edOrganig.Text))

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Collects every activity row beneath a group node and shows them in the FRMCRDETT dialog.
    ''' Selecting an activity uses its parent group, so its siblings are included. The form is
    ''' created before the Try, so the Finally disposes it on every path, including the early exits.
    ''' </summary>
    Public Overridable Sub tlbDettSez_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettSez.ItemClick

        Dim oDettForm As FRMCRDETT = NTSNewFormModal("FRMCRDETT")
        Dim nodoSorgente As TreeNode
        Dim dttLastNode As DataTable

        Try

            If tvAgenda.SelectedNode Is Nothing Then Exit Sub

            'Definisco qual è il nodo partendo dal quale verranno visualizzati il raggruppamento
            'delle attività dell'utente corrente
            If Not tvAgenda.SelectedNode.Name.StartsWith("APRI") Then

                'Se il nome del nodo selezionato non inizia per APRI, allora significa che
                'ho già cliccato su un nodo di raggruppamento
                nodoSorgente = tvAgenda.SelectedNode

            Else

                'Se il nome del nodo selezionato inizia con APRI, allora significa che ho
                'selezionato un attività, di conseguenza risalgo il ramo sovrastante
                'alla ricerca del nodo genitore
                nodoSorgente = tvAgenda.SelectedNode.Parent

            End If

            'Cerca il nodo giusto
            dttLastNode = dttCron.Clone

            ' Walks down to the leaf nodes and adds one matching row per leaf.
            RitornaRigheUltimoLivelloDaNodoSelezionato(nodoSorgente, dttLastNode)
            dttLastNode.AcceptChanges()

            'Dichiaro la datatable selezionata come punto unico della mia businessentity.
            If Not oDettForm.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing) Then Exit Sub

            ' The dialog gets the same entity instance, so it works with the entity state this
            ' control has already set.
            oDettForm.InitEntity(oCleCron)
            oDettForm.dttData = dttLastNode
            oDettForm.ShowDialog()

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            If Not oDettForm Is Nothing Then oDettForm.Dispose()
            oDettForm = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Opens the selected activity in its own window. On the condition checked by IsBis, the same
    ''' node is also passed to EstendiAttivita, which acts only on expand nodes.
    ''' </summary>
    Public Overridable Sub tlbApriCract_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriCract.ItemClick

        Try

            If tvAgenda.SelectedNode Is Nothing Then Exit Sub

            'Apri f9 e ricalca sul pannello F6 (solo su corriere)
            ApriCract(tvAgenda.SelectedNode.Name)

            ' ApriCract ignores non-APRI nodes and EstendiAttivita ignores non-ESPANDI nodes, so
            ' at most one of them acts on a given node.
            If IsBis() Then
                EstendiAttivita(tvAgenda.SelectedNode.Name)
            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        Try

            ' Simulates an F1 key press and waits until it is processed, so help is handled by the
            ' form's normal F1 handling.
            System.Windows.Forms.SendKeys.SendWait("{F1}")

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try

            ' Closing the parent form also closes this control. The button is visible only when
            ' the call parameters had bPar1 set.
            oParent.Close()

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "TreeView dell'agenda"
    ''' <summary>
    ''' A double-click is passed to both handlers. Each checks its own name prefix, so an activity
    ''' node opens its window, an expand node reveals the remaining rows, and group nodes do
    ''' nothing.
    ''' </summary>
    Public Overridable Sub tvAgenda_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvAgenda.NodeMouseDoubleClick

        Try

            'Apri f9 e ricalca sul pannello F6 (solo su corriere)
            ApriCract(e.Node.Name)
            EstendiAttivita(e.Node.Name)

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Immagini"
    ''' <summary>
    ''' Builds the tree's image list, keyed so that the " " key used by group nodes and the
    ''' tb_tipolc codes used by activity and expand nodes select their icons. A missing image file
    ''' throws inside the Try, so the tree keeps whatever list it had before.
    ''' </summary>
    Public Overridable Sub ImmaginiAgenda()

        Try

            Dim oImageList As New ImageList

            oImageList.Images.Add(" ", Image.FromFile(oApp.ChildImageDir & "\dot.gif"))
            oImageList.Images.Add("G", Image.FromFile(oApp.ChildImageDir & "\info_icon.gif"))
            oImageList.Images.Add("A", Image.FromFile(oApp.ChildImageDir & "\calendario.gif"))
            oImageList.Images.Add("E", Image.FromFile(oApp.ChildImageDir & "\Forward_white.gif"))
            oImageList.Images.Add("F", Image.FromFile(oApp.ChildImageDir & "\RETAIL_lottiaperti.gif"))
            oImageList.Images.Add("N", Image.FromFile(oApp.ChildImageDir & "\RETAIL_modifica.gif"))
            oImageList.Images.Add("O", Image.FromFile(oApp.ChildImageDir & "\Scheda04_GLEA.gif"))
            oImageList.Images.Add("U", Image.FromFile(oApp.ChildImageDir & "\Scheda02_GLEA.gif"))
            oImageList.Images.Add("C", Image.FromFile(oApp.ChildImageDir & "\selez_cli_white.gif"))
            oImageList.Images.Add("P", Image.FromFile(oApp.ChildImageDir & "\pacco_spedizione.gif"))
            oImageList.Images.Add("S", Image.FromFile(oApp.ChildImageDir & "\RETAIL_modificaclie.gif"))
            oImageList.Images.Add("T", Image.FromFile(oApp.ChildImageDir & "\telefono_white.gif"))
            ' Every icon is displayed at 15x15 pixels, whatever its file size.
            oImageList.ImageSize = New Size(15, 15)
            tvAgenda.ImageList = oImageList

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Filtro lead e piva"
    ''' <summary>
    ''' Validates the lead code against LEADS for the current company and fills its description. A
    ''' valid lead is then checked for CRM access. An invalid or forbidden lead resets both the lead
    ''' and the person to "0", because a person cannot stay selected without a permitted lead.
    ''' </summary>
    Public Overridable Sub edLead_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLead.ValidatedAndChanged

        Dim dttLead As DataTable = Nothing

        Try

            'Carico la descrizione del lead
            If edLead.Text = "0" Then
                lbDesLead.Text = ""
                Exit Sub
            End If

            If oMenu.ValCodiceDb(edLead.Text, _
                                 DittaCorrente, _
                                 "LEADS", _
                                 "N", _
                                 lbDesLead.Text, _
                                 dttLead, _
                                 "", _
                                 "", _
                                 "") Then

                'Verifica che l'utente possa accedere ad un lead per CRM
                If oMenu.CercaAccessiCrmDaLead(DittaCorrente, NTSCInt(edLead.Text), False) = False Then

                    ' The pipe characters mark the user name inside the translated text.
                    oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128366770952828001, _
                                           "L'utente |'" & oApp.User.Nome & _
                                           "'| NON è abilitato alla visualizzazione" & _
                                           " dei dati relativi a questa anagrafica."))
                    edLead.Text = "0"
                    lbDesLead.Text = ""
                    edOrganig.Text = "0"
                    lbDesOrganig.Text = ""

                End If

            Else

                oApp.MsgBoxErr(oApp.Tr(Me, _
                                       130493745685899917, _
                                       "Lead non valido"))
                edLead.Text = "0"
                lbDesLead.Text = ""
                edOrganig.Text = "0"
                lbDesOrganig.Text = ""

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the person code against ORGANIG and shows both description columns joined by a
    ''' space. With opEntrambi checked, the lead is taken from the person's og_codlead and validated
    ''' in turn, which can reset both fields if that lead is not permitted. An invalid person resets
    ''' only the person field.
    ''' </summary>
    Public Overridable Sub edOrganig_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edOrganig.ValidatedAndChanged

        Dim dtbData As New DataTable

        Try

            'Carico la descrizione dell'organizzazione
            If edOrganig.Text = "0" Then
                lbDesOrganig.Text = ""
                Exit Sub
            End If

            If oMenu.ValCodiceDb(edOrganig.Text, _
                                 DittaCorrente, _
                                 "ORGANIG", _
                                 "N", _
                                 "", _
                                 dtbData, _
                                 "", _
                                 "", _
                                 "") Then

                ' Rows(0) is the record returned by a successful ValCodiceDb lookup.
                lbDesOrganig.Text = NTSCStr(dtbData.Rows(0)("og_descont")) & " " & _
                                    NTSCStr(dtbData.Rows(0)("og_descont2"))

                If opEntrambi.Checked Then

                    edLead.Text = NTSCStr(dtbData.Rows(0)("og_codlead"))
                    Me.edLead_ValidatedAndChanged(Nothing, Nothing)

                End If

            Else

                oApp.MsgBoxErr(oApp.Tr(Me, _
                                       130493747808679397, _
                                       "Persona non valida"))
                edOrganig.Text = "0"
                lbDesOrganig.Text = ""

            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting the lead option locks the person editor. The tree is not reloaded until the next
    ''' search or view change.
    ''' </summary>
    Public Overridable Sub opLead_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opLead.CheckedChanged

        Try

            ApplicaConfigurazioneFiltro()


        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting the person option locks the lead editor.
    ''' </summary>
    Public Overridable Sub opPersona_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opPersona.CheckedChanged

        Try

            ApplicaConfigurazioneFiltro()

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Selecting both options enables both editors.
    ''' </summary>
    Public Overridable Sub opEntrambi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opEntrambi.CheckedChanged

        Try

            ApplicaConfigurazioneFiltro()

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

#Region "Procedure particolari"
    ''' <summary>
    ''' Recursively collects the rows under oStartNode: each leaf node is treated as an activity,
    ''' its key is parsed from the name, and the first matching dttCron row is copied into dttData.
    ''' dttData must have dttCron's columns, because the values are added as an ItemArray.
    ''' </summary>
    Public Overridable Sub RitornaRigheUltimoLivelloDaNodoSelezionato(ByVal oStartNode As TreeNode, _
                                                                      ByVal dttData As DataTable)

        Dim dtrRigheAttivita() As DataRow
        Dim lAttivita As Integer
        Dim strDitta As String
        Dim oNodoFiglio As TreeNode

        Try

            ' Only childless nodes are looked up, so groups contribute their leaf activities at
            ' any depth, from year nodes down to date nodes.
            If oStartNode.Nodes.Count = 0 Then

                'Se il nodo non ha sotto-nodi allora carico l'attività selezionata
                lAttivita = 0
                strDitta = ""
                EstraiAttivitaDaNomeNodo(oStartNode.Name, lAttivita, strDitta)

                'Trovo il relativo record nella datatable originale delle attività caricate
                'e lo copio in quella puntuale selezionata
                dtrRigheAttivita = dttCron.Select("ca_codcrac = " & lAttivita & _
                                                    " AND codditt = " & CStrSQL(strDitta))
                ' At most one row is copied per leaf. A leaf whose key matches nothing adds no
                ' row.
                If dtrRigheAttivita.Length > 0 Then dttData.Rows.Add(dtrRigheAttivita(0).ItemArray)

            Else

                'Qualora abbia sotto-nodi, allora richiamo ricorsivamente la funzione
                'col sotto nodo
                For Each oNodoFiglio In oStartNode.Nodes
                    RitornaRigheUltimoLivelloDaNodoSelezionato(oNodoFiglio, dttData)
                Next

            End If


        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the activity window for an "APRI;number-company" node name. The parsed number becomes
    ''' the parameter "APRI;&lt;number&gt;", and the company code from the node is passed on. Names
    ''' with any other prefix are ignored.
    ''' </summary>
    Public Overridable Sub ApriCract(ByVal strNomeNodo As String)

        Dim oCLDP As New CLE__CLDP
        Dim strDitta As String = ""
        Dim lAttivita As Integer = 0

        Try


            If Not strNomeNodo.StartsWith("APRI") Then Exit Sub

            EstraiAttivitaDaNomeNodo(strNomeNodo, lAttivita, strDitta)
            oCLDP.strParam = "APRI;" & lAttivita
            oMenu.RunChild("SytaVan", _
                           "FRMCRCRAC", _
                           "", _
                           strDitta, _
                           "", _
                           "BNCRCRAC", _
                           oCLDP, _
                           "", _
                           False, _
                           True)

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Handles an expand node: adds its type code to arTipiAttivitaEstesi and reloads through
    ''' CaricaDati, so that type's rows are redrawn in full with date grouping. The expanded set is
    ''' kept until a toolbar reload clears it.
    ''' </summary>
    Public Overridable Sub EstendiAttivita(ByVal strNomeNodo As String)

        Dim oCLDP As New CLE__CLDP

        Try


            ' Non-expand nodes are ignored, so this method can be called for any node.
            If Not strNomeNodo.StartsWith("ESPANDI") Then Exit Sub

            arTipiAttivitaEstesi.Add(strNomeNodo.Replace("ESPANDI;", ""))
            CaricaDati()

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the object linked to the first row, based on its activity type. Offers ("O") open with
    ''' year, series, number and version joined by ";". Opportunities ("U") open with their code.
    ''' E-mails ("E") open in the e-mail console when either check below is true. Any other type,
    ''' and e-mails without either option, open the activity window instead.
    ''' </summary>
    Public Overridable Sub ApriOggettoCollegato(ByVal dtrCron() As System.Data.DataRow)

        Dim strParam As String
        Dim oCLDP As CLE__CLDP
        Dim dtrSnapShot As DataRow
        Dim tipoSnapShot As String

        Try

            ' A null or empty array means no matching row, so nothing is opened.
            If dtrCron Is Nothing OrElse dtrCron.Length = 0 Then Exit Sub

            'Siccome queste cose sono mutuamente escludentei la ricerca dell'attività 
            'collegata si esaurisce alla prima attività trovata

            dtrSnapShot = dtrCron(0)

            tipoSnapShot = NTSCStr(dtrSnapShot("tb_tipolc"))


            If tipoSnapShot = "O" Then

                ' For example, a row with year 24, series "A", number 15 and version 1 gives
                ' "APRI;24;A;15;1".
                strParam = "APRI;" & NTSCInt(dtrSnapShot("ca_tdanno")) & _
                            ";" & NTSCStr(dtrSnapShot("ca_tdserie")) & _
                            ";" & NTSCInt(dtrSnapShot("ca_tdnumord")) & _
                            ";" & NTSCInt(dtrSnapShot("ca_tdvers"))
                oMenu.RunChild("SytaVan", _
                               "FRMCRGSOF", _
                               "", _
                               NTSCStr(dtrSnapShot("codditt")), _
                               "", _
                               "BNCRGSOF", _
                               New CLE__CLDP, strParam, False, True)

            ElseIf tipoSnapShot = "U" Then

                strParam = "APRI;" & NTSCInt(dtrSnapShot("ca_codoppo"))
                oMenu.RunChild("SytaVan", _
                               "FRMCROPPO", _
                               "", _
                               NTSCStr(dtrSnapShot("codditt")), _
                               "", _
                               "BNCROPPO", _
                               New CLE__CLDP, strParam, False, True)

            ElseIf tipoSnapShot = "E" Then


                ' Bit value 32 of the company's module flags, or the UsaEmailIntegrata option set
                ' to a true value, selects the e-mail console.
                If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 32) <> 0 OrElse _
                    CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "UsaEmailIntegrata", "0", "", "0")) Then
                    oCLDP = New CLE__CLDP()
                    ' The console receives the activity number in dPar1 and the "^" marker in
                    ' strPar2.
                    oCLDP.strPar2 = "^"
                    oCLDP.dPar1 = NTSCInt(dtrCron(0)("ca_codcrac"))
                    oMenu.RunChild("SytaVan", _
                                   "FRMEMCMAI", _
                                   oApp.Tr(Me, 130493709609768621, "Console e-mail"), _
                                   NTSCStr(dtrSnapShot("codditt")), _
                                   "", _
                                   "BNEMCMAI", _
                                   oCLDP, _
                                   "", _
                                   True, _
                                   False)

                Else

                    ' The node-style name is rebuilt so that ApriCract's parsing can be reused.
                    ApriCract("APRI;" & NTSCInt(dtrCron(0)("ca_codcrac")) & _
                                "-" & NTSCStr(dtrSnapShot("codditt")))

                End If

            Else

                'per corriere dobbiamo aprire F6 con l'attività
                ApriCract("APRI;" & NTSCInt(dtrCron(0)("ca_codcrac")) & _
                            "-" & NTSCStr(dtrSnapShot("codditt")))

            End If


            dtrSnapShot = Nothing

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Writes every checkbox as "S" or "N" and the filter option as a letter under the RECENT
    ''' section. CaricaRecent reads these same keys. Called after each successful load in
    ''' AttivaMaschera.
    ''' </summary>
    Public Overridable Sub SalvaRecent()

        Dim strOpFiltra As String

        Try

            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckAltro", _
                                 IIf(ckAltro.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckAppuntamenti", _
                                 IIf(ckAppuntamenti.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckEmail", _
                                 IIf(ckEmail.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckFax", _
                                 IIf(ckFax.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckNote", _
                                 IIf(ckNote.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckOfferte", _
                                 IIf(ckOfferte.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckOpportun", _
                                 IIf(ckOpportun.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckOrganig", _
                                 IIf(ckOrganig.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckPosta", _
                                 IIf(ckPosta.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckStatusComm", _
                                 IIf(ckStatusComm.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", _
                                 "ckTelefonate", _
                                 IIf(ckTelefonate.Checked, "S", "N").ToString, ".", "NS.", "...", "...")
            ' "L" is lead, "P" is person, and "E" is written whenever neither of the first two
            ' options is checked.
            If opLead.Checked Then
                strOpFiltra = "L"
            ElseIf opPersona.Checked Then
                strOpFiltra = "P"
            Else
                strOpFiltra = "E"
            End If

            oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "opFiltra", strOpFiltra, ".", "NS.", "...", "...")

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the checkboxes and the filter option from RECENT settings. Missing checkbox
    ''' settings default to "S", so every activity kind is shown on first use, and a missing filter
    ''' defaults to "L". Setting an option here triggers its CheckedChanged handler, which updates
    ''' which editors are enabled.
    ''' </summary>
    Public Overridable Sub CaricaRecent()

        Dim strFiltra As String

        Try

            ckAltro.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckAltro", "S", ".", "S") = "S"
            ckAppuntamenti.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckAppuntamenti", "S", ".", "S") = "S"
            ckEmail.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckEmail", "S", ".", "S") = "S"
            ckFax.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckFax", "S", ".", "S") = "S"
            ckNote.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckNote", "S", ".", "S") = "S"
            ckOfferte.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckOfferte", "S", ".", "S") = "S"
            ckOpportun.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckOpportun", "S", ".", "S") = "S"
            ckOrganig.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckOrganig", "S", ".", "S") = "S"
            ckPosta.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckPosta", "S", ".", "S") = "S"
            ckStatusComm.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckStatusComm", "S", ".", "S") = "S"
            ckTelefonate.Checked = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckTelefonate", "S", ".", "S") = "S"


            ' A value other than L, P or E leaves the current option unchanged.
            strFiltra = oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "opFiltra", "L", ".", "L")
            If strFiltra = "L" Then
                opLead.Checked = True
            ElseIf strFiltra = "P" Then
                opPersona.Checked = True
            ElseIf strFiltra = "E" Then
                opEntrambi.Checked = True
            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Parses a node name "APRI;&lt;number&gt;-&lt;company&gt;" into its two parts. The split is
    ''' limited to two pieces, so "APRI;123-AB-C" gives 123 and "AB-C". When no company part
    ''' remains, as with "APRI;123-", strDitta keeps the value the caller passed in.
    ''' </summary>
    Public Overridable Sub EstraiAttivitaDaNomeNodo(ByVal strNodo As String, _
                                                    ByRef lAttivita As Integer, _
                                                    ByRef strDitta As String)

        Dim strArAtt() As String

        Try

            ' Only the "APRI;" prefix is removed, and empty pieces are dropped, so a trailing "-"
            ' does not produce an empty company code.
            strArAtt = strNodo.Replace("APRI;", "").Split(New String() {"-"}, 2, StringSplitOptions.RemoveEmptyEntries)
            lAttivita = NTSCInt(strArAtt(0))
            If strArAtt.Length = 2 Then strDitta = strArAtt(1)

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Enables the lead editor, the person editor or both, according to the filter option: lead
    ''' only, person only, or both when neither of the first two is checked.
    ''' </summary>
    Public Overridable Sub ApplicaConfigurazioneFiltro()

        Try

            If opLead.Checked Then
                edOrganig.Enabled = False
                edLead.Enabled = True
            ElseIf opPersona.Checked Then
                edOrganig.Enabled = True
                edLead.Enabled = False
            Else
                edOrganig.Enabled = True
                edLead.Enabled = True
            End If

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region

End Class
