' Toolbar handlers for a document-entry form whose header is oCleBoll.dttET and whose rows are
' edited in grvRighe. One handler copies prices and discounts from a previous document row that
' the user picks in a child form. Two handlers open modal dialogs on the records linked to the
' current row: CORPOIMP rows keyed by ec_prriga, and LAVCENT rows keyed by lce_riga. Each of these
' moves the linked records out of dsBoll into a cloned table, lets the dialog edit them, imports
' the survivors back, then revalues and saves the row. While a dialog is open, oCleBoll.dtrHT
' points at the current row, and a Finally block clears it. The last handler opens the bill of
' materials for the row's article, or offers to create one.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region " Dichiarazioni Controlli "

#End Region

#Region " Stati Form "

#End Region

#Region " Azioni post-interrogazione "

#End Region

#Region " Eventi su Controlli "

#End Region

#Region " Gestione Comandi ToolBar "

  ''' <summary>
  ''' Copies prices and discounts from a previous document row onto the current row. The current row
  ''' is sent to a selection form, the chosen values come back as one delimited string, and each is
  ''' written only after its currency and VAT-inclusive mode are checked against this document.
  ''' </summary>
  Public Overridable Sub tlbPrecMov_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick
    Dim dScontoFat As Decimal = 0
    Dim dPrezzoFat As Decimal = 0
    ' mgReg carries the article, phase, warehouse and account to the selection form, and brings
    ' the chosen conditions back in strPar2.
    Dim mgReg As CLE__CLDP = Nothing
    Dim arrPrec() As String = Nothing
    Dim strError As String

    Try

      ' Stops unless RigaConArticoloOk(False) accepts the current row.
      If RigaConArticoloOk(False) = False Then Exit Sub

      ' Rows with ec_umprz = "S" are priced in a unit other than the main one, so copied prices
      ' would not match their unit.
      If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115657224000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                    "riferiti ad una unità di misura diversa dalla principale."))
        Exit Sub
      End If

      ' A header of type "T" goes on only when oCleBoll.bTerzista is set.
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, "Funzione abilitata solo su Carichi da produzione a terzisti e non interni."))
        Exit Sub
      End If

      mgReg = New CLE__CLDP
      mgReg.Ditta = DittaCorrente
      mgReg.strNomProg = "BNVEBOLL"

      mgReg.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
      mgReg.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
      mgReg.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz"))
      ' The account comes from the header editor, so the search is limited to documents of the
      ' same customer or supplier account.
      mgReg.dPar3 = NTSCInt(edEt_conto.Text)

      ' strPar2 is emptied first, so an empty value after RunChild means the user picked nothing.
      mgReg.strPar2 = ""
      oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", mgReg, "", True, True)
      If mgReg.strPar2 = "" Then Exit Sub

      '****************************
      'Se Carico da produzione
      '****************************
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, "Non è possibile riportare le precedenti condizioni in ' Carichi da produzione'."))
        Exit Sub
      End If

      '0-valuta	1-Scorporo	2-prezvalc	3-preziva 4-prezzo 
      '5-scont1 6-scont2 7-scont3 8-scont4 9-scont5 10-scont6 11-codiva
      arrPrec = mgReg.strPar2.Split(";"c)

      ' A nonzero currency on this document needs the same currency on the chosen one. For
      ' example, 2 against "3" is rejected. When they match, both the currency price and the base
      ' price are copied, and the VAT-inclusive flag is not checked.
      If NTSCInt(edEt_valuta.Text) <> 0 Then
        If NTSCInt(edEt_valuta.Text) <> NTSCInt(arrPrec(0)) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & _
                      arrPrec(0) & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
          Exit Sub
        End If
        If NTSCInt(edEt_valuta.Text) <> 0 Then grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = NTSCDec(arrPrec(2))
        grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(arrPrec(4))
      Else
        ' A VAT-inclusive document needs a VAT-inclusive source ("S", in either case) with the
        ' same VAT code on the row. Only then are the VAT-inclusive price and the base price
        ' copied.
        If ckEt_scorpo.Checked Then
          If arrPrec(1).ToUpper = "S" Then
            If NTSCInt(arrPrec(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & _
                          arrPrec(11) & "|) diverso da quella corrente (|" & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codiva")).ToString & "|)."))
              Exit Sub
            End If
            grvRighe.NTSGetCurrentDataRow("ec_preziva") = NTSCDec(arrPrec(3))
            grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(arrPrec(4))
          Else
            oApp.MsgBoxErr(oApp.Tr(Me, 128776115829156000, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
            Exit Sub
          End If
        Else
          ' A document without VAT scorporo rejects a VAT-inclusive source and copies only the
          ' base price.
          If arrPrec(1).ToUpper = "S" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
            Exit Sub
          End If
          grvRighe.NTSGetCurrentDataRow("ec_prezzo") = NTSCDec(arrPrec(4))
        End If
      End If

      ' All six discounts are copied whichever price branch was taken.
      grvRighe.NTSGetCurrentDataRow("ec_scont1") = NTSCDec(arrPrec(5))
      grvRighe.NTSGetCurrentDataRow("ec_scont2") = NTSCDec(arrPrec(6))
      grvRighe.NTSGetCurrentDataRow("ec_scont3") = NTSCDec(arrPrec(7))
      grvRighe.NTSGetCurrentDataRow("ec_scont4") = NTSCDec(arrPrec(8))
      grvRighe.NTSGetCurrentDataRow("ec_scont5") = NTSCDec(arrPrec(9))
      grvRighe.NTSGetCurrentDataRow("ec_scont6") = NTSCDec(arrPrec(10))

      ' When the focused cell is one of the fields just written, its editor is given the row's new
      ' value, so the cell does not keep showing the old one.
      Select Case grvRighe.FocusedColumn.Name
        Case "ec_prezzo", "ec_preziva", "ec_prezvalc", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
          grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow(grvRighe.FocusedColumn.Name))
      End Select

    Catch ex As Exception
      ' The row keeps any fields written before the exception, because nothing is rolled back.
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Opens FRMVESCAL on the CORPOIMP rows whose ec_prriga equals the current row's ec_riga. After
  ''' the dialog closes, it merges the result back, revalues the production load and saves the row
  ''' again.
  ''' </summary>
  Public Overridable Sub tlbScarCollegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScarCollegati.ItemClick
    '---------------------------------
    'Variabili locali  
    '---------------------------------
    Dim dsScarCollegati As New DataSet
    Dim frm As FRMVESCAL = Nothing
    Dim i As Integer = 0
    ' Default sort. nOrdrig values 0 to 3 pick the column, and any other value keeps ec_riga.
    Dim strSort As String = "ec_riga"
    Dim drwCopia As DataRow
    Dim strError As String

    Try

      '---------------------------------------------------------
      '--- Istanzio la maschera che ricerca gli scarichi collegati alla riga corrente
      '---------------------------------------------------------
      frm = NTSNewFormModal("FRMVESCAL")

      '---------------------------------------------------------
      '--- Solo se Carichi da Produzione
      '---------------------------------------------------------
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString.ToUpper <> "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115878920000, "Funzione disponibile solo per 'Scarichi a produzione'"))
        Exit Sub
      End If

      '****************************************************************************
      '--- Validazione del controllo, ripristino il lastcontrol e forzo la cancellazione
      '****************************************************************************
      ValidaLastControl()

      ' The current row is saved before its linked rows are moved. If the save fails, nothing is
      ' touched.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116039982000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116216456000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116230808000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ' The Finally block restores the cursor on every exit, including the early Exit Subs.
      Me.Cursor = Cursors.WaitCursor

      '****************************************************************************
      'Variabili di pagina per lo 'Scarico Collegato'
      '****************************************************************************
      oCleBoll.dtrHT = grvRighe.NTSGetCurrentDataRow

      '---------------------------------------------------------
      '--- Preparo una copia dello schema del DS
      '---------------------------------------------------------
      dsScarCollegati.Tables.Add(dsBoll.Tables("CORPOIMP").Clone)

      Select Case oCleBoll.nOrdrig
        Case 0
          strSort = "ec_riga"
        Case 1
          strSort = "ec_codart"
        Case 2
          strSort = "ec_descr"
        Case 3
          strSort = "ec_commeca"
      End Select

      '---------------------------------------------------------
      '--- Importo dal DS principale
      '---------------------------------------------------------
      For Each drwCopia In dsBoll.Tables("CORPOIMP").Select("ec_prriga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, strSort & " ASC, ec_riga ASC")
        dsScarCollegati.Tables("CORPOIMP").ImportRow(drwCopia)
        drwCopia.Delete()
      Next
      ' AcceptChanges removes the deleted rows from the main table for good, and also commits any
      ' other pending CORPOIMP change.
      dsBoll.Tables("CORPOIMP").AcceptChanges()

      '---------------------------------------------------------
      '--- Inizializzo la maschera, lanciando la maschera con un DS contenente solo gli scarichi relativi
      '---------------------------------------------------------
      frm.oCleBoll = oCleBoll
      frm.dttUm = dttUm
      frm.bEt_Scorpo = ckEt_scorpo.Checked
      frm.nEt_valuta = NTSCInt(edEt_valuta.Text)
      frm.nEt_listino = NTSCInt(edEt_listino.Text)
      frm.dtEt_datdoc = NTSCDate(edet_datdoc.Text)
      frm.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
      frm.strSerieDoc = edSerieDoc.Text
      frm.lNumdoc = NTSCInt(edNumDoc.Text)
      frm.nEt_magaz = NTSCInt(edEt_magaz.Text)
      frm.lEt_conto = NTSCInt(edEt_conto.Text)
      frm.InitEntity(oMenu, Nothing, dsScarCollegati)
      frm.ShowDialog()
      grvRighe.Focus()
      '---------------------------------------------------------
      '--- Aggiungo ogni riga, o le elimino se cancellata
      '--- sul ds principale
      '--- N.B.: Quando sulla maschera si cancella una riga
      '--- consente il ripristino, segnandola cancellata
      '--- quindi non può essere accodata al ds principale
      '---------------------------------------------------------
      For i = dsScarCollegati.Tables("CORPOIMP").Rows.Count - 1 To 0 Step -1
        If dsScarCollegati.Tables("CORPOIMP").Rows(i).RowState <> DataRowState.Deleted Then
          If NTSCInt(dsScarCollegati.Tables("CORPOIMP").Rows(i)("ec_riga")) > 0 Then
            dsBoll.Tables("CORPOIMP").ImportRow(dsScarCollegati.Tables("CORPOIMP").Rows(i))
          Else
            dsScarCollegati.Tables("CORPOIMP").Rows(i).Delete()
          End If
        End If
      Next
      dsScarCollegati.Tables.Clear()
      ' Imported rows become Unchanged here, so the header change is signalled through
      ' bHasChangesET instead.
      dsBoll.Tables("CORPOIMP").AcceptChanges()

      '****************************************************************************
      '--- Setto il flag di Cambiamento nel DS della 'classe/classi'
      '****************************************************************************
      oCleBoll.bHasChangesET = True

      '****************************************************************************
      '--- Procedo alla valorizzazione dei costi
      '****************************************************************************
      oCleBoll.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
      oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

      If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
        ' The notice appears only when oCleBoll.bModPM is set and the row has a project task.
        If oCleBoll.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_pmtaskid")) > 0 Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 128776116291998000, "ATTENZIONE:" & vbCrLf & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
        End If

        oCleBoll.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

        ' A failed save leaves AbilitaDisabilitaRigaNum uncalled for this click.
        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      End If

      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Runs on every exit: disposes the dialog, restores the cursor and clears the parent-row
      ' reference.
      If Not frm Is Nothing Then frm.Dispose()
      frm = Nothing
      Me.Cursor = Cursors.Default
      oCleBoll.dtrHT = Nothing
    End Try

  End Sub

  ''' <summary>
  ''' Same move-edit-merge pattern as the linked CORPOIMP rows, applied to the LAVCENT processing
  ''' rows with lce_riga equal to the current ec_riga, ordered by lce_rigaa and edited in FRMVELAVC.
  ''' Only oCleBoll is handed to the dialog.
  ''' </summary>
  Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLavCollegate.ItemClick
    '---------------------------------
    'Variabili locali  
    '---------------------------------
    Dim dsLavEsterne As New DataSet
    Dim drwSelectLav() As DataRow
    Dim drwCopia() As DataRow
    Dim drwSelect() As DataRow
    Dim frm As FRMVELAVC = Nothing
    Dim i As Integer = 0
    Dim iNumSelect As Integer = 0
    drwCopia = Nothing
    drwSelect = Nothing
    drwSelectLav = Nothing
    Dim strError As String

    Try

      '---------------------------------------------------------
      '--- Istanzio la gestione lavorazioni
      '---------------------------------------------------------
      frm = NTSNewFormModal("FRMVELAVC")

      '------------------------
      'Solo se carichi da produzione
      '------------------------
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString.ToUpper <> "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115897640000, "Funzione disponibile solo per 'Carichi da produzione'"))
        Exit Sub
      End If

      '*******************************************
      ' 1) Salvo la riga corrente 
      '*******************************************
      ValidaLastControl()

      ' The row is saved before the checks, so a failed save stops the handler before any focus
      ' message.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      '*******************************************
      ' 2) I controlli
      '*******************************************
      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116059014000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116117240000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116131280000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ValidaLastControl()

      Me.Cursor = Cursors.WaitCursor

      '*******************************************
      ' 3) Variabili di pagina per lo 'Scarico Collegato'
      '*******************************************
      oCleBoll.dtrHT = grvRighe.NTSGetCurrentDataRow

      '-------------------------------------------------------------------------
      ' Rendo permanenti le 'variazioni' fatta al dattatable
      '-------------------------------------------------------------------------
      dsBoll.Tables("LAVCENT").AcceptChanges()

      '*******************************************
      ' 4) Preparo una copia dello schema del DS
      '*******************************************
      dsLavEsterne.Tables.Add(dsBoll.Tables("LAVCENT").Clone)

      '*******************************************
      ' 5) Importo dal DS principale
      '*******************************************
      drwSelectLav = dsBoll.Tables("LAVCENT").Select("lce_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString, "lce_rigaa")

      ' Each selected row is copied into the temporary table and then marked Deleted in the main
      ' one.
      For i = 0 To drwSelectLav.Length - 1
        dsLavEsterne.Tables("LAVCENT").ImportRow(drwSelectLav(i))
        drwSelectLav(i).Delete()
      Next

      dsBoll.Tables("LAVCENT").AcceptChanges()
      ' Imported rows become Unchanged in the temporary table. A Delete made in the dialog then
      ' leaves them in Deleted state rather than removing them, and step 7 skips them.
      dsLavEsterne.Tables("LAVCENT").AcceptChanges()

      '*******************************************
      ' 6) Inizializzo la maschera
      '*******************************************
      frm.oCleBoll = oCleBoll
      frm.InitEntity(oMenu, Nothing, dsLavEsterne)
      frm.ShowDialog()
      grvRighe.Focus()

      '*******************************************
      ' 7) Cancello o accodo nuova riga di griglia al ds principale 
      '*******************************************
      For i = dsLavEsterne.Tables("LAVCENT").Rows.Count - 1 To 0 Step -1
        If dsLavEsterne.Tables("LAVCENT").Rows(i).RowState <> DataRowState.Deleted Then

          If NTSCInt(dsLavEsterne.Tables("LAVCENT").Rows(i)("lce_rigaa")) > 0 Then
            dsBoll.Tables("LAVCENT").ImportRow(dsLavEsterne.Tables("LAVCENT").Rows(i))
          Else
            dsLavEsterne.Tables("LAVCENT").Rows(i).Delete()
          End If

        End If
      Next

      dsLavEsterne.Tables.Clear()
      dsBoll.Tables("LAVCENT").AcceptChanges()

      '*******************************************
      ' 8) Setto il flag di Cambiamento nel DS della 'classe/classi'
      '*******************************************
      oCleBoll.bHasChangesET = True

      '****************************************************************************
      '--- Procedo alla valorizzazione dei costi
      '****************************************************************************
      oCleBoll.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
      oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

      If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
        If oCleBoll.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_pmtaskid")) > 0 Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 128776116308378000, "ATTENZIONE:" & vbCrLf & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
        End If

        oCleBoll.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

        If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      End If

      '****************************************************************************
      '--- Gestione Abilita/disabilita riga con numerazione
      '****************************************************************************
      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      ' Rolls LAVCENT back to its state at the most recent AcceptChanges before the error is
      ' reported.
      dsBoll.Tables("LAVCENT").RejectChanges()
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not frm Is Nothing Then frm.Dispose()
      frm = Nothing
      Me.Cursor = Cursors.Default
      oCleBoll.dtrHT = Nothing
    End Try

  End Sub

  ''' <summary>
  ''' Opens the bill of materials for the current row's article in BSDBDIBA, or offers to create one
  ''' when ValCodiceDb finds none.
  ''' </summary>
  Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDB.ItemClick
    '---------------------------------
    'Variabili locali  
    '---------------------------------
    Dim strLanc As String = ""
    Dim strError As String

    Try
      '26/06/2018: Impostazione corretta della data visualizzazione della data del DB e del formato dell'anno ecc.. 
      '            invocazione del DB aggiornata
      If RigaConArticoloOk(False) = False Then Exit Sub
      ' strLanc is built as "APRI;" plus the article code padded or cut to CodartMaxLen, the
      ' header date as dd/MM/yyyy, the ec_commeca value as nine digits, and a fixed nine-zero
      ' field. For example, ec_commeca 42 becomes "000000042", and 1234567890 keeps its last nine
      ' digits, "234567890".
      If oMenu.ValCodiceDb(grvRighe.NTSGetCurrentDataRow("ec_codart").ToString, DittaCorrente, "DISTBAS", "S", "", Nothing, "", "", "") Then
        strLanc = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen) & "," & _
                  NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")).ToString("dd/MM/yyyy") & "," & _
                  Strings.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_commeca")).ToString.PadLeft(9, "0"c), 9) & ",000000000"
      Else
        ' The question defaults to No. Yes builds a "NUOV;" launch string with only the padded
        ' article code, and No leaves without opening anything.
        If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130954191811948062, "Non esiste la distinta base per l'articolo selezionato." & vbCrLf & "Creare una nuova distinta?")) = DialogResult.Yes Then
          strLanc = "NUOV;" & grvRighe.NTSGetCurrentDataRow("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
        Else
          Exit Sub
        End If
      End If
      ' The launch string reaches the bill-of-materials program as its startup argument.
      oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), DittaCorrente, "", "", Nothing, strLanc, True, True)
    Catch ex As Exception
      strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region " Funzioni Generali "

#End Region

#Region " Funzioni di gestione del fuoco "

#End Region

End Class
