Option Strict Off
Option Explicit On
Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the bills of materials (CLEDBDIBA). A bill (distbas, db_coddb) is named after
''' its article (artico.ar_coddb points to it); its materials are the rows of movdis (md_coddb,
''' md_riga: component md_codfigli, quantity, validity md_dtinval..md_dtfival, job md_commeca,
''' customer md_coclie), its work phases the rows of cicli (dd_coddb, dd_riga). A material row
''' may carry size/colour pairings (movdistc for variants, movdistt for sizes, both by md_riga),
''' key values (movdichi; cicli rows: ciclichi) and the bill has notes (dbnote). Row numbers are
''' decimals, so a row can be put between two others.
''' </summary>
Public Class CLDDBDIBA
  Inherits CLD__BASE

  Private Function Tab(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
    Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
  End Function

  ''' <summary>dtt into ds (a new DataSet when Nothing) as table strNome, replacing a table of that name.</summary>
  Private Shared Function InDs(ByRef ds As DataSet, ByVal strNome As String, ByVal dtt As DataTable) As DataSet
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strNome) Then ds.Tables.Remove(strNome)
    dtt.TableName = strNome
    For Each dc As DataColumn In dtt.Columns
      dc.ReadOnly = False
    Next
    ds.Tables.Add(dtt)
    Return ds
  End Function

  ''' <summary>The filters on materials and phases: validity at a date, job, customer (a row with none applies to all); their values go on at the end of valori.</summary>
  Private Shared Function FiltriRighe(ByVal strPref As String, ByVal strDataValid As String, ByVal bUsaFiltroCommessa As Boolean, ByVal strComm As String,
                                      ByVal strClienti As String, ByVal valori As List(Of Object)) As String
    Dim strIni As String = If(strPref = "md_", "md_dtinval", "dd_dtinval")
    Dim strFin As String = If(strPref = "md_", "md_dtfival", "dd_dtfival")
    Dim strSQL As String = ""
    If NTSCStr(strDataValid).Trim <> "" Then
      strSQL &= " AND (" & strIni & " IS NULL OR " & strIni & " <= @p" & valori.Count & ")" &
                " AND (" & strFin & " IS NULL OR " & strFin & " >= @p" & valori.Count & ")"
      valori.Add(NTSCDate(strDataValid).Date)
    End If
    If bUsaFiltroCommessa Then strSQL &= " AND COALESCE(" & strPref & "commeca, 0) = @p" & valori.Count : valori.Add(NTSCInt(strComm))
    If NTSCInt(strClienti) <> 0 Then strSQL &= " AND COALESCE(" & strPref & "coclie, 0) IN (0, @p" & valori.Count & ")" : valori.Add(NTSCInt(strClienti))
    Return strSQL
  End Function

  ''' <summary>Writes the changed rows of dttTable to strNomeTabella, with no activity log.</summary>
  Public Overloads Function ScriviTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dttTable As DataTable) As Boolean
    Return ScriviTabellaSemplice(strDitta, strNomeTabella, dttTable, "", "", "")
  End Function

  ''' <summary>
  ''' Tables keyed by their own code: DISTBAS by db_coddb, ARTICO by ar_codart, ARTROOT by
  ''' arr_codroot, the phases of an article (ARTFASI, the article in strPar1) by af_fase; the others
  ''' as the base reads them.
  ''' </summary>
  Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String,
                                       Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing,
                                       Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "",
                                       Optional ByVal dbConn As DbConnection = Nothing) As Boolean
    Dim strDes As String = ""
    Select Case strTabella.ToUpper
      Case "DISTBAS"
        dttOut = Tab("SELECT * FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", strDitta, strCodice)
      Case "ARTICO"
        dttOut = Tab("SELECT * FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodice)
        strDes = "ar_descr"
      Case "ARTROOT"
        dttOut = Tab("SELECT * FROM artroot WHERE codditt = @p0 AND arr_codroot = @p1", strDitta, strCodice)
      Case "ARTFASI"
        dttOut = Tab("SELECT * FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", strDitta, NTSCStr(strPar1), NTSCInt(strCodice))
        strDes = "af_descr"
      Case Else
        Return MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
    End Select
    strDescr = If(dttOut.Rows.Count > 0 AndAlso strDes <> "", NTSCStr(dttOut.Rows(0)(strDes)), "")
    Return dttOut.Rows.Count > 0
  End Function

#Region " The bill "
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strCoddb As String, ByRef ds As DataSet) As Boolean
    InDs(ds, "DISTBAS", Tab("SELECT * FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", strDitta, strCoddb))
    Return True
  End Function

  ''' <summary>The empty DISTBAS table, for a new bill.</summary>
  Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    InDs(ds, "DISTBAS", Tab("SELECT * FROM distbas WHERE 1 = 0"))
    Return True
  End Function

  ''' <summary>Creates the head of bill strCoddb (when missing), as a bill of its article.</summary>
  Public Overridable Sub CreaDistbas(ByVal strDitta As String, ByVal strCoddb As String)
    If Tab("SELECT db_coddb FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", strDitta, strCoddb).Rows.Count > 0 Then Return
    ExecutePar("INSERT INTO distbas (codditt, db_coddb, db_fascialiv, db_fantasma, db_gruppo) VALUES (@p0, @p1, '0', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
  End Sub

  ''' <summary>The head row of bill strCoddb with xx_coddb (its code), none when the bill doesn't exist.</summary>
  Public Overridable Function GetDistbas(ByVal strDitta As String, ByVal strCoddb As String, ByRef dtt As DataTable) As Boolean
    dtt = Tab("SELECT distbas.*, db_coddb AS xx_coddb FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", strDitta, strCoddb)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The article strCodart with the bill it is linked to (xx_coddb).</summary>
  Public Overridable Function GetArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef dtt As DataTable) As Boolean
    dtt = Tab("SELECT artico.*, ar_coddb AS xx_coddb FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodart)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The article of the bill (the parent filter when given, otherwise the bill's own code), in table ARTICO.</summary>
  Public Overridable Sub ApriGetArtico(ByVal strDitta As String, ByVal strFilCodArtPad As String, ByVal strCoddb As String, ByRef ds As DataSet)
    Dim strCodart As String = If(NTSCStr(strFilCodArtPad).Trim <> "", strFilCodArtPad.Trim.ToUpper, strCoddb)
    InDs(ds, "ARTICO", Tab("SELECT * FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodart))
  End Sub

  ''' <summary>The root of a variant-managed article (artroot), by the root code, else by the bill's code.</summary>
  Public Overridable Sub GetArtRoot(ByVal strDitta As String, ByVal strCodroot As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "ARTROOT", Tab("SELECT * FROM artroot WHERE codditt = @p0 AND arr_codroot = @p1", strDitta, If(NTSCStr(strCodroot).Trim <> "", strCodroot, strCoddb)))
  End Sub

  ''' <summary>The article strCodart with its root row, when it has one.</summary>
  Public Overridable Function GetArticoArtroot(ByVal strDitta As String, ByVal strCodart As String, ByRef dtt As DataTable) As Boolean
    dtt = Tab("SELECT artico.*, artroot.arr_numliv, artroot.arr_lungroot FROM artico LEFT JOIN artroot ON artroot.codditt = artico.codditt AND artroot.arr_codroot = artico.ar_codroot" &
              " WHERE artico.codditt = @p0 AND artico.ar_codart = @p1", strDitta, strCodart)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The root code of article strCodart, in table ARTICO.</summary>
  Public Overridable Sub RitornaRoot(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet)
    InDs(ds, "ARTICO", Tab("SELECT ar_codart, ar_codroot FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodart))
  End Sub

  ''' <summary>The bill that the node strCoddb stands for: the article's own bill (ar_coddb), else the code itself.</summary>
  Public Overridable Function TrovaCoddb(ByVal strDitta As String, ByVal strCoddb As String) As String
    Dim dtt As DataTable = Tab("SELECT ar_coddb FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, NTSCStr(strCoddb).Trim)
    If dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)!ar_coddb).Trim <> "" Then Return NTSCStr(dtt.Rows(0)!ar_coddb).Trim
    Return NTSCStr(strCoddb).Trim
  End Function

  ''' <summary>Links the article strCoddb (and, for a variant root, its variants) to its bill.</summary>
  Public Overridable Sub UpdateArtico(ByVal strDitta As String, ByVal strGesvar As String, ByVal strCodroot As String, ByVal strCoddb As String)
    ExecutePar("UPDATE artico SET ar_coddb = @p1 WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
    If strGesvar = "S" AndAlso NTSCStr(strCodroot).Trim = "" Then
      ExecutePar("UPDATE artico SET ar_coddb = @p1 WHERE codditt = @p0 AND ar_codroot = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
    End If
  End Sub

  ''' <summary>Deletes what hangs from bill strCoddb: materials, their pairings and key values, phases and their key values, notes.</summary>
  Public Overridable Sub DeleteTab(ByVal strDitta As String, ByVal strCoddb As String)
    For Each strSQL As String In New String() {"DELETE FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1", "DELETE FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1",
                                               "DELETE FROM movdichi WHERE codditt = @p0 AND mdc_coddb = @p1", "DELETE FROM ciclichi WHERE codditt = @p0 AND ddc_coddb = @p1",
                                               "DELETE FROM movdis WHERE codditt = @p0 AND md_coddb = @p1", "DELETE FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1",
                                               "DELETE FROM dbnote WHERE codditt = @p0 AND dbn_coddb = @p1"}
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
    Next
  End Sub

  ''' <summary>Deletes the head of bill strCoddb and unlinks the articles that pointed to it.</summary>
  Public Overridable Sub DeleteDistbas(ByVal strDitta As String, ByVal strCoddb As String)
    ExecutePar("DELETE FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
    ExecutePar("UPDATE artico SET ar_coddb = NULL WHERE codditt = @p0 AND ar_coddb = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb)
  End Sub

  ''' <summary>True when article strCodart exists.</summary>
  Public Overridable Function ControllaArticolo(ByVal strDitta As String, ByVal strCodart As String) As Boolean
    Return Tab("SELECT ar_codart FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodart).Rows.Count > 0
  End Function

  ''' <summary>True when bill strCoddb has materials, that is its node is a branch and no longer a leaf.</summary>
  Public Overridable Function DaFogliaARamo(ByVal strDitta As String, ByVal strCoddb As String) As Boolean
    Return Tab("SELECT md_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1", strDitta, TrovaCoddb(strDitta, strCoddb)).Rows.Count > 0
  End Function

  ''' <summary>The additional data of raw material strCodart at phase lFase (artfasi).</summary>
  Public Overridable Function CercaDatiAggiuntiviMateriaPrima(ByVal strDitta As String, ByVal strCodart As String, ByVal lFase As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = Tab("SELECT * FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", strDitta, strCodart, lFase)
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>The units of measure of the company.</summary>
  Public Overridable Sub CaricaUnitaMisura(ByVal strDitta As String, ByRef dtt As DataTable)
    dtt = Tab("SELECT * FROM tabumis WHERE codditt = @p0 ORDER BY tb_codumis", strDitta)
  End Sub

  ''' <summary>The notes of bill strCoddb (table DBNOTE).</summary>
  Public Overridable Sub DbnoApri(ByVal strDitta As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "DBNOTE", Tab("SELECT * FROM dbnote WHERE codditt = @p0 AND dbn_coddb = @p1", strDitta, strCoddb))
  End Sub

  ''' <summary>
  ''' Copies bill strCoddb (materials and phases valid at strDataValid, or all with bAll) onto
  ''' article strCodart, as its new bill, and links the article to it.
  ''' </summary>
  Public Overridable Sub Duplica(ByVal strDitta As String, ByVal ds As DataSet, ByVal strCodart As String, ByVal strCoddb As String, ByVal bAll As Boolean,
                                 ByVal strDataValid As String, ByVal strTipoOpz As String, ByVal strCodroot As String)
    Dim strDest As String = NTSCStr(strCodart).Trim.ToUpper
    Dim strOrig As String = NTSCStr(strCoddb).Trim
    DeleteTab(strDitta, strDest)
    ExecutePar("DELETE FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strDest)
    Dim dttTest As DataTable = Tab("SELECT * FROM distbas WHERE codditt = @p0 AND db_coddb = @p1", strDitta, strOrig)
    If dttTest.Rows.Count > 0 Then
      Copia(dttTest.Rows(0), "distbas", New Dictionary(Of String, Object) From {{"db_coddb", strDest}})
    Else
      CreaDistbas(strDitta, strDest)
    End If
    Dim lstVal As New List(Of Object) From {strDitta, strOrig}
    Dim strValid As String = If(bAll, "", FiltriRighe("md_", strDataValid, False, "", "", lstVal))
    For Each dtr As DataRow In Tab("SELECT * FROM movdis WHERE codditt = @p0 AND md_coddb = @p1" & strValid, lstVal.ToArray).Rows
      Copia(dtr, "movdis", New Dictionary(Of String, Object) From {{"md_coddb", strDest}})
    Next
    lstVal = New List(Of Object) From {strDitta, strOrig}
    strValid = If(bAll, "", FiltriRighe("dd_", strDataValid, False, "", "", lstVal))
    For Each dtr As DataRow In Tab("SELECT * FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1" & strValid, lstVal.ToArray).Rows
      Copia(dtr, "cicli", New Dictionary(Of String, Object) From {{"dd_coddb", strDest}})
    Next
    UpdateArtico(strDitta, strTipoOpz, strCodroot, strDest)
  End Sub

  ''' <summary>Inserts a copy of dtr into strTabella with the values of dicNuovi changed.</summary>
  Private Sub Copia(ByVal dtr As DataRow, ByVal strTabella As String, ByVal dicNuovi As Dictionary(Of String, Object))
    Dim lstCol As New List(Of String), lstPar As New List(Of String), lstVal As New List(Of Object)
    For Each dc As DataColumn In dtr.Table.Columns
      If dc.ColumnName.ToLower = "instid" Then Continue For
      lstCol.Add(dc.ColumnName)
      lstPar.Add("@p" & lstVal.Count)
      lstVal.Add(If(dicNuovi.ContainsKey(dc.ColumnName.ToLower), dicNuovi(dc.ColumnName.ToLower), dtr(dc)))
    Next
    ExecutePar("INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
  End Sub
#End Region

#Region " Materials "
  ''' <summary>
  ''' The materials of bill strCoddb (the node strCodLiv) that the filters let through, in table
  ''' MOVDIS, with the descriptions of component and warehouses and, per component, the bill it
  ''' has in turn (xx_coddb). strOrd orders them: "A" by component, "D" by its description, else by row ("R").
  ''' </summary>
  Public Overridable Sub MovdisApri(ByVal strDitta As String, ByVal strCodLiv As String, ByVal strFilCodArtPad As String, ByVal strDataValid As String, ByVal strGesvar As String,
                                    ByVal bUsaFiltroPadre As Boolean, ByVal strTipoOpz As String, ByVal strCodart As String, ByVal strFilLotto As String, ByVal strFilCodClienti As String,
                                    ByVal bUsaFiltroCommessa As Boolean, ByVal strFilComm As String, ByVal strCoddb As String, ByVal strFilCodArtPadRif As String, ByVal strOrd As String,
                                    ByRef ds As DataSet)
    Dim lstVal As New List(Of Object) From {strDitta, NTSCStr(If(NTSCStr(strCoddb).Trim <> "", strCoddb, strCodLiv))}
    Dim strSQL As String = "SELECT movdis.*, figlio.ar_descr AS xx_codfigli, figlio.ar_desint AS xx_desint, figlio.ar_codalt AS xx_codalt, figlio.ar_coddb AS xx_coddb," &
      " COALESCE(tabmaga.tb_desmaga, 'Predefinito') AS xx_codmaga, CASE WHEN movdis.md_ultmaga = -1 THEN 'Fornitore' ELSE ultmaga.tb_desmaga END AS xx_ultmaga," &
      " anagra.an_descr1 AS xx_coclie, commess.co_descr1 AS xx_commeca, CAST(NULL AS varchar(50)) AS xx_tccodvarp, CAST(NULL AS varchar(50)) AS xx_tccodvarf," &
      " CAST(NULL AS varchar(50)) AS xx_tccodvartf, CAST(NULL AS varchar(50)) AS xx_fasefigli, CAST(NULL AS varchar(50)) AS xx_faseiniz, CAST(NULL AS varchar(255)) AS xx_formqta," &
      " CAST(NULL AS varchar(255)) AS xx_formmis1, CAST(NULL AS varchar(255)) AS xx_formmis2, CAST(NULL AS varchar(255)) AS xx_formmis3, CAST(NULL AS varchar(255)) AS xx_valchia" &
      " FROM movdis LEFT JOIN artico figlio ON figlio.codditt = movdis.codditt AND figlio.ar_codart = movdis.md_codfigli" &
      " LEFT JOIN tabmaga ON tabmaga.codditt = movdis.codditt AND tabmaga.tb_codmaga = movdis.md_codmaga" &
      " LEFT JOIN tabmaga ultmaga ON ultmaga.codditt = movdis.codditt AND ultmaga.tb_codmaga = movdis.md_ultmaga" &
      " LEFT JOIN anagra ON anagra.codditt = movdis.codditt AND anagra.an_conto = movdis.md_coclie" &
      " LEFT JOIN commess ON commess.codditt = movdis.codditt AND commess.co_comme = movdis.md_commeca" &
      " WHERE movdis.codditt = @p0 AND movdis.md_coddb = @p1" &
      FiltriRighe("md_", strDataValid, bUsaFiltroCommessa, strFilComm, strFilCodClienti, lstVal)
    If bUsaFiltroPadre AndAlso NTSCStr(strFilCodArtPad).Trim <> "" Then
      ' A row whose article filter (md_filtart, "_" for any character) doesn't match the parent is left out.
      strSQL &= " AND @p" & lstVal.Count & " LIKE RTRIM(COALESCE(movdis.md_filtart, '%'))" : lstVal.Add(NTSCStr(strCodart).Trim)
    End If
    Select Case NTSCStr(strOrd).Trim.ToUpper
      Case "A" : strSQL &= " ORDER BY movdis.md_codfigli, movdis.md_riga"
      Case "D" : strSQL &= " ORDER BY figlio.ar_descr, movdis.md_riga"
      Case Else : strSQL &= " ORDER BY movdis.md_riga"
    End Select
    InDs(ds, "MOVDIS", Tab(strSQL, lstVal.ToArray))
  End Sub

  ''' <summary>The highest material row of bill strCoddb (xx_maxriga), in table MOVDIS.</summary>
  Public Overridable Sub GetMaxMovdis(ByVal strDitta As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT MAX(md_riga) AS xx_maxriga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 HAVING COUNT(*) > 0", strDitta, strCoddb))
  End Sub

  ''' <summary>How many rows of bill strCoddb already have component strCodfigli (totale) and the first of them (RIGA).</summary>
  Public Overridable Sub GetRecDuplicati(ByVal strDitta As String, ByVal strCoddb As String, ByVal strCodfigli As String, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT COUNT(*) AS totale, MIN(md_riga) AS riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_codfigli = @p2", strDitta, strCoddb, strCodfigli))
  End Sub

  ''' <summary>The first material row after row strRiga (to put a new row between them).</summary>
  Public Overridable Sub RigheInserisciMovdisGetMovdis(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT md_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_riga < @p2 ORDER BY md_riga DESC LIMIT 1", strDitta, strCoddb, NTSCDec(strRiga)))
  End Sub

  ''' <summary>The material row dRiga, if it is taken.</summary>
  Public Overridable Sub RigheInserisciMovdisGetMovdis2(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT md_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_riga = @p2", strDitta, strCoddb, dRiga))
  End Sub

  ''' <summary>Inserts row dRiga with component strCodfigli, copying the settings of row strRiga (quantity 1 of the component's unit when there is none).</summary>
  Public Overridable Sub RigheInserisciMovdis(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strCodfigli As String, ByVal strRiga As String, ByVal strArticolo As String)
    Dim dttArt As DataTable = Tab("SELECT ar_unmis FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strDitta, strCodfigli)
    Dim dtt As DataTable = Tab("SELECT * FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_riga = @p2", strDitta, strCoddb, NTSCDec(strRiga))
    If dtt.Rows.Count > 0 Then
      Copia(dtt.Rows(0), "movdis", New Dictionary(Of String, Object) From {{"md_riga", dRiga}, {"md_codfigli", strCodfigli}, {"md_quant", 1D},
                                                                           {"md_unmis", If(dttArt.Rows.Count > 0, dttArt.Rows(0)!ar_unmis, DBNull.Value)}, {"md_opnome", oApp.User.Nome}, {"md_ultagg", Now}})
    Else
      ExecutePar("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant, md_unmis, md_opnome, md_ultagg) VALUES (@p0, @p1, @p2, @p3, 1, @p4, @p5, @p6)",
                 CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga, strCodfigli, If(dttArt.Rows.Count > 0, dttArt.Rows(0)!ar_unmis, DBNull.Value), oApp.User.Nome, Now)
    End If
  End Sub

  ''' <summary>The first material row after row strRiga (to put empty rows between them).</summary>
  Public Overridable Sub RigheVuoteMovdisGetMovdis(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String, ByRef ds As DataSet)
    RigheInserisciMovdisGetMovdis(strDitta, strCoddb, strRiga, ds)
  End Sub

  Public Overridable Sub RigheVuoteMovdisGetMovdis2(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    RigheInserisciMovdisGetMovdis2(strDitta, strCoddb, dRiga, ds)
  End Sub

  ''' <summary>Before a material row goes: its pairings and key values go with it.</summary>
  Public Overridable Sub MovdisBeforeDelete(ByVal strDitta As String, ByVal ds As DataSet, ByVal dtr As DataRow, ByRef dtt As DataTable)
    Dim strCoddb As String = NTSCStr(dtr("md_coddb", If(dtr.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)))
    Dim dRiga As Decimal = NTSCDec(dtr("md_riga", If(dtr.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)))
    ExecutePar("DELETE FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga)
    ExecutePar("DELETE FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1 AND mdt_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga)
    ExecutePar("DELETE FROM movdichi WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga)
  End Sub

  ''' <summary>The highest material row of bill strCoddb, as xx_riga.</summary>
  Public Overridable Sub InserisciRigheDaDistintaGetMovdis(ByVal strDitta As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT MAX(md_riga) AS xx_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 HAVING COUNT(*) > 0", strDitta, strCoddb))
  End Sub

  ''' <summary>
  ''' Puts into bill strCoddb the materials of the bill of article strCodfigli (valid at
  ''' strDataValid), numbered from dRiga by 1; False when that bill has none.
  ''' </summary>
  Public Overridable Function InserisciRigheDaDistinta(ByVal strDitta As String, ByVal strCoddb As String, ByVal strDataValid As String, ByVal strCodfigli As String, ByVal dRiga As Decimal) As Boolean
    Dim lstVal As New List(Of Object) From {strDitta, TrovaCoddb(strDitta, strCodfigli)}
    Dim dtt As DataTable = Tab("SELECT * FROM movdis WHERE codditt = @p0 AND md_coddb = @p1" & FiltriRighe("md_", strDataValid, False, "", "", lstVal) & " ORDER BY md_riga",
                               lstVal.ToArray)
    If dtt.Rows.Count = 0 Then Return False
    For Each dtr As DataRow In dtt.Rows
      Copia(dtr, "movdis", New Dictionary(Of String, Object) From {{"md_coddb", strCoddb}, {"md_riga", dRiga}, {"md_opnome", oApp.User.Nome}, {"md_ultagg", Now}})
      dRiga += 1
    Next
    Return True
  End Function

  ''' <summary>The materials of bill strCoddb already on job strComm (there must be none to copy another job's onto it).</summary>
  Public Overridable Sub InserisciDaCommessaMovdisCheckComm(ByVal strDitta As String, ByVal strComm As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "MOVDIS", Tab("SELECT md_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_commeca = @p2", strDitta, strCoddb, NTSCInt(strComm)))
  End Sub

  ''' <summary>dsRighe: the highest row of bill strCoddb (md_riga); ds: its materials of job nComm, with the component's description.</summary>
  Public Overridable Sub InserisciDaCommessaMovdisSelect(ByVal strDitta As String, ByVal strCoddb As String, ByVal nComm As Integer, ByRef dsRighe As DataSet, ByRef ds As DataSet)
    InDs(dsRighe, "MOVDIS", Tab("SELECT COALESCE(MAX(md_riga), 0) AS md_riga FROM movdis WHERE codditt = @p0 AND md_coddb = @p1", strDitta, strCoddb))
    InDs(ds, "MOVDIS", Tab("SELECT movdis.*, artico.ar_descr FROM movdis LEFT JOIN artico ON artico.codditt = movdis.codditt AND artico.ar_codart = movdis.md_codfigli" &
                           " WHERE movdis.codditt = @p0 AND movdis.md_coddb = @p1 AND movdis.md_commeca = @p2 ORDER BY movdis.md_riga", strDitta, strCoddb, nComm))
  End Sub

  ''' <summary>Copies material row dtr as row dRiga on job strComm.</summary>
  Public Overridable Sub InserisciDaCommessaMovdisInsert(ByVal strDitta As String, ByVal strComm As String, ByVal dRiga As Decimal, ByVal dtr As DataRow)
    Dim dtt As DataTable = dtr.Table.Copy
    If dtt.Columns.Contains("ar_descr") Then dtt.Columns.Remove("ar_descr")
    Copia(dtt.Rows(dtr.Table.Rows.IndexOf(dtr)), "movdis", New Dictionary(Of String, Object) From {{"md_riga", dRiga}, {"md_commeca", NTSCInt(strComm)}, {"md_opnome", oApp.User.Nome}, {"md_ultagg", Now}})
  End Sub

  ''' <summary>
  ''' The components of the node strCompadloc (their bill's materials that the filters let
  ''' through), in table MOVDIS, each with the bill it has in turn (xx_coddb), ordered by strOrder.
  ''' </summary>
  Public Overridable Sub EspandiRamo(ByVal strDitta As String, ByVal strGesvar As String, ByVal strComRoot As String, ByVal strDataValid As String, ByVal strCompadloc As String,
                                     ByVal strFilLotto As String, ByVal bUsaFiltroPadre As Boolean, ByVal strTipoOpz As String, ByVal strCodpadre As String, ByVal strFilCodArtPad As String,
                                     ByVal strFilCodClienti As String, ByVal bUsaFiltroCommessa As Boolean, ByVal strFilComm As String, ByRef ds As DataSet, ByVal strOrder As String)
    Dim strCoddb As String = TrovaCoddb(strDitta, If(strGesvar = "S" AndAlso NTSCStr(strComRoot).Trim <> "", strComRoot, strCompadloc))
    MovdisApri(strDitta, strCompadloc, strFilCodArtPad, strDataValid, strGesvar, bUsaFiltroPadre, strTipoOpz, strCodpadre, strFilLotto, strFilCodClienti,
               bUsaFiltroCommessa, strFilComm, strCoddb, strFilCodArtPad, strOrder, ds)
  End Sub
#End Region

#Region " Phases "
  ''' <summary>The phases of bill strCoddb that the filters let through, in table CICLI, with the descriptions of work centre and subcontractor.</summary>
  Public Overridable Sub CicliApri(ByVal strDitta As String, ByVal strCodLiv As String, ByVal strFilCodArtPad As String, ByVal strDataValid As String, ByVal strGesvar As String,
                                   ByVal bUsaFiltroPadre As Boolean, ByVal strTipoOpz As String, ByVal strCodart As String, ByVal strFilLotto As String, ByVal strFilCodClienti As String,
                                   ByVal bUsaFiltroCommessa As Boolean, ByVal strFilComm As String, ByVal strCoddb As String, ByRef ds As DataSet)
    Dim lstVal As New List(Of Object) From {strDitta, NTSCStr(If(NTSCStr(strCoddb).Trim <> "", strCoddb, strCodLiv))}
    Dim strSQL As String = "SELECT cicli.*, tabcent.tb_descent AS xx_codcent, tablavo.tb_deslavo AS xx_codlavo, terz.an_descr1 AS xx_codterz," &
      " cli.an_descr1 AS xx_ddcoclie, commess.co_descr1 AS xx_ddcommeca, CAST(NULL AS varchar(50)) AS xx_magcent, CAST(NULL AS varchar(50)) AS xx_magtran," &
      " CAST(NULL AS varchar(255)) AS xx_valchia FROM cicli" &
      " LEFT JOIN tabcent ON tabcent.codditt = cicli.codditt AND tabcent.tb_codcent = cicli.dd_codcent" &
      " LEFT JOIN tablavo ON tablavo.codditt = cicli.codditt AND tablavo.tb_codlavo = cicli.dd_codlavo" &
      " LEFT JOIN anagra terz ON terz.codditt = cicli.codditt AND terz.an_conto = cicli.dd_terzista" &
      " LEFT JOIN anagra cli ON cli.codditt = cicli.codditt AND cli.an_conto = cicli.dd_coclie" &
      " LEFT JOIN commess ON commess.codditt = cicli.codditt AND commess.co_comme = cicli.dd_commeca" &
      " WHERE cicli.codditt = @p0 AND cicli.dd_coddb = @p1" &
      FiltriRighe("dd_", strDataValid, bUsaFiltroCommessa, strFilComm, strFilCodClienti, lstVal)
    If bUsaFiltroPadre AndAlso NTSCStr(strFilCodArtPad).Trim <> "" Then
      strSQL &= " AND @p" & lstVal.Count & " LIKE RTRIM(COALESCE(cicli.dd_filtart, '%'))" : lstVal.Add(NTSCStr(strCodart).Trim)
    End If
    InDs(ds, "CICLI", Tab(strSQL & " ORDER BY cicli.dd_riga", lstVal.ToArray))
  End Sub

  Public Overridable Sub GetMaxCicli(ByVal strDitta As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "CICLI", Tab("SELECT MAX(dd_riga) AS xx_maxriga FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 HAVING COUNT(*) > 0", strDitta, strCoddb))
  End Sub

  Public Overridable Sub RigheInserisciCicliGetCicli(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String, ByRef ds As DataSet)
    InDs(ds, "CICLI", Tab("SELECT dd_riga FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_riga < @p2 ORDER BY dd_riga DESC LIMIT 1", strDitta, strCoddb, NTSCDec(strRiga)))
  End Sub

  Public Overridable Sub RigheInserisciCicliGetCicli2(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    InDs(ds, "CICLI", Tab("SELECT dd_riga FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_riga = @p2", strDitta, strCoddb, dRiga))
  End Sub

  ''' <summary>Inserts phase row dRiga as a copy of phase row strRiga (an empty phase when there is none).</summary>
  Public Overridable Sub RigheInserisciCicli(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strRiga As String)
    Dim dtt As DataTable = Tab("SELECT * FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_riga = @p2", strDitta, strCoddb, NTSCDec(strRiga))
    If dtt.Rows.Count > 0 Then
      Copia(dtt.Rows(0), "cicli", New Dictionary(Of String, Object) From {{"dd_riga", dRiga}})
    Else
      ExecutePar("INSERT INTO cicli (codditt, dd_coddb, dd_riga) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga)
    End If
  End Sub

  Public Overridable Sub RigheVuoteCicliGetCicli(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String, ByRef ds As DataSet)
    RigheInserisciCicliGetCicli(strDitta, strCoddb, strRiga, ds)
  End Sub

  Public Overridable Sub RigheVuoteCicliGetCicli2(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    RigheInserisciCicliGetCicli2(strDitta, strCoddb, dRiga, ds)
  End Sub

  ''' <summary>Before a phase row goes: its key values (ciclichi) go with it.</summary>
  Public Overridable Sub CicliBeforeDelete(ByVal strDitta As String, ByVal ds As DataSet, ByVal dtr As DataRow, ByRef dtt As DataTable)
    Dim v As DataRowVersion = If(dtr.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)
    ExecutePar("DELETE FROM ciclichi WHERE codditt = @p0 AND ddc_coddb = @p1 AND ddc_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(dtr("dd_coddb", v)), NTSCDec(dtr("dd_riga", v)))
  End Sub

  Public Overridable Sub InserisciDaCommessaCicliCheckComm(ByVal strDitta As String, ByVal strComm As String, ByVal strCoddb As String, ByRef ds As DataSet)
    InDs(ds, "CICLI", Tab("SELECT dd_riga FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_commeca = @p2", strDitta, strCoddb, NTSCInt(strComm)))
  End Sub

  Public Overridable Sub InserisciDaCommessaCicliSelect(ByVal strDitta As String, ByVal strCoddb As String, ByVal nComm As Integer, ByRef dsRighe As DataSet, ByRef ds As DataSet)
    InDs(dsRighe, "CICLI", Tab("SELECT COALESCE(MAX(dd_riga), 0) AS dd_riga FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1", strDitta, strCoddb))
    InDs(ds, "CICLI", Tab("SELECT * FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_commeca = @p2 ORDER BY dd_riga", strDitta, strCoddb, nComm))
  End Sub

  Public Overridable Sub InserisciDaCommessaCicliInsert(ByVal strDitta As String, ByVal strComm As String, ByVal dRiga As Decimal, ByVal dtr As DataRow)
    Copia(dtr, "cicli", New Dictionary(Of String, Object) From {{"dd_riga", dRiga}, {"dd_commeca", NTSCInt(strComm)}})
  End Sub

  ''' <summary>
  ''' Gives bill strCoddb the phases of its article (artfasi) it doesn't have yet, as phase rows
  ''' from dRigaIni on, valid from dInizio, on job strComm and customer strClienti.
  ''' </summary>
  Public Overridable Function RecordImportaFasi(ByVal strDitta As String, ByVal strCoddb As String, ByVal dInizio As Date, ByVal strComm As String, ByVal strClienti As String,
                                                ByVal dRigaIni As Decimal) As Boolean
    Dim dRiga As Decimal = dRigaIni
    For Each dtr As DataRow In Tab("SELECT af_fase, af_codlavo FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase NOT IN" &
                                   " (SELECT dd_fase FROM cicli WHERE codditt = @p0 AND dd_coddb = @p1 AND dd_fase IS NOT NULL) ORDER BY af_fase", strDitta, strCoddb).Rows
      ExecutePar("INSERT INTO cicli (codditt, dd_coddb, dd_riga, dd_fase, dd_codlavo, dd_dtinval, dd_commeca, dd_coclie) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                 CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, dRiga, NTSCInt(dtr!af_fase), NTSCInt(dtr!af_codlavo), dInizio, NTSCInt(strComm), NTSCInt(strClienti))
      dRiga += 1
    Next
    Return True
  End Function
#End Region

#Region " Pairings, key values, sizes "
  ''' <summary>The variant pairings (MOVDISTC) of material row dRiga of bill strCoddb.</summary>
  Public Overridable Function AbtcGetData(ByVal strDitta As String, ByVal strCoddb As String, ByVal strCodfigli As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    InDs(ds, "MOVDISTC", Tab("SELECT movdistc.*, CAST(NULL AS varchar(50)) AS xx_tccodvarp, CAST(NULL AS varchar(50)) AS xx_tccodvarf FROM movdistc" &
                             " WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2 ORDER BY mdc_rigaa", strDitta, strCoddb, dRiga))
    Return True
  End Function

  ''' <summary>The size pairings (MOVDISTT) of material row dRiga of bill strCoddb.</summary>
  Public Overridable Function AbttGetData(ByVal strDitta As String, ByVal strCoddb As String, ByVal strCodfigli As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    InDs(ds, "MOVDISTT", Tab("SELECT movdistt.*, CAST(NULL AS varchar(50)) AS xx_tccodvarf FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1 AND mdt_riga = @p2 ORDER BY mdt_rigaa",
                             strDitta, strCoddb, dRiga))
    Return True
  End Function

  Public Overridable Sub GetMaxMovdistc(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    InDs(ds, "MOVDISTC", Tab("SELECT MAX(mdc_rigaa) AS xx_maxriga FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2 HAVING COUNT(*) > 0", strDitta, strCoddb, dRiga))
  End Sub

  Public Overridable Sub GetMaxMovdistt(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet)
    InDs(ds, "MOVDISTT", Tab("SELECT MAX(mdt_rigaa) AS xx_maxriga FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1 AND mdt_riga = @p2 HAVING COUNT(*) > 0", strDitta, strCoddb, dRiga))
  End Sub

  ''' <summary>The pairing of parent variant strVarp on material row dRiga, if there is one.</summary>
  Public Overridable Sub GetMovdistc(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strVarp As String, ByRef ds As DataSet)
    InDs(ds, "MOVDISTC", Tab("SELECT * FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2 AND mdc_tccodvarp = @p3", strDitta, strCoddb, dRiga, strVarp))
  End Sub

  ''' <summary>Variant strCodvar of article strCodart (artvar, under the article's root), in table ARTVAR.</summary>
  Public Overridable Sub GetDescrArtval(ByVal strDitta As String, ByVal strCodart As String, ByVal strCodvar As String, ByRef ds As DataSet)
    InDs(ds, "ARTVAR", Tab("SELECT * FROM artvar WHERE codditt = @p0 AND arv_codvar = @p2 AND arv_codroot = COALESCE(NULLIF(RTRIM((SELECT ar_codroot FROM artico" &
                           " WHERE codditt = @p0 AND ar_codart = @p1)), ''), @p1)", strDitta, NTSCStr(strCodart).Trim, strCodvar))
  End Sub

  ''' <summary>Size variant strCodvar of article strCodart (the sizes of its size table), in table ARTVAR.</summary>
  Public Overridable Sub GetDescrArtval2(ByVal strDitta As String, ByVal strCodart As String, ByVal strCodvar As String, ByRef ds As DataSet)
    InDs(ds, "ARTVAR", Tab("SELECT tabtagl.* FROM artico INNER JOIN tabtagl ON tabtagl.codditt = artico.codditt AND tabtagl.tb_codtagl = artico.ar_codtagl" &
                           " WHERE artico.codditt = @p0 AND artico.ar_codart = @p1 AND CAST(tabtagl.tb_indtagl AS varchar(10)) = @p2", strDitta, NTSCStr(strCodart).Trim, NTSCStr(strCodvar).Trim))
  End Sub

  ''' <summary>The sizes of article strCodart (its size table): index and name.</summary>
  Public Overridable Sub CaricaDescrizioniTaglie(ByVal strDitta As String, ByVal strCodart As String, ByRef dtt As DataTable)
    dtt = Tab("SELECT tabtagl.tb_indtagl, tabtagl.tb_dest FROM artico INNER JOIN tabtagl ON tabtagl.codditt = artico.codditt AND tabtagl.tb_codtagl = artico.ar_codtagl" &
              " WHERE artico.codditt = @p0 AND artico.ar_codart = @p1 ORDER BY tabtagl.tb_indtagl", strDitta, strCodart)
  End Sub

  ''' <summary>As CaricaDescrizioniTaglie, with a first row 0 for "no size" (tb_dest0).</summary>
  Public Overridable Sub CaricaDescrizioniTaglie2(ByVal strDitta As String, ByVal strCodart As String, ByRef dtt As DataTable)
    dtt = Tab("SELECT 0 AS tb_indtagl, '' AS tb_dest, '' AS tb_dest0 UNION ALL SELECT tabtagl.tb_indtagl, tabtagl.tb_dest, tabtagl.tb_dest FROM artico" &
              " INNER JOIN tabtagl ON tabtagl.codditt = artico.codditt AND tabtagl.tb_codtagl = artico.ar_codtagl WHERE artico.codditt = @p0 AND artico.ar_codart = @p1 ORDER BY 1", strDitta, strCodart)
  End Sub

  ''' <summary>Both pairings (MOVDISTC and MOVDISTT) of material row dRiga of bill strCoddb.</summary>
  Public Overridable Function LeggiAbbinamenti(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    AbtcGetData(strDitta, strCoddb, "", dRiga, ds)
    AbttGetData(strDitta, strCoddb, "", dRiga, ds)
    Return True
  End Function

  ''' <summary>
  ''' Copies the pairings of material row dRiga of bill strCoddb onto row dRiga2 of bill
  ''' strCoddb2 (sizes with bTaglie, variants with bColori), replacing what it had. strMsg: the
  ''' outcome; strMsg2: what was not copied; strMsg0: set when there was nothing to copy.
  ''' </summary>
  Public Overridable Function CopiaAbbinamenti(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strCoddb2 As String, ByVal dRiga2 As Decimal,
                                               ByVal bTaglie As Boolean, ByVal bColori As Boolean, ByRef strMsg As String, ByRef strCodfiglio2 As String,
                                               ByRef strMsg2 As String, ByRef strMsg0 As String) As Boolean
    Dim ds As DataSet = Nothing
    Dim nCopiate As Integer = 0
    LeggiAbbinamenti(strDitta, strCoddb, dRiga, ds)
    strMsg = "" : strMsg2 = "" : strMsg0 = ""
    Dim dttFiglio As DataTable = Tab("SELECT md_codfigli FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_riga = @p2", strDitta, strCoddb2, dRiga2)
    strCodfiglio2 = If(dttFiglio.Rows.Count > 0, NTSCStr(dttFiglio.Rows(0)!md_codfigli), "")
    If bColori Then
      ExecutePar("DELETE FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb2, dRiga2)
      For Each dtr As DataRow In ds.Tables("MOVDISTC").Rows
        Dim dtt As DataTable = dtr.Table.Copy
        dtt.Columns.Remove("xx_tccodvarp") : dtt.Columns.Remove("xx_tccodvarf")
        Copia(dtt.Rows(ds.Tables("MOVDISTC").Rows.IndexOf(dtr)), "movdistc", New Dictionary(Of String, Object) From {{"mdc_coddb", strCoddb2}, {"mdc_riga", dRiga2}})
        nCopiate += 1
      Next
    ElseIf ds.Tables("MOVDISTC").Rows.Count > 0 Then
      strMsg2 &= "Abbinamenti varianti non copiati." & vbCrLf
    End If
    If bTaglie Then
      ExecutePar("DELETE FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1 AND mdt_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb2, dRiga2)
      For Each dtr As DataRow In ds.Tables("MOVDISTT").Rows
        Dim dtt As DataTable = dtr.Table.Copy
        dtt.Columns.Remove("xx_tccodvarf")
        Copia(dtt.Rows(ds.Tables("MOVDISTT").Rows.IndexOf(dtr)), "movdistt", New Dictionary(Of String, Object) From {{"mdt_coddb", strCoddb2}, {"mdt_riga", dRiga2}})
        nCopiate += 1
      Next
    ElseIf ds.Tables("MOVDISTT").Rows.Count > 0 Then
      strMsg2 &= "Abbinamenti taglie non copiati." & vbCrLf
    End If
    If ds.Tables("MOVDISTC").Rows.Count + ds.Tables("MOVDISTT").Rows.Count = 0 Then strMsg0 = "Nessun abbinamento da copiare."
    strMsg = nCopiate.ToString & " abbinamenti copiati."
    Return True
  End Function

  ''' <summary>Value strValchia of key strCodchia (chipers), in table CHIPERS.</summary>
  Public Overridable Sub GetChipers(ByVal strDitta As String, ByVal strCodchia As String, ByVal strValchia As String, ByRef ds As DataSet)
    InDs(ds, "CHIPERS", Tab("SELECT * FROM chipers WHERE codditt = @p0 AND cp_codchia = @p1 AND cp_valchia = @p2", strDitta, strCodchia, strValchia))
  End Sub

  ''' <summary>The key values of material row dRiga (MOVDICHI).</summary>
  Public Overridable Function GetDataChmo(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    InDs(ds, "MOVDICHI", Tab("SELECT movdichi.*, chipers.cp_desvalchia AS xx_valchia FROM movdichi LEFT JOIN chipers ON chipers.codditt = movdichi.codditt" &
                             " AND chipers.cp_codchia = movdichi.mdc_codchia AND chipers.cp_valchia = movdichi.mdc_valchia" &
                             " WHERE movdichi.codditt = @p0 AND movdichi.mdc_coddb = @p1 AND movdichi.mdc_riga = @p2", strDitta, strCoddb, dRiga))
    Return True
  End Function

  ''' <summary>The key values of phase row dRiga (CICLICHI).</summary>
  Public Overridable Function GetDataChci(ByVal strDitta As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    InDs(ds, "CICLICHI", Tab("SELECT ciclichi.*, chipers.cp_desvalchia AS xx_valchia FROM ciclichi LEFT JOIN chipers ON chipers.codditt = ciclichi.codditt" &
                             " AND chipers.cp_codchia = ciclichi.ddc_codchia AND chipers.cp_valchia = ciclichi.ddc_valchia" &
                             " WHERE ciclichi.codditt = @p0 AND ciclichi.ddc_coddb = @p1 AND ciclichi.ddc_riga = @p2", strDitta, strCoddb, dRiga))
    Return True
  End Function

  ''' <summary>Material rows keep their pairings by md_riga: deleting a row removes them (see MovdisBeforeDelete).</summary>
  Public Overridable Sub DeleteMovdistc(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String)
    ExecutePar("DELETE FROM movdistc WHERE codditt = @p0 AND mdc_coddb = @p1 AND mdc_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, NTSCDec(strRiga))
  End Sub

  Public Overridable Sub DeleteMovdistt(ByVal strDitta As String, ByVal strCoddb As String, ByVal strRiga As String)
    ExecutePar("DELETE FROM movdistt WHERE codditt = @p0 AND mdt_coddb = @p1 AND mdt_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCoddb, NTSCDec(strRiga))
  End Sub
#End Region
End Class
