Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data of the POS table screen (FRM__CPOS): the company's payment terminals (TABCPOS) with the
''' descriptions of their debit and credit card payment codes (TABPAGA), their writing, and whether
''' a cash point (TABREPC) still uses one.
''' </summary>
Public Class CLD__CPOS
  Inherits CLD__BASE

  ''' <summary>The POS of strDitta, by code, with xx_cfgnum1 / xx_cfgnum2 the payment descriptions, in dsOut.Tables("TABCPOS").</summary>
  Public Overridable Function LeggiTabCpos(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tabcpos.*, p1.tb_despaga AS xx_cfgnum1, p2.tb_despaga AS xx_cfgnum2 FROM tabcpos " & _
      " LEFT JOIN tabpaga p1 ON p1.tb_codpaga = tabcpos.tb_cfgnum1 LEFT JOIN tabpaga p2 ON p2.tb_codpaga = tabcpos.tb_cfgnum2 " & _
      " WHERE tabcpos.codditt = @p0 ORDER BY tabcpos.tb_codcpos", CLE__APP.DBTIPO.DBAZI, strDitta)
    dtt.TableName = "TABCPOS"
    If dsOut Is Nothing Then dsOut = New DataSet
    If dsOut.Tables.Contains("TABCPOS") Then dsOut.Tables.Remove("TABCPOS")
    dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The description of payment code nCodpaga; "" when there is none.</summary>
  Public Overridable Function DescrPagamento(ByVal nCodpaga As Integer, ByRef strDescr As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_despaga FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, nCodpaga)
    If dtt.Rows.Count = 0 Then Return False
    strDescr = NTSCStr(dtt.Rows(0)!tb_despaga)
    Return True
  End Function

  ''' <summary>True when a cash point of strDitta (TABREPC.tb_codcpos) is set on POS nCodcpos.</summary>
  Public Overridable Function POSInUso(ByVal strDitta As String, ByVal nCodcpos As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tb_codrepc FROM tabrepc WHERE codditt = @p0 AND tb_codcpos = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodcpos).Rows.Count > 0
  End Function

  ''' <summary>True when POS nCodcpos of strDitta is already in TABCPOS.</summary>
  Public Overridable Function EsistePOS(ByVal strDitta As String, ByVal nCodcpos As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tb_codcpos FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodcpos).Rows.Count > 0
  End Function

  ''' <summary>Writes the added, changed and deleted rows of dtt (the xx_ columns are read only) to TABCPOS of strDitta.</summary>
  Public Overridable Function ScriviTabCpos(ByVal strDitta As String, ByVal dtt As DataTable) As Boolean
    For Each dr As DataRow In dtt.Rows
      ' The screen's fields write through the row's view, which keeps them as an edit in progress: ended here.
      If dr.RowState <> DataRowState.Deleted AndAlso dr.HasVersion(DataRowVersion.Proposed) Then dr.EndEdit()
      Select Case dr.RowState
        Case DataRowState.Deleted
          ExecutePar("DELETE FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(dr("tb_codcpos", DataRowVersion.Original)))
        Case DataRowState.Added
          ExecutePar("INSERT INTO tabcpos (codditt, tb_codcpos, tb_descpos, tb_filein, tb_fileout, tb_timeout, tb_bloccapaga, tb_cfgnum1, tb_cfgnum2) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", _
            CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(dr!tb_codcpos), NTSCStr(dr!tb_descpos), NTSCStr(dr!tb_filein), NTSCStr(dr!tb_fileout), NTSCInt(dr!tb_timeout), NTSCStr(dr!tb_bloccapaga), NTSCInt(dr!tb_cfgnum1), NTSCInt(dr!tb_cfgnum2))
        Case DataRowState.Modified
          ExecutePar("UPDATE tabcpos SET tb_codcpos = @p1, tb_descpos = @p2, tb_filein = @p3, tb_fileout = @p4, tb_timeout = @p5, tb_bloccapaga = @p6, tb_cfgnum1 = @p7, tb_cfgnum2 = @p8 WHERE codditt = @p0 AND tb_codcpos = @p9", _
            CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(dr!tb_codcpos), NTSCStr(dr!tb_descpos), NTSCStr(dr!tb_filein), NTSCStr(dr!tb_fileout), NTSCInt(dr!tb_timeout), NTSCStr(dr!tb_bloccapaga), NTSCInt(dr!tb_cfgnum1), NTSCInt(dr!tb_cfgnum2), NTSCInt(dr("tb_codcpos", DataRowVersion.Original)))
      End Select
    Next
    dtt.AcceptChanges()
    Return True
  End Function
End Class
