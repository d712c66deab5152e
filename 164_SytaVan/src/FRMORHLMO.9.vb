' Drives a grid of movement rows (grvHlmo): it sets which columns and controls show from the zoom
' mode, the bit flags in oParam.nMastro and an optional company module, and it relabels 24
' numbered quantity slots when the focused row changes. It also spreads a requested quantity over
' the rows, saves through oCleHlmo and fills a document-type selector. bModTco is set in
' GctlSetConfigGrid and read by the focused-row handler, so configuration must run first for the
' slot columns to react. Every method catches its exceptions and hands them to GestError instead
' of rethrowing.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports System.Math
Partial Public Class FRMORHLMO
    Inherits FRM__CHIL

#Region "Form Designer Variables"
#End Region

    ''' <summary>
    ''' Per-row slot layout: it acts only when bModTco is set. A non-zero xx_codtagl on the focused
    ''' row looks up that code in TABTAGL and uses fields tb_dest01..tb_dest24 to show or hide the
    ''' four slot columns (mo_quant, mo_quaeva, mo_quapre, xx_quadaeva) for each slot. A zero code
    ''' hides all 24 slots.
    ''' </summary>
    Public Overridable Sub grvHlmo_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvHlmo.NTSFocusedRowChanged
        Dim dt1 As New DataTable
        Dim nCont As Integer = 0
        Try
            ' With no focused data row (for example an empty grid), nothing is changed.
            If grvHlmo.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            If bModTco Then
                ' Creare una colonna di default che visualizzi quanto il dettaglio KIT e rende modificabile quanto legato all'OC
                If NTSCInt(grvHlmo.NTSGetCurrentDataRow()("xx_codtagl")) <> 0 Then

                    ' Rendere non modificabile la colonna di default
                    xx_quadaeva.Enabled = False

                    ' Leggere l'OC legata all'OV del Kit
                    If bModTco Then
                        ' ValCodiceDb fills dt1 with the TABTAGL record, and the loop below reads
                        ' only its first row.
                        oMenu.ValCodiceDb(NTSCInt(grvHlmo.NTSGetCurrentDataRow()("xx_codtagl")).ToString, DittaCorrente, "TABTAGL", "N", "", dt1, "", "", "")

                        ' Slot numbers are padded to two digits, so nCont = 7 addresses
                        ' "mo_quant07", "mo_quaeva07", "mo_quapre07", "xx_quadaeva07" and field
                        ' "tb_dest07".
                        For nCont = 1 To 24
                            If NTSCStr(dt1.Rows(0)("tb_dest" + nCont.ToString.PadLeft(2, "0"c))).Trim = "" Then

                                ' Non ci sono più OC legate OV kit, nascondo le colonne
                                CType(grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Enabled = False
                                CType(grvHlmo.Columns("mo_quant" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("mo_quaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("mo_quapre" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                            Else

                                ' Nome della OC nell'intestazione della colonna.
                                GctlSetVisEnab(CType(grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn), False)
                                ' Columns are made visible only outside zoom mode 0, so in mode 0
                                ' a filled slot keeps whatever visibility it already had and only
                                ' gets its caption.
                                If nTipoZoom <> 0 Then
                                    CType(grvHlmo.Columns("mo_quant" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = True
                                    CType(grvHlmo.Columns("mo_quaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = True
                                    CType(grvHlmo.Columns("mo_quapre" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = True
                                    CType(grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = True
                                End If
                                ' Caption is the translated prefix followed by the slot's tb_dest
                                ' value, e.g. "Q.O. " plus that value.
                                grvHlmo.Columns("mo_quant" + nCont.ToString.PadLeft(2, "0"c)).Caption = oApp.Tr(Me, 129548495409541016, "Q.O. ") + dt1.Rows(0)("tb_dest" + nCont.ToString.PadLeft(2, "0"c)).ToString
                                grvHlmo.Columns("mo_quaeva" + nCont.ToString.PadLeft(2, "0"c)).Caption = oApp.Tr(Me, 129548495428251954, "Q.E. ") + dt1.Rows(0)("tb_dest" + nCont.ToString.PadLeft(2, "0"c)).ToString
                                grvHlmo.Columns("mo_quapre" + nCont.ToString.PadLeft(2, "0"c)).Caption = oApp.Tr(Me, 129548495441289063, "Q.P. ") + dt1.Rows(0)("tb_dest" + nCont.ToString.PadLeft(2, "0"c)).ToString
                                grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)).Caption = oApp.Tr(Me, 129548495464814454, "Q.D. ") + dt1.Rows(0)("tb_dest" + nCont.ToString.PadLeft(2, "0"c)).ToString
                            End If
                        Next

                        dt1.Clear()
                    End If
                Else
                    ' Row without a code: every slot's xx_quadaeva is disabled and all four
                    ' columns of all 24 slots are hidden, undoing any layout left by a previous
                    ' row.
                    GctlSetVisEnab(xx_quadaeva, False)
                    For nCont = 1 To 24
                        CType(grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)), NTSGridColumn).Enabled = False
                        grvHlmo.Columns("mo_quant" + nCont.ToString.PadLeft(2, "0"c)).Visible = False
                        grvHlmo.Columns("mo_quaeva" + nCont.ToString.PadLeft(2, "0"c)).Visible = False
                        grvHlmo.Columns("mo_quapre" + nCont.ToString.PadLeft(2, "0"c)).Visible = False
                        grvHlmo.Columns("xx_quadaeva" + nCont.ToString.PadLeft(2, "0"c)).Visible = False
                    Next
                End If
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Configures the grid once per load. The base configuration runs first and the flags below
    ''' then adjust it. Bits of nMastro are tested independently, so nMastro = 6 applies both the
    ''' bit 2 and the bit 4 rules.
    ''' </summary>
    Public Overrides Sub GctlSetConfigGrid()
        Dim i As Integer = 0
        Try

            MyBase.GctlSetConfigGrid()

            ' Zoom mode 0 is view-only: the grid is disabled and the selection columns,
            ' quantity-to-process columns and confirm/select buttons are hidden.
            If nTipoZoom = 0 Then
                grvHlmo.Enabled = False
                xx_seleziona.Visible = False
                xx_quadaeva.Visible = False
                xx_flevasdaeva.Visible = False
                cmdConferma.Visible = False
                cmdSeleziona.Visible = False
                cmdDeseleziona.Visible = False
                For i = 1 To 24
                    CType(grvHlmo.Columns("xx_quadaeva" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                Next
            Else
                GctlSetVisEnab(xx_seleziona, True)
                GctlSetVisEnab(xx_quadaeva, True)
                GctlSetVisEnab(xx_flevasdaeva, True)
                For i = 1 To 24
                    GctlSetVisEnab(CType(grvHlmo.Columns("xx_quadaeva" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn), True)
                Next
            End If

            ' Bit 2 hides the article columns, but only during loading.
            If (oParam.nMastro And 2) <> 0 Then
                If bOnLoading Then
                    mo_codart.Visible = False
                    mo_descr.Visible = False
                End If
            End If
            ' bModTco is only ever switched on here, never back off, and it decides both the slot
            ' hiding at the end of this method and the focused-row handler's work.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 4) <> 0 Then
                bModTco = True
            End If
            If oParam.strCodart <> "" Then
                If bOnLoading Then
                    mo_codart.Visible = False
                    mo_descr.Visible = False
                End If

                ' With this setting on, the title shows only the article and nTipoZoom becomes 0.
                ' That happens after the zoom block above has already run, so the controls it
                ' configured keep the previous mode's state in this call.
                If oMenu.GetSettingBus("BSORHLMO", "Opzioni", ".", "NonApplicareFiltroFaseArticolo", "0", " ", "0") Then
                    Me.Text &= oApp.Tr(Me, 128666564140312500, " - Articolo: |" + oParam.strCodart + "|")
                    nTipoZoom = 0
                Else
                    Me.Text &= oApp.Tr(Me, 128583645004218750, " - Articolo: |" + oParam.strCodart + "| Fase: |" + oParam.nFase.ToString + "|")
                End If
            Else
                GctlSetVisEnab(mo_codart, True)
                GctlSetVisEnab(mo_descr, True)
            End If
            ' Bit 1 lets a setting decide whether the account columns appear. Without bit 1 they
            ' are always shown.
            If (oParam.nMastro And 1) <> 0 Then
                If oMenu.GetSettingBus("Bsorgsor", "Opzioni", ".", "SelezionaOAContoDiv", "0", " ", "0") Then
                    GctlSetVisEnab(xx_conto, True)
                    GctlSetVisEnab(xx_desconto, True)
                Else
                    xx_conto.Visible = False
                    xx_desconto.Visible = False
                End If
            Else
                GctlSetVisEnab(xx_conto, True)
                GctlSetVisEnab(xx_desconto, True)
            End If
            If (oParam.nMastro And 4) <> 0 Then
                mo_tipork.Visible = False
                mo_anno.Visible = False
                mo_serie.Visible = False
                mo_numord.Visible = False
                mo_riga.Visible = False
            End If
            If (oParam.nMastro And 8) <> 0 Then
                mo_magaz.Visible = False
                xx_magaz.Visible = False
            End If
            ' Without the module, all 96 slot columns are hidden regardless of zoom mode.
            If Not bModTco Then
                For i = 1 To 24
                    CType(grvHlmo.Columns("mo_quant" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                    CType(grvHlmo.Columns("mo_quaeva" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                    CType(grvHlmo.Columns("mo_quapre" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                    CType(grvHlmo.Columns("xx_quadaeva" + i.ToString.PadLeft(2, "0"c)), NTSGridColumn).Visible = False
                Next
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the article columns again when the article filter is off or no article was passed,
    ''' then reruns the search. `Or` evaluates both operands, so strCodart is trimmed even when the
    ''' box is unchecked.
    ''' </summary>
    Public Overridable Sub ckArticolo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckArticolo.CheckedChanged
        Try
            If Not ckArticolo.Checked Or oParam.strCodart.Trim() = "" Then
                GctlSetVisEnab(mo_codart, True)
                GctlSetVisEnab(mo_descr, True)
            End If
            cmdRicerca_Click(cmdRicerca, Nothing)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Any change to the confirmed filter simply reruns the search.
    ''' </summary>
    Public Overridable Sub ckConfermato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckConfermato.CheckedChanged
        Try

            cmdRicerca_Click(cmdRicerca, Nothing)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Stores the choice as "-1" or "0" under BSORHLMO/RECENT before searching, so it persists
    ''' across sessions.
    ''' </summary>
    Public Overridable Sub ckNoFigliKit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckNoFigliKit.CheckedChanged
        Try
            oMenu.SaveSettingBus("BSORHLMO", "RECENT", ".", "ckNoFigliKit", NTSCStr(IIf(ckNoFigliKit.Checked, "-1", "0")), ".", ".S.", "...", "...")
            cmdRicerca_Click(cmdRicerca, Nothing)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' The typed number is validated by oCleHlmo. On failure the editor reverts to its previous
    ''' value; on success the label shows the text the check returned through strCampoDiRitorno.
    ''' </summary>
    Public Overridable Sub edCommeca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCommeca.Validated
        Dim strCampoDiRitorno As String = ""

        Try
            If Not oCleHlmo.edCommeca_Validated(NTSCInt(edCommeca.Text), strCampoDiRitorno) Then
                edCommeca.Text = NTSCStr(edCommeca.OldEditValue)
            Else
                lbCommeca.Text = strCampoDiRitorno
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Same validate-or-revert pattern as edCommeca_Validated, applied to edAppro and lbAppro.
    ''' </summary>
    Public Overridable Sub edAppro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAppro.Validated
        Dim strCampoDiRitorno As String = ""

        Try
            If Not oCleHlmo.edAppro_Validated(NTSCInt(edAppro.Text), strCampoDiRitorno) Then
                edAppro.Text = NTSCStr(edAppro.OldEditValue)
            Else
                lbAppro.Text = strCampoDiRitorno
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Greedy allocation of dQtaDaPresel over the rows in order. Each row's free quantity is
    ''' written into xx_quadaeva until the request is used up. Example: request 10 with free
    ''' quantities 4, 3, 8 gives 4, 3, 3; the residue goes 6, 3, -5 and the loop stops. Returns True
    ''' unless an exception occurs, in which case the function's default False is returned.
    ''' </summary>
    Public Overridable Function PreSelQuantita(ByVal dQtaDaPresel As Decimal) As Boolean
        Dim dQtaDisp, dQtaResidua As Decimal
        dQtaResidua = 0
        dQtaDisp = 0
        Dim nCont As Integer = 0

        Try
            dQtaResidua = dQtaDaPresel

            For nCont = 0 To dsHlmo.Tables("MOVORD").Rows.Count - 1
                ' For type "W" the pre-assigned quantity is also subtracted. Results are rounded
                ' to 3 decimals and negatives are clamped to 0.
                If oParam.strTipo = "W" Then ' Documento di scarico (trasferimento interno)
                    dQtaDisp = ArrDbl(NTSCDec(grvHlmo.GetRowCellValue(nCont, mo_quant)) - NTSCDec(grvHlmo.GetRowCellValue(nCont, mo_quaeva)) - NTSCDec(grvHlmo.GetRowCellValue(nCont, mo_quapre)), 3)
                Else
                    dQtaDisp = ArrDbl(NTSCDec(grvHlmo.GetRowCellValue(nCont, mo_quant)) - NTSCDec(grvHlmo.GetRowCellValue(nCont, mo_quaeva)), 3)
                End If
                If dQtaDisp < 0 Then
                    dQtaDisp = 0
                End If
                If dQtaDisp <= dQtaResidua Then
                    grvHlmo.SetRowCellValue(nCont, "xx_quadaeva", dQtaDisp)
                Else
                    grvHlmo.SetRowCellValue(nCont, "xx_quadaeva", dQtaResidua)
                End If
                ' Every visited row is marked selected, even one whose free quantity was 0 and got
                ' 0 assigned.
                grvHlmo.SetRowCellValue(nCont, "xx_seleziona", "S")
                dQtaResidua = ArrDbl(dQtaResidua - dQtaDisp, 3)
                ' Ends as soon as the request is covered. If the request exceeds the total free
                ' quantity, every row is filled and the function still returns True.
                If dQtaResidua <= 0 Then
                    Exit For
                End If
            Next

            PreSelQuantita = True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Function

    ''' <summary>
    ''' Save sequence: commit the control still being edited, run the form's output checks, then the
    ''' business-layer save. Any failing step returns False, and an exception also returns False
    ''' because the result is never set.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Try
            ValidaLastControl()

            If Not GctlControllaOutNotEqual() Then
                Salva = False
                Exit Function
            End If

            If Not oCleHlmo.Salva Then
                Salva = False
                Exit Function
            End If

            Salva = True

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function

        End Try
    End Function

    ''' <summary>
    ''' Only for balance type "BNDKKONS" (compared in upper case): builds a code/description list of
    ''' target document types chosen by oParam.strTipo and turns the form into a document-details
    ''' selector. An unlisted strTipo leaves the form untouched.
    ''' </summary>
    Public Overridable Sub ValutaTipoDocumento()
        Dim dt As New DataTable

        Try
            If oParam.strTipoBil.ToUpper <> "BNDKKONS" Then
                Exit Sub
            End If

            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))

            Select Case oParam.strTipo

                Case "R", "X", "#"

                    dt.Rows.Add("A", "Fatt. Imm. Emessa")
                    dt.Rows.Add("B", "D.D.T. Emesso")
                    dt.Rows.Add("C", "Corrispettivo")
                    dt.Rows.Add("F", "Ric. Fiscale Emessa")
                    dt.Rows.Add("I", "Riemissione Ric. Fiscale")
                    dt.Rows.Add("S", "Fatt. Ricevuta Fiscale Emessa")
                    dt.Rows.Add("W", "Nota di prelievo")
                    dt.Rows.Add("Z", "Bolla di mov. interna")
                Case "Y"

                    dt.Rows.Add("W", "Nota di Prelievo")
                    dt.Rows.Add("T", "Carico da Produz.")
                    dt.Rows.Add("Z", "Bolla di mov. interna")
                Case "O"

                    dt.Rows.Add("L", "Fatt. Imm. Ricevuta")
                    dt.Rows.Add("M", "D.D.T. Ricevuto")
                Case "H"

                    dt.Rows.Add("T", "Carico da Produz.")
                Case Else
                    Exit Sub

            End Select
            ' Rows are marked unchanged before the table is bound to the combo.
            dt.AcceptChanges()

            frmEstremiDoc.Visible = True

            cbTipoRk.DataSource = dt
            cbTipoRk.ValueMember = "cod"
            cbTipoRk.DisplayMember = "val"

            ' Defaults the year to the current one and the series to a single space.
            edAnno.Text = Now.Year.ToString
            edSerie.Text = " "

            ' Selects all rows first, then hides search, navigation, restore and the bottom panel
            ' so the form acts only as this selector.
            Call cmdSeleziona_Click(Me, Nothing)

            cmdRicerca.Visible = False
            cmdNavigazione.Visible = False
            cmdRipristina.Visible = False
            pnBottom.Visible = False

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

End Class
