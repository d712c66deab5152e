' Completes a receipt from production by turning its picking rows into the lines of the source
' document and then saving that document. The picking rows are read, checked against each
' article's location rules, and merged by origin line. The source document is then opened in
' oCleBoll, and its existing lines are kept only as a snapshot, used later to find old values and
' to add up quantities. The lines are rebuilt from the picking rows, together with serial numbers
' and size-grid quantities, and each gets its closing flag. After the save, lot numbers and
' handling units are refreshed from an unmerged copy of the picking rows.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS


Partial Public Class CLERMRICM
  Inherits CLE__BASE

  ''' <summary>
  ''' Returns True only when the document is saved and the lot and handling-unit updates after the
  ''' save succeed. Every check that fails returns False at once, and some of them first raise a
  ''' remote event with a message. An exception goes to GestError: it is either rethrown as
  ''' NTSException, or it is reported through a remote event, and the function then ends with the
  ''' default Boolean value, False.
  ''' </summary>
  Public Overridable Function Completa(ByVal dtrEstremi As DataRow) As Boolean
    ' **************************************************
    ' Completa una ricezione da produzione
    ' **************************************************
    Dim dtsRicm As New DataSet
    Dim dtsDoc As New DataSet
    Dim dttEcAppogg As New DataTable
    Dim dttLaq As New DataTable
    Dim dttSugPrelGrp As New DataTable
    Dim dttEcRicv As New DataTable
    Dim dttEcSugPrel As New DataTable
    Dim dttArt As New DataTable
    Dim dttmpPicking As New DataTable
    Dim i, u, p, lotto, r As Integer
    Dim dtrEc As DataRow()
    Dim dtrMp As DataRow()
    Dim oGroupBy As New CLEGROUPBY
    Dim strSalcon As String = ""
    Dim decQuantevad, decQtadisimp As Decimal
    Dim dtrTctagl As DataRow()
    Dim dttTarghe As DataTable
    Dim oArgs As NTSEventArgs
    Dim dtrTMP As DataRow
    Dim indArrRif As Integer

    Try
      ' The "T" mode fills dtsRicm, including the MOVPIC table of picking rows that drives the
      ' rest of the method.
      If Not LeggiRicm(dtrEstremi, "T", dtsRicm, False) Then
        Return False
      End If

      ' *** Verifica del codice ubicazione con quanto presente nei dati di master
      For i = 0 To dtsRicm.Tables("MOVPIC").Rows.Count - 1
        With dtsRicm.Tables("MOVPIC").Rows(i)
          ' Rows with no counted quantity skip the location check, because they are removed before
          ' the document is built.
          If NTSCDec(.Item("mp_quantriscr")) = 0 Then
            Continue For
          End If
          'tabella articoli
          If Not oCldRicm.ValCodiceDb(NTSCStr(.Item("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") Then
            Return False
          End If
          ' The location check applies only when the article's ar_gesubic is "S". A failed article
          ' lookup stops the method before this point.
          If NTSCStr(dttArt.Rows(0).Item("ar_gesubic")) = "S" Then
            ' A location made only of blanks and dashes counts as missing. For example, "--- "
            ' trims to an empty string and fails.
            If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {"-"c}) = "" Then
              Return False
            End If
            ' For location-managed articles, TrascoUbicaz must accept the location in the row's
            ' own warehouse, mm_magaz.
            If Not TrascoUbicaz(NTSCStr(.Item("mp_ubicaz")), NTSCInt(.Item("mm_magaz"))) Then
              Return False
            End If
          End If
        End With
      Next i

      ' Copied before merging and before zero rows are dropped, so the lot and handling-unit
      ' updates after the save see every original picking row.
      dttmpPicking = dtsRicm.Tables("MOVPIC").Copy
      'ASSOCIO UNA RIGA QUANDO TROVO RIGHE UGUALI
      'ordino l'array in modo tale da raggruppare le righe simili
      dtrEc = dtsRicm.Tables("MOVPIC").Select("", "mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga")
      For i = 0 To dtrEc.Length - 1
        For u = i + 1 To dtrEc.Length - 1
          ' Every later row that RigheUguali pairs with row i is folded into row i and deleted.
          ' For example, two rows of 3 and 2 on the same origin line leave one row of 5. A deleted
          ' row can still be compared against later rows in this loop.
          If RigheUguali(dtrEc(i), dtrEc(u)) Then
            dtrEc(i).Item("mp_colliriscr") = NTSCDec(dtrEc(i).Item("mp_colliriscr")) + NTSCDec(dtrEc(u).Item("mp_colliriscr"))
            dtrEc(i).Item("mp_quantriscr") = NTSCDec(dtrEc(i).Item("mp_quantriscr")) + NTSCDec(dtrEc(u).Item("mp_quantriscr"))
            dtrEc(u).Delete()
          End If
        Next u
      Next i

      ' Merged rows are already Deleted and must be skipped, because calling Delete again on them
      ' would fail.
      For i = 0 To dtrEc.Length - 1
        If dtrEc(i).RowState = DataRowState.Deleted Then
          Continue For
        End If
        If NTSCDec(dtrEc(i).Item("mp_quantriscr")) = 0 Then
          dtrEc(i).Delete()
        End If
      Next


      ' AcceptChanges physically removes the deleted rows. The dtrEc array still holds them as
      ' Detached rows, which is why later loops test for both Deleted and Detached.
      dtsRicm.Tables("MOVPIC").AcceptChanges()

      ' The emptiness check comes after merging and dropping zero rows, so a receipt whose rows
      ' net to nothing is refused here.
      If dtsRicm.Tables("MOVPIC").Rows.Count = 0 Then
        oArgs = New NTSEventArgs("", oApp.Tr(Me, 130281188541731751, "Per continuare è necessario aver riscontrato almeno una riga."))
        ThrowRemoteEvent(oArgs)
        Return False
      End If

      ' Apro il documento originale
      With dtrEstremi
        ' ApriDoc loads the document identified by the tm_tipork, tm_anno, tm_serie and tm_numdoc
        ' fields of dtrEstremi into oCleBoll and into dtsDoc.
        If Not oCleBoll.ApriDoc(strDittaCorrente, False, NTSCStr(.Item("tm_tipork")), _
                                  NTSCInt(.Item("tm_anno")), NTSCStr(.Item("tm_serie")), _
                                  NTSCInt(.Item("tm_numdoc")), dtsDoc) Then
          Return False
        End If
        ' The silent flag is set only after the open succeeds.
        CType(oCleBoll, CLEMGDOCU).bInApriDocSilent = True
      End With

      ' Copio le chiavi del documento da creare
      dtrEstremi.Table.TableName = "ESTREMI"
      ' The clone takes the name ESTREMI set just above, and that name also stays on the caller's
      ' table. ImportRow then places a copy of the keys row in the shared set.
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables.Add(dtrEstremi.Table.Clone)
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables("ESTREMI").ImportRow(dtrEstremi)

      ' Aggiungo il codice ditta
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables.Add("DITTA")
      ' The DITTA table holds a single row that carries the current company code in column
      ' xx_ditta.
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables("DITTA").Columns.Add("xx_ditta")
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables("DITTA").Rows.Add(New Object() {strDittaCorrente})
      ' The merged picking rows are also published in dsShared, under the name MOVPIC.
      CType(oCleBoll, CLEMGDOCU).dsShared.Tables.Add(dtsRicm.Tables("MOVPIC").Clone)
      For i = 0 To dtsRicm.Tables("MOVPIC").Rows.Count - 1
        CType(oCleBoll, CLEMGDOCU).dsShared.Tables("MOVPIC").ImportRow(dtsRicm.Tables("MOVPIC").Rows(i))
      Next
      ' Without a header row in dsShared's TESTA table, completion stops without a message.
      If CType(oCleBoll, CLEMGDOCU).dsShared.Tables("TESTA").Rows.Count = 0 Then
        Return False
      End If


      ' The flags are set after ResetVar, so the reset cannot clear them before the save.
      oCleBoll.ResetVar()
      CType(oCleBoll, CLEMGDOCU).bHasChangesET = True
      CType(oCleBoll, CLEMGDOCU).bInCreaDocDaGnor = True
      CType(oCleBoll, CLEMGDOCU).bInDuplicadoc = True
      CType(oCleBoll, CLEMGDOCU).bSaltaAfterInsert = True

      With CType(oCleBoll, CLEMGDOCU).dttET.Rows(0)
        .Item("et_vistato") = "S"
      End With

      ' Imposto il magazzino di testata
      r = NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(0).Item("ec_magaz"))

      ' The original lines are snapshotted before dttEC is cleared. The snapshot is the only later
      ' source for xxo_orultagg, the old closing flag and the grouped original quantities. The
      ' warehouse r, read just above, requires the document to have at least one line, otherwise
      ' the Catch handles the error.
      dttEcSugPrel = CType(oCleBoll, CLEMGDOCU).dttEC.Clone
      For i = 0 To CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1
        dttEcSugPrel.ImportRow(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i))
      Next

      ' The line table and its dependent tables are emptied, so that the saved document holds only
      ' lines rebuilt from the picking rows.
      If Not (CType(oCleBoll, CLEMGDOCU).dttEC Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttEC.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttECIMP Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttECIMP.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttECIMPTC Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttECIMPTC.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttECTC Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttECTC.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttMOVMATR Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttMOVCONA Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttMOVCONA.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttMOVCLA Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttMOVCLA.Clear()
      End If

      If Not (CType(oCleBoll, CLEMGDOCU).dttLAVCENT Is Nothing) Then
        CType(oCleBoll, CLEMGDOCU).dttLAVCENT.Clear()
      End If

      ' xxo_salcon receives the closing flag that the source document had before this receipt.
      CType(oCleBoll, CLEMGDOCU).dttEC.Columns.Add("xxo_salcon") 'colonna usata per campo salcon rif.old
      dtsRicm.Tables("MOVPIC").AcceptChanges()

      ' *** Generazione numero di lotto
      If Not oCldRicm.GeneraLotto(strDittaCorrente, dtsRicm.Tables("MOVPIC")) Then
        Return False
      End If
      ' Lots were generated on the merged MOVPIC rows just above. DatiAggiuntivi then reads each
      ' row, together with the warehouse r, and returns the movement data in dttEcAppogg, the lot
      ' in lotto and the quantity to fulfil in decQtadisimp.
      For i = 0 To dtrEc.Length - 1
        ' Detached rows were removed by the first merge, and Deleted rows were consumed into an
        ' earlier line by the serial-number merge below.
        If Not (dtrEc(i).RowState = DataRowState.Deleted) And Not (dtrEc(i).RowState = DataRowState.Detached) Then
          If Not oCldRicm.DatiAggiuntivi(strDittaCorrente, dtrEc(i), r, dttEcAppogg, lotto, decQtadisimp) Then
            Return False
          End If

          If NTSCDec(dtrEc(i).Item("mp_quantriscr")) <> 0 Then
            If NTSCStr(dtrEc(i).Item("mp_tctaglia")).Trim <> "" Then
              dtrTctagl = Nothing
              dttTarghe = New DataTable

              ' When EsisteRigaTCO finds a line already built for the same size grid, the quantity
              ' is added to that line instead of creating a new one.
              If EsisteRigaTCO(dtrEc(i), CType(oCleBoll, CLEMGDOCU).dttEC, dtrTctagl) Then
                oCldRicm.ValCodiceDb(NTSCStr(dtrEc(i).Item("mp_tcindtagl")), strDittaCorrente, "TABTAGL", "N", "", dttTarghe, "", "", "")

                ' The loop looks for the size column whose tb_destNN value equals the row's size.
                ' For example, a match on tb_dest03 leaves u = 3, so the column used is
                ' ec_quant03.
                For u = 1 To 24
                  If NTSCStr(dttTarghe.Rows(0).Item("tb_dest" & u.ToString("00"))) = NTSCStr(dtrEc(i).Item("mp_tctaglia")) Then
                    Exit For
                  End If
                Next
                ' The line's total quantity and its per-size quantity in dttECTC, found by
                ' ec_riga, both grow by the counted amount.
                dtrTctagl(0).Item("ec_quant") = NTSCDec(dtrTctagl(0).Item("ec_quant")) + NTSCDec(dtrEc(i).Item("mp_quantriscr"))
                dtrTctagl = CType(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & NTSCInt(dtrTctagl(0).Item("ec_riga")))
                dtrTctagl(0).Item("ec_quant" & u.ToString("00")) = NTSCDec(dtrTctagl(0).Item("ec_quant" & u.ToString("00"))) + NTSCDec(dtrEc(i).Item("mp_quantriscr"))
                ' Continue For skips the new-line, serial-number and size steps for this picking
                ' row.
                Continue For
              End If
            End If

            'inserimento del rigo
            CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Add(New Object() {})
            ' The new line is the last row of dttEC. The serial-number and size steps below find
            ' it by that position, so no other row may be added to dttEC between these steps.
            With CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)
              .Item("codditt") = "." 'per evitare blocco giro.
              .Item("codditt") = strDittaCorrente
              ' When DatiAggiuntivi returns a movement row, most fields come from that row.
              ' Quantity, packages, job order, notes, location and size always come from the
              ' picking row.
              If dttEcAppogg.Rows.Count > 0 Then
                .Item("ec_magaz") = dttEcAppogg.Rows(0).Item("mm_magaz")
                .Item("ec_magaz2") = dttEcAppogg.Rows(0).Item("mm_magaz2")
                .Item("ec_causale") = dttEcAppogg.Rows(0).Item("mm_causale")
                .Item("ec_causale2") = dttEcAppogg.Rows(0).Item("mm_causale2")
                .Item("ec_codart") = dttEcAppogg.Rows(0).Item("mm_codart")
                .Item("ec_fase") = dttEcAppogg.Rows(0).Item("mm_fase")
                .Item("ec_descr") = dttEcAppogg.Rows(0).Item("mm_descr")
                .Item("ec_desint") = dttEcAppogg.Rows(0).Item("mm_desint")
                .Item("ec_controp") = dttEcAppogg.Rows(0).Item("mm_controp")
                .Item("ec_contocontr") = dttEcAppogg.Rows(0).Item("mm_contocontr")
                .Item("ec_unmis") = dttEcAppogg.Rows(0).Item("mm_unmis")
                .Item("ec_colli") = dtrEc(i).Item("mp_colliriscr")
                .Item("ec_quant") = dtrEc(i).Item("mp_quantriscr")
                .Item("ec_prezzo") = dttEcAppogg.Rows(0).Item("mm_prezzo")
                .Item("ec_scont1") = dttEcAppogg.Rows(0).Item("mm_scont1")
                .Item("ec_scont2") = dttEcAppogg.Rows(0).Item("mm_scont2")
                .Item("ec_scont3") = dttEcAppogg.Rows(0).Item("mm_scont3")
                .Item("ec_codiva") = dttEcAppogg.Rows(0).Item("mm_codiva")
                .Item("ec_preziva") = dttEcAppogg.Rows(0).Item("mm_preziva")
                .Item("ec_prezvalc") = dttEcAppogg.Rows(0).Item("mm_prezvalc")
                .Item("ec_provv") = dttEcAppogg.Rows(0).Item("mm_provv")
                .Item("ec_commen") = dttEcAppogg.Rows(0).Item("mm_commen")
                .Item("ec_flelab") = dttEcAppogg.Rows(0).Item("mm_flelab")
                .Item("ec_flcom") = dttEcAppogg.Rows(0).Item("mm_flcom")
                .Item("ec_ricimp") = dttEcAppogg.Rows(0).Item("mm_flstat")
                .Item("ec_ortipo") = dttEcAppogg.Rows(0).Item("mm_ortipo")
                .Item("ec_oranno") = dttEcAppogg.Rows(0).Item("mm_oranno")
                .Item("ec_orserie") = dttEcAppogg.Rows(0).Item("mm_orserie")
                .Item("ec_ornum") = dttEcAppogg.Rows(0).Item("mm_ornum")
                .Item("ec_orriga") = dttEcAppogg.Rows(0).Item("mm_orriga")
                .Item("ec_salcon") = dttEcAppogg.Rows(0).Item("mm_salcon")
                .Item("ec_stasino") = dttEcAppogg.Rows(0).Item("mm_stasino")
                .Item("ec_prelist") = dttEcAppogg.Rows(0).Item("mm_prelist")
                .Item("ec_provv2") = dttEcAppogg.Rows(0).Item("mm_provv2")
                .Item("ec_codcfam") = dttEcAppogg.Rows(0).Item("mm_codcfam")
                .Item("ec_commeca") = dtrEc(i).Item("mp_commeca")
                .Item("ec_subcommeca") = dttEcAppogg.Rows(0).Item("mm_subcommeca")
                ' Values set here are overwritten further down in this block: price, discounts,
                ' VAT price, list price, commissions, ec_ricimp and ec_ultagg. The later
                ' assignment wins, so ec_ultagg ends up as today's short date string.
                .Item("ec_valore") = 0 'quantità in jolly
                .Item("ec_lotto") = lotto
                .Item("ec_codcena") = dttEcAppogg.Rows(0).Item("mm_codcena")
                .Item("ec_codvuo") = dttEcAppogg.Rows(0).Item("mm_codvuo")
                .Item("ec_vprovv") = dttEcAppogg.Rows(0).Item("mm_vprovv")
                .Item("ec_vprovv2") = dttEcAppogg.Rows(0).Item("mm_vprovv2")
                .Item("ec_ump") = dttEcAppogg.Rows(0).Item("mm_ump")
                .Item("ec_note") = dtrEc(i).Item("mp_note")
                .Item("ec_misura1") = dttEcAppogg.Rows(0).Item("mm_misura1")
                .Item("ec_misura2") = dttEcAppogg.Rows(0).Item("mm_misura2")
                .Item("ec_misura3") = dttEcAppogg.Rows(0).Item("mm_misura3")
                .Item("ec_ultagg") = dttEcAppogg.Rows(0).Item("mm_ultagg")
                .Item("ec_perqta") = dttEcAppogg.Rows(0).Item("mm_perqta")
                .Item("ec_ubicaz") = dtrEc(i).Item("mp_ubicaz")

                .Item("ec_flkit") = dttEcAppogg.Rows(0).Item("mm_flkit")
                .Item("ec_ktriga") = dttEcAppogg.Rows(0).Item("mm_ktriga")
                .Item("ec_valorev") = dttEcAppogg.Rows(0).Item("mm_valorev")
                .Item("ec_codtpro") = dttEcAppogg.Rows(0).Item("mm_codtpro")
                .Item("ec_flprznet") = dttEcAppogg.Rows(0).Item("mm_flprznet")
                .Item("ec_datini") = dttEcAppogg.Rows(0).Item("mm_datini")
                .Item("ec_datfin") = dttEcAppogg.Rows(0).Item("mm_datfin")
                .Item("ec_prezivav") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_prezivav"))
                .Item("ec_preziva") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_preziva"))
                .Item("ec_prezzo") = dttEcAppogg.Rows(0).Item("mm_prezzo")
                .Item("ec_prelist") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_prelist"))
                .Item("ec_scont1") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont1"))
                .Item("ec_scont2") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont2"))
                .Item("ec_scont3") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont3"))
                .Item("ec_scont4") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont4"))
                .Item("ec_scont5") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont5"))
                .Item("ec_scont6") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_scont6"))
                .Item("ec_ricimp") = dttEcAppogg.Rows(0).Item("mm_flstat")
                .Item("ec_provv") = dttEcAppogg.Rows(0).Item("mm_provv")
                .Item("ec_provv2") = dttEcAppogg.Rows(0).Item("mm_provv2")
                .Item("ec_ultagg") = Now.ToShortDateString
                .Item("ec_tctaglia") = dtrEc(i).Item("mp_tctaglia")
                .Item("ec_tcindtagl") = dtrEc(i).Item("mp_tcindtagl")
                .Item("ec_pmtaskid") = NTSCDec(dttEcAppogg.Rows(0).Item("mm_pmtaskid"))

                ' Only lines that point to an origin line take xxo_orultagg, from the first
                ' snapshot line with the same origin keys. When no snapshot line matches, the
                ' field is left as is.
                If NTSCInt(dttEcAppogg.Rows(0).Item("mm_orriga")) > 0 Then
                  'Se esistente viene passato il campo xxo_orultagg
                  dtrMp = dttEcSugPrel.Select("ec_ortipo = " & CStrSQL(dttEcAppogg.Rows(0).Item("mm_ortipo")) & _
                                              " AND ec_oranno = " & NTSCInt(dttEcAppogg.Rows(0).Item("mm_oranno")) & _
                                              " AND ec_orserie = " & CStrSQL(dttEcAppogg.Rows(0).Item("mm_orserie")) & _
                                              " AND ec_ornum = " & NTSCInt(dttEcAppogg.Rows(0).Item("mm_ornum")) & _
                                              " AND ec_orriga = " & NTSCInt(dttEcAppogg.Rows(0).Item("mm_orriga")))

                  If dtrMp.Length > 0 Then
                    .Item("xxo_orultagg") = dtrMp(0).Item("xxo_orultagg")
                  End If
                End If

                If NTSCInt(.Item("ec_ornum")) <> 0 Then
                  ' The initial closing flag is "S" when this line covers the quantity still to
                  ' fulfil, otherwise "C". For example, 10 to fulfil with 10 received gives "S",
                  ' and 4 received gives "C". Lines that refer to an origin line can be
                  ' overwritten later by the ValutaEvaso pass.
                  .Item("ec_salcon") = If(decQtadisimp <= NTSCDec(.Item("ec_quant")), "S", "C")
                  ' The first snapshot line of the same document supplies the old flag. With no
                  ' match, indexing (0) throws, and the Catch handles it.
                  .Item("xxo_salcon") = dttEcSugPrel.Select("ec_anno = " & NTSCInt(dttEcAppogg.Rows(0).Item("mm_anno")) & _
                                                      " AND ec_serie = " & CStrSQL(dttEcAppogg.Rows(0).Item("mm_serie")) & _
                                                      " AND ec_numdoc = " & NTSCInt(dttEcAppogg.Rows(0).Item("mm_numdoc")) & _
                                                      " AND ec_tipork = '" & NTSCStr(dttEcAppogg.Rows(0).Item("mm_tipork")) & "'")(0).Item("ec_salcon")
                End If
              Else
                ' Without movement data, only the fields known from the picking row are filled in.
                .Item("ec_codart") = dtrEc(i).Item("mp_codart")
                .Item("ec_fase") = dtrEc(i).Item("mp_fase")
                .Item("ec_colli") = dtrEc(i).Item("mp_colliriscr")
                .Item("ec_quant") = dtrEc(i).Item("mp_quantriscr")
                .Item("ec_lotto") = lotto
                .Item("ec_commeca") = dtrEc(i).Item("mp_commeca")
                .Item("ec_ubicaz") = dtrEc(i).Item("mp_ubicaz")

                .Item("ec_tctaglia") = dtrEc(i).Item("mp_tctaglia")
                .Item("ec_tcindtagl") = dtrEc(i).Item("mp_tcindtagl")
                .Item("ec_note") = dtrEc(i).Item("mp_note")
              End If
            End With

            ''Inserimento matricola
            If NTSCStr(dtrEc(i).Item("mp_matric")).Trim <> "" Then
              ' The first serial number is linked to the line just built through its document keys
              ' and ec_riga, with sub-row 1.
              CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Add(New Object() {})
              indArrRif = 1
              With CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows(CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Count - 1)
                .Item("codditt") = strDittaCorrente

                .Item("mma_tipork") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_tipork")
                .Item("mma_serie") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_serie")
                .Item("mma_numdoc") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_numdoc")
                .Item("mma_anno") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_anno")
                .Item("mma_riga") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_riga")
                .Item("mma_rigaa") = indArrRif
                .Item("mma_quant") = dtrEc(i).Item("mp_quantriscr")
                .Item("mma_matric") = dtrEc(i).Item("mp_matric")
                .Item("mma_note") = ""
              End With

              ' Later picking rows that RigheUgualiNoMatr matches become further serial numbers of
              ' the same line. For example, three matching rows with quantity 1 and different
              ' serials give one line with quantity 3 and serial sub-rows 1, 2 and 3.
              For p = i + 1 To dtrEc.Length - 1
                If dtrEc(p).RowState = DataRowState.Deleted OrElse dtrEc(p).RowState = DataRowState.Detached Then
                  Continue For
                End If

                If RigheUgualiNoMatr(dtrEc(i), dtrEc(p)) Then
                  CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Add(New Object() {})
                  indArrRif = indArrRif + 1

                  With CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows(CType(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Count - 1)
                    .Item("codditt") = strDittaCorrente

                    .Item("mma_tipork") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_tipork")
                    .Item("mma_serie") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_serie")
                    .Item("mma_numdoc") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_numdoc")
                    .Item("mma_anno") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_anno")
                    .Item("mma_riga") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_riga")
                    .Item("mma_rigaa") = indArrRif
                    .Item("mma_quant") = dtrEc(p).Item("mp_quantriscr")
                    .Item("mma_matric") = dtrEc(p).Item("mp_matric")
                    .Item("mma_note") = ""

                    ' The line's quantity and packages also absorb each merged serial row, so the
                    ' line total matches the sum of its serials.
                    CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_quant") = NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_quant")) + NTSCDec(dtrEc(p).Item("mp_quantriscr"))
                    CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_colli") = NTSCDec(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_colli")) + NTSCDec(dtrEc(p).Item("mp_colliriscr"))
                  End With
                  ' The consumed row is deleted, so the outer loop skips it because of its Deleted
                  ' state.
                  dtrEc(p).Delete()
                End If
              Next
            End If

            ' A sized row needs a dttECTC record keyed by the new line's ec_riga. One is created
            ' if none exists, and the size column is found the same way as above.
            If NTSCStr(dtrEc(i).Item("mp_tctaglia")).Trim <> "" Then
              dttTarghe = New DataTable
              oCldRicm.ValCodiceDb(NTSCStr(dtrEc(i).Item("mp_tcindtagl")), strDittaCorrente, "TABTAGL", "N", "", dttTarghe, "", "", "")
              For u = 1 To 24
                If NTSCStr(dttTarghe.Rows(0).Item("tb_dest" & u.ToString("00"))) = NTSCStr(dtrEc(i).Item("mp_tctaglia")) Then
                  Exit For
                End If
              Next
              dtrTctagl = CType(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_riga")))
              If dtrTctagl.Length = 0 Then
                CType(oCleBoll, CLEMGDOCU).dttECTC.Rows.Add()
                dtrTMP = CType(oCleBoll, CLEMGDOCU).dttECTC.Rows(CType(oCleBoll, CLEMGDOCU).dttECTC.Rows.Count - 1)
              Else
                dtrTMP = dtrTctagl(0)
              End If
              With dtrTMP
                .Item("ec_tipork") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_tipork")
                .Item("ec_serie") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_serie")
                .Item("ec_numdoc") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_numdoc")
                .Item("ec_anno") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_anno")
                .Item("ec_riga") = CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_riga")

              End With
              ' For a new line the per-size quantity is assigned rather than added, and it takes
              ' only this picking row's counted quantity.
              dtrTMP("ec_quant" & u.ToString("00")) = dtrEc(i).Item("mp_quantriscr")
            End If
          End If
        End If
      Next

      ' ** sommo la quantita del documento di picking con quella di sugg prelievo per determinare il salcon
      If Not oGroupBy.NTSGroupBy(dttEcSugPrel, dttSugPrelGrp, "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga, SUM(ec_quant) AS xx_quant, SUM(ec_qtadisimp) AS xx_qtadisimp", "", "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga") Then
        Return False
      End If

      ' Both groupings use the same keys: article, phase and origin line. ValutaEvaso can
      ' therefore compare, per origin line, the original quantities and quantities to fulfil
      ' (dttSugPrelGrp) with the quantities now received (dttEcRicv).
      If Not oGroupBy.NTSGroupBy(CType(oCleBoll, CLEMGDOCU).dttEC, dttEcRicv, "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga, SUM(ec_quant) AS xx_quant", "", "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga") Then
        Return False
      End If

      ' Any picking row with a nonzero quantity produces at least one line, so this message
      ' appears only when no line was built.
      If CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count = 0 Then
        oArgs = New NTSEventArgs("", oApp.Tr(Me, 129175453922343750, "Tutti gli articoli risultano con quantità a 0." & Chr(13) & Chr(10) & "Impossibile completare la ricezione."))
        ThrowRemoteEvent(oArgs)
        Return False
      End If

      ' Only the last line receives ec_qtadisimp from ValutaEvaso. The loop below updates just the
      ' closing flag of the other lines.
      If NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_ornum")) <> 0 Then
        If Not ValutaEvaso(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1), dttSugPrelGrp, dttEcRicv, strSalcon, decQuantevad) Then
          Return False
        End If
        CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_salcon") = strSalcon
        CType(oCleBoll, CLEMGDOCU).dttEC.Rows(CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Item("ec_qtadisimp") = decQuantevad
      End If

      For i = CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 2 To 0 Step -1
        'Recupero quantità evasa per la riga
        If NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_ornum")) <> 0 Then
          ' StessaRiga compares each line with the one after it, so a line is evaluated only when
          ' the next line belongs to another origin line.
          If Not StessaRiga(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i), CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i + 1)) Then
            If Not ValutaEvaso(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i), dttSugPrelGrp, dttEcRicv, strSalcon, decQuantevad) Then
              Return False
            End If
            CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_salcon") = strSalcon
          Else
            CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_salcon") = "C"
          End If
        End If
      Next i

      ' SettaValoriRiga runs on every line after all quantities and flags are final, right before
      ' the save.
      For i = 0 To CType(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1
        oCleBoll.SettaValoriRiga(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i))
      Next i

      ' The lot update and the handling-unit update use dttmpPicking, the unmerged copy taken at
      ' the start. Both run only after a successful save, so a failure there returns False with
      ' the document already saved.
      If Not oCleBoll.SalvaDocumento("U") Then
        Return False
      End If

      ' *** Riestrazione del numero di lotto
      If Not oCldRicm.GeneraLotto(strDittaCorrente, dttmpPicking) Then
        Return False
      End If

      ' *** aggiorna UDC
      If Not oCldRicm.AggiornaUdC(strDittaCorrente, dttmpPicking) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      ' GestErrorCallThrow decides whether the error is rethrown to the caller or only reported
      ' through a remote event.
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Function

End Class
