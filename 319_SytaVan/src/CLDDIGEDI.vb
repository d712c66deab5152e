Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the letters of intent (CLEDIGEDI): table dichint, one declaration per type
''' (di_tipo "C" received from a customer, "F" sent to a supplier), year and number, for an
''' account (di_conto). The account keeps the data of its current declaration (anagra an_numdic,
''' an_datdic, an_scaddic, an_maxdic, an_numdicp/an_datdicp for customers); journal lines
''' (prinot) and documents (testmag) name the declaration they use by year and number
''' (pn_dianno/pn_dinumero, testmagc.tm_dianno/tm_dinumero).
''' </summary>
Public Class CLDDIGEDI
  Inherits CLD__BASE

  Private Function Tab(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
  End Function

  ''' <summary>The journal registers of a declaration's type: sales for a customer's, purchases for a supplier's.</summary>
  Private Shared Function Registri(ByVal strTipo As String) As String
    Return If(strTipo = "C", "('V', 'C', 'S')", "('A', 'T')")
  End Function

  ''' <summary>Whether the documents (testmag) are linked to the declarations: company option CollegaMGDI.</summary>
  Public Overridable Function CollegaMGDI(ByVal strDitta As String) As Boolean
    Return NTSCInt(GetSettingBusDitt(strDitta, "BSDIGEDI", "OPZIONI", ".", "CollegaMGDI", "0", " ", "0")) <> 0
  End Function

  ''' <summary>
  ''' The declarations of year nAnno of the types asked (customers' and/or suppliers'), in table
  ''' DICHINT, each with the account's data (xx_descr1, xx_codfis, xx_pariva, xx_cognome, xx_nome,
  ''' xx_persfg, xx_sesso, xx_tpsogiva); strStatoinvio, nIdinvio and strIntegr, when given, keep
  ''' those of a telematic sending state, sending id and supplement flag.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal bCliente As Boolean, ByVal bFornitore As Boolean, ByVal nAnno As Integer, ByRef ds As DataSet,
                                      ByVal strStatoinvio As String, ByVal nIdinvio As Integer, ByVal strIntegr As String) As Boolean
    Dim strTipi As String = If(bCliente AndAlso bFornitore, "'C', 'F'", If(bCliente, "'C'", "'F'"))
    Dim strSQL As String = "SELECT dichint.*, anagra.an_descr1 AS xx_descr1, anagra.an_codfis AS xx_codfis, anagra.an_pariva AS xx_pariva, anagra.an_cognome AS xx_cognome," &
      " anagra.an_nome AS xx_nome, anagra.an_persfg AS xx_persfg, anagra.an_sesso AS xx_sesso, anagra.an_tpsogiva AS xx_tpsogiva, CAST(0 AS numeric) AS xx_impeva," &
      " CAST(0 AS numeric) AS xx_impres FROM dichint LEFT JOIN anagra ON anagra.codditt = dichint.codditt AND anagra.an_conto = dichint.di_conto" &
      " WHERE dichint.codditt = @p0 AND dichint.di_anno = @p1 AND dichint.di_tipo IN (" & strTipi & ")"
    If NTSCStr(strStatoinvio).Trim <> "" Then strSQL &= " AND dichint.di_statustel = @p2"
    If nIdinvio <> 0 Then strSQL &= " AND dichint.di_idtel = @p3"
    If NTSCStr(strIntegr).Trim <> "" Then strSQL &= " AND dichint.di_integr = @p4"
    Dim dtt As DataTable = Tab(strSQL & " ORDER BY dichint.di_tipo, dichint.di_numero", strDitta, nAnno, NTSCStr(strStatoinvio), nIdinvio, NTSCStr(strIntegr))
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("DICHINT") Then ds.Tables.Remove("DICHINT")
    dtt.TableName = "DICHINT"
    For Each dc As DataColumn In dtt.Columns
      dc.ReadOnly = False
    Next
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>Writes strSet (" SET ...") on the accounts that strWhere (" AND ...") picks (their values, if any, as @p1, @p2 ... in valori); nRec: how many.</summary>
  Public Overridable Function AggiornaAnagra(ByVal strDitta As String, ByVal strSet As String, ByVal strWhere As String, ByRef nRec As Integer, ByVal ParamArray valori() As Object) As Boolean
    Dim lstVal As New List(Of Object) From {strDitta}
    lstVal.AddRange(valori)
    nRec = ExecutePar("UPDATE anagra" & strSet & " WHERE codditt = @p0" & strWhere, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    Return True
  End Function

  ''' <summary>Clears the declaration data of the accounts that strWhere picks (and their VAT exemption code with bAzzeraCodese); nRec: how many.</summary>
  Public Overridable Function ResettaAnagra(ByVal strDitta As String, ByVal strWhere As String, ByRef nRec As Integer, ByVal bAzzeraCodese As Boolean) As Boolean
    Dim strSet As String = " SET an_ultagg = @p1, an_numdic = '', an_datdic = NULL, an_scaddic = NULL, an_maxdic = 0, an_numdicp = '', an_datdicp = NULL"
    If bAzzeraCodese Then strSet &= ", an_codese = 0"
    Return AggiornaAnagra(strDitta, strSet, strWhere, nRec, Now)
  End Function

  ''' <summary>False when journal lines (or, with bCollega, documents) use the declaration, so it can't be deleted.</summary>
  Public Overridable Function IsDichintCancellabile(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByVal bCollega As Boolean) As Boolean
    If Tab("SELECT pn_numreg FROM prinot WHERE codditt = @p0 AND pn_dianno = @p1 AND pn_dinumero = @p2 AND pn_tregiva IN " & Registri(strTipo),
           strDitta, nAnno, nNumero).Rows.Count > 0 Then Return False
    If bCollega AndAlso Tab("SELECT tm_numdoc FROM testmagc WHERE codditt = @p0 AND tm_dianno = @p1 AND tm_dinumero = @p2", strDitta, nAnno, nNumero).Rows.Count > 0 Then Return False
    Return True
  End Function

  ''' <summary>The next telematic sending id of the company.</summary>
  Public Overridable Function GetIdtel(ByVal strDitta As String, ByRef nIdtel As Integer) As Boolean
    nIdtel = NTSCInt(Tab("SELECT MAX(di_idtel) FROM dichint WHERE codditt = @p0", strDitta).Rows(0)(0)) + 1
    Return True
  End Function

  ''' <summary>The plafond used in year nAnno month by month: taxable amounts of the purchases exempt by letter of intent (VAT type 3).</summary>
  Public Overridable Sub GetPlafond(ByVal strDitta As String, ByVal nAnno As Integer, ByRef dtt As DataTable)
    dtt = Tab("SELECT EXTRACT(MONTH FROM prinot.pn_datreg) AS xx_mese, SUM(prinot.pn_imponib) AS xx_imponib FROM prinot" &
              " INNER JOIN tabciva ON tabciva.tb_codciva = prinot.pn_codiva AND tabciva.tb_tipiva = '3'" &
              " WHERE prinot.codditt = @p0 AND EXTRACT(YEAR FROM prinot.pn_datreg) = @p1 AND prinot.pn_tregiva IN ('A', 'T')" &
              " GROUP BY EXTRACT(MONTH FROM prinot.pn_datreg) ORDER BY 1", strDitta, nAnno)
  End Sub

  ''' <summary>The accounts of selection list nCod that are customers (bCliente) or suppliers, in table LISTSEL.</summary>
  Public Overridable Sub GetListsel(ByVal strDitta As String, ByVal nCod As Integer, ByVal bCliente As Boolean, ByRef ds As DataSet)
    Dim dtt As DataTable = Tab("SELECT listsel.sc_conto, anagra.an_descr1 FROM listsel INNER JOIN anagra ON anagra.codditt = listsel.codditt AND anagra.an_conto = listsel.sc_conto" &
                               " WHERE listsel.codditt = @p0 AND listsel.sc_codlsel = @p1 AND anagra.an_tipo = @p2 ORDER BY listsel.sc_conto", strDitta, nCod, If(bCliente, "C", "F"))
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("LISTSEL") Then ds.Tables.Remove("LISTSEL")
    dtt.TableName = "LISTSEL"
    ds.Tables.Add(dtt)
  End Sub

  ''' <summary>
  ''' Makes the declarations of type strTipo and year nAnno: one for account nConto, or one for
  ''' each account of selection list nCod (bLista), numbered on from the highest of the year. With
  ''' bAggDatidich the accounts take the declaration's data (as AggiornaDati writes them), with
  ''' bAggCodese also the VAT exemption code nCodese. bMsg: True when an account already had a
  ''' declaration of the year in force and was left out.
  ''' </summary>
  Public Overridable Function GeneraDichint(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal bLista As Boolean, ByVal bCliente As Boolean,
                                            ByVal nCod As Integer, ByVal nConto As Integer, ByVal strTipoDich As String, ByVal dtDataemis As Date, ByVal dtDatainval As Date,
                                            ByVal dtDatascad As Date, ByVal strDescr As String, ByVal dImporto As Decimal, ByVal strNumCliente As String, ByVal strDatcliente As String,
                                            ByRef bMsg As Boolean, ByVal bAggDatidich As Boolean, ByVal bAggCodese As Boolean, ByVal nCodese As Integer, ByVal strDesmerce As String) As Boolean
    Dim lstConti As New List(Of Integer)
    If bLista Then
      Dim ds As DataSet = Nothing
      GetListsel(strDitta, nCod, bCliente, ds)
      For Each dtr As DataRow In ds.Tables("LISTSEL").Rows
        lstConti.Add(NTSCInt(dtr!sc_conto))
      Next
    Else
      lstConti.Add(nConto)
    End If
    bMsg = False
    For Each lConto As Integer In lstConti
      If Tab("SELECT di_numero FROM dichint WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2 AND di_conto = @p3 AND COALESCE(di_revocata, 'N') <> 'S'" &
             " AND di_datascad >= @p4", strDitta, strTipo, nAnno, lConto, dtDatainval).Rows.Count > 0 Then
        bMsg = True
        Continue For
      End If
      Dim nNumero As Integer = NTSCInt(Tab("SELECT MAX(di_numero) FROM dichint WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2", strDitta, strTipo, nAnno).Rows(0)(0)) + 1
      ExecutePar("INSERT INTO dichint (codditt, di_tipo, di_anno, di_numero, di_conto, di_tipodich, di_dataemis, di_datainval, di_datascad, di_descr, di_impmaxplaf," &
                 " di_clinum, di_clidata, di_desmerce, di_revocata, di_integr, di_statustel, di_idtel) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13," &
                 " 'N', 'N', ' ', 0)", CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, nAnno, nNumero, lConto, NTSCStr(strTipoDich), dtDataemis, dtDatainval, dtDatascad,
                 NTSCStr(strDescr), dImporto, NTSCStr(strNumCliente), If(NTSCStr(strDatcliente).Trim = "", CObj(DBNull.Value), CObj(NTSCDate(strDatcliente))), NTSCStr(strDesmerce))
      If bAggDatidich Then
        Dim strNumdic As String = Right("0000" & nNumero.ToString, 4) & "/" & Right(nAnno.ToString, 2)
        Dim lstVal As New List(Of Object) From {Now, dtDatascad.Date, dImporto}
        Dim strSet As String = " SET an_ultagg = @p1, an_scaddic = @p2, an_maxdic = @p3"
        If strTipo = "C" Then
          strSet &= ", an_numdic = @p4, an_datdic = @p5, an_numdicp = @p6, an_datdicp = @p7"
          lstVal.AddRange(New Object() {NTSCStr(strNumCliente), If(NTSCStr(strDatcliente).Trim = "", CObj(DBNull.Value), CObj(NTSCDate(strDatcliente).Date)), strNumdic, dtDataemis.Date})
        Else
          strSet &= ", an_numdic = @p4, an_datdic = @p5"
          lstVal.AddRange(New Object() {strNumdic, dtDataemis.Date})
        End If
        If bAggCodese Then strSet &= ", an_codese = @p" & (lstVal.Count + 1) : lstVal.Add(nCodese)
        lstVal.Add(lConto)
        AggiornaAnagra(strDitta, strSet, " AND an_conto = @p" & lstVal.Count, 0, lstVal.ToArray)
      End If
    Next
    Return True
  End Function

  ''' <summary>Copies a declaration row (its di_ columns) into the print work table ttdichint, instance lInstid.</summary>
  Public Overridable Function RiempiTTDichint(ByVal lInstid As Integer, ByVal dtrRow As DataRow) As Boolean
    Dim dttDest As DataTable = OpenRecordset("SELECT * FROM ttdichint WHERE 1 = 0")
    Dim lstCol As New List(Of String) From {"instid"}, lstPar As New List(Of String) From {"@p0"}, lstVal As New List(Of Object) From {lInstid}
    For Each dc As DataColumn In dtrRow.Table.Columns
      If (dc.ColumnName.StartsWith("di_") OrElse dc.ColumnName = "codditt") AndAlso dttDest.Columns.Contains(dc.ColumnName) Then
        lstCol.Add(dc.ColumnName)
        lstPar.Add("@p" & lstVal.Count)
        lstVal.Add(dtrRow(dc))
      End If
    Next
    ExecutePar("INSERT INTO ttdichint (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    Return True
  End Function

  ''' <summary>
  ''' Revokes the declarations of the rows given (type strTipo, year nAnno): revoked on
  ''' dtDatarevoca, which becomes their expiry and their accounts', with the date the revocation
  ''' was printed.
  ''' </summary>
  Public Overridable Function AggiornaDatiRevoca(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal dtDatastampa As Date, ByVal dtDatarevoca As Date,
                                                 ByVal dtrSelectedRow() As DataRow) As Boolean
    For Each dtr As DataRow In dtrSelectedRow
      Dim nNumero As Integer = NTSCInt(dtr!di_numero)
      ExecutePar("UPDATE dichint SET di_revocata = 'S', di_datarevoca = @p4, di_datascad = @p4, di_datastrev = @p5 WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2 AND di_numero = @p3",
                 CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, nAnno, nNumero, dtDatarevoca, dtDatastampa)
      Dim strNumdic As String = Right("0000" & nNumero.ToString, 4) & "/" & Right(nAnno.ToString, 2)
      AggiornaAnagra(strDitta, " SET an_ultagg = @p1, an_scaddic = @p2",
                     " AND an_tipo = @p3" & If(strTipo = "C", " AND an_numdicp = @p4", " AND an_numdic = @p4"), 0, Now, dtDatarevoca.Date, NTSCStr(strTipo), strNumdic)
    Next
    Return True
  End Function

  ''' <summary>
  ''' Declaration strTipo/nAnno/nNumero (table DICHINT, with xx_impeva/xx_impres), the journal
  ''' lines that use it (PRINOT, with the VAT type of their code as xx_tipiva and xx_imponib) and,
  ''' with bCollega, the documents that use it (TESTMAG, with xx_tipork).
  ''' </summary>
  Public Overridable Function GetDataModi(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef ds As DataSet,
                                          ByVal bCollega As Boolean) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = Tab("SELECT dichint.*, CAST(0 AS numeric) AS xx_impeva, dichint.di_impmaxplaf AS xx_impres FROM dichint" &
                               " WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2 AND di_numero = @p3", strDitta, strTipo, nAnno, nNumero)
    dtt.TableName = "DICHINT" : ds.Tables.Add(dtt)
    dtt = Tab("SELECT prinot.*, CAST(0 AS numeric) AS xx_imponib, tabciva.tb_tipiva AS xx_tipiva FROM prinot LEFT JOIN tabciva ON tabciva.tb_codciva = prinot.pn_codiva" &
              " WHERE prinot.codditt = @p0 AND prinot.pn_dianno = @p1 AND prinot.pn_dinumero = @p2 AND prinot.pn_tregiva IN " & Registri(strTipo) &
              " ORDER BY prinot.pn_datreg, prinot.pn_numreg, prinot.pn_riga", strDitta, nAnno, nNumero)
    dtt.TableName = "PRINOT" : ds.Tables.Add(dtt)
    If bCollega Then
      dtt = Tab("SELECT testmag.*, CAST('' AS varchar(50)) AS xx_tipork FROM testmag INNER JOIN testmagc ON testmagc.codditt = testmag.codditt AND testmagc.tm_tipork = testmag.tm_tipork AND testmagc.tm_anno = testmag.tm_anno AND testmagc.tm_serie = testmag.tm_serie AND testmagc.tm_numdoc = testmag.tm_numdoc" &
                " WHERE testmag.codditt = @p0 AND testmagc.tm_dianno = @p1 AND testmagc.tm_dinumero = @p2 ORDER BY testmag.tm_datdoc, testmag.tm_numdoc",
                strDitta, nAnno, nNumero)
      dtt.TableName = "TESTMAG" : ds.Tables.Add(dtt)
    End If
    For Each t As DataTable In ds.Tables
      For Each dc As DataColumn In t.Columns
        dc.ReadOnly = False
      Next
    Next
    Return dtt IsNot Nothing AndAlso ds.Tables("DICHINT").Rows.Count > 0
  End Function
End Class
