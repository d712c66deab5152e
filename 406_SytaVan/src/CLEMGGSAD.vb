Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' The definitive article progressives by warehouse and phase (ARTDEF) that 085 FRMMGGSAD and
''' FRMMGGSAD_F edit by hand: one row per article, warehouse and phase with the opening stock,
''' the loads, unloads and returns (quantities and values) and the stock on hand. Article,
''' warehouse and phase must exist (ARTICO, TABMAGA, ARTFASI) and a row of that key must not be
''' there already; the descriptions are filled as the codes are typed.
''' </summary>
Public Class CLEMGGSAD
  Inherits CLE__BASE

  Private Moduli_P As Integer = 32
  Private ModuliExt_P As Integer = 4096
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  Public oCldGsad As CLDMGGSAD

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
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGGSAD"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldGsad = CType(ocldBase, CLDMGGSAD)
    oCldGsad.Init(oApp)
    Return True
  End Function

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldGsad.LeggiArtdef(strDittaCorrente, ds) Then Return False
      oCldGsad.SetTableDefaultValueFromDB(strNomeTabella, ds)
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
  Public Overridable Sub BeforeColUpdate_ad_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCStr(e.ProposedValue).Trim = "" Then
      e.Row("xx_codart") = ""
      Exit Sub
    End If
    If Not oCldGsad.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000001, "Codice articolo inesistente")))
      Exit Sub
    End If
    e.Row("xx_codart") = strDescr
  End Sub

  ''' <summary>A phase other than 0 must be one of the article's (ARTFASI); its description goes in xx_fase.</summary>
  Public Overridable Sub BeforeColUpdate_ad_fase(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_fase") = ""
      Exit Sub
    End If
    Dim dtt As DataTable = oCldGsad.OpenRecordsetPar("SELECT af_descr FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", _
                                                     CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(e.Row("ad_codart")), NTSCInt(e.ProposedValue))
    If dtt.Rows.Count = 0 Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000002, "Fase inesistente per l'articolo '|" & NTSCStr(e.Row("ad_codart")) & "|'")))
      Exit Sub
    End If
    e.Row("xx_fase") = NTSCStr(dtt.Rows(0)!af_descr)
  End Sub

  ''' <summary>The warehouse must exist (TABMAGA); its description goes in xx_magaz.</summary>
  Public Overridable Sub BeforeColUpdate_ad_magaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_magaz") = ""
      Exit Sub
    End If
    If Not oCldGsad.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABMAGA", "N", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000003, "Codice magazzino inesistente")))
      Exit Sub
    End If
    e.Row("xx_magaz") = strDescr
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
  ''' Each new or changed row needs an article and a warehouse, and a new row a key (article,
  ''' warehouse, phase) that no other row holds.
  ''' </summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      Dim dtt As DataTable = dsShared.Tables(strNomeTabella)
      For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCStr(dtr!ad_codart).Trim = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000004, "Codice articolo obbligatorio.")))
          Return False
        End If
        If NTSCInt(dtr!ad_magaz) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000005, "Codice magazzino obbligatorio.")))
          Return False
        End If
        If dtr.RowState = DataRowState.Added AndAlso dtt.Select("ad_codart = " & CStrSQL(NTSCStr(dtr!ad_codart)) & " AND ad_magaz = " & NTSCInt(dtr!ad_magaz) & " AND ad_fase = " & NTSCInt(dtr!ad_fase)).Length > 1 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548230000000006, "Progressivo definitivo già esistente per l'articolo '|" & NTSCStr(dtr!ad_codart) & "|', magazzino |" & NTSCInt(dtr!ad_magaz) & "|, fase |" & NTSCInt(dtr!ad_fase) & "|.")))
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
      If oCldGsad.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The rows of the article's totals (ARTDEFX) and of its lots (LOTCDEF) for this key, that the form lists before saving.</summary>
  Public Overridable Function RitornaArtdefxLotcpro(ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagaz As Integer, _
                                                    ByRef dttArtdefx As DataTable, ByRef dttLotcdef As DataTable) As Boolean
    Try
      Return oCldGsad.RitornaArtdefxLotcpro(strDittaCorrente, strCodart, nFase, nMagaz, dttArtdefx, dttLotcdef)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
