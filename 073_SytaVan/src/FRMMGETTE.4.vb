' Prints product labels from this form. Stampa checks the input and has the oCleEtte entity load
' the articles. When barcodes are chosen per article it lets the user pick them, then fills the
' temporary print tables. After that it either prints straight to a thermal printer or opens a
' report, sets its formulas and runs it. SettaNomeReport chooses which report to open using the
' same table condition that Stampa uses for its selection formula. CaricaCombo binds the code
' tables whose values Stampa and SettaNomeReport compare against through SelectedValue.
Imports SytaVan.CLN__STD


Partial Public Class FRMMGETTE
    Inherits FRM__CHIL


    ''' <summary>
    ''' nDestin is passed on to ReportPEInit, and the value 1 also allows direct thermal printing.
    ''' Each failing step exits without printing, and exceptions go to GestError. The Finally block
    ''' disposes any barcode dialog, restores the cursor and resets the status label on every path.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim strMsg As String
        Dim strMsgEtte As String = ""
        Dim nRet As Integer = 0
        Dim strWhere As String = ""
        Dim strRptKey As String = ""
        Dim strNomeRep As String = ""
        Dim strRptKeyEtte As String = ""
        Dim strNomeRepEtte As String = ""
        Dim rsTmp As New DataTable
        Dim rsArtico As New DataTable
        Dim rsStetic As New DataTable
        Dim bPrez As Boolean = False
        Dim bData As Boolean = False
        Dim bStampe As Boolean = True
        Dim fMGetBA As FRMMGETBA = Nothing
        Dim nEtichPerTC As Integer = 0
        Dim rpt As Object
        Dim i As Integer
        Dim d As Integer
        Dim nInstId As Integer
        Dim nRiga As Integer

        Try

            ' A False from ControlliAggiuntivi stops printing before any temporary table is
            ' touched.
            ValidaLastControl()
            If Not ControlliAggiuntivi() Then
                Exit Sub
            End If
            ' Both temporary tables get their instance ids reset using lIIstMats and lIIstMatr.
            ' Those two fields later filter the report selection. nInstId is the TTSTMATR instance
            ' that the barcode loop and RiempiTmpTable write under.
            oMenu.ResetTblInstId("TTSTMATS", False, lIIstMats)
            oMenu.ResetTblInstId("TTSTMATR", False, lIIstMatr)
            nInstId = oMenu.GetTblInstId("TTSTMATR", False)

            Cursor.Current = Cursors.WaitCursor
            ' All filter fields of the form are converted and handed to the entity, which fills
            ' rsArtico, rsStetic and rsTmp together with the price/date flags and label names. A
            ' False result ends the print.
            If Not oCleEtte.LeggiTable(cbOrigine.SelectedValue, bBD_DaCodarfo, edArtico.Text, strArticoli, strWhereArtico, _
                 NTSCInt(edLista.Text), cbTipodoc.SelectedValue, bCreaBarcode, NTSCInt(edDaclie.Text), NTSCInt(edAclie.Text), _
                 NTSCDate(edDadata.Text), NTSCDate(edAdata.Text), NTSCInt(edDaanno.Text), NTSCInt(edAanno.Text), edDaserie.Text, _
                 edAserie.Text, NTSCInt(edDanumero.Text), NTSCInt(edAnumero.Text), NTSCInt(edDariga.Text), NTSCInt(edAriga.Text), opColli.Checked, _
                 rsArtico, rsStetic, rsTmp, bPrez, bData, strMsgEtte, strNomeRepEtte, strRptKeyEtte, bStampe) Then
                Exit Sub
            End If

            ' For each article the barcodes are loaded, and work is done only if it has some. Its
            ' barcodes are inserted and the chooser dialog is shown only when TTSTMATR holds no
            ' rows yet for this instance and article and there is more than one barcode. Example:
            ' 3 barcodes and no rows means 3 inserts and then the dialog; 1 barcode means nothing
            ' is inserted and no dialog appears.
            If bNEtichetteBarCode Then
                For i = 0 To rsArtico.Rows.Count - 1
                    ' Cleared so that SelectBarcode fills a fresh table for the current article
                    ' rather than the previous one.
                    rsStetic = Nothing
                    If Not oCleEtte.SelectBarcode(ckBarcode.Checked, cbSolobar.SelectedValue, NTSCStr(rsArtico.Rows(i).Item("Codart")), rsStetic) Then Exit Sub
                    If rsStetic.Rows.Count <> 0 Then
                        If Not oCleEtte.SelectTTstmatr(nInstId, NTSCStr(rsArtico.Rows(i).Item("Codart")), rsTmp) Then Exit Sub
                        If rsTmp.Rows.Count = 0 Then
                            If rsStetic.Rows.Count > 1 Then
                                For nRiga = 0 To rsStetic.Rows.Count - 1
                                    If Not oCleEtte.InsertBarcodeTTstmatr(nInstId, NTSCStr(rsArtico.Rows(i).Item("Codart")), NTSCStr(rsStetic.Rows(nRiga).Item("bc_code")), NTSCDec(rsStetic.Rows(nRiga).Item("bc_quant")), NTSCStr(rsStetic.Rows(nRiga).Item("bc_unmis"))) Then Exit Sub
                                Next
                                ' Only one dialog instance is kept: the previous one is disposed
                                ' before a new one is created, and the Finally block disposes the
                                ' last.
                                If Not fMGetBA Is Nothing Then fMGetBA.Dispose()
                                fMGetBA = NTSNewFormModal("FRMMGETBA")
                                If Not fMGetBA.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
                                ' The dialog receives the same instance id and entity, so it works
                                ' on the barcode rows that were just inserted.
                                fMGetBA.lIIstMatrTmp = nInstId
                                fMGetBA.InitEntity(oCleEtte)
                                fMGetBA.strCodart = NTSCStr(rsArtico.Rows(i).Item("Codart"))
                                fMGetBA.ShowDialog(Me)
                                ' Closing the dialog without confirming stops the whole print,
                                ' including for the remaining articles.
                                If Not fMGetBA.bOk Then Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
            Refresh()
            ' When the field is hidden, the labels-per-TC count stays 0.
            If edNEtichettePerTC.Visible Then nEtichPerTC = NTSCInt(edNEtichettePerTC.Text)
            ' The temporary tables are filled from every print option, the two instance ids and
            ' the data loaded above. A False result ends the print.
            If Not oCleEtte.RiempiTmpTable(ckPrezzi.Checked, ckDatamod.Checked, NTSCDate(edDatamod.Text), _
                 ckBarcode.Checked, cbSolobar.SelectedValue, cbBarcode.SelectedValue, ckArtbar.Checked, _
                 cbOrigine.SelectedValue, bBD_DaCodarfo, NTSCInt(edLista.Text), opColli.Checked, bNEtichetteBarCode, ckValuta.Checked, _
                 NTSCInt(edListino.Text), NTSCDate(edValida.Text), NTSCInt(edValuta.Text), ckStampe.Checked, cbOperazione.SelectedValue, _
                 ckMisura.Checked, NTSCInt(edNumMolt.Text), bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstmatr, NTSCInt(edEtiche.Text), nBD_Listino, bModTCO, _
                 edTaglia.Text, nInstId, bStampaNegativi, rsArtico, rsStetic, rsTmp, bPrez, bData, strMsgEtte, strNomeRepEtte, strRptKeyEtte, bStampe, _
                 nEtichPerTC, ckNumeti.Checked, ckPrzNetClasseSconto.Checked) Then Exit Sub

            ' Thermal printing happens only when the destination is 1. bDometic selects the
            ' direct-print variant, and no report is opened on this path.
            If ckTermica.Checked And nDestin = 1 Then
                If bDometic Then
                    StampaDirettaPeldatra()
                Else
                    StampaDiretta()
                End If
                Exit Sub
            End If
            ' strRptKey and strNomeRep start empty, so they stay empty if SettaNomeReport fails.
            Call SettaNomeReport(strRptKey, strNomeRep)

            rpt = oMenu.ReportPEInit(oApp.Ditta, Me, _
                   "BSMGETTE", strRptKey, " ", 0, nDestin, strNomeRep, False, _
                   "Stampa etichette", False)
            ' A Nothing result from ReportPEInit means no report could be opened, so nothing is
            ' printed.
            If rpt Is Nothing Then Exit Sub

            ' The report reads TTSTMATR only when bUsaTtstmatr is set and the origin is "M";
            ' otherwise it reads TTSTMATS. This matches the split in SettaNomeReport, so the
            ' filter names the table that the chosen report uses, restricted to the current
            ' company and that table's instance id.
            If bUsaTtstmatr And cbOrigine.SelectedValue = "M" Then
                strWhere = "{artico.codditt} = '" & DittaCorrente & "' And {ttstmatr.codditt} = '" & DittaCorrente & "' And {ttstmatr.instid} = " & lIIstMatr
            Else
                strWhere = "{artico.codditt} = '" & DittaCorrente & "' And {ttstmats.codditt} = '" & DittaCorrente & "' And {ttstmats.instid} = " & lIIstMats
            End If

            ' rpt is a two-dimensional array where each second index from 1 up is one report entry
            ' and row 0 holds its handle. Entry 1 gets strWhere directly. Later entries take an
            ' optional selection formula from row 2, resolved against strWhere, plus up to ten
            ' extra formulas.
            For i = 1 To UBound(rpt, 2)
                If i = 1 Then

                    ' Text flags are wrapped in single quotes as 'S' or 'N', while LISTINO and
                    ' CODVALU are passed unquoted as numbers. Price formulas are set only when
                    ' prices are requested, and currency formulas only when prices are also shown
                    ' in currency.
                    nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "STAMPAPREZZI", "'" & NTSCStr(IIf(ckPrezzi.Checked, "S", "N")) & "'")
                    If ckPrezzi.Checked Then
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "DATAVAL", "'" & edValida.Text & "'")
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "LISTINO", edListino.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "STAMPAPREZZIVAL", "'" & NTSCStr(IIf(ckValuta.Checked, "S", "N")) & "'")
                        If ckValuta.Checked Then
                            nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "CODVALU", edValuta.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "DESVALU", "'" & lbDescvalu.Text & "'")
                        End If
                    End If

                    nRet = oMenu.PESetSelectionFormula(NTSCInt(rpt(0, i)), strWhere)
                    ' Each entry is run as soon as its formulas are set.
                    nRet = oMenu.ReportPEVai(NTSCInt(rpt(0, i)))
                Else

                    ' If row 2 is blank, the entry keeps its own selection.
                    If Trim(NTSCStr(rpt(2, i))) <> "" Then
                        nRet = oMenu.PESetSelectionFormula(NTSCInt(rpt(0, i)), CrpeResolveFormula(Me, NTSCStr(rpt(2, i)), strWhere))
                    End If

                    nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "STAMPAPREZZI", "'" & NTSCStr(IIf(ckPrezzi.Checked, "S", "N")) & "'")
                    If ckPrezzi.Checked Then
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "DATAVAL", "'" & edValida.Text & "'")
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "LISTINO", edListino.Text)
                        nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "STAMPAPREZZIVAL", "'" & NTSCStr(IIf(ckValuta.Checked, "S", "N")) & "'")
                        If ckValuta.Checked Then
                            nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "CODVALU", edValuta.Text)
                            nRet = oMenu.PESetFormula(NTSCInt(rpt(0, i)), "DESVALU", "'" & lbDescvalu.Text & "'")
                        End If
                    End If

                    ' Rows 3 to 12 hold formula names and rows 13 to 22 their expressions. For
                    ' example, d = 3 sets the formula named in rpt(3, i) to the resolved text of
                    ' rpt(13, i), and blank names are skipped.
                    For d = 3 To 12
                        If Trim(NTSCStr(rpt(d, i))) <> "" Then
                            nRet = oMenu.PESetFormula(rpt(0, i), NTSCStr(rpt(d, i)), CrpeResolveFormula(Me, NTSCStr(rpt(d + 10, i)), ""))
                        End If
                    Next
                    nRet = oMenu.ReportPEVai(NTSCInt(rpt(0, i)))
                End If
            Next

        Catch ex As Exception
            strMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        Finally
            If Not fMGetBA Is Nothing Then fMGetBA.Dispose()
            fMGetBA = Nothing
            Cursor.Current = Cursors.Default
            ' The status label is reset after every outcome, including early exits and errors.
            lbAvviso.Text = oApp.Tr(Me, 130421093076039252, "Nessuna operazione in corso.")
        End Try
    End Sub

    ''' <summary>
    ''' Picks one of twelve report key/file pairs in three steps. First comes the table condition
    ''' (bUsaTtstmatr with origin "M", or anything else), then the layout (cbTipostp "0" or any
    ''' other value), then the stock option. With ckStampe unchecked the base report is used; when
    ''' checked, cbOperazione "1" picks one report and any other value picks another. Example:
    ''' TTSTMATR condition true, layout "1", ckStampe checked, operation "2" gives Reports12 and
    ''' BSMGETT12.RPT. On an exception the ByRef values are left as received.
    ''' </summary>
    Public Overridable Sub SettaNomeReport(ByRef strRptKey As String, ByRef strNomeRpt As String)
        Dim strMsg As String
        Try
            ' The same condition Stampa uses to build strWhere, so report and filter stay paired.
            If bUsaTtstmatr And cbOrigine.SelectedValue = "M" Then
                If cbTipostp.SelectedValue = "0" Then
                    If Not ckStampe.Checked Then
                        strRptKey = "Reports3"
                        strNomeRpt = "BSMGETT3.RPT"
                    Else
                        If cbOperazione.SelectedValue = "1" Then
                            strRptKey = "Reports9"
                            strNomeRpt = "BSMGETT9.RPT"
                        Else
                            strRptKey = "Reports10"
                            strNomeRpt = "BSMGETT10.RPT"
                        End If
                    End If
                Else
                    If Not ckStampe.Checked Then
                        strRptKey = "Reports4"
                        strNomeRpt = "BSMGETT4.RPT"
                    Else
                        If cbOperazione.SelectedValue = "1" Then
                            strRptKey = "Reports11"
                            strNomeRpt = "BSMGETT11.RPT"
                        Else
                            strRptKey = "Reports12"
                            strNomeRpt = "BSMGETT12.RPT"
                        End If
                    End If
                End If
            Else
                ' The TTSTMATS branch covers Reports1 to Reports2 and Reports5 to Reports8.
                If cbTipostp.SelectedValue = "0" Then
                    If Not ckStampe.Checked Then
                        strRptKey = "Reports1"
                        strNomeRpt = "BSMGETTE.RPT"
                    Else
                        If cbOperazione.SelectedValue = "1" Then
                            strRptKey = "Reports5"
                            strNomeRpt = "BSMGETT5.RPT"
                        Else
                            strRptKey = "Reports6"
                            strNomeRpt = "BSMGETT6.RPT"
                        End If
                    End If
                Else
                    If Not ckStampe.Checked Then
                        strRptKey = "Reports2"
                        ' Key Reports2 is paired with file BSMGETT1.RPT, and key Reports1 with
                        ' BSMGETTE.RPT.
                        strNomeRpt = "BSMGETT1.RPT"
                    Else
                        If cbOperazione.SelectedValue = "1" Then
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
            strMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Builds six in-memory tables with a "cod" value column and a "val" display column and binds
    ''' them to the combos. The "cod" strings are what SelectedValue returns to the other methods.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim rs As New DataTable
        Dim rs1 As New DataTable
        Dim rs5 As New DataTable
        Dim rs2 As New DataTable
        Dim rs3 As New DataTable
        Dim rs4 As New DataTable
        Dim strMsg As String
        Try
            'radio button riempimento
            rs.Columns.Add("cod", GetType(String))
            rs.Columns.Add("val", GetType(String))
            rs.Rows.Add(New Object() {"A", "Selezione articoli"})
            rs.Rows.Add(New Object() {"L", "Lista selezionata articoli"})
            ' The "M" origin is offered only when bBD_DaCodarfo is off, so with that flag set the
            ' TTSTMATR branches selected by origin "M" cannot be reached through this combo.
            If Not bBD_DaCodarfo Then
                rs.Rows.Add(New Object() {"M", "Ordini/Documenti di magazzino"})
            End If
            rs.AcceptChanges()
            cbOrigine.DataSource = rs
            cbOrigine.ValueMember = "cod"
            cbOrigine.DisplayMember = "val"
            'radio button codice a barre
            rs1.Columns.Add("cod", GetType(String))
            rs1.Columns.Add("val", GetType(String))
            rs1.Rows.Add(New Object() {"P", "Principale"})
            rs1.Rows.Add(New Object() {"C", "Confezione"})
            rs1.Rows.Add(New Object() {"S", "Secondaria"})
            rs1.AcceptChanges()
            cbBarcode.DataSource = rs1
            cbBarcode.ValueMember = "cod"
            cbBarcode.DisplayMember = "val"
            'combo documenti
            rs2.Columns.Add("cod", GetType(String))
            rs2.Columns.Add("val", GetType(String))
            rs2.Rows.Add(New Object() {"A", "Fatture imm. emesse"})
            rs2.Rows.Add(New Object() {"B", "D.D.T. emessi"})
            rs2.Rows.Add(New Object() {"C", "Corrispettivi emessi"})
            rs2.Rows.Add(New Object() {"D", "Fatture diff. emesse"})
            rs2.Rows.Add(New Object() {"E", "Note di addebito emesse"})
            rs2.Rows.Add(New Object() {"F", "Ric. fiscale emessa"})
            rs2.Rows.Add(New Object() {"I", "Riemissione ric. fiscali"})
            rs2.Rows.Add(New Object() {"J", "Note accr. ricevute"})
            rs2.Rows.Add(New Object() {"K", "Fatture diff. ricevute"})
            rs2.Rows.Add(New Object() {"L", "Fatture imm. ricevute"})
            rs2.Rows.Add(New Object() {"M", "D.D.T. ricevuti"})
            rs2.Rows.Add(New Object() {"N", "Note accr. emesse"})
            rs2.Rows.Add(New Object() {"P", "Fatt. Ric. Fisc. differita"})
            rs2.Rows.Add(New Object() {"S", "Fatt. Ric. Fisc. emessa"})
            rs2.Rows.Add(New Object() {"T", "Carico da produzione"})
            rs2.Rows.Add(New Object() {"U", "Scarico da produzione"})
            rs2.Rows.Add(New Object() {"Z", "Bolle di mov. interna"})
            rs2.Rows.Add(New Object() {"W", "Note di prelievo"})
            rs2.Rows.Add(New Object() {"#", "Impegno di commessa"})
            rs2.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})
            rs2.Rows.Add(New Object() {"H", "Ordine di produzione"})
            rs2.Rows.Add(New Object() {"O", "Ordine fornitore"})
            rs2.Rows.Add(New Object() {"Q", "Prventivo"})
            rs2.Rows.Add(New Object() {"R", "Impegno cliente"})
            rs2.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            rs2.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
            rs2.Rows.Add(New Object() {"Y", "Impegno di produzione"})
            rs2.AcceptChanges()
            cbTipodoc.DataSource = rs2
            cbTipodoc.ValueMember = "cod"
            cbTipodoc.DisplayMember = "val"
            'combo etichetta
            rs3.Columns.Add("cod", GetType(String))
            rs3.Columns.Add("val", GetType(String))
            rs3.Rows.Add(New Object() {"0", "A una pista"})
            rs3.Rows.Add(New Object() {"1", "A più piste"})
            rs3.AcceptChanges()
            cbTipostp.DataSource = rs3
            cbTipostp.ValueMember = "cod"
            cbTipostp.DisplayMember = "val"
            'combo moltiplica 
            rs4.Columns.Add("cod", GetType(String))
            rs4.Columns.Add("val", GetType(String))
            rs4.Rows.Add(New Object() {"1", "Moltiplica"})
            rs4.Rows.Add(New Object() {"2", "Dividi"})
            rs4.AcceptChanges()
            cbOperazione.DataSource = rs4
            cbOperazione.ValueMember = "cod"
            cbOperazione.DisplayMember = "val"
            'combo barcode
            rs5.Columns.Add("cod", GetType(String))
            rs5.Columns.Add("val", GetType(String))
            rs5.Rows.Add(New Object() {"E", "Ean 13"})
            rs5.Rows.Add(New Object() {"8", "Ean 8"})
            rs5.Rows.Add(New Object() {"C", "Code 39"})
            rs5.Rows.Add(New Object() {"2", "2 su 5 inter."})
            rs5.Rows.Add(New Object() {"I", "ISBN"})
            rs5.Rows.Add(New Object() {"F", "Farmac."})
            rs5.Rows.Add(New Object() {"A", "Altro industr."})
            rs5.Rows.Add(New Object() {"U", "UPC"})
            rs5.AcceptChanges()
            cbSolobar.DataSource = rs5
            cbSolobar.ValueMember = "cod"
            cbSolobar.DisplayMember = "val"
        Catch ex As Exception
            strMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
End Class
