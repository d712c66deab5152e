' Toolbar handlers of a document form that step through a table of recently opened documents,
' save, delete and restore the current document. Previous/next navigation and deletion find the
' current document in dttOpens by type, year, series (compared case-insensitively) and number.
' They then write the chosen row's keys into the key fields cbTipoDoc, edAnnoDoc, edSerieDoc and
' edNumDoc and reopen it through tlbApri_ItemClick. Navigation and saving call Salva first and
' stop if it returns False. Errors from each handler are passed to GestError.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLC__STD
Imports SytaVan.CLDatab
Imports SytaVan.CLEMENUBase
Imports SytaVan.CLEMENU
Imports SytaVan.CLE__FRWK
Imports SytaVan.CLE__APP
Imports System.Math
Imports DevExpress.XtraBars
Imports SytaVan.CLEMGDOCU
Imports SytaVan.CLEVEBOLL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region "Dichiarazione variabili"
#End Region

#Region "Controlli"

#End Region

#Region "Invocazione del salvataggio e della cancellazione"
    ''' <summary>
    ''' Saves, resets the interface, finds the last opened document (strLastTipork, nLastAnno,
    ''' strLastSerie, lLastNumdoc) in dttOpens and opens the row before it. Example: with five rows
    ''' and the last document at index 3, index 2 is opened; at index 0 the same document is opened
    ''' again.
    ''' </summary>
    Public Overridable Sub tlbApriDocPrec_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocPrec.ItemClick
        Dim nRow As Integer = 0
        Dim bFound As Boolean = False
        Try
            ' If Salva returns False, nothing is navigated and the current document stays as it
            ' is.
            If Not Salva(-1, False) Then Exit Sub

            RipristinaInterfaccia()

            ' An empty recents table skips the search and shows the message in the Else branch.
            If dttOpens.Rows.Count > 0 Then
                'Ricerco l'indice dell'ultimo documento aperto con gestisci
                For nRow = 0 To dttOpens.Rows.Count - 1
                    'Se trovo l'ultimo documento aperto, esco dal ciclo
                    If NTSCStr(dttOpens.Rows(nRow).Item("tm_tipork")) = strLastTipork And NTSCInt(dttOpens.Rows(nRow).Item("tm_anno")) = nLastAnno And NTSCStr(dttOpens.Rows(nRow).Item("tm_serie")).ToUpper = strLastSerie.ToUpper And NTSCInt(dttOpens.Rows(nRow).Item("tm_numdoc")) = lLastNumdoc Then
                        ' Exit For keeps nRow on the matching index; if the loop ends without a
                        ' match, nRow is past the last row but is never used, because of the check
                        ' below.
                        bFound = True
                        Exit For
                    End If
                Next nRow

                'Se non ho trovato l'ultimo documento aperto vuol dire che la tabella di appoggio è stata pulita dall'utente, quindi vado a resettare la tabella.
                If Not bFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496853554558202, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    ' Clearing dttOpens means the next navigation attempt goes straight to the
                    ' empty-table message.
                    dttOpens.Clear()
                    Exit Sub
                End If


                'Vado indietro di un record
                If nRow = 0 Then
                Else
                    ' Steps back one row, except at the first row, where nRow stays 0.
                    nRow = nRow - 1
                End If

                GctlSetVisEnab(tlbApriDocSucc, False)
                ' At the first row the previous button is disabled directly through Enabled;
                ' otherwise it goes through GctlSetVisEnab.
                If nRow = 0 Then
                    tlbApriDocPrec.Enabled = False
                Else
                    GctlSetVisEnab(tlbApriDocPrec, False)
                End If

                ' The four key fields must hold the target row's keys before tlbApri_ItemClick
                ' runs, because that handler opens whatever these fields identify.
                cbTipoDoc.SelectedValue = dttOpens.Rows(nRow).Item("tm_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(nRow).Item("tm_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(nRow).Item("tm_serie").ToString
                edNumDoc.Text = dttOpens.Rows(nRow).Item("tm_numdoc").ToString

                ' The flag is raised only for the reopen call; the Finally block lowers it again,
                ' even after an exception or an early Exit Sub.
                bDaTastiNavigazione = True

                tlbApri_ItemClick(tlbApri, Nothing)


            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496853585437109, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If

            ' Reached only after a successful reopen; the early Exit Sub paths skip it.
            ColoraCampoAbiCab()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the previous-document handler, but it moves one row forward. Example: with five
    ''' rows and the last document at index 3, index 4 is opened; at index 4 the same document is
    ''' reopened and the next button is disabled.
    ''' </summary>
    Public Overridable Sub tlbApriDocSucc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick
        Dim nRow As Integer = 0
        Dim bFound As Boolean = False
        Try
            If Not Salva(-1, False) Then Exit Sub

            RipristinaInterfaccia()

            If dttOpens.Rows.Count > 0 Then
                'Ricerco l'indice dell'ultimo documento aperto con gestisci
                For nRow = 0 To dttOpens.Rows.Count - 1
                    'Se trovo l'ultimo documento aperto, esco dal ciclo
                    If NTSCStr(dttOpens.Rows(nRow).Item("tm_tipork")) = strLastTipork And NTSCInt(dttOpens.Rows(nRow).Item("tm_anno")) = nLastAnno And NTSCStr(dttOpens.Rows(nRow).Item("tm_serie")).ToUpper = strLastSerie.ToUpper And NTSCInt(dttOpens.Rows(nRow).Item("tm_numdoc")) = lLastNumdoc Then
                        bFound = True
                        Exit For
                    End If
                Next nRow

                'Se non ho trovato l'ultimo documento aperto vuol dire che la tabella di appoggio è stata pulita dall'utente, quindi vado a resettare la tabella.
                If Not bFound Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
                    dttOpens.Clear()
                    Exit Sub
                End If

                'Vado avanti di un record
                If nRow = dttOpens.Rows.Count - 1 Then
                Else
                    ' Steps forward one row unless already on the last row.
                    nRow = nRow + 1
                End If

                GctlSetVisEnab(tlbApriDocPrec, False)
                If nRow = dttOpens.Rows.Count - 1 Then
                    tlbApriDocSucc.Enabled = False
                Else
                    GctlSetVisEnab(tlbApriDocSucc, False)
                End If

                cbTipoDoc.SelectedValue = dttOpens.Rows(nRow).Item("tm_tipork").ToString
                edAnnoDoc.Text = dttOpens.Rows(nRow).Item("tm_anno").ToString
                edSerieDoc.Text = dttOpens.Rows(nRow).Item("tm_serie").ToString
                edNumDoc.Text = dttOpens.Rows(nRow).Item("tm_numdoc").ToString

                bDaTastiNavigazione = True

                tlbApri_ItemClick(tlbApri, Nothing)

            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If

            ColoraCampoAbiCab()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim bNew As Boolean = False
        Try
            ' bNew is read before Salva, since the save can change the document's state and the
            ' check below needs the value from before the save.
            bNew = oCleBoll.bNew
            If Not Salva(-1, False) Then Exit Sub

            ' The interface is reset only when the document is not to be reopened after saving.
            If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()

            'Verifico se bisogna generare un carico produzione alla cazzo
            If bCreaCarProd Then
                CreaCaricoProduzione()
            ElseIf bNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If


        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms, deletes the document through SalvaDocumento("D"), then opens a neighbouring entry
    ''' from dttOpens when there is more than one entry, or otherwise resets the interface.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim nRet As DialogResult
        Dim strMsg As String = ""
        Dim bModificaPos As Integer
        Dim bFound As Boolean
        Dim nRightRow As Integer
        Dim oDocSelected() As DataRow
        Try
            If Not OperazioneConsentita() Then Exit Sub

            strMsg = oApp.Tr(Me, 127791958837031250, "Cancellare il documento?") & vbCrLf

            ' The extra warning is added only when ChiamaPnfa returns True and the commissions
            ' checkbox is checked.
            If oCleBoll.ChiamaPnfa() Then
                If ckEt_flprov.Checked Then
                    strMsg = strMsg & vbCrLf & oApp.Tr(Me, 130415988402832301, "Dovrà essere rieseguita l'estrazione delle provvigioni per rimuovere dall'archivio i dati di questo documento")
                End If
            End If

            nRet = oApp.MsgBoxInfoYesNo_DefYes(strMsg)

            Select Case nRet
                Case DialogResult.No
                    Exit Sub

                Case DialogResult.Yes
                    ' bInUnload stays True while the row is reverted and the document is deleted;
                    ' the Finally block clears it on every exit path.
                    oCleBoll.bInUnload = True
                    Cursor = Cursors.WaitCursor

                    If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                        ' A grid row that was only added and never stored is reverted first; if
                        ' that fails, the deletion is abandoned.
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If Not oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then Exit Sub
                        End If
                    End If

                    If Not oCleBoll.SalvaDocumento("D") Then Exit Sub

                    ' With only one entry there is no neighbour to open, so the code falls through
                    ' to resetting the interface.
                    If dttOpens.Rows.Count > 1 Then
                        bFound = False
                        bModificaPos = oCleBoll.bRiapriDocSuSalva
                        nRightRow = 0
                        oDocSelected = Nothing
                        For nRightRow = 0 To dttOpens.Rows.Count - 1
                            Dim row As DataRow = dttOpens.Rows(nRightRow)
                            If NTSCStr(row("tm_tipork")) = NTSCStr(cbTipoDoc.SelectedValue) And _
                                     NTSCInt(row("tm_anno")) = NTSCInt(edAnnoDoc.Text) And _
                                     NTSCStr(row("tm_serie")).ToUpper = edSerieDoc.Text.ToUpper And _
                                     NTSCInt(row("tm_numdoc")) = NTSCInt(edNumDoc.Text) Then
                                bFound = True
                                Exit For
                            End If
                            row = Nothing
                        Next nRightRow

                        ' Picks the entry before the deleted one. Example: deleted at index 2 of
                        ' four rows, index 1 is opened. At index 0 it stays 0, which after removal
                        ' is the next document. With no match, nRightRow equals Count and becomes
                        ' the last index.
                        If nRightRow > 0 Then nRightRow = nRightRow - 1
                        ' CStrSQL quotes the string values for the DataTable filter expression;
                        ' the numeric keys go in as integers.
                        oDocSelected = dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & _
                                                            " AND tm_anno = " & NTSCInt(edAnnoDoc.Text) & _
                                                            " AND tm_serie = " & CStrSQL(edSerieDoc.Text) & _
                                                            " AND tm_numdoc = " & NTSCInt(edNumDoc.Text))

                        If oDocSelected.Length > 0 Then
                            oDocSelected(0).Delete()
                        End If
                        ' AcceptChanges removes the deleted row physically, so the indices shift
                        ' before nRightRow is used.
                        dttOpens.AcceptChanges()

                        oCleBoll.bInUnload = False

                        ' Reopening is forced on for the call to tlbApri_ItemClick, then the
                        ' earlier setting saved in bModificaPos is put back.
                        oCleBoll.bRiapriDocSuSalva = True
                        cbTipoDoc.SelectedValue = dttOpens.Rows(nRightRow).Item("tm_tipork").ToString
                        edAnnoDoc.Text = dttOpens.Rows(nRightRow).Item("tm_anno").ToString
                        edSerieDoc.Text = dttOpens.Rows(nRightRow).Item("tm_serie").ToString
                        edNumDoc.Text = dttOpens.Rows(nRightRow).Item("tm_numdoc").ToString

                        tlbApri_ItemClick(tlbApri, Nothing)
                        oCleBoll.bRiapriDocSuSalva = bModificaPos
                        oCleBoll.RipristinaDocumento()
                        Exit Sub
                    End If

                    ' Reached when dttOpens has one entry or none.
                    oCleBoll.bInUnload = False
                    RipristinaInterfaccia()

            End Select

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            oCleBoll.bInUnload = False
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Gestione Ribrestino"
    ''' <summary>
    ''' Restores the current document through the form's RipristinaDocumento, and any exception goes
    ''' to GestError.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            RipristinaDocumento()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
