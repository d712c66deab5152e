Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the purchase settings (FRMMGPEAC / FRMMGPEAC_F): the single tabpeac row of the
''' company, its codes checked against their tables as they are typed (the description goes into
''' the xx_ column beside each code), saved and restored.
''' </summary>
Public Class CLEMGPEAC
  Inherits CLE__BASE

  Public oCldPeac As CLDMGPEAC
  ''' <summary>The company row (tabanaz) of the company opened by File_Apri: chart of accounts and current year for the zooms.</summary>
  Public dttAnaz As New DataTable

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                 ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, _
                                 ByVal strRemotePort As String) As Boolean
    If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDMGPEAC"
    If strTabella = "" Then strTabella = "TABPEAC"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldPeac = CType(Me.ocldBase, CLDMGPEAC)
    Return True
  End Function

  ''' <summary>Reads the settings of company strDitta into ds (table TABPEAC) and watches its edits.</summary>
  Public Overridable Function File_Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      oCldPeac.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz)
      If Not oCldPeac.GetData(strDitta, ds) Then Return False
      oCldPeac.SetTableDefaultValueFromDB(strNomeTabella, ds)
      SetDefaultValue(ds)
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      Return False
    End Try
  End Function

  ''' <summary>The new row is the company's (codditt) settings row number 1, with its codes at 0.</summary>
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    With ds.Tables(strNomeTabella)
      .Columns("codditt").DefaultValue = strDittaCorrente
      .Columns("tb_codpeac").DefaultValue = 1
      For Each dc As DataColumn In .Columns
        If oCldPeac.TabellaCodice(dc.ColumnName) <> "" AndAlso dc.DefaultValue Is DBNull.Value Then dc.DefaultValue = 0
        If dc.ColumnName.StartsWith("xx_") Then dc.DefaultValue = ""
      Next
      If .Columns.Contains("tb_ascorpo") AndAlso .Columns("tb_ascorpo").DefaultValue Is DBNull.Value Then .Columns("tb_ascorpo").DefaultValue = "N"
    End With
  End Sub

  ''' <summary>Adds the settings row when the company has none yet.</summary>
  Public Overridable Sub RecordNuovo()
    Try
      dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)
      bHasChanges = True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
    End Try
  End Sub

  ''' <summary>Writes the settings row (deletes it with bDelete); False when it could not be written.</summary>
  Public Overridable Function File_Aggiorna(ByVal bDelete As Boolean) As Boolean
    Try
      If bDelete Then
        For Each dtr As DataRow In dsShared.Tables(strNomeTabella).Select()
          dtr.Delete()
        Next
      ElseIf Not TestPreSalva() Then
        Return False
      End If
      If oCldPeac.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella.ToLower, dsShared.Tables(strNomeTabella)) Then bHasChanges = False
      Return Not bHasChanges
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      Return False
    End Try
  End Function

  ''' <summary>Puts back the stored values of row nRow among the rows that strFilter picks.</summary>
  Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()
      bHasChanges = False
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' A code typed in a tb_ column must be in its table: then its description goes into the xx_
  ''' column; 0 clears it; an unknown code is refused (the old value stays) and reported.
  ''' </summary>
  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strTab As String = ""
    Dim strDescr As String = ""
    Try
      If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
        strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      strTab = oCldPeac.TabellaCodice(e.Column.ColumnName)
      If strTab = "" Then Exit Sub
      Dim strXx As String = "xx_" & e.Column.ColumnName.Substring(3)
      If NTSCInt(e.ProposedValue) = 0 Then
        If e.Row.Table.Columns.Contains(strXx) Then e.Row(strXx) = ""
        Exit Sub
      End If
      If Not oCldPeac.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, strTab, "N", strDescr) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130600000000000001, "Codice |" & NTSCStr(e.ProposedValue) & "| inesistente (|" & strTab & "|): inserire un codice valido")))
        e.ProposedValue = e.Row(e.Column.ColumnName)
        Exit Sub
      End If
      If e.Row.Table.Columns.Contains(strXx) Then e.Row(strXx) = strDescr
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
    End Try
  End Sub

  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim nPos As Integer = strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";")
    If nPos > -1 Then
      strPrevCelValue = strPrevCelValue.Remove(nPos, e.Column.ColumnName.Length + 1)
      Exit Sub
    End If
    bHasChanges = True
    ' The edit is committed at once (the row would otherwise stay Unchanged until the binding ends it).
    e.Row.EndEdit()
  End Sub
End Class
