' Adds four toolbar actions to the rows grid of a document form, each working on the focused row
' and on the header held in row 0 of oCleBoll.dttET. One action opens a selection program and
' copies prices and discounts from a chosen earlier document, which it gets back as a
' semicolon-separated string in strPar2. Two actions move the focused row's child rows (CORPOIMP
' rows linked by ec_prriga, LAVCENT rows linked by lce_riga) into a private DataSet and edit them
' in a modal form. They then import the surviving rows back, revalue the row and save it. The
' fourth action builds a fixed-layout parameter string and starts the bill of materials program.
' oCleBoll.dtrHT points at the focused row only while a modal form is open, and the Finally blocks
' clear it.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region

#Region " Variabili di modulo"

#End Region


    Public Overridable Sub tlbPrecMov_ItemClick( _
ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick

        '***************************************************************************************
        ' Rimanda a ggm.sol.cli. e al documento GENRIF non confermato che e' quello collegato di =
        ' ordini mentre dallo storico si puo visionare solo un ordine confermato.                =
        '***************************************************************************************

        Dim oCleDPFasi As CLE__CLDP = Nothing
        Dim dPrezzo As Decimal = 0
        Dim dSconto As Decimal = 0
        Dim aCampi() As String = Nothing
        ' Receives the result of GestError in every Catch block of this file; nothing reads it
        ' afterwards.
        Dim strErr As String

        Try
            'controlla che non sia una riga senza articolo o senza quantità o senza qta principale
            If Not RigaConArticoloOk(False) Then Return

            ' A row whose prices refer to a unit other than the main one cannot take copied
            ' prices, so the action stops before any program is opened.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115657224000, _
                               "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                               "riferiti ad una unità di misura diversa dalla principale."))
                Return
            End If

            ' On a 'T' document the selection is offered only when oCleBoll.bTerzista is set.
            If oCleBoll.dttET.Rows.Item(0)("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, _
                               "Funzione abilitata solo su Carichi da produzione a terzisti e non interni."))
                Return
            End If

            ' The parameter object is both the input and the output of the child program: the Par
            ' fields carry the article, phase, warehouse and account in, and strPar2 carries the
            ' chosen document's values back.
            oCleDPFasi = New CLE__CLDP '-- oggetto parametri di chiamata 
            With oCleDPFasi
                .Ditta = DittaCorrente '-- parametro obbligatorio
                .strNomProg = "BNVEBOLL"

                '-- codice articolo
                .strPar1 = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString
                '-- fase
                .dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                '-- magazzino
                .dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
                '-- conto
                .dPar3 = NTSCInt(edEt_conto.Text)

                .strPar2 = ""

                oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", oCleDPFasi, "", True, True)

                If oCleDPFasi.strPar2 = "" Then Exit Sub

            End With

            ' For a 'T' header the chosen values are discarded after the selection, with no field
            ' of the row changed.
            If oCleBoll.dttET.Rows.Item(0)("et_tipork").ToString = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, _
                          "Non è possibile riportare le precedenti condizioni in ' Carichi da produzione'."))
                Return
            End If

            aCampi = oCleDPFasi.strPar2.Split(";"c)

            ' A non-zero header currency takes the currency path, and tax inclusion is not
            ' considered there. A zero currency branches on the header's ckEt_scorpo flag instead.
            If NTSCInt(edEt_valuta.Text) <> 0 Then

                'su testata non c'è scorporo
                If NTSCInt(edEt_valuta.Text) <> NTSCInt(aCampi(0)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, _
                    "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & _
                     aCampi(0) & "|) diversa da quella del documento corrente (|" & _
                     edEt_valuta.Text & "|)."))
                    Return
                End If

                'se il cliente è con valuta prende prezval
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    grvRighe.NTSGetCurrentDataRow()("ec_prezvalc") = NTSCDec(aCampi(2))
                End If

                grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aCampi(4))

            Else

                'su testata c'è scorporo
                If ckEt_scorpo.Checked Then

                    ' With both documents tax-included, the VAT codes must match, because the
                    ' tax-included price of field 3 is only valid for the same rate.
                    If aCampi(1).ToUpper = "S" Then 'stessa scorporo
                        'stesso codice iva
                        If NTSCInt(aCampi(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, _
                            "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & _
                                aCampi(11) & "|) diverso da quella corrente (|" & _
                                NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")).ToString & "|)."))
                            Return
                        End If

                        'mette preziva, perchè la col è iva compresa, e prezzo che è iva esclusa ma presente così com'è
                        grvRighe.NTSGetCurrentDataRow()("ec_preziva") = NTSCDec(aCampi(3))
                        grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aCampi(4))

                    Else 'doc non a scorporo (iva esclusa) ma corrente con scorporo
                        oApp.MsgBoxErr(oApp.Tr(Me, 128776115829156000, _
                        "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))

                        Return
                    End If

                Else
                    ' Current document tax-excluded and chosen one tax-included: refused. When
                    ' both are tax-excluded, only ec_prezzo is copied.
                    If aCampi(1).ToUpper = "S" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, _
                        "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
                        Return
                    Else
                        grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aCampi(4))
                    End If
                End If
            End If

            ' All six discounts are copied on every path that did not return above, whatever the
            ' currency or tax mode.
            grvRighe.NTSGetCurrentDataRow()("ec_scont1") = NTSCDec(aCampi(5))
            grvRighe.NTSGetCurrentDataRow()("ec_scont2") = NTSCDec(aCampi(6))
            grvRighe.NTSGetCurrentDataRow()("ec_scont3") = NTSCDec(aCampi(7))
            grvRighe.NTSGetCurrentDataRow()("ec_scont4") = NTSCDec(aCampi(8))
            grvRighe.NTSGetCurrentDataRow()("ec_scont5") = NTSCDec(aCampi(9))
            grvRighe.NTSGetCurrentDataRow()("ec_scont6") = NTSCDec(aCampi(10))

            ' When the focused grid column is one of the fields just written, the new DataRow
            ' value is also set through the grid's focused cell, so that this cell shows and keeps
            ' the copied value.
            Select Case grvRighe.FocusedColumn.Name
                Case "ec_prezzo", "ec_preziva", "ec_prezvalc", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
                    grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow()(grvRighe.FocusedColumn.Name))

            End Select

        Catch ex As Exception
            ' Any failure, including a short or non-numeric strPar2, is reported and logged here,
            ' and the row keeps whatever fields were already written.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbScarCollegati_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScarCollegati.ItemClick

        Dim oForm As FRMVESCAL = Nothing
        Dim ds As New DataSet
        Dim nIndRowHT As Integer = 0
        Dim strSort As String = "ec_riga"
        Dim strErr As String

        Try

            ' The modal form is created before the checks, so every early Return still reaches the
            ' Dispose in Finally.
            oForm = CType(NTSNewFormModal("FRMVESCAL"), FRMVESCAL)

            If oCleBoll.dttET.Rows.Item(0)("et_tipork").ToString.ToUpper <> "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115878920000, _
                               "Funzione disponibile solo per 'Scarichi a produzione'"))
                Return
            End If

            ' Pending editor input is pushed into the row before RecordSalva saves the current
            ' position. A failed save stops the action, so the child rows are never detached from
            ' an unsaved row.
            ValidaLastControl()

            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116039982000, _
                               "Posizionarsi prima su una riga di griglia"))
                Return
            End If

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116216456000, _
                               "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Return
            End If

            If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116230808000, _
                               "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Return
            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The focused row is exposed to the entity while the modal form runs; Finally resets
            ' dtrHT to Nothing on every exit.
            oCleBoll.dtrHT = grvRighe.NTSGetCurrentDataRow()

            ' Clone copies only the schema, so the private table starts empty and receives just
            ' the rows of this parent.
            ds.Tables.Add(dsBoll.Tables.Item("CORPOIMP").Clone)

            'recupero la riga HT
            Select Case oCleBoll.nOrdrig 'campo di raggruppamento
                Case 0
                    strSort = "ec_riga"
                Case 1
                    strSort = "ec_codart"
                Case 2
                    strSort = "ec_descr"
                Case 3
                    strSort = "ec_commeca"
            End Select

            ' Select returns an array, so deleting each row inside the loop does not disturb the
            ' iteration. Each row linked to the focused row (ec_prriga equal to its ec_riga) is
            ' copied out and marked deleted in dsBoll.
            For Each rRig As DataRow In dsBoll.Tables("CORPOIMP").Select("ec_prriga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString, strSort & " ASC, ec_riga ASC")
                ds.Tables("CORPOIMP").ImportRow(rRig)
                rRig.Delete()
            Next

            ' AcceptChanges physically removes the rows marked deleted, so the dsBoll table no
            ' longer holds them as pending deletions while the modal form edits the copies.
            dsBoll.Tables.Item("CORPOIMP").AcceptChanges()

            ' The form receives the entity and the header values (tax mode, currency, price list,
            ' date, document number, warehouse, account) it needs to work on the rows without
            ' reading this form's controls.
            oForm.oCleBoll = oCleBoll

            oForm.dttUm = dttUm
            oForm.bEt_Scorpo = ckEt_scorpo.Checked 'flag scorporo
            oForm.nEt_valuta = NTSCInt(edEt_valuta.Text) 'valuta
            oForm.nEt_listino = NTSCInt(edEt_listino.Text) 'listino

            oForm.dtEt_datdoc = NTSCDate(edet_datdoc.Text) 'data fattura di testata
            oForm.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
            oForm.strSerieDoc = edSerieDoc.Text
            oForm.lNumdoc = NTSCInt(edNumDoc.Text)
            oForm.nEt_magaz = NTSCInt(edEt_magaz.Text)

            oForm.lEt_conto = NTSCInt(edEt_conto.Text)


            oForm.InitEntity(oMenu, Nothing, ds)

            oForm.ShowDialog()

            grvRighe.Focus()

            ' Walks backwards, skipping rows deleted in the form. Rows with ec_riga greater than
            ' zero go back into dsBoll, and the others are deleted in the private set. For
            ' example, three remaining rows, one with ec_riga 0, return two rows.
            For nIndRowHT = ds.Tables("CORPOIMP").Rows.Count - 1 To 0 Step -1
                If ds.Tables("CORPOIMP").Rows(nIndRowHT).RowState <> DataRowState.Deleted Then
                    If NTSCInt(ds.Tables("CORPOIMP").Rows(nIndRowHT)("ec_riga")) > 0 Then
                        dsBoll.Tables("CORPOIMP").ImportRow(ds.Tables("CORPOIMP").Rows(nIndRowHT))
                    Else
                        ds.Tables("CORPOIMP").Rows(nIndRowHT).Delete()
                    End If
                End If
            Next

            ds.Tables.Clear()
            ' AcceptChanges leaves the re-imported rows Unchanged in dsBoll, with no pending
            ' states.
            dsBoll.Tables("CORPOIMP").AcceptChanges()

            ' Production values are recomputed and the row values reset after the child rows have
            ' changed. Only when this leaves the row modified is it saved below.
            oCleBoll.bHasChangesET = True 'forzo ad usare come sorgente per ricalcolare i prezzi l'ultimo err precedentemente calcolato
            oCleBoll.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
            oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow())

            If grvRighe.NTSGetCurrentDataRow().RowState <> DataRowState.Unchanged Then

                ' The warning appears only when project management is active and the row is linked
                ' to a task, since the save will recompute those fields.
                If oCleBoll.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776116291998000, _
                                                  "ATTENZIONE:" & vbCrLf & _
                                                  "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & _
                                                  "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If

                oCleBoll.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

                If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub


            End If

            Me.AbilitaDisabilitaRigaNum()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            ' Runs on success, early Return and error alike: the modal form is released, the
            ' cursor restored and dtrHT cleared, so no other code sees a stale parent row.
            If Not oForm Is Nothing Then
                oForm.Dispose()
            End If

            oForm = Nothing

            Me.Cursor = Cursors.Default

            oCleBoll.dtrHT = Nothing

        End Try

    End Sub

    Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLavCollegate.ItemClick

        Dim oForm As FRMVELAVC = Nothing
        Dim ds As New DataSet
        Dim nIndRowHT As Integer = 0
        Dim rRigHRet() As DataRow = Nothing
        Dim rRigMRet() As DataRow = Nothing
        Dim rRigBRet() As DataRow = Nothing
        Dim strErr As String

        Try

            oForm = CType(NTSNewFormModal("FRMVELAVC"), FRMVELAVC)

            If oCleBoll.dttET.Rows.Item(0)("et_tipork").ToString.ToUpper <> "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115897640000, _
                               "Funzione disponibile solo per 'Carichi da produzione'"))
                Return
            End If

            ValidaLastControl()


            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116059014000, _
                               "Posizionarsi prima su una riga di griglia"))
                Return
            End If

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116117240000, _
                               "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Return
            End If

            If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116131280000, _
                               "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
                Return
            End If

            ValidaLastControl()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            oCleBoll.dtrHT = grvRighe.NTSGetCurrentDataRow()

            'memorizzo le linee di labour centres di HT
            dsBoll.Tables("LAVCENT").AcceptChanges()
            ' The table was accepted just above, so the clone and the later RejectChanges start
            ' from a state with no pending changes.
            ds.Tables.Add(dsBoll.Tables.Item("LAVCENT").Clone)

            'recupero la riga HT corrente
            rRigHRet = dsBoll.Tables("LAVCENT").Select("lce_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")).ToString, "lce_rigaa")
            For nIndRowHT = 0 To rRigHRet.Length - 1
                ds.Tables("LAVCENT").ImportRow(rRigHRet(nIndRowHT))
                rRigHRet(nIndRowHT).Delete()
            Next

            ' Accepting both tables removes the moved rows from dsBoll and makes the copies
            ' Unchanged. Afterwards, the row states in ds reflect only what the form changed.
            dsBoll.Tables.Item("LAVCENT").AcceptChanges()
            ds.Tables.Item("LAVCENT").AcceptChanges()


            oForm.oCleBoll = oCleBoll
            oForm.InitEntity(oMenu, Nothing, ds)
            oForm.ShowDialog()

            grvRighe.Focus()

            For nIndRowHT = ds.Tables("LAVCENT").Rows.Count - 1 To 0 Step -1
                If ds.Tables("LAVCENT").Rows(nIndRowHT).RowState <> DataRowState.Deleted Then
                    ' Only rows with a positive lce_rigaa are returned to dsBoll, and rows with
                    ' zero or less are dropped.
                    If NTSCInt(ds.Tables("LAVCENT").Rows(nIndRowHT)("lce_rigaa")) > 0 Then
                        dsBoll.Tables("LAVCENT").ImportRow(ds.Tables("LAVCENT").Rows(nIndRowHT))
                    Else
                        ds.Tables("LAVCENT").Rows(nIndRowHT).Delete()
                    End If
                End If
            Next

            ds.Tables.Clear()
            dsBoll.Tables("LAVCENT").AcceptChanges()

            oCleBoll.bHasChangesET = True 'forzo ad usare come sorgente per ricalcolare i prezzi l'ultimo err precedentemente calcolato
            oCleBoll.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
            oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow())

            If grvRighe.NTSGetCurrentDataRow().RowState <> DataRowState.Unchanged Then


                If oCleBoll.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_pmtaskid")) > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776116308378000, _
                                                  "ATTENZIONE:" & vbCrLf & _
                                                  "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & _
                                                  "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
                End If

                oCleBoll.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)


                If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            End If

            Me.AbilitaDisabilitaRigaNum()

        Catch ex As Exception
            dsBoll.Tables("LAVCENT").RejectChanges()
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            If Not oForm Is Nothing Then
                oForm.Dispose()
            End If

            oForm = Nothing
            Me.Cursor = Cursors.Default

            oCleBoll.dtrHT = Nothing

        End Try

    End Sub

    Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDB.ItemClick

        Dim defaultParam As String = ""
        Dim nComm As Integer
        Dim strErr As String

        Try

            If Not RigaConArticoloOk(False) Then Return
            defaultParam = "APRI;"
            ' Builds "APRI;" followed by the article code, padded or cut to exactly
            ' CLN__STD.CodartMaxLen characters. For example, with a length of 5, "AB" becomes "AB
            ' " and "ABCDEFG" becomes "ABCDE".
            defaultParam &= grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.PadRight(CLN__STD.CodartMaxLen).Substring(0, CLN__STD.CodartMaxLen)
            defaultParam &= ","
            ' The header document date is fixed to the dd/MM/yyyy layout, whatever the current
            ' culture.
            defaultParam &= NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")).ToString("dd/MM/yyyy")
            defaultParam &= ","
            nComm = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_commeca"))
            ' The order number is zero-padded to nine digits, and Right keeps the last nine. For
            ' example, 42 gives "000000042" and 1234567890 gives "234567890".
            defaultParam &= Microsoft.VisualBasic.Right(nComm.ToString.PadLeft(9, "0"c), 9)
            defaultParam &= ",000000000"

            ' The bill of materials program receives defaultParam as its startup string, with the
            ' translated title "Distinta Base".
            oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), DittaCorrente, "", "", Nothing, defaultParam, True, True)

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub



End Class
