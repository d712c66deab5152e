' Toolbar handlers for an order form. Most of them read or change the focused body row of grvRighe
' through the shared oCleGsor entity, whose dttET header and dttEC body tables back the grid. They
' insert rows found by a search dialog, open a product configurator, open MRP navigation, split
' one new row into several quantity/date rows, and show availability for a commessa. Handlers that
' change data first save the row at dcGsorRighe.Position with RecordSalva and stop if that fails.
' Every handler sends exceptions to GestError instead of letting them escape the event.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.Utils

Imports SytaVan.CLN__STD
Imports SytaVan.CFG__LOAD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMORGSOR_T
  Inherits FRM__CHIL

  ''' <summary>
  ''' Inserimento automatico di righe nel corpo, caricate da database
  ''' </summary>
  Public Overridable Sub tlbInsRigheDaFigliDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInsRigheDaFigliDB.ItemClick

    Dim MsgErr As String
    ' Starts as Nothing so the Finally block can tell whether the dialog was ever created before
    ' disposing it.
    Dim ofrmSearch As FRMORSEAR = Nothing

    Try

      ValidaLastControl()

      ' Stops without a message when oCleGsor rejects the header; no dialog is opened.
      If Not oCleGsor.OkTestata Then Exit Sub

      ' The row being edited must save cleanly before new rows are loaded, otherwise the handler
      ' stops here.
      If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ofrmSearch = NTSNewFormModal("FRMORSEAR")

      ofrmSearch.Init(oMenu, Nothing, DittaCorrente, Nothing)

      ' The search dialog works on the same oCleGsor entity as this form, not on a separate copy.
      ofrmSearch.InitEntity(oCleGsor)

      ofrmSearch.ShowDialog()
      ' bOk stays false when the dialog is closed without confirming, so nothing is loaded.
      If Not ofrmSearch.bOk Then Exit Sub

      Me.Cursor = Cursors.WaitCursor

      ' Every dialog field is converted before the call: the phase to Integer, the unit of measure
      ' to String, the colli to Decimal, and the validity date to a short date string; the last
      ' argument is always an empty string.
      Call oCleGsor.CaricaCorpoDaDB(ofrmSearch.edCodart.Text, _
                                    NTSCInt(ofrmSearch.edFase.Text), _
                                    NTSCStr(ofrmSearch.cbUnmis.SelectedValue), _
                                    NTSCDec(ofrmSearch.edColli.Text), _
                                    NTSCDate(ofrmSearch.edDatavalDB.Text).ToShortDateString, "" _
                                    )

      ' Runs only when the load did not throw, since an exception jumps straight to the Catch.
      grvRighe.NTSNuovo("")

    Catch ex As Exception
      MsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Finally also runs on each Exit Sub inside the Try, so the cursor is reset and the dialog
      ' disposed on every path.
      Me.Cursor = Cursors.Default
      If Not ofrmSearch Is Nothing Then ofrmSearch.Dispose()
      ofrmSearch = Nothing
    End Try

  End Sub

  Public Overridable Sub tlbApriConfiguratore_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriConfiguratore.ItemClick
    Dim MsgErr As String

    Dim Param As String = ""

    Dim ndxFocusRow As Integer = 0

    Try

      ' Stores the focused row handle before the save. After the save and the column check, the
      ' handle is compared again, and if it changed, focus is moved back to the stored row on
      ' ec_codart.
      ndxFocusRow = grvRighe.FocusedRowHandle

      If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ' The configurator opens only when the grid has focus and the focused column is the article
      ' code. In any other case an information message is shown and nothing runs.
      If Not (grRighe.Focused And grvRighe.FocusedColumn.Name = "ec_codart") Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, _
                                "Per poter aprire il 'Configuratore di Prodotto'" & vbCrLf & _
                                "è necessario posizionarsi sul corpo dell'ordine" & vbCrLf & _
                                "in corrispondenza del campo 'Cod. Articolo'." _
                                ))
        Exit Sub
      End If

      If grvRighe.FocusedRowHandle <> ndxFocusRow Then
        grvRighe.FocusedRowHandle = ndxFocusRow
        grvRighe.FocusedColumn = ec_codart
      End If

      ' Bit 1 of the current company's ModuliExtDittaDitt value picks the integrated branch
      ' (BSCPCONP). When the bit is clear, the stand-alone branch (BSCPCOPR) runs.
      If CBool(oMenu.ModuliExtDittaDitt(DittaCorrente) And 1) Then
        'Gestione con CADS

        Param = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CodartMaxLen)

        ' The code was padded on the left to CodartMaxLen, so an empty cell becomes all spaces.
        ' Trim then gives "" and the "new" path is taken. For example, an empty code with a
        ' CodartMaxLen of 5 gives "NUOVO;" followed by five spaces.
        If Param.Trim = "" Then

          Param = "NUOVO;" & Param

          oMenu.RunChild("BSCPCONP", _
                         "CLSCPCONP", _
                         oApp.Tr(Me, _
                                  128776134919278000, _
                                  "Gestione Configuratore di prodotto" _
                                  ), _
                         DittaCorrente, _
                         "", _
                         "", _
                         Nothing, _
                         Param, _
                         True, _
                         True _
                         )

          ' Param begins with "NUOVO;", so it is never empty here. Whatever Param holds after
          ' RunChild is written into the focused cell, which is ec_codart.
          If Param <> "" Then
            grvRighe.SetFocusedValue((Param))
          End If

        Else

          ' An existing code opens with the prefix "APRI ;", which has a space before the
          ' semicolon, followed by the left-padded code.
          oMenu.RunChild("BSCPCONP", _
                         "CLSCPCONP", _
                         oApp.Tr(Me, _
                                  128776134930666000, _
                                  "Gestione Configuratore di prodotto" _
                                  ), _
                         DittaCorrente, _
                         "", _
                         "", _
                         Nothing, _
                         "APRI ;" & Param, _
                         True, _
                         True _
                          )

        End If


      Else
        '----------------------------------------------
        'Gestione stand alone (non integrata con CADS)
        '----------------------------------------------

        Param = "APRI;" & NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).PadRight(CLN__STD.CodartMaxLen) & _
                "," & Microsoft.VisualBasic.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10)

        ' The parameter is "APRI;", then the code right-padded to CodartMaxLen, a comma, and the
        ' document date as dd/MM/yyyy. Right(...,10) keeps exactly the last 10 characters of the
        ' space-prefixed date.
        oMenu.RunChild("BSCPCOPR", _
                        "CLSCPCOPR", _
                        oApp.Tr(Me, _
                                  128776134942678000, _
                                  "Configuratore di prodotto" _
                                  ), _
                        DittaCorrente, _
                        "", _
                        "", _
                        Nothing, Param, _
                        True, _
                        True _
                        )

      End If

    Catch ex As Exception
      MsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Permette di posizionarsi sulla riga di un ordine e navigare nelle righe dell'MRP 
  ''' che sono generate a causa di quella riga dell'ordine
  ''' </summary>
  Public Overridable Sub tlbNavigazMrp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazMrp.ItemClick

    Dim MsgErr As String
    Dim tipoDoc As String
    Dim Param As String = ""

    Try

      ' The document type is always read from the first header row; a header table with no rows
      ' would throw and end up in the Catch.
      tipoDoc = oCleGsor.dttET.Rows(0).Item("et_tipork").ToString()

      ' Listed types continue with empty Case bodies, and any other type shows a message and
      ' exits.
      Select Case tipoDoc
        Case "$", "O" 'Ordine/Impegno nei confronti di un Fornitore/Cliente
        Case "H" 'Ordine/Impegno  di produzione
        Case "X" 'Ordine/Impegno di riparazione
        Case "R" 'Fabbisogno 
        Case "#" 'Reso a fornitore
        Case "V" 'Vendita a banco
        Case Else
          oApp.MsgBoxInfo(oApp.Tr(Me, _
                                  129048480278674197, _
                                  "Funzione non disponibile per questo tipo di documento" _
                                  ))
          Exit Sub
      End Select

      ' A missing current data row means there is no body row to navigate from.
      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then 'Il corpo è certamente vuoto
        oApp.MsgBoxInfo(oApp.Tr(Me, _
                                129048480318675221, _
                                "Per poter effettuare l'operazione richiesta è necessario " & vbCrLf & _
                                "posizionarsi su di una riga nel corpo di un ordine/impegno." _
                                ))
        Exit Sub
      End If

      ' Builds a fixed-width key separated by semicolons: "O", the type, the year, and the first
      ' series character (a space if the series is empty). Then come the document and row numbers
      ' zero-padded to 9, the code padded or cut to CodartMaxLen, and the phase padded to 4. For
      ' example, document 123, row 5, phase 2 gives "000000123;000000005;…;0002".
      Param = "O;" & _
       oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() & ";" & _
       edAnnoDoc.Text & ";" & _
       edSerieDoc.Text.PadRight(1).Substring(0, 1) & ";" & _
       Microsoft.VisualBasic.Right(NTSCInt(edNumDoc.Text).ToString().PadLeft(9, "0"c), 9) & ";" & _
       Microsoft.VisualBasic.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString().PadLeft(9, "0"c), 9) & ";" & _
       grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen) & ";" & _
       Microsoft.VisualBasic.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase")).ToString().PadLeft(4, "0"c), 4)


      oMenu.RunChild("BSDBNMRP", _
             "CLSDBNMRP", _
             oApp.Tr(Me, _
                       129048480465553981, _
                      "Navigazione MRP" _
                      ), _
             DittaCorrente, _
             "", "", Nothing, _
                      Param, _
             True, _
             True)

    Catch ex As Exception
      MsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  Public Overridable Sub tlbDettQtaDate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettQtaDate.ItemClick

    Dim MsgErr As String
    Dim NdxRegist As Integer = 0
    Dim dttDemo As New DataTable
    Dim dtrDemo As DataRow = Nothing
    Dim dttInsert As New DataTable
    Dim ofrmDemo As FRMORDEMO = Nothing

    Try

      ' Production orders (type "H") are rejected before any row checks.
      If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "H" Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558561833976000, _
                                "Funzione non abilitata per ORDINI DI PRODUZIONE"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128776135002932000, _
                                "Indicare prima il codice articolo"))
        Exit Sub
      End If

      If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart")).Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558562241448000, _
                                "Indicare prima il codice articolo"))
        Exit Sub
      End If

      ' Only rows still in the Added state qualify, so rows already saved to the database are
      ' refused.
      If grvRighe.NTSGetCurrentDataRow().RowState <> DataRowState.Added Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558562735968000, _
                                 "Funzione abilitata solo su nuove righe con codice articolo impostato"))
        Exit Sub
      End If

      If Me.grvRighe.FocusedColumn.Name = "ec_quant" Then
        grvRighe.FocusedColumn = ec_descr
      End If

      ' A zero VAT code or contropartita blocks the split, because every generated row is copied
      ' from this row.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_codiva")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558570795954000, _
                                "Codice IVA non impostato"))
        Exit Sub
      End If

      If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_controp")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558570991890000, _
                                 "Codice CONTROPARTITA non impostato"))
        Exit Sub
      End If

      oCleGsor.GetMemDttArti(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")))

      ' Reads the first row of dttArti as loaded for this code; any non-zero ar_codtagl refuses
      ' the function.
      If NTSCInt(oCleGsor.dttArti.Rows(0).Item("ar_codtagl")) <> 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
                                 128558568177296000, _
                                "Funzione non abilitata per articoli a Taglie e colori"))
        Exit Sub
      End If

      ' Column defaults copy the article, units and measures from the current row. Every row added
      ' in the dialog starts with those values, zero colli and quantity, and today's date.
      With dttDemo
        .TableName = "DEMO"
        .Columns.Add("ec_colli", GetType(Decimal))
        .Columns.Add("ec_quant", GetType(Decimal))
        .Columns.Add("ec_datcons", GetType(Date))
        .Columns.Add("ec_codart", GetType(String))
        .Columns.Add("ec_unmis", GetType(String))
        .Columns.Add("ec_ump", GetType(String))
        .Columns.Add("ec_misura1", GetType(Decimal))
        .Columns.Add("ec_misura2", GetType(Decimal))
        .Columns.Add("ec_misura3", GetType(Decimal))
        .Columns("ec_colli").DefaultValue = 0
        .Columns("ec_quant").DefaultValue = 0
        .Columns("ec_datcons").DefaultValue = NTSCDate(Date.Now.ToShortDateString)
        .Columns("ec_codart").DefaultValue = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString()
        .Columns("ec_unmis").DefaultValue = grvRighe.NTSGetCurrentDataRow.Item("ec_unmis").ToString()
        .Columns("ec_ump").DefaultValue = grvRighe.NTSGetCurrentDataRow.Item("ec_ump").ToString()
        .Columns("ec_misura1").DefaultValue = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_misura1"))
        .Columns("ec_misura2").DefaultValue = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_misura2"))
        .Columns("ec_misura3").DefaultValue = NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_misura3"))
        .AcceptChanges()
      End With

      ofrmDemo = NTSNewFormModal("FRMORDEMO")

      ofrmDemo.Init(oMenu, Nothing, DittaCorrente, Nothing)

      ofrmDemo.InitEntity(oCleGsor)

      ' The dialog edits dttDemo in place through its dataset, and the result is read back from
      ' dttDemo afterwards whether or not the dialog was confirmed.
      ofrmDemo.dsDemo.Tables.Add(dttDemo)

      ofrmDemo.ShowDialog()

      ' With no rows left in the table, the current row is left unchanged.
      If dttDemo.Rows.Count = 0 Then
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor

      ' The first dialog row updates the current row itself; only the rows after it become new
      ' rows.
      grvRighe.NTSGetCurrentDataRow.Item("ec_colli") = NTSCDec(dttDemo.Rows(0).Item("ec_colli"))

      grvRighe.NTSGetCurrentDataRow.Item("ec_quant") = NTSCDec(dttDemo.Rows(0).Item("ec_quant"))

      grvRighe.NTSGetCurrentDataRow.Item("ec_datcons") = NTSCDate(dttDemo.Rows(0).Item("ec_datcons"))

      If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ' Accepting changes on the whole body table right after the save makes the copies below
      ' start from the saved values.
      oCleGsor.dttEC.AcceptChanges()

      dtrDemo = grvRighe.NTSGetCurrentDataRow()

      ' Clone copies only the schema of dttEC, so dttInsert is a staging table that receives one
      ' imported copy of the current row per iteration.
      dttInsert = oCleGsor.dttEC.Clone
      dttInsert.Clear()

      ' For each extra dialog row, ec_riga advances by nIncremContatoreRiga. For example, with
      ' lCrighe at 30, an increment of 10 and three dialog rows, two rows numbered 40 and 50 are
      ' added.
      For NdxRegist = 1 To dttDemo.Rows.Count - 1

        dttInsert.ImportRow(grvRighe.NTSGetCurrentDataRow)

        With oCleGsor
          .lCrighe += .nIncremContatoreRiga
          dttInsert.Rows(dttInsert.Rows.Count - 1).Item("ec_riga") = .lCrighe
        End With

        dttInsert.Rows(dttInsert.Rows.Count - 1).Item("ec_colli") = NTSCDec(dttDemo.Rows(NdxRegist).Item("ec_colli"))

        dttInsert.Rows(dttInsert.Rows.Count - 1).Item("ec_quant") = NTSCDec(dttDemo.Rows(NdxRegist).Item("ec_quant"))

        dttInsert.Rows(dttInsert.Rows.Count - 1).Item("ec_datcons") = NTSCDate(dttDemo.Rows(NdxRegist).Item("ec_datcons"))

        ' The staged copy goes into dttEC, SettaValoriRiga is applied to that last row, and
        ' changes are accepted on each pass.
        oCleGsor.dttEC.ImportRow(dttInsert.Rows(dttInsert.Rows.Count - 1))

        oCleGsor.SettaValoriRiga(oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1))

        oCleGsor.dttEC.AcceptChanges()

      Next NdxRegist

      dttInsert.Clear()

      ' The count reported includes the first dialog row, which updated the existing row rather
      ' than adding one.
      oApp.MsgBoxInfo(oApp.Tr(Me, _
        128558576881560000, _
        "Inserimento righe completato: inserite |" & dttDemo.Rows.Count.ToString & "| righe"))

      Call AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      ' Only changes not yet accepted in CORPO are reverted; rows already accepted inside the loop
      ' remain.
      dsGsor.Tables("CORPO").RejectChanges()
      MsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not ofrmDemo Is Nothing Then ofrmDemo.Dispose()
      ofrmDemo = Nothing
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Public Overridable Sub tlbVisDispComm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispComm.ItemClick

    Dim MsgErr As String

    Try

      ' RigaConArticoloOk(False) must pass before the warehouse check is reached.
      If Not RigaConArticoloOk(False) Then Exit Sub

      ' A zero warehouse on the row stops the lookup with an error message.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, _
          128776135046456000, _
         "Magazzino sulla riga non impostato"))
        Exit Sub
      End If

      ' The code, phase and warehouse come from the focused row, and the commessa comes from
      ' lRilevaDisponibCodCommessa. The Boolean result only decides whether to exit early, and no
      ' code follows either way.
      If Not oCleGsor.GetDisponibilitaCommessa(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")), _
                                         NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase")), _
                                         NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz")), _
                                         oCleGsor.lRilevaDisponibCodCommessa) Then Exit Sub

    Catch ex As Exception
      MsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


End Class
