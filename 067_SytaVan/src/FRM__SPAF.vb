' Lets the user pick a predefined parametric print format, collect its filter criteria through
' zoom windows and modal dialogs, then extract the matching data into temporary tables and send it
' to a report (screen or printer) or to a grid window. Init has to run first: it loads the
' CLE__SPAF entity at runtime and hooks its remote events. Load then sets up the controls, copies
' settings into the entity and fills the format combo, and the first activation picks the company.
' The entity oCleSpaf holds the shared state: selected format code, filter tables, temp-table
' instance ids. bElabInCorso guards closing and company change while an extraction runs, and
' bOnLoading keeps the combo handler from clearing filters during Load.
Imports DevExpress.XtraBars

Public Class FRM__SPAF : Inherits FRM__CHIL

    ''' <summary>
    ''' Entity created in Init; almost every handler below dereferences it, so Init must have
    ''' returned True before the form is loaded.
    ''' </summary>
    Public oCleSpaf As CLE__SPAF
    ''' <summary>
    ''' Caller parameters kept from Init and handed to oMenu.CambioDitta each time the company is
    ''' chosen in LeggiDatiDitta.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' True while data extraction is running: FormClosing then asks for confirmation and the
    ''' company-change button ignores clicks. Every printing path resets it in a Finally block, so
    ''' an exception cannot leave it stuck at True.
    ''' </summary>
    Public bElabInCorso As Boolean = False
    ''' <summary>
    ''' True only for the duration of FRM__SPAF_Load, reset in its Finally;
    ''' cbParstaf_SelectedIndexChanged reads it to skip clearing the filter tables while the combo
    ''' is first filled.
    ''' </summary>
    Public bOnLoading As Boolean = False

    'per memorizzare i moduli attivi
    Private Moduli_P As Integer = 1073741823
    ''' <summary>
    ''' Backing fields for the module masks; nothing in this form assigns them after their
    ''' initialisers, so CambioDitta always receives these starting values.
    ''' </summary>
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Read-only accessors; LeggiDatiDitta passes all six, in this order, to oMenu.CambioDitta.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    '================================================================================
    '
    '   CREATE E COSTRUZIONE MASCHERA
    '
    '================================================================================
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'inizializzo variabili ambiente
        oMenu = Menu
        ' oMenu is set first because oApp is taken from it, and everything after this line uses
        ' oApp.
        oApp = oMenu.App

        'parametri cliente chiamante
        oCallParams = Param

        'Se non viene passato il parametro Ditta, il Default è la Ditta dell'Utente
        If Ditta <> "" Then
            ' A non-empty Ditta argument overrides the user's default company; an empty string
            ' falls back to oApp.Ditta.
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'gestione flusso documenti non attiva
        GctlTipoDoc = ""

        InitializeComponent()

        ' Set after InitializeComponent so the designer size becomes the floor: the form can be
        ' enlarged but not shrunk below its designed size.
        Me.MinimumSize = Me.Size

        'istanzio CLE__XXXX dll come CLE__BASE
        Dim strErrore As String = "", oCleDll As Object = Nothing
        ' Loads the BN__SPAF / BE__SPAF library, returning the created object in oCleDll and any
        ' error text in strErrore; on failure the error is shown and Init returns False without
        ' creating the entity.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                              "BN__SPAF", "BE__SPAF", _
                              oCleDll, strErrore) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, _
                           "ERRORE in fase di creazione Entity:" & vbCrLf & _
                           "|" & strErrore & "|"))
            Return False
        End If
        ' The cast runs outside any Try, so an object that is not a CLE__SPAF raises
        ' InvalidCastException straight to the caller of Init.
        oCleSpaf = CType(oCleDll, CLE__SPAF)

        'inizializzazione proprietà BASE ENTITY
        With oCleSpaf
            ' Decides whether BN__SPAF runs remotely; the flag and the server/port variables are
            ' passed on to the entity's Init below.
            bRemoting = Menu.Remoting("BN__SPAF", strRemoteServer, strRemotePort)
            ' The handler is attached before the entity's Init, so RemoteEvent notifications
            ' raised from then on already reach GestisciEventiEntity and update lbStatus.
            AddHandler .RemoteEvent, AddressOf GestisciEventiEntity
            ' A False from the entity's Init makes this Init return False, with no message shown
            ' here.
            If .Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then
                Return False
            End If
        End With

        Return True
    End Function

    Public Overridable Sub InitControls()

        ' Opens the begin/end bracket around control setup; the matching call with True sits after
        ' the outer Try so it runs even when setup throws.
        InitControlsBeginEndInit(Me, False)

        ' Outer Try covers tooltips, filter-field parameters and the caller's "InitControls"
        ' script; any failure there goes to GestError.
        Try
            'assegno le icone
            Try
                ' Icon paths are built from oApp.ChildImageDir; the inner Try swallows any failure
                ' here, such as a missing image file making Image.FromFile throw, so a bad icon
                ' never stops the rest of the setup.
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

                cmdRefresh.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\mnuDockPassaa.gif")

            Catch ex As Exception
            End Try

            'tool tips
            tlbMain.NTSSetToolTip()


            '-- CAMPI FILTRO 
            'data di stampa
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129718766666845095, "Data di stampa"), False)
            'codice formato di stampa
            cbParstaf.NTSSetParam(oApp.Tr(Me, 129718765882869679, "Codice formato di stampa"))

            'eseguo lo script 'InitControls' del programma chiamante
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Reports exceptions from the tooltip, NTSSetParam or script steps; the form still
            ' finishes loading with whatever was set before the failure.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

        ' Closes the bracket opened at the start, outside the Try so it is reached on every path.
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Runs once on first activation, after Load; it asks for the company through LeggiDatiDitta,
    ''' which closes the form if none is chosen.
    ''' </summary>
    Public Overridable Sub FRM__SPAF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            LeggiDatiDitta()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRM__SPAF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Raised before InitControls and CaricaCbParstaf, because filling the combo fires
            ' SelectedIndexChanged and that handler must not clear the filter tables now.
            bOnLoading = True

            'inizializza controlli
            InitControls()

            'gestione adeguamento indirizzi/riferimenti
            oCleSpaf.bGestAnaext = CBool(oMenu.GetSettingBus("BS--CLIE", "OPZIONI", ".", "GestAnaExt", "0", " ", "0"))

            'gestione modulo ANG
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 512) <> 0 Then
                ' ANG flag comes from bit value 512 of the company's extended module mask;
                ' DittaCorrente here is still the company fixed by Init, since the
                ' first-activation company choice only happens later.
                oCleSpaf.bModuloANG = True
            Else
                ' Without that bit the company-change button is disabled; LeggiDatiDitta may also
                ' hide it later from its own flags.
                oCleSpaf.bModuloANG = False

                'ANG mancante disabilito cambio ditta
                tlbCambioDitta.Enabled = False
            End If

            'carico elenco formati di stampa
            CaricaCbParstaf()

            'carico impostazione relativa alla rilevazione della modifica dello zzdcst su TTSTAF 
            oCleSpaf.bAggzzdcst = CBool(oMenu.GetSettingBus("BS--SPAF", "OPZIONI", ".", "Aggzzdcst", "0", " ", "0"))

            'carico impostazione relativa al totale decimali visualizzato nelle stampe parametriche
            oCleSpaf.nDecSuPrzUn = CLN__STD.NTSCInt(oMenu.GetSettingBus("OPZIONI", ".", ".", "nDecSuPrzUn", "2", " ", "2"))

            'recupero id tabella tabelle temporanee
            oCleSpaf.lIITTstaf = oMenu.GetTblInstId("TTSTAF", False)
            ' The instance ids of the three temp tables are stored on the entity; SvuotaTmpTable
            ' resets those same ids, and Stampa filters TTSTAF by lIITTstaf in the report
            ' selection formula. The settings read just above use "0" or "2" as defaults, so
            ' CBool("0") gives False and nDecSuPrzUn defaults to 2.
            oCleSpaf.lIITTArtpro = oMenu.GetTblInstId("TTARTPRO", False)
            oCleSpaf.lIITTArtprox = oMenu.GetTblInstId("TTARTPROX", False)


            'imposto data di stampa uguale alla data corrente
            edData.Text = Now.ToShortDateString

            'roules post eventuali modifiche
            GctlSetRoules()
        Catch ex As Exception
            ' Any failure in the loading steps is reported, and steps after the failing one are
            ' skipped.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' In Finally so bOnLoading always returns to False; if it stayed True, later format
            ' changes would never clear the filter tables.
            bOnLoading = False
        End Try
    End Sub

    Public Overridable Sub FRM__SPAF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing during an extraction needs explicit confirmation, with No as the default
            ' answer.
            If bElabInCorso = True Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129719528293692705, "Attenzione!" & vbCrLf & _
                                              "Elaborazione in corso." & vbCrLf & _
                                              "Confermare, comunque, l'uscita dal programma?")) = Windows.Forms.DialogResult.No Then
                    ' Cancelling here keeps the form open and skips the temp-table and filter
                    ' cleanup below.
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'svuoto le tabelle temporanee dei dati
            SvuotaTmpTable()

            'svuoto l'oggetto dttFiltri
            oCleSpaf.dttFiltri.Clear()
            ' Each filter table is cleared and then disposed; after this the entity's tables
            ' cannot be reused, which is fine only because the form is closing.
            oCleSpaf.dttFiltri.Dispose()

            oCleSpaf.dttFiltriX.Clear()
            oCleSpaf.dttFiltriX.Dispose()

            ' dttDatiGriglia is tested for Nothing before it is cleared and disposed.
            If oCleSpaf.dttDatiGriglia IsNot Nothing Then
                oCleSpaf.dttDatiGriglia.Clear()
                oCleSpaf.dttDatiGriglia.Dispose()
            End If

        Catch ex As Exception
            ' A failure in cleanup is reported but does not cancel the close, because e.Cancel is
            ' never set here.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Ignored while an extraction is running; StampaDati also disables the button for the
            ' same period.
            If bElabInCorso = True Then
                Exit Sub
            End If

            ' Reopens the company selection, which can change DittaCorrente or close the form.
            LeggiDatiDitta()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' Destination 1 means printer, as read by Stampa.
            Stampa(1)
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            ' Destination 0 means on-screen print.
            Stampa(0)
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
        Try
            ' Same extraction as the report path but with grid mode, which CheckSelection treats
            ' differently for query code 3.
            StampaSuGriglia()
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        ' Opens printer setup through the menu object for this form.
        oMenu.ReportImposta(Me)
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke to the active window so whatever F1 help handling is attached
        ' there runs.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Goes through FormClosing, so the running-extraction confirmation and the temp-table
        ' cleanup apply.
        Me.Close()
    End Sub

    '================================================================================
    '
    '   EVENTI LEGATI AI CONTROLLI
    '
    '================================================================================
    Public Overridable Sub cbParstaf_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbParstaf.SelectedIndexChanged
        ' Also fires when CaricaCbParstaf rebinds the combo, so after refresh or new-format
        ' buttons the filters are cleared and the filter tables rebuilt for the reselected format.
        Try
            'svuoto l'oggetto dttFiltri
            If bOnLoading = False Then
                ' Outside Load the previous format's filters are dropped; the new format code is
                ' then stored on the entity and both filter tables are reopened for it.
                oCleSpaf.dttFiltri.Clear()
                oCleSpaf.dttFiltriX.Clear()
            End If

            'memorizzo il codice programma parametrico selezionato nell'ALFAPARA
            oCleSpaf.lCodform = CLN__STD.NTSCInt(cbParstaf.SelectedValue)

            'creo datatable filtri
            oCleSpaf.ApriDataTableFiltri()
            'creo datatable filtri x
            oCleSpaf.ApriDataTableFiltriX()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltri.Click
        ' Local table filled by the entity with the selected format's row and disposed in Finally.
        Dim dttParstaf As New DataTable
        Try
            ' A False from ApriParstaf ends the click silently, with no message.
            If oCleSpaf.ApriParstaf(dttParstaf) = False Then
                Exit Sub
            End If

            'Filtri anagrafici
            Filtri_ANAGRA(dttParstaf)

            'Filtri articoli
            Filtri_ARTICO(dttParstaf)

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Runs on every path, including the early exit above.
            dttParstaf.Clear()
            dttParstaf.Dispose()
        End Try
    End Sub

    Public Overridable Sub cmdNuovastampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuovastampa.Click
        Try
            ValidaLastControl()

            ' The predefined-print setup program is opened for the current company; the combo is
            ' reloaded right after RunChild returns so the list reflects any changes made there.
            oMenu.RunChild("BS__ISTF", "CLS__ISTF", oApp.Tr(Me, 129718959652100160, "IMPOSTAZIONE STAMPE PARAMETRICHE PREDEFINITE"), DittaCorrente)
            'aggiorno cb parstaf
            CaricaCbParstaf()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        Try
            ' Applies the value of the control being edited before the list is reloaded.
            ValidaLastControl()

            'aggiorno cb parstaf
            CaricaCbParstaf()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    '================================================================================
    '
    '   METODI
    '
    '================================================================================

    '-- carica contenitore delle stampe parametriche predefinite 
    Public Overridable Sub CaricaCbParstaf()
        Dim bRet As Boolean = False
        Dim dttStaf As New DataTable
        Dim dttCaricoCb As New DataTable

        Try
            ' The entity fills dttStaf with the stored formats; its Boolean result, not the row
            ' count, decides which branch builds the combo source.
            bRet = oCleSpaf.CaricaCbParstaf(dttStaf)

            'creo la datatable legata a CB
            dttCaricoCb.Columns.Add("cod", GetType(System.Int32))
            dttCaricoCb.Columns.Add("val", GetType(System.String))

            'non ci sono formati di stampa predefiniti
            If bRet = False Then
                ' With no formats the combo holds a single code-0 row with an empty title;
                ' CheckSelection rejects code 0, so printing is blocked.
                dttCaricoCb.Rows.Add(0, "")
            Else
                Dim nI As Integer
                ' Each stored format becomes one (pf_codform, Titolo) row; no empty row is added
                ' in this branch.
                For nI = 0 To dttStaf.Rows.Count - 1
                    dttCaricoCb.Rows.Add(CLN__STD.NTSCInt(dttStaf.Rows(nI)("pf_codform")), _
                                         CLN__STD.NTSCStr(dttStaf.Rows(nI)("Titolo")))
                Next
            End If

            ' Marks the rows unchanged before binding.
            dttCaricoCb.AcceptChanges()

            'carico contenitore con i dati
            cbParstaf.DataSource = dttCaricoCb
            ' Setting DataSource and then index 0 fires SelectedIndexChanged, which rebuilds the
            ' entity's filter tables for that code. When formats exist index 0 is the first
            ' format; when there are none it is the code-0 row.
            cbParstaf.ValueMember = "cod"
            cbParstaf.DisplayMember = "val"

            'imposto selezione su VUOTO
            cbParstaf.SelectedIndex = 0

            'memorizzo il codice programma parametrico selezionato nell'ALFAPARA
            oCleSpaf.lCodform = CLN__STD.NTSCInt(CLN__STD.NTSCInt(cbParstaf.SelectedValue))

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    '-- ricerca selezione x scatenare la stampa
    Public Overridable Function CheckSelection(ByVal bStampaSuGriglia As Boolean) As Boolean
        Dim dttParstaf As New DataTable
        Dim dttSelDB As New DataTable
        Dim nEscomp As Integer = 0

        Try
            ' Commits the value of the last edited control before the combo is read.
            ValidaLastControl()

            'controllo che sia stato selezionato un formato di stampa
            If cbParstaf Is Nothing Then
                Return False
            End If

            ' An empty selected value rejects the selection without a message.
            If CLN__STD.NTSCStr(cbParstaf.SelectedValue).Trim = "" Then
                Return False
            End If

            ' Code 0, the placeholder row used when no formats exist, is rejected without a
            ' message.
            If CLN__STD.NTSCInt(cbParstaf.SelectedValue) = 0 Then
                Return False
            End If

            'prelevo dati alfapara
            If oCleSpaf.ApriParstaf(dttParstaf) = False Then
                ' The stored format row could not be read for the selected code; the user is told
                ' and nothing is printed.
                oApp.MsgBoxInfo(oApp.Tr(Me, 129719645399595718, "Attenzione!" & vbCrLf & _
                                               "Formato di stampa inesistente." & vbCrLf & _
                                               "Impossibile continuare."))
                Return False
            End If

            ' Only the first row of the format is read; its query code decides which extra checks
            ' run, and any other code goes straight to the field-length check.
            Select Case CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery"))

                Case 3 'stampa ordinabile Articolo/Lotto
                    ' Query code 3 is allowed on the report path but refused for grid output.
                    If bStampaSuGriglia Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129726707268436190, "Attenzione!" & vbCrLf & _
                                                "Non è possibile visualizzare questo formato di stampa su griglia."))
                        Return False
                    End If

                Case 14, 15 'stampa ordinabile Articoli x sottoscorta/esistenti, movimenti di magazzino
                    ' Codes 14 and 15 need the company record from TABANAZ, whose tb_escomp value
                    ' picks the accounting year to look up next.
                    If oMenu.ValCodiceDb(DittaCorrente, _
                                         DittaCorrente, "TABANAZ", "S", "", dttSelDB) = False Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129719647114515253, "Attenzione!" & vbCrLf & _
                                               "Ditta '|" & DittaCorrente & "|' inesistente." & vbCrLf & _
                                               "Impossibile continuare."))
                        Return False
                    End If
                    nEscomp = CLN__STD.NTSCInt(dttSelDB.Rows(0)("tb_escomp"))

                    'libero
                    dttSelDB.Clear()
                    ' The same table variable is reused for the TABESCO lookup.
                    dttSelDB.Dispose()

                    ' The company's year code, converted to a string, is looked up in TABESCO; a
                    ' missing year only asks the user whether to go on.
                    If oMenu.ValCodiceDb(CLN__STD.NTSCStr(nEscomp), _
                                         DittaCorrente, "TABESCO", "N", "", dttSelDB) = False Then
                        If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129719648395136413, "Attenzione!" & vbCrLf & _
                                                      "Esercizio di competenza inesistente tra gli 'Esercizi contabili'" & vbCrLf & _
                                                      "relativi alla ditta '|" & DittaCorrente & "|'." & vbCrLf & _
                                                      "Proseguire ugialmente?")) = Windows.Forms.DialogResult.No Then
                            ' Answering No stops the print; answering Yes falls through to the
                            ' default dates.
                            Return False
                        End If

                        'ho inserito una data in oCLeSpaf.strDtineser/strDtfieser plausibile
                        oCleSpaf.strDtineser = CLN__STD.IntSetDate("01/01/" & NTSCDate(Now).Year.ToString)
                        ' With no matching year the range becomes 01/01 to 31/12 of the year taken
                        ' from Now.
                        oCleSpaf.strDtfieser = CLN__STD.IntSetDate("31/12/" & NTSCDate(Now).Year.ToString)
                    Else
                        'memorizzo date dell'esercizio contabile selezionato
                        oCleSpaf.strDtineser = NTSCDate(dttSelDB.Rows(0)("tb_dtineser")).ToShortDateString
                        ' A found year supplies its start and end dates from tb_dtineser and
                        ' tb_dtfieser as short date strings.
                        oCleSpaf.strDtfieser = NTSCDate(dttSelDB.Rows(0)("tb_dtfieser")).ToShortDateString
                    End If
                Case Else

            End Select

            'controllo sulla lunghezza racchiusa tra campi dall'intestazione e i rispettivi dati
            If oCleSpaf.LunghezzaCampiSuperioriA255 = True Then
                ' When the entity reports fields over 255 characters the user can still go on,
                ' accepting truncated data; No shows "Stampa annullata." and rejects the
                ' selection.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130554122648014260, "Attenzione!" & vbCrLf & _
                                                      "La lunghezza dei campi, per questo formato di stampa, supera i 255 caratteri." & vbCrLf & _
                                                      "Proseguendo, i dati saranno troncati." & vbCrLf & _
                                                      "Confermare?")) = Windows.Forms.DialogResult.No Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130554124486549405, "Stampa annullata."))
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            ' Any exception counts as a failed check, so StampaDati stops.
            Return False
        Finally
            ' Finally runs on every Return above, releasing both lookup tables.
            dttSelDB.Clear()
            dttSelDB.Dispose()

            dttParstaf.Clear()
            dttParstaf.Dispose()
        End Try
    End Function

    '-- gestione filtri ANAGRAFICI
    Public Overridable Sub Filtri_ANAGRA(ByRef dttParstaf As DataTable)
        Dim nI As Integer = 0
        Dim prmAnagra As New CLE__PATB
        Dim dttFiltriX As New DataTable
        Dim frmRich As FRM__ANA2 = Nothing

        Try
            ' Only query codes 1, 2 and 3 use the anagrafic filters; every other code returns at
            ' once.
            Select Case CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery"))
                Case 1, 2, 3

                Case Else
                    Exit Sub
            End Select

            prmAnagra.bTipoProposto = False
            prmAnagra.bVisGriglia = False
            prmAnagra.strAlfpar = "BN__ISTF"
            ' The zoom receives the format's stored row as its starting filter values.
            prmAnagra.rFiltriAnagra = dttParstaf.Rows(0)
            prmAnagra.strCin = ""

            ' strCin collects the values of the stored X-analysis row from column index 2 onward,
            ' each followed by "§": with columns [k1, k2, a, b] holding a = "5" and b = "" the
            ' result is "5§§".
            If oCleSpaf.ApriParstafx(dttFiltriX) = True Then
                For nI = 2 To dttFiltriX.Columns.Count - 1
                    prmAnagra.strCin = prmAnagra.strCin & _
                                        CLN__STD.NTSCStr(dttFiltriX.Rows(0)(dttFiltriX.Columns(nI).ColumnName)) & "§"
                Next
            End If
            'memorizzo analisi X
            NTSZOOM.strIn = ""

            prmAnagra.strTipo = "C"
            ' strIn is cleared just before the zoom, so a non-empty value afterwards means the
            ' zoom was confirmed; an empty one leaves every stored filter as it was.
            NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, prmAnagra)

            If NTSZOOM.strIn <> "" Then
                Try
                    ' The zoom may return its X-analysis data in oParam; a failed cast is
                    ' swallowed, and only a non-empty table replaces the entity's dttFiltriX.
                    dttFiltriX = CType(prmAnagra.oParam, DataTable)
                    If dttFiltriX Is Nothing = False AndAlso _
                       dttFiltriX.Rows.Count <> 0 Then
                        oCleSpaf.dttFiltriX = dttFiltriX
                    End If
                Catch ex As Exception
                End Try


                '-- ripristina valori del cliente TO_RIPRISTINO
                '   memorizzo nella datatable i valori inseriti nella maschera
                If prmAnagra.rFiltriAnagra Is Nothing = False Then
                    ' Copies the anagrafic filter columns from the zoom's row into the first row
                    ' of dttFiltri; dttFiltri must already hold a row, as built when the format
                    ' was selected, or Rows(0) throws and GestError reports it.
                    With oCleSpaf.dttFiltri.Rows(0)
                        .Item("pf_1tipo") = prmAnagra.rFiltriAnagra("pf_1tipo")
                        .Item("pf_contoini") = prmAnagra.rFiltriAnagra("pf_contoini")
                        .Item("pf_contofin") = prmAnagra.rFiltriAnagra("pf_contofin")
                        .Item("pf_capini") = prmAnagra.rFiltriAnagra("pf_capini")
                        .Item("pf_capfin") = prmAnagra.rFiltriAnagra("pf_capfin")
                        .Item("pf_zonaini") = prmAnagra.rFiltriAnagra("pf_zonaini")
                        .Item("pf_zonafin") = prmAnagra.rFiltriAnagra("pf_zonafin")
                        .Item("pf_categini") = prmAnagra.rFiltriAnagra("pf_categini")
                        .Item("pf_categfin") = prmAnagra.rFiltriAnagra("pf_categfin")
                        .Item("pf_agenteini") = prmAnagra.rFiltriAnagra("pf_agenteini")
                        .Item("pf_agentefin") = prmAnagra.rFiltriAnagra("pf_agentefin")
                        .Item("pf_codpagini") = prmAnagra.rFiltriAnagra("pf_codpagini")
                        .Item("pf_codpagfin") = prmAnagra.rFiltriAnagra("pf_codpagfin")
                        .Item("pf_dtaperini") = prmAnagra.rFiltriAnagra("pf_dtaperini")
                        .Item("pf_dtaperfin") = prmAnagra.rFiltriAnagra("pf_dtaperfin")
                        .Item("pf_ultaggini") = prmAnagra.rFiltriAnagra("pf_ultaggini")
                        .Item("pf_ultaggfin") = prmAnagra.rFiltriAnagra("pf_ultaggfin")
                        .Item("pf_testiva") = prmAnagra.rFiltriAnagra("pf_testiva")
                        .Item("pf_codcand") = prmAnagra.rFiltriAnagra("pf_codcand")
                        .Item("pf_codcana") = prmAnagra.rFiltriAnagra("pf_codcana")
                        .Item("pf_listd") = prmAnagra.rFiltriAnagra("pf_listd")
                        .Item("pf_lista") = prmAnagra.rFiltriAnagra("pf_lista")
                        .Item("pf_provvd") = prmAnagra.rFiltriAnagra("pf_provvd")
                        .Item("pf_provva") = prmAnagra.rFiltriAnagra("pf_provva")
                        .Item("pf_scontid") = prmAnagra.rFiltriAnagra("pf_scontid")
                        .Item("pf_scontia") = prmAnagra.rFiltriAnagra("pf_scontia")
                        .Item("pf_codesed") = prmAnagra.rFiltriAnagra("pf_codesed")
                        .Item("pf_codesea") = prmAnagra.rFiltriAnagra("pf_codesea")
                        .Item("pf_lingd") = prmAnagra.rFiltriAnagra("pf_lingd")
                        .Item("pf_linga") = prmAnagra.rFiltriAnagra("pf_linga")
                        .Item("pf_vald") = prmAnagra.rFiltriAnagra("pf_vald")
                        .Item("pf_vala") = prmAnagra.rFiltriAnagra("pf_vala")
                        .Item("pf_ragd") = prmAnagra.rFiltriAnagra("pf_ragd")
                        .Item("pf_stato") = prmAnagra.rFiltriAnagra("pf_stato")
                        .Item("pf_blocco") = prmAnagra.rFiltriAnagra("pf_blocco")
                        .Item("pf_privacy") = prmAnagra.rFiltriAnagra("pf_privacy")
                        .Item("pf_status") = prmAnagra.rFiltriAnagra("pf_status")
                        .Item("pf_perfatt") = prmAnagra.rFiltriAnagra("pf_perfatt")
                        .Item("pf_pcons") = prmAnagra.rFiltriAnagra("pf_pcons")
                        .Item("pf_provini") = prmAnagra.rFiltriAnagra("pf_provini")
                        .Item("pf_provfin") = prmAnagra.rFiltriAnagra("pf_provfin")
                    End With
                    ' Marks the copied values as unchanged.
                    oCleSpaf.dttFiltri.AcceptChanges()

                End If

            End If

            'filtri specifici ordine
            If CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery")) = 1 Then
                ' Code 1 ends after the zoom; codes 2 and 3 go on to the year/balance dialog.
                Exit Sub
            End If

            'istanzio classe proprietà e settaggi
            Dim oParam As New CLE__CLDP
            ' The dialog is created modal, initialised with a new empty parameter object and the
            ' current company, and given this form's entity.
            frmRich = CType(NTSNewFormModal("FRM__ANA2"), FRM__ANA2)
            frmRich.Init(oMenu, oParam, DittaCorrente)
            'passo la classe della sessione corrente
            frmRich.InitEntity(oCleSpaf)

            ' The dialog starts from the format's stored values in dttParstaf, not from values
            ' edited earlier in dttFiltri.
            frmRich.nEscomp = CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_escomp"))
            frmRich.nSaldo = CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_saldo"))
            frmRich.nMovimentato = CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_movimentato"))

            frmRich.ShowDialog()

            ' Only a confirmed dialog writes its three values back into the filter row.
            If frmRich.bAnnullato = False Then
                With oCleSpaf.dttFiltri.Rows(0)
                    .Item("pf_escomp") = frmRich.nEscomp
                    .Item("pf_saldo") = frmRich.nSaldo
                    .Item("pf_movimentato") = frmRich.nMovimentato
                End With
                oCleSpaf.dttFiltri.AcceptChanges()
            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The dialog is disposed on every path, including exceptions.
            If frmRich IsNot Nothing Then
                frmRich.Dispose()
            End If

            frmRich = Nothing
        End Try
    End Sub

    '-- gestione filtri ARTICOLI 
    Public Overridable Sub Filtri_ARTICO(ByRef dttParstaf As DataTable)
        Dim nI As Integer = 0
        Dim prmArtico As New CLE__PATB
        Dim dttFiltriX As New DataTable
        Dim frmRich As FRM__ART2 = Nothing

        Try
            ' Codes 1 to 4 have no article filters; any other code continues.
            Select Case CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery"))
                Case 1, 2, 3, 4
                    Exit Sub
                Case Else

            End Select

            prmArtico.bVisGriglia = False
            prmArtico.strAlfpar = "BN__ISTF"
            prmArtico.strTipoArticolo = "N"
            ' Same pattern as the anagrafic zoom: the stored format row seeds ZOOMARTICO, and a
            ' non-empty strIn afterwards means it was confirmed.
            prmArtico.rFiltriArtico = dttParstaf.Rows(0)
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, prmArtico)

            If NTSZOOM.strIn <> "" Then
                '-- ripristina valori del cliente TO_RIPRISTINO
                '   memorizzo nella datatable i valori inseriti nella maschera
                If prmArtico.rFiltriArtico Is Nothing = False Then
                    ' Copies the article filter columns into the first row of dttFiltri, which
                    ' must already exist.
                    With oCleSpaf.dttFiltri.Rows(0)
                        .Item("pf_stalist") = prmArtico.rFiltriArtico("pf_stalist")
                        .Item("pf_2tipo") = prmArtico.rFiltriArtico("pf_2tipo")
                        .Item("pf_codartini") = prmArtico.rFiltriArtico("pf_codartini")
                        .Item("pf_codartfin") = prmArtico.rFiltriArtico("pf_codartfin")
                        .Item("pf_codaltini") = prmArtico.rFiltriArtico("pf_codaltini")
                        .Item("pf_codaltfin") = prmArtico.rFiltriArtico("pf_codaltfin")
                        .Item("pf_gruppoini") = prmArtico.rFiltriArtico("pf_gruppoini")
                        .Item("pf_gruppofin") = prmArtico.rFiltriArtico("pf_gruppofin")
                        .Item("pf_fornini") = prmArtico.rFiltriArtico("pf_fornini")
                        .Item("pf_fornfin") = prmArtico.rFiltriArtico("pf_fornfin")
                        .Item("pf_famprodini") = prmArtico.rFiltriArtico("pf_famprodini")
                        .Item("pf_famprodfin") = prmArtico.rFiltriArtico("pf_famprodfin")
                        .Item("pf_codcla1") = prmArtico.rFiltriArtico("pf_codcla1")
                        .Item("pf_codcla2") = prmArtico.rFiltriArtico("pf_codcla2")
                        .Item("pf_codcla3") = prmArtico.rFiltriArtico("pf_codcla3")
                        .Item("pf_codcla4") = prmArtico.rFiltriArtico("pf_codcla4")
                        .Item("pf_codcla5") = prmArtico.rFiltriArtico("pf_codcla5")
                        .Item("pf_filtro") = prmArtico.rFiltriArtico("pf_filtro")
                        .Item("pf_sottd") = prmArtico.rFiltriArtico("pf_sottd")
                        .Item("pf_sotta") = prmArtico.rFiltriArtico("pf_sotta")
                        .Item("pf_descrd") = prmArtico.rFiltriArtico("pf_descrd")
                        .Item("pf_descra") = prmArtico.rFiltriArtico("pf_descra")
                        .Item("pf_marcad") = prmArtico.rFiltriArtico("pf_marcad")
                        .Item("pf_marcaa") = prmArtico.rFiltriArtico("pf_marcaa")
                        .Item("pf_claprovd") = prmArtico.rFiltriArtico("pf_claprovd")
                        .Item("pf_claprova") = prmArtico.rFiltriArtico("pf_claprova")
                        .Item("pf_clascond") = prmArtico.rFiltriArtico("pf_clascond")
                        .Item("pf_clascona") = prmArtico.rFiltriArtico("pf_clascona")
                        .Item("pf_filtrodb") = prmArtico.rFiltriArtico("pf_filtrodb")
                        .Item("pf_filtroubic") = prmArtico.rFiltriArtico("pf_filtroubic")
                        .Item("pf_dataultagd") = prmArtico.rFiltriArtico("pf_dataultagd")
                        .Item("pf_dataultaga") = prmArtico.rFiltriArtico("pf_dataultaga")
                        .Item("pf_approvda") = prmArtico.rFiltriArtico("pf_approvda")
                        .Item("pf_approva") = prmArtico.rFiltriArtico("pf_approva")
                        .Item("pf_codivad") = prmArtico.rFiltriArtico("pf_codivad")
                        .Item("pf_codivaa") = prmArtico.rFiltriArtico("pf_codivaa")
                        .Item("pf_lotti") = prmArtico.rFiltriArtico("pf_lotti")
                        .Item("pf_commessa") = prmArtico.rFiltriArtico("pf_commessa")
                        .Item("pf_esaurito") = prmArtico.rFiltriArtico("pf_esaurito")
                        .Item("pf_varianti") = prmArtico.rFiltriArtico("pf_varianti")
                        .Item("pf_matricole") = prmArtico.rFiltriArtico("pf_matricole")
                        .Item("pf_codtipad") = prmArtico.rFiltriArtico("pf_codtipad")
                        .Item("pf_codtipaa") = prmArtico.rFiltriArtico("pf_codtipaa")
                        .Item("pf_magstockini") = prmArtico.rFiltriArtico("pf_magstockini")
                        .Item("pf_magstockfin") = prmArtico.rFiltriArtico("pf_magstockfin")
                        .Item("pf_magprodini") = prmArtico.rFiltriArtico("pf_magprodini")
                        .Item("pf_magprodfin") = prmArtico.rFiltriArtico("pf_magprodfin")
                        .Item("pf_gesubic") = prmArtico.rFiltriArtico("pf_gesubic")
                        .Item("pf_gesfasi") = prmArtico.rFiltriArtico("pf_gesfasi")
                        .Item("pf_critico") = prmArtico.rFiltriArtico("pf_critico")
                        .Item("pf_annod") = prmArtico.rFiltriArtico("pf_annod")
                        .Item("pf_annoa") = prmArtico.rFiltriArtico("pf_annoa")
                        .Item("pf_codstagd") = prmArtico.rFiltriArtico("pf_codstagd")
                        .Item("pf_codstaga") = prmArtico.rFiltriArtico("pf_codstaga")
                        .Item("pf_codtagld") = prmArtico.rFiltriArtico("pf_codtagld")
                        .Item("pf_codtagla") = prmArtico.rFiltriArtico("pf_codtagla")
                    End With
                    oCleSpaf.dttFiltri.AcceptChanges()
                End If
            End If

            '-- gestione filtri x SCORTAMINIMA & ESISTENZA
            If CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery")) <= 11 Then
                ' Codes up to 11 end after the zoom; from 12 upward the stock, sale, price-list
                ' and promotion dialog follows, so code 12 opens FRM__ART2 while code 11 does not.
                Exit Sub
            End If

            'istanzio classe proprietà e settaggi
            Dim oParam As New CLE__CLDP
            ' Dialog set up like FRM__ANA2: modal, fresh parameter object, current company and the
            ' shared entity.
            frmRich = CType(NTSNewFormModal("FRM__ART2"), FRM__ART2)
            frmRich.Init(oMenu, oParam, DittaCorrente)
            'passo la classe della sessione corrente
            frmRich.InitEntity(oCleSpaf)

            '-- aggiungo antepeprima, agg.giacenza e ult.vendita/-/ 
            '-- valore in euro e Magazzini dal...al... 
            With dttParstaf.Rows(0)
                ' Every dialog field is seeded from the stored format row and converted with
                ' NTSCInt, except the last-sale date, which stays a string.
                frmRich.nScortaminima = CLN__STD.NTSCInt(.Item("pf_scorta"))
                frmRich.nEsistenza = CLN__STD.NTSCInt(.Item("pf_esistenza"))
                frmRich.nUltimavendita = CLN__STD.NTSCInt(.Item("pf_ultvendita"))
                frmRich.strData = CLN__STD.NTSCStr(.Item("pf_dtultvendita"))
                frmRich.nCodvalu = CLN__STD.NTSCInt(.Item("pf_codvalu"))
                frmRich.nMagazini = CLN__STD.NTSCInt(.Item("pf_magazini"))
                frmRich.nMagazfin = CLN__STD.NTSCInt(.Item("pf_magazfin"))
                frmRich.nTipolistino = CLN__STD.NTSCInt(.Item("pf_tipolistino"))

                '-- aggiungo listino e range dei conti 
                frmRich.nListino = CLN__STD.NTSCInt(.Item("pf_listino"))
                frmRich.lContoini = CLN__STD.NTSCInt(.Item("pf_listconini"))
                frmRich.lContofin = CLN__STD.NTSCInt(.Item("pf_listconfin"))

                '-- aggiungo codice promozione e flag escludi i primo livello 
                frmRich.bCodtpro = CLN__STD.NTSCInt(.Item("pf_promozione"))
                frmRich.nCodtpro = CLN__STD.NTSCInt(.Item("pf_codtpro"))
                ' The query code is passed next so the dialog knows which controls to show for
                ' this code.
                frmRich.bPrimoLiv = CLN__STD.NTSCInt(.Item("pf_primoliv"))
            End With

            '-- aggiungo la condizione x mostrare i controlli - relativi a listini e 
            '                                                   a promozioni - nella maschera x la query di tipo LISTINI e/o PROMOZIONI. 
            frmRich.nTipoStampa = CLN__STD.NTSCInt(dttParstaf.Rows(0)("pf_codquery"))

            ' Blocks until the dialog closes; bAnnullato then tells confirm from cancel.
            frmRich.ShowDialog()

            If frmRich.bAnnullato = False Then
                With oCleSpaf.dttFiltri.Rows(0)
                    .Item("pf_scorta") = frmRich.nScortaminima
                    .Item("pf_esistenza") = frmRich.nEsistenza
                    .Item("pf_ultvendita") = frmRich.nUltimavendita
                    ' A blank date is stored as DBNull rather than an empty string.
                    If frmRich.strData.Trim <> "" Then
                        .Item("pf_dtultvendita") = frmRich.strData
                    Else
                        .Item("pf_dtultvendita") = DBNull.Value
                    End If
                    .Item("pf_codvalu") = frmRich.nCodvalu
                    .Item("pf_magazini") = frmRich.nMagazini
                    .Item("pf_magazfin") = frmRich.nMagazfin
                    .Item("pf_tipolistino") = frmRich.nTipolistino

                    '-- aggiungo listino e range dei conti 
                    .Item("pf_listino") = frmRich.nListino
                    .Item("pf_listconini") = frmRich.lContoini
                    .Item("pf_listconfin") = frmRich.lContofin

                    '-- aggiungo codice promozione e flag escludi i primo livello 
                    .Item("pf_promozione") = frmRich.bCodtpro
                    .Item("pf_codtpro") = frmRich.nCodtpro
                    .Item("pf_primoliv") = frmRich.bPrimoLiv
                End With
                ' Commits the written values as unchanged.
                oCleSpaf.dttFiltri.AcceptChanges()
            End If

        Catch ex As Exception
            ' Errors are reported; the Finally below still disposes the dialog.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If frmRich IsNot Nothing Then
                frmRich.Dispose()
            End If

            frmRich = Nothing
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim strMsg As String = ""
        Try
            'filtro gestione eventi remoting
            If IsMyThrowRemoteEvent() = False Then
                ' Events that IsMyThrowRemoteEvent does not accept are ignored entirely, including
                ' the base handling.
                Exit Sub
            End If

            ' Base handling runs first; the status text below is extra.
            MyBase.GestisciEventiEntity(sender, e)

            ' Event types shorter than 10 characters after trimming are dropped, which also keeps
            ' the Substring below within range.
            If e.TipoEvento.Trim.Length < 10 Then
                Exit Sub
            End If

            ' Only the first 10 characters select the message, so "RIEMPITMP:xyz" shows the
            ' temp-table text; an unknown prefix leaves strMsg empty and clears the label.
            Select Case e.TipoEvento.Substring(0, 10)
                Case "RIEMPITMP:"
                    strMsg = "Riempimento tabelle temporanee in corso..."
                Case "CALCOLOST:"
                    strMsg = "Calcolo dati statistici/sintetici in corso..."
                Case "RIGATOTAL:"
                    strMsg = "Aggiunta riga totali in corso..."
            End Select

            lbStatus.Text = strMsg

            ' Repaints at once so the message shows during the long-running entity work.
            Me.Refresh()
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub LeggiDatiDitta()
        Dim bGestAnaext As Boolean = False
        Dim bModuloANG As Boolean = False

        Try
            'leggo la ditta
            DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BN__SPAF", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bGestAnaext, bModuloANG)
            ' An empty company from CambioDitta closes the form.
            If DittaCorrente = "" Then
                Me.Close()
                Exit Sub
            End If


            ' These are the local flags filled by CambioDitta, not the entity's: the button shows
            ' only when both are True and is otherwise disabled and hidden.
            If bGestAnaext = False Or bModuloANG = False Then
                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
            Else
                ' Shows and enables the button through the shared visibility helper.
                GctlSetVisEnab(tlbCambioDitta, True)
            End If

            'setta titolo maschera
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    '-- Controllo selezioni IN VIDEO
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        '-- 0= Stampa Video 1= Stampante 
        Dim dttAlfapara As New DataTable
        Dim res As Object
        Dim nErr As Integer = 0
        Dim strFileToPrint As String = ""
        Dim strFormulas As String = ""
        Dim nsubRpt As Integer
        Dim strTitoloStampa As String = ""
        Dim strAnteprimaStampa As String = ""

        Try
            ' Wait cursor and status are set before the extraction; the Finally restores both on
            ' every path.
            Cursor = Cursors.WaitCursor
            lbStatus.Text = oApp.Tr(Me, 129726705210173562, "Estrazione dati in corso...")
            Me.Refresh()

            ' Set before StampaDati, which sets and clears the flag again itself.
            bElabInCorso = True

            'estraggo i dati in funzione della selezione
            If StampaDati(False) = False Then
                ' Nothing is printed when the checks fail or no data is found; messages come from
                ' StampaDati and CheckSelection.
                Exit Sub
            End If

            bElabInCorso = False

            'aggiorno lo stato dell'applicazione
            lbStatus.Text = "Stampa report " & IIf(nDestin = 0, "a video", "su stampante").ToString & " in corso..."
            ' The report file is "Reports" followed by the format code, so format 7 loads
            ' "Reports7"; the formula filters TTSTAF by company and by this form's instance id.
            Me.Refresh()

            '-- invoco lo stampante x l'elaborazione corretta del Report
            strFileToPrint = "Reports" & CLN__STD.NTSCStr(cbParstaf.SelectedValue)

            '-- imposto le formule sul Report
            strFormulas = "{TTSTAF.codditt} = " & CLN__STD.ConvStrRpt(DittaCorrente) & _
                            " And {TTSTAF.instid} = " & CStr(oCleSpaf.lIITTstaf)

            '-- prelevo il titolo della stampa
            If oCleSpaf.ApriParstaf(dttAlfapara) = True Then
                ' Title from pf_titstam and header "--  title  --"; if the format row cannot be
                ' read both stay empty.
                strTitoloStampa = CLN__STD.NTSCStr(dttAlfapara.Rows(0)("pf_titstam"))

                strAnteprimaStampa = "--  " & strTitoloStampa & "  --"
            End If

            'libero
            dttAlfapara.Clear()
            dttAlfapara.Dispose()

            'imposto formule da passare al report
            res = oMenu.ReportPEInit(oApp.Ditta, Me, "BS--SPAF", strFileToPrint, " ", 0, nDestin, "BS--SPAF.RPT", False, strTitoloStampa)
            ' No result from ReportPEInit ends the print quietly, and Finally resets the status.
            If res Is Nothing Then
                'ESCO
                Exit Sub
            End If

            'parametri formule 
            For nsubRpt = 1 To UBound(CType(res, Array), 2)

                '-- formula selezione del report 
                nErr = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(res.GetValue(0, nsubRpt)), _
                                                    CrpeResolveFormula(Me, CStr(res.GetValue(2, nsubRpt)), strFormulas))
                '-- formula intestazione del report 
                nErr = oMenu.PESetFormula(CLN__STD.NTSCInt(res.GetValue(0, nsubRpt)), _
                                           "REPORTHEADER", _
                                            CLN__STD.ConvStrRpt(strAnteprimaStampa))

                '-- formula intestazioni dei campi analisi Ordinabile - campo descrittivo 
                nErr = oMenu.PESetFormula(CLN__STD.NTSCInt(res.GetValue(0, nsubRpt)), _
                                           "INTESTAZIONECAMPI", _
                                            CLN__STD.ConvStrRpt(oCleSpaf.strIntestazioneCampi))
                '-- vai a report
                nErr = oMenu.ReportPEVai(CLN__STD.NTSCInt(res.GetValue(0, nsubRpt)))

            Next

            ' Cursor and status are reset here after a full run, and again in Finally for every
            ' path.
            Me.Cursor = Cursors.Default
            lbStatus.Text = oApp.Tr(Me, 129721440445239765, "Pronto.")
            Me.Refresh()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Clears the flag even after an early exit or exception, so closing and company change
            ' work again.
            bElabInCorso = False

            Me.Cursor = Cursors.Default
            lbStatus.Text = oApp.Tr(Me, 129726705320851640, "Pronto.")
            Me.Refresh()

            dttAlfapara.Clear()
            dttAlfapara.Dispose()
        End Try
    End Sub

    '-- controlli e preparazione dati da stampare sia su griglia che su stampante
    Public Overridable Function StampaDati(ByVal bStampaSuGriglia As Boolean) As Boolean

        Try
            '-- codice formato di stampa
            oCleSpaf.lCodform = CLN__STD.NTSCInt(cbParstaf.SelectedValue)
            '-- data di stampa
            oCleSpaf.strData = edData.Text
            oCleSpaf.strDittaCorrente = DittaCorrente

            ' Validation failures return False with their own messages already shown.
            If CheckSelection(bStampaSuGriglia) = False Then
                Return False
            End If

            lbStatus.Text = "Elaborazione dati in corso..."
            Me.Refresh()

            'disabilito cambio ditta perchè è nell'entity che ricreo le tabelle TMP se i dati lo richiedono
            If tlbCambioDitta.Visible = True Then
                ' The company change is locked only when the button is visible; the Finally below
                ' restores it on the same condition.
                tlbCambioDitta.Enabled = False
            End If

            bElabInCorso = True

            '-- svuoto tabelle temporanee xchè potrebbe esserci un processo di stampa che non è terminato 
            If SvuotaTmpTable() = False Then
                ' Temp tables are reset before extracting, so rows from an earlier run that never
                ' finished cannot mix in; a reset error stops the extraction.
                Return False
            End If

            If bStampaSuGriglia = True Then
                lbStatus.Text = "Selezione dati da stampare in corso..."
            Else
                lbStatus.Text = "Svuotamento tabelle temporanee in corso..."
            End If
            Me.Refresh()

            '-- estraggo i dati 
            If oCleSpaf.StampaDati(bStampaSuGriglia) = False Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129721392059273202, "Attenzione!" & vbCrLf & _
                                        "Non esistono dati da stampare con queste caratteristiche."))
                Return False
            End If

            Return True

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Return False
        Finally
            ' Runs on every return, so bElabInCorso is already False when control goes back to
            ' Stampa or StampaSuGriglia.
            bElabInCorso = False

            'ripristino il cambio ditta
            If tlbCambioDitta.Visible = True Then
                ' Re-enables the company change through the shared helper when the button is
                ' visible.
                GctlSetVisEnab(tlbCambioDitta, False)
            End If

            lbStatus.Text = "Pronto."
            Me.Refresh()
        End Try
    End Function

    '-- Controllo selezioni IN GRIGLIA
    Public Overridable Sub StampaSuGriglia()
        Dim frmRich As FRM__GRSF = Nothing
        Dim prmAnagra As New CLE__CLDP

        Try
            Cursor = Cursors.WaitCursor
            lbStatus.Text = oApp.Tr(Me, 129726705231815018, "Estrazione dati in corso...")
            Me.Refresh()

            bElabInCorso = True

            'estraggo i dati in funzione della selezione
            If StampaDati(True) = False Then
                Exit Sub
            End If

            bElabInCorso = False

            'aggiorno lo stato dell'applicazione
            lbStatus.Text = "Stampa report su griglia in corso..."
            Me.Refresh()

            ' The grid window is modal and receives the same entity, so it works on the data just
            ' extracted.
            frmRich = CType(NTSNewFormModal("FRM__GRSF"), FRM__GRSF)
            frmRich.Init(oMenu, prmAnagra, DittaCorrente)
            'passo la classe della sessione corrente
            frmRich.InitEntity(oCleSpaf)

            frmRich.ShowDialog()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Resets the flag, cursor and status and disposes the grid window whatever happened.
            bElabInCorso = False
            Me.Cursor = Cursors.Default
            lbStatus.Text = oApp.Tr(Me, 129726705305352998, "Pronto.")
            Me.Refresh()

            If frmRich Is Nothing = False Then
                frmRich.Dispose()
            End If
            frmRich = Nothing
        End Try
    End Sub

    Public Overridable Function SvuotaTmpTable() As Boolean
        Try

            ' Resets the three temp-table instances using the ids fetched in Load; called both
            ' before each extraction and when the form closes.
            oMenu.ResetTblInstId("TTSTAF", False, oCleSpaf.lIITTstaf)
            oMenu.ResetTblInstId("TTARTPRO", False, oCleSpaf.lIITTArtpro)
            oMenu.ResetTblInstId("TTARTPROX", False, oCleSpaf.lIITTArtprox)

            Return True

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            ' Errors are reported and returned as False so StampaDati stops before extracting.
            Return False
        End Try
    End Function


End Class
