Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The sales budget of 231 (FRMTEBUVE with its selection FRMTESEBV and the article and payment
''' details FRMTEBUVD/FRMTEBUVP). The selection (the Sebv fields) picks the budget: type M
''' (monthly) or S (weekly), year and the dimensions it uses (warehouse, agent, family, account,
''' product group), with their ranges when an existing one is opened. The budget rows (BUDVEN) and
''' the details of the current row (BUDVEND, BUDVENP, keyed as the row in nMese ... nCodgmer) are
''' tables of one DataSet (ds); strTabella names the one that Salva and Ripristina work on.
''' </summary>
Public Class CLETEBUVE
  Inherits CLE__BASN

  Public oCldBuve As CLDTEBUVE
  Public ds As DataSet
  Public strTabella As String = "BUDVEN"
  ''' <summary>The price list whose prices value the quantities of the article details.</summary>
  Public nNListPrezziProposti As Integer = 1

  ' -- Selection (FRMTESEBV) --
  Public bSebvNew As Boolean = False
  Public bSebvAnnullato As Boolean = True
  Public strSebvTipo As String = "M"
  Public nSebvAnno As Integer = 0
  Public nSebvMeseIni As Integer = 1
  Public nSebvMeseFin As Integer = 12
  Public nSebvSettimIni As Integer = 1
  Public nSebvSettimFin As Integer = 53
  Public bSebvMagaz As Boolean = False
  Public bSebvCodage As Boolean = False
  Public bSebvCodcfam As Boolean = False
  Public bSebvConto As Boolean = False
  Public bSebvCodgmer As Boolean = False
  Public nSebvMagazIni As Integer = 0
  Public nSebvMagazFin As Integer = 0
  Public nSebvCodageIni As Integer = 0
  Public nSebvCodageFin As Integer = 0
  Public strSebvCodcfamIni As String = ""
  Public strSebvCodcfamFin As String = ""
  Public lSebvContoIni As Integer = 0
  Public lSebvContoFin As Integer = 0
  Public nSebvCodgmerIni As Integer = 0
  Public nSebvCodgmerFin As Integer = 0

  ' -- Key of the budget row whose details are open --
  Public nMese As Integer = 0
  Public nSettim As Integer = 0
  Public nMagaz As Integer = 0
  Public nCodage As Integer = 0
  Public strCodcfam As String = ""
  Public lConto As Integer = 0
  Public nCodgmer As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDTEBUVE"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldBuve = CType(ocldBase, CLDTEBUVE)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

#Region " Selezione e apertura "
  Protected Overridable Function Filtro() As CLDTEBUVE.FiltroBudget
    Dim f As New CLDTEBUVE.FiltroBudget
    f.strDitta = strDittaCorrente
    f.strTipo = strSebvTipo
    f.nAnno = nSebvAnno
    ' A new budget is asked for by its type, year and dimensions only; an existing one also by
    ' the period and the ranges chosen.
    f.bConRange = Not bSebvNew
    f.nMeseIni = nSebvMeseIni : f.nMeseFin = nSebvMeseFin
    f.nSettimIni = nSebvSettimIni : f.nSettimFin = nSebvSettimFin
    f.bMagaz = bSebvMagaz : f.nMagazIni = nSebvMagazIni : f.nMagazFin = nSebvMagazFin
    f.bCodage = bSebvCodage : f.nCodageIni = nSebvCodageIni : f.nCodageFin = nSebvCodageFin
    f.bCodcfam = bSebvCodcfam : f.strCodcfamIni = strSebvCodcfamIni : f.strCodcfamFin = strSebvCodcfamFin
    f.bConto = bSebvConto : f.lContoIni = lSebvContoIni : f.lContoFin = lSebvContoFin
    f.bCodgmer = bSebvCodgmer : f.nCodgmerIni = nSebvCodgmerIni : f.nCodgmerFin = nSebvCodgmerFin
    Return f
  End Function

  ''' <summary>The key of the current budget row (nMese ... nCodgmer).</summary>
  Protected Overridable Function ChiaveCorrente() As CLDTEBUVE.ChiaveBudget
    Dim k As New CLDTEBUVE.ChiaveBudget
    k.strDitta = strDittaCorrente : k.strTipo = strSebvTipo : k.nAnno = nSebvAnno
    k.nMese = nMese : k.nSettim = nSettim : k.nMagaz = nMagaz : k.nCodage = nCodage
    k.strCodcfam = NTSCStr(strCodcfam) : k.lConto = lConto : k.nCodgmer = nCodgmer
    Return k
  End Function

  ''' <summary>The key of a budget row (its stored values when it was changed or deleted).</summary>
  Protected Overridable Function ChiaveRiga(ByVal dr As DataRow) As CLDTEBUVE.ChiaveBudget
    Dim v As DataRowVersion = IIf(dr.RowState = DataRowState.Deleted OrElse dr.RowState = DataRowState.Modified, DataRowVersion.Original, DataRowVersion.Current)
    Dim k As New CLDTEBUVE.ChiaveBudget
    k.strDitta = NTSCStr(dr("codditt", v)) : k.strTipo = NTSCStr(dr("bv_tipork", v)) : k.nAnno = NTSCInt(dr("bv_anno", v))
    k.nMese = NTSCInt(dr("bv_mese", v)) : k.nSettim = NTSCInt(dr("bv_settim", v)) : k.nMagaz = NTSCInt(dr("bv_magaz", v))
    k.nCodage = NTSCInt(dr("bv_codage", v)) : k.strCodcfam = NTSCStr(dr("bv_codcfam", v))
    k.lConto = NTSCInt(dr("bv_conto", v)) : k.nCodgmer = NTSCInt(dr("bv_codgmer", v))
    Return k
  End Function

  ''' <summary>Whether the budget chosen in the selection has rows.</summary>
  Public Overridable Function EsisteBUDVEN() As Boolean
    Try
      Return oCldBuve.EsisteBUDVEN(Filtro())
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>Reads the rows of the budget chosen into a new ds (table BUDVEN); new rows take its type, year and period.</summary>
  Public Overridable Function ApriBUDVEN() As Boolean
    Dim dsNew As DataSet = Nothing
    Try
      If Not oCldBuve.LeggiBUDVEN(Filtro(), dsNew) Then Return False
      oCldBuve.SetTableDefaultValueFromDB("BUDVEN", dsNew)
      With dsNew.Tables("BUDVEN")
        .Columns("codditt").DefaultValue = strDittaCorrente
        .Columns("bv_tipork").DefaultValue = strSebvTipo
        .Columns("bv_anno").DefaultValue = nSebvAnno
        .Columns("bv_codcfam").DefaultValue = " "
      End With
      ds = dsNew
      dsShared = ds
      AggiungiGestori("BUDVEN")
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>Reads the article details of the current row (nMese ... nCodgmer) into the table BUDVEND of ds.</summary>
  Public Overridable Function ApriBUDVEND() As Boolean
    Return ApriDettaglio("BUDVEND", "bvd")
  End Function

  ''' <summary>Reads the payment details of the current row into the table BUDVENP of ds.</summary>
  Public Overridable Function ApriBUDVENP() As Boolean
    Return ApriDettaglio("BUDVENP", "bvp")
  End Function

  Protected Overridable Function ApriDettaglio(ByVal strNome As String, ByVal strPre As String) As Boolean
    Try
      Dim k As CLDTEBUVE.ChiaveBudget = ChiaveCorrente()
      If ds Is Nothing Then ds = New DataSet
      If strNome = "BUDVEND" Then
        If Not oCldBuve.LeggiBUDVEND(k, ds) Then Return False
      Else
        If Not oCldBuve.LeggiBUDVENP(k, ds) Then Return False
      End If
      oCldBuve.SetTableDefaultValueFromDB(strNome, ds)
      ' New details take the key of the budget row.
      With ds.Tables(strNome)
        .Columns("codditt").DefaultValue = k.strDitta
        .Columns(strPre & "_tipork").DefaultValue = k.strTipo
        .Columns(strPre & "_anno").DefaultValue = k.nAnno
        .Columns(strPre & "_mese").DefaultValue = k.nMese
        .Columns(strPre & "_settim").DefaultValue = k.nSettim
        .Columns(strPre & "_magaz").DefaultValue = k.nMagaz
        .Columns(strPre & "_codage").DefaultValue = k.nCodage
        .Columns(strPre & "_codcfam").DefaultValue = IIf(k.strCodcfam.Trim = "", " ", k.strCodcfam)
        .Columns(strPre & "_conto").DefaultValue = k.lConto
        .Columns(strPre & "_codgmer").DefaultValue = k.nCodgmer
      End With
      dsShared = ds
      AggiungiGestori(strNome)
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Private Sub AggiungiGestori(ByVal strNome As String)
    AddHandler ds.Tables(strNome).ColumnChanging, AddressOf BeforeColUpdate
    AddHandler ds.Tables(strNome).ColumnChanged, AddressOf AfterColUpdate
  End Sub
#End Region

#Region " Modifica "
  ''' <summary>
  ''' A changed code gets its description (xx_); in the article details a quantity is valued at
  ''' the price of the price list nNListPrezziProposti when the article has one.
  ''' </summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    Try
      bHasChanges = True
      Dim strCol As String = e.Column.ColumnName.ToLower
      If strCol.StartsWith("xx_") Then Exit Sub
      Select Case strCol
        Case "bv_magaz" : Descrizione(e.Row, "xx_magaz", NTSCStr(e.ProposedValue), "TABMAGA", "N")
        Case "bv_codage" : Descrizione(e.Row, "xx_codage", NTSCStr(e.ProposedValue), "TABCAGE", "N")
        Case "bv_codcfam" : Descrizione(e.Row, "xx_codcfam", NTSCStr(e.ProposedValue), "TABCFAM", "S")
        Case "bv_conto" : Descrizione(e.Row, "xx_conto", NTSCStr(e.ProposedValue), "ANAGRA", "N")
        Case "bv_codgmer" : Descrizione(e.Row, "xx_codgmer", NTSCStr(e.ProposedValue), "TABGMER", "N")
        Case "bvd_codart" : Descrizione(e.Row, "xx_codart", NTSCStr(e.ProposedValue), "ARTICO", "S")
        Case "bvd_qtaini", "bvd_qtarev"
          Dim dPrezzo As Decimal = oCldBuve.PrezzoListino(strDittaCorrente, NTSCStr(e.Row!bvd_codart), nNListPrezziProposti)
          If dPrezzo <> 0 Then
            e.Row(IIf(strCol = "bvd_qtaini", "bvd_valini", "bvd_valrev").ToString) = Math.Round(NTSCDec(e.ProposedValue) * dPrezzo, oApp.NDecImporti)
          End If
      End Select
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Sub

  Private Sub Descrizione(ByVal dr As DataRow, ByVal strColDes As String, ByVal strCodice As String, ByVal strTab As String, ByVal strTipo As String)
    Dim strDescr As String = ""
    If Not dr.Table.Columns.Contains(strColDes) Then Exit Sub
    If Not oCldBuve.ValCodiceDb(strCodice, strDittaCorrente, strTab, strTipo, strDescr, Nothing, "", "", "") Then strDescr = ""
    dr(strColDes) = strDescr
  End Sub

  ''' <summary>Drops the edits of the row nRow among those that strFilter picks in the table in use.</summary>
  Public Overloads Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      ds.Tables(strTabella).Select(strFilter)(nRow).RejectChanges()
      bHasChanges = False
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
#End Region

#Region " Controlli e salvataggio "
  ''' <summary>Checks the added and changed rows of the table in use; the first fault is told through RemoteEvent.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      Dim dtt As DataTable = ds.Tables(strTabella)
      Dim rows() As DataRow = dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      Select Case strTabella
        Case "BUDVEN"
          For Each dr As DataRow In rows
            If Not TestRigaBUDVEN(dr) Then Return False
          Next
        Case "BUDVEND"
          For Each dr As DataRow In rows
            If NTSCStr(dr!bvd_codart).Trim = "" Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000001, "Attenzione!" & vbCrLf & "Indicare il codice articolo.")))
              Return False
            End If
            If Not oCldBuve.ValCodiceDb(NTSCStr(dr!bvd_codart), strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000002, "Attenzione!" & vbCrLf & "Articolo |" & NTSCStr(dr!bvd_codart) & "| inesistente.")))
              Return False
            End If
            If dtt.Select("bvd_codart = '" & NTSCStr(dr!bvd_codart).Replace("'", "''") & "'").Length > 1 Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000003, "Attenzione!" & vbCrLf & "Articolo |" & NTSCStr(dr!bvd_codart) & "| già presente nel dettaglio.")))
              Return False
            End If
          Next
        Case "BUDVENP"
          Dim dPerc As Decimal = 0
          For Each dr As DataRow In rows
            If NTSCInt(dr!bvp_tippaga) < 1 OrElse NTSCInt(dr!bvp_tippaga) > 5 Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000004, "Attenzione!" & vbCrLf & "Indicare il tipo pagamento.")))
              Return False
            End If
          Next
          For Each dr As DataRow In dtt.Select()
            dPerc += NTSCDec(dr!bvp_perc)
          Next
          If dPerc > 100 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000005, "Attenzione!" & vbCrLf & "Il totale delle percentuali di pagamento (|" & dPerc.ToString & "|) supera 100.")))
            Return False
          End If
      End Select
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function

  ''' <summary>A budget row needs its period and a valid code for each dimension of the budget, and a key not yet stored.</summary>
  Protected Overridable Function TestRigaBUDVEN(ByVal dr As DataRow) As Boolean
    If strSebvTipo = "M" AndAlso (NTSCInt(dr!bv_mese) < 1 OrElse NTSCInt(dr!bv_mese) > 12) Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000006, "Attenzione!" & vbCrLf & "Indicare un mese compreso tra 1 e 12.")))
      Return False
    End If
    If strSebvTipo = "S" AndAlso (NTSCInt(dr!bv_settim) < 1 OrElse NTSCInt(dr!bv_settim) > 54) Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000007, "Attenzione!" & vbCrLf & "Indicare una settimana compresa tra 1 e 54.")))
      Return False
    End If
    If bSebvMagaz AndAlso Not TestCodice(NTSCStr(dr!bv_magaz), "TABMAGA", "N", "magazzino") Then Return False
    If bSebvCodage AndAlso Not TestCodice(NTSCStr(dr!bv_codage), "TABCAGE", "N", "agente") Then Return False
    If bSebvCodcfam AndAlso Not TestCodice(NTSCStr(dr!bv_codcfam), "TABCFAM", "S", "famiglia") Then Return False
    If bSebvConto AndAlso Not TestCodice(NTSCStr(dr!bv_conto), "ANAGRA", "N", "conto") Then Return False
    If bSebvCodgmer AndAlso Not TestCodice(NTSCStr(dr!bv_codgmer), "TABGMER", "N", "gruppo merceologico") Then Return False
    If dr.RowState = DataRowState.Added Then
      Dim k As CLDTEBUVE.ChiaveBudget = ChiaveRiga(dr)
      Dim nUguali As Integer = 0
      For Each drAltra As DataRow In dr.Table.Select()
        If drAltra IsNot dr AndAlso ChiaveUguale(ChiaveRiga(drAltra), k) Then nUguali += 1
      Next
      If nUguali > 0 OrElse oCldBuve.EsisteRigaBUDVEN(k) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000008, "Attenzione!" & vbCrLf & "Riga di budget già presente per questo periodo e questi codici.")))
        Return False
      End If
    End If
    Return True
  End Function

  Private Function TestCodice(ByVal strCodice As String, ByVal strTab As String, ByVal strTipo As String, ByVal strNome As String) As Boolean
    If (strTipo = "N" AndAlso NTSCInt(strCodice) = 0) OrElse strCodice.Trim = "" Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000009, "Attenzione!" & vbCrLf & "Indicare il codice |" & strNome & "|.")))
      Return False
    End If
    If Not oCldBuve.ValCodiceDb(strCodice, strDittaCorrente, strTab, strTipo, "", Nothing, "", "", "") Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750900000000010, "Attenzione!" & vbCrLf & "Codice |" & strNome & "| |" & strCodice.Trim & "| inesistente.")))
      Return False
    End If
    Return True
  End Function

  Private Function ChiaveUguale(ByVal a As CLDTEBUVE.ChiaveBudget, ByVal b As CLDTEBUVE.ChiaveBudget) As Boolean
    Return a.nMese = b.nMese AndAlso a.nSettim = b.nSettim AndAlso a.nMagaz = b.nMagaz AndAlso a.nCodage = b.nCodage AndAlso _
           a.strCodcfam.Trim = b.strCodcfam.Trim AndAlso a.lConto = b.lConto AndAlso a.nCodgmer = b.nCodgmer
  End Function

  ''' <summary>Writes the added, changed and deleted rows of the table in use (checked first unless bDelete).</summary>
  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      Dim dtt As DataTable = ds.Tables(strTabella)
      If Not oCldBuve.ScriviTabellaSemplice(strDittaCorrente, strTabella, dtt, strActLogProg, strActLogNomOggLog, strActLogDesLog) Then Return False
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function
#End Region

#Region " Cancellazione e dettagli "
  ''' <summary>Deletes the stored rows of the budget shown (the table BUDVEN of dsIn) with their details.</summary>
  Public Overridable Function CancellaBUDVEN(ByRef dsIn As DataSet) As Boolean
    Try
      For Each dr As DataRow In dsIn.Tables("BUDVEN").Rows
        If dr.RowState <> DataRowState.Added Then oCldBuve.CancellaRigaBUDVEN(ChiaveRiga(dr))
      Next
      dsIn.Tables("BUDVEN").Clear()
      dsIn.Tables("BUDVEN").AcceptChanges()
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function

  ''' <summary>Deletes the article and payment details of the budget row dr (before the row itself goes).</summary>
  Public Overridable Function CancellaBUDVENDeP(ByVal dr As DataRow) As Boolean
    Try
      If dr.RowState = DataRowState.Added Then Return True
      Return oCldBuve.CancellaDettagli(ChiaveRiga(dr))
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function

  ''' <summary>dt: one row with the totals of the article details of the current row (Totqtaini, Totvalini, Totqtarev, Totvalrev).</summary>
  Public Overridable Function ValoriDettagli(ByRef dt As DataTable) As Boolean
    Try
      Return oCldBuve.ValoriDettagli(ChiaveCorrente(), dt)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function
#End Region
End Class
