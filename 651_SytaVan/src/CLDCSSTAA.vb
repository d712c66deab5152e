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
  ''' With bCrm the leads of the operator's view (ttsubqcrm of the instid given as @p0) are joined.
  ''' </summary>
  Public Overridable Function FromGraa(ByVal nTipo As Integer, ByVal bCrm As Boolean) As String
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
      strFrom &= " INNER JOIN ttsubqcrm ON leads.codditt = ttsubqcrm.codditt AND leads.le_codlead = ttsubqcrm.sc_codlead AND ttsubqcrm.instid = @p0"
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
      Dim strJoin As String = JoinDescrGraa(nTipo, strCampi)
      ' An extended-fields filter of the serial numbers (anaext.ax_...) reaches anaext through the serial.
      If strWhere.Contains("anaext.") Then strJoin &= " LEFT JOIN anaext ON nnmatrics.codditt = anaext.codditt AND nnmatrics.rl_codart = anaext.ax_codart AND nnmatrics.rl_matric = anaext.ax_matric"
      strSQL = "SELECT " & strCampi & " FROM " & FromGraa(nTipo, bCrm) & strJoin & " WHERE" & strWhere
      If nTipo = 12 AndAlso strWhereNnricambi.Trim <> "" Then strSQL &= " AND " & strWhereNnricambi
      strSQL &= " ORDER BY " & strOrder
      ds = New DataSet
      ds.Tables.Add(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lIITtsubqcrm))
      ds.Tables(0).TableName = "TABELLA"
      ' The hours the grids show in hours and minutes (xx_ora...), from hours and hundredths.
      For Each strOra As String() In New String()() {New String() {"xx_ora", If(nTipo = 1, "ap_oraprev", "op_orachia")}, New String() {"xx_orascad", "op_orascad"},
                                                      New String() {"xx_orachiu", "op_orachiu"}, New String() {"xx_oraa", If(nTipo = 3 OrElse nTipo = 5, "ac_oraesec", "ap_oraprev")}}
        If nTipo > 5 OrElse (nTipo <= 1 AndAlso strOra(0) = "xx_oraa") OrElse (nTipo = 1 AndAlso strOra(0) <> "xx_ora") Then Continue For
        If Not ds.Tables("TABELLA").Columns.Contains(strOra(0)) Then ds.Tables("TABELLA").Columns.Add(strOra(0), GetType(String))
        For Each dtr As DataRow In ds.Tables("TABELLA").Rows
          If NTSCDec(dtr(strOra(1))) <> 0 Then dtr(strOra(0)) = NTSCStr(ConvOra100Ora60(CDbl(NTSCDec(dtr(strOra(1))))))
        Next
      Next
      ' The contracts' canoni as the grid shows them (xx_canoneint, xx_canoneper), as amounts.
      Dim dtt As DataTable = ds.Tables("TABELLA")
      If nTipo = 11 Then
        dtt.Columns.Add("xx_canoneint", GetType(String))
        dtt.Columns.Add("xx_canoneper", GetType(String))
        For Each dtr As DataRow In dtt.Rows
          dtr!xx_canoneint = NTSCDec(dtr!xx_canonean).ToString(oApp.FormatImporti)
          dtr!xx_canoneper = NTSCDec(dtr!xx_canoneac).ToString(oApp.FormatImporti)
        Next
      End If
      ' The descriptions of the operators of the calls (organig).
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

  ''' <summary>
  ''' The joins of the descriptions that the result grid of statistic nTipo shows beside the codes (article, destination,
  ''' call type, job, cost centre, activity type, contract type and SLA ...), their columns added to strCampi.
  ''' </summary>
  Public Overridable Function JoinDescrGraa(ByVal nTipo As Integer, ByRef strCampi As String) As String
    Dim strAtt As String = If(nTipo = 3 OrElse nTipo = 5 OrElse nTipo = 9 OrElse nTipo = 12, "attconsc.ac_", "attprevc.ap_")
    Dim strJoin As String = ""
    Select Case nTipo
      Case 1
        strCampi &= ", tabtaco.tb_destaco"
        strJoin = " LEFT JOIN tabtaco ON attprevc.codditt = tabtaco.codditt AND attprevc.ap_codtaco = tabtaco.tb_codtaco"
      Case 0, 2 To 5
        ' The descriptions of the call's codes; of its activity's type and subject too from 2 on.
        strCampi &= ", artico.ar_descr, commess.co_descr1, tabcena.tb_descena, tabcfam.tb_descfam, tabmsos.tb_desmsos, tabperv.tb_desperv, tabprob.tb_desprob," &
                    " tabtchi.tb_destchi, anagra_fat.an_descr1 AS xx_descontofat, anagra_fatf.an_descr1 AS xx_descontofatf"
        If nTipo > 0 Then strCampi &= ", tabtaco.tb_destaco AS xx_codtaco, " & strAtt & "oggetto AS xx_oggetto"
        strJoin = " LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart" &
                  " LEFT JOIN tabcfam ON nnchiam.codditt = tabcfam.codditt AND nnchiam.op_codcfam = tabcfam.tb_codcfam" &
                  " LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos" &
                  " LEFT JOIN tabperv ON nnchiam.codditt = tabperv.codditt AND nnchiam.op_codperv = tabperv.tb_codperv" &
                  " LEFT JOIN tabprob ON nnchiam.codditt = tabprob.codditt AND nnchiam.op_codprob = tabprob.tb_codprob" &
                  " LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi" &
                  " LEFT JOIN anagra AS anagra_fat ON nnchiam.codditt = anagra_fat.codditt AND nnchiam.op_contofat = anagra_fat.an_conto" &
                  " LEFT JOIN anagra AS anagra_fatf ON nnchiam.codditt = anagra_fatf.codditt AND nnchiam.op_contofatf = anagra_fatf.an_conto"
        If nTipo > 0 Then strJoin &= " LEFT JOIN tabtaco ON nnchiam.codditt = tabtaco.codditt AND " & strAtt & "codtaco = tabtaco.tb_codtaco"
      Case 6 To 9
        strCampi &= ", artico.ar_descr, destdiv.dd_nomdest"
        strJoin = " LEFT JOIN artico ON nnmatrics.codditt = artico.codditt AND nnmatrics.rl_codart = artico.ar_codart" &
                  " LEFT JOIN destdiv ON nnmatrics.codditt = destdiv.codditt AND nnmatrics.rl_conto = destdiv.dd_conto AND nnmatrics.rl_coddest = destdiv.dd_coddest"
        If nTipo = 9 Then
          strCampi &= ", commess.co_descr1, tabcena.tb_descena, tabtchi.tb_destchi"
          strJoin &= " LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi"
        Else
          strCampi &= ", organig.og_descont + ' ' + organig.og_descont2 AS xx_incarass"
          strJoin &= " LEFT JOIN organig ON nnmatrics.codditt = organig.codditt AND nnmatrics.rl_incarass = organig.og_progr"
        End If
      Case 10
        strCampi &= ", tabnntc.tb_desnntc, tabnntc.tb_codtsla, tabtsla.tb_destsla, tabtsla.tb_ggore, tabtsla.tb_ngioorebas, tabtsla.tb_ngiooremed," &
                    " tabtsla.tb_ngioorealt, tabtsla.tb_contfest, tabtsla.tb_dal1, tabtsla.tb_al1, tabtsla.tb_dal2, tabtsla.tb_al2"
        strJoin = " LEFT JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc" &
                  " LEFT JOIN tabtsla ON tabnntc.codditt = tabtsla.codditt AND tabnntc.tb_codtsla = tabtsla.tb_codtsla"
      Case 11
        ' The renewal's canone for its whole period and the current one, as the contracts' billing (CLECSFACA.DeterminaPrezzoPrimaRiga)
        ' takes it: the renewal's own when it is set there (nnr_tpdetcan S), else the sum of the renewal's rows.
        strCampi &= ", nnrinnovi.nnr_annocorr, nnrinnovi.nnr_percorr, nnrinnovi.nnr_datadec, nnrinnovi.nnr_datascad, artico.ar_descr," &
                    " CASE WHEN nnrinnovi.nnr_tpdetcan = 'S' THEN nnrinnovi.nnr_canonean ELSE canoni.xx_canonean END AS xx_canonean," &
                    " CASE WHEN nnrinnovi.nnr_tpdetcan = 'S' THEN nnrinnovi.nnr_canoneac ELSE canoni.xx_canoneac END AS xx_canoneac"
        strJoin = " LEFT JOIN nnrinnovi ON nnmovctra.codditt = nnrinnovi.codditt AND nnmovctra.nnr_numcontr = nnrinnovi.nnr_numcontr AND nnmovctra.nnr_rinnid = nnrinnovi.nnr_rinnid" &
                  " LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart" &
                  " LEFT JOIN (SELECT codditt, nnr_numcontr, nnr_rinnid, SUM(nnr_canone) AS xx_canoneac, SUM(nnr_canonean) AS xx_canonean FROM nnmovctra" &
                  " GROUP BY codditt, nnr_numcontr, nnr_rinnid) canoni ON nnmovctra.codditt = canoni.codditt AND nnmovctra.nnr_numcontr = canoni.nnr_numcontr" &
                  " AND nnmovctra.nnr_rinnid = canoni.nnr_rinnid"
      Case 12
        ' The model is the call's article.
        strCampi &= ", artico.ar_descr, tabtaco.tb_destaco AS xx_codtaco, artico_mod.ar_descr AS Desmodello"
        strJoin = " LEFT JOIN artico ON nnricambi.codditt = artico.codditt AND nnricambi.ri_codart = artico.ar_codart" &
                  " LEFT JOIN tabtaco ON attconsc.codditt = tabtaco.codditt AND attconsc.ac_codtaco = tabtaco.tb_codtaco" &
                  " LEFT JOIN artico AS artico_mod ON nnchiam.codditt = artico_mod.codditt AND nnchiam.op_codart = artico_mod.ar_codart"
    End Select
    If nTipo <= 5 OrElse nTipo = 9 Then
      If nTipo = 1 Then strCampi &= ", commess.co_descr1, tabcena.tb_descena"
      strJoin &= " LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme" &
                 " LEFT JOIN tabcena ON nnchiam.codditt = tabcena.codditt AND nnchiam.op_codcena = tabcena.tb_codcena"
    End If
    Return strJoin
  End Function

  ''' <summary>The name of operator lProgr of the organisation chart, blank when 0 or not found.</summary>
  Public Overridable Function DescrOrganig(ByVal strDitta As String, ByVal lProgr As Integer) As String
    If lProgr = 0 Then Return ""
    Dim dtt As DataTable = OpenRecordsetPar("SELECT og_descont FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
    If dtt.Rows.Count = 0 Then Return ""
    Return NTSCStr(dtt.Rows(0)!og_descont)
  End Function

  ''' <summary>
  ''' The detail of one row of statistic nTipo in table TABELLA of ds: the lines of the planned activities of
  ''' call lCodchia (2), of its done activity lCodattc (3, 9), its spare parts (4; of the done activity 5, 12; strWhereNnricambi).
  ''' </summary>
  Public Overridable Function GetDataDett(ByVal strDitta As String, ByVal nTipo As Integer, ByVal lCodchia As Integer, ByVal lCodattc As Integer,
                                          ByVal strWhereNnricambi As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      Select Case nTipo
        Case 2
          strSQL = "SELECT attprevcd.*, anagca.ac_descr1, tablavo.tb_deslavo, artico.ar_unmis, artico.ar_descr" &
                   " FROM attprevc INNER JOIN attprevcd ON attprevc.codditt = attprevcd.codditt AND attprevc.ap_codattp = attprevcd.apd_codattp" &
                   " LEFT JOIN anagca ON attprevcd.codditt = anagca.codditt AND attprevcd.apd_contoca = anagca.ac_conto" &
                   " LEFT JOIN tablavo ON attprevcd.codditt = tablavo.codditt AND attprevcd.apd_codlavo = tablavo.tb_codlavo" &
                   " LEFT JOIN artico ON attprevcd.codditt = artico.codditt AND attprevcd.apd_codart = artico.ar_codart" &
                   " WHERE attprevc.codditt = @p0 AND attprevc.ap_codchia = @p1 ORDER BY apd_codattp, apd_riga"
        Case 3, 9
          strSQL = "SELECT attconscd.*, anagca.ac_descr1, tablavo.tb_deslavo, artico.ar_unmis, artico.ar_descr" &
                   " FROM attconscd LEFT JOIN anagca ON attconscd.codditt = anagca.codditt AND attconscd.acd_contoca = anagca.ac_conto" &
                   " LEFT JOIN tablavo ON attconscd.codditt = tablavo.codditt AND attconscd.acd_codlavo = tablavo.tb_codlavo" &
                   " LEFT JOIN artico ON attconscd.codditt = artico.codditt AND attconscd.acd_codart = artico.ar_codart" &
                   " WHERE attconscd.codditt = @p0 AND attconscd.acd_codattc = @p2 ORDER BY acd_riga"
        Case 4, 5, 12
          ' The spare parts of the call (4), of its done activity (5, 12), with the descriptions of their codes.
          strSQL = "SELECT nnricambi.*, tabciva.tb_desciva, tabcove.tb_descove, tabcaum.tb_descaum, tabmaga.tb_desmaga, tabcena.tb_descena, anagca.ac_descr1," &
                   " tabcfam.tb_descfam, commess.co_descr1, CASE WHEN ri_monumord <> 0 THEN ri_motipork ELSE '' END AS xx_tipoimp," &
                   " CASE WHEN ri_mmnumdoc <> 0 THEN ri_mmtipork ELSE '' END AS xx_tiposcar, ri_quantfa * ri_prezzofa AS xx_valore FROM nnricambi" &
                   " LEFT JOIN tabciva ON nnricambi.ri_codiva = tabciva.tb_codciva" &
                   " LEFT JOIN tabcove ON nnricambi.codditt = tabcove.codditt AND nnricambi.ri_controp = tabcove.tb_codcove" &
                   " LEFT JOIN tabcaum ON nnricambi.ri_causale = tabcaum.tb_codcaum" &
                   " LEFT JOIN tabmaga ON nnricambi.codditt = tabmaga.codditt AND nnricambi.ri_codmaga = tabmaga.tb_codmaga" &
                   " LEFT JOIN tabcena ON nnricambi.codditt = tabcena.codditt AND nnricambi.ri_codcena = tabcena.tb_codcena" &
                   " LEFT JOIN anagca ON nnricambi.codditt = anagca.codditt AND nnricambi.ri_contoca = anagca.ac_conto" &
                   " LEFT JOIN tabcfam ON nnricambi.codditt = tabcfam.codditt AND nnricambi.ri_codcfam = tabcfam.tb_codcfam" &
                   " LEFT JOIN commess ON nnricambi.codditt = commess.codditt AND nnricambi.ri_commeca = commess.co_comme" &
                   " WHERE nnricambi.codditt = @p0 AND nnricambi.ri_codchia = @p1"
          If nTipo <> 4 Then strSQL &= " AND nnricambi.ri_codattc = @p2"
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

  ''' <summary>
  ''' The lead lCodlead in table LEADS of ds (no row when it does not exist), with the descriptions FRMCSDALE shows:
  ''' state, zone, category, agents, incoming operator, channel, partner, sales point, list and discount class.
  ''' </summary>
  Public Overridable Function GetLeads(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef ds As DataSet) As Boolean
    ds = New DataSet
    Dim dtt As DataTable = OpenRecordsetPar("SELECT leads.*, tabstat.tb_desstat, tabzone.tb_deszone, tabcate.tb_descate, tabcage.tb_descage AS Descage1," &
      " tabcage_1.tb_descage AS Descage2, organig.og_descont AS Desopinc, tabcana.tb_descana, anagra.an_descr1, tabperv.tb_desperv," &
      " tablist.tb_deslist, tabcscl.tb_descscl FROM leads" &
      " LEFT JOIN tabstat ON leads.le_stato = tabstat.tb_codstat" &
      " LEFT JOIN tabzone ON leads.codditt = tabzone.codditt AND leads.le_zona = tabzone.tb_codzone" &
      " LEFT JOIN tabcate ON leads.codditt = tabcate.codditt AND leads.le_categ = tabcate.tb_codcate" &
      " LEFT JOIN tabcage ON leads.codditt = tabcage.codditt AND leads.le_agente = tabcage.tb_codcage" &
      " LEFT JOIN tabcage AS tabcage_1 ON leads.codditt = tabcage_1.codditt AND leads.le_agente2 = tabcage_1.tb_codcage" &
      " LEFT JOIN organig ON leads.codditt = organig.codditt AND leads.le_opinc = organig.og_progr" &
      " LEFT JOIN tabcana ON leads.codditt = tabcana.codditt AND leads.le_codcana = tabcana.tb_codcana" &
      " LEFT JOIN anagra ON leads.codditt = anagra.codditt AND leads.le_codpartn = anagra.an_conto" &
      " LEFT JOIN tabperv ON leads.codditt = tabperv.codditt AND leads.le_codperv = tabperv.tb_codperv" &
      " LEFT JOIN tablist ON leads.codditt = tablist.codditt AND leads.le_listino = tablist.tb_codlist" &
      " LEFT JOIN tabcscl ON leads.codditt = tabcscl.codditt AND leads.le_clascon = tabcscl.tb_codcscl" &
      " WHERE leads.codditt = @p0 AND leads.le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodlead)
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

  ''' <summary>The condition on the prepaid packages (nnprepag) for the zoom (ZOOMTESTATEPREPAGATI): all of them, or the customer's and destination's.</summary>
  Public Overridable Function GetQueryPrepag(ByVal strDitta As String, ByVal bTutti As Boolean, ByVal lConto As Integer, ByVal lCoddest As Integer) As String
    Dim strSQL As String = "nnprepag.codditt = " & CStrSQL(strDitta)
    If Not bTutti Then
      strSQL &= " AND nnp_conto = " & lConto & " AND nnp_coddest = " & lCoddest
    End If
    Return strSQL
  End Function

End Class
