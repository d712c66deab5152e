' Edits the named file layouts used to import data from terminals, with each layout chosen by key
' in cbImpostaFile and read and saved through the entity oCleLsar. Init has to run first: it sets
' oApp, oMenu and the company, creates the entity and attaches its events. The Load event then
' sets control parameters and rules. The first activation fills the combo, passes the selected key
' to the entity and loads the mask. Later selection changes, adds and deletes repeat that
' key-then-CaricaMaschera sequence, and bOnLoading stops the combo handler from reloading while
' the code itself is changing the combo. The option and check handlers each rerun ImpostaCampi so
' the fields follow the current choices.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD

Partial Public Class FRMMGTERM
    Inherits FRM__CHIL

    ''' <summary>
    ''' Every other handler uses oApp, oMenu and oCleLsar, which are set here, so this must run
    ''' before the form is shown. It returns False when the entity cannot be created or its Init
    ''' fails, and the caller should not go on to show the form in that case.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        '*--- Recupera l'oggetto applicazione dal menu chiamante
        oMenu = Menu
        oApp = oMenu.App

        '*--- Recupera i parametri dal programma chiamante
        oCallParams = Param
        ' A non-empty Ditta argument overrides the application's current company. The default
        ' empty string falls back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        '*--- Non gestisce il documento
        GctlTipoDoc = ""

        '*--- Init grafico
        InitializeComponent()

        '*--- Dimensioni della maschera
        Me.MinimumSize = Me.Size

        '*--- Istanzia l'entity (the callers open this window through RunChild, handing it no entity)
        Dim sErr As String = "", oCleGen As Object = Nothing
        ' The entity is created by name from the BNMGDOCU library as BEMGLSAR. If that fails, sErr
        ' holds the reason and it is shown to the user before returning False.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGLSAR", oCleGen, sErr, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
            Return False
        End If
        ' The generic object is cast to CLEMGLSAR and goes through the overridable InitEntity, so
        ' a derived form can change how the entity is wired.
        InitEntity(CType(oCleGen, CLEMGLSAR))
        ' Remoting reports whether BNMGDOCU runs remotely and fills strRemoteServer and
        ' strRemotePort, which are passed straight on to the entity's Init.
        bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
        If Not oCleLsar.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True

    End Function

    '*--- Init dell'entity e dell'event handler
    Public Overridable Sub InitEntity(ByRef cleLsar As CLEMGLSAR)

        ' Calling InitEntity twice on the same entity would attach GestisciEventiEntity twice,
        ' because AddHandler adds a new subscription each time.
        oCleLsar = cleLsar
        AddHandler oCleLsar.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    '*--- Init dei controlli
    Public Overridable Sub InitControls()

        ' The begin/end bracket opens here with False and closes in Finally with True, so it is
        ' closed even if any NTSSetParam call throws.
        InitControlsBeginEndInit(Me, False)

        Try

            '*************************************************************************
            '* Parametri controlli
            '*************************************************************************

            'Layout terminali ====================================================================
            cbImpostaFile.NTSSetParam(oApp.Tr(Me, 128759950861372722, "Impostazione File"))

            edNomeFile.NTSSetParam(oMenu, oApp.Tr(Me, 128571233823125000, "Nome file"), 0, True)
            edDecSep.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822343750, "Separatore decimale"), 1, True)
            edSepField.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822656250, "Separatore di campo"), 1, True)

            ' Each option button carries the code it stands for: "F" for fixed positions, "S" for
            ' separated fields, and "X", "C" and "B" for the three article-code choices.
            opFixed.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822968750, "Posizioni fisse"), "F")
            opDelim.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822812500, "Separat. di campo"), "S")

            opCodartBarcodeCodarfo.NTSSetParam(oMenu, oApp.Tr(Me, 129161457518144922, "Cod. articolo/Barcode/Cod. art. C/F."), "X")
            opCodart.NTSSetParam(oMenu, oApp.Tr(Me, 128775259974828000, "Cod. articolo"), "C")
            opBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 128571233821562500, "Barcode"), "B")

            ' Most check boxes map checked and unchecked to "-1" and "0", but ckMatr and ckEsis
            ' use "S" and "N", so code that reads these values must expect both encodings.
            ckShowLog.NTSSetParam(oMenu, oApp.Tr(Me, 128571233821718750, "Visualizza file log con gli errori di importazione"), "-1", "0")
            ckIgnore1rk.NTSSetParam(oMenu, oApp.Tr(Me, 128571233821875000, "Ignora primo record"), "-1", "0")
            ckDelFile.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822031250, "Elimina il file a fine acquisizione"), "-1", "0")
            ckSilent.NTSSetParam(oMenu, oApp.Tr(Me, 128571233822187500, "Lancia il comando in modalità nascosta"), "-1", "0")
            ckExecute.NTSSetParam(oMenu, oApp.Tr(Me, 128571233823437500, "Esegui il comando"), "-1", "0")

            ckFase.NTSSetParam(oMenu, oApp.Tr(Me, 128571233820625000, "Fase"), "-1", "0")
            ckCom.NTSSetParam(oMenu, oApp.Tr(Me, 129037913420961597, "Commessa"), "-1", "0")
            ckLotto.NTSSetParam(oMenu, oApp.Tr(Me, 128571233820468750, "Lotto"), "-1", "0")
            ckUbic.NTSSetParam(oMenu, oApp.Tr(Me, 128571233820312500, "Ubicazione"), "-1", "0")
            ckMatr.NTSSetParam(oMenu, oApp.Tr(Me, 128775271769980000, "Matricola"), "S", "N")
            ckEsis.NTSSetParam(oMenu, oApp.Tr(Me, 128775271768420000, "Esistenza"), "S", "N")

            edPosArt.NTSSetParam(oMenu, oApp.Tr(Me, 128571233819375000, "Posizione articolo"), "0", 3, 0, 255)
            edPosFase.NTSSetParam(oMenu, oApp.Tr(Me, 128571233819843750, "Posizione fase"), "0", 3, 0, 255)
            edPosCom.NTSSetParam(oMenu, oApp.Tr(Me, 129037917377728802, "Posizione commessa"), "0", 3, 0, 255)
            edPosUbic.NTSSetParam(oMenu, oApp.Tr(Me, 128571233819531250, "Posizione lotto"), "0", 3, 0, 255)
            edPosLotto.NTSSetParam(oMenu, oApp.Tr(Me, 128571233819687500, "Posizione ubicazione"), "0", 3, 0, 255)
            edPosMatr.NTSSetParam(oMenu, oApp.Tr(Me, 128775271769824000, "Posizione matricola"), "0", 3, 0, 255)
            edPosEsis.NTSSetParam(oMenu, oApp.Tr(Me, 128775271768264000, "Posizione esistenza"), "0", 3, 0, 255)

            edArtDa.NTSSetParam(oMenu, oApp.Tr(Me, 128571233818593750, "Articoo DA"), "0", 4, 0, 9999)
            edFaseDa.NTSSetParam(oMenu, oApp.Tr(Me, 128571233817968750, "Fase DA"), "0", 4, 0, 9999)
            edComDa.NTSSetParam(oMenu, oApp.Tr(Me, 129037916537416302, "Commessa DA"), "0", 4, 0, 9999)
            edLottoDa.NTSSetParam(oMenu, oApp.Tr(Me, 128571233817343750, "Lotto DA"), "0", 4, 0, 9999)
            edUbicDa.NTSSetParam(oMenu, oApp.Tr(Me, 128571233816718750, "Ubicazione DA"), "0", 4, 0, 9999)
            edMatrDa.NTSSetParam(oMenu, oApp.Tr(Me, 128775271769512000, "Matricola DA"), "0", 4, 0, 9999)
            edEsisDa.NTSSetParam(oMenu, oApp.Tr(Me, 128775271767952000, "Esistenza DA"), "0", 4, 0, 9999)

            edArtA.NTSSetParam(oMenu, oApp.Tr(Me, 128571233818437500, "Articolo A"), "0", 4, 0, 9999)
            edFaseA.NTSSetParam(oMenu, oApp.Tr(Me, 128571233817812500, "Fase A"), "0", 4, 0, 9999)
            edComA.NTSSetParam(oMenu, oApp.Tr(Me, 129037920091791302, "Commessa A"), "0", 4, 0, 9999)
            edUbicA.NTSSetParam(oMenu, oApp.Tr(Me, 128571233816562500, "Lotto A"), "0", 4, 0, 9999)
            edLottoA.NTSSetParam(oMenu, oApp.Tr(Me, 128571233817187500, "Ubicazione A"), "0", 4, 0, 9999)
            edMatrA.NTSSetParam(oMenu, oApp.Tr(Me, 128775271769356000, "Matricola A"), "0", 4, 0, 9999)
            edEsisA.NTSSetParam(oMenu, oApp.Tr(Me, 128775271767796000, "Esistenza A"), "0", 4, 0, 9999)

            edDivEsis.NTSSetParam(oMenu, oApp.Tr(Me, 128571233815937500, "Dividi prezzo"), "0", 5, 1, 10000)

            '*--- Comandi derivati dal disegno non gestiti esplicitamente dalle routine standard
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            ' An exception during setup goes to GestError, and the Finally block still closes the
            ' init bracket.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            InitControlsBeginEndInit(Me, True)

        End Try

    End Sub

    '*--- Inizializzazione delle regole dei controlli
    Public Overridable Sub FRMMGTERM_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' InitControls comes before GctlSetRoules so that the rules, which the existing note says
        ' must always be applied, work on controls that already have their parameters.
        Try

            '*--- Init grafico dei controlli
            InitControls()

            '*--- Gestione regole (SEMPRE RICHIAMARE!)
            GctlSetRoules()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Funzioni base di gestione
    Public Overridable Sub FRMMGTERM_ActivatedFirst(sender As System.Object, e As System.EventArgs) Handles Me.ActivatedFirst

        ' bOnLoading is raised before CaricaCombo so any SelectedIndexChanged fired while the
        ' combo fills returns at once. The key is then set explicitly and the mask is loaded a
        ' single time. The Finally block lowers the flag even if loading fails.
        Try

            '*--- Inizializzazione in corso
            bOnLoading = True

            '*--- Carico combo
            CaricaCombo("")

            '*--- Entity
            oCleLsar.strTermKey = cbImpostaFile.SelectedValue

            '*--- Carica maschera
            CaricaMaschera()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            Me.Cursor = Cursors.Default

            '*--- Inizializzazione non più in corso
            bOnLoading = False

        End Try

    End Sub

    '*--- Conferma maschera e chiude
    Public Overridable Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click

        ' Only a successful Salva closes the form. If it returns False, the form stays open so the
        ' user can correct the data.
        Try

            '*--- Salva!
            If Not Salva() Then Return

            '*--- Chiude pagina
            Me.Close()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '*--- Annulla le modifiche e chiude
    Public Overridable Sub cmdAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnnulla.Click

        ' This handler closes the form without calling Salva, so edits not yet saved on the
        ' current layout are not written from here.
        Try

            '*--- Chiude pagina
            Me.Close()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Impostazione comando
    Public Overridable Sub cmdCommand_Click(sender As System.Object, e As System.EventArgs) Handles cmdCommand.Click

        Try

            ' FileName is cleared before the dialog opens, so the empty test below catches a
            ' cancelled dialog and lbCommand keeps its previous command. The browse starts in
            ' oApp.CmbDir.
            Dim dlg As NTSOpenFileDialog = New NTSOpenFileDialog
            With dlg
                .Multiselect = False
                .ShowHelp = False
                .Title = oApp.Tr(Me, 129247728571380702, "File da eseguire")
                .DefaultExt = "EXE"
                .Filter = "Applicazioni (*.exe)|*.exe|Tutti i file (*.*)|*.*"
                .InitialDirectory = oApp.CmbDir
                .FileName = ""
                .oMenu = Me.oMenu
                .ShowDialog()
                If .FileName <> "" Then lbCommand.Text = .FileName
            End With

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Impostazione file
    Public Overridable Sub cmdNomeFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdNomeFile.Click

        Try

            ' Same pattern for the file to import: the dialog starts in oApp.AscDir, and
            ' edNomeFile changes only when a file was picked.
            Dim dlg As NTSOpenFileDialog = New NTSOpenFileDialog
            With dlg
                .Multiselect = False
                .ShowHelp = False
                .Title = oApp.Tr(Me, 129247728792619332, "File da acquisire")
                .DefaultExt = "TXT"
                .Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                .InitialDirectory = oApp.AscDir
                .FileName = ""
                .oMenu = Me.oMenu
                .ShowDialog()
                If .FileName <> "" Then
                    edNomeFile.Text = .FileName
                End If
            End With

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Eseguo una nuova dichiarazione di impostazione file
    Public Overridable Sub cmdAggiungi_Click(sender As System.Object, e As System.EventArgs) Handles cmdAggiungi.Click

        ' sNewKey is declared outside the Try because it is still needed after the input loop, to
        ' set the entity key and select the new combo item.
        Dim sNewKey As String = ""
        Try

            '*--- Salva le modifiche effettuate precedentemente
            If Not Salva() Then Exit Sub

            'Inizio loop per immissione nuovo nome layout
            Do

                '*--- Input box per l'immissione del nuovo nome
                ' (solo caratteri compresi fra A-Z, a-z e 0-9)
                sNewKey = Me.oApp.InputBoxNew(Me.oApp.Tr(Me, 130438354805533977, "Indicare il nome del nuovo layout (senza spazi)" + vbCrLf + "(max 10 caratteri compresi fra A-Z, a-z, 0-9):" + vbCrLf), "")

                ' Empty or whitespace-only input ends the procedure without creating a layout.
                If sNewKey.Trim() = "" Then Exit Sub

                ' Length is checked on the raw input. For example, "ABC" followed by eight spaces
                ' is 11 characters and is rejected here, while shorter input with spaces fails the
                ' space check below.
                If sNewKey.Length > 10 Then

                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130438357996758353, "Attenzione!" + vbCrLf + "Il nome del nuovo layout non deve superare i 10 caratteri."))

                Else

                    'controllo che sNewKey sia formato solo da caratteri leciti 

                    'controllo che non ci siano spazi
                    Dim i As Integer
                    ' Mid is 1-based, hence the loop from 1 to Length. Code 32 is the ASCII space.
                    For i = 1 To sNewKey.Length

                        If Asc(Mid(sNewKey, i, 1)) = 32 Then

                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130438389974528425, "Attenzione!" + vbCrLf + "Il nome del nuovo layout NON può contenere spazi."))
                            ' Every failed check jumps to the label at the end of the loop body,
                            ' so the Do repeats and the user is asked again.
                            GoTo nome_non_corretto

                        End If
                    Next

                    'controllo sulla validita dei caratteri
                    Dim ii As Integer
                    ' Only ASCII codes 65–90, 97–122 and 48–57 pass. For example, "Lay_1" is
                    ' rejected at "_" (95), and accented letters fall outside all three ranges.
                    For ii = 1 To sNewKey.Length


                        If Not (Asc(Mid(sNewKey, ii, 1)) >= 65 And Asc(Mid(sNewKey, ii, 1)) <= 90) And 'A - Z
                           Not (Asc(Mid(sNewKey, ii, 1)) >= 97 And Asc(Mid(sNewKey, ii, 1)) <= 122) And 'a - z
                           Not (Asc(Mid(sNewKey, ii, 1)) >= 48 And Asc(Mid(sNewKey, ii, 1)) <= 57) Then '0 - 9

                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130438361590900688, "Attenzione!" + vbCrLf + "Il nome del nuovo layout può contenere SOLO caratteri compresi fra:" + vbCrLf + " . A - Z" + vbCrLf + " . a - z" + vbCrLf + " . 0 - 9"))
                            GoTo nome_non_corretto

                        End If

                    Next

                    'compongo il nuovo nome
                    sNewKey = "Terminale_" + sNewKey

                    'Controllo se è già presente un layout con questo nome:
                    If oCleLsar.ImpostazioneFileGiaEsistente(sNewKey) Then

                        ' Duplicates are checked on the full stored key, which is "Terminale_"
                        ' plus the entered name; for example, "Pos1" is looked up as
                        ' "Terminale_Pos1".
                        Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130438366359074360, "Attenzione!" + vbCrLf + "Esiste già un layout file con questo nome." + vbCrLf + "Ripetere."))
                        GoTo nome_non_corretto

                    Else

                        'nome corretto, esco dal ciclo
                        Exit Do

                    End If

