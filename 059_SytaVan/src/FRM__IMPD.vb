''' <summary>
''' Lets the user pick a source company, either in the current database or in another SQL Server
''' database given by server, database, user and password, and imports its data into the destination
''' company whose code and description come from oCleCedi. Init stores the menu, the application
''' object and the parameters and builds the components; InitEntity must attach oCleCedi before the
''' Load event, because Load reads the destination from it. Radio options choose between importing
''' all data (opImporta0) and importing only the tables picked in liTabelle, with an append,
''' overwrite or replace mode. The CheckedChanged handlers enable the four checkbox options only
''' when all data come from another database. cmdOk_Click runs CheckSelection, asks for
''' confirmation, copies the picked table rows into a cloned DataTable and passes every option to
''' oCleCedi.Importa.
''' </summary>
Public Class FRM__IMPD

    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that does the lookups, checks and the import itself; assigned by InitEntity and read
    ''' by Load, the check functions and cmdOk_Click.
    ''' </summary>
    Public oCleCedi As CLE__CEDI
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Message text shared by cmdOk_Click, CheckCoddittOr and CheckSelection; each builds it just
    ''' before passing it through oApp.Tr.
    ''' </summary>
    Public strMsg As String
    ''' <summary>
    ''' Filled by CaricaCombo with the columns cod and val; it is the data source of liTabelle, so
    ''' list index N is row N, and cmdOk_Click relies on that when it copies selected rows by index.
    ''' </summary>
    Public dttTabelle As DataTable

    Public Overridable Sub InitControls()

        ' Opens the batch of control setup; the matching call with True sits after the Try block,
        ' so it still runs when a setup line throws and GestError logs the exception.
        InitControlsBeginEndInit(Me, False)

        Try

            edCoddittOr.NTSSetParam(oMenu, oApp.Tr(Me, 128345191341586147, "Cod. Ditta origine:"), 0)
            ckSvuotaPN.NTSSetParam(oMenu, oApp.Tr(Me, 128345191341898647, "Svuota archivi p.nota e altri arch. contabili"), "S", "N")
            ckDisabPS.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342054897, "Disabilita partite e scadenze su cli/forn."), "S", "N")
            ckAbilPS.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342211147, "Abilita partite e scadenze su cli/forn."), "S", "N")
            ckScollegaAG.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342367397, "Scollega da anagrafica  generale"), "S", "N")
            edDatabase.NTSSetParam(oMenu, oApp.Tr(Me, 128347701068570301, "Database"), 0)
            edPwd.NTSSetParam(oMenu, oApp.Tr(Me, 128347701068726576, "Pwd"), 0)
            edUser.NTSSetParam(oMenu, oApp.Tr(Me, 128347701068882851, "User"), 0)
            edServer.NTSSetParam(oMenu, oApp.Tr(Me, 128347701069039126, "Server"), 0)
            opAltrodb.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342679897, "Altro Database :"), "S")
            opStessodb.NTSSetParam(oMenu, oApp.Tr(Me, 128345191342836147, "Database corrente"), "S")
            liTabelle.NTSSetParam(oApp.Tr(Me, 128345191343148647, "Tabelle"))
            opSovrascrivi.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343304897, "Sovrascrivi a &parità di codice"), "S")
            opSostituisci.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343461147, "&Sostituisci completamente"), "S")
            opAccoda.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343617397, "Accoda &nuovi record"), "S")
            opImporta1.NTSSetParam(oMenu, oApp.Tr(Me, 128873965176897158, "&Alcuni dati"), "S")
            opImporta0.NTSSetParam(oMenu, oApp.Tr(Me, 128345191343773647, "&Tutti i dati"), "S")

            ' The current database is the default source, which is why Load disables the SQL
            ' Server frame and the checkboxes that only apply to another database.
            opStessodb.Checked = True
            ' MultiSimple lets each click toggle one item, so several tables can be chosen;
            ' cmdOk_Click reads them through SelectedIndices.
            liTabelle.SelectionMode = SelectionMode.MultiSimple

            edPwd.Properties.PasswordChar = "*"c
            edCoddittOr.NTSForzaVisZoom = True

            ' Runs after all defaults above are set, so anything the script changes overrides
            ' them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub InitEntity(ByRef cleCedi As CLE__CEDI)

        oCleCedi = cleCedi

        ' The handler is added on every call; calling InitEntity twice with the same entity makes
        ' GestisciEventiEntity run twice for each RemoteEvent.
        AddHandler oCleCedi.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' oApp is taken from the menu, so Init must run before anything calls oApp.Tr or
        ' GestError.
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta falls back to the application's current company; DittaCorrente is later
        ' passed to the company zoom.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""
        InitializeComponent()

        ' The designer size becomes the smallest size the window can be resized to.
        MinimumSize = Size

        Return True

    End Function


    Public Overridable Sub FRM__IMPD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim oDs As DataSet = Nothing

        Try
            ' CaricaCombo runs before InitControls, so liTabelle already has its data source when
            ' its caption and selection mode are set.
            CaricaCombo()
            InitControls()

            ' Selects all-data mode at startup; this normally fires opImporta0_CheckedChanged,
            ' which hides the table list and the mode options.
            opImporta0.Checked = True
            ' OK stays disabled until a source code is typed; the edCoddittOr handlers enable it
            ' when the text is not blank.
            cmdOk.Enabled = False
            frSqlServer.Enabled = False

            ckAbilPS.Enabled = False
            ckDisabPS.Enabled = False
            ckScollegaAG.Enabled = False
            ckSvuotaPN.Enabled = False

            ' Destination code and description are shown from oCleCedi; CheckCoddittOr compares
            ' the source code against lbCoddittDest.
            lbCoddittDest.Text = oCleCedi.strImpdCoddittDest
            lbDesdittDest.Text = oCleCedi.strImpdDescrDittDest
            oCleCedi.bImpdRefresh = False
            GctlSetRoules()
            Me.Cursor = Cursors.Default
        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRM__IMPD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            ' Only a bare F5 opens the company zoom; F5 with Ctrl, Alt or Shift is left unhandled.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then

                Zoom()

                ' Marks the key as consumed so no other handler also reacts to this F5.
                e.Handled = True

            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub CaricaCombo()

        dttTabelle = New DataTable()

        Dim oDs As DataSet = Nothing

        Try

            ' cod is the key handed to Importa through the rows copied in cmdOk_Click; val is the
            ' text the user sees in the list.
            dttTabelle.Columns.Add("cod", GetType(String))
            dttTabelle.Columns.Add("val", GetType(String))

            dttTabelle.Rows.Add(New Object() {"tabcate", "Categorie clienti/fornitori"})
            dttTabelle.Rows.Add(New Object() {"tabzone", "Zone geografiche"})
            dttTabelle.Rows.Add(New Object() {"tabgmer", "Gruppi Merceologici"})
            dttTabelle.Rows.Add(New Object() {"tabsgme", "Sottogruppi merceologici"})
            dttTabelle.Rows.Add(New Object() {"tabcscl", "Classi sconti clienti"})
            dttTabelle.Rows.Add(New Object() {"tabcpcl", "Classi provvigioni clienti"})
            dttTabelle.Rows.Add(New Object() {"tabcsar", "Classi sconti articoli"})
            dttTabelle.Rows.Add(New Object() {"tabcpar", "Classi provvigioni articoli"})
            dttTabelle.Rows.Add(New Object() {"anagraS", "Piano dei conti"})
            dttTabelle.Rows.Add(New Object() {"anagraC", "Clienti"})
            dttTabelle.Rows.Add(New Object() {"anagraF", "Fornitori"})
            dttTabelle.Rows.Add(New Object() {"tabbanc", "Banche"})
            dttTabelle.Rows.Add(New Object() {"tabcove", "Contropartite ditta"})
            dttTabelle.Rows.Add(New Object() {"tabmaga", "Magazzini/depositi/terzisti"})
            dttTabelle.Rows.Add(New Object() {"tabcage", "Agenti"})
            dttTabelle.Rows.Add(New Object() {"tabtpbf", "Tipi bolle/fatture"})
            dttTabelle.Rows.Add(New Object() {"artico", "Articoli magazzino"})

            ' The list always has 17 fixed entries; when FRIENDLY is False, 3 more are appended at
            ' indexes 17 to 19.
            If Not FRIENDLY Then
                dttTabelle.Rows.Add(New Object() {"anagca", "Piano dei conti di CA"})
                dttTabelle.Rows.Add(New Object() {"analink", "Collegamenti CG/CA"})
                dttTabelle.Rows.Add(New Object() {"budget", "Budget CA"})
            End If

            ' Rows are marked Unchanged, and ImportRow keeps that state when cmdOk_Click copies
            ' them into its table.
            dttTabelle.AcceptChanges()

            liTabelle.DataSource = dttTabelle
            liTabelle.DisplayMember = "val"
            liTabelle.ValueMember = "cod"


        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim dtt As New DataTable
        Dim i As Integer
        Dim strRet As String

        Try

            ' Cleared before validation, so a run that stops at CheckSelection or at the
            ' confirmation leaves it empty.
            oCleCedi.strImpdDesogglog = ""

            If Not CheckSelection() Then Exit Sub

            ' Only all-data mode asks for confirmation; the message names the destination company
            ' whose data are lost, and answering No aborts without calling Importa.
            If opImporta0.Checked = True Then

                strMsg = "Attenzione!" + sNL _
                       + "Tutti i dati della ditta '" + CType(lbCoddittDest.Text, String) + "'" + sNL _
                       + "dell'azienda di destinazione '" + CType(oCleCedi.strImpdCoddittDest, String) + "'" + sNL _
                       + "andranno persi." + sNL _
                       + "Continuare?"
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128345812743546836, strMsg)) = DialogResult.No Then Exit Sub

            End If

            ' Clone copies only the columns; the loop then adds one row per selected index.
            ' Example: picking list items 0 and 8 gives a table with the rows tabcate and anagraS.
            ' In all-data mode, opImporta_CheckedChanged clears the selection when it hides a
            ' visible list, so no rows are copied then.
            dtt = dttTabelle.Clone

            For i = 0 To liTabelle.SelectedIndices.Count - 1

                dtt.ImportRow(dttTabelle.Rows(liTabelle.SelectedIndices(i)))

            Next

            ' Arguments are positional, so their order must match the signature of
            ' oCleCedi.Importa; on a True result focus moves to the cancel button.
            If oCleCedi.Importa(opImporta0.Checked, _
                                opImporta1.Checked, _
                                CType(lbCoddittDest.Text, String), _
                                opAltrodb.Checked, _
                                CType(edCoddittOr.Text, String), _
                                ckScollegaAG.Checked, _
                                ckAbilPS.Checked, _
                                ckDisabPS.Checked, _
                                ckSvuotaPN.Checked, _
                                opSostituisci.Checked, _
                                opSovrascrivi.Checked, _
                                opAccoda.Checked, _
                                opStessodb.Checked, _
                                CType(lbDesdittDest.Text, String), _
                                CType(lbDesdittOr.Text, String), _
                                dtt, _
                                edServer.Text, _
                                edDatabase.Text, _
                                edUser.Text, _
                                edPwd.Text) Then

                cmdAnnulla.Focus()
                If opImporta1.Checked Then liTabelle.SelectedItem = 0

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub Zoom()

        Dim oParam As New CLE__CLDP

        Try

            ' The zoom only lists companies reachable from the current connection, so with another
            ' database as source it is refused and the code must be typed.
            If opAltrodb.Checked = True Then

                oApp.MsgBoxInfo(oApp.Tr(Me, 128344926232523647, "Attenzione!" + sNL + "Non è abilitato lo zoom su ditte di altro database!"))
                Exit Sub

            End If

            ' Fixed lookup parameters for the company zoom; after RunZoomNet returns, the picked
            ' code is read back from oParam.Ditta.
            oParam.strNomProg = "BN__ANAZ"
            oParam.dPar1 = 0
            oParam.dPar2 = 0
            oParam.dPar3 = 0
            oParam.dPar4 = 0
            oParam.dPar5 = 0
            oParam.strPar1 = "0"

            oMenu.RunZoomNet("SytaVan", "FRM__HLDI", "", "BN__HLDI", "Zoom ditte", DittaCorrente, oParam)

            edCoddittOr.Text = oParam.Ditta

            oParam = Nothing

            ' The early exit above means opAltrodb is unchecked here, so the picked code is
            ' checked against the destination and its description is filled in.
            If Not opAltrodb.Checked Then
                CheckCoddittOr()
            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Try

            Me.Close()

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click

        Dim i As Integer

        Try


            ' Selects every item one by one, since MultiSimple mode has no single select-all call.
            For i = 0 To liTabelle.ItemCount - 1

                liTabelle.SetSelected(i, True)

            Next

            liTabelle.SelectedIndex = 0

            ' Focus jumps to OK only when a source code exists, because OK is disabled while the
            ' code is blank.
            If Trim(edCoddittOr.Text) <> "" Then

                cmdOk.Focus()

            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdDesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesAll.Click

        Dim i As Integer

        Try

            ' Deselects every item; cmdOk_Click then copies no rows unless the user picks some
            ' again.
            For i = 0 To liTabelle.ItemCount - 1

                liTabelle.SetSelected(i, False)

            Next

            If Trim(edCoddittOr.Text) <> "" Then

                cmdOk.Focus()

            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub opAltrodb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAltrodb.CheckedChanged

        Try

            ' Runs on every CheckedChanged of opAltrodb, whether it becomes checked or unchecked,
            ' and always enables the SQL Server frame; opStessodb_CheckedChanged is what disables
            ' it.
            frSqlServer.Enabled = True

            ' The four checkboxes apply only to an all-data import from another database; in table
            ' mode they are cleared as well as disabled, so no hidden flag reaches Importa.
            If opImporta0.Checked Then
                If ckAbilPS.Enabled = False Then
                    ckAbilPS.Enabled = True
                End If
                If ckDisabPS.Enabled = False Then
                    ckDisabPS.Enabled = True
                End If
                If ckScollegaAG.Enabled = False Then
                    ckScollegaAG.Enabled = True
                End If
                If ckSvuotaPN.Enabled = False Then
                    ckSvuotaPN.Enabled = True
                End If
            Else
                ckAbilPS.Checked = False
                ckAbilPS.Enabled = False
                ckDisabPS.Checked = False
                ckDisabPS.Enabled = False
                ckScollegaAG.Checked = False
                ckScollegaAG.Enabled = False
                ckSvuotaPN.Checked = False
                ckSvuotaPN.Enabled = False
            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub opImporta0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opImporta0.CheckedChanged

        Try
            ' Both import-mode radio buttons share one routine, which reads their Checked state
            ' rather than the sender.
            opImporta_CheckedChanged()
        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub opImporta1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opImporta1.CheckedChanged

        Try
            opImporta_CheckedChanged()
        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub opStessodb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opStessodb.CheckedChanged

        Try

            ' Blanks the connection fields because CheckSelection rejects a non-empty server, user
            ' or database when the source is the current database. The handler does not test
            ' Checked, so it runs on every CheckedChanged of opStessodb.
            edServer.Text = ""
            edUser.Text = ""
            edPwd.Text = ""
            edDatabase.Text = ""
            frSqlServer.Enabled = False

            ' The checkbox options have no meaning for a current-database source, so they are
            ' cleared and disabled together with the frame.
            ckAbilPS.Checked = False
            ckAbilPS.Enabled = False
            ckDisabPS.Checked = False
            ckDisabPS.Enabled = False
            ckScollegaAG.Checked = False
            ckScollegaAG.Enabled = False
            ckSvuotaPN.Checked = False
            ckSvuotaPN.Enabled = False

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edCoddittOr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCoddittOr.LostFocus

        Try

            ' With a current-database source the code is looked up as soon as the field loses
            ' focus; with another database the lookup waits for CheckSelection, which first tests
            ' the connection.
            If Not opAltrodb.Checked Then
                ' On a failed check the code has already been cleared, and OK keeps its previous
                ' enabled state.
                If Not CheckCoddittOr() Then Exit Sub
            End If

            ' OK is enabled exactly when the trimmed code is not blank; Modified and Validated
            ' below apply the same rule.
            If Trim(edCoddittOr.Text) = "" Then
                cmdOk.Enabled = False
            Else
                cmdOk.Enabled = True

            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edCoddittOr_Modified(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCoddittOr.Modified

        Try
            If Trim(edCoddittOr.Text) = "" Then
                cmdOk.Enabled = False
            Else
                cmdOk.Enabled = True

            End If
        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edCoddittOr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCoddittOr.Validated
        Try
            If Trim(edCoddittOr.Text) = "" Then
                cmdOk.Enabled = False
            Else
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opImporta_CheckedChanged()

        Dim intCont As Integer

        Try

            ' All-data mode hides the table list, the select buttons and the mode options, since
            ' Importa then imports everything and ignores the chosen tables.
            If opImporta0.Checked Then

                ' The selection is cleared only while the list is still visible, that is, when
                ' coming from table mode.
                If liTabelle.Visible Then

                    For intCont = 0 To liTabelle.ItemCount - 1

                        liTabelle.SetSelected(intCont, False)

                    Next
                    liTabelle.SelectedItem = 0

                End If
                Me.liTabelle.Visible = False
                opAccoda.Visible = False
                opSovrascrivi.Visible = False
                opSostituisci.Visible = False
                cmdSelAll.Visible = False
                cmdDesAll.Visible = False
                frOperazione.Visible = False

                ' Example: with another database as source, switching to all data re-enables the
                ' four checkboxes; switching back to table mode clears and disables them.
                If opAltrodb.Checked Then
                    If ckScollegaAG.Enabled = False Then ckScollegaAG.Enabled = True
                    If ckAbilPS.Enabled = False Then ckAbilPS.Enabled = True
                    If ckDisabPS.Enabled = False Then ckDisabPS.Enabled = True
                    If ckSvuotaPN.Enabled = False Then ckSvuotaPN.Enabled = True
                End If

            Else

                Me.liTabelle.Visible = True
                opAccoda.Visible = True
                opSovrascrivi.Visible = True
                opSostituisci.Visible = True
                cmdSelAll.Visible = True
                cmdDesAll.Visible = True
                frOperazione.Visible = True
                ' Table mode always restarts from append mode, whatever mode was chosen before.
                opAccoda.Checked = True
                ckScollegaAG.Checked = False
                ckScollegaAG.Enabled = False
                ckAbilPS.Checked = False
                ckAbilPS.Enabled = False
                ckDisabPS.Checked = False
                ckDisabPS.Enabled = False
                ckSvuotaPN.Checked = False
                ckSvuotaPN.Enabled = False

            End If

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True for an empty code (description cleared) or for a code found by
    ''' oCleCedi.CheckCoddittOr, with its description taken from tb_azrags1 of the first TABANAZ
    ''' row; it returns False, and clears the field, when the code equals the destination code or is
    ''' not found. An exception also returns False, because bRet is set to True only at the end.
    ''' </summary>
    Public Overridable Function CheckCoddittOr() As Boolean

        Dim bRet As Boolean
        Dim oDs As DataSet = Nothing

        Try

            bRet = False

            ' Trimming writes back to the field, so " ABC " is compared and looked up as "ABC".
            edCoddittOr.Text = Trim(edCoddittOr.Text)

            If edCoddittOr.Text <> "" Then

                ' A company cannot be imported into itself; the field is cleared so the user has
                ' to pick again.
                If edCoddittOr.Text = lbCoddittDest.Text Then

                    edCoddittOr.Text = ""
                    lbDesdittOr.Text = ""
                    strMsg = "La ditta di origine è la stessa di quella di destinazione." + sNL + "Ripetere la selezione."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128345711723120700, strMsg))
                    GoTo Uscita

                End If

            End If

            If edCoddittOr.Text <> "" Then

                oCleCedi.CheckCoddittOr(edCoddittOr.Text, oDs)

                ' An empty TABANAZ table in the returned DataSet means the code does not exist.
                If oDs.Tables("TABANAZ").Rows.Count = 0 Then

                    edCoddittOr.Text = ""
                    lbDesdittOr.Text = ""
                    oApp.MsgBoxErr(oApp.Tr(Me, 128345711843399500, "Ditta di origine inesistente."))
                    edCoddittOr.Focus()
                    GoTo Uscita

                End If

                lbDesdittOr.Text = NTSCStr(oDs.Tables("TABANAZ").Rows(0).Item("tb_azrags1"))

            Else

                lbDesdittOr.Text = ""

            End If

            bRet = True

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

