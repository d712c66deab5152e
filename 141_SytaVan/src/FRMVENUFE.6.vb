' Handles the toolbar and grid events of a form that matches the rows of an electronic invoice
' (FEMOVMAG, shown in grRigheFE) against document rows (MOVMAG, shown in grRighe). All of these
' rows are held in the shared dataset dsNufe and processed by the business object oCleBoll.
' SetStato switches the form between a header list (state 0), the row-matching panel (state 1) and
' a state with both panels hidden (-1). Rows are linked by double-clicks: the first double-click
' in either grid paints a row orange and stores its row handle in nRowCopied, and a double-click
' in the other grid passes both rows to Nufe_ImpostaCollegamento. EvidenziaRighe then paints
' yellow the rows linked to the focused row, using the semicolon-separated ids in xx_feidcoll or
' xx_idcoll.
Imports SytaVan.CLN__STD
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN_SQL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMVENUFE
  Inherits FRM__CHIL

  ''' <summary>
  ''' Prints the open electronic invoice with the BSFECONS report, selecting the header by company,
  ''' year, number, series and document type taken from dtrNufeFt.
  ''' </summary>
  Public Overridable Sub tlbStampaVideoFE_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideoFE.ItemClick
    Dim arrRep As Object
    Dim nOk As Integer = 0
    Dim CRIT_STD As String = ""
    Dim OpenSubReports As Integer = 0
    Try
      ValidaLastControl()

      ' Nothing can be printed until an invoice header has been opened into dtrNufeFt.
      If oCleBoll.dtrNufeFt Is Nothing Then Exit Sub

      arrRep = oMenu.ReportPEInit(DittaCorrente, Me, "BSFECONS", "Reports1", " ", 0, OpenSubReports,
                                  "BSFECONS.RPT", False, "Stampa documento", False)
      If arrRep Is Nothing Then Exit Sub

      ' String fields are quoted and numeric fields are not: a series "A" becomes
      ' {FETESTMAG.tm_serie} = 'A', while the year and number are inserted as integers.
      CRIT_STD = "{FETESTMAG.codditt} = '" & DittaCorrente & "' AND " &
                        "{FETESTMAG.tm_anno} = " & NTSCInt(oCleBoll.dtrNufeFt("tm_anno")) & " AND " &
                        "{FETESTMAG.tm_numdoc} = " & NTSCInt(oCleBoll.dtrNufeFt("tm_numdoc")) & " AND " &
                        "{FETESTMAG.tm_serie} = '" & NTSCStr(oCleBoll.dtrNufeFt("tm_serie")) & "' AND " &
                        "{FETESTMAG.tm_tipork} = '" & NTSCStr(oCleBoll.dtrNufeFt("tm_tipork")) & "'"

      ' Column 0 of arrRep is skipped. For each later column, element 0 is read as the report
      ' handle, and element 2 is resolved together with CRIT_STD into that report's selection
      ' formula before the report is run.
      For i = 1 To UBound(arrRep, 2)
        nOk = oMenu.PESetSelectionFormula(NTSCInt(arrRep.GetValue(0, i)), CrpeResolveFormula(Me, arrRep.GetValue(2, i), CRIT_STD))
        nOk = oMenu.ReportPEVai(NTSCInt(arrRep.GetValue(0, i)))
      Next

    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbLegenda_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLegenda.ItemClick
    Dim objLegende As FRMVELEGE = Nothing
    Try
      ' The legend form is opened modally, and the Finally block disposes of it whether ShowDialog
      ' returns normally or throws.
      objLegende = NTSNewFormModal("FRMVELEGE")
      objLegende.Init(oMenu, Nothing, DittaCorrente, Nothing)
      objLegende.ShowDialog()
    Catch excp As Exception
      GestErr(excp, Me, "")
    Finally
      If objLegende IsNot Nothing Then objLegende.Dispose()
      objLegende = Nothing
    End Try
  End Sub

  Public Overridable Sub tlbHelp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbHelp.ItemClick
    ' Help is raised by simulating an F1 key press on the form.
    SendKeys.Send("{F1}")
  End Sub

  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    Try
      ' The flag is set before Close, so it is already true when the form's closing code runs.
      bAnnullato = True
      Me.Close()
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Splits the focused document row by a quantity that the user types in. The quantity must be
  ''' numeric, must not exceed mm_quant, and must fit the decimals allowed by the row's unit of
  ''' measure.
  ''' </summary>
  Public Overridable Sub tlbSpezzaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSpezzaRiga.ItemClick
    Dim sQuant As String
    Try
      ValidaLastControl()

      If Not grvRighe.Focused OrElse grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      sQuant = oApp.InputBoxNew(oApp.Tr(Me, 132163831211044965, "Indicare la quantità per cui spezzare la riga:"), "")
      ' An empty answer ends the command with no message.
      If sQuant = "" Then Exit Sub

      If Not IsNumeric(sQuant) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132163831736815005, "La quantità non è stata indicata in modo corretto."))
        Exit Sub
      End If
      ' Dots are turned into commas before conversion, so "2.5" becomes "2,5".
      sQuant = sQuant.Replace(".", ",")

      ' A quantity equal to the row quantity passes this check.
      If NTSCDec(sQuant) > NTSCDec(grvRighe.NTSGetCurrentDataRow("mm_quant")) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132163832513377920, "Impossibile spezzare la riga per una quantità superiore a quella presente nella riga stessa."))
        Exit Sub
      End If

      ' ArrQtaDaUM recomputes the quantity for unit mm_ump. Any difference from the typed value is
      ' reported as having too many decimals for that unit.
      If NTSCDec(sQuant) <> DirectCast(oCleBoll, CLEMGDOCU).ArrQtaDaUM(DittaCorrente, NTSCStr(grvRighe.NTSGetCurrentDataRow("mm_ump")), NTSCDec(sQuant)) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132163832513377921, "Impossibile spezzare la riga per una quantità con un numero di decimali superiore a quello gestito dall'unità di misura."))
        Exit Sub
      End If

      If Not oCleBoll.Nufe_SpezzaRiga(grvRighe.NTSGetCurrentDataRow, NTSCDec(sQuant)) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 132163836064918302, "Si è verificato un errore: la riga non è stata spezzata."))
      End If

      ' Re-runs the highlighting because the split changes the rows of MOVMAG.
      grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Loads the order data of the focused header into dsNufe. FEDATIORD is then grouped on document
  ''' id and date, so each pair is listed once in edFedatiOrd. The " del " date suffix is added only
  ''' when do_data is not blank: id "123" with a blank date gives the line "123".
  ''' </summary>
  Public Overridable Sub grvTesta_NTSFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles grvTesta.NTSFocusedRowChanged
    Dim objGroupBy As New CLEGROUPBY
    Dim dtb As New DataTable
    Dim sOut As String = ""
    Try
      If grvTesta.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If Not oCleBoll.Nufe_ApriDatiOrdineFattElettr(grvTesta.NTSGetCurrentDataRow, dsNufe) Then Exit Sub

      ' Sintesi dati ordine
      objGroupBy.NTSGroupBy(dsNufe.Tables("FEDATIORD"), dtb, "do_iddoc, do_data", "", "do_iddoc, do_data")

      sOut = oApp.Tr(Me, 132163151086641095, "Dati ordine fattura elettronica:") & vbCrLf
      For Each dtr As DataRow In dtb.Rows
        sOut = sOut & NTSCStr(dtr("do_iddoc")) &
          If(NTSCStr(dtr("do_data")).Trim = "", "", oApp.Tr(Me, 132163151715278491, " del ") & NTSCDate(dtr("do_data")).ToShortDateString) & vbCrLf
      Next
      edFedatiOrd.Text = sOut

    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try

  End Sub

  Public Overridable Sub grvRighe_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
    Try
      ' The document row's update is cancelled whenever Nufe_CalcolaIvaCorpo returns False.
      If Not oCleBoll.Nufe_CalcolaIvaCorpo Then e.Allow = False
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  Public Overridable Sub grvRighe_NTSFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
    Try
      EvidenziaRighe()
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  Public Overridable Sub grRighe_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grRighe.MouseDoubleClick
    Dim oldRow As Integer = 0
    Try
      ValidaLastControl()

      If Not oCleBoll.Nufe_TestPreSalvaRigaFE() Then Exit Sub

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      ' A value above -1 means a row is already marked orange, either in this grid or in the
      ' invoice grid.
      If nRowCopied > -1 Then
        ' An orange row in MOVMAG means the mark was made in this same grid. Double-clicking that
        ' row again removes the mark, and double-clicking any other document row does nothing.
        If dsNufe.Tables("MOVMAG").Select("backcolor_mm_riga = " & Color.Orange.ToArgb).Length > 0 Then
          'SELECT CORPO
          If grvRighe.FocusedRowHandle = nRowCopied Then
            grvRighe.SetRowCellValue(nRowCopied, "backcolor_mm_riga", -1)
            grvRighe.NTSGetCurrentDataRow.EndEdit()
            grvRighe.NTSGetCurrentDataRow.EndEdit()
            grRighe.Refresh()
            nRowCopied = -1
          End If
          Exit Sub
        Else
          'SELECT RIGHE CORPO FE
          Dim drFE() As DataRow = dsNufe.Tables("FEMOVMAG").Select("backcolor_xx_feriga = " & Color.Orange.ToArgb)
          If drFE.Length = 0 Then Exit Sub
          oCleBoll.Nufe_ImpostaCollegamento(drFE(0), grvRighe.NTSGetCurrentDataRow)
          grvRigheFE.SetRowCellValue(nRowCopied, "backcolor_xx_feriga", -1)
          grvRigheFE.NTSGetCurrentDataRow.EndEdit()
          grvRigheFE.NTSGetCurrentDataRow.EndEdit()
          grRigheFE.Refresh()
          nRowCopied = -1
          ' The document grid is refreshed only when Nufe_ProponiSpezzaRigaInCollegamento returns
          ' True.
          If Not oCleBoll.Nufe_ProponiSpezzaRigaInCollegamento(drFE(0), grvRighe.NTSGetCurrentDataRow) Then Exit Sub
          grRighe.Refresh()
        End If
      Else
        ' No row is marked yet, so the focused row becomes the orange source of the next link and
        ' its handle is stored.
        grvRighe.NTSGetCurrentDataRow("backcolor_mm_riga") = Color.Orange.ToArgb
        grvRighe.NTSGetCurrentDataRow.EndEdit()
        grvRighe.NTSGetCurrentDataRow.EndEdit()
        grRighe.Refresh()
        nRowCopied = grvRighe.FocusedRowHandle
      End If
      ' Commits every pending change in dsNufe, the colour edits included, so that none of these
      ' rows stay flagged as modified.
      dsNufe.AcceptChanges()

      ' Refreshes the yellow highlighting; the handler does not use its arguments.
      grvRighe_NTSFocusedRowChanged(grvRigheFE, Nothing)

    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  Public Overridable Sub grvRigheFE_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvRigheFE.NTSBeforeRowUpdate
    Try
      ' Edits to an invoice row are rejected whenever Nufe_TestPreSalvaRigaFE fails.
      If Not oCleBoll.Nufe_TestPreSalvaRigaFE Then e.Allow = False
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  Public Overridable Sub grvRigheFE_NTSFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles grvRigheFE.NTSFocusedRowChanged
    Try
      EvidenziaRighe()

      ' The lot fields are editable only on an invoice row that has an article code and has
      ' xx_fegeslotti equal to "S".
      If grvRigheFE.NTSGetCurrentDataRow Is Nothing OrElse NTSCStr(grvRigheFE.NTSGetCurrentDataRow("xx_fecodart")).Trim = "" OrElse NTSCStr(grvRigheFE.NTSGetCurrentDataRow("xx_fegeslotti")) <> "S" Then
        xx_felotto.Enabled = False
        xx_felottox.Enabled = False
      Else
        GctlSetEnable(xx_felotto)
        GctlSetEnable(xx_felottox)
      End If

    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Mirrors grRighe_MouseDoubleClick with the roles of the two grids swapped.
  ''' Nufe_ImpostaCollegamento still receives the invoice row first and the document row second.
  ''' </summary>
  Public Overridable Sub grRigheFE_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grRigheFE.MouseDoubleClick
    Dim oldRow As Integer = 0
    Try
      ValidaLastControl()

      If Not oCleBoll.Nufe_TestPreSalvaRigaFE() Then Exit Sub

      If grvRigheFE.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      If nRowCopied > -1 Then
        If dsNufe.Tables("FEMOVMAG").Select("backcolor_xx_feriga = " & Color.Orange.ToArgb).Length > 0 Then
          'SELECT CORPO
          If grvRigheFE.FocusedRowHandle = nRowCopied Then
            grvRigheFE.SetRowCellValue(nRowCopied, "backcolor_xx_feriga", -1)
            grvRigheFE.NTSGetCurrentDataRow.EndEdit()
            grvRigheFE.NTSGetCurrentDataRow.EndEdit()
            grRigheFE.Refresh()
            nRowCopied = -1
          End If
          Exit Sub
        Else
          'SELECT RIGHE CORPO 
          Dim drFE() As DataRow = dsNufe.Tables("MOVMAG").Select("backcolor_mm_riga = " & Color.Orange.ToArgb)
          If drFE.Length = 0 Then Exit Sub
          oCleBoll.Nufe_ImpostaCollegamento(grvRigheFE.NTSGetCurrentDataRow, drFE(0))
          ' Here nRowCopied is a handle of grvRighe, because that is where the orange mark was
          ' made.
          grvRighe.SetRowCellValue(nRowCopied, "backcolor_mm_riga", -1)
          grvRighe.NTSGetCurrentDataRow.EndEdit()
          grvRighe.NTSGetCurrentDataRow.EndEdit()
          grRighe.Refresh()
          nRowCopied = -1
          If Not oCleBoll.Nufe_ProponiSpezzaRigaInCollegamento(grvRigheFE.NTSGetCurrentDataRow, drFE(0)) Then Exit Sub
          grRigheFE.Refresh()
        End If
      Else
        grvRigheFE.NTSGetCurrentDataRow("backcolor_xx_feriga") = Color.Orange.ToArgb
        grvRigheFE.NTSGetCurrentDataRow.EndEdit()
        grvRigheFE.NTSGetCurrentDataRow.EndEdit()
        grRigheFE.Refresh()
        nRowCopied = grvRigheFE.FocusedRowHandle
      End If
      dsNufe.AcceptChanges()

      grvRigheFE_NTSFocusedRowChanged(grvRigheFE, Nothing)
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' State 0 fills the form with the header list, disables the row tools and clears xx_selez on
  ''' selected headers. State 1 shows the rows panel and binds the two row tables and the two VAT
  ''' tables. State -1 hides both panels, and any other value changes nothing.
  ''' </summary>
  Public Overridable Sub SetStato(ByVal nStato As Integer)
    Dim drNufeTmp() As DataRow
    Dim i As Integer
    Dim dtrNufeTmp As DataRow
    Try
      If nStato = 0 Then
        GctlSetVisible(pnTesta)
        pnTesta.Dock = DockStyle.Fill
        ' Re-runs the ckConsideraDifferiti handler so that its current setting applies to the
        ' header list again.
        ckConsideraDifferiti_CheckedChanged(ckConsideraDifferiti, Nothing)
        pnRighe.Visible = False

        tlbStrumenti.Enabled = False
        tlbRipristinaRiga.Enabled = False
        tlbCancellaRiga.Enabled = False
        tlbStampaVideoFE.Enabled = False

        dcTesta.DataSource = dsNufe.Tables("FETESTMAG")
        grTesta.DataSource = dcTesta
        ' Deseleziono eventuali testate selezionate
        drNufeTmp = dsNufe.Tables("FETESTMAG").Select("xx_selez = 'S'")
        i = 0
        While i < drNufeTmp.Length
          dtrNufeTmp = drNufeTmp(i)
          dtrNufeTmp("xx_selez") = "N"
          dtrNufeTmp.AcceptChanges()
          i += 1
        End While

      ElseIf nStato = 1 Then
        pnTesta.Visible = False
        GctlSetEnable(tlbStrumenti)
        GctlSetEnable(tlbRipristinaRiga)
        GctlSetEnable(tlbCancellaRiga)
        GctlSetEnable(tlbStampaVideoFE)

        GctlSetVisible(pnRighe)
        pnRighe.Dock = DockStyle.Fill

        ' Pending changes on the invoice rows are accepted before the rows are rebound.
        dsNufe.Tables("FEMOVMAG").AcceptChanges()

        ' The invoice rows get a new BindingSource on each entry into state 1, while the other
        ' grids reuse their existing sources.
        dcRigheFE = New BindingSource
        dcRigheFE.DataSource = dsNufe.Tables("FEMOVMAG")
        grRigheFE.DataSource = dcRigheFE

        dcRighe.DataSource = dsNufe.Tables("MOVMAG")
        grRighe.DataSource = dcRighe

        dcIvaFE.DataSource = dsNufe.Tables("FEDATIIVA")
        grIvaFe.DataSource = dcIvaFE

        dcIva.DataSource = dsNufe.Tables("DATIIVA")
        grIva.DataSource = dcIva

        ' Sintesi dati fattura
        lbFtElettr.Text = oApp.Tr(Me, 132157800558476151, "Fattura elettronica |" & NTSCStr(oCleBoll.dtrNufeFt("tm_numerodoc")) & "| del |" & NTSCDate(oCleBoll.dtrNufeFt("tm_datadoc")).ToShortDateString & "|")

        ' The castelletto toggle is restored from the saved user setting, defaulting to "0". Its
        ' handler is then called explicitly to apply the setting.
        tlbVisCastelletto.Checked = CBool(oMenu.GetSettingBus("BSVEBOLL", "RECENT", ".", "VisualizzaCastelletto", "0", " ", "0"))
        tlbVisCastelletto_CheckedChanged(tlbVisCastelletto, Nothing)

        ' Moves to the first invoice row and runs its handler, so that the lot fields and the
        ' highlighting match that row.
        grvRigheFE.MoveFirst()
        grvRigheFE_NTSFocusedRowChanged(grvRigheFE, Nothing)

        grvRigheFE.Focus()
        grvRigheFE.LeftCoord = 0
        grvRigheFE.FocusedColumn = xx_fecodart

        VisualizzaColonneCorpoFE()

      ElseIf nStato = -1 Then
        pnTesta.Visible = False
        pnRighe.Visible = False

        tlbStrumenti.Enabled = False

      End If
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' A simplified invoice shows only the amount, tax and taxable columns. Otherwise those three are
  ''' hidden and the unit, quantity, six discounts, value discount, unit and total price, and price
  ''' type are shown.
  ''' </summary>
  Public Overridable Sub VisualizzaColonneCorpoFE()
    Try
      If oCleBoll.bNufeFt_IsSemplificata Then
        GctlSetVisible(xx_feimporto)
        GctlSetVisible(xx_feimposta)
        GctlSetVisible(xx_feimponib)

        xx_feunmis.Visible = False
        xx_fequant.Visible = False
        xx_fescont1.Visible = False
        xx_fescont2.Visible = False
        xx_fescont3.Visible = False
        xx_fescont4.Visible = False
        xx_fescont5.Visible = False
        xx_fescont6.Visible = False
        xx_fescontv.Visible = False
        xx_feprzun.Visible = False
        xx_feprztot.Visible = False
        xx_fetipopr.Visible = False
      Else
        xx_feimporto.Visible = False
        xx_feimposta.Visible = False
        xx_feimponib.Visible = False

        GctlSetVisible(xx_feunmis)
        GctlSetVisible(xx_fequant)
        GctlSetVisible(xx_fescont1)
        GctlSetVisible(xx_fescont2)
        GctlSetVisible(xx_fescont3)
        GctlSetVisible(xx_fescont4)
        GctlSetVisible(xx_fescont5)
        GctlSetVisible(xx_fescont6)
        GctlSetVisible(xx_fescontv)
        GctlSetVisible(xx_feprzun)
        GctlSetVisible(xx_feprztot)
        GctlSetVisible(xx_fetipopr)
      End If
    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try

  End Sub

  ''' <summary>
  ''' Highlights in yellow the rows linked to the focused row of whichever grid has focus. The
  ''' invoice grid is checked first.
  ''' </summary>
  Public Overridable Sub EvidenziaRighe()
    Dim drInt() As DataRow = Nothing
    Try
      If dsNufe Is Nothing OrElse dsNufe.Tables("FEMOVMAG") Is Nothing OrElse
        dsNufe.Tables("MOVMAG") Is Nothing Then Exit Sub

      ' Only yellow is cleared here, so an orange mark waiting for its link survives.
      For Each drMovFe As DataRow In dsNufe.Tables("FEMOVMAG").Select("backcolor_xx_feriga = " & Color.Yellow.ToArgb)
        drMovFe("backcolor_xx_feriga") = -1
      Next

      For Each drMov As DataRow In dsNufe.Tables("MOVMAG").Select("backcolor_mm_riga = " & Color.Yellow.ToArgb)
        drMov("backcolor_mm_riga") = -1
      Next

      dsNufe.AcceptChanges()

      If grvRigheFE.Focused AndAlso
         Not grvRigheFE.NTSGetCurrentDataRow Is Nothing AndAlso
         NTSCStr(grvRigheFE.NTSGetCurrentDataRow("xx_feidcoll")).Trim <> "" Then

        ' The focused row itself turns yellow only if it has no other colour.
        If NTSCInt(grvRigheFE.NTSGetCurrentDataRow("backcolor_xx_feriga")) = -1 Then
          grvRigheFE.NTSGetCurrentDataRow("backcolor_xx_feriga") = Color.Yellow.ToArgb
        End If
        ' The ids are separated by semicolons and empty pieces are skipped: "3;7;" selects the
        ' document rows with mm_riga 3 and 7.
        For Each sWord In NTSCStr(grvRigheFE.NTSGetCurrentDataRow("xx_feidcoll")).Split(";"c)
          If sWord.Trim = "" Then Continue For
          ' Only uncoloured rows (-1) turn yellow, so an orange-marked row keeps its mark.
          drInt = dsNufe.Tables("MOVMAG").Select("mm_riga = " & sWord & " and backcolor_mm_riga = -1")
          For nJlk As Integer = 0 To drInt.Length - 1
            drInt(nJlk)("backcolor_mm_riga") = Color.Yellow.ToArgb
          Next
        Next
      ElseIf Not grvRighe.GridControl Is Nothing AndAlso
         grvRighe.Focused AndAlso
         Not grvRighe.NTSGetCurrentDataRow Is Nothing AndAlso
         NTSCStr(grvRighe.NTSGetCurrentDataRow("xx_idcoll")).Trim <> "" Then

        If NTSCInt(grvRighe.NTSGetCurrentDataRow("backcolor_mm_riga")) = -1 Then
          grvRighe.NTSGetCurrentDataRow("backcolor_mm_riga") = Color.Yellow.ToArgb
        End If
        For Each sWord In NTSCStr(grvRighe.NTSGetCurrentDataRow("xx_idcoll")).Split(";"c)
          If sWord.Trim = "" Then Continue For
          ' The same rule applies the other way round: the ids in xx_idcoll select invoice rows by
          ' xx_feriga.
          drInt = dsNufe.Tables("FEMOVMAG").Select("xx_feriga = " & sWord & " and backcolor_xx_feriga = -1")
          For nJlk As Integer = 0 To drInt.Length - 1
            drInt(nJlk)("backcolor_xx_feriga") = Color.Yellow.ToArgb
          Next
        Next
      End If

      ' Accepts the colour changes so they do not remain as pending row edits.
      dsNufe.AcceptChanges()

    Catch excp As Exception
      GestErr(excp, Me, "")
    End Try
  End Sub

End Class
