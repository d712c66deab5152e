Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The data class of 052 (CLECSPREP, prepaid support contracts): the contract (NNPREPAG) with the
''' descriptions of its codes, the hours or value already used by the support activities charged
''' to it (ATTCONSCD of ATTCONSC rows with ac_idprepag), and its price list by professional
''' qualification (NNPREQPRO). Hours are kept in hundredths in the table; the entity shows them
''' in hours and minutes (RiempiColonneUnbound), so they are stored back in hundredths.
''' </summary>
Public Class CLDCSPREP
  Inherits CLD__BASE

  Public Overrides Sub Init(ByVal Applic As CLE__APP)
    MyBase.Init(Applic)
  End Sub

  ''' <summary>The destinations (DESTDIV) are looked up for customer strPar1; the other tables as the base does.</summary>
  Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String,
                                       Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing,
                                       Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "",
                                       Optional ByVal dbConn As DbConnection = Nothing) As Boolean
    If strTabella.ToUpper <> "DESTDIV" Then Return MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
    dttOut = OpenRecordsetPar("SELECT * FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strPar1), NTSCInt(strCodice))
    strDescr = If(dttOut.Rows.Count > 0, NTSCStr(dttOut.Rows(0)!dd_nomdest), "")
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>The contract's row with the descriptions of its codes (xx_ columns) and the unbound figures the entity fills.</summary>
  Private Function QueryPrepagato(ByVal strWhere As String) As String
    Return "SELECT nnprepag.*, '' AS xx_conto1, '' AS xx_conto2, 0.0 AS xx_valoreresiduo, 0.0 AS xx_valoreutilizzato," &
           " 0.0 AS xx_qtaoreresiduo, 0.0 AS xx_qtaoreultimate," &
           " COALESCE(destdiv.dd_nomdest, '') AS xx_coddest, COALESCE(tabqpro.tb_desqpro, '') AS xx_codqpro," &
           " COALESCE(organig.og_descont, '') AS xx_opabit, COALESCE(artico.ar_descr, '') AS xx_codart, COALESCE(tabcfam.tb_descfam, '') AS xx_codcfam," &
           " COALESCE(anagca.ac_descr1, '') AS xx_contocontr, COALESCE(tabcena.tb_descena, '') AS xx_codcena, COALESCE(commess.co_descr1, '') AS xx_commeca," &
           " COALESCE(cage1.tb_descage, '') AS xx_codcage, COALESCE(cage2.tb_descage, '') AS xx_codcage2, COALESCE(tabpaga.tb_despaga, '') AS xx_codpaga," &
           " COALESCE(tabcove.tb_descove, '') AS xx_controp, COALESCE(tabciva.tb_desciva, '') AS xx_codiva" &
           " FROM nnprepag" &
           " LEFT JOIN destdiv ON destdiv.codditt = nnprepag.codditt AND destdiv.dd_conto = nnprepag.nnp_conto AND destdiv.dd_coddest = nnprepag.nnp_coddest" &
           " LEFT JOIN tabqpro ON tabqpro.codditt = nnprepag.codditt AND tabqpro.tb_codqpro = nnprepag.nnp_codqpro" &
           " LEFT JOIN organig ON organig.codditt = nnprepag.codditt AND organig.og_progr = nnprepag.nnp_opabit" &
           " LEFT JOIN artico ON artico.codditt = nnprepag.codditt AND artico.ar_codart = nnprepag.nnp_codart" &
           " LEFT JOIN tabcfam ON tabcfam.codditt = nnprepag.codditt AND tabcfam.tb_codcfam = nnprepag.nnp_codcfam" &
           " LEFT JOIN anagca ON anagca.codditt = nnprepag.codditt AND anagca.ac_conto = nnprepag.nnp_contocontr" &
           " LEFT JOIN tabcena ON tabcena.codditt = nnprepag.codditt AND tabcena.tb_codcena = nnprepag.nnp_codcena" &
           " LEFT JOIN commess ON commess.codditt = nnprepag.codditt AND commess.co_comme = nnprepag.nnp_commeca" &
           " LEFT JOIN tabcage cage1 ON cage1.codditt = nnprepag.codditt AND cage1.tb_codcage = nnprepag.nnp_codcage" &
           " LEFT JOIN tabcage cage2 ON cage2.codditt = nnprepag.codditt AND cage2.tb_codcage = nnprepag.nnp_codcage2" &
           " LEFT JOIN tabpaga ON tabpaga.tb_codpaga = nnprepag.nnp_codpaga" &
           " LEFT JOIN tabcove ON tabcove.codditt = nnprepag.codditt AND tabcove.tb_codcove = nnprepag.nnp_controp" &
           " LEFT JOIN tabciva ON tabciva.tb_codciva = nnprepag.nnp_codiva" &
           " WHERE " & strWhere
  End Function

  ''' <summary>Contract lNumprep of the company, as table NNPREPAG of ds (the unbound columns writable).</summary>
  Public Overridable Function GetDataApri(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar(QueryPrepagato("nnprepag.codditt = @p0 AND nnprepag.nnp_numprep = @p1"), CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep)
    MettiInDs(ds, "NNPREPAG", dtt)
    Return True
  End Function

  ''' <summary>The empty NNPREPAG table of ds, for a new contract.</summary>
  Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar(QueryPrepagato("1 = 0"), CLE__APP.DBTIPO.DBAZI)
    MettiInDs(ds, "NNPREPAG", dtt)
    Return True
  End Function

  Private Sub MettiInDs(ByRef ds As DataSet, ByVal strTab As String, ByVal dtt As DataTable)
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
    dtt.TableName = strTab
    For Each dc As DataColumn In dtt.Columns
      dc.ReadOnly = False
      dc.AllowDBNull = True
    Next
    ds.Tables.Add(dtt)
  End Sub

  ''' <summary>
  ''' The sum (Somma) of hours (bValore False, acd_quantfa) or value (acd_valorefa) of the support
  ''' activities charged to contract lNumprep, appended as one row to table ATTCONSCD of ds.
  ''' </summary>
  Private Sub SommaAttivita(ByVal strDitta As String, ByVal lNumprep As Integer, ByVal bValore As Boolean, ByRef ds As DataSet)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT SUM(" & If(bValore, "acd_valorefa", "acd_quantfa") & ") AS Somma FROM attconscd" &
                                            " INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc" &
                                            " WHERE attconscd.codditt = @p0 AND attconscd.acd_tiporiga = 'O' AND attconscd.acd_tipoadde = 'R'" &
                                            " AND attconsc.ac_idprepag = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep)
    If ds Is Nothing Then ds = New DataSet
    If Not ds.Tables.Contains("ATTCONSCD") Then
      dtt.TableName = "ATTCONSCD"
      ds.Tables.Add(dtt)
    Else
      ds.Tables("ATTCONSCD").Rows.Add(dtt.Rows(0)!Somma)
    End If
  End Sub

  Public Overridable Function GetAttconscdSumQuant(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet) As Boolean
    SommaAttivita(strDitta, lNumprep, False, ds)
    Return True
  End Function

  Public Overridable Function GetAttconscdSumVal(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet) As Boolean
    SommaAttivita(strDitta, lNumprep, True, ds)
    Return True
  End Function

  ''' <summary>The used value for a ticket contract (strFattantic "T"), the used hours for the others.</summary>
  Public Overridable Function GetAttconscdSum(ByVal strDitta As String, ByVal lNumprep As Integer, ByVal strFattantic As String, ByRef ds As DataSet) As Boolean
    SommaAttivita(strDitta, lNumprep, strFattantic = "T", ds)
    Return True
  End Function

  ''' <summary>The contract's last update (nnp_ultagg), as table NNPREPAG of ds.</summary>
  Public Overridable Function TimeStamp(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet) As Boolean
    MettiInDs(ds, "NNPREPAG", OpenRecordsetPar("SELECT nnp_ultagg FROM nnprepag WHERE codditt = @p0 AND nnp_numprep = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep))
    Return True
  End Function

  ''' <summary>Contract strNumprep (when it is one), as table NNPREPAG of ds.</summary>
  Public Overridable Function Getprepag(ByVal strDitta As String, ByVal strNumprep As String, ByRef ds As DataSet) As Boolean
    MettiInDs(ds, "NNPREPAG", OpenRecordsetPar(QueryPrepagato("nnprepag.codditt = @p0 AND nnprepag.nnp_numprep = @p1"), CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strNumprep)))
    Return True
  End Function

  ''' <summary>The price list of contract lNumprep by qualification, as table NNPREQPRO of ds (xx_descr the qualification's description).</summary>
  Public Overridable Function GetDataLqpr(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet) As Boolean
    MettiInDs(ds, "NNPREQPRO", OpenRecordsetPar("SELECT nnpreqpro.*, COALESCE(tabqpro.tb_desqpro, '') AS xx_descr FROM nnpreqpro" &
                                                " LEFT JOIN tabqpro ON tabqpro.codditt = nnpreqpro.codditt AND tabqpro.tb_codqpro = nnpreqpro.nnd_codqpro" &
                                                " WHERE nnpreqpro.codditt = @p0 AND nnpreqpro.nnd_numprep = @p1 ORDER BY nnpreqpro.nnd_codqpro", CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep))
    Return True
  End Function

  ''' <summary>
  ''' Writes the contract rows of table NNPREPAG of ds: the new one (bNew, under number lNumprep,
  ''' which becomes the last of counter "GP"), the changed ones, and drops the deleted ones (with
  ''' their price list). Hours go back to hundredths; nnp_ultagg takes the time of the write.
  ''' </summary>
  Public Overridable Function SalvaPrepagato(ByVal strDitta As String, ByVal lNumprep As Integer, ByRef ds As DataSet, ByVal bNew As Boolean) As Boolean
    Dim dttDb As DataTable = OpenRecordsetPar("SELECT * FROM nnprepag WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI)
    Dim dtNow As DateTime = DateTime.Now
    dtNow = dtNow.AddTicks(-(dtNow.Ticks Mod TimeSpan.TicksPerSecond))
    For Each dtr As DataRow In ds.Tables("NNPREPAG").Rows
      Select Case dtr.RowState
        Case DataRowState.Deleted
          CancellaPrepagato(strDitta, NTSCInt(dtr("nnp_numprep", DataRowVersion.Original)), Nothing)
        Case DataRowState.Added, DataRowState.Modified
          Dim lstCol As New List(Of String)
          Dim lstVal As New List(Of Object)
          For Each dc As DataColumn In dttDb.Columns
            Dim strCol As String = dc.ColumnName.ToLower
            If strCol = "codditt" OrElse strCol = "nnp_numprep" OrElse Not ds.Tables("NNPREPAG").Columns.Contains(strCol) Then Continue For
            Dim oVal As Object = dtr(strCol)
            If strCol = "nnp_qtaore" Then oVal = ConvOra60Ora100(NTSCDec(oVal), oApp.NDecSuTempiDiba)
            If strCol = "nnp_ultagg" Then oVal = dtNow
            lstCol.Add(strCol)
            lstVal.Add(oVal)
          Next
          If Not lstCol.Contains("nnp_ultagg") AndAlso dttDb.Columns.Contains("nnp_ultagg") Then
            lstCol.Add("nnp_ultagg")
            lstVal.Add(dtNow)
          End If
          Dim lNum As Integer = If(bNew, lNumprep, NTSCInt(dtr!nnp_numprep))
          If bNew Or dtr.RowState = DataRowState.Added Then
            Dim strPar As New List(Of String)
            For i As Integer = 0 To lstCol.Count + 1
              strPar.Add("@p" & i)
            Next
            lstVal.Insert(0, lNum)
            lstVal.Insert(0, strDitta)
            ExecutePar("INSERT INTO nnprepag (codditt, nnp_numprep, " & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", strPar) & ")",
                       CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
            Dim strErr As String = ""
            AggNuma(strDitta, "GP", " ", 0, lNum, True, True, strErr)
          Else
            Dim lstSet As New List(Of String)
            For i As Integer = 0 To lstCol.Count - 1
              lstSet.Add(lstCol(i) & " = @p" & i)
            Next
            lstVal.Add(strDitta)
            lstVal.Add(lNum)
            ExecutePar("UPDATE nnprepag SET " & String.Join(", ", lstSet) & " WHERE codditt = @p" & lstCol.Count & " AND nnp_numprep = @p" & (lstCol.Count + 1),
                       CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
          End If
      End Select
    Next
    Return True
  End Function

  ''' <summary>Drops contract lNumprep and its price list.</summary>
  Public Overridable Function CancellaPrepagato(ByVal strDitta As String, ByVal lNumprep As Integer, ByVal dbConn As DbConnection) As Boolean
    ExecutePar("DELETE FROM nnpreqpro WHERE codditt = @p0 AND nnd_numprep = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep)
    ExecutePar("DELETE FROM nnprepag WHERE codditt = @p0 AND nnp_numprep = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumprep)
    Return True
  End Function
End Class
