' Sets up and runs a search form over budget schemes. InitControls configures the header editors,
' the read-only grid grvSchb and its columns. Load then computes the budget flag bBudg, fills the
' budget-type combo from it, and presets the company group and the exercise. The selected budget
' type decides, through CaricaFiltriPerTipo, which of the two filter panels pnNum and pnStr is
' shown, how they share the width saved in lLeft and lWith, and which lookup each editor uses. F5
' in those editors opens the article-phase or aggregation-value zoom, and each zoom needs another
' field filled first.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLD__STD

Partial Public Class FRMCXSESC
    Inherits FRM__CHIL

    ''' <summary>
    ''' Configures every editor, grid column and checkbox before the form is shown. The begin/end
    ''' init calls bracket the whole setup, and the closing call sits outside the Try, so it runs
    ''' even when a step throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            'Inizializzazione Variabili di comodo per le Ricerche e lo Zoom
            edPbt_codgrua.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231132276, "Gruppo aziende"), 175)
            cbPbt_tipork.NTSSetParam(oApp.Tr(Me, 128759950892728722, "Tipo budget"))
            edPbt_escompg.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129132921061417635, "Esercizio"), 334)
            ' The revision editor accepts whole numbers from 0 to 999 with a default of "0", while
            ' the matching grid column below allows up to 9999.
            edPbt_rev.NTSSetParam(oMenu, oApp.Tr(Me, 129132937610700210, "Revisione"), "0", 3, 0, 999)
            edPbt_codtcdc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129132942089788530, "Tipologia entità"), 329)
            edPbt_coddica.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129273767961856378, "Codice aggregazione budget"), 328, True)
            edPbt_descr.NTSSetParam(oMenu, oApp.Tr(Me, 129284942445353824, "Descrizione"), 0)
            ' This lookup table for the grid's type column holds all eleven type codes whatever
            ' bBudg is. Grid rows of any type therefore still show a description, even when the
            ' header combo filled by CaricaCombo offers fewer choices.
            Dim Dttb As New DataTable
            Dttb.Columns.Add("cod", GetType(String))
            Dttb.Columns.Add("val", GetType(String))
            Dttb.Rows.Add(New Object() {"*", "--- Tutti ---"})
            Dttb.Rows.Add(New Object() {"E", "Centri di Costo"})
            Dttb.Rows.Add(New Object() {"L", "Linee/Prodotti"})
            Dttb.Rows.Add(New Object() {"C", "Commesse"})
            Dttb.Rows.Add(New Object() {"D", "Divisioni"})
            Dttb.Rows.Add(New Object() {"S", "Stabilimenti/Filiali/Negozi"})
            Dttb.Rows.Add(New Object() {"A", "Articolo/Fase"})
            Dttb.Rows.Add(New Object() {"K", "Cliente"})
            Dttb.Rows.Add(New Object() {"X", "Gruppo"})
            Dttb.Rows.Add(New Object() {"Y", "Ditta"})
            Dttb.Rows.Add(New Object() {"Z", "Aggregazione budget"})
            Dttb.AcceptChanges()

            'Inizializzazione colonne  delle Griglie e dei Filtri
            grvSchb.NTSSetParam(oMenu, oApp.Tr(Me, 129283376152351669, "Schemi budget"))
            pbt_codgrua.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376152507982, "Gruppo aziende"), "0", 4, 0, 9999)
            ' For each row, the grid column shows the "val" text that matches the stored "cod"
            ' value.
            pbt_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129283376152664295, "Tipo budget"), Dttb, "val", "cod")
            pbt_coddica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376152820608, "Cod. Aggreg."), 0, True)
            pbt_codtcdc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376152976921, "Tipologia entità"), "0", 4, 0, 9999)
            pbt_escompg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376153133234, "Esercizio"), "0", 4, 0, 9999)
            pbt_rev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376153289547, "Revisione"), "0", 4, 0, 9999)
            pbt_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376153445860, "Descrizione"), 0, True)
            pbt_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376153602173, "Note"), 0, True)
            xx_codgrua.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380521756143, "Descr. gruppo aziende"), 0, True)
            xx_coddica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522224944, "Descr. cod. aggregazione"), 0, True)
            xx_codtcdc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522537478, "Descr. tipologia entità"), 0, True)
            xx_escompg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522850012, "Descr."), 0, True)
            'Budget****************************************************
            bu_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181218118845, "Centro"), "0", 4, 0, 9999)
            xx_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181218275094, "Descr. Centro"), 0, True)
            ' The Commessa, Stabilimento and Cliente columns take up to nine digits (0 to
            ' 999999999), unlike the four-digit centre, division and phase columns.
            bu_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181218431343, "Commessa"), "0", 9, 0, 999999999)
            xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181218587592, "Descr. Commessa"), 0, True)
            bu_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181218743841, "Linea\Prodotto"), 0, True)
            xx_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181218900090, "Descr. Linea\Prodotto"), 0, True)
            bu_coddivi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181219056339, "Divisione"), "0", 4, 0, 9999)
            xx_coddivi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181219212588, "Descr. Divisione"), 0, True)
            bu_codstab.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181219368837, "Stabilimento"), "0", 9, 0, 999999999)
            xx_codstab.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181219525086, "Descr. Stabilimento"), 0, True)
            bu_codcli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181219681335, "Cliente"), "0", 9, 0, 999999999)
            xx_codcli.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181219837584, "Descr. Cliente"), 0, True)
            bu_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181219993833, "Articolo"), 0, True)
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181220150082, "Descr. Articolo"), 0, True)
            bu_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129309181220306331, "Fase"), "0", 4, 0, 9999)
            xx_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181220462580, "Descr. Fase"), 0, True)
            bu_coddicv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181220618829, "Valore Agg. Budget"), 0, True)
            xx_coddicv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129309181220775078, "Descr. Val. Agg. Budget"), 0, True)
            edNum.NTSSetParam(oMenu, oApp.Tr(Me, 129309181225150050, "Numero"), "0")
            edStr.NTSSetParam(oMenu, oApp.Tr(Me, 129309181225306299, "Strina"), 0)
            ' The checkbox maps checked to "S" and unchecked to "N"; Load forces it unchecked and
            ' disabled when bBudg is false.
            ckRevisione.NTSSetParam(oMenu, oApp.Tr(Me, 129283376156415807, "Revisione"), "S", "N")
            ' The grid is display-only, with deleting, editing and inserting all turned off.
            grvSchb.NTSAllowDelete = False
            grvSchb.NTSAllowUpdate = False
            grvSchb.NTSAllowInsert = False
            ' The script hook runs last, after every control has been configured.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Any failure is reported through GestError; the returned text is not used.
            Dim strRit As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSESC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String = ""
        Dim Dttb As New DataTable
        Dim strRit As String
        Try
            Call InitControls()
            ' bBudg must be set before CaricaCombo, which uses it to choose which type rows to
            ' offer. It is true when the bit masked by &H100 is set in the modules value for the
            ' current company.
            bBudg = (oMenu.ModuliSupDittaDitt(DittaCorrente) And &H100) <> 0
            CaricaCombo()
            'se il modulo budget non è attivato disabilito la cella
            'revisione e la imposto ad N
            If Not bBudg Then
                ckRevisione.Enabled = False
                ckRevisione.Checked = False
            End If
            ' When oPar.bPar1 is false, all bu_ and xx_ detail columns and the ckNoCongelate
            ' checkbox are hidden. CaricaFiltriPerTipo also returns early in that case, so the
            ' filter panels are never rearranged.
            If Not oPar.bPar1 Then
                bu_codart.Visible = False
                bu_fase.Visible = False
                bu_codcli.Visible = False
                bu_codcena.Visible = False
                bu_codcfam.Visible = False
                bu_coddivi.Visible = False
                bu_codstab.Visible = False
                bu_coddicv.Visible = False
                bu_commeca.Visible = False
                xx_codart.Visible = False
                xx_fase.Visible = False
                xx_codcli.Visible = False
                xx_codcena.Visible = False
                xx_codcfam.Visible = False
                xx_coddivi.Visible = False
                xx_codstab.Visible = False
                xx_coddicv.Visible = False
                xx_commeca.Visible = False
                ckNoCongelate.Visible = False
            End If
            ' The designer position and width of pnNum are saved once here. CaricaFiltriPerTipo
            ' uses them to restore the full-width layout after type "A" has halved and shifted the
            ' panels.
            lLeft = pnNum.Left
            lWith = pnNum.Width
            'posiziono i control tipo (edstr,edNum,ddlval) nella PnlNum
            pnStr.Top = pnNum.Top
            'cerco il gruppo ditte e il tipo budget prevalente
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", Dttb, "", "", "")
            ' Rows(0) assumes the lookup returned at least one row. If it did not, the exception
            ' goes to the catch, and the exercise preset and GctlSetRoules are skipped.
            edPbt_codgrua.Text = NTSCStr(Dttb.Rows(0)("tb_azcodgrua"))
            ' The exercise field comes from a stored setting, with the current year as text
            ' supplied in two of the call's arguments.
            edPbt_escompg.Text = oMenu.GetSettingBus("BSCXBUDG", "RECENT", ".", "Esercizio", Now.Year.ToString, ".", Now.Year.ToString)
            Call GctlSetRoules()
        Catch ex As Exception
            strRit = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to F5 when the modifier is not exactly Shift, Control or Alt. It opens a zoom only
    ''' for the two editors whose lookup depends on another field.
    ''' </summary>
    Public Overridable Sub FRMCXSESC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim myPar As New CLE__PATB
        Dim strRit As String
        Try
            If e.KeyCode = Keys.F5 And e.Modifiers <> Keys.Shift And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.Alt Then
                ' For type "A", the phase zoom needs the article code from edStr, passed in
                ' myPar.strTipo. If that code is blank, an error message appears and the key is
                ' left unhandled.
                If edNum.Focused And cbPbt_tipork.SelectedValue = "A" Then
                    If edStr.Text.Trim = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309316462509672, "Prima specificare il codice Articolo"))
                        Exit Sub
                    End If
                    SetFastZoom(edNum.Text, myPar)
                    NTSZOOM.strIn = NTSCStr(edNum.Text)
                    myPar.strTipo = edStr.Text
                    NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, myPar)
                    ' The returned value is written back only when it differs from the current
                    ' text.
                    If NTSZOOM.strIn <> NTSCStr(edNum.Text) Then
                        edNum.Text = NTSZOOM.strIn
                    End If
                    ' Marking the key handled stops F5 from being processed further.
                    e.Handled = True
                ElseIf edStr.Focused And cbPbt_tipork.SelectedValue = "Z" Then
                    ' For type "Z", the aggregation-value zoom is filtered by the aggregation code
                    ' in edPbt_coddica, passed as myPar.strCodice, and it will not open while that
                    ' code is blank.
                    If edPbt_coddica.Text.Trim = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309316650792127, "Prima specificare il codice di Aggregazione Budget"))
                        Exit Sub
                    End If
                    SetFastZoom(edStr.Text, myPar)
                    myPar.strCodice = edPbt_coddica.Text
                    NTSZOOM.strIn = edStr.Text
                    NTSZOOM.ZoomStrIn("ZOOMTABDICV", DittaCorrente, myPar)
                    If NTSZOOM.strIn <> edStr.Text Then
                        edStr.Text = NTSZOOM.strIn
                    End If
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            strRit = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Rearranges the filter panels and rebinds the edNum and edStr lookups to match the selected
    ''' budget type. Returns True when it finishes, or straight away when oPar.bPar1 is false; an
    ''' exception leaves the function's default of False. "X" and "Y" hide both panels, and "*"
    ''' matches no case, so the panels keep whatever state they had before.
    ''' </summary>
    Public Overridable Function CaricaFiltriPerTipo() As Boolean
        Try
            'controllo se siamo nella budget
            If Not oPar.bPar1 Then
                CaricaFiltriPerTipo = True
                Exit Function
            End If
            ' Single-field types reset the visible panel to the saved full width, starting at
            ' lLeft, because an earlier "A" selection may have left it halved and shifted.
            Select Case cbPbt_tipork.SelectedValue
                Case "E"
                    pnStr.Visible = False
                    pnNum.Left = lLeft
                    pnNum.Width = lWith
                    pnNum.Visible = True
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183677009358, "Centro di costo"), 97)
                Case "L"
                    pnNum.Visible = False
                    pnStr.Left = lLeft
                    pnStr.Width = lWith
                    pnStr.Visible = True
                    edStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183657478233, "Linea\Prodotto"), 99, True)
                Case "C"
                    pnStr.Visible = False
                    pnNum.Left = lLeft
                    pnNum.Width = lWith
                    pnNum.Visible = True
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183645134562, "Commessa"), 10)
                Case "D"
                    pnStr.Visible = False
                    pnNum.Left = lLeft
                    pnNum.Width = lWith
                    pnNum.Visible = True
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183628415919, "Divisioni"), 335)
                Case "S"
                    pnStr.Visible = False
                    pnNum.Left = lLeft
                    pnNum.Width = lWith
                    pnNum.Visible = True
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183618884730, "Stabilimenti/Filiali/Negozi"), 315)
                ' Article/phase splits the saved width in two. With lWith = 400, pnStr sits at
                ' lLeft with width 200, and pnNum sits at lLeft + 200 with width 200.
                Case "A"
                    pnStr.Left = lLeft
                    pnStr.Width = NTSCInt(lWith / 2)
                    pnStr.Visible = True
                    pnStr.Visible = True
                    pnNum.Left = lLeft + NTSCInt(lWith / 2)
                    pnNum.Width = NTSCInt(lWith / 2)
                    pnNum.Visible = True
                    edStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309187333548456, "Articolo"), 1, True)
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309187321204785, "Fase"), 2)
                    ' Links the phase editor to the article editor through ArtiPerFase, after both
                    ' lookups are set.
                    edNum.ArtiPerFase = edStr
                Case "K"
                    pnStr.Visible = False
                    pnNum.Left = lLeft
                    pnNum.Width = lWith
                    pnNum.Visible = True
                    edNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183609978537, "Cliente"), 4)
                Case "X"
                    pnStr.Visible = False
                    pnNum.Visible = False
                Case "Y"
                    pnStr.Visible = False
                    pnNum.Visible = False
                Case "Z"
                    pnNum.Visible = False
                    pnStr.Left = lLeft
                    pnStr.Width = lWith
                    pnStr.Visible = True
                    edStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129309183548260182, "Valori aggregazione Budget"), 336, True)
            End Select
            CaricaFiltriPerTipo = True
        Catch ex As Exception
            Dim strRit As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Binds the type combo to a cod/val table. Without bBudg it offers only "*", "E", "L", "C" and
    ''' "Y"; with bBudg it offers all eleven codes, in the same order as the grid column's table.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim Dttb As New DataTable
        Dim strRet As String
        Try
            'aggiunte le condizioni di controllo
            'per il modulo X_BUDGET
            Dttb.Columns.Add("cod", GetType(String))
            Dttb.Columns.Add("val", GetType(String))
            Dttb.Rows.Add(New Object() {"*", "--- Tutti ---"})
            Dttb.Rows.Add(New Object() {"E", "Centri di Costo"})
            Dttb.Rows.Add(New Object() {"L", "Linee/Prodotti"})
            Dttb.Rows.Add(New Object() {"C", "Commesse"})
            If bBudg Then
                Dttb.Rows.Add(New Object() {"D", "Divisioni"})
            End If
            If bBudg Then
                Dttb.Rows.Add(New Object() {"S", "Stabilimenti/Filiali/Negozi"})
            End If
            If bBudg Then
                Dttb.Rows.Add(New Object() {"A", "Articolo/Fase"})
            End If
            If bBudg Then
                Dttb.Rows.Add(New Object() {"K", "Cliente"})
            End If
            If bBudg Then
                Dttb.Rows.Add(New Object() {"X", "Gruppo"})
            End If
            Dttb.Rows.Add(New Object() {"Y", "Ditta"})
            If bBudg Then
                Dttb.Rows.Add(New Object() {"Z", "Aggregazione budget"})
            End If

            Dttb.AcceptChanges()
            ' Because ValueMember is "cod", SelectedValue returns the code letter that
            ' CaricaFiltriPerTipo and the F5 handler compare against.
            cbPbt_tipork.DataSource = Dttb
            cbPbt_tipork.ValueMember = "cod"
            cbPbt_tipork.DisplayMember = "val"
        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
