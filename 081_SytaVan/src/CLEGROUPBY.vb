Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

''' <summary>
''' GROUP BY on a DataTable in memory: the rows of dttIn that pass strWhere (a DataTable filter),
''' grouped on the columns of strGroupBy, into dttOut. strFields is a select list as in SQL:
''' columns, "col AS alias", and SUM/MIN/MAX/COUNT/AVG(col) [AS alias]; an aggregate without
''' alias keeps the column's name. A plain column that is not grouped takes the value of the
''' group's first row.
''' </summary>
Public Class CLEGROUPBY

  Private Class Campo
    Public Funzione As String = ""    'SUM, MIN, MAX, COUNT, AVG; "" for a plain column
    Public Colonna As String = ""
    Public Nome As String = ""
  End Class

  Public Overridable Function NTSGroupBy(ByVal dttIn As DataTable, ByRef dttOut As DataTable, ByVal strFields As String, _
                                         Optional ByVal strWhere As String = "", Optional ByVal strGroupBy As String = "") As Boolean
    Try
      Dim lCampi As New List(Of Campo)
      For Each strCampo As String In Dividi(strFields)
        Dim m As Match = Regex.Match(strCampo, "^(?:(\w+)\s*\(\s*([\w\*]+)\s*\)|([\w]+))(?:\s+AS\s+(\w+))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New NTSException("NTSGroupBy: field not understood: " & strCampo)
        Dim c As New Campo
        If m.Groups(1).Success Then
          c.Funzione = m.Groups(1).Value.ToUpper
          c.Colonna = m.Groups(2).Value
        Else
          c.Colonna = m.Groups(3).Value
        End If
        c.Nome = If(m.Groups(4).Success, m.Groups(4).Value, c.Colonna)
        lCampi.Add(c)
      Next

      Dim arGruppo As New List(Of String)
      For Each strCol As String In Dividi(strGroupBy)
        arGruppo.Add(strCol)
      Next

      '--- the output table: one column per field, of the type of its source
      If dttOut Is Nothing Then dttOut = New DataTable
      dttOut.Clear()
      For Each c As Campo In lCampi
        If dttOut.Columns.Contains(c.Nome) Then Continue For
        Dim tipo As Type = GetType(Decimal)
        If c.Funzione = "COUNT" Then
          tipo = GetType(Integer)
        ElseIf c.Funzione <> "AVG" AndAlso dttIn.Columns.Contains(c.Colonna) Then
          tipo = dttIn.Columns(c.Colonna).DataType
        End If
        dttOut.Columns.Add(c.Nome, tipo)
      Next

      '--- groups in the order they first appear
      Dim dicGruppi As New Dictionary(Of String, List(Of DataRow))
      Dim lOrdine As New List(Of String)
      For Each dtr As DataRow In dttIn.Select(NTSCStr(strWhere))
        Dim strChiave As String = ""
        For Each strCol As String In arGruppo
          strChiave &= If(IsDBNull(dtr(strCol)), "<null>", dtr(strCol).ToString) & ChrW(1)
        Next
        If Not dicGruppi.ContainsKey(strChiave) Then
          dicGruppi.Add(strChiave, New List(Of DataRow))
          lOrdine.Add(strChiave)
        End If
        dicGruppi(strChiave).Add(dtr)
      Next

      For Each strChiave As String In lOrdine
        Dim lRighe As List(Of DataRow) = dicGruppi(strChiave)
        Dim dtrOut As DataRow = dttOut.NewRow
        For Each c As Campo In lCampi
          dtrOut(c.Nome) = Aggrega(c, lRighe)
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
    If c.Funzione = "" Then Return lRighe(0)(c.Colonna)
    If c.Funzione = "COUNT" Then
      If c.Colonna = "*" Then Return lRighe.Count
      Dim nConta As Integer = 0
      For Each dtr As DataRow In lRighe
        If Not IsDBNull(dtr(c.Colonna)) Then nConta += 1
      Next
      Return nConta
    End If

    'SUM, MIN, MAX and AVG leave out nulls, as SQL does; on no value the result is null
    Dim lValori As New List(Of Object)
    For Each dtr As DataRow In lRighe
      If Not IsDBNull(dtr(c.Colonna)) Then lValori.Add(dtr(c.Colonna))
    Next
    If lValori.Count = 0 Then Return DBNull.Value

    Select Case c.Funzione
      Case "SUM", "AVG"
        Dim dTot As Decimal = 0
        For Each o As Object In lValori
          dTot += NTSCDec(o)
        Next
        If c.Funzione = "AVG" Then Return dTot / lValori.Count
        Return dTot
      Case "MIN", "MAX"
        Dim oRis As Object = lValori(0)
        For Each o As Object In lValori
          Dim nCmp As Integer = CType(o, IComparable).CompareTo(oRis)
          If (c.Funzione = "MIN" AndAlso nCmp < 0) OrElse (c.Funzione = "MAX" AndAlso nCmp > 0) Then oRis = o
        Next
        Return oRis
      Case Else
        Throw New NTSException("NTSGroupBy: function not handled: " & c.Funzione)
    End Select
  End Function

  ''' <summary>The items of a comma list, the commas inside parentheses left alone.</summary>
  Private Function Dividi(ByVal strLista As String) As List(Of String)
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
