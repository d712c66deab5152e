' Part of a form class that adapts the document screen to the selected document type and runs the
' document search. The search fills the SEDOC grid from dsSedo. The form also handles barcode
' entry that appends rows to the lines grid, and can strip the screen down to the save/restore
' toolbar and the document total when oCleBoll asks for no header. GestisciBarcodeIn sets
' bBarcodeInCellMatric, which edBarcodeIn_Leave later reads to decide which line column receives
' each scanned code. RicercaDoc rebuilds dsSedo and dcSedo on every search, and it also opens
' documents directly through Apri or ApriDocRicerca when a single document is identified.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Filled only by RicercaDoc from ZoomSelezioneDocumenti. Its SEDOC table gains the extra xx_
    ''' columns before being bound to grSedoc through dcSedo, and it is replaced on each search.
    ''' </summary>
    Public dsSedo As System.Data.DataSet


    ''' <summary>
    ''' Only the listed type codes use the ZOOMANAGRAC zoom for edConto; any other value, including
    ''' no selection, falls to ZOOMANAGRAF.
    ''' </summary>
    Public Overridable Sub ConfiguraZoomContoHome()
        Try
            Select Case cbTipoDoc.SelectedValue
                Case "A", "B", "C", "D", "N", "E", "W", "Z", "F", "I", "S"
                    edConto.NTSSetParamZoom("ZOOMANAGRAC")
                Case Else
                    edConto.NTSSetParamZoom("ZOOMANAGRAF")
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The status control is shown through GctlSetVisible only for the listed types and is hidden
    ''' directly for every other type.
    ''' </summary>
    Public Overridable Sub VisualizzaStatusFE()
        Try
            Select Case cbTipoDoc.SelectedValue
                Case "A", "D", "E", "N", "£", "S", "P"
                    '   Tipi documento attivabili per la fatturazione elettronica
                    GctlSetVisible(xx_festatus)
                Case Else
                    xx_festatus.Visible = False
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edNumDoc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles edNumDoc.KeyDown
        Try
            ' Val yields 0 for non-numeric text, so only a number strictly between 0 and 999999999
            ' opens the document; the Enter key is then consumed without tab emulation.
            If e.KeyCode = Keys.Enter And Val(edNumDoc.Text) > 0 And Val(edNumDoc.Text) < 999999999 Then
                Apri()
                NTSKeyDownEnterNotEmulateTabNow()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only acts when oCleBoll.bInterfacciaNoIntestazione is set, so calling it otherwise leaves
    ''' the layout untouched.
    ''' </summary>
    Public Overridable Sub InterfacciaNoIntestazione()
        Try
            If oCleBoll.bInterfacciaNoIntestazione Then
                '   Non deve gestire sezione intera di testata
                Dim _strItemName As String = ""
                ' The negated condition is true when the item is Salva, Ripristina or
                ' RecordRipristina, and RecordCancella is kept as well; every other item is
                ' hidden, but only if its runtime type is one of the three bar item types matched
                ' below.
                For iInd As Int32 = 0 To tlbMain.ItemLinks.Count - 1
                    _strItemName = tlbMain.ItemLinks(iInd).Item.Name
                    '   Visibili solo i tasti di salvataggio, ripristino e gestione record,
                    '   tutti gli altri vengono nascosti
                    If Not (_strItemName <> tlbSalva.Name AndAlso _strItemName <> tlbRipristina.Name AndAlso _strItemName <> tlbRecordRipristina.Name) OrElse _strItemName = tlbRecordCancella.Name Then
                        GctlSetVisible(tlbMain.ItemLinks(iInd).Item)
                    Else
                        Select Case tlbMain.ItemLinks(iInd).Item.GetType.ToString
                            Case "SytaVan.NTSBarButtonItem"
                                CType(tlbMain.ItemLinks(iInd).Item, NTSBarButtonItem).Visible = False
                            Case "SytaVan.NTSBarMenuItem"
                                CType(tlbMain.ItemLinks(iInd).Item, NTSBarMenuItem).Visible = False
                            Case "SytaVan.NTSBarSubItem"
                                CType(tlbMain.ItemLinks(iInd).Item, NTSBarSubItem).Visible = False
                        End Select
                    End If
                Next
                bNoWing = True
                pnTestataTop.Visible = False
                pnWing.Visible = False
                TabPage1.Visible = False
                TabPage5.Visible = False
                tpContratti.Visible = False
                oCleBoll.bRiapriDocSuSalva = -1
                ' Assumes every child of flPiede other than fmPiede1 is an NTSGroupBox; any other
                ' control makes the cast throw, and then the remaining hiding steps are skipped
                ' through GestErr.
                For Each oCtl As Windows.Forms.Control In flPiede.Controls
                    If oCtl IsNot fmPiede1 Then
                        '   Visibile solo il totale documento
                        CType(oCtl, NTSGroupBox).Visible = False
                    End If
                Next
                ' Tests bit 2097152 (2^21) of lModuliSupDittaDitt together with strAnaditacDi2Dich
                ' = "S"; when both hold, TabPage4 stays and only its other group boxes are hidden,
                ' otherwise the whole page is hidden.
                If (oCleBoll.lModuliSupDittaDitt And 2097152) <> 0 AndAlso oCleBoll.strAnaditacDi2Dich = "S" Then
                    '   Siamo in studi professionali, escludo visualizzazione dei dati da riportare dalla dichiarazione di intento
                    For Each oCtl As Windows.Forms.Control In flVarie.Controls
                        If oCtl IsNot fmDichiarazioni Then
                            '   Solo i controlli diversi dal group box "dichiarazione di intento"
                            CType(oCtl, NTSGroupBox).Visible = False
                        End If
                    Next
                Else
                    TabPage4.Visible = False
                End If
                ' Layout 8 is selected only when the bound table actually contains a row with cod
                ' = 8, so the list is never set to a missing value.
                If liLayout.DataSource IsNot Nothing AndAlso CType(liLayout.DataSource, DataTable).Select("cod = 8").Length > 0 Then
                    liLayout.SelectedValue = 8
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Function GestisciBarcodeIn() As Boolean
        Try
            ' The barcode box is enabled only when IsBis() holds and the ConfermaRigaBarcode
            ' setting is non-zero (default "0", so off).
            If IsBis() And Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsveboll", "Opzioni", ".", "ConfermaRigaBarcode", "0", " ", "0")) <> 0 Then
                ' Prendo la configurazione da visualizzare
                bBarcodeInCellMatric = Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsveboll", "Opzioni", ".", "BarcodeInCellMatric", "-1", " ", "-1")) <> 0

                ec_matric.Enabled = False

                edBarcodeIn.Visible = True
                fmBarcodeIn.Visible = True
                edBarcodeIn.Text = ""
            Else
                GctlSetVisEnab(ec_matric, False)
                edBarcodeIn.Visible = False
                fmBarcodeIn.Visible = False
            End If
            ' Returns True on both branches; on an exception the function result stays at its
            ' default False.
            GestisciBarcodeIn = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub edBarcodeIn_Enter(sender As System.Object, e As System.EventArgs) Handles edBarcodeIn.Enter
        Dim _drDaInserire As DataRow
        Try
            ' Before scanning starts, the grid row at dcBollRighe.Position must be saved; if
            ' RecordSalva fails, focus returns to the grid and the barcode box is not usable.
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, _drDaInserire) = False Then
                grRighe.Focus()
                oApp.MsgBoxErr(oApp.Tr(Me, 131109742495586922, "Salvare prima la riga di griglia in modifica"))
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edBarcodeIn_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles edBarcodeIn.KeyDown
        Try
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edBarcodeIn_Leave(sender As System.Object, e As System.EventArgs) Handles edBarcodeIn.Leave
        Try
            ' A "." in the box is the placeholder written back after each scan on WIN systems, so
            ' leaving with it, or with blank text, adds nothing.
            If edBarcodeIn.Visible = False Then
                Exit Sub
            ElseIf edBarcodeIn.Text = "." Then
                Exit Sub
            ElseIf edBarcodeIn.Text.Trim = "" Then
            ElseIf grRighe.Enabled And grvRighe.Enabled And grvRighe.NTSAllowInsert Then
                Dim bRigaBarcodeAggiunta As Boolean = True
                ' The new row is appended at the end of dttEC, so every following access uses
                ' index Rows.Count - 1 to reach it.
                oCleBoll.dttEC.Rows.Add(oCleBoll.dttEC.NewRow)
                If bBarcodeInCellMatric Then
                    ' Il testo contenuto nella casella è un barcode da aggiungere nella matricola riga
                    oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_matric") = edBarcodeIn.Text
                Else
                    oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_codart") = edBarcodeIn.Text
                End If
                '   Se l'articolo è vuoto non aggiungo la riga nella griglia (ad esempio è un'articolo non valido)
                If NTSCStr(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_codart")).Trim = "" Then
                    oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()
                    bRigaBarcodeAggiunta = False
                End If
                If oApp.SO_TYPE.StartsWith("WIN") = True Then
                    edBarcodeIn.Text = "."
                Else
                    edBarcodeIn.Text = ""
                End If
                grvRighe.NTSMoveLastRow()
                ' The check reads the last row after NTSMoveLastRow; if that row is no longer in
                ' the Added state, SetAdded marks it as a new insert again.
                If bRigaBarcodeAggiunta AndAlso oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).RowState <> DataRowState.Added Then
                    oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).SetAdded()
                End If
                ValidaLastControl()
                ' After validation, focus goes to the article column and then back to the barcode
                ' box, so consecutive scans each add one row.
                grvRighe.FocusedColumn = grvRighe.Columns("ec_codart")
                edBarcodeIn.Focus()
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 131109742495586921, "Non è possibile aggiungere righe nella griglia"))
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Function RicercaDoc() As Boolean
        Dim htCol As Dictionary(Of String, String)
        Try
            ' Returns True without searching while the document key is being edited, when oCleBoll
            ' is missing, or when nFiltMaxRow is not positive.
            If Not (bInModificaChiaveDocumento = False AndAlso oCleBoll IsNot Nothing) OrElse Not (nFiltMaxRow > 0) Then
                RicercaDoc = True
                Exit Function
            End If
            ' A typed positive number opens that document directly instead of listing; this is
            ' skipped when bCambioSerieMantieniNumero is set.
            If NTSCInt(edNumDoc.Text) > 0 AndAlso Not oCleBoll.bCambioSerieMantieniNumero Then
                '   La ricerca viene effettuata solo dopo che abbiamo inserito anche il numero documento
                '   Diversamente procediamo all'apertura del documento
                Apri()
                RicercaDoc = True
                Exit Function
            End If
            '   Controllo le date intervallo
            If NTSCDate(edDataDa.Text) > NTSCDate(edDataA.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130692652516757947, "Attenzione!" & vbCrLf & _
                             "La data iniziale non può essere superiore a quella finale."))
                ' The range is reset to 1 January of edAnnoDoc's year through 31 December 2099
                ' (year 2024 gives 01/01/2024–31/12/2099), and the function returns False so no
                ' search runs.
                edDataA.TextData = New Date(2099, 12, 31)
                edDataDa.TextData = New Date(edAnnoDoc.TextInt, 1, 1)
                edDataDa.Focus()
                RicercaDoc = False
                Exit Function
            End If
            htCol = New Dictionary(Of String, String)
            ' The model code is passed as an extra filter keyed by the column name tm_modellidoc.
            Call htCol.Add("tm_modellidoc", ceModd.strModelloCodice)
            dsSedo = oCleBoll.ZoomSelezioneDocumenti(DittaCorrente, cbTipoDoc.SelectedValue, 0, _
                                                     edSerieDoc.Text, NTSCInt(edConto.Text), _
                                                     edDataDa.Text, edDataA.Text, NTSCInt(edTipobf.Text), _
                                                     edRiferim.Text.Trim, NTSCInt(edNumpar.Text), edArticolo.Text, "", htCol, nFiltMaxRow, _
                                                     edNumDocEsteso.Text)

            ' Every returned row starts with xx_selzoom = "N".
            dsSedo.Tables("SEDOC").Columns.Add("xx_selzoom", GetType(String))
            For Each rowSedoc As DataRow In dsSedo.Tables("SEDOC").Rows
                rowSedoc("xx_selzoom") = "N"
            Next
            ' The status is found in two passes: rows that already carry tm_mgastato are coloured
            ' at once, and the rest are collected into listaDoc for a single
            ' StatusTrasferimentoMgaMultiRiga call.
            If oCleBoll.bsModIMD Then
                dsSedo.Tables("SEDOC").Columns.Add("xx_mgastato", GetType(String))
                dsSedo.Tables("SEDOC").Columns.Add("backcolor_xx_mgastato", GetType(Integer))
                grvSedoc.AddColumnBackColor("backcolor_xx_mgastato")

                Dim listaDoc As New List(Of NTSDoc)

                ' Ricerco lo stato dell'integrazione con avanzamenti manuali per ciascun documento
                For Each row As DataRow In dsSedo.Tables("SEDOC").Rows
                    If NTSCStr(row("tm_mgastato")).Trim <> "" Then
                        ' Lo stato è già stato ricavato con lo stato della LOT/LOC collegata
                        row("xx_mgastato") = row("tm_mgastato")
                        Select Case NTSCStr(row("xx_mgastato"))
                            Case "I"
                                row("backcolor_xx_mgastato") = Color.GreenYellow.ToArgb()
                            Case "E"
                                row("backcolor_xx_mgastato") = Color.Crimson.ToArgb()
                            Case "C"
                                row("backcolor_xx_mgastato") = Color.Gold.ToArgb()
                            Case Else
                                row("backcolor_xx_mgastato") = -1
                        End Select
                    Else
                        ' Lo stato NON è già stato ricavato. Lo ricavo tramite COP.mganote
                        listaDoc.Add(New NTSDoc(DittaCorrente, NTSCStr(row("tm_tipork")), NTSCInt(row("tm_anno")), NTSCStr(row("tm_serie")), NTSCInt(row("tm_numdoc"))))
                    End If
                Next

                ' Each returned status is matched back to the grid rows by type, year, series and
                ' number. CStrSQL quotes the string parts of the Select filter, and a document
                ' absent from the result keeps null status columns.
                For Each row As DataRow In oCleBoll.StatusTrasferimentoMgaMultiRiga(listaDoc).Rows
                    ' Cerco il documento che ha questa riga
                    Dim rows() As DataRow = dsSedo.Tables("SEDOC").Select("tm_tipork = " & CStrSQL(row("mm_mgatipo")) & " AND " & _
                                                                          "tm_anno = " & NTSCInt(row("mm_mgaanno")) & " AND " & _
                                                                          "tm_serie = " & CStrSQL(row("mm_mgaserie")) & " AND " & _
                                                                          "tm_numdoc = " & NTSCInt(row("mm_mganum")))
                    For Each propRow As DataRow In rows
                        propRow("xx_mgastato") = row("tm_mgastato")
                        Select Case NTSCStr(propRow("xx_mgastato"))
                            Case "I"
                                propRow("backcolor_xx_mgastato") = Color.GreenYellow.ToArgb()
                            Case "E"
                                propRow("backcolor_xx_mgastato") = Color.Crimson.ToArgb()
                            Case "C"
                                propRow("backcolor_xx_mgastato") = Color.Gold.ToArgb()
                            Case Else
                                propRow("backcolor_xx_mgastato") = -1
                        End Select
                    Next
                Next
            End If

            ' The grid is detached before rebinding to a fresh BindingSource, and AcceptChanges
            ' runs so the values filled in above do not remain as pending row changes.
            dcSedo = New BindingSource
            grSedoc.DataSource = Nothing
            dcSedo.DataSource = dsSedo.Tables("SEDOC")
            dsSedo.AcceptChanges()
            grSedoc.DataSource = dcSedo
            If grvSedoc.RowCount > 0 Then
                grvSedoc.NTSMoveFirstRowColunn()
                GctlSetVisible(cmdSelAll)
                GctlSetVisible(cmdDesAll)
                ' When exactly one row matches and a number was typed, that document opens
                ' directly from the result.
                If grvSedoc.RowCount = 1 AndAlso edNumDoc.TextInt > 0 Then
                    grvSedoc.Focus()
                    ApriDocRicerca()
                End If
            Else
                cmdSelAll.Visible = False
                cmdDesAll.Visible = False
            End If
            '   Status FE da visualizzare
            If grvSedoc.RowCount > 0 Then
                grvSedoc.MoveFirst()
            End If
            ' When type, year and series are unchanged and a document with a positive number is
            ' loaded in dttET, the cursor moves to that document's row.
            If Not cbTipoDoc.IsModified AndAlso Not edAnnoDoc.IsModified AndAlso Not edSerieDoc.IsModified AndAlso oCleBoll.dttET IsNot Nothing AndAlso oCleBoll.dttET.Rows.Count > 0 AndAlso NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) > 0 Then
                dcSedo.Position = dcSedo.Find("tm_numdoc", NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")))
            End If
            '   Verifica se bisogna ripristinare documento precedentemente aperto
            If CheckRiapriDocSuSalva() = False Then
                edNumDoc.Focus()
                edNumDoc.TextInt = 0
                edNumDoc.SelectAll()
            End If
            RicercaDoc = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' Any exception is reported through GestErr and makes the search return False.
            RicercaDoc = False
        End Try
    End Function

End Class
