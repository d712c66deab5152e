Option Strict Off
Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' Business logic of the payment terms (TABPAGA), for the forms FRM__PAGA / FRM__PAGA_F and their
''' dialogs (FRM__DUAR duplicate, FRM__PALI language descriptions, FRM__TEST due dates).
''' A code is 1 to 9999 and unique; the description is required; a code in use cannot be deleted.
''' </summary>
Public Class CLE__PAGA
  Inherits CLE__BASN

  Public oCldPaga As CLD__PAGA
  ''' <summary>The code of the record on screen, set by the form before it opens FRM__PALI.</summary>
  Public lCodPaga As Integer = 0
  Public nMinCodpaga As Integer = 1
  Public nMaxCodpaga As Integer = 9999

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__PAGA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldPaga = CType(ocldBase, CLD__PAGA)
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldPaga.LeggiTabPaga(strDitta, ds) Then Return False
      oCldPaga.SetTableDefaultValueFromDB(strNomeTabella, ds)
      SetDefaultValue(ds)
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    Dim dtt As DataTable = ds.Tables("TABPAGA")
    dtt.Columns("tb_despaga").DefaultValue = " "
    dtt.Columns("tb_tippaga").DefaultValue = 3
    dtt.Columns("tb_decpaga").DefaultValue = 1
    dtt.Columns("tb_numrate").DefaultValue = 1
    dtt.Columns("tb_prirata").DefaultValue = "0"
    dtt.Columns("tb_tipincecr").DefaultValue = " "
    dtt.Columns("tb_ggcalend").DefaultValue = " "
    dtt.Columns("tb_shiftm").DefaultValue = "N"
    dtt.Columns("tb_flcondp").DefaultValue = "N"
    dtt.Columns("tb_webvis").DefaultValue = "N"
    dtt.Columns("tb_codmodi").DefaultValue = " "
    For i As Integer = 1 To 6
      dtt.Columns("tb_tipp_" & i).DefaultValue = 3
      dtt.Columns("tb_base_" & i).DefaultValue = "T"
      dtt.Columns("tb_quota_" & i).DefaultValue = 0
      dtt.Columns("tb_giorni_" & i).DefaultValue = 0
      dtt.Columns("tb_desp_" & i).DefaultValue = " "
    Next
    For Each dc As DataColumn In dtt.Columns
      If dc.ColumnName.StartsWith("xx_") Then dc.DefaultValue = ""
    Next
  End Sub

  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      ' An unchanged value is queued so that AfterColUpdate skips it.
      If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
        strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      Dim metodo As MethodInfo = Me.GetType.GetMethod("BeforeColUpdate_" & e.Column.ColumnName.ToLower)
      If Not metodo Is Nothing Then metodo.Invoke(Me, New Object() {sender, e})
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  ''' <summary>The code must be within nMinCodpaga..nMaxCodpaga and not already in the table; otherwise the old value stays.</summary>
  Public Overridable Sub BeforeColUpdate_tb_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim nCod As Integer = NTSCInt(e.ProposedValue)
    If nCod < nMinCodpaga Or nCod > nMaxCodpaga Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000001, "Il codice pagamento deve essere un valore compreso tra |" & nMinCodpaga & "| e |" & nMaxCodpaga & "|.")))
      Exit Sub
    End If
    If dsShared.Tables("TABPAGA").Select("tb_codpaga = " & nCod).Length > 0 Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000002, "Codice pagamento |" & nCod & "| già esistente: inserire un nuovo codice.")))
    End If
  End Sub

  Public Overridable Sub BeforeColUpdate_tb_concassp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_concassp") = ""
    ElseIf oCldPaga.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCOVE", "N", strDescr, Nothing, "", "", "") Then
      e.Row("xx_concassp") = strDescr
    Else
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000003, "Contropartita inesistente.")))
    End If
  End Sub

  Public Overridable Sub BeforeColUpdate_tb_codstpg(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_codstpg") = ""
    ElseIf oCldPaga.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABSTPG", "N", strDescr, Nothing, "", "", "") Then
      e.Row("xx_codstpg") = strDescr
    Else
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000004, "Sottotipo pagamento inesistente.")))
    End If
  End Sub

  Public Overridable Sub BeforeColUpdate_tb_codmodi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCStr(e.ProposedValue).Trim = "" Then
      e.ProposedValue = " "
      e.Row("xx_codmodi") = ""
    ElseIf oCldPaga.ValCodiceDb(NTSCStr(e.ProposedValue).ToUpper, strDittaCorrente, "TABMODI", "S", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
      e.Row("xx_codmodi") = strDescr
    Else
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000005, "Modalità di incasso intrastat inesistente.")))
    End If
  End Sub

  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.Length + 1)
        Exit Sub
      End If
      MyBase.AfterColUpdate(sender, e)
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  Public Overrides Function TestPreSalva() As Boolean
    Try
      For Each dtr As DataRow In dsShared.Tables("TABPAGA").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCInt(dtr("tb_codpaga")) < nMinCodpaga Or NTSCInt(dtr("tb_codpaga")) > nMaxCodpaga Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000001, "Il codice pagamento deve essere un valore compreso tra |" & nMinCodpaga & "| e |" & nMaxCodpaga & "|.")))
          Return False
        End If
        If NTSCStr(dtr("tb_despaga")).Trim = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000006, "Descrizione pagamento obbligatoria.")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      TogliNuovaIntatta()
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      ' The language descriptions of the rows being deleted go with them.
      For Each dtr As DataRow In dsShared.Tables("TABPAGA").Select(Nothing, Nothing, DataViewRowState.Deleted)
        oCldPaga.CancellaLingue(NTSCInt(dtr("tb_codpaga", DataRowVersion.Original)))
      Next
      Dim dtt As DataTable = dsShared.Tables(strNomeTabella)
      If Not oCldPaga.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dtt, strActLogProg, strActLogNomOggLog, strActLogDesLog) Then Return False
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>False, with the message of where it is used, when the payment code cannot be deleted.</summary>
  Public Overridable Function IsCodpagaDeletable(ByVal nCodpaga As Integer) As Boolean
    Dim strMsg As String = ""
    Try
      If oCldPaga.TestPreCancella(nCodpaga, strMsg) Then Return True
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000007, "Codice pagamento non cancellabile, perché presente in:" & vbCrLf & "|" & strMsg & "|")))
      Return False
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>A new code for Duplica: not 0, within the range, not in use.</summary>
  Public Overridable Function CheckCod(ByVal strCod As String) As Boolean
    Dim nCod As Integer = NTSCInt(strCod)
    If nCod < nMinCodpaga Or nCod > nMaxCodpaga Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000001, "Il codice pagamento deve essere un valore compreso tra |" & nMinCodpaga & "| e |" & nMaxCodpaga & "|.")))
      Return False
    End If
    If dsShared.Tables("TABPAGA").Select("tb_codpaga = " & nCod).Length > 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133331000000000002, "Codice pagamento |" & nCod & "| già esistente: inserire un nuovo codice.")))
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Copies payment strCodOld as strCodNew and writes it at once; with bLing its language
  ''' descriptions are copied too.
  ''' </summary>
  Public Overridable Function Duplica(ByVal strCodNew As String, ByVal strCodOld As String, ByVal bLing As Boolean) As Boolean
    Try
      Dim dtt As DataTable = dsShared.Tables("TABPAGA")
      Dim rec() As DataRow = dtt.Select("tb_codpaga = " & NTSCInt(strCodOld))
      If rec.Length = 0 Then Return False
      If Not CheckCod(strCodNew) Then Return False
      Dim dtrNew As DataRow = dtt.NewRow
      For Each dc As DataColumn In dtt.Columns
        If dc.ColumnName <> "tb_codpaga" Then dtrNew(dc.ColumnName) = rec(0)(dc.ColumnName)
      Next
      dtrNew("tb_codpaga") = NTSCInt(strCodNew)
      dtt.Rows.Add(dtrNew)
      bHasChanges = True
      If Not Salva(False) Then Return False
      If bLing Then oCldPaga.DuplicaLingue(NTSCInt(strCodOld), NTSCInt(strCodNew))
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The descriptions of payment lCodPaga in each language (FRM__PALI).</summary>
  Public Overridable Function ApriLingue() As DataTable
    Try
      Return oCldPaga.LeggiLingue(lCodPaga)
    Catch ex As Exception
      Errore(ex)
      Return Nothing
    End Try
  End Function

  Public Overridable Function SalvaLingue(ByVal dtt As DataTable) As Boolean
    Try
      Return oCldPaga.ScriviLingue(lCodPaga, dtt)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The due dates of payment nCodpaga for a document of date strDatrif and the given amounts
  ''' (FRM__TEST), computed by CLELBMENU.CalcolaScad of the menu (oCleComm). Rows: rata, data,
  ''' importo, tipo.
  ''' </summary>
  Public Overridable Function CalcolaScadenze(ByVal nCodpaga As Integer, ByVal strDatrif As String, ByVal dTotfat As Decimal, ByVal dIva As Decimal, ByVal dSpese As Decimal, ByRef dttOut As DataTable) As Boolean
    Try
      ' Room for the most instalments the form allows (tb_numrate up to 60), from index 1.
      Dim strDatsca(60) As String
      Dim dImpsca(60) As Decimal
      Dim dImpscaval(60) As Decimal
      Dim nTippaga(60) As Integer
      Dim strErr As String = ""
      Dim oComm As Object = oCleComm
      If oComm Is Nothing Then oComm = oCleLbmenu
      Dim nRate As Integer = NTSCInt(oComm.CalcolaScad(strDittaCorrente, nCodpaga, strDatrif, dTotfat, 0D, dIva, 0D, dSpese, 0D, strDatsca, dImpsca, dImpscaval, nTippaga, strErr, 0, 0))
      If strErr <> "" Then
        ThrowRemoteEvent(New NTSEventArgs("", strErr))
        Return False
      End If
      dttOut = New DataTable("SCADENZE")
      dttOut.Columns.Add("rata", GetType(Integer))
      dttOut.Columns.Add("data", GetType(String))
      dttOut.Columns.Add("importo", GetType(Decimal))
      dttOut.Columns.Add("tipo", GetType(Integer))
      For i As Integer = 1 To nRate
        dttOut.Rows.Add(i, strDatsca(i), dImpsca(i), nTippaga(i))
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function
End Class
