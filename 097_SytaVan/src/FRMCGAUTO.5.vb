' Toolbar handlers that drive a form for building, reopening, editing, saving and printing a set
' of rows from table SCADEN, held in dsAuto and managed through oCleAuto. A new set starts in
' selector child FRMCGSESC, which hands a filter string back in a CLE__CLDP. Dialog FRMCGSED3 then
' supplies type, year and number, and oCleAuto.Nuovo or Apri fills dsAuto, which the grid shows
' through dcAuto. The handlers share the oCleAuto flags bNew, bOpen and bHasChanged, plus
' strDescrDist and dsAuto. They end with SetStato: 1 after Nuovo, 2 after Apri or a print, 0 after
' save, delete or restore.
#Region " Imports "

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__LOGIN
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__PATB
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.TextEdit

#End Region

Partial Public Class FRMCGAUTO
  Inherits FRM__CHIL

#Region " Dichiarazione variabili "

#End Region

#Region " Gestione Toolbar "

  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbNuovo.ItemClick
    '----------------------------------------------------------------------------------
    Dim oCldp As CLE__CLDP
    ' strTippag holds the single character that follows "SC_TIPPAGA =" in the filter string
    ' returned by the selector.
    Dim strTippag As String = ""
    Dim nPos As Integer = 0
    Dim dbTotFatt As Decimal = 0
    Dim dbTotFattV As Decimal = 0
    Dim oCleScad As SytaVan.FRMCGSED3 = Nothing
    Dim strErr As String

    Try
      oCldp = New CLE__CLDP

      oCldp.dPar1 = NTSCInt(edValuta.Text)
      oCldp.strPar1 = ""
      ' strPar2 identifies this request to FRMCGSESC; tlbRecordNuovo sends the same key with an
      ' "_ADD" suffix.
      oCldp.strPar2 = "BNCGAUTO:SELSCAD"
      ' FRMCGSESC receives oCldp and writes its selection back into strPar1; dPar1 carries the
      ' currency code on to oCleAuto.Nuovo.
      oMenu.RunChild("SytaVan", "FRMCGSESC", "", DittaCorrente, "", "BNCGSESC", oCldp, "", True, True)

      ' Se non ha selezionato nessuna Scadenza esce dalla Nuovo
      If oCldp.strPar1 = "" Then Exit Sub
      ' The offset 13 is the 12 characters of "SC_TIPPAGA =" plus one space. For "... sc_tippaga =
      ' 2 AND ..." the character taken is "2", so exactly one space must follow the equals sign.
      ' IndexOf works on an upper-cased copy, but Substring reads the original text.
      nPos = oCldp.strPar1.ToUpper.IndexOf("SC_TIPPAGA =")
      strTippag = oCldp.strPar1.Substring(nPos + 13, 1)

      ' The dialog shares oCleAuto and starts with the payment type preset from the filter. Its
      ' edAnno, edNumero and cbTipopag are still read after ShowDialog returns, which is why it is
      ' disposed only in Finally.
      oCleScad = CType(NTSNewFormModal("FRMCGSED3"), FRMCGSED3)
      oCleScad.Init(oMenu, Nothing, DittaCorrente, Nothing)
      oCleScad.ocleAuto = oCleAuto
      oCleScad.bNew = True
      oCleScad.strTippagaIn = strTippag
      oCleScad.ShowDialog()
      If Not oCleScad.bOk Then Exit Sub

      ' Each exit from here on, including the failure branch and the Catch, puts the default
      ' cursor back.
      Cursor = Cursors.WaitCursor
      ' Nuovo gets the filter, currency, payment type, year and number and fills dsAuto. When it
      ' returns False, none of the screen fields below are touched.
      If Not oCleAuto.Nuovo(oCldp.strPar1, oCldp.dPar1, strTippag, NTSCInt(oCleScad.edAnno.Text), NTSCInt(oCleScad.edNumero.Text), dsAuto) Then
        Cursor = Cursors.Default
        Exit Sub
      End If

      ' Payment types 1 and 2 on the 'D' side show the controp columns instead of the conto
      ' columns. The test reads the filter text, so the spacing must match exactly, though ToUpper
      ' makes it case-insensitive. Apri makes the same choice from the first loaded row.
      If (oCldp.strPar1.ToUpper.IndexOf("SC_TIPPAGA = 1") > -1 Or oCldp.strPar1.ToUpper.IndexOf("SC_TIPPAGA = 2") > -1) _
      And oCldp.strPar1.ToUpper.IndexOf("SC_DARAVE = 'D'") > -1 Then
        sc_conto.Visible = False
        xx_conto.Visible = False
        GctlSetVisEnab(sc_controp, True)
        GctlSetVisEnab(xx_controp, True)
      Else
        GctlSetVisEnab(sc_conto, True)
        GctlSetVisEnab(xx_conto, True)
        sc_controp.Visible = False
        xx_controp.Visible = False
      End If

      ' strDescrDist keeps the dialog's payment-type caption; Apri sets it the same way.
      strDescrDist = oCleScad.cbTipopag.Text

      ' The caption joins the dialog's payment type and year with oCleAuto.lDistNum, which is read
      ' only after Nuovo has run.
      lbDistinta.Text = oApp.Tr(Me, 128914296292662710, "|" & oCleScad.cbTipopag.Text & "| - |" & oCleScad.edAnno.Text & "| - |" _
                 & oCleAuto.lDistNum.ToString & "|")
      edOperat.Text = oApp.User.Nome
      edDtdist.Text = ""
      ' The currency shown is whatever oCleAuto.nValuta holds after Nuovo, not the value typed
      ' before. It is then checked against table TABVALU.
      edValuta.Text = oCleAuto.nValuta.ToString
      oMenu.ValCodiceDb(edValuta.Text, DittaCorrente, "TABVALU", "N", lbValuta.Text, Nothing, "", "", "")
      ' AcceptChanges marks every loaded row as unchanged before binding, so only the user's later
      ' edits count as changes.
      dsAuto.AcceptChanges()
      dcAuto.DataSource = dsAuto.Tables("SCADEN")
      grRighe.DataSource = dcAuto
      ' Both totals are passed in as locals and read back, so CalcolaTotali returns them through
      ' its arguments.
      oCleAuto.CalcolaTotali(dbTotFatt, dbTotFattV)
      edTotale.Text = dbTotFatt.ToString
      edTotaleV.Text = dbTotFattV.ToString
      SetStato(1)
      ' Default values are applied only on a new set; Apri leaves the loaded values as they are.
      GctlApplicaDefaultValue(False)
      ColoraGriglia()
      Cursor = Cursors.Default

    Catch ex As Exception
      Cursor = Cursors.Default
      strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Finally also runs on the Exit Sub paths inside Try, so the dialog is disposed however the
      ' handler ends.
      If Not oCleScad Is Nothing Then oCleScad.Dispose()
      oCleScad = Nothing
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbApri.ItemClick
    '----------------------------------------------------------------------------------
    Dim nPos As Integer = 0
    Dim dbTotFatt As Decimal = 0
    Dim dbTotFattV As Decimal = 0
    Dim oCleScad As SytaVan.FRMCGSED3 = Nothing
    Dim strErr As String

    Try

      ' This is the same dialog without a preset payment type; bNew False makes it pick an
      ' existing set.
      oCleScad = CType(NTSNewFormModal("FRMCGSED3"), FRMCGSED3)
      oCleScad.Init(oMenu, Nothing, DittaCorrente, Nothing)
      oCleScad.ocleAuto = oCleAuto
      oCleScad.bNew = False
      oCleScad.ShowDialog()
      If Not oCleScad.bOk Then Exit Sub

      Cursor = Cursors.WaitCursor
      ' Apri is keyed on the combo's SelectedValue, while the caption below uses the combo's
      ' displayed text.
      If Not oCleAuto.Apri(oCleScad.cbTipopag.SelectedValue, NTSCInt(oCleScad.edAnno.Text), NTSCInt(oCleScad.edNumero.Text), dsAuto) Then
        Cursor = Cursors.Default
        Exit Sub
      End If

      ' Header fields come from the first row only, the bank from Apri (none when the rows' banks
      ' differ). This assumes Apri leaves at least one row in SCADEN and that all rows share
      ' currency, date and operator.
      edValuta.Text = dsAuto.Tables("SCADEN").Rows(0).Item("sc_codvalu").ToString
      lbValuta.Text = dsAuto.Tables("SCADEN").Rows(0).Item("xx_codvalu").ToString
      edDtdist.Text = NTSCStr(dsAuto.Tables("SCADEN").Rows(0).Item("sc_dtdist")).Trim
      edOperat.Text = dsAuto.Tables("SCADEN").Rows(0).Item("sc_opdist").ToString
      ' Setting Text in code does not raise Validated, so the handler is called directly to run
      ' the bank check and its display update.
      edBanca.Text = oCleAuto.nBanca.ToString
      edBanca_Validated(edBanca, EventArgs.Empty)

      ' This is the same column choice as in Nuovo, taken from the first row's data. Here
      ' sc_darave must equal "D" exactly, with no case folding.
      If (NTSCInt(dsAuto.Tables("SCADEN").Rows(0).Item("sc_tippaga")) = 1 Or NTSCInt(dsAuto.Tables("SCADEN").Rows(0).Item("sc_tippaga")) = 2) _
      And dsAuto.Tables("SCADEN").Rows(0).Item("sc_darave").ToString = "D" Then
        sc_conto.Visible = False
        xx_conto.Visible = False
        GctlSetVisEnab(sc_controp, True)
        GctlSetVisEnab(xx_controp, True)
      Else
        GctlSetVisEnab(sc_conto, True)
        GctlSetVisEnab(xx_conto, True)
        sc_controp.Visible = False
        xx_controp.Visible = False
      End If

      strDescrDist = oCleScad.cbTipopag.Text
      lbDistinta.Text = oApp.Tr(Me, 128914296307857050, "|" & oCleScad.cbTipopag.Text & "| - |" & oCleScad.edAnno.Text & "| - |" _
               & oCleAuto.lDistNum.ToString & "|")
      dsAuto.AcceptChanges()
      dcAuto.DataSource = dsAuto.Tables("SCADEN")
      grRighe.DataSource = dcAuto
      oCleAuto.CalcolaTotali(dbTotFatt, dbTotFattV)
      edTotale.Text = dbTotFatt.ToString
      edTotaleV.Text = dbTotFattV.ToString
      ' Unlike Nuovo, default values are not reapplied here.
      SetStato(2)
      ColoraGriglia()
      ' The flag is reset after loading, so Ripristina will not ask for confirmation on a set that
      ' was reopened and left untouched.
      oCleAuto.bHasChanged = False
      Cursor = Cursors.Default

    Catch ex As Exception
      Cursor = Cursors.Default
      strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not oCleScad Is Nothing Then oCleScad.Dispose()
      oCleScad = Nothing
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbSalva.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' If Salva returns False, the data and flags stay as they are so the user can correct and
      ' retry.
      If Not Salva() Then Exit Sub

      ' Clearing the tables and both flags leaves nothing open; tlbEsci then skips its save step.
      dsAuto.Tables.Clear()
      oCleAuto.bNew = False
      oCleAuto.bOpen = False
      SetStato(0)

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbCancella.ItemClick
    '----------------------------------------------------------------------------------

    Try

      ' The question defaults to No, so pressing Enter cancels.
      If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128914296391845815, "Confermi la cancellazione?")) = Windows.Forms.DialogResult.No Then Exit Sub
      Cursor = Cursors.WaitCursor
      ' The return value of Cancella is not checked; the form goes to state 0 whenever no
      ' exception is thrown.
      oCleAuto.Cancella()
      Cursor = Cursors.Default
      SetStato(0)

    Catch ex As Exception
      Cursor = Cursors.Default
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbRipristina.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' The user is asked only when oCleAuto reports changes; otherwise Ripristina runs straight
      ' away.
      If oCleAuto.bHasChanged Then
        If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128237875065280467, "Confermi l'abbandono?")) = Windows.Forms.DialogResult.No Then Exit Sub
      End If
      oCleAuto.Ripristina()
      SetStato(0)

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '-----------------------------------------------------------------------------------------------------
  Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbZoom.ItemClick
    '-----------------------------------------------------------------------------------------------------
    Dim ctlFocused As Control
    Dim oCldp As CLE__PATB
    Dim InValue As String

    Try

      ctlFocused = NTSFindControlForZoom()
      If ctlFocused Is Nothing Then Exit Sub

      oCldp = New CLE__PATB

      ' Only the sc_cab grid column gets the ABI/CAB zoom. Every other focused control falls
      ' through to the standard zoom.
      If grRighe.ContainsFocus And grvRighe.FocusedColumn.Name.ToLower = "sc_cab" Then
        InValue = NTSCStr(grvRighe.EditingValue)
        SetFastZoom(InValue, oCldp)
        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
        ' The zoom receives the row's current sc_abi through strDescr, together with the typed CAB
        ' through strIn.
        oCldp.strDescr = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, sc_abi))
        NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oCldp)
        ' The cell is written only when the zoom returns a different, non-empty code, so
        ' cancelling the zoom leaves the value untouched.
        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) And NTSZOOM.strIn <> "" Then
          grvRighe.SetFocusedValue(NTSZOOM.strIn)
        End If
        grRighe.Focus()
      Else
        NTSCallStandardZoom()
      End If


    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbRecordNuovo.ItemClick
    '----------------------------------------------------------------------------------
    Dim oCldp As CLE__CLDP
    Dim strTippag As String = ""
    Dim nPos As Integer = 0
    Dim dbTotFatt As Decimal = 0
    Dim dbTotFattV As Decimal = 0

    Try
      oCldp = New CLE__CLDP

      oCldp.dPar1 = NTSCInt(edValuta.Text)
      oCldp.strPar1 = ""
      oCldp.strPar2 = "BNCGAUTO:SELSCAD_ADD"
      oMenu.RunChild("SytaVan", "FRMCGSESC", "", DittaCorrente, "", "BNCGSESC", oCldp, "", True, True)

      ' Se non ha selezionato nessuna Scadenza esce dalla Nuovo
      If oCldp.strPar1 = "" Then Exit Sub
      nPos = oCldp.strPar1.ToUpper.IndexOf("SC_TIPPAGA =")
      strTippag = oCldp.strPar1.Substring(nPos + 13, 1)

      Cursor = Cursors.WaitCursor
      ' RecordNuovo adds rows to the set already loaded. The grid keeps its binding, and only the
      ' totals are recalculated.
      If Not oCleAuto.RecordNuovo(oCldp.strPar1, oCldp.dPar1) Then
        Cursor = Cursors.Default
        Exit Sub
      End If
      oCleAuto.CalcolaTotali(dbTotFatt, dbTotFattV)
      edTotale.Text = dbTotFatt.ToString
      edTotaleV.Text = dbTotFattV.ToString
      Cursor = Cursors.Default

    Catch ex As Exception
      Cursor = Cursors.Default
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbRecordSalva.ItemClick
    '----------------------------------------------------------------------------------

    Try

      ' NTSSalvaCella pushes the value still in the cell editor into the row, so RecordSalva sees
      ' it.
      grvRighe.NTSSalvaCella()
      oCleAuto.RecordSalva()

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbRecordRipristina.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' The Before and After calls bracket the restore. If Before returns False, the row is left
      ' alone.
      If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcAuto, True) Then Exit Sub
      ' The row is located by its position in dcAuto and by the current filter, so it must not
      ' move between these calls.
      oCleAuto.RecordRipristina(dcAuto.Position, dcAuto.Filter)
      grvRighe.NTSRipristinaRigaCorrenteAfter()

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbRecordDividi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbRecordDividi.ItemClick
    '----------------------------------------------------------------------------------
    Dim strImp As String = ""
    Dim dbImpValDivid As Decimal = 0
    Dim strImpSce As String = ""
    Dim dbImpSce As Decimal = 0
    Dim dbImpDivid As Decimal = 0
    Dim dbImpValSce As Decimal = 0
    Dim strDaDare As String

    Try

      ' A negative handle means no data row is focused, so there is nothing to split.
      If grvRighe.FocusedRowHandle < 0 Then Exit Sub

      ' Committing the cell first means the amounts read below include any edit that is still
      ' pending.
      grvRighe.NTSSalvaCella()

      ' Gestione scorporo di Distinte in Euro
      If NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("sc_impvalda")) <> 0 Then
        strImp = oApp.InputBoxNew(oApp.Tr(Me, 128267314493702000, "Digitare l'importo in valuta da scorporare"), IntSetNum("0,00"), "N", False)
        If Not IsNumeric(strImp) Then Exit Sub
        ' TrovaNdec supplies the number of decimals for the currency shown in edValuta; code 0 is
        ' used below for the local amount.
        dbImpValDivid = ArrDbl(NTSCDec(strImp), oCleAuto.TrovaNdec(NTSCInt(edValuta.Text)))
        dbImpDivid = oCleAuto.ConvImpValuta(dbImpValDivid, grvRighe.NTSGetCurrentDataRow)
        strImpSce = oApp.InputBoxNew(oApp.Tr(Me, 128914296489681350, "Digitare l'importo da scorporare"), IntSetNum(dbImpDivid.ToString), "N", False)
        If Not IsNumeric(strImpSce) Then Exit Sub
        dbImpDivid = ArrDbl(NTSCDec(strImpSce), oCleAuto.TrovaNdec(0))
      Else
        strImpSce = oApp.InputBoxNew(oApp.Tr(Me, 128267314987112000, "Digitare l'importo da scorporare"), IntSetNum("0,00"), "N", False)
        If Not IsNumeric(strImpSce) Then Exit Sub
        ' In the local-only branch the currency part of the split stays 0.
        dbImpDivid = ArrDbl(NTSCDec(strImpSce), oCleAuto.TrovaNdec(0))
        dbImpValDivid = 0
      End If

      ' A zero split ends the handler, and so does non-numeric input at any prompt above.
      If dbImpDivid = 0 Then Exit Sub

      ' For example, a row with sc_importoda 1000 and a split of 300 gives 700 left on the
      ' original and 300 on the new part. The currency amounts follow the same subtraction.
      dbImpSce = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("sc_importoda")) - dbImpDivid
      dbImpValSce = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("sc_impvalda")) - dbImpValDivid
      strDaDare = grvRighe.NTSGetCurrentDataRow.Item("sc_darave").ToString
      ' The remainders, the split amounts and the row's debit/credit side go to SpezzaRiga
      ' together with the current row.
      oCleAuto.SpezzaRiga(dbImpSce, dbImpValSce, dbImpDivid, dbImpValDivid, strDaDare, grvRighe.NTSGetCurrentDataRow)

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbIntegr_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbIntegr.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' The toggle's Down state maps to "S" and released maps to "N" in oCleAuto.strPnint.
      If tlbIntegr.Down Then
        oCleAuto.strPnint = "S"
      Else
        oCleAuto.strPnint = "N"
      End If

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbStampa.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' Printing always saves first; if the save fails, nothing is printed. Stampa(1) here and
      ' Stampa(0) in tlbStampaVideo choose the output.
      If Not Salva() Then Exit Sub
      SetStato(2)
      Stampa(1)

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbStampaVideo.ItemClick
    '----------------------------------------------------------------------------------

    Try
      If Not Salva() Then Exit Sub
      SetStato(2)
      Stampa(0)

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbGuida.ItemClick
    '----------------------------------------------------------------------------------
    SendKeys.SendWait("{F1}")
  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbEsci.ItemClick
    '----------------------------------------------------------------------------------

    If oCleAuto.bNew Or oCleAuto.bOpen Then
      ' Leaving saves only when a set is new or open. A failed save keeps the form open, and a
      ' successful one clears the data before closing.
      If Not Salva() Then Exit Sub
      oCleAuto.bNew = False
      oCleAuto.bOpen = False
      dsAuto.Tables.Clear()
    End If

    Me.Close()
  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbCambioDitta.ItemClick
    '----------------------------------------------------------------------------------

    Try

      ' If the company data cannot be read, the form closes.
      If Not LeggiDatiDitta() Then Me.Close()

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbDatiDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbDatiDitta.ItemClick
    '----------------------------------------------------------------------------------

    Try
      ' Company data opens as child FRMCGDSDI with no parameter object.
      oMenu.RunChild("SytaVan", "FRMCGDSDI", "", DittaCorrente, "", "BNCGDSDI", Nothing, "", True, True)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '----------------------------------------------------------------------------------
  Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbImpostaStampante.ItemClick
    '----------------------------------------------------------------------------------
    oMenu.ReportImposta(Me)
  End Sub

#End Region

End Class
