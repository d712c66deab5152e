' Toolbar handlers for the body grid of an order document: copying a line, pasting it as a new
' line, inserting a line between two others, and opening a product configurator on the focused
' article. Every handler first calls oCleGsor.RecordSalva on the grid's current position and stops
' if that save fails, so it never works on an unsaved line. Copy and paste share state only
' through lRigaCopiata, which copy fills with the source line's ec_riga number and paste reads
' back. During paste oCleGsor.bInIncollaRiga stays True until the Finally block clears it.
Imports BE
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__FILT
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__AZIE
Imports SytaVan.CLE__DOCU
Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region "Dichiarazione Variabili"

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Records which line to copy by its ec_riga number, not by row object, so paste later looks it
    ''' up again and notices if it is gone.
    ''' </summary>
    Public Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
          Handles tlbCopiaRiga.ItemClick
        Try
            ' Both checks are needed: the grid can have focus while sitting on the empty new-row
            ' line, where there is no data row to copy.
            If grRighe.ContainsFocus = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479550218049, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479609594569, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
                Exit Sub
            End If
            ' If the current line fails to save, lRigaCopiata keeps its previous value.
            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
            lRigaCopiata = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga"))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a new body line that takes the copied line's values, leaves ec_riga unset, and then
    ''' saves it as the last row.
    ''' </summary>
    Public Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
          Handles tlbIncollaRiga.ItemClick
        Dim rwSource() As DataRow = Nothing
        Dim nProgr As Integer = 0

        Try
            ' Documents whose et_tipork is "H" are refused before any row is touched.
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di ORDINI DI PRODUZIONE non consentito."))
                Exit Sub
            End If
            ' Zero means nothing has been copied yet, because ec_riga numbers are always looked up
            ' as non-zero here.
            If lRigaCopiata = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479729753895, "Utilizzare prima la funzione 'Copia riga'"))
                Exit Sub
            End If
            ' Paste is allowed only when the grid has focus and no existing data row is current,
            ' that is, on the grid's empty append line.
            If grRighe.ContainsFocus = False Or grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479816631119, "Posizionarsi sull'ultima riga della griglia del corpo del documento"))
                Exit Sub
            End If
            ' The source is searched again by number, so a line deleted after copying gives an
            ' empty result instead of stale data.
            rwSource = oCleGsor.dttEC.Select("ec_riga = " & lRigaCopiata.ToString)
            If rwSource.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048479867882431, "Impossibile incollare la riga: non è stata trovata la riga n° |" _
                               & lRigaCopiata.ToString & "| copiata."))
                Exit Sub
            End If
            ' The flag is raised before the row is added, so that code reacting to the new row can
            ' tell it apart from a line typed by hand; Finally always lowers it, even on error.
            oCleGsor.bInIncollaRiga = True
            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            With dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)
                ' codditt is first set to "." and then to the current company, so the row always
                ' ends up with DittaCorrente.
                .Item("codditt") = "."
                .Item("codditt") = DittaCorrente
                .Item("ec_magaz") = rwSource(0).Item("ec_magaz")
                .Item("ec_magaz2") = rwSource(0).Item("ec_magaz2")
                .Item("ec_codart") = rwSource(0).Item("ec_codart")
                .Item("ec_fase") = rwSource(0).Item("ec_fase")
                .Item("ec_datcons") = rwSource(0).Item("ec_datcons")
                .Item("ec_unmis") = rwSource(0).Item("ec_unmis")
                .Item("ec_descr") = rwSource(0).Item("ec_descr")
                .Item("ec_colli") = rwSource(0).Item("ec_colli")
                .Item("ec_quant") = rwSource(0).Item("ec_quant")
                .Item("ec_preziva") = rwSource(0).Item("ec_preziva")
                .Item("ec_prezvalc") = rwSource(0).Item("ec_prezvalc")
                .Item("ec_prezzo") = rwSource(0).Item("ec_prezzo")
                .Item("ec_scont1") = rwSource(0).Item("ec_scont1")
                .Item("ec_scont2") = rwSource(0).Item("ec_scont2")
                .Item("ec_scont3") = rwSource(0).Item("ec_scont3")
                .Item("ec_scont4") = rwSource(0).Item("ec_scont4")
                .Item("ec_scont5") = rwSource(0).Item("ec_scont5")
                .Item("ec_scont6") = rwSource(0).Item("ec_scont6")
                .Item("ec_codiva") = rwSource(0).Item("ec_codiva")
                .Item("ec_commen") = rwSource(0).Item("ec_commen")
                .Item("ec_note") = rwSource(0).Item("ec_note")
                .Item("ec_controp") = rwSource(0).Item("ec_controp")
                .Item("ec_stasino") = rwSource(0).Item("ec_stasino")
                .Item("ec_provv") = rwSource(0).Item("ec_provv")
                .Item("ec_provv2") = rwSource(0).Item("ec_provv2")
                .Item("ec_prelist") = rwSource(0).Item("ec_prelist")
                .Item("ec_codcfam") = rwSource(0).Item("ec_codcfam")
                .Item("ec_commeca") = rwSource(0).Item("ec_commeca")
                .Item("ec_subcommeca") = rwSource(0).Item("ec_subcommeca")
                .Item("ec_codcena") = rwSource(0).Item("ec_codcena")
                .Item("ec_coddivi") = rwSource(0).Item("ec_coddivi")
                .Item("ec_desint") = rwSource(0).Item("ec_desint")
                .Item("ec_codvuo") = rwSource(0).Item("ec_codvuo")
                .Item("ec_confermato") = rwSource(0).Item("ec_confermato")
                .Item("ec_lotto") = rwSource(0).Item("ec_lotto")
                .Item("ec_ricimp") = rwSource(0).Item("ec_ricimp")
                .Item("ec_misura1") = rwSource(0).Item("ec_misura1")
                .Item("ec_misura2") = rwSource(0).Item("ec_misura2")
                .Item("ec_misura3") = rwSource(0).Item("ec_misura3")
                .Item("ec_umprz") = rwSource(0).Item("ec_umprz")
                .Item("ec_datini") = rwSource(0).Item("ec_datini")
                .Item("ec_datfin") = rwSource(0).Item("ec_datfin")
            End With
            ' The per-line quantity table ec_quant01 to ec_quant24 is copied only when dttECTC
            ' exists and has a row for the source line.
            If Not oCleGsor.dttECTC Is Nothing Then
                rwSource = oCleGsor.dttECTC.Select("ec_riga = " & lRigaCopiata.ToString)
                If rwSource.Length > 0 Then
                    For nProgr = 1 To 24
                        ' The target is the last row of dttECTC, which the code takes to be the
                        ' companion row created for the line just added.
                        oCleGsor.dttECTC.Rows(oCleGsor.dttECTC.Rows.Count - 1).Item("ec_quant" & nProgr.ToString("00")) = rwSource(0).Item("ec_quant" & nProgr.ToString("00"))
                    Next nProgr
                End If
            End If
            ' Saves by the last index of dttEC, the position of the appended row; its return value
            ' is ignored, unlike in the other handlers.
            oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing)
            grvRighe.MoveLast()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleGsor.bInIncollaRiga = False
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new line whose ec_riga lies halfway between the focused line and the line numbered
    ''' just before it.
    ''' </summary>
    Public Overridable Sub tlbInsRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
          Handles tlbInsRiga.ItemClick
        Dim nRigaInizio As Integer = 0
        Dim nNumRiga As Integer = 0
        Dim rwSource() As DataRow = Nothing
        Dim nProgr As Integer = 0

        Try

            ' An empty body has no line to insert before, so the handler exits without a message.
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then Exit Sub
            ' A negative handle means the focus is on the new-row line or on no data row.
            If grvRighe.FocusedRowHandle < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480017261255, "Posizionarsi prima su una riga già compilata"))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
            ' Sorting the lower-numbered lines in descending order puts the nearest previous
            ' number first; if there is none, nRigaInizio stays 0.
            rwSource = dsGsor.Tables("CORPO").Select(("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString), "ec_riga DESC")
            If rwSource.Length > 0 Then nRigaInizio = NTSCInt(rwSource(0).Item("ec_riga"))
            nNumRiga = NTSCInt(Fix(NTSCDec((NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")) - nRigaInizio) / 2) + nRigaInizio))
            ' When the gap is only 1, the midpoint equals an existing number, so the insert is
            ' refused instead of creating a duplicate.
            If dsGsor.Tables("CORPO").Select("ec_riga = " & nNumRiga.ToString).Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480148983377, "Impossibile inserire una riga intermedia; riga |" _
                               & nNumRiga.ToString & "| già presente nel corpo del documento"))
                Exit Sub
            End If
            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1).Item("codditt") = "."
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1).Item("codditt") = DittaCorrente
            ' ec_riga is assigned explicitly here, whereas paste leaves it empty.
            dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1).Item("ec_riga") = nNumRiga
            ' Steps the line counter back by its own increment, because this line takes the
            ' computed midpoint number rather than a counter value.
            oCleGsor.lCrighe -= oCleGsor.nIncremContatoreRiga
            ' Looks up the new line by its number among the visible rows, so focus follows it
            ' wherever the grid's order places it.
            For nProgr = 0 To grvRighe.RowCount - 1
                If NTSCInt(grvRighe.GetRowCellValue(nProgr, "ec_riga")) = nNumRiga Then
                    grvRighe.FocusedRowHandle = nProgr
                    grvRighe.NTSGetCurrentDataRow.SetAdded()
                    Exit For
                End If
            Next nProgr

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens one of two configurator child forms for the article on the focused body line, chosen
    ''' by a company module bit.
    ''' </summary>
    Public Overridable Sub tlbApriConfiguratore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
           Handles tlbApriConfiguratore.ItemClick

        Dim sCodArt As String = ""
        Dim nRiga As Integer = 0

        Try

            ' The row handle is captured before saving, so the same line can be focused again if
            ' the save moves the focus.
            nRiga = grvRighe.FocusedRowHandle

            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub

            ' The configurator opens only from the article code cell of a focused body grid.
            If grRighe.Focused = False Or grvRighe.FocusedColumn.Name <> "ec_codart" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, "Per poter aprire il 'Configuratore di Prodotto'" & vbCrLf &
                                                "è necessario posizionarsi sul corpo dell'ordine" & vbCrLf &
                                                "in corrispondenza del campo 'Cod. Articolo'."))
                Exit Sub
            End If

            If grvRighe.FocusedRowHandle <> nRiga Then
                grvRighe.FocusedRowHandle = nRiga
                grvRighe.FocusedColumn = Me.ec_codart
            End If

            ' Bit 1 of the company's extra-module mask selects BSCPCONP; without it BSCPCOPR is
            ' used.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 1) <> 0 Then

                'Leggo il Codice Articolo
                sCodArt = NTSCStr(Me.grvRighe.GetFocusedRowCellValue(Me.ec_codart)).ToString.PadLeft(CodartMaxLen)

                'Se il Codice Articolo è vuoto caio il Configuratore Articoli in modalità Inserimento
                If sCodArt.Trim = "" Then
                    ' A blank code opens the configurator for a new article; the "NUOVO;" prefix
                    ' and the padded code go in the parameter string.
                    sCodArt = "NUOVO;" & sCodArt
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134919278000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, sCodArt, True, True)

                    ' The cell receives whatever sCodArt holds after RunChild returns.
                    If sCodArt <> "" Then
                        Me.grvRighe.SetFocusedValue(sCodArt)
                    Else

                    End If
                Else
                    ' An existing code is passed with the "APRI ;" prefix, left-padded to
                    ' CodartMaxLen.
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134930666000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, "APRI ;" & sCodArt, True, True)
                End If
            Else

                ' Parameter format: "APRI;", the code right-padded to CodartMaxLen, a comma, then
                ' the document date as dd/MM/yyyy right-aligned in 10 characters, e.g. "APRI;ART1
                ' ,05/03/2024".
                sCodArt = "APRI;" & NTSCStr(Me.grvRighe.GetFocusedRowCellValue(Me.ec_codart)).PadRight(CodartMaxLen) &
                            "," & Microsoft.VisualBasic.Right("          " & NTSCDate(Me.edet_datdoc.Text).ToString("dd/MM/yyyy"), 10)

                oMenu.RunChild("BSCPCOPR", "CLSCPCOPR", oApp.Tr(Me, 128776134942678000, "Configuratore di prodotto"), DittaCorrente, "", "", Nothing, sCodArt, True, True)

            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region


End Class
