' Parses fixed-width text files into a table of FN records. GeneraPdf_GetFileFN rebuilds the
' schema of dttFN, then reads each file named in the NomeFile column of dttFiles line by line. On
' each detail line it scans the 24-character FN00 slots and copies each slot's value into the
' column chosen by its three-character code. Codes 001 and 007 may open a new row and the other
' codes fill the current row, so row grouping depends on slot order across lines and files. Errors
' go through GestError and are either rethrown or raised as a remote event.
Imports System.IO
Imports System.Net.Mail

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Fonts

Imports SytaVan.CLN__STD
Imports SytaVan.CLDOCUMENTALE

Partial Public Class CLEEFSPES
  Inherits CLE__BASE


  ''' <summary>
  ''' Returns True only when every file was read. On a handled error it returns False unless
  ''' GestErrorCallThrow makes it throw. dttFN is emptied and its columns replaced on each call, so
  ''' earlier content is lost.
  ''' </summary>
  Public Overridable Function GeneraPdf_GetFileFN(ByRef dttFiles As DataTable, ByRef dttFN As DataTable) As Boolean
    Dim blnRit As Boolean

    Try
      dttFN.Clear()
      dttFN.Columns.Clear()
      ' Column order matters: Rows.Add below fills these 16 columns by position, with 14 empty
      ' strings and then decimal zeros for C017 and C018.
      dttFN.Columns.Add("C003", GetType(String))
      dttFN.Columns.Add("C004", GetType(String))
      dttFN.Columns.Add("C005", GetType(String))
      dttFN.Columns.Add("C006", GetType(String))
      dttFN.Columns.Add("C007", GetType(String))
      dttFN.Columns.Add("C008", GetType(String))
      dttFN.Columns.Add("C009", GetType(String))
      dttFN.Columns.Add("C010", GetType(String))
      dttFN.Columns.Add("C011", GetType(String))
      dttFN.Columns.Add("C012", GetType(String))
      dttFN.Columns.Add("C013", GetType(String))
      dttFN.Columns.Add("C014", GetType(String))
      dttFN.Columns.Add("C015", GetType(String))
      dttFN.Columns.Add("C016", GetType(String))
      dttFN.Columns.Add("C017", GetType(Decimal))
      dttFN.Columns.Add("C018", GetType(Decimal))

      Dim sRiga As String = ""
      Dim iPos As Integer = 0
      Dim iCur As Integer = 0
      Dim sRec As String = ""

      ' Index of the row being filled. It is not reset between files, so rows from all files go
      ' into one table and a group can continue into the next file.
      Dim intIndexFn As Integer = -1
      For Each dRow As System.Data.DataRow In dttFiles.Rows()
        ' A path that cannot be opened goes straight to the Catch, and no later files are read.
        Dim objSR As StreamReader = New StreamReader(dRow("NomeFile").ToString())
        Try
        While Not objSR.EndOfStream ' Leggo tutte le righe
          sRiga = objSR.ReadLine()
          'Controllo che sia un record di dettaglio
          If Not sRiga.StartsWith("D") Then Continue While

          'Devo prendere i dati dai campi esterni di 4 bytes chiamati FNxxy
          'xx=numero blocco esterno parte da zero
          'y= numero del sottoblocco se c'è il + sono dati del blocco esterno precedente
          iCur = 0
          ' Each detail line carries 75 slots of 24 characters starting at offset 89. For example,
          ' iCur = 3 reads characters 161 to 184, and the last slot ends at 1888. A line shorter
          ' than 1889 characters makes Substring throw and ends the whole call in the Catch.
          Do While iCur < 75
            sRec = sRiga.Substring(89 + (24 * iCur), 24)
            If Not sRec.StartsWith("FN00") Then
              iCur += 1
              Continue Do
            End If

            ' Characters 5 to 7 of a slot hold the field code. Character 8 is "+" when the text
            ' continues the previous value, which is then appended without a separator from
            ' character 9; otherwise the value starts at character 8.
            Select Case sRec.Substring(5, 3).ToUpper
              Case "001" 'determinazione
                ' A new row opens only when none exists yet or the current one already has a
                ' nonzero amount in C017 or C018. For example, a 007 followed by a 001 with no
                ' amount between them fills a single row.
                If ((intIndexFn = -1) OrElse (NTSCDec(dttFN.Rows(intIndexFn)("C017")) <> 0) OrElse (NTSCDec(dttFN.Rows(intIndexFn)("C018")) <> 0)) Then
                  dttFN.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                  intIndexFn += 1
                End If
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C003") = NTSCStr(dttFN.Rows(intIndexFn)("C003")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C003") = sRec.Substring(8).Trim
                End If
              Case "002" 'oggetto
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C004") = NTSCStr(dttFN.Rows(intIndexFn)("C004")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C004") = sRec.Substring(8).Trim
                End If
              Case "003" 'data adozione
                ' The date is built from characters 16-17, 18-19 and 20-23 joined by slashes in
                ' that order; characters 8 to 15 are ignored.
                dttFN.Rows(intIndexFn)("C005") = sRec.Substring(16, 2) & "/" & sRec.Substring(18, 2) & "/" & sRec.Substring(20, 4)
              Case "004" 'numero di registrazione
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C006") = NTSCStr(dttFN.Rows(intIndexFn)("C006")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C006") = sRec.Substring(8).Trim
                End If
              Case "005" 'numero di movimento interno
                ' Codes without the "+" check overwrite the column, so a repeated slot keeps only
                ' its last value.
                dttFN.Rows(intIndexFn)("C007") = sRec.Substring(8).Trim
              Case "006" 'riferimento esterno
                dttFN.Rows(intIndexFn)("C008") = sRec.Substring(8).Trim
              Case "007" 'numero progressivo di gara
                ' Same row-opening rule as code 001.
                If ((intIndexFn = -1) OrElse (NTSCDec(dttFN.Rows(intIndexFn)("C017")) <> 0) OrElse (NTSCDec(dttFN.Rows(intIndexFn)("C018")) <> 0)) Then
                  dttFN.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "", "", 0.0, 0.0)
                  intIndexFn += 1
                End If
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C009") = NTSCStr(dttFN.Rows(intIndexFn)("C009")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C009") = sRec.Substring(8).Trim
                End If
              Case "008" 'note
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C010") = NTSCStr(dttFN.Rows(intIndexFn)("C010")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C010") = sRec.Substring(8).Trim
                End If
              Case "009" 'numero preventivazione
                dttFN.Rows(intIndexFn)("C011") = sRec.Substring(8).Trim
              Case "010" 'oggetto impegno
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C012") = NTSCStr(dttFN.Rows(intIndexFn)("C012")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C012") = sRec.Substring(8).Trim
                End If
              Case "011" 'data impegno
                dttFN.Rows(intIndexFn)("C013") = sRec.Substring(16, 2) & "/" & sRec.Substring(18, 2) & "/" & sRec.Substring(20, 4)
              Case "012" 'data liquidazione
                dttFN.Rows(intIndexFn)("C014") = sRec.Substring(16, 2) & "/" & sRec.Substring(18, 2) & "/" & sRec.Substring(20, 4)
              Case "013" 'nota liquidazione
                If sRec.Substring(8, 1) = "+" Then
                  dttFN.Rows(intIndexFn)("C015") = NTSCStr(dttFN.Rows(intIndexFn)("C015")) & sRec.Substring(9).Trim
                Else
                  dttFN.Rows(intIndexFn)("C015") = sRec.Substring(8).Trim
                End If
              Case "014" 'nota aggiuntiva
                dttFN.Rows(intIndexFn)("C016") = sRec.Substring(8).Trim
              Case "015" 'data importo impegno
                ' A nonzero amount here is what makes the next 001 or 007 open a new row.
                dttFN.Rows(intIndexFn)("C017") = NTSCDec(sRec.Substring(8).Trim)
              Case "016" 'data importo liquidazione
                dttFN.Rows(intIndexFn)("C018") = NTSCDec(sRec.Substring(8).Trim)
            End Select

            iCur += 1
          Loop


        End While
        Finally
        ' Runs in Finally, so the file is closed even when parsing throws midway.
        objSR.Close()
        objSR.Dispose()
        objSR = Nothing
        End Try
      Next
      ' Marks all added rows as unchanged, so callers see no pending row state.
      dttFN.AcceptChanges()
      blnRit = True

    Catch ex As Exception
      ' If this is false, the error is only reported through ThrowRemoteEvent and the function
      ' returns False.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try

    Return blnRit
  End Function

End Class
