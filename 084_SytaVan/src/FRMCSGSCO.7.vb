' Drives the contract maintenance form. It binds header fields to dcGsco and detail fields to
' dcRinnovi, and routes toolbar commands to the oCleGsco object for opening, saving, deleting and
' reverting. Form load runs CaricaCombo, InitControls, SetStato(0) and GctlSetRoules in that
' order. On first activation the form checks the TABPECS settings table and can open a contract
' passed in by a caller. Every command that leaves the current contract first saves pending
' changes and then calls tlbRipristina_ItemClick with a Nothing sender, so the revert runs without
' asking. Binding is cleared and rebuilt around any revert or delete that would empty a table.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient

Partial Public Class FRMCSGSCO

    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Clears every existing binding first, so calling this again never stacks duplicate bindings.
    ''' Each control then receives a "table.column" string, and the Add calls bind only the controls
    ''' whose table matches the given binder.
    ''' </summary>
    Public Overridable Sub Bindcontrols()

        Try

            ' Pulisce il DataBinding dalla form
            NTSFormClearDataBinding(Me)


            ' Header fields use the nncontras prefix and are bound through dcGsco below.
            lbXx_descr.NTSDbField = "nncontras.xx_descr"
            lbXx_desconto2.NTSDbField = "nncontras.xx_desconto2"
            lbXx_desconto1.NTSDbField = "nncontras.xx_desconto1"
            edNnc_dtinibl.NTSDbField = "nncontras.nnc_dtinibl"
            edNnc_datdisd.NTSDbField = "nncontras.nnc_datdisd"
            edNnc_dtmaxd.NTSDbField = "nncontras.nnc_dtmaxd"
            edNnc_datascan.NTSDbField = "nncontras.nnc_datascan"
            edNnc_datadec1.NTSDbField = "nncontras.nnc_datadec1"
            edNnc_datastip.NTSDbField = "nncontras.nnc_datastip"
            lbXx_codnntc.NTSDbField = "nncontras.xx_codnntc"
            lbXx_coddest.NTSDbField = "nncontras.xx_coddest"
            ' Check boxes are bound through their NTSText sub-control rather than through the
            ' check box itself.
            ckNnc_fatratei.NTSText.NTSDbField = "nncontras.nnc_fatratei"
            ckNnc_assbloc.NTSText.NTSDbField = "nncontras.nnc_assbloc"
            edNnc_duranni.NTSDbField = "nncontras.nnc_duranni"
            lbXx_opabit.NTSDbField = "nncontras.xx_opabit"
            lbXx_contocontr.NTSDbField = "nncontras.xx_contocontr"
            lbXx_controp.NTSDbField = "nncontras.xx_controp"
            lbXx_codiva.NTSDbField = "nncontras.xx_codiva"
            lbXx_codcena.NTSDbField = "nncontras.xx_codcena"
            lbXx_commeca.NTSDbField = "nncontras.xx_commeca"
            lbXx_cartcanas.NTSDbField = "nncontras.xx_cartcanas"
            edNnc_opabit.NTSDbField = "nncontras.nnc_opabit"
            edNnc_contocontr.NTSDbField = "nncontras.nnc_contocontr"
            edNnc_controp.NTSDbField = "nncontras.nnc_controp"
            edNnc_codiva.NTSDbField = "nncontras.nnc_codiva"
            edNnc_codcena.NTSDbField = "nncontras.nnc_codcena"
            edNnc_commeca.NTSDbField = "nncontras.nnc_commeca"
            edNnc_cartcanas.NTSDbField = "nncontras.nnc_cartcanas"
            edNnc_newcontr.NTSDbField = "nncontras.nnc_newcontr"
            edNnc_ncontrpr.NTSDbField = "nncontras.nnc_ncontrpr"
            ckNnc_tipocon.NTSText.NTSDbField = "nncontras.nnc_tipocon"
            cbNnc_status.NTSDbField = "nncontras.nnc_status"
            cbNnc_durata.NTSDbField = "nncontras.nnc_durata"
            cbNnc_tpdetcan.NTSDbField = "nncontras.nnc_tpdetcan"
            edNnc_codnntc.NTSDbField = "nncontras.nnc_codnntc"
            edNnc_coddest.NTSDbField = "nncontras.nnc_coddest"


            ' The nncontras assignments made before and after the nnrinnovi block are all bound by
            ' the same dcGsco call, because every assignment runs before binding starts.
            edNnc_conto.NTSDbField = "nncontras.nnc_conto"

            'Apertura dettaglio: Rinnovi
            edNnr_note.NTSDbField = "nnrinnovi.nnr_note"
            ' The nnrinnovi fields are bound only when dcRinnovi already has a DataSource.
            ' Otherwise they keep their field names but stay unbound until this method runs again.
            edNnr_pathfile.NTSDbField = "nnrinnovi.nnr_pathfile"
            lbXx_codpaga.NTSDbField = "nnrinnovi.xx_codpaga"
            edNnr_codpaga.NTSDbField = "nnrinnovi.nnr_codpaga"
            edNnr_descanf.NTSDbField = "nnrinnovi.nnr_descanf"
            cbNnr_periodfc.NTSDbField = "nnrinnovi.nnr_periodfc"
            edNnr_dtfcultf.NTSDbField = "nnrinnovi.nnr_dtfcultf"
            edNnr_canonefat.NTSDbField = "nnrinnovi.nnr_canonefat"
            ckNnr_fatturato.NTSText.NTSDbField = "nnrinnovi.nnr_fatturato"
            edNnr_canoneac.NTSDbField = "nnrinnovi.nnr_canoneac"
            edNnr_canonean.NTSDbField = "nnrinnovi.nnr_canonean"
            edNnr_datascad.NTSDbField = "nnrinnovi.nnr_datascad"
            edNnr_datadec.NTSDbField = "nnrinnovi.nnr_datadec"
            edNnr_vprovv2.NTSDbField = "nnrinnovi.nnr_vprovv2"
            edNnr_vprovv.NTSDbField = "nnrinnovi.nnr_vprovv"
            edNnr_provv2.NTSDbField = "nnrinnovi.nnr_provv2"
            edNnr_provv.NTSDbField = "nnrinnovi.nnr_provv"
            lbXx_codcage2.NTSDbField = "nnrinnovi.xx_codcage2"
            lbXx_codcage.NTSDbField = "nnrinnovi.xx_codcage"
            cbNnr_tpdetcan.NTSDbField = "nnrinnovi.nnr_tpdetcan"
            cbNnr_statusp.NTSDbField = "nnrinnovi.nnr_statusp"
            edNnr_codcage2.NTSDbField = "nnrinnovi.nnr_codcage2"
            edNnr_codcage.NTSDbField = "nnrinnovi.nnr_codcage"

            ' These nncontras assignments come after the nnrinnovi block but still run before
            ' dcGsco is bound, so they are bound with the rest of the header.
            edXx_cab.NTSDbField = "nncontras.xx_cab"
            edXx_abi.NTSDbField = "nncontras.xx_abi"
            edNnc_note.NTSDbField = "nncontras.nnc_note"
            edNnc_vprovv2.NTSDbField = "nncontras.nnc_vprovv2"
            edNnc_vprovv.NTSDbField = "nncontras.nnc_vprovv"
            edNnc_cup.NTSDbField = "nncontras.nnc_cup"
            edNnc_cig.NTSDbField = "nncontras.nnc_cig"
            edNnc_riferimpa.NTSDbField = "nncontras.nnc_riferimpa"

            ' Setta le proprietà DataBinding dei controlli
            NTSFormAddDataBinding(dcGsco, Me)

            ' Before detail data is loaded, dcRinnovi has no source to bind to, so this step is
            ' skipped.
            If dcRinnovi.DataSource IsNot Nothing Then
                NTSFormAddDataBinding(dcRinnovi, Me)
            End If

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' The order matters: combo data sources must exist before InitControls sets up the controls,
    ''' and the form starts in state 0 before GctlSetRoules runs.
    ''' </summary>
    Public Overridable Sub FRMCSGSCO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '---------------------------------
            ' Caricamento combo in variaibli
            ' locali e costruzione 
            ' proprita' Datasource
            '---------------------------------
            CaricaCombo()

            '----------------------------------------
            'Inizializzazione controlli sulla form
            '----------------------------------------
            InitControls()

            '------------------------------------------
            SetStato(0)

            ' Runs last, once the controls are initialised and the form is in state 0.
            GctlSetRoules()

        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Runs once, on the first activation, and sets options on oCleGsco before any contract is
    ''' opened.
    ''' </summary>
    Public Overridable Sub FRMCSGSCO_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        ' Filled by GetTabpecs through its ByRef argument. If it is still Nothing afterwards, the
        ' row-count check throws and the error goes to GestError.
        Dim dsTabPecs As DataSet = Nothing
        Dim lret As Integer
        Dim strStato As String

        Try
            oCleGsco.GetTabpecs(dsTabPecs)

            ' An empty TABPECS table makes the form unusable, so it closes straight away. Exit Sub
            ' stops the option setup below from reading row 0 of an empty table.
            If dsTabPecs.Tables("TABPECS").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129433768705777643, "Non è stata compilata la tabella 'Personalizzazione Customer Service' (K-C-2). Impossibile proseguire."))
                Me.Close()
                Exit Sub
            End If

            oCleGsco.strVersione = oMenu.GetSettingBus("BSCSGSCO", "Opzioni", ".", "RelWord", "8", " ", "8")

            ' The setting is read as text and passed through Val. With the default "0" the flag is
            ' False, and any non-zero number such as "1" makes it True.
            oCleGsco.bNomeDocWordNumero = Val(oMenu.GetSettingBus("BSCSGSCO", "OPZIONI", ".", "NomeDocWordNumero", "0", " ", "0")) <> 0
            ' True only when the tb_gestprzucan column of the first TABPECS row converts to
            ' exactly "S". Any other value, including an empty one, leaves unit-price handling
            ' off.
            oCleGsco.bGestPrezzoUnCanone = IIf(NTSCStr(dsTabPecs.Tables("TABPECS").Rows(0).Item("tb_gestprzucan")) = "S", True, False)

            'carica orgaope
            oCleGsco.lCodorgaoperat = oMenu.RitornaCodorgaDaOpnome(DittaCorrente, lret)

            ' When unit-price handling is off, the unit-price column and the six discount columns
            ' are hidden.
            If oCleGsco.bGestPrezzoUnCanone = False Then
                nnr_prezzoun.Visible = False
                nnr_scont1.Visible = False
                nnr_scont2.Visible = False
                nnr_scont3.Visible = False
                nnr_scont4.Visible = False
                nnr_scont5.Visible = False
                nnr_scont6.Visible = False
            End If

            'apre il documento richiesto da prog. esterno
            If oCallParams IsNot Nothing Then
                ' strParam is expected to hold a command in its first four characters, then one
                ' separator character, then the contract number. For "APRI 125", Mid(,1,4) gives
                ' "APRI" and Mid(,6) gives "125", which opens contract 125 as an existing record.
                If Not oCallParams.strParam = "" Then
                    strStato = UCase(Trim(Mid(oCallParams.strParam, 1, 4)))
                    If strStato = "APRI" Then
                        oCleGsco.bNew = False
                        ' NTSCInt converts the text from the sixth character onwards. The fifth
                        ' character is skipped, whatever it is.
                        oCleGsco.lSecoNumcontr = NTSCInt(Mid(oCallParams.strParam, 6))
                        bApriDaProgrammaEsterno = True
                        Apri()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' Closing is blocked when a pending save fails. Otherwise the data is reverted and the state
    ''' is reset before the form closes.
    ''' </summary>
    Public Overridable Sub FRMCSGSCO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '--------------------------
        ' Gestione F06 -Salva- .
        '--------------------------
        Try

            ' An enabled and visible Salva button is the only condition for saving here. Both
            ' sides of "And" are evaluated.
            If tlbSalva.Enabled And tlbSalva.Visible Then
                If Not Salva() Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Reverts using the current binder position and filter, so unsaved edits are discarded
            ' after a successful save, or when there was nothing to save.
            oCleGsco.Ripristina(dcGsco.Position, dcGsco.Filter)
            SetStato(0)

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Disposes the binder before the dataset it reads from. Any error during disposal is
    ''' deliberately ignored.
    ''' </summary>
    Public Overridable Sub FRMCSGSCO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Me.dcGsco.Dispose()
            Me.dsGsco.Dispose()

        Catch
            ' No Gestione
        End Try

    End Sub


    ''' <summary>
    ''' Starts a new contract by calling Apri with its first argument set to True.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Try

            ' Chiude l'eventuale record aperto
            If pnTop.Visible Then
                ' A failed save aborts the command, so the open record is never reverted and lost.
                If tlbSalva.Enabled And tlbSalva.Visible Then
                    If Not Salva() Then
                        Exit Sub
                    End If
                End If
                ' A Nothing sender makes the revert skip both its confirmation prompt and its
                ' SetStato(0) call.
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If

            If Not Apri(True) Then Exit Sub

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Same save-then-revert sequence as tlbNuovo. Apri is then called with only its second
    ''' argument set to True.
    ''' </summary>
    Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick

        Try

            ' Chiude l'eventuale record aperto
            If pnTop.Visible Then
                If tlbSalva.Enabled And tlbSalva.Visible Then
                    If Not Salva() Then
                        Exit Sub
                    End If
                End If
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If

            If Not Apri(, True) Then Exit Sub

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Same save-then-revert sequence, then Apri with no arguments.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick

        Try

            ' Chiude l'eventuale record aperto
            If pnTop.Visible Then
                If tlbSalva.Enabled And tlbSalva.Visible Then
                    If Not Salva() Then
                        Exit Sub
                    End If
                End If
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If

            If Not Apri() Then Exit Sub

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' The Boolean result of Salva is ignored here, because there is nothing left to undo.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Try

            Salva()

        Catch ex As Exception

            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Asks for confirmation with Yes as the default. SetStato(0) runs only when CancellaContratto
    ''' reports success.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim bWasWorking As Boolean = False

        Try

            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128550728307978584, "Confermi la cancellazione?"))
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    If Not oCleGsco.CancellaContratto Then
                        Exit Sub
                    End If
                    SetStato(0)
            End Select

        Catch ex As Exception
            ' bWasWorking is never set in this method, so this rebinding branch does not run.
            If bWasWorking Then
                NTSFormAddDataBinding(dcGsco, Me)
            End If
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Reverts the detail rows first and then the header. A Nothing sender marks an internal call:
    ''' no prompt is shown and the form state is not reset.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Dim bWasWorking As Boolean = False
        Dim dRes As DialogResult

        Try

            ' State 0 means no record is open, so there is nothing to revert.
            If nStato = 0 Then
                Exit Sub
            End If

            ' Called before any row counts or row states are read below.
            ValidaLastControl()

            'torna sulla prima tab
            If Not dsRinnovi Is Nothing AndAlso dsRinnovi.Tables("NNRINNOVI").Rows.Count > 0 Then
                ' When the only detail row has never been saved, reverting it empties the table.
                ' Binding is cleared first and rebuilt afterwards, and the method then stops on
                ' tab 0 without reverting the header.
                If dsRinnovi.Tables("NNRINNOVI").Rows.Count = 1 And dsRinnovi.Tables("NNRINNOVI").Rows(0).RowState = DataRowState.Added Then
                    bWasWorking = True
                    NTSFormClearDataBinding(Me)
                End If
                oCleGsco.RinnoviRipristina(dcRinnovi.Position, dcRinnovi.Filter)
                If bWasWorking Then
                    NTSFormAddDataBinding(dcRinnovi, Me)
                    bWasWorking = False
                    tsGsco.SelectedTabPageIndex = 0
                    Exit Sub
                End If
            End If

            ' For internal calls (sender Nothing) dRes is forced to Yes, so the revert runs
            ' without asking.
            If Not sender Is Nothing Then
                dRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128550728308134760, "Ripristinare le modifiche apportate?"))
            Else
                dRes = Windows.Forms.DialogResult.Yes
            End If

            Select Case dRes
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    ' A single header row in the Added state is a contract that has never been
                    ' saved. Reverting it removes the row, so binding is cleared first.
                    If dsGsco.Tables("NNCONTRAS").Rows.Count = 1 Then
                        If dsGsco.Tables("NNCONTRAS").Rows(0).RowState = DataRowState.Added Then
                            bWasWorking = True
                            NTSFormClearDataBinding(Me)
                        End If
                    End If

                    ' Ripristina i dati
                    oCleGsco.Ripristina(dcGsco.Position, dcGsco.Filter)

                    ' Internal callers go on to open another record themselves, so the state is
                    ' reset only when the command comes from the toolbar.
                    If Not sender Is Nothing Then
                        SetStato(0)
                    End If
            End Select

        Catch ex As Exception
            ' Restores the header binding if it was cleared before the failure, so the controls
            ' are not left unbound.
            If bWasWorking Then
                NTSFormAddDataBinding(dcGsco, Me)
            End If
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Works on tab 0 and tab 2 only. From tab 0 it switches to tab 2 before adding a detail row.
    ''' </summary>
    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick

        Try

            Select Case tsGsco.SelectedTabPageIndex
                Case 0
                    tsGsco.SelectedTabPageIndex = 2   'vai alla tab 'rinnovi'
                    RinnoviNuovo()
                    CorpoApri()
                Case 2  ' rinnovi
                    ' With the grid focused, a new grid row is added and the detail record is left
                    ' untouched.
                    If grRighe.ContainsFocus Then
                        'inserimento in griglia
                        grvRighe.NTSNuovo("")
                        Exit Sub
                    Else
                        ' The current detail row and its grid rows must both save before a new
                        ' detail row is started. Any failure stops the command.
                        If Not RinnoviSalva() Then Exit Sub
                        If Not CorpoSalva() Then Exit Sub
                        RinnoviNuovo()
                        CorpoApri()
                    End If
            End Select

        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only tab 2 has anything to save. The CorpoSalva result is ignored because the detail row is
    ''' already saved.
    ''' </summary>
    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick

        Try

            Select Case tsGsco.SelectedTabPageIndex
                Case 2  ' rinnovi
                    If Not RinnoviSalva() Then Exit Sub
                    CorpoSalva()
            End Select


        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Deletion depends on the active tab, and on tab 2 on whether the grid has focus.
    ''' </summary>
    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick

        Dim bWasWorking As Boolean = False
        Dim oRowDel As DataRow = Nothing

        Try

            Select Case tsGsco.SelectedTabPageIndex
                Case 0
                    ' Uses a No-default confirmation before calling RinnoviCancella.
                    Select Case oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 127791952085312501, "Cancellare il rinnovo?"))
                        Case Windows.Forms.DialogResult.Yes
                            RinnoviCancella()
                        Case Windows.Forms.DialogResult.No
                            Exit Sub
                    End Select

                Case 2
                    'Se ho il focus sulla grid
                    If grRighe.ContainsFocus Then
                        ' NTSDeleteRigaCorrente removes the current row from dcCorpo and returns
                        ' the removed row in oRowDel. Only when it succeeds are the grid rows
                        ' saved, with True as the argument.
                        If Not grvRighe.NTSDeleteRigaCorrente(dcCorpo, True, oRowDel) Then Exit Sub
                        oCleGsco.CorpoSalva(True)
                    Else
                        Select Case oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 127791952085312500, "Cancellare il rinnovo?"))
                            Case Windows.Forms.DialogResult.Yes
                                ' The binder position is used as the row index into the table. A
                                ' row still in the Added state has never been saved, so the user
                                ' is sent to the revert command instead.
                                If dsRinnovi.Tables("NNRINNOVI").Rows(dcRinnovi.Position).RowState = DataRowState.Added Then
                                    oApp.MsgBoxInfo(oApp.Tr(Me, 130475758200608675, "Il rinnovo non è mai stato salvato. Utilizzare il comando 'ripristina'."))
                                    Exit Sub
                                End If
                                ' Removing the last remaining row would empty the bound table, so
                                ' binding is cleared before RemoveAt and rebuilt after the save.
                                If dsRinnovi.Tables("NNRINNOVI").Rows.Count = 1 Then
                                    bWasWorking = True
                                    NTSFormClearDataBinding(Me)
                                End If
                                dcRinnovi.RemoveAt(dcRinnovi.Position)
                                oCleGsco.RinnoviSalva(True)
                                If bWasWorking Then
                                    NTSFormAddDataBinding(dcRinnovi, Me)
                                    bWasWorking = False
                                End If
                                ' After the detail row is removed and saved, its grid rows are
                                ' handled by CorpoCancella, and the form returns to tab 0.
                                oCleGsco.CorpoCancella()
                                tsGsco.SelectedTabPageIndex = 0
                                Exit Sub
                            Case Windows.Forms.DialogResult.No
                                Exit Sub
                        End Select
                    End If
            End Select

        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only on tab 2. With the grid focused it reverts the current grid row, wrapping
    ''' CorpoRipristina between the grid's Before and After calls; otherwise it reverts the detail
    ''' record.
    ''' </summary>
    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick

        Dim bWasWorking As Boolean = False
        ' Starts as DialogResult.None. When sender is Nothing no prompt is shown and the value
        ' stays None, which matches neither case below, so nothing is reverted.
        Dim lRes As DialogResult = Nothing

        Try

            Select Case tsGsco.SelectedTabPageIndex
                Case 2
                    If grRighe.ContainsFocus Then
                        If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcCorpo, True) Then Exit Sub
                        oCleGsco.CorpoRipristina(dcCorpo.Position, dcCorpo.Filter)
                        grvRighe.NTSRipristinaRigaCorrenteAfter()
                    Else
                        ValidaLastControl()

                        If Not sender Is Nothing Then
                            lRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129434632994632325, "Ripristinare le modifiche apportate al rinnovo?"))
                        End If

                        Select Case lRes
                            Case Windows.Forms.DialogResult.No
                                Exit Sub
                            Case Windows.Forms.DialogResult.Yes
                                ' A single unsaved detail row disappears on revert, so binding is
                                ' cleared around RinnoviRipristina and the form returns to tab 0.
                                If dsRinnovi.Tables("NNRINNOVI").Rows.Count = 1 AndAlso dsRinnovi.Tables("NNRINNOVI").Rows(0).RowState = DataRowState.Added Then
                                    bWasWorking = True
                                    NTSFormClearDataBinding(Me)
                                End If
                                oCleGsco.RinnoviRipristina(dcRinnovi.Position, dcRinnovi.Filter)
                                If bWasWorking Then
                                    NTSFormAddDataBinding(dcRinnovi, Me)
                                    bWasWorking = False
                                    tsGsco.SelectedTabPageIndex = 0
                                    Exit Sub
                                End If
                        End Select

                    End If
            End Select

        Catch ex As Exception
            ' Personalizzare la gestione dell'errore.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
