' Turns one order row into one or more body rows of the document held in dttCorp, reporting
' problems through ThrowRemoteEvent messages or the shared error builders. When the header type is
' neither "W" nor ")", the requested quantity is first spread over linked documents returned by
' GetMovprb, and each of them is written through ScriviRigaNota. Whatever is still open is then
' written from the order row itself: warehouses, causals, VAT code and price are set, then rows
' are added with ScriviRigaOrd_InsertInto followed by ScriviRigaOrd_SalvaRiga. In the work-account
' branch the quantity is split over the available work-account loads, one row per load, and any
' shortfall goes into a final row. Shared state is read and changed along the way (dttET header
' row, dtrHT, bInImportRigheOrd, bKitDaOrdini, et_codviag), and the Finally block restores dtrHT,
' the temporary tables and bInImportRigheOrd.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDBASE

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU


  ''' <summary>
  ''' Scrittura righe ordine sulla tabella movqcorp
  ''' </summary>
  ''' <param name="strTipo">Tipo di evasione (T = Intera, R = Righe selezionate).</param>
  ''' <param name="dttCorp"></param>
  ''' <param name="dtrMovord">Riga ordine.</param>
  ''' <param name="dtrMovordTc"></param>
  ''' <param name="dSc1">Sconto 1.</param>
  ''' <param name="dSc2">Sconto 2.</param>
  ''' <param name="dScPag">Sconto pagamento.</param>
  ''' <param name="nMagClav">Magazzino del C/L.</param>
  ''' <param name="bContoLavoroAttivo">Il documento è di C/L.</param>
  ''' <param name="dQuaDaEva">Quantità residua da evadere su ordine (in UM principale).</param>
  ''' <param name="strFlevasDaeva">Riga ordine con eva. speciale (S = Eva. speciale).</param>
  ''' <param name="bTuttoIlResiduo"></param>
  ''' <param name="nCodeseOrd">Codice di esenzione IVA dell'ordine.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Overridable Function ScriviRigaOrd(strTipo As String, ByRef dttCorp As DataTable, ByRef dtrMovord As DataRow, ByRef dtrMovordTc() As DataRow,
                                     dSc1 As Decimal, dSc2 As Decimal, dScPag As Decimal, nMagClav As Integer, bContoLavoroAttivo As Boolean,
                                     dQuaDaEva As Decimal, strFlevasDaeva As String, bTuttoIlResiduo As Boolean, nCodeseOrd As Integer,
                                     ByRef dtrSelord As DataRow, bDocumentoU As Boolean, lRifRigaT As Integer, bAumentoQta As Boolean) As Boolean

    Dim strTipoCausComb As String = ""
    ' nTipoRk starts as the header's et_tipork and picks the branches below: "T" enables the
    ' open-processing check, while "W" and ")" skip the linked-document phase and subtract
    ' pre-assigned quantities from the residue.
    Dim I As Integer = 0, iTab As Integer = 0, nTipoRk As String = dttET.Rows(0).Item("et_tipork").ToString
    ' strTipoCausComb and nCausTcli are filled only for documents other than "U"; for "U"
    ' documents nMag2 and nCausTcli are forced to zero.
    Dim nMag1 As Integer, nMag2 As Integer, nCauscap As Integer, nCodiva As Integer = 0, nCausTcli As Integer
    Dim dQuadaEvasTP As Decimal, dColDaEvasTS As Decimal, dColDaEvasTP As Decimal, dColEva As Decimal
    Dim dPrezzo As Decimal, dPrezVal As Decimal
    Dim strEvasSpec As String, strUMErrUMPr As String = "", strUM As String

    ' dttMovcla receives the linked documents, dttMovClav_TC their per-column rows and dttMovClav
    ' the work-account loads; the Finally block clears all three.
    Dim dttMovcla As DataTable = New DataTable
    ' The two flags mark rows just appended to dttECTC and dttCorp, so the Catch block can delete
    ' them when an exception leaves them half written.
    Dim bScriviRigaOrd_Tc As Boolean = False
    Dim bScriviRigaOrd_Nc As Boolean = False
    Dim I_MovClav As Integer = 0
    Dim nLottoEvas As Integer = 0
    Dim dttMovClav_TC As New DataTable
    Dim dttMovClav As New DataTable

    Dim bEvasTutto As Boolean = False
    ' dQuadaEvas is used up as linked documents take their share, while dQuantResidua keeps the
    ' original request for the later early-return test.
    Dim dQuadaEvas As Decimal = 0.0, dQuantResidua As Decimal = 0.0
    Dim dQuaDaEvasTP_TC As Decimal = 0.0
    Dim strQuadaeva As String = ""
    Dim bEvasTuttoNota As Boolean = False

    Dim dQuaTaglio_TC As Decimal
    Dim dColDaEvasTS_Efl As Decimal

    Try
      ' A "U" document is processed as type "U", with dtrHT pointing at the last row of dttEC
      ' until the Finally block sets it back to Nothing.
      If bDocumentoU Then nTipoRk = "U" : dtrHT = dttEC.Rows(dttEC.Rows.Count - 1)

      dQuadaEvas = dQuaDaEva
      dQuantResidua = dQuadaEvas
      bEvasTutto = False

      ' Each array has 24 slots, and slot n goes with column suffix n+1 (01..24): TS_TC holds what
      ' is still requested per column, Efl_TC what the current linked document takes, and Efl_Sum
      ' the running total taken by all linked documents.
      Dim dQuaDaEvaTS_TC(0 To 23) As Decimal
      Dim dQuaDaEvaEfl_TC(0 To 23) As Decimal
      Dim dQuaDaEvaEfl_Sum(0 To 23) As Decimal

      'Inizio elaborazione qta da evadere ------------------------------------------------------------

      If bModTCO Then
        For nModTCO As Integer = 0 To 23
          ' The column name gets a two-digit suffix, so index 0 reads tt_quadaeva01 and index 23
          ' reads tt_quadaeva24.
          dQuaDaEvaTS_TC(nModTCO) = NTSCDec(dtrSelord.Item("tt_quadaeva" & (nModTCO + 1).ToString("00")))
        Next
      End If

      With dtrMovord

        If bInCreazioneDaAvex = False Then
          'Se evado subito tutto l'ordine faccio controllo su l'intero ordine
          If (strTipo = "T" OrElse strTipo = "R") AndAlso nTipoRk = "T" AndAlso (strFlevasDaeva = "S" OrElse strTipo = "T") Then
            Dim dttOrdiniLavClavAperte As DataTable = Nothing
            ' When any open processing linked to this order row is found, the row is refused with
            ' an informational message before dttCorp is touched.
            If oCldBoll.SelezionaDatiLavorazAperte(strDittaCorrente, dttOrdiniLavClavAperte, NTSCStr(.Item("mo_tipork")), NTSCInt(.Item("mo_anno")), NTSCStr(.Item("mo_serie")), NTSCInt(.Item("mo_numord")), NTSCInt(.Item("mo_riga"))) Then
              If Not dttOrdiniLavClavAperte Is Nothing AndAlso dttOrdiniLavClavAperte.Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132073051078572695, "Attenzione!" & vbCrLf &
                                                 "La riga N°|" & NTSCStr(.Item("mo_riga")) & "|" & vbCrLf &
                                                 "del documento di tipo: '|" & DecodificaTipoOrdine(NTSCStr(.Item("mo_tipork"))) & "|'" & vbCrLf &
                                                 "N°|" & NTSCStr(.Item("mo_numord")) & IIf(NTSCStr(.Item("mo_serie")).Trim <> "", "/" & NTSCStr(.Item("mo_serie")).Trim, "").ToString & "| del |" & NTSCStr(.Item("mo_anno")) & "|" & vbCrLf &
                                                 "possiede lavorazioni collegate non in stato 'Versato'" & vbCrLf &
                                                 "Importazione riga non effettuata.")))

                Return False
              End If
            End If
          End If
        End If

        ' Document types "W" and ")" do not go through linked documents, so for them bEvasTutto
        ' stays False and the order residue is used directly.
        If Not (nTipoRk = "W" OrElse nTipoRk = ")") Then

          'Apro i documenti collegati (normalmente le Note di prelievo)
          If oCldBoll.GetMovprb(strDittaCorrente, True, _
                                 dtrMovord.Item("mo_tipork").ToString, NTSCInt(dtrMovord.Item("mo_anno")), dtrMovord.Item("mo_serie").ToString, _
                                 NTSCInt(dtrMovord.Item("mo_numord")), NTSCInt(dtrMovord.Item("mo_riga")), dttMovcla, dttMovClav_TC, bModTCO) = False Then
            Return False
          End If

          ' Each linked row takes part of dQuadaEvas and is written through ScriviRigaNota; the
          ' loop can stop early once the request is used up.
          For Each dtrMovcla As DataRow In dttMovcla.Rows
            ' The per-column amounts of the previous linked row are reset so that only this row's
            ' share goes to ScriviRigaNota.
            dQuaDaEvasTP_TC = 0.0
            With dtrMovcla
              For nI_Efl As Integer = 0 To 23
                dQuaDaEvaEfl_TC(nI_Efl) = 0.0
              Next

              ' A linked row must have tm_vistato "N" or "S" unless the header is a proforma; any
              ' other state stops the whole method with False.
              If NTSCStr(.Item("tm_vistato")) <> "N" AndAlso NTSCStr(.Item("tm_vistato")) <> "S" AndAlso _
                 NTSCStr(dttET.Rows(0).Item("et_proforma")) <> "S" Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132073051078572694, "Attenzione!" & vbCrLf &
                                                 "La riga N°|" & NTSCStr(.Item("mm_orriga")) & "|" & vbCrLf &
                                                 "del documento di tipo: '|" & DecodificaTipoOrdine(NTSCStr(.Item("mm_ortipo"))) & "|'" & vbCrLf &
                                                 "N°|" & NTSCStr(.Item("mm_ornum")) & IIf(NTSCStr(.Item("mm_orserie")).Trim <> "", "/" & NTSCStr(.Item("mm_orserie")).Trim, "").ToString & "| del |" & NTSCStr(.Item("mm_oranno")) & "|" & vbCrLf &
                                                 "possiede il 'Vistato' in stato: '|" & DecodificaFlagVistato(NTSCStr(.Item("tm_vistato"))) & "|'," _
                                                       & vbCrLf & "quando dovrebbe essere 'Vistato' o 'Non vistato'." & vbCrLf &
                                                 "Importazione riga non effettuata.")))
                Return False
              End If

              ' Records that at least one linked row passed the vistato check, which later selects
              ' the branch that works with the amount left after the linked documents.
              bEvasTutto = True

              ' With bTuttoIlResiduo nothing is subtracted here: dQuaDaEvasTP_TC stays 0 and the
              ' linked row is marked to be taken in full.
              If Not bTuttoIlResiduo Then

                ' The per-column split applies only in per-column mode, for articles with a
                ' non-zero ar_codtagl and when per-column order rows were supplied.
                If bModTCO AndAlso NTSCInt(dtrMovord.Item("ar_codtagl")) <> 0 AndAlso dtrMovordTc.Length > 0 Then
                  ' Picks the per-column row of the same linked document and row; dttRowMovcla(0)
                  ' is read without a count check, so a matching row is expected.
                  Dim dttRowMovcla() As DataRow = dttMovClav_TC.Select(String.Format("mm_tipork = {0} and mm_anno = {1} ", CStrSQL(.Item("mm_tipork")), NTSCInt(.Item("mm_anno"))) & _
                                                                       String.Format("and mm_serie = {0} and mm_numdoc = {1} ", CStrSQL(.Item("mm_serie")), NTSCInt(.Item("mm_numdoc"))) & _
                                                                       "and mm_riga = " & NTSCInt(.Item("mm_riga")))

                  ' Starts as full settlement ("S") and becomes partial ("C") as soon as any
                  ' column takes less than the linked row still has open.
                  strQuadaeva = "S"

                  For nI_Saldclav_TC1 As Integer = 1 To 24
                    dQuaTaglio_TC = NTSCDec(dQuaDaEvaTS_TC(nI_Saldclav_TC1 - 1))

                    ' Open quantity of the column = mm_quantNN minus what is already fulfilled,
                    ' read from mm_nprquaeNN for "W" rows and from mm_inarquaeNN for the others.
                    dColDaEvasTS_Efl = NTSCDec(dttRowMovcla(0).Item("mm_quant" & nI_Saldclav_TC1.ToString("00"))) - _
                                       NTSCDec(IIf(NTSCStr(dttRowMovcla(0).Item("mm_tipork")) = "W", _
                                                   NTSCDec(dttRowMovcla(0).Item("mm_nprquae" & nI_Saldclav_TC1.ToString("00"))), _
                                                   NTSCDec(dttRowMovcla(0).Item("mm_inarquae" & nI_Saldclav_TC1.ToString("00")))))
                    ' Example: 5 requested against 8 open takes 5, leaves 0 to request and sets
                    ' "C"; 10 requested against 8 open takes all 8 and leaves 2 for the next
                    ' linked row; equal amounts take the Else branch, which counts as full.
                    If dQuaTaglio_TC > 0 Then
                      If dQuaTaglio_TC < dColDaEvasTS_Efl Then
                        dQuaDaEvasTP_TC += dQuaTaglio_TC
                        dQuaDaEvaEfl_TC(nI_Saldclav_TC1 - 1) = dQuaTaglio_TC
                        dQuaDaEvaEfl_Sum(nI_Saldclav_TC1 - 1) += dQuaTaglio_TC
                        dQuaDaEvaTS_TC(nI_Saldclav_TC1 - 1) -= dQuaTaglio_TC
                        strQuadaeva = "C"
                      Else
                        dQuaDaEvasTP_TC += dColDaEvasTS_Efl
                        dQuaDaEvaEfl_TC(nI_Saldclav_TC1 - 1) = dColDaEvasTS_Efl
                        dQuaDaEvaEfl_Sum(nI_Saldclav_TC1 - 1) += dColDaEvasTS_Efl
                        dQuaDaEvaTS_TC(nI_Saldclav_TC1 - 1) -= dColDaEvasTS_Efl
                      End If
                    End If

                  Next

                  ' The total taken over all columns is removed from the overall amount still to
                  ' fulfil.
                  dQuadaEvas -= dQuaDaEvasTP_TC

                Else

                  ' AndAlso binds tighter than OrElse, so the test reads (special flag "S" on a
                  ' "Y" order) or (the remainder covers the linked row's open quantity); either
                  ' way the whole open quantity is taken.
                  If strFlevasDaeva = "S" AndAlso dtrMovord.Item("mo_tipork").ToString = "Y" OrElse _
                     dQuadaEvas >= NTSCDec(.Item("mm_quant")) - NTSCDec(IIf(NTSCStr(.Item("mm_tipork")) = "W", NTSCDec(.Item("mm_nprquaeva")), NTSCDec(.Item("mm_inarquaeva")))) Then

                    ' Example: mm_quant 10 with 4 already fulfilled takes 6; a remainder of 9 then
                    ' drops to 3 for the next linked row.
                    dQuaDaEvasTP_TC = NTSCDec(.Item("mm_quant")) - NTSCDec(IIf(NTSCStr(.Item("mm_tipork")) = "W", NTSCDec(.Item("mm_nprquaeva")), NTSCDec(.Item("mm_inarquaeva"))))

                    'Calcolo la quadaeva residua
                    dQuadaEvas -= dQuaDaEvasTP_TC
                    strQuadaeva = "S"

                    bEvasTuttoNota = True

                  Else
                    ' Otherwise the linked row absorbs the whole remainder, e.g. 3 left on a row
                    ' with 6 open takes 3, so it is partial and nothing is left to fulfil.
                    dQuaDaEvasTP_TC = dQuadaEvas
                    dQuadaEvas = 0.0
                    strQuadaeva = "C"

                    bEvasTuttoNota = False

                  End If

                End If

              Else

                bEvasTuttoNota = True

              End If

              ' Special evasion always settles the linked row, whatever the quantity test decided.
              If strFlevasDaeva = "S" Then strQuadaeva = "S"

              ' When header and linked row both carry a non-zero codviag and they differ, the row
              ' is not written, a message is collected in strScriviRigaOrd_ErroreSpedizioni, and
              ' the loop moves on to the next linked row.
              If NTSCLng(dttET.Rows(0).Item("et_codviag")) <> 0 AndAlso NTSCLng(.Item("tm_codviag")) <> 0 AndAlso _
                 NTSCLng(.Item("tm_codviag")) <> NTSCLng(dttET.Rows(0).Item("et_codviag")) Then
                With dtrMovord
                  strScriviRigaOrd_ErroreSpedizioni.AppendLine(oApp.Tr(Me, 133613626377969693, _
                                                              String.Format("Riga |{0}|, {1} ", NTSCInt(.Item("mo_riga")), oApp.TraduciTipoRk(NTSCStr(.Item("mo_tipork")), True)) & _
                                                              String.Format("Numero |{0}|, serie |{1}|, anno |{2}| ", NTSCInt(.Item("mo_numord")), CStrSQL(.Item("mo_serie")), NTSCInt(.Item("mo_anno"))) & _
                                                              String.Format("collegata a nota di prelievo numero |{0}|, serie |{1}|, anno |{2}|", NTSCInt(dtrMovcla.Item("mm_numdoc")), dtrMovcla.Item("mm_serie"), NTSCInt(dtrMovcla.Item("mm_anno")))))
                End With
              Else

                If bModTCO Then

                  ' Per-column rows are passed together with this row's per-column amounts, or
                  ' with Nothing when the whole residue is taken; dtrSelord is passed only when
                  ' strTipo is not "T".
                  If Not ScriviRigaNota(dttCorp, dtrMovcla, dttMovClav_TC.Select(String.Format("mm_tipork = {0} and mm_anno = {1} ", CStrSQL(.Item("mm_tipork")), NTSCInt(.Item("mm_anno"))) & _
                                                           String.Format("and mm_serie = {0} and mm_numdoc = {1} ", CStrSQL(.Item("mm_serie")), NTSCInt(.Item("mm_numdoc"))) & _
                                                           String.Format("and mm_riga = {0}", NTSCInt(.Item("mm_riga")))),
                                                           dSc1, dSc2, dScPag, nMagClav, bContoLavoroAttivo, dQuaDaEvasTP_TC, strFlevasDaeva, strQuadaeva, _
                                                           bEvasTuttoNota, NTSCDate(dtrMovord.Item("mo_ultagg")), nCodeseOrd, IIf(strTipo = "T", Nothing, dtrSelord), bDocumentoU, lRifRigaT, _
                                                           If(bTuttoIlResiduo, Nothing, dQuaDaEvaEfl_TC)) Then
                    Return False
                  End If

                Else

                  If Not ScriviRigaNota(dttCorp, dtrMovcla, Nothing, dSc1, dSc2, dScPag, nMagClav, bContoLavoroAttivo, dQuaDaEvasTP_TC, strFlevasDaeva, strQuadaeva, _
                                        bEvasTuttoNota, NTSCDate(dtrMovord.Item("mo_ultagg")), nCodeseOrd, IIf(strTipo = "T", Nothing, dtrSelord), bDocumentoU, lRifRigaT, Nothing) Then
                    Return False
                  End If

                End If

                ' The header takes the codviag of the first linked row that carries one, so later
                ' rows with a different code fall into the mismatch branch.
                If NTSCLng(dttET.Rows(0).Item("et_codviag")) = 0 AndAlso NTSCLng(.Item("tm_codviag")) <> 0 Then
                  dttET.Rows(0).Item("et_codviag") = NTSCLng(.Item("tm_codviag"))
                End If

                'Se è stata evasa tutta la quadaeva passo a riga ordine successiva.
                If dQuadaEvas <= 0 AndAlso (Not (bTuttoIlResiduo OrElse dtrMovord.Item("mo_tipork").ToString = "Y") OrElse _
                                            strFlevasDaeva <> "S" AndAlso dtrMovord.Item("mo_tipork").ToString = "Y") Then Exit For
              End If
            End With

          Next

        End If

        ' When the linked documents covered everything, no row is written from the order itself,
        ' except for "Y" orders and for "H" orders while strNetProDB is set and bInNuovoDocSilent
        ' is on; those fall through.
        If dQuadaEvas <= 0 And Not bTuttoIlResiduo And strFlevasDaeva <> "S" Then
          If dtrMovord.Item("mo_tipork").ToString = "Y" Then
          ElseIf strNetProDB <> "" And bInNuovoDocSilent And dtrMovord.Item("mo_tipork").ToString = "H" Then
          Else
            Return True
          End If
        End If

        'Inserisco evasione specifica
        If dtrMovord.Item("mo_flevapre").ToString = "S" Then

          If bDocumentoU And dQuadaEvas > 0 And (Not (bTuttoIlResiduo OrElse dtrMovord.Item("mo_tipork").ToString = "Y") OrElse _
                                    strFlevasDaeva <> "S" AndAlso dtrMovord.Item("mo_tipork").ToString = "Y") And bAumentoQta Then
          Else
            Return True
          End If

        ElseIf dQuadaEvas <= 0 AndAlso bTuttoIlResiduo = False AndAlso dQuantResidua <> 0 Then
          ' Reached when linked documents used up a non-zero request without bTuttoIlResiduo, so
          ' the order row adds nothing more.
          Return True
        End If

        'Setto valori
        If bDocumentoU Then
          ' For "U" documents the order warehouse is used when it equals et_magimp; otherwise
          ' et_magimp wins only if header data is kept and order-row warehouses are not.
          If NTSCInt(.Item("mo_magaz")) = NTSCInt(dttET.Rows(0).Item("et_magimp")) Then
            nMag1 = NTSCInt(dttET.Rows(0).Item("et_magimp"))
          Else
            If bMantieniDatiDiTestata And Not bMantieniMagRigheOrdine Then
              nMag1 = NTSCInt(dttET.Rows(0).Item("et_magimp"))
            Else
              nMag1 = NTSCInt(.Item("mo_magaz"))
            End If
          End If
          nMag2 = 0
          nCauscap = NTSCInt(dttET.Rows(0).Item("et_causcap"))
          nCausTcli = 0
        Else
          ' Order-row warehouses are kept, the second one falls back to the header's, and a
          ' warning is raised when the first differs from the header warehouse and
          ' bSegnalaDiffMagaz is on.
          If bMantieniMagRigheOrdine Then
            nMag1 = NTSCInt(.Item("mo_magaz"))
            nMag2 = NTSCInt(.Item("mo_magaz2"))
            If nMag2 = 0 Then nMag2 = NTSCInt(dttET.Rows(0).Item("et_magaz2"))
            If bSegnalaDiffMagaz AndAlso nMag1 <> NTSCInt(dttET.Rows(0).Item("et_magaz")) Then ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129213288174082600, "Attenzione!" & vbCrLf &
                                                    "L'articolo '|" & NTSCStr(.Item("mo_codart")) & "|' - |" & NTSCStr(.Item("mo_descr")) & "|" & vbCrLf & "è stato ordinato su un altro magazzino.")))
          Else
            nMag1 = NTSCInt(dttET.Rows(0).Item("et_magaz"))
            nMag2 = NTSCInt(dttET.Rows(0).Item("et_magaz2"))
          End If
          nCauscap = NTSCInt(dttET.Rows(0).Item("et_causale"))
          ' The causal table row for the header gives the customer causal and maps tb_testci " "
          ' to " ", "A"/"B" to "A" and "D"/"E" to "D".
          If dttTabucamTesta.Rows.Count > 0 Then
            nCausTcli = NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec"))
            Select Case dttTabucamTesta.Rows(0).Item("tb_testci").ToString
              Case " " : strTipoCausComb = " "
              Case "A", "B" : strTipoCausComb = "A"
              Case "D", "E" : strTipoCausComb = "D"
            End Select
          Else
            strTipoCausComb = " " : nCausTcli = 0
          End If
        End If

        ' Without linked rows, the whole residue is ordered quantity minus fulfilled, and "W"/")"
        ' also subtract pre-assigned quantities: e.g. 100 ordered, 30 fulfilled, 20 pre-assigned
        ' gives 50 for "W" and 70 for the others.
        If Not bEvasTutto Then
          If bTuttoIlResiduo Then
            If nTipoRk = "W" OrElse nTipoRk = ")" Then
              dQuadaEvasTP = NTSCDec(.Item("mo_quant")) - NTSCDec(.Item("mo_quaeva")) - NTSCDec(.Item("mo_quapre"))
              dColDaEvasTP = NTSCDec(.Item("mo_colli")) - NTSCDec(.Item("mo_coleva")) - NTSCDec(.Item("mo_colpre"))
            Else
              dQuadaEvasTP = NTSCDec(.Item("mo_quant")) - NTSCDec(.Item("mo_quaeva"))
              dColDaEvasTP = NTSCDec(.Item("mo_colli")) - NTSCDec(.Item("mo_coleva"))
            End If
            strEvasSpec = "S"
          Else
            dQuadaEvasTP = dQuadaEvas

            ' Colli are 0 when the order has none and both units match; otherwise they are
            ' converted from the quantity via ConvQuantUM, and a failed conversion raises its
            ' message, if any, and returns False.
            If NTSCDec(.Item("mo_colli")) = 0 And .Item("mo_ump").ToString = .Item("mo_unmis").ToString Then
              dColDaEvasTP = 0
            ElseIf Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                                                 dQuadaEvasTP, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                                                 .Item("mo_unmis").ToString, dColDaEvasTP, strUMErrUMPr, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString), _
                                                 ".", ".", -1, ".", -1, ".", ".") Then
              If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
              Return False
            End If
            strEvasSpec = strFlevasDaeva
          End If
        Else
          If bTuttoIlResiduo Then
            ' After linked rows, the whole residue always subtracts pre-assigned amounts, and in
            ' per-column mode, for documents other than "U", tt_quadaevaNN is rebuilt from the
            ' first per-column order row as quantNN minus quaevaNN minus quapreNN.
            dQuadaEvasTP = NTSCDec(.Item("mo_quant")) - NTSCDec(.Item("mo_quaeva")) - NTSCDec(.Item("mo_quapre"))
            dColDaEvasTP = NTSCDec(.Item("mo_colli")) - NTSCDec(.Item("mo_coleva")) - NTSCDec(.Item("mo_colpre"))
            If bModTCO And Not bDocumentoU And dtrMovordTc.Length > 0 Then
              For I = 1 To 24
                dtrSelord.Item("tt_quadaeva" & I.ToString("00")) = NTSCDec(dtrMovordTc(0).Item("mo_quant" & I.ToString("00"))) - _
                                                                   NTSCDec(dtrMovordTc(0).Item("mo_quaeva" & I.ToString("00"))) - _
                                                                   NTSCDec(dtrMovordTc(0).Item("mo_quapre" & I.ToString("00")))
              Next
            End If
            strEvasSpec = "S"
          Else
            ' What the linked rows left over becomes the row quantity, and every per-column
            ' request in dtrSelord is cut by the totals collected in dQuaDaEvaEfl_Sum.
            dQuadaEvasTP = dQuadaEvas
            'Variabile con qta evadibile in ogni singola riga (split x taglio)
            If bModTCO Then
              For I = 1 To 24
                dtrSelord.Item("tt_quadaeva" & I.ToString("00")) = NTSCDec(dtrSelord.Item("tt_quadaeva" & I.ToString("00"))) - dQuaDaEvaEfl_Sum(I - 1)
              Next
            End If

            If NTSCDec(.Item("mo_colli")) = 0 And .Item("mo_ump").ToString = .Item("mo_unmis").ToString Then
              dColDaEvasTP = 0
            ElseIf Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                                                 dQuadaEvasTP, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                                                 .Item("mo_unmis").ToString, dColDaEvasTP, strUMErrUMPr, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString), _
                                                 ".", ".", -1, ".", -1, ".", ".") Then
              If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
              Return False
            End If
            strEvasSpec = strFlevasDaeva
          End If
        End If

        ' Negative results are clamped to zero, and a negative quantity also zeroes the colli.
        If dQuadaEvasTP < 0 Then dQuadaEvasTP = 0 : dColDaEvasTP = 0
        If dColDaEvasTP < 0 Then dColDaEvasTP = 0

        ' Colli are recomputed from the quantity when nModifColliSuQuant is -1, or when it is 1,
        ' the units differ and mo_unmis is not blank; And binds tighter than OrElse, so the blank
        ' check applies only to the second case.
        If nModifColliSuQuant = -1 OrElse (nModifColliSuQuant = 1 AndAlso .Item("mo_ump").ToString <> .Item("mo_unmis").ToString) And .Item("mo_unmis").ToString <> " " Then
          If Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                               dQuadaEvasTP, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                               .Item("mo_unmis").ToString, dColDaEvasTP, strUMErrUMPr, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString), _
                               ".", ".", -1, ".", -1, ".", ".") Then
            If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
            Return False
          End If

        ElseIf nModifColliSuQuant = -2 Then
          ' Mode -2 converts the full ordered quantity to colli with 3 decimals, then rounds up to
          ' the unit's decimals: 2.341 with 2 decimals becomes 234.1, ceiling 235, so 2.35.
          Dim nQtaD As Integer = Me.NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString)
          Dim strErrConv2 As String = ""

          If Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                               NTSCDec(.Item("mo_quant")), NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                               .Item("mo_unmis").ToString, dColDaEvasTP, strUMErrUMPr, 3, ".", ".", -1, ".", -1, ".", ".") Then
            If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
            Return False
          End If

          'aggiusta il valore se alcuni dati perdono precisione
          dColDaEvasTP = Math.Ceiling(dColDaEvasTP * NTSCDec(10 ^ nQtaD)) : dColDaEvasTP = dColDaEvasTP / NTSCDec(10 ^ nQtaD)

          ' Changed colli are written back to the order row, and a successful reverse conversion
          ' through ConvQuantUMP also rewrites mo_quant.
          If dColDaEvasTP <> NTSCDec(.Item("mo_colli")) Then
            .Item("mo_colli") = dColDaEvasTP

            'ricalcolo la quantita
            If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_unmis").ToString, NTSCDec(.Item("mo_colli")), NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), dQuadaEvasTP, False, strErrConv2, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_ump").ToString), ".", ".", -1, ".", -1, ".", ".") Then .Item("mo_quant") = dQuadaEvasTP
          End If

        End If

        ' Unless bRiportaCodeseInEvasione is on, the order's VAT code is kept only when its
        ' exemption code equals the header's; otherwise a reverse-charge article code, the header
        ' exemption or the article's own code is chosen, depending on whether the document is
        ' issued or received.
        If Not bRiportaCodeseInEvasione Then
          If nCodeseOrd = NTSCInt(dttET.Rows(0).Item("et_codese")) Then
            nCodiva = NTSCInt(.Item("mo_codiva"))
          Else
            If bDocEmesso = True Then
              'emessi
              If NTSCInt(.Item("ar_codivarevc")) > 0 AndAlso NTSCStr(dttEt_conto.Rows(0).Item("an_clirevc")) = "S" Then
                nCodiva = NTSCInt(.Item("ar_codivarevc"))
              ElseIf NTSCInt(dttET.Rows(0).Item("et_codese")) > 0 Then
                nCodiva = NTSCInt(dttET.Rows(0).Item("et_codese"))
              Else
                nCodiva = NTSCInt(.Item("ar_codiva"))
              End If
            Else
              If NTSCInt(.Item("ar_codivaa")) > 0 AndAlso NTSCStr(.Item("tb_revcharge")) <> "N" Then
                nCodiva = NTSCInt(.Item("ar_codivaa"))
              ElseIf NTSCInt(dttET.Rows(0).Item("et_codese")) > 0 Then
                nCodiva = NTSCInt(dttET.Rows(0).Item("et_codese"))
              ElseIf NTSCInt(.Item("ar_codivaa")) > 0 Then
                nCodiva = NTSCInt(.Item("ar_codivaa"))
              Else
                nCodiva = NTSCInt(.Item("ar_codiva"))
              End If
            End If
          End If
        Else : nCodiva = NTSCInt(.Item("mo_codiva"))
        End If
        ' With a non-zero header currency, the base price is recomputed from the currency price
        ' using the header date and exchange rate.
        dPrezzo = NTSCDec(.Item("mo_prezzo")) : dPrezVal = NTSCDec(.Item("mo_prezvalc"))

        If NTSCDec(dttET.Rows(0).Item("et_valuta")) <> 0 Then _
          dPrezzo = CType(oCldDocu, CLD__BASE).ConvImpValuta(strDittaCorrente, True, NTSCDec(.Item("mo_prezvalc")), NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)

      End With

      'Fine elaborazione qta da evadere --------------------------------------------------------------

      If nMagClav = 0 Or nMagClav <> 0 And nMagClav <> nMag1 Or
         dtrMovord.Item("mo_codart").ToString = "D" Or dtrMovord.Item("mo_codart").ToString = "M" Or bRifClavManuale Or bClavMan Then

        ' The outer test chose the single-row path; here, a passive "U" document with manual work
        ' account, a normal article and a work warehouse equal to nMag1 jumps into the
        ' load-splitting path instead.
        If bClavMan And Not bRifClavManuale Then
          If bContoLavoroAttivo = False AndAlso bDocumentoU AndAlso Not dtrMovord.Item("mo_codart").ToString = "D" _
            AndAlso Not dtrMovord.Item("mo_codart").ToString = "M" Then
            If nMagClav = 0 Or nMagClav <> 0 And nMagClav <> nMag1 Or bRifClavManuale Then
            Else
              GoTo continua
            End If
          End If
        End If

        ' Unless multiple evasions are allowed, a non-"Y" order row already in dttCorp without a
        ' linked-document reference is refused and recorded in strScriviRigaOrdErr.
        If bConsMultiEvasRigheOrdNote = False Then
          With dtrMovord
            If NTSCStr(.Item("mo_tipork")) = "Y" Then
            Else
              'controllo x vedere se ho già inserito
              If dttCorp.Select("ec_nptipo is null AND ec_npanno = 0  AND ec_npserie is null AND ec_npnum = 0  AND ec_npriga = 0 AND ec_ortipo = " & CStrSQL(.Item("mo_tipork")) & " AND ec_oranno = " & .Item("mo_anno").ToString & " AND ec_orserie = " & CStrSQL(.Item("mo_serie")) & " AND ec_ornum = " & .Item("mo_numord").ToString & " AND ec_orriga = " & .Item("mo_riga").ToString).Length > 0 Then
                strScriviRigaOrdErr.AppendLine(oApp.Tr(Me, 131522664290411565, "Anno |" & NTSCInt(.Item("mo_anno")) & "|, serie |" & CStrSQL(.Item("mo_serie")) & "|, numero |" & NTSCInt(.Item("mo_numord")) & "|, riga |" & NTSCInt(.Item("mo_riga")) & "|, articolo |" & CStrSQL(.Item("mo_codart")) & " - " & NTSCStr(.Item("mo_descr")) & "|"))
                Return False
              End If
            End If
          End With
        End If

        ' An order row whose codviag differs from the header's is refused with a message, before
        ' any row is added.
        If NTSCLng(dttET.Rows(0).Item("et_codviag")) <> 0 AndAlso NTSCLng(dtrMovord.Item("mo_codviag")) <> 0 Then
          If NTSCLng(dttET.Rows(0).Item("et_codviag")) <> NTSCLng(dtrMovord.Item("mo_codviag")) Then
            With dtrMovord
              strScriviRigaOrd_ErroreSpedizioni.AppendLine(oApp.Tr(Me, 133613587250281633, _
                                                          String.Format("Riga |{0}|, {1} Numero |{2}|, serie |{3}|, anno |{4}|", NTSCInt(.Item("mo_riga")), oApp.TraduciTipoRk(NTSCStr(.Item("mo_tipork")), True), NTSCInt(.Item("mo_numord")), CStrSQL(.Item("mo_serie")), NTSCInt(.Item("mo_anno")))))
            End With

            Return False
          End If
        End If

        ' Kit rows of type "A" or "S" set the shared bKitDaOrdini flag.
        If dtrMovord.Item("mo_flkit").ToString = "A" Or dtrMovord.Item("mo_flkit").ToString = "S" Then bKitDaOrdini = True

        'Nn stampo i figli semplici del kit
        If bNonStampareFigliKitSintetici AndAlso NTSCStr(dtrMovord.Item("mo_flkit")) = "T" Then
          ' Simple kit children get price 0, and mo_stasino "N" is set on the order row itself.
          dPrezzo = 0 : dtrMovord.Item("mo_stasino") = "N"
        End If
        ' The blank row is appended before ScriviRigaOrd_InsertInto, and bScriviRigaOrd_Nc marks
        ' it so the Catch block can delete it if an exception follows.
        bInImportRigheOrd = True : dttCorp.Rows.Add(dttCorp.NewRow)
        bScriviRigaOrd_Nc = True

        Try
          ' A "§" kit mark on the selection row clears the kit link; any exception raised while
          ' reading it is ignored, so the row is imported unchanged.
          If NTSCStr(dtrSelord.Item("tt_flkit")) = "§" Then dtrMovord("mo_ktriga") = 0 : dtrMovord("mo_flkit") = "".PadLeft(1)
        Catch ex As Exception

        End Try

        'INSERT INTO CORPO
        If Not ScriviRigaOrd_InsertInto(dttCorp, dtrMovord, bDocumentoU, lRifRigaT, strEvasSpec, nCauscap, nCausTcli, nMag1, nMag2, nCodiva, dColDaEvasTP, dQuadaEvasTP, dPrezzo, dPrezVal) Then
          Return False
        End If

        ' The header takes the order row's codviag when it has none yet.
        If NTSCLng(dttET.Rows(0).Item("et_codviag")) = 0 AndAlso NTSCLng(dtrMovord.Item("mo_codviag")) <> 0 Then _
          dttET.Rows(0).Item("et_codviag") = NTSCLng(dtrMovord.Item("mo_codviag"))

        If Not ScriviRigaOrd_SalvaRiga(strTipo, bDocumentoU, dtrMovord, dttCorp, dtrMovordTc, bScriviRigaOrd_Tc, bTuttoIlResiduo, dtrSelord) Then Return False

        ' For "D"/"M" articles or manual work account, the row just written gets the keys of the
        ' first work-account load.
        If dtrMovord("mo_codart").ToString = "D" Or dtrMovord("mo_codart").ToString = "M" Or bClavMan And Not bRifClavManuale Then

          If bContoLavoroAttivo Then
            ' When the loads cannot be opened, control jumps to verificaResiduo, where
            ' dColDaEvasTS is still 0 on this path, so nothing more is written.
            If Not ApriSaldiClavProd(dttET.Rows(0), NTSCStr(dtrMovord.Item("mo_codart")), NTSCInt(dtrMovord.Item("mo_fase")), nMagClav, dttMovClav) Then GoTo verificaResiduo
          Else
            If bInCreazioneDaAvex OrElse Not ApriSaldiClavEx(dttET.Rows(0), NTSCStr(dtrMovord.Item("mo_codart")), NTSCInt(dtrMovord.Item("mo_fase")), nMagClav, dttMovClav, NTSCInt(dtrMovord.Item("mo_commeca")), bTMclav, lTmNumIT, False, NTSCInt(dtrMovord.Item("mo_lotto"))) Then GoTo verificaResiduo
          End If

          ' I_MovClav is still 0 here, so the first load is used: active work account fills the
          ' ec_cc* columns and passive fills ec_cl*.
          If Not dttMovClav Is Nothing AndAlso dttMovClav.Rows.Count > 0 Then
            With dttCorp.Rows(dttCorp.Rows.Count - 1)
              If bContoLavoroAttivo Then
                .Item("ec_cctipo") = dttMovClav.Rows(I_MovClav)("mm_cltipo")
                .Item("ec_ccanno") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clanno"))
                .Item("ec_ccserie") = dttMovClav.Rows(I_MovClav)("mm_clserie")
                .Item("ec_ccnum") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clnum"))
                .Item("ec_ccriga") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clriga"))
              Else
                .Item("ec_cltipo") = dttMovClav.Rows(I_MovClav)("mm_cltipo")
                .Item("ec_clanno") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clanno"))
                .Item("ec_clserie") = dttMovClav.Rows(I_MovClav)("mm_clserie")
                .Item("ec_clnum") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clnum"))
                .Item("ec_clriga") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clriga"))
              End If
            End With
          End If
        End If

      Else
