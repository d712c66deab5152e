' Form for viewing and editing, in a grid, the descriptions by language of one casella, whose code
' and description it reads from the CLECPIMCO entity. The caller runs Init and then InitEntity
' before the form loads. Load asks the entity to fill dsLinc through LincApri and binds its
' CASELING table to the grid through the dcLinc BindingSource. Toolbar and grid events pass
' saving, restoring and deleting to the entity, with either the binding source's position and
' filter or the affected row. Row updates, the save button and closing the form all go through
' Salva, and each is stopped when it returns False.
Imports SytaVan.CLN__STD

Partial Public Class FRMCPLINC

#Region "Declare"
    ''' <summary>
    ''' Entity that opens, saves, restores and deletes the rows. InitEntity sets it and subscribes
    ''' to its RemoteEvent.
    ''' </summary>
    Public oCleLinc As SytaVan.CLECPIMCO

    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by oCleLinc.LincApri in Load. Its CASELING table feeds the grid, and rows in it are
    ''' found by cal_codling when deleting.
    ''' </summary>
    Public dsLinc As DataSet
    ''' <summary>
    ''' Sits between the CASELING table and the grid. Its Position and Filter tell the entity which
    ''' row to restore.
    ''' </summary>
    Public dcLinc As New BindingSource

#End Region
    ''' <summary>
    ''' Must run before the form is shown, because InitControls and every error handler reach the
    ''' application through the oApp set here. A non-empty Ditta overrides the application's company
    ''' code. Always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing _
                        ) As Boolean
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param
        ' Forza ditta diversa
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        'Inizializzazzione controlli
        Me.InitializeComponent()
        'Impone il size migliore per la finestra, la dimensione iniziale lanciata in automatico
        Me.MinimumSize = Me.Size

        Return True
    End Function

    ''' <summary>
    ''' Call after Init and before the form loads: Load reads strLincCodcas and strLincDescas from
    ''' this entity and opens the data through it.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleLinc As CLECPIMCO)
        oCleLinc = cleLinc
        AddHandler oCleLinc.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

#Region "Eventi form"
    ' The window's Load (added by the designer): the descriptions by language of the casella.
    Public Overridable Sub FRMCPLINC_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InitControls()
            lbCasella.Text = oApp.Tr(Me, 130990768898700751, "Casella:") & "   " & oCleLinc.strLincCodcas & "   " & oCleLinc.strLincDescas
            ' If the entity cannot open the data, the form closes at once and nothing is bound.
            If Not oCleLinc.LincApri(dsLinc) Then Me.Close() : Exit Sub
            dcLinc.DataSource = dsLinc.Tables("CASELING")
            grLinc.DataSource = dcLinc
            GctlSetRoules()
        Catch ex As Exception
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub InitControls()
        ' Layout updates are suspended here with False and resumed with True at the end. The
        ' resume sits outside the Try, so it also runs when a setting below throws.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Settaggio delle immagini
            Try
                ' Any error while setting the images is swallowed, so the remaining controls are
                ' still set up.
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception

            End Try
            ' SETTAGGIO OPZIONI TOOL 
            Me.tlbMain.NTSSetToolTip()

            Me.grvLinc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023871441576, "DESCRIZIONI IN LINGUA CASELLE"))
            Me.cal_codling.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023251278593, "Codice lingua"), 191)
            Me.xx_codling.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023253933534, "Descrizione lingua"), 0, True)
            ' The two description columns accept at most 40 and 20 characters.
            Me.cal_descase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129845869233940159, "Descrizione casella"), 40, False)
            Me.cal_desridot.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129845869250208856, "Descrizione ridotta"), 20, False)

            ' Runs any customisation script registered for InitControls, after the standard
            ' settings.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMCPLINC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing goes through Salva, so a cancelled or failed save keeps the form open. Salva
            ' returns False when it catches an exception, so an error while saving also blocks
            ' closing.
            If Not Me.Salva Then
                e.Cancel = True
            End If
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCPLINC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Me.dcLinc.Dispose()
            Me.dsLinc.Dispose()
        Catch ex As Exception
            'Non faccio nulla in quanto qualcosa potrebbe non essere stato inizializzato
        End Try
    End Sub
#End Region

#Region "Eventi Toolbar"
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            Me.grvLinc.NTSNuovo()
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Me.Salva()
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The Before step can stop the restore. Otherwise the entity reloads the row at the
            ' binding source's current position under its current filter, and then the grid's
            ' After step runs.
            If Not grvLinc.NTSRipristinaRigaCorrenteBefore(dcLinc, True) Then Exit Sub
            oCleLinc.LincRipristina(dcLinc.Position, dcLinc.Filter)
            grvLinc.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim drRowCancellata As DataRow = Nothing
        Try
            ' Deleting needs a current row.
            If grvLinc.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            'Controllo se la riga è in stato aggiunta
            If Me.grvLinc.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                ' A row only added in the grid and never saved is left alone here.
                Exit Sub
            Else    'Altrimenti mi ricarico la riga orignale
                If Me.grvLinc.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                    ' A modified row is first reloaded from the entity, so the pre-delete test and
                    ' the deleted copy carry the stored values rather than unsaved edits.
                    oCleLinc.LincRipristina(dcLinc.Position, dcLinc.Filter)
                End If
            End If
            If oCleLinc.LincTestPreCancella(grvLinc.NTSGetCurrentDataRow()) Then
                ' The row is found again by its language code, and the entity deletes the detached
                ' copy returned in drRowCancellata.
                If Me.MyDeleteRigaCorrente(NTSCInt(grvLinc.NTSGetCurrentDataRow()("cal_codling")), drRowCancellata) Then
                    If Not oCleLinc.LincCancella(drRowCancellata) Then Exit Sub
                End If
            End If

        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim z As New CLE__PATB

        Try
            Me.NTSCallStandardZoom()
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Eventi Griglia"
    ''' <summary>
    ''' Salva runs when the grid is about to commit a row, and the update is refused when it fails.
    ''' The Finally resets the cursor even after an error.
    ''' </summary>
    Public Overridable Sub grvLinc_SOLNONEXBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLinc.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub grvLinc_SOLNONEXFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvLinc.NTSFocusedRowChanged
        Try
            ' With no row, or with a new row not yet saved, the state of the language code is left
            ' to GctlSetVisEnab. On a saved row the code is disabled, because cal_codling is the
            ' key MyDeleteRigaCorrente uses to find the row.
            If Me.grvLinc.NTSGetCurrentDataRow Is Nothing Then
                GctlSetVisEnab(Me.cal_codling, False)
            Else
                'Controllo se la riga è in stato aggiunta
                If Me.grvLinc.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                    GctlSetVisEnab(Me.cal_codling, False)
                Else
                    Me.cal_codling.Enabled = False

                End If
            End If
        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the first CASELING row with the given language code as Deleted and returns a copy of
    ''' it, held in a cloned table, through dtrRigaCancellata. For example, nCodling 5 selects with
    ''' the filter "cal_codling = 5". If no row matches, indexing ktrTrovata(0) throws, the Catch
    ''' shows the message and the function returns False.
    ''' </summary>
    Public Overridable Function MyDeleteRigaCorrente(ByVal nCodling As Integer, Optional ByRef dtrRigaCancellata As DataRow = Nothing) As Boolean
        Dim ktrTrovata() As DataRow
        Dim dtRiga As New DataTable()


        Try
            ktrTrovata = dsLinc.Tables("CASELING").Select("cal_codling = " & nCodling)
            dtRiga = ktrTrovata(0).Table.Clone()
            dtRiga.Rows.Add(dtRiga.NewRow())
            ' The copy gets the original's values after it is added to the clone. AcceptChanges
            ' then leaves it Unchanged and outside dsLinc.
            dtRiga.Rows(0).ItemArray = ktrTrovata(0).ItemArray
            dtrRigaCancellata = dtRiga.Rows(0)
            ' fai l'AcceptChanges
            dtrRigaCancellata.AcceptChanges()
            ' The delete comes after the copy, because a row in the Deleted state no longer gives
            ' its current values.
            ktrTrovata(0).Delete()


            Return True

        Catch ex As Exception
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 127791222122031250, "Errore in SOLNONEXDeleteRigaCorrente: |" & ex.Message & "|"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False on Cancel, when GctlControllaOutNotEqual or LincSalva fails, and on any caught
    ''' exception, because the function value is never set to True in those cases. No discards the
    ''' row's edits by reloading it and still returns True, as do Abort and any other answer.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim eResult As System.Windows.Forms.DialogResult

        Try
            '''''''''''''''''''''''''''''''''
            'Codice validazione della MANUT
            '''''''''''''''''''''''''''''''''
            Me.ValidaLastControl()

            ' ValidaLastControl runs first so that a value still in the focused control reaches
            ' the row before the grid's save step runs with dcLinc and the entity's
            ' RecordIsChanged flag.
            eResult = grvLinc.NTSSalvaRigaCorrente(dcLinc, oCleLinc.RecordIsChanged)
            Select Case eResult
                Case Windows.Forms.DialogResult.Cancel
                    Return False
                Case Windows.Forms.DialogResult.Yes
                    ' The checks on the form's controls run before the entity saves anything.
                    If Not Me.GctlControllaOutNotEqual() Then
                        Return False
                    End If
                    If Not oCleLinc.LincSalva() Then
                        Return False
                    End If
                Case Windows.Forms.DialogResult.No
                    'Risposto No
                    oCleLinc.LincRipristina(dcLinc.Position, dcLinc.Filter)
                Case Windows.Forms.DialogResult.Abort
                    'Risposto Annulla
                Case Else

            End Select
            Salva = True

        Catch ex As Exception
            '*** 
            ' Controllare la gestione dell'errore
            '***
            Dim nomeFunzione As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

End Class
