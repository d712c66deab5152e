Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions

Partial Public Class FRM__CHIL

  ''' <summary>
  ''' The selection formula of a report (as the report list of CLE__MENU.ReportPEInit gives it)
  ''' with its variables resolved: each {#NAME} is replaced by ResolveField("#NAME"), which the
  ''' forms override for their own names. strSql is the SQL condition the caller printed with; it
  ''' does not enter the formula.
  ''' </summary>
  Public Overridable Function CrpeResolveFormula(ByVal oParent As Object, ByVal strFormula As String, ByVal strSql As String) As String
    If NTSCStr(strFormula) = "" Then Return ""
    Return Regex.Replace(strFormula, "\{(#[^{}]+)\}", Function(m As Match) ResolveField(m.Groups(1).Value))
  End Function

  ''' <summary>The value of a report variable (#NAME); the base knows none, so the text says which one is unknown.</summary>
  Public Overridable Function ResolveField(ByVal strIn As String) As String
    If NTSCStr(strIn).StartsWith("#") Then Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
    Return strIn
  End Function

End Class
