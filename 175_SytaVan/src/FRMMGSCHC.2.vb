' Part of a child form that prepares header and body field grids and filter controls over a
' business entity. Init must run first: it stores the menu, application and call parameters, picks
' the company, builds the controls, then creates and initialises the CLEMGSCHC entity that Load
' relies on. Load copies release and CRM flags to the entity, fills the header and body field
' lists into bound grids, and sets the default year range and options. It may also parse a
' fixed-position parameter string to preset filters, and in one case it prints at once and closes.
' On closing, the modal setting is saved and temporary tables are emptied; once closed, the header
' and body field names are saved as semicolon-joined settings and the datasets are disposed.
Partial Public Class FRMMGSCHC
    Inherits FRM__CHIL


#Region " Codice Generato da Progettazione Windows Form "

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Deve essere modificata tramite Progettazione Windows Form.  
    'Non modificare tale procedura nell'editor del codice.

#End Region

    '
    ' HISTORY
    ' ********
    '   NOctl  1.00  22/09/2005 Gestione Modale/Non Modale
    '   NOctl  1.03  11/11/2005 Cmd Lock/Unlock campi Filtro e Corpo
    '   NOctl  1.04  02/12/2005 Riabilitazioni controlli e gestione new-delete su textchange
    '   NOctl  1.05  15/12/2005 Personalizzazioni BSMGSCHC per extvalchar su nuovo layout di tabella tanagram
    '   NOctl  1.06  21/12/2005 Ricerca particolarizzata clifor  (propagate mod.)

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' The references kept here are used by Load and by the closing handlers, so Init has to be
        ' called before the form is shown.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's company, so Init(m, p) uses oApp.Ditta
        ' while Init(m, p, "X") uses "X".
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""
        'chiamata per creare la maschera che contiene gli oggetti grafici
        InitializeComponent()

        ' NOClon da abilitare se si hanno dei controlli clonati
        CloneInit()

        'setto la dimensione da non ridimensionare
        MinimumSize = Size

        'istanzio la classe dell'entity e ne faccio l'init
        Dim strErrore As String = ""
        Dim objEntity As Object = Nothing

        ' NTSIstanziaDll puts the entity object into objEntity. On failure strErrore carries the
        ' message, the error is shown and Init returns False before oCleSchc is assigned.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGSCHC", "BEMGSCHC", objEntity, strErrore, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & ControlChars.CrLf & "|" & strErrore & "|"))
            Return False
        End If

        ' The created object must be a CLEMGSCHC, otherwise this CType throws.
        oCleSchc = CType(objEntity, CLEMGSCHC)
        ' strRemoteServer and strRemotePort, passed here, are handed on to the entity's Init
        ' together with the returned flag.
        bRemoting = Menu.Remoting("BNMGSCHC", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleSchc.Init, so any RemoteEvent raised while the entity
        ' initialises already reaches GestisciEventiEntity.
        AddHandler oCleSchc.RemoteEvent, AddressOf GestisciEventiEntity
        ' A False from the entity's Init makes this Init return False with no message shown here.
        If oCleSchc.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
        Return True
    End Function

#Region " Form Load/Closed "

    Public Overridable Sub FRMMGSCHC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrore As String
        Dim row As DataRow
        Dim dttT As New DataTable

        Try
            'recuperare release
            If oMenu.GetBusRelease(dttT) = True Then
                ' Only the first release row is read. bIs15 is set for major release 15 or later,
                ' or for 14 with custom release "a"; for example, rel_maior 14 with rel_pers "b"
                ' leaves it unchanged.
                If dttT.Rows.Count <> 0 Then
                    row = dttT.Rows(0)

                    'verifica se si può attivare da release 15
                    If (CLN__STD.NTSCInt(row("rel_maior")) >= 15) Or _
                       (CLN__STD.NTSCInt(row("rel_maior")) = 14 And CLN__STD.NTSCStr(row("rel_pers")) = "a") Then oCleSchc.bIs15 = True

                    row = Nothing
                End If
            End If

            'modulo crm
            bModuloCrm = False
            ' CRM counts as enabled when bit 32 of the extended module mask or bit 8 of the
            ' supplementary mask is set for the current company; for example, an extended mask of
            ' 36 contains 32 and qualifies.
            If ((oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0) Or _
               ((oMenu.ModuliSupDittaDitt(DittaCorrente) And 8) <> 0) Then bModuloCrm = True

            If bModuloCrm = True Then
                ' The bAmm, strAccvis and strRegvis values passed here are the ones later copied
                ' to the entity.
                bIsCRMUser = oMenu.IsCrmUser(DittaCorrente, bAmm, strAccvis, "", strRegvis, "")

                'recupera l'unità amministrativa dell'operatore crm
                If bIsCRMUser = True Then
                    lCodorgaOperat = oMenu.RitornaCodorgaDaOpnome(DittaCorrente)

                    ' A CRM operator whose organisation code is 0 cannot use the form: the message
                    ' is shown and the form closes before any grid is set up.
                    If lCodorgaOperat = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128644940096875000, "Attenzione!" & vbCrLf & _
                                               "L'operatore '|" & oApp.User.Nome & "|' (CRM) non è associato all'organizzazione della ditta corrente '|" & DittaCorrente & "|'." & _
                                               vbCrLf & "Impossibile continuare."))
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If

            'usabilità crm
            If bModuloCrm And bIsCRMUser And oCleSchc.bIs15 Then
                ' These CRM values are set only when the module is on, the user is a CRM user and
                ' the entity reports release 15 or later.
                oCleSchc.lIITtsubqcrm = oMenu.GetTblInstId("TTSUBQCRM", False)
                oCleSchc.nCodcageAccdito = oCleSchc.RitornaCodcageAccdito(bModuloCrm, bIsCRMUser)
            End If

            ' Abilitazione modulo extra TCO
            oCleSchc.bModExtTCO = CBool(oMenu.ModuliExtDittaDitt(DittaCorrente) And 4)

            'proprietà generiche
            oCleSchc.bModuloCrm = bModuloCrm
            ' bModExtTCO was just set from bit 4 of the extended mask; the remaining flags are
            ' copied so the entity sees the same CRM state as the form.
            oCleSchc.bIsCRMUser = bIsCRMUser
            oCleSchc.bAmm = bAmm
            oCleSchc.strAccvis = strAccvis
            oCleSchc.strRegvis = strRegvis
            oCleSchc.lCodorgaOperat = lCodorgaOperat

            'Caricamento dei campi della Testata
            If CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl("testmag", dttCampi) = False Then
                ' If the header field list cannot be read, the form closes without building either
                ' grid.
                Me.Close()
                Exit Sub
            End If

            'modifica del 08/04/2021
            dttCampi.Rows.Add(".", "N.A.", 0, 0, "", "")
            ' Accepting changes makes the added "." / "N.A." row count as original data rather
            ' than a pending addition.
            dttCampi.AcceptChanges()

            ' setto i dati della griglia filtro e testata
            Call CreaDatatableTestata()
            ' CreaDatatableTestata has to run first, because it creates the FILTRI1 table bound
            ' here.
            Me.dcTestata.DataSource = Me.dsTestata.Tables("FILTRI1")
            Me.dsTestata.AcceptChanges()
            Me.grTestata.DataSource = dcTestata

            ' Caricamento dei campi del Corpo
            If CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl("movmag", dttCorpocampi) = False Then
                Me.Close()
                Exit Sub
            End If

            'modifica del 08/04/2021
            dttCorpocampi.Rows.Add(".", "N.A.", 0, 0, "", "")
            dttCorpocampi.AcceptChanges()

            ' Same order as for the header: the body table must exist before dcCorpo is bound to
            ' it.
            Me.CreaDatatableCorpo()
            Me.dcCorpo.DataSource = dsCorpo.Tables("FILTRI1")
            Me.dsCorpo.AcceptChanges()
            Me.grCorpo.DataSource = dcCorpo

            Call InitControls()
            ' The default range is the whole current year, 01/01 to 31/12 of Now.Year, unless the
            ' call parameters below override it.
            Me.edAldata.Text = CLN__STD.IntSetDate("31/12/" & CLN__STD.NTSCStr(Now.Year))
            Me.edDadata.Text = CLN__STD.IntSetDate("01/01/" & CLN__STD.NTSCStr(Now.Year))
            ' With the default "0", the existence check stays off.
            oCleSchc.bControlloSuEsistenza = CBool(oMenu.GetSettingBus("Bsmgschc", "Opzioni", ".", "ControlloSuEsistenza", "0", " ", "0"))

            ' Carico combobox
            Call CaricaCombo()

            ' Posizione di SC a 0/false
            Me.edSerie.Enabled = False
            ' The series filter starts disabled and unchecked.
            Me.ckSerie.Checked = False

            'tipo di maschera mod/non mod & ultimo setting utilizzato
            tlbNoModal.Checked = CBool(oMenu.GetSettingBus("BSMGSCHC", "RECENT", ".", "ChildNoModal", "0", " ", "0"))

            'gestione del tpi
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            'gestione delle chiamate
            If Not oCallParams Is Nothing Then
                ' strParam is read by fixed positions: char 1 "C" selects customers, otherwise
                ' suppliers; 3–11 and 13–21 give the account range; 23 the document type; 25–34
                ' and 36–45 the date range; 47 the filter flag.
                If oCallParams.strParam <> "" Then
                    If Mid(oCallParams.strParam, 1, 1) = "C" Then
                        Me.opClienti.Checked = True
                    Else
                        Me.opFornitori.Checked = True
                    End If
                    ' A zero account leaves the matching field untouched.
                    If CLN__STD.NTSCInt(Mid(oCallParams.strParam, 3, 9)) <> 0 Then
                        edDaconto.Text = CLN__STD.NTSCInt(Mid(oCallParams.strParam, 3, 9)).ToString
                    End If
                    If CLN__STD.NTSCInt(Mid(oCallParams.strParam, 13, 9)) <> 0 Then
                        edAlconto.Text = CLN__STD.NTSCInt(Mid(oCallParams.strParam, 13, 9)).ToString
                    End If
                    cbTipodoc.SelectedValue = Mid(oCallParams.strParam, 23, 1)
                    If Trim(Mid(oCallParams.strParam, 25, 10)) <> "" Then
                        edDadata.Text = Trim(Mid(oCallParams.strParam, 25, 10))
                    End If
                    If Trim(Mid(oCallParams.strParam, 36, 10)) <> "" Then
                        edAldata.Text = Trim(Mid(oCallParams.strParam, 36, 10))
                    End If
                    bFiltri = CBool(Mid(oCallParams.strParam, 47, 1))
                    bDaGest = True
                    Me.ckTipodoc.Checked = False
                    ' When the flag at position 47 is false, the grid is printed straight away and
                    ' the form closes without interactive use.
                    If bFiltri = False Then
                        Call StampaGriglia()
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are handed to GestError for logging and display, and the form stays open.
            strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGSCHC_FormClosed(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            Dim i As Integer
            Dim strImpostazioniTestata As String

            Dim strImpostazioniCorpo As String
            Dim numcampicorpo As Integer

            ' The header field names in FILTRI1 are joined with ";" and saved as FiltriTestata;
            ' rows A and B give "A;B", and an empty table saves an empty string.
            If Not dsTestata Is Nothing Then
                If Not dsTestata.Tables("FILTRI1") Is Nothing Then
                    strImpostazioniTestata = ""
                    i = 0

                    Me.dsTestata.Tables("FILTRI1").AcceptChanges()

                    For i = 0 To Me.dsTestata.Tables("FILTRI1").Rows.Count - 1
                        strImpostazioniTestata = strImpostazioniTestata & dsTestata.Tables("FILTRI1").Rows(i).Item("xx_nome").ToString & ";"
                    Next
                    ' Drops the trailing separator; the length check keeps Substring from running
                    ' on an empty string.
                    If strImpostazioniTestata.Length > 0 Then strImpostazioniTestata = strImpostazioniTestata.Substring(0, strImpostazioniTestata.Length - 1)
                    oMenu.SaveSettingBus("BNMGSCHC", "RECENT", ".", "FiltriTestata", strImpostazioniTestata, " ", "NS.", "NS.", "...")
                End If
                dsTestata.Dispose()
                dcTestata.Dispose()
            End If

            ' Same scheme for the body: xx_corponome values are joined and saved as FiltriCorpo.
            If Not dsCorpo Is Nothing Then
                If Not dsCorpo.Tables("FILTRI1") Is Nothing Then
                    strImpostazioniCorpo = ""
                    numcampicorpo = 0

                    Me.dsCorpo.Tables("FILTRI1").AcceptChanges()

                    For numcampicorpo = 0 To Me.dsCorpo.Tables("FILTRI1").Rows.Count - 1
                        strImpostazioniCorpo = strImpostazioniCorpo & dsCorpo.Tables("FILTRI1").Rows(numcampicorpo).Item("xx_corponome").ToString & ";"
                    Next
                    If strImpostazioniCorpo.Length > 0 Then strImpostazioniCorpo = strImpostazioniCorpo.Substring(0, strImpostazioniCorpo.Length - 1)
                    oMenu.SaveSettingBus("BNMGSCHC", "RECENT", ".", "FiltriCorpo", strImpostazioniCorpo, " ", "NS.", "NS.", "...")
                End If
                dsCorpo.Dispose()
                dcCorpo.Dispose()
            End If

            ' These two are disposed whatever happened above, and any exception in this handler is
            ' ignored.
            dcSchc.Dispose()
            dsSchc.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub FRMMGSCHC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            'setting child window mode
            oMenu.SaveSettingBus("BSMGSCHC", "RECENT", ".", "ChildNoModal", IIf(tlbNoModal.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")

            ' Temporary tables are emptied on close; a failure here or in the save above is logged
            ' through GestError.
            SvuotaTmpTable()
        Catch ex As Exception
            Dim strErrore As String
            strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

End Class
