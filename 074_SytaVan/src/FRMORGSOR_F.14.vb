' Handles four toolbar commands of the order form: opening the next document among the recents of
' the last search, saving, deleting and restoring. Next and delete both work on dttOpens, the
' table of documents from the last search, and reopen a document by writing its key (type, year,
' series, number) into the header fields and then calling tlbApri_ItemClick. Next and save first
' call Salva(-1, False) and stop if it returns False. Delete keeps dttOpens in step by removing
' the deleted row, so navigation cannot land on it. All four route exceptions through
' CLN__STD.GestError.
Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "ToolBar"

    ''' <summary>
    ''' Opens the document that follows the last opened one in dttOpens. The current document is
    ''' saved first, and if saving fails nothing moves.
    ''' </summary>
    Public Overridable Sub tlbApriDocSucc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick

        Dim nPos As Integer = 0

        Dim bTrovato As Boolean = False

        Try
            If Not Salva(-1, False) Then Exit Sub
            RipristinaInterfaccia()
            If dttOpens.Rows.Count > 0 Then
                ' cerco l'ultimo documento all'interno della toolbar
                For nPos = 0 To dttOpens.Rows.Count - 1
                    ' Matches on the key remembered from the last opened document. The series is
                    ' compared in upper case, so 'a' and 'A' count as the same series.
                    If CLN__STD.NTSCStr(dttOpens.Rows(nPos).Item("td_tipork")) = strLastTipork And _
                       CLN__STD.NTSCInt(dttOpens.Rows(nPos).Item("td_anno")) = nLastAnno And _
                       CLN__STD.NTSCStr(dttOpens.Rows(nPos).Item("td_serie")).ToUpper = strLastSerie.ToUpper And _
                       CLN__STD.NTSCInt(dttOpens.Rows(nPos).Item("td_numord")) = lLastNumdoc Then
                        bTrovato = True
                        Exit For
                    End If
                Next

                ' If the last document is no longer among the recents, its position cannot be
                ' found, so the list is emptied and nothing is opened.
                If bTrovato = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, _
                     "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. " & _
                      "I recent verranno svuotati"))
                    dttOpens.Clear()
                    Exit Sub
                End If
                ' At the last row nPos is not advanced, so the same document is reopened. For
                ' example, with 3 rows and the last document at index 1, nPos becomes 2; with it
                ' at index 2, nPos stays 2.
                If nPos = dttOpens.Rows.Count - 1 Then
                Else
                    nPos += 1
                End If
                GctlSetVisEnab(tlbApriDocPrec, False)
                ' When the target is the final row there is no further document to move to, so the
                ' command is disabled.
                If nPos = dttOpens.Rows.Count - 1 Then
                    tlbApriDocSucc.Enabled = False
                Else
                    GctlSetVisEnab(Me.tlbApriDocSucc, False)
                End If
                Me.cbTipoDoc.SelectedValue = dttOpens.Rows(nPos).Item("td_tipork").ToString
                Me.edAnnoDoc.Text = dttOpens.Rows(nPos).Item("td_anno").ToString
                Me.edSerieDoc.Text = dttOpens.Rows(nPos).Item("td_serie").ToString
                Me.edNumDoc.Text = dttOpens.Rows(nPos).Item("td_numord").ToString
                ' The flag marks the open request as coming from navigation. Finally clears it
                ' even after Exit Sub or an error.
                bDaTastiNavigazione = True
                tlbApri_ItemClick(tlbApri, Nothing)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
                Exit Sub
            End If
            ColoraCampoAbiCab()

        Catch ex As Exception
            Dim strRet As String
            strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bDaTastiNavigazione = False
        End Try
    End Sub
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim bSalvanuovo As Boolean = False
        Try
            ' Captured before Salva runs, so the decision below reflects whether the document was
            ' new before it was saved.
            bSalvanuovo = oCleGsor.bNew
            If Not Salva(-1, False) Then Exit Sub
            ' When the document is not reopened after saving, the interface is reset.
            If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()
            ' Only a document that was new, with the save-and-new toggle checked, chains into a
            ' fresh document.
            If bSalvanuovo And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then tlbNuovo_ItemClick(tlbNuovo, Nothing)
        Catch ex As Exception
            Dim strRet As String
            strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim nChoise As DialogResult
        Dim lAnno As Integer
        Dim bTrovato As Boolean
        Dim lPos As Integer
        Dim dr() As DataRow

        Try
            If Not OperazioneConsentita() Then Exit Sub

            nChoise = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791958837031250, _
                                                         "Cancellare il documento?"))
            Select Case nChoise
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' bInUnload stays True for the whole delete and is reset in Finally on every
                    ' exit path, including the early ones.
                    oCleGsor.bInUnload = True
                    Me.Cursor = Cursors.WaitCursor
                    If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                        ' An unsaved (Added) grid row is undone first. If that fails, the delete
                        ' is abandoned.
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If Not oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter) Then
                                Exit Sub
                            End If
                        End If
                    End If
                    'Cancello
                    If Not oCleGsor.SalvaOrdine("D") Then
                        Exit Sub
                    Else
                        ' After a successful delete, if other recents remain, a neighbouring one
                        ' is opened. Otherwise the form goes back to an empty state.
                        If dttOpens.Rows.Count > 1 Then
                            bTrovato = False
                            ' The current bRiapriDocSuSalva is kept in lAnno and set to -1 while
                            ' the neighbour is opened, then put back.
                            lAnno = oCleGsor.bRiapriDocSuSalva
                            lPos = 0
                            dr = Nothing
                            ' If the key is not found, the loop ends with lPos equal to
                            ' Rows.Count, which the step below turns into the last index; no row
                            ' is deleted in that case.
                            For lPos = 0 To dttOpens.Rows.Count - 1
                                With dttOpens.Rows(lPos)
                                    If CLN__STD.NTSCStr(.Item("td_tipork")) = CLN__STD.NTSCStr(Me.cbTipoDoc.SelectedValue) And _
                                       CLN__STD.NTSCInt(.Item("td_anno")) = CLN__STD.NTSCInt(Me.edAnnoDoc.Text) And _
                                       CLN__STD.NTSCStr(.Item("td_serie")).ToUpper = Me.edSerieDoc.Text.ToUpper And _
                                       CLN__STD.NTSCInt(.Item("td_numord")) = CLN__STD.NTSCInt(Me.edNumDoc.Text) Then
                                        bTrovato = True
                                        Exit For
                                    End If
                                End With
                            Next
                            ' Picks the row before the deleted one. With rows A, B, C, deleting B
                            ' gives lPos 0, so A opens. Deleting A leaves lPos 0, which after the
                            ' removal points to B.
                            If lPos > 0 Then
                                lPos = lPos - 1
                            End If

                            dr = dttOpens.Select("td_tipork = " & CLN__STD.CStrSQL(Me.cbTipoDoc.SelectedValue) & _
                                " AND td_anno = " & CLN__STD.NTSCInt(Me.edAnnoDoc.Text) & " AND td_serie = " & _
                                CLN__STD.CStrSQL(Me.edSerieDoc.Text) & " AND td_numord = " & CLN__STD.NTSCInt(Me.edNumDoc.Text))

                            If dr.Length > 0 Then
                                dr(0).Delete()
                            End If
                            ' AcceptChanges drops the deleted row from Rows, so lPos indexes only
                            ' the remaining rows.
                            dttOpens.AcceptChanges()
                            oCleGsor.bInUnload = False
                            oCleGsor.bRiapriDocSuSalva = -1
                            Me.cbTipoDoc.SelectedValue = dttOpens.Rows(lPos).Item("td_tipork").ToString
                            Me.edAnnoDoc.Text = dttOpens.Rows(lPos).Item("td_anno").ToString
                            Me.edSerieDoc.Text = dttOpens.Rows(lPos).Item("td_serie").ToString
                            Me.edNumDoc.Text = dttOpens.Rows(lPos).Item("td_numord").ToString
                            tlbApri_ItemClick(tlbApri, Nothing)
                            oCleGsor.bRiapriDocSuSalva = lAnno
                            oCleGsor.RipristinaDocumento()
                        Else
                            ' With no other recent to show, the form returns to state 0 and the
                            ' number is reset to 0 and selected, ready for typing.
                            SetStato(0, False)
                            oCleGsor.bInUnload = False
                            edNumDoc.Text = "0"
                            edNumDoc.SelectAll()
                        End If
                    End If
            End Select

        Catch ex As Exception
            Dim strRet As String
            strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleGsor.bInUnload = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Calls the form's own RipristinaDocumento; errors are logged through GestError like the other
    ''' commands.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            RipristinaDocumento()
        Catch ex As Exception
            Dim strRet As String
            strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
