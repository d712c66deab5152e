' Deletes warehouse movements up to a reference date for the document types ticked on the form,
' handing the actual work to the entity object oCleCmma. Init must run first: it stores the menu,
' application and call parameters, picks the current company, builds the form and creates the
' entity, hooking its RemoteEvent to GestisciEventiEntity. Load then sets up the controls, fills
' the two date labels through LeggiDate and applies the control rules. Esegui checks the selection
' and the date, asks for confirmation and runs EseguiDoc with tlbEsegui disabled, which also
' blocks FormClosing until it is enabled again, while LABEL events update lbOrdine with progress
' text.
Partial Public Class FRMMGCMMA_F
    Public oCleCmma As CLEMGCMMA

    Public oCallParams As CLE__CLDP
    Public strCodagedaOld As String = "0"
    Public strDescrdaOld As String = ""
    Public strCodageaOld As String = "0"
    Public strDescraOld As String = ""

    ''' <summary>
    ''' These values are set only here in the shown code and are exposed read-only through the
    ''' properties below.
    ''' </summary>
    Private Moduli_P As Integer = 36
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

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

    ''' <summary>
    ''' Returns False when the entity library cannot be created or when the entity's own Init fails,
    ''' so callers must not show the form in those cases.
    ''' </summary>
    Public Overloads Function Init( _
                                   ByRef Menu As CLE__MENU, _
                                   ByRef Param As CLE__CLDP, _
                                   Optional ByVal Ditta As String = "", _
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing _
                            ) As Boolean
        Dim strMsgErr As String
        Dim Obj As Object
        Dim UnkObj As Object
        Dim ErrCode As Integer
        Dim objTrad As Object
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta falls back to the application's company, so a call without the argument
        ' works on oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'CARICARE TIPO DOCUMENTO NON GESTISCE COLL.CONTABILE .....DEVE ESSERE GESTITA QUESTA VARIABILE
        'ANCHE IN CASO DI PIù DOCUMENTI DI MAGAZZINO SELEZIONATI
        GctlTipoDoc = ""

        'Visualizza la maschera standard del chil 
        Me.InitializeComponent()
        ' Read after InitializeComponent so that the designer size becomes the smallest size the
        ' user can shrink the form to.
        MyBase.MinimumSize = Me.Size

        'Istanzia la libreria lato Entity lato Client 
        strMsgErr = ""
        Obj = Nothing
        ' On failure the error text from strMsgErr is shown and Init returns before oCleCmma is
        ' assigned, so no handler is attached and the entity's Init is never called.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGCMMA", "BEMGCMMA", Obj, strMsgErr) Then
            objTrad = Me
            Call oApp.MsgBoxErr(oApp.Tr(objTrad, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsgErr & "|"))
            Return False
        End If
        oCleCmma = Obj
        ' Menu.Remoting fills strRemoteServer and strRemotePort, which are passed on to the
        ' entity's Init together with bRemoting.
        bRemoting = Menu.Remoting("BNMGCMMA", strRemoteServer, strRemotePort)

        ' Attached before oCleCmma.Init, so any RemoteEvent the entity raises during its own
        ' initialisation already reaches this form.
        AddHandler oCleCmma.RemoteEvent, AddressOf Me.GestisciEventiEntity
        If oCleCmma.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
        Return True
    End Function

#Region " INIZIALIZZAZIONI FORM "
    Public Overridable Sub InitControls()
        ' Paired with the call at the end of the Sub, which runs even when the Try fails because
        ' errors are caught and logged.
        Me.InitControlsBeginEndInit(Me, False)
        Try

            ' A failure loading a toolbar image is ignored so that it cannot stop the rest of the
            ' controls from being set up.
            Try
                Me.tlbEsegui.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            Me.edDatrif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871870625000, "Data riferimento"), False)

            ' Each checkbox stores "S" when ticked and "N" when not.
            Me.ckFatrfd.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872187500, "Fatt./ricev. fisc. differ."), "S", "N")
            Me.ckRicfis.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872343750, "Ricevute fiscali"), "S", "N")
            Me.ckRierif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872500000, "Riem. ricev. fiscali"), "S", "N")
            Me.ckFatrif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872656250, "Fatt./ricev. fiscali"), "S", "N")
            Me.ckNotade.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872812500, "Note di addebito emesse"), "S", "N")
            Me.ckNotacr.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872968750, "Note Accr. ricevute"), "S", "N")
            Me.ckFatdir.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873125000, "Fatture Diff. ricevute"), "S", "N")
            Me.ckBolmoi.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873593750, "Bolle di mov. interna"), "S", "N")
            Me.ckDdteme.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873750000, "D.D.T. emessi"), "S", "N")
            Me.ckCoreme.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873906250, "Corrispettivi emessi"), "S", "N")
            Me.ckFatdie.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874062500, "Fatture Diff. emesse"), "S", "N")
            Me.ckFatimr.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874218750, "Fatture Imm. ricevute"), "S", "N")
            Me.ckDdtric.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874375000, "D.D.T. ricevuti"), "S", "N")
            Me.ckNotace.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874531250, "Note Accr. emesse"), "S", "N")
            Me.ckFatime.NTSSetParam(oMenu, oApp.Tr(Me, 129022393071785531, "Fatture imm. emesse"), "S", "N")
            Me.ckNade.NTSSetParam(oMenu, oApp.Tr(Me, 129243535099550781, "Note Accr. differite emesse"), "S", "N")
            Me.ckNadr.NTSSetParam(oMenu, oApp.Tr(Me, 129243535082753906, "Note Accr. differite ricevute"), "S", "N")


            ' Runs last so that any script sees the controls already configured.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