Uscita:

        Return bRet

    End Function

    ''' <summary>
    ''' Same checks as CheckCoddittOr, but the lookup uses the typed connection fields and the code
    ''' is not compared with the destination code.
    ''' </summary>
    Public Overridable Function CheckCoddittOrAltroDb() As Boolean

        Dim bRet As Boolean
        Dim oDs As DataSet = Nothing

        Try

            bRet = False

            edCoddittOr.Text = Trim(edCoddittOr.Text)

            If edCoddittOr.Text <> "" Then

                oCleCedi.CheckCoddittOrAltroDb(edCoddittOr.Text, _
                                               edServer.Text, _
                                               edDatabase.Text, _
                                               edUser.Text, _
                                               edPwd.Text, _
                                               oDs)

                If oDs.Tables("TABANAZ").Rows.Count = 0 Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 128347689490964876, "Ditta di origine inesistente."))
                    edCoddittOr.Text = ""
                    lbDesdittOr.Text = ""
                    edCoddittOr.Focus()
                    GoTo Uscita

                End If

                lbDesdittOr.Text = NTSCStr(oDs.Tables("TABANAZ").Rows(0).Item("tb_azrags1"))

            Else

                lbDesdittOr.Text = ""

            End If

            bRet = True

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

Uscita:

        Return bRet

    End Function

    ''' <summary>
    ''' Returns True only when the count in column Totale of the first AZIENDE row is not zero; when
    ''' an exception is logged, the function returns its default value False.
    ''' </summary>
    Public Overridable Function CheckDatabase(ByVal strName As String) As Boolean

        Dim oDs As DataSet = Nothing

        Try

            oCleCedi.CheckDatabase(strName, oDs)

            If NTSCInt(oDs.Tables("AZIENDE").Rows(0).Item("Totale")) = 0 Then

                CheckDatabase = False
                Exit Function

            End If

            CheckDatabase = True

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Checks run in a fixed order and the first failure shows its message, sets focus where one
    ''' applies, and returns False: code present; for another database, server, user and database
    ''' name present (the password may be blank) and a working connection; for the current database,
    ''' those fields blank; then the code lookup; then the warning for another database; then the
    ''' checkbox pair.
    ''' </summary>
    Public Overridable Function CheckSelection() As Boolean

        Dim bRet As Boolean

        Try

            bRet = False

            If Trim(edCoddittOr.Text) = "" Then

                oApp.MsgBoxErr(oApp.Tr(Me, 128345729038752036, "Indicare la ditta di origine."))
                edCoddittOr.Focus()
                GoTo Uscita

            End If

            If opAltrodb.Checked Then

                If Trim(edServer.Text) = "" Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 128345729181559966, "Indicare il server di Sql Server."))
                    edServer.Focus()
                    GoTo Uscita

                ElseIf Trim(edUser.Text) = "" Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 128347677983933626, "Indicare l'user di accesso di Sql Server."))
                    edUser.Focus()
                    GoTo Uscita

                ElseIf Trim(edDatabase.Text) = "" Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 128347678060652376, "Indicare il nome del database di origine."))
                    edDatabase.Focus()
                    GoTo Uscita

                ElseIf Not oCleCedi.CheckConnectionAltroDB(edServer.Text, _
                                                           edDatabase.Text, _
                                                           edUser.Text, _
                                                           edPwd.Text) Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 128351761709580096, "Connessione ad altro database non riuscita"))
                    GoTo Uscita

                End If

            ElseIf Trim(edServer.Text) <> "" Or _
                   Trim(edUser.Text) <> "" Or _
                   Trim(edDatabase.Text) <> "" Then

                oApp.MsgBoxErr(oApp.Tr(Me, 128345730758853241, "Non indicare il server, user, password, database di origine, a meno che non si richieda una origine 'altro database'."))
                edServer.Focus()
                GoTo Uscita

            End If

            If Not opAltrodb.Checked Then

                If Not CheckCoddittOr() Then GoTo Uscita

            Else

                If Not CheckCoddittOrAltroDb() Then GoTo Uscita

            End If

            ' The user must confirm that the shared tables and the charts of accounts of the two
            ' databases match; answering No cancels the import.
            If opAltrodb.Checked Then

                strMsg = "Attenzione!" + sNL _
                       + "Selezionando un altro Database come contenitore della ditta di partenza, " + sNL _
                       + "è necessario verificare prima che le tabelle comuni dei due Database siano le stesse" + sNL _
                       + "(idem per il Piano dei Conti delle due ditte)." + sNL _
                       + "In caso contrario potranno verificarsi degli errori in fase di importazione dati." + sNL _
                       + "Proseguire ugualmente?"

                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128345733148489039, strMsg)) = DialogResult.No Then GoTo Uscita

            End If

            ' Enabling and disabling the same option at once is contradictory, so at most one of
            ' the two may be checked.
            If ckAbilPS.Checked And ckDisabPS.Checked Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128345732056628015, "Attenzione!!! Scelta incoerente su abilitazione/disabilitazione partite/scadenze ! Solo uno dei due flag può essere attivato! "))
                GoTo Uscita
            End If

            bRet = True

        Catch ex As Exception

            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

' Every failed check jumps here with bRet still False; only a run through all checks reaches the
' True assignment.
Uscita:

        Return bRet

    End Function

End Class
