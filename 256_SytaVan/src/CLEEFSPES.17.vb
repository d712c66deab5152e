' Fixed-width text files become a table of DF entries, and that table later fills named bookmarks
' on a PDF. GeneraPdf_GetFileDF scans every line starting with "D" for 24-character slots tagged
' DF00 or DF01. Sub-code 001 opens a new row and codes 002 to 004 fill that same row.
' GeneraPdf_SostituisciTestoDF maps bookmarks C001- to C042- onto the header fiscal code, a
' progressive number, or the four columns of rows 0 to 9 of a quadro table. Both methods pass
' errors to GestError, then either rethrow them or raise them as a remote event and return early.
Imports System.IO

Partial Public Class CLEEFSPES
  Inherits CLE__BASE

  ''' <summary>
  ''' Rebuilds dttDF from scratch, with one row per 001 slot in file order. Rows keep adding up
  ''' across all files in dttFiles. Returns True on success; after a handled error it returns False.
  ''' </summary>
  Public Overridable Function GeneraPdf_GetFileDF(ByRef dttFiles As DataTable, ByRef dttDF As DataTable) As Boolean
    Dim lngIdRec As Integer
    Dim strLine As String = ""
    Dim lngIndex As Integer = 0
    Dim strQuadro As String = ""
    ' Index of the row most recently opened by a 001 slot. It starts at -1 so the first 001 makes
    ' it 0. Because dttDF was cleared, it always equals Rows.Count - 1. A 002 to 004 slot that
    ' comes before any 001 indexes row -1 and ends in the Catch block.
    Dim nProg As Integer = -1
    Dim StrSost As String

    Try

      'NOMI COLONNE:
      '	C	=	CONTABILE;
      '	/	0	=	TESTO DI DESCRIZIONE DEL DESTINATARIO;
      '	/	1	=	DATA DI COMPARSA DELLA DITTA NEL ELENCO DEI SOGG. INTERESSATI DAGLI ACCERTAMENTI;
      '	/	2	=	DATA DI CESSAZIONE DELLA DITTA DALL?ELENCO DEI SOGG. INTERESSATI DAGLI ACC;
      '	/	3	=	VALORE DAL RETTORIO COMUNALE;
      '	/	4	=	TESTO LIBERO;
      '	/	DD	=	INDICATORE DI QUADRO DESCRIZIONE ;
      '	/	QI	=	QUADRO INFORMATIVO;
      '	/	RR	=	RIGO  (sempre in formato numerico leggi conversione in Naturale);
      '	/	CC	=	CAMPO  (sempre in formato numerico leggi conversione in Naturale);
      '	/	NN	=	NUMERO PROGRESSIVO CAMPO (da 01 a 99, oppure ZERI per il nome file CF-PIVA-MODELLO);
      '	/	PP	=	POSIZIONE CAMPO (da 01 a 30, sempre in formato numerico).

      dttDF.Clear()
      ' Columns are dropped and re-added so the table always has exactly these four columns,
      ' whatever the caller passed in. C005 is Decimal and the others are strings.
      dttDF.Columns.Clear()
      dttDF.Columns.Add("C003", GetType(String))
      dttDF.Columns.Add("C004", GetType(String))
      dttDF.Columns.Add("C005", GetType(Decimal))
      dttDF.Columns.Add("C006", GetType(String))

      For Each drwFile As DataRow In dttFiles.Rows
        ' Each row of dttFiles must carry a readable path in its NomeFile column.
        Dim objStrReader As New System.IO.StreamReader(drwFile.Item("NomeFile").ToString)
        Try
        While Not objStrReader.EndOfStream
          strLine = objStrReader.ReadLine()
          ' Only lines whose first character is "D" are scanned for slots.
          If Not strLine.StartsWith("D") Then Continue While
          lngIndex = 0
          Do
            ' Slot n starts at 89 + 24*n. For example, n = 0 covers characters 89 to 112 and n =
            ' 74 starts at 1865 and ends at 1888. A "D" line shorter than 1889 characters makes
            ' Substring throw, and the outer Catch handles it.
            strQuadro = strLine.Substring(89 + (24 * lngIndex), 24)
            If strQuadro.StartsWith("DF00") Or strQuadro.StartsWith("DF01") Then
              ' Characters 5 to 7 of the slot hold the sub-code that picks the column. Character 4
              ' is not read.
              StrSost = strQuadro.Substring(5, 3).ToUpper()
              Select Case StrSost
                Case "001"
                  dttDF.Rows.Add(New Object() {"", "", 0.0, ""})
                  nProg += 1
                  ' Everything after the sub-code (slot characters 8 to 23) is trimmed and stored
                  ' as the row's C003 text.
                  dttDF.Rows(nProg).Item("C003") = strQuadro.Substring(8).Trim
                Case "002"
                  ' Slot characters 16 to 23 are read as ddMMyyyy and rebuilt with slashes, so
                  ' 15032020 becomes "15/03/2020". Characters 8 to 15 are ignored for this code.
                  dttDF.Rows(nProg).Item("C004") = strQuadro.Substring(16, 2) & "/" & strQuadro.Substring(18, 2) & "/" & strQuadro.Substring(20, 4)
                Case "003"
                  ' The text after the sub-code is passed through NTSCDec and stored in the
                  ' Decimal column C005.
                  dttDF.Rows(nProg).Item("C005") = NTSCDec(strQuadro.Substring(8).Trim)
                Case "004"
                  dttDF.Rows(nProg).Item("C006") = strQuadro.Substring(8).Trim
              End Select
            End If
            ' The Loop Until test runs after the increment, so indexes 0 to 74 are all visited: 75
            ' slots per line.
            lngIndex += 1
          Loop Until lngIndex > 74
        End While
        Finally
        ' Runs in Finally, so the file is closed even when a short line throws inside the loop.
        objStrReader.Close()
        objStrReader.Dispose()
        objStrReader = Nothing
        End Try
      Next
      ' Marks all added rows as unchanged, so callers see no pending edits in dttDF.
      dttDF.AcceptChanges()

      Return True
    Catch ex As Exception
      ' GestErrorCallThrow decides whether the error is rethrown as NTSException or only reported
      ' through ThrowRemoteEvent.
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      Exit Function
    End Try
  End Function

  ''' <summary>
  ''' Returns the text for one bookmark. C001- comes from spt_codfis in dttTesta row 0 and C002- is
  ''' nProg. From C003- on, each group of four bookmarks maps to one quadro row, in the order C003,
  ''' C004, C005, C006. For example, C019- gives (19 - 3) / 4 = 4, so it reads row 4, column C003.
  ''' Unknown bookmarks and rows past Rows.Count return "".
  ''' </summary>
  Public Overridable Function GeneraPdf_SostituisciTestoDF(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer,
                                                           ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
    GeneraPdf_SostituisciTestoDF = ""
    Dim dtmApp As Date

    Try

      ' Reset to 0 on every call. Only the number bookmarks (C002- and the C005 column) set it to
      ' 2 for the caller.
      nAllign = 0
      Select Case strBookmark
        Case "C001-"
          GeneraPdf_SostituisciTestoDF = NTSCStr(dttTesta.Rows(0).Item("spt_codfis"))

        Case "C002-"
          GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(nProg.ToString)
          nAllign = 2

        Case "C003-"
          ' Bookmarks C003- to C006- read row 0 with no count check, so dttQuadro must have at
          ' least one row when they are requested.
          GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0).Item("C003")))

        Case "C004-"
          dtmApp = NTSCDate(dttQuadro.Rows(0).Item("C004"))
          ' The date is formatted with spaces, and a value of 1 January 1900 is replaced by an
          ' empty string, so that date prints blank.
          GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")

        Case "C005-"
          GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(0).Item("C005"))
          nAllign = 2

        Case "C006-"
          GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(0).Item("C006"))

        Case "C007-"
          ' Bookmarks for rows beyond those present keep the empty result set at the start, which
          ' leaves those fields blank.
          If dttQuadro.Rows.Count > 1 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1).Item("C003")))
          End If

        Case "C008-"
          If dttQuadro.Rows.Count > 1 Then
            dtmApp = NTSCDate(dttQuadro.Rows(1).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C009-"
          If dttQuadro.Rows.Count > 1 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(1).Item("C005"))
            nAllign = 2
          End If

        Case "C010-"
          If dttQuadro.Rows.Count > 1 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(1).Item("C006"))
          End If

        Case "C011-"
          ' Row 2 is the third quadro entry and needs at least three rows. Each later group raises
          ' the required count by one.
          If dttQuadro.Rows.Count > 2 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2).Item("C003")))
          End If

        Case "C012-"
          If dttQuadro.Rows.Count > 2 Then
            dtmApp = NTSCDate(dttQuadro.Rows(2).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C013-"
          If dttQuadro.Rows.Count > 2 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(2).Item("C005"))
            nAllign = 2
          End If

        Case "C014-"
          If dttQuadro.Rows.Count > 2 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(2).Item("C006"))
          End If

        Case "C015-"
          If dttQuadro.Rows.Count > 3 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(3).Item("C003")))
          End If

        Case "C016-"
          If dttQuadro.Rows.Count > 3 Then
            dtmApp = NTSCDate(dttQuadro.Rows(3).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C017-"
          If dttQuadro.Rows.Count > 3 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(3).Item("C005"))
            nAllign = 2
          End If

        Case "C018-"
          If dttQuadro.Rows.Count > 3 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(3).Item("C006"))
          End If

        Case "C019-"
          If dttQuadro.Rows.Count > 4 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(4).Item("C003")))
          End If

        Case "C020-"
          If dttQuadro.Rows.Count > 4 Then
            dtmApp = NTSCDate(dttQuadro.Rows(4).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C021-"
          If dttQuadro.Rows.Count > 4 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(4).Item("C005"))
            nAllign = 2
          End If

        Case "C022-"
          If dttQuadro.Rows.Count > 4 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(4).Item("C006"))
          End If

        ' Row 5 covers bookmarks C023- to C026-, following the same four-column pattern as the
        ' groups above.
        Case "C023-"
          If dttQuadro.Rows.Count > 5 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(5).Item("C003")))
          End If

        Case "C024-"
          If dttQuadro.Rows.Count > 5 Then
            dtmApp = NTSCDate(dttQuadro.Rows(5).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C025-"
          If dttQuadro.Rows.Count > 5 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(5).Item("C005"))
            nAllign = 2
          End If

        Case "C026-"
          If dttQuadro.Rows.Count > 5 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(5).Item("C006"))
          End If

        Case "C027-"
          If dttQuadro.Rows.Count > 6 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(6).Item("C003")))
          End If

        Case "C028-"
          If dttQuadro.Rows.Count > 6 Then
            dtmApp = NTSCDate(dttQuadro.Rows(6).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C029-"
          If dttQuadro.Rows.Count > 6 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(6).Item("C005"))
            nAllign = 2
          End If

        Case "C030-"
          If dttQuadro.Rows.Count > 6 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(6).Item("C006"))
          End If

        ' Row 7 covers bookmarks C031- to C034-. The C033- amount sets nAllign to 2, like every
        ' other C005 field.
        Case "C031-"
          If dttQuadro.Rows.Count > 7 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(7).Item("C003")))
          End If

        Case "C032-"
          If dttQuadro.Rows.Count > 7 Then
            dtmApp = NTSCDate(dttQuadro.Rows(7).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C033-"
          If dttQuadro.Rows.Count > 7 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(7).Item("C005"))
            nAllign = 2
          End If

        Case "C034-"
          If dttQuadro.Rows.Count > 7 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(7).Item("C006"))
          End If

        Case "C035-"
          If dttQuadro.Rows.Count > 8 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(8).Item("C003")))
          End If

        Case "C036-"
          If dttQuadro.Rows.Count > 8 Then
            dtmApp = NTSCDate(dttQuadro.Rows(8).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C037-"
          If dttQuadro.Rows.Count > 8 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(8).Item("C005"))
            nAllign = 2
          End If

        Case "C038-"
          If dttQuadro.Rows.Count > 8 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(8).Item("C006"))
          End If

        ' The last group reads row 9. Any quadro rows after the tenth have no bookmark and are
        ' never printed.
        Case "C039-"
          If dttQuadro.Rows.Count > 9 Then
            GeneraPdf_SostituisciTestoDF = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(9).Item("C003")))
          End If

        Case "C040-"
          If dttQuadro.Rows.Count > 9 Then
            dtmApp = NTSCDate(dttQuadro.Rows(9).Item("C004"))
            GeneraPdf_SostituisciTestoDF = dtmApp.ToString("dd MM yyyy").Replace("01 01 1900", "")
          End If

        Case "C041-"
          If dttQuadro.Rows.Count > 9 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(9).Item("C005"))
            nAllign = 2
          End If

        Case "C042-"
          If dttQuadro.Rows.Count > 9 Then
            GeneraPdf_SostituisciTestoDF = NTSCStr(dttQuadro.Rows(9).Item("C006"))
          End If

      End Select

    Catch ex As Exception
      ' Same error handling as GeneraPdf_GetFileDF. On the non-throwing path the function returns
      ' whatever value it had been given before the error.
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      Exit Function
    End Try
  End Function

End Class
