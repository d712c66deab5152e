Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the rebuild of the warehouse progressives (FRMMGRCAP, CLEMGRCAP): the company's
''' row (tabanaz: current year, date of the last definitive update), the definitive progressives
''' (artdef), the stock movements after that date summed by article, warehouse and phase through the
''' kinds of their reason (tabcaum), the open order rows (movord) summed the same way, and the
''' writing of the progressives (artpro) and of the movement keys (keymag, keyord, keyprb).
''' </summary>
Public Class CLDMGRCAP
  Inherits CLD__BASE

  ''' <summary>The progressives that a reason's kinds move: quantity column, its kind in tabcaum, value column, its kind.</summary>
  Public Shared ReadOnly Progressivi()() As String = { _
    New String() {"esist", "esist", "", ""}, _
    New String() {"giaini", "giaini", "vgiaini", "vgiaini"}, _
    New String() {"carfor", "carfor", "vcarfor", "vcarfor"}, _
    New String() {"carpro", "carpro", "vcarpro", "vcarpro"}, _
    New String() {"carvar", "carvar", "vcarvar", "vcarvar"}, _
    New String() {"rescli", "rescli", "vrescli", "vrescli"}, _
    New String() {"scacli", "scacli", "vscacli", "vscacli"}, _
    New String() {"scapro", "scapro", "vscapro", "vscapro"}, _
    New String() {"scavar", "scavar", "vscavar", "vscavar"}, _
    New String() {"resfor", "resfor", "vresfor", "vresfor"}}

  ''' <summary>
  ''' The order progressives and the order kinds (mo_tipork) each sums: ordered (supplier and
  ''' production orders), committed (customer and production commitments), booked (open customer
  ''' commitments), to order (open supplier orders); each with its value column (v + name).
  ''' </summary>
  Public Shared ReadOnly ProgressiviOrdini()() As String = { _
    New String() {"ordin", "'O', 'H'"}, _
    New String() {"impeg", "'R', 'Y'"}, _
    New String() {"prenot", "'V'"}, _
    New String() {"daordi", "'$'"}}

  ''' <summary>The residual quantity of an order row (ordered less delivered) and its value in proportion.</summary>
  Private Const RESIDUO As String = "(COALESCE(movord.mo_quant, 0) - COALESCE(movord.mo_quaeva, 0))"
  Private Const VRESIDUO As String = "(CASE WHEN COALESCE(movord.mo_quant, 0) <> 0 THEN COALESCE(movord.mo_valore, 0) * " & RESIDUO & " / movord.mo_quant ELSE 0 END)"

  ''' <summary>
  ''' The open rows (not fulfilled: mo_flevas not S) of the company's orders summed by article,
  ''' warehouse and phase into the order progressives (ProgressiviOrdini): their residual quantity
  ''' and value.
  ''' </summary>
  Public Overridable Function SommaOrdini(ByVal strDitta As String) As DataTable
    Dim strCol As String = ""
    For Each p As String() In ProgressiviOrdini
      strCol &= ", SUM(CASE WHEN movord.mo_tipork IN (" & p(1) & ") THEN " & RESIDUO & " ELSE 0 END) AS " & p(0) & _
                ", SUM(CASE WHEN movord.mo_tipork IN (" & p(1) & ") THEN " & VRESIDUO & " ELSE 0 END) AS v" & p(0)
    Next
    Return OpenRecordsetPar("SELECT movord.mo_codart, movord.mo_magaz, COALESCE(movord.mo_fase, 0) AS mo_fase" & strCol & " FROM movord" & _
                            " WHERE movord.codditt = @p0 AND COALESCE(movord.mo_flevas, ' ') <> 'S' AND movord.mo_codart IS NOT NULL" & _
                            " GROUP BY movord.mo_codart, movord.mo_magaz, COALESCE(movord.mo_fase, 0)", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>The company's row in table tabanaz, with the description of its current year (tb_desesco).</summary>
  Public Overridable Function LeggiAnaz(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tabanaz.codditt, tabanaz.tb_escomp, tabanaz.tb_dtulap, tabesco.tb_desesco FROM tabanaz" & _
                                            " LEFT JOIN tabesco ON tabanaz.codditt = tabesco.codditt AND tabanaz.tb_escomp = tabesco.tb_codesco" & _
                                            " WHERE tabanaz.codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    dtt.TableName = "tabanaz"
    dsOut = New DataSet
    dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The definitive progressives of the company (artdef).</summary>
  Public Overridable Function LeggiArtdef(ByVal strDitta As String) As DataTable
    Return OpenRecordsetPar("SELECT * FROM artdef WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>Reasons that the company's movements after dDal name and tabcaum lacks.</summary>
  Public Overridable Function CausaliMancanti(ByVal strDitta As String, ByVal dDal As Date) As DataTable
    Return OpenRecordsetPar("SELECT DISTINCT movmag.mm_causale FROM movmag" & _
                            " INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno" & _
                            " AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" & _
                            " LEFT JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum" & _
                            " WHERE movmag.codditt = @p0 AND testmag.tm_datdoc > @p1 AND tabcaum.tb_codcaum IS NULL", _
                            CLE__APP.DBTIPO.DBAZI, strDitta, dDal)
  End Function

  ''' <summary>
  ''' The movements of the company dated after dDal, summed by article, warehouse and phase: each
  ''' progressive is the quantity (value) times the kind its reason gives it (1 adds, -1 takes away, 0 none).
  ''' </summary>
  Public Overridable Function SommaMovimenti(ByVal strDitta As String, ByVal dDal As Date) As DataTable
    Dim strCol As String = ""
    For Each p As String() In Progressivi
      strCol &= ", SUM(COALESCE(tabcaum.tb_" & p(1) & ", 0) * COALESCE(movmag.mm_quant, 0)) AS " & p(0)
      If p(2) <> "" Then strCol &= ", SUM(COALESCE(tabcaum.tb_" & p(3) & ", 0) * COALESCE(movmag.mm_valore, 0)) AS " & p(2)
    Next
    Return OpenRecordsetPar("SELECT movmag.mm_codart, movmag.mm_magaz, COALESCE(movmag.mm_fase, 0) AS mm_fase" & strCol & " FROM movmag" & _
                            " INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno" & _
                            " AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" & _
                            " INNER JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum" & _
                            " WHERE movmag.codditt = @p0 AND testmag.tm_datdoc > @p1 AND movmag.mm_codart IS NOT NULL" & _
                            " GROUP BY movmag.mm_codart, movmag.mm_magaz, COALESCE(movmag.mm_fase, 0)", _
                            CLE__APP.DBTIPO.DBAZI, strDitta, dDal)
  End Function

  ''' <summary>Replaces the company's stock progressives (artpro) with the rows of dttProg (ap_ columns).</summary>
  Public Overridable Function ScriviArtpro(ByVal strDitta As String, ByVal dttProg As DataTable) As Boolean
    ExecutePar("DELETE FROM artpro WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    For Each dtr As DataRow In dttProg.Rows
      Dim lstCol As New List(Of String)
      Dim lstVal As New List(Of Object)
      lstCol.Add("codditt") : lstVal.Add(strDitta)
      For Each dc As DataColumn In dttProg.Columns
        lstCol.Add(dc.ColumnName) : lstVal.Add(dtr(dc))
      Next
      Dim strPar As String = ""
      For i As Integer = 0 To lstCol.Count - 1
        strPar &= If(i = 0, "", ", ") & "@p" & i
      Next
      ExecutePar("INSERT INTO artpro (" & String.Join(", ", lstCol.ToArray) & ") VALUES (" & strPar & ")", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    Next
    Return True
  End Function

  ''' <summary>Makes the company's movement keys (keymag) again from its movements (movmag on testmag).</summary>
  Public Overridable Function RicreaKeymag(ByVal strDitta As String) As Integer
    ExecutePar("DELETE FROM keymag WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return ExecutePar("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_magaz, km_aammgg, km_carscar, km_causale, km_codart, km_conto, km_fase, km_ubicaz)" & _
                      " SELECT movmag.codditt, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga, movmag.mm_magaz, testmag.tm_datdoc," & _
                      " COALESCE(tabcaum.tb_esist, 0), movmag.mm_causale, movmag.mm_codart, testmag.tm_conto, COALESCE(movmag.mm_fase, 0), movmag.mm_ubicaz FROM movmag" & _
                      " INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno" & _
                      " AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" & _
                      " LEFT JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum" & _
                      " WHERE movmag.codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>
  ''' Makes the company's order keys (keyord) again from its order rows (movord on testord) as the order's save writes them
  ''' (586 CLDORGSOR.SalvaOrdine): the factor 1 that makes an open row ordered or committed by the kind of the order
  ''' (ProgressiviOrdini), else 0 (a fulfilled row, the other kinds); the job and lot of an article that keeps them.
  ''' </summary>
  Public Overridable Function RicreaKeyord(ByVal strDitta As String) As Integer
    ExecutePar("DELETE FROM keyord WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return ExecutePar("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_magaz, ko_fase, ko_conto, ko_datcons," & _
                      " ko_ordin, ko_impeg, ko_commecap, ko_lottop, ko_ubicaz)" & _
                      " SELECT movord.codditt, movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord, movord.mo_riga, movord.mo_codart, movord.mo_magaz," & _
                      " COALESCE(movord.mo_fase, 0), testord.td_conto, movord.mo_datcons," & _
                      " CASE WHEN movord.mo_tipork IN (" & ProgressiviOrdini(0)(1) & ") AND COALESCE(movord.mo_flevas, ' ') <> 'S' THEN 1 ELSE 0 END," & _
                      " CASE WHEN movord.mo_tipork IN (" & ProgressiviOrdini(1)(1) & ") AND COALESCE(movord.mo_flevas, ' ') <> 'S' THEN 1 ELSE 0 END," & _
                      " CASE WHEN ar_gescomm = 'S' THEN COALESCE(movord.mo_commeca, 0) ELSE 0 END, CASE WHEN ar_geslotti = 'S' THEN COALESCE(movord.mo_lotto, 0) ELSE 0 END," & _
                      " movord.mo_ubicaz FROM movord" & _
                      " INNER JOIN testord ON movord.codditt = testord.codditt AND movord.mo_tipork = testord.td_tipork AND movord.mo_anno = testord.td_anno" & _
                      " AND movord.mo_serie = testord.td_serie AND movord.mo_numord = testord.td_numord" & _
                      " LEFT JOIN artico ON artico.codditt = movord.codditt AND ar_codart = movord.mo_codart" & _
                      " WHERE movord.codditt = @p0 AND movord.mo_codart IS NOT NULL", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>Makes the company's keys of the provisional movements (keyprb) again from them (movprb on testprb).</summary>
  Public Overridable Function RicreaKeyprb(ByVal strDitta As String) As Integer
    ExecutePar("DELETE FROM keyprb WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return ExecutePar("INSERT INTO keyprb (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_magaz, km_carscar, km_codart, km_fase, km_ubicaz)" & _
                      " SELECT movprb.codditt, movprb.mm_tipork, movprb.mm_anno, movprb.mm_serie, movprb.mm_numdoc, movprb.mm_riga, movprb.mm_magaz," & _
                      " COALESCE(tabcaum.tb_esist, 0), movprb.mm_codart, COALESCE(movprb.mm_fase, 0), movprb.mm_ubicaz FROM movprb" & _
                      " INNER JOIN testprb ON movprb.codditt = testprb.codditt AND movprb.mm_tipork = testprb.tm_tipork AND movprb.mm_anno = testprb.tm_anno" & _
                      " AND movprb.mm_serie = testprb.tm_serie AND movprb.mm_numdoc = testprb.tm_numdoc" & _
                      " LEFT JOIN tabcaum ON movprb.mm_causale = tabcaum.tb_codcaum" & _
                      " WHERE movprb.codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function
End Class
