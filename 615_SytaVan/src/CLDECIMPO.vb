Option Strict Off
Option Explicit On

''' <summary>
''' Data class of CLEECIMPO (the e-commerce import): reads the customers (anagrax), destinations
''' (destdivx) and orders (testordx / movordx) that the e-commerce site left in the transit
''' database, reached by the connection string strDatabaseSQLConn the caller gives (a database of
''' the SQL Server provider), writes their import status and Business references back there, and
''' writes the imported customers (anagra, leads) and destinations (destdiv) in the company
''' database. The rows still to import (status 'N') come with xx_sel = 'S' and the Business
''' accounts/destinations they map to: est_conto (the account written back on anagrax), bus_conto
''' (td_contox is itself a Business customer), ee/ei/ie/ii_coddest (destination of the external or
''' internal account, from destdivx or from destdiv).
''' </summary>
Public Class CLDECIMPO
  Inherits CLD__BASE

#Region "Transit database"
  Private Function ApriCn(ByVal strConn As String) As DbConnection
    Dim dbConn As DbConnection = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateConnection()
    dbConn.ConnectionString = strConn
    dbConn.Open()
    Return dbConn
  End Function

  Private Function Comando(ByVal dbConn As DbConnection, ByVal strSQL As String, ByVal valori() As Object) As DbCommand
    Dim cmd As DbCommand = dbConn.CreateCommand()
    cmd.CommandText = strSQL
    For i As Integer = 0 To valori.Length - 1
      Dim p As DbParameter = cmd.CreateParameter()
      p.ParameterName = "@p" & i
      p.Value = If(valori(i), DBNull.Value)
      cmd.Parameters.Add(p)
    Next
    Return cmd
  End Function

  ''' <summary>Rows of strSQL (values @p0, @p1 ...) read from the transit database.</summary>
  Protected Overridable Function LeggiTransito(ByVal strConn As String, ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
    Dim dtt As New DataTable
    Using dbConn As DbConnection = ApriCn(strConn)
      Dim da As DbDataAdapter = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateDataAdapter()
      da.SelectCommand = Comando(dbConn, strSQL, valori)
      da.Fill(dtt)
    End Using
    Return dtt
  End Function

  Protected Overridable Function EseguiTransito(ByVal strConn As String, ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
    Using dbConn As DbConnection = ApriCn(strConn)
      Return Comando(dbConn, strSQL, valori).ExecuteNonQuery()
    End Using
  End Function

  ''' <summary>Adds the writable column strNome (default oDef) to dtt.</summary>
  Private Shared Sub AddCol(ByVal dtt As DataTable, ByVal strNome As String, ByVal tipo As Type, ByVal oDef As Object)
    If dtt.Columns.Contains(strNome) Then dtt.Columns.Remove(strNome)
    Dim dc As DataColumn = dtt.Columns.Add(strNome, tipo)
    For Each r As DataRow In dtt.Rows
      r(dc) = oDef
    Next
  End Sub

  Private Shared Function AData(ByVal dtA As Date) As Date
    Return dtA.Date.AddDays(1)
  End Function
#End Region

#Region "Companies and options"
  ''' <summary>The companies that have rows still to import in the transit database.</summary>
  Public Overridable Function GetDitteDBTransito(ByVal strConn As String) As DataTable
    Return LeggiTransito(strConn, "SELECT codditt FROM anagrax WHERE an_impbus = 'N' UNION SELECT codditt FROM destdivx WHERE dd_impbus = 'N'" &
                         " UNION SELECT codditt FROM testordx WHERE td_impbus = 'N' ORDER BY codditt")
  End Function

  ''' <summary>The import options (mastro, series, B/F type, TCO season) by company (rp_idaz; ' ' for all).</summary>
  Public Overridable Function GetOpzioniBusiness() As DataTable
    Return OpenRecordsetPar("SELECT rp_idaz, rp_nomprop, rp_valprop FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2",
                            CLE__APP.DBTIPO.DBPRC, "BSECIMPO", "OPZIONI", ".")
  End Function

  ''' <summary>
  ''' The VAT bands of the expense refunds of the sales settings (tabpeve of the current company):
  ''' end dates of the first two bands and the rates of their VAT codes (xx_aliq2, xx_aliq3, xx_aliq).
  ''' </summary>
  Public Overridable Function GetIVARimborsoSpeseDaPersVendite() As DataTable
    Return OpenRecordsetPar("SELECT p.tb_datfinivainc2, p.tb_datfinivainc3, COALESCE(i1.tb_aliq, 0) AS xx_aliq, COALESCE(i2.tb_aliq, 0) AS xx_aliq2, COALESCE(i3.tb_aliq, 0) AS xx_aliq3" &
                            " FROM tabpeve p LEFT JOIN tabciva i1 ON i1.tb_codciva = p.tb_ivainc LEFT JOIN tabciva i2 ON i2.tb_codciva = p.tb_ivainc2" &
                            " LEFT JOIN tabciva i3 ON i3.tb_codciva = p.tb_ivainc3 WHERE p.codditt = @p0", CLE__APP.DBTIPO.DBAZI, oApp.Ditta)
  End Function
#End Region

#Region "Lists (screens)"
  Public Overridable Function GetTestordxPerData(ByVal strConn As String, ByVal strTipoDato As String, ByVal dtDa As Date, ByVal dtA As Date) As DataTable
    Return LeggiTransito(strConn, "SELECT * FROM testordx WHERE td_impbus = @p0 AND td_dtins >= @p1 AND td_dtins < @p2 ORDER BY codditt, td_dtins, td_numordx",
                         strTipoDato, dtDa.Date, AData(dtA))
  End Function

  Public Overridable Function GetAnagraxPerData(ByVal strConn As String, ByVal strTipoDato As String, ByVal dtDa As Date, ByVal dtA As Date) As DataTable
    Return LeggiTransito(strConn, "SELECT * FROM anagrax WHERE an_impbus = @p0 AND an_dtins >= @p1 AND an_dtins < @p2 ORDER BY codditt, an_dtins, an_contox",
                         strTipoDato, dtDa.Date, AData(dtA))
  End Function

  Public Overridable Function GetDestdivxPerData(ByVal strConn As String, ByVal strTipoDato As String, ByVal dtDa As Date, ByVal dtA As Date) As DataTable
    Return LeggiTransito(strConn, "SELECT * FROM destdivx WHERE dd_impbus = @p0 AND dd_dtins >= @p1 AND dd_dtins < @p2 ORDER BY codditt, dd_dtins, dd_contox, dd_coddestx",
                         strTipoDato, dtDa.Date, AData(dtA))
  End Function
#End Region

#Region "Business lookups"
  ''' <summary>The customer strConto of strDitta when strConto is a Business account, else 0.</summary>
  Private Function ContoBusiness(ByVal strDitta As String, ByVal strConto As String) As Integer
    If Not IsNumeric(strConto) OrElse NTSCDec(strConto) <= 0 OrElse NTSCDec(strConto) > Integer.MaxValue Then Return 0
    Dim dtt As DataTable = OpenRecordsetPar("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_conto = @p1 AND an_tipo = 'C'", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strConto))
    Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!an_conto), 0)
  End Function

  ''' <summary>Destination strCoddest of account lConto in Business (0 when none).</summary>
  Private Function DestBusiness(ByVal strDitta As String, ByVal lConto As Integer, ByVal strCoddest As String) As Integer
    If lConto = 0 OrElse Not IsNumeric(strCoddest) OrElse NTSCDec(strCoddest) <= 0 OrElse NTSCDec(strCoddest) > Integer.MaxValue Then Return 0
    Dim dtt As DataTable = OpenRecordsetPar("SELECT dd_coddest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, NTSCInt(strCoddest))
    Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!dd_coddest), 0)
  End Function

  Public Overridable Function EsisteOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
    Return OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumord).Rows.Count > 0
  End Function

  ''' <summary>True when a customer commitment of strDitta already refers to external order strNumordx (td_riferim); its head in drwTestata.</summary>
  Public Overridable Function IsImpegnoImportato(ByVal strDitta As String, ByVal strNumordx As String, ByRef drwTestata As DataRow) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT td_anno, td_serie, td_numord FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_riferim = @p1 ORDER BY td_anno, td_serie, td_numord",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, strNumordx)
    If dtt.Rows.Count = 0 Then Return False
    drwTestata = dtt.Rows(0)
    Return True
  End Function

  ''' <summary>True when a customer of strDitta was already imported from external account strContox (an_webuid); its account in nConto.</summary>
  Public Overridable Function IsClienteImportato(ByVal strDitta As String, ByVal strContox As String, ByRef nConto As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_tipo = 'C' AND an_webuid = @p1 ORDER BY an_conto",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, strContox)
    If dtt.Rows.Count = 0 Then Return False
    nConto = NTSCInt(dtt.Rows(0)!an_conto)
    Return True
  End Function

  Public Overridable Function GetDestinazioniDiverse(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
    Return OpenRecordsetPar("SELECT * FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 ORDER BY dd_coddest", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
  End Function
#End Region

#Region "Orders"
  ''' <summary>The external orders of strDitta still to import, with the accounts and destinations they map to.</summary>
  Public Overridable Function GetTestordxPerDitta(ByVal strConn As String, ByVal strDitta As String) As DataTable
    Dim dtt As DataTable = LeggiTransito(strConn, "SELECT t.*, COALESCE(a.an_conto, 0) AS xx_contoest, COALESCE(d.dd_coddest, 0) AS xx_destx FROM testordx t" &
                                         " LEFT JOIN anagrax a ON a.codditt = t.codditt AND a.an_contox = t.td_contox" &
                                         " LEFT JOIN destdivx d ON d.codditt = t.codditt AND d.dd_contox = t.td_contox AND d.dd_coddestx = t.td_coddestx" &
                                         " WHERE t.codditt = @p0 AND t.td_impbus = 'N' ORDER BY t.td_dtins, t.td_numordx", strDitta)
    AddCol(dtt, "xx_sel", GetType(String), "S")
    For Each c As String In New String() {"est_conto", "bus_conto", "an_conto", "ee_coddest", "ei_coddest", "ie_coddest", "ii_coddest"}
      AddCol(dtt, c, GetType(Integer), 0)
    Next
    For Each r As DataRow In dtt.Rows
      Dim lEst As Integer = NTSCInt(r!xx_contoest)
      Dim lBus As Integer = If(lEst = 0, ContoBusiness(strDitta, NTSCStr(r!td_contox)), 0)
      r!est_conto = lEst
      r!bus_conto = lBus
      r!an_conto = If(lEst <> 0, lEst, lBus)
      If lEst <> 0 Then
        r!ee_coddest = NTSCInt(r!xx_destx)
        r!ei_coddest = DestBusiness(strDitta, lEst, NTSCStr(r!td_coddestx))
      Else
        r!ie_coddest = NTSCInt(r!xx_destx)
        r!ii_coddest = DestBusiness(strDitta, lBus, NTSCStr(r!td_coddestx))
      End If
    Next
    dtt.AcceptChanges()
    Return dtt
  End Function

  ''' <summary>The rows of the external orders of strDitta still to import.</summary>
  Public Overridable Function GetMovordxPerDitta(ByVal strConn As String, ByVal strDitta As String) As DataTable
    Return LeggiTransito(strConn, "SELECT m.* FROM movordx m WHERE m.codditt = @p0 AND EXISTS (SELECT 1 FROM testordx t WHERE t.codditt = m.codditt" &
                         " AND t.td_numordx = m.mo_numordx AND t.td_impbus = 'N') ORDER BY m.mo_numordx, m.mo_rigax", strDitta)
  End Function

  ''' <summary>Sets the import status of external order strNumordx (E error, X already there ...) and its import date.</summary>
  Public Overridable Function UpdateStatusImpegnoEsterno(ByVal strConn As String, ByVal strDitta As String, ByVal strNumordx As String, ByVal strStato As String) As Boolean
    Return EseguiTransito(strConn, "UPDATE testordx SET td_impbus = @p0, td_dtimp = @p1 WHERE codditt = @p2 AND td_numordx = @p3", strStato, Now, strDitta, strNumordx) > 0
  End Function

  ''' <summary>Marks external order strNumordx imported, with the key of the customer commitment made for it.</summary>
  Public Overridable Function SetRifBusPerImpegnoEsterno(ByVal strConn As String, ByVal strDitta As String, ByVal strNumordx As String, ByVal strSerie As String,
                                                         ByVal nAnno As Integer, ByVal lNumord As Integer) As Boolean
    Return EseguiTransito(strConn, "UPDATE testordx SET td_impbus = 'S', td_dtimp = @p0, td_tipork = 'R', td_anno = @p1, td_serie = @p2, td_numord = @p3" &
                          " WHERE codditt = @p4 AND td_numordx = @p5", Now, nAnno, strSerie, lNumord, strDitta, strNumordx) > 0
  End Function
#End Region

#Region "Customers"
  ''' <summary>The external customers of strDitta still to import.</summary>
  Public Overridable Function GetAnagraxPerDitta(ByVal strConn As String, ByVal strDitta As String) As DataTable
    Dim dtt As DataTable = LeggiTransito(strConn, "SELECT * FROM anagrax WHERE codditt = @p0 AND an_impbus = 'N' ORDER BY an_dtins, an_contox", strDitta)
    AddCol(dtt, "xx_sel", GetType(String), "S")
    dtt.AcceptChanges()
    Return dtt
  End Function

  Public Overridable Function UpdateStatusClienteEsterno(ByVal strConn As String, ByVal strDitta As String, ByVal strContox As String, ByVal strStato As String) As Boolean
    Return EseguiTransito(strConn, "UPDATE anagrax SET an_impbus = @p0, an_dtimp = @p1 WHERE codditt = @p2 AND an_contox = @p3", strStato, Now, strDitta, strContox) > 0
  End Function

  Public Overridable Function SetRifBusPerClienteEsterno(ByVal strConn As String, ByVal strDitta As String, ByVal strContox As String, ByVal lConto As Integer) As Boolean
    Return EseguiTransito(strConn, "UPDATE anagrax SET an_impbus = 'S', an_dtimp = @p0, an_conto = @p1 WHERE codditt = @p2 AND an_contox = @p3", Now, lConto, strDitta, strContox) > 0
  End Function

  ''' <summary>
  ''' Writes external customer dtr as customer lConto of mastro nMastro (chart strPDC, open items
  ''' and due dates as the company keeps them), its external account kept in an_webuid.
  ''' </summary>
  Public Overridable Function ImportaCliente(ByVal strDitta As String, ByVal nMastro As Integer, ByVal lConto As Integer, ByVal strPDC As String,
                                             ByVal strPartite As String, ByVal strScadenze As String, ByVal dtr As DataRow) As Boolean
    Return ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_codmast, an_codpcon, an_partite, an_scaden, an_webuid, an_dtaper," &
                      " an_descr1, an_descr2, an_cognome, an_nome, an_persfg, an_codfis, an_pariva, an_sesso, an_datnasc, an_citnasc, an_pronasc," &
                      " an_stanasc, an_indir, an_cap, an_citta, an_prov, an_stato, an_telef, an_faxtlx, an_email, an_codese, an_codpag, an_zona," &
                      " an_categ, an_codcana, an_codling, an_listino, an_clascon, an_note2, an_vett) VALUES (@p0, @p1, 'C', @p2, @p3, @p4, @p5, @p6, @p7," &
                      " @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29," &
                      " @p30, @p31, @p32, @p33, @p34, @p35, @p36, @p37)", CLE__APP.DBTIPO.DBAZI,
                      strDitta, lConto, nMastro, strPDC, strPartite, strScadenze, NTSCStr(dtr!an_contox), Now.Date,
                      NTSCStr(dtr!an_descr1), NTSCStr(dtr!an_descr2), NTSCStr(dtr!an_cognome), NTSCStr(dtr!an_nome), NTSCStr(dtr!an_persfg),
                      NTSCStr(dtr!an_codfis), NTSCStr(dtr!an_pariva), NTSCStr(dtr!an_sesso), If(IsDBNull(dtr!an_datnasc), CObj(DBNull.Value), dtr!an_datnasc),
                      NTSCStr(dtr!an_citnasc), NTSCStr(dtr!an_pronasc), NTSCStr(dtr!an_stanasc), NTSCStr(dtr!an_indir), NTSCStr(dtr!an_cap),
                      NTSCStr(dtr!an_citta), NTSCStr(dtr!an_prov), NTSCStr(dtr!an_stato), NTSCStr(dtr!an_telef), NTSCStr(dtr!an_faxtlx),
                      NTSCStr(dtr!an_email), NTSCInt(dtr!an_codese), NTSCInt(dtr!an_codpag), NTSCInt(dtr!an_zona), NTSCInt(dtr!an_categ),
                      NTSCInt(dtr!an_codcana), NTSCInt(dtr!an_codling), NTSCInt(dtr!an_listino), NTSCInt(dtr!an_clascon), NTSCStr(dtr!an_note2),
                      NTSCInt(dtr!an_vett)) > 0
  End Function

  ''' <summary>As ImportaCliente, plus the lead of the customer (leads) owned by the CRM operator strUtenteCrm.</summary>
  Public Overridable Function ImportaClienteCreaLead(ByVal strDitta As String, ByVal strUtenteCrm As String, ByVal nMastro As Integer, ByVal lConto As Integer,
                                                     ByVal strPDC As String, ByVal strPartite As String, ByVal strScadenze As String, ByVal dtr As DataRow) As Boolean
    If Not ImportaCliente(strDitta, nMastro, lConto, strPDC, strPartite, strScadenze, dtr) Then Return False
    Return CreaLead(strDitta, strUtenteCrm, lConto, 0, NTSCStr(dtr!an_descr1), NTSCStr(dtr!an_descr2), NTSCStr(dtr!an_indir), NTSCStr(dtr!an_cap),
                    NTSCStr(dtr!an_citta), NTSCStr(dtr!an_prov), NTSCStr(dtr!an_stato), NTSCStr(dtr!an_telef), NTSCStr(dtr!an_email))
  End Function

  Private Function CreaLead(ByVal strDitta As String, ByVal strOpnome As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strDescr1 As String,
                            ByVal strDescr2 As String, ByVal strIndir As String, ByVal strCap As String, ByVal strCitta As String, ByVal strProv As String,
                            ByVal strStato As String, ByVal strTelef As String, ByVal strEmail As String) As Boolean
    Dim lLead As Integer = NTSCInt(OpenRecordsetPar("SELECT MAX(le_codlead) FROM leads WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)) + 1
    Return ExecutePar("INSERT INTO leads (codditt, le_codlead, le_conto, le_coddest, le_descr1, le_descr2, le_indir, le_cap, le_citta, le_prov, le_stato," &
                      " le_telef, le_email, le_opnome, le_status) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, 'C')",
                      CLE__APP.DBTIPO.DBAZI, strDitta, lLead, lConto, lCoddest, strDescr1, strDescr2, strIndir, strCap, strCitta, strProv, strStato,
                      strTelef, strEmail, strOpnome) > 0
  End Function
#End Region

#Region "Destinations"
  ''' <summary>The external destinations of strDitta still to import, with est_conto / bus_conto and an_conto (set by the caller).</summary>
  Public Overridable Function GetDestdivxPerDitta(ByVal strConn As String, ByVal strDitta As String) As DataTable
    Dim dtt As DataTable = LeggiTransito(strConn, "SELECT d.*, COALESCE(a.an_conto, 0) AS xx_contoest FROM destdivx d" &
                                         " LEFT JOIN anagrax a ON a.codditt = d.codditt AND a.an_contox = d.dd_contox" &
                                         " WHERE d.codditt = @p0 AND d.dd_impbus = 'N' ORDER BY d.dd_dtins, d.dd_contox, d.dd_coddestx", strDitta)
    AddCol(dtt, "xx_sel", GetType(String), "S")
    For Each c As String In New String() {"est_conto", "bus_conto", "an_conto"}
      AddCol(dtt, c, GetType(Integer), 0)
    Next
    For Each r As DataRow In dtt.Rows
      r!est_conto = NTSCInt(r!xx_contoest)
      If NTSCInt(r!est_conto) = 0 Then r!bus_conto = ContoBusiness(strDitta, NTSCStr(r!dd_contox))
    Next
    dtt.AcceptChanges()
    Return dtt
  End Function

  ''' <summary>The external accounts that have destinations still to import.</summary>
  Public Overridable Function GetContiDelleDestinazioniDaImportare(ByVal strConn As String, ByVal strDitta As String) As DataTable
    Return LeggiTransito(strConn, "SELECT DISTINCT dd_contox FROM destdivx WHERE codditt = @p0 AND dd_impbus = 'N' ORDER BY dd_contox", strDitta)
  End Function

  Public Overridable Function UpdateStatusDestEsterna(ByVal strConn As String, ByVal strDitta As String, ByVal strContox As String, ByVal strCoddestx As String,
                                                     ByVal strStato As String) As Boolean
    Return EseguiTransito(strConn, "UPDATE destdivx SET dd_impbus = @p0, dd_dtimp = @p1 WHERE codditt = @p2 AND dd_contox = @p3 AND dd_coddestx = @p4",
                          strStato, Now, strDitta, strContox, strCoddestx) > 0
  End Function

  Public Overridable Function SetRifBusPerDestEsterna(ByVal strConn As String, ByVal strDitta As String, ByVal strContox As String, ByVal lConto As Integer,
                                                     ByVal strCoddestx As String, ByVal lCoddest As Integer) As Boolean
    Return EseguiTransito(strConn, "UPDATE destdivx SET dd_impbus = 'S', dd_dtimp = @p0, dd_conto = @p1, dd_coddest = @p2 WHERE codditt = @p3 AND dd_contox = @p4 AND dd_coddestx = @p5",
                          Now, lConto, lCoddest, strDitta, strContox, strCoddestx) > 0
  End Function

  ''' <summary>Writes external destination dtr as destination lCoddest of its account (an_conto), the external code in dd_turno.</summary>
  Public Overridable Function ImportaDestinazione(ByVal strDitta As String, ByVal lCoddest As Integer, ByVal dtr As DataRow) As Boolean
    Return ExecutePar("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_nomdest2, dd_inddest, dd_capdest, dd_locdest, dd_prodest, dd_stato," &
                      " dd_telef, dd_faxtlx, dd_email, dd_note, dd_codzona, dd_vett, dd_turno) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10," &
                      " @p11, @p12, @p13, @p14, @p15, @p16)", CLE__APP.DBTIPO.DBAZI,
                      strDitta, NTSCInt(dtr!an_conto), lCoddest, NTSCStr(dtr!dd_nomdest), NTSCStr(dtr!dd_nomdest2), NTSCStr(dtr!dd_inddest),
                      NTSCStr(dtr!dd_capdest), NTSCStr(dtr!dd_locdest), NTSCStr(dtr!dd_prodest), NTSCStr(dtr!dd_stato), NTSCStr(dtr!dd_telef),
                      NTSCStr(dtr!dd_faxtlx), NTSCStr(dtr!dd_email), NTSCStr(dtr!dd_note), NTSCInt(dtr!dd_codzona), NTSCInt(dtr!dd_vett),
                      NTSCStr(dtr!dd_coddestx)) > 0
  End Function

  Public Overridable Function ImportaDestinazioneCreaLead(ByVal strDitta As String, ByVal strUtenteCrm As String, ByVal lCoddest As Integer, ByVal dtr As DataRow) As Boolean
    If Not ImportaDestinazione(strDitta, lCoddest, dtr) Then Return False
    Return CreaLead(strDitta, strUtenteCrm, NTSCInt(dtr!an_conto), lCoddest, NTSCStr(dtr!dd_nomdest), NTSCStr(dtr!dd_nomdest2), NTSCStr(dtr!dd_inddest),
                    NTSCStr(dtr!dd_capdest), NTSCStr(dtr!dd_locdest), NTSCStr(dtr!dd_prodest), NTSCStr(dtr!dd_stato), NTSCStr(dtr!dd_telef), NTSCStr(dtr!dd_email))
  End Function
#End Region
End Class
