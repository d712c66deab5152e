Option Strict Off
Option Explicit On

''' <summary>
''' The format of a pivot field whose codes have descriptions (NTSXXPIVT.NTSSetVarPivotGridField):
''' a code found in the first column of dttCombo shows as the second column of its row; any other
''' value shows as it is (formatted by the format string when it can be).
''' </summary>
Public Class CustomFormatter
  Implements IFormatProvider, ICustomFormatter

  Public dttCombo As DataTable = Nothing

  Public Function GetFormat(ByVal formatType As Type) As Object Implements IFormatProvider.GetFormat
    If formatType Is GetType(ICustomFormatter) Then Return Me
    Return Nothing
  End Function

  Public Function Format(ByVal strFormat As String, ByVal arg As Object, ByVal formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format
    If arg Is Nothing OrElse arg Is DBNull.Value Then Return ""
    If dttCombo IsNot Nothing AndAlso dttCombo.Columns.Count >= 2 Then
      Dim strCod As String = CLN__STD.NTSCStr(arg)
      For Each dtr As DataRow In dttCombo.Rows
        If CLN__STD.NTSCStr(dtr(0)) = strCod Then Return CLN__STD.NTSCStr(dtr(1))
      Next
    End If
    If TypeOf arg Is IFormattable AndAlso strFormat <> "" AndAlso strFormat <> "C" Then
      Try
        Return DirectCast(arg, IFormattable).ToString(strFormat, Globalization.CultureInfo.CurrentCulture)
      Catch ex As FormatException
      End Try
    End If
    Return arg.ToString
  End Function
End Class
