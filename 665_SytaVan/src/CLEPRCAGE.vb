Option Strict Off
Option Explicit On

''' <summary>
''' The agents (TABCAGE) of the agents program (211 FRMPRCAGE / FRMPRCAGE_F): read, new row,
''' undo and write through CLE__BASE on the data class CLDPRCAGE (666, BDPRCAGE); the checks
''' before a write, the lookups of the codes the agent refers to (ValCodiceDB) and the removal
''' of an agent's commission rules (perprov) when the agent goes (CancellaProv).
''' </summary>
Public Class CLEPRCAGE
  Inherits CLE__BASE

  Public oCldCage As CLDPRCAGE

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDPRCAGE"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldCage = CType(ocldBase, CLDPRCAGE)
    Return True
  End Function

  ''' <summary>A new agent: blank name, commissions on the invoiced amount ("F"), percentages by article ("A").</summary>
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    Try
      With ds.Tables(strNomeTabella)
        .Columns("tb_descage").DefaultValue = " "
        .Columns("tb_tippro").DefaultValue = "F"
        .Columns("tb_tiptab").DefaultValue = "A"
      End With
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  ''' <summary>
  ''' The new and changed agents: a code from 1 to 9999, not already used by another agent, and a
  ''' name. False (with the message) on the first that fails.
  ''' </summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      Dim dtt As DataTable = dsShared.Tables(strNomeTabella)
      For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim nCod As Integer = NTSCInt(dtr!tb_codcage)
        If nCod < 1 OrElse nCod > 9999 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128726175200000001, "Il codice agente deve essere un valore compreso tra 1 e 9999.")))
          Return False
        End If
        If dtt.Select("tb_codcage = " & nCod.ToString).Length > 1 OrElse _
           (dtr.RowState = DataRowState.Added AndAlso oCldCage.OpenRecordsetPar("SELECT tb_codcage FROM tabcage WHERE codditt = @p0 AND tb_codcage = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nCod).Rows.Count > 0) Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128726175200000002, "Codice agente |" & nCod.ToString & "| già esistente.")))
          Return False
        End If
        If NTSCStr(dtr!tb_descage).Trim = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128726175200000003, "Nominativo agente obbligatorio.")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return False
      End If
    End Try
  End Function

  ''' <summary>Whether code strCodice (strTipo "N" a number, 0 standing for none) is in table strTabella of the company; its description in strDescr.</summary>
  Public Overridable Function ValCodiceDB(ByVal strCodice As String, ByVal strTipo As String, ByVal strTabella As String, ByRef strDescr As String) As Boolean
    Try
      Dim dttOut As DataTable = Nothing
      Return ocldBase.ValCodiceDb(strCodice, strDittaCorrente, strTabella, strTipo, strDescr, dttOut)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return False
      End If
    End Try
  End Function

  ''' <summary>Removes the commission rules of agent nCodcage (before the agent is deleted).</summary>
  Public Overridable Function CancellaProv(ByVal nCodcage As Integer) As Boolean
    Try
      Return oCldCage.CancellaProv(strDittaCorrente, nCodcage)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return False
      End If
    End Try
  End Function
End Class
