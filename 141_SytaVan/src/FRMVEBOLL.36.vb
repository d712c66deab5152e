' Implements the toolbar commands for the document-body grid: copying and pasting body lines,
' inserting a line between two existing ones, loading lines through the FRMVESEAR dialog, and
' showing availability for the focused line's article. Copy and paste share the form-level list
' lListRigheCopiate. Copy fills it with the ec_riga numbers of the selected lines, and paste looks
' each number up again, clones that line's fields into a new CORPO row and saves it through
' oCleBoll.RecordSalva. Copy, insert and the dialog load first save the focused line with
' RecordSalva(dcBollRighe.Position) and stop if that fails. Paste keeps oCleBoll.bInIncollaRiga
' set for its whole run and lets the overridable tlbIncollaRiga_Pers reject each pasted line.
Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  '--------------------------------------------------------------------------------------------
  Public Overridable Sub tlbCopiaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaRiga.ItemClick
    '--------------------------------------------------------------------------------------------
    Try
      ' Copy needs the body grid to own the focus, because the lines to copy are taken from that
      ' grid's selection or current row.
      If Not grRighe.ContainsFocus Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055183611415758, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
        Exit Sub
      End If
      ' When no line carries the xx_sel = 'S' flag, the focused line is flagged instead, so the
      ' same selection query below always finds at least one line.
      If oCleBoll.dttEC.Select("xx_sel = 'S'").Length = 0 Then
        'caso in cui non ho selezionato nessuna riga: prendo la riga sulla quale sono posizionata e vado a copiare quella
        If grvRighe.NTSGetCurrentDataRow Is Nothing Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128557648423470788, "Posizionarsi nella griglia del corpo del documento sulla riga da copiare"))
          Exit Sub
        End If
        grvRighe.NTSGetCurrentDataRow("xx_sel") = "S"
      End If

      ' Pushes the value still being edited in the active control into the data before the current
      ' line is saved.
      ValidaLastControl()
      ' If the current line cannot be saved, the copy stops here and lLstRigheCopiate keeps
      ' whatever an earlier copy left in it.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position) Then Exit Sub
      ' The list is rebuilt on every copy, so a paste only uses the lines from the latest copy.
      lListRigheCopiate = New List(Of Integer)
      'predispongo elenco righe da copiare
      For Each drwCopia As DataRow In oCleBoll.dttEC.Select("xx_sel = 'S'")
        ' Only line numbers are stored, not row data, so paste re-reads each line as it is when
        ' the paste runs.
        lListRigheCopiate.Add(NTSCInt(drwCopia("ec_riga")))
      Next
    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  '--------------------------------------------------------------------------------------------
  Public Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaRiga.ItemClick
    '--------------------------------------------------------------------------------------------
    Dim dtrOrigine() As DataRow = Nothing
    Dim riga As Integer = 0
    Dim dtrOut As DataRow
    Dim dtrTemp() As DataRow

    Try
      ' A document whose et_tipork is "T" rejects the whole paste before any row is added.
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di CARICHI DA PRODUZIONE non consentito."))
        Exit Sub
      End If

      ' Paste needs a prior copy, which is signalled by a non-empty lListRigheCopiate.
      If lListRigheCopiate Is Nothing OrElse lListRigheCopiate.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055183823665726, "Utilizzare prima la funzione 'Copia riga'"))
        Exit Sub
      End If

      For Each nRigaAttuale As Integer In lListRigheCopiate
        ' Looks up the copied line by its number in the current body. If that number is no longer
        ' present, the paste stops at that point, and lines already pasted in this run stay in the
        ' document.
        dtrOrigine = oCleBoll.dttEC.Select("ec_riga = " & nRigaAttuale.ToString)

        If dtrOrigine.Length = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129055184034040142, "Impossibile incollare la riga: non è stata trovata la riga n° |" & nRigaAttuale.ToString & "| copiata."))
          Exit Sub
        End If

        ' Stays True while rows are being added and saved, and is reset in the Finally block
        ' whatever the outcome.
        oCleBoll.bInIncollaRiga = True

        ' The new row starts with no values and is appended at the end of CORPO. The code below
        ' addresses it as the last row of that table.
        Dim dtrNew As DataRow = dsBoll.Tables("CORPO").Rows.Add(New Object() {})
        dtrNew("codditt") = "."
        dtrNew("codditt") = DittaCorrente

        ' Copies the business fields one by one. ec_riga is never copied, so the pasted line keeps
        ' whatever number the new row receives.
        dtrNew("ec_causale") = dtrOrigine(0)("ec_causale")
        dtrNew("ec_causale2") = dtrOrigine(0)("ec_causale2")
        dtrNew("ec_magaz") = dtrOrigine(0)("ec_magaz")
        dtrNew("ec_magaz2") = dtrOrigine(0)("ec_magaz2")
        dtrNew("ec_codart") = dtrOrigine(0)("ec_codart")
        dtrNew("ec_fase") = dtrOrigine(0)("ec_fase")
        dtrNew("ec_unmis") = dtrOrigine(0)("ec_unmis")
        dtrNew("ec_descr") = dtrOrigine(0)("ec_descr")
        dtrNew("ec_colli") = dtrOrigine(0)("ec_colli")
        dtrNew("ec_quant") = dtrOrigine(0)("ec_quant")
        dtrNew("ec_preziva") = dtrOrigine(0)("ec_preziva")
        dtrNew("ec_prezvalc") = dtrOrigine(0)("ec_prezvalc")
        dtrNew("ec_prezzo") = dtrOrigine(0)("ec_prezzo")
        dtrNew("ec_scont1") = dtrOrigine(0)("ec_scont1")
        dtrNew("ec_scont2") = dtrOrigine(0)("ec_scont2")
        dtrNew("ec_scont3") = dtrOrigine(0)("ec_scont3")
        dtrNew("ec_scont4") = dtrOrigine(0)("ec_scont4")
        dtrNew("ec_scont5") = dtrOrigine(0)("ec_scont5")
        dtrNew("ec_scont6") = dtrOrigine(0)("ec_scont6")
        dtrNew("ec_codiva") = dtrOrigine(0)("ec_codiva")
        dtrNew("ec_commen") = dtrOrigine(0)("ec_commen")
        dtrNew("ec_codagen") = dtrOrigine(0)("ec_codagen")
        dtrNew("ec_codagen2") = dtrOrigine(0)("ec_codagen2")
        dtrNew("ec_codagen3") = dtrOrigine(0)("ec_codagen3")
        dtrNew("ec_codagen4") = dtrOrigine(0)("ec_codagen4")
        dtrNew("ec_codagen5") = dtrOrigine(0)("ec_codagen5")
        dtrNew("ec_note") = dtrOrigine(0)("ec_note")
        dtrNew("ec_controp") = dtrOrigine(0)("ec_controp")
        dtrNew("ec_contocontr") = dtrOrigine(0)("ec_contocontr")
        dtrNew("ec_stasino") = dtrOrigine(0)("ec_stasino")
        dtrNew("ec_provv") = dtrOrigine(0)("ec_provv")
        dtrNew("ec_provv2") = dtrOrigine(0)("ec_provv2")
        dtrNew("ec_provv3") = dtrOrigine(0)("ec_provv3")
        dtrNew("ec_provv4") = dtrOrigine(0)("ec_provv4")
        dtrNew("ec_provv5") = dtrOrigine(0)("ec_provv5")
        dtrNew("ec_prelist") = dtrOrigine(0)("ec_prelist")
        dtrNew("ec_codcfam") = dtrOrigine(0)("ec_codcfam")
        dtrNew("ec_commeca") = dtrOrigine(0)("ec_commeca")
        dtrNew("ec_subcommeca") = dtrOrigine(0)("ec_subcommeca")
        dtrNew("ec_commeca2") = dtrOrigine(0)("ec_commeca2")
        dtrNew("ec_subcommeca2") = dtrOrigine(0)("ec_subcommeca2")
        dtrNew("ec_ubicaz2") = dtrOrigine(0)("ec_ubicaz2")
        dtrNew("ec_codcena") = dtrOrigine(0)("ec_codcena")
        dtrNew("ec_coddivi") = dtrOrigine(0)("ec_coddivi")
        dtrNew("ec_desint") = dtrOrigine(0)("ec_desint")
        dtrNew("ec_codvuo") = dtrOrigine(0)("ec_codvuo")
        dtrNew("ec_lotto") = dtrOrigine(0)("ec_lotto")
        dtrNew("ec_matric") = dtrOrigine(0)("ec_matric")
        dtrNew("ec_ricimp") = dtrOrigine(0)("ec_ricimp")
        dtrNew("ec_misura1") = dtrOrigine(0)("ec_misura1")
        dtrNew("ec_misura2") = dtrOrigine(0)("ec_misura2")
        dtrNew("ec_misura3") = dtrOrigine(0)("ec_misura3")
        dtrNew("ec_umprz") = dtrOrigine(0)("ec_umprz")
        dtrNew("ec_ubicaz") = dtrOrigine(0)("ec_ubicaz")
        dtrNew("ec_codvuo") = dtrOrigine(0)("ec_codvuo")
        dtrNew("ec_codnomc") = dtrOrigine(0)("ec_codnomc")
        dtrNew("ec_massakg") = dtrOrigine(0)("ec_massakg")
        dtrNew("ec_massaum2") = dtrOrigine(0)("ec_massaum2")
        dtrNew("ec_valstat") = dtrOrigine(0)("ec_valstat")
        dtrNew("ec_proorig") = dtrOrigine(0)("ec_proorig")
        dtrNew("ec_percvst") = dtrOrigine(0)("ec_percvst")
        dtrNew("ec_numpac") = dtrOrigine(0)("ec_numpac")
        dtrNew("ec_codclie") = dtrOrigine(0)("ec_codclie")
        dtrNew("ec_ortipo") = dtrOrigine(0)("ec_ortipo")
        dtrNew("ec_oranno") = dtrOrigine(0)("ec_oranno")
        dtrNew("ec_orserie") = dtrOrigine(0)("ec_orserie")
        dtrNew("ec_ornum") = dtrOrigine(0)("ec_ornum")
        dtrNew("ec_orriga") = dtrOrigine(0)("ec_orriga")
        dtrNew("ec_salcon") = dtrOrigine(0)("ec_salcon")
        dtrNew("ec_prtipo") = dtrOrigine(0)("ec_prtipo")
        dtrNew("ec_pranno") = dtrOrigine(0)("ec_pranno")
        dtrNew("ec_prserie") = dtrOrigine(0)("ec_prserie")
        dtrNew("ec_prnum") = dtrOrigine(0)("ec_prnum")
        dtrNew("ec_prriga") = dtrOrigine(0)("ec_prriga")
        dtrNew("ec_cltipo") = dtrOrigine(0)("ec_cltipo")
        dtrNew("ec_clanno") = dtrOrigine(0)("ec_clanno")
        dtrNew("ec_clserie") = dtrOrigine(0)("ec_clserie")
        dtrNew("ec_clnum") = dtrOrigine(0)("ec_clnum")
        dtrNew("ec_clriga") = dtrOrigine(0)("ec_clriga")
        dtrNew("ec_nptipo") = dtrOrigine(0)("ec_nptipo")
        dtrNew("ec_npanno") = dtrOrigine(0)("ec_npanno")
        dtrNew("ec_npserie") = dtrOrigine(0)("ec_npserie")
        dtrNew("ec_npnum") = dtrOrigine(0)("ec_npnum")
        dtrNew("ec_npriga") = dtrOrigine(0)("ec_npriga")

        ' These xxo_ fields are copied along with the ec_ columns so the new row carries the same
        ' values as the source row for them.
        dtrNew("xxo_npultagg") = dtrOrigine(0)("xxo_npultagg")
        dtrNew("xxo_orultagg") = dtrOrigine(0)("xxo_orultagg")

        dtrNew("ec_ricimp") = dtrOrigine(0)("ec_ricimp")
        dtrNew("ec_qtadisimp") = dtrOrigine(0)("ec_qtadisimp")
        dtrNew("ec_coldisimp") = dtrOrigine(0)("ec_coldisimp")
        dtrNew("ec_valdisimp") = dtrOrigine(0)("ec_valdisimp")
        dtrNew("ec_npqtadis") = dtrOrigine(0)("ec_npqtadis")
        dtrNew("ec_npcoldis") = dtrOrigine(0)("ec_npcoldis")
        dtrNew("ec_npvaldis") = dtrOrigine(0)("ec_npvaldis")
        dtrNew("ec_datini") = dtrOrigine(0)("ec_datini")
        dtrNew("ec_datfin") = dtrOrigine(0)("ec_datfin")

        ' Only the local reference is cleared. The row itself stays in the table and is reached
        ' below through its position as the last row.
        dtrNew = Nothing

        'grid scarico automatico (poi lo prendo dal ec_riga e le quantità)
        If Not oCleBoll.dttECTC Is Nothing Then
          ' When dttECTC exists and has data for the source line, its quantity columns ec_quant01
          ' to ec_quant24 are copied onto the last dttECTC row, which the code treats as the one
          ' for the new line.
          dtrTemp = oCleBoll.dttECTC.Select("ec_riga = " & nRigaAttuale.ToString)
          If dtrTemp.Length > 0 Then
            ' The format "00" builds the names ec_quant01 through ec_quant24.
            For nRgIncolla As Integer = 1 To 24
              'NB: oCleBoll.dttECTC.Rows(oCleBoll.dttECTC.Rows.Count - 1)("ec_riga") è già ok
              oCleBoll.dttECTC.Rows(oCleBoll.dttECTC.Rows.Count - 1)("ec_quant" & nRgIncolla.ToString("00")) = dtrTemp(0)("ec_quant" & nRgIncolla.ToString("00"))
            Next
          End If
        End If
        '/grid scarico auto

        If Not tlbIncollaRiga_Pers(dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1), dtrOrigine(0)) Then
          ' When the overridable hook rejects the line, the new row is deleted, focus returns to
          ' the last row, and the paste goes on with the next copied line.
          Me.dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1).Delete()
          Me.grvRighe.MoveLast()
          Continue For
        End If

        ' Saves the new line, identified as the last row of dttEC.
        If Not oCleBoll.RecordSalva(Me.oCleBoll.dttEC.Rows.Count - 1) Then
          ' If the save fails, focus moves back one row and the row is marked Added again, so it
          ' stays pending as a new line. The paste then continues with the next copied line.
          Me.grvRighe.FocusedRowHandle = Me.grvRighe.RowCount - 2
          Me.oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).SetAdded()
          Continue For
        End If
        Me.grvRighe.MoveLast()

      Next

      ' Clears the selection flags once all lines are pasted.
      For Each drwCopiegg As DataRow In oCleBoll.dttEC.Select("xx_sel = 'S'")
        drwCopiegg("xx_sel") = "N"
        ' AcceptChanges on each cleared row keeps the flag reset from counting as a pending change
        ' of that line.
        drwCopiegg.AcceptChanges()
      Next

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      oCleBoll.bInIncollaRiga = False
    End Try
  End Sub

  '---------------------------------------------------------------------------------------------
  Public Overridable Function tlbIncollaRiga_Pers(ByRef dtrOut As DataRow, ByRef dtrOrigine As DataRow) As Boolean
    '---------------------------------------------------------------------------------------------
    Try
      ' The base version accepts every pasted line. Overrides receive the new row and the source
      ' row ByRef, so they can adjust the values or return False to drop the line.
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function

  '--------------------------------------------------------------------------------------------
  Public Overridable Sub tlbInsRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRiga.ItemClick
    '--------------------------------------------------------------------------------------------
    Dim riga As Integer = 0
    Dim righetrovate() As DataRow = Nothing
    Dim rigaprec As Integer = 0

    Try
      ' With an empty body there is nothing to insert between, so the command ends without a
      ' message.
      If Me.dsBoll.Tables("CORPO").Rows.Count = 0 Then Exit Sub
      ' A negative handle means no real data row has the focus, so there is no line to insert
      ' before.
      If grvRighe.FocusedRowHandle < 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184125629598, "Posizionarsi prima su una riga già compilata"))
        Exit Sub
      End If

      ' The code treats NewItemRowPosition = None as meaning filter or sort is active on the grid,
      ' and refuses the insert in that state.
      If Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131896040982692089, "Funzione non disponibile quando si usa la funzione filtra\ordina sulla griglia."))
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor
      ' Saves the focused line before its ec_riga is read, so the midpoint below uses the saved
      ' value.
      If Not Me.oCleBoll.RecordSalva(dcBollRighe.Position) Then Exit Sub

      ' Sorting descending makes the first result the nearest lower line number. When there is
      ' none, rigaprec stays 0.
      righetrovate = dsBoll.Tables("CORPO").Select("ec_riga < " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, "ec_riga DESC")
      If righetrovate.Length > 0 Then
        'riga precedente a quella corrente
        rigaprec = NTSCInt(righetrovate(0)("ec_riga"))
      End If

      'Calcolo la riga che dovrebbe stare al centro
      riga = NTSCInt(Fix(NTSCDec((NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")) - rigaprec) / 2) + rigaprec))
      ' Midpoint with truncation. With current 20 and previous 10 the new number is Fix(5) + 10 =
      ' 15. With current 11 and previous 10 it is Fix(0.5) + 10 = 10, which already exists, so the
      ' insert is refused.
      If dsBoll.Tables("CORPO").Select("ec_riga = " & riga.ToString).Length > 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184230816806, "Impossibile inserire una riga intermedia; riga |" & riga.ToString & "| già presente nel corpo del documento"))
        Exit Sub
      End If

      ' Starts a new grid row and writes the computed number into its ec_riga cell, then moves to
      ' ec_codart so the user can enter the article.
      Me.grvRighe.NTSNuovo()
      Me.grvRighe.FocusedColumn = Me.ec_riga
      grvRighe.SetFocusedValue(riga)
      Me.grvRighe.FocusedColumn = Me.ec_codart

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  '---------------------------------------------------------------------------------------------------------------
  Public Overridable Sub tlbInsRigheDaFigliDB_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRigheDaFigliDB.ItemClick
    '---------------------------------------------------------------------------------------------------------------
    Dim frm1 As FRMVESEAR = Nothing

    Try
      ' Commits the pending edit, then the header must pass OkTestata and the current line must
      ' save before the dialog opens.
      ValidaLastControl()
      If Not Me.oCleBoll.OkTestata() Then Exit Sub
      If Not Me.oCleBoll.RecordSalva(dcBollRighe.Position) Then Exit Sub

      ' The dialog gets the same oCleBoll entity and the document date from edet_datdoc as its
      ' default reference date.
      frm1 = CType(Me.NTSNewFormModal("FRMVESEAR"), FRMVESEAR)
      frm1.Init(oMenu, Nothing, DittaCorrente, Nothing)
      frm1.InitEntity(oCleBoll)
      frm1.strDataValDb = edet_datdoc.Text

      frm1.ShowDialog()
      Me.Cursor = Cursors.WaitCursor
      ' Lines are loaded only when the dialog reports bOk. The entity receives the article, phase,
      ' unit, colli, the date converted to short-date text, and the version typed in the dialog.
      If frm1.bOk Then
        Me.oCleBoll.CaricaCorpoDaDB(frm1.edCodart.Text, NTSCInt(frm1.edFase.Text), NTSCStr(frm1.cbUnmis.SelectedItem), NTSCDec(frm1.edColli.Text), NTSCDate(frm1.edDatavalDB.Text).ToShortDateString, frm1.edVersDB.Text)
      End If
      ' A new empty grid row is started whether the dialog was confirmed or cancelled.
      Me.grvRighe.NTSNuovo()

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Me.Cursor = Cursors.Default
      ' The modal form is disposed in Finally, so it is released even when loading throws.
      If Not frm1 Is Nothing Then frm1.Dispose()
      frm1 = Nothing
    End Try
  End Sub

  '--------------------------------------------------------------------------------------------
  Public Overridable Sub tlbVisDispComm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispComm.ItemClick
    '--------------------------------------------------------------------------------------------
    Try
      ' Requires a focused line with a valid article, checked by RigaConArticoloOk with False.
      If Not RigaConArticoloOk(False) Then Exit Sub

      'controllo se il magazzino è inserito
      If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")) = 0 Then
        ' A magazzino value of 0 on the line counts as not set, and availability is not requested.
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117721390000, "Magazzino sulla riga non impostato"))
        Exit Sub
      End If

      ' Passes the line's article, phase and magazzino, plus oCleBoll.lRilevaDisponibCodCommessa,
      ' to oCleBoll.GetDisponibilitaCommessa.
      If Not oCleBoll.GetDisponibilitaCommessa(NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")), NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase")), NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")), oCleBoll.lRilevaDisponibCodCommessa) Then Exit Sub

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

End Class
