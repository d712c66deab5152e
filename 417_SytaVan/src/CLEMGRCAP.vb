Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer of the rebuild of the warehouse progressives (FRMMGRCAP): the stock progressives
''' of each article, warehouse and phase (artpro) are made again from the definitive ones (artdef)
''' plus the movements dated after the last definitive update, each moved by the kinds of its
''' reason (tabcaum), and the order progressives (ordered, committed, booked, to order) from the
''' open order rows (movord); on request the keys (keymag, keyord, keyprb) are made again too.
''' </summary>
Public Class CLEMGRCAP
  Inherits CLE__BASN

  Public oCldRcap As CLDMGRCAP
  ''' <summary>True while Elabora runs: the window does not close meanwhile.</summary>
  Public bElabInCorso As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGRCAP"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldRcap = CType(ocldBase, CLDMGRCAP)
    Return True
  End Function

  ''' <summary>The company's row (current year and its description, date of the last definitive update) in table tabanaz.</summary>
  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      oCldRcap.LeggiAnaz(strDitta, ds)
      If ds.Tables("tabanaz").Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Ditta |" & strDitta & "| inesistente.")))
        Return False
      End If
      dsShared = ds
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Rebuilds artpro: definitive progressives (artdef) plus the movements dated after strDtulap;
  ''' the order progressives from the open order rows; refused when the date is not one or a movement
  ''' names a reason that does not exist (nothing is written then). With bRicreaKeymag the keys of
  ''' the movements, orders and provisional movements are made again.
  ''' </summary>
  Public Overridable Function Elabora(ByVal bRicreaKeymag As Boolean, ByVal strDtulap As String) As Boolean
    Try
      bElabInCorso = True
      If Not IsDate(strDtulap) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Data ultimo aggiornamento progressivi definitivi |" & strDtulap & "| non valida.")))
        Return False
      End If
      Dim dDal As Date = NTSCDate(strDtulap)

      Dim dttMancanti As DataTable = oCldRcap.CausaliMancanti(strDittaCorrente, dDal)
      If dttMancanti.Rows.Count > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Causale di magazzino |" & NTSCInt(dttMancanti.Rows(0)!mm_causale) & "| inesistente: elaborazione interrotta.")))
        Return False
      End If

      ' The progressives by article, warehouse and phase: the definitive ones, then the movements added.
      Dim dttProg As New DataTable
      dttProg.Columns.Add("ap_codart", GetType(String))
      dttProg.Columns.Add("ap_magaz", GetType(Integer))
      dttProg.Columns.Add("ap_fase", GetType(Integer))
      For Each p As String() In CLDMGRCAP.Progressivi
        dttProg.Columns.Add("ap_" & p(0), GetType(Decimal)).DefaultValue = 0D
        If p(2) <> "" Then dttProg.Columns.Add("ap_" & p(2), GetType(Decimal)).DefaultValue = 0D
      Next
      For Each p As String() In CLDMGRCAP.ProgressiviOrdini
        dttProg.Columns.Add("ap_" & p(0), GetType(Decimal)).DefaultValue = 0D
        dttProg.Columns.Add("ap_v" & p(0), GetType(Decimal)).DefaultValue = 0D
      Next
      dttProg.PrimaryKey = New DataColumn() {dttProg.Columns("ap_codart"), dttProg.Columns("ap_magaz"), dttProg.Columns("ap_fase")}

      For Each dtrDef As DataRow In oCldRcap.LeggiArtdef(strDittaCorrente).Rows
        Dim dtr As DataRow = Riga(dttProg, NTSCStr(dtrDef!ad_codart), NTSCInt(dtrDef!ad_magaz), NTSCInt(dtrDef!ad_fase))
        For Each p As String() In CLDMGRCAP.Progressivi
          If dtrDef.Table.Columns.Contains("ad_" & p(0)) Then dtr("ap_" & p(0)) = NTSCDec(dtr("ap_" & p(0))) + NTSCDec(dtrDef("ad_" & p(0)))
          If p(2) <> "" AndAlso dtrDef.Table.Columns.Contains("ad_" & p(2)) Then dtr("ap_" & p(2)) = NTSCDec(dtr("ap_" & p(2))) + NTSCDec(dtrDef("ad_" & p(2)))
        Next
      Next
      For Each dtrMov As DataRow In oCldRcap.SommaMovimenti(strDittaCorrente, dDal).Rows
        Dim dtr As DataRow = Riga(dttProg, NTSCStr(dtrMov!mm_codart), NTSCInt(dtrMov!mm_magaz), NTSCInt(dtrMov!mm_fase))
        For Each p As String() In CLDMGRCAP.Progressivi
          dtr("ap_" & p(0)) = NTSCDec(dtr("ap_" & p(0))) + NTSCDec(dtrMov(p(0)))
          If p(2) <> "" Then dtr("ap_" & p(2)) = NTSCDec(dtr("ap_" & p(2))) + NTSCDec(dtrMov(p(2)))
        Next
      Next

      For Each dtrOrd As DataRow In oCldRcap.SommaOrdini(strDittaCorrente).Rows
        Dim dtr As DataRow = Riga(dttProg, NTSCStr(dtrOrd!mo_codart), NTSCInt(dtrOrd!mo_magaz), NTSCInt(dtrOrd!mo_fase))
        For Each p As String() In CLDMGRCAP.ProgressiviOrdini
          dtr("ap_" & p(0)) = NTSCDec(dtrOrd(p(0)))
          dtr("ap_v" & p(0)) = NTSCDec(dtrOrd("v" & p(0)))
        Next
      Next

      oCldRcap.ScriviArtpro(strDittaCorrente, dttProg)
      If bRicreaKeymag Then
        oCldRcap.RicreaKeymag(strDittaCorrente)
        oCldRcap.RicreaKeyord(strDittaCorrente)
        oCldRcap.RicreaKeyprb(strDittaCorrente)
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    Finally
      bElabInCorso = False
    End Try
  End Function

  Private Function Riga(ByVal dtt As DataTable, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer) As DataRow
    Dim dtr As DataRow = dtt.Rows.Find(New Object() {strCodart, nMagaz, nFase})
    If dtr Is Nothing Then
      dtr = dtt.NewRow
      dtr!ap_codart = strCodart
      dtr!ap_magaz = nMagaz
      dtr!ap_fase = nFase
      dtt.Rows.Add(dtr)
    End If
    Return dtr
  End Function
End Class
