' Prints article labels. Stampa checks the form and resets two temporary tables. It reads articles
' and barcodes through oCleEtte, and may open a modal FRMMGETBA dialog for each article that has
' several barcodes. It fills the temporary tables with RiempiTmpTable, then either prints directly
' to a thermal printer or runs the report chosen by SettaNomeReport through the oMenu report
' engine. CaricaCombo binds the code/description tables whose codes Stampa and SettaNomeReport
' later compare. cbOrigine_EditValueChanged switches the visible panels for the chosen origin.
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STAMPA

Partial Public Class FRMMGETTE_F
    Inherits FRM__CHIL


    ''' <summary>
    ''' nDestin is passed to ReportPEInit as the print destination. The value 1 with ckTermica
    ''' checked sends the labels to direct printing instead. Any failing step ends the method early,
    ''' and the Finally block still disposes the barcode dialog, restores the cursor and resets
    ''' lbAvviso.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nRet As Integer = 0
        Dim cRptKey As String = ""

        Dim strSelection As String = ""
        Dim strNomeRpt As String = ""

        Dim CodArti As Object

        Dim bEtichette As Boolean = False
        Dim bNEtichette As Boolean = False
        Dim strAvviso As String = ""
        Dim strAvviso1 As String = ""
        Dim strAvviso2 As String = ""
        Dim bRifaiStampa As Boolean = True

        Dim Articoli As DataTable = New DataTable
        Dim Barcode As DataTable = New DataTable
        Dim Artbar As DataTable = New DataTable

        Dim nInizio As Integer
        Dim RowsOr As Integer
        Dim frmMag As FRMMGETBA = Nothing
        Dim bNonPrima As Integer = 0

        Try
            ' If ControlliAggiuntivi returns False, printing stops before any temporary table is
            ' reset.
            ValidaLastControl()

            If ControlliAggiuntivi() = False Then
                Exit Sub
            End If

            ' Setta la tabella temporanea.
            oMenu.ResetTblInstId("TTSTMATS", False, lIIstMats)
            ' nIstanzaTTSTMATR is read after the reset. It is the instance id shared by
            ' SelectTTstmatr, InsertBarcodeTTstmatr and the FRMMGETBA dialog, while lIIstMatr and
            ' lIIstMats go to RiempiTmpTable and the selection formula.
            oMenu.ResetTblInstId("TTSTMATR", False, lIIstMatr)
            Dim nIstanzaTTSTMATR As Integer = oMenu.GetTblInstId("TTSTMATR", False)

            ' The Exit Sub statements inside Try still run Finally, so the wait cursor is restored
            ' on every path.
            Cursor.Current = Cursors.WaitCursor

            ' The filters are taken from the editors and converted with NTSCInt/NTSCDate. The same
            ' Articoli, Barcode and Artbar tables, flags and warning strings are handed on to
            ' RiempiTmpTable further down.
            If oCleEtte.LeggiTable(cbOrigine.SelectedValue, bBD_DaCodarfo, CType(edArtico, TextEdit).Text, strArticoli, strWhereArtico, NTSCInt(CType(edLista, TextEdit).Text), cbTipodoc.SelectedValue, bCreaBarcode, NTSCInt(CType(edDaclie, TextEdit).Text), NTSCInt(CType(edAclie, TextEdit).Text), NTSCDate(CType(edDadata, TextEdit).Text), NTSCDate(CType(edAdata, TextEdit).Text), NTSCInt(CType(edDaanno, TextEdit).Text), NTSCInt(CType(edAanno, TextEdit).Text), CType(edDaserie, TextEdit).Text, CType(edAserie, TextEdit).Text, NTSCInt(CType(edDanumero, TextEdit).Text), NTSCInt(CType(edAnumero, TextEdit).Text), NTSCInt(CType(edDariga, TextEdit).Text), NTSCInt(CType(edAriga, TextEdit).Text), CType(opColli, CheckEdit).Checked, Articoli, Barcode, Artbar, bEtichette, bNEtichette, strAvviso, strAvviso1, strAvviso2, bRifaiStampa) = False Then
                Exit Sub
            End If

            ' An article's barcodes are written to TTSTMATR, and the user is asked to choose, only
            ' when it has more than one barcode and the TTSTMATR lookup for it is empty. For
            ' example, an article with 3 barcodes and no rows yields 3 inserts and then the
            ' dialog. An article with 1 barcode gets no insert and no dialog.
            If bNEtichetteBarCode Then
                For RowsOr = 0 To Articoli.Rows.Count - 1
                    ' Barcode is cleared before each lookup. After this loop it holds the last
                    ' article's result, and that table is what RiempiTmpTable receives.
                    Barcode = Nothing
                    If oCleEtte.SelectBarcode(CType(ckBarcode, CheckEdit).Checked, cbSolobar.SelectedValue, NTSCStr(Articoli.Rows(RowsOr)("Codart")), Barcode) = False Then
                        Exit Sub
                    End If

                    If Barcode.Rows.Count <> 0 Then

                        If oCleEtte.SelectTTstmatr(nIstanzaTTSTMATR, NTSCStr(Articoli.Rows(RowsOr)("Codart")), Artbar) = False Then
                            Exit Sub
                        End If

                        ' Articles whose TTSTMATR lookup already returns rows are skipped, so they
                        ' get neither inserts nor a dialog.
                        If Artbar.Rows.Count = 0 Then

                            If Barcode.Rows.Count > 1 Then
                                For nInizio = 0 To Barcode.Rows.Count - 1
                                    If oCleEtte.InsertBarcodeTTstmatr(nIstanzaTTSTMATR, NTSCStr(Articoli.Rows(RowsOr)("Codart")), NTSCStr(Barcode.Rows(nInizio)("bc_code")), NTSCDec(Barcode.Rows(nInizio)("bc_quant")), NTSCStr(Barcode.Rows(nInizio)("bc_unmis"))) = False Then
                                        Exit Sub
                                    End If
                                Next nInizio

                                ' The previous dialog is disposed before a new one is created, so
                                ' only one instance is alive at a time. The last one is disposed
                                ' in Finally.
                                If Not frmMag Is Nothing Then
                                    frmMag.Dispose()
                                End If
                                frmMag = CType(NTSNewFormModal("FRMMGETBA"), FRMMGETBA)
                                If frmMag.Init(oMenu, Nothing, DittaCorrente, Nothing) = False Then
                                    Exit Sub
                                End If

                                ' The dialog receives the instance id, the shared entity and the
                                ' article code before it is shown, so it works on the rows just
                                ' inserted.
                                frmMag.lIIstMatrTmp = nIstanzaTTSTMATR

                                frmMag.InitEntity(oCleEtte)

                                frmMag.strCodart = NTSCStr(Articoli.Rows(RowsOr)("Codart"))

                                frmMag.ShowDialog(Me)

                                ' A dialog closed without bOk aborts the whole print, including
                                ' the articles not yet visited.
                                If frmMag.bOk = False Then
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Next RowsOr
            End If

            Me.Refresh()

            ' bNonPrima is set to 0 before it is passed to RiempiTmpTable together with the values
            ' gathered above.
            bNonPrima = 0
            If oCleEtte.RiempiTmpTable(CType(ckPrezzi, CheckEdit).Checked, CType(ckDatamod, CheckEdit).Checked, NTSCDate(CType(edDatamod, TextEdit).Text), CType(ckBarcode, CheckEdit).Checked, cbSolobar.SelectedValue, cbBarcode.SelectedValue, CType(ckArtbar, CheckEdit).Checked, cbOrigine.SelectedValue, bBD_DaCodarfo, NTSCInt(CType(edLista, TextEdit).Text), CType(opColli, CheckEdit).Checked, bNEtichetteBarCode, CType(ckValuta, CheckEdit).Checked, NTSCInt(CType(edListino, TextEdit).Text), NTSCDate(CType(edValida, TextEdit).Text), NTSCInt(CType(edValuta, TextEdit).Text), CType(ckStampe, CheckEdit).Checked, cbOperazione.SelectedValue, CType(ckMisura, CheckEdit).Checked, NTSCInt(CType(edNumMolt, TextEdit).Text), bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstmatr, NTSCInt(CType(edEtiche, TextEdit).Text), nBD_Listino, False, "0", nIstanzaTTSTMATR, bStampaNegativi, Articoli, Barcode, Artbar, bEtichette, bNEtichette, strAvviso, strAvviso1, strAvviso2, bRifaiStampa, bNonPrima, CType(ckNumeti, CheckEdit).Checked) = False Then
                Exit Sub
            End If

            ' Direct printing bypasses the report engine entirely. bDometic selects
            ' StampaDirettaPeldatra instead of StampaDiretta.
            If CType(ckTermica, CheckEdit).Checked And nDestin = 1 Then
                If bDometic Then
                    StampaDirettaPeldatra()
                Else
                    StampaDiretta()
                End If
                Exit Sub
            End If

            ' SettaNomeReport fills cRptKey and strNomeRpt by reference from the same form
            ' options.
            SettaNomeReport(cRptKey, strNomeRpt)

            ' A Nothing result ends printing. Otherwise CodArti is a two-dimensional array with
            ' one column per report, starting at column 1. Row 0 holds the handle used by
            ' PESetFormula and ReportPEVai, row 2 holds a selection formula, rows 3 to 12 hold
            ' formula names, and rows 13 to 22 hold their values.
            CodArti = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGETTE", cRptKey, " ", 0, nDestin, strNomeRpt, False, "Stampa etichette", False)

            If CodArti Is Nothing Then
                Exit Sub
            End If

            ' This uses the same condition as SettaNomeReport, so the selection filters the table
            ' the chosen report reads. For example, with DittaCorrente X and lIIstMats 5 it yields
            ' "{artico.codditt} = 'X' And {ttstmats.codditt} = 'X' And {ttstmats.instid} = 5".
            If bUsaTtstmatr And (CType(cbOrigine.SelectedValue, String) = "M") Then
                strSelection = "{artico.codditt} = '" & DittaCorrente & "' And {ttstmatr.codditt} = '" & DittaCorrente & "' And {ttstmatr.instid} = " & Me.lIIstMatr
            Else
                strSelection = "{artico.codditt} = '" & DittaCorrente & "' And {ttstmats.codditt} = '" & DittaCorrente & "' And {ttstmats.instid} = " & Me.lIIstMats
            End If
            ' The upper bound of the second dimension is the number of the last report column.
            For nPosizione As Integer = 1 To UBound(CodArti, 2)
                If nPosizione = 1 Then
                    ' Text formulas are wrapped in single quotes, while LISTINO and CODVALU are
                    ' passed unquoted as the raw editor text.
                    nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "STAMPAPREZZI", "'" & NTSCStr(IIf(CType(ckPrezzi, CheckEdit).Checked, "S", "N")) & "'")
                    If CType(ckPrezzi, CheckEdit).Checked Then
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "DATAVAL", "'" & CType(edValida, TextEdit).Text & "'")
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "LISTINO", CType(edListino, TextEdit).Text)
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "STAMPAPREZZIVAL", "'" & NTSCStr(IIf(CType(ckValuta, CheckEdit).Checked, "S", "N")) & "'")
                        If CType(ckValuta, CheckEdit).Checked Then
                            nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "CODVALU", CType(edValuta, TextEdit).Text)
                            nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "DESVALU", "'" & lbDescvalu.Text & "'")
                        End If
                    End If
                    nRet = oMenu.PESetSelectionFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), strSelection)
                    nRet = oMenu.ReportPEVai(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)))
                Else
                    ' Later reports get a selection only when row 2 is not blank. It is resolved
                    ' through CrpeResolveFormula with strSelection.
                    If Trim(NTSCStr(CType(CodArti, Array).GetValue(2, nPosizione))) <> "" Then
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), CrpeResolveFormula(Me, NTSCStr(CType(CodArti, Array).GetValue(2, nPosizione)), strSelection))
                    End If
                    nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "STAMPAPREZZI", "'" & NTSCStr(IIf(CType(ckPrezzi, CheckEdit).Checked, "S", "N")) & "'")
                    If CType(ckPrezzi, CheckEdit).Checked Then
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "DATAVAL", "'" & CType(edValida, TextEdit).Text & "'")
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "LISTINO", CType(edListino, TextEdit).Text)
                        nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "STAMPAPREZZIVAL", "'" & NTSCStr(IIf(CType(ckValuta, CheckEdit).Checked, "S", "N")) & "'")
                        If CType(ckValuta, CheckEdit).Checked Then
                            nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "CODVALU", CType(edValuta, TextEdit).Text)
                            nRet = oMenu.PESetFormula(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)), "DESVALU", "'" & lbDescvalu.Text & "'")
                        End If
                    End If
                    ' Each non-blank name in rows 3 to 12 gets its value from the row ten below.
                    ' For example, the name in row 5 takes the value resolved from row 15.
                    For nInizio = 3 To 12
                        If Trim(NTSCStr(CType(CodArti, Array).GetValue(nInizio, nPosizione))) <> "" Then
                            nRet = oMenu.PESetFormula(CInt(CType(CodArti, Array).GetValue(0, nPosizione)), NTSCStr(CType(CodArti, Array).GetValue(nInizio, nPosizione)), CrpeResolveFormula(Me, NTSCStr(CType(CodArti, Array).GetValue(nInizio + 10, nPosizione)), ""))
                        End If
                    Next
                    nRet = oMenu.ReportPEVai(NTSCInt(CType(CodArti, Array).GetValue(0, nPosizione)))
                End If
            Next nPosizione

        Catch ex As Exception
            ' GestError reports the exception, and the Finally block still cleans up afterwards.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not frmMag Is Nothing Then
                frmMag.Dispose()
            End If

            frmMag = Nothing

            Cursor.Current = Cursors.Default

            ' The status label returns to its idle text through oApp.Tr whatever path ended the
            ' method.
            lbAvviso.Text = oApp.Tr(Me, 130421093260728663, "Nessuna operazione in corso.")

        End Try

    End Sub

    ''' <summary>
    ''' Three binary choices select one of eight report key and file pairs. These are the table
    ''' (TTSTMATR when bUsaTtstmatr and origin M), cbTipostp equal to "0" or not, and ckStampe with
    ''' cbOperazione equal to "1" or not. For example, origin A, cbTipostp 1, ckStampe checked and
    ''' operation 2 give Reports8 and BSMGETT8.RPT.
    ''' </summary>
    Public Overridable Sub SettaNomeReport(ByRef strRptKey As String, ByRef strNomeRpt As String)

        Try

            ' This condition must stay in step with the selection formula built in Stampa.
            If bUsaTtstmatr And (CType(cbOrigine.SelectedValue, String) = "M") Then
                ' Within each branch, the value "0" selects the single-track reports and any other
                ' value the multi-track ones.
                If CType(cbTipostp.SelectedValue, String) = "0" Then
                    If CType(ckStampe, CheckEdit).Checked = False Then
                        strRptKey = "Reports3"
                        strNomeRpt = "BSMGETT3.RPT"
                    Else
                        ' With ckStampe checked, "1" selects one report and any other operation
                        ' code the other.
                        If CType(cbOperazione.SelectedValue, String) = "1" Then
                            strRptKey = "Reports9"
                            strNomeRpt = "BSMGETT9.RPT"
                        Else
                            strRptKey = "Reports10"
                            strNomeRpt = "BSMGETT10.RPT"
                        End If
                    End If
                Else
                    If CType(ckStampe, CheckEdit).Checked = False Then
                        strRptKey = "Reports4"
                        strNomeRpt = "BSMGETT4.RPT"
                    Else
                        If CType(cbOperazione.SelectedValue, String) = "1" Then
                            strRptKey = "Reports11"
                            strNomeRpt = "BSMGETT11.RPT"
                        Else
                            strRptKey = "Reports12"
                            strNomeRpt = "BSMGETT12.RPT"
                        End If
                    End If
                End If
            Else
                If CType(cbTipostp.SelectedValue, String) = "0" Then
                    If CType(ckStampe, CheckEdit).Checked = False Then
                        strRptKey = "Reports1"
                        strNomeRpt = "BSMGETTE.RPT"
                    Else
                        If CType(cbOperazione.SelectedValue, String) = "1" Then
                            strRptKey = "Reports5"
                            strNomeRpt = "BSMGETT5.RPT"
                        Else
                            strRptKey = "Reports6"
                            strNomeRpt = "BSMGETT6.RPT"
                        End If
                    End If
                Else
                    If CType(ckStampe, CheckEdit).Checked = False Then
                        strRptKey = "Reports2"
                        strNomeRpt = "BSMGETT1.RPT"
                    Else
                        If CType(cbOperazione.SelectedValue, String) = "1" Then
                            strRptKey = "Reports7"
                            strNomeRpt = "BSMGETT7.RPT"
                        Else
                            strRptKey = "Reports8"
                            strNomeRpt = "BSMGETT8.RPT"
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Every combo is bound to a two-column table, with cod as the value and val as the text shown.
    ''' The codes are what Stampa, SettaNomeReport and cbOrigine_EditValueChanged compare against.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Dim Origine As DataTable = New DataTable
        Dim Combo As DataTable = New DataTable
        Dim Codici As DataTable = New DataTable
        Dim Tipo As DataTable = New DataTable
        Dim Operaz As DataTable = New DataTable
        Dim Barcode As DataTable = New DataTable

        Try

            Origine.Columns.Add("cod", GetType(System.String))
            Origine.Columns.Add("val", GetType(System.String))
            Origine.Rows.Add(New Object() {"A", "Selezione articoli"})
            Origine.Rows.Add(New Object() {"L", "Lista selezionata articoli"})
            ' With bBD_DaCodarfo set, the origin M is not offered. The TTSTMATR branches of
            ' SettaNomeReport and the selection formula then cannot be reached through this combo.
            If bBD_DaCodarfo = False Then
                Origine.Rows.Add(New Object() {"M", "Ordini/Documenti di magazzino"})
            End If
            Origine.AcceptChanges()

            cbOrigine.DataSource = Origine
            cbOrigine.ValueMember = "cod"
            cbOrigine.DisplayMember = "val"

            Combo.Columns.Add("cod", GetType(System.String))
            Combo.Columns.Add("val", GetType(System.String))
            Combo.Rows.Add(New Object() {"P", "Principale"})
            Combo.Rows.Add(New Object() {"C", "Confezione"})
            Combo.Rows.Add(New Object() {"S", "Secondaria"})
            Combo.AcceptChanges()

            ' The P/C/S code chosen here goes to RiempiTmpTable as cbBarcode.SelectedValue.
            cbBarcode.DataSource = Combo
            cbBarcode.ValueMember = "cod"
            cbBarcode.DisplayMember = "val"


            Codici.Columns.Add("cod", GetType(System.String))
            Codici.Columns.Add("val", GetType(System.String))
            Codici.Rows.Add(New Object() {"A", "Fatture Immediate Emesse"})
            Codici.Rows.Add(New Object() {"B", "D.D.T. Emessi"})
            Codici.Rows.Add(New Object() {"C", "Corrispettivi Emessi"})
            Codici.Rows.Add(New Object() {"D", "Fatture Differite Emesse"})
            Codici.Rows.Add(New Object() {"E", "Note di Addebito Emesse"})
            Codici.Rows.Add(New Object() {"F", "Ricevute Fiscali Emesse"})
            Codici.Rows.Add(New Object() {"I", "Riemissione Ricevute Fiscali"})
            Codici.Rows.Add(New Object() {"J", "Note di Accredito Ricevute"})
            Codici.Rows.Add(New Object() {"K", "Fatture Differite Ricevute"})
            Codici.Rows.Add(New Object() {"L", "Fatture Immediate Ricevute"})
            Codici.Rows.Add(New Object() {"M", "D.D.T. Ricevuti"})
            Codici.Rows.Add(New Object() {"N", "Note di Accredito Emesse"})
            Codici.Rows.Add(New Object() {"P", "Fatture/Ricevute Fiscali Differite"})
            Codici.Rows.Add(New Object() {"S", "Fatture/Ricevute Fiscali Emesse"})
            Codici.Rows.Add(New Object() {"Z", "Bolle di Movimentazione Interna"})
            Codici.Rows.Add(New Object() {"O", "Ordine Fornitore"})
            Codici.Rows.Add(New Object() {"Q", "Preventivo"})
            Codici.Rows.Add(New Object() {"R", "Impegno Cliente"})
            Codici.AcceptChanges()

            ' The document-type code is passed to LeggiTable as the filter for the M origin.
            cbTipodoc.DataSource = Codici
            cbTipodoc.ValueMember = "cod"
            cbTipodoc.DisplayMember = "val"

            Tipo.Columns.Add("cod", GetType(System.String))
            Tipo.Columns.Add("val", GetType(System.String))
            Tipo.Rows.Add(New Object() {"0", "A una pista"})
            Tipo.Rows.Add(New Object() {"1", "A più piste"})
            Tipo.AcceptChanges()

            ' The codes "0" and "1" here are the cbTipostp values SettaNomeReport tests.
            cbTipostp.DataSource = Tipo
            cbTipostp.ValueMember = "cod"
            cbTipostp.DisplayMember = "val"

            Operaz.Columns.Add("cod", GetType(System.String))
            Operaz.Columns.Add("val", GetType(System.String))
            Operaz.Rows.Add(New Object() {"1", "Moltiplica"})
            Operaz.Rows.Add(New Object() {"2", "Dividi"})
            Operaz.AcceptChanges()

            ' Only "1" is tested by SettaNomeReport, so "2" falls into its else branches.
            cbOperazione.DataSource = Operaz
            cbOperazione.ValueMember = "cod"
            cbOperazione.DisplayMember = "val"

            Barcode.Columns.Add("cod", GetType(System.String))
            Barcode.Columns.Add("val", GetType(System.String))
            Barcode.Rows.Add(New Object() {"E", "Ean 13"})
            Barcode.Rows.Add(New Object() {"8", "Ean 8"})
            Barcode.Rows.Add(New Object() {"C", "Code 39"})
            Barcode.Rows.Add(New Object() {"2", "2 su 5 inter."})
            Barcode.Rows.Add(New Object() {"I", "ISBN"})
            Barcode.Rows.Add(New Object() {"F", "Farmac."})
            Barcode.Rows.Add(New Object() {"A", "Altro industr."})
            Barcode.Rows.Add(New Object() {"U", "UPC"})
            Barcode.AcceptChanges()

            ' The barcode-type code goes to both SelectBarcode and RiempiTmpTable.
            cbSolobar.DataSource = Barcode
            cbSolobar.ValueMember = "cod"
            cbSolobar.DisplayMember = "val"

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' Origins A and L show their own selection panel plus the filters. Origin M shows only the
    ''' warehouse panel. A value outside A, L and M changes no visibility.
    ''' </summary>
    Public Overridable Sub cbOrigine_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigine.EditValueChanged
        Dim cOrigine As String

        Try
            ' Gestione tabpage.
            cOrigine = cbOrigine.SelectedValue
            Select Case cOrigine
                Case "A"
                    VisArticolo(True)
                    VisLista(False)
                    VisFiltri(True)
                    VisMagazzino(False)
                Case "L"
                    VisArticolo(False)
                    VisLista(True)
                    VisFiltri(True)
                    VisMagazzino(False)
                Case "M"
                    VisArticolo(False)
                    VisLista(False)
                    VisFiltri(False)
                    VisMagazzino(True)
            End Select

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
