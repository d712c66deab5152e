Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' How the autocomplete of items (ARTICO, DISTBAS) matches the typed text: the value of
''' oApp.oGvar.nAutocompleteArticoSuCod. 0 matches on the description only.
''' </summary>
Public Enum AutocompleteArticoSuCod As Integer
  Descrizione = 0
  Codice = 1
  DescrizionePlus = 2
  DescrizionePlusCodAlterno = 3
  DescrInt = 4
End Enum

''' <summary>
''' How the autocomplete of accounts and leads (ANAGRA, LEADS) matches the typed text: the value of
''' oApp.oGvar.nAutocompleteAnagraSuCod. 0 matches on the description only; the address/city mode
''' is greater than the second name/short name mode.
''' </summary>
Public Enum AutocompleteAnagraSuCod As Integer
  Descrizione = 0
  DescrizionePlusRagioneSociale = 1
  DescrizionePlusRagioneSocialeIndirCitta = 2
End Enum

Partial Public Class CLD__MENU
  Inherits CLD__BASE

  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the table strNomeTabella (of the company strDitta when the table has codditt) into
  ''' dsOut, under the table name in upper case, with the further filter strWhere (a condition,
  ''' with or without a leading WHERE/AND; blank for none). With bOrdina the rows come ordered on
  ''' the table's code column (its first tb_cod column).
  ''' </summary>
  '-------------------------------------------------------------------------------
  Public Overridable Overloads Function LeggiTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, _
                                                           ByRef dsOut As DataSet, ByVal bOrdina As Boolean, _
                                                           ByVal strWhere As String) As Boolean
    Dim strSQL As String = ""
    Dim dttStru As DataTable = Nothing
    Dim strCond As String = ""
    Try
      strSQL = "SELECT * FROM " & strNomeTabella & " WHERE 1 = 0"
      dttStru = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      strSQL = "SELECT * FROM " & strNomeTabella
      If dttStru.Columns.Contains("codditt") Then strSQL = strSQL & " WHERE codditt = @p0"

      'la condizione resta tra parentesi, cosi' un suo OR non esce dal filtro della ditta
      strCond = System.Text.RegularExpressions.Regex.Replace(NTSCStr(strWhere).Trim, "^(WHERE|AND)\s+", "", _
                                                             System.Text.RegularExpressions.RegexOptions.IgnoreCase)
      If strCond <> "" Then TraduciWhere("(" & strCond & ")", strSQL)

      If bOrdina Then
        For Each dtc As DataColumn In dttStru.Columns
          If dtc.ColumnName.ToLower.StartsWith("tb_cod") Then
            strSQL = strSQL & " ORDER BY " & dtc.ColumnName
            Exit For
          End If
        Next
      End If

      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
      dtt.TableName = strNomeTabella.ToUpper
      If dsOut Is Nothing Then dsOut = New DataSet
      If dsOut.Tables.Contains(dtt.TableName) Then dsOut.Tables(dtt.TableName).Merge(dtt) Else dsOut.Tables.Add(dtt)
      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

End Class
