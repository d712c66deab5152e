' Opens the helper windows for the current line of a document grid and copies the results back
' into the document's dataset. Each toolbar handler first checks the document header, the focused
' grid row and flags on the document object reached through oCleBoll. It then hands line data to a
' child window through a CLE__CLDP parameter object opened with oMenu.RunChild. The CONAI and
' serial-number handlers share one cycle: save the line, move its detail rows out of dsBoll into a
' temporary dataset, let the child edit them, then import the surviving rows back and mark the
' header as changed.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars


Partial Public Class FRMVEBOLL_T
  Inherits FRM__CHIL


#Region " Controlli su Testata "


#End Region

#Region " Controlli su Piede "


#End Region


#Region " Controlli su dettaglio "

#End Region


#Region " Condizioni particolari di Riga "

  ''' <summary>
  ''' Builds a one-row parameter table from the header fields and the current grid line and opens
  ''' FRMVECOPA with it for the line's special conditions. Nothing is read back from the child
  ''' window here.
  ''' </summary>
  Public Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
    Dim oCleCnpa As New CLE__CLDP
    Dim dtVetPar As New DataTable
    Dim nLavoro As Int32 = 0
    Dim drLavCen() As DataRow = Nothing
    Dim dPrezzo As Decimal = 0

    Try

      '---- Verifica se il tipo riga supporta l'articolo
      If Not RigaConArticoloOk(False) Then Exit Sub

      ' Lines whose price refers to a unit of measure other than the main one ("S" in ec_umprz)
      ' are refused before any data is collected.
      If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz")).Trim = "S" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115682184000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbNewLine _
                   & "riferiti ad una unità di misura diversa dalla principale."))
        Exit Sub
      End If

      '---- Verifico che venga inserito su un documento che è da produz.a terzi 
      '---- e che non è concesso per terzisti (lavorazioni previste nella conferma ordine)
      If CType(Me.oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "T" And Not CType(Me.oCleBoll, CLEMGDOCU).bTerzista Then
        ' Reached only for documents of type "T" when bTerzista is false; a type "T" document with
        ' bTerzista true, or any other type, goes on.
        oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))
        Exit Sub
      End If

      ' Runs before any grid or header value is read into the parameter table.
      ValidaLastControl()


      '---- Aggiungo campi al volo
      dtVetPar.Columns.Add("conto", GetType(Int32))
      ' Each column type sets how the value is stored: codes are Int32, amounts Decimal, and the
      ' date, article, net-price flag and unit are strings.
      dtVetPar.Columns.Add("coddest", GetType(Int32))
      dtVetPar.Columns.Add("valuta", GetType(Int32))
      dtVetPar.Columns.Add("agente", GetType(Int32))
      dtVetPar.Columns.Add("agente2", GetType(Int32))
      dtVetPar.Columns.Add("datdoc", GetType(String))
      dtVetPar.Columns.Add("codart", GetType(String))
      dtVetPar.Columns.Add("fase", GetType(Int32))
      dtVetPar.Columns.Add("quant", GetType(Decimal))
      dtVetPar.Columns.Add("prezzo", GetType(Decimal))
      dtVetPar.Columns.Add("prezvalc", GetType(Decimal))
      dtVetPar.Columns.Add("prznet", GetType(String))
      dtVetPar.Columns.Add("perqta", GetType(Int32))
      dtVetPar.Columns.Add("ump", GetType(String))
      dtVetPar.Columns.Add("scont1", GetType(Decimal))
      dtVetPar.Columns.Add("scont2", GetType(Decimal))
      dtVetPar.Columns.Add("scont3", GetType(Decimal))
      dtVetPar.Columns.Add("scont4", GetType(Decimal))
      dtVetPar.Columns.Add("scont5", GetType(Decimal))
      dtVetPar.Columns.Add("scont6", GetType(Decimal))
      dtVetPar.Columns.Add("provv", GetType(Decimal))
      dtVetPar.Columns.Add("provv2", GetType(Decimal))
      dtVetPar.Columns.Add("codlavo", GetType(Int32))
      dtVetPar.Columns.Add("codtpro", GetType(Int32))

      ' The work code is looked up only on type "T" documents; for every other type nLavoro stays
      ' 0.
      If CType(Me.oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "T" Then

        nLavoro = 0
        ' The filter is built by concatenating the line number: for ec_riga 3 it reads "lce_riga =
        ' 3". Sorting by lce_riga then lce_rigaa makes the first match the row with the lowest
        ' lce_rigaa. When no row matches, nLavoro stays 0.
        drLavCen = Me.dsBoll.Tables("LAVCENT").Select("lce_riga = " & grvRighe.NTSGetCurrentDataRow()("ec_riga").ToString, "lce_riga, lce_rigaa")
        If drLavCen.Length > 0 Then nLavoro = NTSCInt(drLavCen(0)("lce_codlavo"))
      End If

      ' With the VAT-included (scorporo) option checked, the price passed is ec_preziva; otherwise
      ' it is ec_prezzo.
      If ckEt_scorpo.Checked Then
        dPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_preziva"))
      Else
        dPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_prezzo"))
      End If

      ' The table always holds exactly one row, which the With block below fills through Rows(0).
      dtVetPar.Rows.Add(dtVetPar.NewRow)

      With dtVetPar.Rows(0)
        .Item("conto") = NTSCInt(edEt_conto.Text)
        .Item("coddest") = NTSCInt(Me.edEt_coddest.Text)
        .Item("valuta") = NTSCInt(Me.edEt_valuta.Text)
        .Item("agente") = NTSCInt(edEt_codagen.Text)
        .Item("agente2") = NTSCInt(edEt_codagen2.Text)
        ' The date is stored as a short-date string in the current culture, not as a Date value.
        .Item("datdoc") = NTSCDate(edet_datdoc.Text).ToShortDateString
        .Item("codart") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
        .Item("fase") = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
        .Item("quant") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
        .Item("prezzo") = dPrezzo
        .Item("prezvalc") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_prezvalc"))
        .Item("prznet") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_flprznet"))
        .Item("perqta") = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_perqta"))
        .Item("ump") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_ump"))
        .Item("scont1") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont1"))
        .Item("scont2") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont2"))
        .Item("scont3") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont3"))
        .Item("scont4") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont4"))
        .Item("scont5") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont5"))
        .Item("scont6") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont6"))
        .Item("provv") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_provv"))
        .Item("provv2") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_provv2"))
        .Item("codlavo") = nLavoro
        .Item("codtpro") = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codtpro"))
      End With

      ' AcceptChanges leaves the single row in the Unchanged state before the table is handed
      ' over.
      dtVetPar.AcceptChanges()

      oCleCnpa.Ditta = DittaCorrente
      oCleCnpa.strNomProg = "BNVEBOLL"
      oCleCnpa.ctlPar1 = dtVetPar
      ' The table travels in ctlPar1 and the program name in strNomProg; bPar1 is set to False.
      oCleCnpa.bPar1 = False

      ' Only the CLE__CLDP object links the two windows: the parameter table is the data FRMVECOPA
      ' receives.
      oMenu.RunChild("SytaVan" _
                  , "FRMVECOPA" _
                  , "" _
                  , DittaCorrente _
                  , "" _
                  , "BNVECOPA" _
                  , oCleCnpa _
                  , "" _
                  , True _
                  , True _
                  )

    Catch ex As Exception
      ' Any exception in the checks, the table build or the child call is passed to GestError with
      ' the application's error info and log file.
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region


#Region " Dettaglio Conai "

  ''' <summary>
  ''' Lets the user edit the CONAI rows (MOVCONA) of the current line after several checks on the
  ''' document and the article. The line is saved first, then its rows are edited in FRMCNMOVC and
  ''' merged back.
  ''' </summary>
  Public Overridable Sub tlbDettConai_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbDettConai.ItemClick
    Dim dsTmp As New DataSet
    Dim nIndex As Integer = 0
    Dim oCleCnpa As CLE__CLDP = Nothing

    Try

      If Not CType(Me.oCleBoll, CLEMGDOCU).bConai Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697625573750000, "Modulo CONAI non disponibile"))
        Exit Sub
      End If

      ' The account loaded in the header must not have an_gescon set to "N".
      If CType(Me.oCleBoll, CLEMGDOCU).dttEt_conto.Rows(0)("an_gescon").ToString = "N" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697625926093750, "Il cliente/fornitore indicato in testata, non ha attiva la gestione CONAI."))
        Exit Sub
      End If

      ' Goes on only when bDocEmesso is true and the document type is not "W"; every other
      ' combination exits.
      If Not CType(Me.oCleBoll, CLEMGDOCU).bDocEmesso Or (CType(Me.oCleBoll, CLEMGDOCU).bDocEmesso And cbTipoDoc.SelectedValue = "W") Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697626958125000, "Gestione CONAI non attiva su questo tipo di documento."))
        Exit Sub
      End If

      'Su iva compresa non valorizzo scorporo.
      If ckEt_scorpo.Checked Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697626969062500, "Gestione CONAI non disponibile su documenti di tipo iva compresa (scorporo)."))
        Exit Sub
      End If

      ' The grid must have focus and a current row with a non-blank article code; each missing
      ' condition shows its own message.
      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115978986000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116148284000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116165132000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ' Rows(0) of the article data is read, so the article must be found there; only articles
      ' with ar_gescon "P" are accepted.
      If Not (CType(Me.oCleBoll, CLEMGDOCU).GetMemDttArti(grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString).Rows(0)("ar_gescon").ToString = "P") Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697627604218750, "Per l'articolo '|" & grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString & "|' non è prevista una gestione CONAI sulla 'Prima cessione'."))
        Exit Sub
      End If

      ValidaLastControl()

      ' The current line is saved at the binding position before its CONAI rows are moved; if the
      ' save fails, the handler returns without changes.
      If Not CType(Me.oCleBoll, CLEMGDOCU).RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Return

      ' The wait cursor is reset in Finally, so it is restored on the early return and on error as
      ' well.
      Me.Cursor = Cursors.WaitCursor

      'Creo un clone della tabella
      dsTmp.Tables.Add(Me.dsBoll.Tables("MOVCONA").Clone())

      dsTmp.Tables(0).TableName = "MOVCONA"

      'Inserisco nella tabella temporanea dsTmp tutte le righe relative
      'a questa riga del documento e le cancello da dsBoll
      For nIndex = 0 To Me.dsBoll.Tables("MOVCONA").Rows.Count - 1
        If (NTSCInt(Me.dsBoll.Tables("MOVCONA").Rows(nIndex)("mma_riga")) = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))) And (NTSCStr(Me.dsBoll.Tables("MOVCONA").Rows(nIndex)("mma_tipork")) = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_tipork"))) Then
          dsTmp.Tables("MOVCONA").ImportRow(Me.dsBoll.Tables("MOVCONA").Rows(nIndex))
          Me.dsBoll.Tables("MOVCONA").Rows(nIndex).Delete()
        End If
      Next
      ' Committing the deletions removes the line's rows from dsBoll, so while the child window
      ' runs they exist only in dsTmp.
      Me.dsBoll.Tables("MOVCONA").AcceptChanges()

      ' Type, year, series, number and line identify the document line; dsTmp holds the rows to
      ' edit, dsBoll the whole document, dPar4 the quantity and dPar5 the contribution price list
      ' from the document object.
      oCleCnpa = New CLE__CLDP
      oCleCnpa.Ditta = DittaCorrente
      oCleCnpa.strNomProg = "BNVEBOLL"
      oCleCnpa.strPar1 = grvRighe.NTSGetCurrentDataRow()("ec_tipork").ToString
      oCleCnpa.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_anno"))
      oCleCnpa.strPar2 = grvRighe.NTSGetCurrentDataRow()("ec_serie").ToString
      oCleCnpa.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_numdoc"))
      oCleCnpa.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))
      oCleCnpa.ctlPar1 = dsTmp
      oCleCnpa.ctlPar2 = Me.dsBoll
      oCleCnpa.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
      oCleCnpa.dPar5 = CType(Me.oCleBoll, CLEMGDOCU).nConaiListinoContributo
      oCleCnpa.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))

      oMenu.RunChild("SytaVan" _
                  , "FRMCNMOVC" _
                  , "" _
                  , DittaCorrente _
                  , "" _
                  , "BNCNMOVC" _
                  , oCleCnpa _
                  , "" _
                  , True _
                  , True _
                  )


      ' Focus goes back to the grid once RunChild returns, before the edited rows are merged.
      Me.grvRighe.Focus()

      ' Rows left undeleted in dsTmp go back to dsBoll only if mma_riga is above 0: a row with
      ' mma_riga 5 is imported, one with mma_riga 0 is deleted and dropped.
      For nIndex = 0 To dsTmp.Tables("MOVCONA").Rows.Count - 1
        'Se le righe del nuovo dataset non sono state cancellate
        'Inserisco nella tabella dsBoll il nuovo set di dati
        If dsTmp.Tables("MOVCONA").Rows(nIndex).RowState <> DataRowState.Deleted Then
          'Se la riga è > 0 sto riscrivendo una nuova riga, altrimenti è vecchia e quindi non la ricopio
          If NTSCInt(dsTmp.Tables("MOVCONA").Rows(nIndex)("mma_riga")) > 0 Then
            Me.dsBoll.Tables("MOVCONA").ImportRow(dsTmp.Tables("MOVCONA").Rows(nIndex))
          Else 'Annullo la riga
            dsTmp.Tables("MOVCONA").Rows(nIndex).Delete()
          End If
        End If
      Next

      ' Clearing dsTmp drops the temporary table once its rows have been copied back.
      dsTmp.Tables.Clear()
      ' AcceptChanges leaves the imported rows in dsBoll in the Unchanged state.
      Me.dsBoll.Tables("MOVCONA").AcceptChanges()


      ' The header is flagged as changed, since the line's CONAI rows may differ from before.
      CType(Me.oCleBoll, CLEMGDOCU).bHasChangesET = True

      'Abilito/disabilito i bottoni che dipendono da riga num=0/!sum=0
      AbilitaDisabilitaRigaNum()


    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

