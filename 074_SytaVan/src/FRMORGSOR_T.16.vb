' Handles two toolbar commands of the order form: deleting the open document and restoring it.
' Deletion asks for confirmation, undoes an unsaved new grid row, has oCleGsor save the order in
' "D" mode, then removes the document from the dttOpens list of open documents. When other
' documents remain in that list, it fills the key editors (type, year, series, number) from a
' neighbouring row and reuses tlbApri_ItemClick to open it. Otherwise it resets the form state and
' leaves the number at zero. oCleGsor.bInUnload is set while the delete runs and cleared on every
' exit.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns

Partial Class FRMORGSOR_T

    Inherits FRM__CHIL




    ''' <summary>
    ''' Any Return inside the Try still runs the Finally block, so the cursor and bInUnload are
    ''' reset even when a step stops early.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim nResult As System.Windows.Forms.DialogResult, bPosCorrente As Boolean, nPosizDoc As Integer
        Dim aSel() As System.Data.DataRow
        Dim nTableRow As Integer
        Dim strErr As String

        Try
            '	Cancella il documento corrente
            '
            nResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791958837031250, "Cancellare il documento?"))

            Select Case nResult
                Case System.Windows.Forms.DialogResult.No
                    Return
                Case System.Windows.Forms.DialogResult.Yes
                    oCleGsor.bInUnload = True
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    '	Eventuale ripristino
                    '
                    If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                        ' A grid row still in Added state has not been saved, so it is restored
                        ' first; a failed restore stops the delete before anything is written.
                        If grvRighe.NTSGetCurrentDataRow().RowState = DataRowState.Added Then
                            If oCleGsor.RecordRipristina(Me.dcGsorRighe.Position, Me.dcGsorRighe.Filter) = False Then
                                Return
                            End If
                        End If
                    End If

                    '	Cancella
                    '
                    If oCleGsor.SalvaOrdine("D") = False Then
                        Return
                    End If

                    '	Carica il documento "precedente"
                    '
                    If dttOpens.Rows.Count > 1 Then
                        Dim dataRow As System.Data.DataRow

                        bPosCorrente = False
                        ' nPosizDoc keeps the current reopen setting so it can be put back after
                        ' the neighbour document is opened with the setting forced to -1.
                        nPosizDoc = oCleGsor.bRiapriDocSuSalva
                        nTableRow = 0
                        aSel = Nothing

                        ' When no row matches, the For loop leaves nTableRow at Rows.Count, which
                        ' the decrement below turns into the last row's index.
                        For nTableRow = 0 To dttOpens.Rows.Count - 1
                            dataRow = dttOpens.Rows(nTableRow)

                            ' The stored series is upper-cased, but the editor text is compared as
                            ' typed.
                            If (CLN__STD.NTSCStr(dataRow("td_tipork")) = CLN__STD.NTSCStr(cbTipoDoc.SelectedValue)) _
                                And (CLN__STD.NTSCInt(dataRow("td_anno")) = CLN__STD.NTSCInt(CType(edAnnoDoc, DevExpress.XtraEditors.TextEdit).Text)) _
                                And (CLN__STD.NTSCStr(dataRow("td_serie")).ToUpper = CType(edSerieDoc, DevExpress.XtraEditors.TextEdit).Text) _
                                And (CLN__STD.NTSCInt(dataRow("td_numord")) = CLN__STD.NTSCInt(CType(edNumDoc, DevExpress.XtraEditors.TextEdit).Text)) Then

                                bPosCorrente = True
                                Exit For
                            End If

                            dataRow = Nothing
                        Next

                        ' Picks the row before the match: a match at index 2 gives 1, which is not
                        ' shifted by deleting row 2. A match at 0 stays 0, and after the deletion
                        ' below index 0 holds the document that was at 1.
                        If nTableRow > 0 Then nTableRow -= 1

                        ' Strings are quoted through CStrSQL and numbers converted to integers so
                        ' the DataTable filter expression parses; only the first matching row is
                        ' removed.
                        aSel = dttOpens.Select("td_tipork = " & CLN__STD.CStrSQL(cbTipoDoc.SelectedValue) _
                            & " AND td_anno = " & CLN__STD.NTSCInt(CType(edAnnoDoc, DevExpress.XtraEditors.TextEdit).Text) _
                            & " AND td_serie = " & CLN__STD.CStrSQL(CType(edSerieDoc, DevExpress.XtraEditors.TextEdit).Text) _
                            & " AND td_numord = " & CLN__STD.NTSCInt(CType(edNumDoc, DevExpress.XtraEditors.TextEdit).Text))

                        If aSel.Length > 0 Then aSel(0).Delete()

                        ' AcceptChanges drops the Deleted row, so Rows(nTableRow) indexes only the
                        ' remaining documents.
                        dttOpens.AcceptChanges()

                        oCleGsor.bInUnload = False

                        oCleGsor.bRiapriDocSuSalva = -1
                        cbTipoDoc.SelectedValue = dttOpens.Rows(nTableRow)("td_tipork").ToString()
                        CType(edAnnoDoc, DevExpress.XtraEditors.TextEdit).Text = dttOpens.Rows(nTableRow)("td_anno").ToString()
                        CType(edSerieDoc, DevExpress.XtraEditors.TextEdit).Text = dttOpens.Rows(nTableRow)("td_serie").ToString()
                        CType(edNumDoc, DevExpress.XtraEditors.TextEdit).Text = dttOpens.Rows(nTableRow)("td_numord").ToString()

                        ' Opening goes through the Apri handler, which reads the key editors just
                        ' filled.
                        tlbApri_ItemClick(tlbApri, Nothing)

                        oCleGsor.bRiapriDocSuSalva = nPosizDoc

                        Call oCleGsor.RipristinaDocumento()

                        Return
                    End If

                    '	Poveri voi!
                    '
                    aSel = dttOpens.Select("td_tipork = " & CLN__STD.CStrSQL(cbTipoDoc.SelectedValue) _
                        & " AND td_anno = " & CLN__STD.NTSCInt(CType(edAnnoDoc, DevExpress.XtraEditors.TextEdit).Text) _
                        & " AND td_serie = " & CLN__STD.CStrSQL(CType(edSerieDoc, DevExpress.XtraEditors.TextEdit).Text) _
                        & " AND td_numord = " & CLN__STD.NTSCInt(CType(edNumDoc, DevExpress.XtraEditors.TextEdit).Text))

                    If aSel.Length > 0 Then aSel(0).Delete()

                    dttOpens.AcceptChanges()

                    ' With one or no open documents left, the form returns to state 0 and the
                    ' number is set to 0 and selected, ready for a new entry.
                    Me.SetStato(0, False)
                    oCleGsor.bInUnload = False

                    CType(edNumDoc, DevExpress.XtraEditors.TextEdit).Text = "0"
                    CType(edNumDoc, DevExpress.XtraEditors.TextEdit).SelectAll()
                    Return
            End Select

        Catch ex As Exception
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            oCleGsor.bInUnload = False

            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Exceptions are reported through GestError instead of propagating out of the toolbar
            ' event.
            RipristinaDocumento()
        Catch ex As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
