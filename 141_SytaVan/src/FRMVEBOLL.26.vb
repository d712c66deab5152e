' Deletes the document shown on this form when its delete toolbar button is clicked. It builds a
' warning message and asks for confirmation, and it stops if rows sent to MES are past the
' scheduled state. It then saves the document in "D" mode and either reopens a neighbouring entry
' from dttOpens or resets the form.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region "Form Standard"
    Public Overridable Sub tlbCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim sMsg As String = ""
        Try
            ' The message is built in steps and shown once in the confirmation below.
            sMsg = oApp.Tr(Me, 127791958837031250, "Cancellare il documento?") & vbCrLf
            If oCleBoll.ChiamaPnfa() Then
                ' The commission re-extraction note is added only when ChiamaPnfa returns True and
                ' the document is flagged on ckEt_flprov.
                If ckEt_flprov.Checked Then
                    sMsg &= vbCrLf & oApp.Tr(Me, 130415988402832301, "Dovrà essere rieseguita l'estrazione delle provvigioni per rimuovere dall'archivio i dati di questo documento")
                End If
            End If
            ' This note is added for every document type except "W".
            If cbTipoDoc.SelectedValue <> "W" Then sMsg &= oApp.Tr(Me, 129763890572077667, vbCrLf & "NB: In presenza di modulo Provvigioni e/o modulo Intrastat con dati già estratti " & vbCrLf & "nel periodo dei documenti da cancellare" & vbCrLf & "sarà necessario eseguire manualmente la riestrazione delle provvigioni e/o dati intrastat")
            Select Case NTSChiediCancella(Nothing, sMsg)
                Case Windows.Forms.DialogResult.No : Exit Sub
                Case Windows.Forms.DialogResult.Yes

                    If oCleBoll.bModMES Then
                        ' Any row with a non-empty MES status other than 'SC' blocks deletion;
                        ' otherwise every row with a status (all 'SC' here) is marked with xx_sel
                        ' = "S".
                        If oCleBoll.dttEC.Select("ec_statusmes <> '' AND ec_statusmes <> 'SC'").Length > 0 Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 133171299794608064, "Sono presenti degli articoli inviati al MES, non è possibile procedere alla Cancellazione del documento in quanto tali articoli hanno stato successivo a Schedulato."))
                            Exit Sub
                        Else
                            For Each oRow As DataRow In oCleBoll.dttEC.Select("ec_statusmes <> ''")
                                oRow("xx_sel") = "S"
                            Next
                        End If

                    End If

                    ' The Finally block resets bInUnload to False on every exit, including the
                    ' early Exit Sub paths below.
                    oCleBoll.bInUnload = True
                    oCleBoll.bSbDeleted = True
                    Me.Cursor = Cursors.WaitCursor
                    If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                        ' A grid row still in the Added state is restored before saving; if that
                        ' fails, nothing is deleted.
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If Not oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then
                                Exit Sub
                            End If
                        End If
                    End If



                    ' "D" selects delete mode; a False result ends the handler before the
                    ' open-documents list is touched.
                    If Not oCleBoll.SalvaDocumento("D") Then Exit Sub

                    '#514 Se sei in estratto id e ci sono documenti aperti
                    If dttOpens.Rows.Count > 1 Then
                        Dim bTrovato As Boolean = False
                        Dim nRow As Integer = 0
                        Dim dRow() As DataRow = Nothing

                        ' After the loop, nRow holds the current document's index, or Rows.Count
                        ' when it is not found.
                        For nRow = 0 To dttOpens.Rows.Count - 1
                            Dim oRowCorrente As DataRow = dttOpens.Rows(nRow)
                            If NTSCStr(oRowCorrente("tm_tipork")) = NTSCStr(cbTipoDoc.SelectedValue) And NTSCInt(oRowCorrente("tm_anno")) = NTSCInt(DirectCast(edAnnoDoc, NTSTextBox).Text) And NTSCStr(oRowCorrente("tm_serie")).ToUpper = DirectCast(edSerieDoc, NTSTextBox).Text.ToUpper And NTSCInt(oRowCorrente("tm_numdoc")) = NTSCInt(DirectCast(edNumDoc, NTSTextBox).Text) Then
                                bTrovato = True
                                Exit For
                            End If
                            oRowCorrente = Nothing
                        Next
                        ' Stepping back one picks the previous document: at index 2 of 3, nRow
                        ' becomes 1, which stays valid after row 2 is removed. At index 0, nRow
                        ' stays 0, which is the former row 1 after the removal.
                        If nRow > 0 Then nRow = nRow - 1

                        dRow = dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & " AND tm_anno = " & NTSCInt(DirectCast(edAnnoDoc, NTSTextBox).Text) & " AND tm_serie = " & CStrSQL(DirectCast(edSerieDoc, NTSTextBox).Text) & " AND tm_numdoc = " & NTSCInt(DirectCast(edNumDoc, NTSTextBox).Text))
                        If dRow.Length > 0 Then dRow(0).Delete()

                        ' AcceptChanges physically removes the deleted row, so the indexes shift
                        ' before nRow is used.
                        dttOpens.AcceptChanges()

                        oCleBoll.bInUnload = False
                        oCleBoll.bRiapriDocSuSalva = TRIBOOL._TRUE

                        ' The key fields are filled from the chosen row so that Apri loads that
                        ' document.
                        cbTipoDoc.SelectedValue = dttOpens.Rows(nRow)("tm_tipork").ToString()
                        DirectCast(edAnnoDoc, NTSTextBox).Text = dttOpens.Rows(nRow)("tm_anno").ToString
                        DirectCast(edSerieDoc, NTSTextBox).Text = dttOpens.Rows(nRow)("tm_serie").ToString
                        DirectCast(edNumDoc, NTSTextBox).Text = dttOpens.Rows(nRow)("tm_numdoc").ToString

                        Apri()
                        oCleBoll.RipristinaDocumento()

                        Exit Sub

                    Else
                        ' With at most one open document, both flags are cleared and the form goes
                        ' back to its empty state, refreshing the search if the home panel is
                        ' showing.
                        oCleBoll.bInUnload = False
                        oCleBoll.bSbDeleted = False
                        RipristinaInterfaccia()
                        If pnHome.Visible Then
                            RicercaDoc()
                        End If
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bInUnload = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
