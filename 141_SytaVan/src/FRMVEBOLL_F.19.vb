' Event handlers for the grid of document rows (grvRighe) on this form. A cell edit recalculates
' the row. Before a row update, the row is saved and the update is refused if the save fails. A
' change of focused row or column refreshes the side fields and decides which cells can be edited.
' When rows are filled by barcode, the handlers open the ec_codart editor on an empty row and send
' a Down key after ec_matric. They share oCleBoll, dttUm, strLastColEdited and
' bInAbilitaCellaEnter. AbilitaCellaCodart runs last in both focus handlers.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_F
  Inherits FRM__CHIL

  ''' <summary>
  ''' The case is chosen from the focused column's name, upper-cased. Editing ec_valore or
  ''' xxo_vallordo works backwards to ec_prezzo. Editing the article, a discount, ec_prezzo,
  ''' ec_prezvalc, ec_preziva, ec_stasino or ec_codiva only reruns CalcolaSceffAppl for the focused
  ''' ec_riga.
  ''' </summary>
  Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged
    Dim sMsg As String = ""
    Dim sColName As String = ""
    Dim lPrz As Decimal = 0
    Dim lScont As Decimal = 0
    Dim drw As DataRow
    Dim drwET As DataRow
    Try

      sColName = grvRighe.FocusedColumn.Name

      Select Case sColName.ToUpper
        Case "EC_CODART"
          CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))
        Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6",
             "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", "EC_STASINO", "EC_CODIVA"
          CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))
        Case "EC_VALORE"
          drw = grvRighe.NTSGetCurrentDataRow
          ' The header flag et_scorpo = "S" and a nonzero ec_scontv send the amount through
          ' oCleBoll.Scorporo, with lScont passed in. Otherwise lScont is ec_scontv unchanged.
          If NTSCDec(drw("ec_scontv")) <> 0 And
             NTSCStr(oCleBoll.dttET.Rows(0)("et_scorpo")) = "S" Then
            oCleBoll.Scorporo(NTSCDec(drw("ec_scontv")), NTSCInt(drw("ec_codiva")), lScont, 0, -1)
          Else
            lScont = NTSCDec(drw("ec_scontv"))
          End If
          ' When ec_umprz is "S", ec_colli is the divisor. Otherwise ec_quant is. A zero divisor
          ' gives ec_prezzo 0.
          If drw("ec_umprz").ToString <> "S" Then
            If NTSCDec(drw("ec_quant")) = 0 Then
              lPrz = 0
            Else
              ' The result is (ec_valore / ec_quant * ec_perqta, divided by each row discount
              ' factor (100 - s) / 100, minus lScont), then divided by the header factors for
              ' et_scont1, et_scont2 and et_scopag. It is rounded to the decimals from
              ' TrovaNdecSuPrzUn(0). Example: valore 90, quant 10, perqta 1, scont1 10 and all
              ' else 0 gives 9 / 0.9 = 10. A discount of 100 makes a factor zero, and the throw
              ' goes to the Catch.
              lPrz = ArrDbl((NTSCDec(drw("ec_valore")) /
                              NTSCDec(drw("ec_quant")) *
                              NTSCDec(drw("ec_perqta")) /
                              ((100 - NTSCDec(drw("ec_scont1"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont2"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont3"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont4"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont5"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont6"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scontp"))) / 100) -
                              lScont) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scont1"))) / 100) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scont2"))) / 100) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scopag"))) / 100), oMenu.TrovaNdecSuPrzUn(0))
            End If
          Else
            If NTSCDec(drw("ec_colli")) = 0 Then
              lPrz = 0
            Else
              ' Same formula as above, but ec_colli is the divisor.
              lPrz = ArrDbl((NTSCDec(drw("ec_valore")) /
                              NTSCDec(drw("ec_colli")) *
                              NTSCDec(drw("ec_perqta")) /
                              ((100 - NTSCDec(drw("ec_scont1"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont2"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont3"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont4"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont5"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scont6"))) / 100) /
                              ((100 - NTSCDec(drw("ec_scontp"))) / 100) -
                              lScont) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scont1"))) / 100) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scont2"))) / 100) /
                              ((100 - NTSCDec(oCleBoll.dttET.Rows(0)("et_scopag"))) / 100), oMenu.TrovaNdecSuPrzUn(0))
            End If
          End If
          ' ec_prezzo is written only when the computed value differs from the stored one.
          If NTSCDec(drw("ec_prezzo")) <> lPrz Then
            drw("ec_prezzo") = lPrz
          End If
          ' SettaValoriRiga runs after ec_prezzo has been written, so it sees the new value.
          oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
          drw = Nothing
        ' No discounts apply here. Example: xxo_vallordo 50, ec_quant 5, ec_perqta 1 gives
        ' ec_prezzo 10 before rounding.
        Case "XXO_VALLORDO"
          drwET = grvRighe.NTSGetCurrentDataRow
          If drwET("ec_umprz").ToString <> "S" Then
            If NTSCDec(drwET("ec_quant")) = 0 Then
              lPrz = 0
            Else
              lPrz = ArrDbl(NTSCDec(drwET("xxo_vallordo")) /
                          NTSCDec(drwET("ec_quant")) *
                          NTSCDec(drwET("ec_perqta")), oMenu.TrovaNdecSuPrzUn(0))
            End If
          Else
            If NTSCDec(drwET("ec_colli")) = 0 Then
              lPrz = 0
            Else
              lPrz = ArrDbl(NTSCDec(drwET("xxo_vallordo")) /
                          NTSCDec(drwET("ec_colli")) *
                          NTSCDec(drwET("ec_perqta")), oMenu.TrovaNdecSuPrzUn(0))
            End If
          End If
          If NTSCDec(drwET("ec_prezzo")) <> lPrz Then
            drwET("ec_prezzo") = lPrz
          End If
          oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
          drwET = Nothing
      End Select

    Catch Ex As Exception
      ' Errors are passed to GestError and are not rethrown, so the grid edit still goes ahead.
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try


  End Sub

  ''' <summary>
  ''' Nothing is saved while tsBoll is hidden or a delete is running. ProponiEvasioneOrdini runs
  ''' before the save.
  ''' </summary>
  Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
    Dim sMsg As String
    Try
      If tsBoll.Visible = False Then Exit Sub
      If bInDeleteRow = True Then Exit Sub

      ProponiEvasioneOrdini()

      Me.Cursor = Cursors.WaitCursor

      ' If RecordSalva returns False, e.Allow is set to False, which stops the grid from
      ' committing the row.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
        e.Allow = False
      End If

    Catch Ex As Exception
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Finally also runs after the early Exit Sub lines, so the cursor is always put back to
      ' Default.
      Me.Cursor = Cursors.Default
    End Try



  End Sub

  Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
    Dim sMsg As String
    Dim sSQL As String = ""
    Try

      ' Returns when the CORPO table is missing or empty.
      If dsBoll.Tables("CORPO") Is Nothing OrElse dsBoll.Tables("CORPO").Rows.Count = 0 Then Exit Sub

      If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

      ' An empty ec_riga with no data row means a new row. The view scrolls fully left. Focus goes
      ' to the last edited column if one is recorded; otherwise it goes to ec_matric when that
      ' column is visible, or to ec_codart.
      If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And
         grvRighe.NTSGetCurrentDataRow Is Nothing Then
        grvRighe.LeftCoord = 0
        If ec_matric.Visible Then
          If strLastColEdited <> "" Then
            grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
          Else
            grvRighe.FocusedColumn = ec_matric
          End If
        Else
          grvRighe.FocusedColumn = ec_codart
        End If
      End If

      ' A row with no article resets the seven side fields to "0" and skips the availability and
      ' discount refresh.
      If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then
        edPreList.Text = "0"
        edUltCost.Text = "0"
        edSconto.Text = "0"
        edDispon.Text = "0"
        edDispNetta.Text = "0"
        edImpegnato.Text = "0"
        edOrdinato.Text = "0"
      Else
        ' ec_quant is locked when xxo_codtagl is nonzero. It is also locked for an existing "T"
        ' document under bCarProdInAvlavp when the party is not bTerzista. It is also locked when
        ' tm_retail is "S" or bCa2InCG is set. Otherwise GctlSetVisEnab decides.
        If NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
          ec_quant.Enabled = False
        ElseIf Not oCleBoll.bNew And oCleBoll.bCarProdInAvlavp And
               oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
          ec_quant.Enabled = False
        ElseIf NTSCStr(oCleBoll.dttETC.Rows(0)("tm_retail")) = "S" Or bCa2InCG Then
          ec_quant.Enabled = False
        Else
          GctlSetVisEnab(ec_quant, False)
        End If

        LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString,
                                   NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString),
                                   NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString),
                                   NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString),
                                   "?")

        CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))

        GrvRighe_RowColChange()


      End If

      ' Runs for every focused row, including those with no article.
      AbilitaCellaCodart()


    Catch Ex As Exception
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try



  End Sub

  Public Overridable Sub grvRighe_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged
    Dim sMsg As String
    Try

      ' RowColChange runs before the edNumDoc check, so it runs even when the document number is
      ' 0.
      GrvRighe_RowColChange()

      If NTSCInt(edNumDoc.Text) = 0 Then Exit Sub

      ' In barcode confirm mode, leaving ec_matric for the column just to its right on a modified
      ' row with a filled ec_matric sends Down and refocuses ec_matric. This moves the next scan
      ' to the next row.
      If Not e Is Nothing AndAlso Not e.PrevFocusedColumn Is Nothing AndAlso oCleBoll.bConfermaRigaBarcode Then
        If e.PrevFocusedColumn.Name = "ec_matric" And oCleBoll.bConfermaRigaBarcode And
           e.PrevFocusedColumn.AbsoluteIndex = e.FocusedColumn.AbsoluteIndex - 1 Then
          If Not grvRighe.NTSGetCurrentDataRow Is Nothing AndAlso
             (grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_matric").ToString.Trim <> "" And
             grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged) Then
            NTSSendKeys.SendWait(0, "{Down}")
            grvRighe.FocusedColumn = ec_matric
          End If
        End If
      End If

      AbilitaCellaCodart()


    Catch Ex As Exception
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Returns True on every normal path. After an exception it returns the default, False.
  ''' </summary>
  Public Overridable Function AbilitaCellaCodart() As Boolean
    Dim sMsg As String
    Dim bImpostato As Boolean = False
    Try

      If oCleBoll Is Nothing Then Return True

      ' Reentrancy guard: opening the editor and sending keys can raise the focus events that call
      ' back here. Finally clears it only in the call that set it.
      If bInAbilitaCellaEnter Then Return True

      ' The editor is opened only when bCodartDaBarcode is set and the focused column is an
      ' enabled, empty ec_codart in an enabled grid. The Down key is sent only if an editor
      ' actually opened.
      If oCleBoll.bCodartDaBarcode Then
        If Not grvRighe.FocusedColumn Is Nothing AndAlso
           grvRighe.FocusedColumn.Name = "ec_codart" AndAlso
           ec_codart.Enabled AndAlso grvRighe.Enabled Then
          If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart")) = "" Then
            bInAbilitaCellaEnter = True
            bImpostato = True
            grvRighe.ShowEditorByMouse()
            If Not grvRighe.ActiveEditor Is Nothing Then
              NTSSendKeys.SendWait(0, "{Down}")
            End If
          End If
        End If
      End If

      Return True

    Catch Ex As Exception
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If bImpostato Then bInAbilitaCellaEnter = False
    End Try
  End Function

  ''' <summary>
  ''' Sets the ec_unmis combo source and decides whether ec_unmis, ec_salcon and ec_npsalcon can be
  ''' edited for the focused row. It returns True early when oCleBoll or dttUm is Nothing.
  ''' </summary>
  Public Overridable Function GrvRighe_RowColChange() As Boolean
    Dim sMsg As String
    Try

      If oCleBoll Is Nothing Then Return True

      If dttUm Is Nothing Then Return True


      ' With no data row, ec_unmis gets dttUm as its source and is disabled. Rows that exist are
      ' checked again below.
      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        If Not ec_unmis.ColumnEdit Is Nothing Then
          CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
        End If
        ec_unmis.Enabled = False
      Else
        GctlSetVisEnab(ec_unmis, False)
      End If

      ' AbilitaDisabilitaRigaNum runs between the two ec_unmis checks.
      AbilitaDisabilitaRigaNum()

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        ec_salcon.Enabled = False
        ec_npsalcon.Enabled = False
      Else
        ' A row with a positive ec_ornum or ec_npnum keeps ec_unmis disabled. This overrides the
        ' GctlSetVisEnab call above.
        If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")) > 0 Or
           NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")) > 0 Then
          If Not ec_unmis.ColumnEdit Is Nothing Then
            CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
          End If
          ec_unmis.Enabled = False
        Else
          GctlSetVisEnab(ec_unmis, False)
        End If
        ' ec_salcon can only be enabled when ec_ornum is nonzero, and ec_npsalcon only when
        ' ec_npnum is nonzero.
        If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")) = 0 Then
          ec_salcon.Enabled = False
        Else
          GctlSetVisEnab(ec_salcon, False)
        End If
        If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")) = 0 Then
          ec_npsalcon.Enabled = False
        Else
          GctlSetVisEnab(ec_npsalcon, False)
        End If
      End If
      If Not ec_unmis.ColumnEdit Is Nothing Then
        ' The combo source is assigned again on every call, whatever the row state.
        CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
        If grvRighe.FocusedColumn.Name = "ec_unmis" And
           grvRighe.GetFocusedRowCellValue(ec_codart).ToString <> "" And
           NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim <> "" Then
          'se è stata digitata la cella e ho inserito un articolo allora popolo la riga
          grvRighe.liListCmb.Visible = False
          ' NTSComboValueOk takes what GetArticoUnMis returns for the focused article code.
          ec_unmis.NTSComboValueOk =
            oCleBoll.GetArticoUnMis(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))
        End If
      End If


      Return True

    Catch Ex As Exception
      ' A failure is logged and the function returns False.
      sMsg = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function


End Class
