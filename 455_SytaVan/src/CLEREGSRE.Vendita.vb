''' <summary>Customers and cards, promotions and gifts, gift cards, stock, imports, printing and the cash register.</summary>
Partial Public Class CLEREGSRE

#Region " Cliente e tessere "
    ''' <summary>The card whose code or barcode is strCodice into dttOut (ret_conto, ret_codtes ...); False when no card fits.</summary>
    Public Overridable Function ValidaTessera(ByVal strCodice As String, ByRef dttOut As DataTable) As Boolean
        Try
            If NTSCStr(strCodice).Trim = "" Then dttOut = New DataTable : Return False
            dttOut = oCldGsre.LeggiTessera(strDittaCorrente, NTSCStr(strCodice).Trim)
            If dttOut.Rows.Count = 0 Then Return False
            If Not IsDBNull(dttOut.Rows(0)!ret_dtscad) AndAlso NTSCDate(dttOut.Rows(0)!ret_dtscad) < Date.Today Then
                Messaggio(oApp.Tr(Me, 130100000000020201, "Tessera |" & strCodice & "| scaduta."))
                Return False
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Whether strCodice is a prepaid card (its card type has tb_prepagata S); its row into dttOut.</summary>
    Public Overridable Function ValoreTesseraPrepagata(ByVal strCodice As String, ByRef dttOut As DataTable) As Boolean
        Try
            If NTSCStr(strCodice).Trim = "" Then dttOut = New DataTable : Return False
            dttOut = oCldGsre.LeggiTessera(strDittaCorrente, NTSCStr(strCodice).Trim)
            Return dttOut.Rows.Count > 0 AndAlso NTSCStr(dttOut.Rows(0)!tb_prepagata) = "S"
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The cards of customer lConto into dttOut.</summary>
    Public Overridable Function ApriTessere(ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            dttOut = oCldGsre.TessereCliente(strDittaCorrente, lConto)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>
    ''' The points of card lCodtes (the sum of its MOVPUNTI mp_punti) into the customer's xx_punti,
    ''' and the prizes they reach into dttPremi: the promotions in force of type P (a prize: gift
    ''' article tb_artomg for tb_ptiacc points) whose points the card has.
    ''' </summary>
    Public Overridable Sub AggiornaPuntiEPremi(ByVal lCodtes As Integer)
        Try
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT SUM(mp_punti) AS punti FROM movpunti WHERE codditt = @p0 AND mp_codtes = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lCodtes)
            Dim dPunti As Decimal = If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!punti), 0D)
            If dttClie.Rows.Count > 0 Then dttClie.Rows(0)!xx_punti = dPunti
            dttPremi = ocldBase.OpenRecordsetPar("SELECT tb_codrepr, tb_desrepr, tb_artomg, tb_artqta, tb_ptiacc FROM tabrepr WHERE codditt = @p0 AND tb_tipopr = 'P'" & _
                                                 " AND (tb_datini IS NULL OR tb_datini <= @p1) AND (tb_datfin IS NULL OR tb_datfin >= @p1) AND tb_ptiacc > 0 AND tb_ptiacc <= @p2 ORDER BY tb_ptiacc", _
                                                 CLE__APP.DBTIPO.DBAZI, strDittaCorrente, Date.Today, If(lCodtes = 0, 0D, dPunti))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The points the sale gave (CalcolaPuntiDocumento) go to the card as a MOVPUNTI row of document strTipork/nAnno/strSerie/lNumdoc.</summary>
    Protected Overridable Sub ScriviPuntiDocumento(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer)
        Dim dPunti As Decimal = CalcolaPuntiDocumento()
        If dPunti = 0 Then Return
        Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT MAX(mp_progr) AS maxnum FROM movpunti WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDittaCorrente)
        Dim d As New Dictionary(Of String, Object)
        d("codditt") = strDittaCorrente
        d("mp_progr") = If(dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!maxnum), 1, NTSCInt(dtt.Rows(0)!maxnum) + 1)
        d("mp_codtes") = lTessera : d("mp_punti") = dPunti : d("mp_datmov") = Date.Today
        d("mp_tipork") = strTipork : d("mp_anno") = nAnno : d("mp_serie") = strSerie : d("mp_numdoc") = lNumdoc
        oCldGsre.Inserisci("movpunti", d)
    End Sub

    ''' <summary>Notes today as the date the customer's data was confirmed (ANAGRA an_dtricdati).</summary>
    Public Overridable Function AggiornaDataDatiClie() As Boolean
        Try
            Dim lConto As Integer = NTSCInt(dttClie.Rows(0)!an_conto)
            oCldGsre.AggiornaDataDatiClie(strDittaCorrente, lConto)
            CaricaCliente(lConto)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The bill type of the retail settings for this document type (RetailDefTipobf + tipork), set when one is given: True.</summary>
    Public Overridable Function SettaTipoBFFromContoETipoRk(ByVal strTipork As String, ByVal lConto As Integer) As Boolean
        Dim dtt As New DataTable
        Try
            Dim dttA As DataTable = oCldGsre.LeggiAnagra(strDittaCorrente, lConto)
            If dttA.Rows.Count > 0 AndAlso dttA.Columns.Contains("an_codtpbf") AndAlso NTSCInt(dttA.Rows(0)!an_codtpbf) <> 0 Then
                dttEt.Rows(0)!et_tipobf = NTSCInt(dttA.Rows(0)!an_codtpbf)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function
#End Region

#Region " Promozioni e omaggi "
    ''' <summary>
    ''' The promotions in force now (TABREPR) for this department into dttPromo: within their dates,
    ''' on today's weekday (tb_fllun .. tb_fldom; none ticked: every day) and between their hours
    ''' (tb_orini, tb_orfin). A promotion linked to card types (RELINKPT) holds only for a card of a
    ''' linked type with the link enabled, in the link's order (rel_prior, xx_prior) and with its stop
    ''' flag (rel_interrompi, xx_interrompi); a card takes only the promotions its type allows
    ''' (CompatibilitaTipoTesseraPromozioni on the card type's tb_sologpv). Points (V, Q) need a card.
    ''' </summary>
    Public Overridable Sub CaricaPromozioni()
        Try
            Dim nRep As Integer = If(dttReparto.Rows.Count > 0, NTSCInt(dttReparto.Rows(0)!tb_codrere), 0)
            Dim dtOra As DateTime = DateTime.Now
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM tabrepr WHERE codditt = @p0 AND (tb_datini IS NULL OR tb_datini <= @p1) AND (tb_datfin IS NULL OR tb_datfin >= @p1)" & _
                                                             " AND (tb_codrere = @p2 OR tb_codrere IS NULL OR tb_codrere = 0) ORDER BY tb_codrepr", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, dtOra.Date, nRep)
            Dim nTipoTess As Integer = 0, strSoloGpv As String = ""
            If lTessera <> 0 Then
                Dim dttT As DataTable = oCldGsre.LeggiTessera(strDittaCorrente, lTessera.ToString)
                If dttT.Rows.Count > 0 Then nTipoTess = NTSCInt(dttT.Rows(0)!ret_codrett) : strSoloGpv = NTSCStr(dttT.Rows(0)!tb_sologpv)
            End If
            Dim dttLink As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM relinkpt WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDittaCorrente)
            dttPromo = dtt.Clone
            dttPromo.Columns.Add("xx_prior", GetType(Integer))
            dttPromo.Columns.Add("xx_interrompi", GetType(String))
            ' Promotions blocked on the totals (date 1-1-1900, hour 0): none holds.
            If dttEt.Rows.Count > 0 AndAlso Not IsDBNull(dttEt.Rows(0)!et_datpromo) AndAlso NTSCDate(dttEt.Rows(0)!et_datpromo) = New Date(1900, 1, 1) AndAlso NTSCDec(dttEt.Rows(0)!et_orpromo) = 0 Then Return
            Dim aGiorni As String() = {"tb_fldom", "tb_fllun", "tb_flmar", "tb_flmer", "tb_flgio", "tb_flven", "tb_flsab"}
            For Each dr As DataRow In dtt.Rows
                Dim bUnGiorno As Boolean = False
                For Each c As String In aGiorni
                    If NTSCStr(dr(c)) = "S" Then bUnGiorno = True
                Next
                If bUnGiorno AndAlso NTSCStr(dr(aGiorni(CInt(dtOra.DayOfWeek)))) <> "S" Then Continue For
                Dim strOra As String = dtOra.ToString("HH:mm")
                If NTSCStr(dr!tb_orini).Trim <> "" AndAlso String.CompareOrdinal(strOra, NTSCStr(dr!tb_orini).Trim.PadLeft(5, "0"c)) < 0 Then Continue For
                If NTSCStr(dr!tb_orfin).Trim <> "" AndAlso String.CompareOrdinal(strOra, NTSCStr(dr!tb_orfin).Trim.PadLeft(5, "0"c)) > 0 Then Continue For
                Dim strTipoPr As String = NTSCStr(dr!tb_tipopr).Trim.ToUpper
                If lTessera = 0 AndAlso (strTipoPr = "V" OrElse strTipoPr = "Q") Then Continue For
                If lTessera <> 0 AndAlso Not CompatibilitaTipoTesseraPromozioni(strTipoPr, strSoloGpv) Then Continue For
                Dim drLinks() As DataRow = dttLink.Select("rel_codrepr = " & NTSCInt(dr!tb_codrepr))
                Dim nPrior As Integer = Integer.MaxValue, strStop As String = "N"
                If drLinks.Length > 0 Then
                    Dim drL() As DataRow = dttLink.Select("rel_codrepr = " & NTSCInt(dr!tb_codrepr) & " AND rel_codrett = " & nTipoTess & " AND (rel_abilitato IS NULL OR rel_abilitato <> 'N')")
                    If lTessera = 0 OrElse drL.Length = 0 Then Continue For
                    nPrior = NTSCInt(drL(0)!rel_prior)
                    strStop = If(NTSCStr(drL(0)!rel_interrompi) = "S", "S", "N")
                End If
                Dim drP As DataRow = dttPromo.NewRow
                drP.ItemArray = dr.ItemArray.Concat(New Object() {nPrior, strStop}).ToArray
                dttPromo.Rows.Add(drP)
            Next
            dttPromo.DefaultView.Sort = "xx_prior, tb_codrepr"
            dttPromo = dttPromo.DefaultView.ToTable
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Whether promotion drP takes article drA: all articles, its article, its product family (ar_famprod), group and subgroup, or its article list (LISTSAR).</summary>
    Protected Overridable Function PromoSuArticolo(ByVal drP As DataRow, ByVal drA As DataRow) As Boolean
        If NTSCStr(drP!tb_fltutti) = "S" Then Return True
        Dim strArt As String = NTSCStr(drA!ar_codart)
        If NTSCStr(drP!tb_codart).Trim <> "" Then Return NTSCStr(drP!tb_codart).Trim = strArt
        If NTSCInt(drP!tb_codlsar) <> 0 Then
            Return ocldBase.OpenRecordsetPar("SELECT lsa_riga FROM listsar WHERE codditt = @p0 AND lsa_codlsar = @p1 AND lsa_codart = @p2", CLE__APP.DBTIPO.DBAZI, _
                                             strDittaCorrente, NTSCInt(drP!tb_codlsar), strArt).Rows.Count > 0
        End If
        Dim bFiltro As Boolean = False
        If NTSCStr(drP!tb_codcfam).Trim <> "" Then
            If NTSCStr(drP!tb_codcfam).Trim <> NTSCStr(drA!ar_famprod).Trim Then Return False
            bFiltro = True
        End If
        If NTSCInt(drP!tb_gruppo) <> 0 Then
            If NTSCInt(drP!tb_gruppo) <> NTSCInt(drA!ar_gruppo) Then Return False
            bFiltro = True
        End If
        If NTSCInt(drP!tb_sotgru) <> 0 Then
            If NTSCInt(drP!tb_sotgru) <> NTSCInt(drA!ar_sotgru) Then Return False
            bFiltro = True
        End If
        Return bFiltro
    End Function

    ''' <summary>
    ''' Applies the promotions in force (dttPromo, in their order) to the lines: on the articles each
    ''' takes, once the order is worth at least tb_valmin (VAT included, before the promotions),
    ''' discounts 1-6 (tb_scont1..6; tb_sconto as the first when they are none), the discount in value
    ''' tb_scontv a piece and, for M x N (tb_quantm, tb_quantn), the pieces given every M as a
    ''' discount in value. The promotions given to a line go in ec_codrepr1..6; a link's stop flag
    ''' ends the promotions of that line. Points promotions (V, Q) change no price. Then the totals, and the screen told (AGGIPROMO, AGGICAMPI).
    ''' </summary>
    Public Overridable Sub CalcolaPromozioni(Optional ByVal bRicarica As Boolean = False, Optional ByVal bTotali As Boolean = True)
        Try
            If bNoCaricaPromo OrElse bInCalcoloPromo Then Return
            bInCalcoloPromo = True
            If bRicarica OrElse dttPromo.Columns.Count = 0 Then CaricaPromozioni()
            ' The lines go back to no promotion, and the order's value before them.
            Dim dValore As Decimal = 0
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" OrElse NTSCStr(dr!ec_codart) = "" OrElse NTSCStr(dr!ec_stasino) = "O" Then Continue For
                If NTSCStr(dr!ec_codrepr1) <> "" Then
                    For i As Integer = 1 To 6
                        dr("ec_scont" & i) = 0D
                        dr("ec_codrepr" & i) = ""
                    Next
                    dr!ec_scontv = 0D
                    CalcolaRiga(dr)
                End If
                dValore += NTSCDec(dr!xxo_valoreiva)
            Next
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" OrElse NTSCStr(dr!ec_codart) = "" OrElse NTSCStr(dr!ec_stasino) = "O" Then Continue For
                Dim dttArt As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, NTSCStr(dr!ec_codart))
                If dttArt.Rows.Count = 0 Then Continue For
                Dim nApplicate As Integer = 0
                For Each drP As DataRow In dttPromo.Rows
                    If nApplicate >= 6 Then Exit For
                    Dim strTipoPr As String = NTSCStr(drP!tb_tipopr).Trim.ToUpper
                    If strTipoPr = "V" OrElse strTipoPr = "Q" Then Continue For
                    If dValore < NTSCDec(drP!tb_valmin) OrElse Not PromoSuArticolo(drP, dttArt.Rows(0)) Then Continue For
                    Dim bSconti As Boolean = False
                    For i As Integer = 1 To 6
                        If NTSCDec(drP("tb_scont" & i)) <> 0 Then bSconti = True
                    Next
                    If bSconti Then
                        For i As Integer = 1 To 6
                            If NTSCDec(drP("tb_scont" & i)) <> 0 Then dr("ec_scont" & i) = NTSCDec(drP("tb_scont" & i))
                        Next
                    ElseIf NTSCDec(drP!tb_sconto) <> 0 Then
                        dr!ec_scont1 = NTSCDec(drP!tb_sconto)
                    End If
                    Dim dQta As Decimal = NTSCDec(dr!ec_quant)
                    Dim dScontv As Decimal = NTSCDec(drP!tb_scontv) * dQta
                    Dim dM As Decimal = NTSCDec(drP!tb_quantm), dN As Decimal = NTSCDec(drP!tb_quantn)
                    If dM > 0 AndAlso dN >= 0 AndAlso dN < dM Then
                        Dim bScorpo As Boolean = NTSCStr(dttEt.Rows(0)!et_scorpo) = "S"
                        dScontv += Math.Floor(dQta / dM) * (dM - dN) * If(bScorpo, NTSCDec(dr!ec_preziva), NTSCDec(dr!ec_prezzo))
                    End If
                    If dScontv <> 0 Then dr!ec_scontv = NTSCDec(dr!ec_scontv) + dScontv
                    If Not bSconti AndAlso NTSCDec(drP!tb_sconto) = 0 AndAlso dScontv = 0 Then Continue For
                    nApplicate += 1
                    dr("ec_codrepr" & nApplicate) = NTSCStr(drP!tb_codrepr)
                    If NTSCStr(drP!xx_interrompi) = "S" Then Exit For
                Next
                CalcolaRiga(dr)
            Next
            If bTotali Then CalcolaTotali()
            ' The screen shows the promotions in force and the current line as they now are.
            ThrowRemoteEvent(New NTSEventArgs("AGGIPROMO", ""))
            ThrowRemoteEvent(New NTSEventArgs("AGGICAMPI", ""))
        Catch ex As Exception
            Errore(ex)
        Finally
            bInCalcoloPromo = False
        End Try
    End Sub

    ''' <summary>
    ''' The points the sale gives the card (promotions V, points on value: tb_ptiacc every tb_valric
    ''' of the lines' value VAT included; Q, on quantity: every tb_qtaric pieces) on the articles
    ''' each takes, once the order is worth tb_valmin.
    ''' </summary>
    Public Overridable Function CalcolaPuntiDocumento() As Decimal
        Dim dPunti As Decimal = 0
        If lTessera = 0 Then Return 0
        If dttPromo.Columns.Count = 0 Then CaricaPromozioni()
        Dim dValore As Decimal = 0
        For Each dr As DataRow In dttEc.Rows
            If dr.RowState <> DataRowState.Deleted AndAlso NTSCStr(dr!ec_tiporiga) <> "S" Then dValore += NTSCDec(dr!xxo_valoreiva)
        Next
        For Each drP As DataRow In dttPromo.Rows
            Dim strTipoPr As String = NTSCStr(drP!tb_tipopr).Trim.ToUpper
            If (strTipoPr <> "V" AndAlso strTipoPr <> "Q") OrElse dValore < NTSCDec(drP!tb_valmin) Then Continue For
            Dim dBase As Decimal = 0
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" OrElse NTSCStr(dr!ec_codart) = "" Then Continue For
                Dim dttArt As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, NTSCStr(dr!ec_codart))
                If dttArt.Rows.Count = 0 OrElse Not PromoSuArticolo(drP, dttArt.Rows(0)) Then Continue For
                dBase += If(strTipoPr = "V", NTSCDec(dr!xxo_valoreiva), NTSCDec(dr!ec_quant))
            Next
            Dim dOgni As Decimal = If(strTipoPr = "V", NTSCDec(drP!tb_valric), NTSCDec(drP!tb_qtaric))
            If dOgni <= 0 Then dOgni = 1
            dPunti += Math.Floor(dBase / dOgni) * NTSCDec(drP!tb_ptiacc)
        Next
        Return dPunti
    End Function

    ''' <summary>The gift articles the promotions give (TABREPR tb_artomg, one for every tb_artqta sold of the articles each takes, less those of it the sale already holds) into dttOmaggi.</summary>
    Public Overridable Function CalcolaOmaggiDaPromozioni() As Boolean
        Try
            dttOmaggi.Clear()
            For Each drP As DataRow In dttPromo.Rows
                Dim strOmg As String = NTSCStr(drP!tb_artomg).Trim
                If strOmg = "" OrElse NTSCDec(drP!tb_artqta) = 0 Then Continue For
                If NTSCStr(drP!tb_tipopr).Trim.ToUpper = "P" Then Continue For
                Dim dVenduta As Decimal = 0, dDati As Decimal = 0
                For Each dr As DataRow In dttEc.Rows
                    If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" OrElse NTSCStr(dr!ec_codart) = "" Then Continue For
                    If NTSCStr(dr!ec_stasino) = "O" Then
                        If NTSCInt(dr!ec_codrepr1) = NTSCInt(drP!tb_codrepr) Then dDati += NTSCDec(dr!ec_quant)
                        Continue For
                    End If
                    Dim dttArt As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, NTSCStr(dr!ec_codart))
                    If dttArt.Rows.Count > 0 AndAlso PromoSuArticolo(drP, dttArt.Rows(0)) Then dVenduta += NTSCDec(dr!ec_quant)
                Next
                Dim dOmg As Decimal = Math.Floor(dVenduta / NTSCDec(drP!tb_artqta)) - dDati
                If dOmg > 0 Then dttOmaggi.Rows.Add(strOmg, NTSCStr(drP!tb_desrepr), "", NTSCStr(drP!tb_codrepr), dOmg)
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Adds the gifts of dttOmaggi as free lines (price 0, ec_stasino O).</summary>
    Public Overridable Sub AggiungiArticoliOmaggio()
        Try
            For Each drO As DataRow In dttOmaggi.Rows
                If Not AggiungiArticolo(NTSCStr(drO!ec_codart), NTSCDec(drO!ec_quant)) Then Continue For
                Dim dr As DataRow = dttEc.Rows(dttEc.Rows.Count - 1)
                ' Both prices at 0 before the line is computed: one set alone would give the other back.
                bInCompilaRiga = True
                dr!ec_prezzo = 0D : dr!ec_preziva = 0D : dr!ec_stasino = "O"
                bInCompilaRiga = False
                dr!ec_codrepr1 = NTSCStr(drO!xx_codrepr)
                CalcolaRiga(dr)
            Next
            CalcolaTotali()
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The gifts and the discounts the promotions gave to the order, for the promotions detail.</summary>
    Public Overridable Sub CompilaDatatable(ByRef dttOmg As DataTable, ByRef dttSconti As DataTable)
        dttOmg = dttOmaggi.Copy
        dttSconti = New DataTable
        AggiungiColonne(dttSconti, {"ec_codart", "ec_descr", "ec_codrepr1"}, {"ec_riga"}, {"ec_scont1", "ec_valore"}, {})
        For Each dr As DataRow In dttEc.Rows
            If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_codrepr1) = "" Then Continue For
            dttSconti.Rows.Add(dr!ec_codart, dr!ec_descr, dr!ec_codrepr1, dr!ec_riga, dr!ec_scont1, dr!ec_valore)
        Next
    End Sub
#End Region

#Region " Gift card "
    ''' <summary>Gift card lines (xxo_gift S) sold with no value: their rows into drRows.</summary>
    Public Overridable Function CheckGiftCard0(ByRef drRows As DataRow()) As Boolean
        drRows = dttEc.Select("xxo_gift = 'S' AND xxo_valoreiva = 0")
        Return drRows.Length > 0
    End Function

    ''' <summary>The gift cards used as payment (xxo_gift U) still hold the credit they showed when read.</summary>
    Public Overridable Function ReCheckGiftCard() As Boolean
        Try
            For Each dr As DataRow In dttEc.Select("xxo_gift = 'U'")
                If oCldGsre.SaldoGift(strDittaCorrente, NTSCStr(dr!ec_matric)) < NTSCDec(dr!xxo_giftres) Then Return False
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Gift cards used as payment go back to no value (after a line changed).</summary>
    Public Overridable Sub AzzeraPrezziGiftCard()
        For Each dr As DataRow In dttEc.Select("xxo_gift = 'U'")
            dr!ec_prezzo = 0D : dr!ec_preziva = 0D
            CalcolaRiga(dr)
        Next
    End Sub
#End Region

#Region " Articoli "
    ''' <summary>Units of measure (TABUMIS) for the lines' combo.</summary>
    Public Overridable Function CaricaUnMis() As DataTable
        Try
            Return ocldBase.OpenRecordset("SELECT * FROM tabumis ORDER BY tb_codumis", CLE__APP.DBTIPO.DBAZI)
        Catch ex As Exception
            Errore(ex)
            Return New DataTable
        End Try
    End Function

    ''' <summary>Size tables (TABTAGL) for the lines' combo.</summary>
    Public Overridable Function CaricaTaglie() As DataTable
        Try
            Return oCldGsre.LeggiTabella(strDittaCorrente, "tabtagl", "tb_codtagl")
        Catch ex As Exception
            Errore(ex)
            Return New DataTable
        End Try
    End Function

    ''' <summary>The sizes of size table nCodtagl.</summary>
    Public Overridable Function GetArticoTaglie(ByVal nCodtagl As Integer) As DataTable
        Try
            Return ocldBase.OpenRecordsetPar("SELECT * FROM tabtagl WHERE codditt = @p0 AND tb_codtagl = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nCodtagl)
        Catch ex As Exception
            Errore(ex)
            Return New DataTable
        End Try
    End Function

    ''' <summary>The units of measure of an article (first and second), separated by ";".</summary>
    Public Overridable Function GetArticoUnMis(ByVal strCodart As String) As String
        Dim dtt As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, strCodart)
        If dtt.Rows.Count = 0 Then Return ""
        Dim s As String = NTSCStr(dtt.Rows(0)!ar_unmis)
        If NTSCStr(dtt.Rows(0)!ar_unmis2).Trim <> "" Then s &= ";" & NTSCStr(dtt.Rows(0)!ar_unmis2)
        Return s
    End Function

    ''' <summary>
    ''' Stock (ARTPRO) of an article in a warehouse: existence, ordered, committed, available
    ''' (existence + ordered - committed) and net available (existence - committed).
    ''' </summary>
    Public Overridable Sub Leggidisponibilita(ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer, ByVal lCommeca As Integer, _
                                              ByRef dDisponib As Decimal, ByRef dDispNetta As Decimal, ByRef dQtaDaEvadere As Decimal, ByRef dOrdinato As Decimal, _
                                              ByRef dImpegnato As Decimal, ByVal nTipo As Integer, ByRef dEsistenza As Decimal, ByVal strGescomm As String)
        Try
            Dim dtt As DataTable = oCldGsre.LeggiArtpro(strDittaCorrente, strCodart, nMagaz, nFase)
            If dtt.Rows.Count = 0 Then Return
            Dim dr As DataRow = dtt.Rows(0)
            dEsistenza = NTSCDec(dr!esist)
            dOrdinato = NTSCDec(dr!ordin)
            dImpegnato = NTSCDec(dr!impeg)
            dQtaDaEvadere = NTSCDec(dr!prenot)
            dDisponib = dEsistenza + dOrdinato - dImpegnato
            dDispNetta = dEsistenza - dImpegnato
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Whether no line takes the stock below zero (the final existence of each article sold stays >= 0).</summary>
    Public Overridable Function CheckEsistFinale() As Boolean
        Try
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_codart) = "" OrElse NTSCDec(dr!ec_quant) <= 0 Then Continue For
                Dim dtt As DataTable = oCldGsre.LeggiArtpro(strDittaCorrente, NTSCStr(dr!ec_codart), NTSCInt(dr!ec_magaz), NTSCInt(dr!ec_fase))
                If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!esist) Then Continue For
                If NTSCDec(dtt.Rows(0)!esist) - NTSCDec(dr!ec_quant) < 0 Then
                    Messaggio(oApp.Tr(Me, 130100000000020202, "Articolo |" & NTSCStr(dr!ec_codart) & "|: esistenza finale negativa."))
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The article detail's grids: accessories (COLL), stock (GIAC), prices (LIST), promotions (PROM), discounts (SCON).</summary>
    Public Overridable Function CompilaGrigla(ByVal drRiga As DataRow, ByRef dsArti As DataSet) As Boolean
        Try
            Dim strCodart As String = NTSCStr(drRiga!ec_codart)
            dsArti = New DataSet
            Dim dtt As DataTable
            ' The columns as the detail (FRMREARTI) shows them: its substitutes (apa_tipo S) to tick (xx_sel),
            ' the order's own warehouse (xx_proprio) and price list (xx_colorl) marked.
            Dim drE As DataRow = dttEt.Rows(0)
            dtt = oCldGsre.LeggiSostituti(strDittaCorrente, strCodart)
            dtt.Columns.Add("xx_sel", GetType(String)).DefaultValue = "N"
            For Each dr As DataRow In dtt.Rows
                dr!xx_sel = "N"
            Next
            dtt.TableName = "COLL" : dsArti.Tables.Add(dtt)
            dtt = oCldGsre.LeggiGiacenze(strDittaCorrente, strCodart, NTSCInt(drE!et_magaz))
            dtt.TableName = "GIAC" : dsArti.Tables.Add(dtt)
            dtt = oCldGsre.LeggiListini(strDittaCorrente, strCodart, NTSCInt(drE!et_listino))
            dtt.TableName = "LIST" : dsArti.Tables.Add(dtt)
            dtt = dttPromo.Clone
            For Each drP As DataRow In dttPromo.Rows
                If NTSCStr(drP!tb_fltutti) = "S" OrElse NTSCStr(drP!tb_codart) = strCodart Then dtt.ImportRow(drP)
            Next
            dtt.TableName = "PROM" : dsArti.Tables.Add(dtt)
            dtt = New DataTable("SCON")
            AggiungiColonne(dtt, {"xx_descr", "xx_colors"}, {}, {"ec_scont1", "ec_scont2", "ec_scont3"}, {})
            dtt.Rows.Add("", "N", NTSCDec(drRiga!ec_scont1), NTSCDec(drRiga!ec_scont2), NTSCDec(drRiga!ec_scont3))
            dsArti.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>
    ''' The price of a line on price list nListino: with a VAT-inclusive list (strIvato S) the
    ''' list price is the price with VAT; dListino gets the list price.
    ''' </summary>
    Public Overridable Sub CalcolaPrezzoIva(ByVal nListino As Integer, ByVal strIvato As String, ByVal dr As DataRow, ByRef dListino As Decimal)
        Try
            Dim dtt As DataTable = oCldGsre.LeggiPrezzo(strDittaCorrente, NTSCStr(dr!ec_codart), nListino)
            dListino = If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!lc_prezzo), 0D)
            Dim dAliq As Decimal = NTSCDec(dr!xxo_aliq)
            If strIvato = "S" Then
                dr!ec_preziva = dListino
                dr!ec_prezzo = Math.Round(dListino / (1D + dAliq / 100D), 4)
            Else
                dr!ec_prezzo = dListino
                dr!ec_preziva = Math.Round(dListino * (1D + dAliq / 100D), 4)
            End If
            dr!ec_prelist = dListino
            CalcolaRiga(dr)
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The colour of a cell of the lines: returns in red, gifts in green, subtotals in grey; else none.</summary>
    Public Overridable Function ImpostaColoreCella(ByVal dr As DataRow, ByVal strColonna As String) As Color
        If dr Is Nothing Then Return Color.Transparent
        If NTSCStr(dr!ec_tiporiga) = "S" Then Return Color.LightGray
        If NTSCDec(dr!ec_quant) < 0 Then Return Color.MistyRose
        If NTSCStr(dr!ec_stasino) = "O" Then Return Color.Honeydew
        Return Color.Transparent
    End Function
