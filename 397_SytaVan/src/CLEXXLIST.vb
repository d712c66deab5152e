Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the price lists control (NTSXXLIST): it reads the price rows (listini, through
''' CLDXXLIST) of the article, account and list type the hosting program sets, fills a new row with
''' them, brings the descriptions of the codes typed in, checks a row before it is written (code,
''' account, dates, quantities, the same row twice) and saves the changes.
''' </summary>
Public Class CLEXXLIST
  Inherits CLE__BASE

  Public oCldList As CLDXXLIST
  ''' <summary>The program that hosts the control (BNMGARTI, BNCPIMCO ...).</summary>
  Public strChildParent As String = ""
  ''' <summary>List type: " " generic, "C" of a customer, "F" of a supplier.</summary>
  Public strTipork As String = " "
  Public lConto As Integer = 0
  Public strCodart As String = ""
  Public strCodartRoot As String = ""
  Public nFase As Integer = 0
  ''' <summary>Progressive of the configurator's rows (xx_progr).</summary>
  Public nCount As Integer = 0
  ''' <summary>The configurator's price rows (ApriListiniConfiguratore).</summary>
  Public dsListConf As DataSet = Nothing
  ''' <summary>The configurator's box and list type (J customer, K other) whose prices the control shows (ApriListiniConf).</summary>
  Public strCodcasConf As String = " "
  Public strTipoConf As String = " "
  Public nCodvaluCorrente As Integer = 0
  Public bPromoCorrente As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXLIST"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldList = CType(MyBase.ocldBase, CLDXXLIST)
    oCldList.Init(oApp)
    strDittaCorrente = oApp.Ditta
    strActLogProg = "BSXXLIST"
    Return True
  End Function

  ''' <summary>
  ''' The price rows of the article/account/type set (table LISTINI of ds): in the currency asked
  ''' (bNoTestCodvalu: the base one, else nCodvalu, 0 any other), in promotion or not, valid on
  ''' strValidoil unless bNoTestValidoil.
  ''' </summary>
  Public Overridable Function Apri(ByVal strDitta As String, ByVal bNoTestCodvalu As Boolean, ByVal nCodvalu As Integer, ByVal bInpromo As Boolean, _
                                   ByVal bNoTestValidoil As Boolean, ByVal strValidoil As String, ByRef ds As DataSet, ByVal bVisCodarfo As Boolean) As Boolean
    Try
      strDittaCorrente = strDitta
      nCodvaluCorrente = If(bNoTestCodvalu, 0, nCodvalu)
      bPromoCorrente = bInpromo
      If Not oCldList.GetData(strDitta, lConto, strCodart, nFase, bNoTestCodvalu, nCodvalu, bInpromo, bNoTestValidoil, strValidoil, strTipork, ds, _
                              False, False, False, False, "", "", True, False, bVisCodarfo) Then Return False
      Collega(ds)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The configurator's rows already put in ds (LISTINI) by the control: they are edited as the others.</summary>
  Public Overridable Function ApriListiniConf(ByVal strDitta As String, ByVal strCodartConf As String, ByVal strCodcas As String, ByVal strTipo As String, _
                                              ByVal bValAttiva As Boolean, ByVal nCodvalu As Integer, ByVal bPromo As Boolean, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      strCodcasConf = strCodcas
      strTipoConf = strTipo
      nCodvaluCorrente = If(bValAttiva, 0, nCodvalu)
      bPromoCorrente = bPromo
      If ds Is Nothing OrElse Not ds.Tables.Contains("LISTINI") Then Return False
      Collega(ds)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Protected Overridable Sub Collega(ByVal ds As DataSet)
    strNomeTabella = "LISTINI"
    dsShared = ds
    Dim dtt As DataTable = ds.Tables("LISTINI")
    AddHandler dtt.ColumnChanging, AddressOf BeforeColUpdate
    AddHandler dtt.ColumnChanged, AddressOf AfterColUpdate
    AddHandler dtt.TableNewRow, AddressOf NuovaRiga
    bHasChanges = False
  End Sub

  ''' <summary>A new row: the article, account, type, phase and currency set, valid from today.</summary>
  Public Overridable Sub NuovaRiga(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
    Dim dtr As DataRow = e.Row
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT MAX(lc_progr) AS progr FROM listini WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDittaCorrente)
    Dim lProgr As Integer = If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!progr), 0)
    For Each r As DataRow In dtr.Table.Rows
      If r.RowState <> DataRowState.Deleted Then lProgr = Math.Max(lProgr, NTSCInt(r!lc_progr))
    Next
    Imposta(dtr, "codditt", strDittaCorrente)
    Imposta(dtr, "lc_progr", lProgr + 1)
    Imposta(dtr, "lc_codart", If(strCodartRoot <> "", strCodartRoot, strCodart))
    Imposta(dtr, "lc_conto", If(strTipork = " ", 0, lConto))
    Imposta(dtr, "lc_tipo", If(dsListConf IsNot Nothing, strTipoConf, strTipork))
    Imposta(dtr, "lc_fase", nFase)
    Imposta(dtr, "lc_codlavo", 0)
    Imposta(dtr, "lc_coddest", 0)
    Imposta(dtr, "lc_listino", If(strTipork = " ", 1, 0))
    Imposta(dtr, "lc_codvalu", nCodvaluCorrente)
    Imposta(dtr, "lc_codtpro", 0)
    Imposta(dtr, "lc_prezzo", 0)
    Imposta(dtr, "lc_daquant", 0)
    Imposta(dtr, "lc_aquant", 999999999)
    Imposta(dtr, "lc_datagg", Today)
    Imposta(dtr, "lc_datscad", New Date(2099, 12, 31))
    Imposta(dtr, "lc_perqta", 1)
    Imposta(dtr, "lc_unmis", "")
    Imposta(dtr, "lc_netto", "N")
    Imposta(dtr, "lc_note", "")
    Imposta(dtr, "lc_codcas", If(dsListConf IsNot Nothing, strCodcasConf, " "))
    ' a configurator's row is numbered among its rows (xx_progr), by which the save hands it back to them
    If dsListConf IsNot Nothing Then
      Imposta(dtr, "xx_progr", nCount)
      nCount += 1
    End If
    bHasChanges = True
  End Sub

  Private Sub Imposta(ByVal dtr As DataRow, ByVal strCol As String, ByVal oVal As Object)
    If dtr.Table.Columns.Contains(strCol) Then dtr(strCol) = oVal
  End Sub

  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If e.Row.RowState = DataRowState.Detached Then Return
      bHasChanges = True
      Dim strDescr As String = Nothing
      Select Case e.Column.ColumnName.ToLower
        Case "lc_codart"
          strDescr = Descrizione("SELECT ar_descr AS d FROM artico WHERE codditt = @p0 AND ar_codart = @p1", NTSCStr(e.ProposedValue), "Articolo", "xx_codart")
        Case "lc_conto"
          If NTSCInt(e.ProposedValue) <> 0 Then strDescr = Descrizione("SELECT an_descr1 AS d FROM anagra WHERE codditt = @p0 AND an_conto = @p1", NTSCInt(e.ProposedValue), "Cliente/fornitore", "xx_conto")
        Case "lc_listino"
          If NTSCInt(e.ProposedValue) > 0 Then strDescr = Descrizione("SELECT tb_deslist AS d FROM tablist WHERE codditt = @p0 AND tb_codlist = @p1", NTSCInt(e.ProposedValue), "Listino", "xx_listino")
        Case "lc_codvalu"
          If NTSCInt(e.ProposedValue) <> 0 Then strDescr = Descrizione("SELECT tb_desvalu AS d FROM tabvalu WHERE tb_codvalu = @p1", NTSCInt(e.ProposedValue), "Valuta", "xx_codvalu")
        Case "lc_codtpro"
          If NTSCInt(e.ProposedValue) <> 0 Then strDescr = Descrizione("SELECT tb_destpro AS d FROM tabtpro WHERE codditt = @p0 AND tb_codtpro = @p1", NTSCInt(e.ProposedValue), "Promozione", "xx_codtpro")
        Case "lc_codlavo"
          If NTSCInt(e.ProposedValue) <> 0 Then strDescr = Descrizione("SELECT tb_deslavo AS d FROM tablavo WHERE codditt = @p0 AND tb_codlavo = @p1", NTSCInt(e.ProposedValue), "Lavorazione", "xx_codlavo")
        Case Else
          Return
      End Select
      Dim strXX As String = "xx_" & e.Column.ColumnName.Substring(3).ToLower
      If strDescr IsNot Nothing AndAlso e.Row.Table.Columns.Contains(strXX) Then e.Row(strXX) = strDescr
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>The description of a code; a message and "" when it isn't there.</summary>
  Protected Overridable Function Descrizione(ByVal strSQL As String, ByVal oCodice As Object, ByVal strCosa As String, ByVal strXX As String) As String
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDittaCorrente, oCodice)
    If dtt.Rows.Count > 0 Then Return NTSCStr(dtt.Rows(0)!d)
    If NTSCStr(oCodice).Trim = "" Then Return ""
    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802060000000001, strCosa & " |'" & NTSCStr(oCodice) & "'| inesistente.")))
    Return ""
  End Function

  ''' <summary>The checks of a row before it is written; a message and False on the first one that fails.</summary>
  Public Overridable Function TestRiga(ByVal dtr As DataRow) As Boolean
    Dim strMsg As String = ""
    If NTSCStr(dtr!lc_codart).Trim = "" Then
      strMsg = "Indicare il codice articolo."
    ElseIf (NTSCStr(dtr!lc_tipo) = "C" OrElse NTSCStr(dtr!lc_tipo) = "F") AndAlso NTSCInt(dtr!lc_conto) = 0 Then
      strMsg = "Indicare il codice cliente/fornitore per un listino specifico."
    ElseIf NTSCStr(dtr!lc_tipo) = " " AndAlso NTSCInt(dtr!lc_listino) <= 0 Then
      strMsg = "Indicare il numero di listino."
    ElseIf NTSCDate(dtr!lc_datscad) < NTSCDate(dtr!lc_datagg) Then
      strMsg = "La data di scadenza non può precedere la data di aggiornamento."
    ElseIf NTSCDec(dtr!lc_aquant) < NTSCDec(dtr!lc_daquant) Then
      strMsg = "La quantità 'A' non può essere inferiore alla quantità 'Da'."
    ElseIf oCldList.CheckListinoEsistente(strDittaCorrente, dtr) Then
      strMsg = "Esiste già un listino con le stesse caratteristiche e la stessa data di aggiornamento."
    End If
    If strMsg = "" Then Return True
    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802060000000002, strMsg)))
    Return False
  End Function

  ''' <summary>Writes the changes of LISTINI (bDelete: the rows deleted only need writing, no checks).</summary>
  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      Dim dtt As DataTable = dsShared.Tables("LISTINI")
      If Not bDelete Then
        For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
          If Not TestRiga(dtr) Then Return False
        Next
      End If
      For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        dtr!lc_ultagg = Now
      Next
      If dsListConf IsNot Nothing Then
        ' the configurator's prices are written with the configurator: the changes go back to its rows, by xx_progr
        Dim dttConf As DataTable = dsListConf.Tables("LISTINI")
        For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
          Dim nProgr As Integer = NTSCInt(If(dtr.RowState = DataRowState.Deleted, dtr("xx_progr", DataRowVersion.Original), dtr!xx_progr))
          Dim dtrConf As DataRow = dttConf.Select("xx_progr = " & nProgr).FirstOrDefault
          If dtr.RowState = DataRowState.Deleted Then
            If dtrConf IsNot Nothing Then dtrConf.Delete()
          ElseIf dtrConf Is Nothing Then
            dttConf.ImportRow(dtr)
          Else
            dtrConf.ItemArray = dtr.ItemArray
          End If
        Next
        dtt.AcceptChanges()
      ElseIf Not oCldList.Salva(strDittaCorrente, dtt, strActLogProg) Then
        Return False
      End If
      bHasChanges = False
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overrides ReadOnly Property RecordIsChanged() As Boolean
    Get
      If dsShared Is Nothing OrElse Not dsShared.Tables.Contains("LISTINI") Then Return False
      Return bHasChanges OrElse dsShared.Tables("LISTINI").GetChanges IsNot Nothing
    End Get
  End Property

  ''' <summary>
  ''' The units of measure, "§" between them: of article strArt (its units of measure), or with "D"
  ''' all those of the table of units.
  ''' </summary>
  Public Overridable Function GetArticoUnMis(ByVal strArt As String) As String
    Dim lst As New List(Of String)
    Dim dtt As DataTable
    If strArt = "D" Then
      dtt = ocldBase.OpenRecordsetPar("SELECT tb_codumis FROM tabumis ORDER BY tb_codumis", CLE__APP.DBTIPO.DBAZI)
      For Each dtr As DataRow In dtt.Rows
        If Not lst.Contains(NTSCStr(dtr!tb_codumis)) Then lst.Add(NTSCStr(dtr!tb_codumis))
      Next
    Else
      dtt = ocldBase.OpenRecordsetPar("SELECT ar_unmis, ar_unmis2, ar_confez2 FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strArt)
      If dtt.Rows.Count > 0 Then
        For Each strCol As String In New String() {"ar_unmis", "ar_unmis2", "ar_confez2"}
          Dim st As String = NTSCStr(dtt.Rows(0)(strCol)).Trim
          If st <> "" AndAlso Not lst.Contains(st) Then lst.Add(st)
        Next
      End If
    End If
    If Not lst.Contains("") Then lst.Insert(0, "")
    Return String.Join("§", lst.ToArray)
  End Function

  ''' <summary>The description of currency nCodvalu (0 the base currency); False with a message when it isn't there.</summary>
  Public Overridable Function edCodvalu_Validated(ByVal nCodvalu As Integer, ByRef strDesvalu As String) As Boolean
    strDesvalu = ""
    If nCodvalu = 0 Then Return True
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT tb_desvalu FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, nCodvalu)
    If dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802060000000003, "Valuta |" & nCodvalu & "| inesistente.")))
      Return False
    End If
    strDesvalu = NTSCStr(dtt.Rows(0)!tb_desvalu)
    Return True
  End Function
End Class