#End Region

#Region " Matricole "

  ''' <summary>
  ''' Works like the CONAI handler on the serial-number rows (MOVMATR). After its checks it saves
  ''' the line, lets FRMMGMATR edit the line's rows and merges them back with the same mma_riga
  ''' rule.
  ''' </summary>
  Public Overridable Sub tlbDetMatricole_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbDetMatricole.ItemClick
    Dim dsTmp As New DataSet
    Dim dtMatr As New DataTable
    Dim nIndex As Integer = 0
    Dim oCleCnpa As CLE__CLDP = Nothing

    Try

      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115991310000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116182136000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116201012000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ' The flag is read from the grid row itself; only the value "N" blocks, so any other value
      ' goes on.
      If grvRighe.NTSGetCurrentDataRow()("xxo_gestmatr").ToString = "N" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184504943709, "L'articolo non è gestito a matricole"))
        Exit Sub
      End If

      ' On type "W" documents serial numbers are allowed only when nGestioneMatricSuNoteDiPrel is
      ' not 0.
      If cbTipoDoc.SelectedValue = "W" And CType(Me.oCleBoll, CLEMGDOCU).nGestioneMatricSuNoteDiPrel = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184826857849, "Impossibile inserire matricole su documenti di tipo Nota di prelievo."))
        Exit Sub
      End If

      ' Runs before the line is saved, as in the CONAI handler.
      ValidaLastControl()

      '---- Salvataggio della riga prima di procedere con l'inserimento delle matricole
      If Not CType(Me.oCleBoll, CLEMGDOCU).RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Return

      Me.Cursor = Cursors.WaitCursor

      'Creo un clone della tabella
      dsTmp.Tables.Add(Me.dsBoll.Tables("MOVMATR").Clone())
      ' The cloned table is renamed to "MOVMATR" so the code below can reach it by that name.
      dsTmp.Tables(0).TableName = "MOVMATR"

      'Inserisco nella tabella temporanea dsTmp tutte le matricole relative
      'a questa riga del documento e le cancello da dsBoll
      For nIndex = 0 To Me.dsBoll.Tables("MOVMATR").Rows.Count - 1
        ' The line's rows are matched on mma_riga and mma_tipork, as for the CONAI rows.
        If (NTSCInt(Me.dsBoll.Tables("MOVMATR").Rows(nIndex)("mma_riga")) = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))) And (NTSCStr(Me.dsBoll.Tables("MOVMATR").Rows(nIndex)("mma_tipork")) = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_tipork"))) Then
          dsTmp.Tables("MOVMATR").ImportRow(Me.dsBoll.Tables("MOVMATR").Rows(nIndex))
          Me.dsBoll.Tables("MOVMATR").Rows(nIndex).Delete()
        End If
      Next
      Me.dsBoll.Tables("MOVMATR").AcceptChanges()

      oCleCnpa = New CLE__CLDP
      oCleCnpa.Ditta = DittaCorrente
      oCleCnpa.strNomProg = "BNVEBOLL"
      oCleCnpa.strPar1 = grvRighe.NTSGetCurrentDataRow()("ec_tipork").ToString
      oCleCnpa.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_anno"))
      oCleCnpa.strPar2 = grvRighe.NTSGetCurrentDataRow()("ec_serie").ToString
      oCleCnpa.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_numdoc"))
      oCleCnpa.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga"))
      oCleCnpa.ctlPar1 = dsTmp
      oCleCnpa.ctlPar2 = Me.dsBoll
      oCleCnpa.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
      ' Compared with the CONAI call, dPar5 carries xxo_esist from the grid row instead of a price
      ' list. bAddNew and ctlPar3 to ctlPar5 add the new-document flag, the phase and the two
      ' warehouses.
      oCleCnpa.dPar5 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("xxo_esist"))
      oCleCnpa.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
      oCleCnpa.bAddNew = CType(Me.oCleBoll, CLEMGDOCU).bNew
      oCleCnpa.ctlPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
      oCleCnpa.ctlPar4 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
      oCleCnpa.ctlPar5 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz2"))

      oMenu.RunChild("SytaVan" _
                  , "FRMMGMATR" _
                  , "" _
                  , DittaCorrente _
                  , "" _
                  , "BNMGMATR" _
                  , oCleCnpa _
                  , "" _
                  , True _
                  , True _
                  )

      Me.grvRighe.Focus()

      ' Same merge rule as for CONAI: only undeleted rows with mma_riga above 0 return to dsBoll.
      For nIndex = 0 To dsTmp.Tables("MOVMATR").Rows.Count - 1
        'Se le righe del nuovo dataset non sono state cancellate
        'Inserisco nella tabella dsBoll il nuovo set di dati
        If dsTmp.Tables("MOVMATR").Rows(nIndex).RowState <> DataRowState.Deleted Then
          'Se la riga è > 0 sto riscrivendo una nuova riga, altrimenti è vecchia e quindi non la ricopio
          If NTSCInt(dsTmp.Tables("MOVMATR").Rows(nIndex)("mma_riga")) > 0 Then
            Me.dsBoll.Tables("MOVMATR").ImportRow(dsTmp.Tables("MOVMATR").Rows(nIndex))
          Else 'Annullo la riga
            dsTmp.Tables("MOVMATR").Rows(nIndex).Delete()
          End If
        End If
      Next

      dsTmp.Tables.Clear()
      Me.dsBoll.Tables("MOVMATR").AcceptChanges()
      ' The header is flagged as changed after the serial numbers are merged back.
      CType(Me.oCleBoll, CLEMGDOCU).bHasChangesET = True

      'Abilito/disabilito i bottoni che dipendono da riga num=0/!sum=0
      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

#End Region

#Region " Ordini da Barcode "

  ''' <summary>
  ''' Passes "B" to SelezionaOrdini, which does the order selection; this handler only adds error
  ''' handling.
  ''' </summary>
  Public Overridable Sub tlbRigheOrdBarcode_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRigheOrdBarcode.ItemClick
    Try
      SelezionaOrdini("B")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

End Class
