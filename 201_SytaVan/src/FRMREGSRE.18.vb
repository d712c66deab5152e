' Prints documents tied to a retail sale and refreshes the customer, loyalty-card and
' price-editing controls of the form. Each print method builds a report selection formula and
' calls oMenu.ReportPEInit to get a two-dimensional array of report jobs. It then walks the
' columns from index 1, setting formulas on each job and running it with ReportPEVai. The display
' methods read customer, card and prize tables held by oCleGsre and show, hide or relabel buttons
' and labels. The focused-row handler detaches the four editor Validated handlers while it
' rewrites their values and reattaches them in Finally.
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Only the first row of dttPratReso is read, so the table must hold at least one row. An empty
    ''' table raises an exception, which GestError reports, and nothing is printed.
    ''' </summary>
    Public Sub StampaBuono(ByVal nDestin As Integer, ByVal dttPratReso As DataTable)
        Dim i As Integer
        Dim j As Integer
        Dim ArrPar As Object
        Dim ret As Integer = 0
        Dim strSelect As String = ""
        Dim strRepKey As String = "Reports2"
        Dim strFileRpt As String = "BSREBUON.rpt"

        Try
            ' The printer is chosen before ReportPEInit creates the jobs that will print.
            ImpostaStampante()
            ' Builds the filter on company, document type, year, series and number. Text values go
            ' through CStrSQL and numeric ones through NTSCInt.
            strSelect = "{REPRATRESI.codditt} = " & CStrSQL(DittaCorrente) & " AND  {REPRATRESI.pr_tipork} = " & CStrSQL(dttPratReso.Rows(0).Item("pr_tipork")) & " AND  {REPRATRESI.pr_anno} = " & NTSCInt(dttPratReso.Rows(0).Item("pr_anno")) & " AND  {REPRATRESI.pr_serie} = " & CStrSQL(dttPratReso.Rows(0).Item("pr_serie")) & " AND  {REPRATRESI.pr_numdoc} = " & NTSCInt(dttPratReso.Rows(0).Item("pr_numdoc"))
            ArrPar = oMenu.ReportPEInit(DittaCorrente, Me, "BSREGSRE", strRepKey, "", 0, nDestin, strFileRpt, False, "Stampa Buono", False)
            ' A Nothing array from ReportPEInit ends the method without printing. Finally still
            ' resets ReportUseLastPrinter.
            If ArrPar Is Nothing Then Exit Sub

            ' Each column from 1 is one job; row 0 of the column holds the job handle passed to
            ' every PE call.
            For j = 1 To UBound(ArrPar, 2)
                ret = oMenu.PESetFormula(NTSCInt((ArrPar.GetValue(0, j))), "OPERAT", "'" & oApp.User.Nome & "'")
                ret = oMenu.PESetFormula(NTSCInt((ArrPar.GetValue(0, j))), "DESAZ", "'" & DittaCorrente & "'")
                ' Row 2 of the column holds the job's selection template, which CrpeResolveFormula
                ' combines with strSelect.
                ret = oMenu.PESetSelectionFormula(NTSCInt(ArrPar.GetValue(0, j)), CrpeResolveFormula(Me, ArrPar.GetValue(2, j), strSelect))
                ' Rows 3 to 12 hold optional formula names, and each name's value template sits
                ' ten rows lower. For example, the name at row 3 takes its value from row 13, and
                ' the name at row 12 from row 22. Blank names are skipped.
                For i = 3 To 12
                    If Trim(ArrPar.GetValue(i, j)) <> "" Then ret = oMenu.PESetFormula(NTSCInt((ArrPar.GetValue(0, j))), ArrPar.GetValue(i, j), CrpeResolveFormula(Me, ArrPar.GetValue(i + 10, j), ""))
                Next
                ret = oMenu.ReportPEVai(NTSCInt(ArrPar.GetValue(0, j)))
            Next j

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on success, error or early exit, so the flag never stays set after this print.
            oMenu.ReportUseLastPrinter = False
        End Try

    End Sub

    Public Sub StampaRicaricaTess(ByVal nDestin As Integer, ByVal dttPratReso As DataTable)
        Dim i As Integer
        Dim ArrPar As Object
        Dim strSelect As String

        Dim drw As DataRow

        Try
            drw = dttPratReso.Rows(0)
            ' The cash movement is located from the document key in the first row, and the report
            ' is filtered on that movement's progressive.
            strSelect = "{MOVCASSA.mc_progr} = " & oCleGsre.ProgrMovCassaDaDoc(New NTSDoc(DittaCorrente, NTSCStr(drw.Item("pr_tipork")), NTSCInt(drw.Item("pr_anno")), NTSCStr(drw.Item("pr_serie")), NTSCInt(drw.Item("pr_numdoc"))))
            drw = Nothing
            ArrPar = oMenu.ReportPEInit(oApp.Ditta, Me, "BSREMOCA", "Reports3", " ", 0, nDestin, "BSREMOC2.rpt", False, "Movimenti di cassa", False)
            If ArrPar Is Nothing Then Exit Sub

            For i = 1 To UBound(ArrPar, 2)
                oMenu.PESetSelectionFormula(NTSCInt((ArrPar.GetValue(0, i))), CrpeResolveFormula(Me, ArrPar.GetValue(2, i), strSelect))
                oMenu.ReportPEVai(NTSCInt((ArrPar.GetValue(0, i))))
            Next i

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Sub ImpostaStampante()
        Try
            ' When the flag is set, ReportSetprinter is turned on. Otherwise the trimmed tb_stampd
            ' value of the first dttPC row becomes PrinterNameOnlyNextJob and ReportSetprinter is
            ' turned off.
            If oCleGsre.bNoStampantePredefinita Then
                oMenu.ReportSetprinter = True
            Else
                oMenu.PrinterNameOnlyNextJob = NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_stampd")).Trim
                oMenu.ReportSetprinter = False
            End If
        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when oCleGsre.RicaricaTesseraConResto fails and also after an exception, since
    ''' the function then ends without a Return. On success, the mc_progr of the first returned row
    ''' is passed to the print.
    ''' </summary>
    Public Function RicaricaTesseraConResto() As Boolean
        Dim dttResto As New DataTable

        Try
            If Not oCleGsre.RicaricaTesseraConResto(dttResto) Then Return False
            StampaRicaricaTessera(NTSCInt(dttResto.Rows(0).Item("mc_progr")))

            Return True
        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Sub StampaRicaricaTessera(ByVal lMovimentoCassa As Integer)
        Dim i As Integer
        Dim ArrPar As Object
        Dim strSelect As String = ""
        Dim nDestin As Integer = 0
        Dim ret As Integer = 0

        Dim strRepKey As String = ""
        Dim strFileRpt As String = ""

        Try
            strRepKey = "Reports1"
            strFileRpt = "BSREMOCA_Tess.rpt"

            ' Any answer other than Yes ends the method without printing. Yes is the default
            ' button.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130276258363411481, "Stampare la ricevuta della ricarica della tessera?")) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' The movement number is appended as a plain integer; for example, 57 gives
            ' "{MOVCASSA.mc_progr} = 57".
            strSelect = "{MOVCASSA.mc_progr} = " & lMovimentoCassa
            ArrPar = oMenu.ReportPEInit(oApp.Ditta, Me, "BSREMOCA", strRepKey, " ", 0, nDestin, strFileRpt, False, "Movimenti di cassa", False)
            If ArrPar Is Nothing Then Exit Sub

            For i = 1 To UBound(ArrPar, 2)
                ret = oMenu.PESetSelectionFormula(NTSCInt(ArrPar.GetValue(0, i)), CrpeResolveFormula(Me, ArrPar.GetValue(2, i), strSelect))
                ret = oMenu.ReportPEVai(NTSCInt(ArrPar.GetValue(0, i)))
            Next i

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub GeneraFatturaFigurativa()
        Dim dttDocFig As DataTable = Nothing

        Try
            If Not oCleGsre.GeneraFatturaFigurativa(dttDocFig) Then Exit Sub

            ' The rename changes dttDocFig itself and matches the et_numcom column name that dttEt
            ' uses elsewhere in this form.
            dttDocFig.Columns("et_numdoc").ColumnName = "et_numcom"
            StampaDoc(1, True, dttDocFig)

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Function ApriEtichetteSovracollo() As Boolean
        Dim stRet As String
        Dim chiave As String = ""
        Dim strPunto As String = ""
        Dim strOtherKeys As String = ""
        Dim strWinSeparate As String = ""
        Try
            ' Only document types A, B and R open the label print. Any other type returns True
            ' without doing anything.
            If (oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString <> "A" AndAlso oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString <> "B" AndAlso oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString <> "R") Then
                Return True
            End If
            ' Builds the key for the child program, where the number is right-aligned to nine
            ' characters. For example, number 42 becomes seven spaces followed by 42, and the
            ' closing constant field is eight spaces followed by 0. The result reads
            ' "DOC;A;anno;serie;       42;        0;".
            strOtherKeys = "DOC" & ";" & oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString & ";" & oCleGsre.dttEt.Rows(0).Item("et_anno").ToString & ";" & oCleGsre.dttEt.Rows(0).Item("et_serie").ToString & ";" & NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_numcom")).ToString.PadLeft(9) & ";" & "        0" & ";"
            oMenu.RunChild("BSVESTCO", "CLSVESTCO", oApp.Tr(Me, 128677770392968750, "Stampa etichette sovracollo"), DittaCorrente, "", "", Nothing, strOtherKeys, True, True)
            Return True
        Catch ex As Exception
            stRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds a blank CORPO row and opens the detail editor on it, with bNonValidare set during the
    ''' edit. Afterwards the current row is removed if it still has no article code; otherwise
    ''' promotions are recalculated. Returns False only after an exception.
    ''' </summary>
    Public Function ModInsArtico(Optional ByVal bCreateNewRow As Boolean = True) As Boolean
        Dim stRet As String
        Try
            If bCreateNewRow Then
                dsGsre.Tables("CORPO").Rows.Add()
                oCleGsre.bNonValidare = True
            End If

            ' The row just added; with bCreateNewRow False the line confirmed, the current one.
            If bCreateNewRow OrElse dcCorpo.Position < 0 Then dcCorpo.Position = dsGsre.Tables("CORPO").Rows.Count - 1
            ' When bCreateNewRow is False and a row is already current, Position is left where it
            ' was.
            cmdDettaglio_Click(Me, Nothing)

            If bCreateNewRow Then
                oCleGsre.bNonValidare = False
            End If

            If dcCorpo.Position >= 0 Then
                If NTSCStr(GetCurrentCorpoRow.Item("ec_codart")).Trim = "" Then
                    ' AcceptChanges after Delete removes the row physically, so it no longer
                    ' counts in Rows.Count or shifts positions.
                    dsGsre.Tables("CORPO").Rows(dcCorpo.Position).Delete()
                    dsGsre.Tables("CORPO").AcceptChanges()
                Else
                    oCleGsre.CalcolaPromozioni()
                End If
            End If

            Return True
        Catch ex As Exception
            stRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Sub VisualizzaPuntiEPremi()
        Try
            ' Zero points hides both point labels. Any other value shows them with the point
            ' count.
            If NTSCInt(oCleGsre.dttClie.Rows(0).Item("xx_punti")) = 0 Then
                Me.lbPunti.Text = NTSCStr(NTSCInt(oCleGsre.dttClie.Rows(0).Item("xx_punti")))
                Me.lbPunti.Visible = False
                Me.lbDescPunti.Visible = False
            Else
                Me.lbPunti.Text = NTSCStr(NTSCInt(oCleGsre.dttClie.Rows(0).Item("xx_punti")))
                GctlSetVisEnab(Me.lbPunti, True)
                GctlSetVisEnab(Me.lbDescPunti, True)
            End If

            ' With no prizes, the prize button is hidden. With prizes and bModGPE, the button
            ' appears with the points in its caption and the point labels are hidden. With prizes
            ' but without bModGPE, the labels keep the state set above.
            If oCleGsre.dttPremi.Rows.Count = 0 Then
                Me.cmdPremi.Visible = False

                If NTSCInt(oCleGsre.dttClie.Rows(0).Item("xx_punti")) > 0 Then
                    GctlSetVisEnab(Me.lbPunti, True)
                    GctlSetVisEnab(Me.lbDescPunti, True)
                End If

            Else
                If oCleGsre.bModGPE Then
                    GctlSetVisEnab(Me.cmdPremi, True)
                    Me.lbPunti.Visible = False
                    Me.lbDescPunti.Visible = False

                    ' The caption embeds the text of lbPunti; for example, 150 points gives "Premi
                    ' (|150| pt)".
                    Me.cmdPremi.Text = oApp.Tr(Me, 129750717136004471, "Premi (|" & Me.lbPunti.Text & "| pt)")
                    Me.cmdPremi.ImageText = Me.cmdPremi.Text
                End If
            End If

            ' Reached on every non-failing path, so the card button is refreshed together with the
            ' points.
            Me.VisualizzaTessera()

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub VisualizzaTessera()
        Dim drw As DataRow
        Dim dttT As New DataTable
        Dim Where As String = ""
        Dim i As Integer
        Dim ArrDrws() As DataRow

        Try
            ' If ApriTessere returns False, cmdTessera and the width of lbInfoClie keep their
            ' previous state.
            If Not oCleGsre.ApriTessere(NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")), dttT) Then Exit Sub

            'Eventualmente filtra solo per la destinazione Corrente
            If Not oCleGsre.bSoloPromoDestinazione Then
                Where = "0, "
            End If

            'Elimina tutte le tessere che non sono relative alla destinazione
            ArrDrws = dttT.Select("ret_coddest NOT IN (" & Where & NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_coddest")) & ")")
            For i = 0 To ArrDrws.Length - 1
                drw = ArrDrws(i)
                drw.Delete()
            Next
            ' Without AcceptChanges, the deleted rows would still count in Rows.Count below.
            dttT.AcceptChanges()

            If dttT.Rows.Count = 0 Then
                Me.cmdTessera.Visible = False
                ' The customer info label takes the wider width when the card button is hidden,
                ' and the narrower width when it is shown.
                lbInfoClie.Width = lMaxDescrClie
            Else
                GctlSetVisEnab(Me.cmdTessera, True)
                lbInfoClie.Width = lMinDescrClie

                ' Looks up the currently selected card, oCleGsre.lTessera, among the remaining
                ' cards. No match shows "Nessuna" in bold crimson.
                ArrDrws = dttT.Select("ret_codtes = " & oCleGsre.lTessera)
                If ArrDrws.Length = 0 Then
                    Me.cmdTessera.Text = oApp.Tr(Me, 129750744685932791, "Nessuna")
                    Me.cmdTessera.Font = New Font(Me.cmdTessera.Font, FontStyle.Bold)
                    Me.cmdTessera.ForeColor = Color.Crimson
                    Me.cmdTessera.ImageText = Me.cmdTessera.Text
                Else
                    Me.cmdTessera.Text = NTSCStr(ArrDrws(0).Item("ret_intest"))
                    ' Names longer than 13 characters keep their first 10 characters plus "...",
                    ' so a 20-character name becomes 13 characters. A name of exactly 13
                    ' characters is shown whole.
                    If Me.cmdTessera.Text.Length > 13 Then
                        Me.cmdTessera.Text = Me.cmdTessera.Text.Substring(0, 10) & "..."
                    End If

                    Me.cmdTessera.Font = New Font(Me.cmdTessera.Font, FontStyle.Regular)
                    Me.cmdTessera.ForeColor = Color.Black
                    Me.cmdTessera.ImageText = Me.cmdTessera.Text
                End If
            End If

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the whole control tree recursively. Only controls whose exact runtime type name is
    ''' SytaVan.NTSLabel are recoloured; subclasses are not matched by the string comparison.
    ''' </summary>
    Public Function ColoraBackColorLabel(ByVal oControl As Control, ByVal oColor As Color) As Boolean
        Dim i As Integer
        Try
            If oControl.GetType.ToString = "SytaVan.NTSLabel" Then
                oControl.BackColor = oColor
            End If
            For i = 0 To oControl.Controls.Count - 1
                ColoraBackColorLabel(oControl.Controls(i), oColor)
            Next

            Return True
        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Sub grRighe_EditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grRighe.EditorKeyDown
        Try
            If Me.grvRighe.FocusedColumn.Name = "ec_codart" Then
                ' Each key pressed while the article column is focused appends its Keys name and
                ' "§" to strEAN128Barcode. For example, pressing D1 appends "D1§".
                oCleGsre.strEAN128Barcode &= e.KeyCode.ToString & "§"
            End If

        Catch ex As Exception
            Dim stRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub grvRighe_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Dim stRet As String
        Dim i As Integer
        Dim dttP As New DataTable
        Try
            If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                ' A row with a non-zero xxo_listpromo always has its three price controls
                ' disabled. A row without one follows the RetailPrezzoEnab setting.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_listpromo")) = 0 Then
                    If oCleGsre.LeggiPers("RetailPrezzoEnab", dttP) Then
                        If CBool(dttP.Rows(0).Item("val")) Then
                            GctlSetVisEnab(ec_prezzo, False)
                            GctlSetVisEnab(ec_preziva, False)
                            GctlSetVisEnab(edPrezzo, False)
                        Else
                            Me.ec_prezzo.Enabled = False
                            Me.ec_preziva.Enabled = False
                            Me.edPrezzo.Enabled = False
                        End If
                    End If
                Else
                    Me.ec_prezzo.Enabled = False
                    Me.ec_preziva.Enabled = False
                    Me.edPrezzo.Enabled = False
                End If

                ' When RetailPrezzo0Enab is on, this block is evaluated after the one above and
                ' decides the price controls by whether the row's price is zero.
                If oCleGsre.LeggiPers("RetailPrezzo0Enab", dttP) Then
                    If CBool(dttP.Rows(0).Item("val")) Then
                        If NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo")) = 0 Then
                            GctlSetVisEnab(ec_prezzo, False)
                            GctlSetVisEnab(ec_preziva, False)
                            GctlSetVisEnab(edPrezzo, False)
                        Else
                            Me.ec_prezzo.Enabled = False
                            Me.ec_preziva.Enabled = False
                            Me.edPrezzo.Enabled = False
                        End If
                    End If
                End If
            End If

            ' Removing three times clears up to three subscriptions of each handler. Removing a
            ' handler that is not attached does nothing. Finally adds exactly one back, so the
            ' field updates below do not fire validation.
            For i = 0 To 2
                RemoveHandler edQuant.Validated, AddressOf edQuant_Validated
                RemoveHandler edSconto.Validated, AddressOf edSconto_Validated
                RemoveHandler edPrezzo.Validated, AddressOf edPrezzo_Validated
                RemoveHandler edAbbuono.Validated, AddressOf edAbbuono_Validated
            Next

            ' With no CORPO rows, the editors are zeroed and the method exits. The Finally block
            ' still reattaches the handlers.
            If Not dsGsre.Tables.Contains("CORPO") OrElse dsGsre.Tables("CORPO").Rows.Count = 0 Then
                Me.edQuant.Text = "0"
                Me.edSconto.Text = "0"
                Me.edPrezzo.Text = "0"
                Me.edAbbuono.Text = "0"
                Exit Sub
            End If

            Me.AggiornaValoriCampi()
            Me.SetRowState()

            Me.LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            Me.GrvRighe_RowColChange()
        Catch ex As Exception
            stRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If dttP IsNot Nothing Then dttP.Dispose()
            AddHandler edQuant.Validated, AddressOf edQuant_Validated
            AddHandler edSconto.Validated, AddressOf edSconto_Validated
            AddHandler edPrezzo.Validated, AddressOf edPrezzo_Validated
            AddHandler edAbbuono.Validated, AddressOf edAbbuono_Validated
        End Try
    End Sub

End Class
