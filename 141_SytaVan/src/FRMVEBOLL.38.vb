' Implements three toolbar commands of the document form, each acting on the grid row currently
' selected in grvRighe: saving the row's price conditions, editing its CONAI movements, and
' editing its matricole. Each handler first checks the header and the row and stops with an error
' message on the first failed check. It then fills a CLE__CLDP parameter object from the row's ec_
' fields and opens a child form through oMenu.RunChild. The CONAI and matricole handlers first
' save the document through oCleBoll.RecordSalva. They then exchange rows with the child through a
' separate DataSet and merge the results back into dsBoll afterwards.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLDOCU

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  ''' <summary>
  ''' Copies the pricing data of the current row into a one-row table and passes it to FRMVECOPA as
  ''' ctlPar1, with bPar1 set to False.
  ''' </summary>
  Public Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
    Dim obj As New CLE__CLDP
    Dim dttCond As DataTable = New DataTable
    Dim nCodLavo As Integer = 0
    Dim dtrLavCent() As DataRow = Nothing
    Dim nPrezzo As Decimal = 0
    Dim bNonSalvareConCondDiArt_A As Boolean

    ' The option is read as a number, so its default "0" turns the flag off and any non-zero value
    ' turns it on.
    bNonSalvareConCondDiArt_A = Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "No_Salva_Cond_Art_D", "0", "".PadLeft(0), "0")) <> 0

    Try
      ' RigaConArticoloOk(False) returning False ends the handler before any other check runs.
      If RigaConArticoloOk(False) = False Then Exit Sub

      With oCleBoll
        ' Documents whose et_tipork is "T" are accepted only when oCleBoll.bTerzista is set. Every
        ' other document type passes this check.
        If .dttET.Rows(0).Item("et_tipork").ToString = "T" And Not .bTerzista Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))
          Exit Sub
        End If
      End With

      ' Rows whose ec_flkit is "A" or "T" are rejected. The value is trimmed first, so padded
      ' codes still match.
      If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_flkit")).Trim = "A" Or NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_flkit")).Trim = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131324218985112807, "Funzionalità non consentita in presenza di una riga kit fittizia"))
        Exit Sub
      End If
      ' The ec_descalcprz text is checked only when bNoInserisciArtPromo is set. With the flag
      ' off, rows from a promotion pass.
      If oCleBoll.bNoInserisciArtPromo = True Then
        If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_descalcprz")).Contains("Promozione N°") = True Then
          oApp.MsgBoxErr(oApp.Tr(Me, 133059114052137370, "Funzionalità non consentita per gli articoli provenienti da promozione"))
          Exit Sub
        End If
      End If

      Dim sCodArt As String = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart")).ToUpper

      ' Only the article code "D" (compared in upper case) is affected by the option read above.
      ' For that code the handler ends silently, without a message.
      If sCodArt = "D" Then
        If bNonSalvareConCondDiArt_A = True Then
          Exit Sub
        End If
      End If

      ValidaLastControl()

      ' The column names and types form the layout handed to FRMVECOPA. The rows are filled by
      ' name below, so renaming a column here must be matched there.
      dttCond.Columns.Add("conto", GetType(Integer))
      dttCond.Columns.Add("coddest", GetType(Integer))
      dttCond.Columns.Add("valuta", GetType(Integer))
      dttCond.Columns.Add("agente", GetType(Integer))
      dttCond.Columns.Add("agente2", GetType(Integer))
      dttCond.Columns.Add("agente3", GetType(Integer))
      dttCond.Columns.Add("agente4", GetType(Integer))
      dttCond.Columns.Add("agente5", GetType(Integer))
      dttCond.Columns.Add("datdoc", GetType(String))
      dttCond.Columns.Add("codart", GetType(String))
      dttCond.Columns.Add("fase", GetType(Integer))
      dttCond.Columns.Add("quant", GetType(Decimal))
      dttCond.Columns.Add("prezzo", GetType(Decimal))
      dttCond.Columns.Add("prezvalc", GetType(Decimal))
      dttCond.Columns.Add("prznet", GetType(String))
      dttCond.Columns.Add("perqta", GetType(Integer))
      dttCond.Columns.Add("ump", GetType(String))
      dttCond.Columns.Add("scont1", GetType(Decimal))
      dttCond.Columns.Add("scont2", GetType(Decimal))
      dttCond.Columns.Add("scont3", GetType(Decimal))
      dttCond.Columns.Add("scont4", GetType(Decimal))
      dttCond.Columns.Add("scont5", GetType(Decimal))
      dttCond.Columns.Add("scont6", GetType(Decimal))
      dttCond.Columns.Add("provv", GetType(Decimal))
      dttCond.Columns.Add("provv2", GetType(Decimal))
      dttCond.Columns.Add("provv3", GetType(Decimal))
      dttCond.Columns.Add("provv4", GetType(Decimal))
      dttCond.Columns.Add("provv5", GetType(Decimal))
      dttCond.Columns.Add("codlavo", GetType(Integer))
      dttCond.Columns.Add("codtpro", GetType(Integer))
      dttCond.Columns.Add("stasino", GetType(String))
      dttCond.Columns.Add("tipork", GetType(String))

      With oCleBoll
        ' For "T" documents, nCodLavo takes lce_codlavo from the first LAVCENT row of the current
        ' line, sorted by lce_riga and then lce_rigaa. It stays 0 when no such row exists or the
        ' document type is different.
        If .dttET.Rows(0).Item("et_tipork").ToString = "T" Then
          nCodLavo = 0
          dtrLavCent = dsBoll.Tables("LAVCENT").Select("lce_riga = " & grvRighe.NTSGetCurrentDataRow().Item("ec_riga").ToString, "lce_riga, lce_rigaa")
          If dtrLavCent.Length > 0 Then
            nCodLavo = NTSCInt(dtrLavCent(0).Item("lce_codlavo"))
          End If
        End If
      End With

      ' When ckEt_scorpo is checked the VAT-inclusive price ec_preziva is sent; otherwise
      ' ec_prezzo is sent.
      If ckEt_scorpo.Checked = True Then
        nPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_preziva"))
      Else
        nPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_prezzo"))
      End If

      ' The table holds exactly one row, so every value below goes into Rows(0).
      dttCond.Rows.Add(dttCond.NewRow())
      With dttCond.Rows(0)
        .Item("conto") = NTSCInt(DirectCast(edEt_conto, NTSTextBox).Text)
        .Item("coddest") = NTSCInt(DirectCast(edEt_coddest, NTSTextBox).Text)
        .Item("valuta") = NTSCInt(DirectCast(edEt_valuta, NTSTextBox).Text)
        .Item("datdoc") = NTSCDate(DirectCast(edet_datdoc, NTSTextBox).Text).ToShortDateString
        .Item("codart") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart"))
        .Item("fase") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_fase"))

        ' With ec_umprz equal to "S", the unit and quantity come from ec_unmis and ec_colli. Any
        ' other value uses ec_ump and ec_quant.
        If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_umprz")).Trim = "S" Then
          .Item("ump") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_unmis"))
          .Item("quant") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_colli"))
        Else
          .Item("ump") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_ump"))
          .Item("quant") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant"))
        End If

        .Item("prezzo") = nPrezzo
        .Item("prezvalc") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_prezvalc"))
        .Item("prznet") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_flprznet"))
        .Item("perqta") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_perqta"))
        .Item("scont1") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont1"))
        .Item("scont2") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont2"))
        .Item("scont3") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont3"))
        .Item("scont4") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont4"))
        .Item("scont5") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont5"))
        .Item("scont6") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont6"))
        .Item("agente") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codagen"))
        .Item("agente2") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codagen2"))
        .Item("agente3") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codagen3"))
        .Item("agente4") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codagen4"))
        .Item("agente5") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codagen5"))
        .Item("provv") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_provv"))
        .Item("provv2") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_provv2"))
        .Item("provv3") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_provv3"))
        .Item("provv4") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_provv4"))
        .Item("provv5") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_provv5"))
        .Item("codlavo") = nCodLavo
        .Item("codtpro") = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_codtpro"))
        .Item("stasino") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_stasino"))
        .Item("tipork") = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_tipork"))
      End With
      ' AcceptChanges leaves the single row in the Unchanged state before the table is handed
      ' over.
      dttCond.AcceptChanges()

      ' The child receives the company, the calling program name and the conditions table. Nothing
      ' returned by FRMVECOPA is read back here.
      obj.Ditta = DittaCorrente
      obj.strNomProg = "BNVEBOLL"
      obj.ctlPar1 = dttCond
      obj.bPar1 = False

      oMenu.RunChild("SytaVan", "FRMVECOPA", "", DittaCorrente, "", "BNVECOPA", obj, "", True, True)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Moves the current row's MOVCONA records into a separate DataSet and lets FRMCNMOVC edit them.
  ''' It then puts the surviving records back into dsBoll and marks the header as changed.
  ''' </summary>
  Public Overridable Sub tlbDettConai_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbDettConai.ItemClick
    Dim dsPassaggio As New DataSet
    Dim i As Integer = 0
    Dim obj As CLE__CLDP = Nothing

    Try
      Dim strTipoBL As String

      With oCleBoll
        ' The checks run in order: module available, CONAI enabled on the header account, document
        ' type allowed, and not a VAT-inclusive (scorporo) document.
        If Not .bConai Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128697625573750000, "Modulo CONAI non disponibile"))
          Exit Sub
        End If

        If .dttEt_conto.Rows(0).Item("an_gescon").ToString = "N" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128697625926093750, "Il cliente/fornitore indicato in testata, non ha attiva la gestione CONAI."))
          Exit Sub

        ElseIf cbTipoDoc.SelectedValue = "T" Or (Not .bDocEmesso And .dttEt_conto.Rows(0).Item("an_tipo").ToString = "F") Or _
               (.bDocEmesso And (Not (cbTipoDoc.SelectedValue <> "W" AndAlso cbTipoDoc.SelectedValue <> ")") OrElse cbTipoDoc.SelectedValue = "Z")) Then

          ' Reached for document type "T", for a document that is not emitted (bDocEmesso false)
          ' whose header account has an_tipo "F", or for an emitted document whose type is "W",
          ' ")" or "Z".
          oApp.MsgBoxErr(oApp.Tr(Me, 128697626958125000, "Gestione CONAI non attiva su questo tipo di documento."))
          Exit Sub

        ElseIf ckEt_scorpo.Checked = True Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128697626969062500, "Gestione CONAI non disponibile su documenti di tipo iva compresa (scorporo)."))
          Exit Sub

        End If

        ' A blank TipiBFConai option allows every et_tipobf.
        strTipoBL = NTSCStr(.oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "TipiBFConai", "", ".", ""))
        If strTipoBL.Trim <> "" Then
          ' Spaces are removed and commas added at both ends, so "1, 3" becomes ",1,3,". A search
          ' for ",3," then cannot match inside a code such as "13".
          strTipoBL = ("," & strTipoBL.Trim.Replace(" ", "") & ",")
          If Not strTipoBL.Contains("," & NTSCStr(.dttET.Rows(0).Item("et_tipobf")) & ",") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128697626969062501, "Gestione CONAI disabilitata per questo tipo bolla fattura."))
            Exit Sub
          End If
        End If
      End With

      ' The grid must have the focus and a current row with a non-blank article code before the
      ' article's settings are read.
      If grRighe.Focused = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115978986000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116148284000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116165132000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ' Only articles whose ar_gescon is "P" go on. The code is shown between pipes inside the
      ' message.
      If oCleBoll.GetMemDttArti(grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString).Rows(0).Item("ar_gescon").ToString <> "P" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128697627604218750, "Per l'articolo '|" & grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString & "|' non è prevista una gestione CONAI sulla 'Prima cessione'."))
        Exit Sub
      End If

      ValidaLastControl()

      ' If the document cannot be saved, the handler ends before any MOVCONA row is moved.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub   'Salvo il documento

      Cursor = Cursors.WaitCursor

      ' Clone copies only the MOVCONA schema, so dsPassaggio starts empty. It is then filled with
      ' the rows that match both mma_riga and mma_tipork of the current line.
      dsPassaggio.Tables.Add(dsBoll.Tables("MOVCONA").Clone())
      dsPassaggio.Tables(0).TableName = "MOVCONA"

      ' Each matching row is imported into dsPassaggio and deleted from dsBoll, so the child form
      ' edits the only copy of those records.
      For i = 0 To dsBoll.Tables("MOVCONA").Rows.Count - 1
        If NTSCInt(dsBoll.Tables("MOVCONA").Rows(i).Item("mma_riga")) = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")) And _
                  NTSCStr(dsBoll.Tables("MOVCONA").Rows(i).Item("mma_tipork")) = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_tipork")) Then
          dsPassaggio.Tables("MOVCONA").ImportRow(dsBoll.Tables("MOVCONA").Rows(i))
          dsBoll.Tables("MOVCONA").Rows(i).Delete()
        End If
      Next

      ' AcceptChanges removes the rows deleted above from dsBoll, so they cannot be saved twice
      ' when the edited copies come back.
      dsBoll.Tables("MOVCONA").AcceptChanges()

      'Passaggio dataset e richiamo funzione gestione movimenti conai collegato alla riga di griglia
      obj = New CLE__CLDP
      ' The child gets the row key (tipork, year, series, number, line), both DataSets, the
      ' quantity, the contribution price list and the article code.
      obj.Ditta = DittaCorrente
      obj.strNomProg = "BNVEBOLL"
      obj.strPar1 = grvRighe.NTSGetCurrentDataRow().Item("ec_tipork").ToString
      obj.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_anno"))
      obj.strPar2 = grvRighe.NTSGetCurrentDataRow().Item("ec_serie").ToString
      obj.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_numdoc"))
      obj.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga"))
      obj.ctlPar1 = dsPassaggio
      obj.ctlPar2 = dsBoll
      obj.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant"))
      ' nConaiListinoContributo comes from oCleBoll, not from the grid row.
      obj.dPar5 = oCleBoll.nConaiListinoContributo
      obj.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart"))

      oMenu.RunChild("SytaVan", "FRMCNMOVC", "", DittaCorrente, "", "BNCNMOVC", obj, "", True, True)

      grvRighe.Focus()

      ' Rows the child deleted are skipped. Rows with mma_riga greater than 0 are imported back
      ' into dsBoll, and rows with 0 or less are deleted from dsPassaggio, so they are dropped.
      For i = 0 To dsPassaggio.Tables("MOVCONA").Rows.Count - 1
        If Not dsPassaggio.Tables("MOVCONA").Rows(i).RowState = DataRowState.Deleted Then
          If NTSCInt(dsPassaggio.Tables("MOVCONA").Rows(i).Item("mma_riga")) > 0 Then
            dsBoll.Tables("MOVCONA").ImportRow(dsPassaggio.Tables("MOVCONA").Rows(i))
          Else
            dsPassaggio.Tables("MOVCONA").Rows(i).Delete()
          End If
        End If
      Next

      ' After the merge, dsPassaggio is emptied and dsBoll accepts the imported rows.
      ' SetHasChangesET marks the document as modified even though only MOVCONA rows changed.
      dsPassaggio.Tables.Clear()
      dsBoll.Tables("MOVCONA").AcceptChanges()
      oCleBoll.SetHasChangesET = True

      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      ' Resetting the cursor in Finally also restores it after an early Exit Sub or an error.
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Opens FRMMGMATR for the current row after checking the row and the document type. The data
  ''' goes through a DataSet filled by ApriMatricoleCollegateRiga and written back by
  ''' SalvaMatricoleCollegateRiga.
  ''' </summary>
  Public Overridable Sub tlbDetMatricole_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbDetMatricole.ItemClick
    Dim dsPassaggio As New DataSet
    Dim obj As CLE__CLDP = Nothing
    Dim dttPassaggio As New DataTable

    Try
      'Prima di tutto, verifiche sulla riga da cui sono partito..
      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116182136000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If
      If grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116201012000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If
      ' Only the value "N" of xxo_gestmatr blocks the command. Blank or other values go on.
      If grvRighe.NTSGetCurrentDataRow().Item("xxo_gestmatr").ToString = "N" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055184504943709, "L'articolo non è gestito a matricole"))
        Exit Sub
      End If


      ' Document types "W" and ")" go on only when the matching oCleBoll setting is non-zero.
      ' Other types skip both checks.
      If cbTipoDoc.SelectedValue = "W" Then
        If oCleBoll.nGestioneMatricSuNoteDiPrel = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 133178406983065101, "Attenzione!" & vbCrLf & _
                           "Impossibile inserire matricole su documenti di tipo 'Nota di Prelievo'."))
          Exit Sub
        End If
      End If

      If cbTipoDoc.SelectedValue = ")" Then
        If oCleBoll.nGestioneMatricSuNoteDiArrivo = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 133178407207429840, "Attenzione!" & vbCrLf & _
                           "Impossibile inserire matricole su documenti di tipo 'Nota di Arrivo'."))
          Exit Sub
        End If
      End If

      ValidaLastControl()
      ' The document is saved before the matricole are opened. A failed save ends the handler with
      ' the cursor unchanged.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
      ' From this point an early exit, including a False result from ApriMatricoleCollegateRiga,
      ' still resets the cursor through Finally.
      Cursor = Cursors.WaitCursor

      'OK, mi sono sincerato che possa procedere. Passo alla costruzione del dataset dei parametri da passare fda
      'a mgmatr.
      If Not oCleBoll.ApriMatricoleCollegateRiga(grvRighe.NTSGetCurrentDataRow(), dsPassaggio) Then Exit Sub
      obj = New CLE__CLDP
      obj.Ditta = DittaCorrente
      obj.strNomProg = "BNVEBOLL"
      obj.strPar1 = grvRighe.NTSGetCurrentDataRow().Item("ec_tipork").ToString
      obj.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_anno"))
      obj.strPar2 = grvRighe.NTSGetCurrentDataRow().Item("ec_serie").ToString
      obj.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_numdoc"))
      obj.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga"))
      obj.ctlPar1 = dsPassaggio  'rs_values
      obj.ctlPar2 = dsBoll       'r_data
      obj.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant")) 'd_values
      ' dPar5 takes the row's xxo_esist as an integer, while dPar4 keeps the quantity as a
      ' decimal.
      obj.dPar5 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("xxo_esist"))

      obj.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart"))
      obj.bAddNew = oCleBoll.bNew

      '18/06/2009 ho aggiunto gestione lotto e fase in fondo al parametro passato.
      obj.ctlPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_fase"))
      ' Phase and both warehouses are passed as integers in ctlPar3 to ctlPar5, and the lot is
      ' passed in strCin.
      obj.ctlPar4 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_magaz"))
      obj.ctlPar5 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_magaz2"))

      obj.strCin = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("xxo_lottox"))
      '18/06/2009

      obj.strCodPdc = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_ubicaz")) 'ubicazione
      obj.strAlfpar = ""

      ' strAlfpar keeps its blank value unless ec_ubicaz2 is neither DBNull nor blank. In that
      ' case the second location is passed unchanged.
      If Not grvRighe.NTSGetCurrentDataRow().Item("ec_ubicaz2").Equals(DBNull.Value) Then

        If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_ubicaz2")).Trim <> "" Then
          obj.strAlfpar = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_ubicaz2"))
        End If

      End If

      oMenu.RunChild("SytaVan", "FRMMGMATR", "", DittaCorrente, "", "BNMGMATR", obj, "", True, True)
      grvRighe.Focus()

      ' SalvaMatricoleCollegateRiga receives the same row and DataSet given to the child.
      ' AbilitaDisabilitaRigaNum runs only when it returns True.
      If Not oCleBoll.SalvaMatricoleCollegateRiga(grvRighe.NTSGetCurrentDataRow(), dsPassaggio) Then Exit Sub
      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

End Class
