' Lets the user edit the per-task values of one commessa in a grid bound to the VALTASK table,
' which holds numeric, date, text and combo values. Init and then InitEntity must run before the
' form loads, because Load, Salva and ApriFilesAzienda all use oMenu, oApp and oCleAvut. On load,
' the commessa is looked up in COMMESS and bModifica is set only if it exists and is not already
' open for modification. The entity is loaded only in that case, but the grid is bound either way.
' Toolbar save, row update, exit and closing all go through Salva.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Imports SytaVan.CLN__STD

Partial Public Class FRMPMAGCS
    Inherits FRM__CHIL

    'Entity
    Public oCleAvut As CLEPMAVUT

    '------------------
    Public oCallParams As CLE__CLDP

    '------------------------------------------------------------
    Public dsAgcs As DataSet
    ''' <summary>
    ''' Sits between the VALTASK table and the grid; its Position and Filter are passed to the
    ''' entity to restore the current row.
    ''' </summary>
    Public dcAgcs As New BindingSource
    ''' <summary>
    ''' Set only in Load: true when the commessa exists and co_apmod is not "S". It decides whether
    ''' oCleAvut.Load and oCleAvut.Closeing are called.
    ''' </summary>
    Public bModifica As Boolean

#Region " Interface "
    ''' <summary>
    ''' When Ditta is empty, the application's company is used. MinimumSize is taken after
    ''' InitializeComponent, so the form cannot shrink below its designed size.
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

        GctlTipoDoc = ""
        InitializeComponent()
        Me.MinimumSize = Me.Size

        Init = True
    End Function

    ''' <summary>
    ''' The handler routes the entity's RemoteEvent to GestisciEventiEntity, so it must be attached
    ''' before the entity starts raising events.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleAvut As CLEPMAVUT)

        oCleAvut = cleAvut

        AddHandler oCleAvut.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()
        Const ModuleName As String = "InitControls"

        ' The False call here and the True call at the end bracket the setup. Because exceptions
        ' are caught inside, the closing call always runs.
        InitControlsBeginEndInit(Me, False)

        Try
            ' Glyph errors are ignored so a missing image file does not stop the rest of the
            ' setup.
            Try
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()


            grvAgcs.NTSSetParam(oMenu, oApp.Tr(Me, 129614972046824773, "Campi"))

            ' Commessa and task accept whole numbers of up to 9 digits, from 0 to 999999999.
            alv_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972046981023, "Commessa"), "0", 9, 0, 999999999)

            alv_taskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972047137273, "Progr. Task"), "0", 9, 0, 999999999)

            ' Field number and field type accept up to 4 digits, from 0 to 9999.
            alv_ncampo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972047293523, "Campo"), "0", 4, 0, 9999)

            alv_descamp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614972047449773, "Descrizione"), 0, True)

            alv_tipcamp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972047606023, "Tipo Campo"), "0", 4, 0, 9999)

            ' Numeric values display grouped with two decimals.
            alv_valdouble.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972047762273, "Valore del campo numerico"), "#,##0.00", 15)

            alv_valdata.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129614972047918523, "Valore del campo data"), True)

            alv_valtext.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614972048074773, "Valore del campo stringa"), 0, True)

            xx_valore.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614984588178617, "Valore"), 0, True)

            alv_valcombo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614972048387273, "Valore del campo combo"), 0, True)

            xx_valcombo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614984588490641, "Valore combo"), 1, True)

            alv_desval.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129614972048699773, "Descriz. Valore"), 0, True)

            alv_codttas.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129614972048856023, "Tipo Task"), "0", 4, 0, 9999)


            edTask.NTSSetParam(oMenu, oApp.Tr(Me, 129614972050887273, "Task"), "0")
            edCommessa.NTSSetParam(oMenu, oApp.Tr(Me, 129614972051199773, "Commessa"), "0")


            ' Commessa and task come from the entity and are display-only.
            edCommessa.Enabled = False
            edTask.Enabled = False

            ' The grid only edits the rows the entity supplies; rows cannot be added or removed.
            grvAgcs.NTSAllowInsert = False
            grvAgcs.NTSAllowDelete = False

            NTSScriptExec(ModuleName, Me, Nothing)

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

#End Region

