' Runs a two-stage form that builds a warehouse document's rows from one electronic invoice, with
' oCleBoll doing the loading and import work on the dataset dsNufe. State 0 lists the invoice
' headers in FETESTMAG for selection. Prosegui loads the chosen invoice's detail and moves to
' state 1, and Indietro returns to state 0. Conferma imports the rows. The closing buttons set
' bAnnullato and bDaAnnulla before Close so the outcome can be read afterwards.
Partial Public Class FRMVENUFE
  Inherits FRM__CHIL

  ''' <summary>
  ''' Returns True only when oCleBoll opens the invoices. A failure sets bDaAnnulla, and an
  ''' exception falls through to the Boolean default of False.
  ''' </summary>
  Public Overridable Function ApriFattElettr() As Boolean

    Try
      If oCleBoll.Nufe_ApriFattElettr(dsNufe, True) = False Then
        bDaAnnulla = True
        Return False
      Else
        SetStato(0)
      End If

      Return True

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Function

  Public Overridable Sub cmdProsegui_Click(sender As Object, e As EventArgs) Handles cmdProsegui.Click

    Try
      ValidaLastControl()

      ' If nothing is ticked but the grid has a current row, that row counts as the selection.
      ' AcceptChanges then commits the flag so the row is not left as modified.
      If dsNufe.Tables("FETESTMAG").Select("xx_selez = 'S'").Length = 0 AndAlso grvTesta.NTSGetCurrentDataRow Is Nothing = False Then
        grvTesta.NTSGetCurrentDataRow()("xx_selez") = "S"
        dsNufe.AcceptChanges()
      End If

      If dsNufe.Tables("FETESTMAG").Select("xx_selez = 'S'").Length = 0 Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132156965139273820, "Selezionare una fattura elettronica"))
        Exit Sub
      End If

      ' Exactly one selected header may pass, because the detail and the import work on a single
      ' dtrNufeFt.
      If dsNufe.Tables("FETESTMAG").Select("xx_selez = 'S'").Length > 1 Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132156965352554130, "È possibile selezionare una sola fattura elettronica da cui creare il documento di magazzino"))
        Exit Sub
      End If

      '--------------------------------------------------------------
      oCleBoll.dtrNufeFt = dsNufe.Tables("FETESTMAG").Select("xx_selez = 'S'")(0)
      ' Contains tests the document type against the semicolon-joined list, so "TD08" sets the
      ' simplified-invoice flag.
      oCleBoll.bNufeFt_IsSemplificata = "TD07;TD08;TD09".Contains(CLN__STD.NTSCStr(oCleBoll.dtrNufeFt("tm_tipodoc")))
      '--------------------------------------------------------------
      If oCleBoll.Nufe_CaricaDettaglio(dsNufe) = False Then Exit Sub
      '--------------------------------------------------------------
      SetStato(1)
      ' The print preview runs only after state 1 is set, once the detail has been loaded.
      If ckStampaVideoFE.Checked = True Then tlbStampaVideoFE_ItemClick(tlbStampaVideoFE, Nothing)

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
    Try
      ' Only bAnnullato is set here, while cmdAnnullaTutto also sets bDaAnnulla.
      bAnnullato = True
      Me.Close()
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub cmdIndietro_Click(sender As Object, e As EventArgs) Handles cmdIndietro.Click
    Try
      ValidaLastControl()

      ' The confirmation defaults to No, so pressing Enter keeps the current edits.
      If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132163130222071463, "Confermi di tornare alla schermata iniziale di selezione delle" & vbCrLf & "fatture elettroniche perdendo eventuali modifiche effettuate?")) = DialogResult.No Then Exit Sub
      SetStato(0)

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub cmdAnnullaTutto_Click(sender As Object, e As EventArgs) Handles cmdAnnullaTutto.Click
    Try
      ValidaLastControl()

      If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132163109608471078, "Confermi di annullare l'inserimento delle righe dalla fattura elettronica?")) = DialogResult.No Then Exit Sub
      '-------------------------------------------------------------
      bAnnullato = True
      bDaAnnulla = True
      Me.Close()
      '-------------------------------------------------------------
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
    Dim sLog As String = ""
    Try
      ValidaLastControl()
      '-------------------------------------------------------------------------
      If oCleBoll.Nufe_TestPreImportazioneRighe() = False Then Exit Sub
      '-------------------------------------------------------------------------
      Me.Cursor = Cursors.WaitCursor
      ' A failed import exits while the wait cursor is still shown, and the Finally block restores
      ' the default cursor.
      If oCleBoll.Nufe_ImportazioneRighe(sLog) = False Then Exit Sub
      Me.Cursor = Cursors.Default

      ' Warnings from the import go to oCleBoll's log file, which can then be opened in Notepad.
      If sLog <> "" Then
        oCleBoll.LogStart(oApp.Tr(Me, 132162962495602712, "Creazione nuovo documento di magazzino da fattura elettronica: importazione righe"))
        oCleBoll.LogWrite(sLog, True)
        oCleBoll.LogStop()
        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132162962931114251, "Visualizzare il file con le segnalazioni?")) = DialogResult.Yes Then NTSProcessStart("notepad", oCleBoll.LogFileName)
      End If

      ' A False value records that the import completed before the form closes.
      bAnnullato = False
      Me.Close()

    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub ckConsideraDifferiti_CheckedChanged(sender As Object, e As EventArgs) Handles ckConsideraDifferiti.CheckedChanged
    Try
      If ckConsideraDifferiti.Checked = True Then
        GctlSetVisible(xx_differito)
      Else
        xx_differito.Visible = False
      End If

      ' The filter is cleared first so that, when the box is checked, all headers show. When it is
      ' unchecked, only rows with xx_differito 'N' remain.
      dcTesta.Filter = ""
      If ckConsideraDifferiti.Checked = False Then dcTesta.Filter = " xx_differito = 'N'"
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me)
    End Try
  End Sub

#Region "Auto Generated"

#End Region

End Class
