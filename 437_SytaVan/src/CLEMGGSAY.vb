Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' The definitive article progressives over all warehouses by phase (ARTDEFX) that 200 FRMMGGSAY and
''' FRMMGGSAY_F edit by hand: one row per article and phase with opening stock, loads for valuation,
''' stock on hand (all warehouses and own-goods warehouses), last costs and prices and dates. Article
''' and phase must exist (ARTICO, ARTFASI) and a row of that key must not be there already; the
''' descriptions are filled as the codes are typed.
''' </summary>
Public Class CLEMGGSAY
  Inherits CLE__BASN

  Private Moduli_P As Integer = 32
  Private ModuliExt_P As Integer = 4096
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  Public oCldGsay As CLDMGGSAY

  Public ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property
  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property
  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property
  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property
  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property
  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGGSAY"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldGsay = CType(ocldBase, CLDMGGSAY)
    oCldGsay.Init(oApp)
    Return True
  End Function

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldGsay.LeggiArtdefx(strDittaCorrente, ds) Then Return False
      oCldGsay.SetTableDefaultValueFromDB(strNomeTabella, ds)
      SetDefaultValue(ds)
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strErr As String = ""
    Try
      ' An unchanged value is queued so that AfterColUpdate skips it (as CLE__CIVA).
      If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
        strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      If Not CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)
      Dim metodo As MethodInfo = Me.GetType.GetMethod("BeforeColUpdate_" & e.Column.ColumnName.ToLower)
      If Not metodo Is Nothing Then metodo.Invoke(Me, New Object() {sender, e})
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>The article must exist; its description goes in xx_codart.</summary>
  Public Overridable Sub BeforeColUpdate_adx_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCStr(e.ProposedValue).Trim = "" Then
      e.Row("xx_codart") = ""
      Exit Sub
    End If
    If Not oCldGsay.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000101, "Codice articolo inesistente")))
      Exit Sub
    End If
    e.Row("xx_codart") = strDescr
  End Sub

  ''' <summary>A phase other than 0 must be one of the article's (ARTFASI); its description goes in xx_fase.</summary>
  Public Overridable Sub BeforeColUpdate_adx_fase(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_fase") = ""
      Exit Sub
    End If
    Dim dtt As DataTable = oCldGsay.OpenRecordsetPar("SELECT af_descr FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", _
                                                     CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(e.Row("adx_codart")), NTSCInt(e.ProposedValue))
    If dtt.Rows.Count = 0 Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000102, "Fase inesistente per l'articolo '|" & NTSCStr(e.Row("adx_codart")) & "|'")))
      Exit Sub
    End If
    e.Row("xx_fase") = NTSCStr(dtt.Rows(0)!af_descr)
  End Sub

  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.Length + 1)
        Exit Sub
      End If
      MyBase.AfterColUpdate(sender, e)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>
  ''' Each new or changed row needs an article, and a new row a key (article, phase) that no other row holds.
  ''' </summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      Dim dtt As DataTable = dsShared.Tables(strNomeTabella)
      For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCStr(dtr!adx_codart).Trim = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000104, "Codice articolo obbligatorio.")))
          Return False
        End If
        If dtr.RowState = DataRowState.Added AndAlso dtt.Select("adx_codart = " & CStrSQL(NTSCStr(dtr!adx_codart)) & " AND adx_fase = " & NTSCInt(dtr!adx_fase)).Length > 1 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000106, "Progressivo definitivo già esistente per l'articolo '|" & NTSCStr(dtr!adx_codart) & "|', fase |" & NTSCInt(dtr!adx_fase) & "|.")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      If oCldGsay.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The rows by warehouse (ARTDEF) and by lot/job/location (LOTCDEF) of this article and phase, that the form lists before saving.</summary>
  Public Overridable Function RitornaArtdefLotcpro(ByVal strCodart As String, ByVal nFase As Integer, _
                                                   ByRef dttArtdef As DataTable, ByRef dttLotcdef As DataTable) As Boolean
    Try
      Return oCldGsay.RitornaArtdefLotcpro(strDittaCorrente, strCodart, nFase, dttArtdef, dttLotcdef)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
