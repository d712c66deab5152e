' Implements a form where the user filters outstanding work activities, lists them in a read-only
' grid and picks one; the choice is returned as a barcode string. The entity comes in through
' InitEntity, must be set before the form loads, and carries the state the form shares: the
' allowed work centres, the table instance id and the resulting barcode. Load fills default ranges
' and reserves the TTATTZOOM instance id, and FormClosing releases it. Apri validates the ranges
' and asks TtatApri to fill dsTtat, then binds it through dcTtat to the grid. cmdOk checks the
' selected row's work centre against the allowed list, writes strBarcode and closes; cmdCancel
' clears strBarcode.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBTTA1
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Entity shared with the caller: it supplies strCentriAbil, keeps the TTATTZOOM instance id in
    ''' lIITTatt and returns the chosen activity in strBarcode.
    ''' </summary>
    Public oCleAvex As CLEDBAVEX
    ''' <summary>
    ''' Dataset passed to TtatApri; its TTATTZOOM table is what the grid shows and what cmdOk reads
    ''' the selected row from.
    ''' </summary>
    Public dsTtat As DataSet

    ''' <summary>
    ''' Grid columns and filter controls are bound by these names and configured in InitControls;
    ''' the xx_ columns show descriptive text next to the coded at_ columns.
    ''' </summary>
    Public WithEvents at_riga As SytaVan.NTSGridColumn
    Public WithEvents at_fase As SytaVan.NTSGridColumn
    Public WithEvents at_coddb As SytaVan.NTSGridColumn
    Public WithEvents xx_coddb As SytaVan.NTSGridColumn
    Public WithEvents at_codlavo As SytaVan.NTSGridColumn
    Public WithEvents xx_codlavo As SytaVan.NTSGridColumn
    Public WithEvents at_tempattpr As SytaVan.NTSGridColumn
    Public WithEvents xx_tempattpr As SytaVan.NTSGridColumn
    Public WithEvents at_tempesepr As SytaVan.NTSGridColumn
    Public WithEvents xx_tempesepr As SytaVan.NTSGridColumn
    Public WithEvents at_tempattees As SytaVan.NTSGridColumn
    Public WithEvents at_tempesees As SytaVan.NTSGridColumn
    Public WithEvents at_dtminima As SytaVan.NTSGridColumn
    Public WithEvents at_tipork As SytaVan.NTSGridColumn
    Public WithEvents at_anno As SytaVan.NTSGridColumn
    Public WithEvents at_serie As SytaVan.NTSGridColumn
    Public WithEvents at_numord As SytaVan.NTSGridColumn
    Public WithEvents at_suriga As SytaVan.NTSGridColumn
    Public WithEvents at_qtapr As SytaVan.NTSGridColumn
    Public WithEvents at_datcons As SytaVan.NTSGridColumn
    Public WithEvents at_terzista As SytaVan.NTSGridColumn
    Public WithEvents at_suolprogr As SytaVan.NTSGridColumn
    Public WithEvents at_note As SytaVan.NTSGridColumn
    Public WithEvents codditt As SytaVan.NTSGridColumn
    ''' <summary>
    ''' opTipo0 selects internal work and opTipo1 work at subcontractors; only opTipo0.Checked is
    ''' passed to TtatApri, so the pair must stay mutually exclusive.
    ''' </summary>
    Public WithEvents opTipo1 As SytaVan.NTSRadioButton
    Public WithEvents opTipo0 As SytaVan.NTSRadioButton
    Public WithEvents edNumordfin As SytaVan.NTSTextBoxNum
    Public WithEvents edNumordini As SytaVan.NTSTextBoxNum
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents edDatconsfin As SytaVan.NTSTextBoxData
    Public WithEvents edFasefin As SytaVan.NTSTextBoxNum
    Public WithEvents edCodlavofin As SytaVan.NTSTextBoxNum
    Public WithEvents edCodcentfin As SytaVan.NTSTextBoxNum
    Public WithEvents edCodartini As SytaVan.NTSTextBoxStr
    Public WithEvents edDatconsini As SytaVan.NTSTextBoxData
    Public WithEvents edFaseini As SytaVan.NTSTextBoxNum
    Public WithEvents edCodlavoini As SytaVan.NTSTextBoxNum
    Public WithEvents edCodcentini As SytaVan.NTSTextBoxNum

    '****************************************************************************************
    Public Overridable Sub InitControls()
        ' Configuration runs between the False and True calls of InitControlsBeginEndInit, so
        ' every parameter is set before the controls finish initialising.
        InitControlsBeginEndInit(Me, False)
        Try
            opTipo1.NTSSetParam(oMenu, oApp.Tr((Me), 128820095228281250, "Lavorazioni c/o ter&zisti"), "S")
            opTipo0.NTSSetParam(oMenu, oApp.Tr((Me), 128820095228437500, "Lavorazioni &interne"), "N")
            ' Numeric filters take a format, a maximum length and a minimum–maximum range; the
            ' order-number bounds 0–99999999 match the defaults set on Load.
            edNumordfin.NTSSetParam(oMenu, oApp.Tr((Me), 128820095228593750, "Al numero"), "0", 8, 0, 99999999)
            edNumordini.NTSSetParam(oMenu, oApp.Tr((Me), 128820095228750000, "Dal numero"), "0", 8, 0, 99999999)
            edSerie.NTSSetParam(oMenu, oApp.Tr((Me), 128820095229218750, "Serie"), SerieMaxLen)
            edAnno.NTSSetParam(oMenu, oApp.Tr((Me), 128820095229375000, "Anno (0=qualsiasi)"), "0", 4, 0, 2099)
            edDatconsfin.NTSSetParam(oMenu, oApp.Tr((Me), 128820095229687500, "alla data consegna"), True)
            edFasefin.NTSSetParam(oMenu, oApp.Tr((Me), 128820095229843750, "a fase"), "0", 4, 0, 9999)
            edCodlavofin.NTSSetParamTabe(oMenu, oApp.Tr((Me), 128820095230156250, "a tipo lavorazione"), 190)
            edCodcentfin.NTSSetParamTabe(oMenu, oApp.Tr((Me), 128820095230468750, "a centro lavorazione"), 98)
            edCodartini.NTSSetParamTabe(oMenu, oApp.Tr((Me), 128820095230781250, "Articolo"), 1, True)
            edDatconsini.NTSSetParam(oMenu, oApp.Tr((Me), 128820095231250000, "Dalla data consegna"), True)
            edFaseini.NTSSetParam(oMenu, oApp.Tr((Me), 128820095231406250, "Da fase"), "0", 4, 0, 9999)
            edCodlavoini.NTSSetParamTabe(oMenu, oApp.Tr((Me), 128820095231718750, "Da tipo lavorazione"), 190)
            edCodcentini.NTSSetParamTabe(oMenu, oApp.Tr((Me), 128820095232031250, "Da centro lavorazione"), 98)


            ckSerie.NTSSetParam(oMenu, oApp.Tr(Me, 130004745935552650, "Serie"), "S", "N")

            ' The grid caption and each column's format are set here; the numeric columns use
            ' "#,##0.00" for times and quantities and "0" for codes and counters.
            grvTtat.NTSSetParam(oMenu, oApp.Tr((Me), 128820097020781250, "Lavorazioni da eseguire"))
            at_riga.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097020937500, "AT_RIGA"), "0", 9, 0, 999999999)
            at_fase.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097021093750, "Fase"), "0", 4, 0, 9999)
            at_coddb.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097021250000, "Distinta base"), 0, True)
            xx_coddb.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097021406250, "Descriz. distinta base"), 0, True)
            at_codlavo.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097021562500, "Cod. lavor."), "0", 4, 0, 9999)
            xx_codlavo.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097021718750, "Descr. lav."), 0, True)
            at_tempattpr.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097021875000, "AT_TEMPATTPR"), "#,##0.00", 15)
            xx_tempattpr.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097022031250, "Attrezz.previsto"), 0, True)
            at_tempesepr.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097022187500, "AT_TEMPESEPR"), "#,##0.00", 15)
            xx_tempesepr.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097022343750, "Esecuz.previsto"), 0, True)
            at_tempattees.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097022500000, "AT_TEMPATTEES"), "#,##0.00", 15)
            at_tempesees.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097022656250, "AT_TEMPESEES"), "#,##0.00", 15)
            at_dtminima.NTSSetParamDATA(oMenu, oApp.Tr((Me), 128820097022812500, "Dt.min.inizio lav."), True)
            at_tipork.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097022968750, "AT_SUTIPORK"), 0, True)
            at_anno.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097023125000, "Anno ord."), "0", 4, 0, 9999)
            at_serie.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097023281250, "Serie ord."), SerieMaxLen, True)
            at_numord.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097023437500, "N.ord."), "0", 9, 0, 999999999)
            at_suriga.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097023593750, "Riga ord."), "0", 9, 0, 999999999)
            at_qtapr.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097023750000, "Qtà prev.da lavor."), "#,##0.00", 15)
            at_datcons.NTSSetParamDATA(oMenu, oApp.Tr((Me), 128820097023906250, "Data consegna"), True)
            at_terzista.NTSSetParamCHK(oMenu, oApp.Tr((Me), 128820097024062500, "Terzista"), "S", "N")
            at_suolprogr.NTSSetParamNUM(oMenu, oApp.Tr((Me), 128820097024218750, "Num. proposta succ."), "0", 9, 0, 999999999)
            at_note.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097024375000, "Note"), 0, True)
            codditt.NTSSetParamSTR(oMenu, oApp.Tr((Me), 128820097024531250, "codditt"), 0, True)
            ' The grid is only for choosing a row, so delete, insert and update are all turned
            ' off.
            grvTtat.NTSAllowDelete = False
            grvTtat.NTSAllowInsert = False
            grvTtat.NTSAllowUpdate = False

            ' Script hooks run after the standard setup, so they can override any parameter set
            ' above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Errors are reported through GestError and then swallowed, and the form still runs
            ' the closing InitControlsBeginEndInit call.
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    '****************************************************************************************
    Public Overridable Sub InitEntity(ByRef cleAvex As CLEDBAVEX)
        ' Must be called before the form is shown, because Load and every button handler use
        ' oCleAvex without checking it for Nothing.
        oCleAvex = cleAvex
        ' Subscribes to the entity's remote events; FormClosed removes the same handler.
        AddHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    '****************************************************************
    Public Overridable Sub FRMDBTTA1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            InitControls()
            ' Clears any earlier result so that closing the form without choosing a row leaves
            ' strBarcode empty.
            oCleAvex.strBarcode = ""
            ' Reserves a TTATTZOOM table instance id for this form; FormClosing and a failed
            ' CheckSelection in Apri hand it back through ResetTblInstId.
            oCleAvex.lIITTatt = oMenu.GetTblInstId("TTATTZOOM", False)
            ' A single space is the series value used while ckSerie is checked; Apri and
            ' ckSerie_CheckedChanged keep this convention.
            edSerie.Text = " "
            edAnno.Text = Format(Now, "yyyy")
            edNumordini.Text = "0"
            edNumordfin.Text = "99999999"
            ' Defaults open every range as wide as possible, so the first search returns
            ' everything except for the year, which defaults to the current one.
            edCodcentini.Text = "0"
            edCodcentfin.Text = "9999"
            edFaseini.Text = "0"
            edFasefin.Text = "9999"
            edCodartini.Text = ""
            edCodlavoini.Text = "0"
            edCodlavofin.Text = "9999"
            edDatconsini.Text = IntSetDate("01/01/1900")
            edDatconsfin.Text = IntSetDate("31/12/2099")

            ' When exactly one work centre is allowed, both range ends are fixed to it; for
            ' example strCentriAbil "7" gives 7–7, while "7,8" leaves the 0–9999 default.
            If oCleAvex.strCentriAbil <> "" Then
                If InStr(1, oCleAvex.strCentriAbil, ",", CompareMethod.Text) <= 0 Then
                    edCodcentini.Text = Trim(oCleAvex.strCentriAbil)
                    edCodcentfin.Text = edCodcentini.Text
                End If
            End If

            ' Rules and saved default values are applied after the hard-coded defaults, so they
            ' can replace them.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
            Cursor = Cursors.Default

        Catch ex As Exception
            ' The cursor is reset on the error path as well, so a failed load does not leave the
            ' wait cursor showing.
            Cursor = Cursors.Default
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '****************************************************************
    Public Overridable Sub FRMDBTTA1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the instance id reserved on Load.
        oMenu.ResetTblInstId("TTATTZOOM", False, oCleAvex.lIITTatt)
    End Sub

    Public Overridable Sub FRMDBTTA1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Cleanup errors are ignored; for example, dsTtat is Nothing if no search ever ran,
            ' and the Dispose call then throws into the empty Catch.
            If oCleAvex IsNot Nothing Then RemoveHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity
            dcTtat.Dispose()
            dsTtat.Dispose()
        Catch
        End Try
    End Sub

    '****************************************************************
    Public Overridable Sub cmdContinue_Click(sender As System.Object, e As System.EventArgs) Handles cmdContinue.Click
        Try
            ' Continue runs the search; Enter outside the grid and cmdOk with nothing selected
            ' also end up here.
            Apri()
        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '*************************************************************************************************'
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim bTro As Boolean
        Dim aAbil() As String
        Dim i As Integer

        Try
            ' Commits the value still being edited in the focused control before the selection is
            ' read.
            ValidaLastControl()
            ' With no current row or an empty result, OK runs the search instead of returning a
            ' choice, so a single Enter can both search and show results.
            If grvTtat.NTSGetCurrentDataRow Is Nothing Then
                cmdContinue_Click(Me, Nothing)
                Exit Sub
            End If

            If dsTtat.Tables("TTATTZOOM").Rows.Count = 0 Then
                cmdContinue_Click(Me, Nothing)
                Exit Sub
            End If

            If dsTtat.Tables("TTATTZOOM").Rows.Count = 0 Then    'se non ha pigiato su apri!
                oApp.MsgBoxErr(oApp.Tr(Me, 128819246661234316, "Selezionare un attività!"))
                Exit Sub
            End If

            bTro = False
            ' strCentriAbil is a comma-separated list; each entry is compared, exactly as it
            ' stands, with the row's as_codcent taken as a string.
            aAbil = Split(oCleAvex.strCentriAbil, ",")
            For i = 0 To UBound(aAbil)
                If NTSCStr(grvTtat.NTSGetCurrentDataRow("as_codcent")) = aAbil(i) Then
                    bTro = True
                End If
            Next i

            ' The check only applies when the list is not blank; an empty strCentriAbil allows
            ' every work centre.
            If Not bTro And Trim(oCleAvex.strCentriAbil) <> "" Then
                oApp.MsgBoxErr( _
                oApp.Tr(Me, _
                128819247972796816, _
                "L'attività selezionata è stata assegnata ad un centro di lavoro non abilitato su questa postazione!"))

                Exit Sub
            End If

            ' Builds the barcode as "H", then year and series as they stand, then the order number
            ' padded to 6 digits and the order row, phase and work centre each padded to 4; for
            ' example numord 42, suriga 3, fase 10, codcent 5 give "000042000300100005" after year
            ' and series. Strings.Right keeps only the last digits, so 1234567 becomes "234567".
            oCleAvex.strBarcode = "H" & _
                                  NTSCStr(grvTtat.NTSGetCurrentDataRow("at_anno")) & _
                                  NTSCStr(grvTtat.NTSGetCurrentDataRow("at_serie")) & _
                                  Strings.Right("000000" & NTSCStr(grvTtat.NTSGetCurrentDataRow("at_numord")), 6) & _
                                  Strings.Right("0000" & NTSCStr(grvTtat.NTSGetCurrentDataRow("at_suriga")), 4) & _
                                  Strings.Right("0000" & NTSCStr(grvTtat.NTSGetCurrentDataRow("at_fase")), 4) & _
                                  Strings.Right("0000" & NTSCStr(grvTtat.NTSGetCurrentDataRow("as_codcent")), 4)
            ' Closing returns control to the caller, which reads strBarcode from the shared
            ' entity.
            Close()

        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '*************************************************************************************************'
    Public Overridable Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' An empty barcode tells the caller that nothing was chosen.
            oCleAvex.strBarcode = ""
            Close()
        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    '*************************************************************************************************'
    Public Overridable Sub ckSerie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSerie.CheckedChanged

        Try
            ' Checking the box enables the series filter with a single space and moves focus to
            ' it; unchecking it empties and disables the field, so no series filter is sent.
            If ckSerie.Checked Then
                GctlSetVisEnab(edSerie, False)
                edSerie.Text = " "
                edSerie.Focus()
            Else
                edSerie.Text = ""
                edSerie.Enabled = False
            End If

        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '*************************************************************************************************'
    Public Overridable Sub FRMDBTTA1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim oCtl As Control = Nothing
        Try
            ' F5 opens the zoom only when no modifier key is held.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If

            If e.KeyCode = Keys.Enter Then
                ' Enter confirms only when the grid has focus and holds rows; anywhere else it
                ' runs the search, and e.Handled stays unset on that path.
                If grvTtat.Focused And grvTtat.RowCount > 0 Then
                    e.Handled = True
                    cmdOk_Click(Me, Nothing)
                Else
                    cmdContinue_Click(Me, Nothing)
                End If
            End If

        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Function Apri() As Boolean
        Dim bret As Boolean
        Try

            ' Commits the value still being edited so that it takes part in the filters below.
            ValidaLastControl()

            ' Restores the series convention before the search: a single space when ckSerie is
            ' checked and the field is empty, and an empty string when it is unchecked.
            If ckSerie.Checked Then
                If edSerie.Text = "" Then
                    edSerie.Text = " "
                End If
            Else
                edSerie.Text = ""
            End If

            ' Failing validation has already shown a message, so Apri simply returns False and
            ' leaves the current grid as it is.
            If Not CheckIntervalli() Then
                bret = False
                Return bret
            End If

            If Not CheckSelection() Then
                ' When CheckSelection fails, the instance id is released and the previous results
                ' are cleared and unbound, so no stale rows stay selectable.
                oMenu.ResetTblInstId("TTATTZOOM", False, oCleAvex.lIITTatt)
                If Not dsTtat Is Nothing Then
                    dsTtat.Tables("TTATTZOOM").Clear()
                    dsTtat.Tables("TTATTZOOM").Dispose()
                End If
                dcTtat.DataSource = Nothing
                bret = False
                Return bret
            End If

            ' Passes every filter as text; the series goes through only when ckSerie is checked,
            ' and dsTtat receives the TTATTZOOM table on success.
            If Not oCleAvex.TtatApri(edCodcentini.Text, _
                                   edCodcentfin.Text, _
                                   edCodlavoini.Text, _
                                   edCodlavofin.Text, _
                                   edFaseini.Text, _
                                   edFasefin.Text, _
                                   edDatconsini.Text, _
                                   edDatconsfin.Text, _
                                   edCodartini.Text, _
                                   opTipo0.Checked, _
                                   edAnno.Text, _
                                   IIf(ckSerie.Checked, edSerie.Text, "").ToString, _
                                   edNumordini.Text, _
                                   edNumordfin.Text, _
                                   dsTtat) Then
                ' If TtatApri fails, the whole form closes and strBarcode stays empty.
                Me.Close()
                bret = False
                Return bret
            End If

            ' Binds the table to dcTtat, marks its rows unchanged with AcceptChanges and shows it
            ' in grTtat, giving focus to the grid so that Enter then confirms a row.
            dcTtat.DataSource = dsTtat.Tables("TTATTZOOM")
            dsTtat.AcceptChanges()
            grTtat.DataSource = dcTtat
            grTtat.Focus()
            bret = True

        Catch ex As Exception
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' If an exception occurs before bret is set, the function returns False.
        Return bret
    End Function

    ''' <summary>
    ''' Returns True only when every range runs from a start no greater than its end; each failed
    ''' pair shows its own message and stops at the first failure.
    ''' </summary>
    Public Overridable Function CheckIntervalli() As Boolean
        Dim iDiff As Integer
        Try
            ' Each pair is compared as integers through NTSCInt; for example Da fase 20 with a
            ' fase 10 is rejected, and equal values pass.
            If NTSCInt(edNumordini.Text) > NTSCInt(edNumordfin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819299617366217, "Il numero ordine di arrivo non può essere superiore a quello di partenza."))
                Return False
            End If
            If NTSCInt(edCodcentini.Text) > NTSCInt(edCodcentfin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819299637366345, "Il centro lavorazione di arrivo non può essere superiore a quello di partenza."))
                Return False
            End If
            If NTSCInt(edFaseini.Text) > NTSCInt(edFasefin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819299655335210, "La fase di arrivo non può essere superiore a quella di partenza."))
                Return False
            End If
            If NTSCInt(edCodlavoini.Text) > NTSCInt(edCodlavofin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819299672210318, "Il tipo lavorazione di arrivo non può essere superiore a quello di partenza."))
                Return False
            End If

            ' DateDiff counts days from the start date to the end date, so the same day gives 0
            ' and passes, and an end date one day earlier gives -1 and is rejected.
            iDiff = NTSCInt(DateDiff("d", NTSCDate(edDatconsini.Text), NTSCDate(edDatconsfin.Text)))
            If iDiff < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819299689554179, "La data consegna iniziale non può essere superiore a quella finale."))
                Return False
            End If

            Return True

        Catch ex As Exception
            ' After an exception the function ends without a Return and so gives False, which
            ' makes Apri skip the search.
            Dim sTitle As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


End Class
