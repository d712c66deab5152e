' Fills a PDF template by overwriting placeholder text directly in its raw bytes. The template is
' read from the report folder, and each placeholder is located and replaced with text of the same
' width. A placeholder is C, three digits and a dash, running up to a closing parenthesis. The
' result is written as a numbered copy in the output folder, and that path is appended to the
' caller's list. GeneraPdf_SostituisciTesto chooses the filler by section code and pads or cuts it
' to the placeholder width with left, centre or right alignment. Errors are either rethrown or
' reported through a remote event, depending on GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports System.IO

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "StampaImpegniClienteSchemaCE_Elaborazione"

#Region "Appendices"

#Region "GeneraPdf_ElaboraFile"
    ''' <summary>
    ''' Metodo che esegue il merge del file pdf Schema di Importazione con quello dei qdr
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function GeneraPdf_ElaboraFile(ByRef arFiles As ArrayList, ByVal strQuadro As String, _
                                                      ByVal strFileName As String, _
                                                      ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, _
                                                      ByVal nPrgr As Integer) As Boolean
        Dim FS As FileStream = Nothing
        Dim bBuffQuadro() As Byte = Nothing
        Dim hBookMark As Integer = 0
        Dim hBookMarkEND As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim byBuff() As Byte = Nothing
        Dim nIndInserimento As Integer = 0
        Dim strBookMark As String = ""
        Dim strBuff As String = ""
        Try
            ' The output name puts nPrgr before the extension, so "Quadro.pdf" with nPrgr 3
            ' becomes "Quadro3.pdf". Any existing copy is deleted first because the later
            ' FileMode.CreateNew fails when the file already exists.
            If System.IO.File.Exists(oApp.AscDir & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf")) Then
                Kill(oApp.AscDir & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"))
            End If

            'Leggo il file di modello dalla RptDir entro uno stream
            FS = New FileStream(oApp.RptDir & "\" & strFileName, FileMode.Open, FileAccess.Read)
            ' ReDim with an upper bound of Length - 1 gives an array of exactly Length bytes, so
            ' the whole template is loaded by one Read before the stream is closed.
            ReDim bBuffQuadro(FS.Length - 1)
            FS.Read(bBuffQuadro, 0, FS.Length)
            FS.Close()

            'Ricerco il bookmark e lo sostituisco con il testo appropriato
            For i = 0 To bBuffQuadro.Length - 5
                ' The scan stops at Length - 5 so that i + 4 stays inside the buffer. A match is C
                ' followed by three ASCII digits (codes 48 to 57) and a dash, for example "C012-".
                If ChrW(bBuffQuadro(i)) = "C" AndAlso
                   ChrW(bBuffQuadro(i + 4)) = "-" AndAlso
                   ((Asc(ChrW(bBuffQuadro(i + 3))) > 47 And Asc(ChrW(bBuffQuadro(i + 3))) < 58) And
                   (Asc(ChrW(bBuffQuadro(i + 2))) > 47 And Asc(ChrW(bBuffQuadro(i + 2))) < 58) And
                   (Asc(ChrW(bBuffQuadro(i + 1))) > 47 And Asc(ChrW(bBuffQuadro(i + 1))) < 58)) Then

                    ' hBookMark marks the C, and j walks forward collecting characters up to the
                    ' closing parenthesis, which is not included. hBookMarkEND is therefore the
                    ' parenthesis position, and hBookMarkEND - hBookMark is the full width of the
                    ' placeholder.
                    hBookMark = i
                    j = i
                    strBookMark = ""
                    'il bookmark comincia con C e finisce con )
                    'quindi cerco il carattere ")" per recuperarne la dimensione
                    While ChrW(bBuffQuadro(j)) <> ")"
                        strBookMark &= ChrW(bBuffQuadro(j))
                        j += 1
                    End While
                    hBookMarkEND = j
                    ' Only the first five characters are passed on as the key; the rest of the
                    ' placeholder just reserves width. For example, "C012-XXXXXX" gives the key
                    ' "C012-" and a width of 11.
                    If strBookMark.Length > 5 Then
                        strBookMark = strBookMark.Substring(0, 5)
                    End If
                    strBuff = GeneraPdf_SostituisciTesto(strBookMark, hBookMarkEND - hBookMark, strQuadro, dttTesta, dttQuadro, nPrgr)
                    nIndInserimento = hBookMark
                    'Sostituisco il contenuto del bookmark con il testo generato in precedenza
                    byBuff = System.Text.Encoding.ASCII.GetBytes(strBuff.ToCharArray)
                    For nIndInserimento = 0 To byBuff.Length - 1
                        bBuffQuadro(hBookMark + nIndInserimento) = byBuff(nIndInserimento)
                    Next
                End If
            Next
            'Creo il file nella AscDir
            arFiles.Add(oApp.AscDir & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"))
            ' CreateNew relies on the deletion done at the start. The whole modified buffer is
            ' written and flushed before the stream is closed.
            FS = New FileStream(oApp.AscDir & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"), FileMode.CreateNew)
            FS.Write(bBuffQuadro, 0, bBuffQuadro.Length)
            FS.Flush()
            FS.Close()
            Return True
        Catch ex As Exception
            ' When the error is reported without being rethrown, the function ends without an
            ' explicit return and yields the default False.
            If Not FS Is Nothing Then FS.Close()
            ' GestErrorCallThrow decides whether the formatted error is thrown as an NTSException
            ' or sent to listeners through ThrowRemoteEvent.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region "GeneraPdf_SostituisciTesto"
    ''' <summary>
    ''' Restituisce la stringa allineata del bookmark da scrivere nel pdf
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function GeneraPdf_SostituisciTesto(ByVal strBookmark As String, ByVal nLen As Integer, _
                                            ByVal strQuadro As String, _
                                            ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, _
                                            ByVal nProg As Integer) As String
        ' Preset to nLen spaces, so an nAlign outside 0 to 2, or an error reported without
        ' rethrow, still returns a blank string of the correct width.
        Dim strTesto As String = "".PadLeft(nLen)
        Dim strBuff As String = ""
        ' nAlign starts at 2 (right-aligned) and stays there unless the section method called
        ' below changes it.
        Dim nAlign As Integer = 2 '0=allineato a sinistra - 1=al centro - 2=a destra
        Dim nSpazi As Integer = 0
        Try

            ' strQuadro selects the section-specific filler method. An unmatched code leaves
            ' strBuff empty, so the result is nLen spaces.
            Select Case strQuadro
                Case "T"
                    strBuff = GeneraPdf_SostituisciTestoTESTA(strBookmark, nLen, nAlign, dttTesta, dttQuadro)
                Case "TA"
                    strBuff = GeneraPdf_SostituisciTestoTA(strBookmark, nLen, nAlign, dttTesta, dttQuadro)
                Case "FA"
                    strBuff = GeneraPdf_SostituisciTestoFA(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "SA"
                    strBuff = GeneraPdf_SostituisciTestoSA(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "BL"
                    strBuff = GeneraPdf_SostituisciTestoBL(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "FE"
                    strBuff = GeneraPdf_SostituisciTestoFE(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "FR"
                    strBuff = GeneraPdf_SostituisciTestoFR(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "NE"
                    strBuff = GeneraPdf_SostituisciTestoNE(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "NR"
                    strBuff = GeneraPdf_SostituisciTestoNR(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "DF"
                    strBuff = GeneraPdf_SostituisciTestoDF(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "FN"
                    strBuff = GeneraPdf_SostituisciTestoFN(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "SE"
                    strBuff = GeneraPdf_SostituisciTestoSE(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
                Case "TU"
                    strBuff = GeneraPdf_SostituisciTestoTU(strBookmark, nLen, nAlign, dttTesta, dttQuadro, nProg)
            End Select

            ' Example with nLen 8: "ABC" becomes "ABC     " when left-aligned and "     ABC" when
            ' right-aligned. A longer value such as "ABCDEFGHIJ" keeps its first 8 characters when
            ' left-aligned, but its last 8 ("CDEFGHIJ") when centred or right-aligned.
            Select Case nAlign
                Case 0 'Sinistra
                    strTesto = Left(strBuff & "".PadLeft(nLen - Len(Left(strBuff, nLen))), nLen)
                Case 1 'Centro
                    strBuff = Right(strBuff, nLen)
                    ' The left pad is NTSCInt of half the spare room. The right pad takes whatever
                    ' remains, so the total length is still nLen.
                    nSpazi = NTSCInt((nLen - Len(strBuff)) / 2)
                    strTesto = "".PadLeft(nSpazi) & strBuff & "".PadLeft(nLen - (Len(strBuff) + nSpazi))
                Case 2 'Destra
                    strBuff = Right(strBuff, nLen)
                    strTesto = "".PadLeft(nLen - Len(strBuff)) & strBuff
            End Select
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strTesto
    End Function
#End Region

#Region "GeneraPdf_AddSpaceSep"
    ''' <summary>
    ''' Restituisce una stringa contenete 1 spazio tra la doppia lettera. ES. Saldo Finale -> S a l d o ...
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function GeneraPdf_AddSpaceSep(ByVal strTesto As String) As String
        Dim strRet As String = ""
        Dim i As Integer = 0
        Dim strTmp As String = ""
        Try
            ' Empty or whitespace-only input returns "".
            If strTesto.Trim <> "" Then
                ' Each character, spaces included, is followed by one space, and the final Trim
                ' removes the trailing one along with any leading spaces from the input. For
                ' example, "Saldo Finale" becomes "S a l d o   F i n a l e".
                For i = 0 To Len(strTesto) - 1
                    strTmp = strTmp & strTesto.Substring(i, 1) & " "
                Next
            End If
            strRet = strTmp.Trim
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strRet
    End Function

#End Region

#End Region

#End Region


End Class