#Region " Inizializzazione "

    Public Overridable Sub FRMPMAGCS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bCommFound As Boolean
        Dim _DtComm As New DataTable

        Try
            InitControls()


            edCommessa.Text = NTSCStr(oCleAvut.lAgcsCommessa)

            edTask.Text = NTSCStr(oCleAvut.lAgcsTaskid)

            ' And does not short-circuit, so ValCodiceDb is called even when the commessa is 0.
            ' Rows(0) is read only when the whole test is true.
            bCommFound = NTSCInt(oCleAvut.lAgcsCommessa) > 0 And oMenu.ValCodiceDb(NTSCStr(oCleAvut.lAgcsCommessa), DittaCorrente, "COMMESS", "N", "", _DtComm, "", "", "")

            If bCommFound Then
                ' "S" in co_apmod means another operator, named in co_opnomeap, has the commessa
                ' open, so this form must not write to it.
                If NTSCStr(_DtComm.Rows(0).Item("co_apmod")) = "S" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129612686477894997, "La commessa " & oCleAvut.lAgcsCommessa & " è attualmente già aperta in modifica dall'operatore " & NTSCStr(_DtComm.Rows(0).Item("co_opnomeap")) & ";" & vbCrLf & "dunque non è possibile procedere con l'operazione di modifica dei campi speciali."))
                    bModifica = False
                Else
                    bModifica = True
                End If

            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129612687447653237, "La commessa " & oCleAvut.lAgcsCommessa & " è inesistente." & vbCrLf & "Impossibile procedere. Uscire dal programma."))
                bModifica = False
            End If

            ' With bModifica false the entity is not loaded, yet ApriFilesAzienda still binds
            ' whatever dataset the entity returns.
            If bModifica Then
                oCleAvut.Load(bModifica)
            End If
            ApriFilesAzienda()

            ' Called after binding, so the rules apply to the grid's loaded rows.
            GctlSetRoules()

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMPMAGCS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A failed or cancelled save keeps the form open. This also runs after the exit
            ' button, so Salva is called twice on that path.
            If Not Salva() Then
                e.Cancel = True
                Exit Sub
            End If

            ' Closeing is paired with the Load call, which only ran when bModifica was true.
            If (bModifica) Then
                oCleAvut.Closeing()
            End If
        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMPMAGCS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Any disposal error is swallowed so closing cannot fail here.
            dcAgcs.Dispose()
            dsAgcs.Dispose()
        Catch

        End Try
    End Sub

#End Region

#Region " Controlli "

    Public Overridable Sub grvAgcs_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvAgcs.NTSBeforeRowUpdate
        Try

            ' Saving when the grid leaves an edited row means a failed save keeps the user on that
            ' row.
            If Not Salva() Then e.Allow = False

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Salvataggio "

    ''' <summary>
    ''' Returns True on Yes (after both checks pass), on No (after restoring) and on Abort. It
    ''' returns False on Cancel, on a failed check, or on an exception, since the result is never
    ''' assigned in those cases.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim nRv As DialogResult

        Try

            ValidaLastControl()

            ' The prompt's answer depends on the entity's bAgcsHasChanges flag, and it drives the
            ' Select below.
            nRv = grvAgcs.NTSSalvaRigaCorrente(dcAgcs, oCleAvut.bAgcsHasChanges, False)

            Select Case nRv

                Case Windows.Forms.DialogResult.Yes
                    'Controllo out not equal
                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If

                    If Not oCleAvut.AgcsSalva(False) Then
                        Return False
                    End If

                Case Windows.Forms.DialogResult.No
                    ' No discards pending edits by restoring the current row under the active
                    ' filter.
                    oCleAvut.Ripristina(dcAgcs.Position, dcAgcs.Filter)

                Case Windows.Forms.DialogResult.Cancel
                    Return False

                ' Abort neither saves nor restores, yet Salva still reports success.
                Case Windows.Forms.DialogResult.Abort

            End Select

            Salva = True

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

#Region " Apertura "

    Public Overridable Function ApriFilesAzienda() As Boolean
        Try

            ' The entity fills dsAgcs. AcceptChanges marks the loaded rows unchanged, so only
            ' later grid edits count as changes.
            oCleAvut.ApriFilesAzienda(dsAgcs)

            dcAgcs.DataSource = dsAgcs.Tables("VALTASK")
            dsAgcs.AcceptChanges()

            ' The grid binds through dcAgcs rather than to the table directly, so dcAgcs.Position
            ' and Filter track the grid's current row.
            grAgcs.DataSource = dcAgcs

            ApriFilesAzienda = True

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

    'maxi-menu
#Region " Menu Tool "

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            'Verifica se la riga può essere ripristinata
            If Not grvAgcs.NTSRipristinaRigaCorrenteBefore(dcAgcs, True) Then Exit Sub

            ' The Before check can veto the restore. After the entity restores the row at this
            ' position, the After call refreshes the grid.
            oCleAvut.AgcsRipristina(dcAgcs.Position, dcAgcs.Filter)

            grvAgcs.NTSRipristinaRigaCorrenteAfter()

        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Zoom "

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim _objPatb As New CLE__PATB
        Dim _cApp As String = ""
        Dim _oValue As Object = Nothing

        Try
            '------------------------------------
            ' Zoom Standard
            '------------------------------------
            NTSCallStandardZoom()

        Catch ee As Exception
            _cApp = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Selezioni / Ricerche "


#End Region

#Region " Routine Varie "


#End Region

    '//////////////////////guida e selezioni comuni//////////////////////////////
#Region " Men_ Contestuale "

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sending F1 makes the toolbar button follow the same help path as pressing the key.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '------------------------------------
        Try
            ' If Salva fails, the form stays open. Otherwise Close raises FormClosing, which calls
            ' Salva again.
            If Not Salva() Then Exit Sub

            Me.Close()
        Catch ee As Exception
            Dim ErrString As String = GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
