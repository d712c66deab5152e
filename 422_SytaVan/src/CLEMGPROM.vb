Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer of the article promotions (FRMMGPROM, with its detail FRMMGARPR and the dialog
''' FRMMGSEDE): the promotions of TABTPRO (code, description, kind and amounts, validity dates) and,
''' for one promotion, its articles in ARTPROM with their detail code (TABDPRO). Deleting a
''' promotion deletes its articles (CLDMGPROM.ScriviTabellaTabtpro).
''' </summary>
Public Class CLEMGPROM
  Inherits CLE__BASN

  Public oCldProm As CLDMGPROM
  ''' <summary>The DataSet of the detail (table "artprom") that FRMMGARPR binds.</summary>
  Public dsDettaglio As DataSet
  Public nCodtproDettaglio As Integer = 0
  Public bHasChangesDettaglio As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGPROM"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldProm = CType(ocldBase, CLDMGPROM)
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  Private Sub Messaggio(ByVal strMsg As String)
    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, strMsg)))
  End Sub

#Region " Promozioni (TABTPRO) "
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    With ds.Tables(strNomeTabella)
      .Columns("codditt").DefaultValue = strDittaCorrente
      .Columns("tb_destpro").DefaultValue = " "
      For Each strCol As String In New String() {"tb_codtpro", "tb_classe", "tb_enne", "tb_emme", "tb_valsco", "tb_perc1", "tb_perc2", "tb_qtasco", "tb_implim", "tb_qtalim"}
        .Columns(strCol).DefaultValue = 0
      Next
    End With
  End Sub

  ''' <summary>A promotion code stands once.</summary>
  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If e.Column.ColumnName.ToLower = "tb_codtpro" AndAlso NTSCInt(e.ProposedValue) <> 0 AndAlso NTSCInt(e.ProposedValue) <> NTSCInt(e.Row(e.Column)) Then
        If dsShared.Tables(strNomeTabella).Select("tb_codtpro = " & NTSCInt(e.ProposedValue)).Length > 0 Then
          e.ProposedValue = e.Row(e.Column.ColumnName)
          Messaggio("Codice promozione già esistente: inserire un nuovo codice.")
        End If
      End If
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  ''' <summary>Code and description required; the validity ends on or after its start.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      For Each dtr As DataRow In dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCInt(dtr!tb_codtpro) = 0 Then
          Messaggio("Indicare il codice della promozione.")
          Return False
        End If
        If NTSCStr(dtr!tb_destpro).Trim = "" Then
          Messaggio("Indicare la descrizione della promozione |" & NTSCInt(dtr!tb_codtpro) & "|.")
          Return False
        End If
        If Not IsDBNull(dtr!tb_datagg) AndAlso Not IsDBNull(dtr!tb_datscad) AndAlso NTSCDate(dtr!tb_datscad) < NTSCDate(dtr!tb_datagg) Then
          Messaggio("Promozione |" & NTSCInt(dtr!tb_codtpro) & "|: la data di fine validità precede quella di inizio.")
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      Dim dtt As DataTable = dsShared.Tables(strNomeTabella)
      If oCldProm.ScriviTabellaTabtpro(strDittaCorrente, strNomeTabella, dtt) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>False when the promotion of the row has articles (they go with it).</summary>
  Public Overridable Function TestPreCancella(ByVal dtr As DataRow) As Boolean
    Try
      Return Not oCldProm.ValidaCodtproInArtprom(strDittaCorrente, NTSCInt(dtr!tb_codtpro))
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function
#End Region

#Region " Dettaglio (ARTPROM) "
  ''' <summary>The articles of promotion nCodtpro, with their descriptions and a tick column (xx_checked).</summary>
  Public Overridable Function ApriDettaglio(ByVal strDitta As String, ByVal nCodtpro As Integer, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      nCodtproDettaglio = nCodtpro
      If ds Is Nothing Then ds = New DataSet
      If Not oCldProm.LeggiTabellaArtprom(strDitta, nCodtpro, ds) Then Return False
      dsDettaglio = ds
      PreparaDettaglio()
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Private Sub PreparaDettaglio()
    With dsDettaglio.Tables("artprom")
      For Each dc As DataColumn In .Columns
        dc.ReadOnly = False
      Next
      .Columns("codditt").DefaultValue = strDittaCorrente
      .Columns("apr_codtpro").DefaultValue = nCodtproDettaglio
      .Columns("apr_coddpro").DefaultValue = 0
      .Columns("apr_opnome").DefaultValue = oApp.User.Nome
      .Columns("xx_checked").DefaultValue = "N"
      RemoveHandler .ColumnChanged, AddressOf AfterColUpdateDettaglio
      RemoveHandler .RowDeleted, AddressOf AfterRowDeletedDettaglio
      AddHandler .ColumnChanged, AddressOf AfterColUpdateDettaglio
      AddHandler .RowDeleted, AddressOf AfterRowDeletedDettaglio
    End With
    bHasChangesDettaglio = False
  End Sub

  Private Function Descrizione(ByVal strSQL As String, ByVal oCod As Object, ByRef strDescr As String) As Boolean
    Dim dtt As DataTable = oCldProm.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDittaCorrente, oCod)
    strDescr = ""
    If dtt.Rows.Count = 0 Then Return False
    strDescr = NTSCStr(dtt.Rows(0)(0))
    Return True
  End Function

  ''' <summary>The description of detail code nCoddpro (TABDPRO); False when it does not exist.</summary>
  Public Overridable Function DesDettaglio(ByVal nCoddpro As Integer, ByRef strDescr As String) As Boolean
    Try
      Return Descrizione("SELECT tb_desdpro FROM tabdpro WHERE codditt = @p0 AND tb_coddpro = @p1", nCoddpro, strDescr)
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Sub AfterColUpdateDettaglio(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      Dim strDescr As String = ""
      Select Case e.Column.ColumnName.ToLower
        Case "apr_codart"
          Descrizione("SELECT ar_descr FROM artico WHERE codditt = @p0 AND ar_codart = @p1", NTSCStr(e.Row!apr_codart), strDescr)
          e.Row!xx_desart = strDescr
        Case "apr_coddpro"
          DesDettaglio(NTSCInt(e.Row!apr_coddpro), strDescr)
          e.Row!xx_desdpro = strDescr
      End Select
      If e.Column.ColumnName.ToLower.StartsWith("apr_") Then
        bHasChangesDettaglio = True
        If e.Column.ColumnName.ToLower <> "apr_ultagg" Then e.Row!apr_ultagg = Now
      End If
    Catch ex As Exception
      Errore(ex)
    End Try
  End Sub

  Public Overridable Sub AfterRowDeletedDettaglio(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
    bHasChangesDettaglio = True
  End Sub

  Public Overridable ReadOnly Property RecordIsChangedDettaglio() As Boolean
    Get
      Return bHasChangesDettaglio
    End Get
  End Property

  ''' <summary>Adds to the promotion the articles that the selection picks (those not in it yet), and reloads the detail.</summary>
  Public Overridable Function AggiungiArticoliDettaglioPromozione(ByVal strWhereArtico As String, ByVal nCodtpro As Integer) As Boolean
    Try
      nCodtproDettaglio = nCodtpro
      If Not oCldProm.AggiungiArticoliDettaglioPromozione(strDittaCorrente, strWhereArtico, nCodtpro, dsDettaglio) Then Return False
      PreparaDettaglio()
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>Deletes every article of the promotion, and reloads the (empty) detail.</summary>
  Public Overridable Function CancellaTuttiDettagliPromozione(ByVal nCodtpro As Integer) As Boolean
    Try
      nCodtproDettaglio = nCodtpro
      oCldProm.CancellaAllCodtproInArtprom(strDittaCorrente, nCodtpro)
      If dsDettaglio.Tables.Contains("artprom") Then dsDettaglio.Tables.Remove("artprom")
      If Not oCldProm.LeggiTabellaArtprom(strDittaCorrente, nCodtpro, dsDettaglio) Then Return False
      PreparaDettaglio()
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Function AtLeastOneRowSelected() As Boolean
    Try
      Return dsDettaglio.Tables("artprom").Select("xx_checked = 'S'").Length > 0
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Rows added or changed: the article is required and must exist, stand once in the promotion,
  ''' and a detail code other than 0 must exist.
  ''' </summary>
  Public Overridable Function TestPreSalvaDettaglio() As Boolean
    Try
      Dim dtt As DataTable = dsDettaglio.Tables("artprom")
      Dim strDescr As String = ""
      For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim strCodart As String = NTSCStr(dtr!apr_codart).Trim
        If strCodart = "" Then
          Messaggio("Indicare l'articolo.")
          Return False
        End If
        If Not Descrizione("SELECT ar_descr FROM artico WHERE codditt = @p0 AND ar_codart = @p1", strCodart, strDescr) Then
          Messaggio("Articolo |" & strCodart & "| inesistente.")
          Return False
        End If
        If dtt.Select("apr_codart = '" & strCodart.Replace("'", "''") & "'").Length > 1 OrElse _
           (dtr.RowState = DataRowState.Added AndAlso oCldProm.ValidaCodartInArtprom(strDittaCorrente, nCodtproDettaglio, strCodart)) Then
          Messaggio("Articolo |" & strCodart & "| già presente nella promozione.")
          Return False
        End If
        If NTSCInt(dtr!apr_coddpro) <> 0 AndAlso Not DesDettaglio(NTSCInt(dtr!apr_coddpro), strDescr) Then
          Messaggio("Dettaglio promozione |" & NTSCInt(dtr!apr_coddpro) & "| inesistente.")
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Function SalvaDettaglio(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalvaDettaglio() Then Return False
      Dim dtt As DataTable = dsDettaglio.Tables("artprom")
      If oCldProm.ScriviTabellaArtprom(strDittaCorrente, "artprom", dtt) Then bHasChangesDettaglio = False
      Return Not bHasChangesDettaglio
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>Drops the unsaved edits of row nRow of those that strFilter selects.</summary>
  Public Overridable Function RipristinaDettaglio(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsDettaglio.Tables("artprom").Select(strFilter)(nRow).RejectChanges()
      bHasChangesDettaglio = False
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>Gives the ticked rows detail code nCoddpro (0 clears it) and saves them.</summary>
  Public Overridable Function ImpostaCoddproSuRigheSelezionate(ByVal nCoddpro As Integer) As Boolean
    Try
      Dim strDescr As String = ""
      If nCoddpro <> 0 AndAlso Not DesDettaglio(nCoddpro, strDescr) Then
        Messaggio("Dettaglio promozione |" & nCoddpro & "| inesistente.")
        Return False
      End If
      For Each dtr As DataRow In dsDettaglio.Tables("artprom").Select("xx_checked = 'S'")
        dtr!apr_coddpro = nCoddpro
      Next
      Return SalvaDettaglio(False)
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function
#End Region
End Class
