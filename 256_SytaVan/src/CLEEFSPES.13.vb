' Reads each text file named in the NomeFile column of dttFiles and, from every line beginning
' with "D", scans 75 fixed-width 24-character fields starting at offset 89, keeping those tagged
' NE00 or NE01. Subcodes 001 and 002 open a new output row, while 003 through 007 fill date, text
' and decimal columns of the most recently opened row. Errors go through the shared error
' handling.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class CLEEFSPES
   Inherits CLE__BASE

   ''' <summary>
   ''' dttNE is emptied and its schema rebuilt on every call, so earlier rows and columns are
   ''' discarded; rows follow field order across all files.
   ''' </summary>
   Public Overridable Function GeneraPdf_GetFileNE(ByRef dttFiles As DataTable, ByRef dttNE As DataTable) As Boolean
      Dim r As DataRow
      Dim tmpStr As String = "", tmpStr1 As String = ""
      ' NumRighe holds the index of the last added row; starting at -1 makes the first 001 or 002
      ' field yield row 0.
      Dim kRiga As Integer = 0, NumRighe As Integer = -1
      Try
         dttNE.Clear()
         dttNE.Columns.Clear()
         dttNE.Columns.Add("C003", GetType(String))
         dttNE.Columns.Add("C004", GetType(String))
         dttNE.Columns.Add("C005", GetType(String))
         dttNE.Columns.Add("C006", GetType(String))
         dttNE.Columns.Add("C007", GetType(String))
         dttNE.Columns.Add("C008", GetType(Decimal))
         dttNE.Columns.Add("C009", GetType(Decimal))
         For Each r In dttFiles.Rows ' per ogni file
            Using rdr As New StreamReader(r("NomeFile").ToString)
            With rdr
               Do While Not .EndOfStream
                  tmpStr = .ReadLine
                  If Not tmpStr.StartsWith("D") Then Continue Do
                  For kRiga = 0 To 74
                     ' Field kRiga starts at 89 + 24*kRiga, so kRiga 2 starts at offset 137 and
                     ' kRiga 74 covers offsets 1865 to 1888.
                     tmpStr1 = tmpStr.Substring(89 + (24 * kRiga), 24)
                     If tmpStr1.StartsWith("NE00") Or tmpStr1.StartsWith("NE01") Then
                        ' Characters 5 to 7 hold the subcode; character 4 is never read, and
                        ' values start at position 8.
                        Select Case tmpStr1.Substring(5, 3).ToUpper
                           Case "001"
                              dttNE.Rows.Add("", "", "", "", "", 0.0, 0.0)
                              NumRighe += 1
                              dttNE.Rows(NumRighe).Item("C003") = tmpStr1.Substring(8).Trim
                           Case "002"
                              dttNE.Rows.Add("", "", "", "", "", 0.0, 0.0)
                              NumRighe += 1
                              dttNE.Rows(NumRighe).Item("C004") = tmpStr1.Substring(8).Trim
                           Case "003"
                              ' The date is assembled from positions 16-17, 18-19 and 20-23,
                              ' joined with slashes.
                              dttNE.Rows(NumRighe).Item("C005") = tmpStr1.Substring(16, 2) & "/" & tmpStr1.Substring(18, 2) & "/" & tmpStr1.Substring(20, 4)
                           Case "004"
                              dttNE.Rows(NumRighe).Item("C006") = tmpStr1.Substring(16, 2) & "/" & tmpStr1.Substring(18, 2) & "/" & tmpStr1.Substring(20, 4)
                           Case "005"
                              dttNE.Rows(NumRighe).Item("C007") = tmpStr1.Substring(8).Trim
                           Case "006"
                              dttNE.Rows(NumRighe).Item("C008") = NTSCDec(tmpStr1.Substring(8).Trim)
                           Case "007"
                              dttNE.Rows(NumRighe).Item("C009") = NTSCDec(tmpStr1.Substring(8).Trim)
                        End Select
                     End If
                  Next
               Loop
            End With
            End Using
         Next
         ' Marks all added rows as unchanged.
         dttNE.AcceptChanges()
         Return True
      Catch ex As Exception
         ' When the error is raised as a remote event instead of thrown, the function ends without
         ' Return, so the caller receives False.
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Function

End Class
