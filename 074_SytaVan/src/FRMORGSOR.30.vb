' Toolbar and field handlers for the order form, each working on the focused row of grvRighe or on
' the CORPO table of dsGsor, and each routing any exception to GestError. Most handlers first
' check the current row with RigaConArticoloOk and then either open another program through
' oMenu.RunChild with a key or parameter object, or delegate the work to oCleGsor (import, export,
' per-row delete checks and saves). The xx_sel column of CORPO is the shared selection flag: the
' select/deselect toggle writes it, while export and bulk delete act only on rows where it is 'S'.
' The header row oCleGsor.dttET.Rows(0) and its et_tipork value gate several actions.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL


#Region "Dichiarazioni"
#End Region

    ''' <summary>
    ''' Copies pricing data from the header fields and the focused body row into a one-row
    ''' DataTable, then opens FRMVECOPA with that table in the ctlPar1 field of a CLE__CLDP object.
    ''' Before building anything, it rejects three cases: a row that fails RigaConArticoloOk, rows
    ''' with ec_umprz = "S", and "H" documents when bTerzista is False.
    ''' </summary>
    Public Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
        Dim oCleCldp As New CLE__CLDP
        Dim dtb As New DataTable
        Dim i As Integer = 0
        Dim oRigaAtti() As DataRow = Nothing
        Dim nPrezzo As Decimal = 0

        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' A row whose prices refer to a unit of measure other than the main one stops here
            ' with an error, before any parameter table is built.
            If CLN__STD.NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135934832000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                       "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            ' For et_tipork "H", the action continues only when oCleGsor.bTerzista is True; every
            ' other document type passes this check.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And oCleGsor.bTerzista = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Exit Sub
            End If

            ValidaLastControl()

            ' These column names and types make up the layout of the parameter table handed over
            ' in ctlPar1; each one is filled once below from a header field or from an ec_ column
            ' of the current row.
            dtb.Columns.Add("conto", GetType(System.Int32))
            dtb.Columns.Add("coddest", GetType(System.Int32))
            dtb.Columns.Add("valuta", GetType(System.Int32))
            dtb.Columns.Add("agente", GetType(System.Int32))
            dtb.Columns.Add("agente2", GetType(System.Int32))
            dtb.Columns.Add("datdoc", GetType(System.String))
            dtb.Columns.Add("codart", GetType(System.String))
            dtb.Columns.Add("fase", GetType(System.Int32))
            dtb.Columns.Add("quant", GetType(System.Decimal))
            dtb.Columns.Add("prezzo", GetType(System.Decimal))
            dtb.Columns.Add("prezvalc", GetType(System.Decimal))
            dtb.Columns.Add("prznet", GetType(System.String))
            dtb.Columns.Add("perqta", GetType(System.Int32))
            dtb.Columns.Add("ump", GetType(System.String))
            dtb.Columns.Add("scont1", GetType(System.Decimal))
            dtb.Columns.Add("scont2", GetType(System.Decimal))
            dtb.Columns.Add("scont3", GetType(System.Decimal))
            dtb.Columns.Add("scont4", GetType(System.Decimal))
            dtb.Columns.Add("scont5", GetType(System.Decimal))
            dtb.Columns.Add("scont6", GetType(System.Decimal))
            dtb.Columns.Add("provv", GetType(System.Decimal))
            dtb.Columns.Add("provv2", GetType(System.Decimal))
            dtb.Columns.Add("codlavo", GetType(System.Int32))
            dtb.Columns.Add("codtpro", GetType(System.Int32))

            ' codlavo stays 0 unless the document is type "H" and ATTIVIT has rows for this
            ' ec_riga. Because the rows are sorted by at_riga, at_fase, the code takes the one
            ' with the lowest phase: with phases 20 and 10, the codlavo of phase 10 is used.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                i = 0
                ' The filter is built by concatenating the ec_riga value as text into the
                ' expression "at_riga = n".
                oRigaAtti = dsGsor.Tables("ATTIVIT").Select("at_riga = " & Me.grvRighe.NTSGetCurrentDataRow.Item("ec_riga").ToString, "at_riga, at_fase")
                If oRigaAtti.Length > 0 Then
                    i = CLN__STD.NTSCInt(oRigaAtti(0).Item("at_codlavo"))
                End If
            End If


            ' carica dalla riga del corpo i dati necessari 
            If Me.ckEt_scorpo.Checked Then
                ' When ckEt_scorpo is checked, the price passed on is ec_preziva instead of
                ' ec_prezzo; nothing else in the row changes with this choice.
                nPrezzo = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_preziva"))
            Else
                nPrezzo = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo"))
            End If
            ' Exactly one row is added, so the With block below can address it as Rows(0).
            dtb.Rows.Add(dtb.NewRow)
            With dtb.Rows(0)
                .Item("conto") = CLN__STD.NTSCInt(Me.edEt_conto.Text)
                .Item("coddest") = CLN__STD.NTSCInt(Me.edEt_coddest.Text)
                .Item("valuta") = CLN__STD.NTSCInt(Me.edEt_valuta.Text)
                .Item("agente") = CLN__STD.NTSCInt(Me.edEt_codagen.Text)
                .Item("agente2") = CLN__STD.NTSCInt(Me.edEt_codagen2.Text)
                ' The document date is passed as text, formatted by ToShortDateString under the
                ' current culture, which matches the String type of the datdoc column.
                .Item("datdoc") = CLN__STD.NTSCDate(Me.edet_datdoc.Text).ToShortDateString
                .Item("codart") = CLN__STD.NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                .Item("fase") = CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
                .Item("quant") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
                .Item("prezzo") = nPrezzo
                .Item("prezvalc") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_prezvalc"))
                .Item("prznet") = CLN__STD.NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_flprznet"))
                .Item("perqta") = CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_perqta"))
                .Item("ump") = CLN__STD.NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_ump"))
                .Item("scont1") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont1"))
                .Item("scont2") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont2"))
                .Item("scont3") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont3"))
                .Item("scont4") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont4"))
                .Item("scont5") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont5"))
                .Item("scont6") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont6"))
                .Item("provv") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_provv"))
                .Item("provv2") = CLN__STD.NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_provv2"))
                .Item("codlavo") = i
                .Item("codtpro") = CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_codtpro"))
            End With
            ' AcceptChanges leaves the single row in the Unchanged state before the table is
            ' attached to oCleCldp.
            dtb.AcceptChanges()

            oCleCldp.Ditta = DittaCorrente
            oCleCldp.strNomProg = "BNORGSOR"

            oCleCldp.ctlPar1 = dtb
            oCleCldp.bPar1 = False
            ' The child is started with the filled CLE__CLDP object; the program name set just
            ' above ("BNORGSOR") goes with it.
            oMenu.RunChild("SytaVan", _
                           "FRMVECOPA", _
                           "", _
                           DittaCorrente, "", _
                           "BNVECOPA", _
                           oCleCldp, _
                           "", True, True)

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the open-order management program positioned on the order that the current row
    ''' fulfils. The key is built from the row's ec_oa fields: tipo "X", anno 123, serie "A" and num
    ''' 42 give "APRI;X;0123;A;000000042;".
    ''' </summary>
    Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick
        Dim strLocKey As String = ""
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' A zero ec_oanum means the row is not linked to any open order, so there is nothing
            ' to open.
            If CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oanum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135182956000, "La riga su cui si è posizionati non evade ordini aperti"))
                Exit Sub
            End If

            strLocKey = "APRI;" & _
            Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oatipo").ToString & ";" & _
            CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oaanno")).ToString.PadLeft(4, "0"c) & ";" & _
            Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oaserie").ToString & ";" & _
            CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oanum")).ToString.PadLeft(9, "0"c) & ";"

            ' The key travels in the strLocKey argument; no parameter object is passed (Nothing).
            oMenu.RunChild("BSORGSOR", _
                           "CLSORGSOR", _
                           oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), _
                           DittaCorrente, _
                           "", _
                           "", _
                           Nothing, _
                           strLocKey, _
                           True, True)

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the offer management program on the offer linked to the current row. Unlike the order
    ''' key, this one has no type field but ends with the version, also padded to 9 digits: anno 7,
    ''' serie "B", num 15, vers 2 give "APRI;0007;B;000000015;000000002;".
    ''' </summary>
    Public Overridable Sub tlbApriOffertaCollegata_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOffertaCollegata.ItemClick
        Dim strLocKey As String = ""
        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' A zero ec_oqnum means the row does not fulfil any offer.
            If CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oqnum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade offerte"))
                Exit Sub
            End If

            strLocKey = "APRI;" & _
            CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oqanno")).ToString.PadLeft(4, "0"c) & ";" & _
            Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oqserie").ToString & ";" & _
            CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oqnum")).ToString.PadLeft(9, "0"c) & ";" & _
            CLN__STD.NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oqvers")).ToString.PadLeft(9, "0"c) & ";"

            oMenu.RunChild("BSCRGSOF", _
                           "CLSCRGSOF", _
                           oApp.Tr(Me, 128728091749375000, "Gestione offerte"), _
                           DittaCorrente, _
                           "", _
                           "", _
                           Nothing, _
                           strLocKey, _
                           True, True)

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Imports body rows from a file using the layout stored in the "Import01" setting, which is
    ''' split on "|" into positional fields. Field 3 holds the file path and field 9 decides whether
    ''' the log opens afterwards. The import needs article "D" to be coded; the work itself is done
    ''' by oCleGsor.ImportaRighe.
    ''' </summary>
    Public Overridable Sub tlbImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImport.ItemClick
        Dim dtbArticoloDescrittivo As New DataTable
        Dim strCFGggll() As String
        Dim SubDir As String = ""
        Dim NameDir As String = ""

        Try
            ' Looks up article code "D" in ARTICO, filling dtbArticoloDescrittivo; an empty result
            ' means the descriptive article is not coded, and the import is refused.
            Call oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", dtbArticoloDescrittivo, "", "", "")

            If dtbArticoloDescrittivo.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
                dtbArticoloDescrittivo.Clear()
                Exit Sub
            End If

            dtbArticoloDescrittivo.Clear()

            ' The setting is read per company, program and terminal key, with " " as the value
            ' when it is missing.
            strCFGggll = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", oCleGsor.strTermKey, ".", "Import01", "", " ", "").Split("|"c)
            ' A value with no "|" (including the " " returned for a missing setting) splits into a
            ' single element, so the built-in layout is used instead. In that layout field 9 is
            ' "0".
            If strCFGggll.Length <= 1 Then _
                strCFGggll = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|"c)

            oCleGsor.SeparatePathAndFileName(strCFGggll(3), SubDir, NameDir)

            ' A file name starting with "?" asks the user to pick the file; the text after "?" is
            ' offered as the proposed name, so "?righe.txt" proposes "righe.txt". Only a non-empty
            ' FileName from the dialog replaces field 3.
            If Strings.Left(NameDir, 1) = "?" Then
                'dialog per prenderlo dall'utente
                Dim UserDialog As New NTSOpenFileDialog
                UserDialog.Multiselect = False
                UserDialog.ShowHelp = False
                UserDialog.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
                UserDialog.DefaultExt = "TXT"
                UserDialog.Filter = _
                        "File di testo (*.txt)|*.txt|" & _
                        "Tutti i file (*.*)|*.*"
                UserDialog.InitialDirectory = SubDir
                UserDialog.FileName = Mid(NameDir, 2)

                UserDialog.oMenu = oMenu

                UserDialog.ShowDialog()
                If UserDialog.FileName <> "" Then
                    strCFGggll(3) = UserDialog.FileName
                End If
                UserDialog.Dispose()
                UserDialog = Nothing
            End If

            'Import base con layout obbligatorio (ripetizione riferimento al descrittivo ?)
            oCleGsor.ImportaRighe(strCFGggll, "BSORGSOR")

            ' CBool turns field 9 into the show-log flag ("0" gives False). The log is also opened
            ' whenever ImportaRighe recorded at least one entry in nCountLog.
            If CBool(strCFGggll(9)) Or oCleGsor.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Exports the CORPO rows marked with xx_sel = 'S' using the "Export01" layout. Unlike import,
    ''' there is no fallback layout, so an unconfigured setting stops the export. The file choice
    ''' follows the same "?" rule with a save dialog, and the show-log flag is read from field 5
    ''' instead of field 9.
    ''' </summary>
    Public Overridable Sub tlbExport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbExport.ItemClick
        Dim ctlArrZ() As DataRow
        Dim dttCFG As New DataTable
        Dim strCFGggll() As String
        Dim SubDir As String = ""
        Dim NameDir As String = ""

        Try
            ' The selected rows are collected before anything else; an empty selection ends the
            ' action without reading the setting.
            ctlArrZ = dsGsor.Tables("CORPO").Select("xx_sel = 'S'")
            If ctlArrZ.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899, "Selezionare almeno una riga da esportare."))
                Exit Sub
            End If

            strCFGggll = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", oCleGsor.strTermKey, ".", "Export01", "", " ", "").Split("|"c)
            ' A single element after the split means the setting is empty or missing, so the
            ' export stops here.
            If strCFGggll.Length <= 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483, "Tracciato di esportazione non configurato. Impossibile continuare."))
                Exit Sub
            End If
            oCleGsor.SeparatePathAndFileName(strCFGggll(3), SubDir, NameDir)

            If Strings.Left(NameDir, 1) = "?" Then
                'dialog per prenderlo dall'utente
                Dim UserDialog As New NTSSaveFileDialog
                UserDialog.ShowHelp = False
                UserDialog.Title = oApp.Tr(Me, 129249503638910508, "File da esportare")
                UserDialog.DefaultExt = "TXT"
                UserDialog.InitialDirectory = SubDir
                UserDialog.FileName = Mid(NameDir, 2)

                UserDialog.oMenu = oMenu

                UserDialog.ShowDialog()
                If UserDialog.FileName <> "" Then
                    strCFGggll(3) = UserDialog.FileName
                End If
                UserDialog.Dispose()
                UserDialog = Nothing
            End If

            ' The success message appears only when EsportaRighe returns True; the log check below
            ' runs either way.
            If oCleGsor.EsportaRighe(strCFGggll, ctlArrZ, "BSORGSOR") Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804, "Esportazione completata correttamente."))
            End If

            ' The log opens if field 5 converts to True or if the export recorded any log entries.
            If CBool(strCFGggll(5)) Or oCleGsor.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the selection of all CORPO rows. If no row has xx_sel = 'N', every row becomes 'N';
    ''' otherwise every row becomes 'S'. With three rows of which one is 'N', the first click
    ''' selects all three and the next click deselects all three. Rows with a null xx_sel do not
    ''' match the 'N' filter.
    ''' </summary>
    Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelectDeselect.ItemClick
        Dim i As Integer

        Try
            If dsGsor.Tables("CORPO").Select("xx_sel = 'N'").Length = 0 Then
                For i = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    dsGsor.Tables("CORPO").Rows(i).Item("xx_sel") = "N"
                Next
            Else
                For i = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    dsGsor.Tables("CORPO").Rows(i).Item("xx_sel") = "S"
                Next
            End If

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows marked 'S' after a confirmation whose default answer is No. bInDeleteRow
    ''' stays True for the whole loop and is reset in Finally even when an error occurs.
    ''' </summary>
    Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick
        Dim oRiga As DataRow = Nothing
        Dim i As Integer
        Dim nDeleted As Integer = 0

        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130390078404355233, "Confermi la cancellazione delle righe selezionate?")) = System.Windows.Forms.DialogResult.No Then Exit Sub
            bInDeleteRow = True

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The loop runs backwards because Delete followed by AcceptChanges removes the row
            ' from Rows, which shifts the rows after it. Going from the end, removing row 3 out of
            ' rows 0 to 4 leaves the indices 0 to 2 still to be visited unchanged.
            For i = dsGsor.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                If CLN__STD.NTSCStr(dsGsor.Tables("CORPO").Rows(i).Item("xx_sel")) = "S" Then
                    oRiga = dsGsor.Tables("CORPO").Rows(i)
                    ' A row rejected by CorpoTestPreCancella is kept and the loop moves on;
                    ' otherwise RecordSalva receives the row index and the row before it is
                    ' deleted.
                    If Not oCleGsor.CorpoTestPreCancella(i) Then Continue For
                    oCleGsor.RecordSalva(i, True, oRiga)
                    dsGsor.Tables("CORPO").Rows(i).Delete()
                    ' AcceptChanges after Delete removes the row from the table at once, so the
                    ' index shift described above happens on each pass. It also commits any other
                    ' pending changes in CORPO.
                    dsGsor.Tables("CORPO").AcceptChanges()
                End If
            Next i

            ' When no rows remain, the currency field is disabled if scorporo is off, except for
            ' type "H" documents with oCleGsor.bModPM set. Separately, a currency of "0" disables
            ' the scorporo checkbox.
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then  ' se non ci sono righe
                If Me.ckEt_scorpo.Checked = False Then
                    If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                        ' non disabilitare il tasto valuta
                    Else
                        GctlSetVisEnab(Me.edEt_valuta, False)
                    End If
                End If
                If Me.edEt_valuta.Text = "0" Then
                    GctlSetVisEnab(Me.ckEt_scorpo, False)
                End If
            End If
            ' The focused-row handler is called directly with Nothing as its event args, so the
            ' form refreshes its row-dependent state after the deletions.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            Me.grvRighe.LeftCoord = 0
            ' The grid scrolls back to the left edge and focus goes to ec_matric when that column
            ' is visible, otherwise to ec_codart.
            If ec_matric.Visible Then
                Me.grvRighe.FocusedColumn = ec_matric
            Else
                Me.grvRighe.FocusedColumn = ec_codart
            End If

        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            bInDeleteRow = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles the zoom on the account field and marks the event as handled. For an "OPEN" request,
    ''' nothing happens when no account is loaded; otherwise lZOOM becomes False. The zoom used is
    ''' ZOOMANAGRAC when the loaded account has an_tipo "C", or, with no account loaded, when
    ''' bDocEmesso is set; in all other cases ZOOMANAGRAF is used.
    ''' </summary>
    Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As System.Object, ByRef e As NTSEventArgs) Handles edEt_conto.NTSZoomGest
        Dim nZOOM As New CLE__CZOO
        Dim lZOOM As Boolean = True
        Dim ctrl As New Windows.Forms.Control

        Try
            ValidaLastControl()
            e.ZoomHandled = True

            If e.TipoEvento = "OPEN" Then
                If oCleGsor.dttEt_conto.Rows.Count = 0 Then
                    Exit Sub
                End If
                lZOOM = False
            End If

            ' The current account text is copied into a separate Control, and that control, not
            ' edEt_conto, is what gets passed to OpenChildGest.
            ctrl.Text = Me.edEt_conto.Text

            If oCleGsor.dttEt_conto.Rows.Count = 0 Then
                If oCleGsor.bDocEmesso Then
                    NTSZOOM.OpenChildGest(ctrl, "ZOOMANAGRAC", DittaCorrente, lZOOM, Nothing)
                Else
                    NTSZOOM.OpenChildGest(ctrl, "ZOOMANAGRAF", DittaCorrente, lZOOM, Nothing)
                End If
            Else
                If oCleGsor.dttEt_conto.Rows(0).Item("an_tipo").ToString = "C" Then
                    NTSZOOM.OpenChildGest(ctrl, "ZOOMANAGRAC", DittaCorrente, lZOOM, Nothing)
                Else
                    NTSZOOM.OpenChildGest(ctrl, "ZOOMANAGRAF", DittaCorrente, lZOOM, Nothing)
                End If
            End If

            Me.edEt_conto.Focus()
        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#Region " Selezione note "
    ''' <summary>
    ''' Enter-as-Tab is disabled when the notes field is entered and re-enabled when it is left, so
    ''' the change lasts only while the notes field has focus.
    ''' </summary>
    Public Overridable Sub edEt_note_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Enter
        Try
            Call NTSDisableEnterComeTab()
        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    Public Overridable Sub edEt_note_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Leave
        Try
            Call NTSEnableEnterComeTab()
        Catch exc As Exception
            CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region


End Class
