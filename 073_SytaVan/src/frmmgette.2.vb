' Sets up and tears down a window for printing labels: Init wires the form to the menu and
' application objects and creates and initialises the oCleEtte entity, so it must succeed before
' the form is shown. The Load handler then fills the default year and date range, reads the stored
' options and the recently used choices, and adapts the window to where the labels come from (an
' article, a document, an order or oCleEtte.bDaTc). The FormClosed handler writes back the same
' "Recent" keys that Load reads. It also returns the two table instance ids taken during Load.
Imports SytaVan.CLN__STD
Imports System.Xml.XPath
Partial Public Class FRMMGETTE
    Inherits FRM__CHIL

    Public Overridable Sub FRMMGETTE_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        ' Filled by DaMagazzino or DaOrdini only when the window is opened from a document or an
        ' order, and read straight after a successful call.
        Dim dt As DataTable = Nothing
        Dim strError As String

        Try
            ' Any exception from here on goes to GestError in the Catch, and every setup step
            ' after the failing line is skipped.
            InitControls()

            'Inizializzo la finestra
            edAanno.Text = NTSCStr(Now.Year)
            ' Both year boxes get the current year, so the default range runs from the first to
            ' the last day of that same year.
            edDaanno.Text = NTSCStr(Now.Year)
            edAdata.Text = IntSetDate("31/12/" & edDaanno.Text)
            edDadata.Text = IntSetDate("01/01/" & edAanno.Text)
            edValida.Text = IntSetDate(Now.ToString("dd/MM/yyyy"))
            edDatamod.Text = edValida.Text

            ' Tests one bit of the company's extension-module mask with the value 4: when it is
            ' set, the size field and the labels-per-size field are shown and bModTCO is turned
            ' on.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 4) <> 0 Then
                bModTCO = True
                lbTaglia.Visible = True
                edTaglia.Visible = True
                lbNEtichettePerTC.Visible = True
                edNEtichettePerTC.Visible = True
            Else
                bModTCO = False
                lbTaglia.Visible = False
                edTaglia.Visible = False
                lbNEtichettePerTC.Visible = False
                edNEtichettePerTC.Visible = False
            End If

            ' Stored flags come back as text and are turned into Booleans with CBool, so "0" gives
            ' False and any other number, such as the "-1" this form saves, gives True.
            bBD_DaCodarfo = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "BD_DaCodarfo", "0", ".", "0"))
            nBD_Listino = NTSCInt(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "BD_Listino", "0", ".", "0"))
            bUsaTtstmatr = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "UsaTtstmatr", "0", ".", "0"))
            bStpTerm = CBool(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "0", ".", "0"))
            bDometic = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "Dometic", "0", ".", "0"))
            bStampaNegativi = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StampaNegativi", "0", ".", "0"))
            ' The labels-per-barcode option is forced off whenever bModTCO is on, whatever the
            ' stored setting says.
            If bModTCO Then
                bNEtichetteBarCode = False
            Else
                bNEtichetteBarCode = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "NEtichetteBarCode", "0", ".", "0"))
            End If

            '31/03/2010, Opzione per uso stampante termica
            If bStpTerm Then
                ckTermica.Checked = True
            Else
                ckTermica.Checked = False
            End If

            bDividiQuantConfez = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "DividiQuantConfez", "0", ".", "0"))

            '22/01/2013
            bCreaBarcode = CBool(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "CreaBarcode", "0", ".", "0"))
            ' The barcode type is read with NTSCInt.
            lCreaBarcodeTipo = NTSCInt(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "nCreaBarcodeTipo", "0", ".", "0"))

            '02/12/2008
            lIIstMats = oMenu.GetTblInstId("TTSTMATS", False)
            ' Both instance ids are kept in fields because FormClosed passes them back to
            ' ResetTblInstId for the same two tables.
            lIIstMatr = oMenu.GetTblInstId("TTSTMATR", False)

            '06/03/2009, Riempi combo
            CaricaCombo()

            '13/01/2008
            If CBool(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltDiv", "0", ".", "0")) Then
                ' FormClosed saves the number under one of two keys depending on the operation,
                ' with the other key saved as "0". So value "1" restores from MoltipValoreMoltip,
                ' and any other value restores from MoltipValoreDividi.
                cbOperazione.SelectedValue = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipQualeOpt", "1", ".", "1"))
                If cbOperazione.SelectedValue = "1" Then
                    edNumMolt.Text = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", "1", ".", "1"))
                Else
                    edNumMolt.Text = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", "1", ".", "1"))
                End If
            End If

            cbTipostp.SelectedValue = NTSCStr(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "TipoStampa", "0", ".", "0"))

            '07/07/2015, ricevi parametri generazione etichette
            RiceviParametri()

            ' The origin blocks below are only reached when articles are not taken from the
            ' customer/supplier code. Each block is tested on its own, so when more than one flag
            ' is set, the last matching block decides cbOrigine.
            If Not bBD_DaCodarfo Then
                'Scegli articolo su tutta la lista
                cmdArtico.Visible = True
                lbArtico.Visible = False
                edArtico.Visible = False

                '21/01/2013: parametri generazione barcode da programma esterno
                If bDaArticoli Then
                    cbOrigine.SelectedValue = "A"
                    cbOrigine.Enabled = False
                    cmdArtico.Enabled = False
                    bFiltri = True
                    strArticoli = strArticoli.ToUpper()
                    ' The code is upper-cased and then quoted with CStrSQL before it is put into
                    ' the filter that selects that single article.
                    strWhereArtico = "ar_codart = " & CStrSQL(strArticoli)
                    Text = oApp.Tr(Me, 130421091470883002, "Stampa etichette articolo: |" & strArticoli & "|")
                    edEtiche.Text = NTSCStr(lQuantita)
                End If

                If bDaDocumenti Then
                    cbOrigine.SelectedValue = "M"
                    cbOrigine.Enabled = False
                    ' If no document data comes back, the window closes and Return skips all of
                    ' the remaining setup.
                    If Not oCleEtte.DaMagazzino(strTipoDocu, nAnnoDocu, strSerieDocu, lNumDocu, dt) Then
                        Close()
                        Return
                    End If
                    ' Only the first row is read, for the document date and account that
                    ' RiempiDatiMagaz receives.
                    RiempiDatiMagaz(NTSCStr(dt.Rows(0).Item("tm_datdoc")), NTSCStr(dt.Rows(0).Item("tm_conto")))
                End If

                If bDaOrdini Then
                    cbOrigine.SelectedValue = "M"
                    cbOrigine.Enabled = False
                    If Not oCleEtte.DaOrdini(strTipoDocu, nAnnoDocu, strSerieDocu, lNumDocu, dt) Then
                        Close()
                        Return
                    End If
                    ' Same as the document case, but the date and account come from the order
                    ' columns td_datord and td_conto.
                    RiempiDatiMagaz(NTSCStr(dt.Rows(0).Item("td_datord")), NTSCStr(dt.Rows(0).Item("td_conto")))
                End If

                If oCleEtte.bDaTc Then
                    cbOrigine.SelectedValue = "A"
                    cbOrigine.Enabled = False
                    cmdArtico.Enabled = False
                    strArticoli = strArticoli.ToUpper()
                    strWhereArtico = "ar_codart = " & CStrSQL(strArticoli)
                    Text = oApp.Tr(Me, 130421091748851752, "Stampa etichette taglie colori articolo: |" & strArticoli & "|")
                    ' The label count comes from lQtaTot and is then locked, as is the size field.
                    edEtiche.Text = NTSCStr(lQtaTot)
                    edEtiche.Enabled = False
                    edTaglia.Enabled = False
                End If
            Else
                cmdArtico.Visible = False
                lbArtico.Visible = True
                edArtico.Visible = True
            End If

            ' UCase makes a stored "s" count as yes. The listino, currency and class-discount
            ' values are restored only when prices were enabled.
            If UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "FlagPrezzi", "N", ".", "N")) = "S" Then
                ckPrezzi.Checked = True
                edListino.Text = oMenu.GetSettingBus("Bsmgette", "Recent", ".", "Listino", "1", ".", "1")
                If UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "FlagAncheValuta", "N", ".", "N")) = "S" Then
                    ckValuta.Checked = True
                    edValuta.Text = oMenu.GetSettingBus("Bsmgette", "Recent", ".", "Valuta", "0", ".", "0")
                Else
                    ckValuta.Checked = False
                End If
                ckPrzNetClasseSconto.Checked = oMenu.GetSettingBus("Bsmgette", "Recent", ".", "SconClCliDaList", "N", ".", "N") = "S"
            Else
                ckPrezzi.Checked = False
            End If

            If UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "SoloBarcode", "N", ".", "N")) = "S" Then
                ckArtbar.Checked = True
            End If

            If UCase(oMenu.GetSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "N", ".", "N")) = "S" Then
                opColli.Checked = True
            Else
                opQta.Checked = True
            End If

            ' This reads the general option and not the form's recent value. Because it runs after
            ' the restore above, it hides and clears the class-discount box even if that box was
            ' saved as checked.
            If oMenu.GetSettingBus("OPZIONI", ".", ".", "SconClCliDaList", "N", " ", "N") = "N" Then
                ckPrzNetClasseSconto.Visible = False
                ckPrzNetClasseSconto.Checked = False
            End If

            ' Rules and default values are applied last, after every control has received its
            ' restored or computed value.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes back what Load restores. Flags are stored as "S"/"N" or "-1"/"0", matching the way
    ''' Load reads them.
    ''' </summary>
    Public Overridable Sub FRMMGETTE_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' IIf returns Object, so NTSCStr turns the result back into the string that is stored.
            oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "FlagPrezzi", NTSCStr(IIf(ckPrezzi.Checked, "S", "N")), " ", "NS.", "...", "...")
            If ckPrezzi.Checked Then
                ' The listino and currency are saved only when their boxes are checked, so the
                ' previous stored values are kept otherwise.
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "Listino", edListino.Text, " ", "NS.", "...", "...")
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "FlagAncheValuta", NTSCStr(IIf(ckValuta.Checked, "S", "N")), " ", "NS.", "...", "...")
                If ckValuta.Checked Then
                    oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "Valuta", edValuta.Text, " ", "NS.", "...", "...")
                End If
            End If
            oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "SoloBarcode", NTSCStr(IIf(ckArtbar.Checked, "S", "N")), " ", "NS.", "...", "...")
            If opColli.Checked Then
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "S", " ", "NS.", "...", "...")
            Else
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "QuantDaColli", "N", " ", "NS.", "...", "...")
            End If
            oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltDiv", NTSCStr(IIf(ckStampe.Checked, "-1", "0")), " ", "NS.", "...", "...")
            If ckStampe.Checked Then
                ' The value is stored under the key for the chosen operation, and the other key is
                ' set to "0".
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipQualeOpt", cbOperazione.SelectedValue, " ", "NS.", "...", "...")
                If cbOperazione.SelectedValue = "1" Then
                    oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", edNumMolt.Text, " ", "NS.", "...", "...")
                    oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", "0", " ", "NS.", "...", "...")
                Else
                    oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreDividi", edNumMolt.Text, " ", "NS.", "...", "...")
                    oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "MoltipValoreMoltip", "0", " ", "NS.", "...", "...")
                End If
            End If

            If ckTermica.Checked Then
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "-1", " ", "NS.", "...", "...")
            Else
                oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "UsaStpTermica", "0", " ", "NS.", "...", "...")
            End If

            oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "SconClCliDaList", NTSCStr(IIf(ckPrzNetClasseSconto.Checked, "S", "N")), " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("Bsmgette", "Recent", ".", "TipoStampa", cbTipostp.SelectedValue, " ", "NS.", "...", "...")

            '02/12/2008
            oMenu.ResetTblInstId("TTSTMATR", False, lIIstMatr)
            ' Returns the instance ids that Load took with GetTblInstId.
            oMenu.ResetTblInstId("TTSTMATS", False, lIIstMats)

            dcEtte.Dispose()
            ' The empty Catch means the form always closes without an error. If a save fails,
            ' though, the later saves, the id resets and these Dispose calls are skipped.
            dsEtte.Dispose()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Must be called before the form is shown, because Load relies on oMenu, oApp and oCleEtte
    ''' being set here. A False return means the entity could not be created or initialised.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", _
                        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim o As Object
        Dim strError As String

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        'Inizializzo la ditta corrente
        If Ditta <> "" Then
            ' An empty Ditta falls back to the application's company.
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        'Mi assicuro di inizializzare tutti i controlli sulla form
        InitializeComponent()

        ' Runs after InitializeComponent, so the designed size of the window becomes its minimum
        ' size.
        MinimumSize = Size

        strError = ""
        o = Nothing

        'Istanzio l'Entity
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                                "BNMGETTE", "BEMGETTE", o, strError, False, "", "") Then
            ' Creation failures are reported to the user with the error text and end Init with
            ' False, before oCleEtte is assigned.
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, _
                                    "ERRORE in fase di creazione Entity:" & vbCrLf & _
                                    "|" & strError & "|"))
            Return False
        End If
        ' The handler is attached before oCleEtte.Init, so any RemoteEvent raised during
        ' initialisation already reaches GestisciEventiEntity.
        oCleEtte = o
        'Il passaggio di variabili è già impostato in modalità remoto!!!
        bRemoting = Menu.Remoting("BNMGETTE", strRemoteServer, strRemotePort)

        'Aggancio la gestione degli eventi
        AddHandler oCleEtte.RemoteEvent, AddressOf GestisciEventiEntity

        'Inizializzo l'Entity
        If Not oCleEtte.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", _
                                bRemoting, strRemoteServer, strRemotePort) Then
            ' Returning False leaves the form built but with an entity that is not initialised, so
            ' the caller must not show it.
            Return False
        End If

        Return True
    End Function
End Class
