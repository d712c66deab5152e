''' <summary>
''' Data class of CLEREGNOR (492), the restocking of the shops (library BDREGNOR). A shop (tabstab)
''' has its warehouses (tabmaga.tb_codstab); the stock of an article in a warehouse and phase is its
''' artpro row (ap_esist, ap_prenot, ap_ordin, ap_impeg); what was sold is in the rows (movmag) of
''' the sale documents (testmag). The restock is written as orders (testord/movord): supplier orders
''' (O), supplier order proposals (1) or transfer commitments from the head office (X), numbered on
''' tabnuma.
''' </summary>
Public Class CLDREGNOR
    Inherits CLDRECORE

    ''' <summary>The sale documents whose rows count as sold.</summary>
    Public Const TIPIVENDITA As String = "'A','B','C','D','E','F','S'"

    ''' <summary>
    ''' The stock rows (artpro) of the articles strArticoli (a list of codes) in the warehouses of
    ''' shop lNegozio (0: of every shop), with the article, warehouse, shop and supplier data, the
    ''' minimum stock and order lot (ar_scomin, ar_minord) and the quantity sold (xx_venduto) in
    ''' those warehouses from dtDa to dtA.
    ''' </summary>
    Public Overridable Function GetArticoli(ByVal strDitta As String, ByVal lstArticoli As List(Of String), ByVal lNegozio As Integer, _
                                            ByVal dtDa As Date, ByVal dtA As Date, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim lstPar As New List(Of Object)
        Try
            lstPar.Add(strDitta) : lstPar.Add(dtDa.Date) : lstPar.Add(dtA.Date)
            Dim strIn As String = ""
            For Each strArt As String In lstArticoli
                lstPar.Add(strArt)
                strIn &= If(strIn = "", "", ", ") & "@p" & (lstPar.Count - 1).ToString
            Next
            strSQL = "SELECT artpro.ap_codart AS xx_codart, artico.ar_descr AS xx_desart, artpro.ap_fase AS xx_fase, artpro.ap_magaz AS xx_magaz," & _
                     " tabmaga.tb_desmaga AS xx_desmaga, tabmaga.tb_codstab AS xx_stab, tabstab.tb_desstab AS xx_desstab," & _
                     " COALESCE(artpro.ap_esist, 0) AS xx_esist, COALESCE(artpro.ap_prenot, 0) AS xx_prenot, COALESCE(artpro.ap_ordin, 0) AS xx_ordin," & _
                     " COALESCE(artpro.ap_impeg, 0) AS xx_impeg, COALESCE(artico.ar_forn, 0) AS xx_forn, anagra.an_descr1 AS xx_desforn," & _
                     " COALESCE(artico.ar_scomin, 0) AS xx_scomin, COALESCE(artico.ar_minord, 0) AS xx_minord," & _
                     " COALESCE((SELECT SUM(movmag.mm_quant) FROM movmag INNER JOIN testmag ON testmag.codditt = movmag.codditt" & _
                     " AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie" & _
                     " AND testmag.tm_numdoc = movmag.mm_numdoc WHERE movmag.codditt = artpro.codditt AND movmag.mm_codart = artpro.ap_codart" & _
                     " AND movmag.mm_magaz = artpro.ap_magaz AND COALESCE(movmag.mm_fase, 0) = artpro.ap_fase AND movmag.mm_tipork IN (" & TIPIVENDITA & ")" & _
                     " AND testmag.tm_datdoc >= @p1 AND testmag.tm_datdoc <= @p2), 0) AS xx_venduto" & _
                     " FROM artpro INNER JOIN artico ON artico.codditt = artpro.codditt AND artico.ar_codart = artpro.ap_codart" & _
                     " INNER JOIN tabmaga ON tabmaga.codditt = artpro.codditt AND tabmaga.tb_codmaga = artpro.ap_magaz" & _
                     " LEFT JOIN tabstab ON tabstab.codditt = tabmaga.codditt AND tabstab.tb_codstab = tabmaga.tb_codstab" & _
                     " LEFT JOIN anagra ON anagra.codditt = artico.codditt AND anagra.an_conto = artico.ar_forn" & _
                     " WHERE artpro.codditt = @p0 AND artpro.ap_codart IN (" & strIn & ")"
            If lNegozio <> 0 Then
                lstPar.Add(lNegozio)
                strSQL &= " AND tabmaga.tb_codstab = @p" & (lstPar.Count - 1).ToString
            Else
                strSQL &= " AND COALESCE(tabmaga.tb_codstab, 0) <> 0"
            End If
            strSQL &= " ORDER BY tabmaga.tb_codstab, artpro.ap_magaz, artpro.ap_codart, artpro.ap_fase"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The next number of the documents strTipo of series strSerie and year nAnno; 0 when their numbering isn't active (no tabnuma row).</summary>
    Public Overridable Function LegNumaAttiva(ByVal strDitta As String, ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tb_numprog FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numserie = @p2 AND tb_numcodl = @p3"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, strSerie, nAnno)
            If dtt.Rows.Count = 0 Then Return 0
            Return NTSCInt(dtt.Rows(0)!tb_numprog) + 1
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Moves the counter of tabnuma on to lNumero, when it is behind it.</summary>
    Public Overridable Function AggiornaNuma(ByVal strDitta As String, ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer, ByVal lNumero As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE tabnuma SET tb_numprog = @p4 WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numserie = @p2 AND tb_numcodl = @p3" & _
                     " AND COALESCE(tb_numprog, 0) < @p4"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, strSerie, nAnno, lNumero)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>True when the order strTipork nAnno/strSerie/lNumord exists.</summary>
    Public Overridable Function EsisteOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT td_numord FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4"
            Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes the head of an order: strTipork nAnno/strSerie/lNumord of account lConto dated dtData,
    ''' into warehouse nMagaz (and nMagaz2, the receiving one of a transfer), open (td_flevas N).
    ''' </summary>
    Public Overridable Function ScriviTestata(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                              ByVal lNumord As Integer, ByVal lConto As Integer, ByVal dtData As Date, ByVal nMagaz As Integer, _
                                              ByVal nMagaz2 As Integer, ByVal nTipoBf As Integer, ByVal nAnnoTco As Integer, ByVal nCodstag As Integer, _
                                              ByVal lCommessa As Integer, ByVal strOpnome As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2," & _
                     " td_tipobf, td_annotco, td_codstag, td_commeca, td_flevas, td_retail, td_riferim, td_ultagg)" & _
                     " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, 'N', 'S', @p13, @p14)"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord, lConto, dtData.Date, nMagaz, nMagaz2, _
                       nTipoBf, nAnnoTco, nCodstag, lCommessa, "Riassortimento " & strOpnome, Now)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes row nRiga of the order and books its quantity on the progressives: a supplier order
    ''' (O) as ordered in nMagaz, a transfer commitment (X) as committed in nMagaz (the head office)
    ''' and ordered in nMagaz2 (the shop); a proposal books nothing.
    ''' </summary>
    Public Overridable Function ScriviRiga(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                           ByVal lNumord As Integer, ByVal nRiga As Integer, ByVal strCodart As String, ByVal strDescr As String, _
                                           ByVal nFase As Integer, ByVal nMagaz As Integer, ByVal nMagaz2 As Integer, ByVal decQuant As Decimal, _
                                           ByVal dtConsegna As Date, ByVal lCommessa As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_fase, mo_magaz, mo_magaz2," & _
                     " mo_quant, mo_quaeva, mo_datcons, mo_flevas, mo_commeca) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, 0, @p12, 'N', @p13)"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord, nRiga, strCodart, strDescr, nFase, nMagaz, nMagaz2, _
                       decQuant, dtConsegna.Date, lCommessa)
            Select Case strTipork
                Case "O"
                    AggiornaProgressivo(strDitta, strCodart, nMagaz, nFase, "ap_ordin", decQuant)
                Case "X"
                    AggiornaProgressivo(strDitta, strCodart, nMagaz, nFase, "ap_impeg", decQuant)
                    AggiornaProgressivo(strDitta, strCodart, nMagaz2, nFase, "ap_ordin", decQuant)
            End Select
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Adds decQuant to the progressive strCampo (ap_ordin, ap_impeg) of the article in the warehouse and phase, making its artpro row when missing.</summary>
    Private Sub AggiornaProgressivo(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer, _
                                    ByVal strCampo As String, ByVal decQuant As Decimal)
        If ExecutePar("UPDATE artpro SET " & strCampo & " = COALESCE(" & strCampo & ", 0) + @p4 WHERE codditt = @p0 AND ap_codart = @p1 AND ap_magaz = @p2 AND ap_fase = @p3", _
                      CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nMagaz, nFase, decQuant) = 0 Then
            ExecutePar("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, " & strCampo & ") VALUES (@p0, @p1, @p2, @p3, @p4)", _
                       CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nMagaz, nFase, decQuant)
        End If
    End Sub
End Class