' Every rejected name arrives here and goes round the loop again. The only way out of the loop is
' the Exit Do taken for a valid, unused name.
nome_non_corretto:

                End If

            Loop

            '*--- Inizializzazione in corso
            bOnLoading = True

            '*--- Carica e seleziona nuova chiave
            oCleLsar.strTermKey = sNewKey
            ' The entity key is set before the combo and mask reload so CaricaMaschera works on
            ' the new layout. The final SelectedValue assignment happens after bOnLoading is
            ' lowered, so if it changes the selection, the combo handler loads the mask again for
            ' the same key.
            CaricaCombo(sNewKey)

            '*--- Carica maschera
            CaricaMaschera()

            '*--- Inizializzazione non più in corso
            bOnLoading = False

            '*--- Seleziona nuovo elemento
            cbImpostaFile.SelectedValue = sNewKey

        Catch ex As Exception

            ' The Finally block lowers bOnLoading on errors too; left raised, it would keep the
            ' combo handler from reacting to later selections.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            '*--- Inizializzazione non più in corso
            bOnLoading = False

        End Try

    End Sub

    '*--- Aggiornamento della chiave corrente
    Public Overridable Sub cmdAggiorna_Click(sender As System.Object, e As System.EventArgs) Handles cmdAggiorna.Click

        ' The result of Salva is ignored here, and the form stays open whether or not the save
        ' succeeds.
        Try

            '*--- Salva le modifiche effettuate precedentemente
            Salva()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Cancellazione del layout corrente
    Public Overridable Sub cmdCancella_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancella.Click

        Try

            ' The key is compared in lower case, so the default "Terminale" layout is refused
            ' whatever its casing.
            If cbImpostaFile.SelectedValue.ToLower = "terminale" Then
                Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130438375936652917, "Attenzione!" + vbCrLf + "Il layout '(Predefinito)' non può essere eliminato."))
                Exit Sub
            End If

            ' The confirmation defaults to No, and a No answer leaves the layout untouched.
            If Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 130438378110868306, "Confermare l'eliminazione del layout '|" + cbImpostaFile.SelectedItem.ToString + "|'?")) = DialogResult.No Then Exit Sub

            'Cancello il layout
            If Not oCleLsar.DeleteImpostazioniFile(cbImpostaFile.SelectedValue) Then Exit Sub

            'Ricarico la combo
            cbImpostaFile.SelectedValue = "Terminale"
            ' bOnLoading is not raised here, so selection changes while the combo reloads can
            ' reach cbImpostaFile_SelectedIndexChanged, which sets strTermKey from the combo
            ' before its own CaricaMaschera.
            CaricaCombo("")

            'Ricarico la maschera
            CaricaMaschera()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Reimposta la chiave da visualizzare
    Public Overridable Sub cbImpostaFile_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbImpostaFile.SelectedIndexChanged

        ' The bOnLoading check skips events raised by CaricaCombo during first activation or while
        ' a new layout is being added. Those paths set strTermKey and call CaricaMaschera
        ' themselves.
        Try

            '*--- Check caricamento iniziale
            If bOnLoading Then Exit Sub

            '*--- Entity
            oCleLsar.strTermKey = cbImpostaFile.SelectedValue

            '*--- Carica maschera
            CaricaMaschera()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '*--- Abilita comandi esegui
    Public Overridable Sub ckExecute_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckExecute.CheckedChanged
        ' Toggling command execution reruns ImpostaCampi so the fields that depend on it follow
        ' the new state.
        Try
            ImpostaCampi()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '*--- Cambiata posizione fissa
    Public Overridable Sub opFixed_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opFixed.CheckedChanged
        ' opFixed raises CheckedChanged both when it becomes checked and when it becomes
        ' unchecked, so this single handler covers the switch between fixed positions and
        ' separated fields.
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '*--- Cambiato tipo di codice articolo
    Public Overridable Sub opCodart_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opCodart.CheckedChanged
        ' In a group of option buttons, a switch raises CheckedChanged on both the old and the new
        ' button. Testing Checked makes ImpostaCampi run once, for the button that became
        ' selected.
        Try
            If opCodart.Checked Then ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Same Checked test as for opCodart, so selecting barcode reruns ImpostaCampi only once.
    ''' </summary>
    Public Overridable Sub opBarcode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opBarcode.CheckedChanged
        Try
            If opBarcode.Checked Then ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '*--- Reimposta i campi abilitati
    Public Overridable Sub ckFase_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckFase.CheckedChanged
        ' Each of the phase, job, lot, location and serial-number boxes reruns ImpostaCampi on
        ' every change, in either direction.
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Job (commessa) toggle; same refresh as ckFase.
    ''' </summary>
    Public Overridable Sub ckCom_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckCom.CheckedChanged
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Lot toggle; same refresh as ckFase.
    ''' </summary>
    Public Overridable Sub ckLotto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckLotto.CheckedChanged
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Location toggle; same refresh as ckFase.
    ''' </summary>
    Public Overridable Sub ckUbic_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckUbic.CheckedChanged
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' ckMatr uses the "S"/"N" values, but this handler reacts only to the change event, so the
    ''' refresh is the same as for the other boxes.
    ''' </summary>
    Public Overridable Sub ckMatr_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckMatr.CheckedChanged
        Try
            ImpostaCampi()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
End Class
