' Handles the toolbar commands that work on the document row grid grvRighe, whose rows live in the
' CORPO table of dsBoll: picking accessory or successor articles, choosing lots and locations,
' importing advance documents, editing row notes and choosing a layout. Most handlers follow the
' same path. They check the form state, fill a CLE__CLDP parameter object from the focused row and
' header fields, and open a zoom through NTSZOOM.ZoomStrIn. They then write the returned values
' into the current data row, or hand a returned DataTable to oCleBoll to split or import rows. The
' oCleBoll entity, dsBoll, grvRighe and the dcBollRighe position are shared by all of them, and
' every handler sends exceptions to GestErr.
Imports System.Math
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Partial Public Class FRMVEBOLL

  Inherits SytaVan.FRM__CHIL

  ' Dataset principale

  ' Bindingsource delle righe

#Region "EVENTI MENU ESTERNO"
  ''' <summary>
  ''' Runs only while the grid control itself has focus and otherwise shows a message; the selection
  ''' work is left entirely to SelezionaArtAccessori.
  ''' </summary>
  Public Overridable Sub tlbSelezArtAcc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtAcc.ItemClick

    Dim oParam As New CLE__CLDP
    Dim StrSql As String
    Dim dttTMP As DataTable
    Dim drwTMP() As DataRow = Nothing

    Try

      ' Runs before the focus test, so a pending edit is validated even when the command is then
      ' refused.
      ValidaLastControl()

      If Me.grRighe.Focused = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115963698000, "Posizionarsi prima su una riga di griglia nella colonna 'codice articolo'"))
        Exit Sub
      End If

      SelezionaArtAccessori()

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  '---------------------------------------------------------------------------------------
  ' Modulo : Frmveboll
  ' DateTime  : 11/11/2008 10:58
  ' Purpose   : Seleziona Articolo Successivo per le bolle di vendita
  '---------------------------------------------------------------------------------------
  '
  Public Overridable Sub tlbSelezArtSucc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezArtSucc.ItemClick

    Dim oParam As New CLE__CLDP
    Dim drwTMP() As DataRow = Nothing

    Try
      ' Puts the focus on the article code column, so the EditingValue read below is the article
      ' code and SetFocusedValue writes the zoom result back into that same column.
      If DirectCast(Me.grvRighe, GridView).FocusedColumn.Name <> "ec_codart" Then
        DirectCast(Me.grvRighe, GridView).FocusedColumn = Me.ec_codart
      End If

      'Controllo riga con articolo
      If Me.RigaConArticoloOk(False) = False Then
        Exit Sub
      End If

      ' Seeds the zoom search with the text being edited; after the zoom, NTSZOOM.strIn holds the
      ' code that was picked, or the same text if nothing changed.
      NTSZOOM.strIn = NTSCStr(DirectCast(Me.grvRighe, GridView).EditingValue)
      oParam.nMagaz = NTSCInt(Me.edEt_magaz.Text)
      oParam.nListino = NTSCInt(Me.edEt_listino.Text)
      oParam.lContoCF = Me.oCleBoll.lContoCF
      oParam.strTipoArticolo = "S"
      'Verifico di chi sono le materie coinvolte
      If Me.grvRighe.FocusedRowHandle < 0 Then
        ' A negative handle means no data row is focused, so all CORPO rows are taken, highest
        ' ec_riga first; with rows 1, 2 and 3, drwTMP(0) is row 3. Otherwise only the row with the
        ' focused ec_riga is selected.
        drwTMP = Me.dsBoll.Tables("CORPO").Select("", "ec_riga DESC")
      Else
        drwTMP = Me.dsBoll.Tables("CORPO").Select("ec_riga = " & NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString & "", "ec_riga DESC")
      End If
      ' If no row matches, strCodartAcc is left unset and the zoom opens without a reference
      ' article.
      If drwTMP.Length > 0 Then
        oParam.strCodartAcc = NTSCStr(drwTMP(0)("ec_codart"))
      End If

      NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, oParam)

      ' Writes back only when the zoom returned a different code, so an unchanged or cancelled
      ' zoom leaves the cell untouched.
      If NTSZOOM.strIn <> NTSCStr(DirectCast(Me.grvRighe, GridView).EditingValue) Then
        Me.grvRighe.SetFocusedValue(NTSZOOM.strIn)

      End If

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Requires an article code on the focused row. When bModTCO is on and dttECTC holds rows for the
  ''' current ec_riga, the size-aware selection runs; in every other case the plain one runs.
  ''' </summary>
  Public Overridable Sub tlbSelezLottoUbicaz_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezLottoUbicaz.ItemClick

    Try
      ' Se modifico il codice articolo esco subito
      If NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart)).Trim = "" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128776114985406000, "Indicare prima il codice articolo"))
        Exit Sub
      End If

      If Me.oCleBoll.bModTCO Then
        Dim drwRiga() As DataRow = Me.oCleBoll.dttECTC.Select("ec_riga = " & NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("ec_riga")))
        If drwRiga.Length > 0 Then
          Me.SelezLottoUbicazTaglie()
        Else
          Me.SelezLottoUbicaz()
        End If

      Else
        Me.SelezLottoUbicaz()

      End If

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Opens ZOOMANALOTTI with the focused row's quantity, article, warehouse, commessa and the whole
  ''' CORPO table. The result comes back in oParam: bFlag1 False means nothing was confirmed. A
  ''' Nothing oParam.oParam means one lot, returned in strOut, strDescr, lCommessa and dImporto.
  ''' Otherwise oParam.oParam is a DataTable of several lots, and the current row is split into
  ''' several rows.
  ''' </summary>
  Public Overridable Sub SelezLottoUbicaz()

    Dim oParam As New CLE__CLDP
    Dim Colli As Decimal = 0
    Dim deltaStr As String = ""
    Dim bLiv2 As Boolean = True

    Try
      ValidaLastControl()

      NTSZOOM.strIn = NTSCStr(DirectCast(Me.grvRighe, GridView).EditingValue)
      '********************************************
      oParam.bLiv2 = bLiv2
      oParam.dImporto = NTSCDec(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_quant))
      oParam.strTipo = NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))
      ' The second warehouse is used only when xxo_esist2 is -1 and ec_magaz2 is non-zero; with
      ' xxo_esist2 = -1 and ec_magaz2 = 0, ec_magaz is passed.
      If NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, "xxo_esist2")) = -1 AndAlso NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz2)) <> 0 Then
        oParam.nMagaz = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz2))
      Else
        oParam.nMagaz = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz))
      End If
      oParam.nAnno = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_fase))
      ' The document date is passed as a short date string, so its format follows the current
      ' culture.
      oParam.strDatreg = NTSCDate(Me.edet_datdoc.Text).ToShortDateString
      oParam.lCommessa = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_commeca))

      oParam.ctlPar1 = Me.dsBoll.Tables("CORPO")
      oParam.bPar1 = Me.oCleBoll.bNew

      NTSZOOM.ZoomStrIn("ZOOMANALOTTI", Me.DittaCorrente, oParam)

      ' A zoom closed without confirming leaves the row exactly as it was.
      If oParam.bFlag1 = False Then
        Exit Sub
      End If

      'oParam contiene un datatable
      If oParam.oParam Is Nothing Then

        ' The lot code is written only when the row's xxo_geslotti flag is "S", but the location
        ' and commessa steps below run in any case.
        If Me.grvRighe.NTSGetCurrentDataRow("xxo_geslotti").ToString = "S" Then
          Me.grvRighe.NTSMoveNextColunn()
          Me.grvRighe.NTSMovePreviousColunn()

          Me.grvRighe.NTSGetCurrentDataRow("xxo_lottox") = oParam.strOut
        End If

        ' Rows(0) needs at least one row from GetMemDttArti for this article; an empty table
        ' throws here, and the exception goes to GestErr.
        If Me.oCleBoll.GetMemDttArti(NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))).Rows(0).Item("ar_gesubic").ToString = "S" Then
          ' The location from the zoom is kept only for articles whose ar_gesubic is "S".
          Me.grvRighe.NTSGetCurrentDataRow("ec_ubicaz") = oParam.strDescr
        End If

        '20091126 - Vedi nota in FaBollRicercaNumero su CLE__DOCU
        If Me.oCleBoll.GetMemDttArti(NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))).Rows(0).Item("ar_gescomm").ToString = "S" Then
          Me.grvRighe.NTSGetCurrentDataRow("ec_commeca") = oParam.lCommessa
        End If

        'Se dImporto é diversa da zero e ha senso ricalcolo riga
        If oParam.dImporto > 0 Then
          If NTSCDec(Me.grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 Then
            With Me.grvRighe.NTSGetCurrentDataRow()
              ' ConvQuantUM derives the number of packages from the quantity, units of measure,
              ' the three measures and the unit's decimals. When it fails, its message (if any) is
              ' shown and colli is set to 0, but the quantity is still written.
              If Not oCleBoll.oCleComm.ConvQuantUM(Me.DittaCorrente, .Item("ec_codart").ToString,
                                              .Item("ec_ump").ToString, oParam.dImporto,
                                              NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")),
                                              .Item("ec_unmis").ToString, Colli, deltaStr, Me.oCleBoll.NDecSuQtaDaUnMis(Me.DittaCorrente, .Item("ec_unmis").ToString)) Then
                If deltaStr <> "" Then
                  oApp.MsgBoxErr(deltaStr)
                End If
                Me.grvRighe.NTSGetCurrentDataRow("ec_colli") = 0
              Else
                Me.grvRighe.NTSGetCurrentDataRow("ec_colli") = Colli
              End If
            End With
            Me.grvRighe.NTSGetCurrentDataRow("ec_quant") = oParam.dImporto
          End If
        End If

      Else 'Ho selezionato più lotti
        ' The binding position is saved before SpezzaRigheDaZoomLotti replaces the current row
        ' with one row per returned lot, and restored afterwards, so the form stays on the same
        ' position after the rows change.
        Me.grvRighe.NTSMoveNextColunn()
        Me.grvRighe.NTSMovePreviousColunn()
        Dim nPosDataset As Integer = Me.dcBollRighe.Position
        ' Bugfix 19911/1580550'
        Dim dttTMP As DataTable = CType(oParam.oParam, DataTable)
        Me.oCleBoll.SpezzaRigheDaZoomLotti(dttTMP, Me.grvRighe.NTSGetCurrentDataRow())
        Me.dcBollRighe.Position = nPosDataset
      End If
      ' Both branches end with the focus moved one column past the lot column.
      Me.grvRighe.FocusedColumn = Me.xxo_lottox
      Me.grvRighe.NTSMoveNextColunn()

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Works like SelezLottoUbicaz with three differences. ZOOMANALOTTITC receives only the dttECTC
  ''' rows of the current ec_riga. A multi-lot result is split by SpezzaRigheDaZoomLottiTC. The size
  ''' grid is refreshed with GestisciGrigliaTCO, and the binding position is not saved or restored.
  ''' </summary>
  Public Overridable Sub SelezLottoUbicazTaglie()

    Dim oParam As New CLE__CLDP
    Dim Colli As Decimal = 0
    Dim deltaStr As String = ""
    Dim bLiv2 As Boolean = True

    Try
      ValidaLastControl()

      NTSZOOM.strIn = NTSCStr(DirectCast(Me.grvRighe, GridView).EditingValue)
      '********************************************
      oParam.bLiv2 = bLiv2
      oParam.dImporto = NTSCDec(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_quant))
      oParam.strTipo = NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))
      If NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, "xxo_esist2")) = -1 AndAlso NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz2)) <> 0 Then
        oParam.nMagaz = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz2))
      Else
        oParam.nMagaz = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_magaz))
      End If
      oParam.nAnno = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_fase))
      oParam.strDatreg = NTSCDate(Me.edet_datdoc.Text).ToShortDateString
      oParam.lCommessa = NTSCInt(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_commeca))

      ' tlbSelezLottoUbicaz calls this method only when this array is non-empty; a direct call on
      ' a row without size rows passes an empty array to the zoom.
      Dim drwTaglie() As DataRow = Me.oCleBoll.dttECTC.Select("ec_riga = " & NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("ec_riga")))

      oParam.ctlPar1 = drwTaglie
      NTSZOOM.ZoomStrIn("ZOOMANALOTTITC", Me.DittaCorrente, oParam)


      If oParam.bFlag1 = False Then
        Exit Sub
      End If


      '**********************************************
      '**
      '**  C A S O    R I P A R T I T O    S U   1   L O T T O
      '**
      '**********************************************
      '**
      '** 1) Al ritorno dallo zoom è restituito di tipo string un codice lotto
      '** 2) Aggiorno la grid assegnando al campo xxo_lottox il valore restituito
      '**
      '**********************************************

      '**********************************************
      '**
      '**  C A S O    R I P A R T I T O    S U   P I U'   L O T T i
      '**
      '**********************************************
      '** 3) Al ritorno dallo zoom è restituito di tipo datatable i lotti risultanti dallo zoom
      '** 4) Decodifico i campi del datatable uguali a quelli di è xxo_xxx nella grid e ricalcolo
      '**    i record da inserire nella grid
      '** 5) Inserisco nella grid i campi decodificati uguali a quelli di è xxo_xxx  restituiti  dal datatable
      '** 6) Cancello il record del datatable da inserire in dsBoll
      '** 7) Aggiorno la grid
      '** 8) In zoom aggiorno il numero colli


      '**********************************************
      If oParam.oParam Is Nothing Then

        If Me.grvRighe.NTSGetCurrentDataRow("xxo_geslotti").ToString = "S" Then
          Me.grvRighe.NTSMoveNextColunn()
          Me.grvRighe.NTSMovePreviousColunn()

          Me.grvRighe.NTSGetCurrentDataRow("xxo_lottox") = oParam.strOut
        End If

        If Me.oCleBoll.GetMemDttArti(NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))).Rows(0).Item("ar_gesubic").ToString = "S" Then
          Me.grvRighe.NTSGetCurrentDataRow("ec_ubicaz") = oParam.strDescr
        End If

        '20091126 - Vedi nota in FaBollRicercaNumero su CLE__DOCU
        If Me.oCleBoll.GetMemDttArti(NTSCStr(DirectCast(Me.grvRighe, GridView).GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart))).Rows(0).Item("ar_gescomm").ToString = "S" Then
          Me.grvRighe.NTSGetCurrentDataRow("ec_commeca") = oParam.lCommessa
        End If

        'Se dImporto é diversa da zero e ha senso ricalcolo riga
        If oParam.dImporto > 0 Then
          If NTSCDec(Me.grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 Then
            With Me.grvRighe.NTSGetCurrentDataRow()
              If Not oCleBoll.oCleComm.ConvQuantUM(Me.DittaCorrente, .Item("ec_codart").ToString,
                                              .Item("ec_ump").ToString, oParam.dImporto,
                                              NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")),
                                              .Item("ec_unmis").ToString, Colli, deltaStr, Me.oCleBoll.NDecSuQtaDaUnMis(Me.DittaCorrente, .Item("ec_unmis").ToString)) Then
                If deltaStr <> "" Then
                  oApp.MsgBoxErr(deltaStr)
                End If
                Me.grvRighe.NTSGetCurrentDataRow("ec_colli") = 0
              Else
                Me.grvRighe.NTSGetCurrentDataRow("ec_colli") = Colli
              End If
            End With
            Me.grvRighe.NTSGetCurrentDataRow("ec_quant") = oParam.dImporto
          End If
        End If

      Else 'Ho selezionato più lotti
        Me.grvRighe.NTSMoveNextColunn()
        Me.grvRighe.NTSMovePreviousColunn()

        Me.oCleBoll.SpezzaRigheDaZoomLottiTC(CType(oParam.oParam, DataTable), Me.grvRighe.NTSGetCurrentDataRow())

        ' Runs only after a multi-lot split, so the size grid reflects the rows just created.
        Me.GestisciGrigliaTCO()
      End If

      Me.grvRighe.FocusedColumn = Me.xxo_lottox

      Me.grvRighe.NTSMoveNextColunn()

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Goes through its checks in order and stops at the first failure. The document type must not be
  ''' "W", ")" or "T". The tipo bolla/fattura code must exist in TABTPBF with tb_flacconto "E". The
  ''' header must pass OkTestata, and the current row must save. Only then does ZOOMTESTMAG open,
  ''' filtered by the advance where clause, and the chosen rows go to ImportaAcconti.
  ''' </summary>
  Public Overridable Sub tlbSelezAcconti_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezAcconti.ItemClick
    Dim oParam As New CLE__CLDP
    Dim drwTMP() As DataRow = Nothing
    Dim dttTipork As New DataTable

    Try

      If DirectCast(Me.cbTipoDoc, NTSComboBox).SelectedValue = "W" OrElse
         DirectCast(Me.cbTipoDoc, NTSComboBox).SelectedValue = ")" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128704550640312500, "Attenzione!" & vbCrLf &
                               "Funzione non disponibile su Note di Prelievo e Note di Arrivo."))
        Exit Sub
      End If

      If DirectCast(Me.cbTipoDoc, NTSComboBox).SelectedValue = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 132360735100871904, "Funzione non disponibile su carichi di produzione."))
        Exit Sub
      End If

      ' ValCodiceDb fills dttTipork; zero rows means the typed code was not found.
      oMenu.ValCodiceDb(NTSCInt(DirectCast(Me.edEt_tipobf, NTSTextBoxNum).Text).ToString, Me.DittaCorrente, "TABTPBF", "N", "", dttTipork)
      If dttTipork.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128704551490625000, "Il codice Tipo Bolla/Fattura inserito non è valido."))
        Exit Sub
      Else
        If dttTipork.Rows(0).Item("tb_flacconto").ToString <> "E" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128704551861875000, "Il codice Tipo Bolla/Fattura non indica " &
                                 "che questo documento evade precedenti documenti di acconto; " &
                                 "non è possibile selezionarli."))
          Exit Sub
        End If
      End If

      If Me.oCleBoll.OkTestata = False Then
        ' A failed header check moves the focus to tsBoll, so the user lands where the header is
        ' edited.
        Me.tsBoll.Focus()
        Exit Sub
      End If

      ' If the current row cannot be saved, no zoom is opened and nothing is imported.
      If Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False) = False Then
        Exit Sub
      End If

      oParam.strDescr = Me.oCleBoll.GetWhereHltmAcconti
      oParam.nTipologia = 2
      oParam.strTipo = NTSCStr(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork"))
      oParam.nCodStab = oCleBoll.dtoGestStab.nCodStab

      'Modifica -  verificare solo quelle con la descrizione della documentazione da evadere
      If Me.oCleBoll.bDS_StornoAutomAcc Then
        ' The extra condition is appended straight onto the where text from GetWhereHltmAcconti.
        oParam.strDescr &= Me.oCleBoll.DS_GetWhereHltmAcconti
        oParam.bLiv2 = True
      End If

      NTSZOOM.ZoomStrIn("ZOOMTESTMAG", Me.DittaCorrente, oParam)
      ' Both a Nothing result and an empty table mean no document was chosen, and the method ends
      ' without changes.
      If oParam.oParam Is Nothing Then
        Exit Sub
      Else
        If CType(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub
      End If

      ' The Finally block restores the default cursor on every exit, including the Exit Sub after
      ' a failed import.
      Cursor = System.Windows.Forms.Cursors.WaitCursor
      ' Set before the import and not reset here, so it stays True even when ImportaAcconti
      ' returns False.
      Me.oCleBoll.bAccontiVerificati = True
      If Not Me.oCleBoll.ImportaAcconti(CType(oParam.oParam, DataTable)) Then Exit Sub

      Me.grvRighe.NTSNuovo()

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Cursor = System.Windows.Forms.Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Needs focus on the grid or its view, a visible ec_note column and a current data row. It opens
  ''' FRM__MSG1 modally with the note text, the document date and the account. The edited text is
  ''' written back only when the dialog reports bOk.
  ''' </summary>
  Public Overridable Sub tlbNoteRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
    Dim frmNote As FRM__MSG1
    Try

      ' devo lavorare solo se sono su una riga di tabella e non su aliquote e totali piede
      ' sinceramente non so se questa seguente linea funziona
      If Me.grRighe.Focused = False AndAlso Me.grvRighe.Focused = False Then
        Exit Sub
      End If

      ' se la colonna è invisibile, esco subito
      If Me.grvRighe.Columns("ec_note").Visible = False Then
        oApp.MsgBoxErr(oApp.Tr(Me,
                                128557689742844788,
                               "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
        Exit Sub
      End If

      If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me,
                               128557689491840788,
                               "Posizionarsi su una riga contenente un articolo"))
        Exit Sub
      End If

      ValidaLastControl()
      frmNote = Nothing
      frmNote = NTSNewFormModal("FRM__MSG1")
      frmNote.Init(oMenu, Nothing, DittaCorrente)
      CType(frmNote.edMess, MemoEdit).Text = Me.grvRighe.GetFocusedRowCellValue(Me.ec_note).ToString
      frmNote.Text = "NOTE RIGA"
      ' Reads the date from the first row of dttET, so the header table must already hold a row.
      frmNote.strDataVal = NTSCStr(Me.oCleBoll.dttET.Rows(0)("et_datdoc"))
      frmNote.lConto = NTSCInt(Me.edEt_conto.Text)
      frmNote.InitEntity(Me.oCleBoll)
      frmNote.ShowDialog()
      If frmNote.bOk Then
        ' The text is read from the dialog before Dispose on the next line.
        Me.grvRighe.SetFocusedRowCellValue(Me.ec_note, CType(frmNote.edMess, MemoEdit).Text)
      End If
      frmNote.Dispose()
      frmNote = Nothing
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Returns True with oParam (created if it was Nothing) unless the layout form was cancelled. The
  ''' form opens only when GetImpostazioniFile finds settings for BSVEBOLL with at least one row;
  ''' without them it returns True without showing anything. After an exception it returns the
  ''' Boolean default, False.
  ''' </summary>
  Public Overridable Function SelezionaDaFormLayo(ByRef oParam As CLE__CLDP) As Boolean

    Dim OldTable As New DataTable

    Try
      If oParam Is Nothing Then
        oParam = New CLE__CLDP
      End If
      OldTable.Dispose()
      If Me.oCleBoll.GetImpostazioniFile("BSVEBOLL", OldTable) Then
        If OldTable.Rows.Count > 0 Then
          Using frmLayo As FRMMGLAYO = DirectCast(Me.NTSNewFormModal("FRMMGLAYO"), FRMMGLAYO)
            frmLayo.Init(oMenu, oParam, Me.DittaCorrente)
            frmLayo.InitEntity(Me.oCleBoll)
            frmLayo.ShowDialog()
            ' Cancellation is read from oCleBoll.bLayoAnnullato and not from the dialog result.
            ' Setting oParam to Nothing reaches the caller through ByRef and makes the return
            ' False.
            If oCleBoll.bLayoAnnullato Then
              oParam = Nothing
            End If
          End Using
        End If
      End If

      Return (Not oParam Is Nothing)

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      OldTable.Dispose()
    End Try

  End Function

End Class
