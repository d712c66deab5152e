Option Strict Off
Option Explicit On

''' <summary>
''' Subcontracting (conto lavoro) of the document: the balances of the loads kept at a subcontractor or of a
''' customer's goods (movmag by their mm_cl* load line, a production load's by its mm_cc* line) and the links of a worked return to the customer's loads
''' it used up (movcla, dttMOVCLA).
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>
  ''' The balances of subcontracting of article strCodart/nFase in warehouse nMagClav, one row per load line
  ''' (mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga) with mm_codart, mm_magaz, its date (Datdoc), its
  ''' transfer commitment (NumIT), its lot (mm_lotto) and what is left of it (Saldo), oldest first: the data class's
  ''' ApriSaldiClav (job lCommeca, 0 any; the saved copy of the open document left out) with the rows of the open
  ''' document (of a production load, of its unload too) that move the load line in nMagClav, by the sign of their causal (xxo_esist, xxo_esist2), so the
  ''' balance is net of this document (below 0: what it moves beyond the load). With lLotto only that lot's loads;
  ''' with bTMclav (option ChiediNumITPerClav) and a transfer commitment lTmNumIT only that commitment's. A load
  ''' left at 0 is dropped. With bSilenzioso a failure is not told (the caller skips the article).
  ''' </summary>
  Public Overridable Function ApriSaldiClavEx(ByVal dtrT As DataRow, ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagClav As Integer, ByRef dttOut As DataTable,
                                              ByVal lCommeca As Integer, ByVal bTMclav As Boolean, ByVal lTmNumIT As Integer, ByVal bSilenzioso As Boolean,
                                              ByVal lLotto As Integer) As Boolean
    Try
      Dim dttSaldi As DataTable = Nothing
      If Not oCldDocu.ApriSaldiClav(strDittaCorrente, strCodart, bNew, nMagClav, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie),
                                    NTSCInt(dtrT!et_numdoc), nFase, dttSaldi, lCommeca) Then Return False
      dttOut = SaldiClav(dttSaldi)
      ' A production load (T) moves the materials with the rows of its unload (dttECIMP).
      Dim lsCorpi As New List(Of DataTable)({dttEC})
      If NTSCStr(dtrT!et_tipork) = "T" AndAlso dttECIMP IsNot Nothing Then lsCorpi.Add(dttECIMP)
      For Each dtrS As DataRow In dttOut.Rows
        If (lLotto <> 0 AndAlso NTSCInt(dtrS!mm_lotto) <> lLotto) OrElse (bTMclav AndAlso lTmNumIT <> 0 AndAlso NTSCInt(dtrS!NumIT) <> lTmNumIT) Then
          dtrS.Delete()
          Continue For
        End If
        Dim dSaldo As Decimal = NTSCDec(dtrS!Saldo)
        For Each dtrE As DataRow In lsCorpi.SelectMany(Function(dtt) dtt.Select("ec_codart = " & CStrSQL(strCodart) & " AND ec_fase = " & nFase & " AND ec_cltipo = " & CStrSQL(dtrS!mm_cltipo) &
                                                 " AND ec_clanno = " & NTSCInt(dtrS!mm_clanno) & " AND ec_clserie = " & CStrSQL(dtrS!mm_clserie) &
                                                 " AND ec_clnum = " & NTSCInt(dtrS!mm_clnum) & " AND ec_clriga = " & NTSCInt(dtrS!mm_clriga)))
          If NTSCInt(dtrE!ec_magaz) = nMagClav Then dSaldo += NTSCDec(dtrE!ec_quant) * NTSCInt(dtrE!xxo_esist)
          If NTSCInt(dtrE!ec_magaz2) = nMagClav Then dSaldo += NTSCDec(dtrE!ec_quant) * NTSCInt(dtrE!xxo_esist2)
        Next
        If dSaldo = 0 Then
          dtrS.Delete()
        Else
          dtrS!Saldo = dSaldo
        End If
      Next
      dttOut.AcceptChanges()
      Return True
    Catch ex As Exception
      If bSilenzioso Then Return False
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The balances of subcontracting of article strCodart/nFase in the customer's goods warehouse nMagClav by the production
  ''' load line they come from (the data class's ApriSaldiClavProd, leaving out the open document unless new), with
  ''' ApriSaldiClavEx's columns (the load line in mm_cl*, no lot: mm_lotto 0); with bSilenzioso a failure is not told (the
  ''' caller skips the article).
  ''' </summary>
  Public Overridable Function ApriSaldiClavProd(ByVal dtrT As DataRow, ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagClav As Integer, ByRef dttOut As DataTable,
                                                Optional ByVal bSilenzioso As Boolean = False) As Boolean
    Try
      Dim dttSaldi As DataTable = Nothing
      If Not oCldDocu.ApriSaldiClavProd(strDittaCorrente, strCodart, bNew, nMagClav, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc), nFase, dttSaldi) Then Return False
      dttOut = SaldiClav(dttSaldi)
      Return True
    Catch ex As Exception
      If bSilenzioso Then Return False
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The data class's balances (ApriSaldiClav by load line mm_cl*, ApriSaldiClavProd by production load line mm_cc*
  ''' without lot) as their callers read them: the load line in mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga, with
  ''' mm_codart, mm_magaz, Datdoc, what is left (Saldo), NumIT and mm_lotto (0 without lot), oldest first.
  ''' </summary>
  Private Function SaldiClav(ByVal dttSaldi As DataTable) As DataTable
    For Each strCol As String In New String() {"tipo", "anno", "serie", "num", "riga"}
      If dttSaldi.Columns.Contains("mm_cc" & strCol) Then dttSaldi.Columns("mm_cc" & strCol).ColumnName = "mm_cl" & strCol
    Next
    If Not dttSaldi.Columns.Contains("mm_lotto") Then dttSaldi.Columns.Add(New DataColumn("mm_lotto", GetType(Integer)) With {.DefaultValue = 0})
    dttSaldi.DefaultView.Sort = "Datdoc, mm_clanno, mm_clnum, mm_clriga"
    Dim dttOut As DataTable = dttSaldi.DefaultView.ToTable(False, "mm_codart", "mm_magaz", "mm_cltipo", "mm_clanno", "mm_clserie", "mm_clnum", "mm_clriga", "Datdoc", "Somma", "NumIT", "mm_lotto")
    dttOut.Columns("Somma").ColumnName = "Saldo"
    dttOut.AcceptChanges()
    Return dttOut
  End Function

  ''' <summary>
  ''' The balances a return of goods not worked (causal type F) can take back, with ApriSaldiClavEx's parameters and
  ''' columns: a return draws on the same load lines as the other discharges of a load (the save's quantity check,
  ''' TestPreSalvaTestmag_CheckContoLavoroQta, weighs causals S and F alike against ApriSaldiClavEx).
  ''' </summary>
  Public Overridable Function ApriSaldiClavExRESO(ByVal dtrT As DataRow, ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagClav As Integer, ByRef dttOut As DataTable,
                                                  ByVal lCommeca As Integer, ByVal bTMclav As Boolean, ByVal lTmNumIT As Integer, ByVal bSilenzioso As Boolean,
                                                  ByVal lLotto As Integer) As Boolean
    Return ApriSaldiClavEx(dtrT, strCodart, nFase, nMagClav, dttOut, lCommeca, bTMclav, lTmNumIT, bSilenzioso, lLotto)
  End Function

  ''' <summary>
  ''' The links of row dtrEc, a worked return (causal type E in a warehouse of the customer's goods, tb_flclavo C or X),
  ''' to the customer's loads it used up, as the active subcontracting kept by hand (tabpepr.tb_clavman) keeps them:
  ''' the row's unloads in dttMOVCLA (mc_carscar -1) are made again from the article's bill of materials valid at the
  ''' document's date (the data class's LeggiMP, as the save's check of the links reads it), each material's quantity
  ''' for the row's quantity taken from its open loads in the row's warehouse, oldest first, each up to what is left of
  ''' it (the data class's ApriCarichiClav, less what the other rows of this document take of it, in dttMOVCLA; its
  ''' consumption per piece in mc_coefcons). A material without enough loads is told with the quantity missing,
  ''' and the result is False (the links made stay, as the line's detail FRMVECLAV lets them be completed by hand).
  ''' With bRicalcola (asked on the line's detail) a row that isn't a worked return is told and gets False; from the
  ''' save, which goes over every row of the document, it is skipped.
  ''' </summary>
  Public Overridable Function ScriviMovCla(ByVal dtrEc As DataRow, Optional ByVal bRicalcola As Boolean = False) As Boolean
    Try
      If dtrEc.RowState = DataRowState.Deleted Then Return True
      Dim nRiga As Integer = NTSCInt(dtrEc!ec_riga)
      If NTSCStr(dtrEc!xxo_tipcaum) <> "E" OrElse (NTSCStr(dtrEc!xxo_flclavo) <> "C" AndAlso NTSCStr(dtrEc!xxo_flclavo) <> "X") Then
        If Not bRicalcola Then Return True
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000002301, "La riga |" & nRiga & "| non è un reso lavorato (causale di tipo 'E') in un magazzino di merce altrui: " &
                                                     "nessun riferimento ai carichi di conto lavoro da ricalcolare.")))
        Return False
      End If
      For Each dtrM As DataRow In dttMOVCLA.Select("mc_ouriga = " & nRiga & " AND mc_carscar = -1")
        dtrM.Delete()
      Next
      dttMOVCLA.AcceptChanges()

      Dim dtrT As DataRow = dttET.Rows(0)
      Dim strCodart As String = NTSCStr(dtrEc!ec_codart)
      Dim dttArt As New DataTable
      oCldDocu.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArt)
      Dim dttFigli As DataTable = Nothing
      oCldDocu.LeggiMP(strDittaCorrente, strCodart, NTSCDate(dtrT!et_datdoc).ToShortDateString, gbUsaFiltroPadre, If(dttArt.Rows.Count > 0, NTSCStr(dttArt.Rows(0)!ar_coddb), ""),
                       NTSCDec(dtrEc!ec_quant), dttFigli, -0.00000001D, NTSCStr(dtrEc!ec_disbasvers))
      If dttFigli.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000002302, "Riferimenti ai carichi di conto lavoro attivo: l'articolo reso '|" & strCodart & "|', riga documento |" & nRiga &
                                                     "|, non ha una distinta base valida alla data del documento.")))
        Return False
      End If

      Dim bOk As Boolean = True
      For Each dtrF As DataRow In dttFigli.Rows
        Dim strComp As String = NTSCStr(dtrF!md_codfigli)
        Dim dCoeff As Decimal = NTSCDec(dtrF!xx_coeff) / NTSCDec(dtrF!md_perpz)
        Dim dDaPrendere As Decimal = NTSCDec(dtrF!xx_quant)
        If dDaPrendere <= 0 Then Continue For
        Dim dttCar As DataTable = Nothing
        oCldDocu.ApriCarichiClav(strDittaCorrente, strComp, NTSCInt(dtrEc!ec_magaz), NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc), dttCar)
        For Each dtrC As DataRow In dttCar.Rows
          If dDaPrendere = 0 Then Exit For
          ' What is left of the load: its saved links (other documents) and the links this document holds in memory.
          Dim dResiduo As Decimal = NTSCDec(dtrC!xx_inquant)
          For Each dtrM As DataRow In dttMOVCLA.Select("mc_intipo = " & CStrSQL(dtrC!mc_intipo) & " AND mc_inanno = " & NTSCInt(dtrC!mc_inanno) & " AND mc_inserie = " & CStrSQL(dtrC!mc_inserie) &
                                                       " AND mc_innum = " & NTSCInt(dtrC!mc_innum) & " AND mc_inriga = " & NTSCInt(dtrC!mc_inriga))
            dResiduo += NTSCDec(dtrM!mc_inquant) * NTSCDec(dtrM!mc_carscar)
          Next
          If dResiduo <= 0 Then Continue For
          Dim dPresa As Decimal = Math.Min(dResiduo, dDaPrendere)
          Dim dtrN As DataRow = dttMOVCLA.NewRow
          dtrN!codditt = strDittaCorrente
          dtrN!mc_outipo = dtrEc!ec_tipork
          dtrN!mc_ouanno = dtrEc!ec_anno
          dtrN!mc_ouserie = dtrEc!ec_serie
          dtrN!mc_ounum = dtrEc!ec_numdoc
          dtrN!mc_ouriga = nRiga
          dtrN!mc_oudatdoc = dtrT!et_datdoc
          dtrN!mc_intipo = dtrC!mc_intipo
          dtrN!mc_inanno = dtrC!mc_inanno
          dtrN!mc_inserie = dtrC!mc_inserie
          dtrN!mc_innum = dtrC!mc_innum
          dtrN!mc_inriga = dtrC!mc_inriga
          dtrN!mc_indatdoc = dtrC!mc_indatdoc
          dtrN!mc_carscar = -1
          dtrN!mc_incodart = strComp
          dtrN!xx_inquant = dResiduo
          dtrN!mc_inquant = dPresa
          dtrN!mc_incolli = 0
          dtrN!mc_oucodart = strCodart
          dtrN!mc_ouquant = dtrEc!ec_quant
          dtrN!mc_oucolli = 0
          dtrN!mc_coefcons = dCoeff
          dtrN!mc_note = If(bTmp501, dtrC!mc_note, DBNull.Value)
          dttMOVCLA.Rows.Add(dtrN)
          dDaPrendere -= dPresa
        Next
        If dDaPrendere > 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000002303, "Riferimenti ai carichi di conto lavoro attivo: per l'articolo reso '|" & strCodart & "|', riga documento |" & nRiga &
                                                       "|, non ci sono sufficienti carichi di conto lavorazione nel magazzino indicato dell'articolo '|" & strComp &
                                                       "|'. Quantità mancante |" & dDaPrendere.ToString(oApp.FormatQta) & "|.")))
          bOk = False
        End If
      Next
      dttMOVCLA.AcceptChanges()
      Return bOk
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

End Class
