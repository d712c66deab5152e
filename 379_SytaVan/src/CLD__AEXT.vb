Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the extra-field definitions (TABAEXT, one row per company and record type) and
''' of the extra-field rows they describe (ANAEXT), for CLE__AEXT and the form 058 FRM__AEXT.
''' </summary>
Public Class CLD__AEXT
  Inherits CLD__BASE

  ''' <summary>Fills dsOut with the table TABAEXT holding the definition of record type strTipork of the company (none or one row).</summary>
  Public Overridable Function LeggiTabaext(ByVal strDitta As String, ByVal strTipork As String, ByRef dsOut As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM tabaext WHERE codditt = @p0 AND tb_tipork = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork)
    dtt.TableName = "TABAEXT"
    If dsOut Is Nothing Then dsOut = New DataSet
    If dsOut.Tables.Contains("TABAEXT") Then dsOut.Tables.Remove("TABAEXT")
    dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The record types (tb_tipork) that have a definition in the company.</summary>
  Public Overridable Function LeggiTipiDefiniti(ByVal strDitta As String) As DataTable
    Return OpenRecordsetPar("SELECT tb_tipork FROM tabaext WHERE codditt = @p0 ORDER BY tb_tipork", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>How many extra-field rows (ANAEXT) of record type strTipork the company holds.</summary>
  Public Overridable Function ContaAnaext(ByVal strDitta As String, ByVal strTipork As String) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS conta FROM anaext WHERE codditt = @p0 AND ax_tipork = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork).Rows(0)!conta)
  End Function

  ''' <summary>
  ''' The records of type strTipork, as the keys of their ANAEXT row: customers (C) and suppliers
  ''' (F) from ANAGRA, their other destinations (D, E) from DESTDIV, leads (L) from LEADS, serial
  ''' numbers (M) from NNMATRICS, locations (U) from ANAUBIC. "" for a type with no records of its own.
  ''' </summary>
  Protected Overridable Function QueryOrigine(ByVal strTipork As String) As String
    Select Case strTipork
      Case "C", "F"
        Return "SELECT an_conto AS conto, 0 AS coddest, 0 AS codlead, ' ' AS codart, ' ' AS matric, 0 AS magaz, ' ' AS ubicaz" &
          " FROM anagra WHERE codditt = @p0 AND an_tipo = @p1"
      Case "D", "E"
        Return "SELECT destdiv.dd_conto AS conto, destdiv.dd_coddest AS coddest, 0 AS codlead, ' ' AS codart, ' ' AS matric, 0 AS magaz, ' ' AS ubicaz" &
          " FROM destdiv INNER JOIN anagra ON anagra.codditt = destdiv.codditt AND anagra.an_conto = destdiv.dd_conto" &
          " WHERE destdiv.codditt = @p0 AND anagra.an_tipo = " & If(strTipork = "D", "'C'", "'F'")
      Case "L"
        Return "SELECT 0 AS conto, 0 AS coddest, le_codlead AS codlead, ' ' AS codart, ' ' AS matric, 0 AS magaz, ' ' AS ubicaz FROM leads WHERE codditt = @p0"
      Case "M"
        Return "SELECT DISTINCT 0 AS conto, 0 AS coddest, 0 AS codlead, rl_codart AS codart, rl_matric AS matric, 0 AS magaz, ' ' AS ubicaz FROM nnmatrics WHERE codditt = @p0"
      Case "U"
        Return "SELECT DISTINCT 0 AS conto, 0 AS coddest, 0 AS codlead, ' ' AS codart, ' ' AS matric, au_magaz AS magaz, au_ubicaz AS ubicaz FROM anaubic WHERE codditt = @p0"
    End Select
    Return ""
  End Function

  ''' <summary>How many records of type strTipork the company holds (0 for a type with none of its own).</summary>
  Public Overridable Function ContaOrigine(ByVal strDitta As String, ByVal strTipork As String) As Integer
    Dim strSQL As String = QueryOrigine(strTipork)
    If strSQL = "" Then Return 0
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS conta FROM (" & strSQL & ") o", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork).Rows(0)!conta)
  End Function

  ''' <summary>
  ''' Gives every record of type strTipork that has none an empty ANAEXT row (its key, ax_tipork,
  ''' the date and the operator strOpnome). Returns how many rows it wrote.
  ''' </summary>
  Public Overridable Function GeneraAnaext(ByVal strDitta As String, ByVal strTipork As String, ByVal strOpnome As String) As Integer
    Dim strSQL As String = QueryOrigine(strTipork)
    If strSQL = "" Then Return 0
    Return ExecutePar("INSERT INTO anaext (codditt, ax_conto, ax_coddest, ax_codlead, ax_tipork, ax_codart, ax_matric, ax_magaz, ax_ubicaz, ax_ultagg, ax_opnome)" &
      " SELECT @p0, o.conto, o.coddest, o.codlead, @p1, o.codart, o.matric, o.magaz, o.ubicaz, @p2, @p3 FROM (" & strSQL & ") o" &
      " WHERE NOT EXISTS (SELECT 1 FROM anaext x WHERE x.codditt = @p0 AND x.ax_tipork = @p1 AND x.ax_conto = o.conto" &
      " AND x.ax_coddest = o.coddest AND x.ax_codlead = o.codlead AND COALESCE(x.ax_codart, ' ') = o.codart AND COALESCE(x.ax_matric, ' ') = o.matric" &
      " AND COALESCE(x.ax_magaz, 0) = o.magaz AND COALESCE(x.ax_ubicaz, ' ') = o.ubicaz)",
      CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, Now, strOpnome)
  End Function
End Class
