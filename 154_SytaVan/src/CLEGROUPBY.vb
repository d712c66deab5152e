Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

''' <summary>
''' GROUP BY on a DataTable in memory, for the data classes of this group (154, 172, 197 compile
''' this one file; Friend, so that it clashes with no other part's copy). The rows of dttIn that
''' pass strFilter (a DataTable.Select filter) are grouped on the columns of strGroupBy into
''' dttOut, one row per group, in the order of their first row. strFields is a select list:
''' "col", "col AS alias" (the group's first value), and SUM/MIN/MAX/COUNT/AVG/FIRST/LAST(col)
''' [AS alias]; an aggregate without alias takes the column's name. Without strGroupBy all the
''' rows make one group, as SQL gives one row of aggregates over no rows.
''' </summary>
Friend Class CLEGROUPBY

  Private Class Campo
    Public strFunz As String = ""      'SUM, MIN, MAX, COUNT, AVG, FIRST, LAST; "" for a plain column
    Public strColonna As String = ""
    Public strNome As String = ""
  End Class

  Public Overridable Function NTSGroupBy(ByVal dttIn As DataTable, ByRef dttOut As DataTable, ByVal strFields As String, _
                                         Optional ByVal strFilter As String = "", Optional ByVal strGroupBy As String = "") As Boolean
    Try
      Dim lCampi As New List(Of Campo)
      For Each strCampo As String In DividiLista(strFields)
        Dim m As Match = Regex.Match(strCampo, "^(?:(\w+)\s*\(\s*([\w\*]+)\s*\)|(\w+))(?:\s+AS\s+(\w+))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New NTSException("NTSGroupBy: field not understood: " & strCampo)
        Dim c As New Campo
        If m.Groups(1).Success Then
          c.strFunz = m.Groups(1).Value.ToUpper
          c.strColonna = m.Groups(2).Value
        Else
          c.strColonna = m.Groups(3).Value
        End If
        c.strNome = If(m.Groups(4).Success, m.Groups(4).Value, c.strColonna)
        lCampi.Add(c)
      Next
      Dim lGruppo As List(Of String) = DividiLista(strGroupBy)

      '--- the output table: one column per field, of the type of its source
      If dttOut Is Nothing Then dttOut = New DataTable
      dttOut.Clear()
      For Each c As Campo In lCampi
        If dttOut.Columns.Contains(c.strNome) Then Continue For
        Dim tipo As Type = GetType(Decimal)
        If c.strFunz = "COUNT" Then
          tipo = GetType(Integer)
        ElseIf c.strFunz <> "AVG" AndAlso c.strFunz <> "SUM" AndAlso dttIn.Columns.Contains(c.strColonna) Then
          tipo = dttIn.Columns(c.strColonna).DataType
        End If
        dttOut.Columns.Add(c.strNome, tipo)
      Next

      '--- the groups, in the order of their first row
      Dim dicGruppi As New Dictionary(Of String, List(Of DataRow))
      Dim lOrdine As New List(Of String)
      For Each dtr As DataRow In dttIn.Select(NTSCStr(strFilter))
        Dim strChiave As String = ""
        For Each strCol As String In lGruppo
          strChiave &= If(IsDBNull(dtr(strCol)), "<null>", dtr(strCol).ToString) & ChrW(1)
        Next
        If Not dicGruppi.ContainsKey(strChiave) Then
          dicGruppi.Add(strChiave, New List(Of DataRow))
          lOrdine.Add(strChiave)
        End If
        dicGruppi(strChiave).Add(dtr)
      Next
      If lGruppo.Count = 0 AndAlso lOrdine.Count = 0 Then
        dicGruppi.Add("", New List(Of DataRow))
        lOrdine.Add("")
      End If

      For Each strChiave As String In lOrdine
        Dim dtrOut As DataRow = dttOut.NewRow
        For Each c As Campo In lCampi
          dtrOut(c.strNome) = Aggrega(c, dicGruppi(strChiave))
        Next
        dttOut.Rows.Add(dtrOut)
      Next
      dttOut.AcceptChanges()

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", "", "", False))
    End Try
  End Function

  Private Function Aggrega(ByVal c As Campo, ByVal lRighe As List(Of DataRow)) As Object
    If c.strFunz = "COUNT" Then
      If c.strColonna = "*" Then Return lRighe.Count
      Dim nConta As Integer = 0
      For Each dtr As DataRow In lRighe
        If Not IsDBNull(dtr(c.strColonna)) Then nConta += 1
      Next
      Return nConta
    End If
    If lRighe.Count = 0 Then Return DBNull.Value
    Select Case c.strFunz
      Case "", "FIRST" : Return lRighe(0)(c.strColonna)
      Case "LAST" : Return lRighe(lRighe.Count - 1)(c.strColonna)
    End Select

    'SUM, MIN, MAX and AVG leave out nulls, as SQL does; with no value the result is null
    Dim lValori As New List(Of Object)
    For Each dtr As DataRow In lRighe
      If Not IsDBNull(dtr(c.strColonna)) Then lValori.Add(dtr(c.strColonna))
    Next
    If lValori.Count = 0 Then Return DBNull.Value

    Select Case c.strFunz
      Case "SUM", "AVG"
        Dim dTot As Decimal = 0
        For Each o As Object In lValori
          dTot += NTSCDec(o)
        Next
        If c.strFunz = "AVG" Then Return dTot / lValori.Count
        Return dTot
      Case "MIN", "MAX"
        Dim oRis As Object = lValori(0)
        For Each o As Object In lValori
          Dim nCmp As Integer = CType(o, IComparable).CompareTo(oRis)
          If (c.strFunz = "MIN" AndAlso nCmp < 0) OrElse (c.strFunz = "MAX" AndAlso nCmp > 0) Then oRis = o
        Next
        Return oRis
      Case Else
        Throw New NTSException("NTSGroupBy: function not handled: " & c.strFunz)
    End Select
  End Function

  ''' <summary>The items of a comma list, the commas inside parentheses left alone.</summary>
  Private Function DividiLista(ByVal strLista As String) As List(Of String)
    Dim lOut As New List(Of String)
    Dim nLivello As Integer = 0
    Dim strCorr As String = ""
    For Each ch As Char In NTSCStr(strLista)
      If ch = "("c Then nLivello += 1
      If ch = ")"c Then nLivello -= 1
      If ch = ","c AndAlso nLivello = 0 Then
        If strCorr.Trim <> "" Then lOut.Add(strCorr.Trim)
        strCorr = ""
      Else
        strCorr &= ch
      End If
    Next
    If strCorr.Trim <> "" Then lOut.Add(strCorr.Trim)
    Return lOut
  End Function

End Class
