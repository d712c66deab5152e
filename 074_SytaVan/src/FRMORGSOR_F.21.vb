' Toolbar and grid handlers for a document form whose header, rows and per-row detail sit in the
' dsGsor tables TESTA, CORPO and CORPOTC, with lookups and writes handed to the oCleGsor business
' object. Label printing, opening a linked offer and picking from a list each build a parameter
' string and pass it to a child program through oMenu.RunChild. Import and export read a
' "|"-separated company setting, may ask the user for a file, then hand the fields to oCleGsor and
' open its log in notepad when needed. The xx_sel column ("S"/"N") is shared state: export,
' select/deselect and row deletion all act on it. Exceptions go to GestError, and functions then
' return False because they have no Return on that path.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

'*******************************************************************************
' Creazione Ordini Fornitore Per Sostituzione Materiale Ordini Cliente
' 09-02-06
' *******************************************************************************

#Region "Dichiarazioni"

    'Per inizializzare la parte classe di documento

#End Region

#Region "Calcolo quantita da evadere per ogni riga"

    ''' <summary>
    ''' Returns True once the row-number column state is set, and False if an exception is raised.
    ''' </summary>
    Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean
        '-----------------------------------------------------------
        Try
            ' The column is disabled before the check runs, and the business object's answer for
            ' the focused row only decides whether GctlSetVisEnab is also applied.
            Me.ec_riga.Enabled = False
            If oCleGsor.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow) Then
                GctlSetVisEnab(Me.ec_riga, False)
            End If
            Return True
        Catch ex As Exception
            Dim cErr As String = GestError(ex, Me)
        End Try
    End Function


    ''' <summary>
    ''' With nCome = 0 it prints labels for the focused row's article; with any other value it
    ''' prints labels for the whole document, using header row 0 of oCleGsor.dttET.
    ''' </summary>
    Public Overridable Function ApriEtichette(ByVal nCome As Integer) As Boolean
        Dim dttArticolo As New DataTable
        Dim dttTab As New DataTable
        Dim aoggetto As DataRow()
        Dim blCalcolo As Boolean = False

        Dim cProgr As String = ""
        Dim cCodartmatr As String = ""
        Dim cstringa As String = ""
        Dim n As Integer

        Try


            If nCome = 0 Then
                'Etichetta articoli
                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    cCodartmatr = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString
                    If Not cCodartmatr.Trim = "" Then
                        ' Forces the code to exactly CodartMaxLen characters for the lookup; with
                        ' a length of 5, "AB" becomes "AB   " and "ABCDEFG" becomes "ABCDE".
                        cCodartmatr = cCodartmatr.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
                        ' blCalcolo turns True only when the article exists, its ar_codtagl is
                        ' nonzero and that code is found in TABTAGL, so dttTab.Rows(0) is filled
                        ' whenever the per-destination branch reads it.
                        If oMenu.ValCodiceDb(cCodartmatr, DittaCorrente, "ARTICO", "S", "", dttArticolo, "", "", "") Then
                            If Not NTSCInt(dttArticolo.Rows(0)("ar_codtagl")) = 0 Then
                                If oMenu.ValCodiceDb(NTSCStr(dttArticolo.Rows(0)("ar_codtagl")), DittaCorrente, "TABTAGL", "N", "", dttTab, "", "", "") Then
                                    blCalcolo = True
                                End If
                            End If
                        End If
                        If blCalcolo Then
                            ' Finds the CORPOTC detail row for the focused row by company, type,
                            ' year, series, number and row; the text keys are quoted through
                            ' CStrSQL and the numeric keys are inserted bare.
                            aoggetto = dsGsor.Tables("CORPOTC").Select("codditt = " + CStrSQL(DittaCorrente) + " AND ec_tipork = " + CStrSQL(grvRighe.NTSGetCurrentDataRow.Item("ec_tipork")) + " AND ec_anno = " + NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_anno")) + " AND ec_serie = " + CStrSQL(grvRighe.NTSGetCurrentDataRow.Item("ec_serie")) + " AND ec_numdoc = " + NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_numdoc")) + " AND ec_riga = " + NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")))
                            ' With no detail row nothing is printed, and the call still counts as
                            ' success.
                            If aoggetto.Length = 0 Then Return True
                            'Determina stringa pertamenti di stampa
                            cstringa = "ATC;" & cCodartmatr & ";"
                            ' Adds 24 pairs of destination (tb_destNN) and quantity (ec_quantNN)
                            ' using two-digit suffixes, so n = 3 reads "03" and n = 12 reads "12",
                            ' giving "ATC;code;d01;q01;...;d24;q24;".
                            For n = 1 To 24
                                cstringa = cstringa & NTSCStr(dttTab.Rows(0)("tb_dest" & NTSCStr(IIf(n < 10, "0" & n, n)))) & ";"
                                cstringa = cstringa & NTSCStr(aoggetto(0)("ec_quant" & NTSCStr(IIf(n < 10, "0" & n, n)))) & ";"
                            Next
                            oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 130414428662140856, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, cstringa, True, True)
                        Else
                            'Etichetta Semplice
                            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_quant")) > 0 Then
                                ' Right-aligns the quantity in 9 characters, so 12 becomes "
                                ' 12"; Right keeps only the last 9 characters when the number is
                                ' longer. Rows with a quantity of zero or less print nothing.
                                cProgr = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_quant")).ToString.PadLeft(9)
                                cProgr = Strings.Right(cProgr, 9)
                                'Determina stringa pertamenti di stampa
                                cstringa = "ART;" & cCodartmatr & ";" & cProgr & ";"
                                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128776135292156000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, cstringa, True, True)
                            End If
                        End If
                    End If
                End If
            Else
                'Analitico
                cProgr = NTSCInt(oCleGsor.dttET.Rows(0)("et_numdoc")).ToString.PadLeft(9)
                ' Right-aligns the document number to 9 characters in the same way; the string
                ' then ends with a fixed right-aligned 0 in a field of the same width.
                cProgr = Strings.Right(cProgr, 9)
                'Determina stringa pertamenti di stampa
                cstringa = "ORD;" & oCleGsor.dttET.Rows(0)("et_tipork").ToString & ";" & NTSCInt(oCleGsor.dttET.Rows(0)("et_anno")).ToString & ";" & oCleGsor.dttET.Rows(0)("et_serie").ToString & ";" & cProgr & ";        0;"
                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128553214063728000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, cstringa, True, True)
            End If
            Return True
        Catch ex As Exception
            Dim cErr As String = GestError(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Refuses to proceed unless RigaConArticoloOk(False) accepts the focused row and the row
    ''' carries a nonzero offer number in ec_oqnum.
    ''' </summary>
    Public Overridable Sub tlbApriOffertaCollegata_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOffertaCollegata.ItemClick
        Dim cerr As String = ""
        Try
            Dim cParam As String
            If RigaConArticoloOk(False) = False Then
                Return
            End If
            If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqnum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade offerte"))
                Return
            End If

            ' Fixed-width key: the year is zero-padded to 4 digits and the number and version to
            ' 9, so number 15 becomes "000000015".
            cParam = "APRI;" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqanno")).ToString.PadLeft(4, "0"c) & _
                    ";" & grvRighe.NTSGetCurrentDataRow("ec_oqserie").ToString & _
                    ";" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqnum")).ToString.PadLeft(9, "0"c) & _
                    ";" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqvers")).ToString.PadLeft(9, "0"c) & ";"

            oMenu.RunChild("BSCRGSOF", "CLSCRGSOF", oApp.Tr(Me, 128728091749375000, "Gestione offerte"), DittaCorrente, "", "", Nothing, cParam, True, True)

        Catch ex As Exception
            cerr = GestError(ex, Me)
        End Try

    End Sub

#End Region

#Region "Task degli utenti base ed avanzati per versione personalizzata"

    ''' <summary>
    ''' The import runs only when article "D" exists in ARTICO; the check leaves dttResult unused
    ''' afterwards.
    ''' </summary>
    Public Overridable Sub tlbImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImport.ItemClick
        Dim dttResult As New DataTable
        Dim prmImport(), cPath, cFile As String
        cPath = ""
        cFile = ""
        Try

            oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", dttResult, "", "", "")
            If dttResult.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749L, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
                dttResult.Clear()
                Return
            End If
            dttResult.Clear()


            ' Field 3 of the setting holds the file path. Any value that splits into one field or
            ' fewer, such as a missing setting, falls back to the default layout below.
            prmImport = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", oCleGsor.strTermKey, ".", "Import01", "", " ", "").Split("|"c)
            If prmImport.Length <= 1 Then
                ' In this default, field 3 is "C:\?", so the user is always asked for a file
                ' starting in C:\, and field 9 is "0".
                prmImport = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|"c)
            End If
            oCleGsor.SeparatePathAndFileName(prmImport(3), cPath, cFile)
            ' A file name starting with "?" means the user picks the file; the text after "?" is
            ' offered as the proposed name, and only a non-empty result replaces field 3.
            If Strings.Left(cFile, 1) = "?" Then
                Dim dlg As New NTSOpenFileDialog
                dlg.Multiselect = False
                dlg.ShowHelp = False
                dlg.Title = oApp.Tr(Me, 129249516494700060L, "File da acquisire")
                dlg.DefaultExt = "TXT"
                dlg.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                dlg.InitialDirectory = cPath
                dlg.FileName = Mid(cFile, 2)
                dlg.oMenu = oMenu
                dlg.ShowDialog()
                If Not dlg.FileName = "" Then
                    prmImport(3) = dlg.FileName
                End If
                dlg.Dispose()
                dlg = Nothing
            End If
            oCleGsor.ImportaRighe(prmImport, "BSORGSOR")
            ' Field 9 works as a flag that always opens the log; otherwise the log opens only when
            ' the import recorded entries.
            If prmImport(9) = True Or Not oCleGsor.nCountLog = 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If
        Catch ex As Exception
            Dim cerr As String = GestError(ex, Me)
        End Try

    End Sub

    'To export
    Public Overridable Sub tlbExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbExport.ItemClick
        ' Exports only the rows marked xx_sel = "S". Unlike import, there is no default layout, so
        ' a missing Export01 setting stops the export with a message.
        Dim aggetto() As DataRow
        Dim dttResult As New DataTable
        Dim prmExport(), cPath, cFile As String
        cPath = ""
        cFile = ""
        Try
            aggetto = dsGsor.Tables("CORPO").Select("xx_sel = 'S'")
            If aggetto.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899L, "Selezionare almeno una riga da esportare."))
                Exit Sub
            End If
            prmExport = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", oCleGsor.strTermKey, ".", "Export01", "", " ", "").Split("|"c)
            If prmExport.Length <= 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483L, "Tracciato di esportazione non configurato. Impossibile continuare."))
                Exit Sub
            End If
            oCleGsor.SeparatePathAndFileName(prmExport(3), cPath, cFile)
            If Strings.Left(cFile, 1) = "?" Then
                Dim dlg As New NTSSaveFileDialog
                dlg.ShowHelp = False
                dlg.Title = oApp.Tr(Me, 129249503638910508L, "File da esportare")
                dlg.DefaultExt = "TXT"
                dlg.InitialDirectory = cPath
                dlg.FileName = Mid(cFile, 2)
                dlg.oMenu = oMenu
                dlg.ShowDialog()
                If Not dlg.FileName = "" Then
                    prmExport(3) = dlg.FileName
                End If
                dlg.Dispose()
                dlg = Nothing
            End If
            ' The success message depends on EsportaRighe's result, but the log check below runs
            ' either way; here field 5 is the flag that forces the log open.
            If oCleGsor.EsportaRighe(prmExport, aggetto, "BSORGSOR") Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804L, "Esportazione completata correttamente."))
            End If
            If prmExport(5) = True Or Not oCleGsor.nCountLog = 0 Then
                NTSProcessStart("notepad", oCleGsor.LogFileName)
            End If
        Catch ex As Exception
            Dim cerr As String = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the selection: when no row is "N" (all selected, or an empty table) every row
    ''' becomes "N"; otherwise every row becomes "S". For three rows with one "N", all three end up
    ''' "S".
    ''' </summary>
    Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelectDeselect.ItemClick
        Dim nCont As Integer
        Try

            If dsGsor.Tables("CORPO").Select("xx_sel = 'N'").Length = 0 Then
                For nCont = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    dsGsor.Tables("CORPO").Rows(nCont)("xx_sel") = "N"
                Next
            Else
                For nCont = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    dsGsor.Tables("CORPO").Rows(nCont)("xx_sel") = "S"
                Next
            End If
        Catch ex As Exception
            Dim cerr As String = GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaLista.ItemClick
        '------------------------------------------------------------------
        Try
            Dim dPar As New CLE__CLDP
            ' Passes the warehouse from header row 0, and resets dPar2 to 0 so a nonzero value
            ' after the modal child means a list was chosen; bPar1 comes back from the child too.
            dPar.dPar1 = NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_magaz"))
            dPar.dPar2 = 0
            oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", dPar, "", True, True)
            If dPar.dPar2 <> 0 Then
                oCleGsor.ImportaDaLista(NTSCInt(dPar.dPar2), dPar.bPar1)
            End If
        Catch ex As Exception
            Dim cErr As String = GestError(ex, Me)
        End Try
    End Sub

