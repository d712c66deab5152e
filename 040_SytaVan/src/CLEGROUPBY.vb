Imports SytaVan.CLN__STD

''' <summary>
''' GROUP BY on a DataTable in memory: the rows of dttIn that pass strFilter (a DataTable.Select
''' filter) are grouped on the columns of strGroupBy and written to dttOut, one row per group,
''' with the columns of strFields: plain columns ("col" or "col AS alias", the group's first
''' value) and aggregates SUM/MIN/MAX/COUNT/AVG/FIRST/LAST ("SUM(col)" named col, or
''' "SUM(col) AS alias"). Without strGroupBy all rows make one group.
''' </summary>
Public Class CLEGROUPBY

  Private Class Campo
    Public strFunz As String = ""   'aggregate, "" for a plain column
    Public strColonna As String = ""
    Public strNome As String = ""
  End Class

  '-------------------------------------------------------------------------------------
  Public Overridable Function NTSGroupBy(ByVal dttIn As DataTable, ByRef dttOut As DataTable, ByVal strFields As String, _
                                         Optional ByVal strFilter As String = "", Optional ByVal strGroupBy As String = "") As Boolean
    '-------------------------------------------------------------------------------------
    Try
      Dim lCampi As New List(Of Campo)
      For Each strCampo As String In DividiLista(strFields)
        lCampi.Add(LeggiCampo(strCampo))
      Next
      Dim strGruppi As New List(Of String)
      For Each strCol As String In DividiLista(NTSCStr(strGroupBy))
        strGruppi.Add(strCol)
      Next

      If dttOut Is Nothing Then dttOut = New DataTable
      dttOut.Rows.Clear()
      dttOut.Constraints.Clear()
      dttOut.Columns.Clear()
      For Each c As Campo In lCampi
        Dim tipo As Type = GetType(Object)
        If c.strFunz = "COUNT" Then
          tipo = GetType(Integer)
        ElseIf dttIn.Columns.Contains(c.strColonna) Then
          tipo = dttIn.Columns(c.strColonna).DataType
        End If
        dttOut.Columns.Add(c.strNome, tipo)
      Next

      'groups in the order of their first row
      Dim dtrRighe() As DataRow = dttIn.Select(NTSCStr(strFilter))
      Dim dicGruppi As New Dictionary(Of String, List(Of DataRow))
      Dim lOrdine As New List(Of String)
      For Each dtr As DataRow In dtrRighe
        Dim sbChiave As New System.Text.StringBuilder
        For Each strCol As String In strGruppi
          sbChiave.Append(NTSCStr(dtr(strCol))).Append(ChrW(1))
        Next
        Dim strChiave As String = sbChiave.ToString
        If Not dicGruppi.ContainsKey(strChiave) Then
          dicGruppi.Add(strChiave, New List(Of DataRow))
          lOrdine.Add(strChiave)
        End If
        dicGruppi(strChiave).Add(dtr)
      Next
      If strGruppi.Count = 0 AndAlso lOrdine.Count = 0 Then
        dicGruppi.Add("", New List(Of DataRow))
        lOrdine.Add("")
      End If

      For Each strChiave As String In lOrdine
        Dim lRighe As List(Of DataRow) = dicGruppi(strChiave)
        Dim dtrOut As DataRow = dttOut.NewRow
        For i As Integer = 0 To lCampi.Count - 1
          dtrOut(i) = Aggrega(lCampi(i), lRighe, dttOut.Columns(i).DataType)
        Next
        dttOut.Rows.Add(dtrOut)
      Next
      dttOut.AcceptChanges()

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", "", "", False))
    End Try
  End Function

  Private Function Aggrega(ByVal c As Campo, ByVal lRighe As List(Of DataRow), ByVal tipo As Type) As Object
    Dim lValori As New List(Of Object)
    For Each dtr As DataRow In lRighe
      If Not dtr.IsNull(c.strColonna) Then lValori.Add(dtr(c.strColonna))
    Next
    Select Case c.strFunz
      Case ""
        If lRighe.Count = 0 Then Return DBNull.Value
        Return lRighe(0)(c.strColonna)
      Case "FIRST"
        If lRighe.Count = 0 Then Return DBNull.Value
        Return lRighe(0)(c.strColonna)
      Case "LAST"
        If lRighe.Count = 0 Then Return DBNull.Value
        Return lRighe(lRighe.Count - 1)(c.strColonna)
      Case "COUNT"
        Return lValori.Count
      Case "SUM", "AVG"
        If lValori.Count = 0 Then Return DBNull.Value
        Dim dTot As Decimal = 0
        For Each o As Object In lValori
          dTot += NTSCDec(o)
        Next
        If c.strFunz = "AVG" Then dTot = dTot / lValori.Count
        Return Converti(dTot, tipo)
      Case "MIN", "MAX"
        If lValori.Count = 0 Then Return DBNull.Value
        Dim oRis As Object = lValori(0)
        For Each o As Object In lValori
          Dim nCmp As Integer = Comparer.Default.Compare(o, oRis)
          If (c.strFunz = "MIN" AndAlso nCmp < 0) OrElse (c.strFunz = "MAX" AndAlso nCmp > 0) Then oRis = o
        Next
        Return oRis
    End Select
    Throw New NotSupportedException("NTSGroupBy: " & c.strFunz)
  End Function

  Private Function Converti(ByVal dValore As Decimal, ByVal tipo As Type) As Object
    If tipo Is GetType(Object) OrElse tipo Is GetType(String) Then Return dValore
    Return Convert.ChangeType(dValore, tipo)
  End Function

  ''' <summary>"SUM(col) AS nome", "col AS nome", "col".</summary>
  Private Function LeggiCampo(ByVal strCampo As String) As Campo
    Dim c As New Campo
    Dim strExpr As String = strCampo
    Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strCampo, "^(.*?)\s+AS\s+([^\s]+)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    If m.Success Then
      strExpr = m.Groups(1).Value.Trim
      c.strNome = m.Groups(2).Value.Trim
    End If
    m = System.Text.RegularExpressions.Regex.Match(strExpr, "^([A-Za-z]+)\s*\(\s*(.*?)\s*\)$")
    If m.Success Then
      c.strFunz = m.Groups(1).Value.ToUpper
      c.strColonna = m.Groups(2).Value
    Else
      c.strColonna = strExpr
    End If
    If c.strNome = "" Then c.strNome = c.strColonna
    Return c
  End Function

  ''' <summary>A comma list, commas inside brackets left alone.</summary>
  Private Function DividiLista(ByVal strLista As String) As List(Of String)
    Dim l As New List(Of String)
    Dim nLiv As Integer = 0
    Dim sb As New System.Text.StringBuilder
    For Each ch As Char In strLista
      If ch = "("c Then nLiv += 1
      If ch = ")"c Then nLiv -= 1
      If ch = ","c AndAlso nLiv = 0 Then
        If sb.ToString.Trim <> "" Then l.Add(sb.ToString.Trim)
        sb.Length = 0
      Else
        sb.Append(ch)
      End If
    Next
    If sb.ToString.Trim <> "" Then l.Add(sb.ToString.Trim)
    Return l
  End Function
End Class
