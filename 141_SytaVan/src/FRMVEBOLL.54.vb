' Event handlers and helpers of FRMVEBOLL that act on the document being edited, through the
' business object oCleBoll (header table dttET, rows table dttEC) and the rows grid grvRighe. They
' fill et_coderog when et_codntra is entered, send the current row's article data to the child
' form in pnChildWing, send selected rows to the MES after a silent save, and keep the layout at 8
' when bInterfacciaNoIntestazione is set. They also open the documents listed by BNKSCONS and pick
' accessory articles through the ZOOMARTICO zoom. Where the grid has no current row, several steps
' fall back to the last dttEC row. Every handler passes exceptions to GestErr instead of raising
' them.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid.Columns
Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Alla modifica di et_codntra, se et_coderog non è indicato lo imposta a "I" e ne valida la descrizione
    ''' </summary>
    Public Sub edEt_codntra_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codntra.ValidatedAndChanged
        '
        Try
            '
            If edEt_codntra.Text <> "" And edEt_coderog.Text = " " Then
                ' Runs only when et_codntra has a value and et_coderog holds a single blank. The
                ' new code is then checked by ValCodiceDb against table TABEROG for DittaCorrente,
                ' with lbXx_coderog as the description label.
                edEt_coderog.Text = "I"
                '
                oMenu.ValCodiceDb(edEt_coderog.Text, DittaCorrente, "TABEROG", "", lbXx_coderog.Text, Nothing, "", "", "")
            End If
            '
        Catch ex As Exception
            '
            GestErr(ex, Me, "")
            '
        End Try
    End Sub

    ''' <summary>
    ''' Aggiorna le info articolo della riga corrente sulla wing
    ''' </summary>
    Public Overridable Function AggiornaWingArticoInfo() As Boolean
        '
        Dim strCodMag As String = ""
        ' Both codes stay empty when the grid has no current row, so the child still receives the
        ' full string with empty warehouse and article fields.
        Dim strCodArt As String = ""
        '
        Try
            '
            If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                strCodMag = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
                strCodArt = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
            End If
            '
            If tsBoll.Visible Then
                ' Control 0 of pnChildWing is cast to FRM__CHIL. If it is another type the cast
                ' throws, GestErr handles it and the function returns the default False.
                If pnChildWing IsNot Nothing AndAlso pnChildWing.Controls.Count > 0 Then
                    ' Thirteen values are joined with the ç separator in a fixed order: eight info
                    ' fields, then warehouse and article at positions nine and ten, then edInarr
                    ' and the two formula columns. An empty value still keeps its separator, so
                    ' the positions do not shift.
                    CType(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("ARTICO_INFODOC", edPreList.Text & "ç" & edUltCost.Text & "ç" & edSconto.Text & "ç" & edDispon.Text & "ç" & edDispNetta.Text & "ç" & edImpegnato.Text & "ç" & edOrdinato.Text & "ç" & edEsistenza.Text & "ç" & strCodMag & "ç" & strCodArt & "ç" & edInarr.Text & "ç" & edFormulacol1.Text & "ç" & edFormulacol2.Text)
                    '
                    If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                        ' A second request under the same key carries the table built by
                        ' CaricaDataTableGAPS. It is sent only when a row is current.
                        CType(pnChildWing.Controls(0), FRM__CHIL).ChiediAChildEx("ARTICO_INFODOC", "", CaricaDataTableGAPS())
                    End If
                    '
                End If
            End If
            '
            Return True
            '
        Catch ex As Exception
            '
            GestErr(ex, Me, "")
            '
        End Try
    End Function

    ''' <summary>
    ''' Invio delle righe all'MES, dopo aver eseguito un SALVA
    ''' </summary>
    Public Sub tlbInvioAMes_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInvioAMes.ItemClick
        '
        Dim strTipoModifica As String = "U"
        ' Saved so it can be restored once the save below has run with the flag forced to -1.
        Dim nOldRiapriDocSuSalva As Integer = oCleBoll.bRiapriDocSuSalva
        Dim strTipork As String
        Dim bOldSalvaSilent As Boolean
        '
        Try
            '
            strTipork = NTSCStr(oCleBoll.dttET.Rows(0)("et_tipork"))
            '
            If strTipork <> NTSTipoRk.Tipi.Nota_Prel__W AndAlso strTipork <> NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa Then
                ' The type comes from the first header row. Only Nota_Prel__W and
                ' Nota_Arr__ParentesiChiusa continue; any other type stops here, as does having no
                ' row with xx_sel = 'S'.
                oApp.MsgBoxErr(oApp.Tr(Me, 133822092274423381, "Per poter inviare le righe al MES il documento deve essere Nota di Prelievo oppure una Nota di Ricevimento"))
                '
                Exit Sub
            End If
            '
            If oCleBoll.dttEC.Select("xx_sel = 'S'").Length = 0 Then
                '
                oApp.MsgBoxErr(oApp.Tr(Me, 133822027882397647, "Non sono state selezionate righe per l'invio al MES"))
                '
                Exit Sub
            End If
            '
            ' Post del blocco in EDIT (se presente), e SALVA
            '
            oCleBoll.bRiapriDocSuSalva = -1
            ' The current bSalvaSilent is kept and set back right after the call, so only this
            ' save runs silently.
            bOldSalvaSilent = bSalvaSilent
            bSalvaSilent = True
            ' Calling the toolbar handler with Nothing arguments runs the normal save path. The
            ' result of the MES send is then read from oCleBoll.bResInvioAMes, not from a return
            ' value.
            tlbSalva_ItemClick(Nothing, Nothing)
            bSalvaSilent = bOldSalvaSilent
            '
            If oCleBoll.bResInvioAMes Then
                ' Which message appears depends only on bResInvioAMes, read after the save has
                ' completed.
                oApp.MsgBoxInfo(oApp.Tr(Me, 133822027919784997, String.Format("Operazione completata.{0}È stato eseguito il salvataggio dell'ordine.", vbCrLf)))
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 133822027936907295, String.Format("Invio dell'ordine al MES non riuscito.{0}", vbCrLf)))
            End If
            '
            oCleBoll.bRiapriDocSuSalva = nOldRiapriDocSuSalva
            '
        Catch ex As Exception
            '
            GestErr(ex, Me, "")
            '
        End Try
    End Sub

    ''' <summary>
    ''' Se configurato nelle interfacce di ingresso che non attivano il tab intestazione,
    ''' forza in automatico il layout 8
    ''' </summary>
    Public Overridable Sub liLayout_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles liLayout.SelectedValueChanged
        '
        Try
            '
            If oCleBoll.bInterfacciaNoIntestazione AndAlso liLayout.SelectedValue IsNot Nothing AndAlso NTSCInt(liLayout.SelectedValue) <> 8 Then
                '
                liLayout.SelectedValue = 8
                '
            End If
            '
        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
    End Sub

    ''' <summary>
    ''' Apertura della bolla indicata dal chiamante (BNKSCONS) che imposta la dtTOpens con le opportune chiavi
    ''' </summary>
    Public Overridable Function ApriDocDaBNKSCONS() As Boolean
        '
        Try
            '
            If oCallParams Is Nothing OrElse oCallParams.ctlPar1 Is Nothing OrElse DirectCast(oCallParams.ctlPar1, DataTable).Rows.Count = 0 Then Return False
            '
            ' Costruisce, a partire dalla dtOpens, un nuovo datatable con le chiavi dei documenti necessari
            '
            dttOpens = New DataTable
            dttOpens.Columns.Add("tm_tipork", GetType(String))
            dttOpens.Columns.Add("tm_anno", GetType(Integer))
            dttOpens.Columns.Add("tm_serie", GetType(String))
            dttOpens.Columns.Add("tm_numdoc", GetType(Integer))
            ' nOrdineAperturaMultisel selects the opening order. 1 sorts by key fields descending,
            ' 2 by document date descending, 3 by document date ascending, and any other value by
            ' key fields ascending.
            Dim strOrd As String = ""
            '
            If oCleBoll.nOrdineAperturaMultisel = 1 Then
                strOrd = "xxso_tipork DESC, xxso_anno DESC, xxso_serie DESC, xxso_numdoc DESC"
            ElseIf oCleBoll.nOrdineAperturaMultisel = 2 Then
                strOrd = "xxso_datdoc DESC, xxso_tipork DESC, xxso_serie DESC, xxso_numdoc DESC"
            ElseIf oCleBoll.nOrdineAperturaMultisel = 3 Then
                strOrd = "xxso_datdoc, xxso_tipork, xxso_serie, xxso_numdoc"
            Else
                strOrd = "xxso_tipork, xxso_anno, xxso_serie, xxso_numdoc"
            End If
            ' An empty filter returns every caller row, sorted by strOrd. Example: rows with the
            ' same type, year and series and numdoc 5 and 3 give 3 first under order 0 and 5 first
            ' under order 1; the first row becomes the document opened.
            For Each rw As DataRow In DirectCast(oCallParams.ctlPar1, DataTable).Select("", strOrd)
                ' Only the four xxso_ key columns are copied, into the tm_ columns created above,
                ' in the same position order.
                dttOpens.Rows.Add(New Object() {rw("xxso_tipork"), rw("xxso_anno"), rw("xxso_serie"), rw("xxso_numdoc")})
            Next
            ' Marks the copied keys as unchanged so dttOpens starts with no pending row states.
            dttOpens.AcceptChanges()
            '
            ' Se selezionato un solo documento, visualizza quello e lo apre,
            ' altrimenti apre il primo in sequenza
            '
            If dttOpens.Rows.Count = 0 Then
                '
                Return True
                '
            End If
            '

            bNoResetDttOpens = True
            ' With several documents, the first key is loaded into the selection fields while
            ' bNoResetDttOpens stays True, and dttOpens keeps all its rows. In every case the
            ' Finally block sets the flag back to False.
            If dttOpens.Rows.Count > 1 Then
                '
                cbTipoDoc.SelectedValue = NTSCStr(dttOpens.Rows(0)("tm_tipork"))
                edAnnoDoc.TextInt = NTSCInt(dttOpens.Rows(0)("tm_anno"))
                edSerieDoc.Text = NTSCStr(dttOpens.Rows(0)("tm_serie"))
                edNumDoc.TextInt = NTSCInt(dttOpens.Rows(0)("tm_numdoc"))
                '
            Else
                '
                cbTipoDoc.SelectedValue = NTSCStr(dttOpens.Rows(0)("tm_tipork"))
                edSerieDoc.Text = NTSCStr(dttOpens.Rows(0)("tm_serie"))
                ' With a single document, the flag is True only while the year is assigned. The
                ' number is assigned with it False, and dttOpens is then emptied before Apri runs.
                bNoResetDttOpens = True
                edAnnoDoc.TextInt = NTSCInt(dttOpens.Rows(0)("tm_anno"))
                bNoResetDttOpens = False
                edNumDoc.TextInt = NTSCInt(dttOpens.Rows(0)("tm_numdoc"))
                dttOpens.Clear()
            End If
            '
            Apri()
            '
            Return True
            '
        Catch ex As Exception
            '
            GestErr(ex, Me, "")
            '
        Finally
            '
            bNoResetDttOpens = False
            '
        End Try
    End Function

    ''' <summary>
    ''' Apertura della maschera di selezione articoli accessori con selezione dati
    ''' precaricati
    ''' </summary>
    Public Overridable Sub SelezionaArtAccessori()
        '
        Dim oClDp As New CLE__CLDP
        ' Stays Nothing unless one of the three branches below fills it.
        Dim dr As DataRow() = Nothing
        '
        Try
            '
            If grvRighe.FocusedColumn.Name <> "ec_codart" Then
                ' Focus moves to the article column first, so the later SetFocusedValue writes the
                ' chosen code into ec_codart.
                grvRighe.FocusedColumn = CType(ec_codart, GridColumn)
            End If
            '
            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                ' With no current row, the last dttEC row supplies the starting code for the zoom.
                NTSZOOM.strIn = NTSCStr(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_codart"))
            Else
                NTSZOOM.strIn = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
            End If
            '
            oClDp.nMagaz = NTSCInt(edEt_magaz.Text)
            ' Zoom filters: warehouse and price list come from the header fields, lContoCF from
            ' oCleBoll, and the article type is fixed to A.
            oClDp.nListino = NTSCInt(edEt_listino.Text)
            oClDp.lContoCF = oCleBoll.lContoCF
            oClDp.strTipoArticolo = "A"
            ' Determinazione della riga alla quale incollare gli articoli accessori
            If grvRighe.FocusedRowHandle < 0 Then
                ' Nessuna riga con focus: righe in ordine decrescente
                dr = dsBoll.Tables("CORPO").Select("", "ec_riga DESC")
            Else
                ' With a focused row, CORPO is filtered on one ec_riga value, taken from the
                ' current row or, if none, from the last dttEC row. With no focused row handle,
                ' every CORPO row is taken, highest ec_riga first.
                If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                    ' Non c'è DataRow su riga corrente: si prende l'ultima riga
                    '
                    dr = dsBoll.Tables("CORPO").Select("ec_riga = " & NTSCInt(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_riga")).ToString, " ec_riga DESC")
                Else
                    dr = dsBoll.Tables("CORPO").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString, " ec_riga DESC")
                End If
            End If
            ' 
            If dr.Length > 0 Then
                ' The article of the first matching row is passed to the zoom as strCodartAcc.
                oClDp.strCodartAcc = NTSCStr(dr(0)("ec_codart"))
            End If
            '
            oClDp.bTipoProposto = False
            ' The zoom result comes back either as a table of chosen articles in oParam or as a
            ' single code in strOut. The table is checked first.
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oClDp)
            '
            If oClDp.oParam IsNot Nothing Then
                '
                Dim dtt As DataTable = DirectCast(oClDp.oParam, DataTable)
                If dtt.Rows.Count = 0 Then Exit Sub
                '
                Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131952297866711227, "Sostituire il codice originale sulla riga (Si), oppure aggiungere gli articoli accessori nelle righe successive(No)?"))
                    '
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Yes: the first chosen code replaces the focused cell. Only when more
                        ' rows were chosen is that first row deleted and the rest passed to
                        ' AddArticoli with dr(0). For example, three chosen rows give one
                        ' replacement and two added rows, while one chosen row gives only the
                        ' replacement.
                        grvRighe.SetFocusedValue(dtt.Rows(0)("codart"))
                        If dtt.Rows.Count > 1 Then
                            dtt.Rows(0).Delete()
                            dtt.AcceptChanges()
                            If oCleBoll.AddArticoli(dr(0), dtt) Then
                                dcBollRighe.MoveLast()
                            End If
                        End If
                    Case System.Windows.Forms.DialogResult.No
                        ' No: the current row is first saved by RecordSalva, and only if that
                        ' succeeds are all chosen rows passed to AddArticoli. The cursor moves to
                        ' the last row only when the add succeeds.
                        If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                            If oCleBoll.AddArticoli(dr(0), dtt) Then
                                dcBollRighe.MoveLast()
                            End If
                        End If
                End Select
                '
            Else
                If oClDp.strOut <> "" Then
                    Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132406599675815539, "Sostituire il codice originale sulla riga?"))
                        Case System.Windows.Forms.DialogResult.Yes
                            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                                ' A single code is written into ec_codart of the current row, or
                                ' of the last dttEC row when the grid has none. Answering No
                                ' leaves the row unchanged.
                                oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_codart") = oClDp.strOut
                            Else
                                grvRighe.NTSGetCurrentDataRow()("ec_codart") = oClDp.strOut
                            End If
                        Case System.Windows.Forms.DialogResult.No

                    End Select
                End If
            End If
            '
        Catch ex As Exception
            '
            GestErr(ex, Me, "")
        End Try
    End Sub


End Class
