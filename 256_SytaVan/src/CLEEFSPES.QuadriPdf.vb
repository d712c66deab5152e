Option Strict Off
Option Explicit On

Imports System.IO
Imports SytaVan.CLN__STD

''' <summary>
''' The sections of the PDF copy of the communication that no other piece of the class builds:
''' the records of sections FA and BL read from the files sent, the totals page (TA) and the
''' fields of sections SA and BL. They follow the pieces of the other sections: a record is a slot
''' of 24 characters of a "C" line (75 slots from offset 89) starting with the section and "00" or
''' "01", its code (characters 5 to 7) picks the column (code 001 gives C003, 002 C004 ...), and
''' code 001 opens a new record; a field bookmark "Cnnn-" takes column Cnnn of the record.
''' </summary>
Partial Public Class CLEEFSPES

    ''' <summary>
    ''' Fills the records of section strQuadro of the files of dttFiles (column NomeFile) into dtt,
    ''' made again with the columns C003 to C(nCodici + 2); those of aInteri hold numbers, the others
    ''' text. True when every file was read.
    ''' </summary>
    Protected Overridable Function GeneraPdf_GetFileQuadro(ByVal strQuadro As String, ByVal nCodici As Integer, ByVal aInteri As String(),
                                                           ByRef dttFiles As DataTable, ByRef dtt As DataTable) As Boolean
        Dim nRec As Integer = -1
        Try
            dtt.Clear()
            dtt.Columns.Clear()
            For nCod As Integer = 1 To nCodici
                Dim strCol As String = "C" & (nCod + 2).ToString("000")
                If Array.IndexOf(aInteri, strCol) >= 0 Then
                    dtt.Columns.Add(strCol, GetType(Integer)).DefaultValue = 0
                Else
                    dtt.Columns.Add(strCol, GetType(String)).DefaultValue = ""
                End If
            Next
            For Each r As DataRow In dttFiles.Rows
                Using sr As New StreamReader(r("NomeFile").ToString)
                    Do While Not sr.EndOfStream
                        Dim strRec As String = sr.ReadLine
                        If Not strRec.StartsWith("C") Then Continue Do
                        For nRecord As Integer = 0 To 74
                            If strRec.Length < 89 + 24 * (nRecord + 1) Then Exit For
                            Dim strRecord As String = strRec.Substring(89 + (24 * nRecord), 24)
                            If Not (strRecord.StartsWith(strQuadro & "00") OrElse strRecord.StartsWith(strQuadro & "01")) Then Continue For
                            Dim nCod As Integer = NTSCInt(strRecord.Substring(5, 3))
                            If nCod < 1 OrElse nCod > nCodici Then Continue For
                            If nCod = 1 Then
                                dtt.Rows.Add(dtt.NewRow)
                                nRec += 1
                            End If
                            ' A code before the first 001 belongs to no record.
                            If nRec < 0 Then Continue For
                            Dim strCol As String = "C" & (nCod + 2).ToString("000")
                            If dtt.Columns(strCol).DataType Is GetType(Integer) Then
                                dtt.Rows(nRec)(strCol) = NTSCInt(strRecord.Substring(8).Trim)
                            Else
                                dtt.Rows(nRec)(strCol) = strRecord.Substring(8).Trim
                            End If
                        Next
                    Loop
                End Using
            Next
            dtt.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The records of section FA (operations with a counterpart): C003 to C018, the columns that
    ''' GeneraPdf_SostituisciTestoFA prints (C005, the sex, as a number).
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileFA(ByRef dttFiles As DataTable, ByRef dttFA As DataTable) As Boolean
        Return GeneraPdf_GetFileQuadro("FA", 16, New String() {"C005"}, dttFiles, dttFA)
    End Function

    ''' <summary>
    ''' The records of section BL (operations with black-list countries), one invoice each: C003 to
    ''' C018, C014, C015 and C016 being the flags (1) of trading, ceding and contracting company that
    ''' the totals count.
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileBL(ByRef dttFiles As DataTable, ByRef dttBL As DataTable) As Boolean
        Return GeneraPdf_GetFileQuadro("BL", 16, New String() {"C014", "C015", "C016"}, dttFiles, dttBL)
    End Function

    ''' <summary>
    ''' The fields of the totals page: C001 the tax code of the filer, C003 to C017 the number of
    ''' records of each section (dttQuadro: xx_quadro, xx_num), right-aligned.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoTA(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer,
                                                             ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable) As String
        Dim strRet As String = ""
        Try
            nAllign = 0
            If strBookmark = "C001-" Then
                strRet = NTSCStr(dttTesta.Rows(0)("spt_codfis"))
            ElseIf strBookmark.EndsWith("-") AndAlso dttQuadro IsNot Nothing Then
                Dim dtr() As DataRow = dttQuadro.Select("xx_quadro = " & CStrSQL(strBookmark.TrimEnd("-"c)))
                If dtr.Length > 0 Then
                    strRet = NTSCInt(dtr(0)("xx_num")).ToString
                    nAllign = 2
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strRet
    End Function

    ''' <summary>
    ''' The field strBookmark of a page of nPerPagina records of dttQuadro with nColonne columns
    ''' each (C003 on): C001 the filer's tax code, C002 the page number nProg; then the columns of
    ''' the first record, those of the second (C003 + nColonne on) and so on, numbers
    ''' right-aligned and flags (aFlag, value 1) as "X".
    ''' </summary>
    Protected Overridable Function GeneraPdf_SostituisciTestoRecord(ByVal strBookmark As String, ByRef nAllign As Integer, ByRef dttTesta As DataTable,
                                                                    ByRef dttQuadro As DataTable, ByVal nProg As Integer, ByVal nColonne As Integer,
                                                                    ByVal nPerPagina As Integer, ByVal aFlag As String()) As String
        nAllign = 0
        Select Case strBookmark
            Case "C001-"
                Return NTSCStr(dttTesta.Rows(0)("spt_codfis"))
            Case "C002-"
                nAllign = 2
                Return GeneraPdf_AddSpaceSep(nProg.ToString)
        End Select
        If Not (strBookmark.Length = 5 AndAlso strBookmark.StartsWith("C") AndAlso strBookmark.EndsWith("-")) Then Return ""
        Dim nCampo As Integer = NTSCInt(strBookmark.Substring(1, 3)) - 3
        If nCampo < 0 OrElse nCampo >= nColonne * nPerPagina Then Return ""
        Dim nRiga As Integer = nCampo \ nColonne
        If dttQuadro Is Nothing OrElse nRiga >= dttQuadro.Rows.Count Then Return ""
        Dim strCol As String = "C" & (3 + nCampo Mod nColonne).ToString("000")
        If Not dttQuadro.Columns.Contains(strCol) Then Return ""
        Dim oVal As Object = dttQuadro.Rows(nRiga)(strCol)
        If Array.IndexOf(aFlag, strCol) >= 0 Then Return IIf(NTSCInt(oVal) = 1, "X", "").ToString
        If dttQuadro.Columns(strCol).DataType IsNot GetType(String) Then nAllign = 2
        Return NTSCStr(oVal)
    End Function

    ''' <summary>The fields of a page of section SA: ten records of four columns (C003 to C006) each.</summary>
    Public Overridable Function GeneraPdf_SostituisciTestoSA(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer,
                                                             ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        Try
            Return GeneraPdf_SostituisciTestoRecord(strBookmark, nAllign, dttTesta, dttQuadro, nProg, 4, 10, New String() {})
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    ''' <summary>The fields of a page of section BL: one invoice, C003 to C018, the company flags as "X".</summary>
    Public Overridable Function GeneraPdf_SostituisciTestoBL(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer,
                                                             ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        Try
            Return GeneraPdf_SostituisciTestoRecord(strBookmark, nAllign, dttTesta, dttQuadro, nProg, 16, 1, New String() {"C014", "C015", "C016"})
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

End Class
