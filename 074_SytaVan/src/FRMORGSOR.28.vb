' Toolbar handlers for the order form's body grid. Each handler checks the header row in
' oCleGsor.dttET and the focused row of grvRighe before it acts. It then either opens a modal
' dialog that works on the shared oCleGsor entity (FRMORSEAR, FRMORDEMO), or builds a parameter
' string and starts another program through oMenu.RunChild. Several handlers first save the
' focused row with RecordSalva and stop if that returns False. Every handler sends its exceptions
' to CLN__STD.GestError, so a failure shows an error and does not leave the form.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMORGSOR
  Inherits FRM__CHIL

#Region " Dichiarazione Oggetti e Variabili "

#End Region

#Region " Controlli su campi testata "

#End Region

#Region " Field Corpo "
  ' ---------------------------------
  '              GRIGLIA
  ' ---------------------------------
  '--------------------
#End Region

#Region " Pulsantiera "

  ''' <summary>
  ''' Loads body rows from the database: after the header check and the row save, the search dialog
  ''' collects article code, phase, unit, packages and validity date, and CaricaCorpoDaDB loads rows
  ''' from those values.
  ''' </summary>
  Public Overridable Sub tlbInsRigheDaFigliDB_ItemClick(ByVal sender As System.Object, _
                                                 ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRigheDaFigliDB.ItemClick
    Dim frmSearch As FRMORSEAR = Nothing
    Try

      ValidaLastControl()
      ' A failed header check or a failed row save stops the handler before the dialog is created.
      If oCleGsor.OkTestata = False Then Exit Sub
      '---------------
      If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
      ' Init and then InitEntity hand the dialog the same oCleGsor instance. If the user leaves
      ' with bOk False, nothing is loaded.
      frmSearch = CType(NTSNewFormModal("FRMORSEAR"), FRMORSEAR)
      frmSearch.Init(oMenu, Nothing, DittaCorrente, Nothing)
      frmSearch.InitEntity(oCleGsor)
      frmSearch.ShowDialog()
      If Not frmSearch.bOk Then Exit Sub

      Me.Cursor = Cursors.WaitCursor
      ' Runs after the dialog is confirmed, with the dialog fields. The validity date is
      ' passed as a short date string.
      oCleGsor.CaricaCorpoDaDB(frmSearch.edCodart.Text, NTSCInt(frmSearch.edFase.Text), NTSCStr(frmSearch.cbUnmis.SelectedValue), _
                               NTSCDec(frmSearch.edColli.Text), NTSCDate(frmSearch.edDatavalDB.Text).ToShortDateString, "")
      grvRighe.NTSNuovo("")
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' The cursor is reset and the dialog disposed here, so this also happens on the early Exit
      ' Sub paths and after an exception.
      Me.Cursor = Cursors.Default
      If Not (frmSearch Is Nothing) Then frmSearch.Dispose()
      frmSearch = Nothing
    End Try
  End Sub


#Region " Pulsantiera Riga - Funzioni Specifiche "


  ''' <summary>
  ''' Opens a product configurator for the focused row. The company's external-module flags decide
  ''' which of the two configurator programs runs and which parameter string it gets.
  ''' </summary>
  Public Overridable Sub tlbApriConfiguratore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriConfiguratore.ItemClick
    Dim cRet As String = "", nRow As Integer = 0
    Try
      ' The focused row handle is stored before RecordSalva. If the save moves focus, the block
      ' further down puts focus back on that row and on the article code column.
      nRow = grvRighe.FocusedRowHandle
      If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub

      ' Uses Or, not OrElse, so both conditions are always evaluated. The configurator opens only
      ' when the grid has focus on the 'ec_codart' column.
      If grRighe.Focused = False Or grvRighe.FocusedColumn.Name <> "ec_codart" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, "Per poter aprire il 'Configuratore di Prodotto'" & NTSCrLf & _
                                                      "è necessario posizionarsi sul corpo dell'ordine" & NTSCrLf & _
                                                      "in corrispondenza del campo 'Cod. Articolo'."))
        Exit Sub
      End If


      If grvRighe.FocusedRowHandle <> nRow Then
        grvRighe.FocusedRowHandle = nRow
        grvRighe.FocusedColumn = ec_codart
      End If

      ' A bitwise And of the company's module flags with CfgPrdGruppoB selects the BSCPCONP
      ' branch. Otherwise BSCPCOPR runs.
      If (oMenu.ModuliExtDittaDitt(DittaCorrente) And ModuliExternal.CfgPrdGruppoB) Then
        ' PadLeft right-aligns the code within CodArtMaxLen, so Trim is what detects a blank code.
        ' Blank gives "NUOVO;" plus CodArtMaxLen spaces; "ABC" gives "APRI ;" plus padding and
        ' "ABC".
        cRet = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CodArtMaxLen)
        'Nuovo Ordine
        If cRet.Trim = "" Then
          cRet = "NUOVO" & ";" & cRet
          oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134919278000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, cRet, True, True)
          'Caso di rientro poichè è stato salvato un ordine
          If cRet <> "" Then
            grvRighe.SetFocusedValue(cRet)
          End If
        Else
          oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134930666000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, "APRI ;" & cRet, True, True)
        End If
      Else
        ' In this branch the code is left-aligned with PadRight and followed by a comma and the
        ' document date. The date is formatted as dd/MM/yyyy, which is 10 characters.
        ' Strings.Right of ten spaces plus that text keeps exactly 10 characters, so a shorter
        ' result is padded with leading spaces.
        cRet = "APRI;" & NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).PadRight(CodArtMaxLen)
        cRet = cRet + "," & Strings.Right("          " + NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10)
        oMenu.RunChild("BSCPCOPR", "CLSCPCOPR", oApp.Tr(Me, 128776134942678000, "Configuratore di prodotto"), DittaCorrente, "", "", Nothing, cRet, True, True)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try


  End Sub

  ''' <summary>
  ''' Starts MRP navigation for the focused body row. It passes a fixed-width key made of document
  ''' type, year, series, number, row, article and phase.
  ''' </summary>
  Public Overridable Sub tlbNavigazMrp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazMrp.ItemClick
    Dim cPrm As String = ""
    Try

      ' The allowed document types sit in the empty Case branch. Any other et_tipork in header row
      ' 0 shows a message and stops.
      Select Case oCleGsor.dttET.Rows(0)("et_tipork").ToString
        Case "$", "O", "H", "X", "R", "#", "V"
        Case Else
          oApp.MsgBoxInfo(oApp.Tr(Me, 129048480278674197, "Funzione non disponibile per questo tipo di documento"))
          Exit Sub
      End Select
      If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129048480318675221, "Per poter effettuare l'operazione richiesta è necessario " & NTSCrLf & _
                                                      "posizionarsi su di una riga nel corpo di un ordine/impegno."))
        Exit Sub
      End If

      ' Builds the key, for example type O, series "" becomes " " through PadRight(1), number 42
      ' becomes "000000042", row 7 becomes "000000007", and phase 3 becomes "0003". The article
      ' code is padded or cut to CodArtMaxLen. Strings.Right keeps only the last 9 or 4 digits of
      ' longer values.
      cPrm = "O;" _
           & oCleGsor.dttET.Rows(0)("et_tipork").ToString() & ";" _
           & Me.edAnnoDoc.Text & ";" _
           & Me.edSerieDoc.Text.PadRight(1).Substring(0, 1) & ";" _
           & Strings.Right(NTSCInt(Me.edNumDoc.Text).ToString.PadLeft(9, "0"c), 9) & ";" _
           & Strings.Right(NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_riga).ToString.PadLeft(9, "0"c), 9) & ";" _
           & Me.grvRighe.NTSGetCurrentDataRow!ec_codart.ToString.PadRight(CodArtMaxLen).Substring(0, CodArtMaxLen) & ";" _
           & Strings.Right(NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_fase).ToString.PadLeft(4, "0"c), 4)

      oMenu.RunChild("BSDBNMRP", "CLSDBNMRP", oApp.Tr(Me, 129048480465553981, "Navigazione MRP"), DittaCorrente, "", "", Nothing, cPrm, True, True)
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Splits a newly added row into several deliveries. A dialog fills a table with packages,
  ''' quantity and delivery date. The first entry overwrites the focused row, and each further entry
  ''' becomes a copy of that row with its own row number.
  ''' </summary>
  Public Overridable Sub tlbDettQtaDate_ItemClick(ByVal sender As System.Object, _
                                                ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettQtaDate.ItemClick
    Dim rowCurr As DataRow = Nothing
    Dim dttArticolo As New DataTable
    Dim dttNew As New DataTable
    Dim frmDem As FRMORDEMO = Nothing
    Dim nR As Integer = 0
    Try

      ' The guards in order: the document type is not H; a row exists and has an article code; the
      ' row is in Added state; the VAT code and counter-account are non-zero; the article's
      ' ar_codtagl is zero.
      If Me.oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558561833976000, "Funzione non abilitata per ORDINI DI PRODUZIONE"))
        Exit Sub
      End If

      ' Controllo se l'articolo è indicato
      If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776135002932000, "Indicare prima il codice articolo"))
        Exit Sub
      End If
      If NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_codart).Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558562241448000, "Indicare prima il codice articolo"))
        Exit Sub
      End If

      ' Controllo se è una RIGA NUOVA
      If Me.grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Added Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558562735968000, "Funzione abilitata solo su nuove righe con codice articolo impostato"))
        Exit Sub
      End If

      'controllo se dalla quantità voglio andare in DESCRIZIONE ARTICOLO
      If Me.grvRighe.FocusedColumn.Name = "ec_quant" Then
        Me.grvRighe.FocusedColumn = Me.ec_descr
      End If

      If NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_codiva) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558570795954000, "Codice IVA non impostato"))
        Exit Sub
      End If

      If NTSCInt(Me.grvRighe.NTSGetCurrentDataRow!ec_controp) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558570991890000, "Codice CONTROPARTITA non impostato"))
        Exit Sub
      End If

      ' Leggo il tipo di articolo
      Me.oCleGsor.GetMemDttArti(NTSCStr(Me.grvRighe.NTSGetCurrentDataRow!ec_codart))
      ' GetMemDttArti fills dttArti for the code, and only its first row is read.
      If NTSCInt(Me.oCleGsor.dttArti.Rows(0)!ar_codtagl) <> 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128558568177296000, "Funzione non abilitata per articoli a Taglie e colori"))
        Exit Sub
      End If

      ' Column defaults copy the focused row's code, units and measures, plus today's date and
      ' zero quantities. Each row the dialog adds therefore starts from the focused row.
      dttArticolo.TableName = "DEMO"
      dttArticolo.Columns.Add("ec_colli", GetType(Decimal))
      dttArticolo.Columns.Add("ec_quant", GetType(Decimal))
      dttArticolo.Columns.Add("ec_datcons", GetType(Date))
      dttArticolo.Columns.Add("ec_codart", GetType(String))
      dttArticolo.Columns.Add("ec_unmis", GetType(String))
      dttArticolo.Columns.Add("ec_ump", GetType(String))
      dttArticolo.Columns.Add("ec_misura1", GetType(Decimal))
      dttArticolo.Columns.Add("ec_misura2", GetType(Decimal))
      dttArticolo.Columns.Add("ec_misura3", GetType(Decimal))
      dttArticolo.Columns("ec_colli").DefaultValue = 0
      dttArticolo.Columns("ec_quant").DefaultValue = 0
      dttArticolo.Columns("ec_datcons").DefaultValue = NTSCDate(Date.Now.ToShortDateString)
      dttArticolo.Columns("ec_codart").DefaultValue = Me.grvRighe.NTSGetCurrentDataRow!ec_codart.ToString
      dttArticolo.Columns("ec_unmis").DefaultValue = Me.grvRighe.NTSGetCurrentDataRow!ec_unmis.ToString
      dttArticolo.Columns("ec_ump").DefaultValue = Me.grvRighe.NTSGetCurrentDataRow!ec_ump.ToString
      dttArticolo.Columns("ec_misura1").DefaultValue = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_misura1)
      dttArticolo.Columns("ec_misura2").DefaultValue = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_misura2)
      dttArticolo.Columns("ec_misura3").DefaultValue = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow!ec_misura3)
      dttArticolo.AcceptChanges()

      'Apro la frmDem
      frmDem = CType(NTSNewFormModal("FRMORDEMO"), FRMORDEMO)
      frmDem.Init(oMenu, Nothing, DittaCorrente, Nothing)
      frmDem.InitEntity(Me.oCleGsor)
      ' The dialog receives the table through its dsDemo dataset and fills it directly, which is
      ' why no result is read back from the dialog object.
      frmDem.dsDemo.Tables.Add(dttArticolo)
      frmDem.ShowDialog()

      ' Whether to continue depends only on how many rows the dialog left in the table, not on how
      ' the dialog was closed.
      If dttArticolo.Rows.Count = 0 Then Exit Sub

      ' Aggiorno la riga col primo giro di quantità
      Me.Cursor = Cursors.WaitCursor
      Me.grvRighe.NTSGetCurrentDataRow!ec_colli = NTSCDec(dttArticolo.Rows(0)!ec_colli)
      Me.grvRighe.NTSGetCurrentDataRow!ec_quant = NTSCDec(dttArticolo.Rows(0)!ec_quant)
      Me.grvRighe.NTSGetCurrentDataRow!ec_datcons = NTSCDate(dttArticolo.Rows(0)!ec_datcons)
      ' The overwritten row is saved and dttEC accepted before any copies are made, so the copies
      ' import a row that is already saved.
      If Me.oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
      Me.oCleGsor.dttEC.AcceptChanges()
      rowCurr = Me.grvRighe.NTSGetCurrentDataRow

      ' Tratta gli altri casi 2 ecc su nuove righe
      dttNew = Me.oCleGsor.dttEC.Clone()
      dttNew.Clear()
      For nR = 1 To dttArticolo.Rows.Count - 1
        ' Duplico la riga
        dttNew.ImportRow(Me.grvRighe.NTSGetCurrentDataRow)
        ' Aumento il contatore e lo assegno alla nuova riga
        Me.oCleGsor.lCrighe += Me.oCleGsor.nIncremContatoreRiga
        dttNew.Rows(dttNew.Rows.Count - 1)!ec_riga = Me.oCleGsor.lCrighe
        dttNew.Rows(dttNew.Rows.Count - 1)!ec_colli = NTSCDec(dttArticolo.Rows(nR)!ec_colli)
        dttNew.Rows(dttNew.Rows.Count - 1)!ec_quant = NTSCDec(dttArticolo.Rows(nR)!ec_quant)
        dttNew.Rows(dttNew.Rows.Count - 1)!ec_datcons = NTSCDate(dttArticolo.Rows(nR)!ec_datcons)

        ' The copy is appended to dttEC, SettaValoriRiga runs on the last row, and the change is
        ' accepted on every pass.
        Me.oCleGsor.dttEC.ImportRow(dttNew.Rows(dttNew.Rows.Count - 1))
        Me.oCleGsor.SettaValoriRiga(Me.oCleGsor.dttEC.Rows(Me.oCleGsor.dttEC.Rows.Count - 1))
        Me.oCleGsor.dttEC.AcceptChanges()
      Next
      dttNew.Clear()
      ' The count includes the first entry that overwrote the focused row. Three entries report 3
      ' but add two rows.
      oApp.MsgBoxInfo(oApp.Tr(Me, 128558576881560000, "Inserimento righe completato: inserite |" & dttArticolo.Rows.Count.ToString & "| righe"))
      Me.AbilitaDisabilitaRigaNum()
    Catch ex As Exception
      ' Any exception rejects the CORPO table's pending changes before the error is reported.
      dsGsor.Tables("CORPO").RejectChanges()
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not frmDem Is Nothing Then frmDem.Dispose()
      frmDem = Nothing
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Shows job-order availability for the focused row's article, phase and warehouse, using
  ''' oCleGsor.lRilevaDisponibCodCommessa as the job-order value.
  ''' </summary>
  Public Overridable Sub tlbVisDispComm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispComm.ItemClick
    Try
      If (Not RigaConArticoloOk(False)) Then Exit Sub
      ' A warehouse of 0 shows an error and exits on this same line, before the availability call.
      If (NTSCInt(grvRighe.NTSGetCurrentDataRow!ec_magaz) = 0) Then oApp.MsgBoxErr(oApp.Tr(Me, 128776135046456000, "Magazzino sulla riga non impostato")) : Exit Sub
      If (Not oCleGsor.GetDisponibilitaCommessa(NTSCStr(grvRighe.NTSGetCurrentDataRow!ec_codart), NTSCInt(grvRighe.NTSGetCurrentDataRow!ec_fase), NTSCInt(grvRighe.NTSGetCurrentDataRow!ec_magaz), oCleGsor.lRilevaDisponibCodCommessa)) Then Exit Sub
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

End Class
