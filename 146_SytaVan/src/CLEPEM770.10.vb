' Produces the PDF output for one elaboration. GeneraPdf reads the elaboration's rows through
' oCldM770 and asks GeneraPdf_ElaboraFile for temporary files in a fixed order: one page-1 file,
' then, for each grouped beneficiary, a page-3 file and a page-7 file per non-cancelled row, all
' collected in arFiles. GeneraPdf_ElaboraFile copies a template PDF byte by byte and overwrites
' each placeholder with text from GeneraPdf_SostituisciTesto. GeneraPdf then merges all
' temporaries into one document and again into one file per beneficiary, whose path is stored back
' on the rows, and then deletes the temporaries. strPathPDF is shared state that GeneraPdf sets
' before any page file is built, and every method reports errors through GestError, either
' throwing or raising a remote event.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO

Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO


Partial Public Class CLEPEM770
    Inherits CLE__BASN

    ''' <summary>
    ''' Delegates to oCldM770 for the current company. When GestErrorCallThrow is false the error is
    ''' only raised as a remote event and the function returns its default, False.
    ''' </summary>
    Overridable Function UnaSolaRigaConCausaleNulla(ByVal lIDElab As Integer, ByRef dttTmp As System.Data.DataTable) As Boolean
        Try
            UnaSolaRigaConCausaleNulla = oCldM770.UnaSolaRigaConCausaleNulla(strDittaCorrente, lIDElab, dttTmp)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same delegation and error handling as above; a swallowed error makes the result 0.
    ''' </summary>
    Overridable Function RitornaNumeroComunicazioni(ByVal lIDElab As Integer) As Integer
        Try
            RitornaNumeroComunicazioni = oCldM770.RitornaNumeroComunicazioni(strDittaCorrente, lIDElab)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only after the combined file and the per-beneficiary files have been written.
    ''' It returns False when bDatiStampaModello is off or a data or page step fails.
    ''' </summary>
    Overridable Function GeneraPdf(ByVal lIdelab As Integer) As Boolean
        Dim arFiles As ArrayList
        Dim bUltimoGiro As Boolean = False
        Dim dttPdfRighe As DataTable
        Dim dttPdfRigheTmp As DataTable
        Dim dttPdfRigheTmp2 As DataTable
        Dim dtrRighe() As DataRow
        Dim nRiga As Integer = 0
        Dim nRigaMerge As Integer = 0
        Dim nRigaStampata As Integer = 0
        Dim nMyRiga As Integer = 0
        Dim nMyRigaStampata As Integer = 0
        Dim nAnno As Integer = 0
        Dim nIndex As Integer = 0
        Dim lRecord As Integer = 0
        Dim strPathCU As String = ""
        Dim strXXX As String = ""
        Dim strPathCU4file As String = ""
        Dim oPdf As PdfSharp.Pdf.PdfDocument
        Dim iFilePdf As PdfDocument

        dttPdfRigheTmp = New DataTable
        dttPdfRighe = New DataTable
        dttPdfRigheTmp2 = New DataTable
        arFiles = New ArrayList

        oPdf = New PdfDocument

        Try

            If bDatiStampaModello = False Then
                Return False
            End If

            ' Progressive 0 asks for all rows of the elaboration; lRecord is then stamped on page
            ' 1 as the record count.
            If oCldM770.RitornaCURIGHEPdf(strDittaCorrente, lIdelab, 0, lRecord, dttPdfRigheTmp) = False Then
                Return False
            End If

            ' The copy survives the clearing of dttPdfRigheTmp and is what the per-beneficiary
            ' pass later searches by cu_riga. Row 0 is read unchecked, so an empty result raises
            ' an error that the Catch handles.
            dttPdfRighe = dttPdfRigheTmp.Copy
            nAnno = NTSCInt(dttPdfRigheTmp.Rows(0).Item("cu_anno"))

            bPDFRigheAnnullate = False
            bPDFRigheSostituite = False

            If dttPdfRigheTmp.Select("cu_bannull = 'S'").Length > 0 Then bPDFRigheAnnullate = True
            If dttPdfRigheTmp.Select("cu_bsostit = 'S'").Length > 0 Then bPDFRigheSostituite = True

            ' This must happen before any GeneraPdf_ElaboraFile call, because that method builds
            ' its destination paths from strPathPDF, e.g. AscDir plus \2015.
            strPathPDF = oApp.AscDir & "\" & NTSCStr(dttPdfRigheTmp.Rows(0).Item("cu_anno"))
            If Directory.Exists(strPathPDF) = False Then Directory.CreateDirectory(strPathPDF)

            ' The page-1 file is always the first entry of arFiles, which is why the
            ' per-beneficiary merge below starts at index 1.
            If GeneraPdf_ElaboraFile(arFiles, 1, lRecord, 0, dttPdfRigheTmp.Rows(0)) = False Then Return False
            dttPdfRigheTmp.Clear()
            dttPdfRigheTmp.Dispose()

            'STAMPO MODULO 2 PER OGNI SINGOLO BENEFICIARIO CHE COMPONE IL 770 ADESIONE...

            If oCldM770.RitornaCURIGHEPdfRaggr(strDittaCorrente, lIdelab, dttPdfRigheTmp) = False Then
                Return False
            End If

            For nIndex = 0 To dttPdfRigheTmp.Rows.Count - 1
                ' Fetches the detail rows of one cu_dprogr. Page 3 is stamped once from its first
                ' row, then one page 7 per non-cancelled row. Cancelled rows still use up a
                ' number, so rows N,S,N give progressives 1 and 3.
                oCldM770.RitornaCURIGHEPdf(strDittaCorrente, lIdelab, NTSCInt(dttPdfRigheTmp.Rows(nIndex).Item("cu_dprogr")), 0, dttPdfRigheTmp2)

                If GeneraPdf_ElaboraFile(arFiles, 3, 0, 0, dttPdfRigheTmp2.Rows(0)) = False Then Return False
                For nMyRiga = 0 To dttPdfRigheTmp2.Rows.Count - 1
                    If NTSCStr(dttPdfRigheTmp2.Rows(nMyRiga).Item("cu_bannull")) <> "S" Then
                        If GeneraPdf_ElaboraFile(arFiles, 7, 0, nMyRiga + 1, dttPdfRigheTmp2.Rows(nMyRiga)) = False Then Return False
                    End If
                Next nMyRiga
                dttPdfRigheTmp2.Clear()
                dttPdfRigheTmp2.Dispose()
            Next
            dttPdfRigheTmp2.Clear()
            dttPdfRigheTmp2.Dispose()

            'LETTURA DI TUTTI I FILES PDF E MERGE...

            For nIndex = 0 To arFiles.Count - 1
                ' Import mode is what lets pages be copied into oPdf.
                iFilePdf = PdfReader.Open(arFiles(nIndex).ToString, PdfDocumentOpenMode.Import)

                For nMyRiga = 0 To iFilePdf.PageCount - 1
                    oPdf.AddPage(iFilePdf.Pages(nMyRiga))
                Next nMyRiga

                iFilePdf = Nothing
            Next nIndex

            strXXX = strDittaCorrente
            SostituisciCaratteriSpeciali(strXXX)

            strPathCU = strPathPDF & "\" & strXXX & "_BSPEM770_" & lIdelab.ToString & "_" & NTSCStr(nAnno) & ".pdf"
            strPathCU4file = strPathCU

            ' Retries the save with no limit. Each IOException, such as the file being open in a
            ' viewer, raises a warning event and the loop tries again.
            While True
                Try
                    oPdf.Save(strPathCU)
                    Exit While
                Catch ErrIO As IOException
                    'Aggancio errore e segnalo...
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130686559650521797, "Attenzione!" & vbCrLf & ErrIO.Message & vbCrLf & "Chiudere Adobe Acrobat o altro programma che apre il file PDF e riprovare.")))
                End Try
            End While

            oPdf.Close()
            ' Leaving oPdf as Nothing makes the next loop start a fresh document for the first
            ' beneficiary.
            oPdf = Nothing

            bUltimoGiro = False

            'MERGE DEI FILES PDF CREATI PER OGNI SINGOLO BENEFICIARIO...

            For nIndex = 1 To arFiles.Count - 1
                If oPdf Is Nothing Then oPdf = New PdfDocument

                iFilePdf = PdfReader.Open(arFiles(nIndex).ToString, PdfDocumentOpenMode.Import)

                For nMyRiga = 0 To iFilePdf.PageCount - 1
                    oPdf.AddPage(iFilePdf.Pages(nMyRiga))
                Next nMyRiga

                If InStr(arFiles(nIndex).ToString, "_p3_") > 0 Then
                    ' For CU_2015_12_p3_4.pdf the reversed name up to its first underscore is
                    ' fdp.4. Dropping the four reversed extension characters and reversing back
                    ' gives 4. Only page-3 files set nRigaStampata, which chooses the data row for
                    ' the output name.
                    nRigaStampata = NTSCInt(StrReverse(Mid(Mid(StrReverse(arFiles(nIndex).ToString), 1, ((InStr(StrReverse(arFiles(nIndex).ToString), "_")) - 1)), 5)))
                    nMyRigaStampata = nRigaStampata
                Else
                    ' For CU_2015_12_p7_9_4.pdf the text after _p7_ is 9_4.pdf, stripping .pdf
                    ' gives 9_4, and the part after the underscore gives 4, the stamped row's
                    ' cu_riga.
                    strXXX = StrReverse(Mid(StrReverse(Mid(arFiles(nIndex).ToString, (InStr(arFiles(nIndex).ToString, "_p7_")) + 4)), 5))
                    nMyRigaStampata = NTSCInt(Mid(strXXX, InStr(strXXX, "_") + 1))
                End If
                If nIndex = (arFiles.Count - 1) Then bUltimoGiro = True Else bUltimoGiro = False

                If bUltimoGiro = False Then
                    ' Parses the next file the same way to see whether it still belongs to the
                    ' current group.
                    If InStr(arFiles(nIndex + 1).ToString, "_p3_") > 0 Then
                        nRigaMerge = NTSCInt(StrReverse(Mid(Mid(StrReverse(arFiles(nIndex + 1).ToString), 1, ((InStr(StrReverse(arFiles(nIndex + 1).ToString), "_")) - 1)), 5)))
                    Else
                        strXXX = StrReverse(Mid(StrReverse(Mid(arFiles(nIndex + 1).ToString, (InStr(arFiles(nIndex + 1).ToString, "_p7_")) + 4)), 5))
                        nRigaMerge = NTSCInt(Mid(strXXX, InStr(strXXX, "_") + 1))
                    End If

                    If nMyRigaStampata <> nRigaMerge Then bUltimoGiro = True
                End If

                If bUltimoGiro = True Then
                    bUltimoGiro = False

                    ' Looks in the full copy taken at the start; dtrRighe(0) requires a matching
                    ' row.
                    dtrRighe = dttPdfRighe.Select("cu_riga = " & nRigaStampata)

                    strXXX = strDittaCorrente
                    SostituisciCaratteriSpeciali(strXXX)

                    ' The output name is company_CU_idelab_year_surname_dprogr.pdf, with the
                    ' surname trimmed and cut to 20 characters.
                    strPathCU = strXXX & "_CU_" & NTSCStr(dtrRighe(0).Item("cu_idelab")) & "_" & NTSCStr(dtrRighe(0).Item("cu_anno")) & "_"
                    strXXX = Left(NTSCStr(dtrRighe(0).Item("cu_dcognomedip")).Trim, 20)
                    strPathCU &= strXXX & "_" & NTSCStr(dtrRighe(0).Item("cu_dprogr")) & ".pdf"
                    strPathCU = strPathPDF & "\" & strPathCU

                    'SALVATAGGIO DEL FILE ACCORPATO...
                    oPdf.Save(strPathCU)
                    oPdf.Close()
                    oPdf = Nothing
                    iFilePdf = Nothing

                    ' A failure here returns before the temporary files are deleted.
                    If oCldM770.SalvaNomeFilePDFInCURIGHE(strDittaCorrente, NTSCInt(dtrRighe(0).Item("cu_idelab")), NTSCInt(dtrRighe(0).Item("cu_dprogr")), strPathCU) = False Then
                        Return False
                    End If

                    If nIndex >= (arFiles.Count - 1) Then
                        Exit For
                    End If
                End If
            Next nIndex

            ' Temporaries are removed only after both merge passes, so any earlier Return False
            ' leaves them on disk.
            For nIndex = 0 To arFiles.Count - 1
                File.Delete(arFiles(nIndex).ToString)
            Next nIndex

            'VISUALIZZO IL PDF NELLA VIEW...
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130680573917701020, "File '|" & strPathCU4file & "|' generato correttamente.")))
            ' strPathCU4file is used because strPathCU now holds the last per-beneficiary name.
            ThrowRemoteEvent(New NTSEventArgs("VISFILEPDF", strPathCU4file))

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit, including the early returns.
            dttPdfRigheTmp.Clear()
            dttPdfRigheTmp.Dispose()
            dttPdfRigheTmp2.Clear()
            dttPdfRigheTmp2.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Writes one stamped copy of the template for page nPagina and appends its path to arFiles.
    ''' Returns False when an existing file with the same name can't be deleted. lRecordCount and
    ''' lProgressivo are only passed on to GeneraPdf_SostituisciTesto.
    ''' </summary>
    Overridable Function GeneraPdf_ElaboraFile(ByRef arFiles As ArrayList, ByVal nPagina As Integer, ByVal lRecordCount As Integer, ByVal lProgressivo As Integer, ByRef dtrT As DataRow) As Boolean
        Dim strPathModello As String = "CU_" & dtrT.Item("cu_anno").ToString & "_mod_p" & nPagina.ToString & ".pdf"
        Dim strPathDest As String = ""
        Dim fileRead As FileStream = Nothing
        Dim nBuff() As Byte = Nothing
        Dim nStartCopy As Integer = 0
        Dim nEndCopy As Integer = 0
        Dim nstart As Integer = 0
        Dim x As Integer = 0
        Dim strText As String = ""
        Dim strNewText As String = ""
        Dim nReplace() As Byte = Nothing

        Try

            ' Page 7 uses the variant template ending in a.pdf for years after 2014 when
            ' nDatiTipoModello is 1.
            If nPagina = 7 And NTSCInt(dtrT.Item("cu_anno")) > 2014 And nDatiTipoModello = 1 Then
                strPathModello = "CU_" & dtrT.Item("cu_anno").ToString & "_mod_p" & nPagina.ToString & "a.pdf"
            End If

            Select Case nPagina
                Case 1
                    strPathDest = strPathPDF & "\" & strPathModello.Replace("_mod_p1.pdf", "_" & NTSCStr(dtrT.Item("cu_idelab")) & "_p1.pdf")
                Case 3
                    strPathDest = strPathPDF & "\" & strPathModello.Replace("_mod_p" & nPagina.ToString & ".pdf", "_" & NTSCStr(dtrT.Item("cu_idelab")) & "_p3_" & NTSCStr(dtrT.Item("cu_riga")) & ".pdf")
                Case 7
                    ' The a suffix is removed first, so both templates give the same destination
                    ' pattern, e.g. CU_2015_12_p7_9_4.pdf for idelab 12, dprogr 9 and riga 4.
                    strPathDest = strPathPDF & "\" & strPathModello.Replace("a.pdf", ".pdf").Replace("_mod_p" & nPagina.ToString & ".pdf", "_" & NTSCStr(dtrT.Item("cu_idelab")) & "_p7_" & NTSCStr(dtrT.Item("cu_dprogr")) & "_" & NTSCStr(dtrT.Item("cu_riga")) & ".pdf")
            End Select


            ' From here on the template is chosen by cu_anno and by the page variant.
            ' The same name also served to build the destination name.
            strPathModello = oApp.RptDir & "\" & strPathModello

            ' The file is created later with CreateNew, which fails if the file already exists.
            If File.Exists(strPathDest) Then
                Try
                    Kill(strPathDest)
                Catch Err As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130680514806990696, "Attenzione!" & vbCrLf & "Non è stato possibile cancellare il file '|" & strPathDest & "|' avente nome uguale a quello che dovrebbe essere creato." & vbCrLf & "Probabilmente il file è in uso." & vbCrLf & "Elaborazione interrotta.")))
                    Return False
                End Try
            End If


            fileRead = New FileStream(strPathModello, FileMode.Open, FileAccess.Read)
            ReDim nBuff(fileRead.Length - 1)
            fileRead.Read(nBuff, 0, fileRead.Length)
            fileRead.Close()

            'CERCO LO INTERO TAG DA CAMBIARE...
            For x = 0 To nBuff.Length - 5
                ' A placeholder is C, three ASCII digits (48 to 57) and a hyphen, e.g. C123-. Its
                ' text runs up to the next closing parenthesis, which ends a PDF string literal.
                If ChrW(nBuff(x)) = "C" AndAlso ChrW(nBuff(x + 4)) = "-" Then
                    If Asc(ChrW(nBuff(x + 3))) > 47 And Asc(ChrW(nBuff(x + 3))) < 58 And Asc(ChrW(nBuff(x + 2))) > 47 And Asc(ChrW(nBuff(x + 2))) < 58 And Asc(ChrW(nBuff(x + 1))) > 47 And Asc(ChrW(nBuff(x + 1))) < 58 Then

                        nStartCopy = x
                        nEndCopy = x
                        strText = ""

                        While ChrW(nBuff(nEndCopy)) <> ")"
                            strText &= ChrW(nBuff(nEndCopy))
                            nEndCopy += 1
                        End While

                        nstart = nEndCopy

                        ' Only the five-character code is passed as text. The span length from C
                        ' up to just before the parenthesis goes as a separate argument, e.g. 12
                        ' for C123-xxxxxxx.
                        If strText.Length > 5 Then strText = strText.Substring(0, 5)

                        strNewText = GeneraPdf_SostituisciTesto(strText, nstart - nStartCopy, lRecordCount, lProgressivo, dtrT)

                        nStartCopy = nStartCopy
                        ' Encoding.ASCII turns non-ASCII characters into '?'. The bytes overwrite
                        ' the placeholder in place, so the buffer length stays the same. Template
                        ' bytes past a shorter replacement are kept.
                        nReplace = System.Text.Encoding.ASCII.GetBytes(strNewText.ToCharArray)

                        For nEndCopy = 0 To nReplace.Length - 1
                            nBuff(nStartCopy + nEndCopy) = nReplace(nEndCopy)
                        Next nEndCopy
                    End If

                End If
            Next x

            ' The path is recorded before the write, in the order the merge in GeneraPdf relies
            ' on.
            arFiles.Add(strPathDest)

            fileRead = New FileStream(strPathDest, FileMode.CreateNew)
            fileRead.Write(nBuff, 0, nBuff.Length)
            fileRead.Flush()
            fileRead.Close()


            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
