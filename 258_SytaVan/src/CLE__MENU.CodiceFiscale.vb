''' <summary>The Italian tax code of a person (098 FRMRECLIE's tools menu, "Calcola codice fiscale").</summary>
Partial Public Class CLE__MENU

    ''' <summary>
    ''' The 16-character tax code from surname, name, sex ("M"/"F"), birth date and the cadastral code
    ''' of the birth town (strCodcomn, e.g. H501; for a foreign birth the code Znnn of the state): three
    ''' letters of the surname, three of the name, year, month letter, day (+40 for women), the town
    ''' and the check letter. The town's name, province and state (strDescomn, strPronasc, strStanasc)
    ''' are only used in the message when the town code is missing. Missing data throws NTSException.
    ''' </summary>
    Public Overridable Function CalcolaCodFiscEx(ByVal strCognome As String, ByVal strNome As String, ByVal oSesso As Object, _
                                                 ByVal strDatnasc As String, ByVal strCodcomn As String, ByVal strDescomn As String, _
                                                 ByVal strPronasc As String, ByVal strStanasc As String) As String
        Dim strSesso As String = CLN__STD.NTSCStr(oSesso).Trim.ToUpper
        Dim strComune As String = CLN__STD.NTSCStr(strCodcomn).Trim.ToUpper
        If LettereCf(strCognome) = "" OrElse LettereCf(strNome) = "" OrElse Not IsDate(strDatnasc) _
           OrElse (strSesso <> "M" AndAlso strSesso <> "F") OrElse strComune.Length <> 4 Then
            Throw New NTSException(App.Tr(Me, 130100000000000110, "Per calcolare il codice fiscale indicare cognome, nome, sesso, data di nascita e codice del comune di nascita" & _
                                          IIf((strDescomn & strPronasc & strStanasc).Trim <> "", " (|" & (strDescomn & " " & strPronasc & " " & strStanasc).Trim & "|)", "").ToString & "."))
        End If

        Dim strCf As String = TreLettereCf(strCognome, False) & TreLettereCf(strNome, True)
        Dim dtNasc As Date = CDate(strDatnasc)
        strCf &= (dtNasc.Year Mod 100).ToString("00") & "ABCDEHLMPRST".Substring(dtNasc.Month - 1, 1) & _
                 (dtNasc.Day + If(strSesso = "F", 40, 0)).ToString("00") & strComune

        Dim nDispari() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim nSomma As Integer = 0
        For i As Integer = 0 To 14
            Dim c As Char = strCf(i)
            Dim nVal As Integer = If(Char.IsDigit(c), AscW(c) - AscW("0"c), AscW(c) - AscW("A"c))
            ' Positions 1, 3, 5 ... (odd, counting from 1) take the odd table; a digit counts as the letter of its rank.
            If i Mod 2 = 0 Then nSomma += nDispari(nVal) Else nSomma += nVal
        Next
        Return strCf & ChrW(AscW("A"c) + nSomma Mod 26)
    End Function

    ''' <summary>The letters A-Z of strTesto, upper case, accents dropped.</summary>
    Private Function LettereCf(ByVal strTesto As String) As String
        Dim strNorm As String = CLN__STD.NTSCStr(strTesto).ToUpper.Normalize(Text.NormalizationForm.FormD)
        Dim sb As New Text.StringBuilder
        For Each c As Char In strNorm
            If c >= "A"c AndAlso c <= "Z"c Then sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>The three letters of a surname (consonants, then vowels, then X) or of a name (with four consonants or more: the 1st, 3rd and 4th).</summary>
    Private Function TreLettereCf(ByVal strTesto As String, ByVal bNome As Boolean) As String
        Dim strLettere As String = LettereCf(strTesto)
        Dim strCons As String = "", strVoc As String = ""
        For Each c As Char In strLettere
            If "AEIOU".IndexOf(c) >= 0 Then strVoc &= c Else strCons &= c
        Next
        If bNome AndAlso strCons.Length >= 4 Then Return strCons(0) & strCons(2) & strCons(3)
        Return (strCons & strVoc & "XXX").Substring(0, 3)
    End Function

End Class