continua:
        ' dColDaEvasTS holds the quantity still to place on loads and dColEva its colli; both fall
        ' as rows are written.
        dColDaEvasTS = dQuadaEvasTP
        dColEva = dColDaEvasTP

        If bContoLavoroAttivo Then
          If Not ApriSaldiClavProd(dttET.Rows(0), NTSCStr(dtrMovord.Item("mo_codart")), NTSCInt(dtrMovord.Item("mo_fase")), nMagClav, dttMovClav) Then GoTo verificaResiduo
        Else
          ' Creation from Avex, or a failed read of the loads, skips the split and writes
          ' everything as one leftover row at verificaResiduo.
          If bInCreazioneDaAvex OrElse Not ApriSaldiClavEx(dttET.Rows(0), NTSCStr(dtrMovord.Item("mo_codart")), NTSCInt(dtrMovord.Item("mo_fase")), nMagClav, dttMovClav, NTSCInt(dtrMovord.Item("mo_commeca")), bTMclav, lTmNumIT, False, NTSCInt(dtrMovord.Item("mo_lotto"))) Then GoTo verificaResiduo
        End If

        With dtrMovord

          strUM = NTSCStr(dtrMovord.Item("mo_unmis"))

          I_MovClav = 0
          ' Example: 10 needed with loads of Saldo 4 and 8 gives a row of 4, with the remaining 6
          ' and its colli reconverted, then a row of 6, and the loop ends with 0 left.
          While I_MovClav < dttMovClav.Rows.Count And dColDaEvasTS <> 0
            strUM = NTSCStr(.Item("mo_unmis"))
            ' A load large enough takes all that is left, together with the colli still pending.
            If NTSCDec(dttMovClav.Rows(I_MovClav)("Saldo")) >= dColDaEvasTS Then
              dQuadaEvasTP = dColDaEvasTS : dColDaEvasTP = dColEva
              dColDaEvasTS = 0.0 : dColEva = 0.0
            Else
              ' A smaller load is used up, and the colli of both the taken part and the rest are
              ' recalculated from their quantities.
              dQuadaEvasTP = NTSCDec(dttMovClav.Rows(I_MovClav)("Saldo"))
              dColDaEvasTS = dColDaEvasTS - dQuadaEvasTP

              If Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                                                   dQuadaEvasTP, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                                                   .Item("mo_unmis").ToString, dColDaEvasTP, strUMErrUMPr, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString), _
                                                   ".", ".", -1, ".", -1, ".", ".") Then
                If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
                Return False
              End If

              If Not CType(oCleComm, CLELBMENU).ConvQuantUM(strDittaCorrente, .Item("mo_codart").ToString, .Item("mo_ump").ToString, _
                                                   dColDaEvasTS, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), _
                                                   .Item("mo_unmis").ToString, dColEva, strUMErrUMPr, NDecSuQtaDaUnMis(strDittaCorrente, .Item("mo_unmis").ToString), _
                                                   ".", ".", -1, ".", -1, ".", ".") Then
                If strUMErrUMPr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strUMErrUMPr))
                Return False
              End If

            End If

            If dColDaEvasTP < 0 Then dColDaEvasTP = 0
            If .Item("mo_flkit").ToString = "A" Or .Item("mo_flkit").ToString = "S" Then bKitDaOrdini = True

            ' The order's lot is used, and when it is zero (and lots from loads are allowed) the
            ' lot is read from the load's source row.
            nLottoEvas = NTSCInt(.Item("mo_lotto"))
            If Not bNonRiportareLottiDaCLav Then
              If nLottoEvas = 0 Then
                nLottoEvas = LeggiLottoRiga(NTSCStr(dttMovClav.Rows(I_MovClav)("mm_cltipo")), NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clanno")), NTSCStr(dttMovClav.Rows(I_MovClav)("mm_clserie")), NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clnum")), NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clriga")))
              End If
            End If

            'INSERT INTO CORPO
            bInImportRigheOrd = True : dttCorp.Rows.Add(dttCorp.NewRow)
            bScriviRigaOrd_Nc = True

            If Not ScriviRigaOrd_InsertInto(dttCorp, dtrMovord, bDocumentoU, lRifRigaT, strEvasSpec, nCauscap, nCausTcli, nMag1, nMag2, nCodiva, dColDaEvasTP, dQuadaEvasTP, dPrezzo, dPrezVal) Then
              Return False
            End If

            With dttCorp.Rows(dttCorp.Rows.Count - 1)
              .Item("ec_lotto") = nLottoEvas
              ' ec_salcon is "C" when the evasion is "C"; otherwise only the row that uses up the
              ' need is "S", and earlier partial rows are "C".
              .Item("ec_salcon") = IIf(strEvasSpec = "C", "C", IIf(dColDaEvasTS = 0, "S", "C")).ToString
              If bContoLavoroAttivo Then
                .Item("ec_cctipo") = dttMovClav.Rows(I_MovClav)("mm_cltipo")
                .Item("ec_ccanno") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clanno"))
                .Item("ec_ccserie") = dttMovClav.Rows(I_MovClav)("mm_clserie")
                .Item("ec_ccnum") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clnum"))
                .Item("ec_ccriga") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clriga"))
              Else
                .Item("ec_cltipo") = dttMovClav.Rows(I_MovClav)("mm_cltipo")
                .Item("ec_clanno") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clanno"))
                .Item("ec_clserie") = dttMovClav.Rows(I_MovClav)("mm_clserie")
                .Item("ec_clnum") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clnum"))
                .Item("ec_clriga") = NTSCInt(dttMovClav.Rows(I_MovClav)("mm_clriga"))
              End If
            End With

            If Not ScriviRigaOrd_SalvaRiga(strTipo, bDocumentoU, dtrMovord, dttCorp, dtrMovordTc, bScriviRigaOrd_Tc, bTuttoIlResiduo, dtrSelord) Then
              Return False
            End If

            ' Moves to the next load; the loop also ends when the loads run out with quantity
            ' still unplaced.
            I_MovClav += 1
          End While

          dttMovClav.Clear()
        End With

