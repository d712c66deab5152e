' Handles events on an order form's line grid and a few related editors. Editing a line's total
' value derives its unit price back through the line, fixed-amount and header discounts, then has
' oCleGsor recompute the row. Leaving a row saves it through oCleGsor.RecordSalva before the grid
' commits it. Moving focus refreshes the side totals, which cells can be edited and the
' unit-of-measure list through GrvRighe_RowColChange and AbilitaCellaCodart. AbilitaCellaCodart
' uses the form flag bInAbilitaCellaEnter so that it does not run again while it is opening an
' editor.
Imports SytaVan.CLN__STD
Imports SytaVan.CLI__STD
Imports SytaVan.CLA__STD
Imports System.Math
Imports SytaVan.CLN_DECIMALS
Imports SytaVan.CLDECIMAL
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.NTSGrid
Imports SytaVan.System.Enum
Imports System.Data.SqlClient
Imports System.Linq
Imports SytaVan.CLN_SQL
Partial Public Class FRMORGSOR
  Inherits FRM__CHIL

#Region " Gestione griglia righe orig "

  Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged

    Dim strColName As String = ""
    Dim strError As String = ""
    Dim decCalcPrezzo As Decimal = 0
    Dim decCalcSconto As Decimal = 0

    Try

      strColName = grvRighe.FocusedColumn.Name

      ' Column names are upper-cased before matching, so the Case labels must stay in upper case.
      Select Case strColName.ToUpper
        Case "EC_CODART"
          ' An article change and a discount, price or VAT change get the same handling:
          ' CalcolaSceffAppl runs for the focused line number.
          CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))
        Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6", _
              "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", "EC_STASINO", "EC_CODIVA"
          CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))
        Case "EC_VALOREMM"

          Dim drCurr As DataRow

          drCurr = grvRighe.NTSGetCurrentDataRow

          ' With a fixed discount and scorporo set to "S" on the header, the discount goes through
          ' oCleGsor.Scorporo with decCalcSconto as its result argument. Otherwise the discount is
          ' used as it stands.
          If NTSCDec(drCurr("ec_scontv")) <> 0 And NTSCStr(oCleGsor.dttET.Rows(0).Item("et_scorpo")) = "S" Then
            oCleGsor.Scorporo(NTSCDec(drCurr("ec_scontv")), NTSCInt(drCurr("ec_codiva")), decCalcSconto, 0, -1)
          Else
            decCalcSconto = NTSCDec(drCurr("ec_scontv"))
          End If

          If drCurr("ec_umprz").ToString <> "S" Then

            ' A zero quantity gives a price of 0 rather than dividing by zero.
            If NTSCDec(drCurr("ec_quant")) = 0 Then
              decCalcPrezzo = 0
            Else
              ' Value per unit is scaled by ec_perqta and then divided by each (100 -
              ' discount)/100 factor to undo the six line discounts and ec_scontp. The fixed
              ' discount is then subtracted, the header et_scont1, et_scont2 and et_scopag are
              ' undone, and the result is rounded to the decimals from TrovaNdecSuPrzUn(0).
              ' Example: value 90, quantity 10, perqta 1, scont1 10, every other discount 0: 90/10
              ' = 9, 9/0.9 = 10.
              decCalcPrezzo = ArrDbl((NTSCDec(drCurr("ec_valoremm")) / NTSCDec(drCurr("ec_quant")) * NTSCDec(drCurr("ec_perqta")) / ((100 - NTSCDec(drCurr("ec_scont1"))) / 100) _
                             / ((100 - NTSCDec(drCurr("ec_scont2"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont3"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont4"))) / 100) _
                             / ((100 - NTSCDec(drCurr("ec_scont5"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont6"))) / 100) / ((100 - NTSCDec(drCurr("ec_scontp"))) / 100) - decCalcSconto) _
                             / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scopag"))) / 100), _
                             oMenu.TrovaNdecSuPrzUn(0))
            End If

          Else ' allora il prezzo è per collo

            ' When the price unit is "S" the price is per package, so the value is divided by
            ' ec_colli instead of ec_quant, and zero packages give a price of 0.
            If NTSCDec(drCurr("ec_colli")) = 0 Then
              decCalcPrezzo = 0
            Else
              decCalcPrezzo = ArrDbl((NTSCDec(drCurr("ec_valoremm")) / NTSCDec(drCurr("ec_colli")) * NTSCDec(drCurr("ec_perqta")) / ((100 - NTSCDec(drCurr("ec_scont1"))) / 100) _
                             / ((100 - NTSCDec(drCurr("ec_scont2"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont3"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont4"))) / 100) _
                             / ((100 - NTSCDec(drCurr("ec_scont5"))) / 100) / ((100 - NTSCDec(drCurr("ec_scont6"))) / 100) / ((100 - NTSCDec(drCurr("ec_scontp"))) / 100) - decCalcSconto) _
                             / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scont1"))) / 100) / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scont2"))) / 100) / ((100 - NTSCDec(oCleGsor.dttET.Rows(0).Item("et_scopag"))) / 100), _
                             oMenu.TrovaNdecSuPrzUn(0))
            End If

          End If

          ' The price field is written only when the derived price differs from the stored one.
          If NTSCDec(drCurr("ec_prezzo")) <> decCalcPrezzo Then
            drCurr("ec_prezzo") = decCalcPrezzo
          End If

          ' Row values are recomputed from the row that now holds the derived price.
          oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

          drCurr = Nothing


      End Select

    Catch ex As Exception
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate

    Dim strErr As String

    Try

      ' No save while the toolbar is hidden, while a row is being deleted, or while oCleGsor is
      ' duplicating a document.
      If Not tsGsor.Visible Then Exit Sub
      If bInDeleteRow Then Exit Sub
      If oCleGsor.bInDuplicadoc Then Exit Sub

      Me.Cursor = Cursors.WaitCursor

      ' If the save at the binding position fails, e.Allow = False keeps the grid from committing
      ' the row.
      If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
        e.Allow = False
      End If

    Catch ex As Exception
      strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Runs on every path, including the early exits above, so the cursor is never left as the
      ' wait cursor.
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged

    Dim strError As String = ""

    Try

      If dsGsor.Tables("CORPO") Is Nothing Then Exit Sub
      If dsGsor.Tables("CORPO").Rows.Count = 0 Then Exit Sub
      If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

      ' An empty line number together with no data row is treated as a new line. The grid scrolls
      ' fully left and focus goes to the last edited column or ec_matric when that column is
      ' visible, otherwise to ec_codart.
      If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And grvRighe.NTSGetCurrentDataRow Is Nothing Then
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

      GestisciGrigliaTCO()

      ' With no article code, the seven side fields are reset to "0" and availability is not read.
      If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then
        edPreList.Text = "0"
        edUltCost.Text = "0"
        edSconto.Text = "0"
        edDispon.Text = "0"
        edDispNetta.Text = "0"
        edImpegnato.Text = "0"
        edOrdinato.Text = "0"
      Else

        ' A nonzero xxo_codtagl or a retail header ("S") disables the quantity cell. Otherwise
        ' GctlSetVisEnab decides.
        If NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
          ec_quant.Enabled = False
        Else
          If NTSCStr(oCleGsor.dttET.Rows(0).Item("et_retail")) = "S" Then
            ec_quant.Enabled = False
          Else
            GctlSetVisEnab(ec_quant, False)
          End If
        End If

        LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
        CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))

        GrvRighe_RowColChange()
      End If

      ' Runs whether or not the row has an article code.
      AbilitaCellaCodart()

    Catch ex As Exception
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub grvRighe_NTSFocusedColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged
    Dim strErr As String

    Try

      GrvRighe_RowColChange()

      ' In TCO mode, entering the quantity cell of a newly added row with a nonzero xxo_codtagl
      ' opens the TCO detail as if its toolbar item had been clicked.
      If oCleGsor.bModTCO Then
        If grvRighe.FocusedColumn.Name = "ec_quant" Then
          If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
            If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
              If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")) <> 0 Then
                tlbDettaglioTCO_ItemClick(tlbDettaglioTCO, Nothing)
              End If
            End If
          End If
        End If
      End If

      AbilitaCellaCodart()

    Catch ex As Exception
      strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Only acts when article codes come from barcodes and the header account is nonzero. Focusing an
  ''' empty ec_codart or ec_matric cell on an enabled column and grid opens its editor and sends a
  ''' Down key to it. It returns True on every path except an exception, which leaves the default
  ''' False.
  ''' </summary>
  Public Overridable Function AbilitaCellaCodart() As Boolean
    Dim bFlagImpostato As Boolean = False

    Try

      If oCleGsor Is Nothing Then Return True

      ' Guards against re-entry while the editor is being opened. Finally clears the flag only in
      ' the call that set it.
      If bInAbilitaCellaEnter Then
        Return True
      End If

      ' Without a header account number nothing is done.
      If NTSCInt(edEt_conto.Text) = 0 Then Return True

      If oCleGsor.bCodartDaBarcode Then

        If Not grvRighe.FocusedColumn Is Nothing AndAlso grvRighe.FocusedColumn.Name = "ec_codart" AndAlso _
           ec_codart.Enabled AndAlso grvRighe.Enabled Then

          If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart")) = "" Then
            bInAbilitaCellaEnter = True
            bFlagImpostato = True
            grvRighe.ShowEditorByMouse()

            If Not grvRighe.ActiveEditor Is Nothing Then
              NTSSendKeys.Send(0, "{Down}")
            End If

          End If

        End If


        If Not grvRighe.FocusedColumn Is Nothing AndAlso grvRighe.FocusedColumn.Name = "ec_matric" AndAlso _
     ec_matric.Enabled AndAlso grvRighe.Enabled Then

          If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_matric")) = "" Then
            bInAbilitaCellaEnter = True
            bFlagImpostato = True
            grvRighe.ShowEditorByMouse()

            If Not grvRighe.ActiveEditor Is Nothing Then
              NTSSendKeys.Send(0, "{Down}")
            End If


          End If

        End If

      End If

      Return True

    Catch ex As Exception
      Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If bFlagImpostato Then bInAbilitaCellaEnter = False
    End Try

  End Function

  ''' <summary>
  ''' Binds dttUm to the unit-of-measure combo, disables that column when there is no current row,
  ''' and lets AbilitaDisabilitaRigaNum adjust the row. Returns True, or False after a logged
  ''' exception; it returns early when oCleGsor or dttUm is missing.
  ''' </summary>
  Public Overridable Function GrvRighe_RowColChange() As Boolean

    Try

      If oCleGsor Is Nothing Then Return True
      If dttUm Is Nothing Then Return True

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        If ec_unmis.ColumnEdit IsNot Nothing Then
          CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
        End If

        ec_unmis.Enabled = False
      Else
        GctlSetVisEnab(ec_unmis, False)
      End If

      AbilitaDisabilitaRigaNum()

      If Not ec_unmis.ColumnEdit Is Nothing Then
        CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
        ' Only when the unit cell is focused on a row whose article code is not blank is the
        ' drop-down list hidden and the accepted values set to the article's units from
        ' GetArticoUnMis.
        If grvRighe.FocusedColumn.Name = "ec_unmis" And _
         NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "" And _
         NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim <> "" Then

          grvRighe.liListCmb.Visible = False

          ec_unmis.NTSComboValueOk = oCleGsor.GetArticoUnMis(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))

        End If
      End If

      Return True

    Catch ex As Exception
      Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function


#End Region

#Region " Gestione input riga info aggiuntive "

  ''' <summary>
  ''' Opens the lot zoom for the current line's article, or shows a message if no line or no article
  ''' code is set.
  ''' </summary>
  Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest

    Dim clArti As New CLE__CZOO
    Dim blnReadOnly As Boolean = True
    Dim cMask As New Control
    Dim CP As New CLE__CLDP

    Try

      ValidaLastControl()

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129048478401282387, "Posizionarsi prima su una riga con codice articolo impostato"))
        Exit Sub
      End If

      If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128776135447176000, "Indicare prima il codice articolo"))
        Exit Sub
      End If

      ' "OPEN" opens the zoom editable for the current lot. Any other event opens it read-only for
      ' a new lot with nine zeros. The parameter is the action, the code right-padded to
      ' CodartMaxLen and the lot left-padded with zeros to 9 digits, each followed by ";". For
      ' example, lot 42 becomes "000000042".
      If e.TipoEvento = "OPEN" Then
        blnReadOnly = False
        CP.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")).PadRight(CodartMaxLen) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_lotto")).PadLeft(9, "0"c) & ";"
      Else
        CP.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")).PadRight(CodartMaxLen) & ";" & "000000000;"
      End If

      ' The zoom receives the line's current xxo_lottox through this control's text.
      cMask.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("xxo_lottox"))

      NTSZOOM.OpenChildGest(cMask, "ZOOMANALOTTI", DittaCorrente, blnReadOnly, CP)

      e.ZoomHandled = True

      ' Focus goes back to the grid after the zoom closes.
      grRighe.Focus()

    Catch ex As Exception
      Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region

#Region " Gestione Eventi riga di box "

  Public Overridable Sub grRighe_EditorKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grRighe.EditorKeyDown
    Dim strError As String

    Try
      If grvRighe.FocusedColumn.Name = "ec_codart" Then
        ' Each key pressed in the article-code editor is appended to strEAN128Barcode as its key
        ' name plus "§". For example, the digit 1 adds "D1§". Nothing here clears the buffer.
        oCleGsor.strEAN128Barcode &= e.KeyCode.ToString & "§"
      End If
    Catch ex As Exception
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region


  Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress

    ' Any key except Enter clears oCleGsor.bCalcolaColli. Pressing Enter leaves the flag as it is,
    ' and this handler never sets it back to True.
    If e.KeyChar <> ControlChars.Cr Then
      oCleGsor.bCalcolaColli = False
    End If


  End Sub


End Class
