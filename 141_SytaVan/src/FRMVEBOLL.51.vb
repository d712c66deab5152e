' Helper routines for a document-entry form that pass data between the form's controls, the
' document entity oCleBoll and child windows opened with oMenu.RunChild. Arguments go out in a
' CLE__CLDP parameter object, and the fields the child has filled are read back into oCleBoll
' after the call returns. Other routines show account and destination notes in modal message
' boxes, expand size-quantity matrix rows into new document lines, build the key for the product
' configurator, and run contract and promotion actions. Each method catches its own exceptions and
' sends them to GestErr. Entity flags such as bInInsertArticoDaZoom and bNoDatValDistinta are
' changed only for a while and then put back.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports SytaVan.CLS__CLDP
Imports DevExpress.XtraTab
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Frames
Imports System.Drawing

Partial Class FRMVEBOLL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Opens the supplier catalogue child with part of the article code and copies three results
    ''' back into oCleBoll once the call returns: the cancel flag from bPar1, the supplier from
    ''' dPar1 and the brand from dPar2, the last two converted to integers.
    ''' </summary>
    Public Overridable Sub SelezionaCatalogoFornitori(ByVal strCodartf As String)
        Dim par As CLE__CLDP
        Try
            par = New CLE__CLDP
            par.Ditta = DittaCorrente
            ' Mid is 1-based, so this keeps everything from the 11th character on; for
            ' "ABCDEFGHIJKLMN" it passes "KLMN". A code shorter than 11 characters gives an empty
            ' string.
            par.strPar1 = Mid(strCodartf, 11)
            oMenu.RunChild("SytaVan", "FRMMGCACL", "", DittaCorrente, "", "BNMGDOCU", par, "", True, True)
            oCleBoll.bCaclAnnullato = par.bPar1
            oCleBoll.lCaclForn = NTSCInt(par.dPar1)
            oCleBoll.nCaclCodmarc = NTSCInt(par.dPar2)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form back into list state without a document. The number field is set to 0 and its
    ''' text is selected, so the next keystroke replaces it, and then the document search runs
    ''' again.
    ''' </summary>
    Public Overridable Sub RipristinaInterfaccia()
        Try
            SetStato(CLN__STD.StatoFunzionale.Elenco, False)
            edNumDoc.TextInt = 0
            edNumDoc.SelectAll()
            RicercaDoc()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless a document number greater than zero is shown.
    ''' </summary>
    Public Overridable Sub MemorizzaRiferimentiUltimoDocumento()
        Try
            If NTSCInt(edNumDoc.Text) > 0 Then
                ' A pending temporary type is used only once: the combo is set to it and the value
                ' is cleared. In that case the stored year, series and number are left as they
                ' were.
                If strLastTiporktmp <> "" Then
                    cbTipoDoc.SelectedValue = strLastTiporktmp
                    strLastTiporktmp = ""
                Else
                    ' Records the type in upper case together with year, series and number, so the
                    ' document can be found again later.
                    strLastTipork = cbTipoDoc.SelectedValue.ToUpper
                    nLastAnno = NTSCInt(edAnnoDoc.Text)
                    strLastSerie = edSerieDoc.Text
                    lLastNumdoc = NTSCInt(edNumDoc.Text)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows up to three note dialogs, one after another, depending on strVisNoteContoApertura. "X"
    ''' shows only the short account notes (an_note). "S" shows the extended account notes
    ''' (an_note2) and the destination notes. "Y" shows all three. Any other value shows nothing.
    ''' The method reads Rows(0) of dttEt_conto and dttET, so both tables must already hold the
    ''' loaded account and header rows.
    ''' </summary>
    Public Overridable Sub MostraNoteApertura()
        Dim oFrmMsg1 As FRM__MSG1
        Try

            ' ----------------------------------------
            ' Note relative al conto di apertura
            ' ----------------------------------------
            If oCleBoll.strVisNoteContoApertura = "X" OrElse oCleBoll.strVisNoteContoApertura = "Y" Then
                oFrmMsg1 = Nothing
                ' A DBNull note or one that is blank after trimming shows no dialog, so an empty
                ' note never opens an empty window.
                If Not oCleBoll.dttEt_conto.Rows(0).Item("an_note").Equals(System.DBNull.Value) AndAlso
                 NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note")).Trim() <> "" Then
                    ' Each dialog is read-only: the zoom and cancel buttons are hidden and the
                    ' text box is disabled. It gets the document date and the entity before it is
                    ' shown modally, and it is disposed as soon as it closes.
                    oFrmMsg1 = NTSNewFormModal("FRM__MSG1")
                    oFrmMsg1.Init(oMenu, Nothing, DittaCorrente, Nothing)
                    oFrmMsg1.cmdZoom.Visible = False
                    oFrmMsg1.cmdAnnulla.Visible = False
                    oFrmMsg1.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
                    oFrmMsg1.edMess.Text = NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note")).Trim
                    oFrmMsg1.edMess.Enabled = False
                    oFrmMsg1.Text = oApp.Tr(Me,
                                           132071535706932755,
                                           "NOTE BREVI RELATIVE AL CONTO ") + oCleBoll.lContoCF.ToString

                    oFrmMsg1.InitEntity(oCleBoll)

                    oFrmMsg1.ShowDialog()
                    oFrmMsg1.Dispose()
                    oFrmMsg1 = Nothing

                    ' After an account note has been shown, the side panel with the account
                    ' details is refreshed, but only when it is visible and wider than 30
                    ' DPI-scaled units.
                    If pnWing.Visible _
                      AndAlso pnWing.Width > NTSCDpi(30) _
                    Then
                        VisualizzaWingConto()
                    End If
                End If
            End If
            ' Same steps as the short-note block but for the extended note field, with its own
            ' translated title. With "Y" both dialogs appear, short notes first.
            If oCleBoll.strVisNoteContoApertura = "S" OrElse oCleBoll.strVisNoteContoApertura = "Y" Then
                oFrmMsg1 = Nothing
                If Not oCleBoll.dttEt_conto.Rows(0).Item("an_note2").Equals(System.DBNull.Value) AndAlso
                 NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note2")).Trim() <> "" Then
                    oFrmMsg1 = NTSNewFormModal("FRM__MSG1")
                    oFrmMsg1.Init(oMenu, Nothing, DittaCorrente, Nothing)
                    oFrmMsg1.cmdZoom.Visible = False
                    oFrmMsg1.cmdAnnulla.Visible = False
                    oFrmMsg1.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
                    oFrmMsg1.edMess.Text = NTSCStr(oCleBoll.dttEt_conto.Rows(0).Item("an_note2")).Trim
                    oFrmMsg1.edMess.Enabled = False
                    oFrmMsg1.Text = oApp.Tr(Me,
                                           128655279197500000,
                                           "NOTE ESTESE RELATIVE AL CONTO ") + oCleBoll.lContoCF.ToString

                    oFrmMsg1.InitEntity(oCleBoll)

                    oFrmMsg1.ShowDialog()
                    oFrmMsg1.Dispose()
                    oFrmMsg1 = Nothing

                    If pnWing.Visible _
                      AndAlso pnWing.Width > NTSCDpi(30) _
                    Then
                        VisualizzaWingConto()
                    End If
                End If
            End If

            ' ----------------------------------------
            ' Note relative alla filiale scelta
            ' ----------------------------------------
            If (oCleBoll.strVisNoteContoApertura = "S" OrElse oCleBoll.strVisNoteContoApertura = "Y") _
             AndAlso NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")) <> 0 _
            Then
                ' The destination lookup runs only when the header has a non-zero destination
                ' code. The code is sent to ValCodiceDb for the "DESTDIV" table together with the
                ' current account number, and any matching row is returned in dttDest.
                Dim dttDest As New DataTable
                oMenu.ValCodiceDb(NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")).ToString,
                                  DittaCorrente,
                                  "DESTDIV",
                                  "N",
                                  "",
                                  dttDest,
                                  oCleBoll.lContoCF.ToString,
                                  "",
                                  "")
                ' An unknown destination returns no rows and is skipped. A row whose dd_note is
                ' DBNull or blank also shows no dialog.
                If dttDest.Rows.Count > 0 _
                  AndAlso Not dttDest.Rows(0).Item("dd_note").Equals(System.DBNull.Value) _
                  AndAlso NTSCStr(dttDest.Rows(0).Item("dd_note")).Trim() <> "" Then
                    Dim oFrmMsg2 As FRM__MSG1 = Nothing
                    oFrmMsg2 = NTSNewFormModal("FRM__MSG1")
                    oFrmMsg2.Init(oMenu, Nothing, DittaCorrente, Nothing)
                    oFrmMsg2.cmdZoom.Visible = False
                    oFrmMsg2.cmdAnnulla.Visible = False
                    oFrmMsg2.edMess.Text = NTSCStr(dttDest.Rows(0).Item("dd_note")).Trim
                    oFrmMsg2.edMess.Enabled = False
                    oFrmMsg2.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
                    oFrmMsg2.Text = oApp.Tr(Me,
                                            128655279326562500,
                                            "NOTE RELATIVE ALLA DESTINAZIONE |" + NTSCInt(oCleBoll.dttET.Rows(0).Item("et_coddest")).ToString + "| DEL CONTO ") + oCleBoll.lContoCF.ToString

                    oFrmMsg2.InitEntity(oCleBoll)

                    oFrmMsg2.ShowDialog()
                    oFrmMsg2.Dispose()
                    oFrmMsg2 = Nothing
                End If
                ' The lookup table is cleared and disposed whether or not a note was shown.
                dttDest.Clear()
                dttDest.Dispose()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Expands the size-quantity matrix of a newly entered line into separate document lines. The
    ''' quantities already entered on the other lines are grouped by article and passed to the
    ''' FRMMGDERO child window. Each row the child returns is added to dttEC, its 24 matrix
    ''' quantities are copied into dttECTC, and the row is saved with RecordSalva. The two entity
    ''' flags saved at the start are restored in Finally on every exit path.
    ''' </summary>
    Public Overridable Sub EsplodiMatriceArticoloTCO()
        Dim bSalvTcoNoDatValDistinta As Boolean = oCleBoll.bNoDatValDistinta
        Dim bSalvTcoInInsertArticoDaZoom As Boolean = oCleBoll.bInInsertArticoDaZoom
        Dim x As Integer = 0, j As Integer = 0
        Dim nFase As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
        Dim dQuant As Decimal = Nothing
        Dim cwhere As String = ""
        Dim rowToDel() As DataRow = Nothing
        Dim par As New CLE__CLDP
        Dim dttArticoliTCO As New DataTable
        Dim dttArticori As New DataTable
        Dim gb As New CLEGROUPBY

        Try

            ' Returns at once while rows are being inserted from a zoom; this method sets that
            ' flag itself further down, so the check stops it from running again while it is
            ' adding rows.
            If oCleBoll.bInInsertArticoDaZoom Then
                Exit Sub
            End If
            ' Only a row that has just been added to the grid and not yet committed is expanded;
            ' an existing line is left as it is.
            If dsBoll.Tables("CORPO").Rows(dcBollRighe.Position).RowState <> DataRowState.Added Then
                Exit Sub
            End If

            par.strCodart = oCleBoll.strCodartNuovaSelezioneQtaTCO
            par.strTipo = "D"

            ' Works on a copy of the matrix table so the entity's data is not changed. The extra
            ' ec_codart column is filled from the dttEC rows that have the same ec_riga; when
            ' several match, the last one wins.
            dttArticoliTCO = oCleBoll.dttECTC.Copy
            dttArticoliTCO.Columns.Add("ec_codart", GetType(String))
            For x = 0 To dttArticoliTCO.Rows.Count - 1
                With dttArticoliTCO.Rows(x)
                    rowToDel = oCleBoll.dttEC.Select("ec_riga = " & NTSCInt(.Item("ec_riga")))
                    If rowToDel.Length > 0 Then
                        For j = 0 To rowToDel.Length - 1
                            ' MEMORIZZO IL CODICE ARTICOLO CHE DOVRO' UTILIZZARE IN SEGUITO PER IL DELETE
                            .Item("ec_codart") = NTSCStr(rowToDel(j).Item("ec_codart"))
                        Next
                    End If
                End With
            Next
            For x = 0 To dttArticoliTCO.Rows.Count - 1
                With dttArticoliTCO.Rows(x)
                    ' Matrix rows with no matching article code are marked deleted, and
                    ' AcceptChanges then removes them, so they are left out of the grouping.
                    If .Item("ec_codart").Equals(System.DBNull.Value) OrElse
                        NTSCStr(.Item("ec_codart")).Trim() = "" Then
                        .Delete()
                    End If
                End With
            Next
            dttArticoliTCO.AcceptChanges()

            ' Builds the aggregate list "SUM(ec_quant01) AS SOMMA01, ..., SUM(ec_quant24) AS
            ' SOMMA24". The two-character suffix comes from Right("0" + x, 2), so 1 gives "01" and
            ' 12 gives "12". A comma is added after every item except the 24th.
            For x = 1 To 24
                cwhere += "SUM(ec_quant" + Strings.Right("0" + x.ToString, 2) + ") AS SOMMA" + Strings.Right("0" + x.ToString, 2) + IIf(x < 24, ", ", "").ToString
            Next

            ' Groups by article, summing the 24 quantities and leaving out the current line's own
            ' ec_riga, so the child receives only what the other lines already hold.
            gb.NTSGroupBy(dttArticoliTCO,
                          dttArticori,
                          "ec_codart, " + cwhere,
                          "ec_riga <> " + NTSCInt(dsBoll.Tables("CORPO").Rows(dcBollRighe.Position).Item("ec_riga")).ToString,
                          "ec_codart")

            par.oParam = dttArticori
            par.strNomProg = "BSVEBOLL"
            par.strPar1 = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork"))
            oMenu.RunChild("SytaVan", "FRMMGDERO", "", DittaCorrente, "", "BNMGDOCU", par, "", True, True)

            grvRighe.Focus()

            ' After the child window closes, the current record is restored, and the grid restores
            ' its current row when RecordRipristina reports success.
            If oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then
                grvRighe.NTSRipristinaRigaCorrenteAfter()
            End If

            ' If the child leaves no table in oParam, nothing is inserted.
            If par.oParam Is Nothing Then
                Exit Sub
            End If

            If CType(par.oParam, DataTable).Rows.Count > 0 Then
                ' While this flag is set, the guard at the top of this method returns early, so it
                ' cannot run again while the new rows are being added.
                oCleBoll.bInInsertArticoDaZoom = True
                For Each rTmp1 As DataRow In CType(par.oParam, DataTable).Rows
                    oCleBoll.dttEC.Rows.Add(oCleBoll.dttEC.NewRow)
                    With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
                        .Item("codditt") = "."
                        .Item("codditt") = DittaCorrente
                        .Item("ec_codart") = NTSCStr(rTmp1.Item("ar_codart"))
                        If nFase <> 0 Then
                            .Item("ec_fase") = nFase
                        End If
                        ' Assigning Nothing to a Decimal gives 0. The line quantity is the sum of
                        ' xx_quant01 to xx_quant24; for example 2 in slot 01, 3 in slot 05 and 0
                        ' elsewhere gives ec_quant = 5.
                        dQuant = Nothing
                        For x = 1 To 24
                            dQuant += NTSCDec(rTmp1.Item("xx_quant" + Strings.Right("0" + x.ToString, 2)))
                        Next
                        .Item("ec_quant") = dQuant
                    End With
                    ' The 24 quantities are written into the last row of dttECTC, which the code
                    ' treats as the matrix row of the dttEC line just added.
                    For x = 1 To 24
                        oCleBoll.dttECTC.Rows(oCleBoll.dttECTC.Rows.Count - 1).Item("ec_quant" + Strings.Right("0" + x.ToString, 2)) = NTSCDec(rTmp1.Item("xx_quant" + Strings.Right("0" + x.ToString, 2)))
                    Next
                    ' The flag is raised only around this save and then reset to the value saved
                    ' at the start. If the save fails, both the new line and its matrix row are
                    ' deleted so the two tables stay in step.
                    oCleBoll.bNoDatValDistinta = True
                    If Not oCleBoll.RecordSalva(oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
                        oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()
                        oCleBoll.dttECTC.Rows(oCleBoll.dttECTC.Rows.Count - 1).Delete()
                    End If
                    oCleBoll.bNoDatValDistinta = bSalvTcoNoDatValDistinta
                Next
                oCleBoll.bInInsertArticoDaZoom = False
            End If

            ' The returned table is cleared and disposed once its rows have been copied.
            CType(par.oParam, DataTable).Clear()
            CType(par.oParam, DataTable).Dispose()

            ' Calls the focused-row handler directly so the controls that depend on the current
            ' row refresh after the inserts. The grid then moves to the last row, which is the
            ' last one added, and scrolls fully left.
            grvRighe_NTSFocusedRowChanged(Me, Nothing)

            grvRighe.MoveLast()
            grvRighe.LeftCoord = 0
            ' forzo la selezione del lotto ma senza declanchare il dropdown
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
            grvRighe.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bNoDatValDistinta = bSalvTcoNoDatValDistinta
            oCleBoll.bInInsertArticoDaZoom = bSalvTcoInInsertArticoDaZoom
            dttArticori.Clear()
            dttArticori.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the key that opens the product configurator for a new configuration. It is "NUOVO;"
    ''' plus the article code left-padded with spaces to CodartMaxLen, plus a segment set by
    ''' nPassaContoeListino. The key is passed to the CP2 configurator when bModCP2 is set and to
    ''' the variants module otherwise. Afterwards the record is restored and the key is typed into
    ''' the article code of a new grid row.
    ''' </summary>
    Public Overridable Sub NuovaConfigurazione()
        Dim key As String = ""
        Try
            key = oCleBoll.strCodartNuovaConfigurazione.PadLeft(CodartMaxLen)
            key = "NUOVO;" & key
            Select Case oCleBoll.nPassaContoeListino
                Case 0 ' NESSUN PASSAGGIO DI CHIAVE DI R.O.
                    ' Case 0 appends nine zeros in place of the account, so the key has a fixed
                    ' length with no account or price list.
                    key = key & "000000000"
                    key = key & ""
                Case 1 ' SOLO LISTINO
                    ' II - Codice scheda listino = 4 caratteri 
                    key = key & "000000000"
                    ' A negative price-list number keeps its sign and is padded to three digits,
                    ' -5 giving "-005". Otherwise the text is padded to four characters, 7 giving
                    ' "0007". Either way the segment is four characters long when the number has
                    ' no more than three digits. PadLeft leaves longer text unchanged.
                    If NTSCInt(edEt_listino.Text) < 0 Then
                        Dim ll As Integer = Math.Abs(NTSCInt(edEt_listino.Text))
                        key = key & "-" & ll.ToString.PadLeft(3, "0"c)
                    Else
                        key = key & edEt_listino.Text.PadLeft(4, "0"c)
                    End If
                Case 2 ' SOLO CONTO
                    ' I - Conto = 9 caratteri
                    key = key & edEt_conto.Text.PadLeft(9, "0"c)
                    key = key & ""
                Case 3 ' CONTO E LISTINO
                    ' I - Conto = 9 caratteri 
                    key = key & edEt_conto.Text.PadLeft(9, "0"c)
                    ' II - Codice scheda listino = 4 caratteri 
                    If NTSCInt(edEt_listino.Text) < 0 Then
                        Dim ll As Integer = Math.Abs(NTSCInt(edEt_listino.Text))
                        key = key & "-" & ll.ToString.PadLeft(3, "0"c)
                    Else
                        key = key & edEt_listino.Text.PadLeft(4, "0"c)
                    End If
            End Select
            If oCleBoll.bModCP2 Then
                oMenu.RunChild("BSCPCONP",
                                "CLSCPCONP",
                                oApp.Tr(Me,
                                       128776134919279000,
                                       "Gestione Configuratore di prodotto"),
                                DittaCorrente,
                                "",
                                "",
                                Nothing,
                                key,
                                True,
                                True)
            Else
                oMenu.RunChild("BSGVCONV",
                                    "CLSGVCONV",
                                    oApp.Tr(Me,
                                            128776134919278011,
                                            "Gestione Varianti di prodotto"),
                                    DittaCorrente,
                                    "",
                                    "",
                                    Nothing,
                                    key,
                                    True,
                                    True)
            End If
            ' Once the configurator window returns, focus goes back to the grid and the record is
            ' restored through the toolbar handler before a new row is started.
            grvRighe.Focus()
            tlbRecordRipristina_ItemClick(Me, Nothing)
            ' A non-empty key starts a new grid row, moves to the article code column and puts the
            ' key there as the value being entered.
            If key <> "" Then
                grvRighe.NTSNuovo("")
                grvRighe.FocusedColumn = ec_codart
                grvRighe.SetFocusedValue(key)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the loading of the customer's contracts to the entity.
    ''' </summary>
    Public Overridable Sub cmdCaricaContratti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaricaContratti.Click
        Try
            'CARICA CONTRATTI
            oCleBoll.CaricaContrattiCliente()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the promotions grid to the table oCleBoll holds at the moment of the call, through a
    ''' new BindingSource. Call it again after the entity replaces dttPromozioni, or the grid keeps
    ''' showing the old table.
    ''' </summary>
    Public Overridable Sub CaricaGrigliaPromozioni()
        Try
            dcPromozioni = New System.Windows.Forms.BindingSource
            dcPromozioni.DataSource = oCleBoll.dttPromozioni
            grPromo.DataSource = dcPromozioni
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The wait cursor is reset in Finally, so it goes back to normal even when cancelling
    ''' promotions fails.
    ''' </summary>
    Public Overridable Sub cmdAnnullaPromo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnullaPromo.Click
        Try
            'ANNULLA PROMOZIONI
            Cursor = Cursors.WaitCursor
            oCleBoll.AnnullaPromozioni()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same cursor handling as for cancelling: the wait cursor stays until ApplicaPromozioni
    ''' returns or throws.
    ''' </summary>
    Public Overridable Sub cmdApplicaPromo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApplicaPromo.Click
        Try
            'APPLICA PROMOZIONI
            Cursor = Cursors.WaitCursor
            oCleBoll.ApplicaPromozioni()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The contract slots use suffixes: slot 1 passes an empty string and slots 2 to 6 pass "2" to
    ''' "6". All six handlers differ only in this argument.
    ''' </summary>
    Public Overridable Sub cmdCancContratto1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto1.Click
        Try
            'CANCELLA CONTRATTO 1
            oCleBoll.CancellaContratto("")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCancContratto2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto2.Click
        Try
            'CANCELLA CONTRATTO 2
            oCleBoll.CancellaContratto("2")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCancContratto3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto3.Click
        Try
            'CANCELLA CONTRATTO 3
            oCleBoll.CancellaContratto("3")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCancContratto4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto4.Click
        Try
            'CANCELLA CONTRATTO 4
            oCleBoll.CancellaContratto("4")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCancContratto5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto5.Click
        Try
            'CANCELLA CONTRATTO 5
            oCleBoll.CancellaContratto("5")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCancContratto6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto6.Click
        Try
            'CANCELLA CONTRATTO 6
            oCleBoll.CancellaContratto("6")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the gift table to the FRMMGOMGP child window. Gift articles are added only when the
    ''' child sets bPar1 to confirm, so closing without confirming adds nothing.
    ''' </summary>
    Public Overridable Sub MostraPropostaOmaggi()
        Try
            Dim par As New CLE__CLDP
            par.ctlPar1 = oCleBoll.dttOmaggi
            oMenu.RunChild("SytaVan", "FRMMGOMGP", "", DittaCorrente, "", "BNMGDOCU", par, "", True, True)
            If Not par.bPar1 Then
                Exit Sub
            End If
            oCleBoll.AggiungiArticoliOmaggio()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the document may go ahead, applying or proposing promotions on the way. It
    ''' returns True when there is nothing to do, after an automatic apply, and after the user
    ''' answers Yes or No. It returns False when the user chooses Cancel, and also after an
    ''' exception, since that path reaches no Return and a Boolean function then returns False.
    ''' Finally always clears bModificheDopoApplPromo.
    ''' </summary>
    Public Overridable Function RicalcoloPromozioni() As Boolean
        Dim strMess As String = ""
        Try
            ' With no promotions table, no promotion rows or no document lines, there is nothing
            ' to check and the caller may go ahead.
            If oCleBoll.dttPromozioni Is Nothing OrElse
               oCleBoll.dttPromozioni.Rows.Count = 0 OrElse
               oCleBoll.dttEC.Rows.Count = 0 _
            Then
                Return True
            End If
            ' When a new document is being saved with automatic application on, promotions are
            ' applied without asking.
            If oCleBoll.bNew AndAlso oCleBoll.bSalvaNuovoDocApplicaPromo = True Then
                ' CHIAMATA DA SALVATAGGIO NUOVO RECORD
                oCleBoll.ApplicaPromozioni()
            Else
                ' RECORD VECCHIO SE nSalvaNuovoDocApplicaPromo = -2 NON HA APPLICATO LE PROMO ALLA CONFERMA E NON DEVO FARE PROPOSTA ALCUNA
                If oCleBoll.nSalvaNuovoDocApplicaPromo <> -2 Then
                    ' When every promotion row still has backcolor_row = -1, none has been
                    ' applied, so the user is asked to apply them. If some rows are marked with
                    ' the MistyRose ARGB value and the document was changed after applying, the
                    ' user is asked to recalculate. In any other case no question is asked.
                    If oCleBoll.dttPromozioni.Select("backcolor_row = -1").Length = oCleBoll.dttPromozioni.Rows.Count Then
                        ' CASO DI PROMOZIONI NON APPLICATE
                        strMess = oApp.Tr(Me,
                                          130602744612769343,
                                          "Non sono state applicate le promozioni associate ai contratti presenti." & vbCrLf & "Procedere ora l'applicazione delle promozioni?")
                    ElseIf oCleBoll.dttPromozioni.Select("backcolor_row = " & System.Drawing.Color.MistyRose.ToArgb).Length > 0 AndAlso
                            oCleBoll.bModificheDopoApplPromo = True Then
                        ' CASO DI PROMOZIONI NON GENERATE DAGLI ARTICOLI PRESENTI IN DOCUMENTO
                        strMess = oApp.Tr(Me,
                                          130602744700534334,
                                          "Sono state apportate delle modifiche al documento dopo aver calcolato le promozioni." & vbCrLf & "Procedere con il ricalcolo delle promozioni?" & vbCrLf & "NOTA: Eventuali rettifiche alle righe generate da una promozione saranno perse.")
                    Else
                        Return True
                    End If

                    ' Yes is the default button. Yes applies the promotions, No leaves them as
                    ' they are and still returns True, and only Cancel stops the caller.
                    Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(strMess)
                        Case DialogResult.Cancel
                            Return False
                        Case DialogResult.Yes
                            oCleBoll.ApplicaPromozioni()
                    End Select
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bModificheDopoApplPromo = False
        End Try
    End Function

End Class
