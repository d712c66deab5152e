' Handlers for the document-body toolbar of this form: pasting a previously copied line, inserting
' an intermediate line, loading lines from a bill of materials, and showing availability by job or
' by size/colour variant. Each handler works on the grid grvRighe, the CORPO table of dsBoll and
' the document entity oCleBoll cast to CLEMGDOCU. Rows are validated through RecordSalva before or
' after they change. Errors are passed to CLN__STD.GestError. Pasting depends on lRigaCopiata
' having been set beforehand by the copy-line function.
Partial Public Class FRMVEBOLL_T
  Inherits FRM__CHIL

  Public Overridable Sub tlbIncollaRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaRiga.ItemClick
    Dim drE() As DataRow = Nothing
    Dim nriga As Integer = 0
    Try

      ' The document type is read from the first header row, so dttET must already hold a header
      ' before any paste is attempted.
      If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128557650827742788, "Copia/Incolla di righe di CARICHI DA PRODUZIONE non consentito."))
        Exit Sub
      End If

      ' Zero means no line has been copied yet.
      If lRigaCopiata = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055183823665726, "Utilizzare prima la funzione 'Copia riga'"))
        Exit Sub
      End If

      ' Pasting is allowed only when the grid has focus and the focused position has no data row
      ' behind it, which is the empty new-row slot at the end of the grid.
      If Not grRighe.ContainsFocus Or Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055183940731430, "Posizionarsi sull'ultima riga della griglia del corpo del documento"))
        Exit Sub
      End If

      ' Looks up the copied line by its line number. If several rows match, only the first is used
      ' below.
      drE = CType(oCleBoll, CLEMGDOCU).dttEC.Select("ec_riga = " & lRigaCopiata.ToString)

      If drE.Length = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184034040142, "Impossibile incollare la riga: non è stata trovata la riga n° |" & lRigaCopiata.ToString & "| copiata."))
        Exit Sub
      End If

      ' The flag stays set while the new row is filled and saved. The Finally block clears it on
      ' every exit path, including exceptions.
      CType(oCleBoll, CLEMGDOCU).bInIncollaRiga = True

      Dim dr As DataRow

      ' The new row is appended at the end of CORPO, so below it is always reached by index Count
      ' - 1.
      dsBoll.Tables("CORPO").Rows.Add(dsBoll.Tables("CORPO").NewRow)
      dr = dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1)

      ' Only the columns listed here are copied from the source line. ec_riga is not assigned, so
      ' the pasted row does not reuse the copied line's number.
      dr("codditt") = "."
      dr("codditt") = DittaCorrente
      dr("ec_causale") = drE(0)("ec_causale")
      dr("ec_causale2") = drE(0)("ec_causale2")
      dr("ec_magaz") = drE(0)("ec_magaz")
      dr("ec_magaz2") = drE(0)("ec_magaz2")
      dr("ec_codart") = drE(0)("ec_codart")
      dr("ec_fase") = drE(0)("ec_fase")
      dr("ec_unmis") = drE(0)("ec_unmis")
      dr("ec_descr") = drE(0)("ec_descr")
      dr("ec_colli") = drE(0)("ec_colli")
      dr("ec_quant") = drE(0)("ec_quant")
      dr("ec_preziva") = drE(0)("ec_preziva")
      dr("ec_prezvalc") = drE(0)("ec_prezvalc")
      dr("ec_prezzo") = drE(0)("ec_prezzo")
      dr("ec_scont1") = drE(0)("ec_scont1")
      dr("ec_scont2") = drE(0)("ec_scont2")
      dr("ec_scont3") = drE(0)("ec_scont3")
      dr("ec_scont4") = drE(0)("ec_scont4")
      dr("ec_scont5") = drE(0)("ec_scont5")
      dr("ec_scont6") = drE(0)("ec_scont6")
      dr("ec_codiva") = drE(0)("ec_codiva")
      dr("ec_commen") = drE(0)("ec_commen")
      dr("ec_note") = drE(0)("ec_note")
      dr("ec_controp") = drE(0)("ec_controp")
      dr("ec_contocontr") = drE(0)("ec_contocontr")
      dr("ec_stasino") = drE(0)("ec_stasino")
      dr("ec_provv") = drE(0)("ec_provv")
      dr("ec_provv2") = drE(0)("ec_provv2")
      dr("ec_prelist") = drE(0)("ec_prelist")

      dr("ec_codcfam") = drE(0)("ec_codcfam")
      dr("ec_commeca") = drE(0)("ec_commeca")
      dr("ec_subcommeca") = drE(0)("ec_subcommeca")
      dr("ec_codcena") = drE(0)("ec_codcena")
      dr("ec_coddivi") = drE(0)("ec_coddivi")

      dr("ec_desint") = drE(0)("ec_desint")
      dr("ec_codvuo") = drE(0)("ec_codvuo")
      dr("ec_lotto") = drE(0)("ec_lotto")
      dr("ec_matric") = drE(0)("ec_matric")
      dr("ec_ricimp") = drE(0)("ec_ricimp")
      dr("ec_misura1") = drE(0)("ec_misura1")
      dr("ec_misura2") = drE(0)("ec_misura2")
      dr("ec_misura3") = drE(0)("ec_misura3")
      dr("ec_umprz") = drE(0)("ec_umprz")
      dr("ec_ubicaz") = drE(0)("ec_ubicaz")
      dr("ec_codvuo") = drE(0)("ec_codvuo")
      dr("ec_codnomc") = drE(0)("ec_codnomc")
      dr("ec_massakg") = drE(0)("ec_massakg")
      dr("ec_massaum2") = drE(0)("ec_massaum2")
      dr("ec_valstat") = drE(0)("ec_valstat")
      dr("ec_proorig") = drE(0)("ec_proorig")
      dr("ec_percvst") = drE(0)("ec_percvst")
      dr("ec_numpac") = drE(0)("ec_numpac")
      dr("ec_codclie") = drE(0)("ec_codclie")
      dr("ec_ortipo") = drE(0)("ec_ortipo")
      dr("ec_oranno") = drE(0)("ec_oranno")
      dr("ec_orserie") = drE(0)("ec_orserie")
      dr("ec_ornum") = drE(0)("ec_ornum")
      dr("ec_orriga") = drE(0)("ec_orriga")
      dr("ec_salcon") = drE(0)("ec_salcon")

      dr("ec_prtipo") = drE(0)("ec_prtipo")
      dr("ec_pranno") = drE(0)("ec_pranno")
      dr("ec_prserie") = drE(0)("ec_prserie")
      dr("ec_prnum") = drE(0)("ec_prnum")
      dr("ec_prriga") = drE(0)("ec_prriga")
      dr("ec_cltipo") = drE(0)("ec_cltipo")
      dr("ec_clanno") = drE(0)("ec_clanno")
      dr("ec_clserie") = drE(0)("ec_clserie")
      dr("ec_clnum") = drE(0)("ec_clnum")
      dr("ec_clriga") = drE(0)("ec_clriga")

      dr("ec_nptipo") = drE(0)("ec_nptipo")
      dr("ec_npanno") = drE(0)("ec_npanno")
      dr("ec_npserie") = drE(0)("ec_npserie")
      dr("ec_npnum") = drE(0)("ec_npnum")
      dr("ec_npriga") = drE(0)("ec_npriga")

      dr("xxo_npultagg") = drE(0)("xxo_npultagg")
      dr("xxo_orultagg") = drE(0)("xxo_orultagg")

      dr("ec_ricimp") = drE(0)("ec_ricimp")
      dr("ec_qtadisimp") = drE(0)("ec_qtadisimp")
      dr("ec_coldisimp") = drE(0)("ec_coldisimp")
      dr("ec_valdisimp") = drE(0)("ec_valdisimp")
      dr("ec_npqtadis") = drE(0)("ec_npqtadis")
      dr("ec_npcoldis") = drE(0)("ec_npcoldis")
      dr("ec_npvaldis") = drE(0)("ec_npvaldis")
      dr("ec_datini") = drE(0)("ec_datini")
      dr("ec_datfin") = drE(0)("ec_datfin")
      dr = Nothing


      ' inserimento righe di qtadati taglia/colore/versione
      If Not CType(oCleBoll, CLEMGDOCU).dttECTC Is Nothing Then
        ' drE is reused here for the size/colour quantities of the copied line, again matched on
        ' ec_riga.
        drE = CType(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & lRigaCopiata.ToString)

        If drE.Length > 0 Then
          ' Copies the 24 quantity columns ec_quant01 to ec_quant24 into the last row of dttECTC.
          ' nriga.ToString("00") turns 1 into "01" and 24 into "24". Nothing is copied when the
          ' copied line has no row in dttECTC.
          For nriga = 1 To 24
            CType(oCleBoll, CLEMGDOCU).dttECTC.Rows(CType(oCleBoll, CLEMGDOCU).dttECTC.Rows.Count - 1).Item("ec_quant" & nriga.ToString("00")) = drE(0).Item("ec_quant" & nriga.ToString("00"))
          Next
        End If
      End If

      ' Saves the last row of dttEC without the extra option, then moves the grid to the end so
      ' the pasted line is visible.
      CType(oCleBoll, CLEMGDOCU).RecordSalva(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1, False, Nothing)
      grvRighe.MoveLast()


    Catch ex As Exception
      Dim sMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      CType(oCleBoll, CLEMGDOCU).bInIncollaRiga = False
    End Try

  End Sub

  Public Overridable Sub tlbInsRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRiga.ItemClick
    Dim nRigaPrecedente As Integer = 0
    Dim nNuovaRiga As Integer = 0
    Dim drE() As DataRow = Nothing
    Dim nRiga As Integer = 0

    Try

      ' inserisce una nuova riga che si posiziona tra la precedente e la corrente
      If dsBoll.Tables("CORPO").Rows.Count = 0 Then
        Exit Sub
      End If

      ' A negative handle means the focus is not on a real data row, for example the new-row slot.
      If grvRighe.FocusedRowHandle < 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184125629598, "Posizionarsi prima su una riga già compilata"))
        Exit Sub
      End If

      ' The wait cursor is reset in Finally, so the early exits below also restore it.
      Me.Cursor = Cursors.WaitCursor

      ' Salvataggio della riga precedente che potrebbe essere nuova
      If Not CType(oCleBoll, CLEMGDOCU).RecordSalva(dcBollRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ' vedo se esiste una riga precedente
      drE = dsBoll.Tables("CORPO").Select("ec_riga < " & CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")).ToString, "ec_riga DESC")

      If drE.Length > 0 Then
        nRigaPrecedente = CLN__STD.NTSCInt(drE(0).Item("ec_riga"))
      End If

      ' Calcolo la nuova riga come valore intero e quindi tronco all'unità
      nNuovaRiga = CLN__STD.NTSCInt(Fix(CLN__STD.NTSCDec((CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")) - nRigaPrecedente) / 2) + nRigaPrecedente))

      ' The insert is refused when there is no free integer between the two neighbouring lines.
      If dsBoll.Tables("CORPO").Select("ec_riga = " & nNuovaRiga.ToString).Length > 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184230816806, "Impossibile inserire una riga intermedia; riga |" & nNuovaRiga.ToString & "| già presente nel corpo del documento"))
        Exit Sub
      End If

      dsBoll.Tables("CORPO").Rows.Add(dsBoll.Tables("CORPO").NewRow)

      dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1).Item("codditt") = "."
      dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1).Item("codditt") = DittaCorrente
      dsBoll.Tables("CORPO").Rows(dsBoll.Tables("CORPO").Rows.Count - 1).Item("ec_riga") = nNuovaRiga

      ' The new line's number came from the midpoint, not from the running counter. lCrighe is
      ' therefore stepped back by one increment for this row.
      CType(oCleBoll, CLEMGDOCU).lCrighe -= CType(oCleBoll, CLEMGDOCU).nIncremContatoreRiga

      ' Finds the grid row carrying the new number, focuses it and marks its data row as Added. If
      ' no row matches, the focus is left unchanged.
      For nRiga = 0 To grvRighe.RowCount - 1
        If CLN__STD.NTSCInt(grvRighe.GetRowCellValue(nRiga, "ec_riga")) = nNuovaRiga Then
          grvRighe.FocusedRowHandle = nRiga
          grvRighe.NTSGetCurrentDataRow().SetAdded()

          Exit For
        End If
      Next

    Catch ex As Exception
      Dim sMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Public Overridable Sub tlbInsRigheDaFigliDB_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRigheDaFigliDB.ItemClick
    Dim frm As FRMVESEAR = Nothing

    Try

      ' Commits any pending edit in the last active control before the header is checked.
      ValidaLastControl()

      If Not oCleBoll.OkTestata() Then Exit Sub

      ' Salvataggio della riga prima del calcolo quantità dagli ordini
      If Not CType(oCleBoll, CLEMGDOCU).RecordSalva(dcBollRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      frm = CType(Me.NTSNewFormModal("FRMVESEAR"), FRMVESEAR)
      frm.Init(oMenu, Nothing, DittaCorrente, Nothing)
      frm.InitEntity(oCleBoll)
      frm.ShowDialog()
      ' The load runs only when the search dialog was confirmed.
      If Not frm.bOk Then Exit Sub

      Me.Cursor = Cursors.WaitCursor

      ' Passes the chosen article, phase, unit, package count, validity date and version to the
      ' entity. The date text is parsed and rewritten with ToShortDateString, so it follows the
      ' current culture's short date format.
      CType(oCleBoll, CLEMGDOCU).CaricaCorpoDaDB(frm.edCodart.Text, _
                                                 CLN__STD.NTSCInt(frm.edFase.Text), _
                                                 CLN__STD.NTSCStr(frm.cbUnmis.SelectedValue), _
                                                 CLN__STD.NTSCDec(frm.edColli.Text), _
                                                 CLN__STD.NTSCDate(frm.edDatavalDB.Text).ToShortDateString(), frm.edVersDB.Text)

      ' Moves the grid to a new empty row after the loaded lines.
      grvRighe.NTSNuovo("")

    Catch ex As Exception
      Dim sMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
      ' The dialog is disposed in Finally, so it is released whether the user confirmed, cancelled
      ' or an error occurred.
      If Not frm Is Nothing Then
        frm.Dispose()
      End If
      frm = Nothing
    End Try
  End Sub

  Public Overridable Sub tlbVisDispComm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispComm.ItemClick
    Try

      ' RigaConArticoloOk(False) must accept the focused line as a line with an article. Otherwise
      ' nothing is shown.
      If Not RigaConArticoloOk(False) Then Exit Sub

      ' A warehouse code of 0 counts as not set, because the availability lookup needs a specific
      ' warehouse.
      If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117721390000, "Magazzino sulla riga non impostato"))
        Exit Sub
      End If

      ' The availability is requested for the line's article, phase and warehouse, together with
      ' the entity's lRilevaDisponibCodCommessa value.
      If Not CType(oCleBoll, CLEMGDOCU).GetDisponibilitaCommessa(CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")), _
                                                             CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase")), _
                                                             CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")), _
                                                             CType(oCleBoll, CLEMGDOCU).lRilevaDisponibCodCommessa) Then
        Exit Sub
      End If

    Catch ex As Exception
      Dim sMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbVisDispVariante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispVariante.ItemClick
    Dim clDp As New CLE__CLDP
    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      ' A zero xxo_codtagl marks an article without size/colour handling, for which no variant
      ' availability exists.
      If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128577303104218750, "Articolo non gestito a Taglie e colori"))
        Exit Sub
      End If

      If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184370701726, "Magazzino sulla riga non impostato"))
        Exit Sub
      End If

      clDp.Ditta = DittaCorrente
      clDp.strNomProg = "BS--HLAP"
      ' Builds a pipe-separated parameter string of from/to pairs. The first and seventh fields
      ' are blank-padded to 12 and 18 characters, and the fields after them are filled with 'z' to
      ' the same widths. Article and warehouse are passed as both bounds. For article A1 in
      ' warehouse 1 it reads "            |zzzzzzzzzzzz|A1|A1|1|1|...". The six S and fourteen N
      ' characters are joined into a single 20-character field.
      clDp.strParam = "".PadLeft(12) & "|" & _
                      "".PadLeft(12, "z"c) & "|" & _
                      CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) & "|" & _
                      CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) & "|" & _
                      CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")).ToString & "|" & _
                      CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")).ToString & "|" & _
                      "".PadLeft(18) & "|" & _
                      "".PadLeft(18, "z"c) & "|" & _
                      "0|999999999|0|999999999|0|9999|ARTPROTC|" & _
                      "".PadLeft(6, "S"c) & _
                      "".PadLeft(14, "N"c) & "|" & _
                      "0|0"

      ' Opens the FRMTCDIPT child form with the BNTCDIPT entity, passing clDp with the company and
      ' the parameter string built above.
      oMenu.RunChild("SytaVan", _
                     "FRMTCDIPT", _
                     "", DittaCorrente, "", "BNTCDIPT", clDp, "", True, True)

    Catch ex As Exception
      Dim sMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
