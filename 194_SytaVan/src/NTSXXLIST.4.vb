' Code-behind for a price-list grid control: the filter controls (list type, currency, validity
' date, promotions) feed CostruisciFiltro and the reload calls, and the grid's save, restore and
' delete commands go through oCleList. Each filter event ends in the same three-way reload chosen
' by oCleList.strChildParent: ApriListini for BN__CLIE (needs lConto), ApriListini for the
' article-type parents (needs strCodart), and ApriListiniConfiguratore for BNCPIMCO (needs
' strCodcas). Changing the list type first calls Salva, so a pending grid row is committed before
' the columns are rearranged and the data is reloaded.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLN__CFG

Partial Public Class NTSXXLIST
    Inherits NTSUserControl

    'Oggetti globali x la gestione del singolo record


    Public Overridable Sub CostruisciFiltro(ByRef strFiltro As String)

        ' Appends conditions to strFiltro by reference, starting without a leading AND, so the
        ' caller passes an empty string or one that ends where a new condition can follow.
        ' Example: type "C", other currency with code 3, all dates, promo off gives " lc_codcas =
        ' <quoted cas> AND lc_tipo = 'J' AND lc_codvalu = 3 AND lc_codtpro = 0 ". If an exception
        ' occurs, it is logged and strFiltro keeps whatever was appended before it.
        Try
            Dim bValutaAttiva As Boolean = Not opValAltro.Checked
            ' Euro selected forces 0. Otherwise the typed currency code is used, so an empty or
            ' zero code also gives 0.
            Dim nValuta As Integer = CLN__STD.NTSCInt(IIf(opValEur.Checked, 0, CLN__STD.NTSCInt(edCodvalu.Text)))
            Dim bPromo As Boolean = ckPromo.Checked
            Dim bTutti As Boolean = opValTutti.Checked
            Dim strdtVal As String = edDtval.Text

            strFiltro += " lc_codcas = " & CLN__STD.CStrSQL(strCodcas)
            ' The combo value "C" maps to stored type 'J', and every other value maps to 'K'.
            ' BNCPIMCO applies the same mapping when it sets strTipork.
            Select Case cbTipolistino.SelectedValue
                Case "C"
                    strFiltro += " AND lc_tipo = 'J'"
                Case Else
                    strFiltro += " AND lc_tipo = 'K'"
            End Select
            If Not bValutaAttiva Then
                ' With the other-currency option and code 0, every non-zero currency matches. With
                ' the option off, only currency 0 matches.
                If nValuta = 0 Then
                    strFiltro += " AND lc_codvalu <> 0"
                Else
                    strFiltro += " AND lc_codvalu = " & nValuta.ToString
                End If
            Else
                strFiltro += " AND lc_codvalu = 0"
            End If
            ' Rows are kept only when the entered date lies between lc_datagg and lc_datscad, both
            ' ends included.
            If Not bTutti Then
                strFiltro += " AND lc_datagg <= " & CDataSQL(strdtVal) & " AND lc_datscad >= " & CDataSQL(strdtVal)
            End If
            If bPromo Then
                strFiltro += " AND lc_codtpro > 0 "
            Else
                strFiltro += " AND lc_codtpro = 0 "
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' When the combo differs from strTipork (or is empty), assigning SelectedValue raises
    ''' SelectedIndexChanged. When it already matches, the handler is called directly, so the column
    ''' layout is always applied. Returns True; on an exception the function ends without a Return
    ''' and yields False.
    ''' </summary>
    Public Overridable Function ImpostaColonneGriglia() As Boolean

        Try
            If oCleList.strTipork <> cbTipolistino.SelectedValue Or cbTipolistino.SelectedValue Is Nothing Then
                cbTipolistino.SelectedValue = oCleList.strTipork
            Else
                Me.cbTipolistino_SelectedIndexChanged(cbTipolistino, Nothing)
            End If
            Return True
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' Always True, so the guards in the toolbar handlers never exit early.
    ''' </summary>
    Public ReadOnly Property NTSVisibleToUser() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Adds an empty row to the grid; the toolbar's Nuovo handler does the same and also focuses
    ''' the grid.
    ''' </summary>
    Public Overridable Sub Nuovo()
        Try
            grvList.NTSNuovo("")
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The parent first validates the control being edited, so its value reaches the row before the
    ''' grid row is committed. Yes saves through oCleList, No reloads the current row via
    ''' Ripristina, and Cancel returns False. Abort falls through to the common ending and returns
    ''' True. The Finally block restores the cursor on every exit, including the early Return False
    ''' paths.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            oParent.ValidaLastControl()

            'Salvo il record corrente nella griglia
            'Cambiamento dell'opzione ritorno dopo salva = false
            Dim intRetSave As DialogResult = grvList.NTSSalvaRigaCorrente(dcList, oCleList.RecordIsChanged, False)
            Select Case intRetSave
                Case DialogResult.Yes
                    'ok continua
                    If oParent.GctlControllaOutNotEqual Then
                        Me.Cursor = Cursors.WaitCursor
                        If Not oCleList.Salva(False) Then Return False

                        If opValDay.Checked = True Then
                            'Elimino le righe valide nei giorni precedenti a quello indicato
                            'rimangono comunque i listini validi alla data immessa
                            Dim dr As DataRow
                            ' Selects rows NOT valid on the entered date. Using "< date + 1 day"
                            ' counts a start date that falls anywhere within the entered day; for
                            ' example, with date 10, a start of 10 at noon is kept.
                            Dim arrDrToDelete As System.Data.DataRow() = dsList.Tables("LISTINI").Select("NOT (lc_datagg < " & CDataSQL(NTSCDate(edDtval.Text).AddDays(1)) & " AND lc_datscad >= " & CDataSQL(NTSCDate(edDtval.Text)) & ")")
                            For Each dr In arrDrToDelete
                                dr.Delete()
                            Next
                            ' AcceptChanges removes the deleted rows from the local table only,
                            ' since oCleList.Salva has already run. The grid then shows just the
                            ' rows valid on that date without deleting them from storage.
                            dsList.Tables("LISTINI").AcceptChanges()
                        End If

                    Else
                        Return False
                    End If

                Case DialogResult.No
                    oCleList.Ripristina(dcList.Position, dcList.Filter)
                Case DialogResult.Cancel
                    Return False
                Case DialogResult.Abort
            End Select


            ' The same eight filter controls are passed to GctlSetVisEnab with False after a save,
            ' after Cancella and after the toolbar restore.
            oParent.GctlSetVisEnab(Me.opValTutti, False)
            oParent.GctlSetVisEnab(Me.opValDay, False)
            oParent.GctlSetVisEnab(Me.edDtval, False)
            oParent.GctlSetVisEnab(Me.ckPromo, False)
            oParent.GctlSetVisEnab(Me.cbTipolistino, False)
            oParent.GctlSetVisEnab(Me.opValEur, False)
            oParent.GctlSetVisEnab(Me.opValAltro, False)
            oParent.GctlSetVisEnab(Me.edCodvalu, False)
            Return True

        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Exits quietly when the grid declines the deletion. Otherwise Salva(True) on oCleList
    ''' performs the delete, and its result is not checked here.
    ''' </summary>
    Public Overridable Sub Cancella()

        Try
            'Cancello l'eventuale record filtrato
            If Not grvList.NTSDeleteRigaCorrente(dcList, False, Nothing) Then Return

            'Salvo per cancellare
            oCleList.Salva(True)

            oParent.GctlSetVisEnab(Me.opValTutti, False)
            oParent.GctlSetVisEnab(Me.opValDay, False)
            oParent.GctlSetVisEnab(Me.edDtval, False)
            oParent.GctlSetVisEnab(Me.ckPromo, False)
            oParent.GctlSetVisEnab(Me.cbTipolistino, False)
            oParent.GctlSetVisEnab(Me.opValEur, False)
            oParent.GctlSetVisEnab(Me.opValAltro, False)
            oParent.GctlSetVisEnab(Me.edCodvalu, False)
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in three steps: the grid's Before check, then oCleList reloads the row at the current
    ''' position and filter, then the grid's After step. Unlike the toolbar version, this passes
    ''' False to the Before check and does not refocus the grid or touch the filter controls.
    ''' </summary>
    Public Overridable Sub Ripristina()
        Try
            If grvList.NTSRipristinaRigaCorrenteBefore(dcList, False) Then
                oCleList.Ripristina(dcList.Position, dcList.Filter)
                grvList.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' cmdSconto is hidden first, and the per-parent cases below show it again only where it
    ''' applies. Salva runs before the layout change so an edited row is not lost when the grid is
    ''' reloaded. For BN__CLIE the type combo is hidden and the grid is reloaded only when a
    ''' customer account (lConto) is set.
    ''' </summary>
    Public Overridable Sub cbTipolistino_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipolistino.SelectedIndexChanged
        Try
            cmdSconto.Visible = False
            If oCleList Is Nothing Then Exit Sub
            Salva()

            Select Case oCleList.strChildParent
            Case "BN__CLIE"
                oParent.GctlSetVisEnab(lc_codart, True)
                oParent.GctlSetVisEnab(xx_codart, True)
                lc_conto.Visible = False
                xx_conto.Visible = False
                ' With FRIENDLY set, the destination columns stay hidden in every parent mode that
                ' would otherwise show them.
                If FRIENDLY Then
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                Else
                    oParent.GctlSetVisEnab(lc_coddest, True)
                    oParent.GctlSetVisEnab(xx_coddest, True)
                End If
                lc_listino.Visible = False
                lbtipolist.Visible = False
                cbTipolistino.Visible = False
                oParent.GctlSetVisEnab(cmdSconto, True)

                If oCleList.lConto <> 0 Then ApriListini()

            ' For article parents, "C" and "F" show account columns and " " shows the list-number
            ' column. strTipork receives the raw combo value before reloading, so no reload
            ' happens without an article code.
            Case "BNMGARTI", "BNMGARTV", "BNTCARTV"
                Select Case cbTipolistino.SelectedValue
                Case "C", "F"
                    lc_codart.Visible = False
                    xx_codart.Visible = False
                    oParent.GctlSetVisEnab(lc_conto, True)
                    oParent.GctlSetVisEnab(xx_conto, True)
                    If FRIENDLY Then
                        lc_coddest.Visible = False
                        xx_coddest.Visible = False
                    Else
                        oParent.GctlSetVisEnab(lc_coddest, True)
                        oParent.GctlSetVisEnab(xx_coddest, True)
                    End If
                    lc_listino.Visible = False
                    xx_listino.Visible = False
                    oParent.GctlSetVisEnab(cmdSconto, True)
                Case " "
                    lc_codart.Visible = False
                    xx_codart.Visible = False
                    lc_conto.Visible = False
                    xx_conto.Visible = False
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                    oParent.GctlSetVisEnab(lc_listino, True)
                    oParent.GctlSetVisEnab(xx_listino, True)
                End Select
                If oCleList.strCodart <> "" Then
                    'devo sbiancare la griglia
                    oCleList.strTipork = cbTipolistino.SelectedValue
                    ApriListini()

                End If

            ' These parents always show account, destination and list-number columns together and
            ' hide the type selector, so the combo value plays no part in the layout.
            Case "BNMGHLAR", "BNVEBOLX"
                oParent.GctlSetVisEnab(lc_conto, True)
                oParent.GctlSetVisEnab(xx_conto, True)
                If FRIENDLY Then
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                Else
                    oParent.GctlSetVisEnab(lc_coddest, True)
                    oParent.GctlSetVisEnab(xx_coddest, True)
                End If
                oParent.GctlSetVisEnab(lc_listino, True)
                oParent.GctlSetVisEnab(xx_listino, True)

                lc_codart.Visible = False
                xx_codart.Visible = False
                lbtipolist.Visible = False
                cbTipolistino.Visible = False
            ' BNCPIMCO converts "C" to 'J' and any other value to 'K' before reloading, matching
            ' the lc_tipo values built in CostruisciFiltro.
            Case "BNCPIMCO"
                Select Case cbTipolistino.SelectedValue
                Case "C", "F"
                    lc_codart.Visible = False
                    xx_codart.Visible = False
                    oParent.GctlSetVisEnab(lc_conto, True)
                    oParent.GctlSetVisEnab(xx_conto, True)
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                    lc_listino.Visible = False
                    xx_listino.Visible = False
                Case " "
                    lc_codart.Visible = False
                    xx_codart.Visible = False
                    lc_conto.Visible = False
                    xx_conto.Visible = False
                    lc_coddest.Visible = False
                    xx_coddest.Visible = False
                    oParent.GctlSetVisEnab(lc_listino, True)
                    oParent.GctlSetVisEnab(xx_listino, True)
                End Select
                If strCodcas <> "" Then
                    'devo sbiancare la griglia
                    oCleList.strTipork = NTSCStr(IIf(cbTipolistino.SelectedValue = "C", "J", "K"))
                    ApriListiniConfiguratore()

                End If
            End Select
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' At most one reload runs, because the three conditions require different strChildParent
    ''' values. An empty parent reloads nothing.
    ''' </summary>
    Public Overridable Sub ckPromo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckPromo.CheckedChanged
        Try
            If oCleList Is Nothing Then Exit Sub

            If oCleList.strChildParent = "BN__CLIE" And oCleList.lConto <> 0 Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent <> "" And oCleList.strChildParent <> "BN__CLIE" And oCleList.strChildParent <> "BNCPIMCO" And oCleList.strCodart <> "" Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent = "BNCPIMCO" And strCodcas <> "" Then
                ApriListiniConfiguratore()
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Both branches leave edDtval unable to take input through this handler; the reload then
    ''' follows the same three-way rule as the other filters.
    ''' </summary>
    Public Overridable Sub opValDay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opValDay.CheckedChanged
        Try
            If opValDay.Checked Then
                oParent.GctlSetVisEnab(Me.edDtval, False)
            Else
                edDtval.Enabled = False
            End If

            If oCleList Is Nothing Then Exit Sub

            If oCleList.strChildParent = "BN__CLIE" And oCleList.lConto <> 0 Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent <> "" And oCleList.strChildParent <> "BN__CLIE" And oCleList.strChildParent <> "BNCPIMCO" And oCleList.strCodart <> "" Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent = "BNCPIMCO" And strCodcas <> "" Then
                ApriListiniConfiguratore()
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the price column between FormatPrzUnVal and FormatPrzUn. It also stores
    ''' ValutaAttiva as "-1" when the other-currency option is checked and "0" when it is not,
    ''' before any reload.
    ''' </summary>
    Public Overridable Sub opValAltro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opValAltro.CheckedChanged
        Try
            If opValAltro.Checked Then
                oParent.GctlSetVisEnab(Me.edCodvalu, False)
                oParent.GctlSetVisEnab(Me.lc_codvalu, True)
                oParent.GctlSetVisEnab(Me.xx_codvalu, True)
                Call lc_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056738303024, "Prezzo"), oApp.FormatPrzUnVal, 15)
                oMenu.SaveSettingBus("BSXXLIST", "RECENT", ".", "ValutaAttiva", "-1", ".", "SS.", "SS.", "NNN")
            Else
                edCodvalu.Enabled = False
                lc_codvalu.Visible = False
                xx_codvalu.Visible = False
                Call lc_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056820491576, "Prezzo"), oApp.FormatPrzUn, 15)
                oMenu.SaveSettingBus("BSXXLIST", "RECENT", ".", "ValutaAttiva", "0", ".", "SS.", "SS.", "NNN")

            End If


            If oCleList Is Nothing Then Exit Sub

            If oCleList.strChildParent = "BN__CLIE" And oCleList.lConto <> 0 Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent <> "" And oCleList.strChildParent <> "BN__CLIE" And oCleList.strChildParent <> "BNCPIMCO" And oCleList.strCodart <> "" Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If
            If oCleList.strChildParent = "BNCPIMCO" And strCodcas <> "" Then
                ApriListiniConfiguratore()
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Comparing against OldEditValue skips the reload when focus leaves the field without a
    ''' change.
    ''' </summary>
    Public Overridable Sub edDtval_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDtval.Validated
        Try
            If edDtval.Text = edDtval.OldEditValue.ToString() Then Exit Sub
            If oCleList Is Nothing Then Exit Sub

            If oCleList.strChildParent = "BN__CLIE" And oCleList.lConto <> 0 Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If

            If oCleList.strChildParent <> "" And oCleList.strChildParent <> "BN__CLIE" And oCleList.strChildParent <> "BNCPIMCO" And oCleList.strCodart <> "" Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If

            If oCleList.strChildParent = "BNCPIMCO" And strCodcas <> "" Then
                ApriListiniConfiguratore()
            End If
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' oCleList validates the typed code and fills strDesvalu. On failure the code is reset to "0",
    ''' the label is cleared, and the handler exits without reloading or saving the setting.
    ''' </summary>
    Public Overridable Sub edCodvalu_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodvalu.Validated
        Dim strDesvalu As String = ""
        Try
            If edCodvalu.Text = edCodvalu.OldEditValue.ToString() Then Exit Sub
            If oCleList Is Nothing Then Exit Sub

            If Not oCleList.edCodvalu_Validated(CLN__STD.NTSCInt(edCodvalu.Text), strDesvalu) Then
                edCodvalu.Text = "0"
                lbCodvalu.Text = ""
                Exit Sub
            Else
                lbCodvalu.Text = strDesvalu
            End If

            If oCleList.strChildParent = "BN__CLIE" And oCleList.lConto <> 0 Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If

            If oCleList.strChildParent <> "" And oCleList.strChildParent <> "BN__CLIE" And oCleList.strChildParent <> "BNCPIMCO" And oCleList.strCodart <> "" Then
                'Ricarico i dati nella griglia
                ApriListini()
            End If

            If oCleList.strChildParent = "BNCPIMCO" And strCodcas <> "" Then
                ApriListiniConfiguratore()
            End If
            ' CodiceValutaAttiva is stored only after a successful validation and reload.
            oMenu.SaveSettingBus("BSXXLIST", "RECENT", ".", "CodiceValutaAttiva", edCodvalu.Text, ".", "SS.", "SS.", "NNN")
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


#Region " Gestione degli eventi della toolbar "
    ' Cntrl-N Inserimento
    Public Overridable Sub tlbListNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListNuovo.ItemClick
        ' Adds a new grid row and moves focus to the grid so typing can start at once.
        Try
            If Not NTSVisibleToUser() Then Exit Sub

            grvList.NTSNuovo("")
            grvList.Focus()
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ' Cntrl-S Salva
    Public Overridable Sub tlbListSalva_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListSalva.ItemClick
        ' Delegates to Salva; its result is ignored, and focus returns to the grid either way.
        Try
            If Not NTSVisibleToUser() Then Exit Sub

            Me.Salva()
            grvList.Focus()
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ' Cntrl-R Ripristina
    Public Overridable Sub tlbListRipristina_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListRipristina.ItemClick
        ' Passes True to the Before check, unlike Ripristina. Nothing is restored when the check
        ' returns False, and in that case the filter controls are left untouched.
        Try
            If Not NTSVisibleToUser() Then Exit Sub
            If Not grvList.NTSRipristinaRigaCorrenteBefore(dcList, True) Then Exit Sub

            oCleList.Ripristina(dcList.Position, dcList.Filter)
            grvList.NTSRipristinaRigaCorrenteAfter()
            grvList.Focus()

            oParent.GctlSetVisEnab(Me.opValTutti, False)
            oParent.GctlSetVisEnab(Me.opValDay, False)
            oParent.GctlSetVisEnab(Me.edDtval, False)
            oParent.GctlSetVisEnab(Me.ckPromo, False)
            oParent.GctlSetVisEnab(Me.cbTipolistino, False)
            oParent.GctlSetVisEnab(Me.opValEur, False)
            oParent.GctlSetVisEnab(Me.opValAltro, False)
            oParent.GctlSetVisEnab(Me.edCodvalu, False)
        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ' Cntrl-E Cancella
    Public Overridable Sub tlbListCancella_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListCancella.ItemClick
        ' Same delete-then-Salva(True) sequence as Cancella, with True passed to the grid's delete
        ' check. Unlike Cancella, this path leaves the filter controls as they are and refocuses
        ' the grid.
        Try
            If Not NTSVisibleToUser() Then Exit Sub

            'Cancello l'eventuale record filtrato
            If Not grvList.NTSDeleteRigaCorrente(dcList, True, Nothing) Then Exit Sub

            'Salvo per cancellare
            oCleList.Salva(True)
            grvList.Focus()

        Catch ex As Exception
            Dim strBug As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region

End Class
