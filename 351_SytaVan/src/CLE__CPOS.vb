Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the POS table (TABCPOS, screen FRM__CPOS): the payment terminals of the company,
''' with their command and reply files, wait, payment lock and card payment codes. Checks the code
''' (1..99999, not repeated), the payment codes (in TABPAGA) and the required fields, and refuses to
''' delete a POS that a cash point uses. The data go through CLD__CPOS (BD__CPOS).
''' </summary>
Public Class CLE__CPOS
  Inherits CLE__BASE

  Public oCldCpos As CLD__CPOS

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__CPOS"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldCpos = CType(ocldBase, CLD__CPOS)
    Return True
  End Function

  Private Sub Messaggio(ByVal strMsg As String)
    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
  End Sub

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldCpos.LeggiTabCpos(strDittaCorrente, ds) Then Return False
      SetDefaultValue(ds)
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    With ds.Tables("TABCPOS")
      .Columns("codditt").DefaultValue = strDittaCorrente
      .Columns("tb_codcpos").DefaultValue = 0
      .Columns("tb_descpos").DefaultValue = ""
      .Columns("tb_filein").DefaultValue = ""
      .Columns("tb_fileout").DefaultValue = ""
      .Columns("tb_timeout").DefaultValue = 0
      .Columns("tb_bloccapaga").DefaultValue = "N"
      .Columns("tb_cfgnum1").DefaultValue = 0
      .Columns("tb_cfgnum2").DefaultValue = 0
    End With
  End Sub

  ''' <summary>Refuses a code out of 1..99999 or already used, and a payment code not in TABPAGA.</summary>
  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    Try
      Select Case e.Column.ColumnName.ToLower
        Case "tb_codcpos"
          Dim nCod As Integer = NTSCInt(e.ProposedValue)
          If nCod = NTSCInt(e.Row!tb_codcpos) Then Exit Sub
          If nCod < 1 OrElse nCod > 99999 Then
            Messaggio(oApp.Tr(Me, 130909400000000001, "Codice POS |" & nCod & "| non ammesso: da 1 a 99999"))
            e.ProposedValue = e.Row!tb_codcpos
          ElseIf oCldCpos.EsistePOS(strDittaCorrente, nCod) OrElse e.Row.Table.Select("tb_codcpos = " & nCod).Length > 0 Then
            Messaggio(oApp.Tr(Me, 130909400000000002, "Codice POS |" & nCod & "| già presente"))
            e.ProposedValue = e.Row!tb_codcpos
          End If
        Case "tb_cfgnum1", "tb_cfgnum2"
          If NTSCInt(e.ProposedValue) <> 0 AndAlso Not oCldCpos.DescrPagamento(NTSCInt(e.ProposedValue), strDescr) Then
            Messaggio(oApp.Tr(Me, 130909400000000003, "Codice pagamento |" & NTSCInt(e.ProposedValue) & "| inesistente"))
            e.ProposedValue = e.Row(e.Column)
          End If
      End Select
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  ''' <summary>Shows the description of a payment code set.</summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    Try
      MyBase.AfterColUpdate(sender, e)
      Select Case e.Column.ColumnName.ToLower
        Case "tb_cfgnum1", "tb_cfgnum2"
          oCldCpos.DescrPagamento(NTSCInt(e.Row(e.Column)), strDescr)
          e.Row("xx_" & e.Column.ColumnName.Substring(3).ToLower) = strDescr
      End Select
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  ''' <summary>Code, description and the two files are required.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    For Each dr As DataRow In dsShared.Tables(strNomeTabella).Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      If NTSCInt(dr!tb_codcpos) = 0 Then
        Messaggio(oApp.Tr(Me, 130909400000000004, "Indicare il codice del POS")) : Return False
      End If
      If NTSCStr(dr!tb_descpos).Trim = "" Then
        Messaggio(oApp.Tr(Me, 130909400000000005, "Indicare la descrizione del POS |" & NTSCInt(dr!tb_codcpos) & "|")) : Return False
      End If
      If NTSCStr(dr!tb_filein).Trim = "" OrElse NTSCStr(dr!tb_fileout).Trim = "" Then
        Messaggio(oApp.Tr(Me, 130909400000000006, "Indicare i percorsi dei file del POS |" & NTSCInt(dr!tb_codcpos) & "|")) : Return False
      End If
    Next
    Return True
  End Function

  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      If oCldCpos.ScriviTabCpos(strDittaCorrente, dsShared.Tables(strNomeTabella)) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>False, with a message, when a cash point (TABREPC) uses POS nCodcpos.</summary>
  Public Overridable Function IsPOSDeletable(ByVal nCodcpos As Integer) As Boolean
    Try
      If oCldCpos.POSInUso(strDittaCorrente, nCodcpos) Then
        Messaggio(oApp.Tr(Me, 130909400000000007, "Il POS |" & nCodcpos & "| è usato da un punto cassa: non si può cancellare"))
        Return False
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function
End Class
