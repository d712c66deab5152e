' Drives the search grid of documents and the rows grid of the document being edited.
' ApriDocRicerca gathers the keys of the chosen documents (the flagged rows, or the focused row
' when none is flagged) into dttOpens, writes the first key into the header editors and calls
' Apri. Enter, double-click, select/deselect-all and filter-reset handlers feed that search grid.
' On entering the rows grid, columns are locked or unlocked from the retail flag, bCa2InCG,
' currency and scorporo state. On leaving it, the rows are checked, order fulfilment is proposed
' and the current row is saved through oCleBoll.
Imports System.Data.SqlClient
Imports DevExpress
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraExport
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_Entita
Imports SytaVan.CLN_GRIGLIE
Partial Public Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

#Region " Variables dichiaration "

#End Region

#Region " Form Events "

#Region " Grid Documenti ricerca "
#End Region
#Region " Grid Documenti di ricerca "
#End Region

#End Region

  ''' <summary>
  ''' Returns False only when dsSedo is missing or SEDOC has no rows. It returns True otherwise,
  ''' even when there was nothing to open. An exception goes to GestErr and the function keeps its
  ''' default False.
  ''' </summary>
  Public Overridable Function ApriDocRicerca() As Boolean
    Dim NumRec As Integer = 0
    Dim strOrderby As String = ""
    Try
      If dsSedo Is Nothing Then
        ApriDocRicerca = False : Exit Function
      End If
      If dsSedo.Tables("SEDOC").Rows.Count = 0 Then
        ApriDocRicerca = False : Exit Function
      End If

      dttOpens = New DataTable
      dttOpens.Columns.Add("tm_tipork", GetType(String))
      dttOpens.Columns.Add("tm_anno", GetType(Integer))
      dttOpens.Columns.Add("tm_serie", GetType(String))
      dttOpens.Columns.Add("tm_numdoc", GetType(Integer))
      ' Commits pending edits in SEDOC, such as checkbox changes, before the flagged rows are read
      ' with Select.
      dsSedo.Tables("SEDOC").AcceptChanges()
      NumRec = dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length

      ' With no flagged rows, only the focused grid row is opened. If no row is focused, dttOpens
      ' stays empty and the function returns True without calling Apri.
      If NumRec = 0 Then
        If grvSedoc.NTSGetCurrentDataRow IsNot Nothing Then
          With grvSedoc.NTSGetCurrentDataRow
            dttOpens.Rows.Add(.Item("tm_tipork"), .Item("tm_anno"), .Item("tm_serie"), .Item("tm_numdoc"))
          End With
        End If
      Else
        ' nOrdineAperturaMultisel sets the order of dttOpens and so which flagged document is
        ' loaded first. 1 sorts by key descending, 2 by date descending, 3 by date ascending, and
        ' any other value by key ascending. Example: with 2, the most recently dated flagged
        ' document becomes row 0.
        If oCleBoll.nOrdineAperturaMultisel = 1 Then
          strOrderby = "tm_tipork DESC, tm_anno DESC, tm_serie DESC, tm_numdoc DESC"
        ElseIf oCleBoll.nOrdineAperturaMultisel = 2 Then
          strOrderby = "tm_datdoc DESC, tm_tipork DESC, tm_serie DESC, tm_numdoc DESC"
        ElseIf oCleBoll.nOrdineAperturaMultisel = 3 Then
          strOrderby = "tm_datdoc, tm_tipork, tm_serie, tm_numdoc"
        Else
          strOrderby = "tm_tipork, tm_anno, tm_serie, tm_numdoc"
        End If
        For Each R As DataRow In dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'", strOrderby)
          With R
            dttOpens.Rows.Add(.Item("tm_tipork"), .Item("tm_anno"), .Item("tm_serie"), .Item("tm_numdoc"))
          End With
        Next
      End If
      dttOpens.AcceptChanges()
      If dttOpens.Rows.Count = 0 Then
        ApriDocRicerca = True : Exit Function
      End If

      ' bNoResetDttOpens stays True while the header editors are written, and the Finally block
      ' puts it back to False whatever the outcome.
      bNoResetDttOpens = True
      ' With several documents, the whole list stays in dttOpens and only the first key goes into
      ' the editors. With one, the flag is dropped just before the number is set, and dttOpens is
      ' emptied afterwards.
      If dttOpens.Rows.Count > 1 Then
        cbTipoDoc.SelectedValue = NTSCStr(dttOpens.Rows(0).Item("tm_tipork"))
        edAnnoDoc.TextInt = NTSCInt(dttOpens.Rows(0).Item("tm_anno"))
        edSerieDoc.Text = NTSCStr(dttOpens.Rows(0).Item("tm_serie"))
        edNumDoc.TextInt = NTSCInt(dttOpens.Rows(0).Item("tm_numdoc"))
      Else
        cbTipoDoc.SelectedValue = NTSCStr(dttOpens.Rows(0).Item("tm_tipork"))
        edSerieDoc.Text = NTSCStr(dttOpens.Rows(0).Item("tm_serie"))
        bNoResetDttOpens = True
        edAnnoDoc.TextInt = NTSCInt(dttOpens.Rows(0).Item("tm_anno"))
        bNoResetDttOpens = False
        edNumDoc.TextInt = NTSCInt(dttOpens.Rows(0).Item("tm_numdoc"))
        dttOpens.Clear()
      End If
      ' Apri works from the key now held in cbTipoDoc, edAnnoDoc, edSerieDoc and edNumDoc.
      Apri()
      ApriDocRicerca = True : Exit Function
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      bNoResetDttOpens = False
    End Try
  End Function

#Region " Grid Documenti di ricerca "
  Public Overridable Sub grvSedoc_KeyDown(sender As Object, e As KeyEventArgs) Handles grvSedoc.KeyDown
    Try

      If e.KeyCode = Keys.Enter Then
        If grvSedoc.Focused Then
          If grvSedoc.RowCount > 0 Then
            ' On the selection-flag column, LeftCoord is stepped through 1 and 2 and then set back
            ' to 0, leaving the grid scrolled fully left before opening.
            If grvSedoc.FocusedColumn.Equals(xx_selzoom) Then
              grvSedoc.LeftCoord = 0
              grvSedoc.LeftCoord = 1
              grvSedoc.LeftCoord = 2
              grvSedoc.LeftCoord = 0
            End If
            ' Enter opens documents from any column, as long as the grid has rows.
            ApriDocRicerca()
          End If
        End If
      End If
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub
  Public Overridable Sub grSedoc_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grSedoc.MouseDoubleClick
    Try
      ApriDocRicerca()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub cmdSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
    Try
      SelezionaDeselezionaRighe(True)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub cmdDesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesAll.Click
    Try
      SelezionaDeselezionaRighe(False)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub cmdRipristinaFiltri_Click(sender As Object, e As EventArgs) Handles cmdRipristinaFiltri.Click
    Try

      ' Numeric filters go back to "0", text filters to empty, and the description labels are
      ' cleared.
      edConto.Text = "0"

      ' A zero lDataIniGGIndietro makes the start date 1 January of the year in edAnnoDoc;
      ' otherwise it is today minus that many days (30 gives a date 30 days ago). The end date
      ' works the same way: zero gives 31 December of that year, otherwise today plus
      ' lDataFinGGAvanti days.
      If oCleBoll.lDataIniGGIndietro = 0 Then
        edDataDa.TextData = New Date(edAnnoDoc.TextInt, 1, 1)
      Else
        edDataDa.TextData = Now.Date.AddDays(-oCleBoll.lDataIniGGIndietro)
      End If
      If oCleBoll.lDataFinGGAvanti = 0 Then
        edDataA.TextData = New Date(edAnnoDoc.TextInt, 12, 31)
      Else
        edDataA.TextData = Now.Date.AddDays(oCleBoll.lDataFinGGAvanti)
      End If

      edRiferim.Text = ""

      edTipobf.Text = "0"

      edArticolo.Text = ""

      edNumpar.Text = "0"

      edNumDocEsteso.Text = ""

      lbDesConto.Text = ""
      lbDesTipoBf.Text = ""
      lbDesArtico.Text = ""

      ' Reruns the search with the restored filters.
      RicercaDoc()


    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub
#End Region

  Public Overridable Sub SelezionaDeselezionaRighe(ByVal bSeleziona As Boolean)
    Dim ix As Integer
    Try
      ' Flags are written through the view's row handles 0 to RowCount-1, so only rows reachable
      ' in the grid view are changed.
      For ix = 0 To grvSedoc.RowCount - 1
        grvSedoc.GetDataRow(ix).Item("xx_selzoom") = IIf(bSeleziona, "S", "N").ToString
      Next
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

#Region " Grid Righe "
  Public Overridable Sub grRighe_Enter(sender As Object, e As EventArgs) Handles grRighe.Enter
    Try
      ' Rows(0) of dttETC and dttET must exist here. Retail documents or bCa2InCG lock the
      ' article, quantity, price, discount and VAT columns. bCa2InCG also locks the dates and the
      ' analytic, job and division codes.
      If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Or bCa2InCG Then
        ec_codart.Enabled = False
        ec_fase.Enabled = False
        ec_unmis.Enabled = False
        ec_colli.Enabled = False
        ec_quant.Enabled = False
        ec_prezzo.Enabled = False
        ec_preziva.Enabled = False
        ec_prezvalc.Enabled = False
        ec_scont1.Enabled = False
        ec_scont2.Enabled = False
        ec_scont3.Enabled = False
        ec_scont4.Enabled = False
        ec_scont5.Enabled = False
        ec_scont6.Enabled = False
        ec_codiva.Enabled = False
        ec_stasino.Enabled = False
        If bCa2InCG Then
          ec_datini.Enabled = False
          ec_datfin.Enabled = False
          ec_codcena.Enabled = False
          ec_codcfam.Enabled = False
          ec_commeca.Enabled = False
          ec_subcommeca.Enabled = False
          ec_commeca2.Enabled = False
          ec_subcommeca2.Enabled = False
          ec_coddivi.Enabled = False
        End If
      Else
        GctlSetEnable(ec_codart)
        GctlSetEnable(ec_fase)

        ' For transfer documents (et_tipork "T") with bCarProdInAvlavp set and
        ' bSbloccaQtaTempiCarProd off, unit, packages and quantity stay as they were.
        If oCleBoll.bCarProdInAvlavp And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bSbloccaQtaTempiCarProd Then
          'qta e tempo non modificabili in caso di riga da trasferimento inserita da carico produzione avanzamento
        Else
          GctlSetEnable(ec_unmis)
          GctlSetEnable(ec_colli)
          GctlSetEnable(ec_quant)
        End If

        ' The price is editable only with no currency and no scorporo, the VAT-inclusive price
        ' only with scorporo, and the currency price only with a currency, so at most one price
        ' column is unlocked here.
        If NTSCInt(edEt_valuta.Text) = 0 And Not ckEt_scorpo.Checked Then GctlSetEnable(ec_prezzo)
        'prezziva che si abilita solo con prezzo scorporato
        If ckEt_scorpo.Checked Then GctlSetEnable(ec_preziva)

        If NTSCInt(edEt_valuta.Text) <> 0 Then GctlSetEnable(ec_prezvalc)

        GctlSetEnable(ec_scont1)
        GctlSetEnable(ec_scont2)
        GctlSetEnable(ec_scont3)
        GctlSetEnable(ec_scont4)
        GctlSetEnable(ec_scont5)
        GctlSetEnable(ec_scont6)
        GctlSetEnable(ec_codiva)
        GctlSetEnable(ec_stasino)
        If Not bCa2InCG Then
          GctlSetEnable(ec_datini)
          GctlSetEnable(ec_datfin)
          GctlSetEnable(ec_codcena)
          GctlSetEnable(ec_codcfam)
          GctlSetEnable(ec_commeca)
          GctlSetEnable(ec_subcommeca)
          GctlSetEnable(ec_coddivi)
        End If
      End If

      ' Row value and gross value are locked for transfers, scorporo or currency documents.
      ' Otherwise non-retail documents without bCa2InCG pass them to GctlSetVisEnab with False.
      If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Or
            ckEt_scorpo.Checked Or NTSCInt(edEt_valuta.Text) <> 0 Then
        ec_valore.Enabled = False
        xxo_vallordo.Enabled = False
      Else
        If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) <> "S" And Not bCa2InCG Then
          GctlSetVisEnab(ec_valore, False)
          GctlSetVisEnab(xxo_vallordo, False)
        End If
      End If

      ' When the barcode field is visible and enabled on a Windows system and holds ".", focus
      ' moves to it and it is cleared.
      If IsBis() AndAlso oApp.SO_TYPE.StartsWith("WIN") AndAlso edBarcodeIn.Visible AndAlso edBarcodeIn.Enabled Then
        If grvRighe.FocusedColumn IsNot Nothing AndAlso edBarcodeIn.Text = "." Then
          edBarcodeIn.Focus()
          edBarcodeIn.Text = ""

        End If
      End If
      GrvRighe_RowColChange()

      ' The starting column is the serial column when it is visible, or the column saved in
      ' strLastColEdited if one was recorded. Otherwise it is the article column.
      If ec_matric.Visible Then
        If strLastColEdited <> "" Then
          grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
        Else
          grvRighe.FocusedColumn = ec_matric
        End If
      Else
        grvRighe.FocusedColumn = ec_codart
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub grRighe_Leave(sender As Object, e As EventArgs) Handles grRighe.Leave
    Try
      Cursor = Cursors.WaitCursor
      ' If GctlControllaOutNotEqual fails, the flag is raised and focus goes back to the grid, so
      ' nothing is saved.
      bNoLeaveGrRigheOutNotEqual = False
      If Not GctlControllaOutNotEqual("grvRighe") Then
        bNoLeaveGrRigheOutNotEqual = True
        grRighe.Focus()
        Exit Sub
      End If

      ProponiEvasioneOrdini()

      ' Saves the row at dcBollRighe.Position. On failure, CORPO is not accepted and the currency
      ' fields are not refreshed.
      If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then Exit Sub
      dsBoll.Tables("CORPO").AcceptChanges()
      SettaCampiValuta()
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub grRighe_EditorKeyPress(sender As Object, e As KeyPressEventArgs) Handles grRighe.EditorKeyPress
    Try
      ' Records whether typing on a row with no data row yet began in the article or the serial
      ' column, so grRighe_Enter can return to it.
      If grvRighe.NTSGetCurrentDataRow Is Nothing AndAlso
            (grvRighe.FocusedColumn.Name = "ec_codart" Or
            grvRighe.FocusedColumn.Name = "ec_matric") Then
        strLastColEdited = grvRighe.FocusedColumn.Name
      End If
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub grRighe_EditorKeyDown(sender As Object, e As KeyEventArgs) Handles grRighe.EditorKeyDown
    Try
      Select Case grvRighe.FocusedColumn.Name
        Case "ec_codart"
          ' Each key pressed in the article column is appended to strEAN128Barcode, followed by
          ' ChrW(167) as a separator.
          oCleBoll.strEAN128Barcode &= e.KeyCode.ToString & ChrW(167)
        Case "ec_valore"
          ' In currency documents, or scorporo documents with a current row, the keystroke is
          ' cancelled. The editing value is rebuilt by CalcolaValoreRiga from ec_prezzo, using
          ' ec_quant or ec_colli when ec_umprz is "S".
          If edEt_valuta.TextInt > 0 OrElse
                    (ckEt_scorpo.Checked AndAlso grvRighe.NTSGetCurrentDataRow IsNot Nothing) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131799317876084737, "Non è possibile modificare il valore di riga nei documenti in valuta o con scorporo."))
            e.Handled = True
            Dim Prezzo As Decimal
            Prezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
            If grvRighe.NTSGetCurrentDataRow.Item("ec_umprz").ToString = "S" Then
              Prezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_colli"))
            End If
            grvRighe.EditingValue = oCleBoll.CalcolaValoreRiga(grvRighe.NTSGetCurrentDataRow, NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo")), Prezzo, "N")
          End If
      End Select

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub
#End Region

End Class
