' Maintains the rows of the TABCPOS table through a bound form, delegating loading, saving,
' deleting and restoring to a CLE__CPOS entity that Init creates dynamically. Init must run before
' the form loads, because the Load handler opens the dataset through oCleCpos and binds its
' TABCPOS table to the controls via the dcCpos BindingSource. Every toolbar action that leaves the
' current record goes through Salva first, which asks the user to save or restore pending changes.
' Delete and restore share one special case: when the table holds a single row, the bindings are
' cleared, a new row is created, and the bindings are then rebuilt.
Option Explicit On
Option Strict On

Imports BN__CHIL
Imports BE__CPOS
Imports BE__FRWK
Imports BE__MENU
Imports BN__STD
Imports BE__BASE
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD

Partial Public Class FRM__CPOS
    Inherits FRM__CHIL

    ''' <summary>
    ''' Backing values for the read-only properties below; only ModuliSup_P starts non-zero (4096),
    ''' and no code in this file assigns any of them afterwards.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 4096
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Each property returns its backing field by assigning to the property name, which VB treats
    ''' as the return value.
    ''' </summary>
    Public Overloads ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ' Dichiarazione e istanziazione Entity 
    Public oCleCpos As CLE__CPOS

    ' Dichiarazione e allocazione dei DataSet 
    Public dsCpos As DataSet

    ''' <summary>
    ''' Keeps the Param passed to Init; Load reads its strParam to decide whether to open on a new
    ''' record or on a given code.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Sits between the TABCPOS DataTable and the controls; its Position is the current record used
    ''' by delete, restore, zoom and navigation.
    ''' </summary>
    Public dcCpos As New BindingSource


    ''' <summary>
    ''' Returns False when the entity cannot be created or its Init fails, and the caller must then
    ''' not show the form. Menu, application and company are stored first because
    ''' InitializeComponent, the entity creation and the remoting lookup all read them.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", _
                        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean


        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument falls back to the application's current company, so callers only
        ' pass one to work on another company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        'N.B: C'E' NEL DESIGNER

        InitializeComponent()
        ' Taken right after InitializeComponent, so the form cannot be resized smaller than its
        ' designed size.
        MinimumSize = Size
        '----------------------
        'N.B: IL NOME DELL'ENTITY "BN__CPOS" E' DA REFERENZIARE NEL SETUP DEL MENU

        Dim strMsgError As String = ""
        Dim objEntityCL1 As Object = Nothing
        ' On failure NTSIstanziaDll leaves objEntityCL1 unset and fills strMsgError, which is
        ' shown between pipes before Init gives up.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__CPOS", "BE__CPOS", _
                              objEntityCL1, strMsgError, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, _
                    "ERRORE in fase di creazione Entity:" & vbCrLf & _
                    "|" & strMsgError & "|"))
            Return False
        End If
        '----------------------
        'N.B: IL NOME DELL'ENTITY "CLE__CPOS" E' DA REFERENZIARE NEL SETUP DEL MENU

        oCleCpos = CType(objEntityCL1, CLE__CPOS)

        ' *** Deve essere uguale a quella definita sul seriale

        bRemoting = Menu.Remoting("BN__CPOS", strRemoteServer, strRemotePort)

        ' Registered before oCleCpos.Init, so any event the entity raises from its Init onward
        ' already reaches GestisciEventiEntity.
        AddHandler oCleCpos.RemoteEvent, AddressOf Me.GestisciEventiEntity

        ' *** Init dell'entity 
        '      Prevede in input il puntatore a Business per poter ereditare 
        '      ambiente e istanza comuni del motore SCRIPT 

        ' *** Parametri obbligatori dell'Init
        '       1) Parametro che individua l'ambiente applicazione
        '       2) Collegamento al motore SCRIPT da condividere nell'ambito
        '          della stessa applicazione e a cui registrare i dataset controllati 
        '          da SCRIPT stesso
        '       3) Parametro che individua il COMMON
        '       4) Nome della tabella lavorata dall'entity
        '       5) Remoting ATTIVO (.T./.F.)
        '       6) Indirizzo Server per il Remoting
        '       7) Porta Server per il Remoting
        If Not oCleCpos.Init(oApp, NTSScript, oMenu.oCleComm, "TABCPOS", bRemoting, strRemoteServer, strRemotePort) Then
            ' An entity that fails its Init makes the whole Init fail, even though the object was
            ' created and its handler is already attached.
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drawing is suspended first and resumed at the end outside the Try, so the form is redrawn
    ''' even when a setup step throws and GestError reports it.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim i As Integer
        ' sospende il disegno per velocizzare il caricamento della mashera
        InitControlsBeginEndInit(Me, False)

        i = 0
        Try
            'Barra ToolBar
            Try
                ' The icons sit in their own Try with an empty Catch, so a missing image file only
                ' loses icons and never stops the edit setup below.
                tlbnuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbsalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbcancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbripristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbzoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbprimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbprecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbsuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbultimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbguida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbesci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception

            End Try
            tlbMain.NTSSetToolTip()

            'Edit per personalizzazione del form
            edTb_timeout.NTSSetParam(oMenu, oApp.Tr(Me, 129381996913125000, "Time out"), _
                                    "0", 9, 0, 999999999)
            ' The 255 limit on both path fields matches the length passed as the second argument
            ' of NTSSetParam for the free-text fields.
            edTb_filein.NTSSetParam(oMenu, oApp.Tr(Me, 130909309769588264, "Percorso generazione file WPOS1"), 255)
            edTb_fileout.NTSSetParam(oMenu, oApp.Tr(Me, 129381996915781250, "Percorso generazione file WPOS1"), 255)
            edTb_descpos.NTSSetParam(oMenu, oApp.Tr(Me, 129381996915937500, "Descrizione"), 50)
            ' The code is numeric with five digits and a range of 0 to 99999; Load matches it as
            ' text against the tail of the call parameter.
            edtb_codcpos.NTSSetParam(oMenu, oApp.Tr(Me, 129381996916093750, "Codice"), "0", 5, 0, 99999)

            cbTb_bloccapaga.NTSSetParam(oApp.Tr(Me, 130906711124550988, "Blocca pagamento"))
            edTb_cfgnum1.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130918823690655228, "Pagamento Bancomat"), 215)
            edTb_cfgnum2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130918823957146325, "Pagamento Carta di Credito"), 215)


            ' The zoom is forced visible on these three fields because tlbZoom_ItemClick handles
            ' exactly them: file dialogs for the two paths and the table zoom for the description.
            edTb_descpos.NTSForzaVisZoom = True
            edTb_filein.NTSForzaVisZoom = True
            edTb_fileout.NTSForzaVisZoom = True

            'Setto la proprietà del control per far si che abbia un apparenza diversa per i campi obbligatori
            edtb_codcpos.NTSSetRichiesto()
            ' Marking fields as required only changes how they look here; rejecting empty values
            ' is left to the entity's save.
            edTb_descpos.NTSSetRichiesto()
            edTb_filein.NTSSetRichiesto()
            edTb_fileout.NTSSetRichiesto()
            'Esegue uno SCRIPT (se definito in tabella SCRI)
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


        ' riabilita il disegno per far visualizzare la maschera
        InitControlsBeginEndInit(Me, True)

    End Sub
    ''' <summary>
    ''' Existing bindings are cleared first, so calling this again does not bind a control twice.
    ''' Field names must be set before NTSFormAddDataBinding, which attaches each control to dcCpos
    ''' by its NTSDbField.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            NTSFormClearDataBinding(Me)

            'Associazione campi su tabella
            edTb_timeout.NTSDbField = "TABCPOS.tb_timeout"

            edTb_filein.NTSDbField = "TABCPOS.tb_filein"
            edTb_fileout.NTSDbField = "TABCPOS.tb_fileout"
            edTb_descpos.NTSDbField = "TABCPOS.tb_descpos"
            edtb_codcpos.NTSDbField = "TABCPOS.tb_codcpos"
            cbTb_bloccapaga.NTSDbField = "TABCPOS.tb_bloccapaga"
            edTb_cfgnum1.NTSDbField = "TABCPOS.tb_cfgnum1"
            edTb_cfgnum2.NTSDbField = "TABCPOS.tb_cfgnum2"

            ' These labels read the xx_ columns of the same table, so they refresh as dcCpos moves
            ' without extra lookup code.
            lbXx_cfgnum1.NTSDbField = "TABCPOS.xx_cfgnum1"
            lbXx_cfgnum2.NTSDbField = "TABCPOS.xx_cfgnum2"

            'Associazione campi su dataview
            NTSFormAddDataBinding(dcCpos, Me)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-row cod/val table for the payment-lock combo: "N" keeps the two payment editors
    ''' enabled and "S" disables them (see cbTb_bloccapaga_SelectedValueChanged).
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dttCombo As New DataTable

        Try

            dttCombo.Columns.Add("cod", GetType(String))
            dttCombo.Columns.Add("val", GetType(String))

            ' The stored value is the one-letter cod column, not the description, because
            ' ValueMember is set to "cod" below.
            dttCombo.Rows.Add("N", "Forza su GPV la forma di pagamento scelta dal POS (se pagamenti configurati)")
            dttCombo.Rows.Add("S", "Forza nel POS la forma di pagamento scelta da GPV")
            dttCombo.AcceptChanges()

            cbTb_bloccapaga.DataSource = dttCombo
            cbTb_bloccapaga.DisplayMember = "val"
            cbTb_bloccapaga.ValueMember = "cod"

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#Region "Eventi della FORM"

    ''' <summary>
    ''' The order matters: the combo is filled before binding so the bound tb_bloccapaga value finds
    ''' its item, the dataset is opened before the BindingSource gets its table, and Bindcontrols
    ''' runs only after dcCpos has a data source.
    ''' </summary>
    Public Overridable Sub FRM__CPOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Try

            Call CaricaCombo()

            'Istruzione che effettua l'init dei controlli 
            '------------------------------------------------------------
            InitControls()


            ' *** Carica il dataset dell'archivio da trattare
            If Not oCleCpos.Apri(DittaCorrente, dsCpos) Then
                ' Close is requested when Apri fails, but the handler keeps running until the
                ' catch, so the lines below can still touch dsCpos.
                Close()
            End If
            dcCpos.DataSource = dsCpos.Tables("TABCPOS")

            ' Accepting changes and clearing bHasChanges makes the freshly loaded data count as
            ' unedited, so Salva does not prompt straight after opening.
            dsCpos.AcceptChanges()

            oCleCpos.bHasChanges = False


            ' With existing rows the code field starts locked, because only a new record may have
            ' its key typed; tlbNuovo unlocks it again.
            If dsCpos.Tables("TABCPOS").Rows.Count > 0 Then
                edtb_codcpos.Enabled = False
            End If


            'Associazione campi su tabella
            Bindcontrols()

            'Parte che gestisce i controlli e la loro piena visibilità
            '------------------------------------------------------------
            GctlSetRoules()

            ' An empty table immediately gets a new row, so the bound controls always have a
            ' current record to show.
            If dsCpos.Tables("TABCPOS").Rows.Count = 0 Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

            'aggiorno il dataview e mi posiziono sul primo elemento
            dcCpos.ResetBindings(False)
            dcCpos.MoveFirst()


            'gestione apertura maschera senza modificare l'ultima riga inserita (caso di primo inserimento pdc)
            If oCallParams IsNot Nothing Then
                ' A parameter starting with "NUOV;" opens on a new record, but a lone Added row
                ' (just created above for an empty table) is reused instead of adding a second
                ' one.
                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    ' controllo se devo prima ripulire
                    If dsCpos.Tables("TABCPOS").Rows.Count = 1 And dsCpos.Tables("TABCPOS").Rows(0).RowState = DataRowState.Added Then

                    Else
                        Me.tlbNuovo_ItemClick(Me, Nothing)
                    End If
                Else
                    ' per ora gestisco solo l'aggancio su codice tabella (lunghezza 5)
                    If Mid(oCallParams.strParam, 6) <> "" Then
                        For i = 0 To dsCpos.Tables("TABCPOS").Rows.Count - 1
                            If dsCpos.Tables("TABCPOS").Rows(i)("tb_codcpos").ToString = Mid(oCallParams.strParam, 6) Then
                                dcCpos.Position = i
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Closing is cancelled whenever Salva returns False, which happens when the user picks Cancel,
    ''' the out-of-range check fails, or the entity save fails.
    ''' </summary>
    Public Overridable Sub FRM__CPOS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Not Salva() Then
                e.Cancel = True
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Disposing the BindingSource before the dataset drops the control bindings first; the empty
    ''' Catch means a failure here never blocks the close.
    ''' </summary>
    Public Overridable Sub FRM__CPOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            'Rimuove le associazioni con i controlli, quest'operazione permette di
            'disimpegnare le risorse
            dcCpos.Dispose()
            dsCpos.Dispose()

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when there is nothing to save or the user saved or discarded; False stops the
    ''' caller (close, navigation, new). After an exception GestError runs and the function ends
    ''' without Return, so it yields the Boolean default False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim intRes As DialogResult
        Try
            ' Commits the value still being edited in the focused control, otherwise
            ' RecordIsChanged would miss the last keystrokes.
            ValidaLastControl()
            If oCleCpos.RecordIsChanged Then
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                'Chiede conferma per il salvataggio
                intRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952559218750, "Salvo il POS?"))
                ' Cancel only appears if the dialog offers it; when it comes back, nothing is
                ' saved and the caller stays on the current record.
                If intRes = Windows.Forms.DialogResult.Cancel Then
                    Return False
                ElseIf intRes = Windows.Forms.DialogResult.Yes Then
                    ' Salva(False) saves the edited record; the True form is used by the delete
                    ' path after a row is removed.
                    If Not oCleCpos.Salva(False) Then
                        Return False
                    End If
                    If dsCpos.Tables("TABCPOS").Rows.Count > 0 Then
                        edtb_codcpos.Enabled = False
                    End If
                ElseIf intRes = Windows.Forms.DialogResult.No Then
                    ' Passing Nothing as sender tells tlbRipristina_ItemClick to skip its own
                    ' confirmation, since the user has just answered No here.
                    tlbRipristina_ItemClick(Nothing, Nothing)
                End If
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


#End Region

#Region "Eventi della Toolbar"
    ''' <summary>
    ''' Any pending edit is resolved first, because AcceptChanges below would otherwise mark unsaved
    ''' rows as unchanged without writing them.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            End If
            oCleCpos.Nuovo()
            ' The entity appends the new row at the end, so MoveLast makes it the current record
            ' for the bound controls.
            dcCpos.MoveLast()
            edtb_codcpos.Enabled = True
            edtb_codcpos.Focus()

            ' DataRow.SetAdded only works on an Unchanged row, so all changes are accepted first
            ' and the new last row is then flagged Added again, which makes the entity insert it.
            ' Default values are applied afterwards so they land on that Added row.
            dsCpos.AcceptChanges()
            dsCpos.Tables("TABCPOS").Rows(dsCpos.Tables("TABCPOS").Rows.Count - 1).SetAdded()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The Boolean from Salva is ignored here; a refused or failed save simply leaves the record as
    ''' it was.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The entity's IsPOSDeletable check runs before the prompt, on the code shown in the field
    ''' converted to an integer.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bFromNew As Boolean = False
        Dim intRes As DialogResult
        Try


            If Not oCleCpos.IsPOSDeletable(NTSCInt(edtb_codcpos.Text)) Then
                Exit Sub
            End If

            intRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952085312500, "Cancellare il POS?"))

            Select Case intRes
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    'Caso di cancellazione dell'ultimo record rimasto questo indica che devo resettare il binding
                    If dsCpos.Tables("TABCPOS").Rows.Count = 1 Then
                        bFromNew = True
                        'Rimuovo tutte le associazioni prima di poterle ricreare.
                        NTSFormClearDataBinding(Me)
                    End If
                    dcCpos.RemoveAt(dcCpos.Position)

                    ' Salva(True) writes the removal; its result is not checked, so the form goes
                    ' on as if the delete succeeded.
                    oCleCpos.Salva(True)

                    If bFromNew Then
                        ' The replacement row goes through tlbNuovo, whose leading Salva sees no
                        ' pending change because the delete has already been written.
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)

                        'ricreo tutte le associazioni che sono state eliminate prima del caso particolare
                        'cancellazione dell'ultimo record
                        NTSFormAddDataBinding(dcCpos, Me)
                        bFromNew = False
                        edtb_codcpos.Enabled = True
                    Else
                        ' After a normal delete, dcCpos moves to a neighbouring existing record,
                        ' whose key must stay locked.
                        edtb_codcpos.Enabled = False
                    End If
                Case Else
                    'Niente da fare
            End Select
        Catch ex As Exception
            'Ripristino tutte le associazioni prima di generare la procedura di errore
            If bFromNew Then NTSFormAddDataBinding(dcCpos, Me)
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing sender means the call comes from Salva's No branch: the prompt is skipped and Yes
    ''' is assumed.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim bFromNew As Boolean = False
        Dim intRes As DialogResult
        Try
            ValidaLastControl()
            If Not sender Is Nothing Then
                intRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952835468750, "Ripristinare le modifiche apportate al POS?"))
            Else
                intRes = Windows.Forms.DialogResult.Yes
            End If
            Select Case intRes
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    'Caso particolare di salvataggio nuovo completato seguito da ripristino con dataset vuoto
                    'questo caso genera un caso non previsto dal control patrol
                    If dsCpos.Tables("TABCPOS").Rows.Count = 1 And dsCpos.Tables("TABCPOS").Rows(0).RowState = DataRowState.Added Then
                        bFromNew = True
                        'Rimuovo tutte le associazioni prima di poterle ricreare.
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The entity restores using the current position and the BindingSource filter,
                    ' so only the record in view is reloaded.
                    oCleCpos.Ripristina(dcCpos.Position, dcCpos.Filter)
                    If bFromNew Then
                        Call tlbNuovo_ItemClick(tlbNuovo, Nothing)

                        'ricreo tutte le associazioni che sono state eliminate prima del caso particolare
                        'ripristino del dataset vuoto
                        NTSFormAddDataBinding(dcCpos, Me)
                        bFromNew = False
                        edtb_codcpos.Enabled = True
                    Else
                        edtb_codcpos.Enabled = False
                    End If
                Case Else
                    'niente da fare

            End Select

        Catch ex As Exception
            ' Bindings cleared in the special case are restored before the error is reported, so
            ' the form does not stay unbound.
            If bFromNew Then NTSFormAddDataBinding(dcCpos, Me)
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The action depends on which field has focus: the two path fields open a file dialog, the
    ''' description opens the table zoom, and anything else falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim intPos As Integer
        Dim cgfDirectory As Object = New CLE__PATB
        Dim ctlOpenDialog As NTSOpenFileDialog

        Try

            If edTb_filein.Focused Then
                ctlOpenDialog = New NTSOpenFileDialog()
                If ctlOpenDialog.ShowDialog() = DialogResult.OK Then
                    ' Writing through NTSTextDB updates the bound column, so the chosen path
                    ' becomes a pending change like a typed value.
                    edTb_filein.NTSTextDB = ctlOpenDialog.FileName

                End If
                ctlOpenDialog.Dispose()
                ctlOpenDialog = Nothing
            ElseIf edTb_fileout.Focused Then
                ctlOpenDialog = New NTSOpenFileDialog()
                If ctlOpenDialog.ShowDialog() = DialogResult.OK Then
                    edTb_fileout.NTSTextDB = ctlOpenDialog.FileName

                End If
                ctlOpenDialog.Dispose()
                ctlOpenDialog = Nothing

            ElseIf edTb_descpos.Focused Then

                Call ValidaLastControl()

                ' Jumping to another record with unsaved edits is refused rather than prompting,
                ' because the zoom would move the position away from the edited row.
                If oCleCpos.RecordIsChanged Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129382556937656250, _
                                          "Salvare o ripristinare le modifiche prima di selezionare un nuovo POS"))
                    Exit Sub
                End If
                ' strIn carries the current code into the zoom and the chosen code back out; an
                ' unchanged value means the user made no selection.
                NTSZOOM.strIn = edtb_codcpos.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCPOS", DittaCorrente, cgfDirectory)

                If NTSZOOM.strIn <> edtb_codcpos.Text Then
                    'mi posiziono sul record selezionato

                    'lo zoom è ancora sulla stessa istanza di dataview ma 
                    'potrebbe esserlo un domani; stimo quindi la riga senza apportare
                    'modifiche perchè:
                    '(1) non è detto che il datView sia sincronizzato con il dataset
                    'infatti potrebbe essere filtrato o ordinato diversamente
                    '(2) non mi posso posizionare direttamente su una vista filtrata 
                    'se il datatable non contiene il record selezionanto

                    For intPos = 0 To dcCpos.List.Count - 1

                        If CType(dcCpos.Item(intPos), DataRowView)("tb_codcpos").ToString = NTSZOOM.strIn Then
                            dcCpos.Position = intPos
                            Exit For
                        End If
                    Next

                End If

            Else
                Call NTSCallStandardZoom()

            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' F1 is sent to the active window so the usual help handling runs; SendWait returns only
        ' after the key is processed.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Close goes through FormClosing, so unsaved changes are still prompted for and Cancel
            ' keeps the form open.
            Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Each navigation button resolves pending edits with Salva first and stays on the record when
    ''' it returns False; the BindingSource ignores moves past either end.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            End If
            dcCpos.MoveFirst()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            End If
            dcCpos.MovePrevious()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            End If
            dcCpos.MoveNext()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other navigation buttons, moving to the last row in dcCpos order.
    ''' </summary>
    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            End If
            dcCpos.MoveLast()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' "N" enables both payment editors; any other value, such as "S", disables them. This also
    ''' runs when binding or navigation changes the selected value, so the editors follow the
    ''' current record.
    ''' </summary>
    Public Overridable Sub cbTb_bloccapaga_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTb_bloccapaga.SelectedValueChanged

        Try


            If NTSCStr(cbTb_bloccapaga.SelectedValue) = "N" Then
                edTb_cfgnum1.Enabled = True
                edTb_cfgnum2.Enabled = True
            Else
                edTb_cfgnum1.Enabled = False
                edTb_cfgnum2.Enabled = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
End Class
