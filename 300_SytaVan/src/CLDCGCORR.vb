Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The data class of 080 (CLECGCORR, a month of daily retail takings): the VAT of an amount
''' (CalcolaIva, Scorporo) by the rate of TABCIVA, the default cash account of a reason
''' (CAUCSET), the VAT register's activity (TABDURI, TABATTI), and the registrations that it
''' writes to PRINOT and MOVIVA.
''' </summary>
Public Class CLDCGCORR
  Inherits CLD__BASE

  Public Overrides Sub Init(ByVal Applic As CLE__APP)
    MyBase.Init(Applic)
  End Sub

  ''' <summary>The rate (tb_aliq) of VAT code nCodiva, 0 when there is none.</summary>
  Private Function Aliquota(ByVal nCodiva As Integer) As Decimal
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, nCodiva)
    Return If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!tb_aliq), 0D)
  End Function

  ''' <summary>The VAT on taxable dImponibile at the rate of code nCodiva, rounded to nDec decimals (22% of 100 is 22).</summary>
  Public Overridable Function CalcolaIva(ByVal dImponibile As Decimal, ByVal nCodiva As Integer, ByVal nDec As Integer) As Decimal
    Return Math.Round(dImponibile * Aliquota(nCodiva) / 100D, nDec, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>
  ''' Splits the gross dTotale at the rate of code nCodiva into taxable dImponibile (rounded to
  ''' nDec) and VAT dIva, the rest: 122 at 22% gives 100 and 22.
  ''' </summary>
  Public Overridable Sub Scorporo(ByVal dTotale As Decimal, ByVal nCodiva As Integer, ByRef dImponibile As Decimal, ByRef dIva As Decimal, ByVal nDec As Integer)
    dImponibile = Math.Round(dTotale * 100D / (100D + Aliquota(nCodiva)), nDec, MidpointRounding.AwayFromZero)
    dIva = dTotale - dImponibile
  End Sub

  ''' <summary>The account of reason nCodcaus's first debit line in CAUCSET (its cash account) into lConto, 0 when it has none.</summary>
  Public Overridable Function GetCassaFromCaucset(ByVal strDitta As String, ByVal nCodcaus As Integer, ByRef lConto As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT cs_cd FROM caucset WHERE cs_codcauc = @p0 AND cs_darave = 'D' AND COALESCE(cs_cd, 0) <> 0" &
                                            " AND COALESCE(cs_deleted, 'N') <> 'S' ORDER BY cs_order, cs_riga", CLE__APP.DBTIPO.DBAZI, nCodcaus)
    lConto = If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!cs_cd), 0)
    Return True
  End Function

  ''' <summary>
  ''' The VAT register strTipreg/nRegiva of year nAnno with the activity that owns it: the TABDURI
  ''' row (tb_ftfig, a register of notional invoices) joined to its TABATTI activity; no row when
  ''' the register belongs to no activity.
  ''' </summary>
  Public Overridable Function GetTabduriTabatti(ByVal strDitta As String, ByVal strTipreg As String, ByVal nRegiva As Integer, ByVal nAnno As Integer,
                                                ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT tabduri.*, tabatti.tb_codatti FROM tabduri INNER JOIN tabatti ON tabatti.codditt = tabduri.codditt" &
                              " AND tabatti.tb_codatti = tabduri.tb_ucodatti WHERE tabduri.codditt = @p0 AND tabduri.tb_utipreg = @p1" &
                              " AND tabduri.tb_unumreg = @p2 AND tabduri.tb_anno = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, strTipreg, nRegiva, nAnno)
    Return True
  End Function

  ''' <summary>The empty PRINOT and MOVIVA tables of ds, as the database holds them.</summary>
  Public Overridable Function GetPrinotStructure(ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = Nothing
    For Each strTab As String In New String() {"PRINOT", "MOVIVA"}
      GetTableStructure(strTab, False, dtt)
      If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
      dtt.DataSet.Tables.Remove(dtt)
      ds.Tables.Add(dtt)
    Next
    Return True
  End Function

  ''' <summary>The registration rows (PRINOT) of all companies, for the demo limit.</summary>
  Public Overridable Function GetPrinotNRecord() As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) FROM prinot", CLE__APP.DBTIPO.DBAZI).Rows(0)(0))
  End Function

  ''' <summary>
  ''' Writes one day's registration in a transaction: its PRINOT rows and their VAT rows (MOVIVA).
  ''' The rows carry strPnint in pn_integr and mi_integr as the entity set it.
  ''' </summary>
  Public Overridable Function CreaRegistrazione(ByVal strDitta As String, ByVal dttPrinot As DataTable, ByVal dttMoviva As DataTable,
                                                ByVal strPnint As String, ByVal strDatreg As String) As Boolean
    Dim dbConn As DbConnection = Nothing
    Try
      dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
      ApriTrans(dbConn)
      For Each dtr As DataRow In dttPrinot.Rows
        Inserisci(dbConn, "prinot", dtr)
      Next
      For Each dtr As DataRow In dttMoviva.Rows
        Inserisci(dbConn, "moviva", dtr)
      Next
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Finally
      If dbConn IsNot Nothing Then ChiudiDB(dbConn)
    End Try
  End Function

  ''' <summary>Inserts dtr into strTabella: its columns that are set, values as parameters.</summary>
  Private Sub Inserisci(ByVal dbConn As DbConnection, ByVal strTabella As String, ByVal dtr As DataRow)
    Dim lstCol As New List(Of String)
    Dim lstPar As New List(Of String)
    Dim lstVal As New List(Of Object)
    For Each dc As DataColumn In dtr.Table.Columns
      If dtr(dc) Is DBNull.Value Then Continue For
      lstPar.Add("@p" & lstCol.Count)
      lstCol.Add(dc.ColumnName)
      lstVal.Add(dtr(dc))
    Next
    Using cmd As DbCommand = dbConn.CreateCommand
      cmd.CommandText = "INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")"
      If IsInTrans Then cmd.Transaction = traDb
      For i As Integer = 0 To lstVal.Count - 1
        Dim p As DbParameter = cmd.CreateParameter
        p.ParameterName = "@p" & i
        p.Value = lstVal(i)
        cmd.Parameters.Add(p)
      Next
      cmd.ExecuteNonQuery()
    End Using
  End Sub
End Class
