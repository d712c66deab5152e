' Keeps the document-lines grid and its side panels in step with the focused line, and forwards
' model-combo changes into the document header. grvRighe_NTSFocusedRowChanged and
' grvRighe_NTSFocusedColumnChanged both call GrvRighe_RowColChange, which rebinds the
' unit-of-measure combo to dttUm and locks or unlocks linked columns from the current DataRow. The
' row handler also reloads the article panel and availability, and the column handler may open the
' TCO detail through tlbDettaglioTCO_ItemClick. The lot zoom writes its result back into the
' focused row. Shared state is held in oCleBoll, dsBoll, dttUm and strLastColEdited.
Imports System.Data
Imports System.Math
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "Gestione anagrafica N Righe"

    ''' <summary>
    ''' Runs on every row change; availability and applied discounts are recalculated only when the
    ''' row has an article code.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Dim strRowError As String = ""

        Try
            GctlSetEnable(grvRighe)

            ' These guards return before any cell is read, so a missing or empty CORPO table, or a
            ' row with no ec_riga value, leaves the panels untouched.
            If dsBoll.Tables("CORPO") Is Nothing Then Exit Sub
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then Exit Sub
            If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

            CaricaWingArticolo()

            ' Empty ec_riga with no DataRow marks the new-item row. The grid scrolls fully left
            ' and focus goes to the last edited column if strLastColEdited is set, otherwise to
            ' ec_matric when that column is shown, otherwise to ec_codart.
            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                grvRighe.LeftCoord = 0
                If ec_matric.Visible Then
                    If strLastColEdited <> "" Then
                        grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
                    Else
                        grvRighe.FocusedColumn = ec_matric
                    End If
                Else
                    grvRighe.FocusedColumn = ec_codart
                End If
            End If

            GestisciGrigliaTCO()

            ' With a blank code, every availability and price box is reset to "0" and the
            ' article-bound columns go through GctlSetVisEnab. The method then returns, so
            ' LeggiDisponibilitaArticolo and CalcolaSceffAppl are skipped.
            If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then
                edPreList.Text = "0"
                edUltCost.Text = "0"
                edSconto.Text = "0"
                edDispon.Text = "0"
                edDispNetta.Text = "0"
                edImpegnato.Text = "0"
                edOrdinato.Text = "0"
                edEsistenza.Text = "0"
                edInarr.Text = "0"
                edFormulacol1.Text = "0"
                edFormulacol2.Text = "0"
                GctlSetVisEnab(ec_quant, False)
                GctlSetVisEnab(ec_unmis, False)
                GctlSetVisEnab(ec_codart, False)
                GctlSetVisEnab(ec_commeca, False)
                GctlSetVisEnab(xxo_lottox, False)
                GctlSetVisEnab(ec_sublottof, False)
                GctlSetVisEnab(ec_lottof, False)

                Call AggiornaWingArticoInfo()
                Exit Sub
            End If

            ' The branches are tested in order and the first match wins. Quantity is locked on a
            ' row with nonzero xxo_codtagl; then on an existing document with bCarProdInAvlavp and
            ' header et_tipork "T", unless it is a terzista or bSbloccaQtaTempiCarProd is set;
            ' then for a retail model or bCa2InCG. Otherwise GctlSetVisEnab decides.
            If NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
                ec_quant.Enabled = False
            ElseIf (Not oCleBoll.bNew) And (oCleBoll.bCarProdInAvlavp) And (oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T") And (Not oCleBoll.bTerzista) And (Not oCleBoll.bSbloccaQtaTempiCarProd) Then
                ec_quant.Enabled = False
            ElseIf (NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S") Or (bCa2InCG) Then
                ec_quant.Enabled = False
            Else
                Call GctlSetVisEnab(ec_quant, False)
            End If

            ' Availability is read for the article, magazzino, fase and commessa of the focused
            ' row, with "?" passed as the last argument.
            Call LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))
            GrvRighe_RowColChange()


        Catch ex As Exception
            ' Errors are passed to GestErr with the form and are not rethrown, so focus still
            ' moves.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes column states first, then applies focus rules for the column just entered.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSFocusedColumnChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged
        Try
            GrvRighe_RowColChange()

            If NTSCInt(edNumDoc.Text) = 0 Then 'SECONDO ENTRY DI DOCUMENTI E' 0 (A MEZZO TCO PER ES.)
                Exit Sub
            End If

            ' On the new-item row with bNuoveRigheBloccaFocusSuCodart set, focus is forced back to
            ' ec_codart and the TCO, barcode and multiselection steps are skipped.
            If grvRighe.NTSGetCurrentDataRow() Is Nothing AndAlso oCleBoll.bNuoveRigheBloccaFocusSuCodart Then
                grvRighe.FocusedColumn = ec_codart
                Exit Sub
            End If

            ' Leaving codart, fase or magaz reloads the article panel, because these are the
            ' values the availability read depends on.
            If Not e.PrevFocusedColumn Is Nothing Then
                If e.PrevFocusedColumn.Name = "ec_codart" OrElse e.PrevFocusedColumn.Name = "ec_fase" OrElse e.PrevFocusedColumn.Name = "ec_magaz" Then
                    CaricaWingArticolo()
                End If
            End If

            'Verifica se siamo in modalità TCO e quindi gestiamo righe contigue
            'se siamo in nuova riga e stiamo andando su colonna quantità bisogna aprire TCO
            'se siamo in modifica e siamo andati su colonna quantità bisogna verificare dal confronto del codice articolo se si sono fatte delle modifiche e allora riaprire il TCO
            If oCleBoll.bModTCO AndAlso grvRighe.FocusedColumn.Name = "ec_quant" AndAlso grvRighe.NTSGetCurrentDataRow() IsNot Nothing AndAlso grvRighe.NTSGetCurrentDataRow().RowState = DataRowState.Added AndAlso
                     NTSCInt(grvRighe.NTSGetCurrentDataRow()("xxo_codtagl")) <> 0 AndAlso (Not oCleBoll.bUsaNuovaSelezioneQtaTCO Or oCleBoll.bUsaNuovaSelezioneQtaTCO And NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_gesvar")) = "J") Then
                ' Opens the TCO detail when entering quantity on an added row with nonzero
                ' xxo_codtagl. And binds tighter than Or, so the last test is Not flag Or (flag
                ' And gesvar = "J"). With bUsaNuovaSelezioneQtaTCO False it always opens; with
                ' True it opens only when xxo_gesvar is "J".
                Call tlbDettaglioTCO_ItemClick(tlbDettaglioTCO, Nothing)
            ElseIf oCleBoll.bModTCO AndAlso grvRighe.FocusedColumn.Name = "ec_quant" AndAlso grvRighe.NTSGetCurrentDataRow() IsNot Nothing AndAlso grvRighe.NTSGetCurrentDataRow().RowState = DataRowState.Modified AndAlso
                     NTSCInt(grvRighe.NTSGetCurrentDataRow()("xxo_codtagl")) <> 0 AndAlso NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).Trim <> "" AndAlso oCleBoll.bUsaNuovaSelezioneQtaTCO AndAlso
                     NTSCStr(dsBoll.Tables("CORPO").Rows(dcBollRighe.Position)("ec_codart")) <> NTSCStr(dsBoll.Tables("CORPO").Rows(dcBollRighe.Position)("ec_codart", DataRowVersion.Original)) Then
                ' On a modified row the detail is reopened only in the new-selection mode, and
                ' only when the CORPO row at dcBollRighe.Position has a current ec_codart
                ' different from its Original version, e.g. code changed from A to B.
                Call tlbDettaglioTCO_ItemClick(tlbDettaglioTCO, Nothing)
            End If

            'Se durante l'inserimento di nuove righe digitalmente i lettori barcode mandano una conferma ad ogni riga
            If Not e Is Nothing AndAlso Not e.PrevFocusedColumn Is Nothing AndAlso oCleBoll.bConfermaRigaBarcode Then
                ' Fires only when focus moves from ec_matric to the column whose AbsoluteIndex is
                ' exactly one higher. Then a non-blank matric on a row that is not Unchanged makes
                ' the grid call NTSNuovo on ec_matric.
                If e.PrevFocusedColumn.Name = "ec_matric" And oCleBoll.bConfermaRigaBarcode And e.PrevFocusedColumn.AbsoluteIndex = e.FocusedColumn.AbsoluteIndex - 1 Then
                    If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                        If DirectCast(grvRighe, GridView).GetRowCellValue(grvRighe.FocusedRowHandle, "ec_matric").ToString.Trim <> "" And grvRighe.NTSGetCurrentDataRow().RowState <> DataRowState.Unchanged Then
                            grvRighe.NTSNuovo("ec_matric")
                        End If
                    End If
                End If
            End If

            ' A focused column whose NTSTipoColonna is "C" becomes the multiselection column
            ' itself; any other column falls back to xx_sel.
            If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                If CType(grvRighe.Columns(grvRighe.FocusedColumn.Name), NTSGridColumn).NTSTipoColonna = "C" Then
                    grvRighe.NTSColonnaMultiselezione = grvRighe.FocusedColumn.Name
                Else
                    grvRighe.NTSColonnaMultiselezione = xx_sel.Name
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once done, or early when oCleBoll or dttUm is not yet set. On an exception the
    ''' function ends without Return and yields False.
    ''' </summary>
    Public Overridable Function GrvRighe_RowColChange() As Boolean

        Try
            If oCleBoll Is Nothing Then Return True
            If dttUm Is Nothing Then Return True


            ' With no current DataRow, the unit combo is rebound to the full dttUm list and the
            ' unit column is locked.
            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                If Not ec_unmis.ColumnEdit Is Nothing Then
                    CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                End If
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_unmis, False)
            End If

            AbilitaDisabilitaRigaNum()

            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                ec_salcon.Enabled = False
                ec_npsalcon.Enabled = False
            Else
                ' A line linked to an order (ec_ornum > 0) or to ec_npnum > 0 keeps its unit
                ' locked, and so does a retail model. The salcon flags, by contrast, stay editable
                ' via GctlSetVisEnab for any nonzero number, negatives included.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ornum")) > 0 Or NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_npnum")) > 0 Then
                    If Not ec_unmis.ColumnEdit Is Nothing Then
                        CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                    End If
                    ec_unmis.Enabled = False
                ElseIf oCleBoll.dttETC.Rows.Count > 0 AndAlso NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
                    ec_unmis.Enabled = False
                Else
                    GctlSetVisEnab(ec_unmis, False)
                End If
                If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ornum")) = 0 Then
                    ec_salcon.Enabled = False
                Else
                    GctlSetVisEnab(ec_salcon, False)
                End If
                If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_npnum")) = 0 Then
                    ec_npsalcon.Enabled = False
                Else
                    GctlSetVisEnab(ec_npsalcon, False)
                End If

                With grvRighe.NTSGetCurrentDataRow
                    ' Each evade flag is locked only for its own row type with quantity already
                    ' evaded: nprflevas for tipork "W" with nonzero ec_nprquaeva, and inarflevas
                    ' for tipork ")" with nonzero ec_inarquaeva.
                    If NTSCStr(.Item("ec_tipork")) = "W" AndAlso NTSCDec(.Item("ec_nprquaeva")) <> 0 Then
                        ec_nprflevas.Enabled = False
                    Else
                        GctlSetVisEnab(ec_nprflevas, False)
                    End If
                    If NTSCStr(.Item("ec_tipork")) = ")" AndAlso NTSCDec(.Item("ec_inarquaeva")) <> 0 Then
                        ec_inarflevas.Enabled = False
                    Else
                        GctlSetVisEnab(ec_inarflevas, False)
                    End If
                End With
            End If

            If Not (ec_unmis.ColumnEdit) Is Nothing Then
                CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                ' When the unit column is focused on a row with a code, the dropdown list is
                ' hidden and the accepted values become the article's units from GetArticoUnMis, a
                ' "§"-joined string.
                If grvRighe.FocusedColumn.Name = "ec_unmis" And NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim <> "" Then
                    grvRighe.liListCmb.Visible = False
                    ec_unmis.NTSComboValueOk = oCleBoll.GetArticoUnMis(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)), False)
                    ' The test matches whole codes between "§" separators, so a current unit found
                    ' inside another code (e.g. "PZ" in "PZC") is still appended.
                    If grvRighe.NTSGetCurrentDataRow().RowState <> DataRowState.Added AndAlso Not ("§" & NTSCStr(ec_unmis.NTSComboValueOk) & "§").Contains("§" & NTSCStr(grvRighe.GetFocusedRowCellValue(ec_unmis)) & "§") Then
                        ' Example: accepted "PZ§CF" and a saved row unit "KG" give "PZ§CF§KG", so
                        ' an already stored unit stays valid. Added rows do not get this
                        ' extension.
                        ec_unmis.NTSComboValueOk &= "§" & NTSCStr(grvRighe.GetFocusedRowCellValue(ec_unmis))
                    End If
                End If
            End If

            ' MES column states are refreshed only when bModMES is set.
            If oCleBoll.bModMES Then Call EnableOrDisableMesColumns()

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Function

    ''' <summary>
    ''' Opens the lot management zoom for the focused line and stores the returned lot in
    ''' xxo_lottox.
    ''' </summary>
    Public Overridable Sub xxo_lottox_NTSZoomGest(sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest

        Dim objZoom As New CLE__CZOO
        Dim bAggiorna As Boolean = True
        Dim ctlTemp As Control = New Control
        Dim cleDett As New CLE__CLDP

        Try
            ValidaLastControl()

            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183074695294, "Posizionarsi prima su una riga con codice articolo impostato"))
                Exit Sub
            End If

            If NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115002254000, "Indicare prima il codice articolo"))
                Exit Sub
            End If

            ' OPEN opens the existing lot without update. The parameter is "APRI;", then the code
            ' right-padded to CodartMaxLen, then ec_lotto left-padded with zeros to nine digits
            ' (lot 42 gives "000000042"), then ";". Any other event sends "NUOV;" with nine zeros
            ' and keeps bAggiorna True.
            If e.TipoEvento = "OPEN" Then
                bAggiorna = False
                cleDett.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).PadRight(CodartMaxLen) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_lotto")).PadLeft(9, "0"c) & ";"
            Else
                cleDett.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).PadRight(CodartMaxLen) & ";" & "000000000" & ";"
            End If

            ' ctlTemp only carries the current xxo_lottox text into OpenChildGest.
            ctlTemp.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
            NTSZOOM.OpenChildGest(ctlTemp, "ZOOMANALOTTI", DittaCorrente, bAggiorna, cleDett)

            ' A reply that is non-blank and no longer begins with the APRI; or NUOV; request
            ' prefix is taken as the chosen lot. It is written to the row and the editor is
            ' refreshed; an untouched reply leaves the row unchanged.
            If cleDett.strParam.Trim <> "" And Strings.Left(cleDett.strParam, 5).ToUpper <> "APRI;" And Strings.Left(cleDett.strParam, 5).ToUpper <> "NUOV;" Then
                grvRighe.NTSGetCurrentDataRow()("xxo_lottox") = cleDett.strParam
                grvRighe.RefreshEditor(True)
            End If

            ' The zoom is flagged as handled and focus returns to the grid.
            e.ZoomHandled = True
            grRighe.Focus()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Sub

#End Region

#Region "Personalizzazione griglia utente"

    ''' <summary>
    ''' Reapplies the price-column rules whenever the user layout changes. ec_prezvalc is hidden for
    ''' currency 0, and ec_preziva is hidden when scorporo is off. ec_prezzo stays enabled only when
    ''' both the currency is 0 and scorporo is off.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSLayoutChanged(sender As Object, e As EventArgs) Handles grvRighe.NTSLayoutChanged

        Try
            If NTSCInt(edEt_valuta.Text) = 0 Then
                If ec_prezvalc.Visible Then ec_prezvalc.Visible = False
            Else
                If ec_prezzo.Enabled Then ec_prezzo.Enabled = False
            End If

            If Not ckEt_scorpo.Checked Then
                If ec_preziva.Visible Then ec_preziva.Visible = False
            Else
                If ec_prezzo.Enabled Then ec_prezzo.Enabled = False
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' RicercaDoc is called before the new model is stored in strModelloDoc.
    ''' </summary>
    Public Overridable Sub ceModd_NTSModelloChanged(sender As Object, strDato As String) Handles ceModd.NTSModelloChanged
        Try
            RicercaDoc()

            oCleBoll.strModelloDoc = strDato

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ceModd_NTSModelloTipoDocChanged(sender As Object, strValore As String) Handles ceModd.NTSModelloTipoDocChanged
        Try
            ' An empty value leaves the selected document type as it is.
            If strValore <> "" Then
                cbTipoDoc.SelectedValue = strValore
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub


    Public Overridable Sub ceModd_NTSModelloSerieChanged(sender As Object, strValore As String) Handles ceModd.NTSModelloSerieChanged

        Try
            ' The model's series is copied only outside document loading, so a loaded document
            ' keeps its own series.
            If bInLoadDoc = False Then
                edSerieDoc.Text = strValore
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub


End Class
