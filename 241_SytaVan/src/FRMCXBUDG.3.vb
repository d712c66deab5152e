' Budget editing form: its toolbar handlers create, open, duplicate, save, delete and revert a
' budget, while the oCleBudg entity does the data work and the form handles dialogs, grids and
' state. Load configures the controls through InitControls, resets the state with SetStato(False)
' and applies the control rules, and the first activation reads the current company data. The
' creation handlers chain modal dialogs. Each dialog's selected row is passed to the next one
' through a shared CLE__CLDP object or oCleBudg. The chain ends in an entity call and then Apri.
' Save and delete are refused while oCleBudg.bNoModifica is set.
Partial Public Class FRMCXBUDG
    Inherits FRM__CHIL

    ''' <summary>
    ''' Runs all setup between InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me,
    ''' True). The outer Catch reports errors through GestError without rethrowing, so the closing
    ''' call still runs after a failure.
    ''' </summary>
    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' A failure while assigning glyphs is swallowed so grid and editor setup still happen,
            ' but any glyph assignments after the failing one are skipped.
            Try
                Me.tlbNuovo.GlyphPath = Me.oApp.ChildImageDir + "\new.gif"
                Me.tlbApri.GlyphPath = Me.oApp.ChildImageDir + "\open.gif"
                Me.tlbSalva.GlyphPath = Me.oApp.ChildImageDir + "\save.gif"
                Me.tlbRipristina.GlyphPath = Me.oApp.ChildImageDir + "\restore.gif"
                Me.tlbStrumenti.GlyphPath = Me.oApp.ChildImageDir + "\options.gif"
                Me.tlbGuida.GlyphPath = Me.oApp.ChildImageDir + "\help.gif"
                Me.tlbEsci.GlyphPath = Me.oApp.ChildImageDir + "\exit.gif"
                Me.tlbNuovoDaPrec.GlyphPath = Me.oApp.ChildImageDir + "\duplica.gif"
                Me.tlbCancella.GlyphPath = Me.oApp.ChildImageDir + "\Delete.gif"

                Me.tlbRecSalva.GlyphPath = Me.oApp.ChildImageDir + "\recagg.gif"
                Me.tlbRecRiprist.GlyphPath = Me.oApp.ChildImageDir + "\recrestore.gif"
            Catch ex As Exception

            End Try

            ' Tooltips are set after the glyph paths, whether or not those assignments succeeded.
            Me.tlbMain.NTSSetToolTip()

            ' Lookup tables for the combo columns below, each pairing a one-letter code with a
            ' label in columns named "cod" and "val". tbTipo and tbmetcon reuse some letters (I,
            ' R, T, S, F) with their own labels, so each combo needs its own table. AcceptChanges
            ' leaves the rows in the Unchanged state.
            Dim tbTipo As New DataTable
            tbTipo.Columns.Add("cod", GetType(String))
            tbTipo.Columns.Add("val", GetType(String))
            tbTipo.Rows.Add(New Object() {"I", "Inputato"})
            tbTipo.Rows.Add(New Object() {"R", "Ribaltato da centri/altro"})
            tbTipo.Rows.Add(New Object() {"T", "Totale progressivo"})
            tbTipo.Rows.Add(New Object() {"S", "Totale di sezione"})
            tbTipo.Rows.Add(New Object() {"V", "Sola visualizzazione"})
            tbTipo.Rows.Add(New Object() {"F", "Calcolata da formula"})
            tbTipo.AcceptChanges()
            Dim tbTipoV As New DataTable
            tbTipoV.Columns.Add("cod", GetType(String))
            tbTipoV.Columns.Add("val", GetType(String))
            tbTipoV.Rows.Add(New Object() {"V", "Valore"})
            tbTipoV.Rows.Add(New Object() {"Q", "Quantità"})
            tbTipoV.Rows.Add(New Object() {"E", "Entrambi"})
            tbTipoV.AcceptChanges()
            Dim tbmetcon As New DataTable
            tbmetcon.Columns.Add("cod", GetType(String))
            tbmetcon.Columns.Add("val", GetType(String))
            tbmetcon.Rows.Add(New Object() {"I", "Importato da registrazioni"})
            tbmetcon.Rows.Add(New Object() {"R", "Ribaltato"})
            tbmetcon.Rows.Add(New Object() {"F", "Calcolato dalla formula"})
            tbmetcon.Rows.Add(New Object() {"B", "Copia lo stesso dato presente a budget"})
            tbmetcon.Rows.Add(New Object() {"T", "Totale progressivo"})
            tbmetcon.Rows.Add(New Object() {"S", "Totale di sezione"})
            tbmetcon.AcceptChanges()
            Dim tbDare_Avere As New DataTable
            tbDare_Avere.Columns.Add("cod", GetType(String))
            tbDare_Avere.Columns.Add("val", GetType(String))
            tbDare_Avere.Rows.Add(New Object() {"D", "Dare"})
            tbDare_Avere.Rows.Add(New Object() {"A", "Avere"})
            tbDare_Avere.AcceptChanges()

            ' Columns of the budget rows grid. Each is set up as numeric, string, combo or check,
            ' and the combo columns are bound to the tables above by their "val" and "cod"
            ' columns.
            Me.grvBudg.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129283403507532911, "Righe schema budget"))
            Me.pb_riga.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129283403507689168, "Riga"), "0", 15)
            Me.xx_ordin.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129283403507845425, "Ordine sezione"), "0", 4, 0, 9999)
            Me.pb_codscbg.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129283403508001682, "Codice sezione"), "0", 4, 0, 9999)
            Me.xx_codscbg.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403508157939, "Descrizione sezione"), 0, True)
            Me.pb_ordin.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403508314196, "Ordine riga"), 0, True)
            Me.pb_codvoca.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403508470453, "Voce budget"), 0, True)
            Me.xx_codvoca.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403508626710, "Descrizione voce"), 0, True)
            Me.pb_formula.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403508782967, "Formula"), 0, True)
            Me.pb_tipovoc.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 129283403508939224, "Tipo voce"), tbTipo, "val", "cod")
            Me.pb_tipodatov.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 129283403509095481, "Dato visualizzato"), tbTipoV, "val", "cod")
            Me.pb_coddriv.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403509251738, "Driver per raggr. in uscita"), 0, True)
            Me.xx_coddriv.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403509407995, "Descrizione driver"), 0, True)
            Me.pb_tipoconsu.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 129283403509564252, "Metodo calc. consuntivo"), tbmetcon, "val", "cod")
            ' The check column stores "S" when checked and "N" when unchecked.
            Me.pb_gestqtab.NTSSetParamCHK(Me.oMenu, Me.oApp.Tr(Me, 129283403509720509, "Gest. qtà budget"), "S", "N")
            Me.pb_darave.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 129283403509876766, "Dare/Avere"), tbDare_Avere, "val", "cod")
            Me.pb_unmis.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129283403510033023, "U.M."), 0, True)

            ' Columns of the monthly detail grid. Quantities and amounts use the application's
            ' FormatQta and FormatImporti formats.
            Me.grvMesi.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129283403511439336, "Dettaglio budget"))
            Me.xx_mese.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129284301125716998, "Mese"), 15, True)
            Me.bu_qta.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129284301125873250, "Qta preventivo"), Me.oApp.FormatQta, 15)
            Me.bu_val.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129284301126029502, "Val. preventivo"), Me.oApp.FormatImporti, 15)
            Me.bu_qtacon.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129284301126185754, "Qta consuntivo"), Me.oApp.FormatQta, 10)
            Me.bu_valcon.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129284301126342006, "Val. consuntivo"), Me.oApp.FormatImporti, 10)
            ' The last-calculation date columns accept only dates from 1 January 1900 through 31
            ' December 2099.
            Me.bu_dtoracalfp.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 129363664456040283, "Formule per budget (dt ult. calc.)"), True, "X", New Date(1900, 1, 1), New Date(2099, 12, 31))
            Me.bu_dtoracalfc.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 129363664456196501, "Formule per consuntivo (dt ult. calc.)"), True, "X", New Date(1900, 1, 1), New Date(2099, 12, 31))
            Me.bu_dtoracalrp.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 129363664456352719, "Ribaltamenti per budget (dt ult. calc.)"), True, "X", New Date(1900, 1, 1), New Date(2099, 12, 31))
            Me.bu_dtoracalrc.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 129363664456508937, "Ribaltamenti per consuntivo (dt ult. calc.)"), True, "X", New Date(1900, 1, 1), New Date(2099, 12, 31))
            Me.bu_dtoracalcons.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 129363664456665155, "Consuntivo per mesi (dt ult. calc.)"), True, "X", New Date(1900, 1, 1), New Date(2099, 12, 31))

            ' The budget rows grid is fully read-only. On the monthly grid only insert and delete
            ' are turned off, so its existing month rows can still be edited.
            Me.grvBudg.NTSAllowDelete = False
            Me.grvBudg.NTSAllowUpdate = False
            Me.grvBudg.NTSAllowInsert = False
            Me.grvMesi.NTSAllowDelete = False
            Me.grvMesi.NTSAllowInsert = False

            ' The header editors are configured last, before the script hook.
            Me.edXx_note.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002419655942, "Note"), 0)
            Me.edDica.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421218482, "Aggr. budget"), 0)
            Me.edTipo.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421374736, "Tipo"), 0)
            Me.edRev.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421530990, "Revisione"), "0")
            Me.edTcdc.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421687244, "Tipologia"), "0")
            Me.edEscg.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421843498, "Esercizio"), "0")
            Me.edGrua.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129285002421999752, "Gruppo"), "0")


            ' The script hook runs after all standard setup, so a script sees and can change the
            ' fully configured controls.
            Me.NTSScriptExec("InitControls", Me)
        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' InitControls must come before SetStato and before enabling sort and filter on grvMesi,
    ''' because those steps act on configured controls.
    ''' </summary>
    Public Overridable Sub FRMCXBUDG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.InitControls()
            Me.SetStato(False)
            Me.grvMesi.EnableColumnSortFilter(True)

            Me.GctlSetRoules()
        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try


    End Sub

    ''' <summary>
    ''' Company data is read on the first activation, not at Load.
    ''' </summary>
    Public Overridable Sub FRMCXBUDG_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            '--------------------------------------------------
            '--- Lettura dati ditta corrente
            '--------------------------------------------------

            Me.LeggiDatiDitta()

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Exceptions while disposing the data objects are ignored so closing the form cannot fail.
    ''' </summary>
    Public Overridable Sub FRMCXBUDG_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            Me.dcBudg.Dispose()
            Me.dsBudg.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' New budget in two modal steps. The selection dialog opens with bPar1 False. Its chosen row
    ''' then goes into cls.ctlPar1 for FRMCXNUBU, which supplies the exercise, number and string.
    ''' Cancelling either dialog, or a failed Init, leaves without changes.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim frsel As FRMCXSESC = Nothing
        Dim fr As FRMCXNUBU = Nothing
        ' cls is shared by both dialogs. ctlPar1 is filled only after the first dialog returns.
        Dim cls As New CLE__CLDP()
        Try

            frsel = CType(Me.NTSNewFormModal("FRMCXSESC"), FRMCXSESC)
            fr = CType(Me.NTSNewFormModal("FRMCXNUBU"), FRMCXNUBU)

            cls.bPar1 = False      'NON SERVE 
            If Not frsel.Init(Me.oMenu, cls, Me.DittaCorrente) Then Exit Sub

            frsel.InitEntity(Me.oCleBudg)
            frsel.ShowDialog()

            If frsel.bOk Then

                cls.ctlPar1 = frsel.dtrSelRow
                If Not fr.Init(Me.oMenu, cls, Me.DittaCorrente) Then Exit Sub

                fr.InitEntity(Me.oCleBudg)
                fr.ShowDialog()

                If fr.bOk Then
                    ' NuovoBudget must succeed before Apri opens the new budget with the same row,
                    ' number and string.
                    If Not Me.oCleBudg.NuovoBudget(frsel.dtrSelRow, fr.lEsercizio, fr.lNum, fr.strString) Then Exit Sub
                    Me.Apri(frsel.dtrSelRow, fr.lNum, fr.strString)
                End If

            End If

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        Finally
            ' Both dialogs are created before the first Init, so the Finally disposes them even
            ' when the handler exits early.
            If Not frsel Is Nothing Then frsel.Dispose()
            frsel = Nothing
            If Not fr Is Nothing Then fr.Dispose()
            fr = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens an existing budget. bPar1 True makes the selection dialog list budgets to open, and
    ''' Apri gets only the selected row.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim frsel As FRMCXSESC = Nothing
        Dim cls As New CLE__CLDP()
        Try

            frsel = CType(Me.NTSNewFormModal("FRMCXSESC"), FRMCXSESC)

            cls.bPar1 = True      ' APRO
            If Not frsel.Init(Me.oMenu, cls, Me.DittaCorrente) Then Exit Sub

            Call frsel.InitEntity(Me.oCleBudg)
            frsel.ShowDialog()

            If frsel.bOk Then
                Me.Apri(frsel.dtrSelRow)
            End If

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        Finally
            If Not frsel Is Nothing Then frsel.Dispose()
            frsel = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Save is blocked for locked or frozen revisions.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            If Me.oCleBudg.bNoModifica Then
                Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129373118814867947, "Impossibile salvare i budget di revisioni bloccata\congelata."))
                Exit Sub
            End If

            ' Commits the editor's pending value first, so the last edit is included in the save.
            Me.ValidaLastControl()

            ' Three steps in a fixed order: months, notes for the current grvBudg row (keyed by
            ' its pb_riga), then totals. The first step that returns False stops the rest, and
            ' SetStato(False) runs only when all three succeed.
            If Not Me.oCleBudg.SalvaMesi() Then Exit Sub
            If Not Me.oCleBudg.SalvaNoteMesi(NTSCInt(Me.grvBudg.NTSGetCurrentDataRow()("pb_riga")), CType(Me.edXx_note, DevExpress.XtraEditors.TextEdit).Text) Then Exit Sub

            If Not Me.oCleBudg.RicalcolaTotali Then Exit Sub

            Me.SetStato(False)

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Delete is blocked for locked or frozen revisions and needs an explicit Yes, because the
    ''' prompt defaults to No.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try

            If Me.oCleBudg.bNoModifica Then
                Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129373119419708495, "Impossibile cancellare i budget di revisioni bloccata\congelata."))
                Exit Sub
            End If

            If Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 129308480795366711, "Procedere con la cancellazione del Budget?")) = DialogResult.Yes Then
                Me.oCleBudg.CancellaTutto()

                ' The state is reset only after CancellaTutto runs on a confirmed delete.
                Me.SetStato(False)
            End If


        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try
    End Sub


    ''' <summary>
    ''' New budget from a previous one, in three modal steps. First a schema is chosen (bPar1 True).
    ''' Then FRMCXNUAL picks the source. Then FRMCXNUBU supplies the exercise, number and string.
    ''' All three dialogs are created up front and disposed in Finally.
    ''' </summary>
    Public Overridable Sub tlbNuovoDaPrec_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovoDaPrec.ItemClick
        Dim fr As FRMCXNUAL = Nothing
        Dim fr1 As FRMCXNUBU = Nothing
        Dim frsel As FRMCXSESC = Nothing
        Dim cls As New CLE__CLDP()
        Try

            fr = CType(Me.NTSNewFormModal("FRMCXNUAL"), FRMCXNUAL)
            fr1 = CType(Me.NTSNewFormModal("FRMCXNUBU"), FRMCXNUBU)
            frsel = CType(Me.NTSNewFormModal("FRMCXSESC"), FRMCXSESC)

            cls.bPar1 = True      'SERVE A SELEZIONARE UN BUDGET CON LE REVISIONI
            If Not frsel.Init(Me.oMenu, cls, Me.DittaCorrente) Then Exit Sub

            frsel.InitEntity(Me.oCleBudg)
            frsel.ShowDialog()

            If frsel.bOk Then

                ' The schema is stored on oCleBudg before FRMCXNUAL is initialised with no
                ' parameters. That dialog gets the schema only through InitEntity.
                Me.oCleBudg.dtrSchema = frsel.dtrSelRow
                If Not fr.Init(Me.oMenu, Nothing, "") Then Exit Sub

                fr.InitEntity(Me.oCleBudg)
                fr.ShowDialog()

                If fr.bOk Then

                    ' FRMCXNUBU receives the source row in ctlPar1 and the current company in
                    ' strPar1.
                    cls.ctlPar1 = fr.dtrSelRow
                    cls.strPar1 = Me.DittaCorrente
                    If Not fr1.Init(Me.oMenu, cls, Me.DittaCorrente) Then Exit Sub
                    fr1.InitEntity(Me.oCleBudg)
                    fr1.ShowDialog()

                    If fr1.bOk Then

                        ' The opPreventivo check state is passed as the last argument. Apri then
                        ' opens using the FRMCXNUAL row, not the schema row.
                        If Not Me.oCleBudg.NuovoBudgetDaPrecedente(fr.dtrSelRow, fr1.lEsercizio, fr1.lNum, fr1.strString, CType(fr.opPreventivo, DevExpress.XtraEditors.CheckEdit).Checked) Then Exit Sub
                        Me.Apri(fr.dtrSelRow, fr1.lNum, fr1.strString)

                    End If

                End If

            End If

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        Finally
            If Not fr Is Nothing Then fr.Dispose()
            fr = Nothing
            If Not fr1 Is Nothing Then fr1.Dispose()
            fr1 = Nothing
            If Not frsel Is Nothing Then frsel.Dispose()
            frsel = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Revert asks for confirmation only when something changed. It then resets the state with
    ''' SetStato(False).
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim Sql As String = ""
        Dim CloneRow() As DataRow
        Try

            ' Commits the pending editor value first, so an unfinished edit counts as a
            ' modification.
            Me.ValidaLastControl()

            ' Collects the CABUDGET rows in the ModifiedCurrent state. Added or deleted rows are
            ' not included.
            CloneRow = Me.dsBudgMesi.Tables("CABUDGET").Select("", "", DataViewRowState.ModifiedCurrent)

            ' controllo le modifiche
            If (CType(Me.edXx_note, DevExpress.XtraEditors.TextEdit).Text = CLN__STD.NTSCStr(Me.dsBudgMesi.Tables("CABUDGET").Rows(0).Item("bu_note"))) And CloneRow.Length = 0 Then
                'non è stato modificato niente
            Else
                ' The prompt defaults to Yes. Any other answer leaves the current edits in place.
                If Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 129284943740995408, "Procedere con il ripristino del Budget corrente?")) <> DialogResult.Yes Then Exit Sub
            End If

            Me.SetStato(False)

        Catch Exc As Exception
            Dim StrErr As String = GestError(Exc, Me)
        End Try


    End Sub

End Class
