Option Strict Off
Option Explicit On
Imports System.Drawing

''' <summary>
''' What the quotations entity (132, CLECRGSOF) calls on the common entity: the article texts by
''' language (artling), the article made from the suppliers' catalogue (artest), the customer's
''' contracts (refites) and the promotions (tabrepr) with their free goods.
''' The promotions work on the tables that NTSPromozioni carries: the document's rows (dttEc:
''' ec_codrepr1..6 hold the promotions applied to a row), the promotions loaded (dttPromo), the
''' free goods proposed (dttOmaggi); the entity recomputes a row or the totals on the events
''' "SettaPrezzoSconti", "SettaValoriRiga" (message: the row's index) and "CalcolaTotali".
''' </summary>
Partial Public Class CLELBMENU

#Region " Articoli "
  ''' <summary>The description, internal description and note of article strCodart in language nCodling (artling); False when it has none.</summary>
  Public Overridable Function TrovaCodartDescrLingua(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodling As Integer,
                                                     ByRef strDescr As String, ByRef strDesint As String, ByRef strNote As String) As Boolean
    Try
      Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT arl_descr, arl_desint, arl_note FROM artling WHERE codditt = @p0 AND arl_codart = @p1 AND arl_codling = @p2",
                                                      CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nCodling)
      If dtt.Rows.Count = 0 Then Return False
      strDescr = NTSCStr(dtt.Rows(0)!arl_descr)
      strDesint = NTSCStr(dtt.Rows(0)!arl_desint)
      strNote = NTSCStr(dtt.Rows(0)!arl_note)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Whether articles may be made from the suppliers' catalogue in company strDitta: not when the
  ''' company's option OPZIONI\BloccaCreazArticoliDaCatalogo is set (strMsg says so).
  ''' </summary>
  Public Overridable Function TestPreImportaArticoDaArtest(ByVal strDitta As String, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      If NTSCInt(oCldLbme.GetSettingBusDitt(strDitta, "OPZIONI", ".", ".", "BloccaCreazArticoliDaCatalogo", "0", " ", "0")) <> 0 Then
        strMsg = oApp.Tr(Me, 0, "La creazione di articoli dal catalogo fornitori è bloccata per la ditta |" & strDitta & "|.")
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Makes article strCodartf (the supplier's code) from its catalogue row (artest of supplier
  ''' strForn, brand strCodmarc): texts, unit, VAT, class, groups, supplier and brand; the
  ''' catalogue row then points to it (ae_codart). strRet is the new article's code; False with
  ''' strMsg when the catalogue row is not there or the code is taken.
  ''' </summary>
  Public Overridable Function CreaArticoDaArtest(ByVal strDitta As String, ByVal strCodartf As String, ByVal strForn As String, ByVal strCodmarc As String,
                                                 ByRef strRet As String, ByRef strMsg As String) As Boolean
    Try
      strRet = "" : strMsg = ""
      Dim dttAe As DataTable = oCldLbme.OpenRecordsetPar("SELECT * FROM artest WHERE codditt = @p0 AND ae_codartf = @p1 AND ae_forn = @p2 AND ae_codmarc = @p3",
                                                        CLE__APP.DBTIPO.DBAZI, strDitta, strCodartf, NTSCInt(strForn), NTSCInt(strCodmarc))
      If dttAe.Rows.Count = 0 Then
        strMsg = oApp.Tr(Me, 0, "Articolo |" & strCodartf & "| non trovato nel catalogo fornitori.")
        Return False
      End If
      If oCldLbme.OpenRecordsetPar("SELECT ar_codart FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodartf).Rows.Count > 0 Then
        strMsg = oApp.Tr(Me, 0, "Esiste già un articolo con codice |" & strCodartf & "|.")
        Return False
      End If
      With dttAe.Rows(0)
        oCldLbme.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_desint, ar_unmis, ar_codiva, ar_clascon, ar_gruppo, ar_sotgru, ar_famprod," &
                            " ar_forn, ar_codmarc, ar_codalt, ar_perqta, ar_gesfasi, ar_opnome, ar_ultagg)" &
                            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p1, 1, 'N', @p12, @p13)", CLE__APP.DBTIPO.DBAZI,
                            strDitta, strCodartf, NTSCStr(!ae_descr), NTSCStr(!ae_desint), NTSCStr(!ae_unmis), NTSCInt(!ae_codiva), NTSCInt(!ae_clascon),
                            NTSCInt(!ae_gruppo), NTSCInt(!ae_sotgru), NTSCStr(!ae_famprod), NTSCInt(!ae_forn), NTSCInt(!ae_codmarc), oApp.User.Nome, Now)
      End With
      oCldLbme.ExecutePar("UPDATE artest SET ae_codart = @p1, ae_ultagg = @p4 WHERE codditt = @p0 AND ae_codartf = @p1 AND ae_forn = @p2 AND ae_codmarc = @p3",
                          CLE__APP.DBTIPO.DBAZI, strDitta, strCodartf, NTSCInt(strForn), NTSCInt(strCodmarc), Now)
      strRet = strCodartf
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

#Region " Contratti e promozioni "
  ''' <summary>
  ''' The contracts (refites, ret_codtes) of customer lConto in force on dtData: those of the
  ''' customer as a whole (ret_coddest 0) and of its destination lCoddest, the first six.
  ''' </summary>
  Public Overridable Function CaricaContrattiCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal dtData As Date,
                                                     ByVal decOrari As Decimal) As DataTable
    Return oCldLbme.OpenRecordsetPar("SELECT TOP 6 ret_codtes FROM refites WHERE codditt = @p0 AND ret_conto = @p1 AND (COALESCE(ret_coddest, 0) = 0 OR ret_coddest = @p2)" &
                                     " AND COALESCE(ret_dtiniz, @p3) <= @p3 AND COALESCE(ret_dtscad, @p3) >= @p3 ORDER BY ret_codtes",
                                     CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lCoddest, dtData.Date)
  End Function

  ''' <summary>
  ''' The promotions (tabrepr) in force at dtData and the hour decOrari (hh.mm) on its weekday,
  ''' into dttPromozioni (with the grid colour backcolor_row); dsPromozioniOmaggi holds them too,
  ''' as PROMO, for the free goods. The promotions stand for the company, whatever contracts
  ''' (alContratti) the document has: no table ties one to a contract.
  ''' </summary>
  Public Overridable Sub CaricaPromozioni(ByVal strDitta As String, ByVal strProg As String, ByVal lConto As Integer, ByVal lCoddest As Integer,
                                          ByVal dtData As Date, ByVal decOrari As Decimal, ByVal alContratti() As Integer,
                                          ByVal nPar1 As Integer, ByVal nPar2 As Integer, ByVal lCausaleScontiPiede As Integer,
                                          ByRef dttPromozioni As DataTable, ByRef dsPromozioniOmaggi As DataSet)
    Dim strGiorno As String = New String() {"tb_fldom", "tb_fllun", "tb_flmar", "tb_flmer", "tb_flgio", "tb_flven", "tb_flsab"}(CInt(dtData.DayOfWeek))
    dttPromozioni = oCldLbme.OpenRecordsetPar("SELECT * FROM tabrepr WHERE codditt = @p0 AND COALESCE(tb_datini, @p1) <= @p1 AND COALESCE(tb_datfin, @p1) >= @p1" &
                                              " ORDER BY tb_codrepr", CLE__APP.DBTIPO.DBAZI, strDitta, dtData.Date)
    ' The weekday (its flag "N" leaves it out) and the hours (from tb_orini to tb_orfin, hh.mm; 0 for none).
    For Each dtr As DataRow In dttPromozioni.Select()
      Dim decIni As Decimal = NTSCDec(dtr!tb_orini), decFin As Decimal = NTSCDec(dtr!tb_orfin)
      If NTSCStr(dtr(strGiorno)) = "N" OrElse (decIni <> 0 AndAlso decOrari < decIni) OrElse (decFin <> 0 AndAlso decOrari > decFin) Then dtr.Delete()
    Next
    dttPromozioni.AcceptChanges()
    dttPromozioni.TableName = "PROMO"
    If Not dttPromozioni.Columns.Contains("backcolor_row") Then dttPromozioni.Columns.Add("backcolor_row", GetType(Integer)).DefaultValue = -1
    For Each dtr As DataRow In dttPromozioni.Rows
      dtr!backcolor_row = -1
    Next
    dsPromozioniOmaggi = New DataSet
    dsPromozioniOmaggi.Tables.Add(dttPromozioni.Copy)
  End Sub

  ''' <summary>The promotion codes applied to body row dtr (ec_codrepr1..6, those set).</summary>
  Protected Overridable Function PromoDellaRiga(ByVal dtr As DataRow) As List(Of Integer)
    Dim lst As New List(Of Integer)
    For i As Integer = 1 To 6
      If dtr.Table.Columns.Contains("ec_codrepr" & i) AndAlso NTSCInt(dtr("ec_codrepr" & i)) <> 0 Then lst.Add(NTSCInt(dtr("ec_codrepr" & i)))
    Next
    Return lst
  End Function

  ''' <summary>Whether promotion dtrPromo is on the article of body row dtr (its article, its family, or all articles).</summary>
  Protected Overridable Function PromoSuRiga(ByVal dtrPromo As DataRow, ByVal dtr As DataRow) As Boolean
    If NTSCStr(dtrPromo!tb_fltutti) = "S" Then Return True
    If NTSCStr(dtrPromo!tb_codart).Trim <> "" Then Return NTSCStr(dtrPromo!tb_codart).Trim = NTSCStr(dtr!ec_codart).Trim
    If NTSCStr(dtrPromo!tb_codcfam).Trim <> "" Then Return NTSCStr(dtrPromo!tb_codcfam).Trim = NTSCStr(dtr!ec_codcfam).Trim
    Return False
  End Function

  ''' <summary>
  ''' Takes the promotions off the document: the free-goods rows they added (ec_tiporiga "O")
  ''' go, the other rows lose their promotion codes and get their prices and discounts again
  ''' ("SettaPrezzoSconti"); then the totals.
  ''' </summary>
  Public Overridable Function AnnullaPromozioni(ByVal oPromo As NTSPromozioni) As Boolean
    Try
      If oPromo Is Nothing OrElse oPromo.dttEc Is Nothing Then Return True
      Dim dttEc As DataTable = oPromo.dttEc
      For i As Integer = dttEc.Rows.Count - 1 To 0 Step -1
        Dim dtr As DataRow = dttEc.Rows(i)
        If dtr.RowState = DataRowState.Deleted OrElse PromoDellaRiga(dtr).Count = 0 Then Continue For
        If dttEc.Columns.Contains("ec_tiporiga") AndAlso NTSCStr(dtr!ec_tiporiga) = "O" Then
          dtr.Delete()
          Continue For
        End If
        For n As Integer = 1 To 6
          If dttEc.Columns.Contains("ec_codrepr" & n) Then dtr("ec_codrepr" & n) = 0
        Next
        ThrowRemoteEvent(New NTSEventArgs("SettaPrezzoSconti", i.ToString))
      Next
      If oPromo.dttOmaggi IsNot Nothing Then oPromo.dttOmaggi.Clear()
      If oPromo.dttPromo IsNot Nothing Then CalcolaPromozioni_ColoreGrigliaPromozioni(oPromo)
      ThrowRemoteEvent(New NTSEventArgs("CalcolaTotali", ""))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Applies the promotions loaded (dttPromo) to the document's rows: a promotion whose rows
  ''' reach its minimum quantity (tb_quantm) and value (tb_valmin) marks them (first free slot of
  ''' ec_codrepr1..6); a price promotion ("P") sets their discounts to its own (tb_scont1..6),
  ''' which the other kinds add to the free discount slots; then the rows' values and the
  ''' totals are computed again.
  ''' </summary>
  Public Overridable Function CalcolaPromozioni(ByVal oPromo As NTSPromozioni) As Boolean
    Try
      If oPromo Is Nothing OrElse oPromo.dttEc Is Nothing OrElse oPromo.dttPromo Is Nothing Then Return True
      Dim dttEc As DataTable = oPromo.dttEc
      For Each dtrPromo As DataRow In oPromo.dttPromo.Rows
        Dim lCod As Integer = NTSCInt(dtrPromo!tb_codrepr)
        Dim lstRighe As New List(Of Integer)
        Dim dQta As Decimal = 0, dVal As Decimal = 0
        For i As Integer = 0 To dttEc.Rows.Count - 1
          Dim dtr As DataRow = dttEc.Rows(i)
          If dtr.RowState = DataRowState.Deleted Then Continue For
          If dttEc.Columns.Contains("ec_tiporiga") AndAlso NTSCStr(dtr!ec_tiporiga) = "O" Then Continue For
          If Not PromoSuRiga(dtrPromo, dtr) OrElse PromoDellaRiga(dtr).Contains(lCod) Then Continue For
          lstRighe.Add(i)
          dQta += NTSCDec(dtr!ec_quant)
          dVal += NTSCDec(dtr!ec_valore)
        Next
        If lstRighe.Count = 0 OrElse dQta < NTSCDec(dtrPromo!tb_quantm) OrElse dVal < NTSCDec(dtrPromo!tb_valmin) Then Continue For
        For Each i As Integer In lstRighe
          Dim dtr As DataRow = dttEc.Rows(i)
          Dim lstGia As List(Of Integer) = PromoDellaRiga(dtr)
          If lstGia.Count >= 6 Then Continue For
          dtr("ec_codrepr" & (lstGia.Count + 1)) = lCod
          If NTSCStr(dtrPromo!tb_tipopr) = "P" Then
            For n As Integer = 1 To 6
              dtr("ec_scont" & n) = NTSCDec(dtrPromo("tb_scont" & n))
            Next
          Else
            Dim nLibero As Integer = 1
            For n As Integer = 1 To 6
              If NTSCDec(dtrPromo("tb_scont" & n)) = 0 Then Continue For
              While nLibero <= 6 AndAlso NTSCDec(dtr("ec_scont" & nLibero)) <> 0
                nLibero += 1
              End While
              If nLibero > 6 Then Exit For
              dtr("ec_scont" & nLibero) = NTSCDec(dtrPromo("tb_scont" & n))
            Next
          End If
          ThrowRemoteEvent(New NTSEventArgs("SettaValoriRiga", i.ToString))
        Next
      Next
      CalcolaPromozioni_ColoreGrigliaPromozioni(oPromo)
      ThrowRemoteEvent(New NTSEventArgs("CalcolaTotali", ""))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The free goods of the promotions applied (a gift article tb_artomg): one proposal per
  ''' promotion in dttOmaggi (codrepr, codart, quant tb_quantn, descr, xx_sel "S"), that the user
  ''' may deselect before AggiungiArticoliOmaggio.
  ''' </summary>
  Public Overridable Function CalcolaOmaggiDaPromozioni(ByVal oPromo As NTSPromozioni) As Boolean
    Try
      If oPromo Is Nothing OrElse oPromo.dttEc Is Nothing OrElse oPromo.dttPromo Is Nothing Then Return True
      If oPromo.dttOmaggi Is Nothing Then oPromo.dttOmaggi = New DataTable("OMAGGI")
      Dim dttOm As DataTable = oPromo.dttOmaggi
      For Each strCol As String In New String() {"codrepr", "codart", "quant", "descr", "xx_sel"}
        If Not dttOm.Columns.Contains(strCol) Then
          dttOm.Columns.Add(strCol, If(strCol = "codrepr", GetType(Integer), If(strCol = "quant", GetType(Decimal), GetType(String))))
        End If
      Next
      dttOm.Clear()
      Dim lstApplicate As New List(Of Integer)
      For Each dtr As DataRow In oPromo.dttEc.Rows
        If dtr.RowState <> DataRowState.Deleted Then lstApplicate.AddRange(PromoDellaRiga(dtr))
      Next
      For Each dtrPromo As DataRow In oPromo.dttPromo.Rows
        If Not lstApplicate.Contains(NTSCInt(dtrPromo!tb_codrepr)) OrElse NTSCStr(dtrPromo!tb_artomg).Trim = "" Then Continue For
        dttOm.Rows.Add(NTSCInt(dtrPromo!tb_codrepr), NTSCStr(dtrPromo!tb_artomg).Trim, If(NTSCDec(dtrPromo!tb_quantn) = 0, 1D, NTSCDec(dtrPromo!tb_quantn)),
                       NTSCStr(dtrPromo!tb_desrepr), If(oPromo.Parametri.strOmaggiDesel = "S", "N", "S"))
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Adds the selected free goods of dttOmaggi to the document as rows of their own
  ''' (ec_tiporiga "O", marked with their promotion, VAT lCodivaOmaggi when set, printed as
  ''' strStampaRigaOmaggi says), numbered after the last row by nIncremContatoreRiga; then the
  ''' totals.
  ''' </summary>
  Public Overridable Function AggiungiArticoliOmaggio(ByVal oPromo As NTSPromozioni) As Boolean
    Try
      If oPromo Is Nothing OrElse oPromo.dttEc Is Nothing OrElse oPromo.dttOmaggi Is Nothing Then Return True
      Dim dttEc As DataTable = oPromo.dttEc
      For Each dtrOm As DataRow In oPromo.dttOmaggi.Rows
        If dtrOm.Table.Columns.Contains("xx_sel") AndAlso NTSCStr(dtrOm!xx_sel) = "N" Then Continue For
        Dim lRiga As Integer = 0
        For Each dtr As DataRow In dttEc.Rows
          If dtr.RowState <> DataRowState.Deleted Then lRiga = Math.Max(lRiga, NTSCInt(dtr!ec_riga))
        Next
        ' The row joins the document first, as the grid adds one: the entity's handlers then give
        ' it its number and key; those still blank come from the header here.
        dttEc.Rows.Add(dttEc.NewRow)
        Dim dtrNew As DataRow = dttEc.Rows(dttEc.Rows.Count - 1)
        If oPromo.dttEt IsNot Nothing AndAlso oPromo.dttEt.Rows.Count > 0 Then
          For Each strCol As String In New String() {"codditt", "tipork", "anno", "serie", "numdoc", "vers"}
            Dim strEc As String = If(strCol = "codditt", strCol, "ec_" & strCol)
            Dim strEt As String = If(strCol = "codditt", strCol, "et_" & strCol)
            If dttEc.Columns.Contains(strEc) AndAlso oPromo.dttEt.Columns.Contains(strEt) AndAlso NTSCStr(dtrNew(strEc)).Trim = "" Then dtrNew(strEc) = oPromo.dttEt.Rows(0)(strEt)
          Next
        End If
        If NTSCInt(dtrNew!ec_riga) = 0 Then dtrNew!ec_riga = lRiga + Math.Max(oPromo.Parametri.nIncremContatoreRiga, 1)
        If dttEc.Columns.Contains("ec_tiporiga") Then dtrNew!ec_tiporiga = "O"
        dtrNew!ec_codrepr1 = NTSCInt(dtrOm!codrepr)
        dtrNew!ec_codart = NTSCStr(dtrOm!codart)
        If NTSCStr(dtrNew!ec_descr).Trim = "" Then dtrNew!ec_descr = NTSCStr(dtrOm!descr)
        dtrNew!ec_quant = NTSCDec(dtrOm!quant)
        dtrNew!ec_prezzo = 0
        If oPromo.Parametri.lCodivaOmaggi <> 0 Then dtrNew!ec_codiva = oPromo.Parametri.lCodivaOmaggi
        If oPromo.Parametri.strStampaRigaOmaggi <> "" AndAlso dttEc.Columns.Contains("ec_stasino") Then dtrNew!ec_stasino = oPromo.Parametri.strStampaRigaOmaggi
        ThrowRemoteEvent(New NTSEventArgs("SettaValoriRiga", dttEc.Rows.IndexOf(dtrNew).ToString))
      Next
      oPromo.dttOmaggi.Clear()
      ThrowRemoteEvent(New NTSEventArgs("CalcolaTotali", ""))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Colours the promotions' grid: those applied to some row of the document stand out (backcolor_row), the others not (-1).</summary>
  Public Overridable Sub CalcolaPromozioni_ColoreGrigliaPromozioni(ByVal oPromo As NTSPromozioni)
    If oPromo Is Nothing OrElse oPromo.dttPromo Is Nothing Then Exit Sub
    Dim lstApplicate As New List(Of Integer)
    If oPromo.dttEc IsNot Nothing Then
      For Each dtr As DataRow In oPromo.dttEc.Rows
        If dtr.RowState <> DataRowState.Deleted Then lstApplicate.AddRange(PromoDellaRiga(dtr))
      Next
    End If
    If Not oPromo.dttPromo.Columns.Contains("backcolor_row") Then oPromo.dttPromo.Columns.Add("backcolor_row", GetType(Integer))
    For Each dtrPromo As DataRow In oPromo.dttPromo.Rows
      dtrPromo!backcolor_row = If(lstApplicate.Contains(NTSCInt(dtrPromo!tb_codrepr)), Color.MistyRose.ToArgb, -1)
    Next
  End Sub
#End Region
End Class