#End Region

#Region " METODI RELATIVI A GESTIONE EVENTI DELL'ENTITY "
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Events not thrown for this form are ignored entirely; only matching ones go to the base
        ' handler and clear RetValue.
        If Not MyBase.IsMyThrowRemoteEvent() Then
        Else
            Call MyBase.GestisciEventiEntity(sender, e)
            e.RetValue = ""
            If e.Message <> "" Then
                Select Case e.TipoEvento
                    Case "LABEL"
                        ' Only non-empty messages of type LABEL are shown; Refresh repaints the
                        ' label while the deletion is still running.
                        Me.lbOrdine.Text = e.Message
                        Me.Refresh()
                End Select
            End If
        End If
    End Sub
#End Region

    Public Overridable Sub FRMMGCMMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Inizializza controlli della maschera
            Call Me.InitControls()

            ' lbDatagg.Text is what Esegui later compares against the reference date.
            Call Me.oCleCmma.LeggiDate(Me.lbDatagg.Text, Me.lbDatcan.Text)

            Call Me.GctlSetRoules()

        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMMGCMMA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' tlbEsegui is disabled only while Esegui is running, so closing is cancelled during
            ' that time.
            If Not Me.tlbEsegui.Enabled Then
                e.Cancel = True
                Call oApp.MsgBoxErr(oApp.Tr(Me, 128625652938125000, "Attendere che l'esecuzione sia terminata"))
            End If
        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbEsegui_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsegui.ItemClick
        Try
            Call Me.Esegui()
        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the form so that the usual help key handling opens the help.
        Call System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    'BLOCCO IL TASTO Elabora fino a quando l'operazione non sarà terminata
    Public Overridable Sub Esegui()
        Dim strDocSel As String = ""
        Dim bAbbonamentoSel As Boolean = False
        Dim rspost As Windows.Forms.DialogResult
        Try
            ' Commits the value of the control still being edited before the checkboxes and date
            ' are read.
            ValidaLastControl()
            ' Passes every checkbox in the order ComponiTestoDaCk expects, with two fixed False
            ' values, and gets back strDocSel and bAbbonamentoSel for EseguiDoc; a False result
            ' ends Esegui without deleting anything.
            If Not Me.oCleCmma.ComponiTestoDaCk( _
                Me.ckFatime.Checked, _
                Me.ckDdteme.Checked, _
                Me.ckCoreme.Checked, _
                Me.ckFatdie.Checked, _
                Me.ckNotade.Checked, _
                Me.ckNotacr.Checked, _
                Me.ckFatdir.Checked, _
                Me.ckFatimr.Checked, _
                Me.ckDdtric.Checked, _
                Me.ckNotace.Checked, _
                False, _
                False, _
                Me.ckBolmoi.Checked, _
                Me.ckRicfis.Checked, _
                Me.ckRierif.Checked, _
                Me.ckFatrif.Checked, _
                Me.ckFatrfd.Checked, strDocSel, bAbbonamentoSel, Me.ckNade.Checked, Me.ckNadr.Checked) Then
                Exit Sub
            End If


            'PER I DOCUMENTI DI MAGAZZINO LA DATA NON PUO' ESSERE MAGGIORE DELLA DATA DI ULTIMO AGGIORNAMENTO
            If CLN__STD.NTSCDate(Me.edDatrif.Text) > CLN__STD.NTSCDate(Me.lbDatagg.Text) Then
                Call oApp.MsgBoxErr(oApp.Tr(Me, 128625936550468750, "La data fino alla quale devono essere cancellati i movimenti" _
                                           & vbCrLf & "deve essere minore o uguale della data di ultimo aggiornamento."))
                Exit Sub
            End If

            ' The question defaults to No, so only an explicit Yes goes on to deletion.
            rspost = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128625969448906250, "ATTENZIONE! Saranno cancellati i movimenti di magazzino selezionati, procedere?"))
            If rspost = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' Disabling the button both prevents a second run and makes FormClosing refuse to
            ' close the form.
            Me.tlbEsegui.Enabled = False
            ' The completion message is shown only when EseguiDoc returns True; the button is
            ' re-enabled either way.
            If Me.oCleCmma.EseguiDoc(strDocSel, Me.edDatrif.Text, bAbbonamentoSel) Then
                'VISUALIZZA IL MESSAGGIO CHE L'ELABORAZIONE E' TERMINATA
                Call oApp.MsgBoxInfo(oApp.Tr(Me, 129022393161785531, "Elaborazione Completata"))
            End If
            Me.tlbEsegui.Enabled = True
            ' Resets the progress label that LABEL events changed during the run.
            Me.lbOrdine.Text = oApp.Tr(Me, 129083656330471117, "Nessuna operazione in corso.")
        Catch ex As Exception
            Dim ErrorMsg As String
            ErrorMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Re-enables the button after an error too, otherwise the form could never be closed.
            Me.tlbEsegui.Enabled = True
        End Try
    End Sub

End Class
