' Event handlers for a document-editing form that lock or release header and row fields and check
' or save grid rows as the user works. Header checkboxes and combos decide which amount fields and
' reference fields are open for editing. Grid entry, leave and row-update events read header
' values from oCleBoll.dttET and oCleBoll.dttETC row 0 to decide which row columns are editable.
' Before a row is saved, ProponiEvasioneOrdini runs, and a failed save keeps focus in the grid.
' Editing a row's line value or gross value works backwards to a new unit price.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Public Overridable Sub ckEt_flscdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_flscdb.CheckedChanged
        Try
            ' When checked, the amount fields go through GctlSetVisEnab. The currency-amount
            ' variants are included only when edEt_valuta holds a non-zero value. When unchecked,
            ' all six fields are disabled outright.
            If (ckEt_flscdb.Checked) Then
                GctlSetVisEnab(edEt_speinc, False)
                GctlSetVisEnab(edEt_bolli, False)
                GctlSetVisEnab(edEt_totomag, False)
                If (NTSCInt(edEt_valuta.Text) <> 0) Then
                    GctlSetVisEnab(edEt_speincv, False)
                    GctlSetVisEnab(edEt_bolliv, False)
                    GctlSetVisEnab(edEt_totomagv, False)
                End If
            Else
                edEt_speinc.Enabled = False
                edEt_bolli.Enabled = False
                edEt_totomag.Enabled = False
                edEt_speincv.Enabled = False
                edEt_bolliv.Enabled = False
                edEt_totomagv.Enabled = False
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cbEt_vistato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_vistato.SelectedIndexChanged
        Try
            ' The Focused test limits the check to a selection the user makes in the combo. T, E
            ' or P chosen by hand is reverted to the value stored in the header row, and an error
            ' message is shown.
            If (cbEt_vistato.Enabled) And (cbEt_vistato.SelectedValue = "T" Or cbEt_vistato.SelectedValue = "E" Or cbEt_vistato.SelectedValue = "P") And cbEt_vistato.Focused Then
                cbEt_vistato.SelectedValue = oCleBoll.dttET.Rows(0).Item("et_vistato").ToString
                oApp.MsgBoxErr(oApp.Tr(Me, 128665514656250000, "Non si può indicare manualmente il valore scelto"))
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cbEt_intrarettif_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_intrarettif.SelectedValueChanged
        Try
            ' Only an "S" selection hands the reference fields to GctlSetVisEnab. Any other value,
            ' including an empty one, disables them all.
            If cbEt_intrarettif.SelectedValue = "S" Then
                GctlSetVisEnab(edEt_annorif, False)
                GctlSetVisEnab(edEt_trimrif, False)
                GctlSetVisEnab(edEt_meserif, False)
                GctlSetVisEnab(edEt_sezdogrif, False)
                GctlSetVisEnab(edEt_protrif, False)
                GctlSetVisEnab(edEt_sez3rif, False)
            Else
                edEt_annorif.Enabled = False
                edEt_trimrif.Enabled = False
                edEt_meserif.Enabled = False
                edEt_sezdogrif.Enabled = False
                edEt_protrif.Enabled = False
                edEt_sez3rif.Enabled = False
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grRighe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Enter
        Try
            ' Price, quantity, discount and VAT columns are locked when the retail flag in dttETC
            ' is "S" or bCa2InCG is set. bCa2InCG also locks the date, cost-centre, job and
            ' division columns.
            If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Or bCa2InCG Then
                ec_codart.Enabled = False
                ec_fase.Enabled = False
                ec_unmis.Enabled = False
                ec_colli.Enabled = False
                ec_quant.Enabled = False
                ec_prezzo.Enabled = False
                ec_preziva.Enabled = False
                ec_prezvalc.Enabled = False
                ec_scont1.Enabled = False
                ec_scont2.Enabled = False
                ec_scont3.Enabled = False
                ec_scont4.Enabled = False
                ec_scont5.Enabled = False
                ec_scont6.Enabled = False
                ec_codiva.Enabled = False
                ec_stasino.Enabled = False
                If bCa2InCG Then
                    ec_datini.Enabled = False
                    ec_datfin.Enabled = False
                    ec_codcena.Enabled = False
                    ec_codcfam.Enabled = False
                    ec_commeca.Enabled = False
                    ec_subcommeca.Enabled = False
                    ec_coddivi.Enabled = False
                End If
            End If
            ' The line-value columns are locked when et_tipork is "T", scorporo is checked or a
            ' non-zero currency is set. Otherwise, they go through GctlSetVisEnab only when
            ' neither retail nor bCa2InCG applies, and they are left untouched in the remaining
            ' case.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Or ckEt_scorpo.Checked Or NTSCInt(edEt_valuta.Text) <> 0 Then
                ec_valore.Enabled = False
                xxo_vallordo.Enabled = False
            ElseIf Not NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" And Not bCa2InCG Then
                GctlSetVisEnab(ec_valore, False)
                GctlSetVisEnab(xxo_vallordo, False)
            End If
            ' AbilitaCellaCodart runs last, so its decision on the article column follows the
            ' locks set above.
            AbilitaCellaCodart()
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grRighe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Leave
        Try
            Cursor = Cursors.WaitCursor
            ' If the grid check fails, focus returns to the grid and nothing is saved. Finally
            ' still restores the cursor after Exit Sub.
            If Not GctlControllaOutNotEqual("grvRighe") Then
                grRighe.Focus()
                Exit Sub
            End If
            ' Order evasion is proposed before the current row, at the binding position, is saved.
            ProponiEvasioneOrdini()
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                grRighe.Focus()
                Exit Sub
            End If
            ' Accepting changes only after a successful save marks the saved rows as unchanged.
            ' SettaCampiValuta then runs on that state.
            dsBoll.Tables("CORPO").AcceptChanges()
            SettaCampiValuta()
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub grRighe_EditorKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grRighe.EditorKeyPress
        Try
            ' A missing current data row means a new row is being typed. The article or
            ' serial-number column being edited there is remembered in strLastColEdited.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                'Inserimento di nuova riga
                If grvRighe.FocusedColumn.Name = "ec_codart" Or grvRighe.FocusedColumn.Name = "ec_matric" Then
                    strLastColEdited = grvRighe.FocusedColumn.Name
                End If
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grRighe_EditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grRighe.EditorKeyDown
        Try
            'serve per il controllo eanbarcode x trovare l'articolo
            If grvRighe.FocusedColumn.Name = "ec_codart" Then
                ' Each key pressed in the article column appends its key name and a "§" separator.
                ' Typing A then 1 adds "A§D1§".
                oCleBoll.strEAN128Barcode &= e.KeyCode.ToString & "§"
            End If
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#Region "GRID CORPO"

    Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged
        Dim strColName As String = ""
        Dim strResult As String = ""
        Dim dblNewVal As Decimal = 0
        Dim dblScOut As Decimal = 0
        Try
            ' The focused column's name selects the branch, not e.Column.
            strColName = grvRighe.FocusedColumn.Name
            Select Case strColName.ToUpper

                Case "EC_CODART"
                    ' The row number ec_riga is passed to CalcolaSceffAppl whenever the article, a
                    ' discount, a price, the VAT code or the stasino column changes.
                    CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6", "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", _
                    "EC_STASINO", "EC_CODIVA"
                    CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_VALORE"
                    Dim tbRiga As DataRow = grvRighe.NTSGetCurrentDataRow
                    ' A value discount is run through oCleBoll.Scorporo with the row's VAT code
                    ' only when the header has scorporo "S". Otherwise, it is used as is.
                    If (NTSCDec(tbRiga.Item("ec_scontv"))) <> 0 And NTSCStr(oCleBoll.dttET.Rows(0).Item("et_scorpo")) = "S" Then
                        Call oCleBoll.Scorporo(NTSCDec(tbRiga.Item("ec_scontv")), NTSCInt(tbRiga.Item("ec_codiva")), dblScOut)
                    Else
                        dblScOut = NTSCDec(tbRiga.Item("ec_scontv"))
                    End If
                    ' The divisor is quantity unless ec_umprz is "S", then it is colli. A zero
                    ' divisor gives price 0 instead of dividing.
                    If tbRiga.Item("ec_umprz").ToString <> "S" Then
                        If NTSCDec(tbRiga.Item("ec_quant")) = 0 Then
                            dblNewVal = 0
                        Else
                            ' Line value per unit times ec_perqta is divided by each line discount
                            ' factor (100-s)/100. The value discount dblScOut is then subtracted,
                            ' and the result is divided by the header discount factors and rounded
                            ' to the unit-price decimals. Value 90, quantity 10, perqta 1, scont1
                            ' 10 and all else 0 gives 9/0.9 = 10. A discount of 100 makes a zero
                            ' factor, and the Decimal division throws into the Catch.
                            dblNewVal = ArrDbl((((NTSCDec(tbRiga.Item("ec_valore")) / NTSCDec(tbRiga.Item("ec_quant"))) * NTSCDec(tbRiga.Item("ec_perqta"))) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont1"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont2"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont3"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont4"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont5"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont6"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scontp"))) / 100) - dblScOut) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scont1"))) / 100) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scont2"))) / 100) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scopag"))) / 100), oMenu.TrovaNdecSuPrzUn())
                        End If
                    Else
                        If NTSCDec(tbRiga.Item("ec_colli")) = 0 Then
                            dblNewVal = 0
                        Else
                            dblNewVal = ArrDbl((((NTSCDec(tbRiga.Item("ec_valore")) / NTSCDec(tbRiga.Item("ec_colli"))) * NTSCDec(tbRiga.Item("ec_perqta"))) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont1"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont2"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont3"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont4"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont5"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scont6"))) / 100) / _
                                ((100 - NTSCDec(tbRiga.Item("ec_scontp"))) / 100) - dblScOut) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scont1"))) / 100) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scont2"))) / 100) / _
                                ((100 - NTSCDec(oCleBoll.dttET.Rows(0).Item("et_scopag"))) / 100), oMenu.TrovaNdecSuPrzUn())
                        End If
                    End If
                    ' The price is written only when it differs, and the row is then passed to
                    ' oCleBoll.SettaValoriRiga.
                    If NTSCDec(tbRiga.Item("ec_prezzo")) <> dblNewVal Then
                        tbRiga.Item("ec_prezzo") = dblNewVal
                    End If
                    Call oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
                    tbRiga = Nothing
                Case "XXO_VALLORDO"
                    Dim tbRiga As DataRow = grvRighe.NTSGetCurrentDataRow
                    If tbRiga.Item("ec_umprz").ToString <> "S" Then
                        If NTSCDec(tbRiga.Item("ec_quant")) = 0 Then
                            dblNewVal = 0
                        Else
                            ' The gross value ignores all discounts, so it is simply divided by
                            ' quantity and scaled by perqta. Gross 50, quantity 4 and perqta 1
                            ' gives 12.5.
                            dblNewVal = ArrDbl(((NTSCDec(tbRiga.Item("xxo_vallordo")) / NTSCDec(tbRiga.Item("ec_quant"))) * NTSCDec(tbRiga.Item("ec_perqta"))), oMenu.TrovaNdecSuPrzUn)
                        End If
                    Else
                        If NTSCDec(tbRiga.Item("ec_colli")) = 0 Then
                            dblNewVal = 0
                        Else
                            dblNewVal = ArrDbl(((NTSCDec(tbRiga.Item("xxo_vallordo")) / NTSCDec(tbRiga.Item("ec_colli"))) * NTSCDec(tbRiga.Item("ec_perqta"))), oMenu.TrovaNdecSuPrzUn)
                        End If
                    End If
                    If NTSCDec(tbRiga.Item("ec_prezzo")) <> dblNewVal Then
                        tbRiga.Item("ec_prezzo") = dblNewVal
                    End If
                    Call oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
                    tbRiga = Nothing
            End Select
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            ' Nothing is saved while tsBoll is hidden or a row deletion is in progress.
            If Not tsBoll.Visible Then Exit Sub
            If bInDeleteRow Then Exit Sub
            ProponiEvasioneOrdini()
            Cursor = Cursors.WaitCursor
            ' A failed save sets e.Allow to False, which vetoes the row update so the grid keeps
            ' the row being edited.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then e.Allow = False
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