verificaResiduo:
        ' Any quantity the loads could not cover is reported, unless creating from Avex, and
        ' written as one more row without load references.
        If Not dColDaEvasTS = 0 Then
          If Not bInCreazioneDaAvex Then
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128734888020759839, _
                                             "Articolo |" & dtrMovord.Item("mo_codart").ToString & "|, magazzino |" & nMag1.ToString & "|: " & _
                                             "non ci sono sufficienti carichi di conto lavorazione nel magazzino indicato. " & _
                                             "Quantità mancante: |" & dColDaEvasTS.ToString(oApp.FormatQta) & "|")))
          End If
          ' The leftover quantity and colli become the values of the extra row.
          dQuadaEvasTP = dColDaEvasTS : dColDaEvasTP = dColEva
          If dtrMovord.Item("mo_flkit").ToString = "A" Or dtrMovord.Item("mo_flkit").ToString = "S" Then bKitDaOrdini = True
          bInImportRigheOrd = True : dttCorp.Rows.Add(dttCorp.NewRow)
          bScriviRigaOrd_Nc = True

          If Not ScriviRigaOrd_InsertInto(dttCorp, dtrMovord, bDocumentoU, lRifRigaT, strEvasSpec, nCauscap, nCausTcli, nMag1, nMag2, nCodiva, dColDaEvasTP, dQuadaEvasTP, dPrezzo, dPrezVal) Then
            Return False
          End If

          If Not ScriviRigaOrd_SalvaRiga(strTipo, bDocumentoU, dtrMovord, dttCorp, dtrMovordTc, bScriviRigaOrd_Tc, bTuttoIlResiduo, dtrSelord) Then
            Return False
          End If
        End If
      End If
      ' The flag is cleared before returning so a later failure is not blamed on a completed row.
      bScriviRigaOrd_Nc = False
      Return True

    Catch ex As Exception
      ' Errors are logged through GestErr, and flagged rows are deleted; the function then ends
      ' without a Return, so it yields False.
      GestErr(ex, Me, "")
      If bScriviRigaOrd_Nc Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete()
      If bScriviRigaOrd_Tc Then dttECTC.Rows(dttECTC.Rows.Count - 1).Delete()
    Finally
      ' Runs on every exit, including early Returns: dtrHT is reset for "U" documents, the
      ' temporary tables are emptied and bInImportRigheOrd is turned off.
      If bDocumentoU Then dtrHT = Nothing
      dttMovClav.Clear() : dttMovcla.Clear() : dttMovClav_TC.Clear()
      bInImportRigheOrd = False
    End Try

  End Function

End Class
