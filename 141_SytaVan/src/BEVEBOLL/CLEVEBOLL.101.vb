' Works out, checks and carries back the 24 per-size quantities, ec_quant01 to ec_quant24, of a
' row linked to an order. CalcoloResiduiTCO appends a residual row tagged "E" to TEMPTCO in the
' working dataset. SalvaDettaglioTCO checks TEMPTCO's first row against that "E" row, copies its
' sizes into the matching CORPOTC row and sets bQtaTcChanged. RiportaQtaDaDettaglioTCO then sums
' that CORPOTC row into ec_quant and reads bQtaTcChanged.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' Returns True also when drEC is Nothing or has no order; an exception goes to GestErr and the
  ''' function then returns False.
  ''' </summary>
  Public Overridable Function CalcoloResiduiTCO(ByVal drEC As DataRow, ByRef dsDqta As DataSet) As Boolean
    Dim dttbTcO As New DataTable
    Try
      If drEC Is Nothing Then Return True

      ' Only rows tied to an order, with ec_oranno nonzero, get a residual row.
      If NTSCInt(drEC("ec_oranno")) <> 0 Then

        TCOOrdiniCollegati(drEC, dttbTcO)
        If dttbTcO.Rows.Count <> 0 Then
          Dim nrg_evatcO As DataRow
          ' The new row is the last one in TEMPTCO, so later steps reach it as Rows(Count - 1).
          nrg_evatcO = dsDqta.Tables("TEMPTCO").Rows.Add()
          nrg_evatcO("ec_tipo") = "E"
          nrg_evatcO("ec_caption") = "Qta da Evadere"
          nrg_evatcO("ec_riga") = drEC("ec_riga")
          For i As Integer = 1 To 24
            ' For document types "W" and ")" the residual subtracts mo_quapre, otherwise
            ' mo_quaeva; e.g. mo_quant 10 and mo_quaeva 4 leave 6 to evade.
            If NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_tipork")) = "W" OrElse
                NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_tipork")) = ")" Then
              dsDqta.Tables("TEMPTCO").Rows(dsDqta.Tables("TEMPTCO").Rows.Count - 1)("ec_quant" & i.ToString.PadLeft(2, "0"c)) = NTSCDec(dttbTcO.Rows(0)("mo_quant" & i.ToString().PadLeft(2, "0"c))) - NTSCDec(dttbTcO.Rows(0)("mo_quapre" & i.ToString().PadLeft(2, "0"c)))
            Else
              dsDqta.Tables("TEMPTCO").Rows(dsDqta.Tables("TEMPTCO").Rows.Count - 1)("ec_quant" & i.ToString.PadLeft(2, "0"c)) = NTSCDec(dttbTcO.Rows(0)("mo_quant" & i.ToString().PadLeft(2, "0"c))) - NTSCDec(dttbTcO.Rows(0)("mo_quaeva" & i.ToString().PadLeft(2, "0"c)))
            End If
          Next
          nrg_evatcO = Nothing
        End If

        ' On an existing document this row's own saved sizes are added back to the residual:
        ' residual 6 plus saved 4 gives 10.
        If Not bNew Then

          ' Carica quantita o scarico  di nrg_evatco
          Dim dr() As DataRow = dsShared.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(drEC("ec_riga")))
          If dr.Length > 0 Then
            For i As Integer = 1 To 24
              dsDqta.Tables("TEMPTCO").Rows(dsDqta.Tables("TEMPTCO").Rows.Count - 1)("ec_quant" & i.ToString.PadLeft(2, "0"c)) = NTSCDec(dsDqta.Tables("TEMPTCO").Rows(dsDqta.Tables("TEMPTCO").Rows.Count - 1)("ec_quant" & i.ToString.PadLeft(2, "0"c))) + NTSCDec(dr(0)("ec_quant" & i.ToString.PadLeft(2, "0"c)))
            Next
          End If
        End If

        ' set delle quantita' a zero se sono negative
        If lConsentiEvasSuperioreTC = 1 Then
          With dsDqta.Tables("TEMPTCO").Rows(dsDqta.Tables("TEMPTCO").Rows.Count - 1)
            For i As Integer = 1 To 24
              If NTSCDec(.Item("ec_quant" & i.ToString().PadLeft(2, "0"c))) < 0 Then
                .Item("ec_quant" & i.ToString().PadLeft(2, "0"c)) = 0
              End If
            Next
          End With
        End If
      End If

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function SalvaDettaglioTCO(ByVal drEC As DataRow, ByRef dsDqta As DataSet) As Boolean
    Try
      Dim dr() As DataRow
      If Not dsDqta.Tables("TEMPTCO").Columns.Contains("ec_tipo") Then
        Return True
      End If
      ' A "T" row that evades an order cannot change its sizes, so the save is refused.
      If NTSCStr(dttET.Rows(0)("et_tipork")) = "T" AndAlso NTSCInt(drEC("ec_oranno")) > 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128587650648906250, "Se la riga di carico di produzione evade un ordine, non è più possibile cambiare le quantità prodotte.")))
        Return False
      End If

      ' Unless over-evasion is allowed, no size of the edited first row may exceed the "E" row; 5
      ' against 4 in any size rejects the save.
      If Not bConsentiEvasSuperioreTC Then
        dr = dsDqta.Tables("TEMPTCO").Select("ec_tipo = 'E'")
        If dr.Length > 0 Then
          For i As Integer = 1 To 24
            If NTSCDec(dsDqta.Tables("TEMPTCO").Rows(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c))) > NTSCDec(dr(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c))) Then
              MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129350659821143087, "Ci sono delle taglie con quantità per taglia che sono superiori alle quantità da evadere")))
              Return False
            End If
          Next
        End If
      End If

      ' dr(0) is read with no length check, so a CORPOTC row with this ec_riga must exist.
      dr = dsShared.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(drEC("ec_riga")))
      dsDqta.Tables("TEMPTCO").Rows(0).AcceptChanges()
      For i As Integer = 1 To 24
        ' Once bQtaTcChanged is True this loop never resets it, so one differing size is enough.
        If Not bQtaTcChanged AndAlso
            NTSCDec(dr(0)("ec_quant" & i.ToString.PadLeft(2, "0"c))) <> NTSCDec(dsDqta.Tables("TEMPTCO").Rows(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c))) Then
          bQtaTcChanged = True
        End If
        dr(0)("ec_quant" & i.ToString.PadLeft(2, "0"c)) = NTSCDec(dsDqta.Tables("TEMPTCO").Rows(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)))
      Next

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  ' ******************************************************
  ' * Riporta la qt evadibile da tc a dettaglio materiale
  ' ******************************************************
  Public Overridable Function RiportaQtaDaDettaglioTCO(ByRef drEC As DataRow) As Boolean

    Try
      ' bCancellaScarichi is True only for "T" documents whose sizes changed in SalvaDettaglioTCO.
      bCancellaScarichi = NTSCStr(dttET.Rows(0)("et_tipork")) = "T" AndAlso bQtaTcChanged
      Dim Qta As Decimal = 0

      Dim dr() As DataRow = dsShared.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(drEC("ec_riga")))
      ' The total is the sum of the 24 sizes saved in CORPOTC: sizes 2 and 3 with the rest zero
      ' give ec_quant 5.
      For i As Integer = 1 To 24
        Qta += NTSCDec(dr(0)("ec_quant" & i.ToString().PadLeft(2, "0"c)))
      Next

      drEC("ec_quant") = Qta

      RiportaQtaDaDettaglioTCO = True
    Catch ex1 As Exception

      GestErr(ex1, Me, "")
    End Try

  End Function

End Class