#End Region

#Region "Cancella riga"

    Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick
        Dim rowCancella As DataRow = Nothing
        Dim nCont As Integer = 0
        Try
            'Conferma cancellazione
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130390078404355233, "Confermi la cancellazione delle righe selezionate?")) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' bInDeleteRow stays set for the whole loop, and the Finally block always clears it
            ' and restores the cursor.
            bInDeleteRow = True
            Me.Cursor = Cursors.WaitCursor

            ' Walks backwards because each deleted row is removed from Rows by AcceptChanges, so
            ' the rows not yet visited keep their indices.
            For nCont = dsGsor.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsGsor.Tables("CORPO").Rows(nCont)("xx_sel")) = "S" Then
                    rowCancella = dsGsor.Tables("CORPO").Rows(nCont)
                    ' Rows that fail the business pre-check are left in place while the loop goes
                    ' on.
                    If Not oCleGsor.CorpoTestPreCancella(nCont) Then Continue For 'Già fatta prima della conferma di cancellazione
                    ' The row is saved as a deletion through its index and DataRow before it
                    ' leaves the table.
                    oCleGsor.RecordSalva(nCont, True, rowCancella)
                    dsGsor.Tables("CORPO").Rows(nCont).Delete()
                    dsGsor.Tables("CORPO").AcceptChanges()
                End If
            Next

            ' Once the grid is empty, the currency field is locked unless prices include tax
            ' (scorpo) or bModPM is on with a header of type "H". The scorpo box is locked when
            ' the currency is "0".
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                If ckEt_scorpo.Checked = False Then
                    If oCleGsor.bModPM = True And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                    Else
                        GctlSetVisEnab(Me.edEt_valuta, False)
                    End If
                End If
                If Me.edEt_valuta.Text = "0" Then
                    GctlSetVisEnab(Me.ckEt_scorpo, False)
                End If
            End If

            '(nota DOPO le SetReadOnly e con LeftCoord = 0)
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            ' The focused-row refresh has already run; here the view scrolls back to the left edge
            ' and focus moves to the serial-number column when it is visible, otherwise to the
            ' article column.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
        Catch ex As Exception
            Dim cErr As String = GestError(ex, Me)
        Finally
            bInDeleteRow = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Zoom gestito"

    ' *****************************************************************
    ' Effettua gestione zoom 
    ' *****************************************************************
    Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_conto.NTSZoomGest
        ' Marks the zoom as handled. On OPEN with no account loaded it does nothing, and OPEN also
        ' clears the restriction to registry entries.
        Dim z As New CLE__CZOO
        Dim bSoloQuelliInAnagr As Boolean = True
        Dim c As New Control
        Try


            ValidaLastControl()
            e.ZoomHandled = True
            If e.TipoEvento = "OPEN" AndAlso oCleGsor.dttEt_conto.Rows.Count = 0 Then Exit Sub

            If e.TipoEvento = "OPEN" Then
                bSoloQuelliInAnagr = False
            End If

            ' A temporary Control carries the typed text into the zoom and receives the value
            ' chosen there.
            c.Text = edEt_conto.Text

            ' With no account loaded, bDocEmesso chooses between ZOOMANAGRAC and ZOOMANAGRAF;
            ' otherwise an_tipo "C" chooses ZOOMANAGRAC and every other type chooses ZOOMANAGRAF.
            If oCleGsor.dttEt_conto.Rows.Count = 0 Then
                If oCleGsor.bDocEmesso Then
                    NTSZOOM.OpenChildGest(c, "ZOOMANAGRAC", DittaCorrente, bSoloQuelliInAnagr, Nothing)
                Else
                    NTSZOOM.OpenChildGest(c, "ZOOMANAGRAF", DittaCorrente, bSoloQuelliInAnagr, Nothing)
                End If
            Else
                If oCleGsor.dttEt_conto.Rows(0).Item("an_tipo").ToString = "C" Then
                    NTSZOOM.OpenChildGest(c, "ZOOMANAGRAC", DittaCorrente, bSoloQuelliInAnagr, Nothing)
                Else
                    NTSZOOM.OpenChildGest(c, "ZOOMANAGRAF", DittaCorrente, bSoloQuelliInAnagr, Nothing)
                End If
            End If

            ' Focus goes back to the account field once the zoom is closed.
            Me.edEt_conto.Focus()
        Catch ex As Exception
            Dim cErr As String = GestError(ex, Me)
        End Try
    End Sub

#End Region

End Class
