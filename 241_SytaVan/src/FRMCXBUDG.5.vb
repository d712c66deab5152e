' Loads a budget into a child form and shows it with its header data. Apri works out a numeric
' and/or text key from a header row according to its pbt_tipork code and passes row and key to
' oCleBudg.ApriBudget, which fills dsBudg. It then binds the grid, calls SetStato(True) to show
' the panel and reset the toolbar, and fills the header fields with codes and looked-up
' descriptions. LeggiDatiDitta switches DittaCorrente through oMenu.CambioDitta, hands it to
' oCleBudg and resets roles and caption. The form fields DittaCorrente, lCodNum, strCodstr, dsBudg
' and dsBudgMesi carry state between these steps.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCXBUDG
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True only when every step succeeds. If ApriBudget fails it returns False, and an
    ''' exception is passed to GestError and also leaves the default False. The Finally block
    ''' restores the cursor in every case.
    ''' </summary>
    Public Overridable Function Apri(ByVal dtrRow As DataRow, Optional ByVal lNum As Integer = 0, Optional ByVal strString As String = "") As Boolean
        Try
            Cursor = Cursors.WaitCursor

            ' With both optional arguments left at 0 and "", the key is read from the row. For
            ' example, type "A" takes bu_codart into strString and bu_fase into lNum. Any other
            ' combination means the caller supplied the key.
            If lNum = 0 And strString = "" Then
                Select Case NTSCStr(dtrRow("pbt_tipork"))
                    Case "E"
                        lNum = NTSCInt(dtrRow("bu_codcena"))
                    Case "L"
                        strString = NTSCStr(dtrRow("bu_codcfam"))
                    Case "C"
                        lNum = NTSCInt(dtrRow("bu_commeca"))
                    Case "D"
                        lNum = NTSCInt(dtrRow("bu_coddivi"))
                    Case "S"
                        lNum = NTSCInt(dtrRow("bu_codstab"))
                    Case "A"
                        strString = NTSCStr(dtrRow("bu_codart"))
                        lNum = NTSCInt(dtrRow("bu_fase"))
                    Case "K"
                        lNum = NTSCInt(dtrRow("bu_codcli"))
                    ' VB cases do not fall through, so "X" leaves the key at 0 and "". Only "Y"
                    ' uses the current company as its text key.
                    Case "X"
                    Case "Y"
                        strString = DittaCorrente
                    Case "Z"
                        strString = NTSCStr(dtrRow("bu_coddicv"))
                End Select
            Else
                'Col da ricercare la carrello
                dtrRow.Table.Columns.Add("bu_tipork")
                dtrRow("bu_tipork") = dtrRow("pbt_tipork")

                Select Case NTSCStr(dtrRow("pbt_tipork"))
                    Case "E"
                        dtrRow.Table.Columns.Add("bu_codcena")
                        dtrRow("bu_codcena") = lNum
                    Case "L"
                        dtrRow.Table.Columns.Add("bu_codcfam")
                        dtrRow("bu_codcfam") = strString
                    Case "C"
                        dtrRow.Table.Columns.Add("bu_commeca")
                        dtrRow("bu_commeca") = lNum
                    Case "D"
                        dtrRow.Table.Columns.Add("bu_coddivi")
                        dtrRow("bu_coddivi") = lNum
                    Case "S"
                        dtrRow.Table.Columns.Add("bu_codstab")
                        dtrRow("bu_codstab") = lNum
                    Case "A"
                        dtrRow.Table.Columns.Add("bu_codart")
                        dtrRow("bu_codart") = strString
                        dtrRow.Table.Columns.Add("bu_fase")
                        dtrRow("bu_fase") = lNum
                    Case "K"
                        dtrRow.Table.Columns.Add("bu_codcli")
                        dtrRow("bu_codcli") = lNum
                    ' "X" and "Y" get no key column, only bu_tipork.
                    Case "X"
                    Case "Y"
                    Case "Z"
                        dtrRow.Table.Columns.Add("bu_coddicv")
                        dtrRow("bu_coddicv") = strString
                End Select
            End If

            ' Keeps the key in the form's fields so it is still available after Apri returns.
            lCodNum = lNum
            strCodstr = strString

            ' On failure the grid is not bound and SetStato is not called.
            If Not oCleBudg.ApriBudget(dtrRow, lNum, strString, dsBudg) Then
                Apri = False
                Exit Function
            End If

            dcBudg.DataSource = dsBudg.Tables("CASCHEBUD")

            grBudg.DataSource = dcBudg

            ' The handler is called directly with Nothing arguments, so the first row's dependent
            ' data is loaded even when the focus does not actually change.
            grvBudg.FocusedRowHandle = 0
            grvBudg_NTSFocusedRowChanged(Me, Nothing)

            ' Runs before the header is filled, so the edit buttons begin in the state SetStato
            ' gives them.
            SetStato(True)

            With dtrRow
                edGrua.Text = NTSCStr(.Item("pbt_codgrua"))
                oMenu.ValCodiceDb(edGrua.Text, DittaCorrente, "TABGRUA", "N", lbDescGrua.Text)

                'Posiziono la lente di ricerca e la stampa delle descrizioni
                lbDica.Visible = False
                edDica.Visible = False
                lbDescDica.Visible = False

                edTipo.Visible = True
                lbDescTipo.Visible = True
                ' Numeric codes are right-aligned by default. Types with text codes ("L", "A",
                ' "Y") reset edTipo to left alignment in their own cases.
                edTipo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                edDica.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                Select Case NTSCStr(.Item("pbt_tipork"))
                    Case "E"
                        lbTipo.Text = oApp.Tr(Me, 129285196448179996, "Centro di costo")
                        edTipo.Text = NTSCStr(lNum)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABCENA", "N", lbDescTipo.Text)
                    Case "L"
                        lbTipo.Text = oApp.Tr(Me, 129285196880537581, "Linea/Prodotto")
                        edTipo.Text = strString
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABCFAM", "S", lbDescTipo.Text)
                        edTipo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                    Case "C"
                        lbTipo.Text = oApp.Tr(Me, 129285196894913041, "Commessa")
                        edTipo.Text = NTSCStr(lNum)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "COMMESS", "N", lbDescTipo.Text)
                    Case "D"
                        lbTipo.Text = oApp.Tr(Me, 129285196903819576, "Divisione")
                        edTipo.Text = NTSCStr(lNum)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABDIVI", "N", lbDescTipo.Text)
                    Case "S"
                        lbTipo.Text = oApp.Tr(Me, 129285196914757426, "Stab./Filiale/Negozo")
                        edTipo.Text = NTSCStr(lNum)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABSTAB", "N", lbDescTipo.Text)
                    Case "A"
                        lbTipo.Text = oApp.Tr(Me, 129285196927414081, "Articolo")
                        edTipo.Text = strString
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "ARTICO", "S", lbDescTipo.Text)
                        edTipo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                        lbDica.Text = oApp.Tr(Me, 129285196940695756, "Fase")
                        edDica.Text = NTSCStr(lNum)
                        ' The article code in edTipo is passed as an extra lookup argument, so the
                        ' phase description is looked up for that article.
                        oMenu.ValCodiceDb(edDica.Text, DittaCorrente, "ARTFASI", "N", lbDescDica.Text, , edTipo.Text)
                        edDica.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far

                        lbDica.Visible = True
                        edDica.Visible = True
                        lbDescDica.Visible = True
                    Case "K"
                        lbTipo.Text = oApp.Tr(Me, 129285196951008586, "Cliente")
                        edTipo.Text = NTSCStr(lNum)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "ANAGRA", "N", lbDescTipo.Text)
                    ' "X" shows only the label, with no code field and no description.
                    Case "X"
                        lbTipo.Text = oApp.Tr(Me, 129285196960540141, "Gruppo")
                        edTipo.Visible = False
                        lbDescTipo.Visible = False

                    Case "Y"
                        lbTipo.Text = oApp.Tr(Me, 129285196951008686, "Ditta")
                        edTipo.Text = DittaCorrente
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABANAZ", "S", lbDescTipo.Text)
                        edTipo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                    ' For "Z" the aggregation code comes from the row's pbt_coddica, not from the
                    ' key. It must be set first because the TABDICV lookup below takes edDica.Text
                    ' as an extra argument.
                    Case "Z"
                        lbDica.Text = oApp.Tr(Me, 129285196991791141, "Aggregazione budget")
                        edDica.Text = NTSCStr(.Item("pbt_coddica"))
                        oMenu.ValCodiceDb(edDica.Text, DittaCorrente, "TABDICA", "S", lbDescDica.Text)

                        lbTipo.Text = oApp.Tr(Me, 129285196982415841, "Valore di agg. budget")
                        edTipo.Text = NTSCStr(strString)
                        oMenu.ValCodiceDb(edTipo.Text, DittaCorrente, "TABDICV", "S", lbDescTipo.Text, , edDica.Text)

                        lbDica.Visible = True
                        edDica.Visible = True
                        lbDescDica.Visible = True
                End Select

                edEscg.Text = NTSCStr(.Item("pbt_escompg"))
                oMenu.ValCodiceDb(edEscg.Text, DittaCorrente, "TABESCG", "N", lbDescEscg.Text)
                edTcdc.Text = NTSCStr(.Item("pbt_codtcdc"))
                oMenu.ValCodiceDb(edTcdc.Text, DittaCorrente, "TABTCDC", "N", lbDescTcdc.Text)
                edRev.Text = NTSCStr(.Item("pbt_rev"))

                ' Apri does not fill dsBudgMesi, so its CABUDGET table must already hold a row at
                ' this point. Otherwise Rows(0) throws and Apri returns False.
                oMenu.ValCodiceDb(NTSCStr(dsBudgMesi.Tables("CABUDGET").Rows(0).Item("bu_escomp")), DittaCorrente, "TABESCO", "N", lbEsco.Text)
                ' The lookup first writes the description into lbEsco.Text, and this line then
                ' prefixes it. Code 3 with description "abc" gives "Esercizio 3 abc".
                lbEsco.Text = oApp.Tr(Me, 129285113910682427, "Esercizio ") & NTSCStr(dsBudgMesi.Tables("CABUDGET").Rows(0).Item("bu_escomp")) & " " & lbEsco.Text

            End With

            ' Checked after SetStato and the header setup, so a read-only budget keeps these edit
            ' buttons disabled whatever state was set earlier.
            If oCleBudg.bNoModifica Then
                tlbSalva.Enabled = False
                tlbCancella.Enabled = False
                tlbRecSalva.Enabled = False
                tlbCalcFormule.Enabled = False
                tlbRicTotali.Enabled = False
                tlbSuddividi.Enabled = False
            End If

            Apri = True
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' bVis True shows the panel and passes False to GctlSetVisEnab for the editing buttons, while
    ''' only disabling tlbNuovoDaPrec. bVis False hides the panel and disables the same buttons
    ''' directly, with tlbNuovoDaPrec going through GctlSetVisEnab instead.
    ''' </summary>
    Public Overridable Sub SetStato(ByVal bVis As Boolean)
        Try
            pnAll.Visible = bVis

            If bVis Then
                GctlSetVisEnab(tlbSalva, False)
                GctlSetVisEnab(tlbRipristina, False)
                GctlSetVisEnab(tlbSuddividi, False)

                GctlSetVisEnab(tlbRecSalva, False)
                GctlSetVisEnab(tlbRecRiprist, False)
                GctlSetVisEnab(tlbCancella, False)
                GctlSetVisEnab(tlbRicTotali, False)
                GctlSetVisEnab(tlbCalcFormule, False)
                GctlSetVisEnab(tlbCollegati, False)

                tlbNuovoDaPrec.Enabled = False
            Else
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False
                tlbSuddividi.Enabled = False

                tlbRecSalva.Enabled = False
                tlbRecRiprist.Enabled = False
                tlbCancella.Enabled = False
                tlbRicTotali.Enabled = False
                tlbCalcFormule.Enabled = False
                tlbCollegati.Enabled = False
                GctlSetVisEnab(tlbNuovoDaPrec, False)
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Function LeggiDatiDitta() As Boolean

        ' bDimenFile and bVendita are passed to CambioDitta and read after the call to decide
        ' whether the change-company button is shown.
        Dim bDimenFile As Boolean = False
        Dim bVendita As Boolean = False
        Dim bAcquisti As Boolean = True
        Dim bBuddpadi As Boolean = True

        Try

            DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNVEBOLL", "", Moduli, ModuliExt, ModuliSup, _
                                              ModuliSupExt, ModuliPtn, ModuliPtnExt, bDimenFile, bVendita)
            ' An empty company closes the form and returns False before any other state is
            ' touched.
            If DittaCorrente = "" Then
                Me.Close()
                Return False
            End If

            ' The change-company button becomes visible and enabled only when both flags are True.
            If Not bDimenFile Or Not bVendita Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If

            ' Keeps the business object on the same company as the form, so its later loads use
            ' the new company.
            oCleBudg.strDittaCorrente = DittaCorrente

            'Ridefinisco i ruoli
            GctlTipoDoc = ""
            ' GctlTipoDoc is cleared before GctlSetRoules so that roles are recomputed without a
            ' document type.
            GctlSetRoules()

            'Cambio gruppo
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

            LeggiDatiDitta = True

        Catch ex As Exception
            ' An exception leaves the result at the default False, so callers see the same result
            ' as a cancelled company change.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

End Class
