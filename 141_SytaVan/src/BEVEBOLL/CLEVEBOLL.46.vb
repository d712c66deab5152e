' Builds document body rows in memory for a note or figurative invoice, working on the shared
' tables dttEC, dttECTC and dttMOVMATR and on the header row dttET.Rows(0).
' ScriviRigaNota_InsertMatricole copies the matricole picked from a source line onto an ec row,
' after taking out those already booked on sibling engineering lines. ScriviRigaNota_SalvaRiga
' fills the 24 quantity columns of the last dttECTC row from the source order line, then runs
' ScriviRigaNota_Pers and saves the last dttCorp row, which the caller must already have added.
' ImportaCorrispettivoInFatFigurativa checks each corrispettivo with
' ImportaCorrispettivoInFatFigurativa_TestPreElabora, then adds and saves one row per VAT code
' used and recomputes et_pagato.
Imports System.Reflection

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region "Dichiarazioni"
#End Region 'Dichiarazioni


#Region "Scrittura righe movimenti (su dttEC)"

  'FUNZIONI DA CUSTOMIZZARE
#Region "ScriviRigaNota_InsertMatricole"
  ''' <summary>
  ''' Returns True without changes when the row does not manage matricole, has zero quantity or has
  ''' nothing picked; returns False only if the fetch fails or an exception is caught. It then
  ''' allocates up to ec_quant of the remaining picked matricole as new dttMOVMATR rows.
  ''' </summary>
  Public Overridable Function ScriviRigaNota_InsertMatricole(ByRef dtrEc As DataRow) As Boolean

    ' Filled by GetMovmatrRigaNotaPrel with the picked matricole for the source line, and emptied
    ' in Finally whatever the outcome.
    Dim dttMovMatrPrel As New DataTable
    Dim dtrMovMatr() As DataRow = Nothing

    Dim dQuantRimasta As Decimal = 0
    Dim nRigaaDaInserire As Integer = 0

    Try
      'Elimina da dttMOVMATR le matricole già presenti su righe ec che saranno impegnate durante una operazione di prelievo post-modalità ingegneria richiamata
      '----------------------------------------------------------------------------------------------------------------------------------------------------
      If dtrEc("xxo_gestmatr").ToString = "N" Then Return True 'ATTENZIONE: VEDI NTSCall_pdoctestate COMMENTO CON "strxxoGestmatr"
      If NTSCDec(dtrEc("ec_quant")) = 0 Then Return True
      ' The source line is identified by the ec_np* fields of dtrEc, and the target document by
      ' tipork, anno, serie and numdoc of header row 0.
      If Not (oCldBoll.GetMovmatrRigaNotaPrel(strDittaCorrente, NTSCInt(dtrEc("ec_npanno")), dtrEc("ec_npserie").ToString, NTSCInt(dtrEc("ec_npnum")), NTSCInt(dtrEc("ec_npriga")), dttET.Rows(0)("et_tipork").ToString, NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString, NTSCInt(dttET.Rows(0)("et_numdoc")), dttMovMatrPrel)) Then Return False
      If dttMovMatrPrel.Rows.Count = 0 Then Return True
      If dttMovMatrPrel.Rows.Count = 0 Then Return True

      ' First pass: reduce each picked matricola by the quantity already assigned to it in
      ' dttMOVMATR on ec rows of type W or ) that share the same source line.
      For Each dtrb As DataRow In dttMovMatrPrel.Rows
        dtrMovMatr = dtrEc.Table.Select("(ec_nptipo = 'W' OR ec_nptipo = ')') AND ec_npanno = " & dtrEc("ec_npanno").ToString & " AND ec_npserie = " & CStrSQL(dtrEc("ec_npserie")) & " AND ec_npnum = " & dtrEc("ec_npnum").ToString & " AND ec_npriga = " & dtrEc("ec_npriga").ToString)

        For Each dtrEc_v In dtrMovMatr

          For Each dtrMovmatr_v In dttMOVMATR.Select("mma_tipork = " & CStrSQL(dtrEc_v("ec_tipork")) & " AND mma_anno = " & dtrEc_v("ec_anno").ToString & " AND mma_serie = " & CStrSQL(dtrEc_v("ec_serie")) & " AND mma_numdoc = " & dtrEc_v("ec_numdoc").ToString & " AND mma_riga = " & dtrEc_v("ec_riga").ToString & " AND mma_matric = " & CStrSQL(dtrb("mma_matric")))
            ' Example: picked quantity 3 and 2 already booked on a sibling row leaves 1 and the
            ' row stays; 3 booked leaves 0 and the row is deleted.
            dtrb("mma_quant") = NTSCDec(dtrb("mma_quant")) - NTSCDec(dtrMovmatr_v("mma_quant"))
            If NTSCDec(dtrb("mma_quant")) <= 0 Then
              dtrb.Delete()
              ' Leaves both inner loops at once, so a deleted row is never read again.
              GoTo NextPrelMatr
            End If
          Next
        Next
NextPrelMatr:
      Next
      ' Commits the deletions, so Rows.Count below counts only matricole still available.
      dttMovMatrPrel.AcceptChanges()

      'Inserisci in dttMOVMATR le prelevate al posto delle inventariabili
      '----------------------------------------------------------------------------------------------------------------------------------------------------
      If dttMovMatrPrel.Rows.Count = 0 Then Return True

      ' Remaining quantity to cover on this ec row; each new dttMOVMATR row consumes part of it.
      dQuantRimasta = NTSCDec(dtrEc("ec_quant"))
      nRigaaDaInserire = 0
      ' Allocates in ascending mma_rigaa order, so earlier picked rows are used first.
      For Each dtrc In dttMovMatrPrel.Select("", "mma_rigaa")
        'Progressivo
        dtrMovMatr = dttMOVMATR.Select("", "mma_rigaa DESC")
        ' The new progressive is the highest mma_rigaa in the whole of dttMOVMATR plus one; on an
        ' empty table the first row gets 1.
        If dtrMovMatr.Length > 0 Then nRigaaDaInserire = NTSCInt(dtrMovMatr(0)("mma_rigaa"))
        nRigaaDaInserire += 1

        'aggiungo riga
        dttMOVMATR.Rows.Add(dttMOVMATR.NewRow)
        With dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)
          .Item("codditt") = "." : .Item("codditt") = strDittaCorrente
          .Item("mma_tipork") = dtrEc("ec_tipork")
          .Item("mma_anno") = dtrEc("ec_anno")
          .Item("mma_serie") = dtrEc("ec_serie")
          .Item("mma_numdoc") = dtrEc("ec_numdoc")
          .Item("mma_riga") = dtrEc("ec_riga")
          .Item("mma_rigaa") = nRigaaDaInserire
          .Item("mma_matric") = dtrc("mma_matric")
          .Item("mma_note") = dtrc("mma_note")
          ' Each row takes the smaller of its picked quantity and what is left. Example: ec_quant
          ' 5 with picked rows of 3 and 4 gives rows of 3 and 2, then the loop stops.
          If NTSCDec(dtrc("mma_quant")) > dQuantRimasta Then
            .Item("mma_quant") = dQuantRimasta
            dQuantRimasta = 0
          Else
            .Item("mma_quant") = dtrc("mma_quant")
            dQuantRimasta = dQuantRimasta - NTSCDec(dtrc("mma_quant"))
          End If
        End With

        ' Sets the new row to Unchanged rather than Added.
        dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).AcceptChanges()

        If dQuantRimasta = 0 Then Exit For
      Next

      ScriviRigaNota_InsertMatricole = True
    Catch Ex As Exception
      ' On an exception the function result keeps its default, False.
      GestErr(Ex, Me)
    Finally
      dttMovMatrPrel.Clear()
    End Try
  End Function
#End Region 'ScriviRigaNota_InsertMatricole


#Region "ScriviRigaNota_SalvaRiga"
  ''' <summary>
  ''' Forwards with Nothing as dQuantDaEva_TC, so the per-column quantities come from the order line
  ''' itself.
  ''' </summary>
  <Obsolete()>
  Public Overridable Function ScriviRigaNota_SalvaRiga(ByVal bDocumentoU As Boolean, _
                                                       ByVal dtrMovprb As DataRow, _
                                                       ByRef dttCorp As DataTable, _
                                                       ByRef dtrMovprbTc() As DataRow, _
                                                       ByRef bAddedTc As Boolean, _
                                                       ByRef dtrSelord As DataRow) As Boolean
    Try
      Return ScriviRigaNota_SalvaRiga(bDocumentoU, dtrMovprb, dttCorp, dtrMovprbTc, bAddedTc, dtrSelord, Nothing)
    Catch Ex As Exception
      GestErr(Ex, Me)
    End Try
  End Function

  ''' <summary>
  ''' Returns True only when the last dttCorp row was saved; whenever ScriviRigaNota_Pers or the
  ''' save fails, that row is deleted and False is returned.
  ''' </summary>
  Public Overridable Function ScriviRigaNota_SalvaRiga(ByVal bDocumentoU As Boolean, _
                                                       ByVal dtrMovprb As DataRow, _
                                                       ByRef dttCorp As DataTable, _
                                                       ByRef dtrMovprbTc() As DataRow, _
                                                       ByRef bAddedTc As Boolean, _
                                                       ByRef dtrSelord As DataRow, _
                                                       ByVal dQuantDaEva_TC() As Decimal) As Boolean
    Dim nOldAtt As Integer = 0
    ' Never changed, so quantities available are always read from dtrMovprbTc(0).
    Dim nDettaglioAtt As Integer = 0
    Try
      'Codice Custom
      '------------------------------------------------------------------------------------------------
      Dim oRes As Object = Nothing
      Dim vParam As New ArrayList(New Object() {bDocumentoU, dtrMovprb, dttCorp, dtrMovprbTc, bAddedTc, dtrSelord, dQuantDaEva_TC})
      ' When a custom implementation handles the call, its result is returned and the ByRef
      ' arguments are taken back from vParam.
      If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, vParam, oRes) Then
        ' Indices follow the order vParam was built in; only the ByRef parameters are copied back.
        dttCorp = vParam(2) : dtrMovprbTc = vParam(3) : bAddedTc = vParam(4) : dtrSelord = vParam(5)
        Return oRes
      End If

      'Determino Dettaglio corrispondente (so per Ordini Prodotti (tc DA EVADERE >0))
      '------------------------------------------------------------------------------------------------
      If bModTCO And Not (bDocumentoU) Then
        If dtrMovprbTc IsNot Nothing AndAlso dtrMovprbTc.Length > 0 Then
          bAddedTc = True
          ' Writes into the last dttECTC row, which must already exist for the current line.
          With dttECTC.Rows(dttECTC.Rows.Count - 1)
            ' Looks up the order line with the same key as dtrMovprb; if none matches, indexing
            ' (0) throws and the Catch makes the function return False.
            Dim dtrSelord2() As DataRow = dtrMovprbTc(0).Table.Select("mm_tipork = " & CStrSQL(dtrMovprb("mm_tipork")) & " and mm_anno = " & NTSCInt(dtrMovprb("mm_anno")) & " and " & _
                                                                    "mm_serie = " & CStrSQL(dtrMovprb("mm_serie")) & " and mm_numdoc = " & NTSCInt(dtrMovprb("mm_numdoc")) & " and " & _
                                                                    "mm_riga = " & NTSCInt(dtrMovprb("mm_riga")))
            ' Columns are suffixed 01 to 24, and dQuantDaEva_TC index g-1 maps to suffix g.
            For g As Integer = 1 To 24
              Dim dQTaDaEvadereRigaTC As Decimal = 0
              If NTSCStr(dtrMovprb("mm_tipork")) = "W" Then
                ' Example: mm_quant03 = 10 and mm_nprquae03 = 4 give 6 still to evade for W; a )
                ' row uses mm_inarquae instead, and any other type gives 0.
                dQTaDaEvadereRigaTC = NTSCDec(dtrSelord2(0)("mm_quant" & g.ToString("00"))) - _
                                                              NTSCDec(dtrSelord2(0)("mm_nprquae" & g.ToString("00")))
              ElseIf NTSCStr(dtrMovprb("mm_tipork")) = ")" Then
                dQTaDaEvadereRigaTC = NTSCDec(dtrSelord2(0)("mm_quant" & g.ToString("00"))) - _
                                                              NTSCDec(dtrSelord2(0)("mm_inarquae" & g.ToString("00")))
              End If

              ' Over-evaded columns become 0 rather than negative.
              If dQTaDaEvadereRigaTC < 0 Then dQTaDaEvadereRigaTC = 0
              Dim dQtaEv As Decimal = dQTaDaEvadereRigaTC
              ' Quantities passed by the caller take priority over the computed remainder.
              If dQuantDaEva_TC IsNot Nothing Then dQtaEv = dQuantDaEva_TC(g - 1)
              .Item("ec_quant" & g.ToString("00")) = dQtaEv

              'Se script di evasione da ordini eseguito precedentemente.
              .Item("ec_qtadis" & g.ToString("00")) = dtrMovprbTc(nDettaglioAtt)("mm_qtadis" & g.ToString("00"))

              If NTSCStr(dtrMovprb("mm_tipork")) = "W" Then
                .Item("ec_npqtadis" & g.ToString("00")) = dtrMovprbTc(nDettaglioAtt)("mm_npqtadis" & g.ToString("00"))
                .Item("ec_nprquae" & g.ToString("00")) = dtrMovprbTc(nDettaglioAtt)("mm_nprquae" & g.ToString("00"))
              ElseIf NTSCStr(dtrMovprb("mm_tipork")) = ")" Then
                .Item("ec_inarqtadis" & g.ToString("00")) = dtrMovprbTc(nDettaglioAtt)("mm_inarqtadis" & g.ToString("00"))
                .Item("ec_inarquae" & g.ToString("00")) = dtrMovprbTc(nDettaglioAtt)("mm_inarquae" & g.ToString("00"))
              End If

            Next
          End With
        End If
      End If

      'Passagio finale
      '------------------------------------------------------------------------------------------------
      If Not (ScriviRigaNota_Pers(dttCorp.Rows(dttCorp.Rows.Count - 1), dtrMovprb)) Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete() : Return False

      ' Rows of a U document are saved through CorpoImpRecordSalva; all others go through
      ' RecordSalva. Both are given the index of the last row.
      If bDocumentoU Then
        If Not (CorpoImpRecordSalva(dttCorp.Rows.Count - 1, False)) Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete() : Return False
      Else
        If Not (RecordSalva(dttCorp.Rows.Count - 1, False)) Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete() : Return False
      End If

      Return True

    Catch Ex As Exception
      GestErr(Ex, Me)
    End Try

  End Function
#End Region 'ScriviRigaNota_SalvaRiga


  '#1983 GEST.CORR.PORTALE
#Region "ImportaCorrispettivoInFatFigurativa"
  ''' <summary>
  ''' Returns False as soon as adding or saving a row fails. Corrispettivi rejected by the test are
  ''' skipped, and the run goes on.
  ''' </summary>
  Public Overridable Function ImportaCorrispettivoInFatFigurativa(ByVal dttCorrispettivi As DataTable) As Boolean
    Try
      'Definisco Campo che salva legame CORR-FATt
      If Not (dttEC.Columns.Contains("xx_rifcorr")) Then dttEC.Columns.Add("xx_rifcorr", GetType(System.String))

      'Ciclo su dttCorrispettivi
      For Each dtrCorr As DataRow In dttCorrispettivi.Rows

        'Effettuo test
        '----------------------------------------------------------------------------------------------
        If Not (ImportaCorrispettivoInFatFigurativa_TestPreElabora(dtrCorr)) Then Continue For


        ' Up to 8 VAT slots per corrispettivo; a slot with tm_codiva 0 is unused.
        Dim nIva As Integer = 0
        ' Set when any slot is found already in dttEC through xx_rifcorr, whose key is
        ' tipork|anno|serie|numdoc|codiva. Such slots add no new row, and the abbuono and detail
        ' are then skipped for the whole corrispettivo.
        Dim bGiaImportato As Boolean = False
        '18/01/19 - Ciclo su 8
        For nIva = 1 To 8
          'Aliquota Iva non risulta usata 
          If NTSCInt(dtrCorr("tm_codiva_" & nIva)) = 0 Then Continue For

          'Verifico che non sia già presente un rigo che faceva riferimento allo stesso corrispettivo
          '-----------------------------------------------------------------------------------------
          If dttEC.Select("xx_rifcorr = " & CStrSQL(NTSCStr(dtrCorr("tm_tipork")) & "|" & NTSCStr(dtrCorr("tm_anno")) & "|" & NTSCStr(dtrCorr("tm_serie")) & "|" & NTSCStr(dtrCorr("tm_numdoc")) & "|" & NTSCInt(dtrCorr("tm_codiva_" & nIva)))).Length Then bGiaImportato = True : Continue For

          ' Example: imponibile 100 and imposta 22 on a header of type N become -100 and -22.
          Dim dImponibile As Decimal = NTSCDec(dtrCorr("tm_imponib_" & nIva))
          Dim dIva As Decimal = NTSCDec(dtrCorr("tm_imposta_" & nIva))

          'Se fatt figurativa NC ricodo dImponibile/dIva in positivo perchè gestione funzione disaz_doc se fattura NC lo registra in negativo
          '--------------------------------------------------------------------------------
          If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N" Then
            dImponibile = dImponibile * -1
            dIva = dIva * -1
          End If

          'Aggiungo nuova riga di tipo (imponibile + IVA)
          '----------------------------------------------------------------------------------------------------------
          If Not (ImportaCorrispettivoInFatFigurativa_AggiungiRiga(dtrCorr, NTSCInt(dtrCorr("tm_codiva_" & nIva)), dImponibile, dIva)) Then Return False
          ' Each added row is saved immediately; a failed save stops the whole import.
          If Not (RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False)) Then Return False
        Next

        'Corrispettivo già importato: non riaggiungo abbuono e dettaglio
        If bGiaImportato Then Continue For

        '18/01/19
        'dttET("et_abbuono")
        dttET.Rows(0).Item("et_abbuono") = NTSCDec(dttET.Rows(0).Item("et_abbuono")) + (NTSCDec(dtrCorr("tm_abbuono")) * If(NTSCStr(dttET.Rows(0).Item("et_tipork")) = "N", -1, 1))


        ' The abbuono above is scaled by -1 on N headers. The detail is attached to the last dttEC
        ' row, which is the row added for the last VAT slot in use.
        If nNoDettaglioCorrInFattFigurativa = 0 Then
          If Not (ImportaCorrispettivoInFatFigurativa_AggiungiCorpoCorr(dtrCorr, dttEC.Rows(dttEC.Rows.Count - 1))) Then Return False
        End If

      Next

      'dttET("et_pagato")
      With dttET.Rows(0)
        ' Recomputed once after all corrispettivi. Example: totdoc 122, abbuono 2 and totomag 0
        ' give pagato 120.
        .Item("et_pagato") = NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_abbuono")) - NTSCDec(.Item("et_totomag"))
      End With


      Return True

    Catch Ex As Exception
      GestErr(Ex, Me)
    End Try
  End Function

  ''' <summary>
  ''' Each rejection sends a translated message through ThrowRemoteEvent and returns False;
  ''' exceptions also yield False.
  ''' </summary>
  Public Overridable Function ImportaCorrispettivoInFatFigurativa_TestPreElabora(ByVal dtrCorr As DataRow) As Boolean
    Try
      ' Label used inside every rejection message.
      Dim strDoc As String = oApp.Tr(Me, 130671243846153229, "Corrispettivo |" & NTSCInt(dtrCorr("tm_anno")) & " " & CStrSQL(dtrCorr("tm_serie")) & " " & NTSCInt(dtrCorr("tm_numdoc")) & "|")

      'Test controlli
      '----------------------------------------------------------------------------------------------
      If NTSCInt(dtrCorr("tm_conto")) <> NTSCInt(dttET.Rows(0).Item("et_conto")) AndAlso NTSCInt(dtrCorr("tm_conto")) <> lConclpriv Then
        ' Reached when tm_conto matches neither the header et_conto nor lConclpriv.
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130628698799349095, "Non è possibile importare:|" & vbCrLf & _
                                                                                       "|" & strDoc & "|" & vbCrLf & _
                                                                                       "|Perchè la fattura figurativa è intestato ad un conto diverso.")))
        Return False
      End If
      ' Any valuta or either agent code greater than 0 blocks the import.
      If (NTSCInt(dtrCorr("tm_valuta")) > 0 OrElse NTSCInt(dtrCorr("tm_codagen")) > 0) OrElse NTSCInt(dtrCorr("tm_codagen2")) > 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130628698828762658, "Non è possibile importare:" & vbCrLf & _
                                                                                       "|" & strDoc & "|" & vbCrLf & _
                                                                                       "Perchè è stato impostato il codice agente o la valuta.")))
        Return False
      End If
      ' A corrispettivo flagged S in tm_flfatt is not imported a second time.
      If NTSCStr(dtrCorr("tm_flfatt")) = "S" Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130628698845136716, "Non è possibile importare:" & vbCrLf & _
                                                                                       "|" & strDoc & "|" & vbCrLf & _
                                                                                       "Perchè risulta già fatturato.")))
        Return False
      End If

      ' Net total plus resto must equal the two payments. Example: totdoc 100, abbuono 0, totomag
      ' 0 and resto 5 against pagato 105 and pagato2 0 passes.
      If (NTSCDec(dtrCorr("tm_totdoc")) - NTSCDec(dtrCorr("tm_abbuono")) - NTSCDec(dtrCorr("tm_totomag"))) + NTSCDec(dtrCorr("tm_resto")) <> (NTSCDec(dtrCorr("tm_pagato")) + NTSCDec(dtrCorr("tm_pagato2"))) Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130628698870657785, "Non è possibile importare:" & vbCrLf & _
                                                                                       "|" & strDoc & "|" & vbCrLf & _
                                                                                       "Perchè non è stato completamente incassato.")))
        Return False
      End If
      ' All four checks passed.
      Return True
    Catch Ex As Exception
      GestErr(Ex, Me)
    End Try
  End Function

#End Region


#End Region 'Scrittura righe movimenti (su dttEC)


End Class
