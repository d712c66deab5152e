Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the payment terms (TABPAGA, one table for all companies, with its six
''' instalment rows as columns _1 to _6), for CLE__PAGA and the form 066 FRM__PAGA.
''' </summary>
Public Class CLD__PAGA
  Inherits CLD__BASE

  ''' <summary>
  ''' Fills dsOut with every payment term, ordered by code, in the table TABPAGA, with the
  ''' descriptions of the linked codes as xx_ columns: counter-account (tabcove of the company),
  ''' sub-type (tabstpg) and intrastat collection mode (tabmodi).
  ''' </summary>
  Public Overridable Function LeggiTabPaga(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = "SELECT tabpaga.*, tabcove.tb_descove AS xx_concassp, tabstpg.tb_desstpg AS xx_codstpg, tabmodi.tb_desmodi AS xx_codmodi" &
      " FROM tabpaga" &
      " LEFT JOIN tabcove ON tabcove.codditt = @p0 AND tabcove.tb_codcove = tabpaga.tb_concassp" &
      " LEFT JOIN tabstpg ON tabstpg.tb_codstpg = tabpaga.tb_codstpg" &
      " LEFT JOIN tabmodi ON tabmodi.tb_codmodi = tabpaga.tb_codmodi" &
      " ORDER BY tabpaga.tb_codpaga"
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
    dtt.TableName = "TABPAGA"
    ' The payment type and the due-date type are numeric in the table but the form's lists hold
    ' whole numbers: they are read as Integer, so that a stored 2 picks list item 2.
    For Each strCol As String In New String() {"tb_tippaga", "tb_decpaga"}
      Dim dcOld As DataColumn = dtt.Columns(strCol)
      If dcOld Is Nothing OrElse dcOld.DataType Is GetType(Integer) Then Continue For
      Dim dcNew As DataColumn = dtt.Columns.Add(strCol & "_int", GetType(Integer))
      For Each dtr As DataRow In dtt.Rows
        If Not IsDBNull(dtr(dcOld)) Then dtr(dcNew) = NTSCInt(dtr(dcOld))
      Next
      Dim nOrd As Integer = dcOld.Ordinal
      dtt.Columns.Remove(dcOld)
      dcNew.ColumnName = strCol
      dcNew.SetOrdinal(nOrd)
    Next
    dtt.AcceptChanges()
    dsOut = New DataSet
    dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>
  ''' Looks for the payment code in the tables that use it (customers/suppliers, documents,
  ''' orders, instalments, of any company). Returns False with strMsg naming the first use found.
  ''' </summary>
  Public Overridable Function TestPreCancella(ByVal nCodpaga As Integer, ByRef strMsg As String) As Boolean
    Dim usi()() As String = {
      New String() {"anagra", "an_codpag", "Anagrafica clienti/fornitori (ANAGRA)", "an_conto"},
      New String() {"testmag", "tm_codpaga", "Documenti di magazzino (TESTMAG)", "tm_numdoc"},
      New String() {"testord", "td_codpaga", "Ordini (TESTORD)", "td_numord"},
      New String() {"scaden", "sc_codpaga", "Scadenzario (SCADEN)", "sc_conto"}}
    For Each uso As String() In usi
      Dim dtt As DataTable = OpenRecordsetPar("SELECT TOP 1 codditt, " & uso(3) & " FROM " & uso(0) & " WHERE " & uso(1) & " = @p0", CLE__APP.DBTIPO.DBAZI, nCodpaga)
      If dtt.Rows.Count > 0 Then
        strMsg = uso(2) & ": " & uso(3) & " " & NTSCStr(dtt.Rows(0)(1)) & " (ditta " & NTSCStr(dtt.Rows(0)("codditt")) & ")"
        Return False
      End If
    Next
    Return True
  End Function

  ''' <summary>The descriptions of payment nCodpaga in the other languages (TABPALI), with the language name.</summary>
  Public Overridable Function LeggiLingue(ByVal nCodpaga As Integer) As DataTable
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tabling.tb_codling, tabling.tb_desling AS xx_desling, tabpali.tb_despaga" &
      " FROM tabling LEFT JOIN tabpali ON tabpali.tb_codling = tabling.tb_codling AND tabpali.tb_codpaga = @p0" &
      " ORDER BY tabling.tb_codling", CLE__APP.DBTIPO.DBAZI, nCodpaga)
    dtt.TableName = "TABPALI"
    Return dtt
  End Function

  ''' <summary>Writes the language descriptions of payment nCodpaga: a blank one is removed.</summary>
  Public Overridable Function ScriviLingue(ByVal nCodpaga As Integer, ByVal dtt As DataTable) As Boolean
    For Each dtr As DataRow In dtt.Rows
      ExecutePar("DELETE FROM tabpali WHERE tb_codpaga = @p0 AND tb_codling = @p1", CLE__APP.DBTIPO.DBAZI, nCodpaga, NTSCInt(dtr("tb_codling")))
      If NTSCStr(dtr("tb_despaga")).Trim <> "" Then
        ExecutePar("INSERT INTO tabpali (tb_codpaga, tb_codling, tb_despaga) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, nCodpaga, NTSCInt(dtr("tb_codling")), NTSCStr(dtr("tb_despaga")))
      End If
    Next
    Return True
  End Function

  ''' <summary>Copies the language descriptions of payment nCodOld to nCodNew.</summary>
  Public Overridable Function DuplicaLingue(ByVal nCodOld As Integer, ByVal nCodNew As Integer) As Boolean
    ExecutePar("DELETE FROM tabpali WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, nCodNew)
    ExecutePar("INSERT INTO tabpali (tb_codpaga, tb_codling, tb_despaga) SELECT @p0, tb_codling, tb_despaga FROM tabpali WHERE tb_codpaga = @p1", CLE__APP.DBTIPO.DBAZI, nCodNew, nCodOld)
    Return True
  End Function

  ''' <summary>Removes the language descriptions of a deleted payment.</summary>
  Public Overridable Function CancellaLingue(ByVal nCodpaga As Integer) As Boolean
    ExecutePar("DELETE FROM tabpali WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, nCodpaga)
    Return True
  End Function
End Class
