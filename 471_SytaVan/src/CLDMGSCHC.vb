Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' The data of the customer/supplier cards (175 FRMMGSCHC, FRMMGGRCF): the stock movements of the
''' warehouse keys (keymag) with their rows (movmag), heads (testmag), accounts (anagra), articles
''' (artico) and phases (artfasi). The entity hands the selection as a WHERE with @p0.. and its
''' values; the accounts that have movements come first, then the card of one account: one line
''' per article, warehouse, phase and price unit with the quantities and the amount.
''' </summary>
Public Class CLDMGSCHC
  Inherits CLD__BASE

  ''' <summary>The joins every card query stands on.</summary>
  Public Const strFromSchede As String = " FROM keymag" & _
    " INNER JOIN movmag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork AND movmag.mm_anno = keymag.km_anno" & _
    " AND movmag.mm_serie = keymag.km_serie AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga" & _
    " INNER JOIN testmag ON testmag.codditt = keymag.codditt AND testmag.tm_tipork = keymag.km_tipork AND testmag.tm_anno = keymag.km_anno" & _
    " AND testmag.tm_serie = keymag.km_serie AND testmag.tm_numdoc = keymag.km_numdoc" & _
    " INNER JOIN anagra ON anagra.codditt = keymag.codditt AND anagra.an_conto = keymag.km_conto" & _
    " INNER JOIN artico ON artico.codditt = keymag.codditt AND artico.ar_codart = keymag.km_codart" & _
    " LEFT JOIN artfasi ON artfasi.codditt = keymag.codditt AND artfasi.af_codart = keymag.km_codart AND artfasi.af_fase = keymag.km_fase" & _
    " LEFT JOIN movmagtc ON movmagtc.codditt = movmag.codditt AND movmagtc.mm_tipork = movmag.mm_tipork AND movmagtc.mm_anno = movmag.mm_anno" & _
    " AND movmagtc.mm_serie = movmag.mm_serie AND movmagtc.mm_numdoc = movmag.mm_numdoc AND movmagtc.mm_riga = movmag.mm_riga"

  ''' <summary>The agent that the operator's CRM access row (accdito) binds him to; 0 when none.</summary>
  Public Overridable Function RitornaCodcageAccdito(ByVal strDitta As String) As Integer
    Dim dtt As DataTable = Nothing
    Try
      dtt = OpenRecordsetPar("SELECT opdi_codcage FROM accdito WHERE codditt = @p0 AND opdi_opnome = @p1", _
                             CLE__APP.DBTIPO.DBAZI, strDitta, oApp.User.Nome)
      If dtt.Rows.Count = 0 Then Return 0
      Return NTSCInt(dtt.Rows(0)!opdi_codcage)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
    End Try
  End Function

  ''' <summary>
  ''' Fills instance lIITtsubqcrm of ttsubqcrm with the accounts the CRM operator may see: those of
  ''' his visible leads and, for a CRM administrator (opdi_amm 'S'), all the suppliers too.
  ''' </summary>
  Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal lIITtsubqcrm As Integer) As Boolean
    Dim strSQL As String = ""
    Try
      ExecutePar("DELETE FROM ttsubqcrm WHERE instid = @p0", CLE__APP.DBTIPO.DBAZI, lIITtsubqcrm)
      strSQL = "INSERT INTO ttsubqcrm (codditt, instid, sc_conto, sc_coddest, sc_codlead)" & _
               " SELECT @p0, @p1, le_conto, le_coddest, le_codlead FROM leads WHERE codditt = @p0" & _
               " AND le_codlead IN " & SubQueryFiltroLeadVis(strDitta)
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lIITtsubqcrm)
      Dim dtt As DataTable = OpenRecordsetPar("SELECT opdi_amm FROM accdito WHERE codditt = @p0 AND opdi_opnome = @p1", _
                                              CLE__APP.DBTIPO.DBAZI, strDitta, oApp.User.Nome)
      If dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)!opdi_amm).ToUpper = "S" Then
        strSQL = "INSERT INTO ttsubqcrm (codditt, instid, sc_conto, sc_coddest, sc_codlead)" & _
                 " SELECT @p0, @p1, an_conto, 0, 0 FROM anagra WHERE codditt = @p0 AND an_tipo = 'F'"
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lIITtsubqcrm)
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
    End Try
  End Function

  ''' <summary>The accounts (an_conto, an_descr1) that have movements of the selection, in order.</summary>
  Public Overridable Function LeggiConti(ByVal strWhere As String, ByVal valori() As Object, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT anagra.an_conto, MAX(anagra.an_descr1) AS an_descr1" & strFromSchede & _
               " WHERE " & strWhere & " GROUP BY anagra.an_conto ORDER BY anagra.an_conto"
      dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
    End Try
  End Function

  ''' <summary>
  ''' The card of account lConto in ds table KEYMAG: by article, warehouse, phase and price unit the
  ''' quantity (Espr1), the amount (Espr2), the average price and the quantities by size (quant01-24).
  ''' </summary>
  Public Overridable Function LeggiScheda(ByVal lConto As Integer, ByVal strWhere As String, ByVal valori() As Object, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Dim strQuant As String = ""
    Try
      For i As Integer = 1 To 24
        strQuant &= ", SUM(movmagtc.mm_quant" & i.ToString("00") & ") AS quant" & i.ToString("00")
      Next
      Dim par As New List(Of Object)(valori)
      par.Add(lConto)
      strSQL = "SELECT keymag.km_codart, keymag.km_magaz, keymag.km_fase, MAX(artico.ar_descr) AS ar_descr," & _
               " MAX(artico.ar_desint) AS ar_desint, MAX(artico.ar_unmis) AS ar_unmis, MAX(artfasi.af_descr) AS descr," & _
               " movmag.mm_perqta, SUM(movmag.mm_quant) AS Espr1, SUM(movmag.mm_valore) AS Espr2" & strQuant & _
               strFromSchede & " WHERE " & strWhere & " AND keymag.km_conto = @p" & (par.Count - 1).ToString & _
               " GROUP BY keymag.km_codart, keymag.km_magaz, keymag.km_fase, movmag.mm_perqta" & _
               " ORDER BY keymag.km_codart, keymag.km_magaz, keymag.km_fase"
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par.ToArray)
      dtt.Columns.Add("xx_przmedio", GetType(Decimal))
      For Each r As DataRow In dtt.Rows
        r!xx_przmedio = If(NTSCDec(r!Espr1) = 0, 0D, Math.Round(NTSCDec(r!Espr2) / NTSCDec(r!Espr1), 6))
      Next
      dtt.AcceptChanges()
      dtt.TableName = "KEYMAG"
      If ds Is Nothing Then ds = New DataSet
      If ds.Tables.Contains("KEYMAG") Then ds.Tables.Remove("KEYMAG")
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, ""))
    End Try
  End Function
End Class