#End Region

#Region " Evasione e importazioni "
    ''' <summary>The customer's other saved orders (TESTCOM) into dtt, xxt_sel to pick them (FRMREIMPE's orders grid).</summary>
    Public Overridable Sub CercaComande(ByRef dtt As DataTable)
        Try
            dtt = oCldGsre.CercaComande(strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_conto), New Date(1900, 1, 1), New Date(2099, 12, 31), "")
            If Not dtt.Columns.Contains("xxt_sel") Then dtt.Columns.Add("xxt_sel", GetType(String)).DefaultValue = "N"
            If Not dtt.Columns.Contains("xxt_conto") Then dtt.Columns.Add("xxt_conto", GetType(String), "an_descr1")
            For Each dr As DataRow In dtt.Select("tc_numcom = '" & NTSCStr(dttEt.Rows(0)!et_numcom) & "'")
                dr.Delete()
            Next
            dtt.AcceptChanges()
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The customer's down payments (documents with et_flacconto S in TESTMAG tm_flacconto) into dtt.</summary>
    Public Overridable Sub CercaAcconti(ByRef dtt As DataTable)
        Try
            dtt = ocldBase.OpenRecordsetPar("SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_totdoc FROM testmag WHERE codditt = @p0 AND tm_conto = @p1 AND tm_flacconto = 'S' ORDER BY tm_datdoc", _
                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_conto))
            If Not dtt.Columns.Contains("xx_sel") Then dtt.Columns.Add("xx_sel", GetType(String)).DefaultValue = "N"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overridable Function EsisteAcconto() As Boolean
        Dim dtt As DataTable = Nothing
        CercaAcconti(dtt)
        Return dtt IsNot Nothing AndAlso dtt.Rows.Count > 0
    End Function

    ''' <summary>The customer's open orders (TESTORD, not closed) into dtt.</summary>
    Public Overridable Sub CercaTestateDaEvadere(ByRef dtt As DataTable)
        Try
            dtt = ocldBase.OpenRecordsetPar("SELECT * FROM testord WHERE codditt = @p0 AND td_conto = @p1 AND (td_flevas IS NULL OR td_flevas <> 'S') ORDER BY td_datord", _
                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_conto))
            If Not dtt.Columns.Contains("xx_sel") Then dtt.Columns.Add("xx_sel", GetType(String)).DefaultValue = "N"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The lines of the customer's open orders (MOVORD) into dtt, xx_quadaeva the quantity still to deliver.</summary>
    Public Overridable Sub CercaRigheDaEvadere(ByRef dtt As DataTable)
        Try
            dtt = ocldBase.OpenRecordsetPar("SELECT movord.*, mo_quant - mo_quaeva AS xx_quadaeva FROM movord INNER JOIN testord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork" & _
                                            " AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" & _
                                            " WHERE movord.codditt = @p0 AND testord.td_conto = @p1 AND mo_quant > mo_quaeva ORDER BY mo_numord, mo_riga", _
                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_conto))
            If Not dtt.Columns.Contains("xx_seleziona") Then dtt.Columns.Add("xx_seleziona", GetType(String)).DefaultValue = "N"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes into the order what was picked in the delivery dialog: strTipoImp C orders (their
    ''' lines), R order lines (xx_quadaeva), A down payments (a line of minus their total).
    ''' </summary>
    Public Overridable Function ImportaOrdini(ByVal strTipoImp As String, ByVal dttSel As DataTable) As Boolean
        Try
            bInImportaOrdini = True
            If dttSel Is Nothing Then Return False
            For Each drS As DataRow In dttSel.Rows
                If drS.RowState = DataRowState.Deleted Then Continue For
                Select Case strTipoImp
                    Case "C"
                        ' Only the orders ticked (xxt_sel) in the dialog.
                        If dttSel.Columns.Contains("xxt_sel") AndAlso NTSCStr(drS!xxt_sel) <> "S" Then Continue For
                        For Each drM As DataRow In oCldGsre.LeggiMovCom(strDittaCorrente, NTSCInt(drS!tc_numcom)).Rows
                            If Not AggiungiArticolo(NTSCStr(drM!mc_codart), NTSCDec(drM!mc_quant)) Then Continue For
                            ' The line as the order holds it (its prices, discounts and promotions), numbered in this sale.
                            Dim dr As DataRow = dttEc.Rows(dttEc.Rows.Count - 1), nRiga As Integer = NTSCInt(dr!ec_riga)
                            bInCompilaRiga = True
                            CopiaDaDb(drM, "mc_", dr, "ec_")
                            dr!ec_riga = nRiga
                            dr!xxo_comanda = NTSCInt(drS!tc_numcom)
                            CalcolaRiga(dr)
                            bInCompilaRiga = False
                        Next
                    Case "A"
                        Dim dr As DataRow = dttEc.NewRow
                        dr!ec_riga = ProssimaRiga()
                        dr!ec_descr = oApp.Tr(Me, 130100000000020203, "Acconto") & " " & NTSCStr(drS!tm_numdoc)
                        dr!ec_quant = 1D
                        dr!ec_preziva = -NTSCDec(drS!tm_totdoc)
                        CalcolaRiga(dr)
                        dttEc.Rows.Add(dr)
                    Case Else
                        If AggiungiArticolo(NTSCStr(drS!mo_codart), NTSCDec(drS!xx_quadaeva)) Then
                            Dim dr As DataRow = dttEc.Rows(dttEc.Rows.Count - 1)
                            dr!ec_ortipo = NTSCStr(drS!mo_tipork) : dr!ec_oranno = NTSCInt(drS!mo_anno)
                            dr!ec_orserie = NTSCStr(drS!mo_serie) : dr!ec_ornum = NTSCInt(drS!mo_numord) : dr!ec_orriga = NTSCInt(drS!mo_riga)
                        End If
                End Select
            Next
            CalcolaTotali()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        Finally
            bInImportaOrdini = False
        End Try
    End Function

    ''' <summary>A barcode read in the delivery dialog: the first open line of that article gets one more piece to deliver (Riga); Nothing when none.</summary>
    Public Overridable Sub ImpeProcessBarcode(ByVal strBarcode As String, ByVal dttRighe As DataTable, ByRef Riga As DataRow)
        Riga = Nothing
        Try
            Dim dttA As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, strBarcode)
            Dim strCod As String = If(dttA.Rows.Count > 0, NTSCStr(dttA.Rows(0)!ar_codart), strBarcode)
            For Each dr As DataRow In dttRighe.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!mo_codart) <> strCod Then Continue For
                Riga = dr
                dr!xx_seleziona = "S"
                Exit For
            Next
            If Riga Is Nothing Then Messaggio(oApp.Tr(Me, 130100000000020204, "Articolo |" & strBarcode & "| non presente fra le righe da evadere."))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The quantities to deliver picked in the delivery dialog become order lines.</summary>
    Public Overridable Function SalvaIMPE(ByVal dttRighe As DataTable) As Boolean
        Dim dttSel As DataTable = dttRighe.Clone
        For Each dr As DataRow In dttRighe.Rows
            If dr.RowState <> DataRowState.Deleted AndAlso NTSCStr(dr!xx_seleziona) = "S" Then dttSel.ImportRow(dr)
        Next
        Return ImportaOrdini("R", dttSel)
    End Function

    ''' <summary>
    ''' Imports lines from a text file: strSetting(3) the file, one line "article;quantity" (or
    ''' "article quantity") each; what can't be read goes to the log.
    ''' </summary>
    Public Overridable Function ImportaRighe(ByVal strSetting As String(), ByVal strOrigine As String) As Boolean
        Try
            Dim strFile As String = NTSCStr(strSetting(3)).Replace("\", IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(strFile) Then
                Messaggio(oApp.Tr(Me, 130100000000020205, "File |" & strFile & "| inesistente."))
                Return False
            End If
            LogStart("BSREGSRE", "Importazione righe " & strOrigine)
            For Each strRiga As String In IO.File.ReadAllLines(strFile)
                If strRiga.Trim = "" Then Continue For
                Dim v As String() = strRiga.Split(New Char() {";"c, ControlChars.Tab, " "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim dQta As Decimal = 1D
                If v.Length > 1 Then Decimal.TryParse(v(1).Replace(",", "."), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, dQta)
                If Not AggiungiArticolo(v(0), dQta) Then LogWrite("Riga non importata: " & strRiga, True)
            Next
            LogStop()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The lines of a pick list (LISTA nLista) into the order; bCancella empties the order first.</summary>
    Public Overridable Sub ImportaDaLista(ByVal nLista As Integer, ByVal bCancella As Boolean)
        Try
            If bCancella Then
                For Each dr As DataRow In dttEc.Rows
                    If dr.RowState <> DataRowState.Deleted Then dr.Delete()
                Next
            End If
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM movlist WHERE codditt = @p0 AND ml_numlist = @p1 ORDER BY ml_riga", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nLista)
            For Each dr As DataRow In dtt.Rows
                AggiungiArticolo(NTSCStr(dr!ml_codart), NTSCDec(dr!ml_quant))
            Next
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The lines picked among the customer's earlier purchases (a DataTable of ec_codart, ec_quant) into the order.</summary>
    Public Overridable Sub ImportaPrecAcquisti(ByVal oRighe As Object)
        Try
            Dim dtt As DataTable = TryCast(oRighe, DataTable)
            If dtt Is Nothing Then Return
            For Each dr As DataRow In dtt.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                If dtt.Columns.Contains("xx_sel") AndAlso NTSCStr(dr!xx_sel) <> "S" Then Continue For
                Dim strCod As String = If(dtt.Columns.Contains("ec_codart"), NTSCStr(dr!ec_codart), NTSCStr(dr!mm_codart))
                Dim dQta As Decimal = If(dtt.Columns.Contains("ec_quant"), NTSCDec(dr!ec_quant), NTSCDec(dr!mm_quant))
                AggiungiArticolo(strCod, dQta)
            Next
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub
#End Region

#Region " Pagamento, scontrino, stampe "
    ''' <summary>
    ''' Writes the receipt to the cash register's file (TABREEC tb_dirfile/tb_sanomefile): a line
    ''' per article (description, quantity, VAT-inclusive value), the payments and the total;
    ''' bNoFisc a non-fiscal slip.
    ''' </summary>
    Public Overridable Function FileRegcassa(ByVal bScontrino As Boolean, ByVal bNoFisc As Boolean) As Boolean
        Try
            If Not bScontrino AndAlso Not bNoFisc Then Return True
            If Not GetRegistratoreCassa() Then Return False
            Dim lst As New List(Of String)
            lst.Add(If(bNoFisc, "NONFISCALE", "SCONTRINO") & ";" & NTSCStr(dttEt.Rows(0)!et_numcom))
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Continue For
                lst.Add("ART;" & NTSCStr(dr!ec_descr) & ";" & NTSCDec(dr!ec_quant).ToString(Globalization.CultureInfo.InvariantCulture) & ";" & _
                        NTSCDec(dr!xxo_valoreiva).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
            lst.Add("PAG;" & NTSCInt(dttEt.Rows(0)!et_codpaga) & ";" & NTSCDec(dttEt.Rows(0)!et_pagato).ToString(Globalization.CultureInfo.InvariantCulture))
            If NTSCDec(dttEt.Rows(0)!et_pagato2) <> 0 Then lst.Add("PAG;" & NTSCInt(dttEt.Rows(0)!et_codpaga2) & ";" & NTSCDec(dttEt.Rows(0)!et_pagato2).ToString(Globalization.CultureInfo.InvariantCulture))
            lst.Add("TOT;" & NTSCDec(dttEt.Rows(0)!et_totdoc).ToString(Globalization.CultureInfo.InvariantCulture))
            Return ScriviFileRegistratore(lst)
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Which prints the quick generation makes: the receipt when the register is set for this document type, the document otherwise.</summary>
    Public Overridable Sub DecidiStampeDaGenerazioneVeloce(ByRef bStamposc As Boolean, ByRef bStampoScontrino As Boolean, ByRef bStampoPostit As Boolean)
        Dim strTipork As String = NTSCStr(dttEt.Rows(0)!et_tipork)
        bStamposc = GetRegistratoreCassa() AndAlso strTipoRkStampaScontrino.IndexOf(strTipork) > -1
        bStampoScontrino = Not bStamposc
        bStampoPostit = False
    End Sub

    ''' <summary>The receipt was printed by hand: the order notes it (et_flstampato).</summary>
    Public Overridable Sub ScontrinoStampatoAMano()
        AggiornaFlagStampato()
    End Sub

    ''' <summary>Notes the order as printed (TESTCOM tc_flstampato S).</summary>
    Public Overridable Sub AggiornaFlagStampato()
        Try
            dttEt.Rows(0)!et_flstampato = "S"
            If Not bNew Then oCldGsre.AggiornaTestCom(strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_numcom), "tc_flstampato", "S")
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Whether the receipt of this order was already printed (dttPv gets the order's header).</summary>
    Public Overridable Function CheckScontrinoStampato(ByRef dttPv As DataTable) As Boolean
        dttPv = dttEt.Copy
        Return NTSCStr(dttEt.Rows(0)!et_flstampato) = "S"
    End Function

    ''' <summary>
    ''' The card payment through the payment terminal of the cash point (TABREPC tb_codcpos): each
    ''' payment of the sale made with one of the terminal's card codes (TABCPOS tb_cfgnum1 debit,
    ''' tb_cfgnum2 credit card) is asked to the terminal (CLE__GPOS, through its command and reply
    ''' files) and waited for; the card the terminal read may change the payment code. Without a
    ''' terminal, or with no card payment, there is nothing to ask. False, with the terminal's
    ''' message, when it refuses or doesn't answer in time.
    ''' </summary>
    Public Overridable Function RichiestaPagamentoPOS() As Boolean
        Try
            Dim nPos As Integer = If(dttPC.Rows.Count > 0 AndAlso dttPC.Columns.Contains("tb_codcpos"), NTSCInt(dttPC.Rows(0)!tb_codcpos), 0)
            If nPos = 0 Then Return True
            Dim dttPos As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nPos)
            If dttPos.Rows.Count = 0 Then Return True
            Dim nDebito As Integer = NTSCInt(dttPos.Rows(0)!tb_cfgnum1)
            Dim nCredito As Integer = NTSCInt(dttPos.Rows(0)!tb_cfgnum2)
            Dim drE As DataRow = dttEt.Rows(0)
            For Each strN As String In {"", "2"}
                Dim nPaga As Integer = NTSCInt(drE("et_codpaga" & strN))
                Dim dImporto As Decimal = NTSCDec(drE("et_pagato" & strN))
                If nPaga = 0 OrElse dImporto = 0 OrElse (nPaga <> nDebito AndAlso nPaga <> nCredito) Then Continue For
                Dim nTipo As CLE__GPOS.TipoPagamentoPOS = If(nPaga = nDebito, CLE__GPOS.TipoPagamentoPOS.ForzaCartaDiDebito, CLE__GPOS.TipoPagamentoPOS.ForzaCartaDiCredito)
                Dim nPagaPOS As Integer = 0
                If Not PagamentoSulTerminale(nPos, dImporto, nTipo, nPagaPOS) Then Return False
                If nPagaPOS <> 0 Then drE("et_codpaga" & strN) = nPagaPOS
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Asks terminal nPos for dImporto and waits for its answer; nPagaPOS gets the payment code of the card it read (0: as asked).</summary>
    Protected Overridable Function PagamentoSulTerminale(ByVal nPos As Integer, ByVal dImporto As Decimal, ByVal nTipo As CLE__GPOS.TipoPagamentoPOS, ByRef nPagaPOS As Integer) As Boolean
        Dim oGpos As New CLE__GPOS
        Dim evEsito As New Threading.ManualResetEvent(False)
        Dim strTipo As String = "", strEsito As String = ""
        Dim lstMsg As New List(Of String)
        ' The terminal's answer comes on a timer's thread: it is noted here and told to the screen from this one.
        Dim hEvento As NTSEventHandler = Sub(sender As Object, ByRef e As NTSEventArgs)
                                                               SyncLock lstMsg
                                                                   If e.TipoEvento.StartsWith("POS_") OrElse lstMsg.Count = 0 Then strTipo = e.TipoEvento : strEsito = e.Message
                                                                   If Not e.TipoEvento.StartsWith("POS_") Then lstMsg.Add(e.Message)
                                                               End SyncLock
                                                               evEsito.Set()
                                                           End Sub
        If Not oGpos.Init(oApp, Nothing, oCleLbmenu, "", False, "", "") Then Return False
        AddHandler oGpos.RemoteEvent, hEvento
        Try
            If Not oGpos.InizializzaPOS(strDittaCorrente, nPos) OrElse Not oGpos.InviaPagamento(dImporto, nTipo) Then
                For Each s As String In lstMsg
                    Messaggio(s)
                Next
                Return False
            End If
            Dim nAttesa As Integer = (NTSCInt(oGpos.dttPOS.Rows(0)!tb_timeout) + 5) * 1000
            If Not evEsito.WaitOne(nAttesa) Then strTipo = "POS_ERROR" : strEsito = ""
            SyncLock lstMsg
                If strTipo <> "POS_OK" Then
                    Messaggio(If(strEsito <> "", strEsito, oApp.Tr(Me, 130100000000020206, "Il POS non ha risposto entro il tempo previsto.")))
                    Return False
                End If
                ' "CodPaga=<n>;"
                nPagaPOS = NTSCInt(strEsito.Replace("CodPaga=", "").Replace(";", ""))
            End SyncLock
            Return True
        Finally
            RemoveHandler oGpos.RemoteEvent, hEvento
        End Try
    End Function

    ''' <summary>The change (et_resto) goes on the customer's prepaid card: a MOVCASSA row, its progressive in dttResto (mc_progr).</summary>
    Public Overridable Function RicaricaTesseraConResto(ByRef dttResto As DataTable) As Boolean
        Try
            Dim dResto As Decimal = NTSCDec(dttEt.Rows(0)!et_resto)
            If dResto <= 0 OrElse lTessera = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020207, "Nessun resto da caricare su una tessera."))
                Return False
            End If
            Dim d As New Dictionary(Of String, Object)
            Dim lProgr As Integer = oCldGsre.ProssimoProgrCassa(strDittaCorrente)
            d("codditt") = strDittaCorrente : d("mc_progr") = lProgr : d("mc_causale") = "R"
            d("mc_codrepc") = NTSCStr(dttEt.Rows(0)!et_codrepc) : d("mc_datmov") = Date.Today : d("mc_datreg") = Date.Now
            d("mc_importo") = dResto : d("mc_conto") = NTSCInt(dttEt.Rows(0)!et_conto) : d("mc_opnome") = NTSCStr(dttEt.Rows(0)!et_opnome)
            d("mc_note") = "TESSERA " & lTessera
            oCldGsre.ScriviMovCassa(d)
            dttResto = New DataTable
            dttResto.Columns.Add("mc_progr", GetType(Integer))
            dttResto.Rows.Add(lProgr)
            dttEt.Rows(0)!et_resto = 0D
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The cash movement (MOVCASSA mc_progr) of a document, found by the document key in its note; 0 when none.</summary>
    Public Overridable Function ProgrMovCassaDaDoc(ByVal oDoc As NTSDoc) As Integer
        Try
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT mc_progr FROM movcassa WHERE codditt = @p0 AND mc_note = @p1 ORDER BY mc_progr", CLE__APP.DBTIPO.DBAZI, _
                                                            oDoc.strDitta, oDoc.strTipoRk & "/" & oDoc.lAnno & "/" & oDoc.strSerie & "/" & oDoc.lNumero)
            Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!mc_progr), 0)
        Catch ex As Exception
            Errore(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The instalments of the sale from its payment terms (CLELBMENU.CalcolaScad of the menu, as
    ''' CLE__PAGA.CalcolaScadenze computes them; from the document date, on the total and its VAT)
    ''' into et_datsca_N / et_impsca_N / et_tippaga_N (N 1 to 8); False with its message when the
    ''' terms can't give them.
    ''' </summary>
    Public Overridable Function ApriScadenze() As Boolean
        Try
            CalcolaTotali()
            Dim drE As DataRow = dttEt.Rows(0)
            Dim strDatsca(8) As String
            Dim dImpsca(8) As Decimal
            Dim dImpscaval(8) As Decimal
            Dim nTippaga(8) As Integer
            Dim strErr As String = ""
            Dim dtDoc As Date = If(IsDBNull(drE!et_datdoc), Date.Today, NTSCDate(drE!et_datdoc))
            Dim nRate As Integer = NTSCInt(oCleLbmenu.CalcolaScad(strDittaCorrente, NTSCInt(drE!et_codpaga), dtDoc.ToShortDateString, NTSCDec(drE!et_totdoc), 0D, _
                                                                  NTSCDec(drE!xx_totiva), 0D, 0D, 0D, strDatsca, dImpsca, dImpscaval, nTippaga, strErr, 0, NTSCInt(drE!et_conto)))
            If strErr <> "" Then
                Messaggio(strErr)
                Return False
            End If
            For i As Integer = 1 To 8
                If i <= nRate Then
                    drE("et_datsca_" & i) = NTSCDate(strDatsca(i))
                    drE("et_impsca_" & i) = dImpsca(i)
                    drE("et_tippaga_" & i) = nTippaga(i)
                Else
                    drE("et_datsca_" & i) = DBNull.Value
                    drE("et_impsca_" & i) = 0D
                    drE("et_tippaga_" & i) = 0
                End If
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>A down payment of dAcconto on the document dttEtTmp: a new order of one line of that amount for the same customer.</summary>
    Public Overridable Function PredisponiDocumentoAcconto(ByVal dttEtTmp As DataTable, ByVal dAcconto As Decimal) As Boolean
        Try
            If Not NuovaComanda(strDittaCorrente, dsGsre) Then Return False
            dttEt.Rows(0)!et_conto = NTSCInt(dttEtTmp.Rows(0)!et_conto)
            dttEt.Rows(0)!et_flacconto = "S"
            CaricaCliente(NTSCInt(dttEtTmp.Rows(0)!et_conto))
            Dim dr As DataRow = dttEc.NewRow
            dr!ec_riga = 1
            dr!ec_descr = oApp.Tr(Me, 130100000000020208, "Acconto")
            dr!ec_quant = 1D
            dr!ec_preziva = dAcconto
            CalcolaRiga(dr)
            dttEc.Rows.Add(dr)
            CalcolaTotali()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        Finally
            bGenerazioneDocumentoAccontoAutomatica = False
        End Try
    End Function

    ''' <summary>
    ''' The summary invoice (tipork A) of receipts: the document lines of dttDoc (the receipts
    ''' picked, et_tipork/et_anno/et_serie/et_numdoc) become one invoice for the order's customer.
    ''' </summary>
    Public Overridable Function GeneraFatturaFigurativa(ByRef dttDoc As DataTable) As Boolean
        Try
            If dttDoc Is Nothing OrElse dttDoc.Rows.Count = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020209, "Nessuno scontrino selezionato."))
                Return False
            End If
            bInEvasioneDaFattFigurativa = True
            Dim lConto As Integer = NTSCInt(dttEt.Rows(0)!et_conto)
            If Not NuovaComanda(strDittaCorrente, dsGsre) Then Return False
            dttEt.Rows(0)!et_tipork = "A" : dttEt.Rows(0)!et_conto = lConto
            For Each drD As DataRow In dttDoc.Rows
                For Each drM As DataRow In oCldGsre.LeggiMovmag(strDittaCorrente, NTSCStr(drD!et_tipork), NTSCInt(drD!et_anno), NTSCStr(drD!et_serie), NTSCInt(drD!et_numdoc)).Rows
                    AggiungiArticolo(NTSCStr(drM!mm_codart), NTSCDec(drM!mm_quant))
                Next
            Next
            Return GeneraDocumento(False)
        Catch ex As Exception
            Return Errore(ex)
        Finally
            bInEvasioneDaFattFigurativa = False
        End Try
    End Function
#End Region

#Region " Pratiche di reso e scheda trasporto "
    ''' <summary>Whether the order is a return practice (all its lines are returns).</summary>
    Public Overridable Function VerificaPraticaDiReso() As Boolean
        Dim nRighe As Integer = 0
        For Each dr As DataRow In dttEc.Rows
            If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Continue For
            If NTSCDec(dr!ec_quant) >= 0 Then Return False
            nRighe += 1
        Next
        Return nRighe > 0
    End Function

    ''' <summary>The next return practice number (REPRATRESI pr_progr).</summary>
    Public Overridable Function DeterminaNumeroPraticaReso() As Integer
        Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT MAX(pr_progr) AS maxnum FROM repratresi WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDittaCorrente)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!maxnum) Then Return 1
        Return NTSCInt(dtt.Rows(0)!maxnum) + 1
    End Function

    ''' <summary>The customer's data into a return practice row; for a known customer also its name as the company name
    ''' (pr_ragsoc) and its tax codes, which the window shows and Genera needs. The generic customer's are typed there.</summary>
    Public Overridable Sub CompilaDatiClientePraticaReso(ByVal dr As DataRow)
        If dttClie.Rows.Count = 0 Then Return
        Dim drC As DataRow = dttClie.Rows(0)
        For Each c As String In {"conto", "descr1", "indir", "cap", "citta", "prov", "telef", "email"}
            If dr.Table.Columns.Contains("pr_" & c) AndAlso dttClie.Columns.Contains("an_" & c) Then dr("pr_" & c) = drC("an_" & c)
        Next
        If NTSCInt(drC!an_conto) = lClienteGenerico Then Return
        dr!pr_ragsoc = drC!an_descr1
        dr!pr_codfis = drC!an_codfis
        dr!pr_pariva = drC!an_pariva
    End Sub

    ''' <summary>Whether a transport sheet can be opened: the order needs a customer other than the generic one.</summary>
    Public Overridable Function CheckAperturaSchetrasp() As Boolean
        If NTSCInt(dttEt.Rows(0)!et_conto) = 0 OrElse NTSCInt(dttEt.Rows(0)!et_conto) = lClienteGenerico Then
            Messaggio(oApp.Tr(Me, 130100000000020210, "Per la scheda di trasporto indicare un cliente."))
            Return False
        End If
        Return True
    End Function
#End Region
End Class
