Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the sales budget (231 FRMTEBUVE through CLETEBUVE): the budget rows (budven,
''' bv_), their article details (budvend, bvd_) and payment details (budvenp, bvp_). A budget row
''' is keyed by company, type (M monthly, S weekly), year, month or week and the dimensions
''' warehouse, agent, family, account and product group (0 or blank when unused); its details
''' share that key.
''' </summary>
Public Class CLDTEBUVE
  Inherits CLD__BASE

  ''' <summary>
  ''' The budget asked for by the selection: type and year, the dimensions it uses, and (when an
  ''' existing budget is opened) the period and the ranges of the dimensions used. A dimension not
  ''' used must be 0 (blank for the family) in the rows.
  ''' </summary>
  Public Class FiltroBudget
    Public strDitta As String = ""
    Public strTipo As String = "M"
    Public nAnno As Integer
    Public bConRange As Boolean
    Public nMeseIni As Integer, nMeseFin As Integer, nSettimIni As Integer, nSettimFin As Integer
    Public bMagaz As Boolean, bCodage As Boolean, bCodcfam As Boolean, bConto As Boolean, bCodgmer As Boolean
    Public nMagazIni As Integer, nMagazFin As Integer, nCodageIni As Integer, nCodageFin As Integer
    Public strCodcfamIni As String = "", strCodcfamFin As String = ""
    Public lContoIni As Integer, lContoFin As Integer, nCodgmerIni As Integer, nCodgmerFin As Integer
  End Class

  ''' <summary>The key of one budget row, which its details share.</summary>
  Public Class ChiaveBudget
    Public strDitta As String = ""
    Public strTipo As String = ""
    Public nAnno As Integer, nMese As Integer, nSettim As Integer, nMagaz As Integer, nCodage As Integer
    Public strCodcfam As String = ""
    Public lConto As Integer, nCodgmer As Integer
  End Class

#Region " Condizioni "
  ''' <summary>The WHERE of a budget selection on budven (prefix bv), its values appended to lstVal.</summary>
  Protected Overridable Function WhereFiltro(ByVal f As FiltroBudget, ByVal lstVal As List(Of Object)) As String
    Dim strW As String = " WHERE codditt = " & Par(lstVal, f.strDitta) & " AND bv_tipork = " & Par(lstVal, f.strTipo) & _
                         " AND bv_anno = " & Par(lstVal, f.nAnno)
    If f.bConRange Then
      If f.strTipo = "M" Then
        strW &= " AND bv_mese BETWEEN " & Par(lstVal, f.nMeseIni) & " AND " & Par(lstVal, f.nMeseFin)
      Else
        strW &= " AND bv_settim BETWEEN " & Par(lstVal, f.nSettimIni) & " AND " & Par(lstVal, f.nSettimFin)
      End If
    End If
    strW &= Dimensione("bv_magaz", f.bMagaz, f.bConRange, f.nMagazIni, f.nMagazFin, lstVal)
    strW &= Dimensione("bv_codage", f.bCodage, f.bConRange, f.nCodageIni, f.nCodageFin, lstVal)
    If f.bCodcfam Then
      strW &= " AND RTRIM(bv_codcfam) <> ''"
      If f.bConRange Then strW &= " AND bv_codcfam >= " & Par(lstVal, f.strCodcfamIni.Trim) & " AND bv_codcfam <= " & Par(lstVal, f.strCodcfamFin)
    Else
      strW &= " AND RTRIM(bv_codcfam) = ''"
    End If
    strW &= Dimensione("bv_conto", f.bConto, f.bConRange, f.lContoIni, f.lContoFin, lstVal)
    strW &= Dimensione("bv_codgmer", f.bCodgmer, f.bConRange, f.nCodgmerIni, f.nCodgmerFin, lstVal)
    Return strW
  End Function

  Private Function Dimensione(ByVal strCampo As String, ByVal bUsata As Boolean, ByVal bConRange As Boolean, ByVal nIni As Integer, ByVal nFin As Integer, ByVal lstVal As List(Of Object)) As String
    If Not bUsata Then Return " AND " & strCampo & " = 0"
    If Not bConRange Then Return " AND " & strCampo & " <> 0"
    Return " AND " & strCampo & " <> 0 AND " & strCampo & " BETWEEN " & Par(lstVal, nIni) & " AND " & Par(lstVal, nFin)
  End Function

  ''' <summary>The WHERE of one budget key on a table of prefix strPre (bv, bvd, bvp).</summary>
  Protected Overridable Function WhereChiave(ByVal strPre As String, ByVal k As ChiaveBudget, ByVal lstVal As List(Of Object)) As String
    Return " WHERE codditt = " & Par(lstVal, k.strDitta) & " AND " & strPre & "_tipork = " & Par(lstVal, k.strTipo) & _
           " AND " & strPre & "_anno = " & Par(lstVal, k.nAnno) & " AND " & strPre & "_mese = " & Par(lstVal, k.nMese) & _
           " AND " & strPre & "_settim = " & Par(lstVal, k.nSettim) & " AND " & strPre & "_magaz = " & Par(lstVal, k.nMagaz) & _
           " AND " & strPre & "_codage = " & Par(lstVal, k.nCodage) & " AND RTRIM(" & strPre & "_codcfam) = " & Par(lstVal, k.strCodcfam.Trim) & _
           " AND " & strPre & "_conto = " & Par(lstVal, k.lConto) & " AND " & strPre & "_codgmer = " & Par(lstVal, k.nCodgmer)
  End Function

  Private Function Par(ByVal lstVal As List(Of Object), ByVal oVal As Object) As String
    lstVal.Add(oVal)
    Return "@p" & (lstVal.Count - 1).ToString
  End Function

  Private Function Tabella(ByVal dtt As DataTable, ByVal strNome As String, ByRef ds As DataSet) As Boolean
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains(strNome) Then ds.Tables.Remove(strNome)
    dtt.TableName = strNome
    ds.Tables.Add(dtt)
    Return True
  End Function
#End Region

#Region " Leggi "
  ''' <summary>The rows of the budget selected into the table BUDVEN of ds, with the descriptions of their codes (xx_).</summary>
  Public Overridable Function LeggiBUDVEN(ByVal f As FiltroBudget, ByRef ds As DataSet) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Dim strSQL As String = "SELECT budven.*, tabmaga.tb_desmaga AS xx_magaz, tabcage.tb_descage AS xx_codage, tabcfam.tb_descfam AS xx_codcfam," & _
        " anagra.an_descr1 AS xx_conto, tabgmer.tb_desgmer AS xx_codgmer FROM budven" & _
        " LEFT JOIN tabmaga ON budven.codditt = tabmaga.codditt AND bv_magaz = tb_codmaga" & _
        " LEFT JOIN tabcage ON budven.codditt = tabcage.codditt AND bv_codage = tb_codcage" & _
        " LEFT JOIN tabcfam ON budven.codditt = tabcfam.codditt AND bv_codcfam = tb_codcfam" & _
        " LEFT JOIN anagra ON budven.codditt = anagra.codditt AND bv_conto = an_conto" & _
        " LEFT JOIN tabgmer ON budven.codditt = tabgmer.codditt AND bv_codgmer = tb_codgmer"
      strSQL &= WhereFiltro(f, lstVal).Replace(" codditt =", " budven.codditt =") & _
                " ORDER BY bv_mese, bv_settim, bv_magaz, bv_codage, bv_codcfam, bv_conto, bv_codgmer"
      Return Tabella(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray), "BUDVEN", ds)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>Whether the budget selected has rows.</summary>
  Public Overridable Function EsisteBUDVEN(ByVal f As FiltroBudget) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS nrighe FROM budven" & WhereFiltro(f, lstVal), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray).Rows(0)!nrighe) > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>Whether the budget row of key k is already stored.</summary>
  Public Overridable Function EsisteRigaBUDVEN(ByVal k As ChiaveBudget) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Return OpenRecordsetPar("SELECT bv_anno FROM budven" & WhereChiave("bv", k, lstVal), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray).Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>The article details of the budget row k into the table BUDVEND of ds, with the article description (xx_codart).</summary>
  Public Overridable Function LeggiBUDVEND(ByVal k As ChiaveBudget, ByRef ds As DataSet) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Dim strSQL As String = "SELECT budvend.*, artico.ar_descr AS xx_codart FROM budvend" & _
        " LEFT JOIN artico ON budvend.codditt = artico.codditt AND bvd_codart = ar_codart" & _
        WhereChiave("bvd", k, lstVal).Replace(" codditt =", " budvend.codditt =") & " ORDER BY bvd_codart"
      Return Tabella(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray), "BUDVEND", ds)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>The payment details of the budget row k into the table BUDVENP of ds.</summary>
  Public Overridable Function LeggiBUDVENP(ByVal k As ChiaveBudget, ByRef ds As DataSet) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Return Tabella(OpenRecordsetPar("SELECT * FROM budvenp" & WhereChiave("bvp", k, lstVal) & " ORDER BY bvp_giornipag, bvp_tippaga", _
                                      CLE__APP.DBTIPO.DBAZI, lstVal.ToArray), "BUDVENP", ds)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>One row with the totals of the article details of k: Totqtaini, Totvalini, Totqtarev, Totvalrev.</summary>
  Public Overridable Function ValoriDettagli(ByVal k As ChiaveBudget, ByRef dtt As DataTable) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      dtt = OpenRecordsetPar("SELECT COALESCE(SUM(bvd_qtaini), 0) AS Totqtaini, COALESCE(SUM(bvd_valini), 0) AS Totvalini," & _
                             " COALESCE(SUM(bvd_qtarev), 0) AS Totqtarev, COALESCE(SUM(bvd_valrev), 0) AS Totvalrev FROM budvend" & _
                             WhereChiave("bvd", k, lstVal), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>The price of strCodart in the price list nListino in force today (0 when none).</summary>
  Public Overridable Function PrezzoListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nListino As Integer) As Decimal
    Try
      Dim dtt As DataTable = OpenRecordsetPar("SELECT lc_prezzo FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_listino = @p2" & _
                                              " AND COALESCE(lc_conto, 0) = 0 AND (lc_datagg IS NULL OR lc_datagg <= @p3)" & _
                                              " AND (lc_datscad IS NULL OR lc_datscad >= @p3) ORDER BY lc_datagg DESC", _
                                              CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nListino, Date.Today)
      If dtt.Rows.Count = 0 Then Return 0
      Return NTSCDec(dtt.Rows(0)!lc_prezzo)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function
#End Region

#Region " Cancella "
  ''' <summary>Deletes the article and payment details of the budget row k.</summary>
  Public Overridable Function CancellaDettagli(ByVal k As ChiaveBudget) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      Dim strWhere As String = WhereChiave("bvd", k, lstVal)
      ExecutePar("DELETE FROM budvend" & strWhere, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      ExecutePar("DELETE FROM budvenp" & strWhere.Replace("bvd_", "bvp_"), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function

  ''' <summary>Deletes the budget row k with its details.</summary>
  Public Overridable Function CancellaRigaBUDVEN(ByVal k As ChiaveBudget) As Boolean
    Dim lstVal As New List(Of Object)
    Try
      CancellaDettagli(k)
      ExecutePar("DELETE FROM budven" & WhereChiave("bv", k, lstVal), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
    End Try
  End Function
#End Region
End Class
