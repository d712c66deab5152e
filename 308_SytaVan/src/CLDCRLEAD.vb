Option Strict Off
Option Explicit On
Imports SytaVan.CLE__APP

''' <summary>
''' The data class of the CRM leads (CLECRLEAD, 083): the lead (leads) with the descriptions of the
''' codes it names, its contacts in the organization chart (organig), its extended data (anaext),
''' the operators that may see and change it (acclead), its activities (cract), and the checks
''' that go with saving and deleting it. The operators stand in the procedure database.
''' </summary>
Public Class CLDCRLEAD
  Inherits CLD__BASE

  ''' <summary>The descriptions of the codes of a lead that the form shows beside them (xx_ columns).</summary>
  Protected Const SelectLeads As String = "SELECT leads.*, tabstat.tb_desstat AS xx_stato, tabzone.tb_deszone AS xx_zona, tabcate.tb_descate AS xx_categ," &
    " age1.tb_descage AS xx_agente, age2.tb_descage AS xx_agente2, tabcana.tb_descana AS xx_codcana, tabcptr.tb_descptr AS xx_codcptr," &
    " anagra.an_descr1 AS xx_codpartn, tabperv.tb_desperv AS xx_codperv, tabling.tb_desling AS xx_codling, tablist.tb_deslist AS xx_listino," &
    " tabcscl.tb_descscl AS xx_clascon, tabstco.tb_desstco AS xx_codstco, capo.le_descr1 AS xx_capogruppo, tabcamp.tb_descamp AS xx_codcamp" &
    " FROM leads" &
    " LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat" &
    " LEFT JOIN tabzone ON leads.codditt = tabzone.codditt AND leads.le_zona = tabzone.tb_codzone" &
    " LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate" &
    " LEFT JOIN tabcage age1 ON leads.codditt = age1.codditt AND leads.le_agente = age1.tb_codcage" &
    " LEFT JOIN tabcage age2 ON leads.codditt = age2.codditt AND leads.le_agente2 = age2.tb_codcage" &
    " LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana" &
    " LEFT JOIN tabcptr ON leads.codditt = tabcptr.codditt AND leads.le_codcptr = tabcptr.tb_codcptr" &
    " LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_codpartn = anagra.an_conto" &
    " LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv" &
    " LEFT JOIN tabling ON leads.le_codling = tabling.tb_codling" &
    " LEFT JOIN tablist ON leads.codditt = tablist.codditt AND leads.le_listino = tablist.tb_codlist" &
    " LEFT JOIN tabcscl ON leads.codditt = tabcscl.codditt AND leads.le_clascon = tabcscl.tb_codcscl" &
    " LEFT JOIN tabstco ON leads.codditt = tabstco.codditt AND leads.le_codstco = tabstco.tb_codstco" &
    " LEFT JOIN leads capo ON leads.codditt = capo.codditt AND leads.le_capogruppo = capo.le_codlead" &
    " LEFT JOIN tabcamp ON leads.codditt = tabcamp.codditt AND leads.le_codcamp = tabcamp.tb_codcamp"

  ''' <summary>The contacts of the organization chart with the descriptions of role, resource, country, lead, account and destination.</summary>
  Protected Const SelectOrganig As String = "SELECT organig.*, tabruaz.tb_desruaz AS xx_codruaz, tabcont.tb_descont AS xx_codcont, tabstat.tb_desstat AS xx_stato," &
    " leads.le_descr1 AS xx_codlead, anagra.an_descr1 AS xx_conto, destdiv.dd_nomdest AS xx_coddest" &
    " FROM organig" &
    " LEFT JOIN tabruaz ON organig.og_codruaz = tabruaz.tb_codruaz" &
    " LEFT JOIN tabcont ON organig.codditt = tabcont.codditt AND organig.og_codcont = tabcont.tb_codcont" &
    " LEFT JOIN tabstat ON organig.og_stato = tabstat.tb_codstat" &
    " LEFT JOIN leads ON organig.codditt = leads.codditt AND organig.og_codlead = leads.le_codlead" &
    " LEFT JOIN anagra ON organig.codditt = anagra.codditt AND organig.og_conto = anagra.an_conto" &
    " LEFT JOIN destdiv ON organig.codditt = destdiv.codditt AND organig.og_conto = destdiv.dd_conto AND organig.og_coddest = destdiv.dd_coddest"

  ''' <summary>Adds dtt to ds (a new DataSet when none) as strTabella, in place of a table of that name.</summary>
  Protected Shared Sub MettiInDataset(ByRef ds As DataSet, ByVal dtt As DataTable, ByVal strTabella As String)
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strTabella) Then ds.Tables.Remove(strTabella)
    dtt.TableName = strTabella
    ds.Tables.Add(dtt)
  End Sub

  Private Function Esiste(ByVal strSQL As String, ByVal ParamArray valori() As Object) As Boolean
    Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, valori).Rows.Count > 0
  End Function

#Region " Lead "
  ''' <summary>
  ''' The lead lCodlead into dsLead (LEADS), its contacts into dsOrga (ORGANIG) and its extended
  ''' data into dsAnaext (ANAEXT); for a new lead (no such code) the tables come empty.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal bNew As Boolean, ByRef dsLead As DataSet, ByRef dsOrga As DataSet, ByRef dsAnaext As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = SelectLeads & " WHERE leads.codditt = @p0 AND leads.le_codlead = @p1"
      MettiInDataset(dsLead, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lCodlead), "LEADS")
      strSQL = SelectOrganig & " WHERE organig.codditt = @p0 AND organig.og_codlead = @p1 ORDER BY organig.og_progr"
      MettiInDataset(dsOrga, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lCodlead), "ORGANIG")
      strSQL = "SELECT * FROM anaext WHERE codditt = @p0 AND ax_tipork = 'L' AND ax_codlead = @p1"
      MettiInDataset(dsAnaext, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lCodlead), "ANAEXT")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The agent (tabcage) that the operator strOpnome is in the organization chart (0 when none).</summary>
  Public Overridable Function GetAgenteOperatore(ByVal strDitta As String, ByVal strOpnome As String) As Integer
    Dim dtt As DataTable = OpenRecordsetPar("SELECT og_codcage FROM organig WHERE codditt = @p0 AND og_coperat = @p1 AND og_codcage <> 0 ORDER BY og_progr", DBTIPO.DBAZI, strDitta, strOpnome)
    If dtt.Rows.Count = 0 Then Return 0
    Return NTSCInt(dtt.Rows(0)!og_codcage)
  End Function

  ''' <summary>The time of the last save of the lead, as text ("" when there is no such lead), for the check that nobody saved it in between.</summary>
  Public Overridable Function GetUltaggLeads(ByVal strDitta As String, ByVal lCodlead As Integer) As String
    Dim dtt As DataTable = OpenRecordsetPar("SELECT le_ultagg FROM leads WHERE codditt = @p0 AND le_codlead = @p1", DBTIPO.DBAZI, strDitta, lCodlead)
    If dtt.Rows.Count = 0 Then Return ""
    Return NTSCStr(dtt.Rows(0)!le_ultagg)
  End Function

  Public Overridable Function LeadGiaEsistente(ByVal strDitta As String, ByVal lCodlead As Integer) As Boolean
    Return Esiste("SELECT le_codlead FROM leads WHERE codditt = @p0 AND le_codlead = @p1", strDitta, lCodlead)
  End Function

  ''' <summary>True (with dttOut the first of them) when another lead has the VAT number strPariva.</summary>
  Public Overridable Function PartitaIvaGiaEsistente(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal strPariva As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT le_codlead, le_descr1 FROM leads WHERE codditt = @p0 AND le_pariva = @p1 AND le_codlead <> @p2 ORDER BY le_codlead", DBTIPO.DBAZI, strDitta, strPariva, lCodlead)
    Return dttOut.Rows.Count > 0
  End Function

  Public Overridable Function CodiceFiscaleGiaEsistente(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal strCodfis As String) As Boolean
    Return Esiste("SELECT le_codlead FROM leads WHERE codditt = @p0 AND le_codfis = @p1 AND le_codlead <> @p2", strDitta, strCodfis, lCodlead)
  End Function

  ''' <summary>False when the company has customers but not a single lead yet: the leads are to be generated from the customers first.</summary>
  Public Overridable Function ControllaLeadClienti(ByVal strDitta As String) As Boolean
    Dim bClienti As Boolean = Esiste("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_tipo = 'C'", strDitta)
    Dim bLeads As Boolean = Esiste("SELECT le_codlead FROM leads WHERE codditt = @p0", strDitta)
    Return Not (bClienti AndAlso Not bLeads)
  End Function

  ''' <summary>The definitions of the leads' extended data (tabaext, type L).</summary>
  Public Overridable Function VerificaEstensioni(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM tabaext WHERE codditt = @p0 AND tb_tipork = 'L'", DBTIPO.DBAZI, strDitta)
    Return True
  End Function

  ''' <summary>Writes the extended data of the lead: the rows of dsAnaext replace those stored for it.</summary>
  Public Overridable Function AggiornaTabelleCorrelate(ByVal dsAnaext As DataSet, ByVal lCodlead As Integer, ByVal bNew As Boolean) As Boolean
    If dsAnaext Is Nothing OrElse Not dsAnaext.Tables.Contains("ANAEXT") Then Return True
    Dim dtt As DataTable = dsAnaext.Tables("ANAEXT")
    If dtt.GetChanges Is Nothing Then Return True
    Dim strSQL As String = ""
    Dim dbConn As System.Data.Common.DbConnection = Nothing
    Try
      dbConn = ApriDB(DBTIPO.DBAZI)
      ApriTrans(dbConn)
      ExecuteParConn("DELETE FROM anaext WHERE codditt = @p0 AND ax_tipork = 'L' AND ax_codlead = @p1", dbConn, oApp.Ditta, lCodlead)
      For Each dtr As DataRow In dtt.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        dtr!ax_tipork = "L"
        dtr!ax_codlead = lCodlead
        Dim lstVal As New List(Of Object)
        strSQL = "INSERT INTO anaext " & GetQueryInsertPar(dtt, dtr, "ax_", lstVal)
        ExecuteParConn(strSQL, dbConn, lstVal.ToArray)
      Next
      ChiudiTrans()
      dtt.AcceptChanges()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ChiudiDB(dbConn)
    End Try
  End Function

  ''' <summary>
  ''' When the lead has become a customer (le_conto set), the contacts it kept as a lead (og_tipork
  ''' L) are dropped: the account's contacts stand for them.
  ''' </summary>
  Public Overridable Function CancellaOrganig(ByVal strDitta As String, ByVal lCodlead As Integer) As Boolean
    ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_codlead = @p1 AND og_tipork = 'L'" &
               " AND EXISTS (SELECT 1 FROM leads WHERE leads.codditt = @p0 AND leads.le_codlead = @p1 AND leads.le_conto <> 0)", DBTIPO.DBAZI, strDitta, lCodlead)
    Return True
  End Function

  ''' <summary>False with strMsgOut when activities or opportunities still refer to the lead.</summary>
  Public Overridable Function IsLeadDeletable(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef strMsgOut As String) As Boolean
    strMsgOut = ""
    If Esiste("SELECT ca_codcrac FROM cract WHERE codditt = @p0 AND ca_codlead = @p1", strDitta, lCodlead) Then
      strMsgOut = oApp.Tr(Me, 129623790225302736, "Il Lead è utilizzato in attività CRM: cancellazione non possibile.")
      Return False
    End If
    If Esiste("SELECT op_codoppo FROM opportun WHERE codditt = @p0 AND op_codlead = @p1", strDitta, lCodlead) Then
      strMsgOut = oApp.Tr(Me, 129623790225302737, "Il Lead è utilizzato in opportunità: cancellazione non possibile.")
      Return False
    End If
    Return True
  End Function

  ''' <summary>Deletes the lead with its operators' rows and its extended data; its contacts go to the placeholder lead -1.</summary>
  Public Overridable Function CancellaLead(ByVal strDitta As String, ByVal lCodlead As Integer) As Boolean
    Dim dbConn As System.Data.Common.DbConnection = Nothing
    Try
      dbConn = ApriDB(DBTIPO.DBAZI)
      ApriTrans(dbConn)
      Dim strChiave As String = " WHERE codditt = @p0"
      ExecuteParConn("UPDATE organig SET og_codlead = -1" & strChiave & " AND og_codlead = @p1", dbConn, strDitta, lCodlead)
      ExecuteParConn("DELETE FROM anaext" & strChiave & " AND ax_tipork = 'L' AND ax_codlead = @p1", dbConn, strDitta, lCodlead)
      ExecuteParConn("DELETE FROM acclead" & strChiave & " AND opcr_codlead = @p1", dbConn, strDitta, lCodlead)
      ExecuteParConn("DELETE FROM leads" & strChiave & " AND le_codlead = @p1", dbConn, strDitta, lCodlead)
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Finally
      ChiudiDB(dbConn)
    End Try
  End Function

  ''' <summary>The activities of the lead (CRACT), the latest first, with the description of their type.</summary>
  Public Overridable Function GetCracts(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dsOut As DataSet) As Boolean
    MettiInDataset(dsOut, OpenRecordsetPar("SELECT cract.*, tabtaco.tb_destaco AS xx_codtaco FROM cract" &
      " LEFT JOIN tabtaco ON cract.codditt = tabtaco.codditt AND cract.ca_codtaco = tabtaco.tb_codtaco" &
      " WHERE cract.codditt = @p0 AND cract.ca_codlead = @p1 ORDER BY cract.ca_dataprev DESC, cract.ca_codcrac DESC", DBTIPO.DBAZI, strDitta, lCodlead), "CRACT")
    Return True
  End Function
#End Region

#Region " Operatori "
  ''' <summary>True when strOpnome is an operator of the procedure.</summary>
  Public Overridable Function ControllaOperatore(ByVal strOpnome As String) As Boolean
    Return OpenRecordsetPar("SELECT opnome FROM operat WHERE opnome = @p0", DBTIPO.DBPRC, strOpnome).Rows.Count > 0
  End Function

  ''' <summary>Gives the operator strOpnome sight and change of the lead.</summary>
  Public Overridable Function InserisciAcclead(ByVal strDitta As String, ByVal strOpnome As String, ByVal lCodlead As Integer) As Boolean
    If AccleadGiaEsistente(strDitta, strOpnome, lCodlead) Then Return True
    ExecutePar("INSERT INTO acclead (codditt, opcr_opnome, opcr_codlead, opcr_crmvis, opcr_crmmod) VALUES (@p0, @p1, @p2, 'S', 'S')", DBTIPO.DBAZI, strDitta, strOpnome, lCodlead)
    Return True
  End Function

  Public Overridable Function AccleadGiaEsistente(ByVal strDitta As String, ByVal strOpnome As String, ByVal lCodlead As Integer) As Boolean
    Return Esiste("SELECT opcr_opnome FROM acclead WHERE codditt = @p0 AND opcr_opnome = @p1 AND opcr_codlead = @p2", strDitta, strOpnome, lCodlead)
  End Function

  ''' <summary>The operators of the lead (ACCLEAD).</summary>
  Public Overridable Function GetDataAcclead(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dsOut As DataSet) As Boolean
    MettiInDataset(dsOut, OpenRecordsetPar("SELECT * FROM acclead WHERE codditt = @p0 AND opcr_codlead = @p1 ORDER BY opcr_opnome", DBTIPO.DBAZI, strDitta, lCodlead), "ACCLEAD")
    Return True
  End Function

  Public Overridable Function SalvaAcclead(ByVal strDitta As String, ByVal dttAcclead As DataTable) As Boolean
    Return ScriviTabellaSemplice(strDitta, "ACCLEAD", dttAcclead, "", "", "")
  End Function
#End Region

#Region " Organigramma "
  ''' <summary>The contact lProgr of the organization chart (ORGANIG); no row for a new one.</summary>
  Public Overridable Function GetDataOrga(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dsOrga As DataSet) As Boolean
    MettiInDataset(dsOrga, OpenRecordsetPar(SelectOrganig & " WHERE organig.codditt = @p0 AND organig.og_progr = @p1", DBTIPO.DBAZI, strDitta, lProgr), "ORGANIG")
    Return True
  End Function

  Public Overridable Function OrganigGiaEsistente(ByVal strDitta As String, ByVal lProgr As Integer) As Boolean
    Return Esiste("SELECT og_progr FROM organig WHERE codditt = @p0 AND og_progr = @p1", strDitta, lProgr)
  End Function

  ''' <summary>The names of the lead, of the account and of its destination (blank when not found).</summary>
  Public Overridable Function DecodificheOrganig(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer,
                                                 ByRef strDeslead As String, ByRef strDesconto As String, ByRef strDesdest As String) As Boolean
    Dim dtt As DataTable
    If lCodlead <> 0 Then
      dtt = OpenRecordsetPar("SELECT le_descr1 FROM leads WHERE codditt = @p0 AND le_codlead = @p1", DBTIPO.DBAZI, strDitta, lCodlead)
      If dtt.Rows.Count > 0 Then strDeslead = NTSCStr(dtt.Rows(0)!le_descr1)
    End If
    If lConto <> 0 Then
      dtt = OpenRecordsetPar("SELECT an_descr1 FROM anagra WHERE codditt = @p0 AND an_conto = @p1", DBTIPO.DBAZI, strDitta, lConto)
      If dtt.Rows.Count > 0 Then strDesconto = NTSCStr(dtt.Rows(0)!an_descr1)
      If lCoddest <> 0 Then
        dtt = OpenRecordsetPar("SELECT dd_nomdest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", DBTIPO.DBAZI, strDitta, lConto, lCoddest)
        If dtt.Rows.Count > 0 Then strDesdest = NTSCStr(dtt.Rows(0)!dd_nomdest)
      End If
    End If
    Return True
  End Function
#End Region
End Class
