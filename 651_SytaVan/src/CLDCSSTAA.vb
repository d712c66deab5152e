Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data of the service statistics (FRMCSSTAA and its result grids): calls (nnchiam), their
''' planned and done activities (attprevc, attconsc), spare parts (nnricambi), serial numbers
''' (nnmatrics), contracts (nncontras with their renewals nnrinnovi and rows nnmovctra), the leads
''' of the calls and the saved filters of the window (tabifil, movifil). The WHERE pieces come
''' built from the window's filters (they start with the company of the statistic's main table).
''' </summary>
Public Class CLDCSSTAA
  Inherits CLD__BASE

  ''' <summary>The leads a CRM operator may see, under instid lIITtsubqcrm (the rows of that instid are replaced).</summary>
  Public Overridable Function RiempiTTSUBQCRM(ByVal strDitta As String, ByVal lIITtsubqcrm As Integer) As Boolean
    Dim strSQL As String = ""
    Try
      ExecutePar("DELETE FROM ttsubqcrm WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lIITtsubqcrm)
      strSQL = "INSERT INTO ttsubqcrm (codditt, instid, sc_conto, sc_coddest, sc_codlead)" &
               " SELECT DISTINCT codditt, @p1, le_conto, le_coddest, le_codlead FROM leads" &
               " WHERE codditt = @p0 AND le_codlead IN " & SubQueryFiltroLeadVis(strDitta)
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lIITtsubqcrm)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The FROM part of statistic nTipo: its main table with the ones its filters and grid name.
  ''' With bCrm the leads of the operator's view (ttsubqcrm of instid lIITtsubqcrm) are joined.
  ''' </summary>
  Public Overridable Function FromGraa(ByVal nTipo As Integer, ByVal bCrm As Boolean, ByVal lIITtsubqcrm As Integer) As String
    Const LEADCHIAM As String = " LEFT JOIN leads ON nnchiam.codditt = leads.codditt AND nnchiam.op_codlead = leads.le_codlead"
    Dim strFrom As String = ""
    Select Case nTipo
      Case 0
        strFrom = "nnchiam" & LEADCHIAM
      Case 1, 2, 4
        strFrom = "nnchiam INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia" & LEADCHIAM
      Case 3, 5
        strFrom = "nnchiam INNER JOIN attconsc ON nnchiam.codditt = attconsc.codditt AND nnchiam.op_codchia = attconsc.ac_codchia" & LEADCHIAM
      Case 6, 7
        strFrom = "nnmatrics LEFT JOIN anagra ON nnmatrics.codditt = anagra.codditt AND nnmatrics.rl_conto = anagra.an_conto"
      Case 8
        strFrom = "nnmatrics INNER JOIN nnchiam ON nnmatrics.codditt = nnchiam.codditt AND nnmatrics.rl_codart = nnchiam.op_codart AND nnmatrics.rl_matric = nnchiam.op_matric1" &
                  " LEFT JOIN anagra ON nnmatrics.codditt = anagra.codditt AND nnmatrics.rl_conto = anagra.an_conto" & LEADCHIAM
      Case 9
        strFrom = "nnmatrics INNER JOIN nnchiam ON nnmatrics.codditt = nnchiam.codditt AND nnmatrics.rl_codart = nnchiam.op_codart AND nnmatrics.rl_matric = nnchiam.op_matric1" &
                  " INNER JOIN attconsc ON nnchiam.codditt = attconsc.codditt AND nnchiam.op_codchia = attconsc.ac_codchia" &
                  " LEFT JOIN anagra ON nnmatrics.codditt = anagra.codditt AND nnmatrics.rl_conto = anagra.an_conto" & LEADCHIAM
      Case 10
        strFrom = "nncontras LEFT JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr" &
                  " LEFT JOIN anagra ON nncontras.codditt = anagra.codditt AND nncontras.nnc_conto = anagra.an_conto"
      Case 11
        strFrom = "nncontras INNER JOIN nnmovctra ON nncontras.codditt = nnmovctra.codditt AND nncontras.nnc_numcontr = nnmovctra.nnr_numcontr" &
                  " LEFT JOIN nnmatrics ON nnmovctra.codditt = nnmatrics.codditt AND nnmovctra.nnr_codart = nnmatrics.rl_codart AND nnmovctra.nnr_matric = nnmatrics.rl_matric" &
                  " LEFT JOIN anagra ON nncontras.codditt = anagra.codditt AND nncontras.nnc_conto = anagra.an_conto"
      Case 12
        strFrom = "nnricambi INNER JOIN attconsc ON nnricambi.codditt = attconsc.codditt AND nnricambi.ri_codattc = attconsc.ac_codattc" &
                  " INNER JOIN nnchiam ON nnricambi.codditt = nnchiam.codditt AND nnricambi.ri_codchia = nnchiam.op_codchia" &
                  " LEFT JOIN testmag ON nnricambi.codditt = testmag.codditt AND nnricambi.ri_mmtipork = testmag.tm_tipork AND nnricambi.ri_mmanno = testmag.tm_anno" &
                  " AND nnricambi.ri_mmserie = testmag.tm_serie AND nnricambi.ri_mmnumdoc = testmag.tm_numdoc" & LEADCHIAM
    End Select
    ' The statistics of serial numbers and contracts reach the leads through the account.
    If bCrm AndAlso nTipo >= 6 AndAlso nTipo <= 11 AndAlso nTipo <> 8 AndAlso nTipo <> 9 Then
      If nTipo <= 7 Then
        strFrom &= " LEFT JOIN leads ON nnmatrics.codditt = leads.codditt AND nnmatrics.rl_conto = leads.le_conto AND nnmatrics.rl_coddest = leads.le_coddest"
      Else
        strFrom &= " LEFT JOIN leads ON nncontras.codditt = leads.codditt AND nncontras.nnc_conto = leads.le_conto AND nncontras.nnc_coddest = leads.le_coddest"
      End If
    End If
    If bCrm Then
      strFrom &= " INNER JOIN ttsubqcrm ON leads.codditt = ttsubqcrm.codditt AND leads.le_codlead = ttsubqcrm.sc_codlead AND ttsubqcrm.instid = " & lIITtsubqcrm
    End If
    Return strFrom
  End Function

  ''' <summary>
  ''' The rows of statistic nTipo that the window's filters (strWhere, and strWhereNnricambi for
  ''' the spare parts of 12) pick, in table TABELLA of ds, with the descriptions the grids show.
  ''' </summary>
  Public Overridable Function GetDataGraa(ByVal strDitta As String, ByVal nTipo As Integer, ByVal bCrm As Boolean, ByVal lIITtsubqcrm As Integer,
                                          ByVal strWhere As String, ByVal strWhereNnricambi As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Dim strCampi As String = ""
    Dim strOrder As String = ""
    Try
      Select Case nTipo
        Case 0
          strCampi = "nnchiam.*, leads.le_descr1"
          strOrder = "op_codchia"
        Case 1, 2, 4
          strCampi = "nnchiam.*, attprevc.*, leads.le_descr1"
          strOrder = "op_codchia, ap_dataprev"
        Case 3, 5
          strCampi = "nnchiam.*, attconsc.*, leads.le_descr1"
          strOrder = "op_codchia, ac_dataesec"
        Case 6
          strCampi = "nnmatrics.*, anagra.an_descr1"
          strOrder = "rl_codart, rl_matric"
        Case 7
          strCampi = "nnmatrics.*, anagra.an_descr1"
          strOrder = "rl_conto, rl_coddest, rl_codart, rl_matric"
        Case 8
          strCampi = "nnmatrics.*, nnchiam.*, anagra.an_descr1, leads.le_descr1"
          strOrder = "nnmatrics.rl_codart, nnmatrics.rl_matric, op_codchia"
        Case 9
          strCampi = "nnmatrics.*, nnchiam.*, attconsc.*, anagra.an_descr1, leads.le_descr1"
          strOrder = "nnmatrics.rl_codart, nnmatrics.rl_matric, ac_dataesec"
        Case 10
          strCampi = "nncontras.*, nnrinnovi.*, anagra.an_descr1"
          strOrder = "nnc_numcontr, nnr_datadec"
        Case 11
          strCampi = "nncontras.*, nnmovctra.*, nnmatrics.rl_conto, nnmatrics.rl_coddest, anagra.an_descr1"
          strOrder = "nnc_numcontr, nnr_riga"
        Case 12
          strCampi = "nnricambi.*, attconsc.*, nnchiam.*, testmag.tm_datdoc, leads.le_descr1"
          strOrder = "op_codchia, ri_codattc"
        Case Else
          ds = New DataSet
          ds.Tables.Add("TABELLA")
          Return True
      End Select
      strSQL = "SELECT " & strCampi & " FROM " & FromGraa(nTipo, bCrm, lIITtsubqcrm) & " WHERE" & strWhere
      If nTipo = 12 AndAlso strWhereNnricambi.Trim <> "" Then strSQL &= " AND " & strWhereNnricambi
      strSQL &= " ORDER BY " & strOrder
      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA", Nothing, Nothing)
      ' The descriptions of the operators of the calls (organig).
      Dim dtt As DataTable = ds.Tables("TABELLA")
      If dtt.Columns.Contains("op_opinc") Then
        For Each strCol As String In New String() {"op_opinc", "op_opresp", "op_opricc", "op_respcl", "ap_opinc", "ac_opinc"}
          If Not dtt.Columns.Contains(strCol) Then Continue For
          Dim strXx As String = If(strCol.StartsWith("op_"), "xx_" & strCol.Substring(3), "xx_opinca")
          If Not dtt.Columns.Contains(strXx) Then dtt.Columns.Add(strXx, GetType(String))
          For Each dtr As DataRow In dtt.Rows
            dtr(strXx) = DescrOrganig(strDitta, NTSCInt(dtr(strCol)))
          Next
        Next
      End If
      dtt.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The name of operator lProgr of the organisation chart, blank when 0 or not found.</summary>
  Public Overridable Function DescrOrganig(ByVal strDitta As String, ByVal lProgr As Integer) As String
    If lProgr = 0 Then Return ""
    Dim dtt As DataTable = OpenRecordsetPar("SELECT og_descont FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
    If dtt.Rows.Count = 0 Then Return ""
    Return NTSCStr(dtt.Rows(0)!og_descont)
  End Function

  ''' <summary>
  ''' The detail of one row of statistic nTipo in table TABELLA of ds: the planned activities of
  ''' call lCodchia (2), its done activities (3, 9), its spare parts (4, 12; strWhereNnricambi).
  ''' </summary>
  Public Overridable Function GetDataDett(ByVal strDitta As String, ByVal nTipo As Integer, ByVal lCodchia As Integer, ByVal lCodattc As Integer,
                                          ByVal strWhereNnricambi As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      Select Case nTipo
        Case 2
          strSQL = "SELECT attprevc.* FROM attprevc WHERE codditt = @p0 AND ap_codchia = @p1 ORDER BY ap_dataprev, ap_oraprev"
        Case 3, 9
          strSQL = "SELECT attconsc.* FROM attconsc WHERE codditt = @p0 AND ac_codchia = @p1 ORDER BY ac_dataesec, ac_oraesec"
        Case 4, 12
          strSQL = "SELECT nnricambi.*, attconsc.ac_descr1 FROM nnricambi LEFT JOIN attconsc ON nnricambi.codditt = attconsc.codditt AND nnricambi.ri_codattc = attconsc.ac_codattc" &
                   " WHERE nnricambi.codditt = @p0 AND nnricambi.ri_codchia = @p1"
          If nTipo = 12 Then strSQL &= " AND nnricambi.ri_codattc = @p2"
          If strWhereNnricambi.Trim <> "" Then strSQL &= " AND " & strWhereNnricambi
          strSQL &= " ORDER BY ri_codattc"
        Case Else
          ds = New DataSet
          ds.Tables.Add("TABELLA")
          Return True
      End Select
      ds = New DataSet
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCodchia, lCodattc)
      dtt.TableName = "TABELLA"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The lead lCodlead in table LEADS of ds (no row when it does not exist).</summary>
  Public Overridable Function GetLeads(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodlead)
    dtt.TableName = "LEADS"
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The definition of the extra fields of the leads (tabaext, type L) in table TABAEXT of ds.</summary>
  Public Overridable Function GetTabaext(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM tabaext WHERE codditt = @p0 AND tb_tipork = 'L'", CLE__APP.DBTIPO.DBAZI, strDitta)
    dtt.TableName = "TABAEXT"
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The extra fields of lead lCodlead (anaext) in table ANAEXT of ds.</summary>
  Public Overridable Function GetAnaext2(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM anaext WHERE codditt = @p0 AND ax_codlead = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodlead)
    dtt.TableName = "ANAEXT"
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The planned activity lCodattp in table ATTPREVC of ds.</summary>
  Public Overridable Function GetAttprevc(ByVal strDitta As String, ByVal lCodattp As Integer, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM attprevc WHERE codditt = @p0 AND ap_codattp = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodattp)
    dtt.TableName = "ATTPREVC"
    ds.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The customer account of lead lCodlead, 0 when none.</summary>
  Public Overridable Function CercaContoDaLead(ByVal strDitta As String, ByVal lCodlead As Integer) As Integer
    Dim dtt As DataTable = OpenRecordsetPar("SELECT le_conto FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodlead)
    If dtt.Rows.Count = 0 Then Return 0
    Return NTSCInt(dtt.Rows(0)!le_conto)
  End Function

  ''' <summary>The saved filters of program strChild that the operator and the company may use (cod, val).</summary>
  Public Overridable Function CaricaFiltri(ByVal strDitta As String, ByVal strChild As String, ByRef dttOut As DataTable) As Boolean
    Dim strUtente As String = "%;" & oApp.User.Nome & ";%"
    Dim strDittaLike As String = "%;" & strDitta & ";%"
    dttOut = OpenRecordsetPar("SELECT tb_codifil AS cod, tb_desifil AS val FROM tabifil WHERE tb_child = @p0" &
                              " AND (tb_filtriut = ' ' OR (tb_filtriut = 'S' AND ';' + REPLACE(tb_users, ' ', '') + ';' LIKE @p1)" &
                              " OR (tb_filtriut = 'N' AND ';' + REPLACE(tb_users, ' ', '') + ';' NOT LIKE @p1))" &
                              " AND (tb_filtriditta = ' ' OR (tb_filtriditta = 'S' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' LIKE @p2)" &
                              " OR (tb_filtriditta = 'N' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' NOT LIKE @p2))" &
                              " ORDER BY tb_codifil", CLE__APP.DBTIPO.DBAZI, strChild, strUtente, strDittaLike)
    Return True
  End Function

  ''' <summary>The conditions of saved filter lCod of program strChild and window strForm, in their order.</summary>
  Public Overridable Function LeggiFiltro(ByVal lCod As Integer, ByVal strChild As String, ByVal strForm As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM movifil WHERE mo_codifil = @p0 AND mo_child = @p1 AND mo_form = @p2 ORDER BY mo_ordin",
                              CLE__APP.DBTIPO.DBAZI, lCod, strChild, strForm)
    Return True
  End Function

  ''' <summary>The query of the prepaid packages (nnprepag) for the zoom: all of them, or the customer's and destination's.</summary>
  Public Overridable Function GetQueryPrepag(ByVal strDitta As String, ByVal bTutti As Boolean, ByVal lConto As Integer, ByVal lCoddest As Integer) As String
    Dim strSQL As String = "SELECT * FROM nnprepag WHERE codditt = " & CStrSQL(strDitta)
    If Not bTutti Then
      strSQL &= " AND nnp_conto = " & lConto & " AND nnp_coddest = " & lCoddest
    End If
    Return strSQL & " ORDER BY nnp_numprep"
  End Function

End Class
