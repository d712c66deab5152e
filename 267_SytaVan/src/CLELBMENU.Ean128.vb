Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>
  ''' Reads a GS1-128 (EAN 128) barcode, strEAN128Barcode as the reader gave it (else strIn), into
  ''' dttOut (columns tipo, valore): Articolo, Fase and UnitaMisura from the barcode table for the
  ''' GTIN (AI 01, or 02 of the contents; the GTIN itself when the table hasn't it), Lotto (10),
  ''' DataProduzione (11), DataScadenza (17, else 15; day 00 the month's last), Matricola (21),
  ''' Colli (37), Quantita (30, or the net weight 310n with n decimals). The group separator is
  ''' ASCII 29 or the reader's keys APPS, MENU, F8. False with a message when an application
  ''' identifier isn't one of these or its data is cut short.
  ''' </summary>
  Public Overridable Function TrascodificaBarcodeEan128(ByVal strDitta As String, ByVal strProg As String, ByVal strIn As String,
                                                        ByVal strEAN128Barcode As String, ByRef dttOut As DataTable) As Boolean
    Const GS As Char = ChrW(29)
    Try
      dttOut = New DataTable("EAN128")
      dttOut.Columns.Add("tipo", GetType(String))
      dttOut.Columns.Add("valore", GetType(String))
      Dim s As String = If(NTSCStr(strEAN128Barcode).Trim <> "", NTSCStr(strEAN128Barcode), NTSCStr(strIn)).Trim
      For Each strKey As String In New String() {"<GS>", "APPS", "MENU", "F8"}
        s = System.Text.RegularExpressions.Regex.Replace(s, Text.RegularExpressions.Regex.Escape(strKey), GS, Text.RegularExpressions.RegexOptions.IgnoreCase)
      Next
      If s.StartsWith("]C1") Then s = s.Substring(3)
      s = s.Trim(GS)
      Dim i As Integer = 0
      While i < s.Length
        If s(i) = GS Then i += 1 : Continue While
        Dim strAI As String = If(i + 2 <= s.Length, s.Substring(i, 2), s.Substring(i))
        Dim nFisso As Integer = -1     ' fixed length of the data, -1 variable (up to GS)
        Dim nDec As Integer = -1
        Select Case strAI
          Case "00" : nFisso = 18
          Case "01", "02" : nFisso = 14
          Case "10", "21", "30", "37"
          Case "11", "15", "17" : nFisso = 6
          Case "31"
            ' 310n: net weight in kg with n decimals.
            If i + 4 > s.Length OrElse s(i + 2) <> "0"c OrElse Not Char.IsDigit(s(i + 3)) Then Return ErroreEan128(s, i)
            nDec = AscW(s(i + 3)) - AscW("0"c)
            strAI = s.Substring(i, 4)
            nFisso = 6
          Case Else
            Return ErroreEan128(s, i)
        End Select
        i += strAI.Length
        Dim strVal As String
        If nFisso > 0 Then
          If i + nFisso > s.Length Then Return ErroreEan128(s, i - strAI.Length)
          strVal = s.Substring(i, nFisso)
          i += nFisso
        Else
          Dim j As Integer = s.IndexOf(GS, i)
          If j < 0 Then j = s.Length
          strVal = s.Substring(i, j - i)
          i = j
        End If
        Select Case strAI.Substring(0, 2)
          Case "01", "02"
            Dim dtt As DataTable = oCldLbme.LeggiBarcode(strDitta, strVal)
            If dtt.Rows.Count = 0 Then dtt = oCldLbme.LeggiBarcode(strDitta, strVal.TrimStart("0"c))
            If dtt.Rows.Count > 0 Then
              dttOut.Rows.Add("Articolo", NTSCStr(dtt.Rows(0)!bc_codart))
              dttOut.Rows.Add("Fase", NTSCInt(dtt.Rows(0)!bc_fase).ToString)
              dttOut.Rows.Add("UnitaMisura", NTSCStr(dtt.Rows(0)!bc_unmis))
            Else
              dttOut.Rows.Add("Articolo", strVal)
            End If
          Case "10" : dttOut.Rows.Add("Lotto", strVal)
          Case "11" : dttOut.Rows.Add("DataProduzione", DataEan128(strVal))
          Case "15" : If dttOut.Select("tipo = 'DataScadenza'").Length = 0 Then dttOut.Rows.Add("DataScadenza", DataEan128(strVal))
          Case "17"
            For Each dtr As DataRow In dttOut.Select("tipo = 'DataScadenza'") : dtr.Delete() : Next
            dttOut.Rows.Add("DataScadenza", DataEan128(strVal))
          Case "21" : dttOut.Rows.Add("Matricola", strVal)
          Case "30" : dttOut.Rows.Add("Quantita", NTSCInt(strVal).ToString)
          Case "37" : dttOut.Rows.Add("Colli", NTSCInt(strVal).ToString)
          Case "31" : dttOut.Rows.Add("Quantita", (CDec(strVal) / CDec(10 ^ nDec)).ToString(Globalization.CultureInfo.CurrentCulture))
        End Select
      End While
      dttOut.AcceptChanges()
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Function ErroreEan128(ByVal s As String, ByVal i As Integer) As Boolean
    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000267020, "Barcode EAN 128 |" & s.Replace(ChrW(29), " ") & "| non interpretabile dalla posizione |" & (i + 1).ToString & "|.")))
    Return False
  End Function

  ''' <summary>A GS1 date YYMMDD (day 00 the month's last) as a short date.</summary>
  Private Shared Function DataEan128(ByVal strVal As String) As String
    Dim nAnno As Integer = 2000 + CInt(strVal.Substring(0, 2))
    Dim nMese As Integer = CInt(strVal.Substring(2, 2))
    Dim nGiorno As Integer = CInt(strVal.Substring(4, 2))
    If nGiorno = 0 Then nGiorno = Date.DaysInMonth(nAnno, nMese)
    Return New Date(nAnno, nMese, nGiorno).ToShortDateString
  End Function
End Class
