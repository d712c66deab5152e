Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' The stores table (TABMAGA: own warehouses, others' goods, depots at third parties,
''' subcontractors) that 124 FRMMGMAGA edits in its grid. A store needs a code that no other holds
''' and a description; the account, its other destination, the assimilated store and the plant it
''' names must exist (their descriptions are filled as they are typed); dynamic locations need the
''' locations module (bModRME); a store used by movements or progressives cannot be deleted.
''' </summary>
Public Class CLEMGMAGA
  Inherits CLE__BASE

  Private Moduli_P As Integer = 36
  Private ModuliExt_P As Integer = 4096
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0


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

  Public oCldMaga As CLDMGMAGA
  ''' <summary>The plant the form was opened for (0 none): new stores belong to it.</summary>
  Public lCodStab As Integer = 0
  ''' <summary>The company has the dynamic locations module (ModuliSup 4): the form sets it after Apri.</summary>
  Public bModRME As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGMAGA"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldMaga = CType(ocldBase, CLDMGMAGA)
    oCldMaga.Init(oApp)
    Return True
  End Function

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldMaga.LeggiTabmaga(strDittaCorrente, ds) Then Return False
      oCldMaga.SetTableDefaultValueFromDB(strNomeTabella, ds)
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

  ''' <summary>A new store is an own warehouse (" "), every flag off, of the plant the form was opened for.</summary>
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    With ds.Tables("TABMAGA")
      .Columns("tb_flclavo").DefaultValue = " "
      For Each strCol As String In New String() {"tb_appscmin", "tb_consmrp", "tb_gescl", "tb_applotti", "tb_gestubi", "tb_gestmat", "tb_gestlot", "tb_webvis"}
        .Columns(strCol).DefaultValue = "N"
      Next
      .Columns("tb_codstab").DefaultValue = lCodStab
    End With
  End Sub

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

  ''' <summary>The code must be new: no other store of the company holds it.</summary>
  Public Overridable Sub BeforeColUpdate_tb_codmaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If NTSCInt(e.ProposedValue) = 0 Then Exit Sub
    If dsShared.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(e.ProposedValue)).Length > 0 Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000001, "Codice magazzino già esistente: inserire un nuovo codice.")))
    End If
  End Sub

  ''' <summary>The account (customer/supplier) must exist; its name goes in xx_magconto.</summary>
  Public Overridable Sub BeforeColUpdate_tb_magconto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim dtt As DataTable = Nothing
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_magconto") = ""
      Exit Sub
    End If
    If Not oCldMaga.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANAGRA", "N", "", dtt, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000002, "Conto C/F inesistente.")))
      Exit Sub
    End If
    e.Row("xx_magconto") = NTSCStr(dtt.Rows(0)!an_descr1)
  End Sub

  ''' <summary>The other destination must be one of the store's account; its name goes in xx_coddest.</summary>
  Public Overridable Sub BeforeColUpdate_tb_coddest(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strNome As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_coddest") = ""
      Exit Sub
    End If
    If Not oCldMaga.LeggiDestinazione(strDittaCorrente, NTSCInt(e.Row("tb_magconto")), NTSCInt(e.ProposedValue), strNome) Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000003, "Destinazione diversa inesistente per il conto |" & NTSCInt(e.Row("tb_magconto")) & "|.")))
      Exit Sub
    End If
    e.Row("xx_coddest") = strNome
  End Sub

  ''' <summary>The assimilated store must exist and be another one; its description goes in xx_magass.</summary>
  Public Overridable Sub BeforeColUpdate_tb_magass(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_magass") = ""
      Exit Sub
    End If
    If NTSCInt(e.ProposedValue) = NTSCInt(e.Row("tb_codmaga")) OrElse Not oCldMaga.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABMAGA", "N", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000004, "Magazzino assimilato inesistente.")))
      Exit Sub
    End If
    e.Row("xx_magass") = strDescr
  End Sub

  ''' <summary>The plant must exist; its description goes in xx_desstab.</summary>
  Public Overridable Sub BeforeColUpdate_tb_codstab(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    If NTSCInt(e.ProposedValue) = 0 Then
      e.Row("xx_desstab") = ""
      Exit Sub
    End If
    If Not oCldMaga.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABSTAB", "N", strDescr, Nothing, "", "", "") Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000005, "Stabilimento inesistente.")))
      Exit Sub
    End If
    e.Row("xx_desstab") = strDescr
  End Sub

  ''' <summary>Dynamic locations only with the locations module (bModRME).</summary>
  Public Overridable Sub BeforeColUpdate_tb_gestubi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If NTSCStr(e.ProposedValue) = "S" AndAlso Not bModRME Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000006, "Gestione ubicazioni dinamiche non disponibile: modulo non attivato.")))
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
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>Each new or changed store needs a code and a description.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      For Each dtr As DataRow In dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCInt(dtr!tb_codmaga) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000007, "Codice magazzino obbligatorio.")))
          Return False
        End If
        If NTSCStr(dtr!tb_desmaga).Trim = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000008, "Descrizione magazzino obbligatoria.")))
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

  ''' <summary>
  ''' Writes the stores. A deletion (bDelete) is refused for a store in use: its row comes back
  ''' and nothing is written.
  ''' </summary>
  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Dim strMsg As String = ""
    Try
      If bDelete Then
        For Each dtr As DataRow In dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.Deleted)
          Dim nCodmaga As Integer = NTSCInt(dtr("tb_codmaga", DataRowVersion.Original))
          If Not oCldMaga.TestPreCancella(strDittaCorrente, nCodmaga, strMsg) Then
            dtr.RejectChanges()
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128230023200000009, "Attenzione!" & vbCrLf & "Il magazzino |" & nCodmaga & "| non è cancellabile, perché presente in: |" & strMsg & "|")))
            Return False
          End If
        Next
      ElseIf Not TestPreSalva() Then
        Return False
      End If
      If oCldMaga.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
