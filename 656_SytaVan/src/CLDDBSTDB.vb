Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the standard cost of bills of materials (CLEDBSTDB): the articles to explode,
''' the work table TTSTDB (one run's rows under its instid: tt_codart the root article, tt_progr
''' the row in explosion order, tt_liv the level, tt_codfigli the material (blank on a phase row),
''' quantities, unit and total costs; rows of tt_tipocosto IND/FIS carry the root's indirect and
''' fixed costs), the size tables and variants the explosion looks up.
''' </summary>
Public Class CLDDBSTDB
  Inherits CLDDBTRDB

  Private Function Tab(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
  End Function

  Private Shared Sub InDs(ByRef ds As DataSet, ByVal strNome As String, ByVal dtt As DataTable)
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strNome) Then ds.Tables.Remove(strNome)
    dtt.TableName = strNome
    ds.Tables.Add(dtt)
  End Sub

  ''' <summary>
  ''' The articles with a bill of materials from strDaCodart to strAcodart (a blank bound: open),
  ''' and those the selection filter strWhereFiar (a condition on artico) picks, into table
  ''' strTabella of ds. bEsclFittizzi leaves out the phantom bills (distbas.db_fantasma S),
  ''' bEsclBuy the bought articles (ar_makebuy B). False when none.
  ''' </summary>
  Public Overridable Function LeggiArticoliDaElaborare(ByVal strDitta As String, ByVal strTabella As String, ByRef ds As DataSet,
                                                       ByVal strDaCodart As String, ByVal strAcodart As String, ByVal nFase As Integer,
                                                       ByVal bEsclFittizzi As Boolean, ByVal bEsclBuy As Boolean, ByVal strWhereFiar As String) As Boolean
    Dim strCoddb As String = "COALESCE(NULLIF(RTRIM(artico.ar_coddb), ''), artico.ar_codart)"
    Dim strSQL As String = "SELECT artico.* FROM artico WHERE artico.codditt = @p0" &
      " AND (EXISTS (SELECT 1 FROM movdis WHERE movdis.codditt = artico.codditt AND movdis.md_coddb = " & strCoddb & ")" &
      "   OR EXISTS (SELECT 1 FROM cicli WHERE cicli.codditt = artico.codditt AND cicli.dd_coddb = " & strCoddb & "))"
    If NTSCStr(strDaCodart).Trim <> "" Then strSQL &= " AND artico.ar_codart >= @p1"
    If NTSCStr(strAcodart).Trim <> "" Then strSQL &= " AND artico.ar_codart <= @p2"
    If bEsclFittizzi Then
      strSQL &= " AND NOT EXISTS (SELECT 1 FROM distbas WHERE distbas.codditt = artico.codditt AND distbas.db_coddb = " & strCoddb & " AND distbas.db_fantasma = 'S')"
    End If
    If bEsclBuy Then strSQL &= " AND COALESCE(artico.ar_makebuy, ' ') <> 'B'"
    TraduciWhere(strWhereFiar, strSQL)
    strSQL &= " ORDER BY artico.ar_codart"
    Dim dtt As DataTable = Tab(strSQL, strDitta, NTSCStr(strDaCodart).Trim, NTSCStr(strAcodart).Trim)
    InDs(ds, strTabella, dtt)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>ValCodiceDb; ARTFASI looks up phase strCodice of article strPar1. The row comes back in a table named strTabella.</summary>
  Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String,
                                        Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing,
                                        Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "",
                                        Optional ByVal dbConn As System.Data.Common.DbConnection = Nothing) As Boolean
    If strTabella.ToUpper = "ARTFASI" Then
      dttOut = Tab("SELECT * FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", strDitta, strPar1, NTSCInt(strCodice))
      dttOut.TableName = strTabella
      strDescr = If(dttOut.Rows.Count > 0, NTSCStr(dttOut.Rows(0)!af_descr), "")
      Return dttOut.Rows.Count > 0
    End If
    Dim bRet As Boolean = MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
    ' The screens add the row to their DataSet and read it back under the table's name (ARTICO).
    If dttOut IsNot Nothing AndAlso dttOut.TableName = "" Then dttOut.TableName = strTabella
    Return bRet
  End Function

  ''' <summary>Whether run nInstId left rows in TTSTDB.</summary>
  Public Overridable Function CheckEsistenzaDati(ByVal strDitta As String, ByVal nInstId As Integer) As Boolean
    Return Tab("SELECT 1 FROM ttstdb WHERE codditt = @p0 AND instid = @p1", strDitta, nInstId).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The first size of size table nCodTagl (its one row, with the captions of its sizes in tb_dest01 to
  ''' tb_dest24, goes into ds): the first caption not blank and its number (1 to 24). False when the
  ''' table is missing or has no size.
  ''' </summary>
  Public Overridable Function CercaPrimaTaglia(ByVal strDitta As String, ByVal strTabella As String, ByRef ds As DataSet, ByVal nCodTagl As Integer,
                                               ByRef strDescrTaglia As String, ByRef nIndiceTaglia As Integer) As Boolean
    Dim dtt As DataTable = Tab("SELECT * FROM tabtagl WHERE codditt = @p0 AND tb_codtagl = @p1", strDitta, nCodTagl)
    InDs(ds, strTabella.ToUpper, dtt)
    If dtt.Rows.Count = 0 Then Return False
    For i As Integer = 1 To 24
      If NTSCStr(dtt.Rows(0)("tb_dest" & i.ToString("00"))).Trim = "" Then Continue For
      strDescrTaglia = NTSCStr(dtt.Rows(0)("tb_dest" & i.ToString("00")))
      nIndiceTaglia = i
      Return True
    Next
    Return False
  End Function

  ''' <summary>The first ("P") or last ("U") article code of the variants of root strCodroot, into strPrimoArticolo. False when none.</summary>
  Public Overridable Function CercaVariante(ByVal strDitta As String, ByVal strCodroot As String, ByVal strQuale As String, ByRef strPrimoArticolo As String) As Boolean
    Dim dtt As DataTable = Tab("SELECT ar_codart FROM artico WHERE codditt = @p0 AND ar_codroot = @p1 ORDER BY ar_codart" &
                               If(strQuale = "U", " DESC", ""), strDitta, strCodroot)
    If dtt.Rows.Count = 0 Then Return False
    strPrimoArticolo = NTSCStr(dtt.Rows(0)!ar_codart)
    Return True
  End Function

  ''' <summary>
  ''' The size/colour coded article of component strCodart for colour strColore (its code followed
  ''' by the colour): when it exists, strCodart becomes that code.
  ''' </summary>
  Public Overridable Function GetArticoTC(ByVal strDitta As String, ByRef strCodart As String, ByVal strColore As String, ByVal strVariante As String) As Boolean
    Dim strCod As String = RTrim(strCodart) & RTrim(strColore)
    If Tab("SELECT 1 FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCod).Rows.Count = 0 Then Return False
    strCodart = strCod
    Return True
  End Function

  ''' <summary>Whether the bill strCoddb is a phantom one (distbas.db_fantasma S).</summary>
  Public Overridable Function IsCoddbFantasma(ByVal strDitta As String, ByVal strCoddb As String) As Boolean
    Return Tab("SELECT 1 FROM distbas WHERE codditt = @p0 AND db_coddb = @p1 AND db_fantasma = 'S'", strDitta, strCoddb).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The subcontractor of the phase row dRiga of bill strCoddb: the warehouse dd_magcent of the
  ''' phase when it is held by a supplier (tabmaga.tb_magconto), its row into dttOut.
  ''' </summary>
  Public Overridable Function CercaTerzista(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef dttOut As DataTable) As Boolean
    dttOut = Tab("SELECT tabmaga.* FROM cicli INNER JOIN tabmaga ON tabmaga.codditt = cicli.codditt AND tabmaga.tb_codmaga = cicli.dd_magcent" &
                 " WHERE cicli.codditt = @p0 AND cicli.dd_coddb = @p1 AND cicli.dd_riga = @p2 AND COALESCE(tabmaga.tb_magconto, 0) <> 0",
                 strDitta, strCoddb, dRiga)
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>
  ''' Writes one row of run nInstId into TTSTDB. bDisegno puts strDisegno into tt_disegno
  ''' (otherwise blank); strDatacons blank leaves tt_datcons empty.
  ''' </summary>
  Public Overridable Function ScriviTabellaTTSTDB(ByVal strDitta As String, ByVal nInstId As Integer, ByVal nProgr As Integer, ByVal strCodart As String,
      ByVal dQuantPadre As Decimal, ByVal dRigaCiclo As Decimal, ByVal dRiga As Decimal, ByVal nLiv As Integer, ByVal strCodfigli As String,
      ByVal strUnmis As String, ByVal dQuant As Decimal, ByVal strUmp As String, ByVal dQuantump As Decimal, ByVal nCodmaga As Integer,
      ByVal nUltmaga As Integer, ByVal strDatacons As String, ByVal strNote As String, ByVal nCodcent As Integer, ByVal nFase As Integer,
      ByVal nCodlavo As Integer, ByVal strTerzista As String, ByVal dCostopz As Decimal, ByVal nCodterz As Integer, ByVal bDisegno As Boolean,
      ByVal strDisegno As String, ByVal dTempatt As Decimal, ByVal dTempese As Decimal, ByVal dTempattmo As Decimal, ByVal dTempesemo As Decimal,
      ByVal dCostoun As Decimal, ByVal dCostotot As Decimal, ByVal nFasePadre As Integer, ByVal nUltfase As Integer, ByVal strCodpadre As String,
      ByVal strTagliaPadre As String, ByVal nIndTagliaPadre As Integer, ByVal nCodtagl As Integer, ByVal strTctaglia As String,
      ByVal nTcindtagl As Integer) As Boolean
    Dim oDatcons As Object = If(NTSCStr(strDatacons).Trim = "", CObj(DBNull.Value), CObj(NTSCDate(strDatacons)))
    ExecutePar("INSERT INTO ttstdb (codditt, instid, tt_progr, tt_codart, tt_quantpadre, tt_rigaciclo, tt_riga, tt_liv, tt_codfigli, tt_unmis," &
               " tt_quant, tt_ump, tt_quantump, tt_codmaga, tt_ultmaga, tt_datcons, tt_note, tt_codcent, tt_fase, tt_codlavo, tt_terzista," &
               " tt_costopz, tt_codterz, tt_disegno, tt_tempatt, tt_tempese, tt_tempattmo, tt_tempesemo, tt_costoun, tt_costotot, tt_fasepadre," &
               " tt_ultfase, tt_codpadre, tt_tagliapadre, tt_indtagliapadre, tt_codtagl, tt_tctaglia, tt_tcindtagl, tt_tipocosto) VALUES" &
               " (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20," &
               " @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33, @p34, @p35, @p36, @p37, ' ')",
               CLE__APP.DBTIPO.DBAZI, strDitta, nInstId, nProgr, strCodart, dQuantPadre, dRigaCiclo, dRiga, CStr(nLiv), NTSCStr(strCodfigli),
               NTSCStr(strUnmis), dQuant, NTSCStr(strUmp), dQuantump, nCodmaga, nUltmaga, oDatcons, NTSCStr(strNote), nCodcent, nFase,
               nCodlavo, NTSCStr(strTerzista), dCostopz, nCodterz, If(bDisegno, NTSCStr(strDisegno), ""), dTempatt, dTempese, dTempattmo,
               dTempesemo, dCostoun, dCostotot, nFasePadre, nUltfase, NTSCStr(strCodpadre), NTSCStr(strTagliaPadre), nIndTagliaPadre,
               nCodtagl, NTSCStr(strTctaglia), nTcindtagl)
    Return True
  End Function

  ''' <summary>
  ''' The indirect (IND) and fixed (FIS) costs of root article strCodart in run nInstId: "SET"
  ''' clears those the run holds for it, IND/FIS add a row of cost dCosto after its last row.
  ''' </summary>
  Public Overridable Function AggiornaCosti(ByVal strDitta As String, ByVal nInstId As Integer, ByVal strCodart As String, ByVal strTipo As String,
                                            ByVal dCosto As Decimal) As Boolean
    If strTipo = "SET" Then
      ExecutePar("DELETE FROM ttstdb WHERE codditt = @p0 AND instid = @p1 AND tt_codart = @p2 AND tt_tipocosto IN ('IND', 'FIS')",
                 CLE__APP.DBTIPO.DBAZI, strDitta, nInstId, strCodart)
      Return True
    End If
    Dim nProgr As Integer = NTSCInt(Tab("SELECT MAX(tt_progr) FROM ttstdb WHERE codditt = @p0 AND instid = @p1", strDitta, nInstId).Rows(0)(0)) + 1
    ExecutePar("INSERT INTO ttstdb (codditt, instid, tt_progr, tt_codart, tt_liv, tt_codfigli, tt_note, tt_costoun, tt_costotot, tt_tipocosto)" &
               " VALUES (@p0, @p1, @p2, @p3, '0', ' ', @p4, @p5, @p5, @p6)", CLE__APP.DBTIPO.DBAZI,
               strDitta, nInstId, nProgr, strCodart, If(strTipo = "IND", "Costi indiretti industriali", "Costi fissi"), dCosto, strTipo)
    Return True
  End Function

  ''' <summary>
  ''' The total cost (tot) run nInstId gave root article strCodart: PF all its rows, MAT its
  ''' materials, INT its in-house phases, EST its subcontracted phases (tt_terzista S/E). False
  ''' when it has no such rows.
  ''' </summary>
  Public Overridable Function LeggiPrezzoDaTTSTDB(ByVal strDitta As String, ByVal nInstId As Integer, ByVal strCodart As String, ByVal strTipo As String,
                                                  ByRef dttOut As DataTable) As Boolean
    Dim strCond As String = ""
    Select Case strTipo
      Case "MAT" : strCond = " AND tt_tipocosto = ' ' AND RTRIM(tt_codfigli) <> ''"
      Case "INT" : strCond = " AND tt_tipocosto = ' ' AND RTRIM(tt_codfigli) = '' AND tt_terzista NOT IN ('S', 'E')"
      Case "EST" : strCond = " AND tt_tipocosto = ' ' AND RTRIM(tt_codfigli) = '' AND tt_terzista IN ('S', 'E')"
    End Select
    dttOut = Tab("SELECT SUM(tt_costotot) AS tot FROM ttstdb WHERE codditt = @p0 AND instid = @p1 AND tt_codart = @p2" & strCond &
                 " HAVING COUNT(*) > 0", strDitta, nInstId, strCodart)
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>
  ''' The rows of run nInstId for the grid, into table strTabella of ds: with the descriptions of
  ''' the material, work centre and processing and the material's stock (esistenza, ordinato,
  ''' impegnato of artpro, all warehouses; disponibilità = esistenza + ordinato - impegnato).
  ''' </summary>
  Public Overridable Function ApriDatasetGriglia(ByVal strDitta As String, ByVal strTabella As String, ByVal nInstId As Integer, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = Tab("SELECT ttstdb.*, artico.ar_descr, tabcent.tb_descent, tablavo.tb_deslavo," &
      " COALESCE(pro.esist, 0) AS xx_esist, COALESCE(pro.esist + pro.ordin - pro.impeg, 0) AS xx_dispon," &
      " COALESCE(pro.esist - pro.impeg, 0) AS xx_dispnetta, COALESCE(pro.ordin, 0) AS xx_ordin, COALESCE(pro.impeg, 0) AS xx_impeg" &
      " FROM ttstdb LEFT JOIN artico ON artico.codditt = ttstdb.codditt AND artico.ar_codart = ttstdb.tt_codfigli" &
      " LEFT JOIN tabcent ON tabcent.codditt = ttstdb.codditt AND tabcent.tb_codcent = ttstdb.tt_codcent" &
      " LEFT JOIN tablavo ON tablavo.codditt = ttstdb.codditt AND tablavo.tb_codlavo = ttstdb.tt_codlavo" &
      " LEFT JOIN (SELECT codditt, ap_codart, SUM(ap_esist) AS esist, SUM(ap_ordin) AS ordin, SUM(ap_impeg) AS impeg FROM artpro" &
      "   GROUP BY codditt, ap_codart) pro ON pro.codditt = ttstdb.codditt AND pro.ap_codart = ttstdb.tt_codfigli" &
      " WHERE ttstdb.codditt = @p0 AND ttstdb.instid = @p1 ORDER BY ttstdb.tt_progr", strDitta, nInstId)
    InDs(ds, strTabella, dtt)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The total cost of run nInstId (all its rows).</summary>
  Public Overridable Function SommaDatasetGriglia(ByVal strDitta As String, ByVal nInstId As Integer) As Decimal
    Return NTSCDec(Tab("SELECT SUM(tt_costotot) FROM ttstdb WHERE codditt = @p0 AND instid = @p1", strDitta, nInstId).Rows(0)(0))
  End Function
End Class
